Option Compare Text

Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json

Partial Public Class Hotkeys

#Region "State"

    ''' <summary>
    ''' Set while a long background job drives PowerPoint (gallery loads), so pane events and key
    ''' presses leave PowerPoint alone meanwhile.
    ''' </summary>
    Protected Friend Shared BackgroundActionUnderway As Boolean
    ''' <summary>
    ''' Saves and uploads the shortcut file off the UI thread (ExportAsync).
    ''' </summary>
    Protected Friend Shared BackgroundWorkerHotkeys As BackgroundWorker
    ''' <summary>
    ''' True while a key box of the shortcut manager has focus: key presses are shown there instead
    ''' of running their commands.
    ''' </summary>
    Protected Friend Shared CaptureNewKeys As Boolean
    ''' <summary>
    ''' True while a popup window takes the key presses itself; they are then not captured for the
    ''' shortcut manager.
    ''' </summary>
    Protected Friend Shared CaptureBackToPopupWindow As Boolean
    ''' <summary>
    ''' True while the printable shortcut list is built; key presses run nothing meanwhile.
    ''' </summary>
    Protected Friend Shared GenerateShortCutMode As Boolean
    ''' <summary>
    ''' Switches the whole shortcut feature (ribbon group, settings page) on or off.
    ''' </summary>
    Protected Friend Shared FeatureToggle As Boolean = True
    ''' <summary>
    ''' The table style of the printed shortcut list ("No Style, Table Grid").
    ''' </summary>
    Private Const TableStyle As String = "{5940675A-B579-460E-94D1-54222C63F5DA}"
    ''' <summary>
    ''' Icon folder of earlier versions, removed with the current one after printing.
    ''' </summary>
    Private Shared tmpShortcutIconsFolderOld As String

    Shared Sub New()
        shortcutsByKeyCode = New Dictionary(Of Integer, Shortcut)
        shortcutsByAction = New Dictionary(Of String, Shortcut)
        ShortcutsUsage = New Specialized.StringDictionary
        FunctionUsage = New Specialized.StringDictionary
        FunctionUsageAlert = New Dictionary(Of String, DateTime)
        OneOffUpgrade = New List(Of String)
        fontSize = 8
        tmpShortcutIconsFolderNew = IO.Path.Combine(IO.Path.GetTempPath(), "QuaveVanShortcutIcons")
        tmpShortcutIconsFolderOld = IO.Path.Combine(IO.Path.GetTempPath(), "ShortcutIcons")
        BackgroundWorkerHotkeys = New BackgroundWorker With {.WorkerSupportsCancellation = True}
        AddHandler BackgroundWorkerHotkeys.DoWork, AddressOf BackgroundWorkerShortcuts_DoWork
        AddHandler BackgroundWorkerHotkeys.RunWorkerCompleted, AddressOf BackgroundWorkerShortcuts_RunWorkerCompleted
    End Sub

    ''' <summary>
    ''' Shortcut keys on or off, kept in My.Settings. Switching on installs the keyboard hook.
    ''' </summary>
    Protected Friend Shared Property Enabled As Boolean
        Get
            Return My.Settings.enableShortcuts
        End Get
        Set(value As Boolean)
            My.Settings.enableShortcuts = value
            CommonBL.SaveMySettings(False)
            If value Then HookShortCuts()
        End Set
    End Property

    Protected Friend Shared ReadOnly Property ShortcutConfigFileFullPath As String
        Get
            Return My.Computer.FileSystem.CombinePath(CommonBL.CommonDataFolder, "shortcuts.xml")
        End Get
    End Property

    Protected Friend Shared ReadOnly Property ShortcutUsageFile As String
        Get
            Return My.Computer.FileSystem.CombinePath(CommonBL.CommonDataFolder, "shortcutsusage.xml")
        End Get
    End Property

    Protected Friend Shared ReadOnly Property funcUsageFile As String
        Get
            Return My.Computer.FileSystem.CombinePath(CommonBL.CommonDataFolder, "functionusage.xml")
        End Get
    End Property

#End Region

#Region "Start"

    ''' <summary>
    ''' Loads the saved shortcuts (or the defaults the first time), applies the version upgrades and
    ''' installs the keyboard hook. showMsg lets the defaults ask before replacing existing keys.
    ''' </summary>
    Protected Friend Shared Sub Initiate(Optional showMsg As Boolean = False)
        Try
            ImportShortcuts()
            If Not My.Settings.shortcutsInitiated OrElse shortcutsByAction.Count = 0 Then
                ResetShortcutCodes(showMsg)
                SetShortcuts(True)
                SetCydafenShortcuts(True)
                My.Settings.shortcutsInitiated = True
                CommonBL.SaveMySettings(False)
                ExportAsync()
            Else
                LoadAdditonalCodes(False)
                Dim upgraded As Boolean = CheckHotKeyUpgrades()
                If ConvertIxraTraShortcuts_3_1_0_13871() OrElse upgraded Then ExportAsync()
            End If
            If Enabled OrElse My.Settings.redoRepeatShortcutEnabled Then HookShortCuts()
            UpdateAllHelpText()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lists every shape saved in the shapes toolkit as an insert-shape command without keys, so
    ''' keys can be given to it. The entries stay as they are when they exist already.
    ''' </summary>
    Protected Friend Shared Sub LoadAdditonalCodes(Optional resetting As Boolean = False)
        Try
            Dim items = JsonConvert.DeserializeObject(Of List(Of Guides.GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes)
            If items IsNot Nothing Then
                For Each item In items
                    If Not String.IsNullOrEmpty(item.Name) Then AddUnmappedShortcut(FunctionNames.IdInsertShape & "#" & item.Name)
                Next
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Built-in PowerPoint controls whose keys can be mapped: the ribbon control types that the
    ''' add-in can take over (Addin.captureShortcutAssignment_button/toggleButton/checkbox).
    ''' </summary>
    Protected Friend Shared Function AllowedMsoControl(controlType As String, Optional forRibbonCommand As Boolean = False) As Boolean
        Select Case controlType
            Case "button", "toggleButton", "checkBox"
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Sets the daily mouse-use counters (and the time of each function's last tip) back to zero.
    ''' </summary>
    Protected Friend Shared Sub ResetFunctionUsage()
        FunctionUsage.Clear()
        FunctionUsageAlert.Clear()
        ShortcutsUsage.Clear()
    End Sub

#End Region

#Region "Shortcut sets"

    Protected Friend Shared Function IsMcKinsey(action As String) As Boolean
        Return IsIxraTra(action)
    End Function

    Protected Friend Shared Function IsBain(action As String) As Boolean
        Return IsCydafen(action)
    End Function

    ''' <summary>
    ''' Switches the McKinsey key set on or off (after asking when showMsg). Returns False when the
    ''' user declines. Only one of the two extra sets is on at a time.
    ''' </summary>
    Protected Friend Shared Function PromptMckShortcuts(enable As Boolean, Optional showMsg As Boolean = True) As Boolean
        Return SwitchShortcutSet(enable, showMsg, True)
    End Function

    Protected Friend Shared Function PromptBainShortcuts(enable As Boolean, Optional showMsg As Boolean = True) As Boolean
        Return SwitchShortcutSet(enable, showMsg, False)
    End Function

    Private Shared Function SwitchShortcutSet(enable As Boolean, showMsg As Boolean, mckinsey As Boolean) As Boolean
        Dim name As String = If(mckinsey, "McKinsey", "Bain")
        If showMsg Then
            Dim msg As String = If(enable,
                $"Enable the {name} shortcut keys?{vbCrLf}{vbCrLf}They replace any shortcut on the same key combinations.",
                $"Remove the {name} shortcut keys?")
            If CommonBL.MyMsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, $"{name} shortcut keys", False, False) <> MsgBoxResult.Yes Then Return False
        End If
        If enable Then
            If mckinsey Then
                If Config.BainKeys Then SetCydafenShortcuts(False)
                Config.McKinseyKeys = True
                SetShortcuts(True)
            Else
                If Config.McKinseyKeys Then SetShortcuts(False)
                Config.BainKeys = True
                SetCydafenShortcuts(True)
            End If
        ElseIf mckinsey Then
            SetShortcuts(False)
            Config.McKinseyKeys = False
        Else
            SetCydafenShortcuts(False)
            Config.BainKeys = False
        End If
        CommonBL.SaveMySettings(False)
        UpdateAllHelpText()
        ExportAsync()
        Return True
    End Function

    ''' <summary>The default keyed shortcuts (ResetShortcutCodes on empty maps) by key code, made once.</summary>
    Private Shared defaultKeys As Dictionary(Of Integer, Shortcut)

    ''' <summary>
    ''' After a set's key was removed: the default keys it had replaced (the action's own, and the
    ''' default action of the key) come back, where the key is free and the action has none.
    ''' </summary>
    Private Shared Sub RestoreDefaultKeys(removed As Shortcut)
        If defaultKeys Is Nothing Then
            Dim byKey = shortcutsByKeyCode, byAction = shortcutsByAction
            shortcutsByKeyCode = New Dictionary(Of Integer, Shortcut)
            shortcutsByAction = New Dictionary(Of String, Shortcut)
            Try
                ResetShortcutCodes(False)
                defaultKeys = shortcutsByKeyCode
                defaultKeys.Remove(0)
            Finally
                shortcutsByKeyCode = byKey
                shortcutsByAction = byAction
            End Try
        End If
        For Each d In defaultKeys.Values
            If (d.Action = removed.Action OrElse d.KeyCode = removed.KeyCode) AndAlso Not shortcutsByKeyCode.ContainsKey(d.KeyCode) AndAlso
                (Not shortcutsByAction.ContainsKey(d.Action) OrElse shortcutsByAction(d.Action).KeyCode = 0) Then
                Add(New Shortcut(d.Ctrl, d.Alt, d.Shift, d.IndividualKey, d.Action, d.IsSystemShortCut))
            End If
        Next
    End Sub

#End Region

#Region "Shortcut manager"

    ''' <summary>
    ''' Shift+click on a command opens the shortcut manager for that one command, instead of
    ''' running it. Returns True when the manager was opened.
    ''' </summary>
    ''' <summary>colorInfo is a GUI.ChangeColorInfo or Nothing; the dialog part stands in a method of its own
    ''' (the shortcut manager needs WPF), so the checks before it run everywhere.</summary>
    Protected Friend Shared Function ShowShortcutKeyMappingDialog(action As String, colorInfo As Object, ignoreShortcutKeys As Boolean, fromMouseClick As Boolean, Optional guidId As Guid = Nothing) As Boolean
        If ignoreShortcutKeys OrElse Not fromMouseClick Then Return False
        If Control.ModifierKeys <> Keys.Shift OrElse Not Enabled OrElse Not IsUserLicensedForHotkeys Then Return False
        Return ShowShortcutManagerFor(action, colorInfo, guidId)
    End Function

    Private Shared Function ShowShortcutManagerFor(action As String, colorInfo As Object, guidId As Guid) As Boolean
        Try
            If IsNothing(shortcutManager) OrElse shortcutManager.IsDisposed Then shortcutManager = New ShortcutManager
            shortcutManager.ShowSearch = False
            shortcutManager.ShowSingleCommand(action, AddinCore.GetRibbonLabelText(action, False, colorInfo), colorInfo, guidId)
            shortcutManager.Show()
            shortcutManager.Activate()
            Return True
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        Return False
    End Function

#End Region

#Region "Keyboard hook"

    Private Const WH_KEYBOARD_LL As Integer = 13
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_SYSKEYDOWN As Integer = &H104

    Protected Friend Shared hookID As IntPtr = IntPtr.Zero
    ''' <summary>
    ''' Held so the delegate handed to Windows is not collected while the hook is installed.
    ''' </summary>
    Private Shared hookProc As LowLevelKeyboardProcDelegate

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function SetWindowsHookEx(idHook As Integer, lpfn As LowLevelKeyboardProcDelegate, hMod As IntPtr, dwThreadId As UInteger) As IntPtr
    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Protected Friend Shared Function UnhookWindowsHookEx(hhk As IntPtr) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function CallNextHookEx(hhk As IntPtr, nCode As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
    End Function

    <DllImport("kernel32.dll", CharSet:=CharSet.Unicode)>
    Private Shared Function GetModuleHandle(lpModuleName As String) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetForegroundWindow() As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function GetWindowThreadProcessId(hWnd As IntPtr, ByRef lpdwProcessId As Integer) As Integer
    End Function

    ''' <summary>
    ''' Installs the low-level keyboard hook once (Windows only; elsewhere the failure is logged).
    ''' </summary>
    Protected Friend Shared Sub HookShortCuts()
        If hookID <> IntPtr.Zero Then Return
        Try
            hookProc = AddressOf HookCallback
            Using proc As Process = Process.GetCurrentProcess()
                hookID = SetWindowsHookEx(WH_KEYBOARD_LL, hookProc, GetModuleHandle(proc.MainModule.ModuleName), 0)
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "HookShortCuts " & ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Key downs while a PowerPoint window is in front go to KeyPressed; a key it handled is not
    ''' passed on to PowerPoint.
    ''' </summary>
    Private Shared Function HookCallback(nCode As Integer, wParam As IntPtr, lParam As IntPtr) As IntPtr
        Try
            If nCode >= 0 AndAlso (wParam.ToInt32 = WM_KEYDOWN OrElse wParam.ToInt32 = WM_SYSKEYDOWN) Then
                Dim pid As Integer = 0
                GetWindowThreadProcessId(GetForegroundWindow(), pid)
                If pid = Process.GetCurrentProcess().Id Then
                    Dim vkCode As Integer = Marshal.ReadInt32(lParam)
                    If KeyPressed(vkCode, IsAltKeyDown(), IsControlKeyDown(), IsShiftKeyDown()) Then Return New IntPtr(1)
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        Return CallNextHookEx(hookID, nCode, wParam, lParam)
    End Function

    ''' <summary>
    ''' What a key press does: in the shortcut manager's key boxes it is shown there; otherwise the
    ''' command mapped to the key combination runs (PowerPoint's own shortcuts are left to it), and
    ''' with redo/repeat on, F4 and Ctrl+Y repeat the last add-in command. Returns True when the key
    ''' was used.
    ''' </summary>
    Protected Friend Shared Function KeyPressed(key As Integer, alt As Boolean, ctrl As Boolean, shift As Boolean) As Boolean
        If CaptureNewKeys AndAlso Not CaptureBackToPopupWindow Then
            If shortcutManager IsNot Nothing AndAlso Not shortcutManager.IsDisposed Then
                shortcutManager.UpdateKeysPressed(alt, ctrl, shift, key)
                Return True
            End If
            Return False
        End If
        If BackgroundActionUnderway OrElse GenerateShortCutMode Then Return False
        Select Case CType(key, Keys)
            Case Keys.ShiftKey, Keys.LShiftKey, Keys.RShiftKey, Keys.ControlKey, Keys.LControlKey, Keys.RControlKey, Keys.Menu, Keys.LMenu, Keys.RMenu
                Return False
        End Select

        Dim code As Integer = GetKeyComboCodeAltCtrlShift(alt, ctrl, shift, key)
        If Enabled AndAlso shortcutsByKeyCode.ContainsKey(code) Then
            Dim sc As Shortcut = shortcutsByKeyCode(code)
            If sc.IsSystemShortCut Then Return False
            AddinCore.ButtonActions(sc.Action, Nothing, False, False, sc.Guid, False)
            Return True
        End If

        If My.Settings.redoRepeatShortcutEnabled AndAlso Not alt AndAlso Not shift AndAlso
            ((ctrl AndAlso key = Keys.Y) OrElse (Not ctrl AndAlso key = Keys.F4)) AndAlso
            Addin.LastPPPCommand <> "" Then
            AddinCore.ButtonActions("RedoOrRepeat", Nothing, False, False, Nothing, False)
            Return True
        End If
        Return False
    End Function

#End Region

    Friend Shared Function IsUserLicensedForHotkeys() As Boolean
        Return LicenceMgt.IsUserLicensedForHotkeys()
    End Function

End Class
