' Hosts a chart-tools task pane with a ChartControl, one pane per PowerPoint document window, and
' runs the waterfall and Marimekko chart conversions started from ribbon controls. Panes are kept
' in a dictionary keyed by window handle. GetActiveWindowTaskPane refreshes the shared _Hwnd field
' on every call, and the create, show, hide and destroy methods all look the pane up through it.
' Application events for selection change, window activation, presentation close and protected
' view drive when the pane is created, refreshed, destroyed and when its visibility is written
' back to settings. Dock position, size and the show flag live in My.Settings; savePanePosition
' writes them and pane creation reads them. Option Compare Text makes every string "=" in the file
' case-insensitive, including the tag and chart-type comparisons.
Option Compare Text
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

Partial Public Class CoreChartTools
    Inherits Common.Taskpane
    ''' <summary>
    ''' One custom task pane per document window, keyed by window handle. Entries are added in
    ''' CreateTaskPaneIfNotExists and removed in DestroyTaskPane.
    ''' </summary>
    Protected Friend _customTaskPanes As New Dictionary(Of Int64, NetOffice.OfficeApi._CustomTaskPane)
    Protected Friend _taskPaneFactory As NetOffice.OfficeApi.ICTPFactory
    ''' <summary>
    ''' Overwritten by every GetActiveWindowTaskPane call, so after any lookup it holds the active
    ''' window's handle. CreateTaskPaneIfNotExists and DestroyTaskPane() use it as the dictionary
    ''' key.
    ''' </summary>
    Protected Friend _Hwnd As Int64

    Private Const _PanelName As String = "Chart"

    Private Shared ribbon As NetOffice.OfficeApi.IRibbonUI
    ''' <summary>
    ''' Set by runAction: True only when the helper returned an empty result string.
    ''' </summary>
    Dim successfullyConverted As Boolean
    Dim mClass As MarimekkoHelperClass
    Dim wClass As WaterfallHelperClass
    ''' <summary>
    ''' chartActive and chartActiveBefore, together with sSameGraphsBefore below, carry the previous
    ''' selection state from one WindowSelectionChange event to the next. The pane is re-shown only
    ''' when that state changes.
    ''' </summary>
    Dim chartActive As Boolean = False
    Dim chartActiveBefore As Boolean = False
    Dim sSameGraphsBefore As String = ""
    ''' <summary>
    ''' Handle of the window whose presentation is closing, recorded in PresentationCloseHandler.
    ''' Together with _winClosed it stops WindowActivateHandler from building a new pane for that
    ''' window.
    ''' </summary>
    Dim _realClosingHwnd As Int64
    Dim _winClosed As Boolean = False

    Friend Sub New(ByVal addin As Addin, ByVal application As NetOffice.PowerPointApi.Application, ByVal taskPaneFactory As NetOffice.OfficeApi.ICTPFactory)
        ' The base class gets the same panel name that is stored in PanelName. The event handlers
        ' are registered once per instance here.
        MyBase.New(_PanelName, addin, application, taskPaneFactory)
        _addin = addin
        _application = application
        _taskPaneFactory = taskPaneFactory
        PanelName = _PanelName
        RegisterHandlers()
    End Sub
    Sub onAction(ByVal control As NetOffice.OfficeApi.IRibbonControl)
    End Sub
    ''' <summary>
    ''' Runs a ribbon action by control id; the three ids in each family behave identically. The
    ''' helper returns an empty string on success or a message otherwise. A message is shown to the
    ''' user and the pane is left untouched; on success the active window's pane is created if
    ''' needed and seeded with defaults.
    ''' </summary>
    Protected Friend Sub runAction(ByVal controlid As String)

        Try

            Dim strResult As String = ""
            Dim strLabelFormat As String = ""

            Select Case controlid
                Case "waterfall", "waterfall2", "waterfall3"
                    'check current slide one graph is selected
                    selectGraphIfNotSelected()
                    wClass = New WaterfallHelperClass(_application)
                    strResult = wClass.convertToWaterFall
                    ' The helper is released straight away; nothing carries over between runs.
                    wClass = Nothing
                    strLabelFormat = "Abs.0"
                Case "marimekko", "marimekko2", "marimekko3"
                    'check current slideone graph is selected
                    selectGraphIfNotSelected()
                    mClass = New MarimekkoHelperClass(_application)
                    strResult = mClass.ConvertoMarimekko
                    mClass = Nothing
                    strLabelFormat = "Abs.0 (%)"
                Case Else
                    ' An unknown id becomes a message, so it takes the failure branch below like a
                    ' failed conversion.
                    strResult = "Action for controlId " & controlid & " not found"
            End Select

            If strResult.Length > 0 Then
                CommonBL.MyMsgBox(strResult, MsgBoxStyle.Information, "", False, False)
                successfullyConverted = False
            Else
                successfullyConverted = True

                Dim ChartCtrl As ChartControl = New ChartControl()
                ' Returns the control in the active window's pane, creating the pane first when
                ' this window has none.
                ChartCtrl = CreateTaskPaneIfNotExists()
                ChartCtrl.setLabelFormat(strLabelFormat)
                ChartCtrl.cbShowTotals.Checked = True

                'set other defaults
                Select Case controlid
                    ' Only waterfall changes the tick, border and gridline defaults; Marimekko
                    ' keeps the control's own.
                    Case "waterfall", "waterfall2", "waterfall3"
                        ChartCtrl.TicksY.Checked = True
                        ChartCtrl.BorderX.Checked = True
                        ChartCtrl.GridlinesY.Checked = False
                End Select

                ChartCtrl = Nothing
            End If

        Catch ex As System.Exception
            ' Errors are logged and never rethrown to the ribbon.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' For each selected chart, rebuilds the legend and renames some series from the header row of
    ''' the chart's embedded worksheet. It then trims the legend down to the series count derived
    ''' from the sheet's used range. Each step is logged at debug level.
    ''' </summary>
    Protected Friend Sub redoLegendLabels()
        Try
            Dim sel As Selection = _application.ActiveWindow.Selection
            If sel.Type = NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes Then
                If Not (sel Is Nothing) Then
                    For Each shp As Shape In sel.ShapeRange
                        If shp.HasChart = MsoTriState.msoTrue Then
                            With shp.Chart

                                Dim sheet As NetOffice.ExcelApi.Worksheet = CType(.ChartData.Workbook.Worksheets(1), NetOffice.ExcelApi.Worksheet)
                                Dim rows As Integer = sheet.UsedRange.Rows.Count
                                Dim cols As Integer = sheet.UsedRange.Columns.Count
                                ' Integer division; for example, 15 used rows give (15 - 5) \ 2 =
                                ' 5.
                                Dim xData As Integer = ((rows - 5) \ 2)
                                ' "/" yields a Double that is converted to Integer by rounding
                                ' half to even. For example, 25 columns with xData 5 give 20 / 4 =
                                ' 5, while 23 columns give 4.5, which becomes 4.
                                Dim noOfSeries As Integer = (cols - xData) / 4
                                ' The header row runs from A1 to the column before the last used
                                ' one; for example, 6 used columns give A1:E1.
                                Dim rngTargetHeaders = sheet.Range("A1", GetExcelColumnName(cols - 1) + "1")

                                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "redo labels", False)
                                ' Switching the legend off and on rebuilds it, so the entry
                                ' deletions below start from a fresh set of entries.
                                .HasLegend = False
                                .HasLegend = True
                                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "legend added back", False)
                                .Legend.Position = NetOffice.PowerPointApi.Enums.XlLegendPosition.xlLegendPositionBottom
                                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "legend position = " & CStr(.Legend.Position), False)
                                Dim legendEntryCount As Integer = .Legend.LegendEntries.Count()
                                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "legend entry count = " & CStr(legendEntryCount), False)
                                ' The first legend entry is always removed, just as the series
                                ' loop below starts at 2 and never touches series 1.
                                .Legend.LegendEntries(1).Delete()
                                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "legend entry count after = " & .Legend.LegendEntries.Count(), False)
                                CommonBL.SaveLog("DEBUG", LogType.ChartTools, "legend series count = " & .SeriesCollection.Count, False)

                                'applyFormat3 series
                                For j = 2 To .SeriesCollection.Count Step 1
                                    ' Errors for one series are swallowed so the remaining series
                                    ' are still processed.
                                    Try
                                        CommonBL.SaveLog("DEBUG", LogType.ChartTools, "applyFormat3 j=" & j, False)
                                        Dim ser As Series = .SeriesCollection(j)
                                        If ser.ChartType = 52 Then
                                            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "redoLabels Value=" & rngTargetHeaders.Cells(1, j).Value, False)
                                            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "redoLabels Value2=" & rngTargetHeaders.Cells(1, j).Value2, False)
                                            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "redoLabels text=" & rngTargetHeaders.Cells(1, j).Text, False)

                                            ser.Name = CStr(rngTargetHeaders.Cells(1, j).Text)
                                        End If
                                    Catch ex As Exception

                                    End Try


                                Next

                                If .HasLegend Then
                                    CommonBL.SaveLog("DEBUG", LogType.ChartTools, "redoLabels noOfSeries=" & CStr(noOfSeries), False)

                                    ' Deletes entries from the end downwards, because removing one
                                    ' shifts the indexes of later ones. For example, with 8 series
                                    ' and noOfSeries 3, entries 7, 6, 5 and 4 are deleted and the
                                    ' loop stops at i = 4, leaving 3 entries after the earlier
                                    ' removal of entry 1.
                                    Dim i As Int32 = .SeriesCollection.Count
                                    CommonBL.SaveLog("DEBUG", LogType.ChartTools, "redoLabels noOfSeries i =" & i, False)
                                    While i > noOfSeries + 1 AndAlso i > 1
                                        Try
                                            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "redoLabels deleting i-1, i=" & CStr(i), False)
                                            CType(.Legend.LegendEntries(i - 1), LegendEntry).Delete()
                                        Catch ex As Exception
                                            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                                        Finally
                                            ' Decremented in Finally, so a failed delete still
                                            ' moves the loop toward its end.
                                            i -= 1
                                        End Try
                                    End While

                                End If

                            End With

                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub

    ''' <summary>
    ''' Turns a 1-based column number into its letter name. For 28: (27 Mod 26) = 1 gives "B",
    ''' dividend becomes 1, then (0 Mod 26) = 0 gives "A", producing "AB". Zero or a negative number
    ''' returns an empty string.
    ''' </summary>
    Protected Friend Function GetExcelColumnName(colCnt As Integer) As String
        Dim dividend As Integer = colCnt
        Dim columnName As String = String.Empty
        Dim modulo As Integer
        While dividend > 0
            modulo = (dividend - 1) Mod 26
            columnName = Convert.ToChar(65 + modulo).ToString() + columnName
            ' (dividend - modulo) is always 26k + 1, so the Double quotient is k + 1/26 and
            ' rounding it gives k. For example, 26 gives "Z" and then 1 / 26, which rounds to 0.
            dividend = Convert.ToInt32((dividend - modulo) / 26)
        End While
        Return columnName
    End Function

    ''' <summary>
    ''' For each selected chart, re-applies the source range stored in its ORIGINALSOURCE tag,
    ''' plotted by columns. Only the first matching tag is used, and charts without it are left
    ''' alone.
    ''' </summary>
    Protected Friend Sub resetSourceDataLocation()
        Dim sel As Selection = _application.ActiveWindow.Selection
        If sel.Type = NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes Then

            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "convertMarimekko before selection", False)
            If Not (sel Is Nothing) Then

                For Each shp As Shape In sel.ShapeRange
                    CommonBL.SaveLog("DEBUG", LogType.Ribbon, "shp.name=" + shp.Name, False)
                    CommonBL.SaveLog("DEBUG", LogType.Ribbon, "shp.HasChart=" + CStr(shp.HasChart), False)
                    If shp.HasChart = MsoTriState.msoTrue Then
                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "shp.Tags=" + CStr(shp.Tags.Count), False)
                        With shp
                            If .Tags.Count > 0 Then
                                For i As Integer = 1 To .Tags.Count
                                    ' Case-insensitive through Option Compare Text, whatever case
                                    ' the tag names come back in.
                                    If .Tags.Name(i) = "ORIGINALSOURCE" Then
                                        shp.Chart.SetSourceData(.Tags.Value(i), NetOffice.PowerPointApi.Enums.XlRowCol.xlColumns)
                                        CommonBL.SaveLog("DEBUG", LogType.Ribbon, "resetSourceDataLocation source=" + .Tags.Value(i), False)
                                        Exit For
                                    End If
                                Next
                            End If
                        End With
                    End If
                Next
            End If
        End If

    End Sub


    Private Sub app_SlideSelectionChanged(ByVal SldRange As SlideRange)
    End Sub

    ''' <summary>
    ''' Converts a horizontal point value to screen pixels through the first window of the active
    ''' presentation, which is not necessarily the active window; GetY does the same vertically.
    ''' </summary>
    Private Function GetX(i As Int32) As Int32
        Return AddinCore.Appl.ActivePresentation.Windows(1).PointsToScreenPixelsX(i)
    End Function

    Private Function GetY(i As Int32) As Int32
        Return AddinCore.Appl.ActivePresentation.Windows(1).PointsToScreenPixelsY(i)
    End Function

    ''' <summary>
    ''' Reacts only when no background action is running and the bugCatchBB setting is on. It finds
    ''' the first chart in the selection and re-shows the pane when the chart/no-chart state or the
    ''' selected shape type changed since the last event. It fills the pane from the chart, or
    ''' clears it when a chart was just deselected.
    ''' </summary>
    Private Sub App_WindowSelectionChange(ByVal Sel As Selection)
        If Not QuaveVan.Hotkeys.BackgroundActionUnderway AndAlso My.Settings.bugCatchBB Then
            Dim strTollType As String = ""
            Dim activeChart As Chart = Nothing

            ' Reset before scanning, so a failed scan counts as "no chart selected".
            chartActive = False

            Try

                If Sel.Type = Enums.PpSelectionType.ppSelectionShapes AndAlso Not Sel.ShapeRange Is Nothing Then
                    ' The range-level HasChart is msoFalse only when none of the shapes holds a
                    ' chart, so a mixed selection still reaches the loop.
                    If Sel.ShapeRange.HasChart <> MsoTriState.msoFalse Then

                        For Each shp As Shape In Sel.ShapeRange
                            If shp.HasChart = MsoTriState.msoTrue Then
                                activeChart = shp.Chart
                                chartActive = True
                                Exit For
                            End If
                        Next

                    End If

                End If
            Catch ex As System.Exception
            End Try

            Try
                ' PaneVisible is an MsoTriState used as a Boolean: any value but msoFalse counts
                ' as True. That includes the toggle value returned when this window has no pane
                ' yet.
                If Not (activeChart Is Nothing) AndAlso PaneVisible Then
                    Dim shp1 As Shape = oneOrSameGraphSelected()
                    ' Holds the shape type's enum name, and stays empty when selected tagged
                    ' charts have different CHARTTYPE tags.
                    If Not (shp1 Is Nothing) Then strTollType = shp1.Type.ToString

                    'Changed selection (changed graph or a graph and other shapes or other shapes - on same slide or different slides)
                    If (chartActive <> chartActiveBefore) Or (sSameGraphsBefore <> strTollType AndAlso chartActive) Then
                        'showing code
                        Show()
                    End If

                    ' The pane is filled only when the bugCatchCC setting is on and a single chart
                    ' type is selected.
                    If My.Settings.bugCatchCC AndAlso Not (activeChart Is Nothing) AndAlso strTollType <> "" Then
                        GetActiveWindowTaskPaneControl.setControlPanelProperties(activeChart)
                    End If
                End If
                If chartActiveBefore AndAlso Not chartActive AndAlso PaneVisible Then
                    'clear the graph from the pane
                    GetActiveWindowTaskPaneControl.setControlPanelProperties(Nothing)
                End If

                ' Stored on every event that passes the guard above, whether or not the pane was
                ' visible, so the next event compares against the latest selection.
                chartActiveBefore = chartActive
                sSameGraphsBefore = strTollType
            Catch ex As Exception
            End Try

        End If

    End Sub

    Protected Friend Sub RefreshPane()
        CreateTaskPaneIfNotExists()
    End Sub

    ''' <summary>
    ''' Returns the active window's ChartControl, building its pane first when the window has none
    ''' and a factory is available. A StartTaskPane left by the base class is consumed once before
    ''' new panes are created. Any exception is swallowed and the result stays Nothing.
    ''' </summary>
    Private Function CreateTaskPaneIfNotExists() As ChartControl
        Try
            If GetActiveWindowTaskPane() Is Nothing AndAlso Not IsNothing(_taskPaneFactory) Then

                Dim pane As NetOffice.OfficeApi._CustomTaskPane
                If Not StartTaskPane Is Nothing Then
                    pane = StartTaskPane
                    StartTaskPane = Nothing
                Else
                    pane = _taskPaneFactory.CreateCTP("QuaveVan.ChartControl", PanelName, _application.ActiveWindow)
                End If

                ' Only the size dimension that matters for the dock side is applied; a floating
                ' pane takes both height and width.
                pane.DockPosition = My.Settings.chartToolsDockPosition
                pane.DockPositionRestrict = NetOffice.OfficeApi.Enums.MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNone
                If pane.DockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionLeft Or pane.DockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionRight Then
                    pane.Width = My.Settings.chartToolsPaneSize.Width
                ElseIf pane.DockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionTop Or pane.DockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionBottom Then
                    pane.Height = My.Settings.chartToolsPaneSize.Height
                ElseIf pane.DockPosition = NetOffice.OfficeApi.Enums.MsoCTPDockPosition.msoCTPDockPositionFloating Then
                    pane.Height = My.Settings.chartToolsPaneSize.Height
                    pane.Width = My.Settings.chartToolsPaneSize.Width
                End If

                ' _Hwnd was refreshed by the GetActiveWindowTaskPane call in the If above, and the
                ' lookup there guarantees the key is not yet present, so Add cannot hit a
                ' duplicate.
                _customTaskPanes.Add(_Hwnd, pane)

                ' PaneShowable checks only the licence; the PaneVisible setter also checks the
                ' show setting before actually showing.
                If PaneShowable AndAlso ViewShowable Then
                    PaneVisible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue

                Else
                    PaneVisible = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                End If
            End If

            Dim theControl As ChartControl

            theControl = Nothing

            theControl = GetActiveWindowTaskPaneControl()
            CreateTaskPaneIfNotExists = theControl

            If Not (IsNothing(theControl)) Then
                Try
                    ' Loads the currently selected chart, if any, into the control; a failure here
                    ' is logged without losing the returned control.
                    setupControlPane(theControl)
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.ChartTools, ex.ToString, False)
                End Try
            End If

            CommonBL.SaveLog("DEBUG", LogType.ChartTools, "Finished Chart.GetActiveWindowTaskPane - CreateTaskPaneIfNotExists", False)
            QuaveVan.CommonBL.WriteDebug("Chart: Setup complete")
        Catch ex As System.Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when Licencetype is 2 and the licence mode is 58 or 512. Every other mode,
    ''' another licence type or an exception gives False.
    ''' </summary>
    Private Function IsUserLicensedForTaskpane()
        Try
            If My.Settings.Licencetype = 2 Then
                Select Case LicenceMgt.GetLicenceMode()
                    Case 0, 1, 10, 26
                        Return False
                    Case 58, 512
                        Return True
                    Case Else
                        Return False
                End Select
            Else
                Return False
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Skipped for protected windows. With no pane the visibility request has nothing to act on
    ''' yet, so CreateTaskPaneIfNotExists builds the pane and sets its visibility itself.
    ''' </summary>
    Protected Friend Sub Show()
        If Not IsActiveWindowProtected Then

            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then
                PaneVisible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
                CreateTaskPaneIfNotExists()
            Else
                PaneVisible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
                pane.Visible = PaneVisible
            End If
            ' Refreshes the pane contents from the current selection after the visibility change.
            setupControlPane()

        End If
    End Sub
    ''' <summary>
    ''' The PaneVisible setter looks the pane up again, so a pane just created above is hidden too.
    ''' The direct pane.Visible write only repeats this for a pane that already existed.
    ''' </summary>
    Protected Friend Sub Hide()
        If Not IsActiveWindowProtected Then

            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then
                CreateTaskPaneIfNotExists()
            End If
            PaneVisible = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
            If Not IsNothing(pane) Then
                pane.Visible = PaneVisible
            End If
            setupControlPane()

        End If
    End Sub
    ''' <summary>
    ''' Writes pane.Visible directly, so it does not pass through the show-setting, view and licence
    ''' checks in the PaneVisible setter. With no pane, it only creates one.
    ''' </summary>
    Protected Friend Sub ToggleShowHide()
        If Not IsActiveWindowProtected Then

            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then
                CreateTaskPaneIfNotExists()
            ElseIf PaneVisible Then
                pane.Visible = False
            Else
                pane.Visible = True
            End If
            setupControlPane()

        End If
    End Sub

    ''' <summary>
    ''' Side effect: refreshes _Hwnd to the active window's handle before the lookup.
    ''' </summary>
    Protected Friend Function GetActiveWindowTaskPane() As NetOffice.OfficeApi._CustomTaskPane

        _Hwnd = GetActiveWindowHwnd()

        If _customTaskPanes.ContainsKey(_Hwnd) Then
            GetActiveWindowTaskPane = _customTaskPanes.Item(_Hwnd)
        Else
            GetActiveWindowTaskPane = Nothing
        End If

    End Function
    Protected Friend Function GetActiveWindowTaskPaneControl() As ChartControl
        Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
        If Not IsNothing(pane) Then
            Try
                ' A content control of another type fails the cast and yields Nothing.
                GetActiveWindowTaskPaneControl = CType(pane.ContentControl, ChartControl)
            Catch ex As Exception
                GetActiveWindowTaskPaneControl = Nothing
            End Try
        Else
            GetActiveWindowTaskPaneControl = Nothing
        End If
    End Function

    ''' <summary>
    ''' The getter returns msoCTrue when the pane is shown, msoFalse when hidden, and
    ''' msoTriStateToggle when this window has no pane or the lookup fails.
    ''' </summary>
    Protected Friend Property PaneVisible As NetOffice.OfficeApi.Enums.MsoTriState
        Get
            Try
                Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                If IsNothing(pane) Then
                    'no taskpane in this window yet
                    Return NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateToggle
                ElseIf pane.Visible Then
                    Return NetOffice.OfficeApi.Enums.MsoTriState.msoCTrue
                Else
                    Return NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
                End If
            Catch ex As Exception
                Return NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateToggle
            End Try
        End Get
        Set(value As NetOffice.OfficeApi.Enums.MsoTriState)
            ' Any value other than msoFalse shows the pane only if the show setting, ViewShowable
            ' and the licence all allow it; otherwise the pane is hidden.
            If value <> MsoTriState.msoFalse AndAlso My.Settings.chartToolsPaneShow AndAlso ViewShowable AndAlso IsUserLicensedForTaskpane() Then
                Try
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    ' Math.Abs maps msoTrue (-1) and msoCTrue (1) to 1, which converts to True.
                    ' Visible is only written when it would change.
                    If Not IsNothing(pane) AndAlso Not (pane.Visible = Math.Abs(value)) Then
                        pane.Visible = Math.Abs(value)
                    End If
                Catch ex As Exception
                End Try
            Else
                Try
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    If Not IsNothing(pane) AndAlso pane.Visible Then
                        pane.Visible = False
                    End If
                Catch ex As Exception
                End Try
            End If
        End Set

    End Property

    Protected Friend ReadOnly Property PaneShowable As Boolean
        Get
            If IsUserLicensedForTaskpane() Then
                PaneShowable = True
            Else
                PaneShowable = False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the text of the first manifest resource whose name matches case-insensitively, or
    ''' Nothing when none matches.
    ''' </summary>
    Private Shared Function GetResourceText(ByVal resourceName As String) As String
        Dim assem As System.Reflection.Assembly
        assem = System.Reflection.Assembly.GetExecutingAssembly()
        Dim resourceNames() As String = assem.GetManifestResourceNames()
        For i As Integer = 0 To resourceNames.Length - 1
            If String.Compare(resourceName, resourceNames(i), StringComparison.OrdinalIgnoreCase) = 0 Then
                Using resourceReader As IO.StreamReader = New IO.StreamReader(assem.GetManifestResourceStream(resourceNames(i)))
                    If resourceReader IsNot Nothing Then
                        Return resourceReader.ReadToEnd()
                    End If
                End Using
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a chart shape from the selection when all tagged charts share one CHARTTYPE value,
    ''' compared case-insensitively. It returns Nothing as soon as two different values are seen. A
    ''' chart with no tags or an empty CHARTTYPE replaces the shape to return, so a tagged chart
    ''' followed by an untagged one returns the untagged one.
    ''' </summary>
    Private Function oneOrSameGraphSelected() As Shape
        Dim strCategory As String = ""
        Dim count As Integer = 0
        Dim shpReturn As Shape = Nothing

        Try
            If AddinCore.Appl.Presentations.Count > 0 AndAlso IsAnyActiveWindow(AddinCore.Appl) Then
                Dim sel As Selection = AddinCore.Appl.ActiveWindow.Selection
                If Not sel Is Nothing AndAlso sel.Type = NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes AndAlso Not sel.ShapeRange Is Nothing Then
                    For Each shp As Shape In sel.ShapeRange
                        If shp.HasChart = MsoTriState.msoTrue Then
                            If shp.Tags.Count > 0 AndAlso shp.Tags("CHARTTYPE").Length > 0 Then
                                count += 1
                                If strCategory = "" Then
                                    strCategory = shp.Tags("CHARTTYPE")
                                    shpReturn = shp
                                Else
                                    If strCategory = shp.Tags("CHARTTYPE") Then
                                        'do nothing
                                    Else
                                        Return Nothing
                                    End If
                                End If
                            Else
                                shpReturn = shp
                            End If
                        End If
                    Next shp
                End If
            End If
        Catch ex As System.Exception
        End Try
        ' Also Nothing when there is no presentation or active window, or when any step throws.
        Return shpReturn

    End Function

    ''' <summary>
    ''' Returns the first chart shape in the active window's selection, or Nothing when there is
    ''' none or the selection has no shape range.
    ''' </summary>
    Private Function checkifGraphSelected() As Shape
        Try
            Dim sel As Selection = _application.ActiveWindow.Selection
            If Not sel Is Nothing Then

                For Each shp As Shape In sel.ShapeRange
                    If shp.HasChart = MsoTriState.msoTrue Then
                        Return shp
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' Hooks the five application events that drive the pane's lifecycle; a failure is logged and
    ''' the instance keeps working without them.
    ''' </summary>
    Private Sub RegisterHandlers()
        Try
            AddHandler _application.WindowSelectionChangeEvent, AddressOf App_WindowSelectionChange
            AddHandler _application.WindowActivateEvent, AddressOf WindowActivateHandler
            AddHandler _application.PresentationCloseEvent, AddressOf PresentationCloseHandler
            AddHandler _application.PresentationCloseFinalEvent, AddressOf PresentationCloseFinalHandler
            AddHandler _application.ProtectedViewWindowActivateEvent, AddressOf ProtectedViewWindowsActivateHandler
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub

    Private Sub setupControlPane()
        Dim ccChart As ChartControl = Nothing

        ccChart = GetActiveWindowTaskPaneControl()
        setupControlPane(ccChart)

    End Sub
    Protected Friend Sub UpdateThemeColor()
        Dim ccChart As ChartControl = GetActiveWindowTaskPaneControl()
        If Not ccChart Is Nothing Then
            ccChart.UpdateThemeColor()
        End If
    End Sub
    ''' <summary>
    ''' Loads the single or same-type chart into the control, or clears it with Nothing when the
    ''' selection has no such chart.
    ''' </summary>
    Private Sub setupControlPane(sc As ChartControl)
        Try
            Dim shp As Shape = oneOrSameGraphSelected()
            If Not (shp Is Nothing) Then

                sc.setControlPanel(shp)

            Else
                sc.setControlPanel(Nothing)
            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Selects the slide's only chart when the selection is a slide, nothing or text; a slide
    ''' selection must cover exactly one slide. For example, on a slide with two charts the count
    ''' reaches 2, the loop exits early and nothing is selected. Errors reading single shapes are
    ''' skipped.
    ''' </summary>
    Private Sub selectGraphIfNotSelected()
        Try
            Dim sel As Selection = _application.ActiveWindow.Selection
            Dim shpToSelect As Shape = Nothing, count As Integer
            Select Case sel.Type
                'I am going to select the only chart on the slide if it isn;t already selected
                Case NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionSlides, NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionNone, NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionText
                    If Not (sel Is Nothing) Then
                        If sel.Type <> NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionSlides OrElse sel.SlideRange.Count = 1 Then
                            'only proceed if one slide is selected
                            Dim slideNo As Integer = sel.SlideRange.SlideIndex
                            For i = 1 To _application.ActivePresentation.Slides(slideNo).Shapes.Count
                                Try
                                    Dim shp As Shape = _application.ActivePresentation.Slides(slideNo).Shapes.Item(i)
                                    If shp.HasChart = MsoTriState.msoTrue Then
                                        count += 1
                                        If count = 1 Then
                                            shpToSelect = shp
                                        Else
                                            Exit For
                                        End If
                                    End If
                                Catch ex As System.Exception

                                End Try
                            Next i
                            If count = 1 Then 'select if ezxactly 1 chart found on slide
                                shpToSelect.Select()
                            End If
                        End If
                    End If

            End Select
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.ChartTools, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the chartToolsPaneShow setting in step with the active pane's visibility. Settings are
    ''' saved and the ribbon toggle refreshed only when the value changes. With no pane the getter
    ''' returns the toggle value, which matches neither case, so the setting is left alone.
    ''' </summary>
    Private Sub SavePaneVisibility()
        Try
            Select Case PaneVisible
                Case MsoTriState.msoFalse
                    If My.Settings.chartToolsPaneShow = True Then
                        My.Settings.chartToolsPaneShow = False
                        CommonBL.SaveMySettings(False)
                        AddinCore.InvalidateControlWrapper("ChartPaneToggle")
                    End If
                Case MsoTriState.msoCTrue
                    If My.Settings.chartToolsPaneShow = False Then
                        My.Settings.chartToolsPaneShow = True
                        CommonBL.SaveMySettings(False)
                        AddinCore.InvalidateControlWrapper("ChartPaneToggle")
                    End If
            End Select

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the presentation closes. It records the closing window's handle and clears
    ''' _winClosed, so a later activation of that handle is blocked only after the final close
    ''' event.
    ''' </summary>
    Protected Friend Sub PresentationCloseHandler(pres As NetOffice.PowerPointApi.Presentation)
        If Not QuaveVan.Hotkeys.BackgroundActionUnderway Then
            _winClosed = False
            _realClosingHwnd = GetActiveWindowHwnd()
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "PresentationCloseHandler - charttools _hwnd=" & _realClosingHwnd, False)
            SavePaneVisibility()
        End If
    End Sub

    ''' <summary>
    ''' Both branches only log; on any version but 2007, _winClosed is set so WindowActivateHandler
    ''' skips the closing window.
    ''' </summary>
    Protected Friend Sub PresentationCloseFinalHandler(pres As NetOffice.PowerPointApi.Presentation)
        If Not QuaveVan.Hotkeys.BackgroundActionUnderway Then
            If Not IsVersion2007 Then
                CommonBL.SaveLog("DEBUG", LogType.ColorTools, "PresentationCloseFinalHandler - chartstools", False)

                If IsVersion2013orLater AndAlso CommonBL.is64bitOfficeRegistry Then
                    CommonBL.SaveLog("DEBUG", LogType.ColorTools, "PresentationCloseFinalHandler - charts didn't destory as 2013 64bit", False)
                Else
                    CommonBL.SaveLog("DEBUG", LogType.ColorTools, "PresentationCloseFinalHandler - charts did destory as not 2013 64bit", False)
                End If
                _winClosed = True
            End If
        End If
    End Sub

    Protected Friend Sub ProtectedViewWindowsActivateHandler(win As NetOffice.PowerPointApi.ProtectedViewWindow)
        If Not QuaveVan.Hotkeys.BackgroundActionUnderway Then
            _Hwnd = GetActiveWindowHwnd()
            ' "And" evaluates both sides; the pane lookup also refreshes _Hwnd, which
            ' DestroyTaskPane() relies on.
            If IsActiveWindowProtected And GetActiveWindowTaskPane() IsNot Nothing Then
                DestroyTaskPane()
            End If
        End If
    End Sub
    ''' <summary>
    ''' On activation, saves the visibility and creates a pane for the newly active window. Creation
    ''' is skipped for the window whose presentation has just closed and for protected windows.
    ''' </summary>
    Private Sub WindowActivateHandler(pres As NetOffice.PowerPointApi.Presentation, win As NetOffice.PowerPointApi.DocumentWindow)
        Try
            If QuaveVan.Hotkeys.BackgroundActionUnderway Then
                Return
            End If

            _Hwnd = GetActiveWindowHwnd()
            SavePaneVisibility()

            If Not (_realClosingHwnd = _Hwnd And _winClosed) AndAlso Not IsActiveWindowProtected Then
                CreateTaskPaneIfNotExists()
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "WindowActivateHandlerChart " & ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' The entry is removed before Delete, so a failing Delete still leaves the dictionary clean,
    ''' and Dispose runs either way. It relies on _Hwnd, which the lookup just above set to the
    ''' active window.
    ''' </summary>
    Protected Friend Sub DestroyTaskPane()
        Dim ctp As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
        If Not (ctp Is Nothing) Then
            _customTaskPanes.Remove(_Hwnd)
            Try
                ctp.Delete()
            Catch ex As Exception
            End Try
            ctp.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Uses the given handle when it is registered and otherwise falls back to the active window,
    ''' so the pane of a window that is no longer active can be removed.
    ''' </summary>
    Protected Friend Sub DestroyTaskPane(overrideHwnd As Int64)
        Dim ctp As NetOffice.OfficeApi._CustomTaskPane
        Dim hwndUse As Int64
        If _customTaskPanes.ContainsKey(overrideHwnd) Then
            CommonBL.SaveLog("DEBUG", LogType.ColorTools, "DestroyTaskPane - charttools found non active hwnd" & overrideHwnd, False)
            ctp = _customTaskPanes.Item(overrideHwnd)
            hwndUse = overrideHwnd
        Else
            CommonBL.SaveLog("DEBUG", LogType.ColorTools, "DestroyTaskPane - charttools found active hwnd" & _Hwnd, False)
            ctp = GetActiveWindowTaskPane()
            hwndUse = _Hwnd
        End If
        If Not (ctp Is Nothing) Then
            CommonBL.SaveLog("DEBUG", LogType.ColorTools, "DestroyTaskPane - removing " & hwndUse, False)
            _customTaskPanes.Remove(hwndUse)
            Try
                CommonBL.SaveLog("DEBUG", LogType.ColorTools, "DestroyTaskPane - pane.delete", False)
                ctp.Delete()
            Catch ex As Exception
            End Try
            ctp.Dispose()
            CommonBL.SaveLog("DEBUG", LogType.ColorTools, "DestroyTaskPane - charttools override complete", False)
        End If
    End Sub

    ''' <summary>
    ''' Stores the active pane's height, width and dock position in settings.
    ''' CreateTaskPaneIfNotExists reads them back when it builds the next pane.
    ''' </summary>
    Public Sub savePanePosition()
        Dim rectReturn As New Rectangle
        Dim ctp As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
        If Not IsNothing(ctp) Then
            rectReturn.Height = ctp.Height
            rectReturn.Width = ctp.Width
            My.Settings.chartToolsPaneSize = rectReturn
            My.Settings.chartToolsDockPosition = ctp.DockPosition
            CommonBL.SaveMySettings(False)
        End If

    End Sub


End Class
