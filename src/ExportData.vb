' WPF binding converters and plain data holders. BrushMatchConverter reports whether two bound
' SolidColorBrushes share a color. PointsToDisplayConverter shows a point value in centimeters or
' inches, chosen by CommonBL.IsMetric, and parses edited text back into points. ExportData pairs
' named shortcuts with thumbnail shapes, and GuideInfo records a guide's orientation, position,
' RGB color and master flag.
Imports System.Windows
Imports System.Windows.Data
Imports Hotkeys
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Guides.GuidesModel

Public Class BrushMatchConverter
    Implements IMultiValueConverter

    Public Function Convert(values() As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IMultiValueConverter.Convert
        ' Too few bound values, or a value that is not a SolidColorBrush, gives False instead of
        ' an error, so an unresolved binding reads as no match.
        If values Is Nothing OrElse values.Length < 2 Then Return False

        Dim brush1 As Media.SolidColorBrush = TryCast(values(0), Media.SolidColorBrush)
        Dim brush2 As Media.SolidColorBrush = TryCast(values(1), Media.SolidColorBrush)
        If brush1 Is Nothing OrElse brush2 Is Nothing Then Return False

        ' Only the Color values are compared, so two separate brush objects with the same color
        ' count as a match.
        Return (brush1.Color = brush2.Color)
    End Function

    Public Function ConvertBack(value As Object, targetTypes() As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object() Implements IMultiValueConverter.ConvertBack
        Throw New NotImplementedException()
    End Function
End Class
Public Class PointsToDisplayConverter
    Implements IValueConverter

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.Convert
        ' Get the value as single, return zero if error
        If value Is Nothing Then Return 0.0

        Dim valueToConvert As Single
        ' Any value that cannot be cast to Single falls into the Catch and shows as zero.
        Try
            valueToConvert = CType(value, Single)
        Catch
            Return 0.0
        End Try

        ' If the measurement is metric, convert from points to centimeters
        If CommonBL.IsMetric Then
            ' Dividing by the per-unit factor turns points into display units, rounded to two
            ' decimal places.
            Return Math.Round(valueToConvert / CustomControls.Length.PointsToCm, 2)
        Else
            ' If not metric, convert from points to inches
            Return Math.Round(valueToConvert / CustomControls.Length.PointsToInch, 2)
        End If
    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements IValueConverter.ConvertBack
        If value Is Nothing Then Return 0.0F

        ' Get the value as double, return zero if error
        Dim valueToConvert As Double
        If Not Double.TryParse(value.ToString(), valueToConvert) Then Return 0.0F

        ' Multiplying by the same factor that Convert divides by restores points, so a round trip
        ' loses only the rounding.
        If CommonBL.IsMetric Then Return valueToConvert * CustomControls.Length.PointsToCm
        Return valueToConvert * CustomControls.Length.PointsToInch
    End Function
End Class
Public Class ExportData
    Public Property Shortcuts As List(Of KeyValuePair(Of String, Shortcut))
    Public Property Shapes As IEnumerable(Of ThumbnailItem)
End Class
Public Class GuideInfo
    Public Property Orientation As PpGuideOrientation
    Public Property Position As Single
    Public Property ColorRGB As Integer
    Public Property IsMaster As Boolean

    Public Sub New()

    End Sub

    Public Sub New(orientation As PpGuideOrientation, position As Single, colorRgb As Integer, isMaster As Boolean)
        Me.Orientation = orientation
        Me.Position = position
        Me.ColorRGB = colorRgb
        Me.IsMaster = isMaster
    End Sub
End Class
