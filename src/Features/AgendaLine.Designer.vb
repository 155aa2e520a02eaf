Namespace Features
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(False)> _
Partial Class AgendaLine
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.LayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.pbRowGrabber = New System.Windows.Forms.PictureBox()
        Me.labelIndex = New System.Windows.Forms.Label()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.OptionalFieldsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.TOCFieldsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkSlideNumber = New System.Windows.Forms.CheckBox()
        Me.AgendaFieldsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.txtPresenter = New System.Windows.Forms.TextBox()
        Me.TimeslotDuration = New System.Windows.Forms.DateTimePicker()
        Me.txtTimeslot = New System.Windows.Forms.TextBox()
        Me.EndPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkShowDivider = New System.Windows.Forms.CheckBox()
        Me.separator = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.separatorTop = New System.Windows.Forms.Label()
        Me.LayoutPanel.SuspendLayout()
        CType(Me.pbRowGrabber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionalFieldsPanel.SuspendLayout()
        Me.TOCFieldsPanel.SuspendLayout()
        Me.AgendaFieldsPanel.SuspendLayout()
        Me.EndPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LayoutPanel
        '
        Me.LayoutPanel.AllowDrop = True
        Me.LayoutPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LayoutPanel.Controls.Add(Me.pbRowGrabber)
        Me.LayoutPanel.Controls.Add(Me.labelIndex)
        Me.LayoutPanel.Controls.Add(Me.txtInput)
        Me.LayoutPanel.Controls.Add(Me.OptionalFieldsPanel)
        Me.LayoutPanel.Controls.Add(Me.EndPanel)
        Me.LayoutPanel.Location = New System.Drawing.Point(3, 15)
        Me.LayoutPanel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.LayoutPanel.Name = "LayoutPanel"
        Me.LayoutPanel.Size = New System.Drawing.Size(909, 32)
        Me.LayoutPanel.TabIndex = 6
        Me.LayoutPanel.WrapContents = False
        '
        'pbRowGrabber
        '
        Me.pbRowGrabber.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbRowGrabber.Image = My.Resources.Resources.rowgrabber
        Me.pbRowGrabber.Location = New System.Drawing.Point(3, 5)
        Me.pbRowGrabber.Margin = New System.Windows.Forms.Padding(3, 5, 0, 0)
        Me.pbRowGrabber.Name = "pbRowGrabber"
        Me.pbRowGrabber.Size = New System.Drawing.Size(16, 16)
        Me.pbRowGrabber.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbRowGrabber.TabIndex = 12
        Me.pbRowGrabber.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbRowGrabber, "Drag to reorder")
        '
        'labelIndex
        '
        Me.labelIndex.AllowDrop = True
        Me.labelIndex.BackColor = System.Drawing.Color.Transparent
        Me.labelIndex.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.labelIndex.Location = New System.Drawing.Point(22, 0)
        Me.labelIndex.Name = "labelIndex"
        Me.labelIndex.Size = New System.Drawing.Size(39, 20)
        Me.labelIndex.TabIndex = 0
        Me.labelIndex.Text = "0"
        Me.labelIndex.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtInput
        '
        Me.txtInput.AllowDrop = True
        Me.txtInput.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtInput.Location = New System.Drawing.Point(67, 1)
        Me.txtInput.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtInput.MaxLength = 512
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(304, 22)
        Me.txtInput.TabIndex = 15
        '
        'OptionalFieldsPanel
        '
        Me.OptionalFieldsPanel.AllowDrop = True
        Me.OptionalFieldsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionalFieldsPanel.AutoSize = True
        Me.OptionalFieldsPanel.Controls.Add(Me.TOCFieldsPanel)
        Me.OptionalFieldsPanel.Controls.Add(Me.AgendaFieldsPanel)
        Me.OptionalFieldsPanel.Location = New System.Drawing.Point(377, 0)
        Me.OptionalFieldsPanel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.OptionalFieldsPanel.Name = "OptionalFieldsPanel"
        Me.OptionalFieldsPanel.Size = New System.Drawing.Size(357, 29)
        Me.OptionalFieldsPanel.TabIndex = 15
        '
        'TOCFieldsPanel
        '
        Me.TOCFieldsPanel.AllowDrop = True
        Me.TOCFieldsPanel.AutoSize = True
        Me.TOCFieldsPanel.Controls.Add(Me.chkSlideNumber)
        Me.TOCFieldsPanel.Location = New System.Drawing.Point(3, 3)
        Me.TOCFieldsPanel.Name = "TOCFieldsPanel"
        Me.TOCFieldsPanel.Padding = New System.Windows.Forms.Padding(0, 0, 20, 0)
        Me.TOCFieldsPanel.Size = New System.Drawing.Size(61, 20)
        Me.TOCFieldsPanel.TabIndex = 17
        '
        'chkSlideNumber
        '
        Me.chkSlideNumber.AllowDrop = True
        Me.chkSlideNumber.Location = New System.Drawing.Point(23, 3)
        Me.chkSlideNumber.Margin = New System.Windows.Forms.Padding(23, 3, 3, 3)
        Me.chkSlideNumber.Name = "chkSlideNumber"
        Me.chkSlideNumber.Size = New System.Drawing.Size(15, 14)
        Me.chkSlideNumber.TabIndex = 0
        Me.chkSlideNumber.TabStop = False
        Me.chkSlideNumber.UseVisualStyleBackColor = True
        '
        'AgendaFieldsPanel
        '
        Me.AgendaFieldsPanel.AllowDrop = True
        Me.AgendaFieldsPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AgendaFieldsPanel.AutoSize = True
        Me.AgendaFieldsPanel.Controls.Add(Me.txtPresenter)
        Me.AgendaFieldsPanel.Controls.Add(Me.TimeslotDuration)
        Me.AgendaFieldsPanel.Controls.Add(Me.txtTimeslot)
        Me.AgendaFieldsPanel.Location = New System.Drawing.Point(70, 0)
        Me.AgendaFieldsPanel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 3)
        Me.AgendaFieldsPanel.Name = "AgendaFieldsPanel"
        Me.AgendaFieldsPanel.Size = New System.Drawing.Size(284, 26)
        Me.AgendaFieldsPanel.TabIndex = 16
        Me.AgendaFieldsPanel.WrapContents = False
        '
        'txtPresenter
        '
        Me.txtPresenter.AllowDrop = True
        Me.txtPresenter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPresenter.Location = New System.Drawing.Point(3, 1)
        Me.txtPresenter.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtPresenter.Name = "txtPresenter"
        Me.txtPresenter.Size = New System.Drawing.Size(113, 22)
        Me.txtPresenter.TabIndex = 0
        '
        'TimeslotDuration
        '
        Me.TimeslotDuration.AllowDrop = True
        Me.TimeslotDuration.CustomFormat = "H:mm"
        Me.TimeslotDuration.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.TimeslotDuration.Location = New System.Drawing.Point(122, 1)
        Me.TimeslotDuration.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.TimeslotDuration.MaxDate = New Date(2000, 2, 1, 0, 0, 0, 0)
        Me.TimeslotDuration.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.TimeslotDuration.Name = "TimeslotDuration"
        Me.TimeslotDuration.ShowUpDown = True
        Me.TimeslotDuration.Size = New System.Drawing.Size(55, 22)
        Me.TimeslotDuration.TabIndex = 1
        Me.TimeslotDuration.Value = New Date(2000, 1, 1, 0, 30, 0, 0)
        '
        'txtTimeslot
        '
        Me.txtTimeslot.AllowDrop = True
        Me.txtTimeslot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTimeslot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTimeslot.Enabled = False
        Me.txtTimeslot.Location = New System.Drawing.Point(183, 1)
        Me.txtTimeslot.Margin = New System.Windows.Forms.Padding(3, 1, 3, 3)
        Me.txtTimeslot.Name = "txtTimeslot"
        Me.txtTimeslot.Size = New System.Drawing.Size(98, 22)
        Me.txtTimeslot.TabIndex = 1
        Me.txtTimeslot.TabStop = False
        Me.txtTimeslot.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'EndPanel
        '
        Me.EndPanel.AllowDrop = True
        Me.EndPanel.AutoSize = True
        Me.EndPanel.Controls.Add(Me.chkShowDivider)
        Me.EndPanel.Location = New System.Drawing.Point(740, 3)
        Me.EndPanel.Name = "EndPanel"
        Me.EndPanel.Size = New System.Drawing.Size(61, 20)
        Me.EndPanel.TabIndex = 17
        Me.EndPanel.Visible = False
        '
        'chkShowDivider
        '
        Me.chkShowDivider.AllowDrop = True
        Me.chkShowDivider.Location = New System.Drawing.Point(23, 3)
        Me.chkShowDivider.Margin = New System.Windows.Forms.Padding(23, 3, 23, 3)
        Me.chkShowDivider.Name = "chkShowDivider"
        Me.chkShowDivider.Size = New System.Drawing.Size(15, 14)
        Me.chkShowDivider.TabIndex = 0
        Me.chkShowDivider.TabStop = False
        Me.chkShowDivider.UseVisualStyleBackColor = True
        Me.chkShowDivider.Visible = False
        '
        'separator
        '
        Me.separator.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.separator.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.separator.Location = New System.Drawing.Point(3, 43)
        Me.separator.Margin = New System.Windows.Forms.Padding(3)
        Me.separator.Name = "separator"
        Me.separator.Padding = New System.Windows.Forms.Padding(10)
        Me.separator.Size = New System.Drawing.Size(922, 2)
        Me.separator.TabIndex = 9
        Me.separator.Visible = False
        '
        'separatorTop
        '
        Me.separatorTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.separatorTop.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.separatorTop.Location = New System.Drawing.Point(3, 5)
        Me.separatorTop.Margin = New System.Windows.Forms.Padding(3)
        Me.separatorTop.Name = "separatorTop"
        Me.separatorTop.Padding = New System.Windows.Forms.Padding(10)
        Me.separatorTop.Size = New System.Drawing.Size(922, 2)
        Me.separatorTop.TabIndex = 9
        Me.separatorTop.Visible = False
        '
        'AgendaLine
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.LayoutPanel)
        Me.Controls.Add(Me.separatorTop)
        Me.Controls.Add(Me.separator)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "AgendaLine"
        Me.Size = New System.Drawing.Size(915, 48)
        Me.LayoutPanel.ResumeLayout(False)
        Me.LayoutPanel.PerformLayout()
        CType(Me.pbRowGrabber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionalFieldsPanel.ResumeLayout(False)
        Me.OptionalFieldsPanel.PerformLayout()
        Me.TOCFieldsPanel.ResumeLayout(False)
        Me.AgendaFieldsPanel.ResumeLayout(False)
        Me.AgendaFieldsPanel.PerformLayout()
        Me.EndPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents labelIndex As System.Windows.Forms.Label
    Friend WithEvents separator As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pbRowGrabber As System.Windows.Forms.PictureBox
    Friend WithEvents separatorTop As System.Windows.Forms.Label
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents OptionalFieldsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents TOCFieldsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkSlideNumber As System.Windows.Forms.CheckBox
    Friend WithEvents AgendaFieldsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents txtPresenter As System.Windows.Forms.TextBox
    Friend WithEvents TimeslotDuration As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtTimeslot As System.Windows.Forms.TextBox
    Friend WithEvents EndPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents chkShowDivider As System.Windows.Forms.CheckBox

End Class
End Namespace
