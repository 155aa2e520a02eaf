<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Class ConfigFilter
    Inherits QuaveVan.Common.DefaultDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigFilter))
        Me.ChkGeneralSettings = New System.Windows.Forms.CheckBox()
        Me.ChkColorToolbar = New System.Windows.Forms.CheckBox()
        Me.ChkFormatToolbar = New System.Windows.Forms.CheckBox()
        Me.ChkNoFlyZone = New System.Windows.Forms.CheckBox()
        Me.ChkTemplateLocations = New System.Windows.Forms.CheckBox()
        Me.ChkMargins = New System.Windows.Forms.CheckBox()
        Me.ChkParagraphStyles = New System.Windows.Forms.CheckBox()
        Me.ChkStampStyles = New System.Windows.Forms.CheckBox()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.LblIntro = New System.Windows.Forms.Label()
        Me.ChkAutoFooter = New System.Windows.Forms.CheckBox()
        Me.ChkEmail = New System.Windows.Forms.CheckBox()
        Me.ChkFormatTitle = New System.Windows.Forms.CheckBox()
        Me.ChkSlideLibrary = New System.Windows.Forms.CheckBox()
        Me.ChkKeyboardShortcutSettings = New System.Windows.Forms.CheckBox()
        Me.ChkShapeAlignment = New System.Windows.Forms.CheckBox()
        Me.ChkStickyNotes = New System.Windows.Forms.CheckBox()
        Me.ChkTickCross = New System.Windows.Forms.CheckBox()
        Me.ChkColoredShapes = New System.Windows.Forms.CheckBox()
        Me.ChkSelectAll = New System.Windows.Forms.CheckBox()
        Me.ChkKeyboardShortcutMapping = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ChkSaveResetDefaults = New System.Windows.Forms.CheckBox()
        Me.ChkColortoolbarThemeStdColors = New System.Windows.Forms.CheckBox()
        Me.ChkColorToolbarCustomColors = New System.Windows.Forms.CheckBox()
        Me.RbUserDefinedAppend = New System.Windows.Forms.RadioButton()
        Me.RbUserDefinedReplace = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LblHeadingTitle = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ChkProofing = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkGeneralSettings
        '
        Me.ChkGeneralSettings.AutoSize = True
        Me.ChkGeneralSettings.Location = New System.Drawing.Point(3, 3)
        Me.ChkGeneralSettings.Name = "ChkGeneralSettings"
        Me.ChkGeneralSettings.Size = New System.Drawing.Size(111, 17)
        Me.ChkGeneralSettings.TabIndex = 0
        Me.ChkGeneralSettings.Tag = ""
        Me.ChkGeneralSettings.Text = "General Settings"
        Me.ToolTip1.SetToolTip(Me.ChkGeneralSettings, "Settings from General tab")
        Me.ChkGeneralSettings.UseVisualStyleBackColor = True
        '
        'ChkColorToolbar
        '
        Me.ChkColorToolbar.AutoSize = True
        Me.ChkColorToolbar.Location = New System.Drawing.Point(3, 72)
        Me.ChkColorToolbar.Name = "ChkColorToolbar"
        Me.ChkColorToolbar.Size = New System.Drawing.Size(141, 17)
        Me.ChkColorToolbar.TabIndex = 0
        Me.ChkColorToolbar.Text = "Color Toolbar Settings"
        Me.ToolTip1.SetToolTip(Me.ChkColorToolbar, "Color toolbar settings, including size, show standard colors, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "show theme colors, bu" & _
        "t not the actual palette colors")
        Me.ChkColorToolbar.UseVisualStyleBackColor = True
        '
        'ChkFormatToolbar
        '
        Me.ChkFormatToolbar.AutoSize = True
        Me.ChkFormatToolbar.Location = New System.Drawing.Point(198, 3)
        Me.ChkFormatToolbar.Name = "ChkFormatToolbar"
        Me.ChkFormatToolbar.Size = New System.Drawing.Size(104, 17)
        Me.ChkFormatToolbar.TabIndex = 0
        Me.ChkFormatToolbar.Text = "Format Toolbar"
        Me.ToolTip1.SetToolTip(Me.ChkFormatToolbar, "Layout and settings for Format toolbar, including group order and which buttons ar" & _
        "e hidden")
        Me.ChkFormatToolbar.UseVisualStyleBackColor = True
        '
        'ChkNoFlyZone
        '
        Me.ChkNoFlyZone.AutoSize = True
        Me.ChkNoFlyZone.Location = New System.Drawing.Point(198, 95)
        Me.ChkNoFlyZone.Name = "ChkNoFlyZone"
        Me.ChkNoFlyZone.Size = New System.Drawing.Size(87, 17)
        Me.ChkNoFlyZone.TabIndex = 0
        Me.ChkNoFlyZone.Text = "No Fly Zone"
        Me.ToolTip1.SetToolTip(Me.ChkNoFlyZone, "Settings from the No Fly Zone tab")
        Me.ChkNoFlyZone.UseVisualStyleBackColor = True
        '
        'ChkTemplateLocations
        '
        Me.ChkTemplateLocations.AutoSize = True
        Me.ChkTemplateLocations.Location = New System.Drawing.Point(380, 95)
        Me.ChkTemplateLocations.Name = "ChkTemplateLocations"
        Me.ChkTemplateLocations.Size = New System.Drawing.Size(124, 17)
        Me.ChkTemplateLocations.TabIndex = 0
        Me.ChkTemplateLocations.Text = "Template Locations"
        Me.ToolTip1.SetToolTip(Me.ChkTemplateLocations, "Location of templates")
        Me.ChkTemplateLocations.UseVisualStyleBackColor = True
        '
        'ChkMargins
        '
        Me.ChkMargins.AutoSize = True
        Me.ChkMargins.Location = New System.Drawing.Point(380, 3)
        Me.ChkMargins.Name = "ChkMargins"
        Me.ChkMargins.Size = New System.Drawing.Size(103, 17)
        Me.ChkMargins.TabIndex = 0
        Me.ChkMargins.Text = "Shape Margins"
        Me.ToolTip1.SetToolTip(Me.ChkMargins, "Settings for Narrow, Normal, Wide to change a Shape's Margins")
        Me.ChkMargins.UseVisualStyleBackColor = True
        '
        'ChkParagraphStyles
        '
        Me.ChkParagraphStyles.AutoSize = True
        Me.ChkParagraphStyles.Location = New System.Drawing.Point(198, 118)
        Me.ChkParagraphStyles.Name = "ChkParagraphStyles"
        Me.ChkParagraphStyles.Size = New System.Drawing.Size(111, 17)
        Me.ChkParagraphStyles.TabIndex = 0
        Me.ChkParagraphStyles.Text = "Paragraph Styles"
        Me.ToolTip1.SetToolTip(Me.ChkParagraphStyles, "The currently saved paragraph styles")
        Me.ChkParagraphStyles.UseVisualStyleBackColor = True
        '
        'ChkStampStyles
        '
        Me.ChkStampStyles.AutoSize = True
        Me.ChkStampStyles.Location = New System.Drawing.Point(380, 49)
        Me.ChkStampStyles.Name = "ChkStampStyles"
        Me.ChkStampStyles.Size = New System.Drawing.Size(90, 17)
        Me.ChkStampStyles.TabIndex = 0
        Me.ChkStampStyles.Text = "Stamp Styles"
        Me.ToolTip1.SetToolTip(Me.ChkStampStyles, "Stamp styles, positioning, color and text")
        Me.ChkStampStyles.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.Location = New System.Drawing.Point(451, 298)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 1
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(532, 298)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 1
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'LblIntro
        '
        Me.LblIntro.AutoSize = True
        Me.LblIntro.Location = New System.Drawing.Point(23, 54)
        Me.LblIntro.Name = "LblIntro"
        Me.LblIntro.Size = New System.Drawing.Size(40, 13)
        Me.LblIntro.TabIndex = 2
        Me.LblIntro.Text = "Label1"
        '
        'ChkAutoFooter
        '
        Me.ChkAutoFooter.AutoSize = True
        Me.ChkAutoFooter.Location = New System.Drawing.Point(3, 26)
        Me.ChkAutoFooter.Name = "ChkAutoFooter"
        Me.ChkAutoFooter.Size = New System.Drawing.Size(88, 17)
        Me.ChkAutoFooter.TabIndex = 0
        Me.ChkAutoFooter.Tag = ""
        Me.ChkAutoFooter.Text = "Auto Footer"
        Me.ToolTip1.SetToolTip(Me.ChkAutoFooter, "Settings from Auto Footer tab")
        Me.ChkAutoFooter.UseVisualStyleBackColor = True
        '
        'ChkEmail
        '
        Me.ChkEmail.AutoSize = True
        Me.ChkEmail.Location = New System.Drawing.Point(3, 164)
        Me.ChkEmail.Name = "ChkEmail"
        Me.ChkEmail.Size = New System.Drawing.Size(53, 17)
        Me.ChkEmail.TabIndex = 0
        Me.ChkEmail.Text = "Email"
        Me.ToolTip1.SetToolTip(Me.ChkEmail, "Settings from the Email tab")
        Me.ChkEmail.UseVisualStyleBackColor = True
        '
        'ChkFormatTitle
        '
        Me.ChkFormatTitle.AutoSize = True
        Me.ChkFormatTitle.Location = New System.Drawing.Point(198, 26)
        Me.ChkFormatTitle.Name = "ChkFormatTitle"
        Me.ChkFormatTitle.Size = New System.Drawing.Size(87, 17)
        Me.ChkFormatTitle.TabIndex = 0
        Me.ChkFormatTitle.Text = "Format Title"
        Me.ToolTip1.SetToolTip(Me.ChkFormatTitle, "Settings from Format Title tab")
        Me.ChkFormatTitle.UseVisualStyleBackColor = True
        '
        'ChkSlideLibrary
        '
        Me.ChkSlideLibrary.AutoSize = True
        Me.ChkSlideLibrary.Location = New System.Drawing.Point(380, 26)
        Me.ChkSlideLibrary.Name = "ChkSlideLibrary"
        Me.ChkSlideLibrary.Size = New System.Drawing.Size(133, 17)
        Me.ChkSlideLibrary.TabIndex = 0
        Me.ChkSlideLibrary.Text = "Slide Library Settings"
        Me.ToolTip1.SetToolTip(Me.ChkSlideLibrary, "Slide Library locations and sync")
        Me.ChkSlideLibrary.UseVisualStyleBackColor = True
        '
        'ChkKeyboardShortcutSettings
        '
        Me.ChkKeyboardShortcutSettings.AutoSize = True
        Me.ChkKeyboardShortcutSettings.Location = New System.Drawing.Point(198, 49)
        Me.ChkKeyboardShortcutSettings.Name = "ChkKeyboardShortcutSettings"
        Me.ChkKeyboardShortcutSettings.Size = New System.Drawing.Size(166, 17)
        Me.ChkKeyboardShortcutSettings.TabIndex = 0
        Me.ChkKeyboardShortcutSettings.Text = "Keyboard Shortcut Settings"
        Me.ToolTip1.SetToolTip(Me.ChkKeyboardShortcutSettings, "Settings for shortcuts (enabled, etc), but not the actual mappings")
        Me.ChkKeyboardShortcutSettings.UseVisualStyleBackColor = True
        '
        'ChkShapeAlignment
        '
        Me.ChkShapeAlignment.AutoSize = True
        Me.ChkShapeAlignment.Location = New System.Drawing.Point(198, 164)
        Me.ChkShapeAlignment.Name = "ChkShapeAlignment"
        Me.ChkShapeAlignment.Size = New System.Drawing.Size(114, 17)
        Me.ChkShapeAlignment.TabIndex = 0
        Me.ChkShapeAlignment.Text = "Shape Alignment"
        Me.ToolTip1.SetToolTip(Me.ChkShapeAlignment, "Align to first selected shape")
        Me.ChkShapeAlignment.UseVisualStyleBackColor = True
        '
        'ChkStickyNotes
        '
        Me.ChkStickyNotes.AutoSize = True
        Me.ChkStickyNotes.Location = New System.Drawing.Point(380, 72)
        Me.ChkStickyNotes.Name = "ChkStickyNotes"
        Me.ChkStickyNotes.Size = New System.Drawing.Size(88, 17)
        Me.ChkStickyNotes.TabIndex = 0
        Me.ChkStickyNotes.Text = "Sticky Notes"
        Me.ToolTip1.SetToolTip(Me.ChkStickyNotes, "Colors and layout for sticky notes")
        Me.ChkStickyNotes.UseVisualStyleBackColor = True
        '
        'ChkTickCross
        '
        Me.ChkTickCross.AutoSize = True
        Me.ChkTickCross.Location = New System.Drawing.Point(380, 118)
        Me.ChkTickCross.Name = "ChkTickCross"
        Me.ChkTickCross.Size = New System.Drawing.Size(77, 17)
        Me.ChkTickCross.TabIndex = 0
        Me.ChkTickCross.Text = "Tick Cross"
        Me.ToolTip1.SetToolTip(Me.ChkTickCross, "Colors and icon for ticks and crosses")
        Me.ChkTickCross.UseVisualStyleBackColor = True
        '
        'ChkColoredShapes
        '
        Me.ChkColoredShapes.AutoSize = True
        Me.ChkColoredShapes.Location = New System.Drawing.Point(3, 49)
        Me.ChkColoredShapes.Name = "ChkColoredShapes"
        Me.ChkColoredShapes.Size = New System.Drawing.Size(140, 17)
        Me.ChkColoredShapes.TabIndex = 0
        Me.ChkColoredShapes.Tag = ""
        Me.ChkColoredShapes.Text = "Shape Colors Defaults"
        Me.ToolTip1.SetToolTip(Me.ChkColoredShapes, "Colors for Status indicators, Handdrawn Circles and Harvey Balls")
        Me.ChkColoredShapes.UseVisualStyleBackColor = True
        '
        'ChkSelectAll
        '
        Me.ChkSelectAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ChkSelectAll.AutoSize = True
        Me.ChkSelectAll.Location = New System.Drawing.Point(26, 302)
        Me.ChkSelectAll.Name = "ChkSelectAll"
        Me.ChkSelectAll.Size = New System.Drawing.Size(71, 17)
        Me.ChkSelectAll.TabIndex = 0
        Me.ChkSelectAll.Text = "Select all"
        Me.ToolTip1.SetToolTip(Me.ChkSelectAll, "Select or unselect all")
        Me.ChkSelectAll.UseVisualStyleBackColor = True
        '
        'ChkKeyboardShortcutMapping
        '
        Me.ChkKeyboardShortcutMapping.AutoSize = True
        Me.ChkKeyboardShortcutMapping.Location = New System.Drawing.Point(198, 72)
        Me.ChkKeyboardShortcutMapping.Name = "ChkKeyboardShortcutMapping"
        Me.ChkKeyboardShortcutMapping.Size = New System.Drawing.Size(176, 17)
        Me.ChkKeyboardShortcutMapping.TabIndex = 0
        Me.ChkKeyboardShortcutMapping.Text = "Keyboard Shortcut Mappings"
        Me.ToolTip1.SetToolTip(Me.ChkKeyboardShortcutMapping, "Keyboard Shortcut mappings")
        Me.ChkKeyboardShortcutMapping.UseVisualStyleBackColor = True
        '
        'ChkSaveResetDefaults
        '
        Me.ChkSaveResetDefaults.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ChkSaveResetDefaults.AutoSize = True
        Me.ChkSaveResetDefaults.Location = New System.Drawing.Point(236, 302)
        Me.ChkSaveResetDefaults.Name = "ChkSaveResetDefaults"
        Me.ChkSaveResetDefaults.Size = New System.Drawing.Size(209, 17)
        Me.ChkSaveResetDefaults.TabIndex = 0
        Me.ChkSaveResetDefaults.Text = "Save as Reset Default configuration" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.ToolTip1.SetToolTip(Me.ChkSaveResetDefaults, "Save resulting settings as your " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "default point for a future Reset")
        Me.ChkSaveResetDefaults.UseVisualStyleBackColor = True
        '
        'ChkColortoolbarThemeStdColors
        '
        Me.ChkColortoolbarThemeStdColors.AutoSize = True
        Me.ChkColortoolbarThemeStdColors.Location = New System.Drawing.Point(23, 95)
        Me.ChkColortoolbarThemeStdColors.Margin = New System.Windows.Forms.Padding(23, 3, 3, 3)
        Me.ChkColortoolbarThemeStdColors.Name = "ChkColortoolbarThemeStdColors"
        Me.ChkColortoolbarThemeStdColors.Size = New System.Drawing.Size(169, 17)
        Me.ChkColortoolbarThemeStdColors.TabIndex = 0
        Me.ChkColortoolbarThemeStdColors.Text = "Theme and Standard Colors"
        Me.ToolTip1.SetToolTip(Me.ChkColortoolbarThemeStdColors, "Update just the Standard and Theme colors. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This doesn't change any user defined colors," & _
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "but Color Palette will become locked to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "preserve the imported color palett" & _
        "e.")
        Me.ChkColortoolbarThemeStdColors.UseVisualStyleBackColor = True
        '
        'ChkColorToolbarCustomColors
        '
        Me.ChkColorToolbarCustomColors.AutoSize = True
        Me.ChkColorToolbarCustomColors.Location = New System.Drawing.Point(23, 118)
        Me.ChkColorToolbarCustomColors.Margin = New System.Windows.Forms.Padding(23, 3, 3, 3)
        Me.ChkColorToolbarCustomColors.Name = "ChkColorToolbarCustomColors"
        Me.ChkColorToolbarCustomColors.Size = New System.Drawing.Size(129, 17)
        Me.ChkColorToolbarCustomColors.TabIndex = 0
        Me.ChkColorToolbarCustomColors.Text = "User Defined Colors"
        Me.ToolTip1.SetToolTip(Me.ChkColorToolbarCustomColors, "Update just the User Defined colors. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This doesn't change any other theme colors." &
        Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.ChkColorToolbarCustomColors.UseVisualStyleBackColor = True
        '
        'RbUserDefinedAppend
        '
        Me.RbUserDefinedAppend.AutoSize = True
        Me.RbUserDefinedAppend.Location = New System.Drawing.Point(74, 3)
        Me.RbUserDefinedAppend.Name = "RbUserDefinedAppend"
        Me.RbUserDefinedAppend.Size = New System.Drawing.Size(66, 17)
        Me.RbUserDefinedAppend.TabIndex = 1
        Me.RbUserDefinedAppend.TabStop = True
        Me.RbUserDefinedAppend.Text = "Append"
        Me.ToolTip1.SetToolTip(Me.RbUserDefinedAppend, "Merges User Defined colors into the existing palette")
        Me.RbUserDefinedAppend.UseVisualStyleBackColor = True
        '
        'RbUserDefinedReplace
        '
        Me.RbUserDefinedReplace.AutoSize = True
        Me.RbUserDefinedReplace.Checked = True
        Me.RbUserDefinedReplace.Location = New System.Drawing.Point(3, 3)
        Me.RbUserDefinedReplace.Name = "RbUserDefinedReplace"
        Me.RbUserDefinedReplace.Size = New System.Drawing.Size(65, 17)
        Me.RbUserDefinedReplace.TabIndex = 0
        Me.RbUserDefinedReplace.TabStop = True
        Me.RbUserDefinedReplace.Text = "Replace"
        Me.ToolTip1.SetToolTip(Me.RbUserDefinedReplace, "Replaces User Defined Colors on the color palette")
        Me.RbUserDefinedReplace.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(566, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'LblHeadingTitle
        '
        Me.LblHeadingTitle.AutoSize = True
        Me.LblHeadingTitle.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.LblHeadingTitle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LblHeadingTitle.Location = New System.Drawing.Point(23, 20)
        Me.LblHeadingTitle.Name = "LblHeadingTitle"
        Me.LblHeadingTitle.Size = New System.Drawing.Size(61, 21)
        Me.LblHeadingTitle.TabIndex = 7
        Me.LblHeadingTitle.Text = "<Title>"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkGeneralSettings)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkAutoFooter)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkColoredShapes)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkColorToolbar)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkColortoolbarThemeStdColors)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkColorToolbarCustomColors)
        Me.FlowLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkEmail)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkFormatToolbar)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkFormatTitle)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkKeyboardShortcutSettings)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkKeyboardShortcutMapping)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkNoFlyZone)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkParagraphStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkProofing)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkShapeAlignment)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkMargins)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkSlideLibrary)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkStampStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkStickyNotes)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkTemplateLocations)
        Me.FlowLayoutPanel1.Controls.Add(Me.ChkTickCross)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(24, 85)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(583, 196)
        Me.FlowLayoutPanel1.TabIndex = 8
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.RbUserDefinedReplace)
        Me.FlowLayoutPanel2.Controls.Add(Me.RbUserDefinedAppend)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(40, 138)
        Me.FlowLayoutPanel2.Margin = New System.Windows.Forms.Padding(40, 0, 3, 0)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(143, 23)
        Me.FlowLayoutPanel2.TabIndex = 1
        '
        'ChkProofing
        '
        Me.ChkProofing.AutoSize = True
        Me.ChkProofing.Location = New System.Drawing.Point(198, 141)
        Me.ChkProofing.Name = "ChkProofing"
        Me.ChkProofing.Size = New System.Drawing.Size(116, 17)
        Me.ChkProofing.TabIndex = 0
        Me.ChkProofing.Text = "Proofing Settings"
        Me.ChkProofing.UseVisualStyleBackColor = True
        '
        'ConfigFilter
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(620, 335)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.LblHeadingTitle)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LblIntro)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.ChkSaveResetDefaults)
        Me.Controls.Add(Me.ChkSelectAll)
        Me.Name = "ConfigFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ChkGeneralSettings As System.Windows.Forms.CheckBox
    Private WithEvents ChkColorToolbar As System.Windows.Forms.CheckBox
    Private WithEvents ChkFormatToolbar As System.Windows.Forms.CheckBox
    Private WithEvents ChkNoFlyZone As System.Windows.Forms.CheckBox
    Private WithEvents ChkTemplateLocations As System.Windows.Forms.CheckBox
    Private WithEvents ChkMargins As System.Windows.Forms.CheckBox
    Private WithEvents ChkParagraphStyles As System.Windows.Forms.CheckBox
    Private WithEvents ChkStampStyles As System.Windows.Forms.CheckBox
    Private WithEvents BtnOK As System.Windows.Forms.Button
    Private WithEvents BtnCancel As System.Windows.Forms.Button
    Private WithEvents LblIntro As System.Windows.Forms.Label
    Private WithEvents ChkAutoFooter As System.Windows.Forms.CheckBox
    Private WithEvents ChkEmail As System.Windows.Forms.CheckBox
    Private WithEvents ChkFormatTitle As System.Windows.Forms.CheckBox
    Private WithEvents ChkSlideLibrary As System.Windows.Forms.CheckBox
    Private WithEvents ChkKeyboardShortcutSettings As System.Windows.Forms.CheckBox
    Private WithEvents ChkShapeAlignment As System.Windows.Forms.CheckBox
    Private WithEvents ChkStickyNotes As System.Windows.Forms.CheckBox
    Private WithEvents ChkTickCross As System.Windows.Forms.CheckBox
    Private WithEvents ChkColoredShapes As System.Windows.Forms.CheckBox
    Private WithEvents ChkSelectAll As System.Windows.Forms.CheckBox
    Private WithEvents ChkKeyboardShortcutMapping As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents ChkSaveResetDefaults As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LblHeadingTitle As System.Windows.Forms.Label
    Private WithEvents ChkColortoolbarThemeStdColors As System.Windows.Forms.CheckBox
    Private WithEvents ChkColorToolbarCustomColors As System.Windows.Forms.CheckBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RbUserDefinedReplace As System.Windows.Forms.RadioButton
    Friend WithEvents RbUserDefinedAppend As System.Windows.Forms.RadioButton
    Private WithEvents ChkProofing As System.Windows.Forms.CheckBox

End Class
