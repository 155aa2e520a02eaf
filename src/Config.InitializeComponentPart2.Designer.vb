Partial Friend Class Config
    Inherits QuaveVan.Common.DefaultDialog
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.gbDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDisplay.Controls.Add(Me.txtBetaProgramEmail)
        Me.gbDisplay.Controls.Add(Me.LinkLabel2)
        Me.gbDisplay.Controls.Add(Me.TextBox14)
        Me.gbDisplay.Controls.Add(Me.btnRelocate)
        Me.gbDisplay.Controls.Add(Me.Label26)
        Me.gbDisplay.Controls.Add(Me.txtConfigFolder)
        Me.gbDisplay.Controls.Add(Me.chkEnableContextMenus)
        Me.gbDisplay.Controls.Add(Me.chkRedoRepeatShortcut)
        Me.gbDisplay.Controls.Add(Me.chkMakeDefaultTab)
        Me.gbDisplay.Controls.Add(Me.chkBetaProgram)
        Me.gbDisplay.Controls.Add(Me.chkPromptNewVersions)
        Me.gbDisplay.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbDisplay.Location = New System.Drawing.Point(3, 1296)
        Me.gbDisplay.Name = "gbDisplay"
        Me.gbDisplay.Size = New System.Drawing.Size(491, 296)
        Me.gbDisplay.TabIndex = 1
        Me.gbDisplay.TabStop = False
        Me.gbDisplay.Text = "General"
        '
        'txtBetaProgramEmail
        '
        Me.txtBetaProgramEmail.BackColor = System.Drawing.SystemColors.Control
        Me.txtBetaProgramEmail.Enabled = False
        Me.txtBetaProgramEmail.Location = New System.Drawing.Point(39, cStickyNoteWidth)
        Me.txtBetaProgramEmail.Name = "txtBetaProgramEmail"
        Me.txtBetaProgramEmail.Size = New System.Drawing.Size(320, 23)
        Me.txtBetaProgramEmail.TabIndex = 16
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.LinkColor = System.Drawing.Color.Red
        Me.LinkLabel2.Location = New System.Drawing.Point(391, 87)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(79, 15)
        Me.LinkLabel2.TabIndex = 15
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Learn more ..."
        '
        'TextBox14
        '
        Me.TextBox14.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox14.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox14.Location = New System.Drawing.Point(6, 22)
        Me.TextBox14.Multiline = True
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.ReadOnly = True
        Me.TextBox14.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox14.Size = New System.Drawing.Size(464, 59)
        Me.TextBox14.TabIndex = 11
        Me.TextBox14.Text = resources.GetString("TextBox14.Text")
        '
        'btnRelocate
        '
        Me.btnRelocate.Location = New System.Drawing.Point(365, 268)
        Me.btnRelocate.Name = "btnRelocate"
        Me.btnRelocate.Size = New System.Drawing.Size(75, 23)
        Me.btnRelocate.TabIndex = 4
        Me.btnRelocate.Text = "Relocate ..."
        Me.btnRelocate.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, cCrossCharacter)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(118, 15)
        Me.Label26.TabIndex = 9
        Me.Label26.Text = "Configuration folder:"
        '
        'txtConfigFolder
        '
        Me.txtConfigFolder.Location = New System.Drawing.Point(39, 269)
        Me.txtConfigFolder.Name = "txtConfigFolder"
        Me.txtConfigFolder.ReadOnly = True
        Me.txtConfigFolder.Size = New System.Drawing.Size(320, 23)
        Me.txtConfigFolder.TabIndex = 3
        '
        'chkEnableContextMenus
        '
        Me.chkEnableContextMenus.AutoSize = True
        Me.chkEnableContextMenus.Location = New System.Drawing.Point(8, 170)
        Me.chkEnableContextMenus.Name = "chkEnableContextMenus"
        Me.chkEnableContextMenus.Size = New System.Drawing.Size(354, 19)
        Me.chkEnableContextMenus.TabIndex = 2
        Me.chkEnableContextMenus.Text = "Add QuaveVan commands to right-click context menus"
        Me.chkEnableContextMenus.UseVisualStyleBackColor = True
        '
        'chkRedoRepeatShortcut
        '
        Me.chkRedoRepeatShortcut.AutoSize = True
        Me.chkRedoRepeatShortcut.Location = New System.Drawing.Point(8, 145)
        Me.chkRedoRepeatShortcut.Name = "chkRedoRepeatShortcut"
        Me.chkRedoRepeatShortcut.Size = New System.Drawing.Size(350, 19)
        Me.chkRedoRepeatShortcut.TabIndex = 2
        Me.chkRedoRepeatShortcut.Text = "Use F4 or Ctrl+Y to Redo/Repeat QuaveVan commands"
        Me.chkRedoRepeatShortcut.UseVisualStyleBackColor = True
        '
        'chkBetaProgram
        '
        Me.chkBetaProgram.AutoSize = True
        Me.chkBetaProgram.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBetaProgram.Location = New System.Drawing.Point(8, 195)
        Me.chkBetaProgram.Name = "chkBetaProgram"
        Me.chkBetaProgram.Size = New System.Drawing.Size(422, 19)
        Me.chkBetaProgram.TabIndex = 1
        Me.chkBetaProgram.Text = "Join the Beta Program: Be the first to try new features and provide feedback" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.chkBetaProgram, resources.GetString("chkBetaProgram.ToolTip"))
        Me.chkBetaProgram.UseVisualStyleBackColor = True
        '
        'gbCorporateGallery
        '
        Me.gbCorporateGallery.Controls.Add(Me.hyperGalleryCorp)
        Me.gbCorporateGallery.Controls.Add(Me.tbCorpGalleryDescription)
        Me.gbCorporateGallery.Controls.Add(Me.btnSyncNow)
        Me.gbCorporateGallery.Controls.Add(Me.tbCorpGalleryLocation)
        Me.gbCorporateGallery.Controls.Add(Me.cbCheckCorpGalleryUpdates)
        Me.gbCorporateGallery.Controls.Add(Me.btnChange)
        Me.gbCorporateGallery.Controls.Add(Me.cbCorpGalleryShowMsg)
        Me.gbCorporateGallery.Controls.Add(Me.lblLocation)
        Me.gbCorporateGallery.Controls.Add(Me.numCorpGalleryMinPeriod)
        Me.gbCorporateGallery.Controls.Add(Me.lblMinPeriod)
        Me.gbCorporateGallery.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbCorporateGallery.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbCorporateGallery.Location = New System.Drawing.Point(3, 4135)
        Me.gbCorporateGallery.Name = "gbCorporateGallery"
        Me.gbCorporateGallery.Size = New System.Drawing.Size(491, 296)
        Me.gbCorporateGallery.TabIndex = 11
        Me.gbCorporateGallery.TabStop = False
        Me.gbCorporateGallery.Text = "Team Slide Library"
        Me.gbCorporateGallery.Visible = False
        '
        'hyperGalleryCorp
        '
        Me.hyperGalleryCorp.AutoSize = True
        Me.hyperGalleryCorp.Location = New System.Drawing.Point(391, 87)
        Me.hyperGalleryCorp.Name = "hyperGalleryCorp"
        Me.hyperGalleryCorp.Size = New System.Drawing.Size(79, 15)
        Me.hyperGalleryCorp.TabIndex = 10
        Me.hyperGalleryCorp.TabStop = True
        Me.hyperGalleryCorp.Text = "Learn more ..."
        '
        'tbCorpGalleryDescription
        '
        Me.tbCorpGalleryDescription.BackColor = System.Drawing.SystemColors.Window
        Me.tbCorpGalleryDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.tbCorpGalleryDescription.Location = New System.Drawing.Point(6, 22)
        Me.tbCorpGalleryDescription.Multiline = True
        Me.tbCorpGalleryDescription.Name = "tbCorpGalleryDescription"
        Me.tbCorpGalleryDescription.ReadOnly = True
        Me.tbCorpGalleryDescription.Size = New System.Drawing.Size(464, 59)
        Me.tbCorpGalleryDescription.TabIndex = 9
        Me.tbCorpGalleryDescription.Text = "Corporate Slide Libraries allow you to download multiple PowerPoint files from an" &
    " internal corporate drive or local replica via cloud storage (Box, Dropbox, OneD" &
    "rive, etc). "
        '
        'gbFormatToolbar
        '
        Me.gbFormatToolbar.Controls.Add(Me.TextBox16)
        Me.gbFormatToolbar.Controls.Add(Me.LabelFormat)
        Me.gbFormatToolbar.Controls.Add(Me.rbShapeIconJumbo)
        Me.gbFormatToolbar.Controls.Add(Me.rbShapeIconExtraLarge)
        Me.gbFormatToolbar.Controls.Add(Me.rbShapeIconLarge)
        Me.gbFormatToolbar.Controls.Add(Me.rbShapeIconMedium)
        Me.gbFormatToolbar.Controls.Add(Me.rbShapeIconAuto)
        Me.gbFormatToolbar.Controls.Add(Me.rbShapeIconSmall)
        Me.gbFormatToolbar.Controls.Add(Me.Label16)
        Me.gbFormatToolbar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbFormatToolbar.Location = New System.Drawing.Point(3, 2504)
        Me.gbFormatToolbar.Name = "gbFormatToolbar"
        Me.gbFormatToolbar.Size = New System.Drawing.Size(491, 353)
        Me.gbFormatToolbar.TabIndex = 6
        Me.gbFormatToolbar.TabStop = False
        Me.gbFormatToolbar.Text = "Format Toolbar "
        Me.gbFormatToolbar.Visible = False
        '
        'TextBox16
        '
        Me.TextBox16.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox16.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox16.Location = New System.Drawing.Point(6, 22)
        Me.TextBox16.Multiline = True
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.ReadOnly = True
        Me.TextBox16.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox16.Size = New System.Drawing.Size(464, 59)
        Me.TextBox16.TabIndex = 18
        Me.TextBox16.Text = resources.GetString("TextBox16.Text")
        '
        'LabelFormat
        '
        Me.LabelFormat.AutoSize = True
        Me.LabelFormat.Location = New System.Drawing.Point(391, 87)
        Me.LabelFormat.Name = "LabelFormat"
        Me.LabelFormat.Size = New System.Drawing.Size(79, 15)
        Me.LabelFormat.TabIndex = 17
        Me.LabelFormat.TabStop = True
        Me.LabelFormat.Text = "Learn more ..."
        '
        'rbShapeIconJumbo
        '
        Me.rbShapeIconJumbo.AutoSize = True
        Me.rbShapeIconJumbo.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbShapeIconJumbo.Location = New System.Drawing.Point(74, 229)
        Me.rbShapeIconJumbo.Name = "rbShapeIconJumbo"
        Me.rbShapeIconJumbo.Size = New System.Drawing.Size(61, 19)
        Me.rbShapeIconJumbo.TabIndex = 6
        Me.rbShapeIconJumbo.TabStop = True
        Me.rbShapeIconJumbo.Text = "Jumbo"
        Me.rbShapeIconJumbo.UseVisualStyleBackColor = True
        '
        'rbShapeIconExtraLarge
        '
        Me.rbShapeIconExtraLarge.AutoSize = True
        Me.rbShapeIconExtraLarge.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbShapeIconExtraLarge.Location = New System.Drawing.Point(74, 204)
        Me.rbShapeIconExtraLarge.Name = "rbShapeIconExtraLarge"
        Me.rbShapeIconExtraLarge.Size = New System.Drawing.Size(82, 19)
        Me.rbShapeIconExtraLarge.TabIndex = 6
        Me.rbShapeIconExtraLarge.TabStop = True
        Me.rbShapeIconExtraLarge.Text = "Extra Large"
        Me.rbShapeIconExtraLarge.UseVisualStyleBackColor = True
        '
        'rbShapeIconLarge
        '
        Me.rbShapeIconLarge.AutoSize = True
        Me.rbShapeIconLarge.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbShapeIconLarge.Location = New System.Drawing.Point(74, 179)
        Me.rbShapeIconLarge.Name = "rbShapeIconLarge"
        Me.rbShapeIconLarge.Size = New System.Drawing.Size(54, 19)
        Me.rbShapeIconLarge.TabIndex = 6
        Me.rbShapeIconLarge.TabStop = True
        Me.rbShapeIconLarge.Text = "Large"
        Me.rbShapeIconLarge.UseVisualStyleBackColor = True
        '
        'rbShapeIconMedium
        '
        Me.rbShapeIconMedium.AutoSize = True
        Me.rbShapeIconMedium.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbShapeIconMedium.Location = New System.Drawing.Point(74, 153)
        Me.rbShapeIconMedium.Name = "rbShapeIconMedium"
        Me.rbShapeIconMedium.Size = New System.Drawing.Size(70, 19)
        Me.rbShapeIconMedium.TabIndex = 6
        Me.rbShapeIconMedium.TabStop = True
        Me.rbShapeIconMedium.Text = "Medium"
        Me.rbShapeIconMedium.UseVisualStyleBackColor = True
        '
        'rbShapeIconAuto
        '
        Me.rbShapeIconAuto.AutoSize = True
        Me.rbShapeIconAuto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbShapeIconAuto.Location = New System.Drawing.Point(74, 99)
        Me.rbShapeIconAuto.Name = "rbShapeIconAuto"
        Me.rbShapeIconAuto.Size = New System.Drawing.Size(51, 19)
        Me.rbShapeIconAuto.TabIndex = 6
        Me.rbShapeIconAuto.TabStop = True
        Me.rbShapeIconAuto.Text = "Auto"
        Me.rbShapeIconAuto.UseVisualStyleBackColor = True
        '
        'rbShapeIconSmall
        '
        Me.rbShapeIconSmall.AutoSize = True
        Me.rbShapeIconSmall.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbShapeIconSmall.Location = New System.Drawing.Point(74, 126)
        Me.rbShapeIconSmall.Name = "rbShapeIconSmall"
        Me.rbShapeIconSmall.Size = New System.Drawing.Size(54, 19)
        Me.rbShapeIconSmall.TabIndex = 6
        Me.rbShapeIconSmall.TabStop = True
        Me.rbShapeIconSmall.Text = "Small"
        Me.rbShapeIconSmall.UseVisualStyleBackColor = True
        '
        'gbAutoFooter
        '
        Me.gbAutoFooter.Controls.Add(Me.GroupBox2)
        Me.gbAutoFooter.Controls.Add(Me.GroupBox1)
        Me.gbAutoFooter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbAutoFooter.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbAutoFooter.Location = New System.Drawing.Point(3, 1598)
        Me.gbAutoFooter.Name = "gbAutoFooter"
        Me.gbAutoFooter.Size = New System.Drawing.Size(491, 296)
        Me.gbAutoFooter.TabIndex = 2
        Me.gbAutoFooter.TabStop = False
        Me.gbAutoFooter.Text = "Auto Footer"
        Me.gbAutoFooter.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanelFooterPosition)
        Me.GroupBox2.Controls.Add(Me.RbFooterPositionPlaceholder)
        Me.GroupBox2.Controls.Add(Me.LinkAutoFooterFilename)
        Me.GroupBox2.Controls.Add(Me.chkFilenameAutoUpdate)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtFooterSize)
        Me.GroupBox2.Controls.Add(Me.txtFooterFont)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtFooterOffsetX)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.btnFooterColor)
        Me.GroupBox2.Controls.Add(Me.txtFooterOffsetY)
        Me.GroupBox2.Controls.Add(Me.Label53)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(17, 22)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(462, 186)
        Me.GroupBox2.TabIndex = cFooterOffsetY
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Filename"
        '
        'FlowLayoutPanelFooterPosition
        '
        Me.FlowLayoutPanelFooterPosition.AutoSize = True
        Me.FlowLayoutPanelFooterPosition.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanelFooterPosition.Controls.Add(Me.RbFooterPositionAuto)
        Me.FlowLayoutPanelFooterPosition.Controls.Add(Me.RbFooterPositionManual)
        Me.FlowLayoutPanelFooterPosition.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanelFooterPosition.Location = New System.Drawing.Point(292, 42)
        Me.FlowLayoutPanelFooterPosition.Name = "FlowLayoutPanelFooterPosition"
        Me.FlowLayoutPanelFooterPosition.Size = New System.Drawing.Size(71, 50)
        Me.FlowLayoutPanelFooterPosition.TabIndex = 16
        '
        'RbFooterPositionAuto
        '
        Me.RbFooterPositionAuto.AutoSize = True
        Me.RbFooterPositionAuto.Location = New System.Drawing.Point(3, 3)
        Me.RbFooterPositionAuto.Name = "RbFooterPositionAuto"
        Me.RbFooterPositionAuto.Size = New System.Drawing.Size(51, 19)
        Me.RbFooterPositionAuto.TabIndex = 0
        Me.RbFooterPositionAuto.TabStop = True
        Me.RbFooterPositionAuto.Text = "Auto"
        Me.ToolTip1.SetToolTip(Me.RbFooterPositionAuto, "Align on left of the No Fly Zone at bottom of slide")
        Me.RbFooterPositionAuto.UseVisualStyleBackColor = True
        '
        'RbFooterPositionManual
        '
        Me.RbFooterPositionManual.AutoSize = True
        Me.RbFooterPositionManual.Location = New System.Drawing.Point(3, 28)
        Me.RbFooterPositionManual.Name = "RbFooterPositionManual"
        Me.RbFooterPositionManual.Size = New System.Drawing.Size(65, 19)
        Me.RbFooterPositionManual.TabIndex = 2
        Me.RbFooterPositionManual.TabStop = True
        Me.RbFooterPositionManual.Text = "Manual"
        Me.ToolTip1.SetToolTip(Me.RbFooterPositionManual, "Manually position, offset from the bottom-left of slide below")
        Me.RbFooterPositionManual.UseVisualStyleBackColor = True
        '
        'RbFooterPositionPlaceholder
        '
        Me.RbFooterPositionPlaceholder.AutoSize = True
        Me.RbFooterPositionPlaceholder.Location = New System.Drawing.Point(140, 152)
        Me.RbFooterPositionPlaceholder.Name = "RbFooterPositionPlaceholder"
        Me.RbFooterPositionPlaceholder.Size = New System.Drawing.Size(cNoFlyColorGreen, 19)
        Me.RbFooterPositionPlaceholder.TabIndex = 1
        Me.RbFooterPositionPlaceholder.TabStop = True
        Me.RbFooterPositionPlaceholder.Text = "Footer placeholder"
        Me.ToolTip1.SetToolTip(Me.RbFooterPositionPlaceholder, "Place in the Slide Master's footer control")
        Me.RbFooterPositionPlaceholder.UseVisualStyleBackColor = True
        Me.RbFooterPositionPlaceholder.Visible = False
        '
        'LinkAutoFooterFilename
        '
        Me.LinkAutoFooterFilename.AutoSize = True
        Me.LinkAutoFooterFilename.Location = New System.Drawing.Point(377, 14)
        Me.LinkAutoFooterFilename.Name = "LinkAutoFooterFilename"
        Me.LinkAutoFooterFilename.Size = New System.Drawing.Size(79, 15)
        Me.LinkAutoFooterFilename.TabIndex = 15
        Me.LinkAutoFooterFilename.TabStop = True
        Me.LinkAutoFooterFilename.Text = "Learn more ..."
        '
        'chkFilenameAutoUpdate
        '
        Me.chkFilenameAutoUpdate.AutoSize = True
        Me.chkFilenameAutoUpdate.Location = New System.Drawing.Point(9, cNoFlyOffsetBottom)
        Me.chkFilenameAutoUpdate.Name = "chkFilenameAutoUpdate"
        Me.chkFilenameAutoUpdate.Size = New System.Drawing.Size(276, 19)
        Me.chkFilenameAutoUpdate.TabIndex = cFooterOffsetY
        Me.chkFilenameAutoUpdate.Text = "Auto-update filename in footer on save or print"
        Me.chkFilenameAutoUpdate.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(433, 130)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(23, 15)
        Me.Label24.TabIndex = 7
        Me.Label24.Text = "pts"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(433, 99)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(23, 15)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "pts"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label53.Location = New System.Drawing.Point(234, 47)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(53, 15)
        Me.Label53.TabIndex = 0
        Me.Label53.Text = "Position:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.linkLearnMore)
        Me.GroupBox1.Controls.Add(Me.chkSlideNumbersAutoUpdate)
        Me.GroupBox1.Location = New System.Drawing.Point(17, 214)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(462, 76)
        Me.GroupBox1.TabIndex = cStickyNoteFontSize
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Slide Numbering and Slide Totals "
        '
        'linkLearnMore
        '
        Me.linkLearnMore.AutoSize = True
        Me.linkLearnMore.Location = New System.Drawing.Point(377, 51)
        Me.linkLearnMore.Name = "linkLearnMore"
        Me.linkLearnMore.Size = New System.Drawing.Size(79, 15)
        Me.linkLearnMore.TabIndex = cStickyNoteFontSize
        Me.linkLearnMore.TabStop = True
        Me.linkLearnMore.Text = "Learn more ..."
        '
        'chkSlideNumbersAutoUpdate
        '
        Me.chkSlideNumbersAutoUpdate.AutoSize = True
        Me.chkSlideNumbersAutoUpdate.Location = New System.Drawing.Point(9, 22)
        Me.chkSlideNumbersAutoUpdate.Name = "chkSlideNumbersAutoUpdate"
        Me.chkSlideNumbersAutoUpdate.Size = New System.Drawing.Size(436, 19)
        Me.chkSlideNumbersAutoUpdate.TabIndex = 0
        Me.chkSlideNumbersAutoUpdate.Text = "Auto-update Slide Numbers and Slide Totals  on save, print or slide navigation"
        Me.chkSlideNumbersAutoUpdate.UseVisualStyleBackColor = True
        '
        'gbColorToolbar
        '
        Me.gbColorToolbar.Controls.Add(Me.GroupBox3)
        Me.gbColorToolbar.Controls.Add(Me.ColorToolbarAllowRearrange)
        Me.gbColorToolbar.Controls.Add(Me.LinkLabel1)
        Me.gbColorToolbar.Controls.Add(Me.TextBox13)
        Me.gbColorToolbar.Controls.Add(Me.chkSetLineWithFill)
        Me.gbColorToolbar.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbColorToolbar.Location = New System.Drawing.Point(3, 447)
        Me.gbColorToolbar.Name = "gbColorToolbar"
        Me.gbColorToolbar.Size = New System.Drawing.Size(491, 420)
        Me.gbColorToolbar.TabIndex = 4
        Me.gbColorToolbar.TabStop = False
        Me.gbColorToolbar.Text = "Color Toolbar"
        Me.gbColorToolbar.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.AutoSize = True
        Me.GroupBox3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.cbShowThemeColors)
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel5)
        Me.GroupBox3.Controls.Add(Me.LivePreviewColorToolbar)
        Me.GroupBox3.Controls.Add(Me.cbShowStandardColors)
        Me.GroupBox3.Controls.Add(Me.rbColourIconLarge)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.rbColourIconMedium)
        Me.GroupBox3.Controls.Add(Me.rbColourIconAuto)
        Me.GroupBox3.Controls.Add(Me.IconFitPanel)
        Me.GroupBox3.Controls.Add(Me.rbColourIconSmall)
        Me.GroupBox3.Controls.Add(Me.FlowLayoutPanel2)
        Me.GroupBox3.Controls.Add(Me.FlowLayoutAccent1to6)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 140)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.GroupBox3.Size = New System.Drawing.Size(471, 283)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(321, 64)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(121, 23)
        Me.Button2.TabIndex = 30
        Me.Button2.Text = "Setup Assistant..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(26, 167)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(135, 15)
        Me.Label48.TabIndex = 27
        Me.Label48.Text = "Theme Colors Variations"
        '
        'cbShowThemeColors
        '
        Me.cbShowThemeColors.AutoSize = True
        Me.cbShowThemeColors.Location = New System.Drawing.Point(8, 68)
        Me.cbShowThemeColors.Name = "cbShowThemeColors"
        Me.cbShowThemeColors.Size = New System.Drawing.Size(210, 19)
        Me.cbShowThemeColors.TabIndex = 9
        Me.cbShowThemeColors.Text = "Display Presentation Theme Colors"
        Me.cbShowThemeColors.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.AutoSize = True
        Me.FlowLayoutPanel5.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel5.Controls.Add(Me.RbColorThemeVariantNone)
        Me.FlowLayoutPanel5.Controls.Add(Me.RbColorThemeVariantDefault)
        Me.FlowLayoutPanel5.Controls.Add(Me.RbColorThemeVariantsCustom)
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(165, 162)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(214, 25)
        Me.FlowLayoutPanel5.TabIndex = 26
        '
        'RbColorThemeVariantNone
        '
        Me.RbColorThemeVariantNone.AutoSize = True
        Me.RbColorThemeVariantNone.Location = New System.Drawing.Point(3, 3)
        Me.RbColorThemeVariantNone.Name = "RbColorThemeVariantNone"
        Me.RbColorThemeVariantNone.Size = New System.Drawing.Size(54, 19)
        Me.RbColorThemeVariantNone.TabIndex = cFirstFontSize
        Me.RbColorThemeVariantNone.TabStop = True
        Me.RbColorThemeVariantNone.Text = "None"
        Me.ToolTip1.SetToolTip(Me.RbColorThemeVariantNone, "Just display the main color theme, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "without any light/dark variants")
        Me.RbColorThemeVariantNone.UseVisualStyleBackColor = True
        '
        'RbColorThemeVariantDefault
        '
        Me.RbColorThemeVariantDefault.AutoSize = True
        Me.RbColorThemeVariantDefault.Location = New System.Drawing.Point(63, 3)
        Me.RbColorThemeVariantDefault.Name = "RbColorThemeVariantDefault"
        Me.RbColorThemeVariantDefault.Size = New System.Drawing.Size(63, 19)
        Me.RbColorThemeVariantDefault.TabIndex = cFirstFontSize
        Me.RbColorThemeVariantDefault.TabStop = True
        Me.RbColorThemeVariantDefault.Text = "Default"
        Me.ToolTip1.SetToolTip(Me.RbColorThemeVariantDefault, "Display the main color theme with " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "light/dark variants for Accent colors" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.RbColorThemeVariantDefault.UseVisualStyleBackColor = True
        '
        'RbColorThemeVariantsCustom
        '
        Me.RbColorThemeVariantsCustom.AutoSize = True
        Me.RbColorThemeVariantsCustom.Location = New System.Drawing.Point(132, 3)
        Me.RbColorThemeVariantsCustom.Name = "RbColorThemeVariantsCustom"
        Me.RbColorThemeVariantsCustom.Size = New System.Drawing.Size(79, 19)
        Me.RbColorThemeVariantsCustom.TabIndex = 25
        Me.RbColorThemeVariantsCustom.TabStop = True
        Me.RbColorThemeVariantsCustom.Text = "Custom ..."
        Me.ToolTip1.SetToolTip(Me.RbColorThemeVariantsCustom, "Customize you own display of theme " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "color and variants")
        Me.RbColorThemeVariantsCustom.UseVisualStyleBackColor = True
        '
        'LivePreviewColorToolbar
        '
        Me.LivePreviewColorToolbar.AutoSize = True
        Me.LivePreviewColorToolbar.Location = New System.Drawing.Point(374, 0)
        Me.LivePreviewColorToolbar.Name = "LivePreviewColorToolbar"
        Me.LivePreviewColorToolbar.Size = New System.Drawing.Size(91, 19)
        Me.LivePreviewColorToolbar.TabIndex = 22
        Me.LivePreviewColorToolbar.Text = "Live Preview"
        Me.LivePreviewColorToolbar.UseVisualStyleBackColor = True
        '
        'cbShowStandardColors
        '
        Me.cbShowStandardColors.AutoSize = True
        Me.cbShowStandardColors.Location = New System.Drawing.Point(8, 42)
        Me.cbShowStandardColors.Name = "cbShowStandardColors"
        Me.cbShowStandardColors.Size = New System.Drawing.Size(215, 19)
        Me.cbShowStandardColors.TabIndex = 9
        Me.cbShowStandardColors.Text = "Display Standard PowerPoint Colors"
        Me.cbShowStandardColors.UseVisualStyleBackColor = True
        '
        'rbColourIconLarge
        '
        Me.rbColourIconLarge.AutoSize = True
        Me.rbColourIconLarge.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbColourIconLarge.Location = New System.Drawing.Point(345, 18)
        Me.rbColourIconLarge.Name = "rbColourIconLarge"
        Me.rbColourIconLarge.Size = New System.Drawing.Size(54, 19)
        Me.rbColourIconLarge.TabIndex = 6
        Me.rbColourIconLarge.TabStop = True
        Me.rbColourIconLarge.Text = "Large"
        Me.rbColourIconLarge.UseVisualStyleBackColor = True
        '
        'rbColourIconMedium
        '
        Me.rbColourIconMedium.AutoSize = True
        Me.rbColourIconMedium.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbColourIconMedium.Location = New System.Drawing.Point(258, 18)
        Me.rbColourIconMedium.Name = "rbColourIconMedium"
        Me.rbColourIconMedium.Size = New System.Drawing.Size(70, 19)
        Me.rbColourIconMedium.TabIndex = 6
        Me.rbColourIconMedium.TabStop = True
        Me.rbColourIconMedium.Text = "Medium"
        Me.rbColourIconMedium.UseVisualStyleBackColor = True
        '
        'rbColourIconAuto
        '
        Me.rbColourIconAuto.AutoSize = True
        Me.rbColourIconAuto.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbColourIconAuto.Location = New System.Drawing.Point(119, 18)
        Me.rbColourIconAuto.Name = "rbColourIconAuto"
        Me.rbColourIconAuto.Size = New System.Drawing.Size(51, 19)
        Me.rbColourIconAuto.TabIndex = 6
        Me.rbColourIconAuto.TabStop = True
        Me.rbColourIconAuto.Text = "Auto"
        Me.rbColourIconAuto.UseVisualStyleBackColor = True
        '
        'IconFitPanel
        '
        Me.IconFitPanel.AutoSize = True
        Me.IconFitPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.IconFitPanel.Controls.Add(Me.Label51)
        Me.IconFitPanel.Controls.Add(Me.chkVariationSmall)
        Me.IconFitPanel.Controls.Add(Me.chkVariationPadding)
        Me.IconFitPanel.Location = New System.Drawing.Point(177, 245)
        Me.IconFitPanel.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.IconFitPanel.Name = "IconFitPanel"
        Me.IconFitPanel.Size = New System.Drawing.Size(265, 22)
        Me.IconFitPanel.TabIndex = 21
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(3, 4)
        Me.Label51.Margin = New System.Windows.Forms.Padding(3, 4, 3, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(87, 15)
        Me.Label51.TabIndex = 2
        Me.Label51.Text = "Variation Icons:"
        '
        'chkVariationSmall
        '
        Me.chkVariationSmall.AutoSize = True
        Me.chkVariationSmall.Location = New System.Drawing.Point(96, 3)
        Me.chkVariationSmall.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.chkVariationSmall.Name = "chkVariationSmall"
        Me.chkVariationSmall.Size = New System.Drawing.Size(65, 19)
        Me.chkVariationSmall.TabIndex = cNoFlyOffsetBottom
        Me.chkVariationSmall.Text = "Smaller"
        Me.chkVariationSmall.UseVisualStyleBackColor = True
        '
        'chkVariationPadding
        '
        Me.chkVariationPadding.AutoSize = True
        Me.chkVariationPadding.Location = New System.Drawing.Point(167, 3)
        Me.chkVariationPadding.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.chkVariationPadding.Name = "chkVariationPadding"
        Me.chkVariationPadding.Size = New System.Drawing.Size(95, 19)
        Me.chkVariationPadding.TabIndex = cNoFlyOffsetBottom
        Me.chkVariationPadding.Text = "Add Padding"
        Me.chkVariationPadding.UseVisualStyleBackColor = True
        '
        'rbColourIconSmall
        '
        Me.rbColourIconSmall.AutoSize = True
        Me.rbColourIconSmall.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.rbColourIconSmall.Location = New System.Drawing.Point(187, 18)
        Me.rbColourIconSmall.Name = "rbColourIconSmall"
        Me.rbColourIconSmall.Size = New System.Drawing.Size(54, 19)
        Me.rbColourIconSmall.TabIndex = 6
        Me.rbColourIconSmall.TabStop = True
        Me.rbColourIconSmall.Text = "Small"
        Me.rbColourIconSmall.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel2.Controls.Add(Me.RbPresColorTheme)
        Me.FlowLayoutPanel2.Controls.Add(Me.RbSlideColorTheme)
        Me.FlowLayoutPanel2.Controls.Add(Me.RbLockColorScheme)
        Me.FlowLayoutPanel2.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(26, 91)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(cStickyNoteWidth, 66)
        Me.FlowLayoutPanel2.TabIndex = 19
        '
        'RbPresColorTheme
        '
        Me.RbPresColorTheme.AutoSize = True
        Me.RbPresColorTheme.Location = New System.Drawing.Point(3, 3)
        Me.RbPresColorTheme.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.RbPresColorTheme.Name = "RbPresColorTheme"
        Me.RbPresColorTheme.Size = New System.Drawing.Size(210, 19)
        Me.RbPresColorTheme.TabIndex = 17
        Me.RbPresColorTheme.TabStop = True
        Me.RbPresColorTheme.Text = "Sync to Presentation Theme Colors"
        Me.ToolTip1.SetToolTip(Me.RbPresColorTheme, "Sync's theme colors to each presentation's primary color theme." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Slides with different Slide Masters and color schemes will " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "not update the palette" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.RbPresColorTheme.UseVisualStyleBackColor = True
        '
        'RbSlideColorTheme
        '
        Me.RbSlideColorTheme.AutoSize = True
        Me.RbSlideColorTheme.Location = New System.Drawing.Point(3, 25)
        Me.RbSlideColorTheme.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.RbSlideColorTheme.Name = "RbSlideColorTheme"
        Me.RbSlideColorTheme.Size = New System.Drawing.Size(169, 19)
        Me.RbSlideColorTheme.TabIndex = 17
        Me.RbSlideColorTheme.TabStop = True
        Me.RbSlideColorTheme.Text = "Sync to Slide Theme Colors"
        Me.ToolTip1.SetToolTip(Me.RbSlideColorTheme, "Sync's theme colors to each slide's color theme." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Slides with different Slide Masters and color schemes will " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "autom" &
        "atically update on the palette" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.RbSlideColorTheme.UseVisualStyleBackColor = True
        '
        'RbLockColorScheme
        '
        Me.RbLockColorScheme.AutoSize = True
        Me.RbLockColorScheme.Location = New System.Drawing.Point(3, 47)
        Me.RbLockColorScheme.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.RbLockColorScheme.Name = "RbLockColorScheme"
        Me.RbLockColorScheme.Size = New System.Drawing.Size(196, 19)
        Me.RbLockColorScheme.TabIndex = 17
        Me.RbLockColorScheme.TabStop = True
        Me.RbLockColorScheme.Text = "Lock color palette Theme Colors"
        Me.ToolTip1.SetToolTip(Me.RbLockColorScheme, "Locks the color palette to the active Presentation's Theme Colors")
        Me.RbLockColorScheme.UseVisualStyleBackColor = True
        '
        'FlowLayoutAccent1to6
        '
        Me.FlowLayoutAccent1to6.Controls.Add(Me.chkVariationAccent1to6)
        Me.FlowLayoutAccent1to6.Controls.Add(Me.FlowLayoutAccentVariations)
        Me.FlowLayoutAccent1to6.Controls.Add(Me.chkVariationTextBackground)
        Me.FlowLayoutAccent1to6.Controls.Add(Me.FlowLayouttextBackgroundVariations)
        Me.FlowLayoutAccent1to6.Location = New System.Drawing.Point(52, 191)
        Me.FlowLayoutAccent1to6.Name = "FlowLayoutAccent1to6"
        Me.FlowLayoutAccent1to6.Size = New System.Drawing.Size(398, 52)
        Me.FlowLayoutAccent1to6.TabIndex = 21
        '
        'chkVariationAccent1to6
        '
        Me.chkVariationAccent1to6.AutoSize = True
        Me.chkVariationAccent1to6.Location = New System.Drawing.Point(3, 3)
        Me.chkVariationAccent1to6.Name = "chkVariationAccent1to6"
        Me.chkVariationAccent1to6.Size = New System.Drawing.Size(103, 19)
        Me.chkVariationAccent1to6.TabIndex = 0
        Me.chkVariationAccent1to6.Text = "Theme Accent"
        Me.ToolTip1.SetToolTip(Me.chkVariationAccent1to6, "Six main accent theme colors, each contains " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "five lighter and darker variations")
        Me.chkVariationAccent1to6.UseVisualStyleBackColor = True
        '
        'FlowLayoutAccentVariations
        '
        Me.FlowLayoutAccentVariations.AutoSize = True
        Me.FlowLayoutAccentVariations.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutAccentVariations.Controls.Add(Me.Label50a)
        Me.FlowLayoutAccentVariations.Controls.Add(Me.chkVariationTintsAccent)
        Me.FlowLayoutAccentVariations.Controls.Add(Me.chkVariationShadesAccent)
        Me.FlowLayoutAccentVariations.Location = New System.Drawing.Point(180, 0)
        Me.FlowLayoutAccentVariations.Margin = New System.Windows.Forms.Padding(71, 0, 3, 0)
        Me.FlowLayoutAccentVariations.Name = "FlowLayoutAccentVariations"
        Me.FlowLayoutAccentVariations.Size = New System.Drawing.Size(202, 25)
        Me.FlowLayoutAccentVariations.TabIndex = 21
        '
        'Label50a
        '
        Me.Label50a.AutoSize = True
        Me.Label50a.Location = New System.Drawing.Point(3, 4)
        Me.Label50a.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Label50a.Name = "Label50a"
        Me.Label50a.Size = New System.Drawing.Size(61, 15)
        Me.Label50a.TabIndex = 2
        Me.Label50a.Text = "Variations:"
        '
        'chkVariationTintsAccent
        '
        Me.chkVariationTintsAccent.AutoSize = True
        Me.chkVariationTintsAccent.Location = New System.Drawing.Point(70, 3)
        Me.chkVariationTintsAccent.Name = "chkVariationTintsAccent"
        Me.chkVariationTintsAccent.Size = New System.Drawing.Size(63, 19)
        Me.chkVariationTintsAccent.TabIndex = 0
        Me.chkVariationTintsAccent.Text = "Lighter"
        Me.ToolTip1.SetToolTip(Me.chkVariationTintsAccent, "Each Accent theme color has three lighter tints")
        Me.chkVariationTintsAccent.UseVisualStyleBackColor = True
        '
        'chkVariationShadesAccent
        '
        Me.chkVariationShadesAccent.AutoSize = True
        Me.chkVariationShadesAccent.Location = New System.Drawing.Point(139, 3)
        Me.chkVariationShadesAccent.Name = "chkVariationShadesAccent"
        Me.chkVariationShadesAccent.Size = New System.Drawing.Size(60, 19)
        Me.chkVariationShadesAccent.TabIndex = 0
        Me.chkVariationShadesAccent.Text = "Darker"
        Me.ToolTip1.SetToolTip(Me.chkVariationShadesAccent, "Each Accent theme color has two darker shades")
        Me.chkVariationShadesAccent.UseVisualStyleBackColor = True
        '
        'chkVariationTextBackground
        '
        Me.chkVariationTextBackground.AutoSize = True
        Me.chkVariationTextBackground.Location = New System.Drawing.Point(3, 28)
        Me.chkVariationTextBackground.Name = "chkVariationTextBackground"
        Me.chkVariationTextBackground.Size = New System.Drawing.Size(156, 19)
        Me.chkVariationTextBackground.TabIndex = 0
        Me.chkVariationTextBackground.Text = "Theme Text/Background"
        Me.ToolTip1.SetToolTip(Me.chkVariationTextBackground, resources.GetString("chkVariationTextBackground.ToolTip"))
        Me.chkVariationTextBackground.UseVisualStyleBackColor = True
        '
        'FlowLayouttextBackgroundVariations
        '
        Me.FlowLayouttextBackgroundVariations.AutoSize = True
        Me.FlowLayouttextBackgroundVariations.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayouttextBackgroundVariations.Controls.Add(Me.Label49a)
        Me.FlowLayouttextBackgroundVariations.Controls.Add(Me.chkVariationTintsTextBackround)
        Me.FlowLayouttextBackgroundVariations.Controls.Add(Me.chkVariationShadesTextBackround)
        Me.FlowLayouttextBackgroundVariations.Location = New System.Drawing.Point(180, 25)
        Me.FlowLayouttextBackgroundVariations.Margin = New System.Windows.Forms.Padding(18, 0, 3, 3)
        Me.FlowLayouttextBackgroundVariations.Name = "FlowLayouttextBackgroundVariations"
        Me.FlowLayouttextBackgroundVariations.Size = New System.Drawing.Size(202, 25)
        Me.FlowLayouttextBackgroundVariations.TabIndex = 21
        '
        'Label49a
        '
        Me.Label49a.AutoSize = True
        Me.Label49a.Location = New System.Drawing.Point(3, 4)
        Me.Label49a.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.Label49a.Name = "Label49a"
        Me.Label49a.Size = New System.Drawing.Size(61, 15)
        Me.Label49a.TabIndex = 2
        Me.Label49a.Text = "Variations:"
        '
        'chkVariationTintsTextBackround
        '
        Me.chkVariationTintsTextBackround.AutoSize = True
        Me.chkVariationTintsTextBackround.Location = New System.Drawing.Point(70, 3)
        Me.chkVariationTintsTextBackround.Name = "chkVariationTintsTextBackround"
        Me.chkVariationTintsTextBackround.Size = New System.Drawing.Size(63, 19)
        Me.chkVariationTintsTextBackround.TabIndex = 0
        Me.chkVariationTintsTextBackround.Text = "Lighter"
        Me.ToolTip1.SetToolTip(Me.chkVariationTintsTextBackround, "Each theme color has three lighter tints")
        Me.chkVariationTintsTextBackround.UseVisualStyleBackColor = True
        '
        'chkVariationShadesTextBackround
        '
        Me.chkVariationShadesTextBackround.AutoSize = True
        Me.chkVariationShadesTextBackround.Location = New System.Drawing.Point(139, 3)
        Me.chkVariationShadesTextBackround.Name = "chkVariationShadesTextBackround"
        Me.chkVariationShadesTextBackround.Size = New System.Drawing.Size(60, 19)
        Me.chkVariationShadesTextBackround.TabIndex = 0
        Me.chkVariationShadesTextBackround.Text = "Darker"
        Me.ToolTip1.SetToolTip(Me.chkVariationShadesTextBackround, "Each theme color has two darker shades")
        Me.chkVariationShadesTextBackround.UseVisualStyleBackColor = True
        '
        'ColorToolbarAllowRearrange
        '
        Me.ColorToolbarAllowRearrange.AutoSize = True
        Me.ColorToolbarAllowRearrange.Location = New System.Drawing.Point(14, 121)
        Me.ColorToolbarAllowRearrange.Name = "ColorToolbarAllowRearrange"
        Me.ColorToolbarAllowRearrange.Size = New System.Drawing.Size(304, 19)
        Me.ColorToolbarAllowRearrange.TabIndex = 22
        Me.ColorToolbarAllowRearrange.Text = "Allow drag/drop to reorder tiles on the Color Toolbar" & Global.Microsoft.VisualBasic.ChrW(8203)
        Me.ColorToolbarAllowRearrange.UseVisualStyleBackColor = True
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(391, 87)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(79, 15)
        Me.LinkLabel1.TabIndex = 16
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Learn more ..."
        '
        'TextBox13
        '
        Me.TextBox13.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox13.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox13.Location = New System.Drawing.Point(6, 22)
        Me.TextBox13.Multiline = True
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.ReadOnly = True
        Me.TextBox13.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox13.Size = New System.Drawing.Size(464, 59)
        Me.TextBox13.TabIndex = 15
        Me.TextBox13.Text = resources.GetString("TextBox13.Text")
        '
        'gbNoFlyZone
        '
        Me.gbNoFlyZone.Controls.Add(Me.ColorFillNoFlyZone)
        Me.gbNoFlyZone.Controls.Add(Me.LinkNFZ)
        Me.gbNoFlyZone.Controls.Add(Me.TextBox9)
        Me.gbNoFlyZone.Controls.Add(Me.Panel3)
        Me.gbNoFlyZone.Controls.Add(Me.ChkGuidesAdd)
        Me.gbNoFlyZone.Controls.Add(Me.btnImportNFZ)
        Me.gbNoFlyZone.Controls.Add(Me.Label3)
        Me.gbNoFlyZone.Controls.Add(Me.Label1)
        Me.gbNoFlyZone.Controls.Add(Me.Label30)
        Me.gbNoFlyZone.Controls.Add(Me.Label2)
        Me.gbNoFlyZone.Controls.Add(Me.RbNFZManual)
        Me.gbNoFlyZone.Controls.Add(Me.RbNFZAuto)
        Me.gbNoFlyZone.Controls.Add(Me.ChkPreview)
        Me.gbNoFlyZone.Controls.Add(Me.Panel1)
        Me.gbNoFlyZone.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbNoFlyZone.Location = New System.Drawing.Point(3, 3769)
        Me.gbNoFlyZone.Name = "gbNoFlyZone"
        Me.gbNoFlyZone.Size = New System.Drawing.Size(491, 360)
        Me.gbNoFlyZone.TabIndex = 10
        Me.gbNoFlyZone.TabStop = False
        Me.gbNoFlyZone.Text = "No Fly Zone"
        Me.gbNoFlyZone.Visible = False
        '
        'LinkNFZ
        '
        Me.LinkNFZ.AutoSize = True
        Me.LinkNFZ.Location = New System.Drawing.Point(391, 87)
        Me.LinkNFZ.Name = "LinkNFZ"
        Me.LinkNFZ.Size = New System.Drawing.Size(79, 15)
        Me.LinkNFZ.TabIndex = 26
        Me.LinkNFZ.TabStop = True
        Me.LinkNFZ.Text = "Learn more ..."
        '
        'TextBox9
        '
        Me.TextBox9.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox9.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox9.Location = New System.Drawing.Point(6, 22)
        Me.TextBox9.Multiline = True
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.ReadOnly = True
        Me.TextBox9.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox9.Size = New System.Drawing.Size(464, 59)
        Me.TextBox9.TabIndex = 11
        Me.TextBox9.Text = resources.GetString("TextBox9.Text")
        '
        'Panel3
        '
        Me.Panel3.AutoSize = True
        Me.Panel3.Controls.Add(Me.RbGuidesHide)
        Me.Panel3.Controls.Add(Me.RbGuidesNFZOnly)
        Me.Panel3.Controls.Add(Me.RbGuidesShowAlways)
        Me.Panel3.Location = New System.Drawing.Point(30, 332)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(314, 71)
        Me.Panel3.TabIndex = 25
        '
        'RbGuidesHide
        '
        Me.RbGuidesHide.AutoSize = True
        Me.RbGuidesHide.Location = New System.Drawing.Point(0, 47)
        Me.RbGuidesHide.Name = "RbGuidesHide"
        Me.RbGuidesHide.Size = New System.Drawing.Size(223, 19)
        Me.RbGuidesHide.TabIndex = 0
        Me.RbGuidesHide.TabStop = True
        Me.RbGuidesHide.Text = "Don't show drawing guides on screen"
        Me.ToolTip1.SetToolTip(Me.RbGuidesHide, "Always hide screen guides")
        Me.RbGuidesHide.UseVisualStyleBackColor = True
        '
        'RbGuidesNFZOnly
        '
        Me.RbGuidesNFZOnly.AutoSize = True
        Me.RbGuidesNFZOnly.Location = New System.Drawing.Point(0, 25)
        Me.RbGuidesNFZOnly.Name = "RbGuidesNFZOnly"
        Me.RbGuidesNFZOnly.Size = New System.Drawing.Size(311, 19)
        Me.RbGuidesNFZOnly.TabIndex = 0
        Me.RbGuidesNFZOnly.TabStop = True
        Me.RbGuidesNFZOnly.Text = "Only show drawing guides when No Fly Zone is visible"
        Me.ToolTip1.SetToolTip(Me.RbGuidesNFZOnly, "Turns on/off screen guides as the No Fly Zone is toggled")
        Me.RbGuidesNFZOnly.UseVisualStyleBackColor = True
        '
        'RbGuidesShowAlways
        '
        Me.RbGuidesShowAlways.AutoSize = True
        Me.RbGuidesShowAlways.Location = New System.Drawing.Point(0, 3)
        Me.RbGuidesShowAlways.Name = "RbGuidesShowAlways"
        Me.RbGuidesShowAlways.Size = New System.Drawing.Size(231, 19)
        Me.RbGuidesShowAlways.TabIndex = cFirstFontSize
        Me.RbGuidesShowAlways.Text = "Always show drawing guides on screen"
        Me.ToolTip1.SetToolTip(Me.RbGuidesShowAlways, "Always show screen guides")
        Me.RbGuidesShowAlways.UseVisualStyleBackColor = True
        '
        'ChkGuidesAdd
        '
        Me.ChkGuidesAdd.AutoSize = True
        Me.ChkGuidesAdd.Location = New System.Drawing.Point(30, 276)
        Me.ChkGuidesAdd.Name = "ChkGuidesAdd"
        Me.ChkGuidesAdd.Size = New System.Drawing.Size(168, 34)
        Me.ChkGuidesAdd.TabIndex = cFirstFontSize
        Me.ChkGuidesAdd.Text = "Add drawing guides at the " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "No Fly Zone positions"
        Me.ToolTip1.SetToolTip(Me.ChkGuidesAdd, "Show PowerPoint's alignment Guides " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "at the same position as the No Fly Zone " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "f" &
        "or easier drag and drop alignment")
        Me.ChkGuidesAdd.UseVisualStyleBackColor = True
        '
        'btnImportNFZ
        '
        Me.btnImportNFZ.Location = New System.Drawing.Point(300, 243)
        Me.btnImportNFZ.Name = "btnImportNFZ"
        Me.btnImportNFZ.Size = New System.Drawing.Size(169, 23)
        Me.btnImportNFZ.TabIndex = 5
        Me.btnImportNFZ.Text = "Import from slide master ..."
        Me.ToolTip1.SetToolTip(Me.btnImportNFZ, "Set the No Fly Zone based on the current " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "presentation's Slide Master")
        Me.btnImportNFZ.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(cFooterOffsetY, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 15)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Position"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(cFooterOffsetY, 314)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(229, 15)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Show Drawing Guides from Master Layout"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(cFooterOffsetY, 256)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(115, 15)
        Me.Label30.TabIndex = 23
        Me.Label30.Text = "Add Drawing Guides"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(cFooterOffsetY, 196)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 15)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "Background Color"
        '
        'RbNFZManual
        '
        Me.RbNFZManual.AutoSize = True
        Me.RbNFZManual.Location = New System.Drawing.Point(30, 132)
        Me.RbNFZManual.Name = "RbNFZManual"
        Me.RbNFZManual.Size = New System.Drawing.Size(155, 19)
        Me.RbNFZManual.TabIndex = 22
        Me.RbNFZManual.TabStop = True
        Me.RbNFZManual.Text = "Manual position/import:"
        Me.ToolTip1.SetToolTip(Me.RbNFZManual, "Manually set the No Fly Zone positon" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "for all presentations" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.RbNFZManual.UseVisualStyleBackColor = True
        '
        'RbNFZAuto
        '
        Me.RbNFZAuto.AutoSize = True
        Me.RbNFZAuto.Location = New System.Drawing.Point(30, 154)
        Me.RbNFZAuto.Name = "RbNFZAuto"
        Me.RbNFZAuto.Size = New System.Drawing.Size(166, 34)
        Me.RbNFZAuto.TabIndex = 21
        Me.RbNFZAuto.TabStop = True
        Me.RbNFZAuto.Text = "Auto - Inherit from each " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "presentation's Slide Master"
        Me.ToolTip1.SetToolTip(Me.RbNFZAuto, "Automatically determines the No Fly Zone positon" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "from the active presentation's Slid" &
        "e Master")
        Me.RbNFZAuto.UseVisualStyleBackColor = True
        '
        'ChkPreview
        '
        Me.ChkPreview.AutoSize = True
        Me.ChkPreview.Location = New System.Drawing.Point(cFooterOffsetY, 88)
        Me.ChkPreview.Name = "ChkPreview"
        Me.ChkPreview.Size = New System.Drawing.Size(247, 19)
        Me.ChkPreview.TabIndex = cNoFlyOffsetBottom
        Me.ChkPreview.Text = "Preview 'No Fly Zone' and drawing guides"
        Me.ToolTip1.SetToolTip(Me.ChkPreview, "Preview the No Fly Zone on the current presentation")
        Me.ChkPreview.UseVisualStyleBackColor = True
        '
        'gbTicks
        '
        Me.gbTicks.Controls.Add(Me.LinkTickCross)
        Me.gbTicks.Controls.Add(Me.TextBox11)
        Me.gbTicks.Controls.Add(Me.Label7)
        Me.gbTicks.Controls.Add(Me.numTickSize)
        Me.gbTicks.Controls.Add(Me.lbTick)
        Me.gbTicks.Controls.Add(Me.numCrossSize)
        Me.gbTicks.Controls.Add(Me.lbCross)
        Me.gbTicks.Controls.Add(Me.Label10)
        Me.gbTicks.Controls.Add(Me.btnCrossColor)
        Me.gbTicks.Controls.Add(Me.btnTickColor)
        Me.gbTicks.Controls.Add(Me.txtTickPreview)
        Me.gbTicks.Controls.Add(Me.txtCrossPreview)
        Me.gbTicks.Controls.Add(Me.btnTickSymbol)
        Me.gbTicks.Controls.Add(Me.btnCrossSymbol)
        Me.gbTicks.Controls.Add(Me.Label6)
        Me.gbTicks.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbTicks.Location = New System.Drawing.Point(3, 6140)
        Me.gbTicks.Name = "gbTicks"
        Me.gbTicks.Size = New System.Drawing.Size(491, 327)
        Me.gbTicks.TabIndex = 18
        Me.gbTicks.TabStop = False
        Me.gbTicks.Text = "Tick/Cross"
        Me.gbTicks.Visible = False
        '
        'LinkTickCross
        '
        Me.LinkTickCross.AutoSize = True
        Me.LinkTickCross.Location = New System.Drawing.Point(391, 87)
        Me.LinkTickCross.Name = "LinkTickCross"
        Me.LinkTickCross.Size = New System.Drawing.Size(79, 15)
        Me.LinkTickCross.TabIndex = 27
        Me.LinkTickCross.TabStop = True
        Me.LinkTickCross.Text = "Learn more ..."
        '
        'TextBox11
        '
        Me.TextBox11.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox11.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox11.Location = New System.Drawing.Point(6, 22)
        Me.TextBox11.Multiline = True
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.ReadOnly = True
        Me.TextBox11.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox11.Size = New System.Drawing.Size(464, 59)
        Me.TextBox11.TabIndex = 16
        Me.TextBox11.Text = Global.Microsoft.VisualBasic.ChrW(8203) & "The Tick and Cross feature buttons are in the Paragraph Styles group on the Ribbo" &
    "n.  Customize the default symbol, color and size using the options below."
        '
        'LinkParagraphs
        '
        Me.LinkParagraphs.AutoSize = True
        Me.LinkParagraphs.Location = New System.Drawing.Point(391, 87)
        Me.LinkParagraphs.Name = "LinkParagraphs"
        Me.LinkParagraphs.Size = New System.Drawing.Size(79, 15)
        Me.LinkParagraphs.TabIndex = 14
        Me.LinkParagraphs.TabStop = True
        Me.LinkParagraphs.Text = "Learn more ..."
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox2.Location = New System.Drawing.Point(33, cTickCharacter)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.ReadOnly = True
        Me.TextBox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox2.Size = New System.Drawing.Size(449, 69)
        Me.TextBox2.TabIndex = cFooterOffsetY
        Me.TextBox2.Text = resources.GetString("TextBox2.Text")
        '
        'chkRemindBulletShortcuts
        '
        Me.chkRemindBulletShortcuts.AutoSize = True
        Me.chkRemindBulletShortcuts.Location = New System.Drawing.Point(11, 202)
        Me.chkRemindBulletShortcuts.Name = "chkRemindBulletShortcuts"
        Me.chkRemindBulletShortcuts.Size = New System.Drawing.Size(374, 19)
        Me.chkRemindBulletShortcuts.TabIndex = cStickyNoteFontSize
        Me.chkRemindBulletShortcuts.Text = "Show help when Indents are used, to advise overrides are available"
        Me.chkRemindBulletShortcuts.UseVisualStyleBackColor = True
        '
        'chkApplyBulletsToIndents
        '
        Me.chkApplyBulletsToIndents.AutoSize = True
        Me.chkApplyBulletsToIndents.Location = New System.Drawing.Point(11, 227)
        Me.chkApplyBulletsToIndents.Name = "chkApplyBulletsToIndents"
        Me.chkApplyBulletsToIndents.Size = New System.Drawing.Size(374, 19)
        Me.chkApplyBulletsToIndents.TabIndex = 11
        Me.chkApplyBulletsToIndents.Text = "Override Increase/Decrease Indent to apply saved Paragraph styles"
        Me.chkApplyBulletsToIndents.UseVisualStyleBackColor = True
        '
        'gbLogs
        '
        Me.gbLogs.Controls.Add(Me.TextBox12)
        Me.gbLogs.Controls.Add(Me.btnUploadLog)
        Me.gbLogs.Controls.Add(Me.btnEmailLogs)
        Me.gbLogs.Controls.Add(Me.btnOpenLocation)
        Me.gbLogs.Controls.Add(Me.logLabel)
        Me.gbLogs.Controls.Add(Me.chkCreateLogs)
        Me.gbLogs.Controls.Add(Me.txtLogPath)
        Me.gbLogs.Controls.Add(Me.chkEnableSlideGallery)
        Me.gbLogs.Controls.Add(Me.chkNewVersions)
        Me.gbLogs.Controls.Add(Me.cbForgetProxyXXX)
        Me.gbLogs.Controls.Add(Me.chkDebug)
        Me.gbLogs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbLogs.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbLogs.Location = New System.Drawing.Point(3, 6775)
        Me.gbLogs.Name = "gbLogs"
        Me.gbLogs.Size = New System.Drawing.Size(491, 296)
        Me.gbLogs.TabIndex = cNoFlyOffsetBottom
        Me.gbLogs.TabStop = False
        Me.gbLogs.Text = "Logs"
        Me.gbLogs.Visible = False
        '
        'TextBox12
        '
        Me.TextBox12.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox12.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox12.Location = New System.Drawing.Point(6, 22)
        Me.TextBox12.Multiline = True
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.ReadOnly = True
        Me.TextBox12.Size = New System.Drawing.Size(464, 59)
        Me.TextBox12.TabIndex = 11
        Me.TextBox12.Text = resources.GetString("TextBox12.Text")
        '
        'btnUploadLog
        '
        Me.btnUploadLog.Location = New System.Drawing.Point(291, 189)
        Me.btnUploadLog.Name = "btnUploadLog"
        Me.btnUploadLog.Size = New System.Drawing.Size(105, 27)
        Me.btnUploadLog.TabIndex = 3
        Me.btnUploadLog.Text = "Upload Log File"
        Me.btnUploadLog.UseVisualStyleBackColor = True
        '
        'btnEmailLogs
        '
        Me.btnEmailLogs.Location = New System.Drawing.Point(180, 189)
        Me.btnEmailLogs.Name = "btnEmailLogs"
        Me.btnEmailLogs.Size = New System.Drawing.Size(105, 27)
        Me.btnEmailLogs.TabIndex = 3
        Me.btnEmailLogs.Text = "Email Log File"
        Me.btnEmailLogs.UseVisualStyleBackColor = True
        '
        'btnOpenLocation
        '
        Me.btnOpenLocation.Location = New System.Drawing.Point(87, 189)
        Me.btnOpenLocation.Name = "btnOpenLocation"
        Me.btnOpenLocation.Size = New System.Drawing.Size(87, 27)
        Me.btnOpenLocation.TabIndex = 3
        Me.btnOpenLocation.Text = "Open"
        Me.btnOpenLocation.UseVisualStyleBackColor = True
        '
        'gbEmail
        '
        Me.gbEmail.Controls.Add(Me.TextBox15)
        Me.gbEmail.Controls.Add(Me.LabelEmail)
        Me.gbEmail.Controls.Add(Me.rbMailtoBrowser)
        Me.gbEmail.Controls.Add(Me.rbMAPI)
        Me.gbEmail.Controls.Add(Me.rbOutlook)
        Me.gbEmail.Controls.Add(Me.rbAutomatic)
        Me.gbEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbEmail.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbEmail.Location = New System.Drawing.Point(3, 2202)
        Me.gbEmail.Name = "gbEmail"
        Me.gbEmail.Size = New System.Drawing.Size(491, 296)
        Me.gbEmail.TabIndex = 5
        Me.gbEmail.TabStop = False
        Me.gbEmail.Text = "Outgoing email method"
        Me.gbEmail.Visible = False
        '
        'TextBox15
        '
        Me.TextBox15.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox15.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox15.Location = New System.Drawing.Point(6, 22)
        Me.TextBox15.Multiline = True
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.ReadOnly = True
        Me.TextBox15.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox15.Size = New System.Drawing.Size(464, 59)
        Me.TextBox15.TabIndex = 16
        Me.TextBox15.Text = "The 'Send selected (slides/PDF) as email' features will use the following method " &
    "to send email:"
        '
        'LabelEmail
        '
        Me.LabelEmail.AutoSize = True
        Me.LabelEmail.Location = New System.Drawing.Point(391, 87)
        Me.LabelEmail.Name = "LabelEmail"
        Me.LabelEmail.Size = New System.Drawing.Size(79, 15)
        Me.LabelEmail.TabIndex = 11
        Me.LabelEmail.TabStop = True
        Me.LabelEmail.Text = "Learn more ..."
        '
        'rbMailtoBrowser
        '
        Me.rbMailtoBrowser.AutoSize = True
        Me.rbMailtoBrowser.Location = New System.Drawing.Point(8, 177)
        Me.rbMailtoBrowser.Name = "rbMailtoBrowser"
        Me.rbMailtoBrowser.Size = New System.Drawing.Size(434, 19)
        Me.rbMailtoBrowser.TabIndex = 1
        Me.rbMailtoBrowser.TabStop = True
        Me.rbMailtoBrowser.Text = "Mailto: ( browser based,  for gmail, etc) but usually doesn't allow attachments"
        Me.rbMailtoBrowser.UseVisualStyleBackColor = True
        '
        'rbMAPI
        '
        Me.rbMAPI.AutoSize = True
        Me.rbMAPI.Location = New System.Drawing.Point(8, 152)
        Me.rbMAPI.Name = "rbMAPI"
    End Sub

End Class
