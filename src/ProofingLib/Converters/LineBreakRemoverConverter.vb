' Strips carriage returns and line feeds from a bound string so it shows on one line. The reverse
' direction throws.
Imports System.Windows.Data
Imports System.Windows

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class LineBreakRemoverConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim input As String = TryCast(value, String)

            If input IsNot Nothing Then
                ' Breaks are removed rather than replaced with spaces, so "a" & vbCrLf & "b"
                ' becomes "ab".
                input = input.Replace(vbCr, "").Replace(vbLf, "")
                Return input
            End If

            Return Nothing ' Return null if value is not a string
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
