' Binds an enum to a boolean: Convert is True when the value's integer form equals the parameter,
' and ConvertBack returns the parameter for True and Binding.DoNothing for False.
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class EnumToBooleanConverter
        Implements IValueConverter

        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' String.Equals needs a string parameter holding the number, so value 2 matches "2"
            ' but not the enum member's name.
            Return CInt(value).ToString.Equals(parameter)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return If(CBool(value), parameter, Binding.DoNothing)
        End Function
    End Class
End Namespace
