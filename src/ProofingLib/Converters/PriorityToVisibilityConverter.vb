' Multi-binding converter that shows a ribbon element only when its own priority equals the
' priority currently chosen as visible.
Imports System.Windows
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class PriorityToVisibilityConverter
        Implements IMultiValueConverter

        Public Function Convert(values As Object(), targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
            ' values(0) is the priority of the ribbon
            ' values(1) is the highest priority shown visible
            If values.Length <> 2 Then Return Windows.Visibility.Collapsed
            ' While the second binding has no value yet (UnsetValue), every element is shown.
            If values(1) Is DependencyProperty.UnsetValue Then Return Windows.Visibility.Visible
            If values(0) IsNot Nothing Then
                ' Equals compares boxed values, so both bindings must supply the same type:
                ' Integer 1 and Long 1 do not match and collapse the element. A null own priority
                ' skips this check and shows the element.
                If Not values(0).Equals(values(1)) Then
                    Return Windows.Visibility.Collapsed
                End If
            End If
            Return Windows.Visibility.Visible
        End Function

        Public Function ConvertBack(value As Object, targetTypes As Type(), parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function
    End Class
End Namespace
