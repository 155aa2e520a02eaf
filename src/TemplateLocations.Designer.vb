<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Class TemplateLocations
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TemplateLocations))
        Me.cbOfficeTemplates = New System.Windows.Forms.CheckBox()
        Me.cbOfficePersonalTemplates = New System.Windows.Forms.CheckBox()
        Me.cbValviLorTemplates = New System.Windows.Forms.CheckBox()
        Me.cbAdditionalTemplates = New System.Windows.Forms.CheckBox()
        Me.tbOfficeTemplates = New System.Windows.Forms.TextBox()
        Me.tbOfficePersonalTemplates = New System.Windows.Forms.TextBox()
        Me.tbValviLorTemplates = New System.Windows.Forms.TextBox()
        Me.tbAdditionalTemplates = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cbReset = New System.Windows.Forms.Button()
        Me.tbOfficeShortname = New System.Windows.Forms.TextBox()
        Me.tbOfficePersonalShortname = New System.Windows.Forms.TextBox()
        Me.tbValviLorShortname = New System.Windows.Forms.TextBox()
        Me.tbAdditionalShortname = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbOfficeTemplates
        '
        Me.cbOfficeTemplates.AutoSize = True
        Me.cbOfficeTemplates.Location = New System.Drawing.Point(39, 103)
        Me.cbOfficeTemplates.Name = "cbOfficeTemplates"
        Me.cbOfficeTemplates.Size = New System.Drawing.Size(15, 14)
        Me.cbOfficeTemplates.TabIndex = 1
        Me.cbOfficeTemplates.UseVisualStyleBackColor = True
        '
        'cbOfficePersonalTemplates
        '
        Me.cbOfficePersonalTemplates.AutoSize = True
        Me.cbOfficePersonalTemplates.Location = New System.Drawing.Point(39, 131)
        Me.cbOfficePersonalTemplates.Name = "cbOfficePersonalTemplates"
        Me.cbOfficePersonalTemplates.Size = New System.Drawing.Size(15, 14)
        Me.cbOfficePersonalTemplates.TabIndex = 1
        Me.cbOfficePersonalTemplates.UseVisualStyleBackColor = True
        '
        'cbValviLorTemplates
        '
        Me.cbValviLorTemplates.AutoSize = True
        Me.cbValviLorTemplates.Location = New System.Drawing.Point(39, 159)
        Me.cbValviLorTemplates.Name = "cbValviLorTemplates"
        Me.cbValviLorTemplates.Size = New System.Drawing.Size(15, 14)
        Me.cbValviLorTemplates.TabIndex = 1
        Me.cbValviLorTemplates.UseVisualStyleBackColor = True
        '
        'cbAdditionalTemplates
        '
        Me.cbAdditionalTemplates.AutoSize = True
        Me.cbAdditionalTemplates.Location = New System.Drawing.Point(39, 187)
        Me.cbAdditionalTemplates.Name = "cbAdditionalTemplates"
        Me.cbAdditionalTemplates.Size = New System.Drawing.Size(15, 14)
        Me.cbAdditionalTemplates.TabIndex = 1
        Me.cbAdditionalTemplates.UseVisualStyleBackColor = True
        '
        'tbOfficeTemplates
        '
        Me.tbOfficeTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbOfficeTemplates.Location = New System.Drawing.Point(211, 100)
        Me.tbOfficeTemplates.Name = "tbOfficeTemplates"
        Me.tbOfficeTemplates.Size = New System.Drawing.Size(403, 22)
        Me.tbOfficeTemplates.TabIndex = 2
        '
        'tbOfficePersonalTemplates
        '
        Me.tbOfficePersonalTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbOfficePersonalTemplates.Location = New System.Drawing.Point(211, 128)
        Me.tbOfficePersonalTemplates.Name = "tbOfficePersonalTemplates"
        Me.tbOfficePersonalTemplates.Size = New System.Drawing.Size(403, 22)
        Me.tbOfficePersonalTemplates.TabIndex = 2
        '
        'tbValviLorTemplates
        '
        Me.tbValviLorTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbValviLorTemplates.Location = New System.Drawing.Point(211, 156)
        Me.tbValviLorTemplates.Name = "tbValviLorTemplates"
        Me.tbValviLorTemplates.Size = New System.Drawing.Size(403, 22)
        Me.tbValviLorTemplates.TabIndex = 2
        '
        'tbAdditionalTemplates
        '
        Me.tbAdditionalTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbAdditionalTemplates.Location = New System.Drawing.Point(211, 184)
        Me.tbAdditionalTemplates.Name = "tbAdditionalTemplates"
        Me.tbAdditionalTemplates.Size = New System.Drawing.Size(403, 22)
        Me.tbAdditionalTemplates.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(13, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(367, 21)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Template/presentation locations for New Templates:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(573, 228)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(492, 228)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(211, 81)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Folder location"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(27, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Show?"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(620, 98)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(620, 126)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 23)
        Me.Button2.TabIndex = 6
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(620, 154)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 23)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(620, 182)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 23)
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "..."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'cbReset
        '
        Me.cbReset.Location = New System.Drawing.Point(30, 228)
        Me.cbReset.Name = "cbReset"
        Me.cbReset.Size = New System.Drawing.Size(75, 23)
        Me.cbReset.TabIndex = 7
        Me.cbReset.Text = "Reset ..."
        Me.cbReset.UseVisualStyleBackColor = True
        '
        'tbOfficeShortname
        '
        Me.tbOfficeShortname.Location = New System.Drawing.Point(90, 100)
        Me.tbOfficeShortname.Name = "tbOfficeShortname"
        Me.tbOfficeShortname.Size = New System.Drawing.Size(100, 22)
        Me.tbOfficeShortname.TabIndex = 8
        '
        'tbOfficePersonalShortname
        '
        Me.tbOfficePersonalShortname.Location = New System.Drawing.Point(90, 128)
        Me.tbOfficePersonalShortname.Name = "tbOfficePersonalShortname"
        Me.tbOfficePersonalShortname.Size = New System.Drawing.Size(100, 22)
        Me.tbOfficePersonalShortname.TabIndex = 8
        '
        'tbValviLorShortname
        '
        Me.tbValviLorShortname.Location = New System.Drawing.Point(90, 156)
        Me.tbValviLorShortname.Name = "tbValviLorShortname"
        Me.tbValviLorShortname.Size = New System.Drawing.Size(100, 22)
        Me.tbValviLorShortname.TabIndex = 8
        '
        'tbAdditionalShortname
        '
        Me.tbAdditionalShortname.Location = New System.Drawing.Point(90, 184)
        Me.tbAdditionalShortname.Name = "tbAdditionalShortname"
        Me.tbAdditionalShortname.Size = New System.Drawing.Size(100, 22)
        Me.tbAdditionalShortname.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(87, 81)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(66, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Description"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(612, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'TemplateLocations
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(660, 268)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.tbAdditionalShortname)
        Me.Controls.Add(Me.tbValviLorShortname)
        Me.Controls.Add(Me.tbOfficePersonalShortname)
        Me.Controls.Add(Me.tbOfficeShortname)
        Me.Controls.Add(Me.cbReset)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.tbAdditionalTemplates)
        Me.Controls.Add(Me.tbValviLorTemplates)
        Me.Controls.Add(Me.tbOfficePersonalTemplates)
        Me.Controls.Add(Me.tbOfficeTemplates)
        Me.Controls.Add(Me.cbAdditionalTemplates)
        Me.Controls.Add(Me.cbValviLorTemplates)
        Me.Controls.Add(Me.cbOfficePersonalTemplates)
        Me.Controls.Add(Me.cbOfficeTemplates)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TemplateLocations"
        Me.Text = "Configure template locations on the new template listing"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbOfficeTemplates As System.Windows.Forms.CheckBox
    Friend WithEvents cbOfficePersonalTemplates As System.Windows.Forms.CheckBox
    Friend WithEvents cbValviLorTemplates As System.Windows.Forms.CheckBox
    Friend WithEvents cbAdditionalTemplates As System.Windows.Forms.CheckBox
    Friend WithEvents tbOfficeTemplates As System.Windows.Forms.TextBox
    Friend WithEvents tbOfficePersonalTemplates As System.Windows.Forms.TextBox
    Friend WithEvents tbValviLorTemplates As System.Windows.Forms.TextBox
    Friend WithEvents tbAdditionalTemplates As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents cbReset As System.Windows.Forms.Button
    Friend WithEvents tbOfficeShortname As System.Windows.Forms.TextBox
    Friend WithEvents tbOfficePersonalShortname As System.Windows.Forms.TextBox
    Friend WithEvents tbValviLorShortname As System.Windows.Forms.TextBox
    Friend WithEvents tbAdditionalShortname As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As PictureBox
End Class
