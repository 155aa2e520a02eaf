Imports QuaveVan.GUI

Namespace GUI
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(True), Global.System.Runtime.InteropServices.ProgId("QuaveVan.ColorControl"), Global.System.Runtime.InteropServices.Guid("9A38C66A-4438-401D-97F2-09EAE2A0F87A")> _
Partial Class ColorControl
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
    Private Sub InitializeComponent()
        CommonBL.WriteDebugLogAll("Initializecomponent top")
        Me.OuterPanel = New Panel
        Me.LeftPanel = New Panel
        Me.toolboxNavigationHost = New System.Windows.Forms.Integration.ElementHost
        Me.ProofingHost = New System.Windows.Forms.Integration.ElementHost
        CommonBL.WriteDebugLogAll("Initializecomponent before HostWinForms")
        Me.HostWinForms = New Panel
        CommonBL.WriteDebugLogAll("Initializecomponent after HostWinForms")
        Me.ElementHost = New System.Windows.Forms.Integration.ElementHost
        Me.ToolboxNavigationControl = New ToolboxNavigationView
        Try
            Me.UcProofing = New QuaveVan.GUI.ucProofing
        Catch ex As Exception
            CommonBL.WriteDebugLogAll("Initializecomponent Exceed component missing??")
        End Try
        Me.UcToolbox = New QuaveVan.GUI.GuidesView
        Me.ColorPanelControl = New GUI.ColorPanelControl2
        '
        'toolboxNavigationHost
        '
        Me.toolboxNavigationHost.Dock = DockStyle.Top
        Me.toolboxNavigationHost.Height = 45
        Me.toolboxNavigationHost.Name = "toolboxNavigationHost"
        Me.toolboxNavigationHost.Child = Me.ToolboxNavigationControl
        '
        'ProofingHost
        '
        Me.ProofingHost.Dock = DockStyle.Fill
        Me.ProofingHost.Name = "ProofingHost"
        Me.ProofingHost.Child = Me.UcProofing
        '
        'HostWinForms
        '
        Me.HostWinForms.Dock = DockStyle.Fill
        Me.HostWinForms.Name = "HostWinForms"
        '
        'LeftPanel
        '
        Me.LeftPanel.Controls.Add(Me.ProofingHost)
        Me.LeftPanel.Controls.Add(Me.toolboxNavigationHost)
        Me.LeftPanel.Controls.Add(Me.HostWinForms)
        Me.LeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftPanel.Name = "LeftPanel"
        Me.LeftPanel.Size = New System.Drawing.Size(352, 376)
        '
        'ElementHost
        '
        Me.ElementHost.AutoSize = False
        Me.ElementHost.BackColor = System.Drawing.SystemColors.Window
        Me.ElementHost.Dock = DockStyle.Right
        Me.ElementHost.Name = "ElementHost"
        Me.ElementHost.Size = New System.Drawing.Size(69, 376)
        Me.ElementHost.Child = Me.ColorPanelControl
        '
        'OuterPanel
        '
        Me.OuterPanel.Controls.Add(Me.LeftPanel)
        Me.OuterPanel.Controls.Add(Me.ElementHost)
        Me.OuterPanel.Dock = DockStyle.Fill
        Me.OuterPanel.Name = "OuterPanel"
        Me.OuterPanel.Size = New System.Drawing.Size(421, 376)
        '
        'ColorControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.OuterPanel)
        Me.DoubleBuffered = True
        Me.Name = "ColorControl"
        Me.Size = New System.Drawing.Size(421, 376)
        Me.LeftPanel.ResumeLayout(False)
        Me.OuterPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        CommonBL.WriteDebugLogAll("Initializecomponent bottom")
    End Sub
    Friend WithEvents OuterPanel As System.Windows.Forms.Panel
    Friend WithEvents LeftPanel As System.Windows.Forms.Panel
    Friend WithEvents toolboxNavigationHost As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents ProofingHost As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents HostWinForms As System.Windows.Forms.Panel
    Friend WithEvents ElementHost As System.Windows.Forms.Integration.ElementHost
    Friend WithEvents ToolboxNavigationControl As QuaveVan.GUI.ToolboxNavigationView
    Friend UcProofing As QuaveVan.GUI.ucProofing
    Friend UcToolbox As QuaveVan.GUI.GuidesView
    Friend UcGallery As QuaveVan.GalleryControl
    Friend WithEvents ColorPanelControl As GUI.ColorPanelControl2
End Class
End Namespace
