' Reduces a bound Double width by a fixed margin of 159 units.
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class SubtractButtonWidthConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

            ' Non-Double inputs, including Integer widths, are returned unchanged.
            If TypeOf value Is Double Then
                Dim widthValue As Double = CDbl(value)

                ' Subtract a fixed margin
                Dim margin As Double = 159

                ' Example: 400 gives 241. Widths under 159 give a negative result, which is not
                ' clamped.
                Return widthValue - margin
            Else
                Return value
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
