' Maps a Boolean expanded state to a one-character chevron glyph string: right-pointing when
' collapsed, down-pointing when expanded. The conversion is one-way.
Imports System.Windows.Data
Imports System.Globalization

Namespace Guides
    Public Class BooleanToChevronGlyphConverter
        Implements IValueConverter

        ' Converts a bool (true = expanded, false = collapsed) to an appropriate Segoe MDL2 Assets glyph
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim isExpanded As Boolean = False
            ' Any value that is not a Boolean, including Nothing, counts as collapsed and gets the
            ' right chevron.
            If TypeOf value Is Boolean Then
                isExpanded = CType(value, Boolean)
            End If

            If Not isExpanded Then
                ' ConvertFromUtf32 builds the glyph string from the decimal code point; 59244
                ' equals hex E76C, as the trailing note gives.
                Return Char.ConvertFromUtf32(59244) ' E76C - ChevronRight
            Else
                Return Char.ConvertFromUtf32(59149) ' E70D - ChevronDown
            End If
        End Function

        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            ' DoNothing tells WPF to leave the source untouched if this is ever bound two-way.
            Return Binding.DoNothing
        End Function
    End Class
End Namespace
