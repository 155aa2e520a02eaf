Partial Class Config
    Inherits Common.DefaultDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        ParagraphTextOptionsPanel.Controls.Add(ParagraphChangeFontItalics)
        ParagraphTextOptionsPanel.Location = New Point(32, 171)
        ParagraphTextOptionsPanel.Name = "ParagraphTextOptionsPanel"
        ParagraphTextOptionsPanel.Size = New Size(371, 25)
        ParagraphTextOptionsPanel.TabIndex = 15
        ' 
        ' ParagraphChangeFontName
        ' 
        ParagraphChangeFontName.AutoSize = True
        ParagraphChangeFontName.Location = New Point(3, 3)
        ParagraphChangeFontName.Name = "ParagraphChangeFontName"
        ParagraphChangeFontName.Size = New Size(85, 19)
        ParagraphChangeFontName.TabIndex = 0
        ParagraphChangeFontName.Text = "Font Name"
        ParagraphChangeFontName.UseVisualStyleBackColor = True
        ' 
        ' ParagraphChangeFontSize
        ' 
        ParagraphChangeFontSize.AutoSize = True
        ParagraphChangeFontSize.Location = New Point(94, 3)
        ParagraphChangeFontSize.Name = "ParagraphChangeFontSize"
        ParagraphChangeFontSize.Size = New Size(73, 19)
        ParagraphChangeFontSize.TabIndex = 0
        ParagraphChangeFontSize.Text = "Font Size"
        ParagraphChangeFontSize.UseVisualStyleBackColor = True
        ' 
        ' ParagraphChangeFontColor
        ' 
        ParagraphChangeFontColor.AutoSize = True
        ParagraphChangeFontColor.Location = New Point(173, 3)
        ParagraphChangeFontColor.Name = "ParagraphChangeFontColor"
        ParagraphChangeFontColor.Size = New Size(82, 19)
        ParagraphChangeFontColor.TabIndex = 0
        ParagraphChangeFontColor.Text = "Font Color"
        ParagraphChangeFontColor.UseVisualStyleBackColor = True
        ' 
        ' ParagraphChangeFontBold
        ' 
        ParagraphChangeFontBold.AutoSize = True
        ParagraphChangeFontBold.Location = New Point(261, 3)
        ParagraphChangeFontBold.Name = "ParagraphChangeFontBold"
        ParagraphChangeFontBold.Size = New Size(50, 19)
        ParagraphChangeFontBold.TabIndex = 0
        ParagraphChangeFontBold.Text = "Bold"
        ParagraphChangeFontBold.UseVisualStyleBackColor = True
        ' 
        ' ParagraphChangeFontItalics
        ' 
        ParagraphChangeFontItalics.AutoSize = True
        ParagraphChangeFontItalics.Location = New Point(317, 3)
        ParagraphChangeFontItalics.Name = "ParagraphChangeFontItalics"
        ParagraphChangeFontItalics.Size = New Size(51, 19)
        ParagraphChangeFontItalics.TabIndex = 0
        ParagraphChangeFontItalics.Text = "Italic"
        ParagraphChangeFontItalics.UseVisualStyleBackColor = True
        ' 
        ' TextBox8
        ' 
        TextBox8.BackColor = SystemColors.Window
        TextBox8.Cursor = Cursors.Default
        TextBox8.Location = New Point(6, 22)
        TextBox8.Multiline = True
        TextBox8.Name = "TextBox8"
        TextBox8.ReadOnly = True
        TextBox8.ScrollBars = ScrollBars.Vertical
        TextBox8.Size = New Size(464, 59)
        TextBox8.TabIndex = 10
        TextBox8.Text = resources.GetString("TextBox8.Text")
        ' 
        ' BtnSaveParagraphStyles
        ' 
        BtnSaveParagraphStyles.Font = New Font("Segoe UI", 9F)
        BtnSaveParagraphStyles.Location = New Point(10, 109)
        BtnSaveParagraphStyles.Name = "BtnSaveParagraphStyles"
        BtnSaveParagraphStyles.Size = New Size(161, 27)
        BtnSaveParagraphStyles.TabIndex = 6
        BtnSaveParagraphStyles.Text = "Save Paragraph styles ..."
        BtnSaveParagraphStyles.UseVisualStyleBackColor = True
        ' 
        ' gbTemplateLocations
        ' 
        gbTemplateLocations.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        gbTemplateLocations.Controls.Add(LinkTemplateLocations)
        gbTemplateLocations.Controls.Add(TextBox7)
        gbTemplateLocations.Controls.Add(BtnTemplateLocations)
        gbTemplateLocations.Font = New Font("Segoe UI", 9F)
        gbTemplateLocations.Location = New Point(3, 6473)
        gbTemplateLocations.Name = "gbTemplateLocations"
        gbTemplateLocations.Size = New Size(491, 296)
        gbTemplateLocations.TabIndex = 19
        gbTemplateLocations.TabStop = False
        gbTemplateLocations.Text = "Template Locations"
        gbTemplateLocations.Visible = False
        ' 
        ' LinkTemplateLocations
        ' 
        LinkTemplateLocations.AutoSize = True
        LinkTemplateLocations.Location = New Point(391, 87)
        LinkTemplateLocations.Name = "LinkTemplateLocations"
        LinkTemplateLocations.Size = New Size(79, 15)
        LinkTemplateLocations.TabIndex = 27
        LinkTemplateLocations.TabStop = True
        LinkTemplateLocations.Text = "Learn more ..."
        ' 
        ' TextBox7
        ' 
        TextBox7.BackColor = SystemColors.Window
        TextBox7.Cursor = Cursors.Default
        TextBox7.Location = New Point(6, 22)
        TextBox7.Multiline = True
        TextBox7.Name = "TextBox7"
        TextBox7.ReadOnly = True
        TextBox7.Size = New Size(464, 59)
        TextBox7.TabIndex = 10
        TextBox7.Text = "Template locations allow you to configure up to four locations where QuaveVan will look to show your list of templates when opening a new presentation."
        ' 
        ' BtnTemplateLocations
        ' 
        BtnTemplateLocations.Font = New Font("Segoe UI", 9F)
        BtnTemplateLocations.Location = New Point(11, 97)
        BtnTemplateLocations.Name = "BtnTemplateLocations"
        BtnTemplateLocations.Size = New Size(161, 27)
        BtnTemplateLocations.TabIndex = 6
        BtnTemplateLocations.Text = "Set template locations ..."
        BtnTemplateLocations.UseVisualStyleBackColor = True
        ' 
        ' OpenFileDialog1
        ' 
        OpenFileDialog1.FileName = "OpenFileDialog1"
        ' 
        ' BtnExport
        ' 
        BtnExport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnExport.Font = New Font("Segoe UI", 9F)
        BtnExport.Location = New Point(235, 454)
        BtnExport.Name = "BtnExport"
        BtnExport.Size = New Size(90, 27)
        BtnExport.TabIndex = 2
        BtnExport.Text = "Export ..."
        BtnExport.UseVisualStyleBackColor = True
        ' 
        ' BtnImport
        ' 
        BtnImport.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        BtnImport.Font = New Font("Segoe UI", 9F)
        BtnImport.Location = New Point(135, 454)
        BtnImport.Name = "BtnImport"
        BtnImport.Size = New Size(90, 27)
        BtnImport.TabIndex = 2
        BtnImport.Text = "Import ..."
        BtnImport.UseVisualStyleBackColor = True
        ' 
        ' UpgradeToEnableLink
        ' 
        UpgradeToEnableLink.AutoSize = True
        UpgradeToEnableLink.Cursor = Cursors.Hand
        UpgradeToEnableLink.Font = New Font("Segoe UI", 9F, FontStyle.Underline)
        UpgradeToEnableLink.ForeColor = Color.Blue
        UpgradeToEnableLink.Location = New Point(330, 482)
        UpgradeToEnableLink.Name = "UpgradeToEnableLink"
        UpgradeToEnableLink.Size = New Size(144, 15)
        UpgradeToEnableLink.TabIndex = 4
        UpgradeToEnableLink.Text = "Upgrade to enable feature"
        UpgradeToEnableLink.Visible = False
        ' 
        ' Config
        ' 
        AllowDrop = True
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        AutoScroll = True
        CancelButton = btnCancel
        ClientSize = New Size(693, 506)
        Controls.Add(FlowLayoutPanel1)
        Controls.Add(ListOfSettings)
        Controls.Add(btnCancel)
        Controls.Add(UpgradeToEnableLink)
        Controls.Add(btnOK)
        Controls.Add(BtnImport)
        Controls.Add(BtnExport)
        Controls.Add(btnReset)
        Font = New Font("Segoe UI", 9F)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        KeyPreview = True
        MaximizeBox = False
        MaximumSize = New Size(800, 600)
        MinimizeBox = False
        MinimumSize = New Size(560, 300)
        Name = "Config"
        StartPosition = FormStartPosition.CenterParent
        Text = "Settings"
        CType(tbLeftOffset, ComponentModel.ISupportInitialize).EndInit()
        CType(tbBottomOffset, ComponentModel.ISupportInitialize).EndInit()
        CType(tbRightOffset, ComponentModel.ISupportInitialize).EndInit()
        CType(tbTopOffset, ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        CType(numTickSize, ComponentModel.ISupportInitialize).EndInit()
        CType(numCrossSize, ComponentModel.ISupportInitialize).EndInit()
        CType(txtFirstFontSize, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRestFontSize, ComponentModel.ISupportInitialize).EndInit()
        CType(numCorpGalleryMinPeriod, ComponentModel.ISupportInitialize).EndInit()
        gbFormatTitle.ResumeLayout(False)
        gbFormatTitle.PerformLayout()
        gbDisplay.ResumeLayout(False)
        gbDisplay.PerformLayout()
        gbCorporateGallery.ResumeLayout(False)
        gbCorporateGallery.PerformLayout()
        gbFormatToolbar.ResumeLayout(False)
        gbFormatToolbar.PerformLayout()
        gbAutoFooter.ResumeLayout(False)
        GroupBox2.ResumeLayout(False)
        GroupBox2.PerformLayout()
        FlowLayoutPanelFooterPosition.ResumeLayout(False)
        FlowLayoutPanelFooterPosition.PerformLayout()
        GroupBox1.ResumeLayout(False)
        GroupBox1.PerformLayout()
        gbColorToolbar.ResumeLayout(False)
        gbColorToolbar.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        FlowLayoutPanel5.ResumeLayout(False)
        FlowLayoutPanel5.PerformLayout()
        IconFitPanel.ResumeLayout(False)
        IconFitPanel.PerformLayout()
        FlowLayoutPanel2.ResumeLayout(False)
        FlowLayoutPanel2.PerformLayout()
        FlowLayoutAccent1to6.ResumeLayout(False)
        FlowLayoutAccent1to6.PerformLayout()
        FlowLayoutAccentVariations.ResumeLayout(False)
        FlowLayoutAccentVariations.PerformLayout()
        FlowLayouttextBackgroundVariations.ResumeLayout(False)
        FlowLayouttextBackgroundVariations.PerformLayout()
        gbNoFlyZone.ResumeLayout(False)
        gbNoFlyZone.PerformLayout()
        Panel3.ResumeLayout(False)
        Panel3.PerformLayout()
        gbTicks.ResumeLayout(False)
        gbTicks.PerformLayout()
        gbLogs.ResumeLayout(False)
        gbLogs.PerformLayout()
        gbEmail.ResumeLayout(False)
        gbEmail.PerformLayout()
        gbShortcuts.ResumeLayout(False)
        gbShortcuts.PerformLayout()
        FlowLayoutPanel8.ResumeLayout(False)
        FlowLayoutPanel8.PerformLayout()
        gbAdmin.ResumeLayout(False)
        gbAdmin.PerformLayout()
        FlowLayoutPanel7.ResumeLayout(False)
        FlowLayoutPanel7.PerformLayout()
        gbStickyNotes.ResumeLayout(False)
        gbStickyNotes.PerformLayout()
        FlowLayoutPanel6.ResumeLayout(False)
        FlowLayoutPanel6.PerformLayout()
        CType(NumStickyWidth, ComponentModel.ISupportInitialize).EndInit()
        CType(numFontSize, ComponentModel.ISupportInitialize).EndInit()
        gbShapeAlignment.ResumeLayout(False)
        gbShapeAlignment.PerformLayout()
        FlowLayoutPanel4.ResumeLayout(False)
        FlowLayoutPanel4.PerformLayout()
        FlowLayoutPanel3.ResumeLayout(False)
        FlowLayoutPanel3.PerformLayout()
        gbGalleryPPP.ResumeLayout(False)
        gbGalleryPPP.PerformLayout()
        CType(numPPPGalleryMinCheckDays, ComponentModel.ISupportInitialize).EndInit()
        gbStamps.ResumeLayout(False)
        gbStamps.PerformLayout()
        FlowLayoutPanel1.ResumeLayout(False)
        gbNotifications.ResumeLayout(False)
        gbNotifications.PerformLayout()
        CType(NudNotificationShortcutRepeat, ComponentModel.ISupportInitialize).EndInit()
        CType(NudNotificationAutoCloseSecs, ComponentModel.ISupportInitialize).EndInit()
        CType(NudNotificationStopShowingAfter, ComponentModel.ISupportInitialize).EndInit()
        CType(NudNotificationMaxPerDay, ComponentModel.ISupportInitialize).EndInit()
        CType(NudNotificationMinMinsBetweenTips, ComponentModel.ISupportInitialize).EndInit()
        gbMargins.ResumeLayout(False)
        gbMargins.PerformLayout()
        CType(CustomRight, ComponentModel.ISupportInitialize).EndInit()
        CType(WideRight, ComponentModel.ISupportInitialize).EndInit()
        CType(CustomBottom, ComponentModel.ISupportInitialize).EndInit()
        CType(NarrowRight, ComponentModel.ISupportInitialize).EndInit()
        CType(WideBottom, ComponentModel.ISupportInitialize).EndInit()
        CType(CustomLeft, ComponentModel.ISupportInitialize).EndInit()
        CType(NarrowBottom, ComponentModel.ISupportInitialize).EndInit()
        CType(WideLeft, ComponentModel.ISupportInitialize).EndInit()
        CType(NormalRight, ComponentModel.ISupportInitialize).EndInit()
        CType(NarrowLeft, ComponentModel.ISupportInitialize).EndInit()
        CType(NormalBottom, ComponentModel.ISupportInitialize).EndInit()
        CType(CustomTop, ComponentModel.ISupportInitialize).EndInit()
        CType(WideTop, ComponentModel.ISupportInitialize).EndInit()
        CType(NormalLeft, ComponentModel.ISupportInitialize).EndInit()
        CType(NarrowTop, ComponentModel.ISupportInitialize).EndInit()
        CType(NormalTop, ComponentModel.ISupportInitialize).EndInit()
        gbColorDefaults.ResumeLayout(False)
        gbColorDefaults.PerformLayout()
        gbHarveyBalls.ResumeLayout(False)
        gbHarveyBalls.PerformLayout()
        gbParagraphs.ResumeLayout(False)
        gbParagraphs.PerformLayout()
        ParagraphTextOptionsPanel.ResumeLayout(False)
        ParagraphTextOptionsPanel.PerformLayout()
        gbTemplateLocations.ResumeLayout(False)
        gbTemplateLocations.PerformLayout()
        ResumeLayout(False)
        PerformLayout()

    End Sub

End Class
