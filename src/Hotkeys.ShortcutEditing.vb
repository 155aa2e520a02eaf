' Keeps two shared maps of shortcuts in step: shortcutsByKeyCode, keyed by an integer combo code,
' and shortcutsByAction, keyed by action name. Add, RemoveShortcut and ClearShortcutDescription
' change the maps together. Unbinding a key leaves the action entry in place but blanks its combo
' fields. Reset and ResetShortCutsAdmin empty both maps. UpdateAllHelpText, UpdateHelpText and
' UpdateToolTip then read the maps to append each assigned combo to the task pane tooltips. Option
' Compare Text makes the = and Select Case string comparisons here case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.IO.Path
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Microsoft.VisualBasic.CompilerServices
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports System.Runtime.InteropServices
Imports QuaveVan.Guides.GuidesModel
Imports QuaveVan.ShapeTaskpane.BL
Imports QuaveVan.GUI

Partial Public Class Hotkeys

#Region "Members"
#End Region

#Region "Status Methods"
    ''' <summary>
    ''' Backs up the config first and stops if that fails. Only then does it empty both maps,
    ''' restore the startup flags, rebuild the codes, refresh every tooltip from the new maps and
    ''' export.
    ''' </summary>
    Protected Friend Shared Sub Reset(Optional prompt As Boolean = True)
        Try
            ' String.Replace is case-sensitive and replaces every ".xml" in the path, so "sc.xml"
            ' becomes "sc-backup.xml".
            Dim backupFN = ShortcutConfigFileFullPath.Replace(".xml", "-backup.xml")
            WriteDebugSettingsIssue($"Reseting shortcuts - saving old as {backupFN}")
            If My.Computer.FileSystem.FileExists(ShortcutConfigFileFullPath) Then
                If My.Computer.FileSystem.FileExists(backupFN) Then
                    WriteDebugSettingsIssue("Reseting shortcuts - deleting existing first")
                    My.Computer.FileSystem.DeleteFile(backupFN)
                End If
                ' This is a move, not a copy, so afterwards no config file exists at the original
                ' path.
                My.Computer.FileSystem.MoveFile(ShortcutConfigFileFullPath, backupFN)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "Reseting shortcuts - backup failed. " & ex.ToString, False)
            ' Returning here leaves the in-memory maps and settings exactly as they were when the
            ' backup fails.
            Return
        End Try

        shortcutsByKeyCode.Clear()
        shortcutsByAction.Clear()
        My.Settings.shortcutFormShowAtStartup = True
        My.Settings.shortcutsInitiated = False
        My.Settings.enableShortcuts = True
        ResetShortcutCodes(prompt)
        UpdateAllHelpText()
        ExportAsync()
    End Sub

    ''' <summary>
    ''' Unlike Reset, makes no backup: it deletes the config and both usage files and zeroes the
    ''' usage counters. It does not rebuild codes or refresh tooltips, which is why the prompt asks
    ''' for a restart.
    ''' </summary>
    Protected Friend Shared Sub ResetShortCutsAdmin()
        Dim str As String = "Remove shortcuts to start from scratch (restart PPT required)?"
        Dim display As MsgBoxStyle = MsgBoxStyle.YesNo
        Dim DefaultResponse As String = ""
        Dim CheckboxOn As Boolean = False
        Dim DisplayCheckbox As Boolean = False
        Dim result As MsgBoxResult = CommonBL.MyMsgBox(str, display, DefaultResponse, CheckboxOn, DisplayCheckbox)
        If (result = MsgBoxResult.Yes) Then
            shortcutsByKeyCode.Clear()
            shortcutsByAction.Clear()
            My.Settings.shortcutFormShowAtStartup = True
            My.Settings.shortcutsRunTotal = 0
            My.Settings.shortcutOboardTotalTimesPresoOpened = 0
            My.Settings.shortcutsInitiated = False
            My.Settings.enableShortcuts = True
            If My.Computer.FileSystem.FileExists(funcUsageFile) Then
                My.Computer.FileSystem.DeleteFile(funcUsageFile)
            End If
            If My.Computer.FileSystem.FileExists(ShortcutUsageFile) Then
                My.Computer.FileSystem.DeleteFile(ShortcutUsageFile)
            End If
            If My.Computer.FileSystem.FileExists(ShortcutConfigFileFullPath) Then
                My.Computer.FileSystem.DeleteFile(ShortcutConfigFileFullPath)
            End If
            WriteDebugSettingsIssue($"ResetShortCutsAdmin DeleteFile {ShortcutConfigFileFullPath}")
        End If
    End Sub

    Public Shared Function IsExistingMatch(sc As Shortcut) As Boolean
        Try
            ' The same modifier flags always give the same code, so this is the key under which
            ' Add would have stored sc.
            Dim KeyCode = GetKeyComboCodeAltCtrlShift(sc.Alt, sc.Ctrl, sc.Shift, sc.IndividualKey)
            ' True only when both maps agree both ways: the key code points at this action and the
            ' action points back at this key code. Any exception counts as no match.
            Return (shortcutsByKeyCode.ContainsKey(KeyCode) AndAlso shortcutsByKeyCode(KeyCode).Action = sc.Action _
                 AndAlso shortcutsByAction.ContainsKey(sc.Action) AndAlso shortcutsByAction(sc.Action).KeyCode = KeyCode)
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' The Boolean results are converted to Integer, so callers get -1 after a removal and 0
    ''' otherwise.
    ''' </summary>
    Public Shared Function RemoveExactMatch(sc As Shortcut) As Integer
        Try
            Dim KeyCode = GetKeyComboCodeAltCtrlShift(sc.Alt, sc.Ctrl, sc.Shift, sc.IndividualKey)
            If (shortcutsByKeyCode.ContainsKey(KeyCode) AndAlso shortcutsByKeyCode(KeyCode).Action = sc.Action _
                 AndAlso shortcutsByAction.ContainsKey(sc.Action) AndAlso shortcutsByAction(sc.Action).KeyCode = KeyCode) Then
                ' Only the key-code entry is removed; the action entry stays, with its combo
                ' blanked by ClearShortcutDescription.
                RemoveShortcut(KeyCode)
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Binds sc to its key combo and records it by action. Returns False after logging if a
    ''' dictionary operation throws.
    ''' </summary>
    Protected Friend Shared Function Add(sc As Shortcut, Optional oldFuncNameToDelete As String = "",
                           Optional showPrompt As Boolean = False, Optional mapKey As Boolean = True, Optional preserveMappingsIfExist As Boolean = False) As Boolean

        ' Nothing gives 0 here, so the error log shows 0 when mapKey is False or the failure comes
        ' before the code is computed.
        Dim KeyCode As Integer = Nothing
        Dim actionKey As String = sc.Action
        ' Colour actions are stored under the action name plus GetColorCode's result. That result
        ' is empty when the tag is missing or unreadable.
        If sc.Action = "ColorFill" OrElse sc.Action = "ColorFont" OrElse sc.Action = "ColorOutline" Then actionKey &= GetColorCode(sc.ColorTag)
        Try
            If mapKey Then
                KeyCode = GetKeyComboCodeAltCtrlShift(sc.Alt, sc.Ctrl, sc.Shift, sc.IndividualKey)
                ' Unbinds this action's previous key first, so that one action never keeps two
                ' keys.
                If shortcutsByAction.ContainsKey(actionKey) Then
                    RemoveShortcut(shortcutsByAction(actionKey).KeyCode)
                    ' Only the suffixed colour entry is dropped here, because the colour branch
                    ' below uses Add, which throws on a key that already exists. Plain actions are
                    ' replaced below instead.
                    If Not actionKey = sc.Action Then shortcutsByAction.Remove(actionKey)
                End If
                ' Frees the target key from whatever action held it, which also blanks that
                ' action's combo description.
                RemoveShortcut(KeyCode)
                ' Cannot collide, since the key was removed on the line above.
                shortcutsByKeyCode.Add(KeyCode, sc)
            End If
            Select Case sc.Action
                Case "ColorFill", "ColorFont", "ColorOutline"
                    ' The colour code suffix lets several colour shortcuts share one action name.
                    ' Without mapKey, a repeated suffix makes Add throw ArgumentException, which is
                    ' logged below and returns False.
                    shortcutsByAction.Add(sc.Action & GetColorCode(sc.ColorTag), sc)
                Case Else
                    ' When preserveMappingsIfExist is True and the action already has an entry,
                    ' that entry is kept unchanged, even though the key-code map may now hold sc.
                    If Not (shortcutsByAction.ContainsKey(sc.Action) And preserveMappingsIfExist) Then
                        shortcutsByAction.Remove(sc.Action)
                        shortcutsByAction.Add(sc.Action, sc)
                    End If
            End Select
            Return True
        Catch ex As ArgumentException
            ' The lookup uses sc.KeyCode, the code stored on the shortcut, not the code computed
            ' above. The inner Try keeps a failure in this extra log from hiding the original
            ' error.
            Try
                If shortcutsByKeyCode.ContainsKey(sc.KeyCode) Then
                    CommonBL.SaveLog("ERROR", LogType.LogError,
                                     "Adding sc.KeyCode pre-error: " & sc.KeyCode & " mapped to " &
                                     shortcutsByKeyCode(sc.KeyCode).FunctionalDescription & " action " &
                                     shortcutsByKeyCode(sc.KeyCode).Action, False)
                End If
            Catch
            End Try

            CommonBL.SaveLog("ERROR", LogType.LogError, "Adding sc.KeyCode " & KeyCode & " as " & sc.KeyComboDescription & " to run " & sc.Action & ". " & ex.ToString, False)
            Return False
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "Adding sc.KeyCode " & KeyCode & " as " & sc.KeyComboDescription & " to run " & sc.Action & ". " & ex.ToString, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Does nothing when the code is not bound.
    ''' </summary>
    Protected Friend Shared Sub RemoveShortcut(keycode As Integer)
        If shortcutsByKeyCode.ContainsKey(keycode) Then
            WriteDebugSettingsIssue($"Removed shortcut mapping {shortcutsByKeyCode(keycode).Action} ({keycode})")
            ' Must run before Remove, because it finds the action through the key-code entry being
            ' removed.
            ClearShortcutDescription(shortcutsByKeyCode(keycode).Action)
            shortcutsByKeyCode.Remove(keycode)
        End If
    End Sub

    ''' <summary>
    ''' Marks an action as unmapped without removing it. UpdateToolTip and GetPPPList both treat an
    ''' empty KeyComboDescription as having no shortcut.
    ''' </summary>
    Protected Friend Shared Sub ClearShortcutDescription(oldFuncNameToDelete As String)
        If String.Compare(oldFuncNameToDelete, "") = 0 Then
            Return
        End If

        If shortcutsByAction.ContainsKey(oldFuncNameToDelete) Then
            Dim ksc As Hotkeys.Shortcut = shortcutsByAction(oldFuncNameToDelete)
            With ksc
                .KeyComboDescription = ""
                .KeyCode = 0
                .Alt = False
                .Ctrl = False
                .Shift = False
            End With
            ' Writing ksc back keeps the map correct whether Shortcut is a structure or a class.
            shortcutsByAction(oldFuncNameToDelete) = ksc

        End If

    End Sub

    Protected Friend Shared Function GetColorCode(Tag As Object) As String
        Dim ColorCode As String
        Try
            ' A missing tag, a failed cast or a missing palette item all give an empty code, so
            ' Add falls back to the plain action name.
            If IsNothing(Tag) Then Return ""
            Dim ColorInfo As GUI.ChangeColorInfo = CType(Tag, GUI.ChangeColorInfo)

            ColorCode = ColorInfo.PaletteItem.Color.ToString()
        Catch
            ColorCode = ""
        End Try
        Return ColorCode
    End Function


    Protected Friend Shared Sub UpdateAllHelpText()
        Try
            ' Each pane is checked for Nothing because it may not exist for the active window. A
            ' failure in one step skips the remaining refreshes, since they share one Try.
            If Not IsNothing(coreGalleryTools) Then
                Dim galleryPane As GalleryControl = coreGalleryTools.GetActiveWindowTaskPaneControl()
                If Not (galleryPane Is Nothing) Then
                    galleryPane.SetFilterLabelText()
                End If
            End If
            If Not IsNothing(AddinCore.coreShapeTools) Then
                Dim ST = AddinCore.coreShapeTools.GetActiveWindowTaskPaneControl()
                If Not IsNothing(ST) Then UpdateHelpText(ST.ToolGroups)
            End If
            If Not IsNothing(coreColorTools) Then
                Dim ST As ColorControl = coreColorTools.GetActiveWindowTaskPaneControl
                If Not IsNothing(ST) Then
                    ST.RefreshPalette(Nothing, False)
                End If
            End If
            If Not IsNothing(myRibbon) Then
                InvalidateWrapper()
            End If

        Catch ex As ThreadAbortException
            ' Thread aborts are logged at DEBUG level, apart from other errors.
            CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Walks every item of every tool strip. When specificControl is given, it handles only the
    ''' items whose AccessibleName equals it, ignoring case.
    ''' </summary>
    Protected Friend Shared Sub UpdateHelpText(strips As List(Of ShapeControl.ToolGroup), Optional specificControl As String = "")
        Try
            For Each strip In strips
                Dim ts As ToolStrip = strip.ToolStrip
                For c = 0 To ts.Items.Count - 1
                    If specificControl = "" OrElse specificControl = ts.Items(c).AccessibleName Then
                        Try
                            Dim tsiName = ts.Items(c).Name
                            ' These menu items use the last variant the user picked, read from
                            ' settings, as the action name. Their tooltip therefore shows that
                            ' variant's shortcut.
                            If tsiName = "HarveyBallMenu" Then
                                UpdateToolTip(My.Settings.ShapeFormatLastHarveyBall, ts.Items(c).ToolTipText)
                            ElseIf tsiName = "AddStamp" Then
                                UpdateToolTip(My.Settings.ShapeFormatLastStamp, ts.Items(c).ToolTipText)
                            ElseIf tsiName = "AddStickyNoteMenu" Then
                                UpdateToolTip(My.Settings.ShapeFormatLastStickyNote, ts.Items(c).ToolTipText)
                            ElseIf tsiName = "MarginsReapply" Then
                                UpdateToolTip(My.Settings.MarginsLastUsed, ts.Items(c).ToolTipText)
                            ElseIf ts.Items(c).AccessibleName IsNot Nothing Then
                                UpdateToolTip(ts.Items(c).AccessibleName, ts.Items(c).ToolTipText, False, True)
                            End If
                        Catch ex As Exception
                            ' Each item has its own Try, so one failing item does not stop the
                            ' rest of the strip.
                            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                        End Try
                    End If
                Next
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' First strips any combo added earlier, so repeated refreshes never stack suffixes. It then
    ''' rebuilds alignment tooltips and appends the current combo for the action name.
    ''' </summary>
    Protected Friend Shared Sub UpdateToolTip(name As String, ByRef currentDesc As String, Optional superTip As Boolean = False, Optional alignmentExtended As Boolean = False)
        ' The regex is greedy, so "Align Left   (Ctrl+L)" becomes "Align Left". Right returns an
        ' empty string for Nothing, so a null tooltip takes the Else branch.
        If Right(currentDesc, 1) = ")" Then
            Dim comboSuffix As New Regex("   \(.*\)")
            currentDesc = comboSuffix.Replace(currentDesc, "")
        Else
            ' Only the first suffix is removed, the one placed before the first blank line, and
            ' the blank line is put back.
            Dim comboSuffixBeforeBlankLine As New Regex("   \(.*\)\r\n\r\n")
            If currentDesc IsNot Nothing Then
                currentDesc = comboSuffixBeforeBlankLine.Replace(currentDesc, vbCrLf & vbCrLf, 1)
            End If
        End If

        Select Case name
            Case "Swap" 'don't update tooltip with an alignment
            Case "ObjectsAlignLeft", "ObjectsAlignBottom", "ObjectsAlignCenterHorizontal", "ObjectsAlignMiddleVertical", "ObjectsAlignRight", "ObjectsAlignTop"
                ' Update tooltip with current alignment item
                Dim alignStr As String = CommonBL.ConvertInitialCapsToWord(name.Split(New String() {"ObjectsAlign"}, StringSplitOptions.RemoveEmptyEntries)(0))
                ' Example: "ObjectsAlignLeft" splits to "Left", and the target text comes from the
                ' current AlignToShape option.
                Dim alignOptionTo As String = GetAlignmentDescription()
                Dim toSlide As String = ""
                Select Case QuaveVan.ShapeTaskpane.BL.CoreShapeTools.AlignToSlide
                    Case CoreShapeTools.AlignToSlideOptions.NoFlyZone
                        toSlide = "No Fly Zone"
                    Case CoreShapeTools.AlignToSlideOptions.Slide
                        toSlide = "Slide"
                End Select
                ' The tooltip talks about multiple shapes whenever the shape target's text differs
                ' from the slide target's text. Example: "First selected shape" against "Slide"
                ' adds the line about a single shape going to the Slide.
                Dim isMultiShape As Boolean = Not (alignOptionTo = toSlide)
                If alignmentExtended Then
                    currentDesc = String.Format("Align {0} of {1}", alignStr, alignOptionTo) & vbCrLf & vbCrLf &
                    String.Format("Align {0}shapes to the {1} of the {2}. ", If(isMultiShape, "multiple ", ""), alignStr.ToLower, alignOptionTo) & If(isMultiShape, String.Format("A single shape to the {0}.", toSlide), "") & vbCrLf &
                    "Ctrl+Click to override" & vbCrLf &
                    String.Format("To change settings: Click the ""To..."" button, or go to {0} > Settings > Shape Alignment", ProductName)
                End If
                ' With AlignToShape set to 1, the shortcut is looked up under the
                ' "...OfFirstSelected" action instead.
                If My.Settings.AlignToShape = 1 Then name &= "OfFirstSelected"
        End Select
        ' No combo is appended at all unless Enabled is set.
        If Enabled Then
            ' Appends only for names absent from FunctionNames.Controls, or where the control's
            ' ShowShortcutOnLabel differs from superTip.
            If Not FunctionNames.Controls.ContainsKey(name) OrElse Not superTip = FunctionNames.Controls(name).ShowShortcutOnLabel Then
                ' The action's key code must still be bound in the key-code map, so entries
                ' blanked by ClearShortcutDescription are skipped.
                If shortcutsByAction.ContainsKey(name) AndAlso shortcutsByKeyCode.ContainsKey(shortcutsByAction(name).KeyCode) Then
                    Dim description As String = ""
                    description = shortcutsByAction(name).KeyComboDescription
                    If Not description = "" Then
                        ' For multi-paragraph tooltips the combo follows the title line, for
                        ' example "Align Left of Slide   (Ctrl+L)" followed by the blank line and
                        ' the body.
                        If currentDesc IsNot Nothing AndAlso currentDesc.Contains(vbCrLf & vbCrLf) Then
                            Dim blankLine As New Regex(vbCrLf & vbCrLf)
                            currentDesc = blankLine.Replace(currentDesc, "   (" & description & ")" & vbCrLf & vbCrLf, 1)
                        Else
                            currentDesc &= "   (" & description & ")"
                        End If
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Shortcut handling"

    ''' <summary>
    ''' Returns an empty string for any AlignToShape value not listed.
    ''' </summary>
    Public Shared Function GetAlignmentDescription() As String
        Select Case QuaveVan.ShapeTaskpane.BL.CoreShapeTools.AlignToShape
            Case CoreShapeTools.AlignToShapeOptions.FirstSelected : Return "First selected shape"
            Case CoreShapeTools.AlignToShapeOptions.Outermost : Return "Outermost shape"
            Case CoreShapeTools.AlignToShapeOptions.LastSelected : Return "Last selected shape"
            Case CoreShapeTools.AlignToShapeOptions.NoFlyZone : Return "No Fly Zone"
            Case CoreShapeTools.AlignToShapeOptions.Slide : Return "Slide"
            Case CoreShapeTools.AlignToShapeOptions.OverTableCellBorders : Return "Table Cell Borders"
            Case CoreShapeTools.AlignToShapeOptions.OverTableCellMargins : Return "Table Cell Margins"
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' Modifiers always come in the order Ctrl, Alt, Shift, joined by "+". Ctrl+Shift with Keys.L
    ''' gives "Ctrl+Shift+L".
    ''' </summary>
    Public Shared Function GetKeyComboDescription(Alt As Boolean, Ctrl As Boolean, Shift As Boolean, KeyCode As Integer) As String
        Dim KeyComboDescription As String = ""
        If Ctrl Then
            If Not KeyComboDescription = "" Then KeyComboDescription &= "+"
            KeyComboDescription &= "Ctrl"
        End If
        If Alt Then
            If Not KeyComboDescription = "" Then KeyComboDescription &= "+"
            KeyComboDescription &= "Alt"
        End If
        If Shift Then
            If Not KeyComboDescription = "" Then KeyComboDescription &= "+"
            KeyComboDescription &= "Shift"
        End If
        ' With no modifiers the result starts with "+", as in "+F5". A bare modifier key gives an
        ' empty final description and leaves a trailing "+".
        If Not KeyCode = 0 Then
            Dim KeyCodeDescription As String = GetFinalKeyDescription(Alt, Ctrl, Shift, KeyCode)
            KeyComboDescription &= "+" & KeyCodeDescription
        End If
        Return KeyComboDescription
    End Function


    ''' <summary>
    ''' Starts from the Keys enum name and overrides punctuation, arrows and shifted digits with the
    ''' character the user sees.
    ''' </summary>
    Public Shared Function GetFinalKeyDescription(Alt As Boolean, Ctrl As Boolean, Shift As Boolean, KeyCode As Integer) As String
        Dim myKey As System.Windows.Forms.Keys = CType(KeyCode, Keys)
        Dim KeyCodeDescription As String = myKey.ToString
        Select Case myKey
            Case Keys.OemQuestion
                KeyCodeDescription = "?"
            Case Keys.Delete
                KeyCodeDescription = "Del"
            Case Keys.Oemplus
                ' Only Shift alone reads as "Equal (=)". Every other modifier mix reads as "Plus
                ' (+)".
                If Not Ctrl And Shift And Not Alt Then
                    KeyCodeDescription = "Equal (=)"
                Else
                    KeyCodeDescription = "Plus (+)"
                End If
            Case Keys.OemMinus
                KeyCodeDescription = "Minus (-)"
            Case Keys.OemOpenBrackets
                KeyCodeDescription = "["
            Case Keys.OemCloseBrackets
                KeyCodeDescription = "]"
            Case Keys.OemSemicolon
                KeyCodeDescription = ":"
            Case Keys.OemQuotes
                KeyCodeDescription = """"
            Case Keys.Down
                KeyCodeDescription = "Down"
            Case Keys.Left
                KeyCodeDescription = "Left"
            Case Keys.Right
                KeyCodeDescription = "Right"
            Case Keys.Up
                KeyCodeDescription = "Up"
            Case Keys.OemPeriod
                KeyCodeDescription = "."
                If Ctrl And Alt Then KeyCodeDescription = ">"
                If Ctrl And Shift Then KeyCodeDescription = ">"
            Case Keys.Oemcomma
                KeyCodeDescription = ","
                If Ctrl And Alt Then KeyCodeDescription = "<"
                If Ctrl And Shift Then KeyCodeDescription = "<"
            Case Keys.OemPipe
                KeyCodeDescription = " \"
                If Shift Then KeyCodeDescription = " |"
            Case Keys.Oemtilde
                KeyCodeDescription = " `"
                If Shift Then KeyCodeDescription = " ~"

            ' Integer digits are converted to strings implicitly. D1 and D2 show "!" and "@" only
            ' when all three modifiers are held.
            Case Keys.D1
                If Shift And Ctrl And Alt Then
                    KeyCodeDescription = "!"
                Else
                    KeyCodeDescription = 1
                End If
            Case Keys.D2
                If Shift And Ctrl And Alt Then
                    KeyCodeDescription = "@"
                Else
                    KeyCodeDescription = 2
                End If
            Case Keys.D3
                ' Example: Shift+D3 gives "#", but Ctrl+Shift+D3 gives "3".
                If Shift And Not Ctrl Then
                    KeyCodeDescription = "#"
                Else
                    KeyCodeDescription = 3
                End If
            Case Keys.D4
                If Shift And Not Ctrl Then
                    KeyCodeDescription = "$"
                Else
                    KeyCodeDescription = 4
                End If
            Case Keys.D5
                If Shift And Not Ctrl Then
                    KeyCodeDescription = "%"
                Else
                    KeyCodeDescription = 5
                End If
            Case Keys.D6
                If Shift And Not Ctrl Then
                    KeyCodeDescription = "^"
                Else
                    KeyCodeDescription = 6
                End If
            Case Keys.D7
                If Shift And Not Ctrl Then
                    KeyCodeDescription = "&"
                Else
                    KeyCodeDescription = 7
                End If
            Case Keys.D8
                If Shift And Not Ctrl Then
                    KeyCodeDescription = "*"
                Else
                    KeyCodeDescription = 8
                End If
            Case Keys.D9
                If Shift And Not Ctrl Then
                    KeyCodeDescription = "("
                Else
                    KeyCodeDescription = 9
                End If
            Case Keys.D0
                If Shift And Not Ctrl Then
                    KeyCodeDescription = ")"
                Else
                    KeyCodeDescription = 0
                End If

            Case Keys.Snapshot
                KeyCodeDescription = "Prt Scr"

            ' Modifier keys alone have no final key text.
            Case Keys.ShiftKey, Keys.ControlKey, Keys.Menu
                KeyCodeDescription = ""
        End Select
        Return KeyCodeDescription
    End Function


    ''' <summary>
    ''' Packs the combo into one integer: Shift adds 1024, Ctrl 512, Alt 256, plus the final key.
    ''' Ctrl+Shift+L (76) is 1024+512+76=1612. Codes stay distinct as long as FinalKey is below 256.
    ''' </summary>
    Public Shared Function GetKeyComboCodeAltCtrlShift(Alt As Boolean, Ctrl As Boolean, Shift As Boolean, FinalKey As Integer) As Integer
        'Key combos compare letter/number, then Ctrl, Alt, then Shift
        Dim KeyCode = 0

        If Shift Then KeyCode += 1024
        If Ctrl Then KeyCode += 512
        If Alt Then KeyCode += 256

        KeyCode += FinalKey
        Return KeyCode
    End Function

    ''' <summary>
    ''' Gives the same result as GetKeyComboCodeAltCtrlShift. Only the order of the Ctrl and Alt
    ''' parameters differs, so positional callers must match it.
    ''' </summary>
    Public Shared Function GetKeyComboCodeCtrlAltShift(Ctrl As Boolean, Alt As Boolean, Shift As Boolean, FinalKey As Integer) As Integer
        'Key combos compare letter/number, then Ctrl, Alt, then Shift
        Dim KeyCode = 0

        If Shift Then KeyCode += 1024
        If Ctrl Then KeyCode += 512
        If Alt Then KeyCode += 256

        KeyCode += FinalKey
        Return KeyCode
    End Function

    ''' <summary>
    ''' Returns an empty list when shortcuts are not Enabled. Otherwise each entry is a description
    ''' followed by its action key in brackets.
    ''' </summary>
    Friend Shared Function GetPPPList(Optional onlyMapped As Boolean = False) As List(Of String)
        Dim pppList As New List(Of String)
        If Enabled Then
            For Each keyvalue In shortcutsByAction
                ' System shortcuts are never listed. With onlyMapped, actions whose combo was
                ' blanked are left out too.
                If Not keyvalue.Value.IsSystemShortCut Then
                    If onlyMapped = False Or (onlyMapped = True AndAlso Not keyvalue.Value.KeyComboDescription = "") Then
                        Dim item = keyvalue.Value.FunctionalDescription & "  [" & keyvalue.Key & "]"
                        pppList.Add(item)
                    End If
                End If
            Next

            ' Saved toolkit shapes come from a JSON setting, and a Nothing result simply adds no
            ' shape entries.
            Dim allThumbnailItems As ObservableCollection(Of ThumbnailItem) = JsonConvert.DeserializeObject(Of ObservableCollection(Of ThumbnailItem))(My.Settings.ToolkitShapes)
            If allThumbnailItems IsNot Nothing Then
                For Each bos As ThumbnailItem In allThumbnailItems
                    ' A shape whose insert action already has an entry was listed by the loop
                    ' above, so it is skipped here to avoid a duplicate.
                    If Not shortcutsByAction.Any(Function(kvp) kvp.Key = FunctionNames.IdInsertShape & bos.Name) Then
                        ' A shape named "Arrow" yields "label - Arrow  [InsertShape#Arrow]", where
                        ' the label comes from the insert-shape control's Labelname.
                        Dim item = String.Format("{0} - {1}  " & "[InsertShape#", FunctionNames.Controls(FunctionNames.IdInsertShape).Labelname, bos.Name) & bos.Name & "]"
                        pppList.Add(item)
                    End If
                Next
            End If
        End If

        Return pppList
    End Function
#End Region

End Class
