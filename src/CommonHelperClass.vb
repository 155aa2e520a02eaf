Option Compare Text
Imports PowerPointApi = NetOffice.PowerPointApi
Imports OfficeApi = NetOffice.OfficeApi

''' <summary>
''' The chart pane's formatting actions: each ChartControl control, named by controlName, applies
''' its value to every selected chart. Axis, label and legend members are used late-bound, as in
''' ChartControl.setControlPanelProperties.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class CommonHelperClass

    ''' <summary>
    ''' Passed to the late-bound axis members below in place of an enum value; each Checked = False
    ''' setting uses xlNone to turn the feature off.
    ''' </summary>
    Private Const xlNone As Integer = -4142
    Private Const xlTickMarkOutside As Integer = 3
    Private Const xlTickLabelPositionNextToAxis As Integer = 4

    ''' <summary>
    ''' Holds no state: every action works on the current selection and the pane passed to it.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The chart shapes in the current selection.
    ''' </summary>
    Private Shared Function SelectedCharts() As List(Of PowerPointApi.Shape)
        ' If there is no active window or the selection cannot be read, the Catch below swallows
        ' the error and the caller gets an empty list, not an exception.
        Dim result As New List(Of PowerPointApi.Shape)
        Try
            Dim sel As PowerPointApi.Selection = AddinCore.Appl.ActiveWindow.Selection
            ' A text selection is included so that a chart is still found while the cursor is
            ' inside a shape's text.
            If sel.Type = PowerPointApi.Enums.PpSelectionType.ppSelectionShapes OrElse sel.Type = PowerPointApi.Enums.PpSelectionType.ppSelectionText Then
                For Each shp As PowerPointApi.Shape In sel.ShapeRange
                    If shp.HasChart = OfficeApi.Enums.MsoTriState.msoTrue Then result.Add(shp)
                Next
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Applies the value of the pane control controlName to the selected charts. Nothing happens
    ''' while the pane is being filled from a chart (settingControlPanelProperties).
    ''' </summary>
    Public Sub formatCharts(controlName As String, cc As ChartControl)
        ' The pane is filled from a chart by setting its controls, which raises the same change
        ' events; leaving here keeps that filling from writing values straight back to the charts.
        If cc Is Nothing OrElse cc.settingControlPanelProperties Then Exit Sub
        cc.lblErrorMessage.Text = ""
        ' Read once, so a selection change during the loop does not affect which charts are
        ' formatted.
        Dim charts = SelectedCharts()
        If charts.Count = 0 Then
            cc.lblErrorMessage.Text = "Please select chart" & vbCrLf & " to apply changes."
            Exit Sub
        End If
        For Each shp In charts
            Dim pChart As PowerPointApi.Chart = shp.Chart
            Try
                ' A chart without axes, such as a pie, leaves xAxis and yAxis as Nothing. The
                ' late-bound access in an axis case then throws, and the outer Catch reports and
                ' logs it.
                Dim xAxis As Object = Nothing, yAxis As Object = Nothing
                Try
                    xAxis = pChart.Axes(PowerPointApi.Enums.XlAxisType.xlCategory)
                    yAxis = pChart.Axes(PowerPointApi.Enums.XlAxisType.xlValue)
                Catch ex As Exception
                End Try
                ' Option Compare Text makes these string comparisons, and those in SetLegend and
                ' formatLabelsImproved, case-insensitive.
                Select Case controlName
                    Case "GridlinesX"
                        xAxis.HasMajorGridlines = cc.GridlinesX.Checked
                    Case "GridlinesY"
                        yAxis.HasMajorGridlines = cc.GridlinesY.Checked
                    Case "BorderX"
                        xAxis.Border.LineStyle = If(cc.BorderX.Checked, CInt(PowerPointApi.Enums.XlBorderWeight.xlHairline), xlNone)
                    Case "BorderY"
                        yAxis.Border.LineStyle = If(cc.BorderY.Checked, CInt(PowerPointApi.Enums.XlBorderWeight.xlHairline), xlNone)
                    Case "LabelsX"
                        xAxis.TickLabelPosition = If(cc.LabelsX.Checked, xlTickLabelPositionNextToAxis, xlNone)
                    Case "LabelsY"
                        yAxis.TickLabelPosition = If(cc.LabelsY.Checked, xlTickLabelPositionNextToAxis, xlNone)
                    Case "TicksX"
                        xAxis.MajorTickMark = If(cc.TicksX.Checked, xlTickMarkOutside, xlNone)
                    Case "TicksY"
                        yAxis.MajorTickMark = If(cc.TicksY.Checked, xlTickMarkOutside, xlNone)
                    Case "LabelFormatX"
                        xAxis.TickLabels.NumberFormat = cc.LabelFormatX.Text
                    Case "LabelFormatY"
                        yAxis.TickLabels.NumberFormat = cc.LabelFormatY.Text
                    ' With no item selected (index -1) or the first item (index 0), the display
                    ' unit is cleared; index 3 gives -(3 + 1) = -4.
                    Case "DisplayUnitY"
                        ' Index 1 "Hundreds" is xlHundreds (-2) ... index 9 "Trillions" is -10.
                        yAxis.DisplayUnit = If(cc.DisplayUnitY.SelectedIndex <= 0, xlNone, -(cc.DisplayUnitY.SelectedIndex + 1))
                    Case "TickSpacingY"
                        ' Empty or non-numeric text, such as "auto", returns the axis to automatic
                        ' spacing rather than failing. IsNumeric and CDbl both follow the current
                        ' culture.
                        If IsNumeric(cc.TickSpacingY.Text) Then
                            yAxis.MajorUnit = CDbl(cc.TickSpacingY.Text)
                        Else
                            yAxis.MajorUnitIsAuto = True
                        End If
                    Case "MinY"
                        If IsNumeric(cc.MinY.Text) Then yAxis.MinimumScale = CDbl(cc.MinY.Text) Else yAxis.MinimumScaleIsAuto = True
                    Case "MaxY"
                        If IsNumeric(cc.MaxY.Text) Then yAxis.MaximumScale = CDbl(cc.MaxY.Text) Else yAxis.MaximumScaleIsAuto = True
                    Case "AxisLabelX"
                        SetAxisTitle(xAxis, cc.AxisLabelX.Text)
                    Case "AxisLabelY"
                        SetAxisTitle(yAxis, cc.AxisLabelY.Text)
                    Case "cbLegend"
                        SetLegend(pChart, cc.cbLegend.Text)
                    Case "FontSize"
                        If IsNumeric(cc.FontSize.Text) Then SetFontSize(pChart, CSng(cc.FontSize.Text))
                    Case "trckBarGap"
                        ' The track bar moves in steps of 50 percent, e.g. value 3 gives a gap of
                        ' 150%. Only the first chart group is changed, and the value is also
                        ' stored in the shape's custom XML.
                        Dim gap As Integer = cc.trckBarGap.Value * 50
                        CType(pChart.ChartGroups(1), PowerPointApi.ChartGroup).GapWidth = gap
                        cc.lblGapValue.Text = gap & "%"
                        SetCustomDataNode(shp, "//BarGap", CStr(gap))
                    Case "cbShowTotals"
                        ' formatLabelsImproved works on every selected chart itself, so this case
                        ' relabels all of them on each pass of the outer loop. A blank font size
                        ' falls back to 11.5.
                        formatLabelsImproved(cc.LabelFormat.Text, If(cc.FontSize.Text <> "", cc.FontSize.Text, "11.5"), cc.cbShowTotals.Checked)
                End Select
            Catch ex As Exception
                ' A failure on one chart is reported and logged, then the loop goes on with the
                ' next selected chart.
                cc.lblErrorMessage.Text = "Please select chart" & vbCrLf & " to apply changes."
                CommonBL.SaveLog("ERROR", LogType.LogError, "formatCharts " & controlName & " " & ex.ToString, False)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Empty text removes the axis title.
    ''' </summary>
    Private Shared Sub SetAxisTitle(axis As Object, text As String)
        ' Turning HasTitle on before setting Caption is needed because AxisTitle exists only while
        ' the axis has a title.
        If text = "" Then
            axis.HasTitle = False
        Else
            axis.HasTitle = True
            axis.AxisTitle.Caption = text
        End If
    End Sub

    ''' <summary>
    ''' Any text not listed here still turns the legend on but leaves its position unchanged.
    ''' </summary>
    Private Shared Sub SetLegend(pChart As PowerPointApi.Chart, text As String)
        ' "None", "(None)" and empty text all mean no legend.
        Select Case text
            Case "None", "(None)", ""
                pChart.HasLegend = False
                Exit Sub
        End Select
        pChart.HasLegend = True
        Select Case text
            Case "Top Right"
                ' "Top Right" maps to the corner position.
                pChart.Legend.Position = PowerPointApi.Enums.XlLegendPosition.xlLegendPositionCorner
            Case "Right"
                pChart.Legend.Position = PowerPointApi.Enums.XlLegendPosition.xlLegendPositionRight
            Case "Left"
                pChart.Legend.Position = PowerPointApi.Enums.XlLegendPosition.xlLegendPositionLeft
            Case "Top"
                pChart.Legend.Position = PowerPointApi.Enums.XlLegendPosition.xlLegendPositionTop
            Case "Bottom"
                pChart.Legend.Position = PowerPointApi.Enums.XlLegendPosition.xlLegendPositionBottom
        End Select
    End Sub

    ''' <summary>
    ''' The size goes to the tick labels of both axes, the legend entries and every data label.
    ''' </summary>
    Private Shared Sub SetFontSize(pChart As PowerPointApi.Chart, size As Single)
        For Each axisType In {PowerPointApi.Enums.XlAxisType.xlCategory, PowerPointApi.Enums.XlAxisType.xlValue}
            ' Each axis has its own Try, so a chart lacking one axis still gets the other axis,
            ' the legend and the labels resized.
            Try
                CType(pChart.Axes(axisType), PowerPointApi.Axis).TickLabels.Font.Size = size
            Catch ex As Exception
            End Try
        Next
        If pChart.HasLegend Then
            For Each entry As PowerPointApi.LegendEntry In CType(pChart.Legend.LegendEntries(), IEnumerable)
                entry.Font.Size = size
            Next
        End If
        For Each ser As PowerPointApi.Series In pChart.SeriesCollection
            If ser.HasDataLabels Then
                Dim labels As PowerPointApi.DataLabels = ser.DataLabels()
                ' The DataLabels collection is indexed from 1.
                For i As Integer = 1 To labels.Count
                    labels(i).Font.Size = size
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Updates a matching node in every custom XML part of the shape. Parts without the XPath are
    ''' skipped, and no node is created, so nothing is stored on a shape that lacks one.
    ''' </summary>
    Private Shared Sub SetCustomDataNode(shp As PowerPointApi.Shape, xPath As String, text As String)
        For Each part As OfficeApi.CustomXMLPart In shp.CustomerData
            Dim node As OfficeApi.CustomXMLNode = part.SelectSingleNode(xPath)
            If node IsNot Nothing Then node.Text = text
        Next
    End Sub

    ''' <summary>
    ''' Writes the data label text of every point of the selected charts from format, one of the
    ''' pane's label formats: "Abs" (absolute value) or "%" (share of the category total), each
    ''' with optional decimals (".0", ",00"), optionally followed by the other in brackets, with
    ''' "NL" putting that on a new line, e.g. "Abs.0 (%)" gives "12.5 (25%)". "(None)" removes
    ''' the labels. With showTotals the category total heads the label of the last series
    ''' (waterfall charts keep their total series and only show or hide its labels). On a Marimekko
    ''' only the first of the two points of each category is labelled.
    ''' </summary>
    Public Sub formatLabelsImproved(format As String, fontSize As String, showTotals As Boolean)
        Dim size As Single = If(IsNumeric(fontSize), CSng(fontSize), 11.5!)
        For Each shp In SelectedCharts()
            Dim pChart As PowerPointApi.Chart = shp.Chart
            Dim chartType As String = shp.Tags("CHARTTYPE")
            Dim isMarimekko As Boolean = chartType = "Marimekko"
            Dim isWaterfall As Boolean = chartType = "Waterfall"
            ' Bars only: leader lines (xlLine series) take no labels and no part in the totals.
            Dim bars = CType(pChart.SeriesCollection, IEnumerable).Cast(Of PowerPointApi.Series).Where(Function(s) s.ChartType <> OfficeApi.Enums.XlChartType.xlLine).ToList()
            ' On a waterfall the last bar series is the total series. Only its label visibility
            ' follows showTotals, and it is then dropped so it is neither relabelled nor counted
            ' in the category totals.
            If isWaterfall AndAlso bars.Count > 0 Then
                bars.Last().HasDataLabels = showTotals
                bars.RemoveAt(bars.Count - 1)
            End If
            If bars.Count = 0 Then Continue For
            ' The first bar series sets how many points are labelled; a longer series has its
            ' extra points left untouched.
            Dim pointCount As Integer = SeriesValues(bars(0)).Length
            For Each ser In bars
                If format = "(None)" OrElse format = "" Then
                    ser.HasDataLabels = False
                    Continue For
                End If
                ser.HasDataLabels = True
                Dim values = SeriesValues(ser)
                Dim labels As Object = ser.DataLabels()
                For p As Integer = 1 To Math.Min(values.Length, pointCount)
                    ' The category total sums point p over all bar series, with shorter series
                    ' counting 0. For example, series of 10 and 30 give 40, so "%" labels them 25%
                    ' and 75%.
                    Dim total As Double = bars.Sum(Function(s) If(SeriesValues(s).Length >= p, SeriesValues(s)(p - 1), 0))
                    Dim text As String = LabelText(format, values(p - 1), total)
                    ' Even-numbered points get empty text, so each two-point Marimekko category is
                    ' labelled once.
                    If isMarimekko AndAlso p Mod 2 = 0 Then text = ""
                    ' Only the last bar series gets the total, and only where its label is not
                    ' blank. With "Abs", a total of 40 and a value of 30, the text is "40", a line
                    ' break, then "30".
                    If showTotals AndAlso Not isWaterfall AndAlso ser Is bars.Last() AndAlso text <> "" Then
                        text = FormatDecimals(total, DecimalsOf(format)) & vbCr & text
                    End If
                    Try
                        ' One bad point is logged at debug level and skipped without stopping the
                        ' other points.
                        Dim lbl As Object = labels(p)
                        lbl.Text = text
                        lbl.Font.Size = size
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "formatLabelsImproved point " & p & ": " & ex.Message, False)
                    End Try
                Next
            Next
            ' Stores the chosen format in the shape's custom XML, as the bar gap is stored.
            SetCustomDataNode(shp, "//DataFormat", format)
        Next
    End Sub

    Private Shared Function SeriesValues(ser As PowerPointApi.Series) As Double()
        Dim v As Object = ser.Values
        If v Is Nothing Then Return New Double() {}
        ' Empty or non-numeric cells become 0, so they add nothing to totals and their label shows
        ' 0.
        Return CType(v, IEnumerable).Cast(Of Object).Select(Function(o) If(o IsNot Nothing AndAlso IsNumeric(o), CDbl(o), 0.0)).ToArray()
    End Function

    ''' <summary>
    ''' Decimals of the first part: ".00" or ",00" gives 2.
    ''' </summary>
    Private Shared Function DecimalsOf(part As String) As Integer
        ' Only the first run of zeros after a dot or comma counts: "Abs" gives 0, "%.0 (Abs.00)"
        ' gives 1.
        Dim m = System.Text.RegularExpressions.Regex.Match(part, "[.,](0+)")
        Return If(m.Success, m.Groups(1).Length, 0)
    End Function

    Private Shared Function FormatDecimals(value As Double, decimals As Integer) As String
        ' Builds a pattern such as "#,##0.00" for 2 decimals. Separators and rounding follow the
        ' current culture, e.g. 1234.56 with 1 decimal gives "1,234.6" under an English culture.
        Return value.ToString("#,##0" & If(decimals > 0, "." & New String("0"c, decimals), ""))
    End Function

    Private Shared Function FormatPart(part As String, value As Double, total As Double) As String
        part = part.Trim()
        ' A zero total gives 0% instead of dividing by zero. A negative value gives a negative
        ' share, e.g. -5 of 20 gives "-25%".
        If part.StartsWith("%") Then
            Return FormatDecimals(If(total = 0, 0, value / total * 100), DecimalsOf(part)) & "%"
        ElseIf part.StartsWith("Abs") Then
            Return FormatDecimals(Math.Abs(value), DecimalsOf(part))
        End If
        ' A part that is neither "%" nor "Abs" shows the signed value.
        Return FormatDecimals(value, DecimalsOf(part))
    End Function

    Protected Friend Shared Function LabelText(format As String, value As Double, total As Double) As String
        ' " NL " needs its surrounding spaces to count; it is replaced by a single space before
        ' the bracket is split off.
        Dim newLine As Boolean = format.Contains(" NL ")
        Dim main As String = format.Replace(" NL ", " ")
        Dim second As String = ""
        Dim open As Integer = main.IndexOf("(")
        ' Splits only when "(" is not the first character, so a format that begins with a bracket
        ' is formatted as one part. "Abs.0 (%)" splits into "Abs.0 " and "%".
        If open > 0 Then
            second = main.Substring(open + 1).TrimEnd(")"c)
            main = main.Substring(0, open)
        End If
        Dim text As String = FormatPart(main, value, total)
        ' The bracketed part follows on a new line when " NL " was present, otherwise after a
        ' space. With 12.5 of a total of 50, "Abs.0 (%)" gives "12.5 (25%)".
        If second <> "" Then text &= If(newLine, vbCr, " ") & "(" & FormatPart(second, value, total) & ")"
        Return text
    End Function
End Class
