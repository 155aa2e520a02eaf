<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ReplaceTextRenamed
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
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextToBlank = New System.Windows.Forms.RadioButton()
        Me.TextToDots = New System.Windows.Forms.RadioButton()
        Me.TextToCustom = New System.Windows.Forms.RadioButton()
        Me.SetAsDefault = New System.Windows.Forms.CheckBox()
        Me.CustomText = New System.Windows.Forms.TextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Redact = New System.Windows.Forms.RadioButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OnlyShapesWithText = New System.Windows.Forms.CheckBox()
        Me.ChkKeepShapeSameSize = New System.Windows.Forms.CheckBox()
        Me.RedactCharacter = New System.Windows.Forms.TextBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(269, 270)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(350, 270)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Location = New System.Drawing.Point(383, 9)
        Me.PictureBox1.Image = My.Resources.Resources.ppt_productivity_device_icon64
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(13, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(183, 21)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Delete or Replace All Text"
        '
        'TextToBlank
        '
        Me.TextToBlank.AutoSize = True
        Me.TextToBlank.Checked = True
        Me.TextToBlank.Location = New System.Drawing.Point(5, 5)
        Me.TextToBlank.Margin = New System.Windows.Forms.Padding(5)
        Me.TextToBlank.Name = "TextToBlank"
        Me.TextToBlank.Size = New System.Drawing.Size(97, 17)
        Me.TextToBlank.TabIndex = 7
        Me.TextToBlank.TabStop = True
        Me.TextToBlank.Text = "Delete All Text"
        Me.ToolTip1.SetToolTip(Me.TextToBlank, "Delete all text from selected shapes " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and tables of selected sl" &
        "ide(s)")
        Me.TextToBlank.UseVisualStyleBackColor = True
        '
        'TextToDots
        '
        Me.TextToDots.AutoSize = True
        Me.TextToDots.Location = New System.Drawing.Point(5, 32)
        Me.TextToDots.Margin = New System.Windows.Forms.Padding(5)
        Me.TextToDots.Name = "TextToDots"
        Me.TextToDots.Size = New System.Drawing.Size(104, 17)
        Me.TextToDots.TabIndex = 7
        Me.TextToDots.Text = "Text to Dots (...)"
        Me.ToolTip1.SetToolTip(Me.TextToDots, "Replaces all text in selected shapes and tables " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "of selected slide(s" &
        ") with three dots" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.TextToDots.UseVisualStyleBackColor = True
        '
        'TextToCustom
        '
        Me.TextToCustom.AutoSize = True
        Me.TextToCustom.Location = New System.Drawing.Point(5, 59)
        Me.TextToCustom.Margin = New System.Windows.Forms.Padding(5)
        Me.TextToCustom.Name = "TextToCustom"
        Me.TextToCustom.Size = New System.Drawing.Size(90, 17)
        Me.TextToCustom.TabIndex = 7
        Me.TextToCustom.Text = "Custom Text:"
        Me.ToolTip1.SetToolTip(Me.TextToCustom, "Replaces all text in each selected shape and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tables of selected sli" &
        "de(s) with your custom text")
        Me.TextToCustom.UseVisualStyleBackColor = True
        '
        'SetAsDefault
        '
        Me.SetAsDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SetAsDefault.AutoSize = True
        Me.SetAsDefault.Location = New System.Drawing.Point(46, 274)
        Me.SetAsDefault.Name = "SetAsDefault"
        Me.SetAsDefault.Size = New System.Drawing.Size(125, 17)
        Me.SetAsDefault.TabIndex = 8
        Me.SetAsDefault.Text = "Remember Settings"
        Me.ToolTip1.SetToolTip(Me.SetAsDefault, "Remember these settings as default")
        Me.SetAsDefault.UseVisualStyleBackColor = True
        '
        'CustomText
        '
        Me.CustomText.Location = New System.Drawing.Point(171, 139)
        Me.CustomText.Name = "CustomText"
        Me.CustomText.Size = New System.Drawing.Size(138, 22)
        Me.CustomText.TabIndex = 9
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.TextToBlank)
        Me.FlowLayoutPanel1.Controls.Add(Me.TextToDots)
        Me.FlowLayoutPanel1.Controls.Add(Me.TextToCustom)
        Me.FlowLayoutPanel1.Controls.Add(Me.Redact)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(72, 81)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(117, 108)
        Me.FlowLayoutPanel1.TabIndex = 10
        '
        'Redact
        '
        Me.Redact.AutoSize = True
        Me.Redact.Location = New System.Drawing.Point(5, 86)
        Me.Redact.Margin = New System.Windows.Forms.Padding(5)
        Me.Redact.Name = "Redact"
        Me.Redact.Size = New System.Drawing.Size(63, 17)
        Me.Redact.TabIndex = 7
        Me.Redact.Text = "Redact:"
        Me.ToolTip1.SetToolTip(Me.Redact, "Replaces each character in selected shapes and " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tables of select" &
        "ed slide(s) with your custom character" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.Redact.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Replace text with:"
        '
        'OnlyShapesWithText
        '
        Me.OnlyShapesWithText.AutoSize = True
        Me.OnlyShapesWithText.Location = New System.Drawing.Point(46, 203)
        Me.OnlyShapesWithText.Name = "OnlyShapesWithText"
        Me.OnlyShapesWithText.Size = New System.Drawing.Size(177, 17)
        Me.OnlyShapesWithText.TabIndex = 13
        Me.OnlyShapesWithText.Text = "Only update shapes with text"
        Me.OnlyShapesWithText.UseVisualStyleBackColor = True
        '
        'ChkKeepShapeSameSize
        '
        Me.ChkKeepShapeSameSize.AutoSize = True
        Me.ChkKeepShapeSameSize.Location = New System.Drawing.Point(46, 227)
        Me.ChkKeepShapeSameSize.Name = "ChkKeepShapeSameSize"
        Me.ChkKeepShapeSameSize.Size = New System.Drawing.Size(233, 17)
        Me.ChkKeepShapeSameSize.TabIndex = 14
        Me.ChkKeepShapeSameSize.Text = "Keep shapes same size (turns off autofit)"
        Me.ChkKeepShapeSameSize.UseVisualStyleBackColor = True
        '
        'RedactCharacter
        '
        Me.RedactCharacter.Location = New System.Drawing.Point(171, 166)
        Me.RedactCharacter.MaxLength = 1
        Me.RedactCharacter.Name = "RedactCharacter"
        Me.RedactCharacter.Size = New System.Drawing.Size(34, 22)
        Me.RedactCharacter.TabIndex = 9
        '
        'ReplaceText
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(429, 305)
        Me.Controls.Add(Me.ChkKeepShapeSameSize)
        Me.Controls.Add(Me.OnlyShapesWithText)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RedactCharacter)
        Me.Controls.Add(Me.CustomText)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.SetAsDefault)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(490, 400)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "ReplaceText"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Replace All Text"
        Me.Icon = My.Resources.Resources.sconey
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents TextToBlank As System.Windows.Forms.RadioButton
    Private WithEvents TextToDots As System.Windows.Forms.RadioButton
    Private WithEvents TextToCustom As System.Windows.Forms.RadioButton
    Private WithEvents SetAsDefault As System.Windows.Forms.CheckBox
    Private WithEvents CustomText As System.Windows.Forms.TextBox
    Private WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents OnlyShapesWithText As System.Windows.Forms.CheckBox
    Friend WithEvents ChkKeepShapeSameSize As System.Windows.Forms.CheckBox
    Private WithEvents Redact As System.Windows.Forms.RadioButton
    Private WithEvents RedactCharacter As System.Windows.Forms.TextBox
End Class
