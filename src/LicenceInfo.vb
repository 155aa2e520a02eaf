' A Windows Forms dialog that takes an activation key and EULA acceptance, validates the key
' through GetLicenceValidityss and, on a result of 2, records the licence type, shows the tool
' windows and hides itself. Editing the key or ticking the EULA box starts the check as soon as
' the key is long enough, and OK starts it on demand. The shared licenceType and licenceFeatures
' are saved before each check and restored if it throws. Option Compare Text makes string
' comparisons here case-insensitive.
Option Compare Text

Friend Class LicenceInfo

    ''' <summary>
    ''' Set true only when a check returns 2, and reset by Cancel.
    ''' </summary>
    Private _licenseJustValidated As Boolean = False

    Public Sub New()

        ' This call is required by the Windows Form Designer.

        Try
            InitializeComponent()
        Catch ex As Exception
            ' A designer failure is logged rather than rethrown, so the form is still created.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _licenseJustValidated = False
        Me.Hide()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        runActivationCheck()
    End Sub

    ''' <summary>
    ''' Runs for both key edits and EULA checkbox changes, so either order of typing and ticking
    ''' triggers activation.
    ''' </summary>
    Private Sub strLicenceKey_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles strLicenceKey.TextChanged, cbEULA.CheckedChanged
        Dim tmp As String

        Try
            tmp = LabelText.Text
            ' Only non-dash characters count, so a trimmed key of five-character groups joined by
            ' dashes, 31 characters with five dashes, gives 26 and qualifies.
            If Len(Replace(Trim(strLicenceKey.Text), "-", "")) = 26 AndAlso cbEULA.Checked Then
                LabelText.Text = "Activation in progress, please wait ..."
                btnOK.Visible = True
                pb.PerformStep()
                pb.Visible = True
                pb.Refresh()
                pb.PerformStep()
                runActivationCheck()
                pb.Visible = False
                btnOK.Enabled = True
            Else
                btnOK.Enabled = False
            End If
            LabelText.Text = tmp
        Catch ex As Exception

        End Try
    End Sub

    Private Sub runActivationCheck()
        Dim tmp As String
        Dim retVal As Integer
        Dim oldLicenceType As Integer
        Dim oldLicenceFeatures As Integer

        tmp = LabelText.Text

        ' The bar is reset here because it is passed to the validation call, which may advance it.
        pb.Value = 0
        Try
            ' These snapshots let the catch block roll back both globals if validation fails
            ' part-way.
            oldLicenceType = licenceType
            oldLicenceFeatures = licenceFeatures
            ' If this changes the text, TextChanged fires and the handler above runs again.
            strLicenceKey.Text = Trim(strLicenceKey.Text).ToUpper
            If Len(Replace(Trim(strLicenceKey.Text), "-", "")) <> 26 Then
                CommonBL.MyMsgBox("Check that all fields are filled and activation code entered in the correct format. Please retry.", MsgBoxStyle.Information, "", False, False)
            Else
                pb.Visible = True
                retVal = GetLicenceValidityss(strLicenceKey.Text, True, pb)

                ' Any value other than 2 leaves the form open and licenceType unchanged.
                If retVal = 2 Then
                    _licenseJustValidated = True

                    licenceType = retVal

                    If Not IsNothing(coreShapeTools) Then
                        coreShapeTools.Show()
                    End If
                    If Not IsNothing(coreGalleryTools) Then
                        coreGalleryTools.Show()
                    End If
                    If Not IsNothing(coreColorTools) Then
                        coreColorTools.Show()
                    End If

                    If Not IsNothing(coreGalleryTools) Then
                        coreGalleryTools.SetupShapeGallery(True, False, Nothing)
                    End If
                    Me.Hide()
                End If
            End If
            pb.Visible = False
        Catch ex As Exception
            ' Both branches roll back the globals; they differ only in whether the user sees a
            ' message or the error is logged.
            If Strings.Left(ex.Message, 48) = "The server name or address could not be resolved" Then
                licenceType = oldLicenceType
                licenceFeatures = oldLicenceFeatures
                CommonBL.MyMsgBox("Error with online validation of License information. ", MsgBoxStyle.Information, "", False, False)
            Else
                licenceType = oldLicenceType
                licenceFeatures = oldLicenceFeatures
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            End If
        Finally
            ' Finally runs on every path, so each attempt is logged, including keys rejected for
            ' format.
            InvalidateWrapper()
            CommonBL.SaveLog("Activate License", LogType.Action, "", False)
            LabelText.Text = tmp
        End Try
    End Sub

    Private Sub LicenceInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LabelText.Text = ""
        PictureBox1.Image = OfficeThemeColor.Logo200
    End Sub

    Private Sub LinkLabel1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkLabel1.Click
        ' Toggling the box raises CheckedChanged, which can start activation.
        cbEULA.Checked = Not cbEULA.Checked
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(CommonBL.EULAUrl)
        cbEULA.Checked = Not cbEULA.Checked
    End Sub

End Class
