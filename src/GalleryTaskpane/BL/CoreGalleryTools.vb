Option Compare Text
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

Namespace GalleryTaskpane.BL
    ''' <summary>
    ''' Owns the slide and shape library pane (GalleryControl), one per document window keyed by
    ''' window handle, modelled on CoreChartTools.
    ''' </summary>
    Partial Public Class CoreGalleryTools
        Inherits Common.Taskpane

        ''' <summary>
        ''' Holds one library pane per document window, keyed by the window handle that
        ''' GetActiveWindowTaskPane stores in _Hwnd.
        ''' </summary>
        Protected Friend _customTaskPanes As New Dictionary(Of Int64, NetOffice.OfficeApi._CustomTaskPane)
        Protected Friend _taskPaneFactory As NetOffice.OfficeApi.ICTPFactory
        ''' <summary>
        ''' Overwritten by every GetActiveWindowTaskPane call, so code that reads it must run after
        ''' that call to get the active window's handle.
        ''' </summary>
        Protected Friend _Hwnd As Int64
        Private Const _PanelName As String = "Library"

        ''' <summary>
        ''' Windows whose library list must be reloaded the next time their pane is set up.
        ''' </summary>
        Private ReadOnly _refreshPending As New HashSet(Of Int64)

        ''' <summary>
        ''' Set around long library reloads so the progress window is shown.
        ''' </summary>
        Protected Friend Property ShowProgressWindow As Boolean

        ''' <summary>
        ''' The activation handler lets each window get its own pane when first activated; a failure
        ''' to attach it is logged and the add-in still loads.
        ''' </summary>
        Friend Sub New(ByVal addin As Addin, ByVal application As NetOffice.PowerPointApi.Application, ByVal taskPaneFactory As NetOffice.OfficeApi.ICTPFactory)
            MyBase.New(_PanelName, addin, application, taskPaneFactory)
            _addin = addin
            _application = application
            _taskPaneFactory = taskPaneFactory
            PanelName = _PanelName
            Try
                AddHandler _application.WindowActivateEvent, AddressOf WindowActivateHandler
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End Try
        End Sub

        Private Sub WindowActivateHandler(pres As Presentation, win As DocumentWindow)
            ' While a background action is running, activation creates no pane.
            If QuaveVan.Hotkeys.BackgroundActionUnderway Then Return
            Try
                If Not IsActiveWindowProtected Then CreateTaskPaneIfNotExists()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.GalleryTools, "WindowActivateHandlerGallery " & ex.ToString, False)
            End Try
        End Sub

        Protected Friend Sub RefreshPane()
            CreateTaskPaneIfNotExists()
        End Sub

        ''' <summary>
        ''' The GetActiveWindowTaskPane call in the first test also sets _Hwnd, which is the key
        ''' used when the new pane is added below.
        ''' </summary>
        Private Function CreateTaskPaneIfNotExists() As GalleryControl
            Try
                If GetActiveWindowTaskPane() Is Nothing AndAlso Not IsNothing(_taskPaneFactory) Then
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane
                    ' A pane waiting in StartTaskPane is used once and then cleared, so every
                    ' later window gets a pane from the factory.
                    If Not StartTaskPane Is Nothing Then
                        pane = StartTaskPane
                        StartTaskPane = Nothing
                    Else
                        pane = _taskPaneFactory.CreateCTP("QuaveVan.GalleryControl", PanelName, _application.ActiveWindow)
                    End If
                    pane.DockPosition = My.Settings.galleryToolsDockPosition
                    pane.DockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNone
                    ' A pane docked top or bottom takes the saved height, and any other dock
                    ' position takes the saved width; a saved size of 0 keeps the pane's default
                    ' size.
                    If pane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionTop Or pane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionBottom Then
                        If My.Settings.galleryToolsPaneSize.Height > 0 Then pane.Height = My.Settings.galleryToolsPaneSize.Height
                    ElseIf My.Settings.galleryToolsPaneSize.Width > 0 Then
                        pane.Width = My.Settings.galleryToolsPaneSize.Width
                    End If
                    _customTaskPanes.Add(_Hwnd, pane)
                    ' Flagging the new window makes the first SetupShapeGallery call for it load
                    ' the list.
                    _refreshPending.Add(_Hwnd)
                    Dim ctl As GalleryControl = GetActiveWindowTaskPaneControl()
                    If ctl IsNot Nothing Then ctl.SetContext(_application, _ribbon)
                    ' The pane is already in the dictionary here, so the PaneVisible setter finds
                    ' it and does not call back into this method; with PaneShowable True that
                    ' setter loads the list because of the flag set above.
                    PaneVisible = If(PaneShowable, MsoTriState.msoTrue, MsoTriState.msoFalse)
                End If
                Return GetActiveWindowTaskPaneControl()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.GalleryTools, ex.ToString, False)
                ' Any error leaves the caller with Nothing, as if no pane existed.
                Return Nothing
            End Try
        End Function

        Protected Friend ReadOnly Property PaneShowable As Boolean
            Get
                ' Only licence type 2 lets the pane be shown; with any other type a new pane is
                ' created hidden.
                Return LicenceMgt.licenceType = 2
            End Get
        End Property

        Protected Friend Sub Show()
            ' In a protected window Show and Hide do nothing at all.
            If IsActiveWindowProtected Then Return
            If IsNothing(GetActiveWindowTaskPane()) Then
                CreateTaskPaneIfNotExists()
            Else
                PaneVisible = MsoTriState.msoTrue
            End If
        End Sub

        Protected Friend Sub Hide()
            If IsActiveWindowProtected Then Return
            ' The pane is created first so that a window without one still ends up with a hidden
            ' pane.
            If IsNothing(GetActiveWindowTaskPane()) Then CreateTaskPaneIfNotExists()
            PaneVisible = MsoTriState.msoFalse
        End Sub

        Protected Friend Function GetActiveWindowTaskPane() As NetOffice.OfficeApi._CustomTaskPane
            _Hwnd = GetActiveWindowHwnd()
            If _customTaskPanes.ContainsKey(_Hwnd) Then Return _customTaskPanes.Item(_Hwnd)
            Return Nothing
        End Function

        Protected Friend Function GetActiveWindowTaskPaneControl() As GalleryControl
            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then Return Nothing
            Try
                ' Content that is not a GalleryControl makes the cast throw, and the method then
                ' returns Nothing.
                Return CType(pane.ContentControl, GalleryControl)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' msoTriStateToggle means no pane exists in this window yet. A pane shows only while
        ''' galleryToolsPaneShow is set and PaneShowable allows it.
        ''' </summary>
        Protected Friend Property PaneVisible As MsoTriState
            Get
                Try
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    ' msoTriStateToggle is the getter's way of saying that no pane exists.
                    If IsNothing(pane) Then Return MsoTriState.msoTriStateToggle
                    Return If(pane.Visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
                Catch ex As Exception
                    Return MsoTriState.msoTriStateToggle
                End Try
            End Get
            Set(value As MsoTriState)
                Try
                    ' Only a request to show creates a missing pane; msoFalse on a window without
                    ' a pane returns at the next check.
                    If value <> MsoTriState.msoFalse AndAlso IsNothing(GetActiveWindowTaskPane()) Then CreateTaskPaneIfNotExists()
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    If IsNothing(pane) Then Return
                    ' All four conditions must hold. For example, msoTrue while
                    ' galleryToolsPaneShow is False leaves the pane hidden.
                    Dim show As Boolean = value <> MsoTriState.msoFalse AndAlso My.Settings.galleryToolsPaneShow AndAlso ViewShowable AndAlso PaneShowable
                    If pane.Visible <> show Then pane.Visible = show
                    ' Each showing hands the pane its context again, but the list reloads only
                    ' when the window is flagged.
                    If show Then SetupShapeGallery(False, False, Nothing)
                Catch ex As Exception
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Hands the active window's library pane its context and, when forced or flagged,
        ''' marks it as loaded again.
        ''' </summary>
        Protected Friend Sub SetupShapeGallery(forceRefresh As Boolean, quiet As Boolean, galleryFile As Object)
            Dim ctl As GalleryControl = GetActiveWindowTaskPaneControl()
            If ctl Is Nothing Then Return
            ctl.SetContext(_application, _ribbon)
            ' The flag is cleared before Refresh runs, so one flag leads to one reload.
            If forceRefresh OrElse _refreshPending.Contains(_Hwnd) Then
                _refreshPending.Remove(_Hwnd)
                ' The progress bar is disposed when Refresh returns, whether or not it was shown.
                Using pb As New MyProgressBar
                    If ShowProgressWindow Then
                        pb.Label = "Loading the Library ..."
                        pb.Show()
                    End If
                    ctl.Refresh()
                End Using
            End If
            ' The notification icon is updated on every call, whether or not the list was
            ' reloaded.
            UpdateNotificationIcon()
        End Sub

        Protected Friend Sub SetRefreshFlagForAllShapeGalleries(refresh As Boolean)
            ' Only windows that already have a pane are flagged; windows created later are flagged
            ' when their pane is added.
            For Each hwnd In _customTaskPanes.Keys
                If refresh Then _refreshPending.Add(hwnd) Else _refreshPending.Remove(hwnd)
            Next
        End Sub

        ''' <summary>
        ''' Deletes the cached thumbnails so the libraries are read again from their files.
        ''' </summary>
        Protected Friend Sub ClearGalleryCache()
            ' Marks every existing pane for reload the next time it is set up.
            SetRefreshFlagForAllShapeGalleries(True)
        End Sub

        Protected Friend Sub SelectSearch()
            ' The setting is turned on first so that the show condition in PaneVisible can pass.
            My.Settings.galleryToolsPaneShow = True
            Show()
            Dim ctl As GalleryControl = GetActiveWindowTaskPaneControl()
            If ctl IsNot Nothing AndAlso ctl.tbSearch IsNot Nothing Then ctl.tbSearch.Select()
        End Sub

        ''' <summary>
        ''' Points library entries that lived under the old data folder to the new one.
        ''' </summary>
        Protected Friend Sub UpdateGalleryFilterFolder(oldPath As String, newPath As String)
            ' The list is stored as JSON, so the paths are compared in their JSON-escaped form.
            Dim esc = Function(p As String) Newtonsoft.Json.JsonConvert.ToString(p).Trim(""""c)
            ' JsonConvert.ToString returns a quoted, escaped string, for example C:\a becomes
            ' "C:\\a", and trimming the quotes leaves C:\\a. The replace changes every occurrence,
            ' so entries in subfolders of the old path move too.
            My.Settings.galleryFilterListJson = My.Settings.galleryFilterListJson.Replace(esc(oldPath), esc(newPath))
            CommonBL.SaveMySettings(False)
            ' Flagging every pane makes the next setup read the libraries from the new paths.
            SetRefreshFlagForAllShapeGalleries(True)
        End Sub

        Protected Friend Sub UpdateNotificationIcon()
            Dim ctl As GalleryControl = GetActiveWindowTaskPaneControl()
            ' The icon shows only when both alert settings are True.
            If ctl IsNot Nothing Then ctl.pbNotification.Visible = My.Settings.galleryPPPAlertNew AndAlso My.Settings.galleryPPPAlert
        End Sub

        Protected Friend Sub UpdateThemeColor()
            ' Without a theme colour nothing changes.
            If AddinCore.OfficeThemeColor Is Nothing Then Return
            For Each pane In _customTaskPanes.Values
                Try
                    ' Panes whose content is not a GalleryControl are skipped by the empty Catch.
                    CType(pane.ContentControl, GalleryControl).BackColor = AddinCore.OfficeThemeColor.BackgroundColorSidePanes
                Catch ex As Exception
                End Try
            Next
        End Sub
    End Class
End Namespace
