' Runs a dialog in the PowerPoint add-in that takes an email address and EULA acceptance,
' validates the address and starts licence activation with it. Each edit of the address or toggle
' of the EULA box re-runs UpdateEmailButton, which enables the activate button only when the
' address parses and ValidEmail returns an empty string. Clicking activate validates again, saves
' the address as the username and, if the licence check passes, closes the form and refreshes the
' add-in's styles, task panes and hotkeys. FormClosing refuses to close until cancel or activation
' sets _close.
Option Compare Text
Imports System.Net.Mail
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports QuaveVan.CommonBL

<System.Runtime.InteropServices.ComVisible(False)>
Public Class CheckEmail
    Public WithEvents app As NetOffice.PowerPointApi.Application
    Friend myRibbon As NetOffice.OfficeApi.IRibbonUI
    Private _close As Boolean = False 'Close or minimize back to taskbar
    Sub New()
        InitializeComponent()
        UpdateEmailButton()
        PictureBox1.Image = AddinCore.OfficeThemeColor.Logo200
    End Sub
    Protected Friend Sub setContext(ByVal application As NetOffice.PowerPointApi.Application, ByVal ribbon As NetOffice.OfficeApi.IRibbonUI)
        app = application
        myRibbon = ribbon
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub
    Private Sub btnActivate_Click(sender As Object, e As EventArgs) Handles btnActivate.Click
        Try
            checkValidity()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.License, ex.ToString, False)
        End Try
    End Sub
    Protected Friend Sub showNewUserScreen()
        Try
            ' The Using block disposes the registration form after its modal ShowDialog returns,
            ' and only then is this form hidden.
            Using frm As New Register
                frm.setContext(AddinCore.Appl, AddinCore.myRibbon)
                frm.EmailAddress = tbEmail.Text
                frm.tbFirst.Select()
                frm.ShowDialog() 'If not found then open registration form and then register and activate
                Me.Hide()
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    Private Function UpdateEmailButton() As Boolean
        Try
            ' An empty address or an unchecked EULA disables activation before any parsing is
            ' tried.
            If tbEmail.Text = "" Or cbEULA.Checked = False Then
                btnActivate.Enabled = False
                Return False
            End If
            ' MailAddress throws FormatException on a malformed address, and the catch below
            ' disables the button without showing a message.
            Dim address As New System.Net.Mail.MailAddress(tbEmail.Text)
            Dim error1 As String = ValidEmail(tbEmail.Text)
            ' Under Option Compare Text these cases match without regard to case. An empty string
            ' means valid, "Incomplete" is silent, and any other text is a message shown to the
            ' user.
            Select Case error1
                Case ""
                    btnActivate.Enabled = True
                    Return True
                Case "Incomplete"

                    btnActivate.Enabled = False
                    Return False
                Case Else
                    btnActivate.Enabled = False
                    CommonBL.MyMsgBox(error1, vbExclamation, "Validation error", False, False)
                    Return False
            End Select
        Catch fex As FormatException
            btnActivate.Enabled = False
            Return False
        Catch ex As Exception
            btnActivate.Enabled = False
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty string when the address is accepted, "Incomplete" when parsing throws, or a
    ''' readable rejection message.
    ''' </summary>
    Protected Friend Shared Function ValidEmail(ByVal email) As String
        Try
            Dim address As New System.Net.Mail.MailAddress(email)
            Dim regex As Text.RegularExpressions.Regex
            regex = New Text.RegularExpressions.Regex("[a-z0-9]+[a-z0-9_\.\'\-]*\@.*(rmqkr\.net)|(spam4\.me)|(fakeinbox\.com)|(guerrillamail\.me)|(hmamail\.com)|(hushmail\.com)|(emailsensei\.com)|(deadaddress\.com)|(sharklasers\.com)|(guerrillamailblock\.com)|(guerrillamail\.com)|(guerrillamail\.net)|(guerrillamail\.biz)|(guerrillamail\.org)|(guerrillamail\.de)|(grr\.la)|(koszmail\.pl)|(mailcatch\.com)|(incognitomail\.org)|(mailinator\.com)|(mailnesia\.com)|(mt2014\.com)|(0clickemail\.com)|(spamspot\.com)|(spamavert\.com)|(tempemail\.net)|(trashmail\.ws)|(spamfree24\.org)|(yopmail\.com)|(spamfree24\.org)|(yopmail\.fr)|(yopmail\.net)|(cool\.fr\.nf)|(jetable\.fr\.nf)|(nospam\.ze\.tc)|(nomail\.xl\.cx)|(mega\.zik\.dj)|(speed\.1s\.fr)|(courriel\.fr\.nf)|(moncourrier\.fr\.nf)|(monemail\.fr\.nf)|(monmail\.fr\.nf)|(easytrashmail\.com)|(jetable\.org)|(mailexpire\.com)|(mailmelt\.com)|(spambox\.us)|(anonymouse\.org)|(tempomail\.fr)")
            If address.User.Contains("+") AndAlso (address.Host.Contains("gmail.com") Or
                address.Host.Contains("googlemail.com")) AndAlso Not CommonBL.IsAdminEmail(email) Then
                Return "Registration of gmail addresses cannot contain a '+' character"
            Else
                ' The regex test runs on the whole address string, so a match anywhere in it
                ' rejects the address.
                If regex.IsMatch(email) Then
                    Return "Email address service is not valid to register for " & CommonBL.ProductName
                Else
                    Return "" 'Good
                End If
            End If
        Catch ex As System.Exception
            Return "Incomplete"
        End Try
    End Function

    ''' <summary>
    ''' One handler serves both the text box and the EULA checkbox, so either change re-validates.
    ''' </summary>
    Private Sub tbEmail_TextChanged(sender As Object, e As EventArgs) Handles tbEmail.TextChanged, cbEULA.CheckedChanged
        UpdateEmailButton()
    End Sub

    Private Sub btnCancel_Click_1(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting the flag lets the next FormClosing go ahead; without it, closing is cancelled.
        _close = True
    End Sub

    Private Sub CheckEmail_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any close, including the title-bar button, is cancelled while _close is False.
        e.Cancel = Not _close
    End Sub

    ''' <summary>
    ''' Activation proceeds only when UpdateEmailButton confirms a valid address with the EULA
    ''' accepted.
    ''' </summary>
    Private Sub checkValidity()
        If UpdateEmailButton() = True Then
            ' The button stays disabled during the licence check, so a second click cannot start
            ' another check.
            btnActivate.Enabled = False
            My.Settings.Username = tbEmail.Text
            CommonBL.SaveMySettings(False)
            If LicenceMgt.CheckForLicenceValidity(True, True, "", "User activation via email address", True, False) = True Then
                _close = True
                Me.DialogResult = DialogResult.OK
                Me.Hide()
                Me.Close()
                AddinCore.InvalidateWrapper()
                AddinCore.StyleSheet.Initiate()
                AddinCore.ShowOrHideAllTaskPanes()
                Hotkeys.Initiate(False)
            Else
                ' On a failed licence check the form can still close, but the add-in is not
                ' refreshed.
                _close = True
            End If
        End If
    End Sub

    Private Sub LinkLabel1_Click(sender As Object, e As EventArgs) Handles LinkLabel1.Click
        ' Clicking the label text toggles the EULA checkbox, as clicking a checkbox caption would.
        cbEULA.Checked = Not cbEULA.Checked
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The EULA page opens in the default handler for the URL, and the checkbox is toggled here
        ' too.
        System.Diagnostics.Process.Start(CommonBL.EULAUrl)
        cbEULA.Checked = Not cbEULA.Checked
    End Sub
End Class
