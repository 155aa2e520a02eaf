<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ShapeControl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One strip of shape commands; Hotkeys.UpdateHelpText walks its items to set the tooltips.
    ''' </summary>
    Public Class ToolGroup
        Public Property Name As String
        Public Property ToolStrip As ToolStrip
    End Class

    'UserControl overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolsPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'ToolsPanel
        '
        Me.ToolsPanel.AutoScroll = True
        Me.ToolsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolsPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.ToolsPanel.Name = "ToolsPanel"
        Me.ToolsPanel.WrapContents = False
        '
        'ShapeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ToolsPanel)
        Me.Name = "ShapeControl"
        Me.Size = New System.Drawing.Size(200, 420)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents ToolsPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
