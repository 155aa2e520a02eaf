Partial Class Config
    Inherits Common.DefaultDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.rbMAPI.Size = New System.Drawing.Size(54, 19)
        Me.rbMAPI.TabIndex = 1
        Me.rbMAPI.TabStop = True
        Me.rbMAPI.Text = "MAPI"
        Me.rbMAPI.UseVisualStyleBackColor = True
        '
        'rbOutlook
        '
        Me.rbOutlook.AutoSize = True
        Me.rbOutlook.Location = New System.Drawing.Point(8, 127)
        Me.rbOutlook.Name = "rbOutlook"
        Me.rbOutlook.Size = New System.Drawing.Size(68, 19)
        Me.rbOutlook.TabIndex = 1
        Me.rbOutlook.TabStop = True
        Me.rbOutlook.Text = "Outlook"
        Me.rbOutlook.UseVisualStyleBackColor = True
        '
        'rbAutomatic
        '
        Me.rbAutomatic.AutoSize = True
        Me.rbAutomatic.Location = New System.Drawing.Point(8, 102)
        Me.rbAutomatic.Name = "rbAutomatic"
        Me.rbAutomatic.Size = New System.Drawing.Size(87, 19)
        Me.rbAutomatic.TabIndex = 1
        Me.rbAutomatic.TabStop = True
        Me.rbAutomatic.Text = "Auto detect"
        Me.rbAutomatic.UseVisualStyleBackColor = True
        '
        'gbShortcuts
        '
        Me.gbShortcuts.Controls.Add(Me.FlowLayoutPanel8)
        Me.gbShortcuts.Controls.Add(Me.TextBox18)
        Me.gbShortcuts.Controls.Add(Me.LabelShortcuts)
        Me.gbShortcuts.Controls.Add(Me.chkRedoRepeatShortcut2)
        Me.gbShortcuts.Controls.Add(Me.cbShowHowToUseAtStartup)
        Me.gbShortcuts.Controls.Add(Me.btnEditShortcuts)
        Me.gbShortcuts.Controls.Add(Me.cbShortcutEnabled)
        Me.gbShortcuts.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbShortcuts.Location = New System.Drawing.Point(3, 3165)
        Me.gbShortcuts.Name = "gbShortcuts"
        Me.gbShortcuts.Size = New System.Drawing.Size(491, 296)
        Me.gbShortcuts.TabIndex = 8
        Me.gbShortcuts.TabStop = False
        Me.gbShortcuts.Text = "Keyboard Shortcuts"
        Me.gbShortcuts.Visible = False
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.Controls.Add(Me.RbMckShortcuts)
        Me.FlowLayoutPanel8.Controls.Add(Me.RbBainShortcuts)
        Me.FlowLayoutPanel8.Controls.Add(Me.RbNoAdditionalShortcuts)
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(26, 133)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(209, 81)
        Me.FlowLayoutPanel8.TabIndex = 23
        '
        'RbMckShortcuts
        '
        Me.RbMckShortcuts.AutoSize = True
        Me.RbMckShortcuts.Location = New System.Drawing.Point(3, 3)
        Me.RbMckShortcuts.Name = "RbMckShortcuts"
        Me.RbMckShortcuts.Size = New System.Drawing.Size(153, 19)
        Me.RbMckShortcuts.TabIndex = 22
        Me.RbMckShortcuts.TabStop = True
        Me.RbMckShortcuts.Tag = "1"
        Me.RbMckShortcuts.Text = "Add McKinsey shortcuts"
        Me.RbMckShortcuts.UseVisualStyleBackColor = True
        '
        'RbBainShortcuts
        '
        Me.RbBainShortcuts.AutoSize = True
        Me.RbBainShortcuts.Location = New System.Drawing.Point(3, 28)
        Me.RbBainShortcuts.Name = "RbBainShortcuts"
        Me.RbBainShortcuts.Size = New System.Drawing.Size(125, 19)
        Me.RbBainShortcuts.TabIndex = 22
        Me.RbBainShortcuts.TabStop = True
        Me.RbBainShortcuts.Tag = "2"
        Me.RbBainShortcuts.Text = "Add Bain shortcuts"
        Me.RbBainShortcuts.UseVisualStyleBackColor = True
        '
        'RbNoAdditionalShortcuts
        '
        Me.RbNoAdditionalShortcuts.AutoSize = True
        Me.RbNoAdditionalShortcuts.Location = New System.Drawing.Point(3, 53)
        Me.RbNoAdditionalShortcuts.Name = "RbNoAdditionalShortcuts"
        Me.RbNoAdditionalShortcuts.Size = New System.Drawing.Size(149, 19)
        Me.RbNoAdditionalShortcuts.TabIndex = 22
        Me.RbNoAdditionalShortcuts.TabStop = True
        Me.RbNoAdditionalShortcuts.Tag = "0"
        Me.RbNoAdditionalShortcuts.Text = "No additional shortcuts"
        Me.RbNoAdditionalShortcuts.UseVisualStyleBackColor = True
        '
        'TextBox18
        '
        Me.TextBox18.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox18.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox18.Location = New System.Drawing.Point(6, 22)
        Me.TextBox18.Multiline = True
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.ReadOnly = True
        Me.TextBox18.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox18.Size = New System.Drawing.Size(464, 59)
        Me.TextBox18.TabIndex = 16
        Me.TextBox18.Text = resources.GetString("TextBox18.Text")
        '
        'LabelShortcuts
        '
        Me.LabelShortcuts.AutoSize = True
        Me.LabelShortcuts.Location = New System.Drawing.Point(391, 87)
        Me.LabelShortcuts.Name = "LabelShortcuts"
        Me.LabelShortcuts.Size = New System.Drawing.Size(79, 15)
        Me.LabelShortcuts.TabIndex = 19
        Me.LabelShortcuts.TabStop = True
        Me.LabelShortcuts.Text = "Learn more ..."
        '
        'chkRedoRepeatShortcut2
        '
        Me.chkRedoRepeatShortcut2.AutoSize = True
        Me.chkRedoRepeatShortcut2.Location = New System.Drawing.Point(8, 214)
        Me.chkRedoRepeatShortcut2.Name = "chkRedoRepeatShortcut2"
        Me.chkRedoRepeatShortcut2.Size = New System.Drawing.Size(350, 19)
        Me.chkRedoRepeatShortcut2.TabIndex = 8
        Me.chkRedoRepeatShortcut2.Text = "Use F4 or Ctrl+Y to Redo/Repeat QuaveVan commands"
        Me.chkRedoRepeatShortcut2.UseVisualStyleBackColor = True
        '
        'cbShowHowToUseAtStartup
        '
        Me.cbShowHowToUseAtStartup.AutoSize = True
        Me.cbShowHowToUseAtStartup.Location = New System.Drawing.Point(8, 239)
        Me.cbShowHowToUseAtStartup.Name = "cbShowHowToUseAtStartup"
        Me.cbShowHowToUseAtStartup.Size = New System.Drawing.Size(264, 19)
        Me.cbShowHowToUseAtStartup.TabIndex = 5
        Me.cbShowHowToUseAtStartup.Text = "Show help at startup if shortcuts are not used"
        Me.cbShowHowToUseAtStartup.UseVisualStyleBackColor = True
        '
        'btnEditShortcuts
        '
        Me.btnEditShortcuts.Enabled = False
        Me.btnEditShortcuts.Location = New System.Drawing.Point(8, 272)
        Me.btnEditShortcuts.Name = "btnEditShortcuts"
        Me.btnEditShortcuts.Size = New System.Drawing.Size(192, 27)
        Me.btnEditShortcuts.TabIndex = 2
        Me.btnEditShortcuts.Text = "&Edit Assigned Shortcuts ..."
        Me.btnEditShortcuts.UseVisualStyleBackColor = True
        '
        'cbShortcutEnabled
        '
        Me.cbShortcutEnabled.AutoSize = True
        Me.cbShortcutEnabled.Location = New System.Drawing.Point(8, 109)
        Me.cbShortcutEnabled.Name = "cbShortcutEnabled"
        Me.cbShortcutEnabled.Size = New System.Drawing.Size(204, 19)
        Me.cbShortcutEnabled.TabIndex = 1
        Me.cbShortcutEnabled.Text = "Enable QuaveVan shortcuts"
        Me.cbShortcutEnabled.UseVisualStyleBackColor = True
        '
        'gbAdmin
        '
        Me.gbAdmin.Controls.Add(Me.tbNextUpgradeCheck)
        Me.gbAdmin.Controls.Add(Me.BtnReleaseNotes)
        Me.gbAdmin.Controls.Add(Me.FlowLayoutPanel7)
        Me.gbAdmin.Controls.Add(Me.BtnOnboard)
        Me.gbAdmin.Controls.Add(Me.BtnConvertOldPalette)
        Me.gbAdmin.Controls.Add(Me.ShowGalleryBell)
        Me.gbAdmin.Controls.Add(Me.cbBlockInternet)
        Me.gbAdmin.Controls.Add(Me.chkContextSensitiveButtons)
        Me.gbAdmin.Controls.Add(Me.Button1)
        Me.gbAdmin.Controls.Add(Me.Label22)
        Me.gbAdmin.Controls.Add(Me.CheckBoxH)
        Me.gbAdmin.Controls.Add(Me.CheckBoxF)
        Me.gbAdmin.Controls.Add(Me.CheckBoxC)
        Me.gbAdmin.Controls.Add(Me.CheckBoxB)
        Me.gbAdmin.Controls.Add(Me.btnChangeVersion)
        Me.gbAdmin.Controls.Add(Me.btnRemoveLicense)
        Me.gbAdmin.Controls.Add(Me.btnResetSettings)
        Me.gbAdmin.Controls.Add(Me.btnAdminResetShortcuts)
        Me.gbAdmin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbAdmin.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbAdmin.Location = New System.Drawing.Point(3, 7077)
        Me.gbAdmin.Name = "gbAdmin"
        Me.gbAdmin.Size = New System.Drawing.Size(491, 377)
        Me.gbAdmin.TabIndex = 0
        Me.gbAdmin.TabStop = False
        Me.gbAdmin.Text = "Admin"
        Me.gbAdmin.Visible = False
        '
        'tbNextUpgradeCheck
        '
        Me.tbNextUpgradeCheck.Location = New System.Drawing.Point(21, 310)
        Me.tbNextUpgradeCheck.Name = "tbNextUpgradeCheck"
        Me.tbNextUpgradeCheck.Size = New System.Drawing.Size(212, 23)
        Me.tbNextUpgradeCheck.TabIndex = 32
        '
        'BtnReleaseNotes
        '
        Me.BtnReleaseNotes.Location = New System.Drawing.Point(257, 289)
        Me.BtnReleaseNotes.Name = "BtnReleaseNotes"
        Me.BtnReleaseNotes.Size = New System.Drawing.Size(174, 23)
        Me.BtnReleaseNotes.TabIndex = 31
        Me.BtnReleaseNotes.Text = "Release Notes"
        Me.BtnReleaseNotes.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.Controls.Add(Me.Label56)
        Me.FlowLayoutPanel7.Controls.Add(Me.RbMeasurementWindows)
        Me.FlowLayoutPanel7.Controls.Add(Me.RbMeasurementMetric)
        Me.FlowLayoutPanel7.Controls.Add(Me.RbMeasurementUS)
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(24, 236)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(209, 68)
        Me.FlowLayoutPanel7.TabIndex = 30
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(3, 0)
        Me.Label56.Margin = New System.Windows.Forms.Padding(3, 0, 40, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(123, 15)
        Me.Label56.TabIndex = 1
        Me.Label56.Text = "Measurement system:"
        '
        'RbMeasurementWindows
        '
        Me.RbMeasurementWindows.AutoSize = True
        Me.RbMeasurementWindows.Location = New System.Drawing.Point(3, 18)
        Me.RbMeasurementWindows.Name = "RbMeasurementWindows"
        Me.RbMeasurementWindows.Size = New System.Drawing.Size(140, 19)
        Me.RbMeasurementWindows.TabIndex = 0
        Me.RbMeasurementWindows.TabStop = True
        Me.RbMeasurementWindows.Text = "Use Windows settings"
        Me.RbMeasurementWindows.UseVisualStyleBackColor = True
        '
        'RbMeasurementMetric
        '
        Me.RbMeasurementMetric.AutoSize = True
        Me.RbMeasurementMetric.Location = New System.Drawing.Point(3, 43)
        Me.RbMeasurementMetric.Name = "RbMeasurementMetric"
        Me.RbMeasurementMetric.Size = New System.Drawing.Size(59, 19)
        Me.RbMeasurementMetric.TabIndex = 0
        Me.RbMeasurementMetric.TabStop = True
        Me.RbMeasurementMetric.Text = "Metric"
        Me.RbMeasurementMetric.UseVisualStyleBackColor = True
        '
        'RbMeasurementUS
        '
        Me.RbMeasurementUS.AutoSize = True
        Me.RbMeasurementUS.Location = New System.Drawing.Point(68, 43)
        Me.RbMeasurementUS.Name = "RbMeasurementUS"
        Me.RbMeasurementUS.Size = New System.Drawing.Size(45, 19)
        Me.RbMeasurementUS.TabIndex = 0
        Me.RbMeasurementUS.TabStop = True
        Me.RbMeasurementUS.Text = "U.S."
        Me.RbMeasurementUS.UseVisualStyleBackColor = True
        '
        'BtnOnboard
        '
        Me.BtnOnboard.Location = New System.Drawing.Point(254, 83)
        Me.BtnOnboard.Name = "BtnOnboard"
        Me.BtnOnboard.Size = New System.Drawing.Size(174, 23)
        Me.BtnOnboard.TabIndex = 29
        Me.BtnOnboard.Text = "Onboard Color Palette"
        Me.BtnOnboard.UseVisualStyleBackColor = True
        '
        'BtnConvertOldPalette
        '
        Me.BtnConvertOldPalette.Location = New System.Drawing.Point(254, 58)
        Me.BtnConvertOldPalette.Name = "BtnConvertOldPalette"
        Me.BtnConvertOldPalette.Size = New System.Drawing.Size(174, 23)
        Me.BtnConvertOldPalette.TabIndex = 8
        Me.BtnConvertOldPalette.Text = "Reconvert Old Palette"
        Me.BtnConvertOldPalette.UseVisualStyleBackColor = True
        '
        'ShowGalleryBell
        '
        Me.ShowGalleryBell.AutoSize = True
        Me.ShowGalleryBell.Location = New System.Drawing.Point(257, 119)
        Me.ShowGalleryBell.Name = "ShowGalleryBell"
        Me.ShowGalleryBell.Size = New System.Drawing.Size(116, 19)
        Me.ShowGalleryBell.TabIndex = 7
        Me.ShowGalleryBell.Text = "Show Gallery Bell"
        Me.ShowGalleryBell.UseVisualStyleBackColor = True
        '
        'cbBlockInternet
        '
        Me.cbBlockInternet.AutoSize = True
        Me.cbBlockInternet.Location = New System.Drawing.Point(257, 149)
        Me.cbBlockInternet.Name = "cbBlockInternet"
        Me.cbBlockInternet.Size = New System.Drawing.Size(224, 19)
        Me.cbBlockInternet.TabIndex = 6
        Me.cbBlockInternet.Text = "Simulate blocked internet connection"
        Me.cbBlockInternet.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(12, 58)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(174, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Reset event defaults"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(9, 23)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(328, 15)
        Me.Label22.TabIndex = 4
        Me.Label22.Text = "WARNING: Do not change unless instructed by support team"
        '
        'CheckBoxH
        '
        Me.CheckBoxH.AutoSize = True
        Me.CheckBoxH.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.CheckBoxH.Location = New System.Drawing.Point(14, 161)
        Me.CheckBoxH.Name = "CheckBoxH"
        Me.CheckBoxH.Size = New System.Drawing.Size(94, 19)
        Me.CheckBoxH.TabIndex = 3
        Me.CheckBoxH.Text = "Setup ribbon"
        Me.CheckBoxH.UseVisualStyleBackColor = True
        '
        'CheckBoxF
        '
        Me.CheckBoxF.AutoSize = True
        Me.CheckBoxF.Location = New System.Drawing.Point(14, 136)
        Me.CheckBoxF.Name = "CheckBoxF"
        Me.CheckBoxF.Size = New System.Drawing.Size(112, 19)
        Me.CheckBoxF.TabIndex = 3
        Me.CheckBoxF.Text = "Window change"
        Me.CheckBoxF.UseVisualStyleBackColor = True
        '
        'CheckBoxC
        '
        Me.CheckBoxC.AutoSize = True
        Me.CheckBoxC.Location = New System.Drawing.Point(31, 111)
        Me.CheckBoxC.Name = "CheckBoxC"
        Me.CheckBoxC.Size = New System.Drawing.Size(97, 19)
        Me.CheckBoxC.TabIndex = 3
        Me.CheckBoxC.Text = "Setup control"
        Me.CheckBoxC.UseVisualStyleBackColor = True
        '
        'CheckBoxB
        '
        Me.CheckBoxB.AutoSize = True
        Me.CheckBoxB.Location = New System.Drawing.Point(14, 86)
        Me.CheckBoxB.Name = "CheckBoxB"
        Me.CheckBoxB.Size = New System.Drawing.Size(200, 19)
        Me.CheckBoxB.TabIndex = 3
        Me.CheckBoxB.Text = "Window selection change - chart"
        Me.CheckBoxB.UseVisualStyleBackColor = True
        '
        'btnChangeVersion
        '
        Me.btnChangeVersion.Location = New System.Drawing.Point(257, 259)
        Me.btnChangeVersion.Name = "btnChangeVersion"
        Me.btnChangeVersion.Size = New System.Drawing.Size(174, 23)
        Me.btnChangeVersion.TabIndex = 2
        Me.btnChangeVersion.Text = "Switch version"
        Me.btnChangeVersion.UseVisualStyleBackColor = True
        '
        'btnRemoveLicense
        '
        Me.btnRemoveLicense.Location = New System.Drawing.Point(257, 230)
        Me.btnRemoveLicense.Name = "btnRemoveLicense"
        Me.btnRemoveLicense.Size = New System.Drawing.Size(174, 23)
        Me.btnRemoveLicense.TabIndex = 1
        Me.btnRemoveLicense.Text = "Remove License"
        Me.btnRemoveLicense.UseVisualStyleBackColor = True
        '
        'btnResetSettings
        '
        Me.btnResetSettings.Location = New System.Drawing.Point(257, 201)
        Me.btnResetSettings.Name = "btnResetSettings"
        Me.btnResetSettings.Size = New System.Drawing.Size(174, 23)
        Me.btnResetSettings.TabIndex = 0
        Me.btnResetSettings.Text = "Reset all saved settings"
        Me.btnResetSettings.UseVisualStyleBackColor = True
        '
        'btnAdminResetShortcuts
        '
        Me.btnAdminResetShortcuts.Location = New System.Drawing.Point(257, 172)
        Me.btnAdminResetShortcuts.Name = "btnAdminResetShortcuts"
        Me.btnAdminResetShortcuts.Size = New System.Drawing.Size(174, 23)
        Me.btnAdminResetShortcuts.TabIndex = 0
        Me.btnAdminResetShortcuts.Text = "Reset Shortcuts to new user"
        Me.btnAdminResetShortcuts.UseVisualStyleBackColor = True
        '
        'gbStickyNotes
        '
        Me.gbStickyNotes.Controls.Add(Me.FlowLayoutPanel6)
        Me.gbStickyNotes.Controls.Add(Me.LinkStickyNotes)
        Me.gbStickyNotes.Controls.Add(Me.TextBox10)
        Me.gbStickyNotes.Controls.Add(Me.chkScaleStickyNotes)
        Me.gbStickyNotes.Controls.Add(Me.Label25)
        Me.gbStickyNotes.Controls.Add(Me.NumStickyWidth)
        Me.gbStickyNotes.Controls.Add(Me.numFontSize)
        Me.gbStickyNotes.Controls.Add(Me.Label54)
        Me.gbStickyNotes.Controls.Add(Me.lblFontSizeStickyNote)
        Me.gbStickyNotes.Controls.Add(Me.cbStickyNoteShapeType)
        Me.gbStickyNotes.Controls.Add(Me.cbStickyNoteBorderWidth)
        Me.gbStickyNotes.Controls.Add(Me.lblBorderColor)
        Me.gbStickyNotes.Controls.Add(Me.Label23)
        Me.gbStickyNotes.Controls.Add(Me.lblBorderWidth)
        Me.gbStickyNotes.Controls.Add(Me.tbStickyNotePreview)
        Me.gbStickyNotes.Controls.Add(Me.tbStickyNoteShadow)
        Me.gbStickyNotes.Controls.Add(Me.ChkStickyCallout)
        Me.gbStickyNotes.Controls.Add(Me.chkStickyNoteBold)
        Me.gbStickyNotes.Controls.Add(Me.chkStickyNoteShadow)
        Me.gbStickyNotes.Controls.Add(Me.Label55)
        Me.gbStickyNotes.Controls.Add(Me.lblStickNoteBold)
        Me.gbStickyNotes.Controls.Add(Me.Label52)
        Me.gbStickyNotes.Controls.Add(Me.lblStickNoteShadow)
        Me.gbStickyNotes.Controls.Add(Me.tbUserInitials)
        Me.gbStickyNotes.Controls.Add(Me.cbDateFormat)
        Me.gbStickyNotes.Controls.Add(Me.lblStickyNoteDateFormat)
        Me.gbStickyNotes.Controls.Add(Me.Label19)
        Me.gbStickyNotes.Controls.Add(Me.Label18)
        Me.gbStickyNotes.Controls.Add(Me.btnStickyNoteBorderColor)
        Me.gbStickyNotes.Controls.Add(Me.btnStickyNoteColor6)
        Me.gbStickyNotes.Controls.Add(Me.btnStickyNoteColor5)
        Me.gbStickyNotes.Controls.Add(Me.btnStickyNoteColor4)
        Me.gbStickyNotes.Controls.Add(Me.btnStickyNoteColor3)
        Me.gbStickyNotes.Controls.Add(Me.btnStickyNoteColor2)
        Me.gbStickyNotes.Controls.Add(Me.btnStickyNoteColor1)
        Me.gbStickyNotes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbStickyNotes.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbStickyNotes.Location = New System.Drawing.Point(3, 5467)
        Me.gbStickyNotes.Name = "gbStickyNotes"
        Me.gbStickyNotes.Size = New System.Drawing.Size(491, 365)
        Me.gbStickyNotes.TabIndex = 16
        Me.gbStickyNotes.TabStop = False
        Me.gbStickyNotes.Text = "Sticky Notes"
        Me.gbStickyNotes.Visible = False
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.AutoSize = True
        Me.FlowLayoutPanel6.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel6.Controls.Add(Me.RbStickyLeft)
        Me.FlowLayoutPanel6.Controls.Add(Me.RbStickyRight)
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(122, 285)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(107, 25)
        Me.FlowLayoutPanel6.TabIndex = 28
        '
        'RbStickyLeft
        '
        Me.RbStickyLeft.AutoSize = True
        Me.RbStickyLeft.Location = New System.Drawing.Point(0, 3)
        Me.RbStickyLeft.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.RbStickyLeft.Name = "RbStickyLeft"
        Me.RbStickyLeft.Size = New System.Drawing.Size(45, 19)
        Me.RbStickyLeft.TabIndex = 0
        Me.RbStickyLeft.Text = "Left"
        Me.ToolTip1.SetToolTip(Me.RbStickyLeft, "Position on left side of the slide")
        Me.RbStickyLeft.UseVisualStyleBackColor = True
        '
        'RbStickyRight
        '
        Me.RbStickyRight.AutoSize = True
        Me.RbStickyRight.Checked = True
        Me.RbStickyRight.Location = New System.Drawing.Point(51, 3)
        Me.RbStickyRight.Name = "RbStickyRight"
        Me.RbStickyRight.Size = New System.Drawing.Size(53, 19)
        Me.RbStickyRight.TabIndex = 0
        Me.RbStickyRight.TabStop = True
        Me.RbStickyRight.Text = "Right"
        Me.ToolTip1.SetToolTip(Me.RbStickyRight, "Position on right side of the slide")
        Me.RbStickyRight.UseVisualStyleBackColor = True
        '
        'LinkStickyNotes
        '
        Me.LinkStickyNotes.AutoSize = True
        Me.LinkStickyNotes.Location = New System.Drawing.Point(391, 87)
        Me.LinkStickyNotes.Name = "LinkStickyNotes"
        Me.LinkStickyNotes.Size = New System.Drawing.Size(79, 15)
        Me.LinkStickyNotes.TabIndex = 27
        Me.LinkStickyNotes.TabStop = True
        Me.LinkStickyNotes.Text = "Learn more ..."
        '
        'TextBox10
        '
        Me.TextBox10.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox10.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox10.Location = New System.Drawing.Point(6, 22)
        Me.TextBox10.Multiline = True
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.ReadOnly = True
        Me.TextBox10.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox10.Size = New System.Drawing.Size(464, 59)
        Me.TextBox10.TabIndex = 15
        Me.TextBox10.Text = resources.GetString("TextBox10.Text")
        '
        'chkScaleStickyNotes
        '
        Me.chkScaleStickyNotes.AutoSize = True
        Me.chkScaleStickyNotes.Location = New System.Drawing.Point(123, 321)
        Me.chkScaleStickyNotes.Name = "chkScaleStickyNotes"
        Me.chkScaleStickyNotes.Size = New System.Drawing.Size(15, 14)
        Me.chkScaleStickyNotes.TabIndex = 14
        Me.chkScaleStickyNotes.UseVisualStyleBackColor = True
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(18, 315)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(98, 30)
        Me.Label25.TabIndex = 13
        Me.Label25.Text = "Scale sizes based " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "on slide width:"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'NumStickyWidth
        '
        Me.NumStickyWidth.Location = New System.Drawing.Point(339, 318)
        Me.NumStickyWidth.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.NumStickyWidth.Minimum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NumStickyWidth.Name = "NumStickyWidth"
        Me.NumStickyWidth.Size = New System.Drawing.Size(59, 23)
        Me.NumStickyWidth.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.NumStickyWidth, "Sticky Note width in points, from 50 to 300. Default is 216.")
        Me.NumStickyWidth.Value = New Decimal(New Integer() {216, 0, 0, 0})
        '
        'numFontSize
        '
        Me.numFontSize.DecimalPlaces = 1
        Me.numFontSize.Location = New System.Drawing.Point(122, 208)
        Me.numFontSize.Name = "numFontSize"
        Me.numFontSize.Size = New System.Drawing.Size(59, 23)
        Me.numFontSize.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.numFontSize, "Will be scaled up or down automatically " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "based on page size so you don't need to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "change it with different " &
                "width slides, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "based on 1000 pixel slide to show at " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "100% of this font size.")
        Me.numFontSize.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(263, 321)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(69, 15)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "Note width:"
        Me.ToolTip1.SetToolTip(Me.Label54, "Sticky Note width in points, from 50 to 300. Default is 216.")
        '
        'lblFontSizeStickyNote
        '
        Me.lblFontSizeStickyNote.AutoSize = True
        Me.lblFontSizeStickyNote.Location = New System.Drawing.Point(60, 209)
        Me.lblFontSizeStickyNote.Name = "lblFontSizeStickyNote"
        Me.lblFontSizeStickyNote.Size = New System.Drawing.Size(56, 15)
        Me.lblFontSizeStickyNote.TabIndex = 11
        Me.lblFontSizeStickyNote.Text = "Font size:"
        Me.ToolTip1.SetToolTip(Me.lblFontSizeStickyNote, "Will be scaled up or down automatically " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "based on page size so you don't need to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "change it with different " &
                "width slides, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "based on 1000 pixel slide to show at " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "100% of this font size." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'cbStickyNoteShapeType
        '
        Me.cbStickyNoteShapeType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbStickyNoteShapeType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbStickyNoteShapeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStickyNoteShapeType.FormattingEnabled = True
        Me.cbStickyNoteShapeType.Items.AddRange(New Object() {"Rectangle", "Folded Corner", "Rounded Corners"})
        Me.cbStickyNoteShapeType.Location = New System.Drawing.Point(339, 206)
        Me.cbStickyNoteShapeType.Name = "cbStickyNoteShapeType"
        Me.cbStickyNoteShapeType.Size = New System.Drawing.Size(121, 23)
        Me.cbStickyNoteShapeType.TabIndex = 10
        '
        'cbStickyNoteBorderWidth
        '
        Me.cbStickyNoteBorderWidth.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cbStickyNoteBorderWidth.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cbStickyNoteBorderWidth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStickyNoteBorderWidth.FormattingEnabled = True
        Me.cbStickyNoteBorderWidth.Items.AddRange(New Object() {"0", "0.1", "0.25", "0.5", "0.75", "1.0", "1.25", "1.5", "1.75", "2"})
        Me.cbStickyNoteBorderWidth.Location = New System.Drawing.Point(339, 266)
        Me.cbStickyNoteBorderWidth.Name = "cbStickyNoteBorderWidth"
        Me.cbStickyNoteBorderWidth.Size = New System.Drawing.Size(121, 23)
        Me.cbStickyNoteBorderWidth.TabIndex = 9
        '
        'lblBorderColor
        '
        Me.lblBorderColor.AutoSize = True
        Me.lblBorderColor.Location = New System.Drawing.Point(257, 295)
        Me.lblBorderColor.Name = "lblBorderColor"
        Me.lblBorderColor.Size = New System.Drawing.Size(75, 15)
        Me.lblBorderColor.TabIndex = 8
        Me.lblBorderColor.Text = "Border color:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(264, 209)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(68, 15)
        Me.Label23.TabIndex = 8
        Me.Label23.Text = "Shape type:"
        '
        'lblBorderWidth
        '
        Me.lblBorderWidth.AutoSize = True
        Me.lblBorderWidth.Location = New System.Drawing.Point(254, 267)
        Me.lblBorderWidth.Name = "lblBorderWidth"
        Me.lblBorderWidth.Size = New System.Drawing.Size(78, 15)
        Me.lblBorderWidth.TabIndex = 8
        Me.lblBorderWidth.Text = "Border width:"
        '
        'tbStickyNotePreview
        '
        Me.tbStickyNotePreview.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.tbStickyNotePreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbStickyNotePreview.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbStickyNotePreview.Location = New System.Drawing.Point(9, 87)
        Me.tbStickyNotePreview.Multiline = True
        Me.tbStickyNotePreview.Name = "tbStickyNotePreview"
        Me.tbStickyNotePreview.Size = New System.Drawing.Size(306, 46)
        Me.tbStickyNotePreview.TabIndex = 4
        '
        'tbStickyNoteShadow
        '
        Me.tbStickyNoteShadow.BackColor = System.Drawing.Color.Gray
        Me.tbStickyNoteShadow.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbStickyNoteShadow.Location = New System.Drawing.Point(13, 91)
        Me.tbStickyNoteShadow.Multiline = True
        Me.tbStickyNoteShadow.Name = "tbStickyNoteShadow"
        Me.tbStickyNoteShadow.Size = New System.Drawing.Size(306, 46)
        Me.tbStickyNoteShadow.TabIndex = 7
        '
        'ChkStickyCallout
        '
        Me.ChkStickyCallout.AutoSize = True
        Me.ChkStickyCallout.Location = New System.Drawing.Point(338, 239)
        Me.ChkStickyCallout.Name = "ChkStickyCallout"
        Me.ChkStickyCallout.Size = New System.Drawing.Size(15, 14)
        Me.ChkStickyCallout.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.ChkStickyCallout, "Adds an extra connector line " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "anchored to the Sticky Note" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "using Border Color and Width " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "propert" &
                "ies for the line" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.ChkStickyCallout.UseVisualStyleBackColor = True
        '
        'chkStickyNoteBold
        '
        Me.chkStickyNoteBold.AutoSize = True
        Me.chkStickyNoteBold.Location = New System.Drawing.Point(122, 239)
        Me.chkStickyNoteBold.Name = "chkStickyNoteBold"
        Me.chkStickyNoteBold.Size = New System.Drawing.Size(15, 14)
        Me.chkStickyNoteBold.TabIndex = 6
        Me.chkStickyNoteBold.UseVisualStyleBackColor = True
        '
        'chkStickyNoteShadow
        '
        Me.chkStickyNoteShadow.AutoSize = True
        Me.chkStickyNoteShadow.Location = New System.Drawing.Point(122, 266)
        Me.chkStickyNoteShadow.Name = "chkStickyNoteShadow"
        Me.chkStickyNoteShadow.Size = New System.Drawing.Size(15, 14)
        Me.chkStickyNoteShadow.TabIndex = 6
        Me.chkStickyNoteShadow.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(259, 237)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(73, 15)
        Me.Label55.TabIndex = 5
        Me.Label55.Text = "Add Callout:"
        Me.ToolTip1.SetToolTip(Me.Label55, "Adds an extra connector line " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "anchored to the Sticky Note" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "using Border Color and Width " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "propertie" &
                "s for the line")
        '
        'lblStickNoteBold
        '
        Me.lblStickNoteBold.AutoSize = True
        Me.lblStickNoteBold.Location = New System.Drawing.Point(82, 237)
        Me.lblStickNoteBold.Name = "lblStickNoteBold"
        Me.lblStickNoteBold.Size = New System.Drawing.Size(34, 15)
        Me.lblStickNoteBold.TabIndex = 5
        Me.lblStickNoteBold.Text = "Bold:"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(63, 289)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(53, 15)
        Me.Label52.TabIndex = 5
        Me.Label52.Text = "Position:"
        '
        'lblStickNoteShadow
        '
        Me.lblStickNoteShadow.AutoSize = True
        Me.lblStickNoteShadow.Location = New System.Drawing.Point(64, 265)
        Me.lblStickNoteShadow.Name = "lblStickNoteShadow"
        Me.lblStickNoteShadow.Size = New System.Drawing.Size(52, 15)
        Me.lblStickNoteShadow.TabIndex = 5
        Me.lblStickNoteShadow.Text = "Shadow:"
        '
        'tbUserInitials
        '
        Me.tbUserInitials.Location = New System.Drawing.Point(122, 177)
        Me.tbUserInitials.Name = "tbUserInitials"
        Me.tbUserInitials.Size = New System.Drawing.Size(59, 23)
        Me.tbUserInitials.TabIndex = 0
        '
        'cbDateFormat
        '
        Me.cbDateFormat.FormattingEnabled = True
        Me.cbDateFormat.Items.AddRange(New Object() {"", "MM-dd-yyyy", "MMM-dd-yyyy", "dd-MM-yyyy", "dd-MMM-yyyy"})
        Me.cbDateFormat.Location = New System.Drawing.Point(339, 177)
        Me.cbDateFormat.Name = "cbDateFormat"
        Me.cbDateFormat.Size = New System.Drawing.Size(121, 23)
        Me.cbDateFormat.TabIndex = 2
        '
        'lblStickyNoteDateFormat
        '
        Me.lblStickyNoteDateFormat.AutoSize = True
        Me.lblStickyNoteDateFormat.Location = New System.Drawing.Point(259, 181)
        Me.lblStickyNoteDateFormat.Name = "lblStickyNoteDateFormat"
        Me.lblStickyNoteDateFormat.Size = New System.Drawing.Size(73, 15)
        Me.lblStickyNoteDateFormat.TabIndex = 1
        Me.lblStickyNoteDateFormat.Text = "Date format:"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(21, 181)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(94, 15)
        Me.Label19.TabIndex = 1
        Me.Label19.Text = "User initials/text:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(7, 150)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(109, 15)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "Background colors:"
        '
        'btnStickyNoteBorderColor
        '
        Me.btnStickyNoteBorderColor.Location = New System.Drawing.Point(339, 294)
        Me.btnStickyNoteBorderColor.Name = "btnStickyNoteBorderColor"
        Me.btnStickyNoteBorderColor.Size = New System.Drawing.Size(44, 18)
        Me.btnStickyNoteBorderColor.TabIndex = 0
        Me.btnStickyNoteBorderColor.UseVisualStyleBackColor = True
        '
        'btnStickyNoteColor6
        '
        Me.btnStickyNoteColor6.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnStickyNoteColor6.Location = New System.Drawing.Point(278, 144)
        Me.btnStickyNoteColor6.Name = "btnStickyNoteColor6"
        Me.btnStickyNoteColor6.Size = New System.Drawing.Size(27, 27)
        Me.btnStickyNoteColor6.TabIndex = 0
        Me.btnStickyNoteColor6.Tag = "5"
        Me.btnStickyNoteColor6.UseVisualStyleBackColor = True
        '
        'btnStickyNoteColor5
        '
        Me.btnStickyNoteColor5.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnStickyNoteColor5.Location = New System.Drawing.Point(247, 144)
        Me.btnStickyNoteColor5.Name = "btnStickyNoteColor5"
        Me.btnStickyNoteColor5.Size = New System.Drawing.Size(27, 27)
        Me.btnStickyNoteColor5.TabIndex = 0
        Me.btnStickyNoteColor5.Tag = "4"
        Me.btnStickyNoteColor5.UseVisualStyleBackColor = True
        '
        'btnStickyNoteColor4
        '
        Me.btnStickyNoteColor4.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnStickyNoteColor4.Location = New System.Drawing.Point(216, 144)
        Me.btnStickyNoteColor4.Name = "btnStickyNoteColor4"
        Me.btnStickyNoteColor4.Size = New System.Drawing.Size(27, 27)
        Me.btnStickyNoteColor4.TabIndex = 0
        Me.btnStickyNoteColor4.Tag = "3"
        Me.btnStickyNoteColor4.UseVisualStyleBackColor = True
        '
        'btnStickyNoteColor3
        '
        Me.btnStickyNoteColor3.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnStickyNoteColor3.Location = New System.Drawing.Point(185, 144)
        Me.btnStickyNoteColor3.Name = "btnStickyNoteColor3"
        Me.btnStickyNoteColor3.Size = New System.Drawing.Size(27, 27)
        Me.btnStickyNoteColor3.TabIndex = 0
        Me.btnStickyNoteColor3.Tag = "2"
        Me.btnStickyNoteColor3.UseVisualStyleBackColor = True
        '
        'btnStickyNoteColor2
        '
        Me.btnStickyNoteColor2.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnStickyNoteColor2.Location = New System.Drawing.Point(154, 144)
        Me.btnStickyNoteColor2.Name = "btnStickyNoteColor2"
        Me.btnStickyNoteColor2.Size = New System.Drawing.Size(27, 27)
        Me.btnStickyNoteColor2.TabIndex = 0
        Me.btnStickyNoteColor2.Tag = "1"
        Me.btnStickyNoteColor2.UseVisualStyleBackColor = True
        '
        'btnStickyNoteColor1
        '
        Me.btnStickyNoteColor1.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.btnStickyNoteColor1.Location = New System.Drawing.Point(123, 144)
        Me.btnStickyNoteColor1.Name = "btnStickyNoteColor1"
        Me.btnStickyNoteColor1.Size = New System.Drawing.Size(27, 27)
        Me.btnStickyNoteColor1.TabIndex = 0
        Me.btnStickyNoteColor1.Tag = "0"
        Me.btnStickyNoteColor1.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'rbAlignFirstSelectedOverride
        '
        Me.rbAlignFirstSelectedOverride.AutoSize = True
        Me.rbAlignFirstSelectedOverride.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAlignFirstSelectedOverride.Location = New System.Drawing.Point(3, 50)
        Me.rbAlignFirstSelectedOverride.Name = "rbAlignFirstSelectedOverride"
        Me.rbAlignFirstSelectedOverride.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.rbAlignFirstSelectedOverride.Size = New System.Drawing.Size(137, 19)
        Me.rbAlignFirstSelectedOverride.TabIndex = 5
        Me.rbAlignFirstSelectedOverride.Text = "First selected shape"
        Me.rbAlignFirstSelectedOverride.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox1.Location = New System.Drawing.Point(6, 22)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(464, 103)
        Me.TextBox1.TabIndex = 7
        Me.TextBox1.Text = resources.GetString("TextBox1.Text")
        '
        'gbShapeAlignment
        '
        Me.gbShapeAlignment.Controls.Add(Me.Label51a)
        Me.gbShapeAlignment.Controls.Add(Me.FlowLayoutPanel4)
        Me.gbShapeAlignment.Controls.Add(Me.FlowLayoutPanel3)
        Me.gbShapeAlignment.Controls.Add(Me.hyperShapeAlignment)
        Me.gbShapeAlignment.Controls.Add(Me.TextBox1)
        Me.gbShapeAlignment.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbShapeAlignment.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbShapeAlignment.Location = New System.Drawing.Point(3, 5094)
        Me.gbShapeAlignment.Name = "gbShapeAlignment"
        Me.gbShapeAlignment.Size = New System.Drawing.Size(491, 367)
        Me.gbShapeAlignment.TabIndex = 15
        Me.gbShapeAlignment.TabStop = False
        Me.gbShapeAlignment.Text = "Shape Alignment"
        Me.gbShapeAlignment.Visible = False
        '
        'Label51a
        '
        Me.Label51a.AutoSize = True
        Me.Label51a.Location = New System.Drawing.Point(307, 315)
        Me.Label51a.Name = "Label51a"
        Me.Label51a.Size = New System.Drawing.Size(163, 15)
        Me.Label51a.TabIndex = 14
        Me.Label51a.Text = "* PowerPoint's default setting"
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel4.Controls.Add(Me.Label50)
        Me.FlowLayoutPanel4.Controls.Add(Me.cbAlignSlide)
        Me.FlowLayoutPanel4.Controls.Add(Me.cbAlignNFZ)
        Me.FlowLayoutPanel4.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(213, 138)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(139, 72)
        Me.FlowLayoutPanel4.TabIndex = 13
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(3, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.Label50.Size = New System.Drawing.Size(133, 22)
        Me.Label50.TabIndex = 11
        Me.Label50.Text = "Single shape alignment:"
        '
        'cbAlignSlide
        '
        Me.cbAlignSlide.AutoSize = True
        Me.cbAlignSlide.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAlignSlide.Location = New System.Drawing.Point(3, 25)
        Me.cbAlignSlide.Name = "cbAlignSlide"
        Me.cbAlignSlide.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cbAlignSlide.Size = New System.Drawing.Size(65, 19)
        Me.cbAlignSlide.TabIndex = 5
        Me.cbAlignSlide.Text = "Slide*"
        Me.cbAlignSlide.UseVisualStyleBackColor = True
        '
        'cbAlignNFZ
        '
        Me.cbAlignNFZ.AutoSize = True
        Me.cbAlignNFZ.Checked = True
        Me.cbAlignNFZ.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAlignNFZ.Location = New System.Drawing.Point(3, 50)
        Me.cbAlignNFZ.Name = "cbAlignNFZ"
        Me.cbAlignNFZ.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.cbAlignNFZ.Size = New System.Drawing.Size(99, 19)
        Me.cbAlignNFZ.TabIndex = 5
        Me.cbAlignNFZ.TabStop = True
        Me.cbAlignNFZ.Text = "No Fly Zone"
        Me.cbAlignNFZ.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.Label49)
        Me.FlowLayoutPanel3.Controls.Add(Me.rbAlignOutermostSelected)
        Me.FlowLayoutPanel3.Controls.Add(Me.rbAlignFirstSelectedOverride)
        Me.FlowLayoutPanel3.Controls.Add(Me.rbAlignLastSelectedOverride)
        Me.FlowLayoutPanel3.Controls.Add(Me.rbAlignSlideSelectedOverride)
        Me.FlowLayoutPanel3.Controls.Add(Me.rbAlignNFZSelectedOverride)
        Me.FlowLayoutPanel3.Controls.Add(Me.rbAlignTableCellBorderSelectedOverride)
        Me.FlowLayoutPanel3.Controls.Add(Me.rbAlignTableCellMarginSelectedOverride)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(7, 138)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(202, 197)
        Me.FlowLayoutPanel3.TabIndex = 12
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(3, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Padding = New System.Windows.Forms.Padding(0, 0, 0, 7)
        Me.Label49.Size = New System.Drawing.Size(145, 22)
        Me.Label49.TabIndex = 11
        Me.Label49.Text = "Multiple shape alignment:"
        '
        'rbAlignOutermostSelected
        '
        Me.rbAlignOutermostSelected.AutoSize = True
        Me.rbAlignOutermostSelected.Checked = True
        Me.rbAlignOutermostSelected.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAlignOutermostSelected.Location = New System.Drawing.Point(3, 25)
        Me.rbAlignOutermostSelected.Name = "rbAlignOutermostSelected"
        Me.rbAlignOutermostSelected.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.rbAlignOutermostSelected.Size = New System.Drawing.Size(131, 19)
        Me.rbAlignOutermostSelected.TabIndex = 5
        Me.rbAlignOutermostSelected.TabStop = True
        Me.rbAlignOutermostSelected.Text = "Outermost shape*"
        Me.rbAlignOutermostSelected.UseVisualStyleBackColor = True
        '
        'rbAlignLastSelectedOverride
        '
        Me.rbAlignLastSelectedOverride.AutoSize = True
        Me.rbAlignLastSelectedOverride.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAlignLastSelectedOverride.Location = New System.Drawing.Point(3, 75)
        Me.rbAlignLastSelectedOverride.Name = "rbAlignLastSelectedOverride"
        Me.rbAlignLastSelectedOverride.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.rbAlignLastSelectedOverride.Size = New System.Drawing.Size(136, 19)
        Me.rbAlignLastSelectedOverride.TabIndex = 5
        Me.rbAlignLastSelectedOverride.Text = "Last selected shape"
        Me.rbAlignLastSelectedOverride.UseVisualStyleBackColor = True
        '
        'rbAlignSlideSelectedOverride
        '
        Me.rbAlignSlideSelectedOverride.AutoSize = True
        Me.rbAlignSlideSelectedOverride.Location = New System.Drawing.Point(3, 100)
        Me.rbAlignSlideSelectedOverride.Name = "rbAlignSlideSelectedOverride"
        Me.rbAlignSlideSelectedOverride.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.rbAlignSlideSelectedOverride.Size = New System.Drawing.Size(60, 19)
        Me.rbAlignSlideSelectedOverride.TabIndex = 12
        Me.rbAlignSlideSelectedOverride.TabStop = True
        Me.rbAlignSlideSelectedOverride.Text = "Slide"
        Me.rbAlignSlideSelectedOverride.UseVisualStyleBackColor = True
        '
        'rbAlignNFZSelectedOverride
        '
        Me.rbAlignNFZSelectedOverride.AutoSize = True
        Me.rbAlignNFZSelectedOverride.Location = New System.Drawing.Point(3, 125)
        Me.rbAlignNFZSelectedOverride.Name = "rbAlignNFZSelectedOverride"
        Me.rbAlignNFZSelectedOverride.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.rbAlignNFZSelectedOverride.Size = New System.Drawing.Size(99, 19)
        Me.rbAlignNFZSelectedOverride.TabIndex = 12
        Me.rbAlignNFZSelectedOverride.TabStop = True
        Me.rbAlignNFZSelectedOverride.Text = "No Fly Zone"
        Me.rbAlignNFZSelectedOverride.UseVisualStyleBackColor = True
        '
        'rbAlignTableCellBorderSelectedOverride
        '
        Me.rbAlignTableCellBorderSelectedOverride.AutoSize = True
        Me.rbAlignTableCellBorderSelectedOverride.Location = New System.Drawing.Point(3, 150)
        Me.rbAlignTableCellBorderSelectedOverride.Name = "rbAlignTableCellBorderSelectedOverride"
        Me.rbAlignTableCellBorderSelectedOverride.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.rbAlignTableCellBorderSelectedOverride.Size = New System.Drawing.Size(193, 19)
        Me.rbAlignTableCellBorderSelectedOverride.TabIndex = 12
        Me.rbAlignTableCellBorderSelectedOverride.TabStop = True
        Me.rbAlignTableCellBorderSelectedOverride.Text = "Over Table Cells - Cell Borders"
        Me.rbAlignTableCellBorderSelectedOverride.UseVisualStyleBackColor = True
        '
        'rbAlignTableCellMarginSelectedOverride
        '
        Me.rbAlignTableCellMarginSelectedOverride.AutoSize = True
        Me.rbAlignTableCellMarginSelectedOverride.Location = New System.Drawing.Point(3, 175)
        Me.rbAlignTableCellMarginSelectedOverride.Name = "rbAlignTableCellMarginSelectedOverride"
        Me.rbAlignTableCellMarginSelectedOverride.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.rbAlignTableCellMarginSelectedOverride.Size = New System.Drawing.Size(196, 19)
        Me.rbAlignTableCellMarginSelectedOverride.TabIndex = 12
        Me.rbAlignTableCellMarginSelectedOverride.TabStop = True
        Me.rbAlignTableCellMarginSelectedOverride.Text = "Over Table Cells - Cell Margins"
        Me.rbAlignTableCellMarginSelectedOverride.UseVisualStyleBackColor = True
        '
        'hyperShapeAlignment
        '
        Me.hyperShapeAlignment.AutoSize = True
        Me.hyperShapeAlignment.Location = New System.Drawing.Point(391, 135)
        Me.hyperShapeAlignment.Name = "hyperShapeAlignment"
        Me.hyperShapeAlignment.Size = New System.Drawing.Size(79, 15)
        Me.hyperShapeAlignment.TabIndex = 10
        Me.hyperShapeAlignment.TabStop = True
        Me.hyperShapeAlignment.Text = "Learn more ..."
        '
        'gbGalleryPPP
        '
        Me.gbGalleryPPP.Controls.Add(Me.hyperGalleryPPP)
        Me.gbGalleryPPP.Controls.Add(Me.btnPPPGalleryDownload)
        Me.gbGalleryPPP.Controls.Add(Me.numPPPGalleryMinCheckDays)
        Me.gbGalleryPPP.Controls.Add(Me.Label21)
        Me.gbGalleryPPP.Controls.Add(Me.cbPPPGalleryNotify)
        Me.gbGalleryPPP.Controls.Add(Me.tbPPPGalleryDescription)
        Me.gbGalleryPPP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbGalleryPPP.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbGalleryPPP.Location = New System.Drawing.Point(3, 4792)
        Me.gbGalleryPPP.Name = "gbGalleryPPP"
        Me.gbGalleryPPP.Size = New System.Drawing.Size(491, 296)
        Me.gbGalleryPPP.TabIndex = 14
        Me.gbGalleryPPP.TabStop = False
        Me.gbGalleryPPP.Text = "QuaveVan Slide Libraries"
        Me.gbGalleryPPP.Visible = False
        '
        'hyperGalleryPPP
        '
        Me.hyperGalleryPPP.AutoSize = True
        Me.hyperGalleryPPP.Location = New System.Drawing.Point(391, 87)
        Me.hyperGalleryPPP.Name = "hyperGalleryPPP"
        Me.hyperGalleryPPP.Size = New System.Drawing.Size(79, 15)
        Me.hyperGalleryPPP.TabIndex = 14
        Me.hyperGalleryPPP.TabStop = True
        Me.hyperGalleryPPP.Text = "Learn more ..."
        '
        'btnPPPGalleryDownload
        '
        Me.btnPPPGalleryDownload.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.btnPPPGalleryDownload.Location = New System.Drawing.Point(337, 121)
        Me.btnPPPGalleryDownload.Name = "btnPPPGalleryDownload"
        Me.btnPPPGalleryDownload.Size = New System.Drawing.Size(108, 25)
        Me.btnPPPGalleryDownload.TabIndex = 13
        Me.btnPPPGalleryDownload.Text = "Download now"
        Me.btnPPPGalleryDownload.UseVisualStyleBackColor = True
        '
        'numPPPGalleryMinCheckDays
        '
        Me.numPPPGalleryMinCheckDays.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.numPPPGalleryMinCheckDays.Location = New System.Drawing.Point(13, 123)
        Me.numPPPGalleryMinCheckDays.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numPPPGalleryMinCheckDays.Name = "numPPPGalleryMinCheckDays"
        Me.numPPPGalleryMinCheckDays.Size = New System.Drawing.Size(47, 23)
        Me.numPPPGalleryMinCheckDays.TabIndex = 11
        Me.numPPPGalleryMinCheckDays.Value = New Decimal(New Integer() {7, 0, 0, 0})
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Label21.Location = New System.Drawing.Point(67, 125)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(219, 15)
        Me.Label21.TabIndex = 12
        Me.Label21.Text = "Minimum period (days) between checks"
        '
        'cbPPPGalleryNotify
        '
        Me.cbPPPGalleryNotify.AutoSize = True
        Me.cbPPPGalleryNotify.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cbPPPGalleryNotify.Location = New System.Drawing.Point(13, 99)
        Me.cbPPPGalleryNotify.Name = "cbPPPGalleryNotify"
        Me.cbPPPGalleryNotify.Size = New System.Drawing.Size(320, 19)
        Me.cbPPPGalleryNotify.TabIndex = 10
        Me.cbPPPGalleryNotify.Text = "Notify when new or updated Slide Libraries are available"
        Me.cbPPPGalleryNotify.UseVisualStyleBackColor = True
        '
        'tbPPPGalleryDescription
        '
        Me.tbPPPGalleryDescription.BackColor = System.Drawing.SystemColors.Window
        Me.tbPPPGalleryDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.tbPPPGalleryDescription.Location = New System.Drawing.Point(6, 22)
        Me.tbPPPGalleryDescription.Multiline = True
        Me.tbPPPGalleryDescription.Name = "tbPPPGalleryDescription"
        Me.tbPPPGalleryDescription.ReadOnly = True
        Me.tbPPPGalleryDescription.Size = New System.Drawing.Size(464, 59)
        Me.tbPPPGalleryDescription.TabIndex = 9
        Me.tbPPPGalleryDescription.Text = "QuaveVan Slide Libraries contain thousands of common shapes, maps, and sl" &
    "ides, all updated on a regular basis. "
        '
        'gbStamps
        '
        Me.gbStamps.Controls.Add(Me.LinkStamps)
        Me.gbStamps.Controls.Add(Me.LblStampTextFormat)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp8)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp7)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp6)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp5)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp4)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp3)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp2)
        Me.gbStamps.Controls.Add(Me.BtnEditStamp1)
        Me.gbStamps.Controls.Add(Me.TextBox3)
        Me.gbStamps.Controls.Add(Me.StampText8)
        Me.gbStamps.Controls.Add(Me.StampText7)
        Me.gbStamps.Controls.Add(Me.StampText6)
        Me.gbStamps.Controls.Add(Me.StampText5)
        Me.gbStamps.Controls.Add(Me.StampText4)
        Me.gbStamps.Controls.Add(Me.StampText3)
        Me.gbStamps.Controls.Add(Me.StampText2)
        Me.gbStamps.Controls.Add(Me.StampText1)
        Me.gbStamps.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbStamps.Location = New System.Drawing.Point(3, 5838)
        Me.gbStamps.Name = "gbStamps"
        Me.gbStamps.Size = New System.Drawing.Size(491, 296)
        Me.gbStamps.TabIndex = 17
        Me.gbStamps.TabStop = False
        Me.gbStamps.Text = "Stamps"
        Me.gbStamps.Visible = False
        '
        'LinkStamps
        '
        Me.LinkStamps.AutoSize = True
        Me.LinkStamps.Location = New System.Drawing.Point(391, 87)
        Me.LinkStamps.Name = "LinkStamps"
        Me.LinkStamps.Size = New System.Drawing.Size(79, 15)
        Me.LinkStamps.TabIndex = 43
        Me.LinkStamps.TabStop = True
        Me.LinkStamps.Text = "Learn more ..."
        '
        'LblStampTextFormat
        '
        Me.LblStampTextFormat.AutoSize = True
        Me.LblStampTextFormat.Location = New System.Drawing.Point(8, 101)
        Me.LblStampTextFormat.Name = "LblStampTextFormat"
        Me.LblStampTextFormat.Size = New System.Drawing.Size(151, 15)
        Me.LblStampTextFormat.TabIndex = 42
        Me.LblStampTextFormat.Text = "Edit Stamp text and format:"
        '
        'BtnEditStamp8
        '
        Me.BtnEditStamp8.Location = New System.Drawing.Point(399, 214)
        Me.BtnEditStamp8.Name = "BtnEditStamp8"
        Me.BtnEditStamp8.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp8.TabIndex = 41
        Me.BtnEditStamp8.Tag = "8"
        Me.BtnEditStamp8.Text = "Format..."
        Me.BtnEditStamp8.UseVisualStyleBackColor = True
        '
        'BtnEditStamp7
        '
        Me.BtnEditStamp7.Location = New System.Drawing.Point(399, 185)
        Me.BtnEditStamp7.Name = "BtnEditStamp7"
        Me.BtnEditStamp7.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp7.TabIndex = 41
        Me.BtnEditStamp7.Tag = "7"
        Me.BtnEditStamp7.Text = "Format..."
        Me.BtnEditStamp7.UseVisualStyleBackColor = True
        '
        'BtnEditStamp6
        '
        Me.BtnEditStamp6.Location = New System.Drawing.Point(399, 156)
        Me.BtnEditStamp6.Name = "BtnEditStamp6"
        Me.BtnEditStamp6.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp6.TabIndex = 41
        Me.BtnEditStamp6.Tag = "6"
        Me.BtnEditStamp6.Text = "Format..."
        Me.BtnEditStamp6.UseVisualStyleBackColor = True
        '
        'BtnEditStamp5
        '
        Me.BtnEditStamp5.Location = New System.Drawing.Point(399, 127)
        Me.BtnEditStamp5.Name = "BtnEditStamp5"
        Me.BtnEditStamp5.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp5.TabIndex = 41
        Me.BtnEditStamp5.Tag = "5"
        Me.BtnEditStamp5.Text = "Format..."
        Me.BtnEditStamp5.UseVisualStyleBackColor = True
        '
        'BtnEditStamp4
        '
        Me.BtnEditStamp4.Location = New System.Drawing.Point(160, 214)
        Me.BtnEditStamp4.Name = "BtnEditStamp4"
        Me.BtnEditStamp4.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp4.TabIndex = 41
        Me.BtnEditStamp4.Tag = "4"
        Me.BtnEditStamp4.Text = "Format..."
        Me.BtnEditStamp4.UseVisualStyleBackColor = True
        '
        'BtnEditStamp3
        '
        Me.BtnEditStamp3.Location = New System.Drawing.Point(160, 185)
        Me.BtnEditStamp3.Name = "BtnEditStamp3"
        Me.BtnEditStamp3.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp3.TabIndex = 41
        Me.BtnEditStamp3.Tag = "3"
        Me.BtnEditStamp3.Text = "Format..."
        Me.BtnEditStamp3.UseVisualStyleBackColor = True
        '
        'BtnEditStamp2
        '
        Me.BtnEditStamp2.Location = New System.Drawing.Point(160, 156)
        Me.BtnEditStamp2.Name = "BtnEditStamp2"
        Me.BtnEditStamp2.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp2.TabIndex = 41
        Me.BtnEditStamp2.Tag = "2"
        Me.BtnEditStamp2.Text = "Format..."
        Me.BtnEditStamp2.UseVisualStyleBackColor = True
        '
        'BtnEditStamp1
        '
        Me.BtnEditStamp1.Location = New System.Drawing.Point(160, 127)
        Me.BtnEditStamp1.Name = "BtnEditStamp1"
        Me.BtnEditStamp1.Size = New System.Drawing.Size(67, 23)
        Me.BtnEditStamp1.TabIndex = 41
        Me.BtnEditStamp1.Tag = "1"
        Me.BtnEditStamp1.Text = "Format..."
        Me.BtnEditStamp1.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox3.Location = New System.Drawing.Point(6, 22)
        Me.TextBox3.Multiline = True
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.ReadOnly = True
        Me.TextBox3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox3.Size = New System.Drawing.Size(464, 59)
        Me.TextBox3.TabIndex = 28
        Me.TextBox3.TabStop = False
        Me.TextBox3.Text = resources.GetString("TextBox3.Text")
        '
        'StampText8
        '
        Me.StampText8.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText8.Location = New System.Drawing.Point(252, 214)
        Me.StampText8.Name = "StampText8"
        Me.StampText8.Size = New System.Drawing.Size(143, 23)
        Me.StampText8.TabIndex = 24
        Me.StampText8.TabStop = False
        Me.StampText8.Text = "To Do"
        Me.StampText8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StampText7
        '
        Me.StampText7.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText7.Location = New System.Drawing.Point(252, 185)
        Me.StampText7.Name = "StampText7"
        Me.StampText7.Size = New System.Drawing.Size(143, 23)
        Me.StampText7.TabIndex = 24
        Me.StampText7.TabStop = False
        Me.StampText7.Text = "To Do"
        Me.StampText7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StampText6
        '
        Me.StampText6.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText6.Location = New System.Drawing.Point(251, 156)
        Me.StampText6.Name = "StampText6"
        Me.StampText6.Size = New System.Drawing.Size(143, 23)
        Me.StampText6.TabIndex = 24
        Me.StampText6.TabStop = False
        Me.StampText6.Text = "To Do"
        Me.StampText6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StampText5
        '
        Me.StampText5.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText5.Location = New System.Drawing.Point(252, 127)
        Me.StampText5.Name = "StampText5"
        Me.StampText5.Size = New System.Drawing.Size(143, 23)
        Me.StampText5.TabIndex = 24
        Me.StampText5.TabStop = False
        Me.StampText5.Text = "To Do"
        Me.StampText5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StampText4
        '
        Me.StampText4.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText4.Location = New System.Drawing.Point(11, 214)
        Me.StampText4.Name = "StampText4"
        Me.StampText4.Size = New System.Drawing.Size(143, 23)
        Me.StampText4.TabIndex = 19
        Me.StampText4.TabStop = False
        Me.StampText4.Text = "To Do"
        Me.StampText4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StampText3
        '
        Me.StampText3.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText3.Location = New System.Drawing.Point(11, 185)
        Me.StampText3.Name = "StampText3"
    End Sub

End Class
