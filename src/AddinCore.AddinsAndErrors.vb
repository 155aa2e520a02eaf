' This code tracks the add-in's window and task pane state, finds and toggles COM add-ins, reacts
' to Office theme changes, and handles process-wide errors and assembly loading. The shared COM
' add-in helpers all loop over Appl.COMAddIns and match an entry by ProgId and Guid.
' IsThinkCellInstalled keeps its result in the shared nullable fields thinkCellConnected and
' thinkCellInstalled, which ThinkCellAddinRefreshState fills. ThreadExceptionHandler logs thread
' and domain exceptions with their whole inner-exception chain. It also resolves a few libraries
' by loading them as raw bytes from the folder this assembly sits in.
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json

Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ColorTaskpane.BL
Imports QuaveVan.ShapeTaskpane.BL
Imports QuaveVan.GalleryTaskpane.BL
Imports QuaveVan.GUI
Imports QuaveVan.Toolbox

Partial Public Class AddinCore

    ' Objects for running the task panes

    ' Global access to toolbox guide functionality
    Friend Shared ToolboxGuides As Toolbox.Guides

    ' Object for monitoring ToolBox snap
    Friend Shared snapMonitor As SnapMovementMonitor

    ''' <summary>
    ''' Per-window flags recording which task panes were open and whether a slideshow is running.
    ''' </summary>
    Protected Friend Class WindowState
        Protected Friend proofingTaskPaneShown As Boolean = False
        Protected Friend buildTaskPaneShown As Boolean = False
        Protected Friend colorTaskPaneShown As Boolean = False
        Protected Friend chartTaskPaneShown As Boolean = False
        Protected Friend galleryTaskPaneShown As Boolean = False
        Protected Friend shapeTaskPaneShown As Boolean = False
        Protected Friend slideshowMode As Boolean = False

        ''' <summary>
        ''' Only the color, chart, gallery and shape pane flags count here; proofing, build and
        ''' slideshowMode have no effect on the result.
        ''' </summary>
        Protected Friend Function RestoreTaskPanesRequired() As Boolean
            Return colorTaskPaneShown OrElse chartTaskPaneShown OrElse galleryTaskPaneShown OrElse shapeTaskPaneShown
        End Function
    End Class

    ''' <summary>
    ''' A refresh runs when forced or when neither cache has a value. Every path through
    ''' ThinkCellAddinRefreshState sets thinkCellInstalled, so .Value has a value after a refresh.
    ''' </summary>
    Protected Friend Shared Function IsThinkCellInstalled(Optional forceRefresh As Boolean = False) As Boolean
        If forceRefresh OrElse (Not thinkCellConnected.HasValue AndAlso Not thinkCellInstalled.HasValue) Then ThinkCellAddinRefreshState()
        Return thinkCellInstalled.Value
    End Function

    ''' <summary>
    ''' An entry matches if its ProgId contains the text as a case-sensitive substring or its Guid
    ''' string is exactly equal. The first match sets both caches and returns. If nothing matches,
    ''' or enumeration throws, both caches are set to False.
    ''' </summary>
    Private Shared Sub ThinkCellAddinRefreshState()
        Try
            For Each itm As COMAddIn In Appl.COMAddIns
                If (itm.ProgId.Contains("thinkcell.addin") OrElse itm.Guid.Equals("{D52B1FA2-1EF8-4035-9DA6-8AD0F40267A1}")) Then
                    thinkCellConnected = itm.Connect
                    thinkCellInstalled = True
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
        thinkCellConnected = False
        thinkCellInstalled = False
    End Sub

    ''' <summary>
    ''' Finding no match or hitting an error does nothing and reports nothing. The
    ''' thinkCellConnected cache is not updated here; call IsThinkCellInstalled(True) to refresh it.
    ''' </summary>
    Protected Friend Shared Sub ThinkCellAddinConnect(activate As Boolean)
        Try

            For Each itm As COMAddIn In Appl.COMAddIns
                If (itm.ProgId.Contains("thinkcell.addin") OrElse itm.Guid.Equals("{D52B1FA2-1EF8-4035-9DA6-8AD0F40267A1}")) Then
                    itm.Connect = activate
                    Exit Sub
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the matching above, both ProgId and Guid must be exactly equal. Returns True only if
    ''' a match was found and setting Connect did not throw; otherwise returns False.
    ''' </summary>
    Protected Friend Shared Function DisconnectAddin(name As String, guid As String) As Boolean
        Try
            For Each itm As COMAddIn In Appl.COMAddIns
                If (itm.ProgId.Equals(name) AndAlso itm.Guid.Equals(guid)) Then
                    itm.Connect = False
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Setting Connect to False and then True cycles the matched add-in's connection.
    ''' </summary>
    Protected Friend Shared Function ReconnectThisAddin(name As String, guid As String) As Boolean
        Try
            For Each itm As COMAddIn In Appl.COMAddIns
                If (itm.ProgId.Equals(name) AndAlso itm.Guid.Equals(guid)) Then
                    itm.Connect = False
                    itm.Connect = True
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Builds the monitor only once, so later calls do nothing. It polls every 250 ms, stops after
    ''' 6 idle seconds, and ignores moves under 0.1 points.
    ''' </summary>
    Public Sub InitialiseSnapTimer()
        If (snapMonitor Is Nothing) Then
            snapMonitor = New SnapMovementMonitor(Appl, ToolboxGuides, "PP_GUID", "1") With {
                    .PollIntervalMs = 250,
                    .IdleStopSeconds = 6,
                    .MoveTolerancePoints = 0.1F
                    }
            snapMonitor.WireUp()
        End If
    End Sub


    ''' <summary>
    ''' Each tool gets its own Try, so a failure in one tool is logged and the others still update.
    ''' The ?. operator skips tools that have not been created.
    ''' </summary>
    Private Shared Sub OfficeThemeColor_OfficeColorThemeChanged(sender As Object, e As EventArgs)
        Try
            coreShapeTools?.UpdateColorTheme()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "OfficeThemeColor_OfficeColorThemeChanged CShT: " & ex.ToString, False)
        End Try

        Try
            coreChartTools?.UpdateThemeColor()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "OfficeThemeColor_OfficeColorThemeChanged CChT: " & ex.ToString, False)
        End Try

        Try
            coreGalleryTools?.UpdateThemeColor()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "OfficeThemeColor_OfficeColorThemeChanged CGaT: " & ex.ToString, False)
        End Try

        Try
            coreColorTools?.UpdateThemeColor()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "OfficeThemeColor_OfficeColorThemeChanged CCoT: " & ex.ToString, False)
        End Try

        Try
            ' The ribbon is invalidated only when the new theme is Black.
            If OfficeThemeColor.CurrentTheme = ThemeChange.OfficeThemeColors.Black Then
                PTRibbon.InvalidateWrapper()
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "OfficeThemeColor_OfficeColorThemeChanged Ribbon: " & ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' The values are single bits, so they can be combined; for example, SettingsConfig Or Palette
    ''' = 5.
    ''' </summary>
    <Flags()>
    Protected Friend Enum Contents
        SettingsConfig = 1
        SettingsFull = 2
        Palette = 4
        Beta = 8
    End Enum


End Class

<ComVisible(False)>
Public Class ThreadExceptionHandler

    Public Sub Application_ThreadException(sender As Object, e As ThreadExceptionEventArgs)
        CommonBL.SaveLog("ERROR", LogType.Ribbon, "Application_ThreadException: " & FlattenException(e.Exception), False)

    End Sub

    Public Sub CurrentDomain_UnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
        CommonBL.SaveLog("ERROR", LogType.Ribbon, "CurrentDomain_UnhandledException: " & FlattenException(TryCast(e.ExceptionObject, Exception)), False)
    End Sub

    ''' <summary>
    ''' The first branch handles only names whose upper-cased form starts with one of the three
    ''' prefixes. It looks for the DLL next to the executing assembly. Returning Nothing lets the
    ''' runtime carry on with its normal load failure.
    ''' </summary>
    Public Function CurrentDomain_AssemblyResolve(sender As Object, args As System.ResolveEventArgs) As System.Reflection.Assembly
        Dim fileName As String = ""
        Dim asm As String = ""
        Dim bytes As Object

        Try
            If (args.Name.ToUpper().StartsWith("XCEED.WPF") OrElse
               args.Name.ToUpper().StartsWith("DOCUMENTFORMAT.OPENXML,") OrElse
               args.Name.ToUpper().StartsWith("NEWTONSOFT.JSON")) Then

                asm = My.Computer.FileSystem.GetParentPath(System.Reflection.Assembly.GetExecutingAssembly().Location())
                Dim assemblyToLoad As String

                ' For "Newtonsoft.Json, Version=..., Culture=neutral" this gives
                ' "Newtonsoft.Json.dll". A name with no comma makes IndexOf return -1, Substring
                ' throws, and control moves to the Catch.
                assemblyToLoad = args.Name.Substring(0, args.Name.IndexOf(",")) & ".dll"
                fileName = Path.Combine(asm, assemblyToLoad)
                If (File.Exists(fileName)) Then
                    bytes = File.ReadAllBytes(fileName)
                    Return System.Reflection.Assembly.Load(bytes)
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "Assembly_Resolve Name: " & args.Name, False)
            CommonBL.SaveLog("ERROR", LogType.LogError, "Assembly_Resolve asm: " & asm, False)
            CommonBL.SaveLog("ERROR", LogType.LogError, "Assembly_Resolve FileName: " & fileName, False)
            CommonBL.SaveLog("ERROR", LogType.LogError, "Assembly_Resolve Error: " & ex.ToString, False)

            ' This fallback runs only after an exception in the Try. The lazy group takes the text
            ' up to the first comma, or the whole name if there is no comma, so "Foo" becomes
            ' "Foo.dll".
            Dim re As New System.Text.RegularExpressions.Regex("^(.+?)(,|$)")
            Dim m As System.Text.RegularExpressions.Match = re.Match(args.Name)
            If m.Success Then
                Dim assemblyName As String = m.Groups(1).Value & ".dll"
                asm = My.Computer.FileSystem.GetParentPath(System.Reflection.Assembly.GetExecutingAssembly().Location())

                fileName = Path.Combine(asm, assemblyName)
                If (File.Exists(fileName)) Then
                    bytes = File.ReadAllBytes(fileName)
                    Return System.Reflection.Assembly.Load(bytes)
                End If

            End If
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks the InnerException chain from the outermost exception inwards, writing each level's
    ''' message and then its stack trace. Nothing gives an empty string, which can happen when
    ''' TryCast at the domain handler gets a thrown object that is not an Exception.
    ''' </summary>
    Private Function FlattenException(ByVal exception As Exception) As String
        Dim strBuilder As New StringBuilder()

        While exception IsNot Nothing
            strBuilder.AppendLine(exception.Message)
            strBuilder.AppendLine(exception.StackTrace)

            exception = exception.InnerException
        End While

        Return strBuilder.ToString()
    End Function
End Class
