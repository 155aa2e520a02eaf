Option Compare Text

''' <summary>
''' New-user registration, opened from the e-mail dialog when the licence service does not know the
''' address. The registration goes to the licence service; once it is accepted the add-in is
''' activated by the e-mail address.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Register
    Public WithEvents app As NetOffice.PowerPointApi.Application
    Friend myRibbon As NetOffice.OfficeApi.IRibbonUI

    Sub New()
        InitializeComponent()
        Try
            PictureBox1.Image = AddinCore.OfficeThemeColor.Logo200
        Catch ex As Exception
        End Try
        UpdateRegisterButton()
    End Sub

    Protected Friend Sub setContext(ByVal application As NetOffice.PowerPointApi.Application, ByVal ribbon As NetOffice.OfficeApi.IRibbonUI)
        app = application
        myRibbon = ribbon
    End Sub

    Friend Property EmailAddress As String
        Get
            Return tbEmail.Text
        End Get
        Set(value As String)
            tbEmail.Text = value
        End Set
    End Property

    Private Function UpdateRegisterButton() As Boolean
        btnRegister.Enabled = Trim(tbFirst.Text) <> "" AndAlso Trim(tbLast.Text) <> "" AndAlso
            EmailAddress <> "" AndAlso CheckEmail.ValidEmail(EmailAddress) = ""
        Return btnRegister.Enabled
    End Function

    Private Sub Fields_TextChanged(sender As Object, e As EventArgs) Handles tbFirst.TextChanged, tbLast.TextChanged, tbEmail.TextChanged
        UpdateRegisterButton()
    End Sub

    Private Sub btnRegister_Click(sender As Object, e As EventArgs) Handles btnRegister.Click
        If Not UpdateRegisterButton() Then Exit Sub
        ' Disabled while the request runs so a second click cannot send it again.
        btnRegister.Enabled = False
        Try
            If LicenceMgt.RegisterUser(EmailAddress, Trim(tbFirst.Text), Trim(tbLast.Text), Trim(tbCompany.Text)) Then
                My.Settings.Username = EmailAddress
                CommonBL.SaveMySettings(False)
                If LicenceMgt.CheckForLicenceValidity(True, True, "", "New user registration", True, True) Then
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.License, ex.ToString, False)
        End Try
        UpdateRegisterButton()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
