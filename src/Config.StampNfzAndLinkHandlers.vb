' Handles the settings dialog's events for stamps, stamp import by file or drag and drop, shortcut
' set choice, auto footer fields, data folder relocation, No Fly Zone preview, help links and
' colour theme options. Stamp edits go into the shared tmpStamps dictionary, keyed by the id each
' control carries in its Tag, and UpdatePreview redraws them. Every No Fly Zone option goes
' through UpdatePreviewNFZ, which turns the zone off, saves colours, turns it back on if preview
' is ticked and then refreshes the panel. Colour option clicks go through
' UpdateColorThemeCheckboxes, which sets which dependent controls are enabled and redraws the
' palette only when live preview is on and neither checkingInProgress nor importInProgress is set.
' Option Compare Text makes the = and <> string tests here, such as the folder and registry path
' checks, ignore case.
Option Compare Text

Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Text
Imports QuaveVan.BL
Imports QuaveVan.CustomControls
Imports QuaveVan.DialogAbstraction
Imports QuaveVan.Features
Imports QuaveVan.AddinCore
Imports NetOffice.OfficeApi.Enums

Partial Friend Class Config
    Inherits Common.DefaultDialog


    ''' <summary>
    ''' Any exception from ParseOffset counts as a format error, and e.Cancel keeps focus in the box
    ''' until the text parses. On success the box shows the normalised text that ParseOffset
    ''' returns. sender is typed Object, so .Text is resolved by late binding.
    ''' </summary>
    Private Sub TxtStampOffset5_Validating(sender As Object, e As CancelEventArgs)
        Try
            sender.Text = BL.IconPositionExtensions.ParseOffset(sender.text)
        Catch ex As Exception
            e.Cancel = True
            MyMsgBox("Stamp offset format requires two comma separated integers (x,y) where:" & vbNewLine & " - x is the horizontal offset in points" & vbNewLine & " - y is the vertical offset in points", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Offset format error")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all eight edit buttons, and each button's Tag holds its stamp id. The
    ''' config form is hidden while the modal StampDialog is open and shown again once it closes.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles BtnEditStamp6.Click, BtnEditStamp5.Click, BtnEditStamp4.Click, BtnEditStamp3.Click, BtnEditStamp2.Click, BtnEditStamp8.Click, BtnEditStamp7.Click, BtnEditStamp1.Click
        Hide()
        Dim id As Integer = sender.tag
        Using sConfig As New StampDialog
            ' StampId is set before Stamp so the dialog can render the preview for the right slot.
            sConfig.StampId = id 'set stamp id to allow rendering of correct preview
            ' A slot with no entry gets a default red stamp, so the dialog always receives an
            ' existing tmpStamps entry to edit.
            If Not tmpStamps.ContainsKey(id) Then tmpStamps.Add(id, New BL.Stamp(Color.FromArgb(204, 0, 0), Color.White, New Font("Arial", 14, FontStyle.Bold), "New stamp", 10, AnchorStyles.Top Or AnchorStyles.Right, New BL.MarginOffset(5, 5), Color.White, MsoLineDashStyle.msoLineSolid, MsoTriState.msoTrue, 0, True))
            sConfig.Stamp = tmpStamps(id)
            ' The DialogResult is converted to Boolean here, so any result other than None
            ' refreshes the preview.
            If sConfig.ShowDialog() Then UpdatePreview()
        End Using
        MyBase.Show()
    End Sub

    Private Sub StampText1_TextChanged(sender As Object, e As EventArgs) Handles StampText1.TextChanged, StampText2.TextChanged, StampText3.TextChanged, StampText4.TextChanged, StampText5.TextChanged, StampText6.TextChanged, StampText7.TextChanged, StampText8.TextChanged
        ' Tag is converted implicitly to Integer, so a text box whose Tag is not numeric would
        ' throw here.
        Dim id As Integer = sender.tag
        If tmpStamps.ContainsKey(id) Then 'if user deletes text in stamp still maintain next keystroke works
            tmpStamps(id).Text = sender.text
        End If
    End Sub

    ''' <summary>
    ''' Discards the working set by pointing tmpStamps back at BL.RibbonIcon.Stamps. Later edits go
    ''' to whatever that property returns.
    ''' </summary>
    Private Sub ResetTempStampsToLastSaved()
        tmpStamps = BL.RibbonIcon.Stamps
    End Sub

    Private Sub BtnImportStamps_Click(sender As Object, e As EventArgs)
        ' ImportStampsFromFile receives the working set and returns a flag. The preview and
        ' success message appear only when it returns True.
        If BL.RibbonIcon.ImportStampsFromFile(tmpStamps) Then
            UpdatePreview()
            ShowSuccessMessage("file")
        End If
    End Sub


    Private Sub BtnExportStamps_Click(sender As Object, e As EventArgs)
        ' Exports the working set, so edits made in this dialog and not yet saved are included.
        BL.RibbonIcon.ExportStamps(tmpStamps)
    End Sub

    ''' <summary>
    ''' Wired to the form's DragEnter. It accepts ordinary file drops and shell virtual files
    ''' described by a FileGroupDescriptor. Every other format gets no drop effect, so the form does
    ''' not accept it.
    ''' </summary>
    Private Sub TextBox3_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        ElseIf e.Data.GetDataPresent("FileGroupDescriptor") Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub TextBox3_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        Try
            ' Each dropped path is tried in turn, so dropping several files can ask once per valid
            ' stamp file.
            If e.Data.GetDataPresent(DataFormats.FileDrop, False) Then
                Dim fileList As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())

                For Each fileStr As String In fileList
                    ImportIfStampsJson(fileStr)
                Next
            ElseIf e.Data.GetDataPresent("FileGroupDescriptor") Then
                ' A virtual file has no path. Its name is read from the descriptor stream, its
                ' bytes come from FileContents, and they are written to a temp file so
                ' ImportIfStampsJson can read it by path.
                Using FileStream = DirectCast(e.Data.GetData("FileGroupDescriptor"), System.IO.Stream)
                    Dim bytes As Byte() = New Byte(511) {}
                    FileStream.Read(bytes, 0, 512)
                    Dim fileName As New StringBuilder("")
                    ' The name is read one byte per character, starting at this fixed offset in
                    ' the first 512 bytes and running up to the first zero byte.
                    Dim fileChar As Integer = 76

                    ' If no zero byte comes before the buffer ends, the index runs past 511, and
                    ' the IndexOutOfRangeException is handled by the outer Catch.
                    While bytes(fileChar) <> 0
                        fileName.Append(Convert.ToChar(bytes(fileChar)))
                        fileChar += 1
                    End While

                    FileStream.Close()

                    ' Path.GetTempPath ends with a directory separator, so plain concatenation
                    ' gives a valid file path.
                    Dim path As String = IO.Path.GetTempPath + fileName.ToString

                    Dim fileInfo As IO.FileInfo

                    Using st = DirectCast(e.Data.GetData("FileContents", True), System.IO.MemoryStream)
                        ' The array's upper bound is Length - 1, so the array length equals the
                        ' stream length.
                        Dim fileBytes As Byte() = New Byte(st.Length - 1) {}

                        ' The stream is rewound first so Read copies the whole content from byte
                        ' 0.
                        st.Position = 0

                        st.Read(fileBytes, 0, Convert.ToInt32(st.Length))

                        ' FileMode.Create overwrites any temp file left with the same name.
                        Using fs As New System.IO.FileStream(path, System.IO.FileMode.Create)
                            fs.Write(fileBytes, 0, fileBytes.Length)
                            fs.Close()
                        End Using
                        ' The import runs only after the FileStream is closed, so the file is
                        ' complete when it is read.
                        ImportIfStampsJson(path)
                    End Using

                    ' The temp copy is deleted after the import. A missing file is only traced.
                    fileInfo = New IO.FileInfo(path)

                    If fileInfo.Exists Then
                        fileInfo.Delete()
                    Else
                        Trace.WriteLine("File was not created!")
                    End If
                End Using

            End If
        Catch ex As Exception
            ' Every failure in the drop path is written to the trace only, and the user sees no
            ' message.
            Trace.WriteLine("Error in DragDrop function: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a file into a stamp set, with the same checks for dropped files and real paths. The
    ''' file is accepted when it holds five or more stamps, and the working set is replaced only
    ''' after the user confirms.
    ''' </summary>
    Private Sub ImportIfStampsJson(path As String)
        Try
            Dim newStamps = BL.RibbonIcon.DeserializeStamps(IO.File.ReadAllText(path), False)
            If newStamps.Count >= 5 Then
                'now select Stamps config tab
                If ListOfSettings.SelectedIndex <> Tabs.Stamp Then SelectIndex(Tabs.Stamp, True)
                ' DefaultButton3 makes Cancel the default, and only Yes replaces tmpStamps.
                If MyMsgBox("Overwrite Stamp settings with imported data?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton3, "") = MsgBoxResult.Yes Then
                    tmpStamps = newStamps
                    UpdatePreview()
                    ShowSuccessMessage("file")
                End If
            Else
                MyMsgBox("Error loading file, expected five stamps to be defined", MsgBoxStyle.Information, "")
            End If
        Catch ex As System.FormatException
            MyMsgBox("Error loading file, unexpected number of stamps defined", MsgBoxStyle.Information, "")
        Catch ex As Exception
            MyMsgBox("Error loading file, unexpected file configuration", MsgBoxStyle.Information, "")
        End Try
    End Sub

    ''' <summary>
    ''' source is appended to the sentence as given, e.g. "file" gives "...loaded from file".
    ''' </summary>
    Public Sub ShowSuccessMessage(source As String)
        MyMsgBox("The configuration for Stamps been successfully loaded from " & source, MsgBoxStyle.Information, "")
    End Sub

    ''' <summary>
    ''' Wired to Click rather than CheckedChanged, so the Checked assignments below do not run these
    ''' handlers again. Nothing is prompted before initialised is set, or when this set is already
    ''' active.
    ''' </summary>
    Private Sub RbMckShortcuts_CheckedChanged(sender As Object, e As EventArgs) Handles RbMckShortcuts.Click
        If initialised AndAlso RbMckShortcuts.Checked Then
            ' When the prompt returns False, all three radios are set back from the stored flags,
            ' so the UI matches what is active.
            If Not McKinseyKeys AndAlso Not Hotkeys.PromptMckShortcuts(RbMckShortcuts.Checked, ShowMsg) Then
                RbBainShortcuts.Checked = BainKeys
                RbMckShortcuts.Checked = McKinseyKeys
                RbNoAdditionalShortcuts.Checked = Not (McKinseyKeys Or BainKeys)
            End If
        End If
    End Sub

    Private Sub RbBainShortcuts_CheckedChanged(sender As Object, e As EventArgs) Handles RbBainShortcuts.Click
        If initialised AndAlso RbBainShortcuts.Checked Then
            ' Same pattern as the other set: prompt only if this set is not active, and re-sync
            ' the radios when the prompt returns False.
            If Not BainKeys AndAlso Not Hotkeys.PromptBainShortcuts(RbBainShortcuts.Checked, ShowMsg) Then
                RbBainShortcuts.Checked = BainKeys
                RbMckShortcuts.Checked = McKinseyKeys
                RbNoAdditionalShortcuts.Checked = Not (McKinseyKeys Or BainKeys)
            End If
        End If
    End Sub

    Private Sub RbNoAdditionalShortcuts_CheckedChanged(sender As Object, e As EventArgs) Handles RbNoAdditionalShortcuts.Click
        If initialised AndAlso RbNoAdditionalShortcuts.Checked Then
            ' The radios are re-synced only when each active set's removal prompt returns False,
            ' or that set is inactive. If the first prompt returns True, the second set is neither
            ' checked nor prompted, and the radios stay as clicked.
            If Not BainKeys OrElse Not Hotkeys.PromptBainShortcuts(False, ShowMsg) Then
                If Not McKinseyKeys OrElse Not Hotkeys.PromptMckShortcuts(False, ShowMsg) Then
                    RbBainShortcuts.Checked = BainKeys
                    RbMckShortcuts.Checked = McKinseyKeys
                    RbNoAdditionalShortcuts.Checked = Not (McKinseyKeys Or BainKeys)
                End If
            End If
        End If
    End Sub

    Private Sub linkLearnMore_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkLearnMore.LinkClicked
        ' Each LinkClicked handler below passes its help address to Process.Start, which hands it
        ' to the shell's default handler.
        Process.Start(slideNumberingOverviewURL)
    End Sub

    Private Sub chkFilenameAutoUpdate_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilenameAutoUpdate.CheckedChanged
        UpdateAutoFooterFields()
    End Sub

    ''' <summary>
    ''' The font, size, colour and position controls follow the auto-update checkbox. The X and Y
    ''' offsets also need the manual position radio, so both conditions must hold.
    ''' </summary>
    Private Sub UpdateAutoFooterFields()
        Dim EnableFields = chkFilenameAutoUpdate.Checked
        txtFooterFont.Enabled = EnableFields
        txtFooterSize.Enabled = EnableFields
        btnFooterColor.Enabled = EnableFields
        FlowLayoutPanelFooterPosition.Enabled = EnableFields
        txtFooterOffsetX.Enabled = EnableFields AndAlso RbFooterPositionManual.Checked
        txtFooterOffsetY.Enabled = EnableFields AndAlso RbFooterPositionManual.Checked
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnRelocate.Click
        Dim oFolderBrowserDialog As New FolderBrowserDialog
        Dim sPrevPath As String = CommonDataFolder
        ' The dialog result is not checked. A cancelled dialog leaves SelectedPath empty, which
        ' the If below treats as no choice.
        oFolderBrowserDialog.ShowDialog()

        Dim sNewPath As String = ""

        If oFolderBrowserDialog.SelectedPath <> "" Then
            ' Option Compare Text makes this match case-insensitive. Any path already containing
            ' the folder name is used as picked, otherwise the folder is appended, e.g. D:\Data
            ' becomes D:\Data\QuaveVan.
            If oFolderBrowserDialog.SelectedPath.Contains("QuaveVan") Then
                sNewPath = oFolderBrowserDialog.SelectedPath
            Else
                sNewPath = My.Computer.FileSystem.CombinePath(oFolderBrowserDialog.SelectedPath, "QuaveVan")
            End If

            ' Under Option Compare Text this test ignores case, so picking the same folder with
            ' different casing counts as the same folder.
            If sNewPath <> CommonDataFolder Then
                Dim sOverwrite As String = ""
                ' An existing target is warned about because it is deleted before the move.
                If IO.Directory.Exists(sNewPath) Then
                    sOverwrite = String.Format("{0}{1}Note: Your existing folder and all contents will be deleted.", vbNewLine, vbNewLine)
                End If
                ' DefaultButton2 makes No the default. Only Yes starts the move.
                If MyMsgBox(String.Format("Do you wish to move all config and library files to {0}{1}?{2}", vbNewLine, sNewPath, sOverwrite), MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, "Relocate folder?") = MsgBoxResult.Yes Then
                    Dim prevPath As String = CommonDataFolder

                    'now create folder structure and copy
                    Try
                        ' The gallery cache is cleared before any folder on disk is deleted or
                        ' moved.
                        coreGalleryTools.ClearGalleryCache()
                        'Kill previous folder if it exists
                        If IO.Directory.Exists(sNewPath) Then
                            Try
                                ' The recursive delete is rethrown on failure, so the outer Catch
                                ' restores the previous folder setting.
                                IO.Directory.Delete(sNewPath, True)
                            Catch ex As Exception
                                'error deleting directory
                                Throw
                            End Try
                        End If
                        Try
                            ' Directory.Move throws when source and target are on different
                            ' volumes, among other cases. Any failure falls back to MoveDir.
                            IO.Directory.Move(prevPath, sNewPath)
                        Catch exMove As Exception
                            'move directory failed (probably VDI/Citrix) try manual move
                            MoveDir(prevPath, sNewPath)
                        End Try

                        ' CommonDataFolder changes only after the files have moved, so a failed
                        ' move never leaves it pointing at the new folder.
                        CommonDataFolder = sNewPath

                        'update text on config form
                        txtConfigFolder.Text = sNewPath
                        'clear SettingsPath reg key if it matches the old path
                        If prevPath = ReadRegistry("SettingsPath", "SOFTWARE\QuaveVan", Microsoft.Win32.RegistryHive.CurrentUser) Then
                            WriteRegistry("SettingsPath", "")
                        End If
                        ' After the move, gallery filters are remapped from the old to the new
                        ' root, every shape gallery is flagged for refresh and the gallery is
                        ' rebuilt with the progress window shown.
                        coreGalleryTools.ShowProgressWindow = True
                        coreGalleryTools.UpdateGalleryFilterFolder(prevPath, sNewPath)
                        coreGalleryTools.SetRefreshFlagForAllShapeGalleries(True)
                        coreGalleryTools.SetupShapeGallery(False, False, Nothing)
                        MyMsgBox(String.Format("All config and library files were moved successfully to {0}", sNewPath), MsgBoxStyle.Information, "")
                        coreGalleryTools.ShowProgressWindow = False
                    Catch ex As Exception
                        ' On any failure the folder setting goes back to its old value and the
                        ' gallery filter mapping is reversed, new to old.
                        CommonDataFolder = sPrevPath 'reset folder
                        coreGalleryTools.UpdateGalleryFilterFolder(sNewPath, prevPath)
                        MyMsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error creating folder or moving contents")
                    End Try
                End If
            Else
                MyMsgBox("The same folder was selected, no changes made", MsgBoxStyle.OkOnly, "")
            End If
        End If
    End Sub


    Private Sub ColorBoldText_ColorChanged(sender As Object, e As EventArgs) Handles ColorBoldText.ColorChanged
        ' The theme message is shown only when the chosen colour has a positive theme scheme
        ' index.
        lblColorThemeMessage.Visible = (ColorBoldText.ColorDef.ThemeColorSchemeIndex > 0)
    End Sub

    Private Sub Button2_Click_2(sender As Object, e As EventArgs) Handles btnImportNFZ.Click
        Dim currentlyEnabled As Boolean = False
        Try
            ' The result is compared with vbYes, so No and Cancel both do nothing.
            If MyMsgBox("Set the No Fly Zone to largest shape on current Slide Master these values?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "") = vbYes Then
                ' The zone's state is remembered and the zone turned off before Reset, so it can
                ' be turned back on in the same mode afterwards.
                currentlyEnabled = NoFlyZone.Enabled
                If currentlyEnabled Then NoFlyZone.Disable(False, False, NoFlyZone.DisablePrompt.None)
                NoFlyZone.Reset()
                ' Each side is read with AutoLocation set to True just before the read. Once all
                ' four are read, AutoLocation is set False so the imported values act as manual
                ' offsets.
                NoFlyZone.AutoLocation = True
                ' NoFlyZone sides are in points and the boxes take centimetres, e.g. 72 pt gives
                ' 2.54 cm.
                tbTopOffset.ValueInCm = CSng(Length.FromPoints(NoFlyZone.Top).Centimeters)
                NoFlyZone.AutoLocation = True
                tbLeftOffset.ValueInCm = CSng(Length.FromPoints(NoFlyZone.Left).Centimeters)
                NoFlyZone.AutoLocation = True
                tbRightOffset.ValueInCm = CSng(Length.FromPoints(NoFlyZone.Right).Centimeters)
                NoFlyZone.AutoLocation = True
                tbBottomOffset.ValueInCm = CSng(Length.FromPoints(NoFlyZone.Bottom).Centimeters)
                ' When the manual radio was not already checked, this raises its CheckedChanged,
                ' which calls UpdatePreviewNFZ(True) after the initialised check.
                RbNFZManual.Checked = True
                Panel1.Enabled = True
                NoFlyZone.AutoLocation = False
                If currentlyEnabled Then NoFlyZone.Enable(False, True)
            End If
        Catch ex As Exception
            ' After an error the zone is turned back on only if it was on before and is still off,
            ' so it is never enabled twice.
            If currentlyEnabled AndAlso Not NoFlyZone.Enabled Then NoFlyZone.Enable(False, True)
            MyMsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error importing No Fly Zone")
        End Try

    End Sub

    Private Sub ChkPreview_CheckedChanged(sender As Object, e As EventArgs) Handles ChkPreview.CheckedChanged
        UpdatePreviewNFZ(True)
    End Sub

    Private Sub ChkGuidesAdd_CheckedChanged(sender As Object, e As EventArgs) Handles ChkGuidesAdd.CheckedChanged
        ' Sets the shared bNoFLyZoneChange flag, then refreshes with guides moved.
        bNoFLyZoneChange = True
        UpdatePreviewNFZ(True)
    End Sub

    Private Sub RbGuidesShowAlways_CheckedChanged(sender As Object, e As EventArgs) Handles RbGuidesShowAlways.CheckedChanged
        ' An option change raises CheckedChanged on both radios. Acting only on the checked one
        ' refreshes once per change.
        If RbGuidesShowAlways.Checked Then UpdatePreviewNFZ()
    End Sub

    Private Sub RbGuidesNFZOnly_CheckedChanged(sender As Object, e As EventArgs) Handles RbGuidesNFZOnly.CheckedChanged
        If RbGuidesNFZOnly.Checked Then UpdatePreviewNFZ()
    End Sub

    Private Sub RbGuidesHide_CheckedChanged(sender As Object, e As EventArgs) Handles RbGuidesHide.CheckedChanged
        ' Hiding guides is the one guide mode that refreshes with moveGuides set to True.
        If RbGuidesHide.Checked Then UpdatePreviewNFZ(True)
    End Sub

    Private Sub ColorFillNoFlyZone_ColorChanged(sender As Object, e As EventArgs) Handles ColorFillNoFlyZone.ColorChanged
        UpdatePreviewNFZ()
    End Sub

    ''' <summary>
    ''' Applies the current settings to the live No Fly Zone. It turns the zone off, saves the
    ''' colour settings, then turns it on again only if Preview is ticked. moveGuides is passed to
    ''' Disable, and previewMode is passed to Enable. Before initialised is set, it does nothing.
    ''' </summary>
    Public Sub UpdatePreviewNFZ(Optional moveGuides As Boolean = False, Optional previewMode As Boolean = True)
        If initialised Then
            ' Held as Object, so the If further down converts it back to Boolean by late binding.
            Dim bEnabled As Object = ChkPreview.Checked
            If NoFlyZone.Enabled Then   'if already on then need to turn off to update settings
                NoFlyZone.Disable(False, moveGuides, NoFlyZone.DisablePrompt.None)
            End If

            SaveColorSettings()

            If bEnabled Then NoFlyZone.Enable(False, previewMode)
        End If

        ' The panel display is refreshed even when preview is off, so enabled states and colours
        ' still follow the radios.
        If initialised Then UpdateConfigNFZDisplay()
    End Sub

    Private Sub RbNFZManual_CheckedChanged(sender As Object, e As EventArgs) Handles RbNFZManual.CheckedChanged
        ' Only the newly checked radio refreshes, so switching between Manual and Auto refreshes
        ' once.
        If RbNFZManual.Checked Then
            UpdatePreviewNFZ(True)
        End If
    End Sub

    Private Sub RbNFZAuto_CheckedChanged(sender As Object, e As EventArgs) Handles RbNFZAuto.CheckedChanged
        If RbNFZAuto.Checked Then
            UpdatePreviewNFZ(True)
        End If
    End Sub

    ''' <summary>
    ''' Every offset box, the panel and the import button are enabled only in manual mode. The panel
    ''' background shows the current fill colour.
    ''' </summary>
    Private Sub UpdateConfigNFZDisplay()
        Panel1.Enabled = RbNFZManual.Checked
        tbTopOffset.Enabled = RbNFZManual.Checked
        tbRightOffset.Enabled = RbNFZManual.Checked
        tbBottomOffset.Enabled = RbNFZManual.Checked
        tbLeftOffset.Enabled = RbNFZManual.Checked
        btnImportNFZ.Enabled = RbNFZManual.Checked

        Panel1.Enabled = RbNFZManual.Checked
        Panel1.BackColor = ColorFillNoFlyZone.ColorDef.Colour
        ColorFillNoFlyZone.ShowText = False

        ' Guide display is changed only while previewing. With preview off the application's guide
        ' setting is left unchanged.
        If ChkPreview.Checked Then
            Appl.DisplayGuides = Not RbGuidesHide.Checked
        End If

    End Sub

    Private Sub Config_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        UpdateLayout()
    End Sub


    Private Sub UpdateLayout()
        ' Makes the active group box tall enough for its lowest child plus 10, and never shorter
        ' than the settings list plus 9. E.g. a list 400 high with children reaching 450 gives
        ' max(409, 460) = 460.
        If ActiveGB IsNot Nothing Then 'cope with occasional resize before all declarations complete
            Dim maxHeight = 0.0F
            For i = 0 To ActiveGB.Controls.Count - 1
                maxHeight = Math.Max(CSng(ActiveGB.Controls(i).Top + ActiveGB.Controls(i).Height), maxHeight)
            Next

            ActiveGB.Height = CInt(Math.Max(CSng(ListOfSettings.Height + 9), maxHeight + 10))

            ' A disabled group box gets the upgrade link, centred across FlowLayoutPanel1 and
            ' placed 35 above its bottom edge. E.g. Left 200, Width 600 and a 100-wide link give X
            ' = 200 + 250 = 450.
            If ActiveGB.Enabled Then
                UpgradeToEnableLink.Visible = False
            Else
                UpgradeToEnableLink.Visible = True
                UpgradeToEnableLink.Location = New Point(CInt(FlowLayoutPanel1.Left + ((FlowLayoutPanel1.Width - UpgradeToEnableLink.Width) / 2)), FlowLayoutPanel1.Top + FlowLayoutPanel1.Height - UpgradeToEnableLink.Height - 35) '35 extra to allow for shadow
                UpgradeToEnableLink.Padding = New Padding(2)
                ' BringToFront keeps the link above the disabled controls it overlaps.
                UpgradeToEnableLink.BringToFront()
            End If
        End If
    End Sub

    Private Sub LinkShapeMargins_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkShapeMargins.LinkClicked
        Process.Start(ShapeMarginsHelpURL)
    End Sub

    Private Sub LinkColorDefaults_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkColorDefaults.LinkClicked
        Process.Start(ColorDefaultsHelpURL)
    End Sub

    Private Sub LinkNFZ_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkNFZ.LinkClicked
        Process.Start(NFZHelpURL)
    End Sub


    Private Sub LinkStickyNotes_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkStickyNotes.LinkClicked
        Process.Start(StickyNotesHelpURL)
    End Sub

    Private Sub LinkStamps_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkStamps.LinkClicked
        Process.Start(StampsHelpURL)
    End Sub

    Private Sub LinkTickCross_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkTickCross.LinkClicked
        Process.Start(TickCrossHelpURL)
    End Sub

    Private Sub LinkTemplateLocations_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkTemplateLocations.LinkClicked
        Process.Start(TemplateLocationsHelpURL)
    End Sub

    Private Sub ColorBoldText_Click(sender As Object, e As EventArgs) Handles ColorBoldText.Click

    End Sub

    Private Sub cbShortcutEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles cbShortcutEnabled.CheckedChanged
        ' The shortcut controls follow the checkbox. Hotkeys.Enabled is set here only to True, so
        ' unchecking disables the controls but leaves hotkeys as they are.
        btnEditShortcuts.Enabled = cbShortcutEnabled.Checked
        RbMckShortcuts.Enabled = cbShortcutEnabled.Checked
        RbBainShortcuts.Enabled = cbShortcutEnabled.Checked
        RbNoAdditionalShortcuts.Enabled = cbShortcutEnabled.Checked

        If Not Hotkeys.Enabled AndAlso cbShortcutEnabled.Checked Then
            Hotkeys.Enabled = True
        End If
    End Sub

    Private Sub LinkAutoFooterFilename_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkAutoFooterFilename.LinkClicked
        Process.Start(autoFooterURL)
    End Sub

    Private Sub LinkLabel1_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start(colorPaletteURL)
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Process.Start(settingsURL)
    End Sub

    Private Sub LabelEmail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LabelEmail.LinkClicked
        Process.Start(emailURL)
    End Sub

    Private Sub LabelFormat_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LabelFormat.LinkClicked
        Process.Start(formatURL)
    End Sub

    Private Sub LabelFormatTitle_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LabelFormatTitle.LinkClicked
        Process.Start(slideTitleURL)
    End Sub

    Private Sub LabelShortcuts_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LabelShortcuts.LinkClicked
        Process.Start(shortcutsURL)
    End Sub

    Private Sub Label17_Click(sender As Object, e As EventArgs) Handles Label17.Click, Label29.Click, Label32.Click, Label34.Click, Label39.Click, Label41.Click, Label44.Click, Label46.Click

    End Sub

    Private Sub Config_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cbShowThemeColors_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowThemeColors.Click
        ' Wired to Click, so theme option changes made in code do not trigger this refresh.
        UpdateColorThemeCheckboxes()
    End Sub

    Private Sub chkSyncColorTheme_CheckedChanged(sender As Object, e As EventArgs)
        UpdateColorThemeCheckboxes()
    End Sub

    ''' <summary>
    ''' Recomputes the enablement tree for the theme colour options. cbShowThemeColors gates
    ''' everything. The custom variants radio gates the two group checkboxes. Each group checkbox
    ''' gates its own tints and shades. E.g. with custom variants on but the accent group off,
    ''' accent tints and shades stay disabled.
    ''' </summary>
    Private Sub UpdateColorThemeCheckboxes()
        FlowLayoutPanel5.Enabled = cbShowThemeColors.Checked
        FlowLayoutAccent1to6.Enabled = cbShowThemeColors.Checked AndAlso RbColorThemeVariantsCustom.Checked
        chkVariationAccent1to6.Enabled = RbColorThemeVariantsCustom.Checked AndAlso cbShowThemeColors.Checked
        chkVariationShadesAccent.Enabled = chkVariationAccent1to6.Checked AndAlso RbColorThemeVariantsCustom.Checked AndAlso cbShowThemeColors.Checked
        chkVariationTintsAccent.Enabled = chkVariationAccent1to6.Checked AndAlso RbColorThemeVariantsCustom.Checked AndAlso cbShowThemeColors.Checked
        FlowLayouttextBackgroundVariations.Enabled = chkVariationTextBackground.Checked AndAlso cbShowThemeColors.Checked AndAlso RbColorThemeVariantsCustom.Checked
        chkVariationTextBackground.Enabled = RbColorThemeVariantsCustom.Checked AndAlso cbShowThemeColors.Checked
        chkVariationShadesTextBackround.Enabled = chkVariationTextBackground.Checked AndAlso RbColorThemeVariantsCustom.Checked AndAlso cbShowThemeColors.Checked
        chkVariationTintsTextBackround.Enabled = chkVariationTextBackground.Checked AndAlso RbColorThemeVariantsCustom.Checked AndAlso cbShowThemeColors.Checked
        chkVariationPadding.Enabled = cbShowThemeColors.Checked
        chkVariationSmall.Enabled = cbShowThemeColors.Checked
        FlowLayoutAccentVariations.Enabled = RbColorThemeVariantsCustom.Checked AndAlso chkVariationAccent1to6.Checked
        ' The icon fit options are enabled only when at least one tint or shade option is ticked,
        ' since only those add variations.
        IconFitPanel.Enabled = cbShowThemeColors.Checked AndAlso (chkVariationShadesAccent.Checked OrElse chkVariationTintsAccent.Checked OrElse chkVariationTintsTextBackround.Checked OrElse chkVariationShadesTextBackround.Checked)
        FlowLayoutPanel2.Enabled = cbShowThemeColors.Checked
        UpdatePreviewIfLive()
    End Sub
    Private Sub LivePreviewColorToolbar_CheckedChanged(sender As Object, e As EventArgs) Handles LivePreviewColorToolbar.CheckedChanged
        ' The choice is stored in _livePreviewColorPalette, which UpdatePreviewIfLive reads.
        _livePreviewColorPalette = LivePreviewColorToolbar.Checked
        UpdatePreviewIfLive()
    End Sub

    Private Sub UpdatePreviewIfLive()
        ' Palette redraws are skipped while checkingInProgress or importInProgress is set, so
        ' batches of checkbox changes do not redraw part-way through.
        If _livePreviewColorPalette AndAlso Not checkingInProgress AndAlso Not importInProgress Then
            UpdatePalette()
        End If
    End Sub


    Private Sub chkVariationTextBackground_CheckedChanged(sender As Object, e As EventArgs) Handles chkVariationAccent1to6.Click
        ' Unticking the accent group also unticks its tints and shades, so they never stay ticked
        ' while disabled.
        If Not chkVariationAccent1to6.Checked Then
            chkVariationTintsAccent.Checked = False
            chkVariationShadesAccent.Checked = False
        End If
        UpdateColorThemeCheckboxes()
    End Sub
    Private Sub chkVariationTextBackground_CheckedChanged2(sender As Object, e As EventArgs) Handles chkVariationTextBackground.Click
        ' Unticking the text and background group also unticks its tints and shades, for the same
        ' reason.
        If Not chkVariationTextBackground.Checked Then
            chkVariationTintsTextBackround.Checked = False
            chkVariationShadesTextBackround.Checked = False
        End If
        UpdateColorThemeCheckboxes()
    End Sub


    ''' <summary>
    ''' These options have no dependants of their own, so they only recompute enablement and the
    ''' preview.
    ''' </summary>
    Private Sub chkVariationTints_CheckedChanged(sender As Object, e As EventArgs) Handles chkVariationTintsTextBackround.Click, chkVariationTintsAccent.Click, chkVariationShadesTextBackround.Click, chkVariationShadesAccent.Click, chkVariationPadding.Click, chkVariationSmall.Click
        UpdateColorThemeCheckboxes()
    End Sub

    Private Sub RbPresColorTheme_CheckedChanged(sender As Object, e As EventArgs) Handles cbShowStandardColors.Click
        UpdatePreviewIfLive()
    End Sub
    Private Sub rbColourIconAuto_CheckedChanged(sender As Object, e As EventArgs) Handles rbColourIconAuto.Click, rbColourIconSmall.Click, rbColourIconMedium.Click, rbColourIconLarge.Click
        UpdatePreviewIfLive()
    End Sub
    Private Sub RbColorThemeVariantNone_CheckedChanged(sender As Object, e As EventArgs) Handles RbColorThemeVariantNone.Click
        'Set defaults at checking time
        'Standard Office Accent 1-6
        checkingInProgress = True
        chkVariationAccent1to6.CheckState = CheckState.Checked
        chkVariationTintsAccent.CheckState = CheckState.Unchecked
        chkVariationShadesAccent.CheckState = CheckState.Unchecked
        'Standard Office Text/Background colors
        chkVariationTextBackground.CheckState = CheckState.Checked
        chkVariationTintsTextBackround.CheckState = CheckState.Unchecked
        chkVariationShadesTextBackround.CheckState = CheckState.Unchecked
        checkingInProgress = False
        UpdateColorThemeCheckboxes()
    End Sub
    Private Sub RbColorThemeVariantDefault_CheckedChanged(sender As Object, e As EventArgs) Handles RbColorThemeVariantDefault.Click
        'Set defaults at checking time
        'Standard Office Accent 1-6
        checkingInProgress = True
        chkVariationAccent1to6.CheckState = CheckState.Checked
        chkVariationTintsAccent.CheckState = CheckState.Checked
        chkVariationShadesAccent.CheckState = CheckState.Checked
        'Standard Office Text/Background colors
        chkVariationTextBackground.CheckState = CheckState.Checked
        chkVariationTintsTextBackround.CheckState = CheckState.Unchecked
        chkVariationShadesTextBackround.CheckState = CheckState.Unchecked
        checkingInProgress = False
        UpdateColorThemeCheckboxes()
    End Sub

End Class
