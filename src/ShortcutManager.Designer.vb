<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
<System.Runtime.InteropServices.ComVisible(False)>
Partial Class ShortcutManager
    Inherits Common.DefaultDialog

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShortcutManager))
        Me.lbFilteredList = New System.Windows.Forms.ListBox()
        Me.tbSearch = New System.Windows.Forms.TextBox()
        Me.btnRemoveShortcut = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbCommand = New System.Windows.Forms.TextBox()
        Me.tbShortcutDescription = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnImportShortcuts = New System.Windows.Forms.Button()
        Me.btnResetShortcuts = New System.Windows.Forms.Button()
        Me.lblUpdateWithShiftKey = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbNewShortcutKeys = New System.Windows.Forms.TextBox()
        Me.btnAssignShortcut = New System.Windows.Forms.Button()
        Me.tbCurrentUsedBy = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkbAssignedShortcutsOnly = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbFilterShortcut = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chkbOnlyPPP = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnSettings = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.tbDescription = New System.Windows.Forms.TextBox()
        Me.PanelSearch = New System.Windows.Forms.Panel()
        Me.PanelDetails = New System.Windows.Forms.Panel()
        Me.btnGenerateListing = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PanelResults = New System.Windows.Forms.Panel()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSearch.SuspendLayout()
        Me.PanelDetails.SuspendLayout()
        Me.PanelResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbFilteredList
        '
        Me.lbFilteredList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lbFilteredList.FormattingEnabled = True
        Me.lbFilteredList.HorizontalScrollbar = True
        Me.lbFilteredList.Location = New System.Drawing.Point(10, 2)
        Me.lbFilteredList.Name = "lbFilteredList"
        Me.lbFilteredList.Size = New System.Drawing.Size(542, 95)
        Me.lbFilteredList.TabIndex = 0
        '
        'tbSearch
        '
        Me.tbSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSearch.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.tbSearch.Location = New System.Drawing.Point(145, 18)
        Me.tbSearch.Name = "tbSearch"
        Me.tbSearch.Size = New System.Drawing.Size(376, 22)
        Me.tbSearch.TabIndex = 0
        '
        'btnRemoveShortcut
        '
        Me.btnRemoveShortcut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveShortcut.Location = New System.Drawing.Point(329, 80)
        Me.btnRemoveShortcut.Name = "btnRemoveShortcut"
        Me.btnRemoveShortcut.Size = New System.Drawing.Size(75, 24)
        Me.btnRemoveShortcut.TabIndex = 3
        Me.btnRemoveShortcut.Text = "&Remove"
        Me.btnRemoveShortcut.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(327, 200)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 24)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "&Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Custom shortcut keys:"
        '
        'tbCommand
        '
        Me.tbCommand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbCommand.Enabled = False
        Me.tbCommand.Location = New System.Drawing.Point(155, 25)
        Me.tbCommand.Name = "tbCommand"
        Me.tbCommand.Size = New System.Drawing.Size(247, 22)
        Me.tbCommand.TabIndex = 1
        '
        'tbShortcutDescription
        '
        Me.tbShortcutDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbShortcutDescription.Enabled = False
        Me.tbShortcutDescription.Location = New System.Drawing.Point(155, 81)
        Me.tbShortcutDescription.Name = "tbShortcutDescription"
        Me.tbShortcutDescription.Size = New System.Drawing.Size(168, 22)
        Me.tbShortcutDescription.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Command:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(282, 200)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 24)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Visible = False
        '
        'btnImportShortcuts
        '
        Me.btnImportShortcuts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnImportShortcuts.Location = New System.Drawing.Point(282, 200)
        Me.btnImportShortcuts.Name = "btnImportShortcuts"
        Me.btnImportShortcuts.Size = New System.Drawing.Size(120, 24)
        Me.btnImportShortcuts.TabIndex = 9
        Me.btnImportShortcuts.Text = "Import Shortcuts ... "
        Me.btnImportShortcuts.UseVisualStyleBackColor = True
        Me.btnImportShortcuts.Visible = False
        '
        'btnResetShortcuts
        '
        Me.btnResetShortcuts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnResetShortcuts.Location = New System.Drawing.Point(142, 201)
        Me.btnResetShortcuts.Name = "btnResetShortcuts"
        Me.btnResetShortcuts.Size = New System.Drawing.Size(120, 24)
        Me.btnResetShortcuts.TabIndex = 8
        Me.btnResetShortcuts.Text = "Reset Shortcuts ..."
        Me.btnResetShortcuts.UseVisualStyleBackColor = True
        '
        'lblUpdateWithShiftKey
        '
        Me.lblUpdateWithShiftKey.Location = New System.Drawing.Point(7, 9)
        Me.lblUpdateWithShiftKey.Name = "lblUpdateWithShiftKey"
        Me.lblUpdateWithShiftKey.Size = New System.Drawing.Size(284, 23)
        Me.lblUpdateWithShiftKey.TabIndex = 34
        Me.lblUpdateWithShiftKey.Text = "Search and update your custom keyboard shortcuts:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 134)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(107, 13)
        Me.Label4.TabIndex = 35
        Me.Label4.Text = "Press shortcut keys:"
        '
        'tbNewShortcutKeys
        '
        Me.tbNewShortcutKeys.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbNewShortcutKeys.Enabled = False
        Me.tbNewShortcutKeys.Location = New System.Drawing.Point(155, 131)
        Me.tbNewShortcutKeys.Name = "tbNewShortcutKeys"
        Me.tbNewShortcutKeys.Size = New System.Drawing.Size(168, 22)
        Me.tbNewShortcutKeys.TabIndex = 4
        '
        'btnAssignShortcut
        '
        Me.btnAssignShortcut.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAssignShortcut.Enabled = False
        Me.btnAssignShortcut.Location = New System.Drawing.Point(329, 131)
        Me.btnAssignShortcut.Name = "btnAssignShortcut"
        Me.btnAssignShortcut.Size = New System.Drawing.Size(75, 23)
        Me.btnAssignShortcut.TabIndex = 5
        Me.btnAssignShortcut.Text = "Assign"
        Me.btnAssignShortcut.UseVisualStyleBackColor = True
        '
        'tbCurrentUsedBy
        '
        Me.tbCurrentUsedBy.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbCurrentUsedBy.Enabled = False
        Me.tbCurrentUsedBy.Location = New System.Drawing.Point(155, 159)
        Me.tbCurrentUsedBy.Name = "tbCurrentUsedBy"
        Me.tbCurrentUsedBy.Size = New System.Drawing.Size(168, 22)
        Me.tbCurrentUsedBy.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 162)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 13)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Currently used by:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(7, 112)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(116, 13)
        Me.Label6.TabIndex = 40
        Me.Label6.Text = "Assign new shortcut:"
        '
        'chkbAssignedShortcutsOnly
        '
        Me.chkbAssignedShortcutsOnly.AutoSize = True
        Me.chkbAssignedShortcutsOnly.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkbAssignedShortcutsOnly.Location = New System.Drawing.Point(145, 77)
        Me.chkbAssignedShortcutsOnly.Name = "chkbAssignedShortcutsOnly"
        Me.chkbAssignedShortcutsOnly.Size = New System.Drawing.Size(15, 14)
        Me.chkbAssignedShortcutsOnly.TabIndex = 2
        Me.chkbAssignedShortcutsOnly.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label7.Location = New System.Drawing.Point(6, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(93, 13)
        Me.Label7.TabIndex = 42
        Me.Label7.Text = "Command name:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label8.Location = New System.Drawing.Point(6, 49)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(103, 13)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Assigned shortcut:"
        '
        'tbFilterShortcut
        '
        Me.tbFilterShortcut.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbFilterShortcut.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.tbFilterShortcut.Location = New System.Drawing.Point(145, 46)
        Me.tbFilterShortcut.Name = "tbFilterShortcut"
        Me.tbFilterShortcut.Size = New System.Drawing.Size(188, 22)
        Me.tbFilterShortcut.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label9.Location = New System.Drawing.Point(6, 77)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(133, 13)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "Assigned shortcuts only:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.btnClear)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.chkbOnlyPPP)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.tbFilterShortcut)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.chkbAssignedShortcutsOnly)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.tbSearch)
        Me.GroupBox1.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(542, 129)
        Me.GroupBox1.TabIndex = 46
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Filter commands containing: "
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.btnClear.Location = New System.Drawing.Point(446, 93)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 23)
        Me.btnClear.TabIndex = 49
        Me.btnClear.Text = "Clear"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label10.Location = New System.Drawing.Point(6, 103)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(116, 13)
        Me.Label10.TabIndex = 48
        Me.Label10.Text = "QuaveVan only:"
        '
        'chkbOnlyPPP
        '
        Me.chkbOnlyPPP.AutoSize = True
        Me.chkbOnlyPPP.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.chkbOnlyPPP.Location = New System.Drawing.Point(145, 103)
        Me.chkbOnlyPPP.Name = "chkbOnlyPPP"
        Me.chkbOnlyPPP.Size = New System.Drawing.Size(15, 14)
        Me.chkbOnlyPPP.TabIndex = 47
        Me.chkbOnlyPPP.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Label1.Location = New System.Drawing.Point(339, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(179, 13)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "(Press Shortcut Keys combination)"
        '
        'pbHelp
        '
        Me.pbHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pbHelp.Image = My.Resources.Resources.help_16
        Me.pbHelp.InitialImage = Nothing
        Me.pbHelp.Location = New System.Drawing.Point(297, 9)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(26, 23)
        Me.pbHelp.TabIndex = 47
        Me.pbHelp.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbHelp, resources.GetString("pbHelp.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'btnSettings
        '
        Me.btnSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSettings.Location = New System.Drawing.Point(268, 200)
        Me.btnSettings.Name = "btnSettings"
        Me.btnSettings.Size = New System.Drawing.Size(75, 24)
        Me.btnSettings.TabIndex = 48
        Me.btnSettings.Text = "Settings ..."
        Me.btnSettings.UseVisualStyleBackColor = True
        Me.btnSettings.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(69, 13)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "Description:"
        '
        'tbDescription
        '
        Me.tbDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbDescription.Enabled = False
        Me.tbDescription.Location = New System.Drawing.Point(155, 53)
        Me.tbDescription.Name = "tbDescription"
        Me.tbDescription.Size = New System.Drawing.Size(247, 22)
        Me.tbDescription.TabIndex = 50
        '
        'PanelSearch
        '
        Me.PanelSearch.BackColor = System.Drawing.Color.Transparent
        Me.PanelSearch.Controls.Add(Me.pbHelp)
        Me.PanelSearch.Controls.Add(Me.GroupBox1)
        Me.PanelSearch.Controls.Add(Me.lblUpdateWithShiftKey)
        Me.PanelSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSearch.Location = New System.Drawing.Point(0, 0)
        Me.PanelSearch.Name = "PanelSearch"
        Me.PanelSearch.Size = New System.Drawing.Size(567, 169)
        Me.PanelSearch.TabIndex = 51
        '
        'PanelDetails
        '
        Me.PanelDetails.BackColor = System.Drawing.Color.Transparent
        Me.PanelDetails.Controls.Add(Me.btnGenerateListing)
        Me.PanelDetails.Controls.Add(Me.Label3)
        Me.PanelDetails.Controls.Add(Me.btnCancel)
        Me.PanelDetails.Controls.Add(Me.btnClose)
        Me.PanelDetails.Controls.Add(Me.btnImportShortcuts)
        Me.PanelDetails.Controls.Add(Me.btnSettings)
        Me.PanelDetails.Controls.Add(Me.tbCommand)
        Me.PanelDetails.Controls.Add(Me.btnResetShortcuts)
        Me.PanelDetails.Controls.Add(Me.tbDescription)
        Me.PanelDetails.Controls.Add(Me.btnAssignShortcut)
        Me.PanelDetails.Controls.Add(Me.tbCurrentUsedBy)
        Me.PanelDetails.Controls.Add(Me.Label5)
        Me.PanelDetails.Controls.Add(Me.Label12)
        Me.PanelDetails.Controls.Add(Me.Label6)
        Me.PanelDetails.Controls.Add(Me.Label11)
        Me.PanelDetails.Controls.Add(Me.tbShortcutDescription)
        Me.PanelDetails.Controls.Add(Me.btnRemoveShortcut)
        Me.PanelDetails.Controls.Add(Me.tbNewShortcutKeys)
        Me.PanelDetails.Controls.Add(Me.Label2)
        Me.PanelDetails.Controls.Add(Me.Label4)
        Me.PanelDetails.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelDetails.Location = New System.Drawing.Point(0, 275)
        Me.PanelDetails.Name = "PanelDetails"
        Me.PanelDetails.Size = New System.Drawing.Size(567, 240)
        Me.PanelDetails.TabIndex = 52
        '
        'btnGenerateListing
        '
        Me.btnGenerateListing.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateListing.Location = New System.Drawing.Point(10, 201)
        Me.btnGenerateListing.Name = "btnGenerateListing"
        Me.btnGenerateListing.Size = New System.Drawing.Size(128, 24)
        Me.btnGenerateListing.TabIndex = 49
        Me.btnGenerateListing.Text = "Generate Listing ..."
        Me.btnGenerateListing.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 3)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 13)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "Current shortcut:"
        '
        'PanelResults
        '
        Me.PanelResults.BackColor = System.Drawing.Color.Transparent
        Me.PanelResults.Controls.Add(Me.lbFilteredList)
        Me.PanelResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelResults.Location = New System.Drawing.Point(0, 169)
        Me.PanelResults.MinimumSize = New System.Drawing.Size(0, 110)
        Me.PanelResults.Name = "PanelResults"
        Me.PanelResults.Size = New System.Drawing.Size(567, 346)
        Me.PanelResults.TabIndex = 53
        '
        'ShortcutManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(564, 515)
        Me.Controls.Add(Me.PanelDetails)
        Me.Controls.Add(Me.PanelResults)
        Me.Controls.Add(Me.PanelSearch)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1000, 1000)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(500, 520)
        Me.Name = "ShortcutManager"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Manage Custom Shortcut Keys"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSearch.ResumeLayout(False)
        Me.PanelDetails.ResumeLayout(False)
        Me.PanelDetails.PerformLayout()
        Me.PanelResults.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lbFilteredList As ListBox
    Friend WithEvents tbSearch As TextBox
    Friend WithEvents btnRemoveShortcut As Button
    Friend WithEvents btnClose As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents tbCommand As TextBox
    Friend WithEvents tbShortcutDescription As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnImportShortcuts As Button
    Friend WithEvents btnResetShortcuts As Button
    Friend WithEvents lblUpdateWithShiftKey As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents tbNewShortcutKeys As TextBox
    Friend WithEvents btnAssignShortcut As Button
    Friend WithEvents tbCurrentUsedBy As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents chkbAssignedShortcutsOnly As CheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents tbFilterShortcut As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Label
    Friend WithEvents pbHelp As PictureBox
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents chkbOnlyPPP As CheckBox
    Friend WithEvents Label10 As Label
    Friend WithEvents btnSettings As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents tbDescription As TextBox
    Friend WithEvents PanelSearch As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents btnClear As Button
    Friend WithEvents btnGenerateListing As Button
    Friend WithEvents PanelDetails As Panel
    Friend WithEvents PanelResults As Panel
End Class
