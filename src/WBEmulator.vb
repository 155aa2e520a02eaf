Imports Microsoft.Win32

''' <summary>
''' The WebBrowser control renders as Internet Explorer 7 unless the host program is listed under
''' FEATURE_BROWSER_EMULATION in the current user's registry. These read and set that entry for the
''' running program, matching the installed Internet Explorer version.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class WBEmulator

    Private Const BrowserEmulationKey As String = "Software\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION"
    Private Const InternetExplorerKey As String = "Software\Microsoft\Internet Explorer"

    ''' <summary>
    ''' The value name under the emulation key is the running executable's bare file name with no
    ''' folder, so every copy of the same executable shares one entry; a process started from
    ''' D:\Apps\host.exe reads and writes the value host.exe.
    ''' </summary>
    Private Shared ReadOnly Property ProgramName As String
        Get
            Return IO.Path.GetFileName(Process.GetCurrentProcess().MainModule.FileName)
        End Get
    End Property

    ''' <summary>
    ''' A missing key, a missing value or a failed read all end at BrowserEmulationVersion.Default,
    ''' so a caller cannot tell "never set" from "could not read"; only the failure is also logged.
    ''' </summary>
    Private Shared Function GetBrowserEmulationVersion() As BrowserEmulationVersion
        Try
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(BrowserEmulationKey, False)
                If key IsNot Nothing Then
                    Dim value = key.GetValue(ProgramName, Nothing)
                    ' The stored value arrives as an Object and Convert.ToInt32 gives the number
                    ' cast to the enum; a value that does not convert throws into the logging
                    ' handler and yields Default.
                    If value IsNot Nothing Then Return CType(Convert.ToInt32(value), BrowserEmulationVersion)
                End If
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "GetBrowserEmulationVersion " & ex.ToString, False)
        End Try
        Return BrowserEmulationVersion.Default
    End Function

    Public Shared Function IsBrowserEmulationSet() As Boolean
        ' True for any stored entry, even one naming an older version than the installed browser.
        Return GetBrowserEmulationVersion() <> BrowserEmulationVersion.Default
    End Function

    ''' <summary>
    ''' The major version of Internet Explorer, from svcVersion (IE 10 and later) or Version; 0 when
    ''' none is installed.
    ''' </summary>
    Private Shared Function GetInternetExplorerMajorVersion() As Integer
        Try
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(InternetExplorerKey, False)
                If key IsNot Nothing Then
                    ' svcVersion wins when present; Version is read only when svcVersion is
                    ' absent.
                    Dim value = If(key.GetValue("svcVersion", Nothing), key.GetValue("Version", Nothing))
                    If value IsNot Nothing Then
                        Dim major As Integer
                        ' Only the text before the first dot counts, so "11.0.9600.0" gives 11; a
                        ' first part that is not a whole number falls through to 0.
                        If Integer.TryParse(CStr(value).Split("."c)(0), major) Then Return major
                    End If
                End If
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "GetInternetExplorerMajorVersion " & ex.ToString, False)
        End Try
        Return 0
    End Function

    Public Shared Function SetBrowserEmulationVersion() As Boolean
        Dim ieVersion As Integer = GetInternetExplorerMajorVersion()
        Dim emulation As BrowserEmulationVersion
        ' 11 and any later number get the newest known emulation; 0 from a missing or unreadable
        ' version and anything below 8 both end at Version7.
        Select Case ieVersion
            Case Is >= 11 : emulation = BrowserEmulationVersion.Version11
            Case 10 : emulation = BrowserEmulationVersion.Version10
            Case 9 : emulation = BrowserEmulationVersion.Version9
            Case 8 : emulation = BrowserEmulationVersion.Version8
            Case Else : emulation = BrowserEmulationVersion.Version7
        End Select
        Return SetBrowserEmulationVersion(emulation)
    End Function

    Private Shared Function SetBrowserEmulationVersion(version As BrowserEmulationVersion) As Boolean
        Try
            ' CreateSubKey opens the key or creates it, so the write also works on a first run.
            Using key As RegistryKey = Registry.CurrentUser.CreateSubKey(BrowserEmulationKey)
                If version <> BrowserEmulationVersion.Default Then
                    key.SetValue(ProgramName, CInt(version), RegistryValueKind.DWord)
                Else
                    ' False makes deleting an absent value a no-op instead of an error.
                    key.DeleteValue(ProgramName, False)
                End If
            End Using
            Return True
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "SetBrowserEmulationVersion " & ex.ToString, False)
            Return False
        End Try
    End Function

End Class
