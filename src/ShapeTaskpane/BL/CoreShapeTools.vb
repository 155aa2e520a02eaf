Option Compare Text
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

Namespace ShapeTaskpane.BL
    ''' <summary>
    ''' Owns the shape tools task pane (one per document window, keyed by window handle) and the
    ''' helpers the shape commands share: inserting shapes, z-order, proofing language and the
    ''' slide back-navigation history. The Shared alignment engine is in CoreShapeTools.Align.vb.
    ''' </summary>
    Partial Public Class CoreShapeTools
        Inherits Common.Taskpane

        Protected Friend _customTaskPanes As New Dictionary(Of Int64, NetOffice.OfficeApi._CustomTaskPane)
        Protected Friend _taskPaneFactory As NetOffice.OfficeApi.ICTPFactory
        ''' <summary>
        ''' Holds the active window's handle as last read by GetActiveWindowTaskPane.
        ''' CreateTaskPaneIfNotExists uses it as the dictionary key at the Add, so it depends on the
        ''' lookup in its own If condition having just refreshed it.
        ''' </summary>
        Protected Friend _Hwnd As Int64
        Private Const _PanelName As String = "Shapes"

        ''' <summary>
        ''' Set while a smart-align intercept runs, so a nested one lets the built-in command run.
        ''' </summary>
        Protected Friend AlreadyRunningAlignmentCommand As Boolean

        ''' <summary>
        ''' SlideIDs of the slides visited, most recent last.
        ''' </summary>
        Private ReadOnly _navigationHistory As New List(Of Integer)

        ''' <summary>
        ''' The base class receives the panel name, and the fields are then set on this class as
        ''' well. The window activation handler is what gives each further document window its own
        ''' pane.
        ''' </summary>
        Friend Sub New(ByVal addin As Addin, ByVal application As NetOffice.PowerPointApi.Application, ByVal taskPaneFactory As NetOffice.OfficeApi.ICTPFactory)
            MyBase.New(_PanelName, addin, application, taskPaneFactory)
            _addin = addin
            _application = application
            _taskPaneFactory = taskPaneFactory
            PanelName = _PanelName
            Try
                ' If subscribing fails, the error is logged and construction still completes.
                ' Panes then appear only through Show, Hide, ToggleShowHide or refreshPane.
                AddHandler _application.WindowActivateEvent, AddressOf WindowActivateHandler
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End Try
        End Sub

#Region "Pane"
        Private Sub WindowActivateHandler(pres As Presentation, win As DocumentWindow)
            ' While a background hotkey action runs, window activations create no pane. Protected
            ' windows also never get one from this handler.
            If QuaveVan.Hotkeys.BackgroundActionUnderway Then Return
            Try
                If Not IsActiveWindowProtected Then CreateTaskPaneIfNotExists()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ShapeTools, "WindowActivateHandlerShape " & ex.ToString, False)
            End Try
        End Sub

        Protected Friend Sub refreshPane()
            CreateTaskPaneIfNotExists()
        End Sub

        ''' <summary>
        ''' Builds the pane for the active window only when none is registered for its handle. It
        ''' returns that window's ShapeControl whether the pane was created now or already existed.
        ''' Any error is logged and gives Nothing.
        ''' </summary>
        Private Function CreateTaskPaneIfNotExists() As ShapeControl
            Try
                ' This lookup also stores the current handle in _Hwnd. Without a factory nothing
                ' is created, and the method only returns the existing control, if any.
                If GetActiveWindowTaskPane() Is Nothing AndAlso Not IsNothing(_taskPaneFactory) Then
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane
                    ' StartTaskPane is taken once and cleared at once. The first window reuses it
                    ' and every later window gets a fresh pane from the factory.
                    If Not StartTaskPane Is Nothing Then
                        pane = StartTaskPane
                        StartTaskPane = Nothing
                    Else
                        pane = _taskPaneFactory.CreateCTP("QuaveVan.ShapeControl", PanelName, _application.ActiveWindow)
                    End If
                    pane.DockPosition = My.Settings.shapeToolsDockPosition
                    pane.DockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNone
                    ' Top and bottom docks take the saved height; every other dock takes the saved
                    ' width. A saved size of 0 leaves the pane at its default size, e.g. bottom
                    ' dock with saved height 0 keeps the default height.
                    If pane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionTop Or pane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionBottom Then
                        If My.Settings.shapeToolsPaneSize.Height > 0 Then pane.Height = My.Settings.shapeToolsPaneSize.Height
                    ElseIf My.Settings.shapeToolsPaneSize.Width > 0 Then
                        pane.Width = My.Settings.shapeToolsPaneSize.Width
                    End If
                    ' Dictionary.Add throws on a duplicate key. The Is Nothing test above
                    ' guarantees this handle is not yet registered.
                    _customTaskPanes.Add(_Hwnd, pane)
                    Dim ctl As ShapeControl = GetActiveWindowTaskPaneControl()
                    If ctl IsNot Nothing Then
                        ' True (horizontal toolbar) exactly when the pane is docked at the top or
                        ' bottom.
                        ctl.SetupToolStripAspectLayout(pane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionTop Or pane.DockPosition = MsoCTPDockPosition.msoCTPDockPositionBottom)
                        ' The back button is enabled only when the history holds a slide before
                        ' the current one, i.e. at least two entries.
                        ctl.UpdateNavButtons(_navigationHistory.Count > 1)
                    End If
                    ' The setter shows the pane only when the setting and the licence allow it.
                    PaneVisible = If(PaneShowable, MsoTriState.msoTrue, MsoTriState.msoFalse)
                End If
                Return GetActiveWindowTaskPaneControl()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' True only when LicenceMgt.licenceType equals 2. Both CreateTaskPaneIfNotExists and the
        ''' PaneVisible setter use it to keep the pane hidden otherwise.
        ''' </summary>
        Protected Friend ReadOnly Property PaneShowable As Boolean
            Get
                Return LicenceMgt.licenceType = 2
            End Get
        End Property

        ''' <summary>
        ''' Without a pane this creates one, and creation decides visibility itself. Otherwise it
        ''' asks for msoTrue, which the setter still gates by settings, view and licence.
        ''' </summary>
        Protected Friend Sub Show()
            If IsActiveWindowProtected Then Return
            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then
                CreateTaskPaneIfNotExists()
            Else
                PaneVisible = MsoTriState.msoTrue
            End If
        End Sub

        Protected Friend Sub Hide()
            If IsActiveWindowProtected Then Return
            ' Creating the pane first registers this window's entry, so the following request has
            ' a pane to hide.
            If IsNothing(GetActiveWindowTaskPane()) Then CreateTaskPaneIfNotExists()
            PaneVisible = MsoTriState.msoFalse
        End Sub

        ''' <summary>
        ''' ButtonActions flips shapeToolsPaneShow first; the pane then follows the new setting.
        ''' </summary>
        Protected Friend Sub ToggleShowHide()
            If IsActiveWindowProtected Then Return
            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then
                CreateTaskPaneIfNotExists()
            Else
                ' Asks for the opposite of the current state. Hiding always succeeds; showing
                ' still needs shapeToolsPaneShow, ViewShowable and PaneShowable. Example: the pane
                ' is hidden, the setting has just been flipped to True and the licence allows it,
                ' so the pane shows.
                PaneVisible = If(pane.Visible, MsoTriState.msoFalse, MsoTriState.msoTrue)
            End If
        End Sub

        Protected Friend Function GetActiveWindowTaskPane() As NetOffice.OfficeApi._CustomTaskPane
            ' Side effect: _Hwnd always ends up as the active window's handle, even when no pane
            ' is found.
            _Hwnd = GetActiveWindowHwnd()
            If _customTaskPanes.ContainsKey(_Hwnd) Then Return _customTaskPanes.Item(_Hwnd)
            Return Nothing
        End Function

        Protected Friend Function GetActiveWindowTaskPaneControl() As ShapeControl
            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then Return Nothing
            Try
                ' A content control that is not a ShapeControl, or a failing COM call, yields
                ' Nothing instead of an exception.
                Return CType(pane.ContentControl, ShapeControl)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' msoTriStateToggle means no pane exists in this window yet. A pane shows only while
        ''' shapeToolsPaneShow is set and PaneShowable allows it.
        ''' </summary>
        Protected Friend Property PaneVisible As MsoTriState
            Get
                Try
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    If IsNothing(pane) Then Return MsoTriState.msoTriStateToggle
                    Return If(pane.Visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
                Catch ex As Exception
                    ' A failure reading the pane reports the same value as "no pane", so callers
                    ' cannot tell the two apart.
                    Return MsoTriState.msoTriStateToggle
                End Try
            End Get
            Set(value As MsoTriState)
                Try
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    If IsNothing(pane) Then Return
                    ' Only msoFalse means hide; msoTrue and msoTriStateToggle both ask to show.
                    ' Example: value msoTrue with ViewShowable False gives show = False.
                    Dim show As Boolean = value <> MsoTriState.msoFalse AndAlso My.Settings.shapeToolsPaneShow AndAlso ViewShowable AndAlso PaneShowable
                    ' Writing only on a change leaves an already matching pane untouched.
                    ' Exceptions are swallowed, so a failed set leaves the state as it was,
                    ' silently.
                    If pane.Visible <> show Then pane.Visible = show
                Catch ex As Exception
                End Try
            End Set
        End Property

        Protected Friend Sub UpdateColorTheme()
            ' Each pane has its own Try, so one failing pane does not stop the theme update for
            ' the rest.
            For Each pane In _customTaskPanes.Values
                Try
                    CType(pane.ContentControl, ShapeControl).UpdateColorTheme()
                Catch ex As Exception
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Refreshes every window's toolbar after the settings dialog changed shortcuts, colours or
        ''' the last used items.
        ''' </summary>
        Protected Friend Sub UpdateSettingsAllToolbars(allToolbars As Boolean, toolbar As Object, resetLayout As Boolean, resetIcons As Boolean, resetTips As Boolean, colorChanged As Boolean)
            ' For every registered pane, colours update only when colorChanged, while icons and
            ' help text are always refreshed. A failure is logged per pane and the loop goes on.
            For Each pane In _customTaskPanes.Values
                Try
                    Dim ctl As ShapeControl = CType(pane.ContentControl, ShapeControl)
                    If colorChanged Then ctl.UpdateColorTheme()
                    ctl.UpdateRibbonIcons()
                    Hotkeys.UpdateHelpText(ctl.ToolGroups)
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
                End Try
            Next
        End Sub

        Protected Friend Sub SetupToolStripAspectLayout(horizontal As Boolean)
            Dim ctl As ShapeControl = GetActiveWindowTaskPaneControl()
            If ctl IsNot Nothing Then ctl.SetupToolStripAspectLayout(horizontal)
        End Sub

        Protected Friend Sub MarginsUpdateLastUsed()
            UpdateLastUsedItem("MarginsReapply")
        End Sub

        Protected Friend Sub StickyNoteUpdateLastUsed()
            UpdateLastUsedItem("AddStickyNoteMenu")
        End Sub

        ''' <summary>
        ''' Acts on the active window's control only. It refreshes its icons and then passes the
        ''' item name to Hotkeys.UpdateHelpText.
        ''' </summary>
        Private Sub UpdateLastUsedItem(itemName As String)
            Dim ctl As ShapeControl = GetActiveWindowTaskPaneControl()
            If ctl Is Nothing Then Return
            ctl.UpdateRibbonIcons()
            Hotkeys.UpdateHelpText(ctl.ToolGroups, itemName)
        End Sub
#End Region

#Region "Shape commands"
        ''' <summary>
        ''' Adds the autoshape in the middle of the current slide, selects it and returns it.
        ''' </summary>
        Protected Friend Function InsertShape(shapeType As MsoAutoShapeType) As Shape
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return Nothing
            Dim sld As Slide = GetSelectedSlide(_application.ActiveWindow.Selection, True)
            If sld Is Nothing Then Return Nothing
            ' Size in points. The square is centred, e.g. on a 960×540 slide Left = (960 − 72) / 2
            ' = 444 and Top = (540 − 72) / 2 = 234.
            Dim size As Single = 72
            With _application.ActivePresentation.PageSetup
                InsertShape = sld.Shapes.AddShape(shapeType, (.SlideWidth - size) / 2, (.SlideHeight - size) / 2, size, size)
            End With
            ' InsertShape, the function's own return variable, already holds the new shape here.
            InsertShape.Select()
            CommonBL.SaveLog("InsertShape" & shapeType.ToString, LogType.Action, "", False)
        End Function

        ''' <summary>
        ''' Leaves a plain shape: no fill, no line and black text.
        ''' </summary>
        Protected Friend Sub RemoveStyles(shp As Shape)
            If shp Is Nothing Then Return
            shp.Fill.Visible = MsoTriState.msoFalse
            shp.Line.Visible = MsoTriState.msoFalse
            ' RGB 0 is black. Text colour is only touched when the shape has a text frame.
            If shp.HasTextFrame = MsoTriState.msoTrue Then shp.TextFrame.TextRange.Font.Color.RGB = 0
        End Sub

        ''' <summary>
        ''' Moves every selected shape in the z-order. Shapes are taken top-most first for the
        ''' forward commands and bottom-most first for the backward ones, so the selected shapes
        ''' keep their order among themselves.
        ''' </summary>
        Protected Friend Sub SendTo(cmd As MsoZOrderCmd)
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            Dim shapes As List(Of Shape) = SelectedShapes()
            If shapes.Count = 0 Then Return
            ' Sorted ascending by ZOrderPosition. BringToFront and SendBackward walk bottom-most
            ' first; BringForward and SendToBack walk top-most first. Example: shapes at 2 and 5
            ' sent to back, 5 goes first and then 2, ending as 1 (was 2) and 2 (was 5).
            Dim ordered = shapes.OrderBy(Function(s) s.ZOrderPosition).ToList()
            If cmd = MsoZOrderCmd.msoBringForward OrElse cmd = MsoZOrderCmd.msoSendToBack Then ordered.Reverse()
            For Each shp In ordered
                shp.ZOrder(cmd)
            Next
            CommonBL.SaveLog("SendTo" & cmd.ToString, LogType.Action, "", False)
        End Sub
#End Region

#Region "Proofing language"
        Protected Friend Sub ChangePresentationProofingLanguage(lang As MsoLanguageID)
            For Each sld As Slide In _application.ActivePresentation.Slides
                ' Every slide gets notes included. -1 as onlyFrom replaces the language of all
                ' text.
                ChangeSlideAndNotesProofingLanguage(sld, lang, True, CType(-1, MsoLanguageID))
            Next
            CommonBL.SaveLog("SetLanguageAll", LogType.Action, "", False)
        End Sub

        Protected Friend Sub ChangeSelectionProofingLanguage(lang As MsoLanguageID)
            Dim sel As Selection = _application.ActiveWindow.Selection
            Select Case sel.Type
                ' A text selection is treated like a shape selection, so the whole text of each
                ' shape changes, not just the selected characters. Other selection types change
                ' nothing but are still logged.
                Case Enums.PpSelectionType.ppSelectionShapes, Enums.PpSelectionType.ppSelectionText
                    For Each shp As Shape In sel.ShapeRange
                        SetShapeLanguage(shp, lang, CType(-1, MsoLanguageID))
                    Next
                Case Enums.PpSelectionType.ppSelectionSlides
                    For Each sld As Slide In sel.SlideRange
                        ChangeSlideAndNotesProofingLanguage(sld, lang, True, CType(-1, MsoLanguageID))
                    Next
            End Select
            CommonBL.SaveLog("SetLanguageSelected", LogType.Action, "", False)
        End Sub

        Protected Friend Sub ChangeCurrentSlideProofingLanguage(lang As MsoLanguageID, includeNotes As Boolean)
            Dim sld As Slide = GetSelectedSlide(_application.ActiveWindow.Selection, True)
            ' The log line is written even when no slide is found.
            If sld IsNot Nothing Then ChangeSlideAndNotesProofingLanguage(sld, lang, includeNotes, CType(-1, MsoLanguageID))
            CommonBL.SaveLog("SetLanguageSlide", LogType.Action, "", False)
        End Sub

        ''' <summary>
        ''' onlyFrom -1 changes every text; any other value changes only text in that language.
        ''' </summary>
        Protected Friend Sub ChangeSlideAndNotesProofingLanguage(sld As Object, lang As MsoLanguageID, includeNotes As Boolean, onlyFrom As MsoLanguageID)
            ' sld is typed Object, so Shapes, HasNotesPage and NotesPage are resolved at run time.
            For Each shp As Shape In sld.Shapes
                SetShapeLanguage(shp, lang, onlyFrom)
            Next
            If includeNotes AndAlso sld.HasNotesPage = MsoTriState.msoTrue Then
                For Each shp As Shape In sld.NotesPage.Shapes
                    SetShapeLanguage(shp, lang, onlyFrom)
                Next
            End If
        End Sub

        Private Shared Sub SetShapeLanguage(shp As Shape, lang As MsoLanguageID, onlyFrom As MsoLanguageID)
            Try
                ' Checked in order: groups recurse into each child, tables into each cell's shape
                ' (rows × columns), then plain text frames. A failing child is caught in its own
                ' call, so its siblings are still processed.
                If shp.Type = MsoShapeType.msoGroup Then
                    For Each child As Shape In shp.GroupItems
                        SetShapeLanguage(child, lang, onlyFrom)
                    Next
                ElseIf shp.HasTable = MsoTriState.msoTrue Then
                    For r = 1 To shp.Table.Rows.Count
                        For c = 1 To shp.Table.Columns.Count
                            SetShapeLanguage(shp.Table.Cell(r, c).Shape, lang, onlyFrom)
                        Next
                    Next
                ElseIf shp.HasTextFrame = MsoTriState.msoTrue Then
                    Dim tr As Object = shp.TextFrame.TextRange
                    ' Example: onlyFrom set to English and the text is French, so it stays French.
                    ' LanguageID is set on the whole text range at once.
                    If onlyFrom = -1 OrElse tr.LanguageID = onlyFrom Then tr.LanguageID = lang
                End If
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
            End Try
        End Sub
#End Region

#Region "Navigation history"
        ''' <summary>
        ''' Records a visited slide; revisiting the slide just left is ignored.
        ''' </summary>
        Protected Friend Sub UpdateBackNavigation(sld As Slide)
            If sld Is Nothing Then Return
            Dim id As Integer = sld.SlideID
            ' Only a repeat of the last entry is dropped. Example: history [5, 7] with 7 visited
            ' again stays [5, 7]; with 5 visited it becomes [5, 7, 5].
            If _navigationHistory.Count = 0 OrElse _navigationHistory(_navigationHistory.Count - 1) <> id Then _navigationHistory.Add(id)
            UpdateNavButtons()
        End Sub

        Protected Friend Sub ClearNavigationHistory(Optional keepCurrent As Boolean = False)
            ' -1 marks an empty history, so keepCurrent has nothing to keep.
            Dim last As Integer = If(_navigationHistory.Count > 0, _navigationHistory(_navigationHistory.Count - 1), -1)
            _navigationHistory.Clear()
            If keepCurrent AndAlso last <> -1 Then _navigationHistory.Add(last)
            UpdateNavButtons()
        End Sub

        Protected Friend Sub UpdateNavButtons()
            Dim ctl As ShapeControl = GetActiveWindowTaskPaneControl()
            If ctl IsNot Nothing Then ctl.UpdateNavButtons(_navigationHistory.Count > 1)
        End Sub

        ''' <summary>
        ''' Goes to the slide visited before the current one; slides deleted since are skipped.
        ''' </summary>
        Protected Friend Sub NavigateBack()
            ' Drops the current slide, then tries earlier entries from the end. A failing
            ' FindBySlideID or GotoSlide discards that entry and tries the next. Example: [3, 8,
            ' 12] with slide 8 deleted goes to 3 and leaves [3]. If every entry fails, the history
            ' ends empty.
            If _navigationHistory.Count < 2 Then Return
            _navigationHistory.RemoveAt(_navigationHistory.Count - 1)
            Do While _navigationHistory.Count > 0
                Dim id As Integer = _navigationHistory(_navigationHistory.Count - 1)
                Try
                    Dim sld As Slide = _application.ActivePresentation.Slides.FindBySlideID(id)
                    _application.ActiveWindow.View.GotoSlide(sld.SlideIndex)
                    Exit Do
                Catch ex As Exception
                    _navigationHistory.RemoveAt(_navigationHistory.Count - 1)
                End Try
            Loop
            UpdateNavButtons()
        End Sub
#End Region

    End Class
End Namespace
