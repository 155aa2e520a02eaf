Option Compare Text
Imports Microsoft.VisualBasic
Imports System.Windows.Forms

''' <summary>
''' Turns the selected column or bar charts into Marimekko (variable-width 100%) charts, the
''' sibling of WaterfallHelperClass. The data sheet is read as a header in row 1, categories from
''' row 2 in column A and series from column B. Below it a helper block is written: for every
''' category two rows, at the category's start and end on a running total of the category totals,
''' each holding the series values. The chart is pointed at that block as a 100% stacked area, so
''' each category becomes a column whose width is its total and whose segments are the series
''' shares. The original range is kept in the ORIGINALSOURCE tag (resetChart restores it).
''' </summary>
Public Class MarimekkoHelperClass
    Private errorMessage As String
    Private pChart As NetOffice.PowerPointApi.Chart
    Private hasCorrectChart As Boolean
    Private eWorkbook As NetOffice.ExcelApi.Workbook
    Private eWorksheet As NetOffice.ExcelApi.Worksheet
    Private noOfCategoryRows As Integer
    Private noOfSeriesCols As Integer
    Private Const cRowOffset As Integer = 6
    Private Const xlAreaStacked100 As NetOffice.OfficeApi.Enums.XlChartType = CType(77, NetOffice.OfficeApi.Enums.XlChartType)
    ''' <summary>
    ''' Shared: each new instance replaces the application used by all instances.
    ''' </summary>
    Friend Shared Appl As NetOffice.PowerPointApi.Application

    Public Sub New(ByVal application As NetOffice.PowerPointApi.Application)
        Appl = application
    End Sub

    ''' <summary>
    ''' Returns an empty string on success, otherwise the message to show. Every chart in the
    ''' selection is processed.
    ''' </summary>
    Public Function ConvertoMarimekko() As String
        errorMessage = ""
        hasCorrectChart = False
        Try
            Dim mySelection As NetOffice.PowerPointApi.Selection = Appl.ActiveWindow.Selection
            If mySelection.Type <> NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes Then
                errorMessage = "To create a Marimekko chart:" & vbCrLf & vbCrLf & "1. Create a stacked column chart with the data you need" & vbCrLf & "2. Select the Chart and then click 'To Marimekko' to transform the column chart into a Marimekko"
            Else
                For Each shp As NetOffice.PowerPointApi.Shape In mySelection.ShapeRange
                    If shp.HasChart = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
                        pChart = shp.Chart
                        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertMarimekko chartType before=" & pChart.ChartType, False)
                        eWorkbook = pChart.ChartData.Workbook
                        eWorksheet = eWorkbook.Worksheets(1)
                        ' A chart converted before is first pointed back at its original block.
                        resetDataSrcIfPreviousComplexChart(shp)
                        noOfCategoryRows = CType(pChart.SeriesCollection(1), NetOffice.PowerPointApi.Series).XValues.Length
                        noOfSeriesCols = pChart.SeriesCollection.Count
                        Select Case pChart.ChartType
                            Case NetOffice.OfficeApi.Enums.XlChartType.xlColumnClustered To NetOffice.OfficeApi.Enums.XlChartType.xlBarStacked100,
                                 NetOffice.OfficeApi.Enums.XlChartType.xl3DColumnClustered To NetOffice.OfficeApi.Enums.XlChartType.xl3DBarStacked100,
                                 NetOffice.OfficeApi.Enums.XlChartType.xlAreaStacked, xlAreaStacked100
                                Dim checkMessage As String = checkValues(eWorksheet)
                                If checkMessage <> "" Then
                                    errorMessage = errorMessage & checkMessage & Chr(13) & Chr(10)
                                Else
                                    hasCorrectChart = True
                                    buildMarimekko(shp)
                                End If
                            Case Else
                                errorMessage = errorMessage & "Chart " & ChrW(39) & pChart.Name & ChrW(39) & " cannot be converted to Marimekko, not a valid chart type for conversion" & Chr(13) & Chr(10)
                        End Select
                        eWorksheet = Nothing
                        eWorkbook = Nothing
                    End If
                Next
                If errorMessage.Length <= 0 AndAlso Not hasCorrectChart Then
                    errorMessage = "Select a chart to transform to Marimekko"
                End If
            End If
        Catch ex As Exception
            errorMessage = "Select appropriate chart to transform to Marimekko " & ex.ToString
        End Try
        eWorksheet = Nothing
        eWorkbook = Nothing
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Return errorMessage
    End Function

    Private Function cellValue(row As Integer, col As Integer) As Double
        Dim v As Object = eWorksheet.Cells(row, col).Value
        If v Is Nothing OrElse Not IsNumeric(v) Then Return 0
        Return CDbl(v)
    End Function

    ''' <summary>
    ''' A Marimekko cannot show negative values, and every category needs a total above zero.
    ''' </summary>
    Private Function checkValues(sheet As NetOffice.ExcelApi.Worksheet) As String
        For row As Integer = 2 To noOfCategoryRows + 1
            Dim total As Double = 0
            For col As Integer = 2 To noOfSeriesCols + 1
                If cellValue(row, col) < 0 Then Return "Cannot convert to Marimekko as the data has negative values."
                total += cellValue(row, col)
            Next
            If total <= 0 Then Return "Cannot convert to Marimekko as category " & ChrW(39) & CStr(sheet.Cells(row, 1).Value) & ChrW(39) & " has no values."
        Next
        Return ""
    End Function

    Private Sub buildMarimekko(shp As NetOffice.PowerPointApi.Shape)
        Dim lastRow As Integer = noOfCategoryRows + 1
        Dim lastCol As String = getExcelColumnName(noOfSeriesCols + 1)
        Dim originalSource As String = "='" & eWorksheet.Name & "'!$A$1:$" & lastCol & "$" & lastRow
        Dim topRow As Integer = lastRow + cRowOffset

        ' Helper block: header row (series names, top-left left blank so column A reads as the
        ' categories, as in the original block), then two rows per category at the running
        ' totals before and after it. Example, totals 40 and 60: rows at 0, 40 | 40, 100.
        eWorksheet.Cells(topRow, 1).Value = ""
        For col As Integer = 2 To noOfSeriesCols + 1
            eWorksheet.Cells(topRow, col).Value = eWorksheet.Cells(1, col).Value
        Next
        Dim runningTotal As Double = 0
        For cat As Integer = 1 To noOfCategoryRows
            Dim srcRow As Integer = cat + 1
            Dim total As Double = 0
            For col As Integer = 2 To noOfSeriesCols + 1
                total += cellValue(srcRow, col)
            Next
            For edge As Integer = 0 To 1
                Dim row As Integer = topRow + (cat - 1) * 2 + edge + 1
                eWorksheet.Cells(row, 1).Value = runningTotal + edge * total
                For col As Integer = 2 To noOfSeriesCols + 1
                    eWorksheet.Cells(row, col).Value = cellValue(srcRow, col)
                Next
            Next
            runningTotal += total
        Next
        Dim helperSource As String = "='" & eWorksheet.Name & "'!$A$" & topRow & ":$" & lastCol & "$" & (topRow + noOfCategoryRows * 2)
        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertMarimekko source=" & helperSource, False)

        addCustomData(shp, lastRow, topRow, originalSource)
        pChart.ChartType = xlAreaStacked100
        pChart.SetSourceData(helperSource, NetOffice.PowerPointApi.Enums.XlRowCol.xlColumns)

        ' The category axis is a value scale, so column widths follow the running totals.
        Dim cAxis As Object = pChart.Axes(NetOffice.PowerPointApi.Enums.XlAxisType.xlCategory)
        Try
            cAxis.CategoryType = 3 'xlTimeScale
            cAxis.MaximumScale = runningTotal
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertMarimekko axis " & ex.Message, False)
        End Try
        cAxis = Nothing
        For Each ser As NetOffice.PowerPointApi.Series In pChart.SeriesCollection
            ser.Format.Line.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
            ser.Format.Line.ForeColor.RGB = RGB(255, 255, 255)
            ser.Format.Line.Weight = 0.75
            ser.HasDataLabels = True
        Next
        pChart.HasLegend = True
        pChart.Legend.Position = NetOffice.PowerPointApi.Enums.XlLegendPosition.xlLegendPositionBottom
    End Sub

    Private Function getExcelColumnName(ByVal colCnt As Integer) As String
        Dim dividend As Integer = colCnt
        Dim columnName As String = String.Empty
        Dim modulo As Integer
        While (dividend > 0)
            ' 1-based column number to letters: 1 gives A, 27 gives AA.
            modulo = (dividend - 1) Mod 26
            columnName = Convert.ToChar(65 + modulo).ToString() + columnName
            dividend = Convert.ToInt32((dividend - modulo) / 26)
        End While
        Return columnName
    End Function

    Private Sub addCustomData(shp As NetOffice.PowerPointApi.Shape, lastRow As Integer, topRow As Integer, originalSource As String)
        shp.CustomerData.Add.LoadXML("<customData><ChartType>Marimekko</ChartType><ShowDataLabelmm>True</ShowDataLabelmm><ShowTotalBar>True</ShowTotalBar><DataFormat>Abs.0 (%)</DataFormat></customData>")
        shp.Tags.Add("CHARTTYPE", "Marimekko")
        shp.Tags.Add("ORIGINALSOURCE", originalSource)
        shp.Tags.Add("TOPOFSOURCEDATA", CStr(topRow + 1))
        shp.Tags.Add("SERIESCOLS", CStr(noOfSeriesCols))
        shp.Tags.Add("CATEGORYROWS", CStr(noOfCategoryRows))
        ' LASTROW is the last row of the original block; the helper block below it is cleared
        ' before a new conversion.
        shp.Tags.Add("LASTROW", CStr(lastRow))
    End Sub

    Private Sub resetDataSrcIfPreviousComplexChart(ByVal shp As NetOffice.PowerPointApi.Shape)
        If shp.Tags("CHARTTYPE") <> "" Then
            Dim serCol As String = getExcelColumnName(CInt(shp.Tags("SERIESCOLS")) + 1)
            Dim catRo As Integer = CInt(shp.Tags("CATEGORYROWS")) + 1
            Dim sdr As String = "='" & eWorksheet.Name & "'!$A$1:$" & serCol & "$" & CStr(catRo)
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "convertMarimekko reset SetSourceData=" & sdr, False)
            pChart.ChartType = NetOffice.OfficeApi.Enums.XlChartType.xlColumnStacked
            pChart.SetSourceData(sdr, NetOffice.PowerPointApi.Enums.XlRowCol.xlColumns)
            Dim lastRow As Integer = CInt(shp.Tags("LASTROW"))
            eWorksheet.Range(eWorksheet.Cells(lastRow + 1, 1), eWorksheet.Cells(lastRow + 40 + catRo * 2, 40)).ClearFormats()
            eWorksheet.Range(eWorksheet.Cells(lastRow + 1, 1), eWorksheet.Cells(lastRow + 40 + catRo * 2, 40)).Delete()
        End If
    End Sub
End Class
