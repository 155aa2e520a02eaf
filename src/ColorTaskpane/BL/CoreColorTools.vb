Option Compare Text
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.GUI

Namespace ColorTaskpane.BL
    ''' <summary>
    ''' Owns the colour side pane (GUI.ColorControl: palette, guides and proofing views), one per
    ''' document window keyed by window handle, and the palette shared by all of them. Colour
    ''' commands are passed on to BL.ColorsLogic. The library view is the gallery pane.
    ''' </summary>
    Partial Public Class CoreColorTools
        Inherits Common.Taskpane

        ''' <summary>
        ''' Holds one task pane per document window, keyed by the window handle that
        ''' GetActiveWindowTaskPane reads. CreateTaskPaneIfNotExists is the only shown code that
        ''' adds entries. RefreshPalette, RefreshProofingSettingsUI and UpdateThemeColor go through
        ''' every entry, so a change reaches all open windows and not just the active one.
        ''' </summary>
        Protected Friend _customTaskPanes As New Dictionary(Of Int64, NetOffice.OfficeApi._CustomTaskPane)
        Protected Friend _taskPaneFactory As NetOffice.OfficeApi.ICTPFactory
        ''' <summary>
        ''' Key of the active window, overwritten on every GetActiveWindowTaskPane call.
        ''' CreateTaskPaneIfNotExists adds its new pane under the value left by its own lookup just
        ''' before, so no other lookup may run between that check and the Add.
        ''' </summary>
        Protected Friend _Hwnd As Int64
        Private Const _PanelName As String = "Colors"

        ''' <summary>
        ''' The one palette every pane shows.
        ''' </summary>
        Protected Friend _palette As GUI.Palette
        ''' <summary>
        ''' True only while CreateTaskPaneIfNotExists is building a pane. The Finally there resets
        ''' it even when creation throws.
        ''' </summary>
        Protected Friend bCreatingtaskPane As Boolean
        Protected Friend Property ColorHostWidth As Integer = 69

        ' The colour chosen while no text was selected, applied to the next character typed.
        Protected Friend SetFontColorForNextCharacterTyped As Boolean
        ''' <summary>
        ''' The colour held for the next typed character, kept as an Office integer colour. The
        ''' theme index below is the alternative for theme colours, and the start position, shape
        ''' and cell record where the typing is expected.
        ''' </summary>
        Protected Friend SetFontColorForNextCharacterTypedColor As Integer
        Protected Friend SetFontColorForNextCharacterTypedColorIndex As MsoThemeColorIndex
        Protected Friend SetFontColorForNextCharacterTypedStartPos As Integer
        Protected Friend SetFontColorForNextCharacterTypedShape As Shape
        ''' <summary>
        ''' PresentationClosed clears the flag and the shape and cell references. It leaves the
        ''' colour, index and start position as they are, so the flag must be checked before those
        ''' values are used.
        ''' </summary>
        Protected Friend SetFontColorForNextCharacterTypedCell As Cell

        ''' <summary>
        ''' Runs in a fixed order. The base gets the panel name, the palette is loaded, and only
        ''' then is the window-activation handler added, so any pane created on activation finds
        ''' _palette already assigned.
        ''' </summary>
        Friend Sub New(ByVal addin As Addin, ByVal application As NetOffice.PowerPointApi.Application, ByVal taskPaneFactory As NetOffice.OfficeApi.ICTPFactory)
            MyBase.New(_PanelName, addin, application, taskPaneFactory)
            _addin = addin
            _application = application
            _taskPaneFactory = taskPaneFactory
            PanelName = _PanelName
            ' The palette is WPF; where it cannot load, the core still serves its other views.
            Try
                ' Failures are logged and the constructor carries on, so the handler below is
                ' still attached and windows can still get panes.
                InitializePalette()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ColorTools, "InitializePalette " & ex.ToString, False)
            End Try
            Try
                ' From here on, each window activation can create that window's pane through
                ' WindowActivateHandler.
                AddHandler _application.WindowActivateEvent, AddressOf WindowActivateHandler
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End Try
        End Sub

#Region "Palette"
        Protected Friend Shared Function GetPalette(xml As String) As GUI.Palette
            ' Callers never get Nothing back. Empty or missing XML, and XML that fails to
            ' deserialise (which is logged), both give a new default-constructed palette.
            If String.IsNullOrEmpty(xml) Then Return New GUI.Palette()
            Try
                Dim s As New System.Xml.Serialization.XmlSerializer(GetType(GUI.Palette))
                Using sr As New IO.StringReader(xml)
                    Return CType(s.Deserialize(sr), GUI.Palette)
                End Using
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ColorTools, "GetPalette " & ex.ToString, False)
                Return New GUI.Palette()
            End Try
        End Function

        ''' <summary>
        ''' Loads the saved palette (or the default one) and shows it in every pane.
        ''' </summary>
        Protected Friend Sub InitializePalette()
            ' The saved variations win. Only when they are empty does the shipped default XML get
            ' used.
            Dim xml As String = If(String.IsNullOrEmpty(My.Settings.PaletteVariations), My.Settings.PaletteVariationsDefault, My.Settings.PaletteVariations)
            _palette = GetPalette(xml)
            ' Sets the palette but neither forces nor saves, because what was just loaded needs no
            ' writing back. During construction the dictionary is still empty, so no pane is
            ' touched; panes created later get _palette in CreateTaskPaneIfNotExists.
            RefreshPalette(True, False, False)
        End Sub

        Protected Friend Sub RefreshPalette(setPalette As Boolean, force As Boolean, save As Boolean)
            ' Saves before the panes are refreshed. Each pane's failure is caught and logged on
            ' its own, so one broken pane does not stop the rest from updating.
            If save Then _palette.Save(True)
            For Each pane In _customTaskPanes.Values
                Try
                    RefreshPanePalette(pane, setPalette, force)
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.ColorTools, ex.ToString, False)
                End Try
            Next
        End Sub

        ''' <summary>The step on the (WPF-hosting) pane in a method of its own, so the palette loads where WPF is missing.</summary>
        Private Sub RefreshPanePalette(pane As NetOffice.OfficeApi._CustomTaskPane, setPalette As Boolean, force As Boolean)
            ' The cast throws when the content is not a ColorControl, and RefreshPalette catches
            ' and logs that per pane.
            Dim ctl As ColorControl = CType(pane.ContentControl, ColorControl)
            If setPalette Then ctl.SetPaletteObject(_palette)
            ctl.RefreshPalette(_palette, force)
        End Sub

        ''' <summary>
        ''' The Settings dialog's resets rebuild their part of the palette from the active theme:
        ''' "fullreset" all of it, "custom" the user-defined colours, "themeStandard" the theme and
        ''' standard colours. The ribbon's (no components, or "Default") goes back to the company
        ''' default palette.
        ''' </summary>
        Protected Friend Sub ResetPalette(components As String)
            ' Option Compare Text makes these string cases case-insensitive, so "FullReset"
            ' matches "fullreset".
            Select Case components
                Case "fullreset" : _palette.UpdateColors(Features.Colors.ColorHelper.ThemeColorScheme(), GUI.Palette.ResetMode.All)
                Case "custom" : _palette.UpdateColors(Features.Colors.ColorHelper.ThemeColorScheme(), GUI.Palette.ResetMode.UserDefined)
                Case "themeStandard" : _palette.UpdateColors(Features.Colors.ColorHelper.ThemeColorScheme(), GUI.Palette.ResetMode.StandardAndTheme)
                ' Any other value, including Nothing, replaces the palette object itself. The
                ' panes still hold the old object, which is why the refresh below passes
                ' setPalette True.
                Case Else : _palette = GetPalette(My.Settings.PaletteVariationsDefault)
            End Select
            ' Forced and saved, so every pane redraws and the reset survives a restart.
            RefreshPalette(True, True, True)
        End Sub

        Protected Friend Sub ExportPalette()
            Using fd As New SaveFileDialog With {.Filter = "Palette (*.xml)|*.xml", .FileName = "palette.xml"}
                If fd.ShowDialog(ApplicationWindow) = DialogResult.OK Then _palette.Export(fd.FileName)
            End Using
        End Sub

        Protected Friend Sub ImportPalette()
            Using fd As New OpenFileDialog With {.Filter = "Palette (*.xml)|*.xml"}
                ' Panes are refreshed and the palette saved only when Import reports success. A
                ' cancelled dialog or a failed import changes nothing on screen.
                If fd.ShowDialog(ApplicationWindow) = DialogResult.OK AndAlso _palette.Import(fd.FileName) Then RefreshPalette(True, True, True)
            End Using
        End Sub

        ''' <summary>
        ''' Case-insensitive under Option Compare Text, and any unknown id, including Nothing, falls
        ''' back to Fill. ChangeColorInfoName below maps back, so for example "colorfont" gives
        ''' Font, which gives "ColorFont".
        ''' </summary>
        Protected Friend Shared Function ChangeColorInfoCode(senderId As String) As ChangeColorInfoType
            Select Case senderId
                Case "ColorOutline" : Return ChangeColorInfoType.Outline
                Case "ColorFont" : Return ChangeColorInfoType.Font
                Case Else : Return ChangeColorInfoType.Fill
            End Select
        End Function

        Protected Friend Shared Function ChangeColorInfoName(type As ChangeColorInfoType) As String
            Select Case type
                Case ChangeColorInfoType.Outline : Return "ColorOutline"
                Case ChangeColorInfoType.Font : Return "ColorFont"
                Case Else : Return "ColorFill"
            End Select
        End Function

        Protected Friend Sub ChangeColor(info As ChangeColorInfo, modifier As Boolean)
            Global.QuaveVan.BL.ColorsLogic.ChangeColor(Me, info, modifier)
        End Sub

        ''' <summary>
        ''' Gives the selected shapes' fill the next theme accent (6 wraps to 1).
        ''' </summary>
        Protected Friend Sub CycleAccentColor()
            ' Nothing happens without an open window that passes CommonBL's check.
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            Dim sel As Selection = _application.ActiveWindow.Selection
            ' A text selection is accepted too, and its ShapeRange is the shape that holds the
            ' text, so that shape's fill cycles.
            If sel.Type <> Enums.PpSelectionType.ppSelectionShapes AndAlso sel.Type <> Enums.PpSelectionType.ppSelectionText Then Return
            For Each shp As Shape In sel.ShapeRange
                Dim current As Integer = shp.Fill.ForeColor.ObjectThemeColor
                Dim nextAccent As Integer = MsoThemeColorIndex.msoThemeColorAccent1
                ' The accent indexes are consecutive enum values, so +1 moves to the next accent.
                ' For example Accent3 becomes Accent4, while Accent6, or any non-accent value such
                ' as a text theme colour or a plain RGB fill, becomes Accent1.
                If current >= MsoThemeColorIndex.msoThemeColorAccent1 AndAlso current < MsoThemeColorIndex.msoThemeColorAccent6 Then nextAccent = current + 1
                shp.Fill.ForeColor.ObjectThemeColor = nextAccent
            Next
        End Sub

        ''' <summary>
        ''' Not Nothing only while a countdown is pending. OnboardPaletteVariations checks it so
        ''' that repeated navigations never stack timers.
        ''' </summary>
        Private _onboardTimer As Timer

        ''' <summary>
        ''' The palette setup (onboarding) shows once, 15 seconds after a slide navigation while it
        ''' has not been shown; force (the Settings dialog's Setup Assistant) shows it at once.
        ''' </summary>
        Protected Friend Sub OnboardPaletteVariations(force As Boolean)
            If force Then
                ShowOnboarding()
            ElseIf Not My.Settings.ColorToolbarUpgradeOnboardPaletteVariations AndAlso _onboardTimer Is Nothing Then
                _onboardTimer = New Timer With {.Interval = 15000, .Enabled = True}
                AddHandler _onboardTimer.Tick, Sub()
                                                   ' The handler disposes its own timer, so it fires
                                                   ' once. It then checks the setting again, because a
                                                   ' forced show during the wait may already have set
                                                   ' it.
                                                   _onboardTimer.Dispose()
                                                   _onboardTimer = Nothing
                                                   If Not My.Settings.ColorToolbarUpgradeOnboardPaletteVariations Then ShowOnboarding()
                                               End Sub
            End If
        End Sub

        ''' <summary>
        ''' The onboarding shows again after the next slide navigation.
        ''' </summary>
        Protected Friend Sub OnboardPaletteVariationsDelayShow()
            ' Clearing the flag lets the next OnboardPaletteVariations call start a new countdown.
            My.Settings.ColorToolbarUpgradeOnboardPaletteVariations = False
            CommonBL.SaveMySettings(False)
        End Sub

        Private Sub ShowOnboarding()
            ' Marked as shown and saved before the window opens, so a window that fails to open is
            ' logged and counts as shown; it is not retried.
            My.Settings.ColorToolbarUpgradeOnboardPaletteVariations = True
            CommonBL.SaveMySettings(False)
            Try
                ShowOnboardingWindow()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ColorTools, "OnboardPaletteVariations " & ex.ToString, False)
            End Try
        End Sub

        ''' <summary>The (WPF) window in a method of its own, so the rest runs where WPF is missing.</summary>
        Private Sub ShowOnboardingWindow()
            Dim vm As New Onboarding.PaletteUpgradeViewModel
            Dim win As New Onboarding.PaletteUpgradeWindow With {.DataContext = vm}
            ' The view model's close request closes the window. Show is modeless, so the call
            ' returns at once.
            AddHandler vm.OnRequestClose, Sub() win.Close()
            win.Show()
        End Sub
#End Region

#Region "Pane"
        Private Sub WindowActivateHandler(pres As Presentation, win As DocumentWindow)
            ' Window activations during background actions create no pane, nor do activations of
            ' protected windows.
            If QuaveVan.Hotkeys.BackgroundActionUnderway Then Return
            Try
                If Not IsActiveWindowProtected Then CreateTaskPaneIfNotExists()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ColorTools, "WindowActivateHandlerColor " & ex.ToString, False)
            End Try
        End Sub

        Protected Friend Sub RefreshPane()
            CreateTaskPaneIfNotExists()
        End Sub

        ''' <summary>
        ''' The pane content is WPF inside WinForms; where WPF cannot load, creating it fails here
        ''' and is logged, and the window simply gets no colour pane.
        ''' </summary>
        Private Function CreateTaskPaneIfNotExists() As ColorControl
            Try
                ' GetActiveWindowTaskPane also sets _Hwnd, which is the key the Add below uses.
                ' Without a factory no pane is made, and the method returns the (empty) lookup.
                If GetActiveWindowTaskPane() Is Nothing AndAlso Not IsNothing(_taskPaneFactory) Then
                    bCreatingtaskPane = True
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane
                    ' A pane prepared beforehand is used once and then cleared, so only the first
                    ' window that needs a pane takes it; every later one gets a new pane from the
                    ' factory.
                    If Not StartTaskPane Is Nothing Then
                        pane = StartTaskPane
                        StartTaskPane = Nothing
                    Else
                        pane = _taskPaneFactory.CreateCTP("QuaveVan.ColorControl", PanelName, _application.ActiveWindow)
                    End If
                    pane.DockPosition = My.Settings.colorToolsDockPosition
                    pane.DockPositionRestrict = MsoCTPDockPositionRestrict.msoCTPDockPositionRestrictNone
                    ' A saved width of 0 or less keeps the width the pane was created with.
                    If My.Settings.colorToolsPaneSize.Width > 0 Then pane.Width = My.Settings.colorToolsPaneSize.Width
                    _customTaskPanes.Add(_Hwnd, pane)
                    ' Found through the dictionary entry just added. It is Nothing when the
                    ' content is not a ColorControl, and then the core, palette and theme colours
                    ' are not set.
                    Dim ctl As ColorControl = GetActiveWindowTaskPaneControl()
                    If ctl IsNot Nothing Then
                        ctl.SetCoreObject(Me)
                        ctl.SetPaletteObject(_palette)
                        ctl.UpdateThemeColor()
                    End If
                    ' A new pane starts visible only when the licence allows it, and the
                    ' PaneVisible setter also requires the view settings and ViewShowable.
                    PaneVisible = If(PaneShowable, MsoTriState.msoTrue, MsoTriState.msoFalse)
                End If
                ' Returns the control for an existing pane and for a new one alike. Any failure is
                ' logged and gives Nothing, and the Finally clears bCreatingtaskPane on both
                ' paths.
                Return GetActiveWindowTaskPaneControl()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.ColorTools, ex.ToString, False)
                Return Nothing
            Finally
                bCreatingtaskPane = False
            End Try
        End Function

        Protected Friend ReadOnly Property PaneShowable As Boolean
            Get
                Return LicenceMgt.licenceType = 2
            End Get
        End Property

        ''' <summary>
        ''' The pane is wanted while any of its views is switched on.
        ''' </summary>
        Protected Friend ReadOnly Property SettingsShowPane As Boolean
            Get
                ' For example, with only the guides switched on the pane is still wanted. With all
                ' three off, PaneVisible hides it whatever value it is given.
                Return My.Settings.colorToolsPaneShow OrElse My.Settings.GuidesShow OrElse My.Settings.ProofingToolsShow
            End Get
        End Property

        Protected Friend ReadOnly Property ApplicationWindow As IWin32Window
            Get
                Try
                    ' Any failure to get or convert the handle gives Nothing instead of an
                    ' exception.
                    Return New NativeWindowHandle(CType(GetActiveWindowHwnd(), IntPtr))
                Catch ex As Exception
                    Return Nothing
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Wraps a raw window handle so that it can be passed as the owner of WinForms dialogs, as
        ''' the palette export and import do.
        ''' </summary>
        Private Class NativeWindowHandle
            Implements IWin32Window
            Private ReadOnly _handle As IntPtr
            Friend Sub New(handle As IntPtr)
                _handle = handle
            End Sub
            Public ReadOnly Property Handle As IntPtr Implements IWin32Window.Handle
                Get
                    Return _handle
                End Get
            End Property
        End Class

        Protected Friend Sub Show()
            If IsActiveWindowProtected Then Return
            ' A new pane gets its visibility from CreateTaskPaneIfNotExists. An existing one is
            ' asked to show, and the setter can still refuse.
            If IsNothing(GetActiveWindowTaskPane()) Then
                CreateTaskPaneIfNotExists()
            Else
                PaneVisible = MsoTriState.msoTrue
            End If
        End Sub

        Protected Friend Sub Hide()
            If IsActiveWindowProtected Then Return
            ' Creates the pane first if needed, so a hidden window still ends up with its pane in
            ' the dictionary.
            If IsNothing(GetActiveWindowTaskPane()) Then CreateTaskPaneIfNotExists()
            PaneVisible = MsoTriState.msoFalse
        End Sub

        Protected Friend Sub ToggleShowHide()
            If IsActiveWindowProtected Then Return
            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then
                CreateTaskPaneIfNotExists()
            Else
                ' Flips the pane's actual visibility. Showing is still subject to the setter's
                ' conditions, so the pane can stay hidden.
                PaneVisible = If(pane.Visible, MsoTriState.msoFalse, MsoTriState.msoTrue)
            End If
        End Sub

        Protected Friend Function GetActiveWindowTaskPane() As NetOffice.OfficeApi._CustomTaskPane
            _Hwnd = GetActiveWindowHwnd()
            If _customTaskPanes.ContainsKey(_Hwnd) Then Return _customTaskPanes.Item(_Hwnd)
            Return Nothing
        End Function

        Protected Friend Function GetActiveWindowTaskPaneControl() As ColorControl
            Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
            If IsNothing(pane) Then Return Nothing
            Try
                Return CType(pane.ContentControl, ColorControl)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Protected Friend Property PaneVisible As MsoTriState
            Get
                Try
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    ' msoTriStateToggle stands for "no pane" or "could not ask", never for a real
                    ' state.
                    If IsNothing(pane) Then Return MsoTriState.msoTriStateToggle
                    Return If(pane.Visible, MsoTriState.msoTrue, MsoTriState.msoFalse)
                Catch ex As Exception
                    Return MsoTriState.msoTriStateToggle
                End Try
            End Get
            Set(value As MsoTriState)
                Try
                    Dim pane As NetOffice.OfficeApi._CustomTaskPane = GetActiveWindowTaskPane()
                    If IsNothing(pane) Then Return
                    ' Every value except msoFalse counts as a request to show, msoTriStateToggle
                    ' included. For example, msoTrue with guides, proofing and palette all
                    ' switched off gives False, and the pane hides.
                    Dim show As Boolean = value <> MsoTriState.msoFalse AndAlso SettingsShowPane AndAlso ViewShowable AndAlso PaneShowable
                    ' The pane is written only on a real change, and any failure is ignored
                    ' without a log entry.
                    If pane.Visible <> show Then pane.Visible = show
                Catch ex As Exception
                End Try
            End Set
        End Property

        ''' <summary>
        ''' The library has its own pane; this reports that pane's state.
        ''' </summary>
        Protected Friend ReadOnly Property GalleryShown As MsoTriState
            Get
                ' The gallery core may not exist, and then the state is reported as Toggle.
                If AddinCore.coreGalleryTools Is Nothing Then Return MsoTriState.msoTriStateToggle
                Return AddinCore.coreGalleryTools.PaneVisible
            End Get
        End Property

        ''' <summary>
        ''' msoTriStateMixed when the pane (or its WPF view) is not there to ask.
        ''' </summary>
        Protected Friend ReadOnly Property ProofingVisible As MsoTriState
            Get
                Try
                    Dim ctl As ColorControl = GetActiveWindowTaskPaneControl()
                    ' Mixed means no pane, or a control that could not be reached.
                    If ctl Is Nothing Then Return MsoTriState.msoTriStateMixed
                    Return If(ctl.ProofingVisible, MsoTriState.msoTrue, MsoTriState.msoFalse)
                Catch ex As Exception
                    Return MsoTriState.msoTriStateMixed
                End Try
            End Get
        End Property

        Protected Friend ReadOnly Property GuidesVisible As MsoTriState
            Get
                Try
                    Dim ctl As ColorControl = GetActiveWindowTaskPaneControl()
                    If ctl Is Nothing Then Return MsoTriState.msoTriStateMixed
                    Return If(ctl.GuidesVisible, MsoTriState.msoTrue, MsoTriState.msoFalse)
                Catch ex As Exception
                    Return MsoTriState.msoTriStateMixed
                End Try
            End Get
        End Property

        ''' <summary>
        ''' A ribbon click passes the toggle's new state; a shortcut flips the saved one.
        ''' </summary>
        Protected Friend Sub LibraryShowHide(isPressed As Boolean, fromMouseClick As Boolean)
            ' A ribbon click takes the toggle's pressed state, while a shortcut inverts the saved
            ' value. For example, a saved True becomes False. The setting is saved even when no
            ' gallery core exists.
            My.Settings.galleryToolsPaneShow = If(fromMouseClick, isPressed, Not My.Settings.galleryToolsPaneShow)
            CommonBL.SaveMySettings(False)
            If AddinCore.coreGalleryTools Is Nothing Then Return
            If My.Settings.galleryToolsPaneShow Then AddinCore.coreGalleryTools.Show() Else AddinCore.coreGalleryTools.Hide()
        End Sub

        Protected Friend Sub ProofingShowHide(isPressed As Boolean, fromMouseClick As Boolean)
            My.Settings.ProofingToolsShow = If(fromMouseClick, isPressed, Not My.Settings.ProofingToolsShow)
            ' Proofing and guides exclude each other. Turning one on switches the other's setting
            ' off, but turning one off leaves the other unchanged.
            If My.Settings.ProofingToolsShow Then My.Settings.GuidesShow = False
            CommonBL.SaveMySettings(False)
            ShowView(Sub(ctl) ctl.ProofingVisible = My.Settings.ProofingToolsShow)
        End Sub

        Protected Friend Sub GuidesShowHide(isPressed As Boolean, fromMouseClick As Boolean)
            My.Settings.GuidesShow = If(fromMouseClick, isPressed, Not My.Settings.GuidesShow)
            If My.Settings.GuidesShow Then My.Settings.ProofingToolsShow = False
            CommonBL.SaveMySettings(False)
            ShowView(Sub(ctl) ctl.GuidesVisible = My.Settings.GuidesShow)
        End Sub

        Private Sub ShowView(apply As Action(Of ColorControl))
            ' Decides from all three view settings together, so turning off proofing while the
            ' guides or the palette stay on keeps the pane open.
            If SettingsShowPane Then Show() Else Hide()
            Dim ctl As ColorControl = GetActiveWindowTaskPaneControl()
            If ctl IsNot Nothing Then apply(ctl)
            ' These ribbon controls are invalidated so that they query their pressed state again.
            AddinCore.InvalidateControlWrapper("GuidesToggle")
            AddinCore.InvalidateControlWrapper("Inspect")
            AddinCore.InvalidateControlWrapper("Inspect1")
        End Sub

        Protected Friend Sub SyncGuides()
            ' Does nothing when the active window has no reachable pane.
            GetActiveWindowTaskPaneControl()?.SyncGuides()
        End Sub

        Protected Friend Sub SyncGuidesVisibility(newState As Boolean)
            GetActiveWindowTaskPaneControl()?.SyncGuidesVisibility(newState)
        End Sub

        Protected Friend Sub UpdateShapeElement()
            Toolbox.Guides.UpdateShapeFavourite()
        End Sub

        Protected Friend Sub ResetShapeElement()
            Toolbox.Guides.ResetSlideElement()
        End Sub

        ''' <summary>
        ''' After the proofing settings were reset or imported, each Inspect view reloads its rules
        ''' or its settings, so its next run does not write the old values back.
        ''' </summary>
        Protected Friend Sub RefreshProofingSettingsUI(reloadRules As Boolean, reloadSettings As Boolean)
            For Each pane In _customTaskPanes.Values
                Try
                    ReloadProofing(pane, reloadRules, reloadSettings)
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.ColorTools, ex.ToString, False)
                End Try
            Next
        End Sub

        ''' <summary>The step on the (WPF) Inspect view in a method of its own.</summary>
        Private Sub ReloadProofing(pane As NetOffice.OfficeApi._CustomTaskPane, reloadRules As Boolean, reloadSettings As Boolean)
            ' A content that is not a ColorControl throws, which the caller logs. A view model of
            ' another type is skipped through the TryCast.
            Dim vm = TryCast(CType(pane.ContentControl, ColorControl).UcProofing.DataContext, ProofingLib.ViewModels.vmProofing)
            If vm Is Nothing Then Return
            If reloadSettings Then vm.LoadDefaultConfigValues(loadSettings:=True)
            If reloadRules Then vm.LoadRules()
        End Sub

        Protected Friend Sub PresentationClosed()
            ' Drops the pending next-character colour so that no reference to a shape or cell of
            ' the closed presentation survives.
            SetFontColorForNextCharacterTyped = False
            SetFontColorForNextCharacterTypedShape = Nothing
            SetFontColorForNextCharacterTypedCell = Nothing
        End Sub

        Protected Friend Sub UpdateThemeColor()
            For Each pane In _customTaskPanes.Values
                Try
                    ' Each pane updates on its own, and a failure is logged without stopping the
                    ' others.
                    CType(pane.ContentControl, ColorControl).UpdateThemeColor()
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.ColorTools, ex.ToString, False)
                End Try
            Next
        End Sub
#End Region
    End Class
End Namespace
