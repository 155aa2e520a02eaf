' Sizes square tiles from a multi-binding that supplies available width, available height and an
' item count. It falls back to 30 when any of these is missing or unparseable, or when the count
' is below 1. Otherwise it divides the area into 30-unit cells and returns the larger cell
' dimension less a 20-unit margin.
Imports System.Globalization
Imports System.Windows.Data

Namespace Guides
Public Class FullItemSquareSizeConverter
    Implements IMultiValueConverter

    Private MinimumSize As Double = 30

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Dim availableWidth As Double
        Dim availableHeight As Double
        Dim itemCount As Integer

        ' Values are read in the order width, height, count, and each is parsed from its ToString
        ' text. A null entry makes ?. yield Nothing, which fails TryParse and returns the
        ' fallback.
        If Not Double.TryParse(values(0)?.ToString(), availableWidth) OrElse
           Not Double.TryParse(values(1)?.ToString(), availableHeight) OrElse
           Not Integer.TryParse(values(2)?.ToString(), itemCount) OrElse
           itemCount < 1 Then
            Return MinimumSize
        End If

        ' Calculate the base number of columns and rows
        Dim columns As Double = Math.Floor(availableWidth / MinimumSize)
        Dim rows As Double = Math.Floor(availableHeight / MinimumSize)

        ' Ensure at least one column or row
        columns = Math.Max(1, CInt(columns))
        ' Clamping to 1 prevents a division by zero when a side is under 30, for example a width
        ' of 10.
        rows = Math.Max(1, CInt(rows))

        ' Calculate maximum square size
        Dim maxAllowedSize As Double = MinimumSize

        ' For example, width 100 and height 250 give 3 columns and 8 rows. Because 33.3 > 31.25,
        ' the width branch is taken and returns (100-20)/3 = 26.67.
        If (availableWidth - 0) / columns > (availableHeight - 0) / rows Then
            maxAllowedSize = (availableWidth - 20) / columns
        Else
            maxAllowedSize = (availableHeight - 20) / rows
        End If

        ' Small areas can go negative: width 10 and height 10 give (10-20)/1 = -10, which is
        ' clamped to 0.
        Return Math.Max(0, maxAllowedSize)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function

End Class
End Namespace
