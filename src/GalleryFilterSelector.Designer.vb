Imports QuaveVan.Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GalleryFilterSelector
    Inherits DefaultDialog


    'Dialog overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GalleryFilterSelector))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnCancel = New System.Windows.Forms.Button()
        Me.BtnOK = New System.Windows.Forms.Button()
        Me.CheckedListBox = New QuaveVan.CheckedListBox()
        Me.btnDownloadGalleries = New System.Windows.Forms.Button()
        Me.PPTCheckedListBox = New QuaveVan.CheckedListBox()
        Me.PPTLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(280, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Select Custom/Team Slide Libraries to include in filter:"
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BtnCancel.Location = New System.Drawing.Point(297, 438)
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
        Me.BtnOK.Location = New System.Drawing.Point(216, 438)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(75, 23)
        Me.BtnOK.TabIndex = 4
        Me.BtnOK.Text = "OK"
        Me.BtnOK.UseVisualStyleBackColor = True
        '
        'CheckedListBox
        '
        Me.CheckedListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckedListBox.FormattingEnabled = True
        Me.CheckedListBox.Location = New System.Drawing.Point(12, 41)
        Me.CheckedListBox.Name = "CheckedListBox"
        Me.CheckedListBox.Size = New System.Drawing.Size(359, 174)
        Me.CheckedListBox.TabIndex = 6
        '
        'btnDownloadGalleries
        '
        Me.btnDownloadGalleries.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDownloadGalleries.AutoSize = True
        Me.btnDownloadGalleries.Location = New System.Drawing.Point(12, 438)
        Me.btnDownloadGalleries.Name = "btnDownloadGalleries"
        Me.btnDownloadGalleries.Size = New System.Drawing.Size(180, 23)
        Me.btnDownloadGalleries.TabIndex = 7
        Me.btnDownloadGalleries.Text = "Download new libraries ..."
        Me.btnDownloadGalleries.UseVisualStyleBackColor = True
        '
        'PPTCheckedListBox
        '
        Me.PPTCheckedListBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PPTCheckedListBox.FormattingEnabled = True
        Me.PPTCheckedListBox.Location = New System.Drawing.Point(12, 245)
        Me.PPTCheckedListBox.Name = "PPTCheckedListBox"
        Me.PPTCheckedListBox.Size = New System.Drawing.Size(359, 174)
        Me.PPTCheckedListBox.TabIndex = 6
        '
        'PPTLabel
        '
        Me.PPTLabel.AutoSize = True
        Me.PPTLabel.Location = New System.Drawing.Point(12, 230)
        Me.PPTLabel.Name = "PPTLabel"
        Me.PPTLabel.Size = New System.Drawing.Size(262, 13)
        Me.PPTLabel.TabIndex = 5
        Me.PPTLabel.Text = "Select QuaveVan libraries to include in filter:"
        '
        'GalleryFilterSelector
        '
        Me.AcceptButton = Me.BtnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.BtnCancel
        Me.ClientSize = New System.Drawing.Size(384, 473)
        Me.Controls.Add(Me.PPTLabel)
        Me.Controls.Add(Me.btnDownloadGalleries)
        Me.Controls.Add(Me.PPTCheckedListBox)
        Me.Controls.Add(Me.CheckedListBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOK)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(400, 300)
        Me.Name = "GalleryFilterSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Filter Libraries"
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents BtnCancel As Button
    Friend WithEvents BtnOK As Button
    Friend WithEvents CheckedListBox As CheckedListBox
    Friend WithEvents btnDownloadGalleries As Button
    Friend WithEvents PPTCheckedListBox As CheckedListBox
    Friend WithEvents PPTLabel As Label
End Class
