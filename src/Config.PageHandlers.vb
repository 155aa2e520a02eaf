' Drives the settings dialog: picking an entry in ListOfSettings shows its group box, and the
' other handlers edit pending values and redraw the preview. Every selection change goes through
' SelectIndex. It first checks the team gallery page, then maps the entry's text to a group box
' and enables that box by its tier check. Finally it swaps visibility between oldGB and the new
' box. The alreadySelectedIndexChange flag is set around each programmatic change of
' ListOfSettings.SelectedIndex, so the SelectedIndexChanged event it raises does not run the logic
' a second time. Option Compare Text makes every string comparison here case-insensitive,
' including the Select Case on entry text and the InputBox checks.
Option Compare Text

Imports System.Runtime.InteropServices
Imports QuaveVan.Common
Imports QuaveVan.Features

Partial Friend Class Config
    Inherits Common.DefaultDialog

    ''' <summary>
    ''' Shows the page for a list position and persists it in My.Settings.SettingsSelectedIndex.
    ''' Leaving the team gallery page is blocked when ValidateCorpGallery fails and validate is
    ''' True. The default of -1 runs only that gallery check and changes nothing else. Exceptions
    ''' are logged and swallowed, so a failure leaves the previous page showing.
    ''' </summary>
    Protected Friend Sub SelectIndex(Optional selectedIndex As Integer = -1, Optional validate As Boolean = True)

        Try
            ' oldGB holds the page still on screen, so this matches only when the user is leaving
            ' the team gallery page. The flag check skips this work during the event raised by the
            ' reset below.
            If oldGB.Text = gbCorporateGallery.Text AndAlso Not alreadySelectedIndexChange Then
                If validate AndAlso Not ValidateCorpGallery() Then
                    Try
                        alreadySelectedIndexChange = True

                        ' Setting the flag first makes the nested SelectedIndexChanged call skip
                        ' both blocks, so the list moves back to the gallery entry without
                        ' validating again or loading another page.
                        ListOfSettings.SelectedIndex = Tabs.SlideGallery
                    Finally
                        alreadySelectedIndexChange = False
                    End Try

                    Exit Sub
                End If
            End If

            ' Runs only for a real index and only outside a programmatic change, so the re-entrant
            ' event call made by the assignments in this block falls through.
            If selectedIndex <> -1 AndAlso Not alreadySelectedIndexChange Then

                ' The offset shifts the requested index before use; for example, with an offset of
                ' 1 a request for 3 becomes 4. The list is then moved to 4, because it differs
                ' from the current selection.
                selectedIndex += keyboardShortcutsItemOffset
                If ListOfSettings.SelectedIndex <> selectedIndex Then
                    Try
                        ' The index is saved before the list is moved, so a failure during the
                        ' move still leaves the new index stored.
                        My.Settings.SettingsSelectedIndex = selectedIndex
                        alreadySelectedIndexChange = True

                        ListOfSettings.SelectedIndex = selectedIndex
                    Finally
                        alreadySelectedIndexChange = False
                    End Try
                Else
                    My.Settings.SettingsSelectedIndex = selectedIndex
                End If

                SetShortcutDisplay()

                ' The page is chosen from the selected entry's text, not its position, so
                ' reordering the list items needs no change here. An entry whose text matches no
                ' case falls to Case Else.
                Select Case ListOfSettings.Items(ListOfSettings.SelectedIndex).ToString()
                    Case "General"
                        ActiveGB = gbDisplay

                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Auto Footer"
                        ActiveGB = gbAutoFooter
                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Colors"
                        ActiveGB = gbColorDefaults
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Color Toolbar"
                        ActiveGB = gbColorToolbar
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Email"
                        ActiveGB = gbEmail
                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Format Toolbar"
                        ActiveGB = gbFormatToolbar
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Format Title"
                        ActiveGB = gbFormatTitle
                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Harvey Balls"
                        ActiveGB = gbHarveyBalls
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Keyboard Shortcuts"
                        ActiveGB = gbShortcuts
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "No Fly Zone"
                        ActiveGB = gbNoFlyZone
                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Notifications"
                        ActiveGB = gbNotifications
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Paragraph Styles"
                        ActiveGB = gbParagraphs
                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Shape Alignment"
                        ActiveGB = gbShapeAlignment
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Shape Margins"
                        ActiveGB = gbMargins
                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Slide Library - Team"
                        ActiveGB = gbCorporateGallery
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Slide Library - QuaveVan"
                        ActiveGB = gbGalleryPPP
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Stamps"
                        ActiveGB = gbStamps
                        ActiveGB.Enabled = IsPlusOrAbove()

                    Case "Sticky Notes"
                        ActiveGB = gbStickyNotes
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Template locations"
                        ActiveGB = gbTemplateLocations
                        ActiveGB.Enabled = IsPowerOrAbove()

                    Case "Tick/Cross"
                        ActiveGB = gbTicks
                        ActiveGB.Enabled = IsBasicOrAbove()

                    Case "Logs"
                        ActiveGB = gbLogs
                        ActiveGB.Enabled = IsBasicOrAbove()


                    Case "Admin"
                        ' Before the cut-off built from cStickyNoteFontSize, the pass phrase is
                        ' asked first and also accepts the "start" and "stop" commands. After it,
                        ' an admin email skips the prompt.
                        If DateTime.Now < New Date(2025, cStickyNoteFontSize, 31) Then
                            Dim input = InputBox("Enter pass phrase")

                            If input = "<admin-pass-phrase>" Then
                                ActiveGB = gbAdmin
                                ActiveGB.Enabled = IsBasicOrAbove()

                            ElseIf input = "start" Then
                                QuaveVan.Features.Painter.PerfMonitor.Reset()
                                QuaveVan.Features.Painter.PerfMonitor.Enabled = True
                                SaveLog("PerformanceCapture started", LogType.Action)
                                PopupNotification("Performance logging enabled.", ToastMessageType.Info)

                            ElseIf input = "stop" Then
                                ' The monitor's output is logged before PerfMonitor is disabled,
                                ' and PTRibbon.ul(True) runs between the two, so the uploaded log
                                ' already holds the captured figures.
                                PopupNotification("Performance logging complete.", ToastMessageType.Info)

                                SaveLog(QuaveVan.Features.Painter.PerfMonitor.OutputDebug(), LogType.Action)
                                PTRibbon.ul(True)
                                QuaveVan.Features.Painter.PerfMonitor.Enabled = False

                            ElseIf IsAdminEmail() Then
                                ActiveGB = gbAdmin
                                ActiveGB.Enabled = IsBasicOrAbove()

                            Else
                                ' Clearing ActiveGB stops the display block below. Setting the
                                ' list to 0 raises SelectedIndexChanged with the flag cleared, so
                                ' a nested SelectIndex call shows the first page instead.
                                ActiveGB = Nothing

                                ListOfSettings.SelectedIndex = 0

                            End If

                        ElseIf IsAdminEmail() Then
                            ActiveGB = gbAdmin
                            ActiveGB.Enabled = IsBasicOrAbove()

                        Else
                            If InputBox("Enter pass phrase") = "<admin-pass-phrase>" Then
                                ActiveGB = gbAdmin
                                ActiveGB.Enabled = IsBasicOrAbove()
                            Else
                                ' Same fallback as a wrong phrase in the earlier branch: no admin
                                ' page, and the nested event moves the user to the first entry.
                                ActiveGB = Nothing

                                ListOfSettings.SelectedIndex = 0

                            End If
                        End If

                    Case Else
                        ActiveGB = Nothing
                        MyMsgBox("Error " & ListOfSettings.Items(ListOfSettings.SelectedIndex).ToString() & " not found")

                        ' Only the stored index is reset. The list keeps its selection, and with
                        ' ActiveGB cleared no page is shown.
                        My.Settings.SettingsSelectedIndex = 0

                End Select

                If ActiveGB IsNot Nothing Then
                    ' Hiding oldGB before showing ActiveGB keeps one page visible. When both are
                    ' the same box, it simply becomes visible again.
                    oldGB.Visible = False
                    ActiveGB.Visible = True

                    ' The date format text is read before oldGB changes. When the combo is empty
                    ' on the first visit to a new page, it is filled from the saved sticky note
                    ' date format.
                    Dim tmpStr = cbDateFormat.Text
                    If Not ActiveGB.Equals(oldGB) Then
                        oldGB = ActiveGB
                        If tmpStr = "" Then
                            If cbDateFormat.Text <> My.Settings.stickyNoteDateFormat Then
                                cbDateFormat.Text = My.Settings.stickyNoteDateFormat
                            End If
                        End If
                    End If

                    UpdateLayout()
                End If

            End If

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString())
        End Try
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListOfSettings.SelectedIndexChanged
        ' Every user selection passes its raw list index. Programmatic changes made inside
        ' SelectIndex are ignored there through alreadySelectedIndexChange.
        SelectIndex(ListOfSettings.SelectedIndex)
    End Sub

    Private Sub btnMargins_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub BtnSaveParagraphStyles_Click(sender As Object, e As EventArgs) Handles BtnSaveParagraphStyles.Click
        ' Runs the shared "RememberBullets" action; the remaining arguments are fixed defaults.
        AddinCore.ButtonActions("RememberBullets", Nothing, False, False, Nothing, False)
    End Sub

    Private Sub BtnSaveParagraphStyles1_Click(sender As Object, e As EventArgs) Handles BtnTemplateLocations.Click
        ' The template locations window is modal, so this handler returns only after it closes.
        Dim TemplateLocations As New TemplateLocations
        TemplateLocations.ShowDialog()
    End Sub

    ''' <summary>
    ''' Wired to Leave, so the preview also refreshes when focus exits the tick size control. Errors
    ''' are logged, not shown.
    ''' </summary>
    Private Sub tbTickSize_TextChanged(sender As Object, e As EventArgs) Handles numTickSize.Leave
        Try
            UpdatePreview()
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString())
        End Try
    End Sub

    Private Sub numCrossSize_TextChanged(sender As Object, e As EventArgs) Handles numCrossSize.Leave
        Try
            UpdatePreview()

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString())
        End Try
    End Sub

    Private Sub numTickSize_TextChanged(sender As Object, e As EventArgs) Handles numTickSize.TextChanged
        UpdatePreview()
    End Sub

    Private Sub btnFooterColor_Click(sender As Object, e As EventArgs) Handles btnFooterColor.Click

        With dlgColour
            ' The dialog starts from the button's own BackColor. The sender is read late-bound, so
            ' this handler only suits controls that have that property.
            .Color = sender.BackColor
            If .ShowDialog <> DialogResult.Cancel Then
                ' The colour is stored as a signed ARGB integer. runUpdateFooter is raised before
                ' UpdatePreview so the footer is included in the refresh.
                footerColor = .Color.ToArgb
                runUpdateFooter = True
                UpdatePreview()
            End If
        End With
    End Sub

    Private Sub btnTickSymbol_Click(sender As Object, e As EventArgs) Handles btnTickSymbol.Click
        ' The picker starts from the current tick font and symbol code. Asc turns the chosen
        ' symbol back into a code for tickSymbol.
        Using newForm As Symbol = New Symbol(tickFont, Convert.ToInt32(tickSymbol))
            Dim tmpInt As Integer
            tmpInt = newForm.ComboBox1.FindStringExact(tickFont)
            ' FindStringExact returns -1 when nothing matches. Because the test is greater than 0,
            ' a match at position 0 also leaves the combo selection unchanged.
            If tmpInt > 0 Then
                newForm.ComboBox1.SelectedIndex = tmpInt
            End If
            If newForm.ShowDialog <> DialogResult.Cancel Then
                tickFont = newForm.selectedFont
                tickSymbol = Asc(newForm.selectedSymbol)
                UpdatePreview()
            End If
        End Using
    End Sub

    Private Sub btnTickColor_Click(sender As Object, e As EventArgs) Handles btnTickColor.Click
        dlgColour.Color = Drawing.Color.FromArgb(Convert.ToInt32(tickColor))
        ' Only an OK result is accepted, unlike the other colour handlers, which accept anything
        ' but Cancel.
        If dlgColour.ShowDialog() = DialogResult.OK Then

            ' A colour whose ARGB value equals -1 is not stored, so tickColor keeps its previous
            ' value.
            If dlgColour.Color.ToArgb <> -1 Then
                tickColor = dlgColour.Color.ToArgb
                UpdatePreview()
            End If
        End If
    End Sub

    Private Sub btnCrossColor_Click(sender As Object, e As EventArgs) Handles btnCrossColor.Click
        dlgColour.Color = Drawing.Color.FromArgb(Convert.ToInt32(crossColor))
        If dlgColour.ShowDialog() = DialogResult.OK Then

            ' The same -1 rule as the tick colour applies, so crossColor keeps its previous value
            ' in that case.
            If dlgColour.Color.ToArgb <> -1 Then
                crossColor = dlgColour.Color.ToArgb
                UpdatePreview()
            End If
        End If
    End Sub

    Private Sub btnStickNoteColor_Click(sender As Object, e As EventArgs) Handles btnStickyNoteBorderColor.Click
        ' Unlike tick and cross colours, this is held as a Color object, not an ARGB integer.
        dlgColour.Color = stickyNoteLineColor
        If dlgColour.ShowDialog() <> DialogResult.Cancel Then
            stickyNoteLineColor = dlgColour.Color
            UpdatePreview()
        End If
    End Sub

    ''' <summary>
    ''' The six colour buttons share this handler. Each button's Tag indexes stickyNoteBackColors
    ''' and also chooses which colour the preview shows.
    ''' </summary>
    Private Sub BtnBorderColor_Click(sender As Object, e As EventArgs) Handles btnStickyNoteColor1.Click, btnStickyNoteColor4.Click, btnStickyNoteColor3.Click, btnStickyNoteColor2.Click,
btnStickyNoteColor6.Click, btnStickyNoteColor5.Click
        With CType(sender, Windows.Forms.Button)
            dlgColour.Color = stickyNoteBackColors(.Tag)
            If dlgColour.ShowDialog() <> DialogResult.Cancel Then
                stickyNoteBackColors(.Tag) = dlgColour.Color
                ' Pointing the preview at the edited slot lets the user see the colour they just
                ' changed, not whichever slot was shown before.
                stickyNoteToPreview = .Tag
                UpdatePreview()
            End If
        End With
    End Sub

    Private Sub btnStickNoteFontColor_Click(sender As Object, e As EventArgs)
        dlgColour.Color = stickyNoteFontColor
        If dlgColour.ShowDialog() <> DialogResult.Cancel Then
            stickyNoteFontColor = dlgColour.Color
            UpdatePreview()
        End If
    End Sub

    Private Sub numCrossSize_TextChanged_1(sender As Object, e As EventArgs) Handles numCrossSize.TextChanged
        UpdatePreview()
    End Sub

    Private Sub btnCrossSymbol_Click(sender As Object, e As EventArgs) Handles btnCrossSymbol.Click
        ' Same flow as the tick symbol, except no font is preselected in the picker's combo.
        Using newForm As Symbol = New Symbol(crossFont, Convert.ToInt32(crossSymbol))
            If newForm.ShowDialog <> DialogResult.Cancel Then
                crossFont = newForm.selectedFont
                crossSymbol = Asc(newForm.selectedSymbol)
                UpdatePreview()
            End If
        End Using
    End Sub

    Private Sub numTickSize_ValueChanged(sender As Object, e As EventArgs) Handles numTickSize.ValueChanged
        UpdatePreview()
    End Sub

    Private Sub numCrossSize_ValueChanged(sender As Object, e As EventArgs) Handles numCrossSize.ValueChanged
        UpdatePreview()
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles btnOpenLocation.Click
        ' The log folder path goes straight to explorer as its argument; the text box content is
        ' not checked first.
        System.Diagnostics.Process.Start("explorer.exe", txtLogPath.Text)
    End Sub

    Private Sub btnEmailLogs_Click(sender As Object, e As EventArgs) Handles btnEmailLogs.Click
        ' Mails the log file found at LogFileFullPath to ourEmailAddress, with a fixed subject and
        ' an empty body argument.
        AddinCore.PTR.SendMail(LogFileFullPath, "Log file", ourEmailAddress, "")
    End Sub

    Private Sub btnUploadLogs_Click(sender As Object, e As EventArgs) Handles btnUploadLog.Click
        ' ul returns a nullable Boolean: no value means nothing was sent, True means success, and
        ' False means failure.
        Dim result = PTRibbon.ul(True)
        ' Settings are exported whatever the upload returned, before the result is reported.
        AddinCore.ExportSettings(AddinCore.Contents.SettingsConfig Or AddinCore.Contents.SettingsFull, True)
        If result.HasValue Then
            MyMsgBox(If(result.GetValueOrDefault(), "Log upload complete", "Log upload failed"))
        Else

            MyMsgBox("Nothing to upload")
        End If
    End Sub

    Private Sub rbAutomatic_CheckedChanged(sender As Object, e As EventArgs) Handles rbAutomatic.CheckedChanged
        My.Settings.emailMethod = "auto"
    End Sub

    Private Sub rbOutlook_CheckedChanged(sender As Object, e As EventArgs) Handles rbOutlook.CheckedChanged
        My.Settings.emailMethod = "outlook"
    End Sub

    Private Sub rbMAPI_CheckedChanged(sender As Object, e As EventArgs) Handles rbMAPI.CheckedChanged
        My.Settings.emailMethod = "mapi"
    End Sub

    Private Sub rbMailtoBrowser_CheckedChanged(sender As Object, e As EventArgs) Handles rbMailtoBrowser.CheckedChanged
        My.Settings.emailMethod = "mailto"
    End Sub

    Private Sub btnResetShortcuts_Click(sender As Object, e As EventArgs)
        If MyMsgBox("Reset will delete all your custom shortcuts and revert to the " + vbCrLf +
                    "default PowerPoint shortcuts plus the ~100 " + CommonBL.ProductName + " default " + vbCrLf +
                    "shortcuts at installation. Do you wish to continue?", vbYesNoCancel + vbDefaultButton2) = vbYes Then
            ' Runs only on a Yes answer. No and Cancel both leave the shortcuts as they are.
            Hotkeys.Reset(True)
        End If
    End Sub

    Private Sub btnEditShortcuts_Click(sender As Object, e As EventArgs) Handles btnEditShortcuts.Click
        ' The shortcut set radio buttons are compared with the stored McKinseyKeys and BainKeys. A
        ' mismatch means unsaved changes that editing must not lose.
        If RbMckShortcuts.Checked <> McKinseyKeys OrElse RbBainShortcuts.Checked <> BainKeys Then
            If MyMsgBox("Updated shortcut key configurations will be saved before editting individual shortcuts. Do you wish to save all config and then edit?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' The editor opens only when the save succeeds. Declining or a failed save opens
                ' nothing.
                If SaveConfig() Then
                    Hotkeys.EditShortcuts()
                End If
            End If
        Else
            Hotkeys.EditShortcuts()
        End If
    End Sub

    Private Sub btnAdminResetShortcuts_Click(sender As Object, e As EventArgs) Handles btnAdminResetShortcuts.Click
        Hotkeys.ResetShortCutsAdmin()
    End Sub

    Private Sub btnResetSettings_Click(sender As Object, e As EventArgs) Handles btnResetSettings.Click
        If MyMsgBox("Reset saved settings to default values at installation?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Reset restores installation defaults in memory. SaveMySettings(False) then writes
            ' them out.
            My.Settings.Reset()
            SaveMySettings(False)
        Else
            ' Declining the reset still writes this fixed value to TableFirstColumnColor; no other
            ' setting changes.
            My.Settings.TableFirstColumnColor = -16748289
        End If
    End Sub

    Private Sub tbUserInitials_TextChanged(sender As Object, e As EventArgs) Handles tbUserInitials.TextChanged
        UpdatePreview()
    End Sub

    ''' <summary>
    ''' Wired to TextChanged, so typing and picking from the list both refresh the preview.
    ''' </summary>
    Private Sub cbDateFormat_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDateFormat.TextChanged
        UpdatePreview()
    End Sub

    Private Sub cbDateFormat_TextUpdate(sender As Object, e As EventArgs) Handles cbDateFormat.TextUpdate

    End Sub

    Private Sub lblNotEnabledForThisVersion_Click(sender As Object, e As EventArgs) Handles UpgradeToEnableLink.Click
        PTRibbon.OpenPurchasePage("config", "", "", "upgrade")
    End Sub

    Private Sub BtnImportPalette_Click(sender As Object, e As EventArgs)
        AddinCore.ButtonActions("ImportPalette", Nothing, False, False, Nothing, False)

        ' After the import, the three controls are reloaded from the palette so they match what
        ' was imported.
        cbShowThemeColors.Checked = AddinCore.coreColorTools._palette.ShowThemeColors
        cbShowStandardColors.Checked = AddinCore.coreColorTools._palette.ShowStandardColors
        RbLockColorScheme.Checked = AddinCore.coreColorTools._palette.IsLocked

    End Sub

    Private Sub ButtonGalleryDownload_Click(sender As Object, e As EventArgs) Handles btnPPPGalleryDownload.Click
        ' Starts the download of the product galleries with the two fixed flags.
        GalleryControl.DownloadValviLorGalleries(True, False)
    End Sub

    Private Sub hyperGalleryCorp_Click(sender As Object, e As EventArgs) Handles hyperGalleryCorp.LinkClicked
        Process.Start(gallerySettingsGalleryHelpURL)
    End Sub

    Private Sub hyperGalleryPPP_Click(sender As Object, e As EventArgs) Handles hyperGalleryPPP.LinkClicked
        Process.Start(gallerySettingsGalleryPPPHelpURL)
    End Sub

    ''' <summary>
    ''' This name repeats the one above but takes a different parameter type, so VB treats it as an
    ''' overload; it serves the shape alignment link.
    ''' </summary>
    Private Sub hyperGalleryCorp_Click(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles hyperShapeAlignment.LinkClicked
        Process.Start(shapeAlignmentHelpURL)
    End Sub

    Private Sub HarveyBall_Click(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkHarveyBall.LinkClicked
        Process.Start(HarveyBallURL)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkParagraphs.LinkClicked
        Process.Start(bulletsHelpURL)
    End Sub

    Private Sub chkStickyNoteShadow_CheckedChanged(sender As Object, e As EventArgs) Handles chkStickyNoteShadow.CheckedChanged
        UpdatePreview()
    End Sub

    Private Sub chkStickyNoteBold_CheckedChanged(sender As Object, e As EventArgs) Handles chkStickyNoteBold.CheckedChanged, ChkStickyCallout.CheckedChanged
        UpdatePreview()
    End Sub

    Private Sub cbStickyNoteShapeType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbStickyNoteShapeType.SelectedIndexChanged
        UpdatePreview()
    End Sub

    Private Sub cbStickyNoteBorderWidth_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbStickyNoteBorderWidth.SelectedIndexChanged
        UpdatePreview()
    End Sub

    Private Sub tbFontSize_TextChanged(sender As Object, e As EventArgs)
        UpdatePreview()
    End Sub

    Private Sub numFontSize_ValueChanged(sender As Object, e As EventArgs) Handles numFontSize.ValueChanged, NumStickyWidth.ValueChanged
        UpdatePreview()
    End Sub

    Private Sub chkRedoRepeatShortcut2_CheckedChanged(sender As Object, e As EventArgs) Handles chkRedoRepeatShortcut2.CheckedChanged
        ' The two shortcut checkboxes mirror each other. Setting Checked to the value it already
        ' has raises no CheckedChanged, so the copying stops after one round.
        chkRedoRepeatShortcut.Checked = chkRedoRepeatShortcut2.Checked
    End Sub

    Private Sub chkRedoRepeatShortcut_CheckedChanged(sender As Object, e As EventArgs) Handles chkRedoRepeatShortcut.CheckedChanged, chkEnableContextMenus.CheckedChanged
        ' Also wired to chkEnableContextMenus. Changing that box copies the current redo state
        ' across, which only repeats a value the pair already shares.
        chkRedoRepeatShortcut2.Checked = chkRedoRepeatShortcut.Checked
    End Sub

    Private Sub btnRemoveLicense_Click(sender As Object, e As EventArgs) Handles btnRemoveLicense.Click
        AddinCore.ButtonActions("ClearLicense", Nothing, False, False, Nothing, False)
    End Sub

    Private Sub btnChangeVersion_Click(sender As Object, e As EventArgs) Handles btnChangeVersion.Click
        AddinCore.ButtonActions("SwitchAddinVersion", Nothing, False, False, Nothing, False)
        ' The label is rebuilt after the switch so it shows the alert time that the switch action
        ' may have updated.
        tbNextUpgradeCheck.Text = "Next upgrade alert: " & My.Settings.UpgradeNextAdminAlert
    End Sub

    Private Sub Button1_Click_2(sender As Object, e As EventArgs) Handles Button1.Click
        ' Sets a fixed preset: the four lettered boxes are checked and context sensitive buttons
        ' are turned off.
        CheckBoxB.Checked = True
        CheckBoxC.Checked = True
        CheckBoxF.Checked = True
        CheckBoxH.Checked = True
        chkContextSensitiveButtons.Checked = False
    End Sub

    Private Sub BtnStampBorderColor_Click(sender As Object, e As EventArgs)
        With dlgColour
            ' The picked colour goes back onto the clicked button itself, with no separate stored
            ' field.
            .Color = sender.BackColor
            If (.ShowDialog() <> DialogResult.Cancel) Then
                sender.BackColor = .Color
            End If
        End With
    End Sub

    Private Sub BtnStampBackground1_Click(sender As Object, e As EventArgs)
        With dlgColour
            .Color = sender.BackColor
            If (.ShowDialog() <> DialogResult.Cancel) Then
                sender.BackColor = .Color
                ' The button's Tag names its stamp. The matching "StampText" text box is found by
                ' name through nested controls and given the same background.
                CType(Me.Controls.Find("StampText" & sender.tag, True).FirstOrDefault, Windows.Forms.TextBox).BackColor = .Color
            End If
        End With
    End Sub

    Private Sub ButtonStampFont1_Click(sender As Object, e As EventArgs)
        With FontDialog1
            .ShowColor = True
            .ShowEffects = True

            ' Found the same way, by Tag, through nested controls.
            Dim txt As Windows.Forms.TextBox = CType(Me.Controls.Find("StampText" & sender.tag, True).FirstOrDefault, Windows.Forms.TextBox)

            .Font = tempTextBoxFont(sender.tag)
            .Color = txt.ForeColor
            If (.ShowDialog() <> DialogResult.Cancel) Then
                tempTextBoxFont(sender.tag) = .Font
                ' The font name and style come from the dialog, but the box keeps its own size.
                ' tempTextBoxFont keeps the full chosen font, including its size.
                txt.Font = New Drawing.Font(.Font.Name, txt.Font.Size, .Font.Style)
                txt.ForeColor = .Color

                ' The stamp's text colour is updated first, so the refreshed FontIcon read next
                ' reflects it on the button.
                BL.RibbonIcon.Stamps(sender.tag).TextColor = .Color
                sender.image = BL.RibbonIcon.Stamps(sender.tag).FontIcon
            End If
        End With
    End Sub

    Private Sub TxtStamp1_TextChanged(sender As Object, e As EventArgs)
        ' Copies the typed text into the matching "StampText" box, so its text follows this field.
        CType(Me.Controls.Find("StampText" & sender.tag, True).FirstOrDefault, Windows.Forms.TextBox).Text = sender.text

    End Sub

    Private Sub BtnResetStamps_Click(sender As Object, e As EventArgs)
        ' The reset runs only when MyMsgBox returns 6.
        If MyMsgBox("Reset all Stamps back to default settings?", 512 + 3) = 6 Then
            ' Only tmpStamps is replaced, and the preview is redrawn from it.
            tmpStamps = BL.RibbonIcon.GetDefaultStamps()
            UpdatePreview()
        End If
    End Sub

End Class
