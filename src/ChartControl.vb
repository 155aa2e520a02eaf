' A WinForms user control, exposed to COM, that shows and edits the formatting of the PowerPoint
' chart currently selected. setControlPanel picks a layout from the shape's CHARTTYPE tag, then
' setControlPanelProperties copies axis, legend and chart-type state into the controls, and
' setChartControlOptions reads saved options from the shape's custom XML parts. While
' setControlPanelProperties fills the controls, the settingControlPanelProperties flag is raised.
' User edits go the other way: most handlers pass the control's name to
' CommonHelperClass.formatCharts, the waterfall handlers change the chart's series and write the
' new option back into the custom XML, and mouse or selection events record an undo point. With
' Option Compare Text, every string comparison here ignores case, including CHARTTYPE, node text
' and control names.
Option Compare Text
Imports System.Runtime.InteropServices
Imports PowerPointApi = NetOffice.PowerPointApi
Imports OfficeApi = NetOffice.OfficeApi
Imports ExcelApi = NetOffice.ExcelApi

<ComVisible(True)>
<ProgId("QuaveVan.ChartControl")>
<Guid("FFB1C013-D65E-490F-949D-05750C3D8602")>
Partial Public Class ChartControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Workbook and first worksheet of a chart's embedded data; only chkTotalValue_CheckedChanged
    ''' sets them, and it clears both when it finishes.
    ''' </summary>
    Dim wb As ExcelApi.Workbook
    Dim ws As ExcelApi.Worksheet
    Dim checked As Boolean
    Dim _customerData As PowerPointApi.CustomerData
    ''' <summary>
    ''' Field initializers run at construction, so both separators reflect the culture in effect
    ''' when the control is created, not when it is later used.
    ''' </summary>
    Dim NumberDecimalSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
    Dim NumberGroupSeparator As String = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberGroupSeparator
    ''' <summary>
    ''' Last label format pushed to the chart; it starts as Nothing, which VB compares equal to an
    ''' empty string, so an empty first LabelFormat triggers no reformat.
    ''' </summary>
    Dim previousFormat As String
    Dim formatApplied As Boolean = False
    ''' <summary>
    ''' True only while setControlPanelProperties copies chart state into the controls; its Friend
    ''' access lets other code in the add-in read it.
    ''' </summary>
    Protected Friend settingControlPanelProperties As Boolean = False


    ''' <summary>
    ''' Keeps the custom XML parts so the Load handlers can fill the waterfall options from them
    ''' once the controls exist.
    ''' </summary>
    Public Sub New(ByVal customerData As PowerPointApi.CustomerData)
        MyBase.New
        _customerData = customerData
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' COM activation through the ProgId uses this constructor; _customerData stays Nothing, so on
    ''' Load the gap label is just reset to 50%.
    ''' </summary>
    Public Sub New()
        MyBase.New
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            ' ORs one extra extended window style into the base parameters, leaving the styles
            ' already set untouched.
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' This handler and Waterfall_Chart_Options_Load both handle Load, so the saved options are
    ''' read twice on each load.
    ''' </summary>
    Private Sub Chart_Options_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setChartControlOptions(_customerData)
    End Sub

    ''' <summary>
    ''' Setting Text raises LabelFormat.TextChanged, so DisplayFormat_TextChanged reformats the
    ''' chart labels whenever the new text differs from previousFormat.
    ''' </summary>
    Public Sub setLabelFormat(pText As String)
        LabelFormat.Text = pText
    End Sub
    Protected Friend Sub UpdateThemeColor()
        Me.BackColor = AddinCore.OfficeThemeColor.BackgroundColor
        Me.ForeColor = AddinCore.OfficeThemeColor.ForegroundColor(False)
    End Sub
    ''' <summary>
    ''' Lays out the panels for the selected shape and then fills them; when the shape is Nothing,
    ''' the waterfall panel is hidden and every field is cleared and disabled.
    ''' </summary>
    Protected Friend Sub setControlPanel(pShape As PowerPointApi.Shape)
        Dim topNum As Integer = 3
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanel top", False)
        UpdateThemeColor()

        If pShape Is Nothing Then

            If WaterfallPanel.Visible Then
                WaterfallPanel.Visible = False
            End If
            FormatPanel.Top = topNum
            setControlPanelProperties(Nothing)
            Exit Sub
        End If
        ' The custom XML parts are read here, before the branches, because only the Marimekko and
        ' Waterfall branches pass them to setChartControlOptions.
        Dim nCustomerData As PowerPointApi.CustomerData = pShape.CustomerData
        Dim CT As String
        CT = pShape.Tags.Item("CHARTTYPE")

        ' Under Option Compare Text this matches the tag in any case, such as "marimekko". This
        ' layout hides the gap controls, greys out the border and gridline boxes and allows
        ' totals.
        If CT = "Marimekko" Then 'it's a marimekko chart
            FormatPanel.Top = topNum  'show normal controls right away
            If WaterfallPanel.Visible Then
                WaterfallPanel.Visible = False
            End If
            If lblColGar.Visible Then
                lblColGar.Visible = False
            End If
            If trckBarGap.Visible Then
                trckBarGap.Visible = False
            End If
            If lblGapValue.Visible Then
                lblGapValue.Visible = False
            End If
            If BorderX.Enabled Then
                BorderX.Enabled = False
            End If
            If BorderY.Enabled Then
                BorderY.Enabled = False
            End If
            If GridlinesX.Enabled Then
                GridlinesX.Enabled = False
            End If
            If GridlinesY.Enabled Then
                GridlinesY.Enabled = False
            End If
            If Not cbShowTotals.Enabled Then
                cbShowTotals.Enabled = True
            End If

            setChartControlOptions(nCustomerData)
        ElseIf CT = "Waterfall" Then
            ' The waterfall panel is pinned to the top and FormatPanel is placed right under it;
            ' for example, with a panel height of 120 FormatPanel.Top becomes 123.
            If WaterfallPanel.Top <> topNum Then
                WaterfallPanel.Top = topNum
            End If
            FormatPanel.Top = WaterfallPanel.Top + WaterfallPanel.Height
            If Not WaterfallPanel.Visible Then
                WaterfallPanel.Visible = True
            End If
            If Not lblColGar.Visible Then
                lblColGar.Visible = True
            End If
            If Not trckBarGap.Visible Then
                trckBarGap.Visible = True
            End If
            If Not lblGapValue.Visible Then
                lblGapValue.Visible = True
            End If
            If Not BorderX.Enabled Then
                BorderX.Enabled = True
            End If
            If Not BorderY.Enabled Then
                BorderY.Enabled = True
            End If
            If Not GridlinesX.Enabled Then
                GridlinesX.Enabled = True
            End If
            If Not GridlinesY.Enabled Then
                GridlinesY.Enabled = True
            End If
            If Not cbShowTotals.Enabled Then
                cbShowTotals.Enabled = True
            End If

            setChartControlOptions(nCustomerData)
        Else
            ' Any other chart type, or no CHARTTYPE tag: the generic layout shows the gap
            ' controls, enables borders and gridlines, disables totals and does not read the
            ' custom XML.
            FormatPanel.Top = topNum 'show normal controls right away
            If WaterfallPanel.Visible Then
                WaterfallPanel.Visible = False
            End If
            If Not lblColGar.Visible Then
                lblColGar.Visible = True
            End If
            If Not trckBarGap.Visible Then
                trckBarGap.Visible = True
            End If
            If Not lblGapValue.Visible Then
                lblGapValue.Visible = True
            End If
            If Not BorderX.Enabled Then
                BorderX.Enabled = True
            End If
            If Not BorderY.Enabled Then
                BorderY.Enabled = True
            End If
            If Not GridlinesX.Enabled Then
                GridlinesX.Enabled = True
            End If
            If Not GridlinesY.Enabled Then
                GridlinesY.Enabled = True
            End If
            If cbShowTotals.Enabled Then
                cbShowTotals.Enabled = False
            End If
        End If
        setControlPanelProperties(pShape.Chart)
    End Sub

    ''' <summary>
    ''' Copies the chart's category axis, value axis, legend and chart type into the controls. Each
    ''' axis is read in its own Try, so a chart without that axis hides AxisPanel instead of
    ''' stopping the whole refresh.
    ''' </summary>
    Protected Friend Sub setControlPanelProperties(pChart As PowerPointApi.Chart)
        Dim oAxis, obj1, obj2 As Object
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties", False)

        ' Setting the controls below raises their change events, and this flag lets code that
        ' reads it tell those events apart from user edits; it is cleared before each normal
        ' return.
        settingControlPanelProperties = True
        ' With no chart, every field is blanked and both panels are disabled, so the user has
        ' nothing to edit.
        If pChart Is Nothing Then
            GridlinesX.Checked = False
            BorderX.Checked = False
            LabelsX.Checked = False
            TicksX.Checked = False
            GridlinesY.Checked = False
            BorderY.Checked = False
            LabelsY.Checked = False
            TicksY.Checked = False
            FontSize.Text = ""
            TickSpacingY.Text = ""
            LabelFormatX.Text = ""
            LabelFormatY.Text = ""
            AxisLabelX.Text = ""
            AxisLabelY.Text = ""
            LabelFormat.Text = ""
            DisplayUnitY.SelectedIndex = -1
            MinY.Text = ""
            MaxY.Text = ""
            FormatPanel.Enabled = False
            WaterfallPanel.Enabled = False
            settingControlPanelProperties = False
            Exit Sub
        End If
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties top", False)
        If Not FormatPanel.Enabled Then
            FormatPanel.Enabled = True
        End If
        If Not WaterfallPanel.Enabled Then
            WaterfallPanel.Enabled = True
        End If

        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties category axis", False)
        ' Category Axis Formatting
        Try
            ' The axis is late-bound through Object, so a missing member or a chart without a
            ' category axis raises an error, and the outer Catch then hides AxisPanel.
            oAxis = pChart.Axes(PowerPointApi.Enums.XlAxisType.xlCategory)

            ' Gridline and border reads have their own empty Catch blocks, so their failure leaves
            ' the old check state and does not stop the reads that follow.
            Try
                GridlinesX.Checked = oAxis.HasMajorGridlines
            Catch ex As Exception
            End Try

            Try

                BorderX.Checked = (oAxis.Border.LineStyle = PowerPointApi.Enums.XlBorderWeight.xlHairline)

            Catch ex As Exception
            End Try

            ' Labels count as shown for any tick label position other than none; ticks likewise
            ' for any major tick mark other than none.
            LabelsX.Checked = Not oAxis.TickLabelPosition = PowerPointApi.Enums.XlConstants.xlNone

            TicksX.Checked = Not oAxis.MajorTickMark = PowerPointApi.Enums.XlTickMark.xlTickMarkNone
            LabelFormatX.Text = oAxis.TickLabels.numberformat

            ' Without a title, the label box is blanked so text from the previously selected chart
            ' does not remain.
            If oAxis.HasTitle Then
                AxisLabelX.Text = oAxis.axistitle.caption
            Else
                AxisLabelX.Text = ""
            End If

            If Not AxisPanel.Visible Then
                AxisPanel.Visible = True
            End If
            oAxis = Nothing
        Catch ex2 As Exception

            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties category axis error:" + ex2.ToString, False)

            If AxisPanel.Visible Then
                AxisPanel.Visible = False
            End If
        End Try


        ' ---------------------- Value Axis -----------------------------------
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties value axis", False)
        Try
            ' Unlike the category axis, the value-axis reads share a single Try, so one failed
            ' read skips every value-axis field after it.
            Dim oYAxis As Object = pChart.Axes(PowerPointApi.Enums.XlAxisType.xlValue)

            GridlinesY.Checked = oYAxis.HasMajorGridlines

            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties grid lines", False)
            BorderY.Checked = (oYAxis.Border.LineStyle = PowerPointApi.Enums.XlBorderWeight.xlHairline)

            LabelsY.Checked = Not oYAxis.TickLabelPosition = PowerPointApi.Enums.XlConstants.xlNone

            TicksY.Checked = Not oYAxis.MajorTickMark = PowerPointApi.Enums.XlTickMark.xlTickMarkNone

            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties font size", False)
            FontSize.Text = oYAxis.TickLabels.Font.Size

            ' An automatic major unit shows as "(Auto)", while automatic minimum and maximum show
            ' as blank boxes; these are the states the user sees for auto scaling.
            If oYAxis.MajorUnitIsAuto Then
                TickSpacingY.Text = "(Auto)"
            Else
                TickSpacingY.Text = oYAxis.MajorUnit
            End If

            If oYAxis.MinimumScaleIsAuto Then
                MinY.Text = ""
            Else
                MinY.Text = oYAxis.MinimumScale
            End If

            If oYAxis.MaximumScaleIsAuto Then
                MaxY.Text = ""
            Else
                MaxY.Text = oYAxis.MaximumScale
            End If

            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties scale", False)

            LabelFormatY.Text = oYAxis.TickLabels.numberformat


            Try
                ' The display unit maps to a list index as -DisplayUnit - 1: -1 gives index 0, -2
                ' gives index 1 and -5 gives index 4. Values of 20 or more in either direction
                ' select index 0.
                If oYAxis.DisplayUnit > -20 AndAlso oYAxis.DisplayUnit < 20 Then
                    ' A positive unit inside the range gives an index below -1, which ComboBox
                    ' rejects, and the Catch then selects index 0.
                    DisplayUnitY.SelectedIndex = (oYAxis.DisplayUnit * -1) - 1
                Else
                    DisplayUnitY.SelectedIndex = 0
                End If
            Catch ex As Exception
                DisplayUnitY.SelectedIndex = 0
            End Try

            If oYAxis.HasTitle Then
                AxisLabelY.Text = oYAxis.axistitle.caption
            Else
                AxisLabelY.Text = ""
            End If

            If Not AxisPanel.Visible Then
                AxisPanel.Visible = True
            End If
            oYAxis = Nothing

        Catch ex2 As Exception
            If AxisPanel.Visible Then
                AxisPanel.Visible = False
            End If
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties value axis error:" + ex2.ToString, False)


            ' Without a value axis, there is no tick label font, so the font size is taken from
            ' the first legend entry, or, with no legend, from the data labels.
            If pChart.HasLegend Then
                Dim leEntries As PowerPointApi.LegendEntries = pChart.Legend.LegendEntries
                Dim iEntry As Integer = leEntries.Count()

                ' Exit For stops after the first entry, so the first legend entry sets the size.
                For nei = 1 To iEntry
                    Dim leEntry As PowerPointApi.LegendEntry = leEntries.Item(nei)
                    FontSize.Text = leEntry.Font.Size
                    Exit For
                Next

            Else
                ' Here Exit For only leaves the inner label loop, so each series that has data
                ' labels overwrites FontSize, and the last such series sets the shown size.
                For obj1 = 1 To pChart.SeriesCollection.Count
                    Dim oSeries As PowerPointApi.Series
                    Dim oDLabel As PowerPointApi.DataLabel

                    oSeries = pChart.SeriesCollection(obj1)
                    If oSeries.HasDataLabels Then
                        For obj2 = 1 To oSeries.DataLabels.Count
                            oDLabel = oSeries.DataLabels(obj2)
                            FontSize.Text = oDLabel.Font.Size
                            Exit For
                        Next
                    End If
                Next
            End If

        End Try
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties pChart.HasLegend =" & pChart.HasLegend, False)
        If pChart.HasLegend Then
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties pChart.Legend.Position=" & pChart.Legend.Position, False)
            ' Legend positions map to the fixed texts the legend combo uses; a chart without a
            ' legend shows "(None)", and an unknown position blanks the box.
            Select Case pChart.Legend.Position
                Case PowerPointApi.Enums.XlLegendPosition.xlLegendPositionCorner
                    cbLegend.Text = "Top Right"
                Case PowerPointApi.Enums.XlLegendPosition.xlLegendPositionRight
                    cbLegend.Text = "Right"
                Case PowerPointApi.Enums.XlLegendPosition.xlLegendPositionLeft
                    cbLegend.Text = "Left"
                Case PowerPointApi.Enums.XlLegendPosition.xlLegendPositionBottom
                    cbLegend.Text = "Bottom"
                Case PowerPointApi.Enums.XlLegendPosition.xlLegendPositionTop
                    cbLegend.Text = "Top"
                Case PowerPointApi.Enums.XlLegendPosition.xlLegendPositionCustom
                    cbLegend.Text = "Custom"
                Case Else
                    cbLegend.Text = ""
            End Select
        Else
            cbLegend.Text = "(None)"
        End If

        Try
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties pChart.ChartType=" & pChart.ChartType, False)
            ' The gap slider and its labels are enabled only for the column and bar types listed
            ' here; any other type greys them out.
            Select Case pChart.ChartType
                Case CType(-4152, OfficeApi.Enums.XlChartType), CType(-4111, OfficeApi.Enums.XlChartType), OfficeApi.Enums.XlChartType.xl3DColumn, OfficeApi.Enums.XlChartType.xlColumnClustered, OfficeApi.Enums.XlChartType.xlColumnStacked, OfficeApi.Enums.XlChartType.xlColumnStacked100, OfficeApi.Enums.XlChartType.xl3DColumnClustered, OfficeApi.Enums.XlChartType.xl3DColumnStacked, OfficeApi.Enums.XlChartType.xl3DColumnStacked100, OfficeApi.Enums.XlChartType.xlBarClustered, OfficeApi.Enums.XlChartType.xlBarStacked, OfficeApi.Enums.XlChartType.xlBarStacked100, OfficeApi.Enums.XlChartType.xl3DBarClustered, OfficeApi.Enums.XlChartType.xl3DBarStacked, OfficeApi.Enums.XlChartType.xl3DBarStacked100, OfficeApi.Enums.XlChartType.xlBarOfPie, CType(113, OfficeApi.Enums.XlChartType), CType(114, OfficeApi.Enums.XlChartType), CType(115, OfficeApi.Enums.XlChartType)
                    trckBarGap.Enabled = True
                    lblColGar.Enabled = True
                    lblGapValue.Enabled = True
                Case Else
                    trckBarGap.Enabled = False
                    lblColGar.Enabled = False
                    lblGapValue.Enabled = False
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setControlPanelProperties non-bar axis error:" + ex.ToString, False)
        End Try

        ' The flag is cleared only once every field, including the legend and the gap controls,
        ' has been filled.
        settingControlPanelProperties = False
    End Sub

    ''' <summary>
    ''' Applies the leader-line option to every selected shape that holds a chart, changing only
    ''' series whose own type is a plain line.
    ''' </summary>
    Private Sub chkLeaderLine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLeaderLine.CheckedChanged
        Try

            lblErrorMessage.Text = ""
            Dim oSelection As PowerPointApi.Selection
            oSelection = AddinCore.Appl.ActiveWindow.Selection
            If oSelection Is Nothing Then
            Else
                Dim oShpRange As PowerPointApi.Shape
                For Each oShpRange In oSelection.ShapeRange
                    If oShpRange.HasChart = True Then
                        Dim oWChart As PowerPointApi.Chart
                        oWChart = oShpRange.Chart

                        ' The two branches differ only in turning line visibility on or off; both
                        ' write the box state to HasLL as "True" or "False", the text
                        ' setChartControlOptions reads back.
                        If chkLeaderLine.Checked = True Then
                            For i = 1 To oWChart.SeriesCollection.Count
                                Dim oSeries As PowerPointApi.Series
                                oSeries = oWChart.SeriesCollection(i)
                                If oSeries.ChartType = OfficeApi.Enums.XlChartType.xlLine Then
                                    oSeries.Format.Line.Visible = OfficeApi.Enums.MsoTriState.msoTrue
                                End If
                            Next
                            ' Every custom XML part on the shape gets the value; a part without a
                            ' HasLL node raises an error that goes to the Catch.
                            For Each CXN As Object In oShpRange.CustomerData
                                CType(CXN.SelectSingleNode("//HasLL"), OfficeApi.CustomXMLNode).Text = chkLeaderLine.Checked.ToString
                            Next
                        Else
                            For i = 1 To oWChart.SeriesCollection.Count
                                Dim oSeries As PowerPointApi.Series
                                oSeries = oWChart.SeriesCollection(i)
                                If oSeries.ChartType = OfficeApi.Enums.XlChartType.xlLine Then
                                    oSeries.Format.Line.Visible = OfficeApi.Enums.MsoTriState.msoFalse
                                End If
                            Next
                            For Each CXN As Object In oShpRange.CustomerData
                                CType(CXN.SelectSingleNode("//HasLL"), OfficeApi.CustomXMLNode).Text = chkLeaderLine.Checked.ToString
                            Next
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            ' Any exception ends up here, and the message includes the exception text.
            lblErrorMessage.Text = "Please Select WATERFALL chart" & vbCrLf & " to apply changes." & vbCrLf & ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the chart's source range so that it includes or leaves out the final total row and
    ''' column, then reapplies the waterfall series formatting.
    ''' </summary>
    Private Sub chkTotalValue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAddTotalColumn.CheckedChanged
        Try
            lblErrorMessage.Text = ""
            Dim oSelection As PowerPointApi.Selection
            oSelection = AddinCore.Appl.ActiveWindow.Selection
            If oSelection Is Nothing Then
            Else
                ' Unchecking pulls the source range end back by one row and one column, which
                ' drops the total category.
                Dim xStep As Integer = 0
                If chkAddTotalColumn.Checked = False Then
                    xStep = -1
                End If
                Dim oShpRange As PowerPointApi.Shape
                For Each oShpRange In oSelection.ShapeRange
                    Dim oWChart As PowerPointApi.Chart
                    oWChart = oShpRange.Chart
                    Dim wData As PowerPointApi.ChartData = oWChart.ChartData
                    wb = wData.Workbook
                    ws = wb.Worksheets(1)
                    Dim excelRowCount As Integer = ws.UsedRange.Rows.Count
                    Dim excelColumnCount As Integer = ws.UsedRange.Columns.Count
                    ' The used range is read as a layout: a header band of 2 rows per category
                    ' plus 5, then the category rows. For example, 15 used rows give 5 categories.
                    Dim lastCategoryInCC As Integer = (excelRowCount - 5) \ 2
                    ' The "/" gives a Double that is rounded into the Integer, so 13 used columns
                    ' with 5 categories give (13 - 5) / 4 = 2.
                    Dim lastSeriesFirstColumnInCC As Integer = (excelColumnCount - lastCategoryInCC) / 4
                    Dim firstCategoryColumnName As String = GetExcelColumnName(lastSeriesFirstColumnInCC + 2)
                    ' Continuing the example, data starts in row 11 and in column 4 ("D"), so the
                    ' source is ='S'!$D$11:$M$15 when checked and ='S'!$D$11:$L$14 when unchecked,
                    ' for a sheet named S.
                    Dim firstRowDataInCC As Integer = lastCategoryInCC * 2 + 1
                    'now using column strings 'A1 style' instead of R1C1
                    Dim SourceDataKey As String = "='" & ws.Name & "'!$" &
                                                    firstCategoryColumnName & "$" & firstRowDataInCC &
                                                    ":$" &
                                                     GetExcelColumnName(excelColumnCount + xStep) & "$" & (excelRowCount + xStep)
                    CommonBL.SaveLog("DEBUG", LogType.Ribbon, "chkTotalValue_CheckedChanged source=" & SourceDataKey, False)
                    ' xlColumns makes each worksheet column a separate series.
                    oWChart.SetSourceData(SourceDataKey, PowerPointApi.Enums.XlRowCol.xlColumns)
                    ' total row column will be the same for both CC and data sheet
                    Dim firstCategoryColumnLetter As String = GetExcelColumnName(lastSeriesFirstColumnInCC + 1)
                    ' Category names come from the column just left of the data, here C11:C15,
                    ' always up to the last used row, whatever the checkbox state.
                    CType(oWChart.Axes(PowerPointApi.Enums.XlAxisType.xlCategory), PowerPointApi.Axis).CategoryNames = ws.Range(firstCategoryColumnLetter & firstRowDataInCC, firstCategoryColumnLetter & (excelRowCount)).Value

                    ' The series count computed above is passed as seriesCount, and the totals box
                    ' decides how totals are shown.
                    applyFormat3(oWChart, lastSeriesFirstColumnInCC, cbShowTotals.Checked)

                    ' The new state is saved as "True" or "False" in ShowTotalBar, so the checkbox
                    ' is restored the next time the shape is selected.
                    For Each CXN As Object In oShpRange.CustomerData
                        CType(CXN.SelectSingleNode("//ShowTotalBar"), OfficeApi.CustomXMLNode).Text = chkAddTotalColumn.Checked.ToString
                    Next
                Next
            End If
        Catch ex As Exception
            lblErrorMessage.Text = "Please select a Waterfall chart" & vbCrLf & " to apply changes."
        End Try

        ' Both fields are cleared after success or failure, so no workbook reference outlives the
        ' handler.
        ws = Nothing
        wb = Nothing
    End Sub

    ''' <summary>
    ''' Converts a 1-based column number into Excel letters: 1 gives "A", 26 gives "Z", 27 gives
    ''' "AA" and 52 gives "AZ". Zero or a negative number gives an empty string.
    ''' </summary>
    Private Function GetExcelColumnName(colCnt As Integer) As String

        Dim dividend As Integer = colCnt
        Dim columnName As String = String.Empty
        Dim modulo As Integer

        ' Letters are built right to left, each as the remainder of a base-26 system with no zero
        ' digit.
        While dividend > 0
            modulo = (dividend - 1) Mod 26
            columnName = Convert.ToChar(65 + modulo).ToString() & columnName
            ' Trace for 28: modulo 1 adds "B", and (28 - 1) / 26 rounds to 1; then modulo 0 adds
            ' "A", and 1 / 26 rounds to 0, giving "AB". The quotient's fraction is always 1/26, so
            ' rounding equals truncation here.
            dividend = Convert.ToInt32((dividend - modulo) / 26)
        End While

        Return columnName
    End Function

    ''' <summary>
    ''' Fills the waterfall controls from the shape's custom XML parts. Null customer data only
    ''' resets the gap label to its default of 50%.
    ''' </summary>
    Public Sub setChartControlOptions(customerData As PowerPointApi.CustomerData)
        If customerData Is Nothing Then
            lblGapValue.Text = "50%"
            Exit Sub
        End If
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions start", False)

        Dim nodeChartType As OfficeApi.CustomXMLNode = Nothing
        Dim nodeDLwf As OfficeApi.CustomXMLNode = Nothing
        Dim nodeDLmm As OfficeApi.CustomXMLNode = Nothing
        Dim nodeTotalBar As OfficeApi.CustomXMLNode = Nothing
        Dim nodeHasLL As OfficeApi.CustomXMLNode = Nothing
        Dim nodeBarGap As OfficeApi.CustomXMLNode = Nothing
        Dim nodeDataFormat As OfficeApi.CustomXMLNode = Nothing
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions dim complete", False)
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions customerData has " & customerData.Count, False)
        ' Each part overwrites all seven node variables, so the last part in the collection
        ' decides every option, even if it lacks a node that an earlier part had.
        For Each CXP As OfficeApi.CustomXMLPart In customerData

            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions cxp is " & CXP.XML, False)
            nodeChartType = CXP.SelectSingleNode("//ChartType")
            nodeDLwf = CXP.SelectSingleNode("//ShowDataLabelwf")
            nodeDLmm = CXP.SelectSingleNode("//ShowDataLabelmm")
            nodeTotalBar = CXP.SelectSingleNode("//ShowTotalBar")
            nodeHasLL = CXP.SelectSingleNode("//HasLL")
            nodeBarGap = CXP.SelectSingleNode("//BarGap")
            nodeDataFormat = CXP.SelectSingleNode("//DataFormat")
        Next
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions for each complete", False)
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions nodeChartType.Text=" & nodeChartType?.Text, False)

        ' Without a ChartType node, nothing is set and only the end of the run is logged.
        If nodeChartType IsNot Nothing Then

            ' Under Option Compare Text the chart type names match in any case.
            Select Case nodeChartType.Text

                Case "Waterfall"
                    CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions in waterfall", False)
                    CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions nodeDLwf.Text=" & nodeDLwf.Text, False)

                    Try

                        ' Each option is applied only while its control is visible and enabled. A
                        ' missing node raises an error inside this Try and silently skips the rest
                        ' of the waterfall options.
                        If chkLeaderLine.Visible AndAlso chkLeaderLine.Enabled Then
                            ' Only the text "False", in any case, unchecks the box; any other text
                            ' checks it, which matches the "True"/"False" the change handlers
                            ' write.
                            If nodeHasLL.Text = "False" Then
                                chkLeaderLine.Checked = False
                            Else
                                chkLeaderLine.Checked = True
                            End If
                        End If

                        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions in leaderline visibile", False)
                        If chkAddTotalColumn.Visible AndAlso chkAddTotalColumn.Enabled Then
                            If nodeTotalBar.Text = "False" Then
                                chkAddTotalColumn.Checked = False
                            Else
                                chkAddTotalColumn.Checked = True
                            End If
                        End If


                        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions total visible", False)
                        If trckBarGap.Visible AndAlso trckBarGap.Enabled Then
                            ' The slider counts steps of 50 percent: a stored BarGap of "150"
                            ' moves it to 3 and shows "150%". applyFormat3 turns the step back
                            ' into a gap width of 3 * 50.
                            trckBarGap.Value = Convert.ToInt16(nodeBarGap.Text) / 50
                            lblGapValue.Text = nodeBarGap.Text & "%"
                        End If

                    Catch ex As Exception
                    End Try


                ' For Marimekko charts the saved data-label state is only logged; no control is
                ' changed.
                Case "Marimekko"
                    If nodeDLmm.Text = "False" Then
                        CommonBL.SaveLog("DEBUG", LogType.ChartTools, " chkDataLabelMarimekko before checked = false", False)
                    Else
                        CommonBL.SaveLog("DEBUG", LogType.ChartTools, " chkDataLabelMarimekko before checked = true", False)
                    End If

                Case Else
                    ' A chart type not handled above is reported to the user in a message box.
                    CommonBL.MyMsgBox(nodeChartType.Text & " not handled", vbInformation, "", False, False)
            End Select
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions DataDisplayFormat.Visible=" & LabelFormat.Visible, False)

            ' The saved data format is only logged; LabelFormat keeps its current text.
            If nodeDataFormat IsNot Nothing AndAlso LabelFormat.Visible AndAlso LabelFormat.Enabled Then
                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions DataDisplayFormat.Text nodeSP.Text=" & nodeDataFormat.Text, False)
            End If
        End If
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions DLmm done", False)

        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "setChartControlOptions end", False)
    End Sub

    ''' <summary>
    ''' Runs the same read as Chart_Options_Load on the same Load event.
    ''' </summary>
    Private Sub Waterfall_Chart_Options_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        setChartControlOptions(_customerData)
    End Sub
    Private Sub SaveUNDO()
        CommonBL.SaveUndo()
    End Sub

    ''' <summary>
    ''' The undo point is saved before formatCharts applies the new gap, so undo restores the
    ''' previous gap width.
    ''' </summary>
    Private Sub trckBarGap_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles trckBarGap.Scroll
        SaveUNDO()
        Dim helper As New QuaveVan.CommonHelperClass()
        helper.formatCharts(CType(sender, TrackBar).Name, Me)
    End Sub

    ''' <summary>
    ''' Trims a chart built from 3 * seriesCount columns down to the waterfall series and styles
    ''' them. Series 1 is never deleted; it gets a hidden fill at the end.
    ''' </summary>
    Private Sub applyFormat3(ByVal pChart As PowerPointApi.Chart, ByVal seriesCount As Integer, colTotalsChecked As Boolean)
        Dim cxCount As Integer = 0
        Dim cxTotalCount As Integer = seriesCount + 1
        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "ApplyFormat3 top", False)

        ' Deleting a series shifts the later ones down, so cxCount counts deletions and sern -
        ' cxCount is the current index of original series sern.
        For sern = 2 To 3 * seriesCount
            ' Kept: each sern with sern Mod 3 = 2, plus the last one. For seriesCount 2, sern 2
            ' and 5 are kept, 3 and 4 are deleted, and 6 is kept as the total, so original series
            ' 1, 2, 5 and 6 remain.
            If (sern = 2 + (sern \ 3) * 3 Or sern = 3 * seriesCount) Then
                ' result of sern+2 in clustered column makes a series a CC column and the third column is the Net column
                Dim oSeries As PowerPointApi.Series
                ' In that example, original series 5 is now at index 5 - 2 = 3 and series 6 at
                ' index 4.
                oSeries = pChart.SeriesCollection(sern - cxCount)
                oSeries.ApplyDataLabels(PowerPointApi.Enums.XlDataLabelsType.xlDataLabelsShowValue, Type.Missing, True, Type.Missing, Type.Missing, Type.Missing, True, Type.Missing, Type.Missing, Type.Missing)
                If oSeries.ChartType <> OfficeApi.Enums.XlChartType.xlColumnStacked Then
                    oSeries.ChartType = OfficeApi.Enums.XlChartType.xlColumnStacked
                End If
                ' The last kept series carries the totals: its fill is hidden and its value labels
                ' sit at the inside base of the bar with no fill behind them.
                If sern = 3 * seriesCount Then
                    With oSeries
                        .Format.Fill.Visible = OfficeApi.Enums.MsoTriState.msoFalse
                        With .DataLabels()
                            .Position = PowerPointApi.Enums.XlDataLabelPosition.xlLabelPositionInsideBase
                            .Format.Fill.Visible = OfficeApi.Enums.MsoTriState.msoFalse
                        End With
                    End With
                Else
                    CommonBL.SaveLog("DEBUG", LogType.Ribbon, "ApplyFormat3 CC setting series line colors", False)
                    ' The other kept series take the value axis tick label font colour as their
                    ' line colour; a failure is only logged and the loop goes on.
                    Dim obj1 As Object = pChart.Axes(PowerPointApi.Enums.XlAxisType.xlValue, PowerPointApi.Enums.XlAxisGroup.xlPrimary)
                    Try
                        oSeries.Format.Line.ForeColor.RGB = obj1.TickLabels.Font.Color
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
                    End Try
                    obj1 = Nothing
                End If
            Else
                ' remove unneeded Series
                CommonBL.SaveLog("DEBUG", LogType.Ribbon, "ApplyFormat3 CC deleting series " & CStr(sern), False)
                pChart.SeriesCollection(sern - cxCount).Delete()
                cxCount += 1
            End If
        Next
        ' Legend labels are rebuilt after the deletions, since the series list has changed.
        AddinCore.coreChartTools.redoLegendLabels()
        ' now we hide the formatting of the first series so it doesn't appear when we add borders
        pChart.SeriesCollection(1).Format.Fill.Visible = OfficeApi.Enums.MsoTriState.msoFalse
        ' Converts the slider step back into a percentage gap width: step 3 gives 150.
        pChart.ChartGroups(1).GapWidth = trckBarGap.Value * 50
    End Sub


    ''' <summary>
    ''' Each of these checkboxes passes its own name to formatCharts, which decides what to change
    ''' on the chart.
    ''' </summary>
    Private Sub CheckedChanged(sender As System.Object, e As System.EventArgs) Handles BorderX.CheckedChanged,
        BorderY.CheckedChanged, GridlinesX.CheckedChanged, GridlinesY.CheckedChanged, LabelsX.CheckedChanged,
        LabelsY.CheckedChanged, TicksX.CheckedChanged, TicksY.CheckedChanged, cbShowTotals.CheckedChanged

        Dim helper As New QuaveVan.CommonHelperClass()
        helper.formatCharts(CType(sender, CheckBox).Name, Me)
    End Sub

    ''' <summary>
    ''' Shared by the axis, legend, font and display-unit combos; every sender is cast to ComboBox
    ''' and passes its name on.
    ''' </summary>
    Private Sub TickSpacingY_SelectedIndexChanged_1(sender As System.Object, e As System.EventArgs) Handles LabelFormatY.TextChanged,
                LabelFormatX.TextChanged, DisplayUnitY.SelectedIndexChanged, cbLegend.TextChanged,
                TickSpacingY.TextChanged, FontSize.TextChanged, FontSize.TextChanged, TickSpacingY.SelectedIndexChanged

        Dim helper As New QuaveVan.CommonHelperClass()
        helper.formatCharts(CType(sender, ComboBox).Name, Me)
    End Sub

    ''' <summary>
    ''' Sends a radio button's name to formatCharts in the same way as the other routing handlers.
    ''' </summary>
    Private Sub rbLegendBottom_CheckedChanged(sender As System.Object, e As System.EventArgs)
        Dim helper As New QuaveVan.CommonHelperClass()
        helper.formatCharts(CType(sender, RadioButton).Name, Me)
    End Sub

    ''' <summary>
    ''' Reformats the data labels whenever LabelFormat's text changes to something other than the
    ''' last format applied.
    ''' </summary>
    Private Sub DisplayFormat_TextChanged(sender As Object, e As EventArgs) Handles LabelFormat.TextChanged
        lblErrorMessage.Text = ""
        Try
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "** DisplayFormat_TextChanged start", False)

            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "** DisplayFormat_TextChanged previous:" & previousFormat, False)
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "** DisplayFormat_TextChanged now:" & LabelFormat.Text, False)
            ' Under Option Compare Text, a change in letter case alone counts as equal and does
            ' not reformat.
            If LabelFormat.Text <> previousFormat Then
                Dim helper As New QuaveVan.CommonHelperClass()
                Dim localFontSize As String
                ' With no font size shown, for example when no chart was read, the labels are
                ' formatted at 11.5.
                If FontSize.Text <> "" Then
                    localFontSize = FontSize.Text
                Else
                    localFontSize = "11.5"
                End If
                helper.formatLabelsImproved(LabelFormat.Text, localFontSize, cbShowTotals.Checked)  'new method will be for everything but wf
            End If
            ' This line runs only when formatLabelsImproved succeeds, so after an error the same
            ' text is tried again on its next change.
            previousFormat = LabelFormat.Text
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "** DisplayFormat_TextChanged end", False)
        Catch ex As Exception
            lblErrorMessage.Text = "Please select chart" & vbCrLf & " to apply changes."
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs as each combo's window handle is created, which is when its design-time items are
    ''' trimmed for the current culture.
    ''' </summary>
    Private Sub DataDisplayFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LabelFormat.HandleCreated,
                LabelFormatY.HandleCreated, LabelFormatX.HandleCreated, FontSize.HandleCreated, cbLegend.HandleCreated
        removeNonGlobalFormat(CType(sender, ComboBox))


    End Sub

    ''' <summary>
    ''' Removes items written with the decimal separator the current culture does not use, plus
    ''' items with the culture's own separator followed by "#". It walks backwards so RemoveAt does
    ''' not shift items not yet checked.
    ''' </summary>
    Private Sub removeNonGlobalFormat(comboBox As ComboBox)
        ' The "standard" point is the separator the culture does not use: "." when the culture
        ' uses ",", and "," otherwise.
        Dim standardDecimalPoint As Object
        If NumberDecimalSeparator = "," Then
            standardDecimalPoint = "."
        Else
            standardDecimalPoint = ","
        End If
        For i = comboBox.Items.Count - 1 To 0 Step -1
            If comboBox.Items(i).ToString.Contains(standardDecimalPoint & "0") OrElse comboBox.Items(i).ToString.Contains(NumberDecimalSeparator & "#") OrElse comboBox.Items(i).ToString.Contains(standardDecimalPoint & "5") Then
                comboBox.Items.RemoveAt(i)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Steps FontSize to the next list size, skipping items written with the other culture's
    ''' separator. Setting Text raises FontSize.TextChanged, which passes the change to
    ''' formatCharts.
    ''' </summary>
    Public Sub changeFontSize(up As Boolean)
        ' CSng parses with the current culture; an empty FontSize or one that is not a number leaves
        ' the size as it is.
        If Not IsNumeric(FontSize.Text) Then Exit Sub
        Dim fontSizeNow = CSng(FontSize.Text)
        Dim standardDecimalPoint As Object
        If NumberDecimalSeparator = "," Then
            standardDecimalPoint = "."
        Else
            standardDecimalPoint = ","
        End If
        ' Going up takes the first larger item in list order and going down the last smaller one,
        ' so with items 8, 9, 10, 11, 12 and size 10, up gives 11 and down gives 9.
        If up Then
            For i = 0 To FontSize.Items.Count - 1
                If (CSng(FontSize.Items(i)) > fontSizeNow) AndAlso Not FontSize.Items(i).contains(standardDecimalPoint) Then
                    FontSize.Text = FontSize.Items(i)
                    Exit For
                End If
            Next
        Else
            For i = FontSize.Items.Count - 1 To 0 Step -1
                If (CSng(FontSize.Items(i)) < fontSizeNow) AndAlso Not FontSize.Items(i).contains(standardDecimalPoint) Then
                    FontSize.Text = FontSize.Items(i)
                    Exit For
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The spinner only gives a direction: any positive or negative value moves the font one step,
    ''' and the value is reset to 0.
    ''' </summary>
    Private Sub NumericUpDown1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If NumericUpDown1.Value > 0 Then
            changeFontSize(True)
            ' The reset raises ValueChanged again with 0, which takes neither branch, so each
            ' click moves the font only once.
            NumericUpDown1.Value = 0
        ElseIf NumericUpDown1.Value < 0 Then
            changeFontSize(False)
            NumericUpDown1.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' The axis min, max and title boxes pass their names to formatCharts on each text change.
    ''' </summary>
    Private Sub MinY_TextChanged(sender As Object, e As EventArgs) Handles MinY.TextChanged, MaxY.TextChanged, AxisLabelY.TextChanged, AxisLabelX.TextChanged
        Dim helper As New QuaveVan.CommonHelperClass()
        helper.formatCharts(CType(sender, TextBox).Name, Me)
    End Sub

    ''' <summary>
    ''' Each help icon shows a fixed tooltip message chosen by the clicked icon's name; an unmatched
    ''' name shows nothing.
    ''' </summary>
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles pbAggregate.Click, pbYlabel.Click,
    pbYminmax.Click, pbChartLabelFormat.Click, pbXlabelFormat.Click, pbYlabelFormat.Click, pbXlabel.Click
        Dim clickedControl As String = CType(sender, PictureBox).Name
        If clickedControl = "pbAggregate" Then
            CommonBL.MyMsgBox("Adds an new Total category with an aggregate sum of each Series the end of the graph." & vbCrLf & vbCrLf & "You can also automatically add a subtotal aggregate column in the middle of a graph by entering the value 'e' in any cell of the corresponding category of your source data", vbOKOnly, "Tooltip", False, False)
        ElseIf clickedControl = "pbYlabel" OrElse clickedControl = "pbXlabel" Then
            CommonBL.MyMsgBox("Leave 'Label' blank to set to 'Auto'", vbOKOnly, "Tooltip", False, False)
        ElseIf clickedControl = "pbYminmax" Then
            CommonBL.MyMsgBox("Leave 'Label' blank to remove axis label", vbOKOnly, "Tooltip", False, False)
        ElseIf clickedControl = "pbChartLabelFormat" OrElse clickedControl = "pbYlabelFormat" OrElse clickedControl = "pbXlabelFormat" Then
            CommonBL.MyMsgBox("Label formatting fields:" & vbCrLf & vbCrLf & " Abs - Absolute value" & vbCrLf &
                     " .00 - Number of decimal places" & vbCrLf &
                     " % - Show number as percentage of column" & vbCrLf &
                     " NL - New line", vbOKOnly, "Tooltip", False, False)
        End If
    End Sub
    ''' <summary>
    ''' Records an undo point on mouse-up over the checkboxes and on combo selection changes.
    ''' MouseUp comes only from the mouse, so setting Checked in code adds no undo point, but
    ''' SelectedIndexChanged also fires when code sets an index.
    ''' </summary>
    Private Sub BorderX_Click(sender As Object, e As EventArgs) Handles TicksY.MouseUp,
                TickSpacingY.SelectedIndexChanged, TickSpacingY.SelectedIndexChanged,
                DisplayUnitY.SelectedIndexChanged, LabelFormatY.SelectedIndexChanged, BorderY.MouseUp, TicksX.MouseUp,
                cbLegend.SelectedIndexChanged, GridlinesY.MouseUp, LabelsY.MouseUp, LabelFormatX.SelectedIndexChanged,
                BorderX.MouseUp, GridlinesX.MouseUp, LabelsX.MouseUp, cbShowTotals.MouseUp, LabelFormat.SelectedIndexChanged,
                FontSize.SelectedIndexChanged, FontSize.SelectedIndexChanged, BorderX.MouseUp

        SaveUNDO()
    End Sub


    ''' <summary>
    ''' Saves the pane position on each resize; any error here is ignored so that resizing can never
    ''' fail.
    ''' </summary>
    Private Sub ChartControl_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Try
            If AddinCore.coreChartTools IsNot Nothing Then
                AddinCore.coreChartTools?.savePanePosition()
            End If
        Catch ex As Exception
        End Try

    End Sub
End Class
