' Handles the buttons, check boxes and numeric fields of the Config settings dialog, plus the
' read-only previews of custom stamps. ConfigAtOpen holds a snapshot of the settings from when the
' dialog opened. ChangesSinceOpen compares that snapshot with a fresh read, as XML text. Closing
' uses that comparison to decide whether to offer a rollback. OK, import, export and reset all
' save through SaveConfig, then reload the controls or refresh the snapshot so the comparison
' stays meaningful. The corporate library controls write straight to My.Settings through
' saveCorporateGallerySettings when the location changes and the user chooses to sync or check
' immediately.
Option Compare Text

Imports System.ComponentModel
Imports System.IO
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Partial Friend Class Config
    Inherits QuaveVan.Common.DefaultDialog


#Region "Custom Stamps"
    ''' <summary>
    ''' Shows a stamp in its preview box only when tmpStamps has an entry for the index and that
    ''' stamp is marked ShowOnRibbon. Otherwise the box becomes a disabled grey placeholder.
    ''' </summary>
    Private Sub UpdateStampPreview(ByRef stmptextBox As TextBox, index As Integer)
        If tmpStamps.Count > 0 AndAlso tmpStamps.ContainsKey(index) AndAlso tmpStamps(index).ShowOnRibbon Then
            ' The preview keeps the text box's own font size and takes only the stamp's font name
            ' and style, so a large stamp font still fits the box.
            Dim fSize As Single = stmptextBox.Font.Size
            stmptextBox.Text = GetStampTextPreview(tmpStamps(index).Text)
            Dim configFont As System.Drawing.Font = New System.Drawing.Font(tmpStamps(index).Font.Name, fSize, tmpStamps(index).Font.Style)
            ' tempTextBoxFont is keyed by stamp index and holds the stamp's full font, including
            ' its real size. The entry is replaced if present so a repeated call never hits a
            ' duplicate-key error from Add.
            If tempTextBoxFont.ContainsKey(index) Then
                tempTextBoxFont(index) = tmpStamps(index).Font
            Else
                tempTextBoxFont.Add(index, tmpStamps(index).Font)
            End If
            stmptextBox.Font = configFont
            stmptextBox.ForeColor = tmpStamps(index).TextColor
            ' A transparent stamp background is shown as white. If reading or applying the colour
            ' throws, the box falls back to the system window colour.
            Try
                stmptextBox.BackColor = If(tmpStamps(index).BackgroundColor = Color.Transparent, Color.White, tmpStamps(index).BackgroundColor)
            Catch ex As Exception
                stmptextBox.BackColor = Drawing.SystemColors.Window
            End Try


            stmptextBox.Enabled = True
        Else
            stmptextBox.Font = New System.Drawing.Font("Arial", 9)
            stmptextBox.Text = "[Not shown on ribbon]"
            stmptextBox.ForeColor = System.Drawing.Color.Black
            stmptextBox.BackColor = Drawing.Color.LightGray
            stmptextBox.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Flattens stamp text to one line for the preview. Each Replace is a single pass, so a run of
    ''' five spaces becomes three and then two. Text longer than 22 characters is cut to 22 and
    ''' given "...", so a 30-character stamp shows as 25 characters.
    ''' </summary>
    Private Function GetStampTextPreview(str As String) As String
        Dim strReplace = " "
        str = str.Replace(vbCrLf, strReplace)
        str = str.Replace("   ", strReplace)
        str = str.Replace("  ", strReplace)
        If str.Length > 22 Then
            Return (str.Substring(0, 22) & "...")
        Else
            Return (str)
        End If
    End Function

#End Region

    ''' <summary>
    ''' Closes the dialog only when SaveConfig reports success. Refreshing ConfigAtOpen from the
    ''' just-saved settings means Config_Closing finds no changes and does not ask about discarding
    ''' them.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim bOK As Boolean = True ' whether OK to close dialog
        Try

            bOK = SaveConfig()

            ConfigAtOpen.Settings.Populate()

        Catch ex As Exception
            ' If Populate throws after a successful save, bOK keeps the value from SaveConfig, so
            ' the dialog still closes.
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        Finally
            If bOK Then
                Me.Close()
                SaveLog("Configure", LogType.Action, "", False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns False when the corporate library validation fails, when the user cancels the
    ''' location-change prompt, or when SaveConfigChanges returns False. An exception is logged and
    ''' the value assigned before it is returned.
    ''' </summary>
    Private Function SaveConfig() As Boolean
        SaveConfig = True
        Try
            If Not ValidateCorpGallery() Then
                SaveConfig = False
                Exit Function
            End If

            If tbCorpGalleryLocation.Text <> My.Settings.corpGalleryServerLocation Then
                Const strMsg As String = "The Corporate Shapes Library location has changed. " &
                                                "Do you want to check for updates now?" & vbCrLf & vbCrLf &
                                                "(Note: You can check for updates anytime by using the Help->Check corporate library for updates...)"
                ' Yes saves the gallery settings and runs a library check before the other changes
                ' are saved. No continues to the normal save. Cancel stops the whole save and
                ' keeps the dialog open.
                Select Case MyMsgBox(strMsg, MsgBoxStyle.YesNoCancel, "", False, False)
                    Case MsgBoxResult.Yes
                        saveCorporateGallerySettings()
                        GalleryControl.cg.RunCorporateGalleryCheck(True, True)
                    Case MsgBoxResult.No
                    Case MsgBoxResult.Cancel
                        SaveConfig = False
                        Exit Function
                End Select

            End If

            SaveConfig = SaveConfigChanges()

            ' When the save succeeded and the flag is set while the feature is active, the feature
            ' is disabled and re-enabled so it picks up the new settings. The flag is then cleared
            ' so this does not repeat on the next save.
            If SaveConfig AndAlso bNoFLyZoneChange AndAlso Features.NoFlyZone.Enabled() Then
                Features.NoFlyZone.Disable(False, False, Features.NoFlyZone.DisablePrompt.None)
                Features.NoFlyZone.Enable(False, True)
                bNoFLyZoneChange = False
            End If

            InvalidateWrapper()

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try

    End Function


    ''' <summary>
    ''' Cancel does not roll back by itself. Closing then runs Config_Closing, which decides whether
    ''' anything differs from the opening snapshot.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        SaveConfigChanges()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Serialises the opening snapshot and a freshly populated ConfigReader to XML and compares the
    ''' strings. Any exception returns False, so a failed comparison lets the dialog close without a
    ''' prompt.
    ''' </summary>
    Private Function ChangesSinceOpen() As Boolean
        Dim ConfigAtClose As ConfigReader = Nothing
        Try
            ConfigAtClose = New ConfigReader
            ConfigAtClose.Settings.Populate()
            Return (ToXmlString(ConfigAtOpen.Settings) <> ToXmlString(ConfigAtClose.Settings))
        Catch ex As Exception
            ' Both snapshots are logged only when IsAdminEmail("") is true. ConfigAtClose may
            ' still be Nothing if its constructor threw.
            If IsAdminEmail("") Then
                SaveLog("ERROR", LogType.LogError, "Settings Open: " & ToXmlString(ConfigAtOpen.Settings), False)
                SaveLog("ERROR", LogType.LogError, "Settings Close:" & If(ConfigAtClose IsNot Nothing, ToXmlString(ConfigAtClose.Settings), "Nothing"), False)
            End If
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' When settings differ from the snapshot, Yes writes the opening settings back through
    ''' SaveSettings in Export mode. Any other answer sets e.Cancel and keeps the dialog open. In
    ''' both the Yes path and the no-change path, the PowerPoint window is reactivated only when at
    ''' least one presentation is open, because ActiveWindow needs one.
    ''' </summary>
    Private Sub Config_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            If ChangesSinceOpen() Then
                If MyMsgBox("Do you wish to close and discard all changes made?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2, "", False, False) = MsgBoxResult.Yes Then
                    ConfigAtOpen.Settings.SaveSettings(False, ConfigFilter.ProcessMode.Export)
                    If Appl.Presentations.Count > 0 Then
                        Appl.ActiveWindow.Activate()
                    End If
                Else
                    e.Cancel = True
                End If
            Else
                If Appl.Presentations.Count > 0 Then
                    Appl.ActiveWindow.Activate()
                End If
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the current state before importing, so values typed in the dialog are not lost when
    ''' the import reloads the controls.
    ''' </summary>
    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles BtnImport.Click
        SaveConfig()

        Dim result As DialogResult
        result = (New ConfigReader).InteractiveImport()
        Select Case result
            ' Yes and OK both mean the import succeeded. Yes also means a new reset point was
            ' saved, which changes the wording of the success message.
            Case DialogResult.Yes, DialogResult.OK
                ' importInProgress is set only while GetConfigSettings and UpdatePreview reload
                ' the controls from the imported settings.
                importInProgress = True

                GetConfigSettings()
                UpdatePreview()
                importInProgress = False

                WriteDebugSettingsIssue("Importing shortcuts from Settings > Import > Shortcut key mapping")

                AddinCore.coreColorTools.RefreshPalette(True, False, False)

                'Save config again just incase they made amendments
                If SaveConfig() Then
                    SaveLog("Import Config", LogType.Action, "", False)
                    MyMsgBox("New settings were successfully imported " &
                                                          If(result = DialogResult.Yes, String.Format("{0}and the new reset point saved.", vbCrLf), ""), MsgBoxStyle.Information, "", False, False)
                End If
            Case DialogResult.No
                MyMsgBox("File format does not match expected import formats", MsgBoxStyle.Critical, "", False, False)
            ' DialogResult.None means the file was empty, invalid or missing. Any other result,
            ' such as Cancel, falls through with no message.
            Case DialogResult.None
                MyMsgBox("Settings file is empty, invalid or not found", MsgBoxStyle.Critical, "", False, False)
        End Select

        ' ResumeLayout runs after every import outcome, including a cancelled one.
        FlowLayoutPanel1.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Saves first, so the remaining difference from ConfigAtOpen reflects stored settings. If
    ''' anything differs, any answer other than Yes aborts the export.
    ''' </summary>
    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles BtnExport.Click
        SaveConfig()
        If ChangesSinceOpen() Then
            If MyMsgBox("Do you wish to save changes and export?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton3, "", False, False) <> MsgBoxResult.Yes Then Exit Sub
        End If

        Dim exportReader As ConfigReader = New ConfigReader
        Dim success As Integer = exportReader.ExportInteractive
        ' ExportInteractive returns a count. Zero or less means nothing was exported, 1 means the
        ' settings were exported, and 2 or more adds the note about the separate shortcuts file.
        ' On success the snapshot is refreshed, so closing does not offer to discard the exported
        ' changes.
        If success > 0 Then
            ConfigAtOpen.Settings.Populate()
            WriteDebugSettingsIssue(String.Format("Export from Settings > Export > Shortcut key mapping {0}", exportReader.ShortcutsFilename))
            Dim strShortcutMsg As String = String.Format(".{0}{1}Shortcuts were exported to a separate file named {2}{3}", vbCrLf, vbCrLf, vbCrLf, exportReader.ShortcutsFilename)
            MyMsgBox("Export completed successfully" & If(success >= 2, strShortcutMsg, ""), MsgBoxStyle.Information, "", False, False)
            SaveLog("Export Config", LogType.Action, "", False)
        End If
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        Try
            Dim result As DialogResult
            ' A user default file takes precedence over factory defaults. The user picks sections
            ' from that file in ResetFile mode, and the controls are reloaded, saved and previewed
            ' only after a further Yes.
            If ConfigReader.SettingsDefaultFileExists Then
                Dim cr As ConfigReader = New ConfigReader
                result = cr.ChooseSections(ConfigReader.SettingsDefaultLocation, ConfigFilter.ProcessMode.ResetFile)
                If result = DialogResult.OK Then
                    If MyMsgBox("Are you sure you wish to reset selected settings?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton3, "", False, False) = MsgBoxResult.Yes Then
                        GetConfigSettings()
                        SaveConfig()
                        UpdatePreview()
                        SaveLog("Reset Config", LogType.Action, "", False)
                        MyMsgBox("Selected settings have reverted to user defined default settings.", MsgBoxStyle.Information, "", False, False)
                    Else
                        result = DialogResult.Cancel
                    End If
                ElseIf result <> DialogResult.Cancel Then
                    MyMsgBox("Error importing settings.", MsgBoxStyle.Information, "", False, False)
                End If
            Else
                ' With no user default file, a ConfigFilter in ResetFactory mode lets the user
                ' pick sections. ResetDefaults applies the chosen filters before the controls are
                ' reloaded from the reset settings.
                Using cf = New ConfigFilter(ConfigFilter.ProcessMode.ResetFactory)
                    cf.ResetFilters(True)

                    If cf.ShowDialog = DialogResult.OK Then
                        If MyMsgBox("Are you sure you wish to reset selected settings?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton3, "", False, False) = MsgBoxResult.Yes Then
                            ResetDefaults(cf.Filters)
                            GetConfigSettings()
                            SaveConfig()
                            UpdatePreview()
                            SaveLog("Reset Config", LogType.Action, "", False)
                            MyMsgBox("Selected settings have reverted to factory default settings.", MsgBoxStyle.Information, "", False, False)
                        End If
                    End If
                End Using
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try
    End Sub

    Private Sub txtBulletChar_Leave(sender As Object, e As EventArgs)
        Try
            UpdatePreview()
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try
    End Sub

    ''' <summary>
    ''' Any footer position click sets runUpdateFooter before UpdatePreview. Errors are only logged.
    ''' </summary>
    Private Sub txtFooterFont_Click(sender As Object, e As EventArgs) _
    Handles RbFooterPositionAuto.Click, RbFooterPositionPlaceholder.Click, RbFooterPositionManual.Click

        Try
            runUpdateFooter = True
            UpdatePreview()
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try
    End Sub

    ''' <summary>
    ''' Leaving any of the four footer text fields takes the same path as a footer position click.
    ''' </summary>
    Private Sub txtFooterFont_Leave(sender As Object, e As EventArgs) Handles txtFooterFont.Leave, txtFooterOffsetY.Leave,
            txtFooterOffsetX.Leave, txtFooterSize.Leave

        Try
            runUpdateFooter = True
            UpdatePreview()
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try
    End Sub

    ''' <summary>
    ''' sender is late bound. The button's current BackColor seeds the colour dialog, and the chosen
    ''' colour is stored back on the button. Cancelling leaves the button and preview unchanged.
    ''' </summary>
    Private Sub btnBulletColor_Click(sender As Object, e As EventArgs)
        With dlgColour
            .Color = CType(sender.BackColor, System.Drawing.Color)
            If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            sender.BackColor = .Color
            UpdatePreview()
        End With
    End Sub


    ''' <summary>
    ''' Only checking the box is handled; unchecking passes through. Before a fixed cutoff date,
    ''' setLogCheckboxes runs at once. After it, the InputBox reply must match the expected string,
    ''' or the box is set back to unchecked.
    ''' </summary>
    Private Sub chkDebug_Click(sender As Object, e As EventArgs) Handles chkDebug.Click, chkEnableSlideGallery.Click
        If sender.Checked = True Then
            If Date.Now < New Date(2025, 12, 31) Then
                setLogCheckboxes()
            ElseIf InputBox("Enter password") <> "<DEBUG_UNLOCK_PASSWORD>" Then
                sender.CheckState = System.Windows.Forms.CheckState.Unchecked
            Else
                setLogCheckboxes()
            End If
        End If
    End Sub

    Private Sub chkCreateLogs_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateLogs.CheckedChanged
        setLogCheckboxes()
    End Sub

    ''' <summary>
    ''' For no licence, Starter or expired Starter, every logging control is hidden except chkDebug.
    ''' All other licence states show them all.
    ''' </summary>
    Sub setLogCheckboxes()
        Try
            Select Case GetLicenceMode()
                Case LicenceState.None, LicenceState.Starter, LicenceState.StarterExpired
                    txtLogPath.Visible = False
                    btnOpenLocation.Visible = False
                    btnEmailLogs.Visible = False
                    logLabel.Visible = False
                    chkCreateLogs.Visible = False
                    chkDebug.Visible = True
                    Exit Select
                Case Else
                    chkCreateLogs.Visible = True
                    chkDebug.Visible = True
                    txtLogPath.Visible = True
                    btnOpenLocation.Visible = True
                    btnEmailLogs.Visible = True
                    logLabel.Visible = True
            End Select
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try

    End Sub

    ''' <summary>
    ''' A SaveFileDialog serves as a folder picker. The user navigates into the folder and clicks
    ''' Save, and only the directory part of the placeholder file name is kept. For example, a
    ''' returned FileName of C:\Lib\Navigate... yields C:\Lib.
    ''' </summary>
    Private Sub SetGalleryFolder(sender As Object, e As EventArgs) Handles btnChange.Click
        Try
            Using sf As New SaveFileDialog With {
                .FileName = "Navigate into required folder and click Save button",
                .InitialDirectory = My.Settings.corpGalleryServerLocation,
                .Title = "Navigate into required folder and click Save",
                .Filter = "Select Directory|Folder name"}
                With sf
                    SaveLog("DEBUG", LogType.Config, String.Format("SetGalleryFolder My.Settings.corpGalleryServerLocation: {0}", My.Settings.corpGalleryServerLocation), False)

                    If .ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub

                    Dim strFolderPath As String = Path.GetDirectoryName(.FileName)
                    SaveLog("DEBUG", LogType.Config, String.Format("sf.FileName: {0}", .FileName), False)
                    SaveLog("DEBUG", LogType.Config, String.Format("strFolderPath: {0}", strFolderPath), False)
                    ' The server folder may not equal CommonDataFolder. Any other folder is
                    ' accepted only when CanIterateFolder succeeds, and a rejected choice leaves
                    ' the text box as it was.
                    If strFolderPath = CommonDataFolder Then
                        MyMsgBox("Server folder location cannot be the same as the local folder. Please try again.", MsgBoxStyle.Information, "", False, False)
                    ElseIf CanIterateFolder(strFolderPath, True, True) Then
                        tbCorpGalleryLocation.Text = strFolderPath
                    End If
                    ' Runs after every confirmed dialog, whether or not the folder was accepted.
                    PTRibbon.ul(True)
                End With
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try
    End Sub

    Private Sub chCheckCorpGalleryUpdates_CheckedChanged(sender As Object, e As EventArgs) Handles cbCheckCorpGalleryUpdates.CheckedChanged
        setCorpGalleryEnabled()
    End Sub

    ''' <summary>
    ''' The location field, its labels, the period control, the message option and the Change and
    ''' Sync buttons are enabled or disabled together with the update check box.
    ''' </summary>
    Sub setCorpGalleryEnabled()
        Try
            If cbCheckCorpGalleryUpdates.Checked Then
                tbCorpGalleryLocation.Enabled = True
                lblLocation.Enabled = True
                lblMinPeriod.Enabled = True
                numCorpGalleryMinPeriod.Enabled = True
                cbCorpGalleryShowMsg.Enabled = True
                btnChange.Enabled = True
                btnSyncNow.Enabled = True
            Else
                tbCorpGalleryLocation.Enabled = False
                lblLocation.Enabled = False
                lblMinPeriod.Enabled = False
                numCorpGalleryMinPeriod.Enabled = False
                cbCorpGalleryShowMsg.Enabled = False
                btnChange.Enabled = False
                btnSyncNow.Enabled = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnSyncNow_Click(sender As Object, e As EventArgs) Handles btnSyncNow.Click
        Try
            ' Both conditions are always evaluated because Or does not short-circuit. A mismatch
            ' with stored settings requires consent, since the check reads the saved location.
            ' Declining reports the cancellation and skips the check.
            If (My.Settings.corpGalleryServerLocation <> tbCorpGalleryLocation.Text) Or
                Not (My.Settings.checkCorpGalleryServer = cbCheckCorpGalleryUpdates.Checked) Then

                If MyMsgBox("To sync your library to the selected folder, your Corporate Library " & vbCrLf &
                    "location settings will be saved. Do you wish to continue?",
                    MsgBoxStyle.YesNo, "", False, False) <> MsgBoxResult.Yes Then
                    MyMsgBox("Sync cancelled", MsgBoxStyle.Information, "", False, False)
                    Exit Sub
                End If
                saveCorporateGallerySettings()
            End If

            GalleryControl.cg.RunCorporateGalleryCheck(True, True)

        Catch ex As Exception

            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try


    End Sub

    ''' <summary>
    ''' bInitialise makes the controls load from settings only on the first time the dialog becomes
    ''' visible. Later show and hide events do nothing.
    ''' </summary>
    Private Sub config_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        Try
            If Me.Visible Then
                If bInitialise Then
                    GetConfigSettings()
                    bInitialise = False
                    UpdatePreview()
                End If
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try

    End Sub

    Sub saveCorporateGallerySettings()

        ' The control holds days and the setting holds hours. Convert.ToInt32 rounds the Decimal
        ' product, so 1.5 days stores 36, and 0.1 days gives 2.4, stored as 2.
        My.Settings.checkCorpGalleryServerHours = Convert.ToInt32(numCorpGalleryMinPeriod.Value * 24)
        My.Settings.corpGalleryServerLocation = tbCorpGalleryLocation.Text
        My.Settings.showCorpGalleryMsg = cbCorpGalleryShowMsg.Checked
        My.Settings.checkCorpGalleryServer = cbCheckCorpGalleryUpdates.Checked
        SaveMySettings(False)
    End Sub

    ''' <summary>
    ''' Users for whom IsAdminEmail("") is true may go down to the control's Minimum. Everyone else
    ''' is held to at least 1. Both are capped at Maximum, and setting Value inside the handler
    ''' raises it again with an in-range value, so it settles.
    ''' </summary>
    Private Sub numCorpGalleryMinPeriod_ValueChanged(sender As Object, e As EventArgs) Handles numCorpGalleryMinPeriod.ValueChanged

        If IsAdminEmail("") Then
            If numCorpGalleryMinPeriod.Value < numCorpGalleryMinPeriod.Minimum Then
                numCorpGalleryMinPeriod.Value = numCorpGalleryMinPeriod.Minimum
            ElseIf numCorpGalleryMinPeriod.Value > numCorpGalleryMinPeriod.Maximum Then
                numCorpGalleryMinPeriod.Value = numCorpGalleryMinPeriod.Maximum
            End If
        Else
            If numCorpGalleryMinPeriod.Value < 1 Then
                numCorpGalleryMinPeriod.Value = 1
            ElseIf numCorpGalleryMinPeriod.Value > numCorpGalleryMinPeriod.Maximum Then
                numCorpGalleryMinPeriod.Value = numCorpGalleryMinPeriod.Maximum
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same clamping rules as the corporate library period: the admin floor is Minimum,
    ''' everyone else's floor is 1, and both are capped at Maximum.
    ''' </summary>
    Private Sub numPPPGalleryMinCheckHours_ValueChanged(sender As Object, e As EventArgs) Handles numPPPGalleryMinCheckDays.ValueChanged

        If IsAdminEmail("") Then
            If numPPPGalleryMinCheckDays.Value < numPPPGalleryMinCheckDays.Minimum Then
                numPPPGalleryMinCheckDays.Value = numPPPGalleryMinCheckDays.Minimum
            ElseIf numPPPGalleryMinCheckDays.Value > numPPPGalleryMinCheckDays.Maximum Then
                numPPPGalleryMinCheckDays.Value = numPPPGalleryMinCheckDays.Maximum
            End If
        Else
            If numPPPGalleryMinCheckDays.Value < 1 Then
                numPPPGalleryMinCheckDays.Value = 1
            ElseIf numPPPGalleryMinCheckDays.Value > numPPPGalleryMinCheckDays.Maximum Then
                numPPPGalleryMinCheckDays.Value = numPPPGalleryMinCheckDays.Maximum
            End If
        End If


    End Sub

    ''' <summary>
    ''' Puts the caret after the last character with a zero-length selection.
    ''' </summary>
    Private Sub TabControl_Selected(sender As Object, e As TabControlEventArgs)

        ' Prevent text being selected as it can cause a small preview flicker
        tbCorpGalleryLocation.Select(tbCorpGalleryLocation.Text.Length, 0)

    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs)

        Try
            If MyMsgBox("Are you sure you wish to remove the Library from your " & vbCrLf &
                "computer? Note: It will not impact other users.", MsgBoxStyle.YesNoCancel, "", False, False) = MsgBoxResult.Yes Then
                MyMsgBox("TODO: Remove Library", MsgBoxStyle.Information, "", False, False)
            End If
        Catch
            ' ignore the exception
        End Try
    End Sub

    ''' <summary>
    ''' Leaving any of the four offset boxes refreshes the preview through UpdatePreviewNFZ with
    ''' both flags set.
    ''' </summary>
    Private Sub tbpOS_LostFocus(sender As Object, e As EventArgs) Handles tbTopOffset.LostFocus, tbLeftOffset.LostFocus, tbRightOffset.LostFocus, tbBottomOffset.LostFocus
        UpdatePreviewNFZ(True, True)
    End Sub

    Private Sub tbpOS_TextChanged(sender As Object, e As EventArgs) Handles tbLeftOffset.TextChanged, tbTopOffset.TextChanged, tbRightOffset.TextChanged, tbBottomOffset.TextChanged

    End Sub

End Class
