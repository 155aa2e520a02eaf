Imports System.ComponentModel

Namespace Features
Partial Class PaintFormat
    Inherits QuaveVan.Common.DefaultDialog


    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer = Nothing

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PaintFormat))
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkPosition = New System.Windows.Forms.CheckBox()
        Me.chkSize = New System.Windows.Forms.CheckBox()
        Me.chkLine = New System.Windows.Forms.CheckBox()
        Me.chkFill = New System.Windows.Forms.CheckBox()
        Me.chkTextbox = New System.Windows.Forms.CheckBox()
        Me.chkTable = New System.Windows.Forms.CheckBox()
        Me.chkSelectAll = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.linkLearnMore = New System.Windows.Forms.LinkLabel()
        Me.chkLineEndArrow = New System.Windows.Forms.CheckBox()
        Me.chkLineBeginArrow = New System.Windows.Forms.CheckBox()
        Me.chkLineDashType = New System.Windows.Forms.CheckBox()
        Me.chkLineTransparency = New System.Windows.Forms.CheckBox()
        Me.chkTableRowHeight = New System.Windows.Forms.CheckBox()
        Me.chkTableColumnWidth = New System.Windows.Forms.CheckBox()
        Me.chkTextboxWrappings = New System.Windows.Forms.CheckBox()
        Me.chkTextboxMargins = New System.Windows.Forms.CheckBox()
        Me.chkTextboxTextDirection = New System.Windows.Forms.CheckBox()
        Me.chkTextboxVertAlign = New System.Windows.Forms.CheckBox()
        Me.chkFillTransparency = New System.Windows.Forms.CheckBox()
        Me.chkFillColor = New System.Windows.Forms.CheckBox()
        Me.chkFillSolidPattern = New System.Windows.Forms.CheckBox()
        Me.chkLineWidth = New System.Windows.Forms.CheckBox()
        Me.chkLineColor = New System.Windows.Forms.CheckBox()
        Me.chkSizeRotation = New System.Windows.Forms.CheckBox()
        Me.chkSizeWidth = New System.Windows.Forms.CheckBox()
        Me.chkSizeHeight = New System.Windows.Forms.CheckBox()
        Me.chkPositionHorizontal = New System.Windows.Forms.CheckBox()
        Me.chkPositionVertical = New System.Windows.Forms.CheckBox()
        Me.RememberSettings = New System.Windows.Forms.CheckBox()
        Me.chkTextboxParagraphFormat = New System.Windows.Forms.CheckBox()
        Me.chkTextboxFont = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblTableTip = New System.Windows.Forms.Label()
        Me.LineControl7 = New QuaveVan.LineControl()
        Me.LineControl6 = New QuaveVan.LineControl()
        Me.LineControl5 = New QuaveVan.LineControl()
        Me.LineControl4 = New QuaveVan.LineControl()
        Me.LineControl3 = New QuaveVan.LineControl()
        Me.LineControl2 = New QuaveVan.LineControl()
        Me.LineControl1 = New QuaveVan.LineControl()
        Me.AnimationsPanel = New System.Windows.Forms.Panel()
        Me.RbAppend = New System.Windows.Forms.RadioButton()
        Me.RbReplace = New System.Windows.Forms.RadioButton()
        Me.HorizontalPanel = New System.Windows.Forms.Panel()
        Me.RbCenter = New System.Windows.Forms.RadioButton()
        Me.RbLeft = New System.Windows.Forms.RadioButton()
        Me.RbRight = New System.Windows.Forms.RadioButton()
        Me.VerticalPanel = New System.Windows.Forms.Panel()
        Me.RbMiddle = New System.Windows.Forms.RadioButton()
        Me.RbTop = New System.Windows.Forms.RadioButton()
        Me.RbBottom = New System.Windows.Forms.RadioButton()
        Me.LblAlignHorizontal = New System.Windows.Forms.Label()
        Me.LblAlignVertical = New System.Windows.Forms.Label()
        Me.chkAdjustments = New System.Windows.Forms.CheckBox()
        Me.chkAdjustmentsShapeType = New System.Windows.Forms.CheckBox()
        Me.chkAdjustmentsChart = New System.Windows.Forms.CheckBox()
        Me.chkAdjustmentsShapeStyles = New System.Windows.Forms.CheckBox()
        Me.chkAdjustmentsSameAngles = New System.Windows.Forms.CheckBox()
        Me.chkAnimations = New System.Windows.Forms.CheckBox()
        Me.chkLineSolidPattern = New System.Windows.Forms.CheckBox()
        Me.BypassScreen = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RbSinglePainter = New System.Windows.Forms.RadioButton()
        Me.RbMultiPainter = New System.Windows.Forms.RadioButton()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.AnimationsPanel.SuspendLayout()
        Me.HorizontalPanel.SuspendLayout()
        Me.VerticalPanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(439, 574)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 29
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(520, 574)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 30
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkPosition
        '
        Me.chkPosition.AutoSize = True
        Me.chkPosition.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPosition.Location = New System.Drawing.Point(24, 38)
        Me.chkPosition.Name = "chkPosition"
        Me.chkPosition.Size = New System.Drawing.Size(69, 17)
        Me.chkPosition.TabIndex = 0
        Me.chkPosition.Tag = "Group"
        Me.chkPosition.Text = "Position"
        Me.chkPosition.UseVisualStyleBackColor = True
        '
        'chkSize
        '
        Me.chkSize.AutoSize = True
        Me.chkSize.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSize.Location = New System.Drawing.Point(24, 89)
        Me.chkSize.Name = "chkSize"
        Me.chkSize.Size = New System.Drawing.Size(46, 17)
        Me.chkSize.TabIndex = 3
        Me.chkSize.Tag = "Group"
        Me.chkSize.Text = "Size"
        Me.chkSize.UseVisualStyleBackColor = True
        '
        'chkLine
        '
        Me.chkLine.AutoSize = True
        Me.chkLine.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLine.Location = New System.Drawing.Point(24, 145)
        Me.chkLine.Name = "chkLine"
        Me.chkLine.Size = New System.Drawing.Size(48, 17)
        Me.chkLine.TabIndex = 6
        Me.chkLine.Tag = "Group"
        Me.chkLine.Text = "Line"
        Me.chkLine.UseVisualStyleBackColor = True
        '
        'chkFill
        '
        Me.chkFill.AutoSize = True
        Me.chkFill.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFill.Location = New System.Drawing.Point(24, 117)
        Me.chkFill.Name = "chkFill"
        Me.chkFill.Size = New System.Drawing.Size(41, 17)
        Me.chkFill.TabIndex = 15
        Me.chkFill.Tag = "Group"
        Me.chkFill.Text = "Fill"
        Me.chkFill.UseVisualStyleBackColor = True
        '
        'chkTextbox
        '
        Me.chkTextbox.AutoSize = True
        Me.chkTextbox.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTextbox.Location = New System.Drawing.Point(24, 196)
        Me.chkTextbox.Name = "chkTextbox"
        Me.chkTextbox.Size = New System.Drawing.Size(67, 17)
        Me.chkTextbox.TabIndex = 19
        Me.chkTextbox.Tag = "Group"
        Me.chkTextbox.Text = "Textbox"
        Me.chkTextbox.UseVisualStyleBackColor = True
        '
        'chkTable
        '
        Me.chkTable.AutoSize = True
        Me.chkTable.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkTable.Location = New System.Drawing.Point(24, 330)
        Me.chkTable.Name = "chkTable"
        Me.chkTable.Size = New System.Drawing.Size(53, 17)
        Me.chkTable.TabIndex = 24
        Me.chkTable.Tag = "Group"
        Me.chkTable.Text = "Table"
        Me.chkTable.UseVisualStyleBackColor = True
        '
        'chkSelectAll
        '
        Me.chkSelectAll.AutoSize = True
        Me.chkSelectAll.Location = New System.Drawing.Point(7, 12)
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.chkSelectAll.Size = New System.Drawing.Size(39, 17)
        Me.chkSelectAll.TabIndex = 28
        Me.chkSelectAll.Text = "All"
        Me.chkSelectAll.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(553, 12)
        Me.PictureBox1.Image = My.Resources.ppt_productivity_device_icon64
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'LabelTitle
        '
        Me.LabelTitle.AutoSize = True
        Me.LabelTitle.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.LabelTitle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LabelTitle.Location = New System.Drawing.Point(16, 26)
        Me.LabelTitle.Name = "LabelTitle"
        Me.LabelTitle.Size = New System.Drawing.Size(112, 21)
        Me.LabelTitle.TabIndex = 31
        Me.LabelTitle.Text = "Format Painter"
        '
        'linkLearnMore
        '
        Me.linkLearnMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.linkLearnMore.AutoSize = True
        Me.linkLearnMore.Location = New System.Drawing.Point(0, 106)
        Me.linkLearnMore.Margin = New System.Windows.Forms.Padding(0, 0, 103, 8)
        Me.linkLearnMore.Name = "linkLearnMore"
        Me.linkLearnMore.Size = New System.Drawing.Size(76, 13)
        Me.linkLearnMore.TabIndex = 33
        Me.linkLearnMore.TabStop = True
        Me.linkLearnMore.Text = "Learn more ..."
        '
        'chkLineEndArrow
        '
        Me.chkLineEndArrow.AutoSize = True
        Me.chkLineEndArrow.Location = New System.Drawing.Point(426, 168)
        Me.chkLineEndArrow.Name = "chkLineEndArrow"
        Me.chkLineEndArrow.Size = New System.Drawing.Size(80, 17)
        Me.chkLineEndArrow.TabIndex = 13
        Me.chkLineEndArrow.Text = "End Arrow"
        Me.chkLineEndArrow.UseVisualStyleBackColor = True
        '
        'chkLineBeginArrow
        '
        Me.chkLineBeginArrow.AutoSize = True
        Me.chkLineBeginArrow.Location = New System.Drawing.Point(326, 168)
        Me.chkLineBeginArrow.Name = "chkLineBeginArrow"
        Me.chkLineBeginArrow.Size = New System.Drawing.Size(89, 17)
        Me.chkLineBeginArrow.TabIndex = 11
        Me.chkLineBeginArrow.Text = "Begin Arrow"
        Me.chkLineBeginArrow.UseVisualStyleBackColor = True
        '
        'chkLineDashType
        '
        Me.chkLineDashType.AutoSize = True
        Me.chkLineDashType.Location = New System.Drawing.Point(126, 168)
        Me.chkLineDashType.Name = "chkLineDashType"
        Me.chkLineDashType.Size = New System.Drawing.Size(78, 17)
        Me.chkLineDashType.TabIndex = 10
        Me.chkLineDashType.Text = "Dash Type"
        Me.chkLineDashType.UseVisualStyleBackColor = True
        '
        'chkLineTransparency
        '
        Me.chkLineTransparency.AutoSize = True
        Me.chkLineTransparency.Location = New System.Drawing.Point(326, 145)
        Me.chkLineTransparency.Name = "chkLineTransparency"
        Me.chkLineTransparency.Size = New System.Drawing.Size(93, 17)
        Me.chkLineTransparency.TabIndex = 9
        Me.chkLineTransparency.Text = "Transparency"
        Me.chkLineTransparency.UseVisualStyleBackColor = True
        '
        'chkTableRowHeight
        '
        Me.chkTableRowHeight.AutoSize = True
        Me.chkTableRowHeight.Location = New System.Drawing.Point(226, 330)
        Me.chkTableRowHeight.Name = "chkTableRowHeight"
        Me.chkTableRowHeight.Size = New System.Drawing.Size(86, 17)
        Me.chkTableRowHeight.TabIndex = 26
        Me.chkTableRowHeight.Text = "Row height"
        Me.chkTableRowHeight.UseVisualStyleBackColor = True
        '
        'chkTableColumnWidth
        '
        Me.chkTableColumnWidth.AutoSize = True
        Me.chkTableColumnWidth.Location = New System.Drawing.Point(126, 330)
        Me.chkTableColumnWidth.Name = "chkTableColumnWidth"
        Me.chkTableColumnWidth.Size = New System.Drawing.Size(99, 17)
        Me.chkTableColumnWidth.TabIndex = 25
        Me.chkTableColumnWidth.Text = "Column width"
        Me.chkTableColumnWidth.UseVisualStyleBackColor = True
        '
        'chkTextboxWrappings
        '
        Me.chkTextboxWrappings.AutoSize = True
        Me.chkTextboxWrappings.Location = New System.Drawing.Point(226, 219)
        Me.chkTextboxWrappings.Name = "chkTextboxWrappings"
        Me.chkTextboxWrappings.Size = New System.Drawing.Size(78, 17)
        Me.chkTextboxWrappings.TabIndex = 23
        Me.chkTextboxWrappings.Text = "Wrapping"
        Me.chkTextboxWrappings.UseVisualStyleBackColor = True
        '
        'chkTextboxMargins
        '
        Me.chkTextboxMargins.AutoSize = True
        Me.chkTextboxMargins.Location = New System.Drawing.Point(126, 196)
        Me.chkTextboxMargins.Name = "chkTextboxMargins"
        Me.chkTextboxMargins.Size = New System.Drawing.Size(68, 17)
        Me.chkTextboxMargins.TabIndex = 22
        Me.chkTextboxMargins.Text = "Margins"
        Me.chkTextboxMargins.UseVisualStyleBackColor = True
        '
        'chkTextboxTextDirection
        '
        Me.chkTextboxTextDirection.AutoSize = True
        Me.chkTextboxTextDirection.Location = New System.Drawing.Point(126, 219)
        Me.chkTextboxTextDirection.Name = "chkTextboxTextDirection"
        Me.chkTextboxTextDirection.Size = New System.Drawing.Size(95, 17)
        Me.chkTextboxTextDirection.TabIndex = 21
        Me.chkTextboxTextDirection.Text = "Text direction"
        Me.chkTextboxTextDirection.UseVisualStyleBackColor = True
        '
        'chkTextboxVertAlign
        '
        Me.chkTextboxVertAlign.AutoSize = True
        Me.chkTextboxVertAlign.Location = New System.Drawing.Point(326, 196)
        Me.chkTextboxVertAlign.Name = "chkTextboxVertAlign"
        Me.chkTextboxVertAlign.Size = New System.Drawing.Size(176, 17)
        Me.chkTextboxVertAlign.TabIndex = 20
        Me.chkTextboxVertAlign.Text = "Horizontal/Vertical alignment"
        Me.chkTextboxVertAlign.UseVisualStyleBackColor = True
        '
        'chkFillTransparency
        '
        Me.chkFillTransparency.AutoSize = True
        Me.chkFillTransparency.Location = New System.Drawing.Point(326, 117)
        Me.chkFillTransparency.Name = "chkFillTransparency"
        Me.chkFillTransparency.Size = New System.Drawing.Size(93, 17)
        Me.chkFillTransparency.TabIndex = 18
        Me.chkFillTransparency.Text = "Transparency"
        Me.chkFillTransparency.UseVisualStyleBackColor = True
        '
        'chkFillColor
        '
        Me.chkFillColor.AutoSize = True
        Me.chkFillColor.Location = New System.Drawing.Point(126, 117)
        Me.chkFillColor.Name = "chkFillColor"
        Me.chkFillColor.Size = New System.Drawing.Size(54, 17)
        Me.chkFillColor.TabIndex = 17
        Me.chkFillColor.Text = "Color"
        Me.chkFillColor.UseVisualStyleBackColor = True
        '
        'chkFillSolidPattern
        '
        Me.chkFillSolidPattern.AutoSize = True
        Me.chkFillSolidPattern.Location = New System.Drawing.Point(226, 117)
        Me.chkFillSolidPattern.Name = "chkFillSolidPattern"
        Me.chkFillSolidPattern.Size = New System.Drawing.Size(93, 17)
        Me.chkFillSolidPattern.TabIndex = 16
        Me.chkFillSolidPattern.Text = "Solid/Pattern"
        Me.chkFillSolidPattern.UseVisualStyleBackColor = True
        '
        'chkLineWidth
        '
        Me.chkLineWidth.AutoSize = True
        Me.chkLineWidth.Location = New System.Drawing.Point(226, 168)
        Me.chkLineWidth.Name = "chkLineWidth"
        Me.chkLineWidth.Size = New System.Drawing.Size(86, 17)
        Me.chkLineWidth.TabIndex = 8
        Me.chkLineWidth.Text = "Style/Width"
        Me.chkLineWidth.UseVisualStyleBackColor = True
        '
        'chkLineColor
        '
        Me.chkLineColor.AutoSize = True
        Me.chkLineColor.Location = New System.Drawing.Point(126, 145)
        Me.chkLineColor.Name = "chkLineColor"
        Me.chkLineColor.Size = New System.Drawing.Size(54, 17)
        Me.chkLineColor.TabIndex = 7
        Me.chkLineColor.Text = "Color"
        Me.chkLineColor.UseVisualStyleBackColor = True
        '
        'chkSizeRotation
        '
        Me.chkSizeRotation.AutoSize = True
        Me.chkSizeRotation.Location = New System.Drawing.Point(326, 89)
        Me.chkSizeRotation.Name = "chkSizeRotation"
        Me.chkSizeRotation.Size = New System.Drawing.Size(71, 17)
        Me.chkSizeRotation.TabIndex = 5
        Me.chkSizeRotation.Text = "Rotation"
        Me.chkSizeRotation.UseVisualStyleBackColor = True
        '
        'chkSizeWidth
        '
        Me.chkSizeWidth.AutoSize = True
        Me.chkSizeWidth.Location = New System.Drawing.Point(226, 89)
        Me.chkSizeWidth.Name = "chkSizeWidth"
        Me.chkSizeWidth.Size = New System.Drawing.Size(58, 17)
        Me.chkSizeWidth.TabIndex = 5
        Me.chkSizeWidth.Text = "Width"
        Me.chkSizeWidth.UseVisualStyleBackColor = True
        '
        'chkSizeHeight
        '
        Me.chkSizeHeight.AutoSize = True
        Me.chkSizeHeight.Location = New System.Drawing.Point(126, 89)
        Me.chkSizeHeight.Name = "chkSizeHeight"
        Me.chkSizeHeight.Size = New System.Drawing.Size(61, 17)
        Me.chkSizeHeight.TabIndex = 4
        Me.chkSizeHeight.Text = "Height"
        Me.chkSizeHeight.UseVisualStyleBackColor = True
        '
        'chkPositionHorizontal
        '
        Me.chkPositionHorizontal.AutoSize = True
        Me.chkPositionHorizontal.Location = New System.Drawing.Point(126, 38)
        Me.chkPositionHorizontal.Name = "chkPositionHorizontal"
        Me.chkPositionHorizontal.Size = New System.Drawing.Size(80, 17)
        Me.chkPositionHorizontal.TabIndex = 2
        Me.chkPositionHorizontal.Text = "Horizontal"
        Me.chkPositionHorizontal.UseVisualStyleBackColor = True
        '
        'chkPositionVertical
        '
        Me.chkPositionVertical.AutoSize = True
        Me.chkPositionVertical.Location = New System.Drawing.Point(126, 61)
        Me.chkPositionVertical.Name = "chkPositionVertical"
        Me.chkPositionVertical.Size = New System.Drawing.Size(63, 17)
        Me.chkPositionVertical.TabIndex = 1
        Me.chkPositionVertical.Text = "Vertical"
        Me.chkPositionVertical.UseVisualStyleBackColor = True
        '
        'RememberSettings
        '
        Me.RememberSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RememberSettings.AutoSize = True
        Me.RememberSettings.Location = New System.Drawing.Point(3, 56)
        Me.RememberSettings.Name = "RememberSettings"
        Me.RememberSettings.Size = New System.Drawing.Size(194, 17)
        Me.RememberSettings.TabIndex = 34
        Me.RememberSettings.Text = "Save selected options as default "
        Me.RememberSettings.UseVisualStyleBackColor = True
        '
        'chkTextboxParagraphFormat
        '
        Me.chkTextboxParagraphFormat.AutoSize = True
        Me.chkTextboxParagraphFormat.Location = New System.Drawing.Point(326, 219)
        Me.chkTextboxParagraphFormat.Name = "chkTextboxParagraphFormat"
        Me.chkTextboxParagraphFormat.Size = New System.Drawing.Size(118, 17)
        Me.chkTextboxParagraphFormat.TabIndex = 23
        Me.chkTextboxParagraphFormat.Text = "Paragraph Format"
        Me.chkTextboxParagraphFormat.UseVisualStyleBackColor = True
        '
        'chkTextboxFont
        '
        Me.chkTextboxFont.AutoSize = True
        Me.chkTextboxFont.Location = New System.Drawing.Point(226, 196)
        Me.chkTextboxFont.Name = "chkTextboxFont"
        Me.chkTextboxFont.Size = New System.Drawing.Size(78, 17)
        Me.chkTextboxFont.TabIndex = 23
        Me.chkTextboxFont.Text = "Font/Style"
        Me.chkTextboxFont.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.chkSizeWidth)
        Me.GroupBox1.Controls.Add(Me.chkSizeRotation)
        Me.GroupBox1.Controls.Add(Me.chkSizeHeight)
        Me.GroupBox1.Controls.Add(Me.chkSize)
        Me.GroupBox1.Controls.Add(Me.LblTableTip)
        Me.GroupBox1.Controls.Add(Me.AnimationsPanel)
        Me.GroupBox1.Controls.Add(Me.HorizontalPanel)
        Me.GroupBox1.Controls.Add(Me.VerticalPanel)
        Me.GroupBox1.Controls.Add(Me.LblAlignHorizontal)
        Me.GroupBox1.Controls.Add(Me.LblAlignVertical)
        Me.GroupBox1.Controls.Add(Me.chkAdjustments)
        Me.GroupBox1.Controls.Add(Me.chkAdjustmentsShapeType)
        Me.GroupBox1.Controls.Add(Me.chkAdjustmentsChart)
        Me.GroupBox1.Controls.Add(Me.chkAdjustmentsShapeStyles)
        Me.GroupBox1.Controls.Add(Me.chkAdjustmentsSameAngles)
        Me.GroupBox1.Controls.Add(Me.chkPositionHorizontal)
        Me.GroupBox1.Controls.Add(Me.chkTable)
        Me.GroupBox1.Controls.Add(Me.chkPositionVertical)
        Me.GroupBox1.Controls.Add(Me.chkTableColumnWidth)
        Me.GroupBox1.Controls.Add(Me.chkPosition)
        Me.GroupBox1.Controls.Add(Me.chkTableRowHeight)
        Me.GroupBox1.Controls.Add(Me.chkSelectAll)
        Me.GroupBox1.Controls.Add(Me.chkFill)
        Me.GroupBox1.Controls.Add(Me.chkFillSolidPattern)
        Me.GroupBox1.Controls.Add(Me.chkAnimations)
        Me.GroupBox1.Controls.Add(Me.chkFillColor)
        Me.GroupBox1.Controls.Add(Me.chkLineEndArrow)
        Me.GroupBox1.Controls.Add(Me.chkFillTransparency)
        Me.GroupBox1.Controls.Add(Me.chkLine)
        Me.GroupBox1.Controls.Add(Me.chkTextbox)
        Me.GroupBox1.Controls.Add(Me.chkLineBeginArrow)
        Me.GroupBox1.Controls.Add(Me.chkTextboxVertAlign)
        Me.GroupBox1.Controls.Add(Me.chkLineTransparency)
        Me.GroupBox1.Controls.Add(Me.chkTextboxTextDirection)
        Me.GroupBox1.Controls.Add(Me.chkLineSolidPattern)
        Me.GroupBox1.Controls.Add(Me.chkTextboxMargins)
        Me.GroupBox1.Controls.Add(Me.chkLineColor)
        Me.GroupBox1.Controls.Add(Me.chkTextboxWrappings)
        Me.GroupBox1.Controls.Add(Me.chkLineDashType)
        Me.GroupBox1.Controls.Add(Me.chkTextboxParagraphFormat)
        Me.GroupBox1.Controls.Add(Me.chkLineWidth)
        Me.GroupBox1.Controls.Add(Me.chkTextboxFont)
        Me.GroupBox1.Controls.Add(Me.LineControl7)
        Me.GroupBox1.Controls.Add(Me.LineControl6)
        Me.GroupBox1.Controls.Add(Me.LineControl5)
        Me.GroupBox1.Controls.Add(Me.LineControl4)
        Me.GroupBox1.Controls.Add(Me.LineControl3)
        Me.GroupBox1.Controls.Add(Me.LineControl2)
        Me.GroupBox1.Controls.Add(Me.LineControl1)
        Me.GroupBox1.Location = New System.Drawing.Point(43, 76)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(552, 388)
        Me.GroupBox1.TabIndex = 35
        Me.GroupBox1.TabStop = False
        '
        'LblTableTip
        '
        Me.LblTableTip.AutoSize = True
        Me.LblTableTip.Location = New System.Drawing.Point(126, 353)
        Me.LblTableTip.Name = "LblTableTip"
        Me.LblTableTip.Size = New System.Drawing.Size(334, 13)
        Me.LblTableTip.TabIndex = 34
        Me.LblTableTip.Text = "Tip: To copy table/cell format, also select Fill/Line/Textbox above"
        '
        'LineControl7
        '
        Me.LineControl7.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.LineControl7.Location = New System.Drawing.Point(46, 81)
        Me.LineControl7.Margin = New System.Windows.Forms.Padding(0)
        Me.LineControl7.Name = "LineControl7"
        Me.LineControl7.Size = New System.Drawing.Size(500, 5)
        Me.LineControl7.TabIndex = 33
        '
        'LineControl6
        '
        Me.LineControl6.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.LineControl6.Location = New System.Drawing.Point(46, 109)
        Me.LineControl6.Margin = New System.Windows.Forms.Padding(0)
        Me.LineControl6.Name = "LineControl6"
        Me.LineControl6.Size = New System.Drawing.Size(500, 5)
        Me.LineControl6.TabIndex = 33
        '
        'LineControl5
        '
        Me.LineControl5.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.LineControl5.Location = New System.Drawing.Point(46, 137)
        Me.LineControl5.Margin = New System.Windows.Forms.Padding(0)
        Me.LineControl5.Name = "LineControl5"
        Me.LineControl5.Size = New System.Drawing.Size(500, 5)
        Me.LineControl5.TabIndex = 33
        '
        'LineControl4
        '
        Me.LineControl4.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.LineControl4.Location = New System.Drawing.Point(46, 188)
        Me.LineControl4.Margin = New System.Windows.Forms.Padding(0)
        Me.LineControl4.Name = "LineControl4"
        Me.LineControl4.Size = New System.Drawing.Size(500, 5)
        Me.LineControl4.TabIndex = 33
        '
        'LineControl3
        '
        Me.LineControl3.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.LineControl3.Location = New System.Drawing.Point(46, 238)
        Me.LineControl3.Margin = New System.Windows.Forms.Padding(0)
        Me.LineControl3.Name = "LineControl3"
        Me.LineControl3.Size = New System.Drawing.Size(500, 5)
        Me.LineControl3.TabIndex = 33
        '
        'LineControl2
        '
        Me.LineControl2.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.LineControl2.Location = New System.Drawing.Point(46, 290)
        Me.LineControl2.Margin = New System.Windows.Forms.Padding(0)
        Me.LineControl2.Name = "LineControl2"
        Me.LineControl2.Size = New System.Drawing.Size(500, 5)
        Me.LineControl2.TabIndex = 33
        '
        'LineControl1
        '
        Me.LineControl1.BorderColor = System.Drawing.SystemColors.ControlLight
        Me.LineControl1.Location = New System.Drawing.Point(46, 322)
        Me.LineControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.LineControl1.Name = "LineControl1"
        Me.LineControl1.Size = New System.Drawing.Size(500, 5)
        Me.LineControl1.TabIndex = 33
        '
        'AnimationsPanel
        '
        Me.AnimationsPanel.AutoSize = True
        Me.AnimationsPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.AnimationsPanel.Controls.Add(Me.RbAppend)
        Me.AnimationsPanel.Controls.Add(Me.RbReplace)
        Me.AnimationsPanel.Location = New System.Drawing.Point(126, 300)
        Me.AnimationsPanel.Name = "AnimationsPanel"
        Me.AnimationsPanel.Size = New System.Drawing.Size(141, 17)
        Me.AnimationsPanel.TabIndex = 32
        '
        'RbAppend
        '
        Me.RbAppend.AutoSize = True
        Me.RbAppend.Location = New System.Drawing.Point(75, 0)
        Me.RbAppend.Margin = New System.Windows.Forms.Padding(0)
        Me.RbAppend.Name = "RbAppend"
        Me.RbAppend.Size = New System.Drawing.Size(66, 17)
        Me.RbAppend.TabIndex = 30
        Me.RbAppend.TabStop = True
        Me.RbAppend.Text = "Append"
        Me.ToolTip1.SetToolTip(Me.RbAppend, "Adds the animation to the end of the current animations")
        Me.RbAppend.UseVisualStyleBackColor = True
        '
        'RbReplace
        '
        Me.RbReplace.AutoSize = True
        Me.RbReplace.Location = New System.Drawing.Point(0, 0)
        Me.RbReplace.Margin = New System.Windows.Forms.Padding(0)
        Me.RbReplace.Name = "RbReplace"
        Me.RbReplace.Size = New System.Drawing.Size(65, 17)
        Me.RbReplace.TabIndex = 30
        Me.RbReplace.TabStop = True
        Me.RbReplace.Text = "Replace"
        Me.ToolTip1.SetToolTip(Me.RbReplace, "Deletes all animations on the shape, then copies the new one")
        Me.RbReplace.UseVisualStyleBackColor = True
        '
        'HorizontalPanel
        '
        Me.HorizontalPanel.AutoSize = True
        Me.HorizontalPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HorizontalPanel.Controls.Add(Me.RbCenter)
        Me.HorizontalPanel.Controls.Add(Me.RbLeft)
        Me.HorizontalPanel.Controls.Add(Me.RbRight)
        Me.HorizontalPanel.Location = New System.Drawing.Point(299, 37)
        Me.HorizontalPanel.Name = "HorizontalPanel"
        Me.HorizontalPanel.Size = New System.Drawing.Size(183, 17)
        Me.HorizontalPanel.TabIndex = 32
        '
        'RbCenter
        '
        Me.RbCenter.AutoSize = True
        Me.RbCenter.Location = New System.Drawing.Point(57, 0)
        Me.RbCenter.Margin = New System.Windows.Forms.Padding(0)
        Me.RbCenter.Name = "RbCenter"
        Me.RbCenter.Size = New System.Drawing.Size(59, 17)
        Me.RbCenter.TabIndex = 30
        Me.RbCenter.TabStop = True
        Me.RbCenter.Text = "Center"
        Me.RbCenter.UseVisualStyleBackColor = True
        '
        'RbLeft
        '
        Me.RbLeft.AutoSize = True
        Me.RbLeft.Location = New System.Drawing.Point(0, 0)
        Me.RbLeft.Margin = New System.Windows.Forms.Padding(0)
        Me.RbLeft.Name = "RbLeft"
        Me.RbLeft.Size = New System.Drawing.Size(44, 17)
        Me.RbLeft.TabIndex = 30
        Me.RbLeft.TabStop = True
        Me.RbLeft.Text = "Left"
        Me.RbLeft.UseVisualStyleBackColor = True
        '
        'RbRight
        '
        Me.RbRight.AutoSize = True
        Me.RbRight.Location = New System.Drawing.Point(130, 0)
        Me.RbRight.Margin = New System.Windows.Forms.Padding(0)
        Me.RbRight.Name = "RbRight"
        Me.RbRight.Size = New System.Drawing.Size(53, 17)
        Me.RbRight.TabIndex = 30
        Me.RbRight.TabStop = True
        Me.RbRight.Text = "Right"
        Me.RbRight.UseVisualStyleBackColor = True
        '
        'VerticalPanel
        '
        Me.VerticalPanel.AutoSize = True
        Me.VerticalPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.VerticalPanel.Controls.Add(Me.RbMiddle)
        Me.VerticalPanel.Controls.Add(Me.RbTop)
        Me.VerticalPanel.Controls.Add(Me.RbBottom)
        Me.VerticalPanel.Location = New System.Drawing.Point(299, 60)
        Me.VerticalPanel.Name = "VerticalPanel"
        Me.VerticalPanel.Size = New System.Drawing.Size(192, 17)
        Me.VerticalPanel.TabIndex = 31
        '
        'RbMiddle
        '
        Me.RbMiddle.AutoSize = True
        Me.RbMiddle.Location = New System.Drawing.Point(57, 0)
        Me.RbMiddle.Margin = New System.Windows.Forms.Padding(0)
        Me.RbMiddle.Name = "RbMiddle"
        Me.RbMiddle.Size = New System.Drawing.Size(61, 17)
        Me.RbMiddle.TabIndex = 30
        Me.RbMiddle.TabStop = True
        Me.RbMiddle.Text = "Middle"
        Me.RbMiddle.UseVisualStyleBackColor = True
        '
        'RbTop
        '
        Me.RbTop.AutoSize = True
        Me.RbTop.Location = New System.Drawing.Point(0, 0)
        Me.RbTop.Margin = New System.Windows.Forms.Padding(0)
        Me.RbTop.Name = "RbTop"
        Me.RbTop.Size = New System.Drawing.Size(44, 17)
        Me.RbTop.TabIndex = 30
        Me.RbTop.TabStop = True
        Me.RbTop.Text = "Top"
        Me.RbTop.UseVisualStyleBackColor = True
        '
        'RbBottom
        '
        Me.RbBottom.AutoSize = True
        Me.RbBottom.Location = New System.Drawing.Point(130, 0)
        Me.RbBottom.Margin = New System.Windows.Forms.Padding(0)
        Me.RbBottom.Name = "RbBottom"
        Me.RbBottom.Size = New System.Drawing.Size(62, 17)
        Me.RbBottom.TabIndex = 30
        Me.RbBottom.TabStop = True
        Me.RbBottom.Text = "Bottom"
        Me.RbBottom.UseVisualStyleBackColor = True
        '
        'LblAlignHorizontal
        '
        Me.LblAlignHorizontal.AutoSize = True
        Me.LblAlignHorizontal.Location = New System.Drawing.Point(226, 38)
        Me.LblAlignHorizontal.Name = "LblAlignHorizontal"
        Me.LblAlignHorizontal.Size = New System.Drawing.Size(63, 13)
        Me.LblAlignHorizontal.TabIndex = 29
        Me.LblAlignHorizontal.Text = "Align with:"
        '
        'LblAlignVertical
        '
        Me.LblAlignVertical.AutoSize = True
        Me.LblAlignVertical.Location = New System.Drawing.Point(226, 61)
        Me.LblAlignVertical.Name = "LblAlignVertical"
        Me.LblAlignVertical.Size = New System.Drawing.Size(63, 13)
        Me.LblAlignVertical.TabIndex = 29
        Me.LblAlignVertical.Text = "Align with:"
        '
        'chkAdjustments
        '
        Me.chkAdjustments.AutoSize = True
        Me.chkAdjustments.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdjustments.Location = New System.Drawing.Point(24, 246)
        Me.chkAdjustments.Name = "chkAdjustments"
        Me.chkAdjustments.Size = New System.Drawing.Size(55, 17)
        Me.chkAdjustments.TabIndex = 19
        Me.chkAdjustments.Tag = "Group"
        Me.chkAdjustments.Text = "Other"
        Me.chkAdjustments.UseVisualStyleBackColor = True
        '
        'chkAdjustmentsShapeType
        '
        Me.chkAdjustmentsShapeType.AutoSize = True
        Me.chkAdjustmentsShapeType.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdjustmentsShapeType.Location = New System.Drawing.Point(126, 246)
        Me.chkAdjustmentsShapeType.Name = "chkAdjustmentsShapeType"
        Me.chkAdjustmentsShapeType.Size = New System.Drawing.Size(84, 17)
        Me.chkAdjustmentsShapeType.TabIndex = 19
        Me.chkAdjustmentsShapeType.Tag = ""
        Me.chkAdjustmentsShapeType.Text = "Shape Type"
        Me.ToolTip1.SetToolTip(Me.chkAdjustmentsShapeType, "Changes any Autoshape to another eg Rectangle to Triangle, Chevron to Right Arrow" &
        ", etc")
        Me.chkAdjustmentsShapeType.UseVisualStyleBackColor = True
        '
        'chkAdjustmentsChart
        '
        Me.chkAdjustmentsChart.AutoSize = True
        Me.chkAdjustmentsChart.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdjustmentsChart.Location = New System.Drawing.Point(226, 246)
        Me.chkAdjustmentsChart.Name = "chkAdjustmentsChart"
        Me.chkAdjustmentsChart.Size = New System.Drawing.Size(93, 17)
        Me.chkAdjustmentsChart.TabIndex = 19
        Me.chkAdjustmentsChart.Tag = ""
        Me.chkAdjustmentsChart.Text = "Chart Format"
        Me.chkAdjustmentsChart.UseVisualStyleBackColor = True
        '
        'chkAdjustmentsShapeStyles
        '
        Me.chkAdjustmentsShapeStyles.AutoSize = True
        Me.chkAdjustmentsShapeStyles.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdjustmentsShapeStyles.Location = New System.Drawing.Point(326, 246)
        Me.chkAdjustmentsShapeStyles.Name = "chkAdjustmentsShapeStyles"
        Me.chkAdjustmentsShapeStyles.Size = New System.Drawing.Size(137, 17)
        Me.chkAdjustmentsShapeStyles.TabIndex = 19
        Me.chkAdjustmentsShapeStyles.Tag = ""
        Me.chkAdjustmentsShapeStyles.Text = "Shadow/Glow/Effects"
        Me.ToolTip1.SetToolTip(Me.chkAdjustmentsShapeStyles, "Some properties cannot be copied due to Microsoft limitations")
        Me.chkAdjustmentsShapeStyles.UseVisualStyleBackColor = True
        '
        'chkAdjustmentsSameAngles
        '
        Me.chkAdjustmentsSameAngles.AutoSize = True
        Me.chkAdjustmentsSameAngles.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAdjustmentsSameAngles.Location = New System.Drawing.Point(126, 271)
        Me.chkAdjustmentsSameAngles.Name = "chkAdjustmentsSameAngles"
        Me.chkAdjustmentsSameAngles.Size = New System.Drawing.Size(281, 17)
        Me.chkAdjustmentsSameAngles.TabIndex = 19
        Me.chkAdjustmentsSameAngles.Tag = ""
        Me.chkAdjustmentsSameAngles.Text = "Same Chevron Angles or Rounded Corner Radius "
        Me.ToolTip1.SetToolTip(Me.chkAdjustmentsSameAngles, "Change angle to be the same, or radius of rounded corner")
        Me.chkAdjustmentsSameAngles.UseVisualStyleBackColor = True
        '
        'chkAnimations
        '
        Me.chkAnimations.AutoSize = True
        Me.chkAnimations.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnimations.Location = New System.Drawing.Point(24, 300)
        Me.chkAnimations.Name = "chkAnimations"
        Me.chkAnimations.Size = New System.Drawing.Size(86, 17)
        Me.chkAnimations.TabIndex = 19
        Me.chkAnimations.Tag = "Group"
        Me.chkAnimations.Text = "Animations"
        Me.chkAnimations.UseVisualStyleBackColor = True
        '
        'chkLineSolidPattern
        '
        Me.chkLineSolidPattern.AutoSize = True
        Me.chkLineSolidPattern.Location = New System.Drawing.Point(226, 145)
        Me.chkLineSolidPattern.Name = "chkLineSolidPattern"
        Me.chkLineSolidPattern.Size = New System.Drawing.Size(93, 17)
        Me.chkLineSolidPattern.TabIndex = 7
        Me.chkLineSolidPattern.Text = "Solid/Pattern"
        Me.chkLineSolidPattern.UseVisualStyleBackColor = True
        '
        'BypassScreen
        '
        Me.BypassScreen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.BypassScreen.AutoSize = True
        Me.BypassScreen.Location = New System.Drawing.Point(3, 79)
        Me.BypassScreen.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.BypassScreen.Name = "BypassScreen"
        Me.BypassScreen.Size = New System.Drawing.Size(60, 17)
        Me.BypassScreen.TabIndex = 36
        Me.BypassScreen.Text = "Bypass"
        Me.BypassScreen.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(265, 13)
        Me.Label1.TabIndex = 37
        Me.Label1.Text = "Select the properties to apply to selected shape(s):"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.RbSinglePainter)
        Me.FlowLayoutPanel1.Controls.Add(Me.RbMultiPainter)
        Me.FlowLayoutPanel1.Controls.Add(Me.RememberSettings)
        Me.FlowLayoutPanel1.Controls.Add(Me.BypassScreen)
        Me.FlowLayoutPanel1.Controls.Add(Me.linkLearnMore)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(27, 472)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(405, 127)
        Me.FlowLayoutPanel1.TabIndex = 39
        '
        'RbSinglePainter
        '
        Me.RbSinglePainter.AutoSize = True
        Me.RbSinglePainter.Location = New System.Drawing.Point(3, 3)
        Me.RbSinglePainter.Name = "RbSinglePainter"
        Me.RbSinglePainter.Size = New System.Drawing.Size(298, 17)
        Me.RbSinglePainter.TabIndex = 40
        Me.RbSinglePainter.TabStop = True
        Me.RbSinglePainter.Text = "Single Painter - Apply to the next shape selected only"
        Me.RbSinglePainter.UseVisualStyleBackColor = True
        '
        'RbMultiPainter
        '
        Me.RbMultiPainter.AutoSize = True
        Me.RbMultiPainter.Location = New System.Drawing.Point(3, 26)
        Me.RbMultiPainter.Margin = New System.Windows.Forms.Padding(3, 3, 3, 10)
        Me.RbMultiPainter.Name = "RbMultiPainter"
        Me.RbMultiPainter.Size = New System.Drawing.Size(399, 17)
        Me.RbMultiPainter.TabIndex = 39
        Me.RbMultiPainter.TabStop = True
        Me.RbMultiPainter.Text = "Multi Painter - Apply to each shape as it is selected, press Escape to finish"
        Me.RbMultiPainter.UseVisualStyleBackColor = True
        '
        'PaintFormat
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(607, 605)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LabelTitle)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = My.Resources.rensaria
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(623, 609)
        Me.Name = "PasteFormat"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Format Painter - Select attributes to apply"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.AnimationsPanel.ResumeLayout(False)
        Me.AnimationsPanel.PerformLayout()
        Me.HorizontalPanel.ResumeLayout(False)
        Me.HorizontalPanel.PerformLayout()
        Me.VerticalPanel.ResumeLayout(False)
        Me.VerticalPanel.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnOK As System.Windows.Forms.Button
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents chkPosition As System.Windows.Forms.CheckBox
    Private WithEvents chkSize As System.Windows.Forms.CheckBox
    Private WithEvents chkLine As System.Windows.Forms.CheckBox
    Private WithEvents chkFill As System.Windows.Forms.CheckBox
    Private WithEvents chkTextbox As System.Windows.Forms.CheckBox
    Private WithEvents chkTable As System.Windows.Forms.CheckBox
    Private WithEvents chkPositionVertical As System.Windows.Forms.CheckBox
    Private WithEvents chkPositionHorizontal As System.Windows.Forms.CheckBox
    Private WithEvents chkSizeWidth As System.Windows.Forms.CheckBox
    Private WithEvents chkSizeHeight As System.Windows.Forms.CheckBox
    Private WithEvents chkLineWidth As System.Windows.Forms.CheckBox
    Private WithEvents chkLineColor As System.Windows.Forms.CheckBox
    Private WithEvents chkFillColor As System.Windows.Forms.CheckBox
    Private WithEvents chkFillSolidPattern As System.Windows.Forms.CheckBox
    Private WithEvents chkFillTransparency As System.Windows.Forms.CheckBox
    Private WithEvents chkTextboxMargins As System.Windows.Forms.CheckBox
    Private WithEvents chkTextboxTextDirection As System.Windows.Forms.CheckBox
    Private WithEvents chkTextboxVertAlign As System.Windows.Forms.CheckBox
    Private WithEvents chkTextboxWrappings As System.Windows.Forms.CheckBox
    Private WithEvents chkTableRowHeight As System.Windows.Forms.CheckBox
    Private WithEvents chkTableColumnWidth As System.Windows.Forms.CheckBox
    Private WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    Private WithEvents chkLineTransparency As System.Windows.Forms.CheckBox
    Private WithEvents chkLineDashType As System.Windows.Forms.CheckBox
    Private WithEvents chkLineBeginArrow As System.Windows.Forms.CheckBox
    Private WithEvents chkLineEndArrow As System.Windows.Forms.CheckBox
    Private WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Private WithEvents LabelTitle As System.Windows.Forms.Label
    Friend WithEvents linkLearnMore As System.Windows.Forms.LinkLabel
    Private WithEvents chkSizeRotation As System.Windows.Forms.CheckBox
    Friend WithEvents RememberSettings As System.Windows.Forms.CheckBox
    Private WithEvents chkTextboxParagraphFormat As System.Windows.Forms.CheckBox
    Private WithEvents chkTextboxFont As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BypassScreen As System.Windows.Forms.CheckBox
    Private WithEvents chkLineSolidPattern As System.Windows.Forms.CheckBox
    Private WithEvents chkAnimations As System.Windows.Forms.CheckBox
    Private WithEvents chkAdjustments As System.Windows.Forms.CheckBox
    Private WithEvents chkAdjustmentsSameAngles As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LineControl7 As LineControl
    Friend WithEvents LineControl6 As LineControl
    Friend WithEvents LineControl5 As LineControl
    Friend WithEvents LineControl4 As LineControl
    Friend WithEvents LineControl3 As LineControl
    Friend WithEvents LineControl2 As LineControl
    Friend WithEvents LineControl1 As LineControl
    Friend WithEvents HorizontalPanel As System.Windows.Forms.Panel
    Friend WithEvents RbCenter As System.Windows.Forms.RadioButton
    Friend WithEvents RbLeft As System.Windows.Forms.RadioButton
    Friend WithEvents RbRight As System.Windows.Forms.RadioButton
    Friend WithEvents VerticalPanel As System.Windows.Forms.Panel
    Friend WithEvents RbMiddle As System.Windows.Forms.RadioButton
    Friend WithEvents RbTop As System.Windows.Forms.RadioButton
    Friend WithEvents RbBottom As System.Windows.Forms.RadioButton
    Friend WithEvents LblAlignHorizontal As System.Windows.Forms.Label
    Friend WithEvents LblAlignVertical As System.Windows.Forms.Label
    Friend WithEvents AnimationsPanel As System.Windows.Forms.Panel
    Friend WithEvents RbAppend As System.Windows.Forms.RadioButton
    Friend WithEvents RbReplace As System.Windows.Forms.RadioButton
    Private WithEvents chkAdjustmentsShapeStyles As System.Windows.Forms.CheckBox
    Friend WithEvents LblTableTip As System.Windows.Forms.Label
    Private WithEvents chkAdjustmentsShapeType As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents chkAdjustmentsChart As System.Windows.Forms.CheckBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents RbMultiPainter As System.Windows.Forms.RadioButton
    Friend WithEvents RbSinglePainter As System.Windows.Forms.RadioButton

End Class
End Namespace
