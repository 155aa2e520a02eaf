' Gives True only when the bound value is the boolean True and the parameter is the string
' "IsActive", compared without regard to case under Option Compare Text. Every other combination
' gives False, including non-boolean values.
Option Compare Text
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class SettingToCheckedConverter
        Implements IValueConverter

        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            If TypeOf value Is Boolean AndAlso TypeOf parameter Is String Then

                Dim isActive As Boolean = CBool(value)
                Dim targetProperty As String = CStr(parameter)

                Return isActive AndAlso targetProperty = "IsActive"
            End If

            Return False
        End Function

        Public Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            ' Returns the incoming value unchanged, so the checked state flows back to the source
            ' as it is, whatever the parameter.
            Return value
        End Function
    End Class
End Namespace
