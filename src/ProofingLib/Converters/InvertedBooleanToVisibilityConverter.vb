Option Compare Text
Imports System.Windows
Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class InvertedBooleanToVisibilityConverter
        Implements IValueConverter

#Region "IValueConverter"
        ''' <summary>
        ''' True, an integer of 1 or more, or a non-empty string give Hidden, which keeps the
        ''' element's layout space. Everything else, including null and 0, gives Visible.
        ''' </summary>
        Public Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim originalValue As Boolean = False

            ' Try to cast to a bool or nullable bool so we're not boxing
            If TypeOf value Is Boolean Then
                originalValue = CBool(value)
            ElseIf TypeOf value Is Boolean? Then
                ' Cannot TryCast to bool? because bool? is a value type
                originalValue = CType(value, Boolean?).GetValueOrDefault()
            ElseIf TypeOf value Is Integer Then
                ' Negative integers count as False.
                originalValue = (value >= 1)
            ElseIf TypeOf value Is String Then
                originalValue = (value <> "")
            End If

            ' Value types can't be null so there is no reason to check for a null value.
            Return If(originalValue, Visibility.Hidden, Visibility.Visible)
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            Return If(TypeOf value Is Visibility, CByte(value) = 1, False)
        End Function
#End Region

    End Class
End Namespace
