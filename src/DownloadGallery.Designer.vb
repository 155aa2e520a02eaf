<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Class DownloadGallery
    Inherits Common.DefaultDialog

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

    'Required by the Dialog Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Dialog Designer
    'It can be modified using the Dialog Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.persent = New System.Windows.Forms.TextBox()
        Me.btnDownload = New System.Windows.Forms.Button()
        Me.lblFromUrl = New System.Windows.Forms.Label()
        Me.lblToFile = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'persent
        '
        Me.persent.Location = New System.Drawing.Point(15, 57)
        Me.persent.Name = "persent"
        Me.persent.Size = New System.Drawing.Size(100, 22)
        Me.persent.TabIndex = 0
        '
        'btnDownload
        '
        Me.btnDownload.Location = New System.Drawing.Point(15, 83)
        Me.btnDownload.Name = "btnDownload"
        Me.btnDownload.Size = New System.Drawing.Size(75, 23)
        Me.btnDownload.TabIndex = 1
        Me.btnDownload.Text = "Button1"
        Me.btnDownload.UseVisualStyleBackColor = True
        '
        'lblFromUrl
        '
        Me.lblFromUrl.AutoSize = True
        Me.lblFromUrl.Location = New System.Drawing.Point(12, 3)
        Me.lblFromUrl.Name = "lblFromUrl"
        Me.lblFromUrl.Size = New System.Drawing.Size(40, 13)
        Me.lblFromUrl.TabIndex = 2
        Me.lblFromUrl.Text = "Label1"
        '
        'lblToFile
        '
        Me.lblToFile.AutoSize = True
        Me.lblToFile.Location = New System.Drawing.Point(12, 29)
        Me.lblToFile.Name = "lblToFile"
        Me.lblToFile.Size = New System.Drawing.Size(40, 13)
        Me.lblToFile.TabIndex = 2
        Me.lblToFile.Text = "Label1"
        '
        'DownloadGallery
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(485, 148)
        Me.Controls.Add(Me.lblToFile)
        Me.Controls.Add(Me.lblFromUrl)
        Me.Controls.Add(Me.btnDownload)
        Me.Controls.Add(Me.persent)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Name = "DownloadGallery"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "download"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents persent As TextBox
    Friend WithEvents btnDownload As Button
    Friend WithEvents lblFromUrl As Label
    Friend WithEvents lblToFile As Label
End Class
