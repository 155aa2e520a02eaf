' Maps a boolean to a string in inverted form, False to "1" and True to "0", and maps "0" back to
' True.
Imports System.Windows

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class InvertedBooleanToStringConverter
        Implements System.Windows.Data.IValueConverter
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim originalValue As Boolean = False
            ' A Nothing or non-boolean value leaves originalValue as False, so it gives "1".
            If TypeOf value Is Boolean Then
                originalValue = CBool(value)
            ElseIf TypeOf value Is Boolean? Then
                originalValue = CType(value, Boolean?).GetValueOrDefault()
            End If

            ' Example: True gives "0" and False gives "1", matching the inverse used by
            ' ConvertBack.
            Return If(Not originalValue, "1", "0")
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' Only the string "0" gives True here. Any other input gives False.
            Return If(TypeOf value Is String, CStr(value) = "0", False)
        End Function
    End Class
End Namespace
