' Picks a background brush from a status text for multi-bindings. The first bound value is the
' status string, and an optional second value is read as an integer mouse-over state. Matching
' ignores case through both ToLower and Option Compare Text.
Option Compare Text
Imports System.Windows.Data
Imports System.Windows.Media

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class StatusToBackgroundMultiConverter
        Implements IMultiValueConverter

        Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            ' Extract the status from the first bound value
            Dim status As String = TryCast(values(0), String)
            ' Extract the MouseOver state from the second bound value, if provided
            Dim mouseOverState As Integer = 1
            If values.Length >= 2 Then
                Integer.TryParse(values(1).ToString(), mouseOverState)
            End If

            ' A first value that is not a string gives Nothing, so no brush is set.
            If status Is Nothing Then
                Return Nothing
            End If

            ' Define the color based on the status
            Dim baseColor As Color
            Select Case status.ToLower
                ' First match wins: "Fixing..." lands here as white #ffffff, never in the later
                ' "fixing..." case, while plain "fixing" gets #f9fcff. An unknown status also
                ' gives white.
                Case "show all", "fix all", "delete all", "fixing..."
                    baseColor = ColorConverter.ConvertFromString("#ffffff")
                Case "fixed", "undo all", "undo", "deleted", "removed"
                    baseColor = ColorConverter.ConvertFromString("#E5F0FF")
                Case "fixing", "fixing..."
                    baseColor = ColorConverter.ConvertFromString("#f9fcff")
                Case Else
                    baseColor = Colors.White ' Default color
            End Select

            ' A factor of 1.0 leaves each channel as it is. A larger factor would be capped by
            ' Math.Min: R=229 scaled by 1.2 gives 274.8, which becomes 255.
            Dim factor As Double = 1.0

            ' Scale the color channels
            Dim r As Byte = CByte(Math.Min(255, baseColor.R * factor))
            Dim g As Byte = CByte(Math.Min(255, baseColor.G * factor))
            ' Color.FromRgb sets alpha to 255, so the resulting brush is always opaque.
            Dim b As Byte = CByte(Math.Min(255, baseColor.B * factor))

            ' Return a new color
            Return New SolidColorBrush(Color.FromRgb(r, g, b))
        End Function

        Public Function ConvertBack(value As Object, targetTypes As Type(), parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
