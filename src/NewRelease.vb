' Shows a dialog that announces a new version, with release notes in an embedded browser and a
' button to get the installer. The constructor records when the notice was shown, saves settings
' and starts loading the release notes page. SilentMode switches the wording between a download
' prompt and an "already installed" message, and the download button follows that mode. When the
' page finishes loading, the form hides the browser panel and shrinks itself if no document could
' be read. Option Compare Text makes every string comparison in the file case-insensitive.
Option Compare Text
Imports QuaveVan.Common
Imports <xmlns:ns="http://schemas.openxmlformats.org/spreadsheetml/2006/main">
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Windows.Interop
<ComVisible(False)> Public Class NewRelease
    Inherits DefaultDialog
    ''' <summary>
    ''' A single Shared instance serves every NewRelease dialog for settings, download locations and
    ''' the tracking suffix.
    ''' </summary>
    Shared com As CommonBL = New CommonBL
    ''' <summary>
    ''' Set only by the constructor; when it is Nothing or empty, Download falls back to the first
    ''' configured download location for the Office bitness.
    ''' </summary>
    Private ReadOnly URL As String = ""
    Private ReadOnly relNotes As String = ""
    Private _silentMode As Boolean = False

    Sub New(targetURL As String, releaseNotes As String, showMsg As Boolean, releaseNotesUrl As String)
        ' This call is required by the designer.
        InitializeComponent()

        InitialiseProductName()
        ' Add any initialization after the InitializeComponent() call.
        If Not WBEmulator.IsBrowserEmulationSet() Then WBEmulator.SetBrowserEmulationVersion()
        URL = targetURL
        '' Update activation settings
        My.Settings.lastUpgradeNotice = Now
        com.SaveMySettings(False)
        WebBrowserCtrl.Url = New Uri(releaseNotesUrl)

    End Sub

    Property SilentMode As Boolean
        Get
            Return _silentMode
        End Get
        Set(value As Boolean)
            ' Every change is logged, including one that sets the same value again.
            Call CommonBL.SaveLog("DEBUG", LogType.Upgrade, "SilentMode changed to " & value, False)
            _silentMode = value
            If Not _silentMode Then
                Me.Text = "An updated version of " & CommonBL.ProductName & " is now available!"
                btnDownload.Text = "Download"
                TxtActionComplete.Text = "New updates found"
                TxtCallToAction.Text = "Download and run the installer, or contact your IT team if Administrator permission is required.  You can cc the team in your email via support@vendor.example for assistance or include our email address in your IT support ticket."
                btnRemind.Visible = True
                ' Gives the main button focus, so Enter triggers it.
                btnDownload.Select()
            Else
                Me.Text = "A new version of " & CommonBL.ProductName & " is available!"
                btnDownload.Text = "OK"
                btnRemind.Visible = False
                TxtActionComplete.Text = CommonBL.ProductName & " downloaded and installed the latest features"
                TxtCallToAction.Text = "Relaunch PowerPoint to start using the new features"
                btnDownload.Select()
            End If

        End Set
    End Property

    Private Sub btnRemind_Click(sender As Object, e As EventArgs) Handles btnRemind.Click
        ' Only hides the form and leaves DialogResult untouched; the notice time was already saved
        ' in the constructor.
        Me.Hide()
    End Sub


    Private Sub btnDownload_Click(sender As Object, e As EventArgs) Handles btnDownload.Click
        If SilentMode Then
            CommonBL.SaveLog("DEBUG", LogType.Config, "btnDownload_Click closing window as silent", False)
            ' In silent mode the installer has already run, so the form closes without reporting a
            ' result.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Me.Hide()
            Me.Close()
        Else
            CommonBL.SaveLog("DEBUG", LogType.Config, "btnDownload_Click start downloading", False)

            Call Download()
            ' When the form is shown modally, setting a non-None result also closes it.
            Me.DialogResult = Windows.Forms.DialogResult.No
        End If

    End Sub

    Private Sub Download()
        Try


            '' Update activation settings
            My.Settings.lastUpgradeNotice = Now
            com.SaveMySettings(False)
            If Not IsNothing(URL) AndAlso URL <> "" Then
                ' OrElse stops at the first suffix that matches. For "…/Beta", the last four
                ' characters "Beta" fail against "/uat", then the last five match "/beta" because
                ' of text comparison, so the bitness suffix is added before the tracking suffix.
                If URL.Substring(URL.Length - 4) = "/uat" OrElse URL.Substring(URL.Length - 5) = "/beta" OrElse URL.Substring(URL.Length - 8) = "/install" Then
                    CommonBL.SaveLog("Check for updates", LogType.Action, "New version downloading " & URL & CommonBL.officeBitness, False)
                    Process.Start(URL & CommonBL.officeBitness & com.downloadUTM)
                Else
                    CommonBL.SaveLog("Check for updates", LogType.Action, "New version downloading " & URL, False)
                    Process.Start(URL & com.downloadUTM)
                End If
            ElseIf CommonBL.is64bitOfficeEnvironment Then
                ' Only the first entry of the location list is used.
                Process.Start(com.downloadLocation64(0))
                CommonBL.SaveLog("Check for updates", LogType.Action, "New 64bit version downloading " & com.downloadLocation64(0), False)
            Else
                Process.Start(com.downloadLocation(0))
                CommonBL.SaveLog("Check for updates", LogType.Action, "New 32bit version downloading " & com.downloadLocation(0), False)
            End If
            Me.Hide()
        Catch ex As Exception
            ' Any failure in this block, such as from Process.Start, is logged and reported, and
            ' the form is still hidden.
            Call CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            MessageBox.Show(Me, "The download of the new version of " & CommonBL.ProductName & " could not be started.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Hide()
        End Try

    End Sub

    Private Sub BtnRelaunch_Click(sender As Object, e As EventArgs)
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub BtnOpenReleaseNotes_Click(sender As Object, e As EventArgs) Handles BtnOpenReleaseNotes.Click
        AddinCore.PTR.OpenReleaseNotesWebpage("newrelease")
    End Sub

    Private Sub WebBrowser1_Navigating(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowserCtrl.Navigating
        ' is it a real click?

        Try
            ' Late-bound call on the sender; when CanSelect is true, every navigation inside the
            ' control is cancelled. Only an absolute http, https or mailto address is then handed
            ' to the system, and anything else is dropped. The empty Catch ignores any error here.
            If sender.canselect Then
                ' actual click, so redirect to default web browser
                e.Cancel = True
                If IsWebLink(e.Url) Then
                    Call Process.Start(e.Url.ToString)
                End If
            End If
        Catch
        End Try

    End Sub


    Private Shared Function IsWebLink(target As Uri) As Boolean
        ' A null or relative URI is never treated as a link.
        If target Is Nothing OrElse Not target.IsAbsoluteUri Then Return False
        Return target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps OrElse target.Scheme = Uri.UriSchemeMailto
    End Function

    Private Sub NewRelease_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' set the width of the form to at least 2/3 of the screen
        Dim s As Screen = Screen.FromPoint(Cursor.Position)
        Me.StartPosition = FormStartPosition.Manual
        ' Width
        Me.Width = Math.Max(Me.Width, (s.Bounds.Width * 2) / 3)
        ' Left = horizontal centre of screen, less half form width
        Me.Left = s.Bounds.Left + s.Bounds.Width / 2 - Me.Width / 2
        ' Top = vertical centre of screen, less half form height
        Me.Top = s.Bounds.Top + s.Bounds.Height / 2 - Me.Height / 2

    End Sub

    Private forcedResize As Boolean = False

    Private Sub WebBrowserCtrl_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowserCtrl.DocumentCompleted
        ' See if the browser panel holds release notes
        Dim browserExists As Boolean
        Try
            ' if this works then the browser panel contains something
            Dim x As String = WebBrowserCtrl.Document.Domain
            browserExists = True
        Catch ex As Exception
            browserExists = False
        End Try
        ' set the height of the whole panel first
        Dim browserTableHeight As Integer = WebBrowserPanel.Height
        Dim browserVisible As Boolean = WebBrowserPanel.Visible
        ' Marks the following size changes as made by code, so the Resize handler skips them until
        ' the flag is cleared at the end.
        forcedResize = True
        ' The panel and the release-notes button are always shown or hidden together.
        If browserVisible <> browserExists Then
            WebBrowserPanel.Visible = browserExists
            BtnOpenReleaseNotes.Visible = browserExists
        End If

        ' Get the delta in height between the client area and the whole form
        Dim heightDelta As Integer = Me.Height - Me.ClientSize.Height
        Me.AutoSize = False
        If Not browserExists Then
            ' then squash the form since we don't have a browser panel
            Me.MinimumSize = New System.Drawing.Size(600, Math.Max(TableLayoutPanel1.Top + TableLayoutPanel1.Height + 15 + heightDelta - browserTableHeight - BtnOpenReleaseNotes.Height, 250))
            Me.Size = New System.Drawing.Size(600, Math.Max(TableLayoutPanel1.Top + TableLayoutPanel1.Height + 15 + heightDelta - browserTableHeight - BtnOpenReleaseNotes.Height, 250))
        End If
        forcedResize = False

    End Sub

    ''' <summary>
    ''' Runs on every size change; its branch is skipped while forcedResize is set.
    ''' </summary>
    Private Sub NewRelease_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Allows autosize to work
        If Not forcedResize Then
            Dim cW As Integer = TableLayoutPanel1.Width
            Dim cH As Integer = Me.Height - Me.ClientSize.Height
        End If
    End Sub


End Class
