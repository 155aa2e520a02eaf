Partial Class AgendaImport
    Inherits QuaveVan.Common.DefaultDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AgendaImport))
        Me.Page1AgendaPrefill = New System.Windows.Forms.TableLayoutPanel()
        Me.AgendaPreviewPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tbItemPreview = New System.Windows.Forms.RichTextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.rbBlank = New System.Windows.Forms.RadioButton()
        Me.rbSectionNames = New System.Windows.Forms.RadioButton()
        Me.rbSlideTitles = New System.Windows.Forms.RadioButton()
        Me.rbSlideContent = New System.Windows.Forms.RadioButton()
        Me.rbClipboard = New System.Windows.Forms.RadioButton()
        Me.rbWizardSlides = New System.Windows.Forms.RadioButton()
        Me.rbExistingAgenda = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rbAllSlideTitles = New System.Windows.Forms.RadioButton()
        Me.Page1AgendaPrefill.SuspendLayout()
        Me.AgendaPreviewPanel.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Page1AgendaPrefill
        '
        Me.Page1AgendaPrefill.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Page1AgendaPrefill.AutoSize = True
        Me.Page1AgendaPrefill.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Page1AgendaPrefill.ColumnCount = 2
        Me.Page1AgendaPrefill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 23.63861!))
        Me.Page1AgendaPrefill.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 76.36139!))
        Me.Page1AgendaPrefill.Controls.Add(Me.AgendaPreviewPanel, 1, 1)
        Me.Page1AgendaPrefill.Controls.Add(Me.Label23, 0, 0)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbBlank, 0, 2)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbSectionNames, 0, 3)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbSlideTitles, 0, 4)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbSlideContent, 0, 6)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbClipboard, 0, 7)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbWizardSlides, 0, 9)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbExistingAgenda, 0, 8)
        Me.Page1AgendaPrefill.Controls.Add(Me.rbAllSlideTitles, 0, 5)
        Me.Page1AgendaPrefill.Location = New System.Drawing.Point(13, 70)
        Me.Page1AgendaPrefill.Margin = New System.Windows.Forms.Padding(33, 3, 3, 3)
        Me.Page1AgendaPrefill.Name = "Page1AgendaPrefill"
        Me.Page1AgendaPrefill.RowCount = 9
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.Page1AgendaPrefill.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.Page1AgendaPrefill.Size = New System.Drawing.Size(700, 297)
        Me.Page1AgendaPrefill.TabIndex = 1
        '
        'AgendaPreviewPanel
        '
        Me.AgendaPreviewPanel.AutoSize = True
        Me.AgendaPreviewPanel.Controls.Add(Me.Label19)
        Me.AgendaPreviewPanel.Controls.Add(Me.tbItemPreview)
        Me.AgendaPreviewPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.AgendaPreviewPanel.Location = New System.Drawing.Point(168, 38)
        Me.AgendaPreviewPanel.Name = "AgendaPreviewPanel"
        Me.Page1AgendaPrefill.SetRowSpan(Me.AgendaPreviewPanel, 10)
        Me.AgendaPreviewPanel.Size = New System.Drawing.Size(529, 227)
        Me.AgendaPreviewPanel.TabIndex = 9
        '
        'Label19
        '
        Me.Label19.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(3, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(527, 13)
        Me.Label19.TabIndex = 0
        Me.Label19.Text = "Preview Agenda Items:"
        '
        'tbItemPreview
        '
        Me.tbItemPreview.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbItemPreview.Enabled = False
        Me.tbItemPreview.Location = New System.Drawing.Point(3, 16)
        Me.tbItemPreview.MinimumSize = New System.Drawing.Size(422, 200)
        Me.tbItemPreview.Name = "tbItemPreview"
        Me.tbItemPreview.Size = New System.Drawing.Size(527, 208)
        Me.tbItemPreview.TabIndex = 1
        Me.tbItemPreview.Text = ""
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Page1AgendaPrefill.SetColumnSpan(Me.Label23, 2)
        Me.Label23.Location = New System.Drawing.Point(3, 10)
        Me.Label23.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(269, 13)
        Me.Label23.TabIndex = 11
        Me.Label23.Text = "Select agenda item source to pre-populate your agenda"
        '
        'rbBlank
        '
        Me.rbBlank.AutoSize = True
        Me.rbBlank.Checked = True
        Me.rbBlank.Location = New System.Drawing.Point(13, 60)
        Me.rbBlank.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbBlank.Name = "rbBlank"
        Me.rbBlank.Size = New System.Drawing.Size(109, 17)
        Me.rbBlank.TabIndex = 3
        Me.rbBlank.TabStop = True
        Me.rbBlank.Text = "Start new agenda"
        Me.rbBlank.UseVisualStyleBackColor = True
        '
        'rbSectionNames
        '
        Me.rbSectionNames.AutoSize = True
        Me.rbSectionNames.Location = New System.Drawing.Point(13, 90)
        Me.rbSectionNames.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbSectionNames.Name = "rbSectionNames"
        Me.rbSectionNames.Size = New System.Drawing.Size(120, 17)
        Me.rbSectionNames.TabIndex = 5
        Me.rbSectionNames.Text = "Load section names"
        Me.rbSectionNames.UseVisualStyleBackColor = True
        '
        'rbSlideTitles
        '
        Me.rbSlideTitles.AutoSize = True
        Me.rbSlideTitles.Location = New System.Drawing.Point(13, 120)
        Me.rbSlideTitles.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbSlideTitles.Name = "rbSlideTitles"
        Me.rbSlideTitles.Size = New System.Drawing.Size(140, 17)
        Me.rbSlideTitles.TabIndex = 4
        Me.rbSlideTitles.Text = "Load selected slide titles"
        Me.rbSlideTitles.UseVisualStyleBackColor = True
        '
        'rbSlideContent
        '
        Me.rbSlideContent.AutoSize = True
        Me.rbSlideContent.Location = New System.Drawing.Point(13, 180)
        Me.rbSlideContent.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbSlideContent.Name = "rbSlideContent"
        Me.rbSlideContent.Size = New System.Drawing.Size(112, 17)
        Me.rbSlideContent.TabIndex = 10
        Me.rbSlideContent.Text = "Load slide content"
        Me.rbSlideContent.UseVisualStyleBackColor = True
        '
        'rbClipboard
        '
        Me.rbClipboard.AutoSize = True
        Me.rbClipboard.Location = New System.Drawing.Point(13, 210)
        Me.rbClipboard.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbClipboard.Name = "rbClipboard"
        Me.rbClipboard.Size = New System.Drawing.Size(119, 17)
        Me.rbClipboard.TabIndex = 6
        Me.rbClipboard.Text = "Load from Clipboard"
        Me.rbClipboard.UseVisualStyleBackColor = True
        '
        'rbWizardSlides
        '
        Me.rbWizardSlides.AutoSize = True
        Me.rbWizardSlides.Location = New System.Drawing.Point(13, 270)
        Me.rbWizardSlides.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbWizardSlides.Name = "rbWizardSlides"
        Me.rbWizardSlides.Size = New System.Drawing.Size(140, 17)
        Me.rbWizardSlides.TabIndex = 7
        Me.rbWizardSlides.Text = "Load from agenda slides"
        Me.rbWizardSlides.UseVisualStyleBackColor = True
        Me.rbWizardSlides.Visible = False
        '
        'rbExistingAgenda
        '
        Me.rbExistingAgenda.AutoSize = True
        Me.rbExistingAgenda.Location = New System.Drawing.Point(13, 240)
        Me.rbExistingAgenda.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbExistingAgenda.Name = "rbExistingAgenda"
        Me.rbExistingAgenda.Size = New System.Drawing.Size(127, 17)
        Me.rbExistingAgenda.TabIndex = 8
        Me.rbExistingAgenda.Text = "Load another agenda"
        Me.rbExistingAgenda.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(3, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "&OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(84, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.Controls.Add(Me.btnOK)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnCancel)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(553, 380)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(162, 29)
        Me.FlowLayoutPanel1.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(15, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(167, 21)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Agenda Import Wizard"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(676, 13)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 24
        Me.PictureBox1.TabStop = False
        '
        'rbAllSlideTitles
        '
        Me.rbAllSlideTitles.AutoSize = True
        Me.rbAllSlideTitles.Location = New System.Drawing.Point(13, 150)
        Me.rbAllSlideTitles.Margin = New System.Windows.Forms.Padding(13, 3, 3, 3)
        Me.rbAllSlideTitles.Name = "rbAllSlideTitles"
        Me.rbAllSlideTitles.Size = New System.Drawing.Size(110, 17)
        Me.rbAllSlideTitles.TabIndex = 4
        Me.rbAllSlideTitles.Text = "Load all slide titles"
        Me.rbAllSlideTitles.UseVisualStyleBackColor = True
        '
        'AgendaImport
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(730, 419)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Page1AgendaPrefill)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(746, 458)
        Me.Name = "AgendaImport"
        Me.Text = "Import Agenda items"
        Me.Page1AgendaPrefill.ResumeLayout(False)
        Me.Page1AgendaPrefill.PerformLayout()
        Me.AgendaPreviewPanel.ResumeLayout(False)
        Me.AgendaPreviewPanel.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Page1AgendaPrefill As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents AgendaPreviewPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents tbItemPreview As System.Windows.Forms.RichTextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents rbExistingAgenda As System.Windows.Forms.RadioButton
    Friend WithEvents rbClipboard As System.Windows.Forms.RadioButton
    Friend WithEvents rbSlideContent As System.Windows.Forms.RadioButton
    Friend WithEvents rbSlideTitles As System.Windows.Forms.RadioButton
    Friend WithEvents rbSectionNames As System.Windows.Forms.RadioButton
    Friend WithEvents rbBlank As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label1 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents rbWizardSlides As RadioButton
    Friend WithEvents rbAllSlideTitles As RadioButton
End Class
