' Turns a selected PowerPoint bar chart into a waterfall chart by rebuilding its embedded Excel
' chart data. convertToWaterFall reads the series and category counts, either from shape tags left
' by an earlier conversion or from the chart itself. It rejects data whose running sum drops below
' zero, tags the shape, and then calls calculationAndFormatting. That method writes two helper
' formula blocks below the source table and hands off to addLeaderLinesEntries, which adds
' connector columns, points the chart at the helper data and styles the connector series. The
' chart, worksheet, counts and offsets are fields that convertToWaterFall sets first, so the later
' steps only work when called through it.
Option Compare Text
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class WaterfallHelperClass
    Private ReadOnly mstrLine As String
    ''' <summary>
    ''' Collects the user-facing messages from one convertToWaterFall call; an empty string at the
    ''' end means the conversion succeeded.
    ''' </summary>
    Private errorMessage As String
    Private pChart As NetOffice.PowerPointApi.Chart
    ''' <summary>
    ''' Set when a chart reaches the conversion branch; at the end of convertToWaterFall it
    ''' separates "no chart was selected" from success.
    ''' </summary>
    Private hasCorrectChart As Boolean
    Private eWorkbook As NetOffice.ExcelApi.Workbook
    Private eWorksheet As NetOffice.ExcelApi.Worksheet
    ''' <summary>
    ''' Set to noOfCategoryRows + 1 (header row plus data rows); the last source data row is also
    ''' row iRowCount, since the table starts at A1.
    ''' </summary>
    Private iRowCount As Integer
    ''' <summary>
    ''' Set to noOfSeriesCols + 1, the category column plus one column per series.
    ''' </summary>
    Private iColumnCount As Integer
    Private noOfCategoryRows As Integer
    Private noOfSeriesCols As Integer
    Private ReadOnly originalSource As String
    ''' <summary>
    ''' The first helper data row is iRowCount + cRowOffset; with 4 categories iRowCount is 5, so
    ''' the helper data starts at row 11 and its heading row is row 10.
    ''' </summary>
    Private Const cRowOffset As Integer = 6
    ''' <summary>
    ''' Start of the second helper block, set to 5 + 5 × series count; with 2 series it is 15, so
    ''' that block's series copies begin at column P.
    ''' </summary>
    Private cColOffset As Integer
    ''' <summary>
    ''' Shared by every instance, so each construction replaces the application used by all of them.
    ''' </summary>
    Friend Shared WithEvents Appl As NetOffice.PowerPointApi.Application


    Public Sub New(ByVal application As NetOffice.PowerPointApi.Application)
        Appl = application

    End Sub

    ''' <summary>
    ''' Returns an empty string on success, otherwise the accumulated messages; exceptions are
    ''' turned into the returned text rather than thrown.
    ''' </summary>
    Public Function convertToWaterFall() As String

        errorMessage = ""

        Try

            Dim mySelection As NetOffice.PowerPointApi.Selection = Appl.ActiveWindow.Selection
            If mySelection.Type <> NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes Then
                errorMessage = "To create a Waterfall chart:" & vbCrLf & vbCrLf & "1. Create a bar chart with the data you need" & vbCrLf & "2. Select the Chart and then click 'To Waterfall' to transform the bar chart into a Waterfall"
            Else

                If mySelection IsNot Nothing Then
                    ' Each selected shape that holds a chart is processed on its own, and its
                    ' messages are appended to errorMessage.
                    For Each shp As NetOffice.PowerPointApi.Shape In mySelection.ShapeRange
                        If shp.HasChart = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
                            pChart = shp.Chart
                            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "chartType before=" & pChart.ChartType, False)
                            ' After an earlier conversion the chart's source includes the helper
                            ' columns, so counting its series would be wrong; the tags keep the
                            ' size of the original table.
                            If shp.Tags("CHARTTYPE") <> "" Then
                                noOfCategoryRows = CInt(shp.Tags("CATEGORYROWS"))
                                noOfSeriesCols = CInt(shp.Tags("SERIESCOLS"))
                            Else
                                ' For a chart not converted before: categories = number of x
                                ' values in series 1, series = number of series.
                                noOfCategoryRows = CType(pChart.SeriesCollection(1), NetOffice.PowerPointApi.Series).XValues.Length
                                noOfSeriesCols = pChart.SeriesCollection.Count
                            End If
                            cColOffset = 5 + (noOfSeriesCols * 5)
                            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertToWaterFall noOfCategoryRows=" & noOfCategoryRows, False)
                            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertToWaterFall noOfSeriesCols=" & noOfSeriesCols, False)
                            Dim pChartData As NetOffice.PowerPointApi.ChartData = pChart.ChartData

                            eWorkbook = pChartData.Workbook
                            ' The source table sits on sheet 1 from A1: headers in row 1,
                            ' categories in column A, series from column B.
                            eWorksheet = eWorkbook.Worksheets(1)
                            ' Runs before anything is changed, so a rejected chart keeps its data
                            ' and type.
                            Dim negativeMessage As String = doesTheGraphGoNegative(eWorksheet, noOfCategoryRows, noOfSeriesCols)
                            errorMessage = errorMessage & negativeMessage
                            If negativeMessage = "" Then
                                ' The Select Case below tests the type read back after this
                                ' assignment, so the first branch is the normal path and the error
                                ' branches apply only when the chart does not report a type in
                                ' those ranges.
                                pChart.ChartType = NetOffice.OfficeApi.Enums.XlChartType.xlColumnStacked
                                CommonBL.SaveLog("DEBUG", LogType.Ribbon, "chartType final=" & pChart.ChartType, False)
                                Select Case pChart.ChartType
                                    Case NetOffice.OfficeApi.Enums.XlChartType.xl3DLine, NetOffice.OfficeApi.Enums.XlChartType.xl3DColumn,
                                        NetOffice.OfficeApi.Enums.XlChartType.xl3DArea, NetOffice.OfficeApi.Enums.XlChartType.xlArea,
                                        NetOffice.OfficeApi.Enums.XlChartType.xlLine,
                                        NetOffice.OfficeApi.Enums.XlChartType.xlColumnStacked To NetOffice.OfficeApi.Enums.XlChartType.xlLineStacked100,
                                        NetOffice.OfficeApi.Enums.XlChartType.xlAreaStacked To NetOffice.OfficeApi.Enums.XlChartType.xl3DAreaStacked100
                                        hasCorrectChart = True
                                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "chartType after=" & pChart.ChartType, False)
                                        ' Restores the original table as the chart source for a
                                        ' previously converted chart before the colours are read
                                        ' and the helpers are rebuilt.
                                        resetDataSrcIfPreviousComplexChart(shp)
                                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "chartType after2=" & pChart.ChartType, False)

                                        iRowCount = noOfCategoryRows + 1
                                        iColumnCount = noOfSeriesCols + 1

                                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "chartType eWorksheet.UsedRange.Columns.Count=" & eWorksheet.UsedRange.Columns.Count, False)
                                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "chartType eWorksheet.UsedRange.Rows.Count=" & eWorksheet.UsedRange.Rows.Count, False)
                                        ' pLastRow is the last data row of the source table,
                                        ' stored as LASTROW for the next reset.
                                        addCustomData(shp, noOfCategoryRows + 1)
                                        ' Failures here are shown in a message box instead of
                                        ' being added to errorMessage.
                                        Try
                                            Dim colorList As Collection = New Collection()
                                            ' Colours are read while the chart still shows the
                                            ' original series, before the source is repointed.
                                            colorList = rememberChartColors(pChart)
                                            calculationAndFormatting(False, eWorksheet)
                                            ' After the rebuild, series 1 is the invisible base
                                            ' series, so each original colour moves one series to
                                            ' the right.
                                            updateChartColors(pChart, colorList)

                                        Catch ex As Exception
                                            CommonBL.MyMsgBox("Transform Failed: " & ex.ToString, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "", False, False)
                                        End Try
                                        eWorksheet = Nothing
                                        eWorkbook = Nothing
                                        Appl.Activate()

                                    Case CType(-4111, NetOffice.OfficeApi.Enums.XlChartType)
                                        errorMessage = errorMessage & "Chart " & ChrW(39) & pChart.Name.ToString & ChrW(39) & " cannot be converted to Waterfall, not a valid chart type for conversion" & Chr(13) & Chr(10)

                                    Case Else
                                        errorMessage = errorMessage & "Chart " & ChrW(39) & pChart.Name.ToString & ChrW(39) & " cannot be converted to Waterfall, not a valid chart type for conversion" & Chr(13) & Chr(10)
                                End Select
                            End If
                        End If
                    Next
                End If
                ' No message and no converted chart means no selected shape contained a chart.
                If errorMessage.Length <= 0 Then
                    If Not hasCorrectChart Then
                        errorMessage = "Select a chart to transform to waterfall"
                    End If

                End If
            End If
        Catch ex As Exception
            errorMessage = "Select appropriate chart to transform to waterfall " & ex.ToString
        End Try
        eWorksheet = Nothing
        eWorkbook = Nothing
        ' Collecting and finalizing twice releases the COM wrappers for the chart-data workbook
        ' and worksheet whose references were cleared above.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Return errorMessage
    End Function

    ''' <summary>
    ''' Turns a 1-based column number into Excel letters by bijective base 26: for 28, modulo 1
    ''' gives "B", dividend becomes 1, then "A", giving "AB". Zero or a negative number gives an
    ''' empty string.
    ''' </summary>
    Private Function getExcelColumnName(ByVal colCnt As Integer) As String
        Dim dividend As Integer = colCnt
        Dim columnName As String = String.Empty
        Dim modulo As Integer

        While (dividend > 0)
            modulo = (dividend - 1) Mod 26
            columnName = Convert.ToChar(65 + modulo).ToString() + columnName
            ' dividend - modulo is always 26k + 1, so the "/" result is k + 1/26 and
            ' Convert.ToInt32 rounds it to k.
            dividend = Convert.ToInt32((dividend - modulo) / 26)
        End While
        Return columnName
    End Function

    ''' <summary>
    ''' Keeps series 2, 5, 8 and so on, plus the last index 3 × seriesCount, and deletes the rest;
    ''' with seriesCount 2 it keeps 2, 5 and 6 and deletes 3 and 4.
    ''' </summary>
    Private Sub applyFormat4(ByVal pChart As NetOffice.PowerPointApi.Chart, ByVal seriesCount As Integer, ByVal colTotalsChecked As Boolean)
        Dim dltCounter As Integer = 0
        Dim iColumnCount1 = seriesCount + 1

        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "applyFormat3 iColumnCount=" & iColumnCount1, False)
        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "applyFormat3 seriesCount=" & seriesCount, False)
        For index = 2 To 3 * seriesCount
            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "applyFormat3: index =" & index, False)
            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "applyFormat3: index =" & (2 + ((index \ 3) * 3)), False)
            ' True exactly when index Mod 3 = 2, or when index is the last position.
            If index = (2 + ((index \ 3) * 3)) Or index = (3 * seriesCount) Then
                ' Each deletion shifts later series down one place, so the loop position is
                ' reduced by the number already deleted.
                Dim SeriestoShow As NetOffice.PowerPointApi.Series = pChart.SeriesCollection(index - dltCounter)
                SeriestoShow.ApplyDataLabels(NetOffice.PowerPointApi.Enums.XlDataLabelsType.xlDataLabelsShowValue, Type.Missing, True, Type.Missing, Type.Missing, Type.Missing, True, Type.Missing, Type.Missing, Type.Missing)
                SeriestoShow.ChartType = NetOffice.OfficeApi.Enums.XlChartType.xlColumnStacked
                CommonBL.SaveLog("DEBUG", LogType.Ribbon, "applyFormat3: 3 * seriesCount=" & 3 * seriesCount, False)
                CommonBL.SaveLog("DEBUG", LogType.Ribbon, "applyFormat3: SeriestoShow.Formula=" & SeriestoShow.Formula, False)
                ' The last kept series gets no fill and its labels sit at the inside base, leaving
                ' only the labels visible.
                If index = (3 * seriesCount) Then
                    SeriestoShow.Format.Fill.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                    Dim DataLabels As NetOffice.PowerPointApi.DataLabels = SeriestoShow.DataLabels()
                    DataLabels.Position = NetOffice.PowerPointApi.Enums.XlDataLabelPosition.xlLabelPositionInsideBase
                    DataLabels.Format.Fill.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                Else
                    CommonBL.SaveLog("DEBUG", LogType.Ribbon, "ApplyFormat3 WHC setting series line colors", False)
                    Dim vaxis As Object = pChart.Axes(NetOffice.PowerPointApi.Enums.XlAxisType.xlValue, NetOffice.PowerPointApi.Enums.XlAxisGroup.xlPrimary)
                    Try
                        ' Late-bound read of the value axis tick label colour; a failure is only
                        ' logged and the line keeps its colour.
                        SeriestoShow.Format.Line.ForeColor.RGB = vaxis.TickLabels.Font.Color
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
                    End Try

                    vaxis = Nothing

                End If

            Else
                Dim SeriestoDelete As NetOffice.PowerPointApi.Series = pChart.SeriesCollection(index - dltCounter)
                CommonBL.SaveLog("DEBUG", LogType.Ribbon, "applyFormat3: SeriestoDelete.Formula=" & SeriestoDelete.Formula, False)
                SeriestoDelete.Delete()
                dltCounter += 1
            End If
        Next

        AddinCore.coreChartTools.redoLegendLabels()

        ' Series 1 is the base series, hidden so the visible bars float on it.
        Dim original As NetOffice.PowerPointApi.Series = pChart.SeriesCollection(1)
        original.Format.Fill.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse

    End Sub

    ''' <summary>
    ''' With 2 series and 4 categories: block one holds series copies in A:B, labels in C, base D,
    ''' series heights E and H, flag G and total height I. Block two mirrors it with series in P:Q,
    ''' labels R, flag S, base T, heights U:V and total W. Both blocks run from heading row 10 to
    ''' the Total row 15.
    ''' </summary>
    Private Sub calculationAndFormatting(ByVal excelEvent As Boolean, ByVal Sheet As NetOffice.ExcelApi.Worksheet)
        ' Excel events and screen updating are off while hundreds of cells are written; screen
        ' updating is restored at the end.
        Sheet.Application.EnableEvents = False
        Sheet.Application.ScreenUpdating = False

        pChart.ApplyLayout(1, NetOffice.OfficeApi.Enums.XlChartType.xlColumnStacked)
        ' Rows 1 to taxisY are the source header and data; the helper copy of source row n lands
        ' at row taxisY + n + 4.
        Dim taxisY As Integer = iRowCount

        Dim endColumnName As String
        Dim firstTotalColumn As String
        Dim secondTotalColumn As String
        Dim endColumn As String
        Dim startColumn2 As String
        Dim departuresStartColumn As String

        'set formulae for series 1
        endColumnName = getExcelColumnName(iColumnCount + 4)
        ' With 2 series and 4 categories these resolve to G, S, B, C, R, T and W.
        firstTotalColumn = getExcelColumnName(iColumnCount + 1 + cColOffset)
        startColumn2 = getExcelColumnName(2)
        endColumn = getExcelColumnName(iColumnCount)
        departuresStartColumn = getExcelColumnName(cColOffset + iColumnCount)
        secondTotalColumn = getExcelColumnName(cColOffset + iColumnCount + 2)
        Dim series1Column As String = getExcelColumnName(cColOffset + (iColumnCount * 2) + 2)

        'First shift everything right
        For index As Integer = 1 To iColumnCount
            ' fCol is the block-two destination for source column index; lCol is the source column
            ' itself.
            Dim fCol As String = getExcelColumnName(cColOffset + index - 1)
            Dim lCol As String = getExcelColumnName(index)
            ' Runs one row past the data so the Total row written below the table is copied too;
            ' source row 1 goes to row 10 and row 6 to row 15 with 4 categories.
            For rowCnt As Integer = 1 To (taxisY + 1)
                Dim rCol As String = (taxisY + rowCnt + 4).ToString

                ' Series columns move one place left (B to A), so block one has its series from
                ' column A and the category label in column iColumnCount.
                If index > 1 Then ' if any columns to the left of station
                    If rowCnt = 1 Then  ' first row only just put the value 
                        Sheet.Range(getExcelColumnName(index - 1) & (taxisY + rowCnt + 4)).Formula = "=" + lCol + rowCnt.ToString
                        Sheet.Range(fCol & rCol).Formula = "=" + lCol + rowCnt.ToString
                    Else
                        ' The value is copied only when the row's flag in endColumnName is TRUE;
                        ' on the Total row it becomes 0.
                        Sheet.Range(getExcelColumnName(index - 1) & (taxisY + rowCnt + 4)).Formula = "=IF($" + endColumnName + (taxisY + rowCnt + 4).ToString + "," + getExcelColumnName(index) + rowCnt.ToString + ",0)"
                        Sheet.Range(fCol & rCol).Formula = "=IF($" + firstTotalColumn + rCol + "," + lCol + rowCnt.ToString + ",0)"
                    End If
                ElseIf index = 1 Then
                    ' The category label goes to column iColumnCount in block one and to
                    ' departuresStartColumn in block two.
                    Sheet.Range(getExcelColumnName(iColumnCount) & (taxisY + rowCnt + 4)).Formula = "=A" + rowCnt.ToString
                    Sheet.Range(departuresStartColumn + rCol).Formula = "=A" + rowCnt.ToString
                    If rowCnt = 1 Then
                        ' Writes a Total row directly under the source data, with the marker "e"
                        ' in the first series column.
                        Sheet.Range(getExcelColumnName(1) & (taxisY + 1)).Formula = "Total" 'add row for totals
                        Sheet.Range(getExcelColumnName(2) & (taxisY + 1)).Formula = "e" 'add row for totals
                    Else
                        ' TRUE for rows with no "e" among the series cells, FALSE for the Total
                        ' row; block two gets the same flag.
                        Sheet.Range(endColumnName & (taxisY + rowCnt + 4)).Formula = "=NOT(COUNTIF(" + getExcelColumnName(2) + rowCnt.ToString + ":" + getExcelColumnName(iColumnCount) + rowCnt.ToString + "," + Chr(34) + "e" + Chr(34) + "))"
                        Sheet.Range(firstTotalColumn & rCol).Formula = "=NOT(COUNTIF(" + startColumn2 + rowCnt.ToString + ":" + endColumn + rowCnt.ToString + "," + Chr(34) + "e" + Chr(34) + "))"  ' Flag end of period stations as true
                    End If
                End If
            Next
        Next

        ' With 4 categories and a used range starting at A1 this gives 15 + 1 = 16, so the loop
        ' below stops at row 15.
        Dim rowCount1 As Integer
        'Adding 1 to the used range as it is behaving differently while calling from a blank cell
        rowCount1 = Sheet.UsedRange.Rows.Count
        If excelEvent = False Then
            rowCount1 = rowCount1 + 1
        End If

        Dim colCount1 As Integer
        colCount1 = Sheet.UsedRange.Columns.Count

        Dim baseSeriesCol As Integer = 1
        ' With 2 series this is 20 (T); the per-series height columns of block two start one
        ' column later.
        Dim negDataStartCol As Integer = cColOffset + noOfSeriesCols + 3
        Dim topOfChart As Integer = iRowCount + cRowOffset
        'set total  headings
        Sheet.Range(getExcelColumnName(iColumnCount + 1) & (iRowCount + cRowOffset - 1)).Value = "Transparent series"
        Sheet.Range(secondTotalColumn & (iRowCount + cRowOffset - 1)).Value = "Transparent series"
        Sheet.Range(series1Column & (iRowCount + cRowOffset - 1)).Formula = "Total Series"
        ' Series i gets a trio of columns in block one starting at iColumnCount + 1 + (i - 1) × 3,
        ' and one height column in block two.
        For i As Integer = 1 To noOfSeriesCols
            Dim rowCnt As Integer = (iRowCount + cRowOffset)
            Dim fCol As String = getExcelColumnName(cColOffset + i)
            Dim fsCol As String
            Dim nsCol As String
            Dim sdCol As String
            Dim secondTotalCol As String
            Dim leaderLineColOffset As String
            Dim endSeriesCol As String
            Dim previousSeriesBaseSeriesCol As String
            Dim previousWFTotalSeriesCol As String


            'set up headings and column references as it steps through series
            If i = 1 Then
                fsCol = getExcelColumnName(i)
                nsCol = getExcelColumnName(iColumnCount + 1)
                leaderLineColOffset = getExcelColumnName(negDataStartCol + i)
                sdCol = getExcelColumnName(iColumnCount + 2)
                secondTotalCol = getExcelColumnName(iColumnCount + 3)
            Else
                fsCol = getExcelColumnName(i)
                nsCol = getExcelColumnName((iColumnCount + 1) + ((i - 1) * 3))
                leaderLineColOffset = getExcelColumnName(negDataStartCol + i)
                sdCol = getExcelColumnName((iColumnCount + 2) + ((i - 1) * 3))
                secondTotalCol = getExcelColumnName((iColumnCount + 3) + ((i - 1) * 3))
            End If

            Sheet.Range(leaderLineColOffset & (rowCnt - 1)).Formula = "Series"
            ' Because endSeriesCol is the last series column, SUM(A r:endSeriesCol r) is the row's
            ' total over all series.
            endSeriesCol = getExcelColumnName(noOfSeriesCols)
            topOfChart = rowCnt
            'fill leader line columns top row
            While rowCnt <= (rowCount1 - 1)
                If (i = 1) Then
                    ' The running total of the rows above: the connector column that
                    ' addLeaderLinesEntries adds for the previous row, past series1Column.
                    previousWFTotalSeriesCol = getExcelColumnName(cColOffset + (iColumnCount * 2) + 1 + baseSeriesCol) & rowCnt
                    previousSeriesBaseSeriesCol = previousWFTotalSeriesCol

                    CommonBL.SaveLog("DEBUG", LogType.ChartTools, "calculationAndFormatting PreviousLeaderLineValueCellRef=" & previousWFTotalSeriesCol, False)
                    CommonBL.SaveLog("DEBUG", LogType.ChartTools, "calculationAndFormatting  iColumnCount=" & iColumnCount, False)
                    CommonBL.SaveLog("DEBUG", LogType.ChartTools, "calculationAndFormatting  leaderLineColOffset=" & negDataStartCol, False)

                    ' Base for a row: TRUE flag and negative row total gives the previous running
                    ' total plus the row total; TRUE and non-negative gives the sum of all rows
                    ' above; FALSE (Total row) gives 0. Rows 10, 5, -3 give bases 0, 10 and 15 - 3
                    ' = 12, so the third bar spans 12 to 15.
                    If rowCnt <> iRowCount + cRowOffset Then
                        'bar chart is upside down
                        Sheet.Range(nsCol & rowCnt).Formula = "=IF(" + endColumnName + rowCnt.ToString + ",IF(SUM(A" + rowCnt.ToString + ":" + endSeriesCol + rowCnt.ToString + ")<0," + previousWFTotalSeriesCol + "+SUM(A" + rowCnt.ToString + ":" + endSeriesCol + rowCnt.ToString + "),SUM(A$" + topOfChart.ToString + ":" + endSeriesCol + (rowCnt - 1).ToString + ")),0)"
                    Else  'leave top row value as 0
                        Sheet.Range(nsCol & rowCnt).Formula = "0"
                    End If
                    ' Same base formula for block two, driven by flag column S and written into
                    ' column T.
                    Sheet.Range(secondTotalColumn & rowCnt).Formula = "=IF(" + firstTotalColumn + rowCnt.ToString + ",IF(SUM(A" + rowCnt.ToString + ":" + endSeriesCol + rowCnt.ToString + ")<0," + previousSeriesBaseSeriesCol + "+SUM(A" + rowCnt.ToString + ":" + endSeriesCol + rowCnt.ToString + "),SUM(A$" + topOfChart.ToString + ":" + endSeriesCol + (rowCnt - 1).ToString + ")),0)"
                    ' Moves the running-total reference one column right for the next row,
                    ' following the diagonal connector columns.
                    baseSeriesCol = baseSeriesCol + 1
                ElseIf (i = noOfSeriesCols) Then
                    ' Ordinary rows get the absolute row total (bar height); the Total row gets
                    ' the sum of every helper row through it, e.g. 10 + 5 - 3 + 4 = 16.
                    Sheet.Range(secondTotalCol & rowCnt).Formula = "=IF(" + endColumnName + rowCnt.ToString + ",ABS(SUM(A" + rowCnt.ToString + ":" + endSeriesCol + rowCnt.ToString + ")),SUM($A$" + (iRowCount + cRowOffset).ToString + ":" + fsCol + rowCnt.ToString + "))"
                    Sheet.Range(series1Column & rowCnt).Formula = "=IF(" + firstTotalColumn + rowCnt.ToString + ",ABS(SUM(A" + rowCnt.ToString + ":" + endSeriesCol + rowCnt.ToString + ")),SUM($A$" + (iRowCount + cRowOffset).ToString + ":" + fsCol + rowCnt.ToString + "))"
                End If
                'set up trailing running totals
                Sheet.Range(sdCol & rowCnt).Formula = "=IF(" + endColumnName + rowCnt.ToString + ",ABS(" + fsCol + rowCnt.ToString + "),SUM(" + fsCol + "$" + (iRowCount + cRowOffset).ToString + ":" + fsCol + rowCnt.ToString + "))"
                ' Per-series height: the absolute value on ordinary rows, the series' own running
                ' sum on the Total row.
                Sheet.Range(leaderLineColOffset & rowCnt).Formula = "=IF(" + firstTotalColumn + rowCnt.ToString + ",ABS(" + fCol + rowCnt.ToString + "),SUM(" + fCol + "$" + (iRowCount + cRowOffset).ToString + ":" + fCol + rowCnt.ToString + "))"
                rowCnt = rowCnt + 1
            End While
        Next

        CType(pChart.Axes(NetOffice.PowerPointApi.Enums.XlAxisType.xlValue), NetOffice.PowerPointApi.Axis).MinimumScale = 0
        ' Category labels come from column R, from the first helper data row to rowCount1.
        CType(pChart.Axes(NetOffice.PowerPointApi.Enums.XlAxisType.xlCategory), NetOffice.PowerPointApi.Axis).CategoryNames = Sheet.Range(departuresStartColumn & topOfChart.ToString, departuresStartColumn & rowCount1.ToString).Value

        addLeaderLinesEntries(Sheet)
        Sheet.Application.ScreenUpdating = True


        Sheet = Nothing
        GC.Collect()
    End Sub

    ''' <summary>
    ''' Adds one column per gap between adjacent helper rows, right of the used range. Each holds
    ''' the running total in two consecutive rows, so as a line series it draws one flat segment. It
    ''' then points the chart at block one and turns the series from 3 × noOfSeriesCols + 1 onward
    ''' into thin connector lines.
    ''' </summary>
    Public Sub addLeaderLinesEntries(ByVal eSheet As NetOffice.ExcelApi.Worksheet)
        eSheet.Application.EnableEvents = False
        eSheet.Application.ScreenUpdating = False
        Dim snoOfRow As Integer = iRowCount + cRowOffset

        ' Counts are taken before new columns are added; noOfRows also sets the bottom of the
        ' chart's source range.
        Dim noOfCols As Integer = eSheet.UsedRange.Columns.Count
        Dim noOfRows As Integer = eSheet.UsedRange.Rows.Count

        ' noOfCategoryRows columns, one for each pair of adjacent rows; with 4 categories and 23
        ' used columns these are X to AA.
        For svar As Integer = noOfCols + 1 To (noOfCols + iRowCount - 1)
            'Changed social distance variable row and column to setting empty for tagging series 
            'and to avoid series getting skipped
            eSheet.Cells(snoOfRow - 1, svar).Value = ""

            ' Sum of all series from the first helper data row through snoOfRow, i.e. the top of
            ' the waterfall after that row.
            Dim sumStartCell As String = "=SUM(A" & iRowCount + cRowOffset & ":" & getExcelColumnName(noOfSeriesCols) & snoOfRow & ")"
            eSheet.Cells(snoOfRow, svar).Formula = sumStartCell
            ' The same value in row r and r + 1 draws a level connector from bar r to bar r + 1;
            ' the column's other cells stay empty.
            eSheet.Cells(snoOfRow + 1, svar).Formula = sumStartCell
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "calculationAndFormatting New: SUM(A" & iRowCount + cRowOffset & ":" & getExcelColumnName(noOfSeriesCols) & snoOfRow & ")", False)
            snoOfRow = snoOfRow + 1
        Next

        noOfCols = eSheet.UsedRange.Columns.Count
        ' Source range runs from column iColumnCount + 1 (the base column) at the first helper
        ' data row to the last used column and noOfRows.
        Dim SourceDRange As String = "='" & eSheet.Name & "'!$" & getExcelColumnName(iColumnCount + 1) & "$" & iRowCount + cRowOffset & ":$" & getExcelColumnName(noOfCols) & "$" & noOfRows

        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "**source" & SourceDRange, False)
        pChart.SetSourceData(SourceDRange, NetOffice.PowerPointApi.Enums.XlRowCol.xlColumns)
        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "drawLeaderLines source=" & SourceDRange, False)

        Dim vaxis = CType(pChart.Axes(NetOffice.PowerPointApi.Enums.XlAxisType.xlCategory), NetOffice.PowerPointApi.Axis)
        Dim secondTotalColumn As String = getExcelColumnName(iColumnCount)
        ' Labels come from block one's label column, from the first helper data row to noOfRows +
        ' 1.
        vaxis.CategoryNames = eSheet.Range(secondTotalColumn & iRowCount + cRowOffset, secondTotalColumn & noOfRows + 1).Value

        If pChart.HasLegend = True Then
            ' Removes the legend entry of series 1, the invisible base.
            pChart.Legend.LegendEntries(1).Delete()
        End If

        ' Counts down so deleting a legend entry does not shift the ones still to visit; the entry
        ' index is i - 1 because entry 1 was already deleted.
        For i As Integer = pChart.SeriesCollection.Count To 3 * noOfSeriesCols + 1 Step -1  'deletes excess baseseries calcs moved to the right of the chart
            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "before legend entry delete i=" & i, False)
            If pChart.HasLegend = True Then
                Try
                    CType(pChart.Legend.LegendEntries(i - 1), NetOffice.PowerPointApi.LegendEntry).Delete()
                Catch ex As Exception

                End Try
            End If

            Dim leaderSeries As NetOffice.PowerPointApi.Series = pChart.SeriesCollection(i)
            leaderSeries.ChartType = NetOffice.OfficeApi.Enums.XlChartType.xlLine
            leaderSeries.Format.Line.Weight = 0.25
            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "before leaderSeries.Format.Line.ForeColor.RGB=" & leaderSeries.Format.Line.ForeColor.RGB, False)

            Dim vaxis2 As Object = pChart.Axes(NetOffice.PowerPointApi.Enums.XlAxisType.xlValue, NetOffice.PowerPointApi.Enums.XlAxisGroup.xlPrimary)
            Try
                CommonBL.SaveLog("DEBUG", LogType.Ribbon, " .TickLabels.Font.Color=" & vaxis2.TickLabels.Font.Color, False)
                ' Connector colour follows the value axis tick labels; a failure is logged and the
                ' line keeps its colour.
                leaderSeries.Format.Line.ForeColor.RGB = vaxis2.TickLabels.Font.Color
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
            End Try
            vaxis2 = Nothing
            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "after leaderSeries.Format.Line.ForeColor.RGB=" & leaderSeries.Format.Line.ForeColor.RGB, False)
        Next



        eSheet.Application.ScreenUpdating = True
        eSheet = Nothing
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Returns a 1-based Collection of each series' fill colour, in series order.
    ''' </summary>
    Private Function rememberChartColors(ByVal cht As NetOffice.PowerPointApi.Chart) As Collection
        Dim s As New Collection
        Dim ser
        For Each ser In cht.SeriesCollection
            s.Add(ser.Format.Fill.ForeColor.RGB)
        Next
        ser = Nothing
        rememberChartColors = s
    End Function
    ''' <summary>
    ''' Gives colour k to series k + 1, working from the last entry and removing it, so the list
    ''' ends empty. With colours c1 and c2, series 3 gets c2, then series 2 gets c1; an empty list
    ''' changes nothing.
    ''' </summary>
    Private Sub updateChartColors(ByVal cht As NetOffice.PowerPointApi.Chart, ByVal colorList As Collection)
        While colorList.Count > 0
            cht.SeriesCollection(colorList.Count + 1).Format.Fill.ForeColor.RGB = colorList.Item(colorList.Count)
            colorList.Remove(colorList.Count)
        End While
    End Sub
    Private Sub addCustomData(ByVal shp As NetOffice.PowerPointApi.Shape, ByVal pLastRow As Integer)
        shp.CustomerData.Add.LoadXML("<customData><ChartType>Waterfall</ChartType><HasLL>True</HasLL><ShowDataLabelwf>True</ShowDataLabelwf><ShowTotalBar>True</ShowTotalBar><BarGap>50</BarGap></customData>")
        'keep note that data rows have an offset of 6 too
        Dim startOfSourceData As Integer
        ' One category gives 1 + 6 + 1 = 8, the first helper data row; 4 categories give 10, the
        ' heading row above the data at row 11.
        If noOfCategoryRows = 1 Then
            startOfSourceData = noOfCategoryRows + cRowOffset + 1
        Else
            startOfSourceData = noOfCategoryRows + cRowOffset
        End If
        ' These tags let a later conversion read the original table size and reset the source
        ' through resetDataSrcIfPreviousComplexChart.
        shp.Tags.Add("CHARTTYPE", "Waterfall")
        shp.Tags.Add("TOPOFSOURCEDATA", startOfSourceData)
        shp.Tags.Add("SERIESCOLS", noOfSeriesCols)
        shp.Tags.Add("CATEGORYROWS", noOfCategoryRows)
        shp.Tags.Add("LASTROW", CStr(pLastRow))

    End Sub
    Private Sub resetDataSrcIfPreviousComplexChart(ByVal shp As NetOffice.PowerPointApi.Shape)

        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertwaterfall ChartType=" & shp.Tags("CHARTTYPE"), False)
        ' Runs only for shapes tagged by an earlier conversion.
        If shp.Tags("CHARTTYPE") <> "" Then

            ' Tag values are strings; + 1 relies on VB's conversion to a number. SERIESCOLS "2"
            ' and CATEGORYROWS "4" give A1:C5, the original table.
            Dim serCol As String = getExcelColumnName(shp.Tags("SERIESCOLS") + 1)
            Dim catRo As Integer = shp.Tags("CATEGORYROWS") + 1
            Dim sdr As String = "='" & eWorksheet.Name & "'!$A$1:$" & serCol & "$" & CStr(catRo)
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "resetDataSrcIfPreviousComplexChart SetSourceData=" & sdr, False)

            pChart.SetSourceData(sdr, NetOffice.PowerPointApi.Enums.XlRowCol.xlColumns)
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertwaterfall LASTROW=" & CStr(shp.Tags("LASTROW")), False)
            ' Clears and deletes a 40-row by 40-column block (columns A to AN) starting right
            ' below LASTROW, removing the old Total row and helper rows before they are rebuilt.
            eWorksheet.Range(eWorksheet.Cells(shp.Tags("LASTROW") + 1, 1), eWorksheet.Cells(shp.Tags("LASTROW") + 40, 40)).ClearFormats()
            eWorksheet.Range(eWorksheet.Cells(shp.Tags("LASTROW") + 1, 1), eWorksheet.Cells(shp.Tags("LASTROW") + 40, 40)).Delete()

        End If

    End Sub
    ''' <summary>
    ''' Adds the series cells one at a time, row by row and left to right, and stops at the first
    ''' point the running sum goes below zero. Rows (10, -3) then (-8) give 10, 7, -1 and fail.
    ''' Order inside a row matters: (-5, 8) fails at -5 even though the row totals 3. An empty
    ''' string means the sum never went negative.
    ''' </summary>
    Private Function doesTheGraphGoNegative(ByVal pSheet As NetOffice.ExcelApi.Worksheet, ByVal noOfCategoryRows As Integer, ByVal noOfSeriesCols As Integer) As String

        doesTheGraphGoNegative = ""
        Dim seriesSum As Double
        seriesSum = 0
        For row As Integer = 2 To noOfCategoryRows + 1
            For col As Integer = 2 To noOfSeriesCols + 1
                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "DoesTheGraphGoNegative " & getExcelColumnName(col) & row & " " & pSheet.Range(getExcelColumnName(col) & row).Value, False)
                seriesSum += pSheet.Range(getExcelColumnName(col) & row).Value
                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "DoesTheGraphGoNegative " & seriesSum, False)
                If seriesSum < 0 Then
                    doesTheGraphGoNegative = "Cannot convert the build down of the waterfall as the sum goes below zero."
                    Exit Function
                End If
            Next col
        Next row
    End Function
End Class
