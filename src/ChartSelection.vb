Option Compare Text
Imports System.Text.RegularExpressions
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi

''' <summary>
''' Which element of the selected chart is selected. PowerPoint has no object-model call for it, so
''' the name shown in the ribbon's "Chart Elements" box is read through accessibility (MSAAHelper)
''' and mapped to an XlChartItem; the matching chart objects are kept in the Shared properties for
''' ColorsLogic. When no element name can be read the whole chart (xlNothing) is taken.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public NotInheritable Class ChartSelection

    ''' <summary>
    ''' No instances: all state and entry points are Shared.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Shared results of the last GetChartElement call; each call clears them first, so callers
    ''' read them only after it returns, and they describe only the most recent selection.
    ''' </summary>
    Public Shared Property Chart As Chart
    Public Shared Property Series As Series
    Public Shared Property Datalabel As DataLabel
    Public Shared Property BackWall As Walls
    Public Shared Property SideWall As Walls
    Public Shared Property Trendlines As Trendlines
    Public Shared Property ErrorBars As ErrorBars
    Public Shared Property LegendEntry As LegendEntry
    ''' <summary>
    ''' 1-based indexes into the series collection and the series' points; 0 means none found.
    ''' </summary>
    Public Shared Property SeriesIndex As Integer
    Public Shared Property SeriesPointIndex As Integer
    Public Shared Property Gridline As Gridlines
    Public Shared Property AxisTitle As AxisTitle
    Public Shared Property UpBars As UpBars
    Public Shared Property DownBars As DownBars
    Public Shared Property TickLabels As TickLabels
    Public Shared Property Axis As Axis
    Public Shared Property LeaderLines As LeaderLines
    Public Shared Property Format As ChartFormat


    ''' <summary>
    ''' Resets every result property so nothing from an earlier selection survives a call that fails
    ''' early.
    ''' </summary>
    Private Shared Sub Clear()
        Chart = Nothing : Series = Nothing : Datalabel = Nothing : BackWall = Nothing : SideWall = Nothing
        Trendlines = Nothing : ErrorBars = Nothing : LegendEntry = Nothing : SeriesIndex = 0 : SeriesPointIndex = 0
        Gridline = Nothing : AxisTitle = Nothing : UpBars = Nothing : DownBars = Nothing : TickLabels = Nothing
        Axis = Nothing : LeaderLines = Nothing : Format = Nothing
    End Sub

    ''' <summary>
    ''' Works out which element of the selected chart is selected and fills the properties with the
    ''' matching objects. Returns xlNothing for the whole chart (or when no chart is selected, with
    ''' Chart left Nothing).
    ''' </summary>
    Public Shared Function GetChartElement(info As GUI.ChangeColorInfo) As XlChartItem
        Clear()
        ' Errors reading the selection, e.g. with no active window, are ignored and leave Chart
        ' Nothing; only the first shape of the selection is looked at.
        Try
            Dim sel As Selection = AddinCore.Appl.ActiveWindow.Selection
            If sel.ShapeRange.Count >= 1 AndAlso sel.ShapeRange(1).HasChart = MsoTriState.msoTrue Then
                Chart = sel.ShapeRange(1).Chart
            End If
        Catch ex As Exception
        End Try
        If Chart Is Nothing Then Return XlChartItem.xlNothing

        Dim elementName As String = ""
        Try
            ' A Nothing from the reader becomes "", and surrounding spaces are removed before
            ' matching.
            elementName = If(ReadElementNameFromRibbon(), "").Trim()
        Catch ex As Exception
            elementName = ""
        End Try
        Try
            ' A failure while looking up chart objects is logged and gives the whole chart, but
            ' properties already set before the failure, such as Axis, stay set.
            Return MapElement(elementName)
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.ColorTools, "GetChartElement " & elementName & ": " & ex.Message, False)
            Return XlChartItem.xlNothing
        End Try
    End Function

    ''' <summary>
    ''' Tries the fixed names first, then the patterns in order: up/down bars, legend entry, axis,
    ''' series; an unmatched or empty name gives xlNothing. Option Compare Text makes the Select
    ''' Case and string comparisons case-insensitive, matching the IgnoreCase regexes.
    ''' </summary>
    Private Shared Function MapElement(name As String) As XlChartItem
        Dim m As Match
        If name = "" Then Return XlChartItem.xlNothing
        Select Case name
            Case "Chart Area"
                ' Among the fixed names only Chart Area and the walls fill a property; the others
                ' return the item type alone.
                Format = Chart.Format
                Return XlChartItem.xlChartArea
            Case "Plot Area"
                Return XlChartItem.xlPlotArea
            Case "Chart Title"
                Return XlChartItem.xlChartTitle
            Case "Legend"
                Return XlChartItem.xlLegend
            Case "Data Table"
                Return XlChartItem.xlDataTable
            Case "Floor"
                Return XlChartItem.xlFloor
            Case "Back Wall"
                BackWall = Chart.BackWall
                ' Back Wall, Side Wall and Walls all return xlWalls; which of BackWall and
                ' SideWall is filled tells them apart, and Walls fills both.
                Return XlChartItem.xlWalls
            Case "Side Wall"
                SideWall = Chart.SideWall
                Return XlChartItem.xlWalls
            Case "Walls"
                BackWall = Chart.BackWall
                SideWall = Chart.SideWall
                Return XlChartItem.xlWalls
        End Select

        ' For example "Up Bars 2" takes ChartGroups(2).UpBars and returns xlUpBars; the group
        ' number is used as the 1-based index as read.
        m = Regex.Match(name, "^(Up|Down) Bars (\d+)$", RegexOptions.IgnoreCase)
        If m.Success Then
            Dim grp As ChartGroup = Chart.ChartGroups(CInt(m.Groups(2).Value))
            If m.Groups(1).Value = "Up" Then
                UpBars = grp.UpBars
                Return XlChartItem.xlUpBars
            End If
            DownBars = grp.DownBars
            Return XlChartItem.xlDownBars
        End If

        ' For example "Legend Entry 3" takes LegendEntries(3) and returns xlLegendKey.
        m = Regex.Match(name, "^Legend Entry (\d+)$", RegexOptions.IgnoreCase)
        If m.Success Then
            LegendEntry = Chart.Legend.LegendEntries(CInt(m.Groups(1).Value))
            Return XlChartItem.xlLegendKey
        End If

        ' Axes: "[Secondary ]Vertical (Value) Axis[ Major Gridlines| Minor Gridlines| Title]".
        m = Regex.Match(name, "^(Secondary )?(Horizontal|Vertical|Depth) \((Category|Value|Series)\) Axis( Major Gridlines| Minor Gridlines| Title)?$", RegexOptions.IgnoreCase)
        If m.Success Then
            ' Only the bracketed word picks the axis type; the Horizontal/Vertical/Depth word is
            ' matched but not used. For example "Secondary Vertical (Value) Axis Title" gives
            ' xlValue on the secondary group, fills AxisTitle and returns xlAxisTitle.
            Dim axisType As NetOffice.PowerPointApi.Enums.XlAxisType = If(m.Groups(3).Value = "Category", NetOffice.PowerPointApi.Enums.XlAxisType.xlCategory, If(m.Groups(3).Value = "Value", NetOffice.PowerPointApi.Enums.XlAxisType.xlValue, NetOffice.PowerPointApi.Enums.XlAxisType.xlSeriesAxis))
            Dim axisGroup As NetOffice.PowerPointApi.Enums.XlAxisGroup = If(m.Groups(1).Success, NetOffice.PowerPointApi.Enums.XlAxisGroup.xlSecondary, NetOffice.PowerPointApi.Enums.XlAxisGroup.xlPrimary)
            Axis = Chart.Axes(axisType, axisGroup)
            Select Case m.Groups(4).Value.Trim()
                Case "Major Gridlines"
                    Gridline = Axis.MajorGridlines
                    Return XlChartItem.xlMajorGridlines
                Case "Minor Gridlines"
                    Gridline = Axis.MinorGridlines
                    Return XlChartItem.xlMinorGridlines
                Case "Title"
                    AxisTitle = Axis.AxisTitle
                    Return XlChartItem.xlAxisTitle
                ' No suffix means the axis itself, whose tick labels and format are both kept.
                Case Else
                    TickLabels = Axis.TickLabels
                    Format = Axis.Format
                    Return XlChartItem.xlAxis
            End Select
        End If

        ' Series parts: "Series ""Name""[ Point ""Cat""][ Data Label(s)| Trendline n| Error Bars| Leader Lines]".
        m = Regex.Match(name, "^Series ""(.*?)""(?: Point ""(.*?)"")?(.*)$", RegexOptions.IgnoreCase)
        ' The lazy quoted groups stop at the first closing quote, so 'Series "Sales" Point "Q2"
        ' Data Label' gives name Sales, point Q2 and part "Data Label".
        If m.Success Then
            SeriesIndex = FindSeriesIndex(m.Groups(1).Value)
            ' A series name not found in the chart gives xlNothing with Series left Nothing.
            If SeriesIndex = 0 Then Return XlChartItem.xlNothing
            Series = Chart.SeriesCollection(SeriesIndex)
            ' A point label that cannot be resolved leaves SeriesPointIndex 0, so the selection is
            ' then treated as the whole series.
            If m.Groups(2).Success Then SeriesPointIndex = FindPointIndex(Series, m.Groups(2).Value)
            Dim part As String = m.Groups(3).Value.Trim()
            If part = "" Then
                Return If(SeriesPointIndex > 0, XlChartItem.xlShape, XlChartItem.xlSeries)
            ElseIf part.StartsWith("Data Label") Then
                ' For one point's label, Datalabel is filled and Series is cleared; without a
                ' point, Series stays set and no single label is taken.
                If SeriesPointIndex > 0 Then
                    Datalabel = Series.DataLabels(SeriesPointIndex)
                    Series = Nothing
                End If
                Return XlChartItem.xlDataLabel
            ElseIf part.StartsWith("Trendline") Then
                Trendlines = Series.Trendlines
                Return XlChartItem.xlTrendline
            ElseIf part.EndsWith("Error Bars") Then
                ErrorBars = Series.ErrorBars
                Return XlChartItem.xlErrorBars
            ElseIf part = "Leader Lines" Then
                LeaderLines = Series.LeaderLines
                Return XlChartItem.xlLeaderLines
            End If
        End If
        ' A series part not listed above falls through here, with Series and SeriesIndex still
        ' set.
        Return XlChartItem.xlNothing
    End Function

    ''' <summary>
    ''' The first series whose name matches wins, case-insensitively under Option Compare Text; 0
    ''' when none matches.
    ''' </summary>
    Private Shared Function FindSeriesIndex(seriesName As String) As Integer
        For i As Integer = 1 To Chart.SeriesCollection.Count
            If CType(Chart.SeriesCollection(i), Series).Name = seriesName Then Return i
        Next
        Return 0
    End Function

    ''' <summary>
    ''' The point name is its category label; a number is taken as the point index.
    ''' </summary>
    Private Shared Function FindPointIndex(ser As Series, pointName As String) As Integer
        ' The category labels are compared in order, giving the 1-based position of the first
        ' match; any error while reading or converting them is ignored and the numeric fallback is
        ' tried.
        Try
            Dim xValues As Object = ser.XValues
            If xValues IsNot Nothing Then
                Dim i As Integer = 1
                For Each xv As Object In CType(xValues, IEnumerable)
                    If CStr(xv) = pointName Then Return i
                    i += 1
                Next
            End If
        Catch ex As Exception
        End Try
        ' For example "3" gives point 3, but only when no category label matched "3" first;
        ' anything else gives 0.
        If IsNumeric(pointName) Then Return CInt(pointName)
        Return 0
    End Function

    ''' <summary>
    ''' Reads the value of the "Chart Elements" combo box of the PowerPoint window's ribbon.
    ''' </summary>
    Private Shared Function ReadElementNameFromRibbon() As String
        Try
            ' Searches the accessibility tree of this process's main window for a combo box named
            ' exactly "Chart Elements"; accValue(0) reads the value of the object itself, and any
            ' failure gives "".
            Dim root As IAccessible = MSAAHelper.GetAccessibleObjectFromHandle(Process.GetCurrentProcess().MainWindowHandle)
            Dim combo As Object = MSAAHelper.GetAccessibleObjectByNameAndRole(root, New Regex("^Chart Elements$"), "combo box", True)
            If combo IsNot Nothing Then Return CStr(combo.accValue(0))
        Catch ex As Exception
        End Try
        Return ""
    End Function
End Class
