' Answers the Office ribbon's callbacks for a PowerPoint add-in. It reports whether toggle buttons
' and checkboxes are pressed, picks label visibility and button size from the application width,
' and shows or hides a separator according to licence feature bits. It also saves and restores
' task pane visibility around reading view or slideshow. The shared tool objects, the per-window
' state dictionary, the slideshow flag and the last-check tick are shared by every callback.
' HideAllTaskPanes must run before RestoreAllTaskPanes: it fills the dictionary entry and sets the
' flag that switches RestoreAllTaskPanes into its restore branch. With Option Compare Text, every
' string comparison below ignores case, including the Select Case control ids and the tag names
' and values.
Option Compare Text

Imports NetOffice.OfficeApi
Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Partial Public Class AddinCore

    'shape variables for objects
    Friend Shared coreColorTools As ColorTaskpane.BL.CoreColorTools
    ''' <summary>
    ''' Shared pane controllers that the callbacks read pane visibility from. Each may be Nothing,
    ''' and GetButtonPressed checks for that before using the shape, gallery, chart and color
    ''' objects.
    ''' </summary>
    Friend Shared coreShapeTools As ShapeTaskpane.BL.CoreShapeTools
    Friend Shared coreGalleryTools As GalleryTaskpane.BL.CoreGalleryTools
    Friend Shared coreChartTools As CoreChartTools

    'this variable is supposed to record the state of the taskpane in reading view just before reading view starts
    'This doesn't resolve the issue because taskpanes don't open in reading view (they simply exist and can be opened)
    Private Shared taskPaneStateReadingView As System.Collections.Generic.Dictionary(Of Long, WindowState)
    ''' <summary>
    ''' Set by HideAllTaskPanes. Only the restore branch of RestoreAllTaskPanes clears it, and only
    ''' after it finds a slideshow-mode entry for the active window.
    ''' </summary>
    Protected Friend Shared taskPaneStateReadingViewSlideShow As Boolean

    ''' <summary>
    ''' Holds the Environment.TickCount of the last visibility check in RestoreAllTaskPanes, which
    ''' throttles that check to at most one every 500 ms.
    ''' </summary>
    Private Shared _lastPaneCheckTick As Integer

    ''' <summary>
    ''' Instance getPressed callback that passes the control id to the shared overload, so ribbon
    ''' XML and code can share one lookup.
    ''' </summary>
    Public Function GetButtonPressed(control As IRibbonControl) As Boolean

        Return GetButtonPressed(control.Id)
    End Function
    ''' <summary>
    ''' Reads the pressed state of a built-in Office control through CommandBars.GetPressedMso, for
    ''' toggles that mirror native panes.
    ''' </summary>
    Public Shared Function GetButtonPressedMso(msoControlName As String) As Boolean

        Return Appl.CommandBars.GetPressedMso(msoControlName)
    End Function

    ''' <summary>
    ''' Maps a control id to its pressed state. A pane toggle returns a saved setting when its pane
    ''' reports msoTriStateToggle, and otherwise converts the tri-state to Boolean, so any nonzero
    ''' value (msoTrue -1, msoCTrue 1) reads as pressed. A missing tool object, a failed tag read or
    ''' a footer error jumps to windowIsNothing, which logs a debug line and returns False. Unknown
    ''' ids throw NotImplementedException; the outer Catch logs it and also returns False.
    ''' </summary>
    Public Shared Function GetButtonPressed(controlName As String) As Boolean

        Dim panevisible As NetOffice.OfficeApi.Enums.MsoTriState

        Try
            ' The raw name goes through GetSenderId before matching, so the Case labels must use
            ' the normalised id.
            controlName = GetSenderId(controlName)

            Select Case controlName
                Case "SortTableChangeBackgroundFormat"
                    Return My.Settings.TableSortFormatMove
                Case "ShapesPaneToggle"
                    'getbuttonPressed is supposed to adjust the state of the rubbon control to the state of the taskpane
                    'the below code checks whether the pane is activated, if not, it calls the pane to check again to determine whether it is available
                    If IsNothing(coreShapeTools) Then GoTo windowIsNothing
                    panevisible = coreShapeTools.PaneVisible
                    ' msoTriStateToggle means the pane could not report its state yet: the code
                    ' asks for a refresh and, for now, answers from the stored setting.
                    If panevisible = MsoTriState.msoTriStateToggle Then
                        coreShapeTools.refreshPane()
                        Return My.Settings.shapeToolsPaneShow
                    Else
                        Return panevisible
                    End If
                Case "GalleryPaneToggle"
                    'getbuttonPressed is supposed to adjust the state of the rubbon control to the state of the taskpane
                    'the below code checks whether the pane is activated, if not, it calls the pane to check again to determine whether it is available
                    If IsNothing(coreGalleryTools) Then GoTo windowIsNothing
                    panevisible = coreColorTools.GalleryShown
                    If panevisible = MsoTriState.msoTriStateToggle Then
                        coreColorTools.RefreshPane()
                        Return My.Settings.galleryToolsPaneShow
                    Else
                        Return panevisible
                    End If
                Case "ColorPaneToggle"
                    'getbuttonPressed is supposed to adjust the state of the rubbon control to the state of the taskpane
                    'the below code checks whether the pane is activated, if not, it calls the pane to check again to determine whether it is available
                    If IsNothing(coreColorTools) Then GoTo windowIsNothing
                    panevisible = coreColorTools.PaneVisible
                    If panevisible = MsoTriState.msoTriStateToggle Then
                        coreColorTools.RefreshPane()
                        Return My.Settings.colorToolsPaneShow
                    Else
                        Return My.Settings.colorToolsPaneShow
                    End If
                Case "ChartPaneToggle", "ChartPaneToggle2"
                    'getbuttonPressed is supposed to adjust the state of the rubbon control to the state of the taskpane
                    'the below code checks whether the pane is activated, if not, it calls the pane to check again to determine whether it is available
                    If IsNothing(coreChartTools) Then GoTo windowIsNothing
                    panevisible = coreChartTools.PaneVisible
                    If panevisible = MsoTriState.msoTriStateToggle Then
                        coreChartTools.RefreshPane()
                        Return My.Settings.chartToolsPaneShow
                    Else
                        Return panevisible
                    End If
                ' "Inspect1" appears in both this Case and the GuidesToggle-free list below it;
                ' Select Case takes the first match, so this branch handles it.
                Case "Inspect", "Inspect1"
                    'getbuttonPressed is supposed to adjust the state of the rubbon control to the state of the taskpane
                    'the below code checks whether the pane is activated, if not, it calls the pane to check again to determine whether it is available
                    If IsNothing(coreColorTools) Then GoTo windowIsNothing
                    panevisible = coreColorTools.PaneVisible
                    If panevisible = MsoTriState.msoTriStateToggle Then
                        coreColorTools.RefreshPane()
                        Return My.Settings.ProofingToolsShow
                    Else
                        ' Once the pane is known, the proofing part decides. Mixed (-2) means
                        ' undetermined, so the saved ProofingToolsShow setting is used instead.
                        Dim proofingVisible As MsoTriState = coreColorTools.ProofingVisible
                        If proofingVisible <> MsoTriState.msoTriStateMixed Then
                            Return proofingVisible
                        Else
                            Return My.Settings.ProofingToolsShow
                        End If
                    End If
                Case "GuidesToggle"
                    'getbuttonPressed is supposed to adjust the state of the rubbon control to the state of the taskpane
                    'the below code checks whether the pane is activated, if not, it calls the pane to check again to determine whether it is available
                    If IsNothing(coreColorTools) Then GoTo windowIsNothing
                    panevisible = coreColorTools.PaneVisible
                    If panevisible = MsoTriState.msoTriStateToggle Then
                        coreColorTools.RefreshPane()
                        Return My.Settings.GuidesShow
                    Else
                        ' Same pattern as proofing: a definite guides state wins, and Mixed falls
                        ' back to My.Settings.GuidesShow.
                        Dim guidesVisible As MsoTriState = coreColorTools.GuidesVisible
                        If guidesVisible <> MsoTriState.msoTriStateMixed Then
                            Return guidesVisible
                        Else
                            Return My.Settings.GuidesShow
                        End If
                    End If
                Case "ShowClipboardToggle", "SelectionPaneToggle"
                    ' Both toggles mirror built-in Office panes, mapped to the native control
                    ' names "ShowClipboard" and "SelectionPane".
                    Return GetButtonPressedMso(If(controlName = "ShowClipboardToggle", "ShowClipboard", "SelectionPane"))
                ' These three checkboxes read a tag named after the control id on the selected
                ' shapes. Only a tag value of "1" counts as pressed. No tags, no shape selection,
                ' or no open presentation gives False.
                Case "RowGaps", "ColGaps", "Stripes"
                    If Appl.Presentations.Count > 0 Then
                        ' With nothing or only slides selected, ShapeRange would have no shapes to
                        ' read tags from, so the answer is False before it is touched.
                        If Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone OrElse Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides Then
                            Return False
                        End If
                        Try
                            If Appl.ActiveWindow.Selection.ShapeRange.Tags.Count = 0 Then Return False
                            If Appl.ActiveWindow.Selection.ShapeRange.Tags.Item(controlName) = "1" Then Return True
                            ' Any value other than "1", or an exception from ShapeRange, leaves
                            ' through the shared label, which logs and returns False.
                            GoTo windowIsNothing
                        Catch
                            GoTo windowIsNothing
                        End Try
                    End If
                    Return False
                Case "FooterUpdate", "FooterUpdateRibbonInsert"
                    Try
                        ' In "Prompt" mode the footer button is forced on: AutoUpdate is set to
                        ' True and settings are saved, so the returned value is True.
                        If My.Settings.FooterMode = "Prompt" Then
                            FooterFileName.AutoUpdate = True
                            CommonBL.SaveMySettings(False)
                        End If
                        Return FooterFileName.AutoUpdate
                    Catch ex As Exception
                        CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
                    End Try
                    GoTo windowIsNothing
                Case "EnableMcKShortcuts"
                    ' The two shortcut checkboxes reflect Config flags directly; nothing is
                    ' recomputed here.
                    Return Config.IxraTraKeys
                Case "EnableBainShortcuts"
                    Return Config.CydafenKeys
                ' Alignment options form radio-like groups. Each item is pressed only when the
                ' shared AlignToSlide or AlignToShape value equals its option, so at most one item
                ' per group reads as pressed.
                Case "AlignOptionSlideEdge"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToSlide = ShapeTaskpane.BL.CoreShapeTools.AlignToSlideOptions.Slide
                Case "AlignOptionSlideNoFlyZone"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToSlide = ShapeTaskpane.BL.CoreShapeTools.AlignToSlideOptions.NoFlyZone
                Case "AlignOptionShapeOutermost"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToShape = ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.Outermost
                Case "AlignOptionShapeFirstSelected"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToShape = ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.FirstSelected
                Case "AlignOptionShapeLastSelected"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToShape = ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.LastSelected
                Case "AlignOptionShapeNFZ"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToShape = ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.NoFlyZone
                Case "AlignOptionShapeSlide"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToShape = ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.Slide
                Case "AlignOptionShapeTableCellMargins"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToShape = ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.OverTableCellMargins
                Case "AlignOptionShapeTableCellBorders"
                    Return ShapeTaskpane.BL.CoreShapeTools.AlignToShape = ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.OverTableCellBorders
                Case Else
                    ' Reaching here means the id has no state mapping; the exception is caught
                    ' below and turned into a logged False.
                    Throw New NotImplementedException
            End Select

windowIsNothing:
            CommonBL.SaveLog("DEBUG", LogType.Ribbon, "GetButtonPressed: Cannot find window.panevisible while setting buttonpressed " & controlName, False)

            Return False
        Catch ex As Exception
            CommonBL.SaveLog("ERRORLOG", LogType.LogError, ex.ToString(), False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Extra width in points that the label and size thresholds add. It is 22 for 3 to 5 saved
    ''' bullets, 44 for 6 or more, and 0 for 2 or fewer. For example, bulletsSaved = 7 makes the
    ''' multiplier 2, so the offset is 44.
    ''' </summary>
    Private ReadOnly Property BulletOffset As Integer
        Get
            Dim offset As Integer = 22
            Dim multiplier As Integer = 1

            If My.Settings.bulletsSaved >= 6 Then
                multiplier += 1
            ElseIf My.Settings.bulletsSaved <= 2 Then
                multiplier -= 1
            End If

            Return multiplier * offset
        End Get
    End Property
    ''' <summary>
    ''' Returns "1" to show a label and "0" to hide it, comparing Appl.Width with a threshold per
    ''' button group. Example: a pane toggle, power trial on, bulletsSaved = 4 gives 1000 + 50 + 22
    ''' = 1072, so a width of 1060 hides the label. Any exception returns an empty string.
    ''' </summary>
    Public Function GetShowLabel(control As IRibbonControl) As String
        Try
            Dim appwidth As Single = Appl.Width
            Dim ribbonID As String = control.Id
            Select Case ribbonID
                Case "ShapesPaneToggle", "GalleryPaneToggle", "ColorPaneToggle", "ChartPaneToggle", "SelectionPaneToggle", "ShowClipboardToggle",
                     "GuidesToggle", "Inspect1"
                    Return If(appwidth < (1000 + If(LicenceMgt.IsPowerTrial(), 50, 0)) + BulletOffset, "0", "1")
                Case "SameHeight", "SameWidth"
                    ' Same-size buttons use 900 plus the bullet offset and ignore trial mode.
                    ' GetSize uses this same threshold, so label and size switch together.
                    Return If(appwidth < (900 + BulletOffset), "0", "1")
                Case "Help", "Shortcuts", "ShowConfigForm2"
                    Return If(appwidth < (930 + If(LicenceMgt.IsPowerTrial(), 50, 0)) + BulletOffset, "0", "1")
                Case "Inspect", "Inspect1"
                    Return "1"
                Case Else
                    Return "0"
            End Select
        Catch ex As Exception
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' Returns Large only for SameHeight/SameWidth at wide enough windows, for Margins outside
    ''' three licence modes, and for Gallery. Every other id, and any exception, gives Regular, so
    ''' the explicit Regular cases behave like Case Else.
    ''' </summary>
    Public Function GetSize(control As IRibbonControl) As RibbonControlSize
        Try
            Dim ribbonID As String = control.Id
            Select Case ribbonID
                Case "SameHeight", "SameWidth"
                    If Appl.Width < (900 + BulletOffset) Then
                        Return RibbonControlSize.RibbonControlSizeRegular
                    Else
                        Return RibbonControlSize.RibbonControlSizeLarge
                    End If
                Case "Margins"
                    ' Licence modes 58, 250 and 512 shrink the Margins button; any other mode
                    ' keeps it large.
                    Select Case LicenceMgt.GetLicenceMode()
                        Case 58, 250, 512
                            Return RibbonControlSize.RibbonControlSizeRegular
                    End Select
                    Return RibbonControlSize.RibbonControlSizeLarge
                Case "Gallery"
                    Return RibbonControlSize.RibbonControlSizeLarge
                Case "CreateMiniSlide", "CreateSummarySlidesFromSelectedLeadins"
                    Return RibbonControlSize.RibbonControlSizeRegular
                Case "SetTick", "SetCross"
                    Return RibbonControlSize.RibbonControlSizeRegular
                Case "ConvertTextBoxToTable"
                    Return RibbonControlSize.RibbonControlSizeRegular
                Case "EquallyDistribute", "OptimiseTableLayout"
                    Return RibbonControlSize.RibbonControlSizeRegular
                Case "SplitButton2"
                    Return RibbonControlSize.RibbonControlSizeRegular
                Case Else
                    Return RibbonControlSize.RibbonControlSizeRegular
            End Select
        Catch ex As Exception
            Return RibbonControlSize.RibbonControlSizeRegular
        End Try
    End Function
    ''' <summary>
    ''' Separator "sep1" is visible only when licence feature bit 4 or 32 overlaps the licence
    ''' features. Every other combination, every other id, and any exception hide it.
    ''' </summary>
    Public Function GetSepVisibility(control As IRibbonControl) As Boolean
        Try
            If control.Id = "sep1" Then
                If LicenceMgt.isOverlap(4, LicenceMgt.licenceFeatures) Then Return True
                If LicenceMgt.isOverlap(32, LicenceMgt.licenceFeatures) Then Return True
                'we now don't need to show the sep if we only have the ppix button - simple logic here
                If LicenceMgt.isOverlap(16, LicenceMgt.licenceFeatures) Then
                    Return False 'note this only works because Power is ordered before ppix in the list click
                End If
                If LicenceMgt.isOverlap(8, LicenceMgt.licenceFeatures) Then Return False
                Return False
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Checkbox state comes straight from the saved setting; toggling it is handled through
    ''' SetCheckboxAction.
    ''' </summary>
    Public Function SetIndentOverrideButton(control As IRibbonControl) As Boolean
        Return My.Settings.changeBulletLevelsWhenSettingIndents
    End Function
    ''' <summary>
    ''' Reports the word-wrap state of the first selected shape, for text or shape selections only.
    ''' It is False when no window is open, a slideshow is running, the notes page is active, the
    ''' shape is a table, or the shape has no text frame. WordWrap is a tri-state, and any nonzero
    ''' value reads as True.
    ''' </summary>
    Public Function SetWrapButton(control As IRibbonControl) As Boolean

        Try
            If Appl.Windows.Count = 0 Then Return False
            If Appl.SlideShowWindows.Count > 0 Then Return False
            If Appl.ActiveWindow.ActivePane.ViewType = PpViewType.ppViewNotesPage Then Return False

            With Appl
                ' Every path inside this Try returns, so for a text selection the shape-selection
                ' block below never runs.
                If .ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then

                    Try
                        With .ActiveWindow.Selection.ShapeRange.Item(1)
                            If .HasTable Then Return False
                            If .HasTextFrame Then
                                If .TextFrame.WordWrap Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        End With
                    Catch ex As Exception
                        Return False
                    End Try
                End If
                If .ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                    Try
                        With .ActiveWindow.Selection.ShapeRange.Item(1)
                            ' Tables are excluded before the text frame is read, so a table never
                            ' shows wrap as on.
                            If .HasTable Then Return False
                            If .HasTextFrame Then
                                If .TextFrame.WordWrap Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Else
                                Return False
                            End If
                        End With
                    Catch ex As Exception
                        Return False
                    End Try
                End If
                Return False
            End With
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Pressed when the active presentation has a tag named CAMOUFLAGE with value "Y". The first
    ''' tag with that name decides: any other value stops the scan and gives False. Comparisons
    ''' ignore case, so "y" also counts.
    ''' </summary>
    Public Shared Function SetCamoButton(control As IRibbonControl) As Boolean

        Try
            SetCamoButton = False
            If Appl.Presentations.Count > 0 Then
                With Appl.ActivePresentation
                    'then camouflage
                    If .Tags.Count > 0 Then
                        For i = 1 To .Tags.Count
                            If .Tags.Name(i) = "CAMOUFLAGE" Then
                                If .Tags.Value(i) = "Y" Then
                                    Return True
                                Else
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End With
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Same tag scan as SetCamoButton, for a tag named NOFLYZONE: only "Y" (any case) on the first
    ''' matching tag gives True.
    ''' </summary>
    Public Shared Function SetNoFlyButton(control As IRibbonControl) As Boolean

        Try
            SetNoFlyButton = False
            If Appl.Presentations.Count > 0 Then
                With Appl.ActivePresentation
                    If .Tags.Count > 0 Then
                        For i = 1 To .Tags.Count
                            If .Tags.Name(i) = "NOFLYZONE" Then
                                If .Tags.Value(i) = "Y" Then
                                    Return True
                                Else
                                    Exit For
                                End If
                            End If
                        Next
                    End If
                End With
            End If
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Applies a checkbox click through ButtonActions with the new pressed state. It then
    ''' invalidates the control so Office queries its getPressed callback again. Errors are logged,
    ''' not rethrown.
    ''' </summary>
    Public Sub SetCheckboxAction(control As IRibbonControl, isPressed As Boolean)
        Try
            ButtonActions(control.Id, Nothing, isPressed, True, Nothing, False)
            PTRibbon.InvalidateControlWrapper(control.Id)
        Catch ex As Exception
            CommonBL.SaveLog("Error", LogType.LogError, ex.ToString(), False)
        End Try

    End Sub
    ''' <summary>
    ''' Runs in two modes. After HideAllTaskPanes, it reopens the panes recorded for the active
    ''' window and clears the slideshow flag. Otherwise it is a throttled check that resets pane
    ''' settings when the color pane is shut while settings say it should show.
    ''' </summary>
    Protected Friend Shared Sub RestoreAllTaskPanes()
        If taskPaneStateReadingViewSlideShow Then
            Dim hwnd = coreColorTools.GetActiveWindowHwnd
            ' With no entry for this window, or an entry without slideshowMode, the flag stays set
            ' and the method returns, so a later call can restore it.
            If taskPaneStateReadingView.ContainsKey(hwnd) Then
                Dim stateThen = taskPaneStateReadingView.Item(hwnd)
                If stateThen.slideshowMode Then
                    If Not IsNothing(coreColorTools) Then
                        ' The color tool hosts the color, build and proofing views, so any of
                        ' those three recorded as shown reopens it.
                        If stateThen.colorTaskPaneShown OrElse stateThen.buildTaskPaneShown OrElse stateThen.proofingTaskPaneShown Then
                            coreColorTools.Show()
                        End If
                    End If
                    ' Chart and shape panes use ToggleShowHide, which reopens them because
                    ' HideAllTaskPanes hid them when this state was recorded.
                    If Not IsNothing(coreChartTools) Then If stateThen.chartTaskPaneShown Then coreChartTools.ToggleShowHide()
                    If Not IsNothing(coreGalleryTools) Then If stateThen.galleryTaskPaneShown Then coreGalleryTools.Show()
                    If Not IsNothing(coreShapeTools) Then If stateThen.shapeTaskPaneShown Then coreShapeTools.ToggleShowHide()
                    ' Invalidating the toggles makes Office call GetButtonPressed again, so the
                    ' buttons match the reopened panes.
                    InvalidateControlWrapper("ShapesPaneToggle")
                    InvalidateControlWrapper("ColorPaneToggle")
                    InvalidateControlWrapper("ChartPaneToggle")
                    InvalidateControlWrapper("GalleryPaneToggle")
                    InvalidateControlWrapper("GuidesToggle")
                    InvalidateControlWrapper("Inspect")
                    stateThen.chartTaskPaneShown = False
                    stateThen.galleryTaskPaneShown = False
                    stateThen.shapeTaskPaneShown = False
                    stateThen.colorTaskPaneShown = False
                    stateThen.slideshowMode = False
                    taskPaneStateReadingViewSlideShow = False
                End If
            End If
            Return
        End If

        Dim nowTick As Integer = Environment.TickCount
        ' TickCount wraps to negative after its maximum, so the difference is taken in Long and
        ' masked to 32 bits. Example: last = 2147483600, now = -2147483596 gives -4294967196,
        ' which masks to 100 ms, so the call returns early.
        If ((CLng(nowTick) - _lastPaneCheckTick) And &HFFFFFFFFL) < 500 Then Return
        _lastPaneCheckTick = nowTick

        ' If the color pane is shut but SettingsShowPane still says it should be open, the pane
        ' settings are cleared. The ribbon toggles then show unpressed instead of disagreeing with
        ' the screen.
        If coreColorTools.PaneVisible = MsoTriState.msoFalse Then
            Dim shouldBeShowing = coreColorTools.SettingsShowPane
            If shouldBeShowing Then
                My.Settings.GuidesShow = False
                My.Settings.ProofingToolsShow = False
                My.Settings.galleryToolsPaneShow = False
                My.Settings.colorToolsPaneShow = False
                InvalidateControlWrapper("ShapesPaneToggle")
                InvalidateControlWrapper("ColorPaneToggle")
                InvalidateControlWrapper("ChartPaneToggle")
                InvalidateControlWrapper("GalleryPaneToggle")
                InvalidateControlWrapper("GuidesToggle")
                InvalidateControlWrapper("Inspect")
                InvalidateControlWrapper("Inspect1")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Records which panes are shown for the active window, keyed by its handle, then hides them
    ''' and sets the slideshow flag that RestoreAllTaskPanes looks for.
    ''' </summary>
    Protected Friend Shared Sub HideAllTaskPanes()
        Dim hwnd = coreColorTools.GetActiveWindowHwnd
        Dim state As New WindowState() With {
            .slideshowMode = True
        }
        taskPaneStateReadingViewSlideShow = True
        If Not IsNothing(coreColorTools) Then
            ' PaneVisible is read, but when it disagrees with colorToolsPaneShow the setting wins.
            ' The recorded value therefore always equals the setting: for example, PaneVisible
            ' False with the setting True records True.
            state.colorTaskPaneShown = If(coreColorTools.PaneVisible = MsoTriState.msoFalse, False, True)
            'pane visible is showing the wrong behaviour in readling view
            If state.colorTaskPaneShown <> My.Settings.colorToolsPaneShow Then
                state.colorTaskPaneShown = My.Settings.colorToolsPaneShow
            End If
            state.buildTaskPaneShown = My.Settings.GuidesShow
            state.proofingTaskPaneShown = My.Settings.ProofingToolsShow
            state.galleryTaskPaneShown = My.Settings.galleryToolsPaneShow
            coreColorTools.Hide()
        End If
        ' For chart and shape panes, any state other than msoFalse, including Toggle, is recorded
        ' as shown before the pane is hidden.
        If Not IsNothing(coreChartTools) Then state.chartTaskPaneShown = If(coreChartTools.PaneVisible = MsoTriState.msoFalse, False, True) : coreChartTools.Hide()
        If Not IsNothing(coreShapeTools) Then state.shapeTaskPaneShown = If(coreShapeTools.PaneVisible = MsoTriState.msoFalse, False, True) : coreShapeTools.Hide()

        ' An existing entry for this window is overwritten, so only the most recent hide is
        ' restored.
        If taskPaneStateReadingView.ContainsKey(hwnd) Then
            taskPaneStateReadingView.Item(hwnd) = state
        Else
            taskPaneStateReadingView.Add(hwnd, state)
        End If
    End Sub
End Class
