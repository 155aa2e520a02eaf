' Gates diagnostic logging, inspects the running Office host, and does start-up housekeeping for
' the add-in. Logging is switched on by the presence of a flag file, which is checked at most once
' per LogCheckIntervalSeconds through a shared timestamp and cached flag.
' DelayWriteDebugSettingsIssue queues lines in a shared buffer that WriteDebugSettingsIssue
' flushes before writing its own line. The idMso list and the MAC address are built on first use
' and cached in shared fields. Option Compare Text makes =, <> and Select Case string tests
' case-insensitive, but String methods such as Contains or StartsWith are unaffected.
Option Compare Text
Imports PowerPoint = NetOffice.PowerPointApi
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.IO.Packaging
Imports System.Xml.XPath
Imports DocumentFormat.OpenXml.Packaging
Imports OpenXmlPowerTools
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports System.Net.NetworkInformation
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation

Partial Public Class CommonBL

  ''' <summary>
  ''' Starts at DateTime.MinValue, so the elapsed time on the first call is huge and the first call
  ''' always scans for flag files.
  ''' </summary>
  Private Shared _lastLogCheckUtc As DateTime

  ''' <summary>
  ''' Returns the cached answer while the interval has not passed. Otherwise it rescans and enables
  ''' logging if any one of the candidate files exists. Exceptions are swallowed, and the flag as it
  ''' stood at that point is returned.
  ''' </summary>
  Private Shared Function IsLogginFileOn() As Boolean
    Try
      Dim currentUtc = DateTime.UtcNow
      ' For example, with a 30 second interval and a scan 10 seconds ago, the cached value comes
      ' back without touching the disk.
      If (currentUtc - _lastLogCheckUtc).TotalSeconds < LogCheckIntervalSeconds Then
        Return _writeLogsCached
      End If
      _lastLogCheckUtc = currentUtc
      ' Reset before scanning, so deleting every flag file turns logging off at the next scan.
      _writeLogsCached = False
      ' The candidates are the temp folder, a folder under Common Documents, and the add-in's base
      ' directory. The first existing file ends the search.
      For Each logFile As String In {Path.Combine(Path.GetTempPath(), "quavevan-enable-logging.txt"),
        Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\QuaveVan", "quavevan-enable-addin-logging.txt"),
        Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "quavevan-enable-addin-logging.txt"),
        Path.Combine(Path.GetTempPath(), "quavevan-enable-addin-logging.txt")}
        If File.Exists(logFile) Then
          _writeLogsCached = True
          Exit For
        End If
      Next
    Catch ex As Exception
    End Try
    Return _writeLogsCached
  End Function

  ''' <summary>
  ''' Created lazily by DelayWriteDebugSettingsIssue and emptied only by WriteDebugSettingsIssue.
  ''' Until then, queued lines stay in memory.
  ''' </summary>
  Private Shared logStringsToWrite As List(Of String)
#Region "WriteSettingsDebug"
  ''' <summary>
  ''' Writes only when the flag file exists and the stored username is one of two fixed accounts or
  ''' passes IsSuperAdminEmail. Queued lines are written first, so they precede str in the log.
  ''' </summary>
  Public Shared Sub WriteDebugSettingsIssue(Optional str As String = "")
    Try
      If IsLogginFileOn() Then
        If My.Settings.Username = "jordan@advisory.example" _
        OrElse My.Settings.Username = "dana.advisor@gmail.com" _
        OrElse IsSuperAdminEmail() Then
          If logStringsToWrite IsNot Nothing AndAlso logStringsToWrite.Count > 0 Then
            For Each logstr In logStringsToWrite
              SaveLog("LOGSETTINGS", LogType.Settings, $"{logstr}", False)
            Next
            ' Clearing after the flush keeps each queued line from being written more than once.
            logStringsToWrite.Clear()

          End If
          SaveLog("LOGSETTINGS", LogType.Settings, $"{str}", False)
        End If
      End If
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, $"WriteDebug2 {ex.ToString}", False)
    End Try
  End Sub
  ''' <summary>
  ''' Queues str without writing. Under the same gate as WriteDebugSettingsIssue, and when the gate
  ''' fails the text is dropped rather than kept for later.
  ''' </summary>
  Public Shared Sub DelayWriteDebugSettingsIssue(Optional str As String = "")
    Try
      If IsLogginFileOn() Then
        If My.Settings.Username = "jordan@advisory.example" _
        OrElse My.Settings.Username = "dana.advisor@gmail.com" _
        OrElse IsSuperAdminEmail() Then
          If logStringsToWrite Is Nothing Then logStringsToWrite = New List(Of String)
          logStringsToWrite.Add(str)
        End If
      End If
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, $"WriteDebug2 {ex.ToString}", False)
    End Try
  End Sub
  Public Shared Sub WriteDebug2(Optional str As String = "")
    Try
      ' AndAlso evaluates the admin check first, so other users never trigger a flag-file scan.
      If IsSuperAdminEmail() AndAlso IsLogginFileOn() Then SaveLog("LOG", LogType.License, $"{str}", False)
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, $"WriteDebug2 {ex.ToString}", False)
    End Try
  End Sub
  Public Shared Sub WriteDebug(Optional str As String = "")
    Try
      If IsLogginFileOn() Then SaveLog("LOG", LogType.License, $"{str}", False)
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, $"WriteDebug{ex.ToString}", False)
    End Try
  End Sub
  Public Shared Sub WriteDebugGallery(Optional str As String = "")
    Try
      ' Also logs without a flag file for one listed user on one domain, up to a fixed cutoff. The
      ' array Contains is case-sensitive, while the Domain test follows Option Compare Text.
      If IsLogginFileOn() OrElse ((New String() {"jane.doe"}).Contains(AddinCore.User) AndAlso AddinCore.Domain = "EXAMPLE" AndAlso Date.Now < New Date(2026, 4, 30)) Then SaveLog("LOG", LogType.License, $"{str}", False)
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, $"WriteDebug{ex.ToString}", False)
    End Try
  End Sub

  Public Shared Sub WriteDebugDetailed(Optional str As String = "")
    Try
      If IsLogginFileOn() Then SaveLog("LOG", LogType.Proofing, $"{str}", False)
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, $"WriteDebug{ex.ToString}", False)
    End Try
  End Sub
  Public Shared Sub WriteDebugAdmin(Optional str As String = "")
    Try
      If IsAdminEmail() AndAlso IsLogginFileOn() Then SaveLog("LOG", LogType.Proofing, $"{str}", False)
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, $"WriteDebug{ex.ToString}", False)
    End Try
  End Sub
  ''' <summary>
  ''' An empty argument falls back to the stored username (Nothing also counts as empty here). Both
  ''' substrings may appear anywhere and are matched case-sensitively. A Nothing username makes
  ''' Contains throw, which callers inside Try blocks turn into an error log entry.
  ''' </summary>
  Public Shared Function IsSuperAdminEmail(Optional emailaddress As String = "") As Boolean
    If emailaddress = "" Then emailaddress = My.Settings.Username
    Return (emailaddress.Contains("alex.sample") AndAlso emailaddress.Contains("@gmail.com")) _
      OrElse (emailaddress.Contains("alex") AndAlso emailaddress.Contains("@quavevan.com"))
  End Function
  Public Shared Function IsAdminEmail(Optional emailaddress As String = "") As Boolean
    If emailaddress = "" Then emailaddress = My.Settings.Username
    Return ((emailaddress.StartsWith("alex.sample@") OrElse emailaddress.StartsWith("alex.sample+") _
      OrElse emailaddress.StartsWith("casey.sample@") OrElse emailaddress.StartsWith("casey.sample+") _
      OrElse emailaddress.StartsWith("dana.advisor@") OrElse emailaddress.StartsWith("dana.advisor+") _
      OrElse emailaddress.StartsWith("morgan.sample@") OrElse emailaddress.StartsWith("morgan.sample+")) AndAlso emailaddress.EndsWith("@gmail.com")) _
      Or emailaddress.EndsWith("@quavevan.com")
  End Function
#End Region
#Region "OfficeEnvironment"
  Protected Friend Shared ReadOnly Property officeBitness() As String
    Get
      ' Derived from the process bitness, not from the registry.
      If is64bitOfficeEnvironment Then Return "64" Else Return "32"
    End Get
  End Property

  Protected Friend Shared Function getGalleryPath() As String
    Try
      Return CommonDataFolder
    Catch ex As Exception
      SaveLog("ERROR", LogType.LogError, ex.ToString, False)
    End Try
    Return ""
  End Function


  ''' <summary>
  ''' Reports the current process bitness and falls back to False if reading it throws.
  ''' </summary>
  Protected Friend Shared ReadOnly Property is64bitOfficeEnvironment() As Boolean
    Get
      Try
        Return Environment.Is64BitProcess

      Catch ex As Exception
        SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Return False
      End Try
    End Get
  End Property

  ''' <summary>
  ''' Probes Outlook keys for versions 14.0 to 17.0 in order, and the first recognised Bitness value
  ''' decides. If every key is missing, empty or unrecognised, the process bitness is used instead.
  ''' </summary>
  Protected Friend Shared ReadOnly Property is64bitOfficeRegistry() As Boolean
    Get
      Try
        Dim strOfficeRegKeyNamesBitness() As String = {"HKEY_LOCAL_MACHINE\Software\Microsoft\Office\14.0\Outlook",
          "HKEY_LOCAL_MACHINE\Software\Microsoft\Office\15.0\Outlook",
          "HKEY_LOCAL_MACHINE\Software\Microsoft\Office\16.0\Outlook",
          "HKEY_LOCAL_MACHINE\Software\Microsoft\Office\17.0\Outlook"}
        Dim strRegValueNamesBitness() As String = {"Bitness",
          "Bitness",
          "Bitness",
          "Bitness"}
        ' For example, with no 14.0 key and "x64" under 15.0, the loop returns True when i is 1.
        For i As Integer = 0 To strOfficeRegKeyNamesBitness.Length - 1
          Dim value As String = CStr(My.Computer.Registry.GetValue(strOfficeRegKeyNamesBitness(i), strRegValueNamesBitness(i), Nothing))
          Select Case strRegValueNamesBitness(i)
            Case "Bitness"
              Select Case value
                Case "x86"
                  Return False
                Case "x64"
                  Return True
                ' Under Option Compare Text an empty string also equals Nothing here, so an empty
                ' value moves on to the next key just as a missing one does.
                Case Nothing
                  'continue
              End Select
            Case "Path"
              If value IsNot Nothing Then Return True
          End Select

        Next
        Return Environment.Is64BitProcess
      Catch ex As Exception
        SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Return False
      End Try
    End Get
  End Property

  Protected Friend Shared Sub SaveUndo()
    ' Opens a fresh undo entry, so the changes that follow undo as their own step. Skipped when
    ' IsVersion2007 is set.
    If Not IsVersion2007 Then AddinCore.Appl.StartNewUndoEntry()
  End Sub
  Public Shared Function GetRandom(Optional Min As Integer = 100000, Optional Max As Integer = 999999) As Integer
    ' The Static local is created once and reused by later calls. Random.Next excludes Max, so the
    ' defaults yield 100000 to 999998.
    Static Generator As System.Random = New System.Random()
    Return Generator.Next(Min, Max)
  End Function
#End Region

  ''' <summary>
  ''' Checks run in a fixed order: any presentation open, then an active window with slides (unless
  ''' allowWhenNoSlides), then licence type 2. Only the first and third can show a message. Passing
  ''' all three opens an undo entry and, optionally, selects the nearest slide.
  ''' </summary>
  Friend Shared Function CheckWindowIsOpen(Optional showMsg As Boolean = False, Optional selectClosestSlide As Boolean = True, Optional allowWhenNoSlides As Boolean = False) As Boolean
    ' Gives the shape tools an application reference lazily, if they lack one.
    If AddinCore.coreShapeTools IsNot Nothing AndAlso IsNothing(AddinCore.coreShapeTools._application) Then
      AddinCore.coreShapeTools._application = AddinCore.Appl
    End If
    Dim result As Boolean
    If AddinCore.Appl.Presentations.Count = 0 Then
      If showMsg Then
        MyMsgBox("You must have an editable presentation open to use this function", MsgBoxStyle.Information, "", False, False)
      End If
      result = False
    ElseIf Not AddinCore.Appl.IsAnyActiveWindow OrElse (AddinCore.Appl.ActiveWindow.Presentation.Slides.Count = 0 AndAlso Not allowWhenNoSlides) Then
      result = False
    ElseIf LicenceMgt.licenceType <> 2 Then
      If showMsg Then
        MyMsgBox("You must have a valid license to use this function", MsgBoxStyle.Exclamation, "", False, False)
      End If
      result = False
    Else
      SaveUndo()
      If selectClosestSlide Then AddinCore.Appl.ActiveWindow.Selection.SelectNearestSlide(True)
      result = True
    End If

    Return result
  End Function

  ''' <summary>
  ''' Returns True for slide, outline and sorter views, and for normal view outside master editing.
  ''' Master editing in normal view is refused outright. Other views prompt to switch, and any
  ''' exception yields False.
  ''' </summary>
  Protected Friend Shared Function CheckViewToProceed(feature As String) As Boolean
    Dim proceed As Boolean = True
    Try
      Dim EditSlide As Boolean = False
      ' This case gets an information box with no offer to switch, unlike the prompt below.
      If AddinCore.Appl.ActiveWindow.ViewType = PowerPoint.Enums.PpViewType.ppViewNormal AndAlso CommonBL.IsMasterSlideView Then
        MyMsgBox(feature & " requires either Slide, Outline or Sorter View." & vbNewLine & vbNewLine & "Please change slide views to proceed.", MsgBoxStyle.Information, "", False, False)
        Return False
      End If

      Select Case AddinCore.Appl.ActiveWindow.ViewType
        Case PowerPoint.Enums.PpViewType.ppViewSlide,
        PowerPoint.Enums.PpViewType.ppViewOutline,
        PowerPoint.Enums.PpViewType.ppViewSlideSorter

        Case PowerPoint.Enums.PpViewType.ppViewNormal
          EditSlide = CommonBL.IsMasterSlideView
        ' Any other view, such as notes or handout, needs the prompt.
        Case Else
          EditSlide = True
      End Select
      If EditSlide = True Then
        ' Style 3 is Yes/No/Cancel, and anything but Yes aborts.
        If MyMsgBox(feature & " requires either Slide, Outline or Sorter View." & vbNewLine & vbNewLine & "Change to Slide View and proceed?", 3, "", False, False) = MsgBoxResult.Yes Then
          AddinCore.Appl.ActiveWindow.ViewType = PowerPoint.Enums.PpViewType.ppViewNormal
          AddinCore.Appl.Windows(1).ViewType = PowerPoint.Enums.PpViewType.ppViewNormal
          ' Slides are one-based. With no slides this throws, and the catch returns False.
          AddinCore.Appl.ActiveWindow.Presentation.Slides(1).Select()
        Else
          Return False
        End If
      End If
    Catch ex As Exception
      Return False
    End Try

    Return proceed
  End Function
  ''' <summary>
  ''' Any one of three signals counts as master view: the master view type, an enabled
  ''' MasterViewClose command, or the view's slide being a Master object. Errors count as not
  ''' master.
  ''' </summary>
  Protected Friend Shared Function IsMasterSlideView() As Boolean
    Try
      If AddinCore.Appl.ActiveWindow.ViewType = PowerPoint.Enums.PpViewType.ppViewSlideMaster Then Return True
      If AddinCore.Appl.CommandBars.GetEnabledMso("MasterViewClose") Then Return True
      If AddinCore.Appl.ActiveWindow.Selection.Type <> PowerPoint.Enums.PpSelectionType.ppSelectionNone Then
        If AddinCore.Appl.ActiveWindow.Selection.SlideRange.Count > 0 Then
          If AddinCore.Appl.ActiveWindow.View.Slide.GetType = GetType(PowerPoint.Master) Then
            Return True
          End If
        End If
      End If
    Catch ex As Exception
    End Try

    Return False
  End Function
  Protected Friend Shared Sub CloseSlideMasterView()
    AddinCore.Appl.CommandBars.ExecuteMso("MasterViewClose")
  End Sub
  Protected Friend Shared Sub GotoSlideMasterView()
    AddinCore.ButtonActions("ViewSlideMasterView", Nothing, False, False, Nothing, False)
  End Sub
  Protected Friend Shared Sub ZoomFitToWindow()
    AddinCore.ButtonActions("ZoomFitToWindow", Nothing, False, False, Nothing, False)
  End Sub

  ''' <summary>
  ''' Frame window class of PowerPoint, which differs between 2007 and later versions.
  ''' </summary>
  Friend Shared Function getClassName() As String
    If IsVersion2007 Then
      Return "PP12FrameClass"
    Else
      Return "PPTFrameClass"
    End If
  End Function

  Friend Shared Function GetActiveWindowHwnd() As Long
    Try
      ' FindWindow returns the first top-level window with that class, not necessarily the focused
      ' one, and returns 0 when none is found.
      Return CLng(NativeMethods.FindWindow(getClassName(), Nothing))
    Catch ex As TypeLoadException
      ' No user32 (Dll/EntryPointNotFound: the stand-in host on Mono): its one frame window is handle 0.
      Return 0
    End Try
  End Function
  ''' <summary>
  ''' Encrypt and Decrypt both pass this text to Simple3Des, so they must use the same value for
  ''' round trips to work.
  ''' </summary>
  Friend Shared ReadOnly Property MyProductName()
    Get
      Return "PRODUCT_KEY_PLACEHOLDER"
    End Get
  End Property
  Public Shared Property MinAdminAlertMonths() As Integer
    Get
      Return _MinAdminAlertMonths
    End Get
    Set(ByVal value As Integer)
      _MinAdminAlertMonths = value
    End Set
  End Property
  ''' <summary>
  ''' The initial value comes from posMinShapes and can be overwritten through the property.
  ''' </summary>
  Private Shared _MinAdminAlertMonths As Integer = posMinShapes
  Public Shared Property MinAdminReAlertMonths() As Integer
    Get
      Return _MinAdminReAlertMonths
    End Get
    Set(ByVal value As Integer)
      _MinAdminReAlertMonths = value
    End Set
  End Property
  Private Shared _MinAdminReAlertMonths As Integer = 1


  Public Sub SuspendDrawing()
  End Sub
  Public Sub ResumeDrawing()
  End Sub

  ''' <summary>
  ''' Any failure returns the literal "ENCRYPT ERROR" in place of ciphertext, so callers must test
  ''' for it.
  ''' </summary>
  Public Function Encrypt(plainText As String) As String
    Try
      Using des As New MySecurity.Simple3Des(CStr(MyProductName))
        Return des.EncryptData(plainText)
      End Using
    Catch
      Return "ENCRYPT ERROR"
    End Try
  End Function
  ''' <summary>
  ''' Only CryptographicException is caught here. It shows a message and returns "", while other
  ''' exception types reach the caller.
  ''' </summary>
  Public Function Decrypt(cipherText As String) As String
    Try
      Using des As New MySecurity.Simple3Des(CStr(MyProductName))
        Return des.DecryptData(cipherText)
      End Using
    Catch ex As System.Security.Cryptography.CryptographicException
      MyMsgBox("The data could not be decrypted with the password.", MsgBoxStyle.Information, "", False, False)
      Return ""
    End Try
  End Function

  ''' <summary>
  ''' Reads the version's idMso resource once and caches two variants. Blank lines and lines whose
  ''' first non-space character is an apostrophe are dropped. A "!" line goes only into the new
  ''' list, with its first character removed, and every other line goes into both. For example, "A",
  ''' "!B" and "'C" give msoString "A" and msoStringNew "A" and "B".
  ''' </summary>
  Friend Shared Function GetIdMso(Optional ByVal withConflictedButtonNames As Boolean = False) As String
    ' The cache test is emptiness, so a resource that yields no lines is parsed again on every
    ' call.
    If msoString = "" Then
      Dim msotxt As String = ""
      If IsVersion2007 Then
        msotxt = My.Resources.idMso2007
      ElseIf IsVersion2010 Then
        msotxt = My.Resources.idMso2010
      ElseIf IsVersion2013 Then
        msotxt = My.Resources.idMso2013
      ElseIf IsVersion2016 Then
        msotxt = My.Resources.idMso2016
      Else
        msotxt = My.Resources.idMso2019
      End If

      Dim msolines() As String = msotxt.Split({System.Environment.NewLine}, StringSplitOptions.None)
      Dim strBuild As New StringBuilder
      Dim strBuildNew As New StringBuilder() 'To use the new buttonname instead of the old buttonname for conflicted items, use msoStringNew instead of msoString
      Dim firstChar As Char
      For Each line In msolines
        If line <> "" Then
          firstChar = CStr(line).TrimStart()(0)
          If firstChar <> "'" Then
            ' In a single-line If, everything after Else on the line belongs to the Else branch,
            ' so non-"!" lines are appended to both builders.
            If firstChar = "!" Then strBuildNew.AppendLine(line.Substring(1)) Else strBuildNew.AppendLine(line) : strBuild.AppendLine(line)
          End If
        End If
      Next
      msoString = strBuild.ToString.TrimEnd
      msoStringNew = strBuildNew.ToString.TrimEnd
    End If

    ' The variant with the new names is only returned for 2016 when requested.
    If IsVersion2016 AndAlso withConflictedButtonNames Then
      Return msoStringNew
    Else
      Return msoString
    End If
  End Function

  ''' <summary>
  ''' Takes the physical address of the first Ethernet or Wi-Fi interface, in enumeration order,
  ''' that is neither empty nor the one excluded value. Other interface types are skipped.
  ''' Exceptions return "".
  ''' </summary>
  Friend Shared Function getMacAddressv2() As String
    'http://stackoverflow.com/questions/6803073/get-local-ip-address
    Try
      If macAddress = String.Empty Then
        ' Get a list of all network interfaces (usually one per network card, dialup, and VPN connection)
        Dim networkInterfaces As NetworkInterface() = NetworkInterface.GetAllNetworkInterfaces()

        ' Loop through the collection, displaying the MacAddress
        Dim nicInterface As NetworkInterface
        ' This local hides the shared field inside the If block. The shared field is written
        ' explicitly below.
        Dim macAddress As String = String.Empty
        For Each nicInterface In networkInterfaces
          Select Case nicInterface.NetworkInterfaceType
            Case NetworkInterfaceType.Ppp,
            NetworkInterfaceType.Loopback,
            NetworkInterfaceType.Tunnel
              'continue
            Case NetworkInterfaceType.Ethernet, NetworkInterfaceType.Wireless80211
              If nicInterface.GetPhysicalAddress().ToString() <> String.Empty And
              nicInterface.GetPhysicalAddress().ToString() <> "00000000000000E0" Then
                macAddress = nicInterface.GetPhysicalAddress().ToString()
                Exit For

              End If
            Case Else
              'continue
          End Select

        Next
        ' An empty result is cached as empty, so the next call scans again.
        CommonBL.macAddress = macAddress
      End If
      ' Outside the If block this name refers to the shared field, so both paths return the cached
      ' value.
      Return macAddress
    Catch ex As Exception
      Return String.Empty

    End Try

  End Function

  Friend Function getCPU_ID() As String
    Try
      ' Under VB string equality Nothing equals String.Empty, so an unset cpu returns "" rather
      ' than Nothing.
      If cpu = String.Empty Then
        Return ""
      Else
        Return cpu
      End If

    Catch ex As Exception
      Return ""
    End Try
  End Function

  ''' <summary>
  ''' Copies settings from the previous version when mustUpgrade is set. Returns True after an
  ''' upgrade or any unexpected error, and False when no upgrade is due or the settings were
  ''' repaired or reset.
  ''' </summary>
  Public Shared Function ImportSettingsOnUpgrade() As Object
    Try
      ' Copy the user settings from the previous version and then upgrade.
      Dim Upgrade As Boolean
      Try
        Upgrade = My.Settings.mustUpgrade
      Catch exC As System.Configuration.ConfigurationException
        Dim filename As String
        'ConfigurationErrorsException: An error occurred loading a configuration file: 
        'Failed to load the Application Settings data from the file
        ' '...\AppData\Roaming\QuaveVan\QuaveVan.exe_Url_...\8.5.1.0\user.config'.  

        Dim msg As String = exC.ToString
        ' Takes the path between the first "(" in the message and the next ")". If there is no
        ' "(", IndexOf is called with -1 and throws, and the outer catch returns True.
        Dim start As Integer = msg.IndexOf("(")
        Dim [end] As Integer = msg.IndexOf(")", start)
        filename = msg.Substring(start + 1, [end] - start - 1)
        If My.Computer.FileSystem.FileExists(filename) Then
          ' RenameFile takes a bare new name, so for example "user.config" becomes
          ' "user.config.old" in the same folder. This lets the next start rebuild the settings
          ' file.
          My.Computer.FileSystem.RenameFile(filename, My.Computer.FileSystem.GetFileInfo(filename).Name & ".old")
          MyMsgBox(ProductName & " User Settings did not transfer during the upgrade. " & vbNewLine &
                  "Please restart PowerPoint to re-enable the " & ProductName & " tab.", 16, "", False, False)
        End If


      Catch exc As Exception
        MyMsgBox(exc.ToString, MsgBoxStyle.Information, "", False, False)
        MyMsgBox("upgrading exception", MsgBoxStyle.Information, "", False, False)
        ' If upgrading fails, the settings are reset to defaults. Control then reaches the If
        ' below with Upgrade False and returns False.
        Try
          My.Settings.Upgrade()
          My.Settings.mustUpgrade = False
          SaveMySettings(False)
          MyMsgBox("upgrade complete", MsgBoxStyle.Information, "", False, False)
          Return True
        Catch exUpgrade As Exception
          My.Settings.Reset()
          SaveMySettings(False)
          MyMsgBox("reset complete", MsgBoxStyle.Information, "", False, False)
        End Try
      End Try


      If Upgrade Then
        Try
          ' A failed Upgrade is ignored, but the flag is still cleared and saved, so it is not
          ' retried on every start.
          My.Settings.Upgrade()
        Catch exUg As Exception
        End Try
        My.Settings.mustUpgrade = False
        SaveMySettings(False)
        Return True
      Else
        Return False
      End If
    Catch ex As Exception
      Return True
    End Try
  End Function

  ''' <summary>
  ''' Reads the common UserInfo key first and falls back to the version-specific key. A missing
  ''' value, or an empty one (equal to Nothing under Option Compare Text), triggers the fallback.
  ''' CStr leaves Nothing as Nothing when both keys are absent.
  ''' </summary>
  Friend Shared Function GetUserInitials() As String
    Dim strInitials As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\Common\UserInfo", "UserInitials", Nothing)
    If strInitials = Nothing Then
      strInitials = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Office\" & OfficeVersionRegistry & "\Common\UserInfo", "UserInitials", Nothing)
    End If
    Return CStr(strInitials)
  End Function

End Class
