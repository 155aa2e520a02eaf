' Converts an enum value to its integer and back. Convert reparses the value's own name within its
' enum type before applying CInt, and ConvertBack parses the incoming value's text into the
' binding's target type.
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class EnumToIntConverter
        Implements IValueConverter
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' value.GetType must be an enum type, or Enum.Parse throws.
            Return CInt(System.Enum.Parse(value.GetType, value.ToString))
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return CType(System.Enum.Parse(targetType, value.ToString), [Enum])
        End Function
    End Class
End Namespace
