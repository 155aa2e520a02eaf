' Hosts a PowerPoint COM add-in: the class receives the host's connection, startup, add-in update,
' shutdown and disconnection events and the ribbon's callbacks, and hands most of them to a shared
' AddinCore instance that CheckCoreAuthorised creates on first use. Ribbon callbacks wrap their
' work in a try block that logs the exception and returns a neutral value, so a failure does not
' reach the host. Built-in PowerPoint commands are repurposed through command elements that
' GetCustomUI writes into the ribbon XML. Those commands route to
' InterceptStandardPowerPointCommands, which either lets PowerPoint run the command or replaces it
' by setting cancelDefault. Option Compare Text makes the file's = and <> string tests and its
' Select Case on control ids case-insensitive.
Option Compare Text
Imports System.Text.RegularExpressions
Imports QuaveVan.CRibbonExtensions
Imports QuaveVan.CtrlSync
Imports System.Runtime.InteropServices
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.OfficeApi
Imports NetOffice
Imports System.Text
Imports NetOffice.Tools
Imports System.Threading
Imports System.Windows
Imports System.Windows.Forms
Imports System.Web
Imports QuaveVan.CommonBL
''' <summary>
''' The ProgId, Guid, registry location and ComVisible attributes control how the class is
''' registered and exposed to COM, which is how the host finds and loads the add-in; changing the
''' Guid or ProgId changes the registration identity.
''' </summary>
<ProgId("QuaveVan.Addin")>
<Guid("25743283-8219-4EA3-80E7-6256237BCDA5")>
<RegistryLocation(NetOffice.Tools.RegistrySaveLocation.LocalMachine)>
<ComVisible(True)>
Public Class Addin
    Inherits NetOffice.PowerPointApi.Tools.COMAddin
    Implements NetOffice.OfficeApi.IRibbonExtensibility
    Implements NetOffice.OfficeApi.ICustomTaskPaneConsumer
    ''' <summary>
    ''' One AddinCore is shared by every entry point. It is created lazily inside
    ''' CheckCoreAuthorised, so each callback calls that method before touching core.
    ''' </summary>
    Protected Friend Shared core As AddinCore
    ''' <summary>
    ''' The Win32 key-state call is used for mouse buttons, not keys: the result is compared with
    ''' exactly 1 to decide whether a command came from a mouse click.
    ''' </summary>
    Declare Function GetAsyncKeyState Lib "user32.dll" (ByVal vKey As Keys) As Short
    ''' <summary>
    ''' This per-instance flag makes CTPFactoryAvailable set up the task panes only once, even if
    ''' the host offers the factory again.
    ''' </summary>
    Private _taskpaneInitiated As Boolean
    ''' <summary>
    ''' Backing store for LastPPPCommand. It is cleared whenever the snapshotted caption in
    ''' _undotext no longer matches the live one.
    ''' </summary>
    Private Shared _lastPPPCommand As String

    ''' <summary>
    ''' Remembers the last command the add-in ran, but only while the redo/repeat shortcut setting
    ''' is on. The getter reads the caption of the split-dropdown control with Id 128 on the
    ''' Standard command bar. If that caption differs from the snapshot, the getter clears the
    ''' stored command and takes a new snapshot, so the value survives only while that caption stays
    ''' the same. With the setting off, the field is returned or left untouched.
    ''' </summary>
    Protected Friend Shared Property LastPPPCommand() As String
        Get
            If My.Settings.redoRepeatShortcutEnabled Then
                ' No try block guards this read, unlike the setter, so a missing command bar or
                ' control raises to the caller.
                Dim undoText As String = AddinCore.Appl.CommandBars("Standard").FindControl(Type:=MsoControlType.msoControlSplitDropdown, Id:=128).Caption
                ' Because of Option Compare Text, a caption that differs only in letter case
                ' counts as unchanged.
                If _undotext <> undoText Then
                    _lastPPPCommand = ""
                    _undotext = undoText
                End If
            End If
            Return _lastPPPCommand
        End Get
        Set(value As String)
            If My.Settings.redoRepeatShortcutEnabled Then
                If _lastPPPCommand <> value Then
                    _lastPPPCommand = value
                End If
                ' Taking the caption snapshot at the moment of assignment ties the stored command
                ' to the current caption. A failed read is ignored, and the previous snapshot is
                ' kept.
                Try
                    _undotext = AddinCore.Appl.CommandBars("Standard").FindControl(Type:=MsoControlType.msoControlSplitDropdown, Id:=128).Caption
                Catch ex As Exception
                End Try
            End If
        End Set
    End Property
    ''' <summary>
    ''' Caption snapshot that LastPPPCommand compares against to detect that another action has
    ''' happened.
    ''' </summary>
    Private Shared _undotext As String
    Private Shared _redotext As String
    ''' <summary>
    ''' The Replace Fonts window is cached per add-in instance, so ShowReplaceFont reuses one window
    ''' instead of building a new one each time.
    ''' </summary>
    Private rf As ReplaceFont

    ''' <summary>
    ''' Used only with SM_SWAPBUTTON to find which physical mouse button is the primary one.
    ''' </summary>
    Protected Friend Declare Function GetSystemMetrics Lib "user32.dll" (ByVal nIndex As Long) As Long

    ''' <summary>
    ''' Index passed to GetSystemMetrics. A nonzero result means the mouse buttons are swapped, so
    ''' the right button is checked in place of the left.
    ''' </summary>
    Protected Friend Shared ReadOnly SM_SWAPBUTTON = 23


    ' <summary>
    ' Injection point for the Application.OnStartupComplete event (Type: NetOffice.PowerPointApi.ApplicationEvents4_OnStartupCompleteEventHandler)
    ' </summary>
    ' <param name="custom" type="System.Array"></param>
    Sub Addin_OnStartupComplete(ByRef custom As System.Array) Handles Me.OnStartupComplete
        ' CheckCoreAuthorised runs first so that core exists before it is used. Any failure is
        ' logged rather than raised into the host.
        Try
            CheckCoreAuthorised()
            SaveLog("DEBUG", LogType.Ribbon, "Addin_OnStartupComplete initiated", False)
            core.OnStartupComplete(custom, Me.Application, Me.TaskPaneFactory, Me)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub

    ' <summary>
    ' Injection point for the Application.OnAddInsUpdate event (Type: NetOffice.PowerPointApi.ApplicationEvents4_OnAddInsUpdateEventHandler)
    ' </summary>
    ' <param name="custom" type="System.Array"></param>
    Sub Addin_OnAddInsUpdate(ByRef custom As System.Array) Handles Me.OnAddInsUpdate
        Try
            ' The settings import has its own try block, so a failed import is logged and startup
            ' of core still goes ahead.
            Try
                WriteDebugLogAll("Addin_OnAddInsUpdate start")
                ImportSettingsOnUpgrade()
            Catch ex As Exception
                SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            End Try
            ' Runs the same core startup routine as OnStartupComplete, so core.OnStartupComplete
            ' can be reached more than once in a session.
            core.OnStartupComplete(custom, Me.Application, Me.TaskPaneFactory, Me)
            SaveLog("DEBUG", LogType.Ribbon, "OnAddInsUpdate initiated", False)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
        WriteDebugLogAll("Addin_OnAddInsUpdate end")
    End Sub

    ''' <summary>
    ''' Called by the host with its task pane factory. The factory is wrapped and stored on
    ''' AddinCore, and AddinCore.Appl is filled in if nothing else has set it yet. Task panes are
    ''' built only on the first successful call, because _taskpaneInitiated is set only after
    ''' SetupTaskPanes returns without throwing.
    ''' </summary>
    Public Overrides Sub CTPFactoryAvailable(CTPFactoryInst As Object)
        Try
            AddinCore.myTaskPaneFactory = New NetOffice.OfficeApi.ICTPFactory(Me.Application, CTPFactoryInst)
            If AddinCore.Appl Is Nothing Then AddinCore.Appl = Me.Application
            If Not _taskpaneInitiated AndAlso Not IsNothing(AddinCore.myTaskPaneFactory) Then
                SaveLog("DEBUG", LogType.License, "OnStartupComplete - mytaskpaneFactory isnothing =" & IsNothing(AddinCore.myTaskPaneFactory), False)
                AddinCore.SetupTaskPanes(AddinCore.myTaskPaneFactory, True)
                SaveLog("DEBUG", LogType.License, "OnStartupComplete - mytaskpaneFactory complete isnothing =" & IsNothing(AddinCore.myTaskPaneFactory), False)
                _taskpaneInitiated = True
            End If
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, "CTPFactoryAvailable " & ex.ToString(), False)
            String.Format("An error occured.{0}{0}{1}", Environment.NewLine, ex.Message)
        End Try
    End Sub

    ' <summary>
    ' Injection point for the Application.OnConnection event (Type: NetOffice.PowerPointApi.ApplicationEvents4_OnConnectionEventHandler)
    ' </summary>
    ' <param name="Ap" type="System.Object"></param>
    ' <param name="ConnectMode" type="NetOffice.Tools.ext_ConnectMode"></param>
    ' <param name="AddInInst" type="System.Object"></param>
    ' <param name="custom" type="System.Array"></param>
    <System.Security.Permissions.SecurityPermission(System.Security.Permissions.SecurityAction.Demand, Flags:=System.Security.Permissions.SecurityPermissionFlag.ControlAppDomain)>
    Public Sub Addin_OnConnection(ByVal Ap As Object, ByVal ConnectMode As NetOffice.Tools.ext_ConnectMode, ByVal AddInInst As Object, ByRef custom As System.Array) Handles Me.OnConnection
        Try
            ' The exception and assembly-resolve handlers are attached before any other setup, so
            ' failures and missing-assembly lookups in the later steps already reach them.
            AddHandler System.Windows.Forms.Application.ThreadException,
                New System.Threading.ThreadExceptionEventHandler(AddressOf New ThreadExceptionHandler().Application_ThreadException)
            Try
                ' Windows Forms throws InvalidOperationException here once controls exist on the
                ' thread, so that case is logged only as DEBUG and setup continues.
                System.Windows.Forms.Application.SetUnhandledExceptionMode(System.Windows.Forms.UnhandledExceptionMode.CatchException)
            Catch iox As InvalidOperationException
                SaveLog("DEBUG", LogType.Ribbon, iox.ToString, False)
            Catch ex As Exception
                SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
            End Try
            Try
                AddHandler System.AppDomain.CurrentDomain.UnhandledException,
                  New System.UnhandledExceptionEventHandler(AddressOf New ThreadExceptionHandler().CurrentDomain_UnhandledException)
            Catch ex As Exception
                SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
            End Try
            Try
                ' This call also fails with InvalidOperationException after the first window has
                ' been created in the process. That case is treated as expected and logged as
                ' DEBUG.
                System.Windows.Forms.Application.SetCompatibleTextRenderingDefault(False)
            Catch iox As InvalidOperationException
                SaveLog("DEBUG", LogType.Ribbon, iox.ToString, False)
            Catch ex As Exception
                SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
            End Try
            AddHandler System.AppDomain.CurrentDomain.AssemblyResolve,
               New System.ResolveEventHandler(AddressOf New ThreadExceptionHandler().CurrentDomain_AssemblyResolve)
            ' Settings are imported and core is created before the DPI context is set and before
            ' core.OnConnection runs, so the core sees the imported settings.
            ImportSettingsOnUpgrade()
            CheckCoreAuthorised()
            Try
                ' Per-monitor v2 DPI awareness is requested for this thread only. A failure is
                ' logged, and the connection continues at the default awareness.
                ScreenExtensions.SetThreadDpiAwarenessContext(ScreenExtensions.DPI_AWARENESS_CONTEXT_PER_MONITOR_AWARE_V2)
            Catch ex As Exception
                SaveLog("ERROR", LogType.Ribbon, "SetThreadDpiAwarenessContext" & ex.ToString, False)
            End Try
            core.OnConnection(Me.Application, ConnectMode, AddInInst, custom, Me.TaskPaneFactory, Me)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub

    ' <summary>
    ' Injection point for the Application.OnBeginShutdown event (Type: NetOffice.PowerPointApi.ApplicationEvents4_OnBeginShutdownEventHandler)
    ' </summary>
    ' <param name="custom" type="System.Array"></param>
    Sub Addin_OnBeginShutdown(ByRef custom As System.Array) Handles Me.OnBeginShutdown
        Try
            ' Shutdown and disconnection both call StopTasks, so it may run twice in one session.
            core.StopTasks()
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, "OnBeginShutdown " & ex.ToString, False)
        End Try
    End Sub

    ' <summary>
    ' Injection point for the Application.OnDisconnection event (Type: NetOffice.PowerPointApi.ApplicationEvents4_OnDisconnectionEventHandler)
    ' </summary>
    ' <param name="RemoveMode" type="NetOffice.Tools.ext_DisconnectMode"></param>
    ' <param name="custom" type="System.Array"></param>
    Sub Addin_OnDisconnection(ByVal RemoveMode As NetOffice.Tools.ext_DisconnectMode, ByRef custom As System.Array) Handles Me.OnDisconnection
        Try
            core.StopTasks()
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, "Addin_OnDisconnection " & ex.ToString, False)
        End Try
    End Sub

    ' <param name="ribbon" type="NetOffice.OfficeApi.IRibbonUI"></param>
    Sub RibbonLoaded(ByVal ribbon As NetOffice.OfficeApi.IRibbonUI)
        Try
            SaveLog("DEBUG", LogType.Ribbon, "RibbonLoaded started", False)
            ' Ribbon load also goes through CheckCoreAuthorised, because the ribbon can load
            ' before any startup event has created core.
            CheckCoreAuthorised()
            core.RibbonLoaded(ribbon)
            SaveLog("DEBUG", LogType.Ribbon, "RibbonLoaded ended", False)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Each ribbon callback below follows the same pattern: make sure core exists, delegate, and on
    ''' an exception log it and return a neutral value. On error this one falls back to the product
    ''' name.
    ''' </summary>
    Function SetRibbonName(ByVal control As NetOffice.OfficeApi.IRibbonControl) As String
        Try
            CheckCoreAuthorised()
            SetRibbonName = core.SetRibbonName(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            SetRibbonName = CommonBL.ProductName
        End Try
    End Function




    Function GetVisible(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()

            GetVisible = core.GetVisible(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            ' Returning False on error hides the control instead of breaking the ribbon.
            GetVisible = False
        End Try
    End Function

    Function GetEnabled(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            GetEnabled = core.GetEnabled(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            GetEnabled = False
        End Try
    End Function

    Function GetSupertip(ByVal control As NetOffice.OfficeApi.IRibbonControl) As String
        Try
            CheckCoreAuthorised()
            GetSupertip = core.GetSupertip(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            GetSupertip = ""
        End Try
    End Function
    ''' <summary>
    ''' Reports False without asking core when no presentation is open. The inner catch returns
    ''' False without logging, so only failures outside it reach the error log.
    ''' </summary>
    Function GetButtonPressed(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            Try
                ' Presentations.Count is read before core is tested, so a failure reading the
                ' application lands in the inner catch and gives False.
                If AddinCore.Appl.Presentations.Count > 0 AndAlso core IsNot Nothing Then
                    GetButtonPressed = core.GetButtonPressed(control)
                Else
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            GetButtonPressed = False
        End Try
    End Function
    ''' <summary>
    ''' The getters from here down to the item getters differ only in what they ask core or
    ''' AddinCore for and in the fallback they return when an exception is caught.
    ''' </summary>
    Function setVertAlignButton(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            setVertAlignButton = core.SetVertAlignButton(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            setVertAlignButton = False
        End Try
    End Function
    Function GetShowLabel(ByVal control As NetOffice.OfficeApi.IRibbonControl) As String
        Try
            CheckCoreAuthorised()
            GetShowLabel = core.GetShowLabel(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            GetShowLabel = ""
        End Try
    End Function

    Function GetSize(ByVal control As NetOffice.OfficeApi.IRibbonControl) As String
        Try
            CheckCoreAuthorised()
            GetSize = core.GetSize(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            GetSize = ""
        End Try
    End Function

    Function getSepVisibility(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            Return core.GetSepVisibility(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return False
        End Try
    End Function
    Function SetIndentOverrideButton(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            Return core.SetIndentOverrideButton(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return False
        End Try
    End Function

    Function setWrapButton(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            Return core.SetWrapButton(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return False
        End Try
    End Function
    Function setCamoButton(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            Return AddinCore.SetCamoButton(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return False
        End Try
    End Function
    Function SetValviLorContextButton(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            ' Reads the user setting directly, with no call into core beyond making sure it
            ' exists.
            Return My.Settings.ShowValviLorContextMenus
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return False
        End Try
    End Function
    Function setNoFlyButton(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            Return AddinCore.SetNoFlyButton(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Delegates to the checkbox handler with pressed forced to True, regardless of the control's
    ''' state.
    ''' </summary>
    Sub setDialogAction(ByVal control As NetOffice.OfficeApi.IRibbonControl)
        Try
            CheckCoreAuthorised()
            core.SetCheckboxAction(control, True)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' The onAction names built in getIdMsoCommands end in the control type, so each repurposed
    ''' built-in command lands on one of these three handlers. All three share the interception
    ''' logic.
    ''' </summary>
    Public Sub captureShortcutAssignment_toggleButton(control As IRibbonControl, pressed As Boolean, ByRef cancelDefault As Boolean)
        InterceptStandardPowerPointCommands(control, cancelDefault)
    End Sub
    Public Sub captureShortcutAssignment_button(control As IRibbonControl, ByRef cancelDefault As Boolean)
        ' The button handler starts from cancelDefault False. The other two pass on whatever value
        ' the host supplied.
        cancelDefault = False
        InterceptStandardPowerPointCommands(control, cancelDefault)
    End Sub
    Public Sub captureShortcutAssignment_checkbox(control As IRibbonControl, pressed As Boolean, ByRef cancelDefault As Boolean)
        InterceptStandardPowerPointCommands(control, cancelDefault)
    End Sub

    ''' <summary>The WPF mouse check in a method of its own, so the interception runs without WPF.</summary>
    Private Shared Function IsLeftMouseButtonPressed() As Boolean
        Return System.Windows.Input.Mouse.LeftButton.HasFlag(System.Windows.Input.MouseButtonState.Pressed)
    End Function

    ''' <summary>The Replace Fonts window (WPF) in a method of its own, so the interception runs without WPF.</summary>
    Private Sub ShowReplaceFont()
        ' The window is created on first use and then reused by each later Replace Fonts
        ' interception.
        If rf Is Nothing Then
            rf = New QuaveVan.ReplaceFont(AddinCore.Appl)
        End If
        rf.ShowDialog()
    End Sub

    ''' <summary>The WPF clipboard steps of the Paste interception in methods of their own, so the interception runs without WPF.</summary>
    Private Shared Function CsvDataFormat() As String
        Return System.Windows.DataFormats.CommaSeparatedValue
    End Function

    Private Shared Function HtmlDataFormat() As String
        Return System.Windows.DataFormats.Html
    End Function

    ''' <summary>
    ''' Returns every format name the current clipboard data object offers. InterceptPaste scans
    ''' these names for slide data.
    ''' </summary>
    Private Shared Function ClipboardFormats() As String()
        Dim iData As System.Windows.IDataObject = System.Windows.Clipboard.GetDataObject()
        Return iData.GetFormats()
    End Function

    ''' <summary>
    ''' Runs in place of a repurposed built-in command. Setting cancelDefault to True stops
    ''' PowerPoint's own command, and leaving it False lets the command run. There are three paths.
    ''' A Shift-click with shortcuts enabled opens the shortcut mapping dialog. When interception is
    ''' not allowed, the command is passed through. Otherwise the command is dispatched by control
    ''' id. Elapsed time is always recorded, even when the method fails.
    ''' </summary>
    Sub InterceptStandardPowerPointCommands(control As IRibbonControl, ByRef cancelDefault As Boolean)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            CheckCoreAuthorised()
            Try
                ' ModifierKeys must equal Shift exactly, so Shift+Ctrl does not open the mapping
                ' dialog.
                If System.Windows.Forms.Control.ModifierKeys = Keys.Shift AndAlso My.Settings.enableShortcuts Then
                    Dim Within_Mouse = IsLeftMouseButtonPressed()
                    Dim fromMouseClick As Short = GetAsyncKeyState(Keys.LButton)
                    SaveLog("DEBUG", LogType.Ribbon, "showShortcutKeyMappingIfRequired fromMouseClick =" & fromMouseClick, False)
                    ' The mapping dialog opens only when the key-state value for the left button
                    ' is exactly 1. Shift used with a keyboard shortcut gives another value and
                    ' falls through with cancelDefault False.
                    If fromMouseClick = 1 Then
                        If control.Id = "SlideMasterPreserveMaster" Then 'this control is sometimes swapped for checkbox/button/galleryids
                            'do not show for this id as does not have an assigned feature
                        Else
                            ' The dialog's return value decides whether PowerPoint's own command
                            ' is suppressed.
                            cancelDefault = Hotkeys.ShowShortcutKeyMappingDialog(control.Id, Nothing, False, True, Nothing)
                        End If
                    Else
                        cancelDefault = False
                    End If
                ElseIf AddinCore.CommandInterceptAllowed = False Then
                    cancelDefault = False
                Else
                    ' cancelDefault starts False, so any id not listed below, or a listed one
                    ' whose conditions fail, falls back to PowerPoint's command. The multi-painter
                    ' is reset for every intercepted command before dispatch.
                    cancelDefault = False
                    Features.Painter.ResetMultiPainter()
                    Select Case control.Id
                        Case "GuidesShowHide"
                            ' The new guide visibility is passed in as the opposite of the current
                            ' DisplayGuides state, because the built-in toggle has not run yet.
                            AddinCore.coreColorTools.SyncGuidesVisibility(Not AddinCore.Appl.DisplayGuides = MsoTriState.msoTrue)
                        Case "FontDialog", "FontDialogPowerPoint"
                            ' When Ctrl and T are held as the font dialog fires, the Harvey ball
                            ' cycle runs instead and the dialog is suppressed.
                            If Hotkeys.IsControlKeyDown(3L) AndAlso Hotkeys.IsKeyDown(Keys.T) Then
                                CustomShapes.HarveyBallCycle()
                                cancelDefault = True
                            End If
                        Case "FontsReplaceFonts"
                            ' The custom window replaces the built-in one only for Power licences
                            ' or above, and only when Ctrl alone is not held. Holding Ctrl opens
                            ' PowerPoint's own dialog.
                            If LicenceMgt.IsPowerOrAbove() AndAlso System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                                ShowReplaceFont()
                                cancelDefault = True
                            End If
                        Case "ObjectsUngroup"
                            ' Ungroup is always replaced by the add-in's own action. ButtonActions
                            ' still applies the licence check.
                            ButtonActions(control)
                            cancelDefault = True
                        Case "ObjectsAlignCenterHorizontalSmart", "ObjectsAlignLeftSmart", "ObjectsAlignRightSmart", "ObjectsAlignTopSmart", "ObjectsAlignMiddleVerticalSmart", "ObjectsAlignBottomSmart"
                            ' Holding Ctrl alone lets the built-in smart alignment run unchanged.
                            If System.Windows.Forms.Control.ModifierKeys <> Keys.Control Then
                                ' The busy flag stops a re-entrant alignment call while one is
                                ' running. ButtonActions catches its own exceptions, so the flag
                                ' is always cleared afterwards.
                                If Not AddinCore.coreShapeTools.AlreadyRunningAlignmentCommand Then 'alignbusy
                                    AddinCore.coreShapeTools.AlreadyRunningAlignmentCommand = True 'alignbusy
                                    ButtonActions(control)
                                    cancelDefault = True
                                    AddinCore.coreShapeTools.AlreadyRunningAlignmentCommand = False 'alignbusy
                                End If
                            End If
                        Case "Paste"
                            InterceptPaste(cancelDefault)
                        Case "IndentIncrease", "IndentDecrease"
                            ' An undo point is saved before indenting. The direction is +1 for
                            ' IndentIncrease and -1 for IndentDecrease, and the handler's result
                            ' decides whether PowerPoint's indent also runs.
                            CommonBL.SaveUndo()
                            cancelDefault = Hotkeys.HandleTextIndent(If(control.Id = "IndentIncrease", 1, -1), False, False)
                        ' These view ids have no special action: cancelDefault stays False and
                        ' PowerPoint runs its own command.
                        Case "ViewSlideShowReadingView", "ViewSlideShowView", "ViewFullScreenView"
                        Case "ReadingView"
                    End Select
                    ' Any intercepted command other than RedoOrRepeat clears LastPPPCommand. That
                    ' assignment also takes a new caption snapshot.
                    If control.Id <> "RedoOrRepeat" Then
                        LastPPPCommand = ""
                    End If
                End If
            Catch ex As Exception
                Dim inx As Exception = ex
                ' The innermost exception's message is shown, because the outer wrappers usually
                ' carry only generic text.
                Do Until inx.InnerException Is Nothing
                    inx = inx.InnerException
                Loop
                CommonBL.MyMsgBox(inx.Message, MsgBoxStyle.Information, "", False, False)
            Finally
                ' Usage is counted only when the add-in actually replaced the command and no other
                ' add-in command is running. The primary mouse button is read after allowing for
                ' swapped buttons, so the count can tell a click from a shortcut.
                If AddinCore.CommandInProgress = False Then
                    If cancelDefault = True Then
                        Dim mouseDown As Boolean = GetAsyncKeyState(If(GetSystemMetrics(SM_SWAPBUTTON) <> 0, Keys.RButton, Keys.LButton)) = 1
                        Hotkeys.UpdateFunctionCount(control.Id, mouseDown)
                    End If
                End If
            End Try
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        Finally
            ' Timing is recorded under this method's own name on every path, including exceptions.
            Features.Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>The paste interception (WPF clipboard formats) in a step of its own, so the other intercepts run without WPF.</summary>
    Private Sub InterceptPaste(ByRef cancelDefault As Boolean)
                            ' A table-data format reported by GetClipboardTableDataFormat selects
                            ' a table-style paste; Nothing means the clipboard holds no table
                            ' data. Any exception in this block is swallowed, so PowerPoint's
                            ' paste runs unless cancelDefault was already set.
                            Try
                                Dim tbstr As String = GetClipboardTableDataFormat(False, False)
                                If tbstr IsNot Nothing Then
                                    ' Covers both a selected table shape and text being edited
                                    ' inside a table. In either case, confirmed data overwrites
                                    ' the existing table.
                                    If (AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes AndAlso AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable) OrElse (AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText AndAlso AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable) Then
                                        Dim confirmTableConvMsg As String
                                        ' The confirmation text is chosen by format. A tab
                                        ' separator and other single-character separators are
                                        ' named as separators. Spreadsheet and CSV data are
                                        ' described as data-only, and any other format name is
                                        ' quoted as is.
                                        If tbstr = vbTab Then
                                            confirmTableConvMsg = "Paste 'Tab' separated clipboard data into table and overwrite any existing data?"
                                        ElseIf tbstr.Length = 1 Then
                                            confirmTableConvMsg = "Paste '" & tbstr & "' separated clipboard data into table and overwrite any existing data?"
                                        ElseIf tbstr = XMLSpreadsheet Then
                                            confirmTableConvMsg = "Paste Excel clipboard data into table (data only, no formatting)?"
                                        ElseIf tbstr = CsvDataFormat() Then
                                            confirmTableConvMsg = "Paste CSV clipboard data into table (data only, no formatting)?"
                                        Else
                                            confirmTableConvMsg = "Paste " & tbstr & " clipboard data into table and overwrite existing data (no format changes)?"
                                        End If
                                        If vbYes = CommonBL.MyMsgBox(confirmTableConvMsg, MsgBoxStyle.YesNo, "Paste Destination Format?", False, False) Then
                                            AddinCore.ButtonActions("PasteDataAsATable", Nothing, False, False, Nothing, False)
                                            cancelDefault = True
                                        End If
                                    ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone Or AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides Then
                                        ' A single-character separator qualifies, as do the HTML
                                        ' format, the spreadsheet format and the two-character ",
                                        ' " separator, which the length test would miss.
                                        If tbstr.Length = 1 OrElse {HtmlDataFormat(), XMLSpreadsheet, ", "}.Contains(tbstr) Then 'to see html format you must select the table in ppt and paste into a message window. the Table html will be shown but not the whole <html>
                                            Dim showMsg As Boolean = My.Settings.showAutoconvertTableMsg
                                            ' msgresult starts as Yes, so when the prompt has been
                                            ' turned off the conversion happens without asking.
                                            Dim msgresult As MsgBoxResult = vbYes
                                            If showMsg Then
                                                msgresult = CommonBL.MyMsgBox("This data can be auto-converted to a table." & vbCrLf & vbCrLf & "Paste your data using the presentation's default table format?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Paste in table format?", My.Settings.showAutoconvertTableMsg, showMsg)
                                                ' Whatever value showMsg holds after the dialog is
                                                ' stored, so the prompt can stay suppressed from
                                                ' then on.
                                                My.Settings.showAutoconvertTableMsg = showMsg
                                            End If
                                            If msgresult = vbYes Then
                                                AddinCore.ButtonActions("PasteDataAsATable", Nothing, False, False, Nothing, False)
                                                cancelDefault = True
                                            End If
                                        End If
                                    ElseIf tbstr IsNot Nothing AndAlso AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                                        Dim dt As DataTable = AddinCore.PTR.GetClipboardData(tbstr)
                                        ' When the clipboard grid has one cell per selected shape,
                                        ' the data can go into the shapes themselves. For example,
                                        ' 2 rows by 3 columns matches 6 selected shapes, and the
                                        ' user is offered a shape import instead of a table.
                                        If dt.Rows.Count * dt.Columns.Count = AddinCore.Appl.ActiveWindow.Selection.ShapeCount() Then
                                            If MyMsgBox("The clipboard content can be imported into the selected shapes." & vbCrLf & vbCrLf & "Paste your data as text into selected shapes?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Paste in box table format?", False, False) = vbYes Then
                                                AddinCore.ButtonActions("ImportExcelOrTabularTextToShapes", Nothing, False, False, Nothing, False)
                                                cancelDefault = True
                                            End If
                                        Else
                                            'this data can be converted to table or import it into multi boxes
                                            Dim showMsg As Boolean = My.Settings.showAutoconvertTableMsg
                                            Dim msgresult As MsgBoxResult = vbYes
                                            If showMsg Then
                                                msgresult = CommonBL.MyMsgBox("This data can be auto-converted to a table." & vbCrLf & vbCrLf & "Paste your data using the presentation's default table format?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Paste in table format?", My.Settings.showAutoconvertTableMsg, showMsg)
                                                My.Settings.showAutoconvertTableMsg = showMsg
                                            End If
                                            If msgresult = vbYes Then
                                                AddinCore.ButtonActions("PasteDataAsATable", Nothing, False, False, Nothing, False)
                                                cancelDefault = True
                                            End If
                                        End If
                                    End If
                                ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides AndAlso AddinCore.Appl.ActiveWindow.Selection.SlideRange.Count > 1 Then
                                    'for multislide selection paste and no table data in clipboard, paste all slides 
                                    Dim pastingSlides As Boolean = False
                                    For Each format As String In ClipboardFormats() ' Check for slide data to paste
                                        ' Clipboard data offering any format with "Slide" in its
                                        ' name counts as slides, which PowerPoint's own paste
                                        ' handles.
                                        If format.IndexOf("Slide", StringComparison.OrdinalIgnoreCase) <> -1 Then
                                            pastingSlides = True
                                            Exit For
                                        End If
                                    Next
                                    If pastingSlides = False Then
                                        ' Otherwise the clipboard is pasted into each selected
                                        ' slide's shapes in turn, and the built-in single paste is
                                        ' suppressed.
                                        For Each selSlide In AddinCore.Appl.ActiveWindow.Selection.SlideRange.ToList()
                                            selSlide.Shapes.Paste()
                                        Next
                                        cancelDefault = True
                                    End If
                                End If
                            Catch
                            End Try
    End Sub

    ''' <summary>
    ''' Shows the current licence mode in an upgrade prompt. Only a Yes answer opens the purchase
    ''' page; No and Cancel do nothing.
    ''' </summary>
    Public Shared Sub Unauthorized()
        Dim strLicVer As String = LicenceMgt.GetLicenceModeDescription()
        If vbYes = (CommonBL.MyMsgBox(String.Format("This feature is not available in your {0} License{1}{2}Do you wish to upgrade your license?", strLicVer, vbCrLf, vbCrLf), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation, "", False, False)) Then
            PTRibbon.OpenPurchasePage("unauthorized", "", "", "upgrade")
        End If
    End Sub
    Sub setCheckboxAction(ByVal control As NetOffice.OfficeApi.IRibbonControl, ByVal isPressed As Boolean)
        Try
            ' A False result means the control's tag requires a licence the user lacks. When the
            ' result is Nothing, because there is no control or the tag is shorter than 3
            ' characters, comparing it with False gives Nothing, which If treats as not true, so
            ' the action runs.
            If CheckCoreAuthorised(control) = False Then
                Unauthorized()
            Else
                core.SetCheckboxAction(control, isPressed)
            End If
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub
    Sub SetToggleAction(ByVal control As NetOffice.OfficeApi.IRibbonControl, ByVal isPressed As Boolean)
        Try
            If CheckCoreAuthorised(control) = False Then
                Unauthorized()
            Else
                core.SetToggleAction(control, isPressed)
            End If
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub


    Function setFootnoteButton(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Boolean
        Try
            CheckCoreAuthorised()
            Return AddinCore.setFootnoteButton(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return False
        End Try
    End Function

    Sub OnRibbonAction(ByVal control As NetOffice.OfficeApi.IRibbonControl)
        Try
            CheckCoreAuthorised()
            core.OnRibbonAction(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub
    Function GetRibbonLabel(ByVal control As NetOffice.OfficeApi.IRibbonControl) As String
        Try
            CheckCoreAuthorised()
            Return AddinCore.GetRibbonLabelText(control.Id, True, Nothing)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return ""
        End Try
    End Function

    Function GetRibbonImage(ByVal control As NetOffice.OfficeApi.IRibbonControl) As System.Drawing.Bitmap
        Try
            CheckCoreAuthorised()
            Return core.GetRibbonImage(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Core fills dtm through its second argument with the menu XML. When an exception is caught,
    ''' the method returns a fixed menu holding one disabled error entry.
    ''' </summary>
    Function GetTableColsContent(ctrl As IRibbonControl) As String
        Try
            CheckCoreAuthorised()
            Dim dtm As String = ""
            core.GetTableColsContent(ctrl, dtm)
            Return dtm
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        Finally
            ' The SortTable_1 control is invalidated after every call, whether or not building the
            ' menu succeeded.
            PTRibbon.InvalidateControlWrapper("SortTable_1")
        End Try
        Return "<menu xmlns='http://schemas.microsoft.com/office/2009/07/customui'><button id='err' label='Menu unavailable (error)' enabled='false'/></menu>"
    End Function

    Function GetItemHeight(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Integer
        Try
            CheckCoreAuthorised()

            Return core.GetItemHeight(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            ' Returning Nothing from a function typed Integer yields 0 in the three item getters
            ' that do this.
            Return Nothing
        End Try
    End Function

    Function GetItemWidth(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Integer
        Try
            CheckCoreAuthorised()
            Return core.GetItemWidth(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return Nothing
        End Try
    End Function

    Function GetItemImage(ByVal control As NetOffice.OfficeApi.IRibbonControl, ByVal selectedIndex As Integer) As System.Drawing.Bitmap
        Try
            CheckCoreAuthorised()
            Return core.GetItemImage(control, selectedIndex)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return Nothing
        End Try
    End Function

    Function GetItemID(ByVal control As NetOffice.OfficeApi.IRibbonControl, ByVal selectedIndex As Integer) As String
        Try
            CheckCoreAuthorised()
            Return core.GetItemID(control, selectedIndex)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return ""
        End Try
    End Function

    Function GetItemCount(ByVal control As NetOffice.OfficeApi.IRibbonControl) As Integer
        Try
            CheckCoreAuthorised()
            Return core.GetItemCount(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Takes the control as Object but uses the same image lookup as GetRibbonImage.
    ''' </summary>
    Function GetTopRibbonImage(ByVal control As Object) As System.Drawing.Bitmap
        Try
            CheckCoreAuthorised()
            Return core.GetRibbonImage(control)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return Nothing
        End Try
    End Function


    Friend Function GetImage(ByVal imageName As String) As System.Drawing.Bitmap
        Try
            CheckCoreAuthorised()
            ' Index 0 is passed to core's image lookup for every name.
            Return core.GetImage(imageName, 0)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
            Return Nothing
        End Try
    End Function


    Sub OnGalleryAction(ByVal control As NetOffice.OfficeApi.IRibbonControl, ByVal selectedId As String, ByVal selectedIndex As Integer)
        Try
            If CheckCoreAuthorised(control) = False Then
                Unauthorized()
            Else
                core.OnGalleryAction(control, selectedId, selectedIndex)
            End If
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub

    Sub GalleryActions(ByVal control As NetOffice.OfficeApi.IRibbonControl)
        Try
            If CheckCoreAuthorised(control) = False Then
                Unauthorized()
            Else
                AddinCore.PTR.GalleryActions(control)
            End If
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub

    Sub ButtonActions(ByVal control As NetOffice.OfficeApi.IRibbonControl)
        Try
            If CheckCoreAuthorised(control) = False Then
                Unauthorized()
            Else
                ' The control id selects the action. The True flag here differs from the False
                ' that the paste interception passes for its own named actions.
                AddinCore.ButtonActions(control.Id, Nothing, False, True, Nothing, False)
            End If
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the ribbon XML from the RibbonUI resource, falling back to a direct ResourceManager
    ''' read if the typed property throws. Generated command elements replace the shortcut
    ''' placeholder. Regex.Replace with Singleline lets .*? span line breaks, and the lazy match
    ''' removes each marked block on its own. Power-marked blocks are removed only for Power,
    ''' Enterprise and Developer licences, and the context-menu option block is always removed. On
    ''' an exception, whatever string has been built so far is returned, which may be empty.
    ''' </summary>
    Public Overrides Function GetCustomUI(RibbonID As String) As String
        GetCustomUI = ""
        Try
            SaveLog("DEBUG", LogType.Ribbon, "GetCustomUI starting", False)
            Try
                GetCustomUI = My.Resources.RibbonUI
            Catch ex As Exception
                SaveLog("ERRORLOG", LogType.Ribbon, "GetCustomUI:" & ex.ToString, False)
                GetCustomUI = My.Resources.ResourceManager.GetString("RibbonUI")
                SaveLog("ERRORLOG", LogType.Ribbon, "GetCustomUI Loaded directly", False)
            End Try
            GetCustomUI = GetCustomUI.Replace("<!-- SHORTCUT_ITEMS_PLACEHOLDER -->", getIdMsoCommands())
            Select Case LicenceMgt.GetLicenceMode()
                Case LicenceMods.Power, LicenceMods.Enterprise, LicenceMods.Developer
                    GetCustomUI = Regex.Replace(GetCustomUI, "<!--REMOVE_POWER_START-->.*?<!--REMOVE_POWER_END-->", "", RegexOptions.Singleline)
            End Select
            GetCustomUI = Regex.Replace(GetCustomUI, "<!--REMOVE_CONTEXT_MENUS_OPTION_START-->.*?<!--REMOVE_CONTEXT_MENUS_OPTION_END-->", "", RegexOptions.Singleline)
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, "GetCustomUI:" & ex.ToString, False)
        End Try
        Return GetCustomUI
    End Function

    Private Function getIdMsoCommands() As String
        getIdMsoCommands = ""
        If Hotkeys.Enabled Then

            ' Each entry is expected as an idMso followed by a comma and a control type. CR and LF
            ' are both separators, and empty entries from CRLF pairs are dropped.
            Dim aIdMso As String() = GetIdMso(False).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            Dim i As Integer = 0
            Dim limit As Integer = 9999
            For Each mso As String In aIdMso
                Dim sCtrlTypeArr As String() = mso.Split(","c)
                ' Only entries whose type passes AllowedMsoControl are emitted.
                If Hotkeys.AllowedMsoControl(sCtrlTypeArr(1), True) Then
                    ' For example, an entry "Paste,button" becomes a command element for idMso
                    ' Paste with onAction captureShortcutAssignment_button, which is the button
                    ' handler in this class.
                    getIdMsoCommands &= "<command idMso=""" & sCtrlTypeArr(0) & """ onAction=""" & "captureShortcutAssignment_" & sCtrlTypeArr(1) & """/>" & vbCrLf
                    i += 1
                End If
                ' The loop stops once i passes the limit, that is, after 10000 commands have been
                ' emitted.
                If i > limit Then Exit For
            Next
        End If
    End Function
    ''' <summary>
    ''' Creates core on first call and, when given a control, checks its licence. Without a control,
    ''' or with a tag shorter than 3 characters, the method returns Nothing, which callers do not
    ''' treat as a refusal.
    ''' </summary>
    Protected Friend Shared Function CheckCoreAuthorised(Optional control As OfficeApi.IRibbonControl = Nothing) As Boolean?
        Try
            If core Is Nothing Then
                core = New AddinCore()
            End If

            If control IsNot Nothing Then
                If Len(control.Tag) >= 3 Then
                    ' The first three tag characters are converted to a number. For example, a tag
                    ' beginning "012" gives 12, which is then tested against the user's licence
                    ' features.
                    Dim reqLic As Long = Mid(control.Tag, 1, 3)
                    ' The activation and trial controls, and tags equal to "000", are allowed only
                    ' when the licence level is None or lower. Array Contains compares ids
                    ' exactly, ignoring Option Compare Text.
                    If New String() {"ActivateByUsername", "ActivateProduct", "StartFreeTrial"}.Contains(control.Id) OrElse control.Tag = "000" Then
                        Return LicenceMgt.licenceFeatures <= LicenceMods.None
                    Else
                        Return LicenceMgt.isOverlap(reqLic, LicenceMgt.licenceFeatures)
                    End If
                End If
            End If
        Catch ex As Exception
            SaveLog("ERRORLOG", LogType.Ribbon, ex.ToString, False)
        End Try
        ' Also reached when an exception was logged, so a failed check returns Nothing rather than
        ' False.
        Return Nothing
    End Function


End Class
