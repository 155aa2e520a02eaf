<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CustomShapeMargins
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomShapeMargins))
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.OK = New System.Windows.Forms.Button()
        Me.FormattedLabel1 = New System.Windows.Forms.Label()
        Me.CustomRight = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.CustomBottom = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.CustomLeft = New QuaveVan.CustomControls.NumericUpDownLength()
        Me.CustomTop = New QuaveVan.CustomControls.NumericUpDownLength()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomBottom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(54, 114)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(38, 13)
        Me.Label46.TabIndex = 35
        Me.Label46.Text = "Right:"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(62, 85)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(29, 13)
        Me.Label45.TabIndex = 36
        Me.Label45.Text = "Left:"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(203, 114)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(47, 13)
        Me.Label44.TabIndex = 37
        Me.Label44.Text = "Bottom:"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(224, 85)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(29, 13)
        Me.Label43.TabIndex = 38
        Me.Label43.Text = "Top:"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(370, 19)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 39
        Me.PictureBox1.TabStop = False
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(337, 166)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 41
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(256, 166)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 40
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'FormattedLabel1
        '
        Me.FormattedLabel1.AutoSize = True
        Me.FormattedLabel1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormattedLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormattedLabel1.Location = New System.Drawing.Point(12, 33)
        Me.FormattedLabel1.Name = "FormattedLabel1"
        Me.FormattedLabel1.Size = New System.Drawing.Size(300, 21)
        Me.FormattedLabel1.TabIndex = 42
        Me.FormattedLabel1.Text = "Update and Apply Custom Shape Margins"
        '
        'CustomRight
        '
        Me.CustomRight.DecimalPlaces = 2
        Me.CustomRight.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomRight.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomRight.Location = New System.Drawing.Point(98, 112)
        Me.CustomRight.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomRight.Name = "CustomRight"
        Me.CustomRight.ShowLength = True
        Me.CustomRight.Size = New System.Drawing.Size(70, 22)
        Me.CustomRight.TabIndex = 32
        Me.CustomRight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomRight.ValueInCm = 0!
        '
        'CustomBottom
        '
        Me.CustomBottom.DecimalPlaces = 2
        Me.CustomBottom.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomBottom.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomBottom.Location = New System.Drawing.Point(259, 112)
        Me.CustomBottom.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomBottom.Name = "CustomBottom"
        Me.CustomBottom.ShowLength = True
        Me.CustomBottom.Size = New System.Drawing.Size(70, 22)
        Me.CustomBottom.TabIndex = 34
        Me.CustomBottom.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomBottom.ValueInCm = 0!
        '
        'CustomLeft
        '
        Me.CustomLeft.DecimalPlaces = 2
        Me.CustomLeft.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomLeft.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomLeft.Location = New System.Drawing.Point(98, 83)
        Me.CustomLeft.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomLeft.Name = "CustomLeft"
        Me.CustomLeft.ShowLength = True
        Me.CustomLeft.Size = New System.Drawing.Size(70, 22)
        Me.CustomLeft.TabIndex = 31
        Me.CustomLeft.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomLeft.ValueInCm = 0!
        '
        'CustomTop
        '
        Me.CustomTop.DecimalPlaces = 2
        Me.CustomTop.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.CustomTop.IncrementNonMetric = New Decimal(New Integer() {1, 0, 0, 131072})
        Me.CustomTop.Location = New System.Drawing.Point(259, 83)
        Me.CustomTop.Maximum = New Decimal(New Integer() {5588, 0, 0, 131072})
        Me.CustomTop.Name = "CustomTop"
        Me.CustomTop.ShowLength = True
        Me.CustomTop.Size = New System.Drawing.Size(70, 22)
        Me.CustomTop.TabIndex = 33
        Me.CustomTop.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.CustomTop.ValueInCm = 0!
        '
        'CustomShapeMargins
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(424, 201)
        Me.Controls.Add(Me.FormattedLabel1)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.CustomRight)
        Me.Controls.Add(Me.CustomBottom)
        Me.Controls.Add(Me.CustomLeft)
        Me.Controls.Add(Me.Label46)
        Me.Controls.Add(Me.CustomTop)
        Me.Controls.Add(Me.Label45)
        Me.Controls.Add(Me.Label44)
        Me.Controls.Add(Me.Label43)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(640, 440)
        Me.MinimumSize = New System.Drawing.Size(440, 240)
        Me.Name = "CustomShapeMargins"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomBottom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents CbStampBorderDashStyle1 As System.Windows.Forms.ComboBox
    Friend WithEvents TxtStamp As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents LblBorderColor As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents BtnStampBorderColor As System.Windows.Forms.Button
    Friend WithEvents BtnStampBackground As System.Windows.Forms.Button
    Friend WithEvents NudStampRotation As System.Windows.Forms.NumericUpDown
    Friend WithEvents BtnStampFont As System.Windows.Forms.Button
    Friend WithEvents dlgColour As System.Windows.Forms.ColorDialog
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents Position1 As System.Windows.Forms.Button
    Friend WithEvents Position2 As System.Windows.Forms.Button
    Friend WithEvents Position3 As System.Windows.Forms.Button
    Friend WithEvents Position4 As System.Windows.Forms.Button
    Friend WithEvents Position5 As System.Windows.Forms.Button
    Friend WithEvents Position6 As System.Windows.Forms.Button
    Friend WithEvents Position7 As System.Windows.Forms.Button
    Friend WithEvents Position8 As System.Windows.Forms.Button
    Friend WithEvents Position9 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents NudVertical As System.Windows.Forms.NumericUpDown
    Friend WithEvents NudHorizontal As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NudStampTransparency As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbShow As System.Windows.Forms.CheckBox
    Friend WithEvents CustomRight As QuaveVan.CustomControls.NumericUpDownLength
    Friend WithEvents CustomBottom As QuaveVan.CustomControls.NumericUpDownLength
    Friend WithEvents CustomLeft As QuaveVan.CustomControls.NumericUpDownLength
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents CustomTop As QuaveVan.CustomControls.NumericUpDownLength
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents FormattedLabel1 As System.Windows.Forms.Label
End Class
