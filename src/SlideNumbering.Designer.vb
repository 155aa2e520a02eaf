<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Class SlideNumbering
    Inherits Common.DefaultDialog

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.cbFormat = New System.Windows.Forms.ComboBox()
        Me.chkShowOnTitle = New System.Windows.Forms.CheckBox()
        Me.chkSkipHidden = New System.Windows.Forms.CheckBox()
        Me.btnApplyAll = New System.Windows.Forms.Button()
        Me.btnApplySelected = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Location = New System.Drawing.Point(12, 17)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Text = "Format"
        '
        'cbFormat
        '
        Me.cbFormat.Items.AddRange(New Object() {"#", "# / ##", "# of ##", "Page #", "Page # of ##"})
        Me.cbFormat.Location = New System.Drawing.Point(110, 14)
        Me.cbFormat.Name = "cbFormat"
        Me.cbFormat.Size = New System.Drawing.Size(150, 21)
        Me.cbFormat.TabIndex = 0
        '
        'chkShowOnTitle
        '
        Me.chkShowOnTitle.AutoSize = True
        Me.chkShowOnTitle.Location = New System.Drawing.Point(15, 76)
        Me.chkShowOnTitle.Name = "chkShowOnTitle"
        Me.chkShowOnTitle.TabIndex = 2
        Me.chkShowOnTitle.Text = "Number title slides"
        '
        'chkSkipHidden
        '
        Me.chkSkipHidden.AutoSize = True
        Me.chkSkipHidden.Location = New System.Drawing.Point(15, 100)
        Me.chkSkipHidden.Name = "chkSkipHidden"
        Me.chkSkipHidden.TabIndex = 3
        Me.chkSkipHidden.Text = "Skip hidden slides"
        '
        'btnApplyAll
        '
        Me.btnApplyAll.Location = New System.Drawing.Point(12, 135)
        Me.btnApplyAll.Name = "btnApplyAll"
        Me.btnApplyAll.Size = New System.Drawing.Size(100, 25)
        Me.btnApplyAll.TabIndex = 4
        Me.btnApplyAll.Text = "Apply to All"
        '
        'btnApplySelected
        '
        Me.btnApplySelected.Location = New System.Drawing.Point(118, 135)
        Me.btnApplySelected.Name = "btnApplySelected"
        Me.btnApplySelected.Size = New System.Drawing.Size(100, 25)
        Me.btnApplySelected.TabIndex = 5
        Me.btnApplySelected.Text = "Apply to Selected"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(224, 135)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(70, 25)
        Me.btnRemove.TabIndex = 6
        Me.btnRemove.Text = "Remove"
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(300, 135)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(70, 25)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        '
        'SlideNumbering
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(384, 172)
        Me.Controls.Add(Me.lblFormat)
        Me.Controls.Add(Me.cbFormat)
        Me.Controls.Add(Me.chkShowOnTitle)
        Me.Controls.Add(Me.chkSkipHidden)
        Me.Controls.Add(Me.btnApplyAll)
        Me.Controls.Add(Me.btnApplySelected)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SlideNumbering"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Slide Numbering"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents cbFormat As System.Windows.Forms.ComboBox
    Friend WithEvents chkShowOnTitle As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipHidden As System.Windows.Forms.CheckBox
    Friend WithEvents btnApplyAll As System.Windows.Forms.Button
    Friend WithEvents btnApplySelected As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
