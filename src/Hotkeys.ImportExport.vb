' Builds the default shortcut table and moves the shortcut set between its in-memory dictionaries,
' the saved settings text and a config file. ResetShortcutCodes registers the default actions
' through Hotkeys.Add, optionally asking first whether existing key codes should give way to the
' defaults, and then loads extra codes. Load and ImportShortcuts replace the shared
' shortcutsByAction and shortcutsByKeyCode dictionaries, from settings or from a file, while
' GetShortcutsFromFile only reads a file and returns the result. ExportAsync hands saving to a
' background worker and, through a lock-guarded flag, queues at most one follow-up save when
' called during a run. Option Compare Text makes string comparisons with = in this file
' case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO

Partial Public Class Hotkeys

    ''' <summary>
    ''' Registers the built-in actions in a fixed order, then the colour-font entries, then the
    ''' extra codes from LoadAdditonalCodes. With showMsg False no question is asked and the key
    ''' codes are added as defaults.
    ''' </summary>
    Protected Friend Shared Sub ResetShortcutCodes(Optional showMsg As Boolean = True)
        Try

            ' Stays True unless key codes already exist, showMsg is True and the user answers No.
            ' Example: with 12 existing key codes and a No answer, every keyed entry below is
            ' added with False; with an empty dictionary no question is asked and the flag stays
            ' True.
            Dim IsDefaultShortcuts As Boolean = True
            If shortcutsByKeyCode.Count > 0 Then
                If showMsg Then
                    Dim Msg = "Do you wish to revert your " & shortcutsByKeyCode.Count & " " + CommonBL.ProductName + " shortcut keys back to default shortcuts?"
                    ' Only No changes the flag; Yes, or any other result, leaves it True.
                    Select Case CommonBL.MyMsgBox(Msg, MsgBoxStyle.YesNo)
                        Case MsgBoxResult.No
                            IsDefaultShortcuts = False
                    End Select
                End If
            End If

            'Show the Ribbon tab of QuaveVan
            Hotkeys.Add(New Shortcut(False, True, False, Keys.P, "TabQuaveVan"), , , IsDefaultShortcuts)

            'Common group
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SelectionPaneToggle", True))
            ' Entries like this pass 0, which is Keys.None, as the key and omit Add's later
            ' arguments, so they take Add's own defaults; only entries with a real key are given
            ' IsDefaultShortcuts.
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ShowClipboardToggle", True))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "GuidesToggle"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectFormatDialog", True))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ChartInsert", True))

            'Color Group
            Hotkeys.Add(New Shortcut(True, True, True, Keys.H, "SameHeight"), , , IsDefaultShortcuts)
            ' A letter can serve several actions when the three leading flags differ. L is used
            ' with True, True, True for ObjectsAlignLeft, with True, False, False for AlignLeft
            ' and with False, True, True for ShapeStraightConnector.
            Hotkeys.Add(New Shortcut(True, True, True, Keys.W, "SameWidth"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.D7, "SameHeightWidth"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.OemQuestion, "ResizeShape"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.J, "ResizeShapeSmaller"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.K, "ResizeShapeLarger"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(True, True, True, Keys.S, "Swap"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Oemtilde, "SwapHorizontal"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.D1, "SwapVertical"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(True, True, True, Keys.L, "ObjectsAlignLeft"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.E, "ObjectsAlignCenterHorizontal"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.R, "ObjectsAlignRight"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.T, "ObjectsAlignTop"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.M, "ObjectsAlignMiddleVertical"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.B, "ObjectsAlignBottom"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(False, False, False, 0, "SameAngle"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "BlackAndWhiteGrayscale"))

            'Shape Group (Rotate and flip
            Hotkeys.Add(New Shortcut(False, False, False, 0, "MarginsToggle"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "CustomMarginsDialog"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "OpenSettings"))

            'Format Painter group
            Hotkeys.Add(New Shortcut(True, True, True, Keys.D3, "SameColor"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Z, "SameSize"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SameAttributes"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "VerticalSpacingEqual"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "HorizontalSpacingEqual"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "StackVertical"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "StackHorizontal"))

            Hotkeys.Add(New Shortcut(True, True, True, Keys.Up, "VerticalSpacingIncrease"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Down, "VerticalSpacingDecrease"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectsLockTop"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectsLockMiddleVertical"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectsLockBottom"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "HorizontalSpacingIncrease"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "HorizontalSpacingDecrease"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectsLockLeft"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectsLockCenterHorizontal"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectsLockRight"))

            'Rotate and flip (PowerPoint 2016)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.O, "ObjectFlipHorizontal"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.I, "ObjectFlipVertical"), , , IsDefaultShortcuts)
            ' OemPeriod and Oemcomma are the period and comma keys; with True, True, True they
            ' differ from the True, False, True period and comma pair used for font size further
            ' down.
            Hotkeys.Add(New Shortcut(True, True, True, Keys.OemPeriod, "ObjectRotateGallery"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Oemcomma, "ObjectRotateLeft90"), , , IsDefaultShortcuts)

            'Objects group
            Hotkeys.Add(New Shortcut(True, True, True, Keys.A, "SendToAppendix"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(False, True, False, Keys.C, "RememberPosition"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, False, Keys.V, "SetPosition"), , , IsDefaultShortcuts)
            ' OemOpenBrackets and OemCloseBrackets are the [ and ] keys on a US layout.
            Hotkeys.Add(New Shortcut(True, False, True, Keys.OemOpenBrackets, "ObjectBringToFront"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, True, Keys.OemCloseBrackets, "ObjectSendToBack"), , , IsDefaultShortcuts)

            'Group and ungroup
            Hotkeys.Add(New Shortcut(True, False, False, Keys.G, "ObjectsGroup", True), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, True, Keys.J, "ObjectsRegroup", True), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, True, Keys.G, "ObjectsUngroup"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(False, True, True, Keys.X, "TextBoxInsert"), , , IsDefaultShortcuts)

            'Shapes
            Hotkeys.Add(New Shortcut(False, True, True, Keys.R, "ShapeRectangle"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, True, Keys.O, "ShapeOval"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, True, Keys.L, "ShapeStraightConnector"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, True, Keys.A, "ShapeStraightConnectorArrow"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, True, Keys.I, "ShapeRightArrow"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, True, Keys.B, "ShapeRightBrace"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, True, Keys.S, "ShapeStar"), , , IsDefaultShortcuts)

            'Shape outline
            Hotkeys.Add(New Shortcut(False, False, False, 0, "LineWeightIncrease"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "LineWeightDecrease"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ToggleDashedBorders"))

            'Set bullets 1,2,3
            Hotkeys.Add(New Shortcut(True, True, True, Keys.F1, "SetBullets1"), , , IsDefaultShortcuts)
            ' The function keys here use all three flags; F3 recurs for ChangeCase further down
            ' with only the third flag set, which keeps the two combinations apart.
            Hotkeys.Add(New Shortcut(True, True, True, Keys.F2, "SetBullets2"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.F3, "SetBullets3"), , , IsDefaultShortcuts)

            'Automatic numbers as bullets / Roman numbers 
            Hotkeys.Add(New Shortcut(False, False, False, 0, "RememberBullets"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SetTick"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SetCross"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "BulletsAndNumberingBulletsDialog", True))

            'Font
            Hotkeys.Add(New Shortcut(True, False, True, Keys.X, "Strikethrough"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, True, Keys.OemPeriod, "FontSizeIncrease", True), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, True, Keys.Oemcomma, "FontSizeDecrease", True), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(False, False, False, 0, "Font", True))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "FontSize", True))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "FontDialog", True))

            'Text Format
            Hotkeys.Add(New Shortcut(False, True, True, Keys.W, "SetWrapButton"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, False, True, Keys.F3, "ChangeCase", True), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SetFootnotesButton"))
            Hotkeys.Add(New Shortcut(False, True, False, Keys.T, "TextAlignTop"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, False, Keys.M, "TextAlignMiddleVertical"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, True, False, Keys.B, "TextAlignBottom"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, False, Keys.L, "AlignLeft", True), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, False, Keys.E, "AlignCenter", True), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, False, Keys.R, "AlignRight", True), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, False, Keys.OemPeriod, "SetSuperscript"), , , IsDefaultShortcuts)

            'Text
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Add, "MergeText"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Delete, "DeleteText"), , , IsDefaultShortcuts)

            'Insert shape gallery
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ShapeChangeShapeGallery"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ShapesInsertGallery"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ObjectEditShapeMenu"))

            'Outline Weight Gallery
            Hotkeys.Add(New Shortcut(False, False, False, 0, "OutlineWeightGallery"))

            'Harvey Ball
            Hotkeys.Add(New Shortcut(False, False, False, 0, "HarveyBallCustom"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "HarveyBallAll"))

            'Compress Images
            Hotkeys.Add(New Shortcut(False, False, False, 0, "PictureCrop"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "PicturesCompress"))

            'Slide Layout
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SlideLayoutGallery"))

            'Table
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Q, "ConvertTextBoxToTable"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Left, "InsertColumn"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Right, "InsertColumnRight"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Up, "InsertRowAbove"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.Down, "InsertRowBelow"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.C, "MergeCells"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, False, False, 0, "CenterTable"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "EquallyDistribute"))
            Hotkeys.Add(New Shortcut(True, True, True, Keys.U, "OptimiseTableLayout"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ExpressFormat"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "DefaultFormat"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "CustomFormat"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "TableInsertGallery", True))

            'Slides
            Hotkeys.Add(New Shortcut(True, True, False, Keys.M, "AddStickyNote"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, False, Keys.N, "FindNextStickyNote"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, False, False, 0, "DeleteStickyNote"))

            'Invoke VBA code derived from PowerPoint Dictionary 
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SendMailWithSubject"))

            'Save, print, email selection
            Hotkeys.Add(New Shortcut(True, True, True, Keys.V, "SaveSelected"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, True, True, Keys.P, "PrintSelected"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(False, False, False, 0, "MailPdf"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ExportPdf"))

            'Create summary taskpane slide from selected lead-in 
            Hotkeys.Add(New Shortcut(True, True, True, Keys.D, "CreateSummarySlidesFromSelectedLeadins"), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(False, False, False, 0, "CreateMiniSlide"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "FormatTitle"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SetFilename"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SelectFilenameTaggedSlides"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "Camouflage"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "Noflyzone"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "MoveShapesToMultipleSlides"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "RememberPosition"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "SetPosition"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "PaintTableFormat"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "StraightenLinesHorizontal"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "StraightenLinesVertical"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ImportPalette"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ExportPalette"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "LockPalette"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ToggleIconsSize"))
            Hotkeys.Add(New Shortcut(True, False, True, Keys.Tab, "EditShortcuts"), , , IsDefaultShortcuts)

            Hotkeys.Add(New Shortcut(False, False, False, 0, "ShortcutHelp"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ShowShortcutOutput"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "GetHelp"))
            Hotkeys.Add(New Shortcut(False, False, False, 0, "ShowConfigForm"))

            Hotkeys.Add(New Shortcut(False, False, False, 0, "OpenAbout"))

            ' ColorFont is added three times under the same action name. The entries differ only
            ' in key and in the palette color passed through ChangeColorInfo. Here R maps to RGB
            ' 255,0,0, W to 255,255,255 and B to 0,0,0.
            ' A step of its own: where its WPF colours are missing, the codes below still load.
            Try
                ' An exception from the colour entries is caught and logged here, and the method
                ' goes on to the extra codes; colour entries added before the failure stay
                ' registered.
                AddColorFontShortcuts(IsDefaultShortcuts)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End Try

            'Load all additional code which are defined in ColorShapeHotkeys.xaml
            LoadAdditonalCodes(True)
        Catch ex As Exception
            ' Any other failure ends the reset where it happened: earlier entries stay registered
            ' and later ones, including the extra codes, are not added.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The WPF colour step of ResetShortcutCodes, in a method of its own so the other defaults are
    ''' set where WPF is missing.
    ''' </summary>
    Private Shared Sub AddColorFontShortcuts(IsDefaultShortcuts As Boolean)
            ' Each entry passes False as the sixth argument and a font-type ChangeColorInfo as the
            ' seventh; the palette item pairs a display name with a colour built from three bytes
            ' by GetColorFromRgb. An exception stops the remaining entries and reaches the
            ' caller's Try.
            Hotkeys.Add(New Shortcut(True, False, True, Keys.R, "ColorFont", False, New QuaveVan.GUI.ChangeColorInfo(GUI.ChangeColorInfoType.Font, New QuaveVan.GUI.PaletteItem("Red", GUI.PaletteItemType.Standard, QuaveVan.ColorTaskpane.BL.Toolkit.GetColorFromRgb(CByte(255), CByte(0), CByte(0)), False, False))), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, True, Keys.W, "ColorFont", False, New QuaveVan.GUI.ChangeColorInfo(GUI.ChangeColorInfoType.Font, New QuaveVan.GUI.PaletteItem("White", GUI.PaletteItemType.Standard, QuaveVan.ColorTaskpane.BL.Toolkit.GetColorFromRgb(CByte(255), CByte(255), CByte(255)), False, False))), , , IsDefaultShortcuts)
            Hotkeys.Add(New Shortcut(True, False, True, Keys.B, "ColorFont", False, New QuaveVan.GUI.ChangeColorInfo(GUI.ChangeColorInfoType.Font, New QuaveVan.GUI.PaletteItem("Black", GUI.PaletteItemType.Standard, QuaveVan.ColorTaskpane.BL.Toolkit.GetColorFromRgb(CByte(0), CByte(0), CByte(0)), False, False))), , , IsDefaultShortcuts)
    End Sub

    ''' <summary>
    ''' Set when ExportAsync finds a run in progress and cleared when the completion handler starts
    ''' the queued run. It is read and written only inside SyncLock exportHotkeysLock.
    ''' </summary>
    Private Shared exportHotkeysPending As Boolean
    ''' <summary>
    ''' Shared by ExportAsync and the completion handler, so that the busy check and the flag change
    ''' happen as one step; otherwise a completion could fall between them and the queued save would
    ''' be lost.
    ''' </summary>
    Private Shared ReadOnly exportHotkeysLock As New Object

    ''' <summary>
    ''' Does not wait for the save; the lock covers only the busy check and the start or queue step.
    ''' Example: four calls during one run leave a single pending flag, so one more save follows,
    ''' not four.
    ''' </summary>
    Friend Shared Sub ExportAsync()
        ' A call while an export is running requests cancellation of that run and queues a new
        ' one, which starts when the running export completes.
        SyncLock exportHotkeysLock
            If BackgroundWorkerHotkeys.IsBusy Then
                ' Cancellation support is switched on just before CancelAsync, because calling
                ' CancelAsync on a worker without it throws InvalidOperationException.
                BackgroundWorkerHotkeys.WorkerSupportsCancellation = True
                BackgroundWorkerHotkeys.CancelAsync()
                exportHotkeysPending = True
            Else
                ' RunWorkerAsync throws if the worker is busy; the IsBusy check above rules that
                ' out for calls made under this lock.
                BackgroundWorkerHotkeys.RunWorkerAsync()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Runs when a save finishes and starts the queued one, if any. The IsBusy test keeps
    ''' RunWorkerAsync from throwing should another run already be in progress.
    ''' </summary>
    Private Shared Sub BackgroundWorkerShortcuts_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        SyncLock exportHotkeysLock
            If exportHotkeysPending AndAlso Not BackgroundWorkerHotkeys.IsBusy Then
                exportHotkeysPending = False
                BackgroundWorkerHotkeys.RunWorkerAsync()
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Runs on the worker's thread, so SaveAndBackupShortcuts executes off the thread that called
    ''' ExportAsync.
    ''' </summary>
    Private Shared Sub BackgroundWorkerShortcuts_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
        SaveAndBackupShortcuts()
    End Sub


    ''' <summary>
    ''' This method is not used anymore
    ''' </summary>
    Private Shared Sub Save__Unused()
        Try
            Dim o = New Shortcuts With {.KeyCode = shortcutsByKeyCode, .Action = shortcutsByAction}
            My.Settings.shortcutsAsXML = o.Serialize
            Dim str As String = My.Settings.shortcutsAsXML
            CommonBL.MyMsgBox(str, MsgBoxStyle.Information)
            CommonBL.SaveMySettings()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the shortcut set from the shortcutsAsXML setting rather than from a file. Clear runs
    ''' on the old dictionary instances before the fields are repointed, so any code still holding
    ''' those instances sees them empty.
    ''' </summary>
    Friend Shared Sub Load()
        Try
            Dim myShortcuts As New Shortcuts
            ' Both dictionaries are emptied only after the stored text has been read, so if
            ' deserializing throws or yields nothing, the previous set stays in place.
            Dim importedShortcuts As Shortcuts = DeserializeShortcutsFromString(My.Settings.shortcutsAsXML)
            Dim str As String = My.Settings.shortcutsAsXML
            ' A result with either dictionary missing would leave one field Nothing, so such a
            ' result is ignored and both dictionaries stay as they were.
            If importedShortcuts IsNot Nothing AndAlso importedShortcuts.Action IsNot Nothing AndAlso importedShortcuts.KeyCode IsNot Nothing Then
                shortcutsByAction.Clear()
                shortcutsByKeyCode.Clear()
                shortcutsByAction = importedShortcuts.Action
                shortcutsByKeyCode = importedShortcuts.KeyCode
            End If
        Catch ex As Exception
            ' Errors are logged and swallowed; the caller gets no sign that loading failed.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a file into a Shortcuts object without touching the shared dictionaries. An empty path
    ''' means the default config file; the result is Nothing when the file is missing or cannot be
    ''' deserialized, the latter after logging.
    ''' </summary>
    Friend Shared Function GetShortcutsFromFile(Optional ByVal fromFile As String = "") As Shortcuts
        Dim importedShortcuts As Shortcuts
        If fromFile = "" Then
            fromFile = ShortcutConfigFileFullPath
        End If

        If (My.Computer.FileSystem.FileExists(fromFile)) Then
            Try
                Dim myShortcuts As New Shortcuts
                importedShortcuts = DeserializeShortcuts(fromFile)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
                Return Nothing
            End Try

            Return importedShortcuts
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Replaces both shared dictionaries with the contents of a file, defaulting to the config path
    ''' when none is given, and writes each step to the settings debug log.
    ''' </summary>
    Friend Shared Sub ImportShortcuts(Optional ByVal fromFile As String = "")
        If fromFile = "" Then
            fromFile = ShortcutConfigFileFullPath
        End If
        If (My.Computer.FileSystem.FileExists(fromFile)) Then
            Try
                Dim myShortcuts As New Shortcuts
                CommonBL.WriteDebugSettingsIssue($"ImportShortcuts from {fromFile}")
                ' File size and times are logged before reading, so the log records which copy of
                ' the file was loaded.
                GetFileDetails(fromFile)
                ' If deserializing throws, control goes to the Catch before either dictionary is
                ' cleared, so the current set stays.
                Dim importedShortcuts As Shortcuts = DeserializeShortcuts(fromFile)

                ' Each old dictionary is cleared before its field is repointed; code still holding
                ' the old instance sees it empty afterwards.
                shortcutsByAction.Clear()
                shortcutsByAction = importedShortcuts.Action

                shortcutsByKeyCode.Clear()
                shortcutsByKeyCode = importedShortcuts.KeyCode
                CommonBL.WriteDebugSettingsIssue($"ImportShortcuts Actions={shortcutsByAction.Count} KeyCodes={shortcutsByKeyCode.Count}")

            Catch ex As Exception
                ' On failure the file's existence is checked again and logged alongside the
                ' exception.
                CommonBL.SaveLog("INFO", LogType.Ribbon, fromFile + " exists = " + CStr(My.Computer.FileSystem.FileExists(fromFile)))
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
            End Try
        Else
            CommonBL.WriteDebugSettingsIssue($"ImportShortcuts from {fromFile}  - file does not exist")
        End If

        ' Runs on every path, including a missing file or a failure, and reports the counts the
        ' dictionaries hold afterwards.
        CommonBL.SaveLog("DEBUG", LogType.Ribbon, fromFile + " exists = " + "Imported shortcutsByAction.Count=" + CStr(shortcutsByAction.Count) + " shortcutsByKeyCode.Count= " + CStr(shortcutsByKeyCode.Count))
    End Sub

    ''' <summary>
    ''' Writes the file's size in bytes and its creation, last write and last access times, in local
    ''' time, to the settings debug log; does nothing when the file does not exist.
    ''' </summary>
    Public Shared Sub GetFileDetails(filePath As String)
        If System.IO.File.Exists(filePath) Then
            Dim fileInfo As New System.IO.FileInfo(filePath)

            ' Get file size (in bytes)
            Dim fileSize As Long = fileInfo.Length

            ' Get the creation, modification, and last accessed times
            Dim creationTime As DateTime = fileInfo.CreationTime
            Dim lastWriteTime As DateTime = fileInfo.LastWriteTime
            Dim lastAccessTime As DateTime = fileInfo.LastAccessTime

            ' Display file information
            CommonBL.WriteDebugSettingsIssue($"Size (bytes): " & fileSize.ToString())
            CommonBL.WriteDebugSettingsIssue($"Created: " & creationTime.ToString())
            CommonBL.WriteDebugSettingsIssue($"Modified: " & lastWriteTime.ToString())
            CommonBL.WriteDebugSettingsIssue($"Accessed: " & lastAccessTime.ToString())
        End If
    End Sub

End Class
