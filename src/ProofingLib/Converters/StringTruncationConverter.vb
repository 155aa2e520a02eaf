' Shows a bound value as a single line cut to MaxLength characters.
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class StringTruncationConverter
        Implements IValueConverter

        ''' <summary>
        ''' Defaults to 0, so an instance without it set returns an empty string for any non-null
        ''' value.
        ''' </summary>
        Property MaxLength As Integer

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            If value Is Nothing Then Return Nothing

            ' Convert value to string and remove line breaks
            Dim result As String = value.ToString().Replace(vbCr, "").Replace(vbLf, "")

            ' Truncate the string to the specified max length
            If result.Length > MaxLength Then
                ' Line breaks are removed before the length is measured, so "ab" & vbCrLf & "cd"
                ' with MaxLength 3 gives "abc".
                result = result.Substring(0, MaxLength)
            End If

            Return result
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
