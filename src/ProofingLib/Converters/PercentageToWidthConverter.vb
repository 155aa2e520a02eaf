' Scales a 0–100 percentage to a bar width out of a fixed 198 units.
Imports System.Windows.Data
Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class PercentageToWidthConverter
        Implements IValueConverter
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            ' Assuming value is a double between 0 and 100
            Dim numericValue As Double = CDbl(value)
            ' This 198 must track the bar's width in the XAML that uses this converter.
            Dim maxWidth As Double = 200 - 2  ' Total width minus borders. Hardcoded in the UI. HACK.
            ' Example: 50 gives 198 * 0.5 = 99. Values outside 0–100 are not clamped, so 150 gives
            ' 297.
            Dim newWidth As Double = maxWidth * (numericValue / 100)
            Return newWidth
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
