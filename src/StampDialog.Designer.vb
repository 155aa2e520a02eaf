Imports System.Drawing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Class StampDialog
    Inherits Common.DefaultDialog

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StampDialog))
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.CbStampBorderDashStyle1 = New System.Windows.Forms.ComboBox()
        Me.TxtStamp = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.LblBorderColor = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.BtnStampBorderColor = New System.Windows.Forms.Button()
        Me.BtnStampBackground = New System.Windows.Forms.Button()
        Me.NudStampRotation = New System.Windows.Forms.NumericUpDown()
        Me.BtnStampFont = New System.Windows.Forms.Button()
        Me.dlgColour = New System.Windows.Forms.ColorDialog()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.Position1 = New System.Windows.Forms.Button()
        Me.Position2 = New System.Windows.Forms.Button()
        Me.Position3 = New System.Windows.Forms.Button()
        Me.Position4 = New System.Windows.Forms.Button()
        Me.Position5 = New System.Windows.Forms.Button()
        Me.Position6 = New System.Windows.Forms.Button()
        Me.Position7 = New System.Windows.Forms.Button()
        Me.Position8 = New System.Windows.Forms.Button()
        Me.Position9 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.NudVertical = New System.Windows.Forms.NumericUpDown()
        Me.NudHorizontal = New System.Windows.Forms.NumericUpDown()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NudStampTransparency = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbShow = New System.Windows.Forms.CheckBox()
        CType(Me.NudStampRotation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudVertical, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudHorizontal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NudStampTransparency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CbStampBorderDashStyle1
        '
        Me.CbStampBorderDashStyle1.FormattingEnabled = True
        Me.CbStampBorderDashStyle1.Items.AddRange(New Object() {"None", "Solid", "Dash", "Dotted"})
        Me.CbStampBorderDashStyle1.Location = New System.Drawing.Point(107, 122)
        Me.CbStampBorderDashStyle1.Name = "CbStampBorderDashStyle1"
        Me.CbStampBorderDashStyle1.Size = New System.Drawing.Size(81, 21)
        Me.CbStampBorderDashStyle1.TabIndex = 4
        Me.CbStampBorderDashStyle1.Text = "Solid"
        '
        'TxtStamp
        '
        Me.TxtStamp.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.TxtStamp.Location = New System.Drawing.Point(107, 16)
        Me.TxtStamp.Multiline = True
        Me.TxtStamp.Name = "TxtStamp"
        Me.TxtStamp.Size = New System.Drawing.Size(118, 23)
        Me.TxtStamp.TabIndex = 0
        Me.TxtStamp.Tag = "1"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(239, 97)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(82, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = "Vertical Offset:"
        Me.ToolTip1.SetToolTip(Me.Label25, "Offset from edge position of slide, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "positive numbers move shape into " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide, negative will move it off " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide.")
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(266, 149)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(55, 13)
        Me.Label28.TabIndex = 23
        Me.Label28.Text = "Rotation:"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(241, 48)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(80, 13)
        Me.Label27.TabIndex = 16
        Me.Label27.Text = "Slide Position:"
        '
        'LblBorderColor
        '
        Me.LblBorderColor.AutoSize = True
        Me.LblBorderColor.Location = New System.Drawing.Point(25, 154)
        Me.LblBorderColor.Name = "LblBorderColor"
        Me.LblBorderColor.Size = New System.Drawing.Size(75, 13)
        Me.LblBorderColor.TabIndex = 17
        Me.LblBorderColor.Text = "Border Color:"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(44, 72)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 13)
        Me.Label26.TabIndex = 24
        Me.Label26.Text = "Fill Color:"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(66, 46)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(34, 13)
        Me.Label29.TabIndex = 19
        Me.Label29.Text = "Font:"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(71, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(30, 13)
        Me.Label24.TabIndex = 20
        Me.Label24.Text = "Text:"
        '
        'BtnStampBorderColor
        '
        Me.BtnStampBorderColor.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.BtnStampBorderColor.Location = New System.Drawing.Point(106, 149)
        Me.BtnStampBorderColor.Name = "BtnStampBorderColor"
        Me.BtnStampBorderColor.Size = New System.Drawing.Size(24, 23)
        Me.BtnStampBorderColor.TabIndex = 5
        Me.BtnStampBorderColor.Tag = "1"
        Me.BtnStampBorderColor.UseVisualStyleBackColor = True
        '
        'BtnStampBackground
        '
        Me.BtnStampBackground.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.BtnStampBackground.Location = New System.Drawing.Point(107, 67)
        Me.BtnStampBackground.Name = "BtnStampBackground"
        Me.BtnStampBackground.Size = New System.Drawing.Size(24, 23)
        Me.BtnStampBackground.TabIndex = 2
        Me.BtnStampBackground.Tag = "1"
        Me.BtnStampBackground.UseVisualStyleBackColor = True
        '
        'NudStampRotation
        '
        Me.NudStampRotation.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NudStampRotation.Location = New System.Drawing.Point(323, 147)
        Me.NudStampRotation.Maximum = New Decimal(New Integer() {359, 0, 0, 0})
        Me.NudStampRotation.Minimum = New Decimal(New Integer() {359, 0, 0, -2147483648})
        Me.NudStampRotation.Name = "NudStampRotation"
        Me.NudStampRotation.Size = New System.Drawing.Size(46, 22)
        Me.NudStampRotation.TabIndex = 17
        '
        'BtnStampFont
        '
        Me.BtnStampFont.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.BtnStampFont.Font = New System.Drawing.Font("Courier New", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnStampFont.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnStampFont.Image = CType(resources.GetObject("BtnStampFont.Image"), System.Drawing.Image)
        Me.BtnStampFont.Location = New System.Drawing.Point(107, 41)
        Me.BtnStampFont.Name = "BtnStampFont"
        Me.BtnStampFont.Size = New System.Drawing.Size(24, 23)
        Me.BtnStampFont.TabIndex = 1
        Me.BtnStampFont.Tag = "1"
        Me.BtnStampFont.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(300, 194)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 18
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'Position1
        '
        Me.Position1.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position1.Location = New System.Drawing.Point(323, 16)
        Me.Position1.Name = "Position1"
        Me.Position1.Size = New System.Drawing.Size(23, 23)
        Me.Position1.TabIndex = 6
        Me.Position1.Tag = "Top Left"
        Me.ToolTip1.SetToolTip(Me.Position1, "Top Left")
        Me.Position1.UseVisualStyleBackColor = True
        '
        'Position2
        '
        Me.Position2.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position2.Location = New System.Drawing.Point(348, 16)
        Me.Position2.Name = "Position2"
        Me.Position2.Size = New System.Drawing.Size(23, 23)
        Me.Position2.TabIndex = 7
        Me.Position2.Tag = "Top Center"
        Me.ToolTip1.SetToolTip(Me.Position2, "Top Center")
        Me.Position2.UseVisualStyleBackColor = True
        '
        'Position3
        '
        Me.Position3.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position3.Location = New System.Drawing.Point(373, 16)
        Me.Position3.Name = "Position3"
        Me.Position3.Size = New System.Drawing.Size(23, 23)
        Me.Position3.TabIndex = 8
        Me.Position3.Tag = "Top Right"
        Me.ToolTip1.SetToolTip(Me.Position3, "Top Right")
        Me.Position3.UseVisualStyleBackColor = True
        '
        'Position4
        '
        Me.Position4.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position4.Location = New System.Drawing.Point(323, 41)
        Me.Position4.Name = "Position4"
        Me.Position4.Size = New System.Drawing.Size(23, 23)
        Me.Position4.TabIndex = 9
        Me.Position4.Tag = "Middle Left"
        Me.ToolTip1.SetToolTip(Me.Position4, "Middle Left")
        Me.Position4.UseVisualStyleBackColor = True
        '
        'Position5
        '
        Me.Position5.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position5.Location = New System.Drawing.Point(348, 41)
        Me.Position5.Name = "Position5"
        Me.Position5.Size = New System.Drawing.Size(23, 23)
        Me.Position5.TabIndex = 10
        Me.Position5.Tag = "Middle Center"
        Me.ToolTip1.SetToolTip(Me.Position5, "Middle Center")
        Me.Position5.UseVisualStyleBackColor = True
        '
        'Position6
        '
        Me.Position6.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position6.Location = New System.Drawing.Point(373, 41)
        Me.Position6.Name = "Position6"
        Me.Position6.Size = New System.Drawing.Size(23, 23)
        Me.Position6.TabIndex = 11
        Me.Position6.Tag = "Middle Right"
        Me.ToolTip1.SetToolTip(Me.Position6, "Middle Right")
        Me.Position6.UseVisualStyleBackColor = True
        '
        'Position7
        '
        Me.Position7.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position7.Location = New System.Drawing.Point(323, 66)
        Me.Position7.Name = "Position7"
        Me.Position7.Size = New System.Drawing.Size(23, 23)
        Me.Position7.TabIndex = 12
        Me.Position7.Tag = "Bottom Left"
        Me.ToolTip1.SetToolTip(Me.Position7, "Bottom Left")
        Me.Position7.UseVisualStyleBackColor = True
        '
        'Position8
        '
        Me.Position8.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position8.Location = New System.Drawing.Point(348, 66)
        Me.Position8.Name = "Position8"
        Me.Position8.Size = New System.Drawing.Size(23, 23)
        Me.Position8.TabIndex = 13
        Me.Position8.Tag = "Bottom Center"
        Me.ToolTip1.SetToolTip(Me.Position8, "Bottom Center")
        Me.Position8.UseVisualStyleBackColor = True
        '
        'Position9
        '
        Me.Position9.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Position9.Location = New System.Drawing.Point(373, 66)
        Me.Position9.Name = "Position9"
        Me.Position9.Size = New System.Drawing.Size(23, 23)
        Me.Position9.TabIndex = 14
        Me.Position9.Tag = "Bottom Right"
        Me.ToolTip1.SetToolTip(Me.Position9, "Bottom Right")
        Me.Position9.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(32, 125)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Border Line:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(222, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(99, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Horizontal Offset:"
        Me.ToolTip1.SetToolTip(Me.Label2, "Offset from edge position of slide, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "positive numbers move shape into " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide, negative will move it off " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide.")
        '
        'BtnCancel
        '
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(381, 194)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 19
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'NudVertical
        '
        Me.NudVertical.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NudVertical.Location = New System.Drawing.Point(323, 95)
        Me.NudVertical.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NudVertical.Name = "NudVertical"
        Me.NudVertical.Size = New System.Drawing.Size(46, 22)
        Me.NudVertical.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.NudVertical, "Offset from edge position of slide, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "positive numbers move shape into " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide, negative will move it off " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide.")
        '
        'NudHorizontal
        '
        Me.NudHorizontal.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NudHorizontal.Location = New System.Drawing.Point(323, 121)
        Me.NudHorizontal.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NudHorizontal.Name = "NudHorizontal"
        Me.NudHorizontal.Size = New System.Drawing.Size(46, 22)
        Me.NudHorizontal.TabIndex = 16
        Me.ToolTip1.SetToolTip(Me.NudHorizontal, "Offset from edge position of slide, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "positive numbers move shape into " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide, negative will move it off " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the slide.")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(369, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Points"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(369, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "Points"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(369, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 13)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "Degrees (°)"
        '
        'NudStampTransparency
        '
        Me.NudStampTransparency.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NudStampTransparency.Location = New System.Drawing.Point(107, 96)
        Me.NudStampTransparency.Name = "NudStampTransparency"
        Me.NudStampTransparency.Size = New System.Drawing.Size(40, 22)
        Me.NudStampTransparency.TabIndex = 3
        Me.NudStampTransparency.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(23, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 13)
        Me.Label6.TabIndex = 27
        Me.Label6.Text = "Transparency:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(153, 98)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "%"
        '
        'cbShow
        '
        Me.cbShow.AutoSize = True
        Me.cbShow.Location = New System.Drawing.Point(20, 198)
        Me.cbShow.Name = "cbShow"
        Me.cbShow.Size = New System.Drawing.Size(110, 17)
        Me.cbShow.TabIndex = 29
        Me.cbShow.Text = "Show on ribbon"
        Me.cbShow.UseVisualStyleBackColor = True
        '
        'StampDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(468, 227)
        Me.Controls.Add(Me.cbShow)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.NudStampTransparency)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.NudHorizontal)
        Me.Controls.Add(Me.NudVertical)
        Me.Controls.Add(Me.NudStampRotation)
        Me.Controls.Add(Me.Position9)
        Me.Controls.Add(Me.Position6)
        Me.Controls.Add(Me.Position3)
        Me.Controls.Add(Me.Position8)
        Me.Controls.Add(Me.Position7)
        Me.Controls.Add(Me.Position5)
        Me.Controls.Add(Me.Position4)
        Me.Controls.Add(Me.Position2)
        Me.Controls.Add(Me.Position1)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.CbStampBorderDashStyle1)
        Me.Controls.Add(Me.TxtStamp)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label28)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblBorderColor)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label29)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.BtnStampBorderColor)
        Me.Controls.Add(Me.BtnStampBackground)
        Me.Controls.Add(Me.BtnStampFont)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "StampDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit default stamp settings"
        CType(Me.NudStampRotation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudVertical, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudHorizontal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NudStampTransparency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents FontDialog1 As FontDialog
    Friend WithEvents CbStampBorderDashStyle1 As ComboBox
    Friend WithEvents TxtStamp As TextBox
    Friend WithEvents Label25 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents LblBorderColor As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents BtnStampBorderColor As Button
    Friend WithEvents BtnStampBackground As Button
    Friend WithEvents NudStampRotation As NumericUpDown
    Friend WithEvents BtnStampFont As Button
    Friend WithEvents dlgColour As ColorDialog
    Friend WithEvents BtnOK As Button
    Friend WithEvents Position1 As Button
    Friend WithEvents Position2 As Button
    Friend WithEvents Position3 As Button
    Friend WithEvents Position4 As Button
    Friend WithEvents Position5 As Button
    Friend WithEvents Position6 As Button
    Friend WithEvents Position7 As Button
    Friend WithEvents Position8 As Button
    Friend WithEvents Position9 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents BtnCancel As Button
    Friend WithEvents NudVertical As NumericUpDown
    Friend WithEvents NudHorizontal As NumericUpDown
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents NudStampTransparency As NumericUpDown
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents cbShow As CheckBox
End Class
