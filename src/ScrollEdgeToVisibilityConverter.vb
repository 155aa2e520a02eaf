' Decides whether a scroll hint at one edge is shown, given an offset and an extent, with the edge
' named by the converter parameter as "Left" or "Right". Missing values or a non-positive extent
' collapse the hint. Any other parameter always shows it. Errors are logged and give Visible.
Imports System.Windows
Imports System.Windows.Data
Imports System.Globalization

Public Class ScrollEdgeToVisibilityConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IMultiValueConverter.Convert
        Try
            If values Is Nothing OrElse values.Length < 2 Then Return Visibility.Collapsed

            Dim offset As Double = 0
            Dim extent As Double = 0

            ' CDbl throws on non-numeric input. The Catch logs the error and the method returns
            ' Visible.
            If values(0) IsNot Nothing Then offset = CDbl(values(0))
            If values(1) IsNot Nothing Then extent = CDbl(values(1))

            Dim edge As String = TryCast(parameter, String)
            If String.IsNullOrEmpty(edge) Then edge = String.Empty

            ' A zero extent collapses both edges before the parameter is checked.
            If extent <= 0 Then Return Visibility.Collapsed

            ' The hint hides within 16 units of an end.
            Const tolerance As Double = 16.0

            If String.Equals(edge, "Left", StringComparison.OrdinalIgnoreCase) Then
                Return If(offset <= tolerance, Visibility.Collapsed, Visibility.Visible)
            ElseIf String.Equals(edge, "Right", StringComparison.OrdinalIgnoreCase) Then


                ' With extent 500, offset 490 is at least 484, so the hint collapses. Offset 400
                ' shows it.
                Return If(offset >= extent - tolerance, Visibility.Collapsed, Visibility.Visible)
            Else

                Return Visibility.Visible
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Connect, "ScrollEdgeToVisibilityConverter " & ex.ToString, False)
        End Try
        Return Visibility.Visible

    End Function

    ''' <summary>
    ''' ConvertBack is not supported and always throws.
    ''' </summary>
    Public Function ConvertBack(value As Object, targetType() As Type, parameter As Object, culture As CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotSupportedException()
    End Function
End Class
