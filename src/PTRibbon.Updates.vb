Option Compare Text

Imports System.IO
Imports System.Net
Imports QuaveVan.CommonBL

Partial Public Class PTRibbon

#Region " Software updates "

    Private Const releaseNotesURL As String = "https://addin-vendor.example/help/release-notes?utm_source=app&utm_medium=app&utm_campaign=newrelease&utm_term=&utm_content="

    ''' <summary>
    ''' Asks the update service for a newer version and hands its answer to checkAndShowVersionUpdate.
    ''' A background check (not foregroundProcess) runs only while the settings and the registry
    ''' allow it and, unless forced, once per checkUpdatePeriod hours. fromVersion is the version
    ''' reported to the service; empty means this one.
    ''' </summary>
    Public Sub CheckForUpdates(force As Boolean, showMsg As Boolean, foregroundProcess As Boolean, fromVersion As String)
        Try
            If foregroundProcess Then
                If Not AllowUserUpgradeChecks Then
                    If showMsg Then MyMsgBox("Checking for updates has been turned off by your IT administrator.", vbInformation, "", False, False)
                    Exit Sub
                End If
            ElseIf Not (My.Settings.CheckNewVersions AndAlso AllowSystemUpgradeChecks) OrElse My.Settings.updatesFromCorpIT Then
                Exit Sub
            ElseIf Not force AndAlso My.Settings.lastCheck.AddHours(My.Settings.checkUpdatePeriod) > Date.Now Then
                Exit Sub
            End If

            Dim values As New Specialized.NameValueCollection From {
                {"v", If(String.IsNullOrEmpty(fromVersion), ProductVersion, fromVersion)},
                {"beta", If(My.Settings.BetaProgram, "1", "0")}
            }
            Dim responseXML As String = Nothing
            ' The direct address first, then the relay.
            For Each url As String In CommonBL.updateURL
                Try
                    Using client As New WebClient()
                        responseXML = Text.Encoding.UTF8.GetString(client.UploadValues(url, values))
                    End Using
                    Exit For
                Catch ex As Exception
                    SaveLog("DEBUG", LogType.Upgrade, "CheckForUpdates " & url & " " & ex.Message, False)
                End Try
            Next

            If responseXML Is Nothing Then
                If showMsg AndAlso foregroundProcess Then
                    MyMsgBox("Cannot reach the update service. " & vbCrLf & vbCrLf & "Ensure you have a network connection and not blocked via your firewall", vbExclamation, "", False, False)
                End If
                Exit Sub
            End If
            checkAndShowVersionUpdate(responseXML, showMsg, foregroundProcess)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the NewRelease window. silentMode: the new version is already in place and waits for
    ''' a relaunch (shown only while upgradePending); otherwise the installer is offered. source
    ''' names where the window was asked for.
    ''' </summary>
    Public Sub ShowReleaseWindow(source As String, silentMode As Boolean, showMsg As Boolean)
        Try
            If Not showMsg OrElse (silentMode AndAlso Not My.Settings.upgradePending) Then Exit Sub
            If silentMode Then My.Settings.displayUpgradePopup = False
            Using frm As New NewRelease("", My.Settings.upgradePendingChanges, showMsg, releaseNotesURL & source)
                frm.SilentMode = silentMode
                frm.ShowDialog()
            End Using
            SaveLog("Check for updates", LogType.Upgrade, "Release window " & source, False)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Switches between the beta and the normal releases, then fetches the newest version of the
    ''' chosen one whatever version is installed now.
    ''' </summary>
    Public Sub SwitchAddinVersion()
        Try
            Dim target As String = If(My.Settings.BetaProgram, "the normal release", "the Beta release")
            If MyMsgBox("Switch this installation to " & target & "?", MsgBoxStyle.OkCancel, "", False, False) <> MsgBoxResult.Ok Then Exit Sub
            My.Settings.BetaProgram = Not My.Settings.BetaProgram
            SaveMySettings(False)
            AddinCore.ExportSettings(AddinCore.Contents.Beta, False)
            SaveLog("Switch version", LogType.Upgrade, target, False)
            CheckForUpdates(True, True, True, "0.0")
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    Public Sub Upgrade()
        Try
            Process.Start(CommonBL.upgradeCMURL)
            SaveLog("Upgrade", LogType.Action, CommonBL.upgradeCMURL, False)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

#End Region

#Region " Licence "

    ''' <summary>
    ''' licenceOnly clears the stored licence and registration; otherwise every setting goes back
    ''' to its installation default, the registration with them. Either way the add-in is
    ''' unlicensed afterwards.
    ''' </summary>
    Public Sub ClearLicense(licenceOnly As Boolean)
        Try
            If licenceOnly Then
                My.Settings.Username = ""
                My.Settings.Enddate = ""
                My.Settings.Licencekey = ""
                My.Settings.Checkcode = ""
                My.Settings.checksum = ""
                My.Settings.Licencetype = 0
                My.Settings.prodCode = 0
                My.Settings.validLicense = False
                My.Settings.NewLicenseActivated = False
            Else
                My.Settings.Reset()
            End If
            LicenceMgt.licenceType = 0
            LicenceMgt.licenceFeatures = 0
            SaveMySettings(False)
            SaveLog("Clear License", LogType.License, If(licenceOnly, "licence", "all settings"), False)
            InvalidateWrapper()
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Once automatic activation has failed too often it stops; the user starts it again here.
    ''' </summary>
    Public Sub ForceLicenseActivationCheck()
        Try
            My.Settings.autoActivationFailures = 0
            SaveMySettings(False)
            LicenceMgt.CheckForLicenceValidity(True, True, "", "User override of auto activation limit", False, False)
            InvalidateWrapper()
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    Public Sub ShowLicenceWindow()
        Try
            Using frm As New LicenceInfo
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

#End Region

#Region " Log upload "

    ''' <summary>
    ''' Uploads the log file to the upload service and removes what was sent from it. Nothing when
    ''' there is nothing to send (no log, an empty one, or, unless forced, one younger than checkUL
    ''' days); otherwise True when the service took it.
    ''' </summary>
    Friend Shared Function ul(force As Boolean) As Boolean?
        Try
            Dim logPath As String = LogFileFullPath
            If Not File.Exists(logPath) Then Return Nothing
            If Not force AndAlso File.GetCreationTime(logPath).AddDays(My.Settings.checkUL) > Date.Now Then Return Nothing
            Dim sent As Byte()
            Using fs As New FileStream(logPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite), ms As New MemoryStream
                fs.CopyTo(ms)
                sent = ms.ToArray()
            End Using
            If sent.Length = 0 Then Return Nothing

            Using logStream As New MemoryStream(sent)
                Dim data As New Dictionary(Of String, Object)
                data.Add("log", New FormFile With {
                    .Name = "log",
                    .ContentType = "text/plain",
                    .FilePath = $"{Now.ToString("u").Replace(":", "_")} {My.Settings.Username} {AddinCore.User.ConvertToPlainText()}@{AddinCore.Domain.ConvertToPlainText()} {ProductVersion} {Path.GetFileName(logPath)}",
                    .Stream = logStream
                })
                Dim response = RequestHelper.PostMultipart(CommonBL.uploadURL(0), data)
                If response.Result Is Nothing OrElse response.Result.StatusCode <> HttpStatusCode.OK Then Return False
            End Using

            ' Lines logged while the upload ran stay for the next one.
            Try
                Dim rest As Byte() = File.ReadAllBytes(logPath).Skip(sent.Length).ToArray()
                If rest.Length = 0 Then File.Delete(logPath) Else File.WriteAllBytes(logPath, rest)
            Catch ex As Exception
            End Try
            Return True
        Catch ex As Exception
            SaveLog("DEBUG", LogType.LogError, "ul " & ex.ToString, False)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The startup log upload (AddinCore.LogStartup).
    ''' </summary>
    Friend Shared Sub Log(force As Boolean)
        ul(force)
    End Sub

#End Region

End Class
