Imports System.Windows.Data

Namespace ProofingLib.Converters
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class InvertedBooleanConverter
        Implements IValueConverter

#Region "IValueConverter"
        ''' <summary>
        ''' Private, so it can be reached only through IValueConverter. Null or non-Boolean input
        ''' counts as False and so yields True.
        ''' </summary>
        Private Function Convert(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
            Dim originalValue As Boolean = False

            ' Try to cast to a bool or nullable bool so we're not boxing
            If TypeOf value Is Boolean Then
                originalValue = CBool(value)
            ElseIf TypeOf value Is Boolean? Then
                ' Cannot TryCast to bool? because bool? is a value type
                originalValue = CType(value, Boolean?).GetValueOrDefault()
            End If

            ' Value types can't be null so there is no reason to check for a null value.
            Return Not originalValue
        End Function

        ''' <summary>
        ''' Only a Boolean is inverted. Anything else writes False back.
        ''' </summary>
        Private Function ConvertBack(ByVal value As Object, ByVal targetType As Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
            If TypeOf value Is Boolean Then
                Return Not CBool(value)
            Else
                Return False
            End If
        End Function
#End Region

    End Class
End Namespace
