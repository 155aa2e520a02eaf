Partial Class Config
    Inherits Common.DefaultDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Config))
        Me.StampText3.Size = New System.Drawing.Size(143, 23)
        Me.StampText3.TabIndex = 14
        Me.StampText3.TabStop = False
        Me.StampText3.Text = "To Do"
        Me.StampText3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StampText2
        '
        Me.StampText2.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText2.Location = New System.Drawing.Point(11, 156)
        Me.StampText2.Name = "StampText2"
        Me.StampText2.Size = New System.Drawing.Size(143, 23)
        Me.StampText2.TabIndex = 9
        Me.StampText2.TabStop = False
        Me.StampText2.Text = "To Do"
        Me.StampText2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'StampText1
        '
        Me.StampText1.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.StampText1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StampText1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StampText1.Location = New System.Drawing.Point(11, 127)
        Me.StampText1.Name = "StampText1"
        Me.StampText1.Size = New System.Drawing.Size(143, 23)
        Me.StampText1.TabIndex = 3
        Me.StampText1.TabStop = False
        Me.StampText1.Text = "To Do"
        Me.StampText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.Controls.Add(Me.gbNotifications)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbColorToolbar)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbMargins)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbDisplay)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbAutoFooter)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbColorDefaults)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbEmail)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbFormatToolbar)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbFormatTitle)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbShortcuts)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbHarveyBalls)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbNoFlyZone)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbCorporateGallery)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbParagraphs)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbGalleryPPP)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbShapeAlignment)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbStickyNotes)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbStamps)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbTicks)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbTemplateLocations)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbLogs)
        Me.FlowLayoutPanel1.Controls.Add(Me.gbAdmin)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(170, 4)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(522, 441)
        Me.FlowLayoutPanel1.TabIndex = cStickyNoteFontSize
        '
        'gbNotifications
        '
        Me.gbNotifications.Controls.Add(Me.NudNotificationShortcutRepeat)
        Me.gbNotifications.Controls.Add(Me.Label67)
        Me.gbNotifications.Controls.Add(Me.ChkNotificationShortcutKey)
        Me.gbNotifications.Controls.Add(Me.LblShowPopupNotifications)
        Me.gbNotifications.Controls.Add(Me.Label66)
        Me.gbNotifications.Controls.Add(Me.NudNotificationAutoCloseSecs)
        Me.gbNotifications.Controls.Add(Me.CbNotificationLanguage)
        Me.gbNotifications.Controls.Add(Me.NudNotificationStopShowingAfter)
        Me.gbNotifications.Controls.Add(Me.NudNotificationMaxPerDay)
        Me.gbNotifications.Controls.Add(Me.NudNotificationMinMinsBetweenTips)
        Me.gbNotifications.Controls.Add(Me.ButtonShortcutsReset)
        Me.gbNotifications.Controls.Add(Me.ButtonNotificationResetHidden)
        Me.gbNotifications.Controls.Add(Me.Label70)
        Me.gbNotifications.Controls.Add(Me.Label69)
        Me.gbNotifications.Controls.Add(Me.Label68)
        Me.gbNotifications.Controls.Add(Me.Label65)
        Me.gbNotifications.Controls.Add(Me.Label64)
        Me.gbNotifications.Controls.Add(Me.NotificationsOverview)
        Me.gbNotifications.Controls.Add(Me.ChkNotificationHintsTips)
        Me.gbNotifications.Controls.Add(Me.Label71)
        Me.gbNotifications.Controls.Add(Me.Label72)
        Me.gbNotifications.Controls.Add(Me.Label61)
        Me.gbNotifications.Controls.Add(Me.Label62)
        Me.gbNotifications.Controls.Add(Me.Label59)
        Me.gbNotifications.Controls.Add(Me.Label63)
        Me.gbNotifications.Controls.Add(Me.Label58)
        Me.gbNotifications.Location = New System.Drawing.Point(3, 3)
        Me.gbNotifications.Name = "gbNotifications"
        Me.gbNotifications.Size = New System.Drawing.Size(491, 438)
        Me.gbNotifications.TabIndex = 21
        Me.gbNotifications.TabStop = False
        Me.gbNotifications.Text = "Notifications"
        Me.gbNotifications.Visible = False
        '
        'NudNotificationShortcutRepeat
        '
        Me.NudNotificationShortcutRepeat.Location = New System.Drawing.Point(358, 136)
        Me.NudNotificationShortcutRepeat.Maximum = New Decimal(New Integer() {cNoFlyOffsetBottom, 0, 0, 0})
        Me.NudNotificationShortcutRepeat.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudNotificationShortcutRepeat.Name = "NudNotificationShortcutRepeat"
        Me.NudNotificationShortcutRepeat.Size = New System.Drawing.Size(40, 23)
        Me.NudNotificationShortcutRepeat.TabIndex = 1
        Me.NudNotificationShortcutRepeat.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(401, 140)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(85, 15)
        Me.Label67.TabIndex = 15
        Me.Label67.Text = "clicks in a day*"
        '
        'ChkNotificationShortcutKey
        '
        Me.ChkNotificationShortcutKey.AutoSize = True
        Me.ChkNotificationShortcutKey.Location = New System.Drawing.Point(26, 115)
        Me.ChkNotificationShortcutKey.Name = "ChkNotificationShortcutKey"
        Me.ChkNotificationShortcutKey.Size = New System.Drawing.Size(158, 19)
        Me.ChkNotificationShortcutKey.TabIndex = 0
        Me.ChkNotificationShortcutKey.Text = "Shortcut key suggestions"
        Me.ChkNotificationShortcutKey.UseVisualStyleBackColor = True
        '
        'LblShowPopupNotifications
        '
        Me.LblShowPopupNotifications.AutoSize = True
        Me.LblShowPopupNotifications.Location = New System.Drawing.Point(8, 90)
        Me.LblShowPopupNotifications.Name = "LblShowPopupNotifications"
        Me.LblShowPopupNotifications.Size = New System.Drawing.Size(146, 15)
        Me.LblShowPopupNotifications.TabIndex = 0
        Me.LblShowPopupNotifications.Text = "Show popup notifications:"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(52, 140)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(304, 15)
        Me.Label66.TabIndex = 0
        Me.Label66.Text = "Show shortcut key hint after repeated clicks on a button:"
        '
        'NudNotificationAutoCloseSecs
        '
        Me.NudNotificationAutoCloseSecs.Location = New System.Drawing.Point(358, 338)
        Me.NudNotificationAutoCloseSecs.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NudNotificationAutoCloseSecs.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NudNotificationAutoCloseSecs.Name = "NudNotificationAutoCloseSecs"
        Me.NudNotificationAutoCloseSecs.Size = New System.Drawing.Size(40, 23)
        Me.NudNotificationAutoCloseSecs.TabIndex = 7
        Me.NudNotificationAutoCloseSecs.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'CbNotificationLanguage
        '
        Me.CbNotificationLanguage.FormattingEnabled = True
        Me.CbNotificationLanguage.Items.AddRange(New Object() {"English", "French", "German", "Spanish", "Japanese"})
        Me.CbNotificationLanguage.Location = New System.Drawing.Point(277, 366)
        Me.CbNotificationLanguage.Name = "CbNotificationLanguage"
        Me.CbNotificationLanguage.Size = New System.Drawing.Size(121, 23)
        Me.CbNotificationLanguage.TabIndex = 8
        '
        'NudNotificationStopShowingAfter
        '
        Me.NudNotificationStopShowingAfter.Location = New System.Drawing.Point(358, 161)
        Me.NudNotificationStopShowingAfter.Maximum = New Decimal(New Integer() {cNoFlyOffsetBottom, 0, 0, 0})
        Me.NudNotificationStopShowingAfter.Name = "NudNotificationStopShowingAfter"
        Me.NudNotificationStopShowingAfter.Size = New System.Drawing.Size(40, 23)
        Me.NudNotificationStopShowingAfter.TabIndex = 2
        '
        'NudNotificationMaxPerDay
        '
        Me.NudNotificationMaxPerDay.Location = New System.Drawing.Point(358, 240)
        Me.NudNotificationMaxPerDay.Maximum = New Decimal(New Integer() {cNoFlyOffsetBottom, 0, 0, 0})
        Me.NudNotificationMaxPerDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudNotificationMaxPerDay.Name = "NudNotificationMaxPerDay"
        Me.NudNotificationMaxPerDay.Size = New System.Drawing.Size(40, 23)
        Me.NudNotificationMaxPerDay.TabIndex = 4
        Me.NudNotificationMaxPerDay.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'NudNotificationMinMinsBetweenTips
        '
        Me.NudNotificationMinMinsBetweenTips.Location = New System.Drawing.Point(358, 265)
        Me.NudNotificationMinMinsBetweenTips.Maximum = New Decimal(New Integer() {240, 0, 0, 0})
        Me.NudNotificationMinMinsBetweenTips.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NudNotificationMinMinsBetweenTips.Name = "NudNotificationMinMinsBetweenTips"
        Me.NudNotificationMinMinsBetweenTips.Size = New System.Drawing.Size(40, 23)
        Me.NudNotificationMinMinsBetweenTips.TabIndex = 5
        Me.NudNotificationMinMinsBetweenTips.Value = New Decimal(New Integer() {120, 0, 0, 0})
        '
        'ButtonShortcutsReset
        '
        Me.ButtonShortcutsReset.Location = New System.Drawing.Point(356, 186)
        Me.ButtonShortcutsReset.Name = "ButtonShortcutsReset"
        Me.ButtonShortcutsReset.Size = New System.Drawing.Size(89, 23)
        Me.ButtonShortcutsReset.TabIndex = 3
        Me.ButtonShortcutsReset.Text = "Reset"
        Me.ButtonShortcutsReset.UseVisualStyleBackColor = True
        '
        'ButtonNotificationResetHidden
        '
        Me.ButtonNotificationResetHidden.Location = New System.Drawing.Point(356, 291)
        Me.ButtonNotificationResetHidden.Name = "ButtonNotificationResetHidden"
        Me.ButtonNotificationResetHidden.Size = New System.Drawing.Size(89, 23)
        Me.ButtonNotificationResetHidden.TabIndex = 6
        Me.ButtonNotificationResetHidden.Text = "Reset"
        Me.ButtonNotificationResetHidden.UseVisualStyleBackColor = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(401, 340)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(50, 15)
        Me.Label70.TabIndex = 15
        Me.Label70.Text = "seconds"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(401, 269)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(50, 15)
        Me.Label69.TabIndex = 15
        Me.Label69.Text = "minutes"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(401, 244)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(46, 15)
        Me.Label68.TabIndex = 15
        Me.Label68.Text = "per day"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(401, 165)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(cFooterOffsetX, 15)
        Me.Label65.TabIndex = 15
        Me.Label65.Text = "clicks"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(8, 340)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(248, 15)
        Me.Label64.TabIndex = cFooterOffsetY
        Me.Label64.Text = "Automatically close popup notifications after:"
        '
        'NotificationsOverview
        '
        Me.NotificationsOverview.BackColor = System.Drawing.SystemColors.Window
        Me.NotificationsOverview.Cursor = System.Windows.Forms.Cursors.Default
        Me.NotificationsOverview.Location = New System.Drawing.Point(cStickyNoteFontSize, 22)
        Me.NotificationsOverview.MaximumSize = New System.Drawing.Size(464, 59)
        Me.NotificationsOverview.Multiline = True
        Me.NotificationsOverview.Name = "NotificationsOverview"
        Me.NotificationsOverview.ReadOnly = True
        Me.NotificationsOverview.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotificationsOverview.Size = New System.Drawing.Size(464, 59)
        Me.NotificationsOverview.TabIndex = 11
        Me.NotificationsOverview.Text = resources.GetString("NotificationsOverview.Text")
        '
        'ChkNotificationHintsTips
        '
        Me.ChkNotificationHintsTips.AutoSize = True
        Me.ChkNotificationHintsTips.Location = New System.Drawing.Point(26, 219)
        Me.ChkNotificationHintsTips.Name = "ChkNotificationHintsTips"
        Me.ChkNotificationHintsTips.Size = New System.Drawing.Size(cCrossCharacter, 19)
        Me.ChkNotificationHintsTips.TabIndex = 1
        Me.ChkNotificationHintsTips.Text = "Hints and Tips as you use selected features"
        Me.ChkNotificationHintsTips.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(52, 190)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(130, 15)
        Me.Label71.TabIndex = 0
        Me.Label71.Text = "Reset clicks for the day:"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(7, 399)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(257, 15)
        Me.Label72.TabIndex = 0
        Me.Label72.Text = "* Note: Clicks also reset when PowerPoint starts"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(8, 370)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(224, 15)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "Language to display notification content:"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(27, 295)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(258, 15)
        Me.Label62.TabIndex = 0
        Me.Label62.Text = "Reset notifications that are ""Don't show again"" :"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(52, 269)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(221, 15)
        Me.Label59.TabIndex = 0
        Me.Label59.Text = "Minimum time between successive Tips:"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(52, 165)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(274, 15)
        Me.Label63.TabIndex = 0
        Me.Label63.Text = "Stop showing if shortcut not pressed after another:"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(52, 244)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(171, 15)
        Me.Label58.TabIndex = 0
        Me.Label58.Text = "Maximum notifications shown:"
        '
        'gbMargins
        '
        Me.gbMargins.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbMargins.Controls.Add(Me.Label47)
        Me.gbMargins.Controls.Add(Me.CustomRight)
        Me.gbMargins.Controls.Add(Me.Label42)
        Me.gbMargins.Controls.Add(Me.WideRight)
        Me.gbMargins.Controls.Add(Me.Label36)
        Me.gbMargins.Controls.Add(Me.CustomBottom)
        Me.gbMargins.Controls.Add(Me.NarrowRight)
        Me.gbMargins.Controls.Add(Me.WideBottom)
        Me.gbMargins.Controls.Add(Me.Label4)
        Me.gbMargins.Controls.Add(Me.CustomLeft)
        Me.gbMargins.Controls.Add(Me.NarrowBottom)
        Me.gbMargins.Controls.Add(Me.WideLeft)
        Me.gbMargins.Controls.Add(Me.NormalRight)
        Me.gbMargins.Controls.Add(Me.Label46)
        Me.gbMargins.Controls.Add(Me.NarrowLeft)
        Me.gbMargins.Controls.Add(Me.Label41)
        Me.gbMargins.Controls.Add(Me.NormalBottom)
        Me.gbMargins.Controls.Add(Me.CustomTop)
        Me.gbMargins.Controls.Add(Me.Label34)
        Me.gbMargins.Controls.Add(Me.WideTop)
        Me.gbMargins.Controls.Add(Me.NormalLeft)
        Me.gbMargins.Controls.Add(Me.Label45)
        Me.gbMargins.Controls.Add(Me.NarrowTop)
        Me.gbMargins.Controls.Add(Me.Label40)
        Me.gbMargins.Controls.Add(Me.Label29)
        Me.gbMargins.Controls.Add(Me.Label44)
        Me.gbMargins.Controls.Add(Me.Label33)
        Me.gbMargins.Controls.Add(Me.Label39)
        Me.gbMargins.Controls.Add(Me.NormalTop)
        Me.gbMargins.Controls.Add(Me.Label43)
        Me.gbMargins.Controls.Add(Me.Label32)
        Me.gbMargins.Controls.Add(Me.Label38)
        Me.gbMargins.Controls.Add(Me.Label20)
        Me.gbMargins.Controls.Add(Me.Label31)
        Me.gbMargins.Controls.Add(Me.Label17)
        Me.gbMargins.Controls.Add(Me.NarrowTopLabel)
        Me.gbMargins.Controls.Add(Me.LinkShapeMargins)
        Me.gbMargins.Controls.Add(Me.TextBox6)
        Me.gbMargins.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbMargins.Location = New System.Drawing.Point(3, 873)
        Me.gbMargins.Name = "gbMargins"
        Me.gbMargins.Size = New System.Drawing.Size(491, 417)
        Me.gbMargins.TabIndex = 0
        Me.gbMargins.TabStop = False
        Me.gbMargins.Text = "Shape Margins"
        Me.gbMargins.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(21, 330)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(49, 15)
        Me.Label47.TabIndex = 30
        Me.Label47.Text = "Custom"
        '
        'CustomRight
        '
        Me.CustomRight.DecimalPlaces = 2
        Me.CustomRight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomRight.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomRight.Location = New System.Drawing.Point(163, 351)
        Me.CustomRight.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomRight.Name = "CustomRight"
        Me.CustomRight.ShowLength = True
        Me.CustomRight.Size = New System.Drawing.Size(70, 23)
        Me.CustomRight.TabIndex = cFooterOffsetY
        Me.CustomRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomRight.ValueInCm = 0!
        Me.CustomRight.ValueInPts = 0!
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(21, 261)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(34, 15)
        Me.Label42.TabIndex = 30
        Me.Label42.Text = "Wide"
        '
        'WideRight
        '
        Me.WideRight.DecimalPlaces = 2
        Me.WideRight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.WideRight.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.WideRight.Location = New System.Drawing.Point(163, 282)
        Me.WideRight.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.WideRight.Name = "WideRight"
        Me.WideRight.ShowLength = True
        Me.WideRight.Size = New System.Drawing.Size(70, 23)
        Me.WideRight.TabIndex = 9
        Me.WideRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.WideRight.ValueInCm = 0!
        Me.WideRight.ValueInPts = 0!
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(21, 121)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(46, 15)
        Me.Label36.TabIndex = 30
        Me.Label36.Text = "Narrow"
        '
        'CustomBottom
        '
        Me.CustomBottom.DecimalPlaces = 2
        Me.CustomBottom.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomBottom.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomBottom.Location = New System.Drawing.Point(324, 351)
        Me.CustomBottom.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomBottom.Name = "CustomBottom"
        Me.CustomBottom.ShowLength = True
        Me.CustomBottom.Size = New System.Drawing.Size(70, 23)
        Me.CustomBottom.TabIndex = 15
        Me.CustomBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomBottom.ValueInCm = 0!
        Me.CustomBottom.ValueInPts = 0!
        '
        'NarrowRight
        '
        Me.NarrowRight.DecimalPlaces = 2
        Me.NarrowRight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NarrowRight.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NarrowRight.Location = New System.Drawing.Point(163, 142)
        Me.NarrowRight.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NarrowRight.Name = "NarrowRight"
        Me.NarrowRight.ShowLength = True
        Me.NarrowRight.Size = New System.Drawing.Size(70, 23)
        Me.NarrowRight.TabIndex = 5
        Me.NarrowRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NarrowRight.ValueInCm = 0!
        Me.NarrowRight.ValueInPts = 0!
        '
        'WideBottom
        '
        Me.WideBottom.DecimalPlaces = 2
        Me.WideBottom.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.WideBottom.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.WideBottom.Location = New System.Drawing.Point(324, 282)
        Me.WideBottom.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.WideBottom.Name = "WideBottom"
        Me.WideBottom.ShowLength = True
        Me.WideBottom.Size = New System.Drawing.Size(70, 23)
        Me.WideBottom.TabIndex = 11
        Me.WideBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.WideBottom.ValueInCm = 0!
        Me.WideBottom.ValueInPts = 0!
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(21, 191)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 15)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "Normal"
        '
        'CustomLeft
        '
        Me.CustomLeft.DecimalPlaces = 2
        Me.CustomLeft.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomLeft.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomLeft.Location = New System.Drawing.Point(163, 322)
        Me.CustomLeft.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomLeft.Name = "CustomLeft"
        Me.CustomLeft.ShowLength = True
        Me.CustomLeft.Size = New System.Drawing.Size(70, 23)
        Me.CustomLeft.TabIndex = cStickyNoteFontSize
        Me.CustomLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomLeft.ValueInCm = 0!
        Me.CustomLeft.ValueInPts = 0!
        '
        'NarrowBottom
        '
        Me.NarrowBottom.DecimalPlaces = 2
        Me.NarrowBottom.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NarrowBottom.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NarrowBottom.Location = New System.Drawing.Point(324, 142)
        Me.NarrowBottom.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NarrowBottom.Name = "NarrowBottom"
        Me.NarrowBottom.ShowLength = True
        Me.NarrowBottom.Size = New System.Drawing.Size(70, 23)
        Me.NarrowBottom.TabIndex = 7
        Me.NarrowBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NarrowBottom.ValueInCm = 0!
        Me.NarrowBottom.ValueInPts = 0!
        '
        'WideLeft
        '
        Me.WideLeft.DecimalPlaces = 2
        Me.WideLeft.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.WideLeft.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.WideLeft.Location = New System.Drawing.Point(163, 253)
        Me.WideLeft.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.WideLeft.Name = "WideLeft"
        Me.WideLeft.ShowLength = True
        Me.WideLeft.Size = New System.Drawing.Size(70, 23)
        Me.WideLeft.TabIndex = 8
        Me.WideLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.WideLeft.ValueInCm = 0!
        Me.WideLeft.ValueInPts = 0!
        '
        'NormalRight
        '
        Me.NormalRight.DecimalPlaces = 2
        Me.NormalRight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NormalRight.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NormalRight.Location = New System.Drawing.Point(163, 212)
        Me.NormalRight.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NormalRight.Name = "NormalRight"
        Me.NormalRight.ShowLength = True
        Me.NormalRight.Size = New System.Drawing.Size(70, 23)
        Me.NormalRight.TabIndex = 1
        Me.NormalRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NormalRight.ValueInCm = 0!
        Me.NormalRight.ValueInPts = 0!
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(119, 353)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(38, 15)
        Me.Label46.TabIndex = 28
        Me.Label46.Text = "Right:"
        '
        'NarrowLeft
        '
        Me.NarrowLeft.DecimalPlaces = 2
        Me.NarrowLeft.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NarrowLeft.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NarrowLeft.Location = New System.Drawing.Point(163, 113)
        Me.NarrowLeft.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NarrowLeft.Name = "NarrowLeft"
        Me.NarrowLeft.ShowLength = True
        Me.NarrowLeft.Size = New System.Drawing.Size(70, 23)
        Me.NarrowLeft.TabIndex = 4
        Me.NarrowLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NarrowLeft.ValueInCm = 0!
        Me.NarrowLeft.ValueInPts = 0!
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(119, 284)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(38, 15)
        Me.Label41.TabIndex = 28
        Me.Label41.Text = "Right:"
        '
        'NormalBottom
        '
        Me.NormalBottom.DecimalPlaces = 2
        Me.NormalBottom.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NormalBottom.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NormalBottom.Location = New System.Drawing.Point(324, 212)
        Me.NormalBottom.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NormalBottom.Name = "NormalBottom"
        Me.NormalBottom.ShowLength = True
        Me.NormalBottom.Size = New System.Drawing.Size(70, 23)
        Me.NormalBottom.TabIndex = 3
        Me.NormalBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NormalBottom.ValueInCm = 0!
        Me.NormalBottom.ValueInPts = 0!
        '
        'CustomTop
        '
        Me.CustomTop.DecimalPlaces = 2
        Me.CustomTop.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomTop.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomTop.Location = New System.Drawing.Point(324, 322)
        Me.CustomTop.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomTop.Name = "CustomTop"
        Me.CustomTop.ShowLength = True
        Me.CustomTop.Size = New System.Drawing.Size(70, 23)
        Me.CustomTop.TabIndex = 14
        Me.CustomTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomTop.ValueInCm = 0!
        Me.CustomTop.ValueInPts = 0!
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(119, 144)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(38, 15)
        Me.Label34.TabIndex = 28
        Me.Label34.Text = "Right:"
        '
        'WideTop
        '
        Me.WideTop.DecimalPlaces = 2
        Me.WideTop.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.WideTop.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.WideTop.Location = New System.Drawing.Point(324, 253)
        Me.WideTop.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.WideTop.Name = "WideTop"
        Me.WideTop.ShowLength = True
        Me.WideTop.Size = New System.Drawing.Size(70, 23)
        Me.WideTop.TabIndex = 10
        Me.WideTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.WideTop.ValueInCm = 0!
        Me.WideTop.ValueInPts = 0!
        '
        'NormalLeft
        '
        Me.NormalLeft.DecimalPlaces = 2
        Me.NormalLeft.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NormalLeft.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NormalLeft.Location = New System.Drawing.Point(163, 183)
        Me.NormalLeft.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NormalLeft.Name = "NormalLeft"
        Me.NormalLeft.ShowLength = True
        Me.NormalLeft.Size = New System.Drawing.Size(70, 23)
        Me.NormalLeft.TabIndex = 0
        Me.NormalLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NormalLeft.ValueInCm = 0!
        Me.NormalLeft.ValueInPts = 0!
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(127, 324)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(30, 15)
        Me.Label45.TabIndex = 28
        Me.Label45.Text = "Left:"
        '
        'NarrowTop
        '
        Me.NarrowTop.DecimalPlaces = 2
        Me.NarrowTop.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NarrowTop.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NarrowTop.Location = New System.Drawing.Point(324, 113)
        Me.NarrowTop.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NarrowTop.Name = "NarrowTop"
        Me.NarrowTop.ShowLength = True
        Me.NarrowTop.Size = New System.Drawing.Size(70, 23)
        Me.NarrowTop.TabIndex = 6
        Me.NarrowTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NarrowTop.ValueInCm = 0!
        Me.NarrowTop.ValueInPts = 0!
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(127, cNoFlyColorRed)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(30, 15)
        Me.Label40.TabIndex = 28
        Me.Label40.Text = "Left:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(119, 214)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(38, 15)
        Me.Label29.TabIndex = 28
        Me.Label29.Text = "Right:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(268, 353)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(50, 15)
        Me.Label44.TabIndex = 28
        Me.Label44.Text = "Bottom:"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(127, 115)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(30, 15)
        Me.Label33.TabIndex = 28
        Me.Label33.Text = "Left:"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(268, 284)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(50, 15)
        Me.Label39.TabIndex = 28
        Me.Label39.Text = "Bottom:"
        '
        'NormalTop
        '
        Me.NormalTop.DecimalPlaces = 2
        Me.NormalTop.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.NormalTop.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.NormalTop.Location = New System.Drawing.Point(324, 183)
        Me.NormalTop.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.NormalTop.Name = "NormalTop"
        Me.NormalTop.ShowLength = True
        Me.NormalTop.Size = New System.Drawing.Size(70, 23)
        Me.NormalTop.TabIndex = 2
        Me.NormalTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NormalTop.ValueInCm = 0!
        Me.NormalTop.ValueInPts = 0!
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(289, 324)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(30, 15)
        Me.Label43.TabIndex = 28
        Me.Label43.Text = "Top:"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(268, 144)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(50, 15)
        Me.Label32.TabIndex = 28
        Me.Label32.Text = "Bottom:"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(289, cNoFlyColorRed)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(30, 15)
        Me.Label38.TabIndex = 28
        Me.Label38.Text = "Top:"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(127, 185)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(30, 15)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "Left:"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(289, 115)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(30, 15)
        Me.Label31.TabIndex = 28
        Me.Label31.Text = "Top:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(268, 214)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(50, 15)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "Bottom:"
        '
        'NarrowTopLabel
        '
        Me.NarrowTopLabel.AutoSize = True
        Me.NarrowTopLabel.Location = New System.Drawing.Point(289, 185)
        Me.NarrowTopLabel.Name = "NarrowTopLabel"
        Me.NarrowTopLabel.Size = New System.Drawing.Size(30, 15)
        Me.NarrowTopLabel.TabIndex = 28
        Me.NarrowTopLabel.Text = "Top:"
        '
        'LinkShapeMargins
        '
        Me.LinkShapeMargins.AutoSize = True
        Me.LinkShapeMargins.Location = New System.Drawing.Point(391, 87)
        Me.LinkShapeMargins.Name = "LinkShapeMargins"
        Me.LinkShapeMargins.Size = New System.Drawing.Size(79, 15)
        Me.LinkShapeMargins.TabIndex = 27
        Me.LinkShapeMargins.TabStop = True
        Me.LinkShapeMargins.Text = "Learn more ..."
        '
        'TextBox6
        '
        Me.TextBox6.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox6.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox6.Location = New System.Drawing.Point(6, 22)
        Me.TextBox6.Multiline = True
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.ReadOnly = True
        Me.TextBox6.Size = New System.Drawing.Size(464, 59)
        Me.TextBox6.TabIndex = 10
        Me.TextBox6.Text = resources.GetString("TextBox6.Text")
        '
        'gbColorDefaults
        '
        Me.gbColorDefaults.Controls.Add(Me.LinkColorDefaults)
        Me.gbColorDefaults.Controls.Add(Me.lblColorThemeMessage)
        Me.gbColorDefaults.Controls.Add(Me.Label37)
        Me.gbColorDefaults.Controls.Add(Me.Label35)
        Me.gbColorDefaults.Controls.Add(Me.HandDrawnColorYellow)
        Me.gbColorDefaults.Controls.Add(Me.Label28)
        Me.gbColorDefaults.Controls.Add(Me.HandDrawnColorRed)
        Me.gbColorDefaults.Controls.Add(Me.TextBox5)
        Me.gbColorDefaults.Controls.Add(Me.HandDrawnColorAmber)
        Me.gbColorDefaults.Controls.Add(Me.ColorPickerRed)
        Me.gbColorDefaults.Controls.Add(Me.ColorBoldText)
        Me.gbColorDefaults.Controls.Add(Me.HandDrawnColorGreen)
        Me.gbColorDefaults.Controls.Add(Me.ColorPickerAmber)
        Me.gbColorDefaults.Controls.Add(Me.ColorPickerGreen)
        Me.gbColorDefaults.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbColorDefaults.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbColorDefaults.Location = New System.Drawing.Point(3, 1900)
        Me.gbColorDefaults.Name = "gbColorDefaults"
        Me.gbColorDefaults.Size = New System.Drawing.Size(491, 296)
        Me.gbColorDefaults.TabIndex = 3
        Me.gbColorDefaults.TabStop = False
        Me.gbColorDefaults.Text = "Colors"
        Me.gbColorDefaults.Visible = False
        '
        'LinkColorDefaults
        '
        Me.LinkColorDefaults.AutoSize = True
        Me.LinkColorDefaults.Location = New System.Drawing.Point(391, 87)
        Me.LinkColorDefaults.Name = "LinkColorDefaults"
        Me.LinkColorDefaults.Size = New System.Drawing.Size(79, 15)
        Me.LinkColorDefaults.TabIndex = 14
        Me.LinkColorDefaults.TabStop = True
        Me.LinkColorDefaults.Text = "Learn more ..."
        '
        'lblColorThemeMessage
        '
        Me.lblColorThemeMessage.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColorThemeMessage.Location = New System.Drawing.Point(222, cStickyNoteWidth)
        Me.lblColorThemeMessage.Name = "lblColorThemeMessage"
        Me.lblColorThemeMessage.Size = New System.Drawing.Size(257, 45)
        Me.lblColorThemeMessage.TabIndex = cFooterOffsetY
        Me.lblColorThemeMessage.Text = "Note: unlike color defaults above, as the Bold Text color selected is a Theme Co" &
    "lor, the color applied will change dynamically based on each presentation's colo" &
    "r theme. "
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(42, 225)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(109, 30)
        Me.Label37.TabIndex = cStickyNoteFontSize
        Me.Label37.Text = "Color Bold Text " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Custom Font color:"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(11, 166)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(140, 15)
        Me.Label35.TabIndex = cStickyNoteFontSize
        Me.Label35.Text = "Handdrawn Circle colors:"
        '
        'HandDrawnColorYellow
        '
        Me.HandDrawnColorYellow.Image = CType(resources.GetObject("HandDrawnColorYellow.Image"), System.Drawing.Image)
        Me.HandDrawnColorYellow.Location = New System.Drawing.Point(318, 155)
        Me.HandDrawnColorYellow.Name = "HandDrawnColorYellow"
        Me.HandDrawnColorYellow.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.HandDrawnColorYellow.ShowNoFillMenu = False
        Me.HandDrawnColorYellow.ShowText = True
        Me.HandDrawnColorYellow.Size = New System.Drawing.Size(60, 52)
        Me.HandDrawnColorYellow.TabIndex = 11
        Me.HandDrawnColorYellow.Text = "Fill"
        Me.HandDrawnColorYellow.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.HandDrawnColorYellow.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HandDrawnColorYellow.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(cFirstFontSize, 109)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(127, 15)
        Me.Label28.TabIndex = cStickyNoteFontSize
        Me.Label28.Text = "Status Indicator colors:"
        '
        'HandDrawnColorRed
        '
        Me.HandDrawnColorRed.Image = CType(resources.GetObject("HandDrawnColorRed.Image"), System.Drawing.Image)
        Me.HandDrawnColorRed.Location = New System.Drawing.Point(156, 155)
        Me.HandDrawnColorRed.Name = "HandDrawnColorRed"
        Me.HandDrawnColorRed.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.HandDrawnColorRed.ShowNoFillMenu = False
        Me.HandDrawnColorRed.ShowText = True
        Me.HandDrawnColorRed.Size = New System.Drawing.Size(60, 52)
        Me.HandDrawnColorRed.TabIndex = 11
        Me.HandDrawnColorRed.Text = "Fill"
        Me.HandDrawnColorRed.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.HandDrawnColorRed.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HandDrawnColorRed.UseVisualStyleBackColor = True
        '
        'TextBox5
        '
        Me.TextBox5.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox5.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox5.Location = New System.Drawing.Point(6, 22)
        Me.TextBox5.Multiline = True
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.ReadOnly = True
        Me.TextBox5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox5.Size = New System.Drawing.Size(464, 59)
        Me.TextBox5.TabIndex = 9
        Me.TextBox5.Text = resources.GetString("TextBox5.Text")
        '
        'HandDrawnColorAmber
        '
        Me.HandDrawnColorAmber.Image = CType(resources.GetObject("HandDrawnColorAmber.Image"), System.Drawing.Image)
        Me.HandDrawnColorAmber.Location = New System.Drawing.Point(237, 155)
        Me.HandDrawnColorAmber.Name = "HandDrawnColorAmber"
        Me.HandDrawnColorAmber.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.HandDrawnColorAmber.ShowNoFillMenu = False
        Me.HandDrawnColorAmber.ShowText = True
        Me.HandDrawnColorAmber.Size = New System.Drawing.Size(60, 52)
        Me.HandDrawnColorAmber.TabIndex = 11
        Me.HandDrawnColorAmber.Text = "Fill"
        Me.HandDrawnColorAmber.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.HandDrawnColorAmber.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HandDrawnColorAmber.UseVisualStyleBackColor = True
        '
        'ColorPickerRed
        '
        Me.ColorPickerRed.Image = CType(resources.GetObject("ColorPickerRed.Image"), System.Drawing.Image)
        Me.ColorPickerRed.Location = New System.Drawing.Point(318, 94)
        Me.ColorPickerRed.Name = "ColorPickerRed"
        Me.ColorPickerRed.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorPickerRed.ShowNoFillMenu = False
        Me.ColorPickerRed.ShowText = True
        Me.ColorPickerRed.Size = New System.Drawing.Size(60, 52)
        Me.ColorPickerRed.TabIndex = 11
        Me.ColorPickerRed.Text = "Fill"
        Me.ColorPickerRed.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorPickerRed.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ColorPickerRed.UseVisualStyleBackColor = True
        '
        'ColorBoldText
        '
        Me.ColorBoldText.Image = CType(resources.GetObject("ColorBoldText.Image"), System.Drawing.Image)
        Me.ColorBoldText.Location = New System.Drawing.Point(156, cStickyNoteWidth)
        Me.ColorBoldText.Name = "ColorBoldText"
        Me.ColorBoldText.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorBoldText.ShowNoFillMenu = False
        Me.ColorBoldText.ShowText = True
        Me.ColorBoldText.Size = New System.Drawing.Size(60, 52)
        Me.ColorBoldText.TabIndex = 11
        Me.ColorBoldText.Text = "Fill"
        Me.ColorBoldText.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorBoldText.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ColorBoldText.UseVisualStyleBackColor = True
        '
        'HandDrawnColorGreen
        '
        Me.HandDrawnColorGreen.Image = CType(resources.GetObject("HandDrawnColorGreen.Image"), System.Drawing.Image)
        Me.HandDrawnColorGreen.Location = New System.Drawing.Point(397, 155)
        Me.HandDrawnColorGreen.Name = "HandDrawnColorGreen"
        Me.HandDrawnColorGreen.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.HandDrawnColorGreen.ShowNoFillMenu = False
        Me.HandDrawnColorGreen.ShowText = True
        Me.HandDrawnColorGreen.Size = New System.Drawing.Size(60, 52)
        Me.HandDrawnColorGreen.TabIndex = 11
        Me.HandDrawnColorGreen.Text = "Fill"
        Me.HandDrawnColorGreen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.HandDrawnColorGreen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HandDrawnColorGreen.UseVisualStyleBackColor = True
        '
        'ColorPickerAmber
        '
        Me.ColorPickerAmber.Image = CType(resources.GetObject("ColorPickerAmber.Image"), System.Drawing.Image)
        Me.ColorPickerAmber.Location = New System.Drawing.Point(237, 94)
        Me.ColorPickerAmber.Name = "ColorPickerAmber"
        Me.ColorPickerAmber.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorPickerAmber.ShowNoFillMenu = False
        Me.ColorPickerAmber.ShowText = True
        Me.ColorPickerAmber.Size = New System.Drawing.Size(60, 52)
        Me.ColorPickerAmber.TabIndex = 11
        Me.ColorPickerAmber.Text = "Fill"
        Me.ColorPickerAmber.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorPickerAmber.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ColorPickerAmber.UseVisualStyleBackColor = True
        '
        'ColorPickerGreen
        '
        Me.ColorPickerGreen.Image = CType(resources.GetObject("ColorPickerGreen.Image"), System.Drawing.Image)
        Me.ColorPickerGreen.Location = New System.Drawing.Point(156, 94)
        Me.ColorPickerGreen.Name = "ColorPickerGreen"
        Me.ColorPickerGreen.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorPickerGreen.ShowNoFillMenu = False
        Me.ColorPickerGreen.ShowText = True
        Me.ColorPickerGreen.Size = New System.Drawing.Size(60, 52)
        Me.ColorPickerGreen.TabIndex = 11
        Me.ColorPickerGreen.Text = "Fill"
        Me.ColorPickerGreen.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorPickerGreen.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ColorPickerGreen.UseVisualStyleBackColor = True
        '
        'gbHarveyBalls
        '
        Me.gbHarveyBalls.Controls.Add(Me.Label27)
        Me.gbHarveyBalls.Controls.Add(Me.TextBox4)
        Me.gbHarveyBalls.Controls.Add(Me.HarveyBallColorPicker)
        Me.gbHarveyBalls.Controls.Add(Me.LinkHarveyBall)
        Me.gbHarveyBalls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.gbHarveyBalls.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbHarveyBalls.Location = New System.Drawing.Point(3, 3467)
        Me.gbHarveyBalls.Name = "gbHarveyBalls"
        Me.gbHarveyBalls.Size = New System.Drawing.Size(491, 296)
        Me.gbHarveyBalls.TabIndex = 9
        Me.gbHarveyBalls.TabStop = False
        Me.gbHarveyBalls.Text = "Harvey Balls"
        Me.gbHarveyBalls.Visible = False
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(9, 169)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(158, 15)
        Me.Label27.TabIndex = cStickyNoteFontSize
        Me.Label27.Text = "Default Harvey Ball Fill color:"
        '
        'TextBox4
        '
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextBox4.Location = New System.Drawing.Point(6, 22)
        Me.TextBox4.Multiline = True
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.ReadOnly = True
        Me.TextBox4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox4.Size = New System.Drawing.Size(464, 59)
        Me.TextBox4.TabIndex = 9
        Me.TextBox4.Text = resources.GetString("TextBox4.Text")
        '
        'HarveyBallColorPicker
        '
        Me.HarveyBallColorPicker.Image = CType(resources.GetObject("HarveyBallColorPicker.Image"), System.Drawing.Image)
        Me.HarveyBallColorPicker.Location = New System.Drawing.Point(187, 156)
        Me.HarveyBallColorPicker.Name = "HarveyBallColorPicker"
        Me.HarveyBallColorPicker.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.HarveyBallColorPicker.ShowNoFillMenu = False
        Me.HarveyBallColorPicker.ShowText = True
        Me.HarveyBallColorPicker.Size = New System.Drawing.Size(60, 52)
        Me.HarveyBallColorPicker.TabIndex = 11
        Me.HarveyBallColorPicker.Text = "Fill"
        Me.HarveyBallColorPicker.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.HarveyBallColorPicker.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.HarveyBallColorPicker.UseVisualStyleBackColor = True
        '
        'LinkHarveyBall
        '
        Me.LinkHarveyBall.AutoSize = True
        Me.LinkHarveyBall.Location = New System.Drawing.Point(391, 87)
        Me.LinkHarveyBall.Name = "LinkHarveyBall"
        Me.LinkHarveyBall.Size = New System.Drawing.Size(79, 15)
        Me.LinkHarveyBall.TabIndex = 10
        Me.LinkHarveyBall.TabStop = True
        Me.LinkHarveyBall.Text = "Learn more ..."
        '
        'gbParagraphs
        '
        Me.gbParagraphs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbParagraphs.Controls.Add(Me.Label57)
        Me.gbParagraphs.Controls.Add(Me.ParagraphTextOptionsPanel)
        Me.gbParagraphs.Controls.Add(Me.LinkParagraphs)
        Me.gbParagraphs.Controls.Add(Me.TextBox2)
        Me.gbParagraphs.Controls.Add(Me.TextBox8)
        Me.gbParagraphs.Controls.Add(Me.chkApplyBulletsToIndents)
        Me.gbParagraphs.Controls.Add(Me.chkRemindBulletShortcuts)
        Me.gbParagraphs.Controls.Add(Me.BtnSaveParagraphStyles)
        Me.gbParagraphs.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.gbParagraphs.Location = New System.Drawing.Point(3, 4437)
        Me.gbParagraphs.Name = "gbParagraphs"
        Me.gbParagraphs.Size = New System.Drawing.Size(491, 349)
        Me.gbParagraphs.TabIndex = cStickyNoteFontSize
        Me.gbParagraphs.TabStop = False
        Me.gbParagraphs.Text = "Paragraph Styles"
        Me.gbParagraphs.Visible = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(8, 151)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(295, 15)
        Me.Label57.TabIndex = 16
        Me.Label57.Text = "Text attributes to change when setting paragraph style:"
        '
        'ParagraphTextOptionsPanel
        '
        Me.ParagraphTextOptionsPanel.AutoSize = True
        Me.ParagraphTextOptionsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ParagraphTextOptionsPanel.Controls.Add(Me.ParagraphChangeFontName)
        Me.ParagraphTextOptionsPanel.Controls.Add(Me.ParagraphChangeFontSize)
        Me.ParagraphTextOptionsPanel.Controls.Add(Me.ParagraphChangeFontColor)
        Me.ParagraphTextOptionsPanel.Controls.Add(Me.ParagraphChangeFontBold)
    End Sub
End Class
