' Multi-binding converter that reports whether the first bound object's type has a property whose
' name is given by the converter parameter.
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class NullCheckConverter
        Implements IMultiValueConverter

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
            ' Exactly two bound values are required even though only the first is read. Any other
            ' count, a null array or a null parameter gives False.
            If values Is Nothing OrElse values.Length <> 2 OrElse parameter Is Nothing Then
                Return False
            End If

            Dim obj As Object = values(0)
            Dim propertyName As String = parameter.ToString()

            If obj Is Nothing Then
                Return False
            End If

            Dim type As Type = obj.GetType()
            ' The result depends only on the type, so it is True even when that property currently
            ' holds Nothing.
            Return type.GetProperty(propertyName) IsNot Nothing
        End Function

        Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class

End Namespace
