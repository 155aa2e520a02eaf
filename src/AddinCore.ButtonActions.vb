Option Compare Text

Imports QuaveVan.Dialogs
Imports QuaveVan.Features
Imports QuaveVan.ShowBL
Imports QuaveVan.Margins.BL
Imports QuaveVan.PTRibbon
Imports QuaveVan.BL
Imports QuaveVan.ShapeTaskpane
Imports QuaveVan.ColorTaskpane.BL
Imports QuaveVan.Misc.BL
Imports QuaveVan.Features.Tables
Imports QuaveVan.Features.ShapeFunctions
Imports QuaveVan.Features.Painter
Imports QuaveVan.Features.Colors
Imports System.Windows.Controls
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Automation
Imports QuaveVan.Ribbon_commands
Imports QuaveVan.PTRibbon.HelperClass
Imports QuaveVan.Features.Agenda
Imports System.Diagnostics
Imports QuaveVan.Features.Import
Imports QuaveVan.Hotkeys
Imports Office = NetOffice.OfficeApi.Enums

Partial Public Class AddinCore

#Region "Button actions"

    ''' <summary>
    ''' Central function for running ribbon/menu etc icon actions
    ''' </summary>
    Friend Shared Function ButtonActions(fullSenderId As String, Optional tag As Object = Nothing, Optional isPressed As Boolean = False, Optional fromMouseClick As Boolean = False, Optional guidID As Guid = Nothing, Optional ignoreShortcutKeys As Boolean = False) As Boolean
        ' Each WriteDebugDetailed call marks a stage by its text, so the last stage message
        ' written before a hang or failure shows how far the method got, from here down to the
        ' performance record at the end.
        WriteDebugDetailed("ButtonActions - top")
        ' The stopwatch starts before the Try, so the time passed to PerfMonitor at the end
        ' includes every step inside it, including the logging done by the outer catch when a
        ' command throws.
        Dim sw = Stopwatch.StartNew()
        WriteDebugDetailed("ButtonActions - timer started")

        ' Nearly every Case shares this Try, so an exception from a handler lands in the single
        ' catch at the bottom and is logged as ERROR. The fallback branch under Case Else has its
        ' own handlers and never reaches that catch.
        Try
            ' This is set before anything else, so it is raised even when the command later fails.
            ActionExecuted = True
            ' The reset logic runs only while one of the two painter modes is on. With both off,
            ' LastCommand is still updated further down, but nothing here is reset.
            If Painter.StickyPainter OrElse Painter.MultiPainter Then
                ' This compares against the previous command, because LastCommand is only updated
                ' further down. Repeating the same command keeps the sticky or multi painter
                ' alive; any other command resets it.
                If LastCommand <> fullSenderId Then
                    ' The raw incoming id is compared with the normalised id stored by the
                    ' previous call, before GetSenderId runs. Any difference, including a
                    ' different control-component suffix, resets the painter.
                    Painter.ResetMultiPainter()
                    WriteDebugDetailed("ButtonActions - multipainter reset")
                End If
            End If
            ' Highlights are cleared before every command, including commands that later do
            ' nothing.
            QuaveVan.MarchingAnts.ShapeHighlighter.RemoveAll()
            ' RemoveAll runs before the id is normalised or the shortcut dialog is checked, so
            ' even a call that ends at the dialog's early return clears the highlights.
            WriteDebugDetailed("ButtonActions - Ants removed")

            ' GetSenderId normalises the raw id. LastCommand, the painter check on the next call
            ' and every later comparison see this form. The raw parameter value is not kept.
            fullSenderId = GetSenderId(fullSenderId)
            ' LastCommand is stored before the split below, so it keeps any control components.
            ' For a colour id, the next call compares against the full string, and a different
            ' colour counts as a different command for the painter reset.
            LastCommand = fullSenderId
            ' This is the default result. Only the two indent cases overwrite it. An exception
            ' thrown after this line is logged and the method still returns True. The method
            ' returns False only if the indent handler says so, or if a step before this line
            ' throws.
            ButtonActions = True

            ' When this is True, the id is not stored as LastPPPCommand at the end. It is set
            ' after a built-in command or after a replay.
            Dim controlDetails = False
            ' SplitControlComponents fills this string when it splits the id. The ResetPalette,
            ' IdInsertShape and colour cases pass it on unchanged, without checking it.
            Dim controlComponents As String = ""
            WriteDebugDetailed("ButtonActions - Got sender id")
            ' senderId starts as a copy of the normalised id. The split below may shorten it,
            ' while fullSenderId stays whole for the fallback branch and for the records kept at
            ' the end.
            Dim senderId As String = fullSenderId
            ' After this call, Select Case matches on senderId. controlComponents carries the
            ' extra part that is read by ResetPalette, IdInsertShape and the colour cases.
            ' fullSenderId keeps the unsplit id for the fallback branch, for LastPPPCommand and
            ' for the timing key.
            SplitControlComponents(senderId, controlComponents)
            ''#####################################################################
            ''MIGHT NEED TO WATCH OUT FOR ADDING CONTROL COMPONENTS -- - THIS WAS A PROBLEM WITH SPLITJOIN/MergeText
            If ShowShortcutKeyMappingDialog(senderId, Nothing, ignoreShortcutKeys, fromMouseClick, Nothing) Then
                ' Help text is refreshed only when the mapping dialog took the id, just before the
                ' early return, so a shortcut change is reflected at once.
                UpdateAllHelpText()
                ' Returning here skips the usage count, the LastPPPCommand update, the upgrade
                ' prompt and the timing record at the end of the method.
                Return True
            End If
            ' A nested call made while a built-in command is executing is not counted a second
            ' time.
            If Not (CommandInProgress) Then
                WriteDebugDetailed("ButtonActions - Function count start")
                ' The count is taken before the command runs, so a command that throws or does
                ' nothing is still counted. fromMouseClick is passed so clicks and shortcuts can
                ' be told apart.
                UpdateFunctionCount(senderId, fromMouseClick)
                WriteDebugDetailed("ButtonActions - Function count updated")
            End If

            ' Option Compare Text makes every string comparison in this method case-insensitive,
            ' including these Case labels. That is why "setBullets4" matches "SetBullets4", and
            ' why LastCommand and "RedoOrRepeat" match regardless of case.
            Select Case senderId
                ' Cases match senderId after the split, so an id carrying control components, such
                ' as a colour id, reaches its case by its leading part only.
                Case "LockPalette"
                    ' The palette lock is flipped before the control is invalidated and the
                    ' palette refreshed, so both see the new state.
                    coreColorTools._palette.IsLocked = Not (coreColorTools._palette.IsLocked)
                    ' The control is invalidated by its literal id, so the ribbon asks for its
                    ' state again and reads the lock that was just flipped.
                    InvalidateControlWrapper("LockPalette")
                    coreColorTools.RefreshPalette(True, False, False)
                Case "ExportPalette"
                    coreColorTools.ExportPalette()
                Case "ImportPalette"
                    coreColorTools.ImportPalette()
                Case "ResetPalette"
                    ' The extra part split off the id is passed as it stands, so the palette reset
                    ' is chosen by the suffix of the clicked id.
                    coreColorTools.ResetPalette(controlComponents)
                Case "ToggleIconsSize"
                    ' The colour tools object is passed in, so the icon size change is applied
                    ' through the existing pane rather than a new one.
                    ToggleIconsSize(coreColorTools)
                Case "AutosizeToggle"
                    ' The toggle case passes Nothing. The three cases below pass one fixed
                    ' MsoAutoSize value each, so ToggleAutosize receives either no target or a
                    ' specific mode.
                    ToggleAutosize(Nothing)
                Case "AutosizeNone"
                    ToggleAutosize(NetOffice.OfficeApi.Enums.MsoAutoSize.msoAutoSizeNone)
                Case "AutosizeSizeShapeToFitText"
                    ToggleAutosize(NetOffice.OfficeApi.Enums.MsoAutoSize.msoAutoSizeShapeToFitText)
                Case "AutosizeTextToFitShape"
                    ToggleAutosize(NetOffice.OfficeApi.Enums.MsoAutoSize.msoAutoSizeTextToFitShape)
                Case "SetWrapButton"
                    ToggleWrap()
                Case "Camouflage"
                    ' The current camouflage state is read through SetCamoButton(Nothing) and its
                    ' inverse is passed to SetCamouflage. The button is invalidated afterwards so
                    ' it shows the new state.
                    PTR.SetCamouflage(Not (SetCamoButton(Nothing)))
                    InvalidateControlWrapper(senderId)
                Case "QuaveVanContextMenus"
                    ' Only the in-memory setting is flipped in this case. No save call or
                    ' invalidation follows here.
                    My.Settings.ShowValviLorContextMenus = Not My.Settings.ShowValviLorContextMenus
                Case "MoveShapesToMultipleSlides"
                    ShapeMove.ToNewSlides()
                Case "Noflyzone"
                    ' Toggle flips the no-fly zone state, and ToggleOn in the next case is a
                    ' separate entry point. Both invalidate their own control by senderId, so each
                    ' button redraws after its action.
                    NoFlyZone.Toggle()
                    InvalidateControlWrapper(senderId)
                Case "NoflyzoneOn"
                    NoFlyZone.ToggleOn()
                    InvalidateControlWrapper(senderId)
                Case "SetFootnotesButton"
                    ' A mouse click supplies the button's pressed state. A shortcut has none, so
                    ' the current state is read and inverted instead.
                    If (fromMouseClick) Then
                        ' isPressed comes from the ribbon toggle and is passed straight through,
                        ' so the viewer follows the button rather than flipping its own state.
                        PTR.SetFootNoteViewer(isPressed)
                    Else
                        PTR.SetFootNoteViewer(Not (setFootnoteButton(Nothing)))
                    End If
                Case "ShapesPaneToggle"
                    ' The setting is flipped and saved first, and only then is the pane shown or
                    ' hidden, so the saved preference and the pane change in the same step.
                    My.Settings.shapeToolsPaneShow = Not My.Settings.shapeToolsPaneShow
                    SaveMySettings(False)
                    coreShapeTools.ToggleShowHide()
                Case "ColorPaneToggle"
                    ' Here the setting is flipped, but SaveMySettings is not called before the
                    ' pane is toggled, unlike the shape and chart pane cases.
                    My.Settings.colorToolsPaneShow = Not My.Settings.colorToolsPaneShow
                    coreColorTools.ToggleShowHide()
                Case "GalleryPaneToggle"
                    ' The gallery, proofing and guides cases pass isPressed and fromMouseClick
                    ' through to the colour tools and flip no setting of their own.
                    coreColorTools.LibraryShowHide(isPressed, fromMouseClick)
                Case "Inspect", "Inspect1"
                    coreColorTools.ProofingShowHide(isPressed, fromMouseClick)
                Case "GuidesToggle"
                    coreColorTools.GuidesShowHide(isPressed, fromMouseClick)
                Case "UpdateShapeElement"
                    coreColorTools.UpdateShapeElement()
                Case "ResetShapeElement"
                    coreColorTools.ResetShapeElement()
                Case FunctionNames.IdInsertShape
                    ' The case label is a constant, not a literal. The shape to build is named by
                    ' controlComponents, and the guidID given by the caller is passed along,
                    ' together with Nothing as the third argument.
                    ToolboxGuides.BuildShape(controlComponents, guidID, Nothing)
                Case "ReplaceFonts"
                    ShowReplaceFonts()
                Case "GalleryPaneSearch"
                    coreGalleryTools.SelectSearch()
                Case "ImportImagesToSlides"
                    ImagesToSingleSlides()
                Case "ChartPaneToggle", "ChartPaneToggle2"
                    My.Settings.chartToolsPaneShow = Not My.Settings.chartToolsPaneShow
                    SaveMySettings(False)
                    coreChartTools.ToggleShowHide()
                Case "ShowClipboardToggle"
                    ' checkWindowOpen is False here, so RunRibbonCommand skips its window check
                    ' before running ShowClipboard.
                    RunRibbonCommand("ShowClipboard", False, False)
                Case "SelectionPaneToggle"
                    ' SelectionPane runs with the window check on and allowWhenNoSlides True, so
                    ' it is allowed in a presentation that has no slides.
                    RunRibbonCommand("SelectionPane", True, True)
                Case "OverrideAutoActivateExceeded"
                    PTR.ForceLicenseActivationCheck()
                Case "ActivateProduct"
                    PTR.ShowLicenceWindow()
                Case "StartFreeTrial"
                    PTR.showNewUser()
                    ' After the new-user dialog, the whole ribbon is invalidated rather than one
                    ' control. ActivateByUsername below does the same after its dialog.
                    InvalidateWrapper()
                Case "ActivateByUsername"
                    PTR.showEmailCheck()
                    InvalidateWrapper()
                Case "ForgetMe"
                    PTR.resetMySettings()
                Case "TextAlignTop"
                    ' The three vertical text alignment cases differ only in the MsoVerticalAnchor
                    ' value passed.
                    SetVerticalAlign(Office.MsoVerticalAnchor.msoAnchorTop)
                Case "TextAlignMiddleVertical"
                    SetVerticalAlign(Office.MsoVerticalAnchor.msoAnchorMiddle)
                Case "TextAlignBottom"
                    SetVerticalAlign(Office.MsoVerticalAnchor.msoAnchorBottom)
                Case "AlignLeft"
                    ' These three cases run the built-in command of the same name through
                    ' RunRibbonCommand, with the window check on and no-slides not allowed.
                    RunRibbonCommand("AlignLeft", True, False)
                Case "AlignCenter"
                    RunRibbonCommand("AlignCenter", True, False)
                Case "AlignRight"
                    RunRibbonCommand("AlignRight", True, False)
                Case "SetBullets1"
                    ' Each slot, 1 to 9, is applied only when the window check passes. The button
                    ' is redrawn only when Apply reports success.
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(1) Then InvalidateControlWrapper(senderId)
                    End If
                Case "SetBullets2"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(2) Then InvalidateControlWrapper(senderId)
                    End If
                Case "SetBullets3"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(3) Then InvalidateControlWrapper(senderId)
                    End If
                Case "setBullets4"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(4) Then InvalidateControlWrapper(senderId)
                    End If
                Case "setBullets5"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(5) Then InvalidateControlWrapper(senderId)
                    End If
                Case "setBullets6"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(6) Then InvalidateControlWrapper(senderId)
                    End If
                Case "setBullets7"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(7) Then InvalidateControlWrapper(senderId)
                    End If
                Case "setBullets8"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(8) Then InvalidateControlWrapper(senderId)
                    End If
                Case "setBullets9"
                    If CheckWindowIsOpen(False, True, False) Then
                        If PTR.savedBullets.Apply(9) Then InvalidateControlWrapper(senderId)
                    End If
                Case "RememberBullets"
                    If CheckWindowIsOpen(False, True, False) Then
                        ' Remember is called with slot 0, not with one of the slots 1 to 9 used by
                        ' the apply cases above.
                        PTR.savedBullets.Remember(0)
                    End If
                Case "IndentOverride"
                    ' The setting is flipped and saved at once. No control is invalidated here.
                    My.Settings.changeBulletLevelsWhenSettingIndents = Not My.Settings.changeBulletLevelsWhenSettingIndents
                    SaveMySettings(False)
                Case "IndentDecrease"
                    ' These are the only cases whose result becomes the method's return value.
                    ButtonActions = HandleTextIndent(-1, Hotkeys.IsControlKeyDown(ControlKeys.Any), fromMouseClick)
                Case "IndentIncrease"
                    ' This case differs from IndentDecrease only in the sign of the first
                    ' argument.
                    ButtonActions = HandleTextIndent(1, Hotkeys.IsControlKeyDown(ControlKeys.Any), fromMouseClick)
                Case "SetTick"
                    SetTick()
                Case "SetCross"
                    SetCross()
                Case "ChangeCase"
                    ChangeCase()
                Case "SetSuperscript"
                    TextLogic.SetSuperscript()
                Case "MergeText", "SplitJoin"
                    TextLogic.SplitJoin()
                Case "DeleteText"
                    TextLogic.DeleteText()
                Case "ColorBoldText"
                    ' Each ColorBoldText case passes a colour name: the last used one, the default
                    ' from settings, or a fixed accent name from Accent1 to Accent6.
                    ColorBoldText(My.Settings.ColourBoldTextLast)
                Case "ColorBoldTextDefault"
                    ColorBoldText(My.Settings.ColourBoldText)
                Case "ColorBoldTextAccent1"
                    ColorBoldText("Accent1")
                Case "ColorBoldTextAccent2"
                    ColorBoldText("Accent2")
                Case "ColorBoldTextAccent3"
                    ColorBoldText("Accent3")
                Case "ColorBoldTextAccent4"
                    ColorBoldText("Accent4")
                Case "ColorBoldTextAccent5"
                    ColorBoldText("Accent5")
                Case "ColorBoldTextAccent6"
                    ColorBoldText("Accent6")
                Case "SendMailWithSubject"
                    PTR.EmailSelected()
                Case "PrintSelected"
                    PTR.PrintSelected()
                Case "SaveSelected"
                    PTR.SaveSelected()
                Case "ExportPdf"
                    ExportPdf(coreColorTools)
                Case "MailPdf"
                    MailPdf()
                Case "FileNewTemplate",
                        "FileNewDefault"
                    ' Both ids open the same templates view and pass the application object.
                    ShowTemplates(Appl)
                Case "AlignOptionSlideEdge"
                    ' The slide alignment is changed first. Then the shape alignment setting is
                    ' read to decide whether to ask about changing it as well.
                    CoreShapeTools.SetSlideAlignment(CoreShapeTools.AlignToSlideOptions.Slide)
                    If CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.NoFlyZone Then
                        ' The user is asked only when the multi-shape setting is the opposite
                        ' choice. The same pattern is used in the three alignment cases below.
                        If vbYes = MyMsgBox("Do you wish to also change multi shape alignment to 'Slide'?", MsgBoxStyle.YesNo, "", False, False) Then
                            CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.Slide)
                        End If
                    End If
                Case "AlignOptionSlideNoFlyZone"
                    CoreShapeTools.SetSlideAlignment(CoreShapeTools.AlignToSlideOptions.NoFlyZone)
                    If CoreShapeTools.AlignToShape = CoreShapeTools.AlignToShapeOptions.Slide Then
                        If vbYes = MyMsgBox("Do you wish to also change multi shape alignment to 'No Fly Zone'?", MsgBoxStyle.YesNo, "", False, False) Then
                            CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.NoFlyZone)
                        End If
                    End If
                Case "AlignOptionShapeOutermost"
                    ' Outermost, FirstSelected and LastSelected never prompt. Only the Slide and
                    ' NoFlyZone choices have a matching setting on the other side that might be
                    ' offered.
                    CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.Outermost)
                Case "AlignOptionShapeFirstSelected"
                    CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.FirstSelected)
                Case "AlignOptionShapeLastSelected"
                    CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.LastSelected)
                Case "AlignOptionShapeNFZ"
                    CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.NoFlyZone)
                    If CoreShapeTools.AlignToSlide = CoreShapeTools.AlignToSlideOptions.Slide Then
                        If vbYes = MyMsgBox("Do you wish to also change single shape alignment to 'No Fly Zone'?", MsgBoxStyle.YesNo, "", False, False) Then
                            CoreShapeTools.SetSlideAlignment(CoreShapeTools.AlignToSlideOptions.NoFlyZone)
                        End If
                    End If
                Case "AlignOptionShapeSlide"
                    CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.Slide)
                    If CoreShapeTools.AlignToSlide = CoreShapeTools.AlignToSlideOptions.NoFlyZone Then
                        If vbYes = MyMsgBox("Do you wish to also change single shape alignment to 'Slide'?", MsgBoxStyle.YesNo, "", False, False) Then
                            CoreShapeTools.SetSlideAlignment(CoreShapeTools.AlignToSlideOptions.Slide)
                        End If
                    End If
                Case "AlignOptionShapeTableCellMargins"
                    CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.OverTableCellMargins)
                Case "AlignOptionShapeTableCellBorders"
                    CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.OverTableCellBorders)
                Case "ObjectsAlignTop", "ObjectsAlignTopSmart"
                    ' Each plain id and its Smart id share one handler. fromMouseClick is the only
                    ' argument passed.
                    CoreShapeTools.AlignTop(fromMouseClick)
                Case "ObjectsAlignMiddleVertical", "ObjectsAlignMiddleVerticalSmart"
                    CoreShapeTools.AlignCenterVert(fromMouseClick)
                Case "ObjectsAlignBottom", "ObjectsAlignBottomSmart"
                    CoreShapeTools.AlignBottom(fromMouseClick)
                Case "ObjectsAlignLeft", "ObjectsAlignLeftSmart"
                    CoreShapeTools.AlignLeft(fromMouseClick)
                Case "ObjectsAlignCenterHorizontal", "ObjectsAlignCenterHorizontalSmart"
                    CoreShapeTools.AlignCenterHori(fromMouseClick)
                Case "ObjectsAlignRight", "ObjectsAlignRightSmart"
                    CoreShapeTools.AlignRight(fromMouseClick)
                Case "ObjectsAlignTopOfFirstSelected"
                    ' 1 is passed for the first-selected variants and 3 for the last-selected
                    ' ones. All twelve cases go through AlignFirstSelected.
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignTops, 1)
                Case "ObjectsAlignMiddleVerticalOfFirstSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignMiddles, 1)
                Case "ObjectsAlignBottomOfFirstSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignBottoms, 1)
                Case "ObjectsAlignLeftOfFirstSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignLefts, 1)
                Case "ObjectsAlignCenterHorizontalOfFirstSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignCenters, 1)
                Case "ObjectsAlignRightOfFirstSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignRights, 1)
                Case "ObjectsAlignTopOfLastSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignTops, 3)
                Case "ObjectsAlignMiddleVerticalOfLastSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignMiddles, 3)
                Case "ObjectsAlignBottomOfLastSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignBottoms, 3)
                Case "ObjectsAlignLeftOfLastSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignLefts, 3)
                Case "ObjectsAlignCenterHorizontalOfLastSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignCenters, 3)
                Case "ObjectsAlignRightOfLastSelected"
                    CoreShapeTools.AlignFirstSelected(Office.MsoAlignCmd.msoAlignRights, 3)
                Case "ObjectsAlignTopOfSlide"
                    ' Slide-edge alignment takes only the align command, with no first or last
                    ' selector, and the six cases below do the same against the no-fly zone.
                    CoreShapeTools.AlignSlide(Office.MsoAlignCmd.msoAlignTops)
                Case "ObjectsAlignBottomOfSlide"
                    CoreShapeTools.AlignSlide(Office.MsoAlignCmd.msoAlignBottoms)
                Case "ObjectsAlignLeftOfSlide"
                    CoreShapeTools.AlignSlide(Office.MsoAlignCmd.msoAlignLefts)
                Case "ObjectsAlignRightOfSlide"
                    CoreShapeTools.AlignSlide(Office.MsoAlignCmd.msoAlignRights)
                Case "ObjectsAlignCenterHorizontalOfSlide"
                    CoreShapeTools.AlignSlide(Office.MsoAlignCmd.msoAlignCenters)
                Case "ObjectsAlignMiddleVerticalOfSlide"
                    CoreShapeTools.AlignSlide(Office.MsoAlignCmd.msoAlignMiddles)
                Case "ObjectsAlignTopOfNFZ"
                    ' Alignment to the no-fly zone goes through NoFlyZone rather than the shape
                    ' tools.
                    NoFlyZone.AlignSelection(Office.MsoAlignCmd.msoAlignTops)
                Case "ObjectsAlignBottomOfNFZ"
                    NoFlyZone.AlignSelection(Office.MsoAlignCmd.msoAlignBottoms)
                Case "ObjectsAlignLeftOfNFZ"
                    NoFlyZone.AlignSelection(Office.MsoAlignCmd.msoAlignLefts)
                Case "ObjectsAlignRightOfNFZ"
                    NoFlyZone.AlignSelection(Office.MsoAlignCmd.msoAlignRights)
                Case "ObjectsAlignCenterHorizontalOfNFZ"
                    NoFlyZone.AlignSelection(Office.MsoAlignCmd.msoAlignCenters)
                Case "ObjectsAlignMiddleVerticalOfNFZ"
                    NoFlyZone.AlignSelection(Office.MsoAlignCmd.msoAlignMiddles)
                Case "RememberPosition"
                    ' RememberPosition calls GetObjectAttributes and SetPosition calls
                    ' SetObjectAttributes. The two cases share no local state here.
                    PTR.GetObjectAttributes()
                Case "SetPosition"
                    PTR.SetObjectAttributes()
                Case "PaintTableFormat"
                    ' For keyboard use, not fromMouseClick passes True. The same pattern is used
                    ' in the paint cases below.
                    Painter.PaintSelectedFormat(senderId, Features.PaintFormat.PasteItem.None, False, Not fromMouseClick, True)
                Case "PaintStyle", "PaintTextFormat", "PaintFormatSizeLocation", "PaintFormatShapeType", "PaintChart", "PaintAnglesCorners", "PaintAnimations"
                    Painter.PaintSelectedFormat(senderId, Features.PaintFormat.PasteItem.None, False, Not fromMouseClick, True)
                Case "PaintFormatAdvanced"
                    ' PaintFormatAdvanced is the only paint case that passes True as the third
                    ' argument. The other arguments match the paint cases above.
                    Painter.PaintSelectedFormat(senderId, Features.PaintFormat.PasteItem.None, True, Not fromMouseClick, True)
                Case "SetAnglesCorners"
                    AdjustByNumber()
                Case "StraightenLinesHorizontal"
                    ' True is passed for horizontal straightening and False for vertical.
                    StraightenLines(True)
                Case "StraightenLinesVertical"
                    StraightenLines(False)
                Case "SameColor"
                    ' The three same-shape selection cases each call a method with no arguments.
                    ' Only SameAttributes opens a popup.
                    SelectSameColourShapes()
                Case "SameSize"
                    SelectSameSizeShapes()
                Case "SameAttributes"
                    SelectSameAttributesPopup()
                Case "SetArrows"
                    PTR.SetArrows()
                Case "SameAngle"
                    PTR.MakeSameAngle()
                Case "ObjectsAlignTopOfTableCellBorder"
                    ' -1 is not a defined member of either enum. Each table case sets one axis and
                    ' passes -1 for the other. The last argument is 0 for the cell-border variants
                    ' and 1 for the cell-margin variants.
                    AlignShapesToTable(Office.MsoVerticalAnchor.msoAnchorTop, CType(-1, System.Windows.Forms.HorizontalAlignment), 0)
                Case "ObjectsAlignBottomOfTableCellBorder"
                    AlignShapesToTable(Office.MsoVerticalAnchor.msoAnchorBottom, CType(-1, System.Windows.Forms.HorizontalAlignment), 0)
                Case "ObjectsAlignMiddleVerticalOfTableCellBorder"
                    AlignShapesToTable(Office.MsoVerticalAnchor.msoAnchorMiddle, CType(-1, System.Windows.Forms.HorizontalAlignment), 0)
                Case "ObjectsAlignLeftOfTableCellBorder"
                    AlignShapesToTable(CType(-1, Office.MsoVerticalAnchor), System.Windows.Forms.HorizontalAlignment.Left, 0)
                Case "ObjectsAlignRightOfTableCellBorder"
                    AlignShapesToTable(CType(-1, Office.MsoVerticalAnchor), System.Windows.Forms.HorizontalAlignment.Right, 0)
                Case "ObjectsAlignCenterHorizontalOfTableCellBorder"
                    AlignShapesToTable(CType(-1, Office.MsoVerticalAnchor), System.Windows.Forms.HorizontalAlignment.Center, 0)
                Case "ObjectsAlignTopOfTableCellMargin"
                    AlignShapesToTable(Office.MsoVerticalAnchor.msoAnchorTop, CType(-1, System.Windows.Forms.HorizontalAlignment), 1)
                Case "ObjectsAlignBottomOfTableCellMargin"
                    AlignShapesToTable(Office.MsoVerticalAnchor.msoAnchorBottom, CType(-1, System.Windows.Forms.HorizontalAlignment), 1)
                Case "ObjectsAlignMiddleVerticalOfTableCellMargin"
                    AlignShapesToTable(Office.MsoVerticalAnchor.msoAnchorMiddle, CType(-1, System.Windows.Forms.HorizontalAlignment), 1)
                Case "ObjectsAlignLeftOfTableCellMargin"
                    AlignShapesToTable(CType(-1, Office.MsoVerticalAnchor), System.Windows.Forms.HorizontalAlignment.Left, 1)
                Case "ObjectsAlignRightOfTableCellMargin"
                    AlignShapesToTable(CType(-1, Office.MsoVerticalAnchor), System.Windows.Forms.HorizontalAlignment.Right, 1)
                Case "ObjectsAlignCenterHorizontalOfTableCellMargin"
                    AlignShapesToTable(CType(-1, Office.MsoVerticalAnchor), System.Windows.Forms.HorizontalAlignment.Center, 1)
                Case "AlignShapesToTable"
                    ' With no arguments the general table alignment is used. The column and row
                    ' variants below call methods of their own.
                    AlignShapesToTable()
                Case "AlignShapesToTableCol"
                    AlignShapesToTableColumn()
                Case "AlignShapesToTableRow"
                    AlignShapesToTableRow()
                Case "StackHorizontal"
                    ' The stack cases pass True and the equal-spacing cases pass False to the same
                    ' two distribute methods.
                    DistributeHorizontally(True)
                Case "StackVertical"
                    DistributeVertically(True)
                Case "HorizontalSpacingEqual"
                    DistributeHorizontally(False)
                Case "VerticalSpacingEqual"
                    DistributeVertically(False)
                Case "VerticalGaps"
                    ' Equal gaps use a ShapeGaps.Mode value, not a Boolean, to choose the
                    ' direction.
                    EqualGaps(ShapeGaps.Mode.Vertical)
                Case "HorizontalGaps"
                    EqualGaps(ShapeGaps.Mode.Horizontal)
                Case "HorizontalSpacingDecrease"
                    ' Squeeze and expand have separate methods for each axis, and none of them
                    ' takes an argument.
                    SqueezeHorizontally()
                Case "HorizontalSpacingIncrease"
                    ExpandHorizontally()
                Case "VerticalSpacingDecrease"
                    SqueezeVertically()
                Case "VerticalSpacingIncrease"
                    ExpandVertically()
                Case "ObjectsLockMiddleVertical", "ObjectsLockTop", "ObjectsLockBottom"
                    ' Three lock ids per axis share one handler, so the particular id clicked is
                    ' not passed on. btnVertLock and btnHoriLock below reach the same two
                    ' handlers.
                    SetVerticalMode()
                Case "ObjectsLockCenterHorizontal", "ObjectsLockLeft", "ObjectsLockRight"
                    SetHorizontalMode()
                Case "btnVertLock"
                    SetVerticalMode()
                Case "btnHoriLock"
                    SetHorizontalMode()
                Case "SameHeight"
                    ' The size matching cases call their methods with no arguments.
                    SameHeight()
                Case "SameWidth"
                    SameWidth()
                Case "SameHeightWidth"
                    SameHeightWidth()
                Case "SwapHorizontal"
                    ' Ctrl is only read for mouse clicks, so a shortcut never switches to
                    ' centre-based swapping. The "UsingCenters" cases always pass True.
                    SwapHorizontal(fromMouseClick, fromMouseClick AndAlso Hotkeys.IsControlKeyDown(ControlKeys.Any))
                Case "SwapVertical"
                    SwapVertical(fromMouseClick, fromMouseClick AndAlso Hotkeys.IsControlKeyDown(ControlKeys.Any))
                Case "Swap"
                    SwapPosition(fromMouseClick, fromMouseClick AndAlso Hotkeys.IsControlKeyDown(ControlKeys.Any))
                Case "SwapHorizontalUsingCenters"
                    SwapHorizontal(fromMouseClick, True)
                Case "SwapVerticalUsingCenters"
                    SwapVertical(fromMouseClick, True)
                Case "SwapUsingCenters"
                    SwapPosition(fromMouseClick, True)
                Case "StretchTop"
                    ' Stretch and FillSpace each take the Boundary side to work towards. The four
                    ' ids for each method differ only in that value.
                    Stretch(Boundary.Top)
                Case "StretchRight"
                    Stretch(Boundary.Right)
                Case "StretchBottom"
                    Stretch(Boundary.Bottom)
                Case "StretchLeft"
                    Stretch(Boundary.Left)
                Case "FillTop"
                    FillSpace(Boundary.Top)
                Case "FillRight"
                    FillSpace(Boundary.Right)
                Case "FillBottom"
                    FillSpace(Boundary.Bottom)
                Case "FillLeft"
                    FillSpace(Boundary.Left)
                Case "ObjectSendBackward"
                    ' Z-order changes go through the shape tools with the matching MsoZOrderCmd,
                    ' not through the built-in ribbon commands.
                    coreShapeTools.SendTo(Office.MsoZOrderCmd.msoSendBackward)
                Case "ObjectSendToBack"
                    coreShapeTools.SendTo(Office.MsoZOrderCmd.msoSendToBack)
                Case "ObjectBringForward"
                    coreShapeTools.SendTo(Office.MsoZOrderCmd.msoBringForward)
                Case "ObjectBringToFront"
                    coreShapeTools.SendTo(Office.MsoZOrderCmd.msoBringToFront)
                Case "ViewSlideView"
                    ' The view type is set directly on the active window. If no window is open,
                    ' the access throws and the outer catch logs it.
                    Appl.ActiveWindow.ViewType = NetOffice.PowerPointApi.Enums.PpViewType.ppViewNormal
                Case "ViewSlideSorterView"
                    Appl.ActiveWindow.ViewType = NetOffice.PowerPointApi.Enums.PpViewType.ppViewSlideSorter
                Case "FitToWindow"
                    ' The view is switched to normal before ZoomToFit is set on it.
                    Appl.ActiveWindow.ViewType = NetOffice.PowerPointApi.Enums.PpViewType.ppViewNormal
                    Appl.ActiveWindow.View.ZoomToFit = Office.MsoTriState.msoTrue
                Case "WordWrap"
                    ' Word wrap is set with an MsoTriState, while autosize below uses PpAutoSize
                    ' values.
                    PTR.SetWrap(Office.MsoTriState.msoTrue)
                Case "NoWordWrap"
                    PTR.SetWrap(Office.MsoTriState.msoFalse)
                Case "Resize"
                    PTR.SetAutoSize(NetOffice.PowerPointApi.Enums.PpAutoSize.ppAutoSizeShapeToFitText)
                Case "NoResize"
                    PTR.SetAutoSize(NetOffice.PowerPointApi.Enums.PpAutoSize.ppAutoSizeNone)
                Case "PasteUnformatted"
                    PTR.PasteUnformattedText()
                Case "AlignTopAndGroup"
                    PTR.AlignTopAndGroup()
                Case "ObjectFlipHorizontal"
                    ' Flips pass an MsoFlipCmd, and the two rotate cases pass a signed angle: -90
                    ' for ObjectRotateLeft90 and 90 for ObjectRotateGallery.
                    CoreShapeTools.FlipShape(Office.MsoFlipCmd.msoFlipHorizontal)
                Case "ObjectFlipVertical"
                    CoreShapeTools.FlipShape(Office.MsoFlipCmd.msoFlipVertical)
                Case "ObjectRotateLeft90"
                    CoreShapeTools.RotateIt(-90)
                Case "ObjectRotateGallery"
                    CoreShapeTools.RotateIt(90)
                Case "ShapeRectangle", "ShapeOval", "ShapeStraightConnectorArrow", "ShapeStraightConnector", "ShapeRightArrow", "TextBoxInsert", "ShapeStar", "ShapeRightBrace", "ShapeRoundedRectangle", "ShapeRoundedRectangularCallout", "ShapeIsoscelesTriangle", "ShapeElbowConnector", "ShapeElbowConnectorArrow", "ShapeDownArrow", "ShapeLeftBrace"
                    ' The flag is set before the built-in insert command runs.
                    justRanInsertShapeCommand = True
                    ' Because the built-in insert runs through RunRibbonCommand, TextBoxInsert
                    ' gets that method's horizontal text box and rectangle fallbacks if the first
                    ' command throws.
                    RunRibbonCommand(senderId, True, False)
                Case "ShapeChevron"
                    ' These shapes are inserted by the add-in's own InsertShape with a fixed
                    ' MsoAutoShapeType rather than by a built-in command, and
                    ' justRanInsertShapeCommand is not set for them.
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeChevron)
                Case "HandDrawnCircleRed", "HandDrawnCircleOrange", "HandDrawnCircleYellow", "HandDrawnCircleGreen"
                    ' The hand-drawn circle ids are passed to the status indicator method, as is
                    ' the arrow and symbol group further down.
                    CustomShapes.InsertStatusIndicator(senderId)
                Case "ShapePentagon"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapePentagon)
                Case "ShapeRightTriangle"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeRightTriangle)
                Case "ShapeLineCallout1"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeLineCallout1)
                Case "ShapeLineCallout2"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeLineCallout2)
                Case "ShapeLineCallout3"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeLineCallout3)
                Case "ShapeLineCallout4"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeLineCallout4)
                Case "ShapeCloudCallout"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeCloudCallout)
                Case "ShapeOvalCallout"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeOvalCallout)
                Case "ShapeRectangularCallout"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeRectangularCallout)
                Case "InsertRoundedRectangularCallout"
                    coreShapeTools.InsertShape(Office.MsoAutoShapeType.msoShapeRoundedRectangularCallout)
                Case "Agenda", "Agenda_GroupMeetingsToolAppointmentShow"
                    ' A new AgendaBuilder is created for each call and is held only in this local.
                    Dim builder As New AgendaBuilder
                    builder.Run()
                Case "ObjectsGroup"
                    GroupShapes()
                Case "ObjectsUngroup"
                    UngroupShapes()
                Case "ObjectsRegroup"
                    RegroupShapes()
                Case "GroupRows"
                    ' GroupRowCol takes True for rows and False for columns.
                    GroupRowCol(True)
                Case "GroupColumns"
                    GroupRowCol(False)
                Case "ShapeSlice"
                    ' Slice and Multiply take no arguments and act on whatever the methods
                    ' themselves read.
                    Slice()
                Case "ShapeMultiply"
                    Multiply()
                Case "BlackAndWhiteGrayscale"
                    PTR.SetGreyscale()
                Case "ToggleDashedBorders"
                    PTR.SetLineFormat(PTRibbon.LineType.ToggleDash)
                Case "ResizeShape"
                    ' The three resize ids differ only in the number passed to Rescale: 0, 91 and
                    ' 110.
                    PTR.Rescale(0)
                Case "ResizeShapeSmaller"
                    PTR.Rescale(91)
                Case "ResizeShapeLarger"
                    PTR.Rescale(110)
                Case "SendToAppendix"
                    PTR.SendToAppendix()
'Margins taskpage
                Case "MarginsToggle"
                    ' The toggle and the custom-margin dialog receive the colour tools object. The
                    ' preset cases pass only a name.
                    MarginsLogic.ToggleMargins(coreColorTools)
                Case "MarginsNone"
                    ' Each preset passes a name equal to its case id. MarginsReapply below passes
                    ' the name stored in MarginsLastUsed instead.
                    MarginsLogic.SetMargins("MarginsNone")
                Case "MarginsNarrow"
                    MarginsLogic.SetMargins("MarginsNarrow")
                Case "MarginsNormal"
                    MarginsLogic.SetMargins("MarginsNormal")
                Case "MarginsWide"
                    MarginsLogic.SetMargins("MarginsWide")
                Case "MarginsCustom"
                    MarginsLogic.SetMargins("MarginsCustom")
                Case "CustomMarginsDialog", "MarginsCustomDialog"
                    MarginsLogic.SetCustomMargins(coreColorTools)
                Case "MarginsReapply"
                    MarginsLogic.SetMargins(My.Settings.MarginsLastUsed)
'Harvey balls
                Case "OpenSettings"
                    ' OpenSettings opens the configuration form on the shape margins tab.
                    ' HarveyBallConfig, StatusConfig and the other Configure cases open it on
                    ' their own tabs.
                    PTR.ShowConfigForm(Config.Tabs.ShapeMargins, False)
                Case "LineWeightIncrease"
                    ' Line weight changes go through SetLineFormat with a LineType, as does the
                    ' dashed border toggle above.
                    PTR.SetLineFormat(PTRibbon.LineType.WeightInc)
                Case "LineWeightDecrease"
                    PTR.SetLineFormat(PTRibbon.LineType.WeightDec)
                Case "HarveyBall00", "HarveyBall25", "HarveyBall50", "HarveyBall75", "HarveyBall100", "HarveyBall75mirror", "HarveyBall50mirror", "HarveyBall25mirror", "HarveyBall50top", "HarveyBall50bottom", "HarveyBallCustom", "HarveyBallAll"
                    ' Every Harvey ball id goes to the same method with the id itself and Nothing
                    ' as the second argument.
                    CustomShapes.InsertHarveyBall(senderId, Nothing)
                Case "HarveyBallToggle"
                    QuaveVan.CustomShapes.HarveyBallCycle()
                Case "ToggleShape"
                    CustomShapes.ToggleShape()
                Case "HarveyBallReapply"
                    ' The stored id is run through the whole method again as a separate command.
                    ' This outer call then stores "HarveyBallReapply" as the last command.
                    ButtonActions(My.Settings.ShapeFormatLastHarveyBall, Nothing, False, False, Nothing, False)
                Case "HarveyBallConfig"
                    PTR.ShowConfigForm(Config.Tabs.HarveyBalls, False)
                    ' As with the status-indicator cases below, this value is replaced at the end
                    ' of the method by fullSenderId, because controlDetails stays False.
                    Addin.LastPPPCommand = senderId
'Status indicators
                Case "StatusConfig", "ColorBoldTextConfig"
                    PTR.ShowConfigForm(Config.Tabs.ColorDefaults, False)
                Case "Arrow1", "Arrow2", "Arrow3", "Arrow4", "Arrow5", "Tick", "Cross", "Plus", "Minus",
                        "CircleAmber", "CircleGreen", "CircleRed"
                    CustomShapes.InsertStatusIndicator(senderId)
                    ' These status-indicator cases store senderId. The end of the method then
                    ' stores fullSenderId, which differs only when control components were split
                    ' off.
                    Addin.LastPPPCommand = senderId
                Case "ArrowReapply"
                    ' ArrowReapply inserts whatever shape id is stored in LastArrowShapeUsed,
                    ' without checking it first.
                    CustomShapes.InsertStatusIndicator(My.Settings.LastArrowShapeUsed)
                    Addin.LastPPPCommand = senderId
'Tables
                Case "SortTableChangeBackgroundFormat"
                    ToggleFormatPreserve()
                Case "SortTableReSortExistingCriteria"
                    ' The sort cases differ only in these three flags. This re-sort case is the
                    ' only one that passes True as the third flag, and the add-secondary cases
                    ' pass True as the second.
                    SortTableBasedOnSelectedColumns(True, True, True)
                Case "SortTableBasedBasedOnSelectionAscending", "SortTableAscending"
                    SortTableBasedOnSelectedColumns(True, False, False)
                Case "SortTableBasedBasedOnSelectionDescending", "SortTableDescending"
                    SortTableBasedOnSelectedColumns(False, False, False)
                Case "SortTableAddSecondaryColumnAscending"
                    SortTableBasedOnSelectedColumns(True, True, False)
                Case "SortTableAddSecondaryColumnDescending"
                    SortTableBasedOnSelectedColumns(False, True, False)
                Case "SwapTableRowWithFormattingUp"
                    ' Rows are swapped with True or False for the two directions, and the Left and
                    ' Right ids swap columns instead.
                    SwapSelectedTableRowWithFormatting(True)
                Case "SwapTableRowWithFormattingDown"
                    SwapSelectedTableRowWithFormatting(False)
                Case "SwapTableRowWithFormattingLeft"
                    SwapSelectedTableColumnWithFormatting(True)
                Case "SwapTableRowWithFormattingRight"
                    SwapSelectedTableColumnWithFormatting(False)
                Case "ConvertTextBoxToTable"
                    ConvertTextBoxToTable()
                Case "RowGaps"
                    ' RowGaps passes Nothing and -1 cast to CheckState, which is not one of that
                    ' enum's defined members. ColGaps passes only Nothing.
                    SetRowGaps(Nothing, CType(-1, System.Windows.Forms.CheckState))
                Case "ColGaps"
                    SetColGaps(Nothing)
                Case "InsertColumn"
                    ' Only the column insert receives fromMouseClick. The row insert takes just
                    ' the direction flag.
                    InsertColumn(ColumnLocation.Left, fromMouseClick)
                Case "InsertColumnRight"
                    InsertColumn(ColumnLocation.Right, fromMouseClick)
                Case "InsertRowAbove"
                    InsertRow(True)
                Case "InsertRowBelow"
                    InsertRow(False)
                Case "CenterTable"
                    CentreTable()
                Case "OptimiseTableLayout"
                    OptimiseTableLayout()
                Case "EquallyDistribute"
                    ' Ctrl and IsAdminEmail("") must both be True for the flag to be passed as
                    ' True.
                    EquallyDistribute(Hotkeys.IsControlKeyDown(ControlKeys.Any) AndAlso IsAdminEmail(""))
                Case "DefaultFormat"
                    DefaultFormat()
                Case "ExpressFormat", "CustomFormat"
                    ' ExpressFormat and CustomFormat open the same table format window.
                    ShowTableFormatWindow()
                Case "Stripes"
                    ' SetStripes is called with Nothing, so the method receives no explicit stripe
                    ' value.
                    SetStripes(Nothing)
                Case "ImportExcelOrTabularTextToShapes"
                    ' With nothing selected, only a Yes answer creates a new table; No and Cancel
                    ' do nothing. A single selected table receives the paste. Any other selection
                    ' is pasted into the selected shapes.
                    If Appl.ActiveWindow.Selection.ShapeCount < 1 Then
                        If vbYes = MyMsgBox("No shapes/tables selected to paste Excel/tabular content into." & vbCrLf & vbCrLf & "Do you wish to import into new PowerPoint table?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "", False, False) Then
                            PTR.PasteClipboardAsTable(fromMouseClick)
                        End If
                    ElseIf Appl.ActiveWindow.Selection.ShapeCount = 1 AndAlso Appl.ActiveWindow.Selection.ShapeRange.Item(1).HasTable Then
                        ' ShapeCount is 1 on this branch, so Item(1) is the only selected shape,
                        ' and HasTable tells a table apart from any other shape.
                        PTR.PasteClipboardAsTable(fromMouseClick)
                    Else
                        QuaveVan.Features.ConvertTable.PasteClipboardToShapes()
                    End If
                Case "ExportShapesTabularTextToExcel"
                    ' The three export ids write to the clipboard: tab-separated text, text only,
                    ' or text with background.
                    QuaveVan.Features.ConvertTable.CopyShapesToClipboardAsTSV()
                Case "ExportShapesTextOnly"
                    QuaveVan.Features.ConvertTable.CopyShapesToClipboard(False)
                Case "ExportShapesTextAndBackground"
                    QuaveVan.Features.ConvertTable.CopyShapesToClipboard(True)
                Case "GroupTable"
                    QuaveVan.Features.ConvertTable.ConvertShapesToTable()
                Case "UnGroupTable", "UnGroupTable2", "UnGroupTable3"
                    ' All three ungroup ids convert the selected table back to shapes.
                    QuaveVan.Features.ConvertTable.ConvertTableToShapes()
                Case "LockShapes", "LockShapesSM", "LockShapesDirect", "LockShapesDirectSM"
                    ' Every lock id, with or without the SM or Direct suffix, calls the same
                    ' method with PTR.app. The remove ids call UnlockSelectedSlide.
                    ShapeLocker.LockSelectedShapes(PTR.app)
                Case "LockShapesRemove", "LockShapesRemoveSM"
                    ShapeLocker.UnlockSelectedSlide(PTR.app)
'Charts
                Case "marimekko", "marimekko2", "marimekko3", "waterfall", "waterfall2", "waterfall3"
                    ' The chart id itself is passed, so runAction picks the chart variant from it.
                    coreChartTools.runAction(senderId)
                Case "scott"
                Case "resetChart"
                    ' resetChart resets the location of the chart's source data.
                    coreChartTools.resetSourceDataLocation()
'Other copy and paste
                Case "PasteDataAsATable", "ContextMenuTableButtonPasteTableWithSourceFormatting",
                    "ContextMenuTableWholeButtonPasteTableWithSourceFormatting", "ContextMenuTextEditButtonPasteTableWithSourceFormatting",
                     "ContextMenuFrameButtonPasteTableWithSourceFormatting", "ContextMenuShapeButtonPasteTableWithSourceFormatting"
                    ' All of these paste ids share one handler and pass fromMouseClick, as the
                    ' ImportExcel case does for its table branches.
                    PTR.PasteClipboardAsTable(fromMouseClick)
                Case "CreateMiniSlide"
                    CreateMiniSlide()
                Case "CreateSummarySlidesFromSelectedLeadins"
                    PTR.CreateSummarySlidesFromSelectedLeadins()
                Case "AddStamp1"
                    ' Each stamp slot invalidates its own control only when AddStamp returns True.
                    ' The literal id equals senderId except perhaps in case.
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp1) Then _
                        InvalidateControlWrapper("AddStamp1")
                Case "AddStamp2"
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp2) Then _
                        InvalidateControlWrapper("AddStamp2")
                Case "AddStamp3"
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp3) Then _
                        InvalidateControlWrapper("AddStamp3")
                Case "AddStamp4"
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp4) Then _
                        InvalidateControlWrapper("AddStamp4")
                Case "AddStamp5"
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp5) Then _
                        InvalidateControlWrapper("AddStamp5")
                Case "AddStamp6"
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp6) Then _
                        InvalidateControlWrapper("AddStamp6")
                Case "AddStamp7"
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp7) Then _
                        InvalidateControlWrapper("AddStamp7")
                Case "AddStamp8"
                    If PTR.AddStamp(RibbonIcon.Icon.Stamp8) Then _
                        InvalidateControlWrapper("AddStamp8")

                Case "DeleteStamp"
                    ' DeleteStamp calls DeleteStamps with no arguments.
                    PTR.DeleteStamps()
                Case "ConfigureStamps"
                    PTR.ShowConfigForm(Config.Tabs.Stamp, False)
                Case "AddStickyNote", "AddStickyNote2", "AddStickyNote3", "AddStickyNote4", "AddStickyNote5", "AddStickyNote6",
                         "AddStickyNote1a", "AddStickyNote2a", "AddStickyNote3a", "AddStickyNote4a", "AddStickyNote5a", "AddStickyNote6a"
                    ' The sticky note id itself is passed, so the variant is chosen inside Add.
                    StickyNote.Add(senderId)
                Case "FindPreviousStickyNote"
                    ' Find takes two flags. The delete case passes True first, and previous and
                    ' next differ only in the second flag.
                    StickyNote.Find(False, False)
                Case "FindNextStickyNote"
                    StickyNote.Find(False, True)
                Case "DeleteStickyNote"
                    StickyNote.Find(True, True)
                Case "ConfigureStickyNotes"
                    PTR.ShowConfigForm(Config.Tabs.StickyNote, False)
                Case "ConfigureNFZ"
                    PTR.ShowConfigForm(Config.Tabs.NoFlyZone, False)
                Case "ConfigureAutoFooter",
                        "ConfigureAutoFooterRibbonInsert"
                    PTR.ShowConfigForm(Config.Tabs.AutoFooter, False)
                Case "SetLanguageAll"
                    ' Exit Try leaves the outer Try, not just this Case. The LastPPPCommand update
                    ' and the upgrade prompt are skipped, but the timing is still recorded.
                    If Not (CheckWindowIsOpen(False, True, False)) Then Exit Try

                    ' Each language case passes the active presentation's DefaultLanguageID. Only
                    ' the slide variant passes an extra True.
                    coreShapeTools.ChangePresentationProofingLanguage(Appl.ActivePresentation.DefaultLanguageID)
                Case "SetLanguageSelected"
                    If Not (CheckWindowIsOpen(False, True, False)) Then Exit Try

                    coreShapeTools.ChangeSelectionProofingLanguage(Appl.ActivePresentation.DefaultLanguageID)
                Case "SetLanguageSlide", "SetLanguageSlide2"
                    If Not (CheckWindowIsOpen(False, True, False)) Then Exit Try

                    coreShapeTools.ChangeCurrentSlideProofingLanguage(Appl.ActivePresentation.DefaultLanguageID, True)
                Case "SetFilename"
                    PTR.SetFilename()
                Case "SelectFilenameTaggedSlides"
                    PTR.SelectFilenameTaggedSlides()
                Case "SlideNumbering", "SlideNumberingRibbonInsert", "SlideNumberingMenuThumbnail", "SlideNumberingMenuSlideSorter"
                    ' All four numbering ids, from the ribbon, the thumbnail menu and the slide
                    ' sorter menu, open the same page numbering view.
                    PTR.ShowPageNumbering()
                Case "SlideNumberingMenuAgendaAddCover"
                    AddCoverTemplate()
                Case "SlideNumberingMenuAgendaAddDivider"
                    AddDividerTemplate()
                Case "FooterUpdate", "FooterUpdateRibbonInsert"
                    If Not (CheckWindowIsOpen(False, True, False)) Then Exit Try

                    ' A call that does not pass isPressed, such as one from a shortcut, uses the
                    ' default False. That switches AutoUpdate off before Update runs.
                    FooterFileName.AutoUpdate = isPressed
                    ' Update is called with False after AutoUpdate has been set from isPressed.
                    FooterFileName.Update(False)
                Case "FormatTitle"
                    PTR.FormatTitle()
                Case "ReleaseNotes"
                    ' The release notes page is opened with the fixed key "help".
                    PTR.OpenReleaseNotesWebpage("help")
                Case "OpenOverview"
                    PTR.OpenOverview()
                Case "GetHelp"
                    PTR.GetHelp()
                Case "GetStarted"
                    PTR.GetStarted()
                Case "OpenDemo"
                    PTR.OpenDemo()
                Case "ReferFriend"
                    PTR.ReferFriend()
                Case "WatchDemo"
                    PTR.OpenTrainingVideo()
                Case "ClearLicense"
                    ' ClearLicense is called with True.
                    PTR.ClearLicense(True)
                Case "SendFeedback"
                    PTR.SendFeedback()
                Case "ShowConfigForm", "ShowConfigForm2"
                    ' The General tab is opened with True as the second argument, while the other
                    ' ShowConfigForm calls here pass False.
                    PTR.ShowConfigForm(Config.Tabs.General, True)
                Case "ShowLicenceWindow"
                    PTR.ShowLicenceWindow()
                Case "RelaunchRequired"
                    ' The release window opens with the "relaunchicon" key, and the relaunch
                    ' control is invalidated afterwards.
                    PTR.ShowReleaseWindow("relaunchicon", True, True)
                    InvalidateControlWrapper("RelaunchRequired")
                Case "Purchase", "PurchaseFull"
                    ' The purchase page is opened with fixed keys for both ids.
                    OpenPurchasePage("purchaseextensionorusers", "", "", "extend")
                Case "OpenAbout"
                    PTR.OpenAbout()
                Case "CheckVersion"
                    ' The update check passes True for all three flags and an empty last argument.
                    PTR.CheckForUpdates(True, True, True, "")
                Case "CheckLicense"
                    ' The licence check passes a fixed reason text, and the whole ribbon is
                    ' invalidated after it.
                    CheckForLicenceValidity(True, True, "", "User checked for extension", False, False)
                    InvalidateWrapper()
                Case "CheckCorpGallery"
                    ' The corporate gallery check is called with True for both flags.
                    GalleryControl.cg.RunCorporateGalleryCheck(True, True)
                Case "SwitchAddinVersion"
                    PTR.SwitchAddinVersion()
                Case "Upgrade"
                    PTR.Upgrade()
'Listbox selected
                Case "ColorFill", "ColorOutline", "ColorFont"
                    ' controlComponents must be a colour string that WPF ColorConverter accepts,
                    ' such as "#FF0000". Any other value throws, and the outer catch logs the
                    ' error. Holding either Ctrl key sets the last argument.
                    ChangeColorById(senderId, controlComponents)
                Case "AssignColorPaletteAsPresentationTheme"
                    ' The slide passed is read from the current selection with
                    ' GetSelectedSlide(False).
                    QuaveVan.Features.Colors.ColorHelper.AssignColorPaletteAsColorThemeForCurrentPresentation(Appl.ActiveWindow.Selection.GetSelectedSlide(False))
                Case "AddShapesWithAllColorTintsAndShades"
                    QuaveVan.Features.Colors.ColorHelper.AddShapesWithAllColorTintsAndShades()
                Case "CycleAccentColor"
                    coreColorTools.CycleAccentColor()
                Case "SlideFlipShapeLocation"
                    ' Shape location is flipped for the current slide with False, and for all
                    ' slides with True. The image and text variants pass False.
                    SlideFlip.Flip(SlideFlip.FlipType.ShapeLocation, False)
                Case "SlideFlipAll"
                    SlideFlip.Flip(SlideFlip.FlipType.ShapeLocation, True)
                Case "SlideFlipImageMirror"
                    SlideFlip.Flip(SlideFlip.FlipType.ImageDirection, False)
                Case "SlideFlipTextDirection"
                    SlideFlip.Flip(SlideFlip.FlipType.TextDirection, False)
                Case "SelectShapeUpAbove"
                    ' Relative selection passes one SlideFlip.Direction per id.
                    SlideFlip.SelectRelativeShape(SlideFlip.Direction.Up)
                Case "SelectShapeDownBelow"
                    SlideFlip.SelectRelativeShape(SlideFlip.Direction.Down)
                Case "SelectShapeLeft"
                    SlideFlip.SelectRelativeShape(SlideFlip.Direction.Left)
                Case "SelectShapeRight"
                    SlideFlip.SelectRelativeShape(SlideFlip.Direction.Right)
                Case "EditShortcuts"
                    Hotkeys.EditShortcuts()
                Case "ShowShortcutConfig", "ShowShortcutConfig2"
                    PTR.ShowConfigForm(Config.Tabs.KeyboardShortcuts, False)
                Case "EnableMcKShortcuts"
                    ' The inverse of the current Config flag is passed, so each click asks to
                    ' switch that shortcut set to the other state.
                    PromptMckShortcuts(Not (Config.McKinseyKeys), True)
                Case "EnableBainShortcuts"
                    PromptBainShortcuts(Not (Config.BainKeys), True)
                Case "ShowShortcutOutput"
                    ' DisplayKeyMappingsSlide is called with True.
                    DisplayKeyMappingsSlide(True)
                Case "ShortcutHelp"
                    PTR.ShowHotKeysForm(False)
                Case "TabQuaveVan"
                    ' The add-in's own tab is activated by its id through the ribbon object.
                    PTRibbon.myRibbon.ActivateTab("TabQuaveVan")
                Case Else
                    Try
                        ' The first test throws for ids shorter than three characters. An id that
                        ' starts with "Tab" but is shorter than five characters throws at the
                        ' second test. The catch below logs these at DEBUG and nothing runs. Ids
                        ' starting with "Table" are kept out of the tab branch.
                        If fullSenderId.Substring(0, 3) = "Tab" AndAlso
                        fullSenderId.Substring(0, 5) <> "Table" AndAlso
                        fullSenderId.Substring(3, 1) = UCase(fullSenderId.Substring(3, 1)) Then
                            'Need this in case an 'unknown' tab is clicked.
                            PTRibbon.myRibbon.ActivateTabMso(senderId)
                        ElseIf fullSenderId = "RedoOrRepeat" AndAlso Addin.LastPPPCommand <> "" Then
                            ' The replay is a full recursive call. It counts, resets painters,
                            ' splits and records time for the stored command as if it were new,
                            ' and it leaves LastCommand holding the replayed id. The inner call
                            ' stores the replayed id again, and the flag set next keeps this outer
                            ' call from storing anything.
                            ButtonActions(Addin.LastPPPCommand, Nothing, False, False, Nothing, False)
                            controlDetails = True
                        Else
                            'Run internal Office command
                            Try
                                ' These built-in commands need an open window. Exit Try here
                                ' leaves only the inner Try, so the command does not run and the
                                ' Finally still clears CommandInProgress.
                                Select Case fullSenderId
                                    Case "PictureCrop", "PicturesCompress", "FontSizeIncrease", "FontSizeDecrease"
                                        If Not (CheckWindowIsOpen(False, True, False)) Then Exit Try
                                    Case Else
                                        'do not need to check
                                End Select
                                ' Nothing runs, and no message appears, if interception is
                                ' switched off or Office reports the command as disabled. Any
                                ' exception from the lookup or the execution is caught below and
                                ' shown as "not available".
                                If CommandInterceptAllowed AndAlso (Appl.CommandBars.GetEnabledMso(fullSenderId)) Then
                                    ' While this is set, a nested ButtonActions call skips
                                    ' UpdateFunctionCount (see the check near the top). The
                                    ' Finally below clears it on every path out of this block,
                                    ' including Exit Try.
                                    CommandInProgress = True
                                    ' This toggle is switched through UI Automation rather than
                                    ' ExecuteMso. The search covers every descendant of the active
                                    ' window and matches on AutomationId. If no element is found,
                                    ' nothing happens. If the element has no toggle pattern,
                                    ' GetCurrentPattern throws and the user sees the "not
                                    ' available" message.
                                    If fullSenderId = "InkHighlighter" Then
                                        'https://stackoverflow.com/questions/12167588/checkbox-in-dropdown-menu-c-sharp-cad
                                        ToggleInkHighlighter()
                                    Else
                                        'Loose use of fullSenderID if called by hotkey (in absense of sender)
                                        Appl.CommandBars.ExecuteMso(fullSenderId)
                                    End If
                                    ' After a built-in command, the add-in's last command is
                                    ' cleared so RedoOrRepeat does not replay an older add-in
                                    ' command. Setting controlDetails stops the end of the method
                                    ' from storing this id again.
                                    If fullSenderId <> "RedoOrRepeat" Then
                                        Addin.LastPPPCommand = ""
                                        controlDetails = True
                                    End If
                                End If
                            Catch ex As Exception
                                ' This catch handles any failure of the lookup or the command, so
                                ' the DEBUG log in the enclosing catch is not written for those
                                ' failures.
                                MyMsgBox(fullSenderId & " - command not available", MsgBoxStyle.Information, "", False, False)
                            Finally
                                CommandInProgress = False
                            End Try
                        End If
                    Catch ex As Exception
                        ' Failures in the fallback branch are logged at DEBUG level, not as
                        ' errors.
                        SaveLog("DEBUG", LogType.Connect, "ButtonAction " & fullSenderId & " " & ex.ToString, False)
                    End Try
            End Select
            ' From here on the code runs for every case except the Exit Try cases and the early
            ' return above.
            WriteDebugDetailed("ButtonActions - End select")
            ' The full id, including any control components, is stored so that RedoOrRepeat
            ' replays exactly the same command. RedoOrRepeat itself is never stored, so replaying
            ' cannot point at itself.
            If controlDetails = False And fullSenderId <> "RedoOrRepeat" Then
                Addin.LastPPPCommand = fullSenderId
            End If
            ' RelaunchRequired is excluded because that case has already shown the release window.
            If My.Settings.upgradePending AndAlso My.Settings.displayUpgradePopup AndAlso senderId <> "RelaunchRequired" Then
                ' The release window opens with the "actionprompt" key after the command has run,
                ' so it appears on top of the command's result.
                PTR.ShowReleaseWindow("actionprompt", True, True)
            End If

            ' This point is reached only when no exception occurred.
            WriteDebugDetailed("ButtonActions - Final End if")
        Catch ex As Exception
            ' Clearing LastCommand means the next command will never equal it. So an active sticky
            ' or multi painter is always reset on the next call after a failure.
            SaveLog("ERROR", LogType.LogError, $"ButtonActions {fullSenderId}: {ex.ToString}", False)
            LastCommand = ""
        End Try

        ' Reached on both the success path and after the catch, but not after the early return for
        ' the shortcut dialog.
        WriteDebugDetailed("ButtonActions - End Try")

        ' The key is the method name plus the id, for example "ButtonActions-AlignLeft". It is
        ' recorded after a caught exception too, but not after the early return for the shortcut
        ' mapping dialog.
        Painter.PerfMonitor.AddTime($"{System.Reflection.MethodBase.GetCurrentMethod().Name}-{fullSenderId}",
                                    sw.ElapsedMilliseconds)
        ' The performance record is written before the result is returned.
        WriteDebugDetailed("ButtonActions - Performance track complete")
        ' Returning the function-name variable here gives the same value an implicit return would:
        ' True unless the indent handler or an early failure set it otherwise.
        Return ButtonActions
    End Function

    ''' <summary>
    ''' The WPF (colour, keyboard) and UI Automation parts of ButtonActions stand in methods of their
    ''' own, so ButtonActions itself still runs where those libraries are missing.
    ''' </summary>
    Private Shared Sub ChangeColorById(senderId As String, controlComponents As String)
        ' ChangeColorInfoCode maps the sender id to a code. ConvertFromString turns the colour
        ' text into an Object, which is converted when assigned to Color. Ctrl is read through WPF
        ' Keyboard, not Hotkeys.
        coreColorTools.ChangeColor(New GUI.ChangeColorInfo(CoreColorTools.ChangeColorInfoCode(senderId), New GUI.PaletteItem With {.Color = System.Windows.Media.ColorConverter.ConvertFromString(controlComponents)}), (System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.LeftCtrl) Or System.Windows.Input.Keyboard.IsKeyDown(System.Windows.Input.Key.RightCtrl)))
    End Sub

    Private Shared Sub ShowReplaceFonts()
        ' A new dialog is created on each call with the application object and shown with
        ' ShowDialog.
        Dim rf = New ReplaceFont(Appl)
        rf.ShowDialog()
    End Sub

    Private Shared Sub ToggleInkHighlighter()
        ' The search starts at the automation element for the window handle returned by
        ' GetActiveWindowHwnd.
        Dim inkHighlighterToggle As AutomationElement = AutomationElement.FromHandle(CommonBL.GetActiveWindowHwnd())
        Dim toogleCondition = New PropertyCondition(AutomationElement.AutomationIdProperty, "InkHighlighter")
        ' FindFirst searches the whole subtree below that element and returns the first element
        ' whose AutomationId matches, or Nothing when none does.
        Dim inkHighlighterElement As AutomationElement = inkHighlighterToggle.FindFirst(TreeScope.Descendants, toogleCondition)
        If inkHighlighterElement IsNot Nothing Then
            ' GetCurrentPattern returns an Object, so CType casts it to TogglePattern. Toggle then
            ' flips the control whatever state it is in.
            Dim inkToggle = CType(inkHighlighterElement.GetCurrentPattern(TogglePattern.Pattern), TogglePattern)
            inkToggle.Toggle()
        End If
    End Sub

#End Region

End Class
