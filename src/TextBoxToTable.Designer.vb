<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextBoxToTable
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextBoxToTable))
        Me.RadioComma = New System.Windows.Forms.RadioButton()
        Me.RadioTab = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OtherChar = New System.Windows.Forms.TextBox()
        Me.RadioOther = New System.Windows.Forms.RadioButton()
        Me.RadioNone = New System.Windows.Forms.RadioButton()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.keepSameHeight = New System.Windows.Forms.CheckBox()
        Me.chkReplaceTextbox = New System.Windows.Forms.CheckBox()
        Me.FormatOptions = New System.Windows.Forms.GroupBox()
        Me.chkKeepFormatting = New System.Windows.Forms.CheckBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.linkLearnMore = New System.Windows.Forms.LinkLabel()
        Me.GroupBox1.SuspendLayout()
        Me.FormatOptions.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadioComma
        '
        Me.RadioComma.AutoSize = True
        Me.RadioComma.Location = New System.Drawing.Point(6, 66)
        Me.RadioComma.Name = "RadioComma"
        Me.RadioComma.Size = New System.Drawing.Size(63, 17)
        Me.RadioComma.TabIndex = 1
        Me.RadioComma.Text = "Comma"
        Me.RadioComma.UseVisualStyleBackColor = True
        '
        'RadioTab
        '
        Me.RadioTab.AutoSize = True
        Me.RadioTab.Location = New System.Drawing.Point(6, 42)
        Me.RadioTab.Name = "RadioTab"
        Me.RadioTab.Size = New System.Drawing.Size(43, 17)
        Me.RadioTab.TabIndex = 1
        Me.RadioTab.Text = "Tab"
        Me.RadioTab.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OtherChar)
        Me.GroupBox1.Controls.Add(Me.RadioOther)
        Me.GroupBox1.Controls.Add(Me.RadioComma)
        Me.GroupBox1.Controls.Add(Me.RadioNone)
        Me.GroupBox1.Controls.Add(Me.RadioTab)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 65)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(151, 120)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Column delimiter"
        '
        'OtherChar
        '
        Me.OtherChar.Location = New System.Drawing.Point(63, 89)
        Me.OtherChar.MaxLength = 3
        Me.OtherChar.Name = "OtherChar"
        Me.OtherChar.Size = New System.Drawing.Size(30, 22)
        Me.OtherChar.TabIndex = 2
        '
        'RadioOther
        '
        Me.RadioOther.AutoSize = True
        Me.RadioOther.Location = New System.Drawing.Point(6, 89)
        Me.RadioOther.Name = "RadioOther"
        Me.RadioOther.Size = New System.Drawing.Size(55, 17)
        Me.RadioOther.TabIndex = 1
        Me.RadioOther.Text = "Other"
        Me.RadioOther.UseVisualStyleBackColor = True
        '
        'RadioNone
        '
        Me.RadioNone.AutoSize = True
        Me.RadioNone.Checked = True
        Me.RadioNone.Location = New System.Drawing.Point(6, 19)
        Me.RadioNone.Name = "RadioNone"
        Me.RadioNone.Size = New System.Drawing.Size(53, 17)
        Me.RadioNone.TabIndex = 1
        Me.RadioNone.TabStop = True
        Me.RadioNone.Text = "None"
        Me.RadioNone.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK.Location = New System.Drawing.Point(301, 222)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 3
        Me.OK.Text = "&OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(382, 222)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "&Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'keepSameHeight
        '
        Me.keepSameHeight.AutoSize = True
        Me.keepSameHeight.Checked = True
        Me.keepSameHeight.CheckState = System.Windows.Forms.CheckState.Checked
        Me.keepSameHeight.Location = New System.Drawing.Point(6, 18)
        Me.keepSameHeight.Name = "keepSameHeight"
        Me.keepSameHeight.Size = New System.Drawing.Size(174, 17)
        Me.keepSameHeight.TabIndex = 4
        Me.keepSameHeight.Text = "Table same height as textbox"
        Me.keepSameHeight.UseVisualStyleBackColor = True
        '
        'chkReplaceTextbox
        '
        Me.chkReplaceTextbox.AutoSize = True
        Me.chkReplaceTextbox.Checked = True
        Me.chkReplaceTextbox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkReplaceTextbox.Location = New System.Drawing.Point(6, 42)
        Me.chkReplaceTextbox.Name = "chkReplaceTextbox"
        Me.chkReplaceTextbox.Size = New System.Drawing.Size(142, 17)
        Me.chkReplaceTextbox.TabIndex = 5
        Me.chkReplaceTextbox.Text = "Table replaces textbox "
        Me.chkReplaceTextbox.UseVisualStyleBackColor = True
        '
        'FormatOptions
        '
        Me.FormatOptions.Controls.Add(Me.keepSameHeight)
        Me.FormatOptions.Controls.Add(Me.chkKeepFormatting)
        Me.FormatOptions.Controls.Add(Me.chkReplaceTextbox)
        Me.FormatOptions.Location = New System.Drawing.Point(169, 66)
        Me.FormatOptions.Name = "FormatOptions"
        Me.FormatOptions.Size = New System.Drawing.Size(191, 119)
        Me.FormatOptions.TabIndex = 6
        Me.FormatOptions.TabStop = False
        Me.FormatOptions.Text = "Format options"
        '
        'chkKeepFormatting
        '
        Me.chkKeepFormatting.AutoSize = True
        Me.chkKeepFormatting.Checked = True
        Me.chkKeepFormatting.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKeepFormatting.Location = New System.Drawing.Point(6, 64)
        Me.chkKeepFormatting.Name = "chkKeepFormatting"
        Me.chkKeepFormatting.Size = New System.Drawing.Size(109, 17)
        Me.chkKeepFormatting.TabIndex = 5
        Me.chkKeepFormatting.Text = "Keep formatting"
        Me.chkKeepFormatting.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(415, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(13, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(198, 21)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Textbox to Table conversion"
        '
        'linkLearnMore
        '
        Me.linkLearnMore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.linkLearnMore.AutoSize = True
        Me.linkLearnMore.Location = New System.Drawing.Point(379, 195)
        Me.linkLearnMore.Name = "linkLearnMore"
        Me.linkLearnMore.Size = New System.Drawing.Size(76, 13)
        Me.linkLearnMore.TabIndex = 23
        Me.linkLearnMore.TabStop = True
        Me.linkLearnMore.Text = "Learn more ..."
        '
        'TextBoxToTable
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(469, 252)
        Me.Controls.Add(Me.linkLearnMore)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.FormatOptions)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TextBoxToTable"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Textbox conversion options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.FormatOptions.ResumeLayout(False)
        Me.FormatOptions.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadioComma As System.Windows.Forms.RadioButton
    Friend WithEvents RadioTab As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OtherChar As System.Windows.Forms.TextBox
    Friend WithEvents RadioOther As System.Windows.Forms.RadioButton
    Friend WithEvents RadioNone As System.Windows.Forms.RadioButton
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents FormatOptions As System.Windows.Forms.GroupBox
    Private WithEvents keepSameHeight As System.Windows.Forms.CheckBox
    Private WithEvents chkReplaceTextbox As System.Windows.Forms.CheckBox
    Private WithEvents chkKeepFormatting As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents linkLearnMore As System.Windows.Forms.LinkLabel
End Class
