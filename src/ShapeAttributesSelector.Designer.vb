<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(False)> _
Partial Class ShapeAttributesSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShapeAttributesSelector))
        Me.cbHeight = New System.Windows.Forms.CheckBox()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.cbFillColor = New System.Windows.Forms.CheckBox()
        Me.cbLineColor = New System.Windows.Forms.CheckBox()
        Me.cbWidth = New System.Windows.Forms.CheckBox()
        Me.cbShape = New System.Windows.Forms.CheckBox()
        Me.cbFontSize = New System.Windows.Forms.CheckBox()
        Me.cbFont = New System.Windows.Forms.CheckBox()
        Me.cbTextVerticalAlignment = New System.Windows.Forms.CheckBox()
        Me.cbTextHorizontalAlignment = New System.Windows.Forms.CheckBox()
        Me.cbShadow = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbFontColor = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbItalics = New System.Windows.Forms.CheckBox()
        Me.cbBoldness = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbHeight
        '
        Me.cbHeight.AutoSize = True
        Me.cbHeight.Location = New System.Drawing.Point(6, 44)
        Me.cbHeight.Name = "cbHeight"
        Me.cbHeight.Size = New System.Drawing.Size(61, 17)
        Me.cbHeight.TabIndex = 0
        Me.cbHeight.Text = "Height"
        Me.cbHeight.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.Location = New System.Drawing.Point(390, 280)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnSelect.TabIndex = 1
        Me.btnSelect.Text = "OK"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'cbFillColor
        '
        Me.cbFillColor.AutoSize = True
        Me.cbFillColor.Location = New System.Drawing.Point(6, 21)
        Me.cbFillColor.Name = "cbFillColor"
        Me.cbFillColor.Size = New System.Drawing.Size(72, 17)
        Me.cbFillColor.TabIndex = 2
        Me.cbFillColor.Text = "Fill Color"
        Me.cbFillColor.UseVisualStyleBackColor = True
        '
        'cbLineColor
        '
        Me.cbLineColor.AutoSize = True
        Me.cbLineColor.Location = New System.Drawing.Point(6, 44)
        Me.cbLineColor.Name = "cbLineColor"
        Me.cbLineColor.Size = New System.Drawing.Size(78, 17)
        Me.cbLineColor.TabIndex = 3
        Me.cbLineColor.Text = "Line Color"
        Me.cbLineColor.UseVisualStyleBackColor = True
        '
        'cbWidth
        '
        Me.cbWidth.AutoSize = True
        Me.cbWidth.Location = New System.Drawing.Point(6, 67)
        Me.cbWidth.Name = "cbWidth"
        Me.cbWidth.Size = New System.Drawing.Size(58, 17)
        Me.cbWidth.TabIndex = 4
        Me.cbWidth.Text = "Width"
        Me.cbWidth.UseVisualStyleBackColor = True
        '
        'cbShape
        '
        Me.cbShape.AutoSize = True
        Me.cbShape.Location = New System.Drawing.Point(6, 21)
        Me.cbShape.Name = "cbShape"
        Me.cbShape.Size = New System.Drawing.Size(84, 17)
        Me.cbShape.TabIndex = 5
        Me.cbShape.Text = "Shape Type"
        Me.ToolTip1.SetToolTip(Me.cbShape, "Note some shapes types are defined as ""Mixed"" by PowerPoint, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "so unexpected shapes like Graphs may be selected when your " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "current selection looks like an Arrow but has a type of ""Mixed""")
        Me.cbShape.UseVisualStyleBackColor = True
        '
        'cbFontSize
        '
        Me.cbFontSize.AutoSize = True
        Me.cbFontSize.Location = New System.Drawing.Point(6, 44)
        Me.cbFontSize.Name = "cbFontSize"
        Me.cbFontSize.Size = New System.Drawing.Size(73, 17)
        Me.cbFontSize.TabIndex = 6
        Me.cbFontSize.Text = "Font Size"
        Me.cbFontSize.UseVisualStyleBackColor = True
        '
        'cbFont
        '
        Me.cbFont.AutoSize = True
        Me.cbFont.Location = New System.Drawing.Point(6, 21)
        Me.cbFont.Name = "cbFont"
        Me.cbFont.Size = New System.Drawing.Size(50, 17)
        Me.cbFont.TabIndex = 6
        Me.cbFont.Text = "Font"
        Me.cbFont.UseVisualStyleBackColor = True
        '
        'cbTextVerticalAlignment
        '
        Me.cbTextVerticalAlignment.AutoSize = True
        Me.cbTextVerticalAlignment.Location = New System.Drawing.Point(6, 44)
        Me.cbTextVerticalAlignment.Name = "cbTextVerticalAlignment"
        Me.cbTextVerticalAlignment.Size = New System.Drawing.Size(142, 17)
        Me.cbTextVerticalAlignment.TabIndex = 7
        Me.cbTextVerticalAlignment.Text = "Vertical Text Alignment"
        Me.cbTextVerticalAlignment.UseVisualStyleBackColor = True
        '
        'cbTextHorizontalAlignment
        '
        Me.cbTextHorizontalAlignment.AutoSize = True
        Me.cbTextHorizontalAlignment.Location = New System.Drawing.Point(6, 21)
        Me.cbTextHorizontalAlignment.Name = "cbTextHorizontalAlignment"
        Me.cbTextHorizontalAlignment.Size = New System.Drawing.Size(159, 17)
        Me.cbTextHorizontalAlignment.TabIndex = 8
        Me.cbTextHorizontalAlignment.Text = "Horizontal Text Alignment"
        Me.cbTextHorizontalAlignment.UseVisualStyleBackColor = True
        '
        'cbShadow
        '
        Me.cbShadow.AutoSize = True
        Me.cbShadow.Location = New System.Drawing.Point(6, 21)
        Me.cbShadow.Name = "cbShadow"
        Me.cbShadow.Size = New System.Drawing.Size(68, 17)
        Me.cbShadow.TabIndex = 9
        Me.cbShadow.Text = "Shadow"
        Me.ToolTip1.SetToolTip(Me.cbShadow, "Relates to Shape Shadow, not text shadow")
        Me.cbShadow.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(13, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(350, 21)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Select additional shapes with the same attributes:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(478, 247)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 13)
        Me.Label2.TabIndex = 11
        '
        'cbFontColor
        '
        Me.cbFontColor.AutoSize = True
        Me.cbFontColor.Location = New System.Drawing.Point(6, 67)
        Me.cbFontColor.Name = "cbFontColor"
        Me.cbFontColor.Size = New System.Drawing.Size(81, 17)
        Me.cbFontColor.TabIndex = 12
        Me.cbFontColor.Text = "Font Color"
        Me.cbFontColor.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.cbItalics)
        Me.GroupBox1.Controls.Add(Me.cbBoldness)
        Me.GroupBox1.Controls.Add(Me.cbFont)
        Me.GroupBox1.Controls.Add(Me.cbFontSize)
        Me.GroupBox1.Location = New System.Drawing.Point(318, 66)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(147, 120)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Font"
        '
        'cbItalics
        '
        Me.cbItalics.AutoSize = True
        Me.cbItalics.Location = New System.Drawing.Point(6, 91)
        Me.cbItalics.Name = "cbItalics"
        Me.cbItalics.Size = New System.Drawing.Size(55, 17)
        Me.cbItalics.TabIndex = 7
        Me.cbItalics.Text = "Italics"
        Me.ToolTip1.SetToolTip(Me.cbItalics, "Matches whether the shape text has the same italics or non-italics applied")
        Me.cbItalics.UseVisualStyleBackColor = True
        '
        'cbBoldness
        '
        Me.cbBoldness.AutoSize = True
        Me.cbBoldness.Location = New System.Drawing.Point(6, 68)
        Me.cbBoldness.Name = "cbBoldness"
        Me.cbBoldness.Size = New System.Drawing.Size(72, 17)
        Me.cbBoldness.TabIndex = 7
        Me.cbBoldness.Text = "Boldness"
        Me.ToolTip1.SetToolTip(Me.cbBoldness, "Matches whether the shape text is bold or unbold")
        Me.cbBoldness.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cbShape)
        Me.GroupBox2.Controls.Add(Me.cbHeight)
        Me.GroupBox2.Controls.Add(Me.cbWidth)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 66)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(147, 120)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Shape"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cbFontColor)
        Me.GroupBox3.Controls.Add(Me.cbLineColor)
        Me.GroupBox3.Controls.Add(Me.cbFillColor)
        Me.GroupBox3.Location = New System.Drawing.Point(165, 66)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(147, 120)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Color"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cbTextHorizontalAlignment)
        Me.GroupBox4.Controls.Add(Me.cbTextVerticalAlignment)
        Me.GroupBox4.Location = New System.Drawing.Point(165, 193)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(300, 76)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Text Alignment"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbShadow)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 193)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(147, 76)
        Me.GroupBox5.TabIndex = 18
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Shadow"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(436, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 19
        Me.PictureBox1.TabStop = False
        '
        'ShapeAttributesSelector
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(483, 312)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShapeAttributesSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Shapes by Attributes"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents cbHeight As CheckBox
    Friend WithEvents btnSelect As Button
    Friend WithEvents cbFillColor As CheckBox
    Friend WithEvents cbLineColor As CheckBox
    Friend WithEvents cbWidth As CheckBox
    Friend WithEvents cbShape As CheckBox
    Friend WithEvents cbFontSize As CheckBox
    Friend WithEvents cbFont As CheckBox
    Friend WithEvents cbTextVerticalAlignment As CheckBox
    Friend WithEvents cbTextHorizontalAlignment As CheckBox
    Friend WithEvents cbShadow As CheckBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cbFontColor As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents cbBoldness As CheckBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents cbItalics As CheckBox
    Friend WithEvents PictureBox1 As PictureBox
End Class
