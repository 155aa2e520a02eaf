<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GalleryDownloadSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GalleryDownloadSelector))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.LblDownloadSize = New System.Windows.Forms.Label()
        Me.LabelDownloadSize = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbChanges = New System.Windows.Forms.CheckBox()
        Me.rbNew = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DownloadCheckedListBox = New QuaveVan.CheckedListBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(314, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Download new/updated libraries from quavevan.com:"
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(306, 495)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 23)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "Cancel"
        Me.BtnCancel.UseVisualStyleBackColor = True
        '
        'BtnOK
        '
        Me.BtnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BtnOK.Location = New System.Drawing.Point(225, 495)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 4
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'LblDownloadSize
        '
        Me.LblDownloadSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LblDownloadSize.AutoSize = True
        Me.LblDownloadSize.Location = New System.Drawing.Point(12, 468)
        Me.LblDownloadSize.Name = "LblDownloadSize"
        Me.LblDownloadSize.Size = New System.Drawing.Size(113, 13)
        Me.LblDownloadSize.TabIndex = 7
        Me.LblDownloadSize.Text = "Total download size:"
        '
        'LabelDownloadSize
        '
        Me.LabelDownloadSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LabelDownloadSize.AutoSize = True
        Me.LabelDownloadSize.Location = New System.Drawing.Point(141, 468)
        Me.LabelDownloadSize.Name = "LabelDownloadSize"
        Me.LabelDownloadSize.Size = New System.Drawing.Size(30, 13)
        Me.LabelDownloadSize.TabIndex = 8
        Me.LabelDownloadSize.Text = "0Mb"
        Me.LabelDownloadSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbChanges)
        Me.Panel1.Controls.Add(Me.rbNew)
        Me.Panel1.Location = New System.Drawing.Point(12, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(261, 30)
        Me.Panel1.TabIndex = 11
        '
        'rbChanges
        '
        Me.rbChanges.AutoSize = True
        Me.rbChanges.Location = New System.Drawing.Point(113, 6)
        Me.rbChanges.Name = "rbChanges"
        Me.rbChanges.Size = New System.Drawing.Size(115, 17)
        Me.rbChanges.TabIndex = 2
        Me.rbChanges.Text = "Updated libraries"
        Me.ToolTip1.SetToolTip(Me.rbChanges, "Libraries previously downloaded but now " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "with new shapes and slides to download" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.rbChanges.UseVisualStyleBackColor = True
        '
        'rbNew
        '
        Me.rbNew.AutoSize = True
        Me.rbNew.Location = New System.Drawing.Point(0, 6)
        Me.rbNew.Name = "rbNew"
        Me.rbNew.Size = New System.Drawing.Size(93, 17)
        Me.rbNew.TabIndex = 1
        Me.rbNew.Text = "New libraries"
        Me.ToolTip1.SetToolTip(Me.rbNew, "New libraries not yet downloaded")
        Me.rbNew.UseVisualStyleBackColor = True
        '
        'DownloadCheckedListBox
        '
        Me.DownloadCheckedListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DownloadCheckedListBox.FormattingEnabled = True
        Me.DownloadCheckedListBox.Location = New System.Drawing.Point(12, 60)
        Me.DownloadCheckedListBox.Name = "DownloadCheckedListBox"
        Me.DownloadCheckedListBox.Size = New System.Drawing.Size(369, 378)
        Me.DownloadCheckedListBox.TabIndex = 6
        '
        'GalleryDownloadSelector
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(393, 530)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblDownloadSize)
        Me.Controls.Add(Me.DownloadCheckedListBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LabelDownloadSize)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(300, 300)
        Me.Name = "GalleryDownloadSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Slide Libraries to Download"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents DownloadCheckedListBox As CheckedListBox
    Friend WithEvents LblDownloadSize As Label
    Friend WithEvents LabelDownloadSize As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents rbChanges As CheckBox
    Friend WithEvents rbNew As CheckBox
End Class
