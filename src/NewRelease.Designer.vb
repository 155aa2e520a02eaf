<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NewRelease
    Inherits Global.QuaveVan.Common.DefaultDialog

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NewRelease))
        Me.btnRemind = New System.Windows.Forms.Button()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.TxtCallToAction = New System.Windows.Forms.TextBox()
        Me.LblNextStep = New System.Windows.Forms.Label()
        Me.WebBrowserCtrl = New System.Windows.Forms.WebBrowser()
        Me.WebBrowserPanel = New System.Windows.Forms.Panel()
        Me.BtnOpenReleaseNotes = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TxtActionComplete = New System.Windows.Forms.TextBox()
        Me.LblActionCompleted = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.WebBrowserPanel.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnRemind
        '
        Me.btnRemind.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRemind.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemind.Location = New System.Drawing.Point(656, 3)
        Me.btnRemind.Name = "btnRemind"
        Me.btnRemind.Size = New System.Drawing.Size(120, 24)
        Me.btnRemind.TabIndex = 0
        Me.btnRemind.Text = "&Remind me later"
        Me.btnRemind.UseVisualStyleBackColor = True
        '
        'btnDownload
        '
        Me.btnDownload.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownload.Location = New System.Drawing.Point(575, 3)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(75, 24)
        Me.btnDownload.TabIndex = 1
        Me.btnDownload.Text = "&Download"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'TxtCallToAction
        '
        Me.TxtCallToAction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCallToAction.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.TxtCallToAction, 2)
        Me.TxtCallToAction.Location = New System.Drawing.Point(163, 579)
        Me.TxtCallToAction.Multiline = True
        Me.TxtCallToAction.Name = "TxtCallToAction"
        Me.TxtCallToAction.Size = New System.Drawing.Size(921, 34)
        Me.TxtCallToAction.TabIndex = 7
        Me.TxtCallToAction.Text = "Next step"
        '
        'LblNextStep
        '
        Me.LblNextStep.AutoSize = True
        Me.LblNextStep.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LblNextStep.Location = New System.Drawing.Point(3, 576)
        Me.LblNextStep.Name = "LblNextStep"
        Me.LblNextStep.Size = New System.Drawing.Size(65, 15)
        Me.LblNextStep.TabIndex = 8
        Me.LblNextStep.Text = "Next step:"
        '
        'WebBrowserCtrl
        '
        Me.WebBrowserCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserCtrl.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowserCtrl.Name = "WebBrowserCtrl"
        Me.WebBrowserCtrl.Size = New System.Drawing.Size(1079, 460)
        Me.WebBrowserCtrl.TabIndex = 0
        '
        'WebBrowserPanel
        '
        Me.WebBrowserPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TableLayoutPanel1.SetColumnSpan(Me.WebBrowserPanel, 3)
        Me.WebBrowserPanel.Controls.Add(Me.WebBrowserCtrl)
        Me.WebBrowserPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowserPanel.Location = New System.Drawing.Point(3, 41)
        Me.WebBrowserPanel.Name = "WebBrowserPanel"
        Me.WebBrowserPanel.Size = New System.Drawing.Size(1081, 462)
        Me.WebBrowserPanel.TabIndex = 10
        '
        'BtnOpenReleaseNotes
        '
        Me.BtnOpenReleaseNotes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOpenReleaseNotes.Location = New System.Drawing.Point(962, 509)
        Me.BtnOpenReleaseNotes.Name = "BtnOpenReleaseNotes"
        Me.BtnOpenReleaseNotes.Size = New System.Drawing.Size(122, 24)
        Me.BtnOpenReleaseNotes.TabIndex = 0
        Me.BtnOpenReleaseNotes.Text = "Open in browser ..."
        Me.BtnOpenReleaseNotes.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 160.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 142.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.WebBrowserPanel, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.LblNextStep, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.LblActionCompleted, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.BtnOpenReleaseNotes, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel1, 2, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PictureBox1, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TxtActionComplete, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.TxtCallToAction, 1, 4)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(27, 26)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1087, 669)
        Me.TableLayoutPanel1.TabIndex = 12
        '
        'TxtActionComplete
        '
        Me.TxtActionComplete.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtActionComplete.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TableLayoutPanel1.SetColumnSpan(Me.TxtActionComplete, 2)
        Me.TxtActionComplete.Location = New System.Drawing.Point(163, 539)
        Me.TxtActionComplete.Multiline = True
        Me.TxtActionComplete.Name = "TxtActionComplete"
        Me.TxtActionComplete.Size = New System.Drawing.Size(921, 34)
        Me.TxtActionComplete.TabIndex = 7
        Me.TxtActionComplete.Text = "Action "
        '
        'LblActionCompleted
        '
        Me.LblActionCompleted.AutoSize = True
        Me.LblActionCompleted.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.LblActionCompleted.Location = New System.Drawing.Point(3, 536)
        Me.LblActionCompleted.Name = "LblActionCompleted"
        Me.LblActionCompleted.Size = New System.Drawing.Size(112, 15)
        Me.LblActionCompleted.TabIndex = 8
        Me.LblActionCompleted.Text = "Action completed: "
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.btnRemind)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnDownload)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(305, 636)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(3, 20, 3, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(779, 30)
        Me.FlowLayoutPanel1.TabIndex = 12
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.TableLayoutPanel1.SetColumnSpan(Me.Label2, 2)
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label2.Location = New System.Drawing.Point(3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(240, 21)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "QuaveVan update available"
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(1052, 3)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 14
        Me.PictureBox1.TabStop = False
        '
        'NewRelease
        '
        Me.AcceptButton = Me.btnDownload
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnRemind
        Me.ClientSize = New System.Drawing.Size(1126, 707)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(470, 300)
        Me.Name = "NewRelease"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "An updated version of QuaveVan is available"
        Me.WebBrowserPanel.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnRemind As Button
    Friend WithEvents btnDownload As Button
    Friend WithEvents TxtCallToAction As TextBox
    Friend WithEvents LblNextStep As Label
    Friend WithEvents WebBrowserCtrl As WebBrowser
    Friend WithEvents WebBrowserPanel As Panel
    Friend WithEvents BtnOpenReleaseNotes As Button
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents TxtActionComplete As TextBox
    Friend WithEvents LblActionCompleted As Label
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents PictureBox1 As PictureBox
End Class
