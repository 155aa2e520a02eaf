' Compares the first two values of a multi-binding as text, ignoring case, and returns a Boolean.
Imports System.Windows.Data
Imports System.Globalization

Public Class EqualityConverter
    Implements IMultiValueConverter
    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        If values IsNot Nothing AndAlso values.Length >= 2 Then
            ' Nothing becomes an empty string, so Nothing and "" count as equal. Any values after
            ' the second are ignored.
            Dim v1 As String = If(values(0)?.ToString(), "")
            Dim v2 As String = If(values(1)?.ToString(), "")
            Return String.Equals(v1, v2, StringComparison.OrdinalIgnoreCase)
        End If
        ' A missing array or fewer than two values gives False.
        Return False
    End Function
    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function

End Class
