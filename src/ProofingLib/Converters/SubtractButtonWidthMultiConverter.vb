' Multi-binding converter that subtracts a padding from the first bound width. The padding comes
' from the converter parameter, or 159 when the parameter is absent.
Imports System.Windows
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class SubtractButtonWidthMultiConverter
        Implements IMultiValueConverter

        Property ButtonWidth As Double = 0

        Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            Try
                ' More than two values gives UnsetValue, so the binding uses its FallbackValue or
                ' the property default.
                If values.Length > 2 Then
                    Return DependencyProperty.UnsetValue
                End If
                If TypeOf values(0) IsNot Double Then
                    Return DependencyProperty.UnsetValue
                End If
                ' A string parameter such as "120" is parsed by CDbl, so a width of 400 gives 280.
                ' A parameter that cannot be converted throws, and the Catch turns that into 159.
                Dim recentListItemPadding As Double = CDbl(If(parameter Is Nothing, 159, parameter))
                Return CDbl(values(0)) - recentListItemPadding
            Catch ex As Exception
                ' Just use a default value if there is an exception
            End Try
            ' Reached only after an exception, for example an empty values array.
            Return 159
        End Function

        Public Function ConvertBack(values As Object, targetType() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
