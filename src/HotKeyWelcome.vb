''' <summary>
''' A five-page keyboard shortcut quick start form that shows one of Panel1 to Panel5 at a time,
''' with currentImage holding the visible page for the Previous and Next handlers. Setting Onboard
''' changes the caption and, by licence mode, which of the upgrade label and the two check boxes
''' appear. Load then sets check box visibility from Onboard alone. The check boxes write straight
''' through to the saved startup setting and the Hotkeys enabled flag.
''' </summary>
Public Class HotKeyWelcome

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Me.Close()
    End Sub

    Private _onboard As Boolean = False
    ''' <summary>
    ''' One-based number of the visible page, from 1 to 5; both navigation handlers pick their
    ''' panels from it.
    ''' </summary>
    Private currentImage As Integer = 1

    ''' <summary>
    ''' Every panel is moved to this spot when shown, so all pages occupy the same area.
    ''' </summary>
    Private ReadOnly panelTop As Integer = 22
    Private ReadOnly panelLeft As Integer = 12

    Public Property Onboard() As Boolean
        Get
            Return _onboard
        End Get
        Set(ByVal value As Boolean)
            _onboard = value
            ' In onboard mode only the Pro, Plus and BusinessSolutions modes get the check boxes;
            ' every other mode sees the upgrade label instead.
            If value Then
                Me.Text = CommonBL.ProductName + " - Keyboard shortcuts now available"
                Select Case LicenceMgt.GetLicenceMode

                    Case LicenceMode.Pro, LicenceMode.Plus, LicenceMode.BusinessSolutions
                        lblUpgradeToEnable.Visible = False
                        cbShowAtStartup.Visible = True
                        cbEnable.Visible = True
                    Case Else
                        lblUpgradeToEnable.Visible = True
                        cbShowAtStartup.Visible = False
                        cbEnable.Visible = False
                End Select
            Else
                ' Outside onboard mode the check boxes are hidden for every licence mode.
                Me.Text = CommonBL.ProductName + " - Keyboard shortcuts quick start guide"
                Select Case LicenceMgt.GetLicenceMode
                    Case LicenceMode.Pro, LicenceMode.Plus, LicenceMode.BusinessSolutions
                        lblUpgradeToEnable.Visible = False
                        cbShowAtStartup.Visible = False
                        cbEnable.Visible = False
                    Case Else
                        lblUpgradeToEnable.Visible = True
                        cbShowAtStartup.Visible = False
                        cbEnable.Visible = False
                End Select
            End If
        End Set
    End Property

    Private Sub HotKeyWelcome_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim im As Bitmap = My.Resources.key_shift
        ' Magenta pixels in the shift key image become transparent.
        im.MakeTransparent(Color.Magenta)
        pbShift.Image = im

        ' The form opens on page 1, so there is nothing to go back to.
        btnPrev.Enabled = False
        Panel1.Top = panelTop
        Panel1.Left = panelLeft

        ' This overrides the licence-based visibility chosen by the Onboard setter.
        cbShowAtStartup.Visible = Onboard
        cbEnable.Visible = cbShowAtStartup.Visible
        ' If the saved value differs from the box's current state, CheckedChanged fires and writes
        ' and saves the same value.
        cbShowAtStartup.Checked = My.Settings.shortcutFormShowAtStartup

        cbEnable.Checked = Hotkeys.Enabled
    End Sub

    Private Sub btnPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrev.Click
        Dim p2show As Panel = Nothing
        Dim p2hide As Panel = Nothing

        btnFinish.Visible = False

        ' Going back from page 2 disables Previous, and going back from page 5 brings Next back;
        ' Finish is hidden on every step back.
        Select Case currentImage
            Case 2
                p2hide = Panel2
                p2show = Panel1
                btnPrev.Enabled = False
            Case 3
                p2hide = Panel3
                p2show = Panel2
            Case 4
                p2hide = Panel4
                p2show = Panel3
            Case 5
                p2hide = Panel5
                p2show = Panel4
                btnNext.Visible = True
        End Select

        p2show.Top = panelTop
        p2show.Left = panelLeft
        p2show.Visible = True
        p2hide.Visible = False
        ' Keeps the upgrade label above the panel just shown.
        lblUpgradeToEnable.BringToFront()
        currentImage -= 1
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim p2show As Panel = Nothing
        Dim p2hide As Panel = Nothing

        btnFinish.Visible = False

        Select Case currentImage
            Case 1
                p2hide = Panel1
                p2show = Panel2
                btnPrev.Enabled = True
            Case 2
                p2hide = Panel2
                p2show = Panel3
            Case 3
                p2hide = Panel3
                p2show = Panel4
            Case 4
                p2hide = Panel4
                p2show = Panel5
                ' On reaching page 5, Finish takes Next's place, right-aligned to it: with Next at
                ' Left 300 and Width 75, a Finish of Width 90 gets Left 285.
                btnFinish.Top = btnNext.Top
                btnFinish.Left = btnNext.Left + btnNext.Width - btnFinish.Width
                btnNext.Visible = False
                btnFinish.Visible = True
                btnFinish.Select()
        End Select

        p2show.Top = panelTop
        p2show.Left = panelLeft
        p2show.Visible = True
        p2hide.Visible = False
        lblUpgradeToEnable.BringToFront()
        currentImage += 1
    End Sub

    Private Sub cbShowAtStartup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShowAtStartup.CheckedChanged
        ' The setting is saved on every toggle.
        My.Settings.shortcutFormShowAtStartup = cbShowAtStartup.Checked
        CommonBL.SaveMySettings(False)
    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUpgradeToEnable.Click
        PTRibbon.OpenPurchasePage("hotkeyupgrade", "", "", "upgrade")
    End Sub

    Private Sub cbEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbEnable.CheckedChanged
        ' Help text is refreshed after the flag changes so it matches the new state.
        Hotkeys.Enabled = cbEnable.Checked
        Hotkeys.UpdateAllHelpText()
    End Sub
End Class
