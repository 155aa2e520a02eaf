Partial Class ColorPickerDropDown
    Inherits QuaveVan.Common.DefaultDialog

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.dlgColour = New System.Windows.Forms.ColorDialog()
        Me.BorderPanel = New System.Windows.Forms.Panel()
        Me.FlowLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ThemeColorPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblStandardColors = New System.Windows.Forms.Label()
        Me.StandardColorPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblValviLorColors = New System.Windows.Forms.Label()
        Me.CustomColorPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.MenuAddValviLorColor = New System.Windows.Forms.Label()
        Me.lblRecent = New System.Windows.Forms.Label()
        Me.RecentColorPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.MenuAddCustomColors = New System.Windows.Forms.Label()
        Me.MenuNoFill = New System.Windows.Forms.Label()
        Me.ColorPickerColorIcon49 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon7 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon1 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon37 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon55 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon43 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon38 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon50 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon56 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon44 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon13 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon39 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon51 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon57 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon45 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon19 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon40 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon52 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon58 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon46 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon25 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon41 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon53 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon59 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon47 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon2 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon31 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon42 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon54 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon60 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon48 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon8 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon14 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon20 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon26 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon3 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon32 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon9 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon15 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon21 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon27 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon4 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon33 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon10 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon16 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon22 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon28 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon5 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon34 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon11 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon17 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon23 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon29 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon6 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon35 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon12 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon18 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon24 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon30 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon36 = New QuaveVan.ColorPickerColorIcon()
        Me.LineControlUnderThemeColors = New QuaveVan.LineControl()
        Me.ColorPickerColorIcon64 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon65 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon61 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon66 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon67 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon68 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon69 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon62 = New QuaveVan.ColorPickerColorIcon()
        Me.ColorPickerColorIcon63 = New QuaveVan.ColorPickerColorIcon()
        Me.LastStandardColor = New QuaveVan.ColorPickerColorIcon()
        Me.LineControUnderStandardColors = New QuaveVan.LineControl()
        Me.Custom1 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom2 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom3 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom4 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom5 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom6 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom7 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom8 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom9 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom10 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom11 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom12 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom13 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom14 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom15 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom16 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom17 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom18 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom19 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom20 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom21 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom22 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom23 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom24 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom25 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom26 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom27 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom28 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom29 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom30 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom31 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom32 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom33 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom34 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom35 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom36 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom37 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom38 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom39 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom40 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom41 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom42 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom43 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom44 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom45 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom46 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom47 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom48 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom49 = New QuaveVan.ColorPickerColorIcon()
        Me.Custom50 = New QuaveVan.ColorPickerColorIcon()
        Me.LineControlUnderValviLorColors = New QuaveVan.LineControl()
        Me.Recent1 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent2 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent3 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent4 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent5 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent6 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent7 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent8 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent9 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent10 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent11 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent12 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent13 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent14 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent15 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent16 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent17 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent18 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent19 = New QuaveVan.ColorPickerColorIcon()
        Me.Recent20 = New QuaveVan.ColorPickerColorIcon()
        Me.LineControlUnderRecentPresentationColors = New QuaveVan.LineControl()
        Me.LineControlUnderCustomColors = New QuaveVan.LineControl()
        Me.BorderPanel.SuspendLayout()
        Me.FlowLayoutPanel.SuspendLayout()
        Me.ThemeColorPanel.SuspendLayout()
        Me.StandardColorPanel.SuspendLayout()
        Me.CustomColorPanel.SuspendLayout()
        Me.RecentColorPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'BorderPanel
        '
        Me.BorderPanel.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.BorderPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BorderPanel.AutoSize = True
        Me.BorderPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BorderPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.BorderPanel.Controls.Add(Me.FlowLayoutPanel)
        Me.BorderPanel.Location = New System.Drawing.Point(1, 1)
        Me.BorderPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.BorderPanel.Name = "BorderPanel"
        Me.BorderPanel.Padding = New System.Windows.Forms.Padding(1)
        Me.BorderPanel.Size = New System.Drawing.Size(176, 469)
        Me.BorderPanel.TabIndex = 1
        '
        'FlowLayoutPanel
        '
        Me.FlowLayoutPanel.AutoSize = True
        Me.FlowLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel.Controls.Add(Me.Label1)
        Me.FlowLayoutPanel.Controls.Add(Me.ThemeColorPanel)
        Me.FlowLayoutPanel.Controls.Add(Me.LineControlUnderThemeColors)
        Me.FlowLayoutPanel.Controls.Add(Me.lblStandardColors)
        Me.FlowLayoutPanel.Controls.Add(Me.StandardColorPanel)
        Me.FlowLayoutPanel.Controls.Add(Me.LineControUnderStandardColors)
        Me.FlowLayoutPanel.Controls.Add(Me.lblValviLorColors)
        Me.FlowLayoutPanel.Controls.Add(Me.CustomColorPanel)
        Me.FlowLayoutPanel.Controls.Add(Me.MenuAddValviLorColor)
        Me.FlowLayoutPanel.Controls.Add(Me.LineControlUnderValviLorColors)
        Me.FlowLayoutPanel.Controls.Add(Me.lblRecent)
        Me.FlowLayoutPanel.Controls.Add(Me.RecentColorPanel)
        Me.FlowLayoutPanel.Controls.Add(Me.MenuAddCustomColors)
        Me.FlowLayoutPanel.Controls.Add(Me.LineControlUnderRecentPresentationColors)
        Me.FlowLayoutPanel.Controls.Add(Me.MenuNoFill)
        Me.FlowLayoutPanel.Controls.Add(Me.LineControlUnderCustomColors)
        Me.FlowLayoutPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel.Location = New System.Drawing.Point(1, 1)
        Me.FlowLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel.Name = "FlowLayoutPanel"
        Me.FlowLayoutPanel.Size = New System.Drawing.Size(172, 465)
        Me.FlowLayoutPanel.TabIndex = 12
        '
        'Label1
        '
        Me.Label1.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(10, 7)
        Me.Label1.Margin = New System.Windows.Forms.Padding(10, 7, 3, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Theme Colors"
        Me.ToolTip1.SetToolTip(Me.Label1, "Presentation design theme colors, with tint and shade variants")
        '
        'ThemeColorPanel
        '
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon49)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon7)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon1)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon37)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon55)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon43)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon38)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon50)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon56)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon44)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon13)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon39)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon51)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon57)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon45)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon19)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon40)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon52)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon58)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon46)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon25)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon41)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon53)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon59)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon47)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon2)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon31)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon42)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon54)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon60)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon48)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon8)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon14)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon20)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon26)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon3)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon32)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon9)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon15)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon21)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon27)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon4)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon33)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon10)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon16)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon22)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon28)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon5)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon34)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon11)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon17)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon23)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon29)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon6)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon35)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon12)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon18)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon24)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon30)
        Me.ThemeColorPanel.Controls.Add(Me.ColorPickerColorIcon36)
        Me.ThemeColorPanel.Location = New System.Drawing.Point(0, 29)
        Me.ThemeColorPanel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.ThemeColorPanel.Name = "ThemeColorPanel"
        Me.ThemeColorPanel.Size = New System.Drawing.Size(172, 90)
        Me.ThemeColorPanel.TabIndex = 14
        '
        'lblStandardColors
        '
        Me.lblStandardColors.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.lblStandardColors.AutoSize = True
        Me.lblStandardColors.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblStandardColors.Location = New System.Drawing.Point(10, 132)
        Me.lblStandardColors.Margin = New System.Windows.Forms.Padding(10, 7, 10, 7)
        Me.lblStandardColors.Name = "lblStandardColors"
        Me.lblStandardColors.Size = New System.Drawing.Size(94, 15)
        Me.lblStandardColors.TabIndex = 2
        Me.lblStandardColors.Text = "Standard Colors"
        Me.ToolTip1.SetToolTip(Me.lblStandardColors, "PowerPoint's standard colors")
        '
        'StandardColorPanel
        '
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon64)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon65)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon61)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon66)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon67)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon68)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon69)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon62)
        Me.StandardColorPanel.Controls.Add(Me.ColorPickerColorIcon63)
        Me.StandardColorPanel.Controls.Add(Me.LastStandardColor)
        Me.StandardColorPanel.Location = New System.Drawing.Point(0, 154)
        Me.StandardColorPanel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.StandardColorPanel.Name = "StandardColorPanel"
        Me.StandardColorPanel.Size = New System.Drawing.Size(172, 16)
        Me.StandardColorPanel.TabIndex = 13
        '
        'lblValviLorColors
        '
        Me.lblValviLorColors.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.lblValviLorColors.AutoSize = True
        Me.lblValviLorColors.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblValviLorColors.Location = New System.Drawing.Point(10, 183)
        Me.lblValviLorColors.Margin = New System.Windows.Forms.Padding(10, 7, 10, 7)
        Me.lblValviLorColors.Name = "lblValviLorColors"
        Me.lblValviLorColors.Size = New System.Drawing.Size(136, 15)
        Me.lblValviLorColors.TabIndex = 2
        Me.lblValviLorColors.Text = "QuaveVan Colors"
        Me.ToolTip1.SetToolTip(Me.lblValviLorColors, "Lists 50 user-defined colors from the QuaveVan Color Toolbar - " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "colors are " &
        "available to all presentations")
        '
        'CustomColorPanel
        '
        Me.CustomColorPanel.Controls.Add(Me.Custom1)
        Me.CustomColorPanel.Controls.Add(Me.Custom2)
        Me.CustomColorPanel.Controls.Add(Me.Custom3)
        Me.CustomColorPanel.Controls.Add(Me.Custom4)
        Me.CustomColorPanel.Controls.Add(Me.Custom5)
        Me.CustomColorPanel.Controls.Add(Me.Custom6)
        Me.CustomColorPanel.Controls.Add(Me.Custom7)
        Me.CustomColorPanel.Controls.Add(Me.Custom8)
        Me.CustomColorPanel.Controls.Add(Me.Custom9)
        Me.CustomColorPanel.Controls.Add(Me.Custom10)
        Me.CustomColorPanel.Controls.Add(Me.Custom11)
        Me.CustomColorPanel.Controls.Add(Me.Custom12)
        Me.CustomColorPanel.Controls.Add(Me.Custom13)
        Me.CustomColorPanel.Controls.Add(Me.Custom14)
        Me.CustomColorPanel.Controls.Add(Me.Custom15)
        Me.CustomColorPanel.Controls.Add(Me.Custom16)
        Me.CustomColorPanel.Controls.Add(Me.Custom17)
        Me.CustomColorPanel.Controls.Add(Me.Custom18)
        Me.CustomColorPanel.Controls.Add(Me.Custom19)
        Me.CustomColorPanel.Controls.Add(Me.Custom20)
        Me.CustomColorPanel.Controls.Add(Me.Custom21)
        Me.CustomColorPanel.Controls.Add(Me.Custom22)
        Me.CustomColorPanel.Controls.Add(Me.Custom23)
        Me.CustomColorPanel.Controls.Add(Me.Custom24)
        Me.CustomColorPanel.Controls.Add(Me.Custom25)
        Me.CustomColorPanel.Controls.Add(Me.Custom26)
        Me.CustomColorPanel.Controls.Add(Me.Custom27)
        Me.CustomColorPanel.Controls.Add(Me.Custom28)
        Me.CustomColorPanel.Controls.Add(Me.Custom29)
        Me.CustomColorPanel.Controls.Add(Me.Custom30)
        Me.CustomColorPanel.Controls.Add(Me.Custom31)
        Me.CustomColorPanel.Controls.Add(Me.Custom32)
        Me.CustomColorPanel.Controls.Add(Me.Custom33)
        Me.CustomColorPanel.Controls.Add(Me.Custom34)
        Me.CustomColorPanel.Controls.Add(Me.Custom35)
        Me.CustomColorPanel.Controls.Add(Me.Custom36)
        Me.CustomColorPanel.Controls.Add(Me.Custom37)
        Me.CustomColorPanel.Controls.Add(Me.Custom38)
        Me.CustomColorPanel.Controls.Add(Me.Custom39)
        Me.CustomColorPanel.Controls.Add(Me.Custom40)
        Me.CustomColorPanel.Controls.Add(Me.Custom41)
        Me.CustomColorPanel.Controls.Add(Me.Custom42)
        Me.CustomColorPanel.Controls.Add(Me.Custom43)
        Me.CustomColorPanel.Controls.Add(Me.Custom44)
        Me.CustomColorPanel.Controls.Add(Me.Custom45)
        Me.CustomColorPanel.Controls.Add(Me.Custom46)
        Me.CustomColorPanel.Controls.Add(Me.Custom47)
        Me.CustomColorPanel.Controls.Add(Me.Custom48)
        Me.CustomColorPanel.Controls.Add(Me.Custom49)
        Me.CustomColorPanel.Controls.Add(Me.Custom50)
        Me.CustomColorPanel.Location = New System.Drawing.Point(0, 205)
        Me.CustomColorPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.CustomColorPanel.Name = "CustomColorPanel"
        Me.CustomColorPanel.Size = New System.Drawing.Size(172, 92)
        Me.CustomColorPanel.TabIndex = 11
        '
        'MenuAddValviLorColor
        '
        Me.MenuAddValviLorColor.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.MenuAddValviLorColor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MenuAddValviLorColor.AutoSize = True
        Me.MenuAddValviLorColor.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuAddValviLorColor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.MenuAddValviLorColor.Location = New System.Drawing.Point(0, 301)
        Me.MenuAddValviLorColor.Margin = New System.Windows.Forms.Padding(0, 4, 2, 2)
        Me.MenuAddValviLorColor.Name = "MenuAddValviLorColor"
        Me.MenuAddValviLorColor.Padding = New System.Windows.Forms.Padding(10, 5, 3, 5)
        Me.MenuAddValviLorColor.Size = New System.Drawing.Size(170, 25)
        Me.MenuAddValviLorColor.TabIndex = 15
        Me.MenuAddValviLorColor.Text = "&Add Color ..."
        Me.ToolTip1.SetToolTip(Me.MenuAddValviLorColor, "Add custom color to QuaveVan toolbar, available to all presentation")
        '
        'lblRecent
        '
        Me.lblRecent.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.lblRecent.AutoSize = True
        Me.lblRecent.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblRecent.Location = New System.Drawing.Point(10, 338)
        Me.lblRecent.Margin = New System.Windows.Forms.Padding(10, 7, 0, 7)
        Me.lblRecent.Name = "lblRecent"
        Me.lblRecent.Size = New System.Drawing.Size(160, 15)
        Me.lblRecent.TabIndex = 2
        Me.lblRecent.Text = "Custom Presentation Colors"
        Me.ToolTip1.SetToolTip(Me.lblRecent, "Your recent custom presentation colors - saves " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "to this presentation and " &
        "available to all color " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "controls in PowerPoint and QuaveVan " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'RecentColorPanel
        '
        Me.RecentColorPanel.AutoSize = True
        Me.RecentColorPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.RecentColorPanel.Controls.Add(Me.Recent1)
        Me.RecentColorPanel.Controls.Add(Me.Recent2)
        Me.RecentColorPanel.Controls.Add(Me.Recent3)
        Me.RecentColorPanel.Controls.Add(Me.Recent4)
        Me.RecentColorPanel.Controls.Add(Me.Recent5)
        Me.RecentColorPanel.Controls.Add(Me.Recent6)
        Me.RecentColorPanel.Controls.Add(Me.Recent7)
        Me.RecentColorPanel.Controls.Add(Me.Recent8)
        Me.RecentColorPanel.Controls.Add(Me.Recent9)
        Me.RecentColorPanel.Controls.Add(Me.Recent10)
        Me.RecentColorPanel.Controls.Add(Me.Recent11)
        Me.RecentColorPanel.Controls.Add(Me.Recent12)
        Me.RecentColorPanel.Controls.Add(Me.Recent13)
        Me.RecentColorPanel.Controls.Add(Me.Recent14)
        Me.RecentColorPanel.Controls.Add(Me.Recent15)
        Me.RecentColorPanel.Controls.Add(Me.Recent16)
        Me.RecentColorPanel.Controls.Add(Me.Recent17)
        Me.RecentColorPanel.Controls.Add(Me.Recent18)
        Me.RecentColorPanel.Controls.Add(Me.Recent19)
        Me.RecentColorPanel.Controls.Add(Me.Recent20)
        Me.RecentColorPanel.Location = New System.Drawing.Point(0, 360)
        Me.RecentColorPanel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.RecentColorPanel.MaximumSize = New System.Drawing.Size(172, 50)
        Me.RecentColorPanel.Name = "RecentColorPanel"
        Me.RecentColorPanel.Size = New System.Drawing.Size(170, 34)
        Me.RecentColorPanel.TabIndex = 12
        '
        'MenuAddCustomColors
        '
        Me.MenuAddCustomColors.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.MenuAddCustomColors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MenuAddCustomColors.AutoSize = True
        Me.MenuAddCustomColors.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuAddCustomColors.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.MenuAddCustomColors.Location = New System.Drawing.Point(0, 401)
        Me.MenuAddCustomColors.Margin = New System.Windows.Forms.Padding(0, 4, 2, 2)
        Me.MenuAddCustomColors.Name = "MenuAddCustomColors"
        Me.MenuAddCustomColors.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.MenuAddCustomColors.Size = New System.Drawing.Size(170, 25)
        Me.MenuAddCustomColors.TabIndex = 15
        Me.MenuAddCustomColors.Text = "Add &more colors ..."
        Me.ToolTip1.SetToolTip(Me.MenuAddCustomColors, "Add to this presentation's custom colors")
        '
        'MenuNoFill
        '
        Me.MenuNoFill.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.MenuNoFill.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MenuNoFill.AutoSize = True
        Me.MenuNoFill.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MenuNoFill.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.MenuNoFill.Location = New System.Drawing.Point(0, 435)
        Me.MenuNoFill.Margin = New System.Windows.Forms.Padding(0, 4, 2, 2)
        Me.MenuNoFill.Name = "MenuNoFill"
        Me.MenuNoFill.Padding = New System.Windows.Forms.Padding(10, 5, 5, 5)
        Me.MenuNoFill.Size = New System.Drawing.Size(170, 25)
        Me.MenuNoFill.TabIndex = 15
        Me.MenuNoFill.Text = "&No Fill"
        '
        'ColorPickerColorIcon49
        '
        Me.ColorPickerColorIcon49.ColorDef = Nothing
        Me.ColorPickerColorIcon49.Location = New System.Drawing.Point(2, 0)
        Me.ColorPickerColorIcon49.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon49.Name = "ColorPickerColorIcon49"
        Me.ColorPickerColorIcon49.ParentDropdown = Nothing
        Me.ColorPickerColorIcon49.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon49.TabIndex = 5
        Me.ColorPickerColorIcon49.Value = "Dark1,0"
        '
        'ColorPickerColorIcon7
        '
        Me.ColorPickerColorIcon7.ColorDef = Nothing
        Me.ColorPickerColorIcon7.Location = New System.Drawing.Point(19, 0)
        Me.ColorPickerColorIcon7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon7.Name = "ColorPickerColorIcon7"
        Me.ColorPickerColorIcon7.ParentDropdown = Nothing
        Me.ColorPickerColorIcon7.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon7.TabIndex = 5
        Me.ColorPickerColorIcon7.Value = "Light1,0"
        '
        'ColorPickerColorIcon1
        '
        Me.ColorPickerColorIcon1.ColorDef = Nothing
        Me.ColorPickerColorIcon1.Location = New System.Drawing.Point(36, 0)
        Me.ColorPickerColorIcon1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon1.Name = "ColorPickerColorIcon1"
        Me.ColorPickerColorIcon1.ParentDropdown = Nothing
        Me.ColorPickerColorIcon1.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon1.TabIndex = 5
        Me.ColorPickerColorIcon1.Value = "Dark2,0"
        '
        'ColorPickerColorIcon37
        '
        Me.ColorPickerColorIcon37.ColorDef = Nothing
        Me.ColorPickerColorIcon37.Location = New System.Drawing.Point(53, 0)
        Me.ColorPickerColorIcon37.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon37.Name = "ColorPickerColorIcon37"
        Me.ColorPickerColorIcon37.ParentDropdown = Nothing
        Me.ColorPickerColorIcon37.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon37.TabIndex = 5
        Me.ColorPickerColorIcon37.Value = "Light2,0"
        '
        'ColorPickerColorIcon55
        '
        Me.ColorPickerColorIcon55.ColorDef = Nothing
        Me.ColorPickerColorIcon55.Location = New System.Drawing.Point(70, 0)
        Me.ColorPickerColorIcon55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon55.Name = "ColorPickerColorIcon55"
        Me.ColorPickerColorIcon55.ParentDropdown = Nothing
        Me.ColorPickerColorIcon55.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon55.TabIndex = 5
        Me.ColorPickerColorIcon55.Value = "Accent1,0"
        '
        'ColorPickerColorIcon43
        '
        Me.ColorPickerColorIcon43.ColorDef = Nothing
        Me.ColorPickerColorIcon43.Location = New System.Drawing.Point(87, 0)
        Me.ColorPickerColorIcon43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon43.Name = "ColorPickerColorIcon43"
        Me.ColorPickerColorIcon43.ParentDropdown = Nothing
        Me.ColorPickerColorIcon43.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon43.TabIndex = 5
        Me.ColorPickerColorIcon43.Value = "Accent2,0"
        '
        'ColorPickerColorIcon38
        '
        Me.ColorPickerColorIcon38.ColorDef = Nothing
        Me.ColorPickerColorIcon38.Location = New System.Drawing.Point(104, 0)
        Me.ColorPickerColorIcon38.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon38.Name = "ColorPickerColorIcon38"
        Me.ColorPickerColorIcon38.ParentDropdown = Nothing
        Me.ColorPickerColorIcon38.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon38.TabIndex = 5
        Me.ColorPickerColorIcon38.Value = "Accent3,0"
        '
        'ColorPickerColorIcon50
        '
        Me.ColorPickerColorIcon50.ColorDef = Nothing
        Me.ColorPickerColorIcon50.Location = New System.Drawing.Point(121, 0)
        Me.ColorPickerColorIcon50.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon50.Name = "ColorPickerColorIcon50"
        Me.ColorPickerColorIcon50.ParentDropdown = Nothing
        Me.ColorPickerColorIcon50.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon50.TabIndex = 5
        Me.ColorPickerColorIcon50.Value = "Accent4,0"
        '
        'ColorPickerColorIcon56
        '
        Me.ColorPickerColorIcon56.ColorDef = Nothing
        Me.ColorPickerColorIcon56.Location = New System.Drawing.Point(138, 0)
        Me.ColorPickerColorIcon56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon56.Name = "ColorPickerColorIcon56"
        Me.ColorPickerColorIcon56.ParentDropdown = Nothing
        Me.ColorPickerColorIcon56.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon56.TabIndex = 5
        Me.ColorPickerColorIcon56.Value = "Accent5,0"
        '
        'ColorPickerColorIcon44
        '
        Me.ColorPickerColorIcon44.ColorDef = Nothing
        Me.ColorPickerColorIcon44.Location = New System.Drawing.Point(155, 0)
        Me.ColorPickerColorIcon44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 10)
        Me.ColorPickerColorIcon44.Name = "ColorPickerColorIcon44"
        Me.ColorPickerColorIcon44.ParentDropdown = Nothing
        Me.ColorPickerColorIcon44.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon44.TabIndex = 5
        Me.ColorPickerColorIcon44.Value = "Accent6,0"
        '
        'ColorPickerColorIcon13
        '
        Me.ColorPickerColorIcon13.ColorDef = Nothing
        Me.ColorPickerColorIcon13.ColorToBottom = True
        Me.ColorPickerColorIcon13.Location = New System.Drawing.Point(2, 23)
        Me.ColorPickerColorIcon13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon13.Name = "ColorPickerColorIcon13"
        Me.ColorPickerColorIcon13.ParentDropdown = Nothing
        Me.ColorPickerColorIcon13.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon13.TabIndex = 5
        Me.ColorPickerColorIcon13.Value = "Dark1,1"
        '
        'ColorPickerColorIcon39
        '
        Me.ColorPickerColorIcon39.ColorDef = Nothing
        Me.ColorPickerColorIcon39.ColorToBottom = True
        Me.ColorPickerColorIcon39.Location = New System.Drawing.Point(19, 23)
        Me.ColorPickerColorIcon39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon39.Name = "ColorPickerColorIcon39"
        Me.ColorPickerColorIcon39.ParentDropdown = Nothing
        Me.ColorPickerColorIcon39.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon39.TabIndex = 5
        Me.ColorPickerColorIcon39.Value = "Light1,1"
        '
        'ColorPickerColorIcon51
        '
        Me.ColorPickerColorIcon51.ColorDef = Nothing
        Me.ColorPickerColorIcon51.ColorToBottom = True
        Me.ColorPickerColorIcon51.Location = New System.Drawing.Point(36, 23)
        Me.ColorPickerColorIcon51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon51.Name = "ColorPickerColorIcon51"
        Me.ColorPickerColorIcon51.ParentDropdown = Nothing
        Me.ColorPickerColorIcon51.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon51.TabIndex = 5
        Me.ColorPickerColorIcon51.Value = "Dark2,1"
        '
        'ColorPickerColorIcon57
        '
        Me.ColorPickerColorIcon57.ColorDef = Nothing
        Me.ColorPickerColorIcon57.ColorToBottom = True
        Me.ColorPickerColorIcon57.Location = New System.Drawing.Point(53, 23)
        Me.ColorPickerColorIcon57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon57.Name = "ColorPickerColorIcon57"
        Me.ColorPickerColorIcon57.ParentDropdown = Nothing
        Me.ColorPickerColorIcon57.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon57.TabIndex = 5
        Me.ColorPickerColorIcon57.Value = "Light2,1"
        '
        'ColorPickerColorIcon45
        '
        Me.ColorPickerColorIcon45.ColorDef = Nothing
        Me.ColorPickerColorIcon45.ColorToBottom = True
        Me.ColorPickerColorIcon45.Location = New System.Drawing.Point(70, 23)
        Me.ColorPickerColorIcon45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon45.Name = "ColorPickerColorIcon45"
        Me.ColorPickerColorIcon45.ParentDropdown = Nothing
        Me.ColorPickerColorIcon45.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon45.TabIndex = 5
        Me.ColorPickerColorIcon45.Value = "Accent1,1"
        '
        'ColorPickerColorIcon19
        '
        Me.ColorPickerColorIcon19.ColorDef = Nothing
        Me.ColorPickerColorIcon19.ColorToBottom = True
        Me.ColorPickerColorIcon19.Location = New System.Drawing.Point(87, 23)
        Me.ColorPickerColorIcon19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon19.Name = "ColorPickerColorIcon19"
        Me.ColorPickerColorIcon19.ParentDropdown = Nothing
        Me.ColorPickerColorIcon19.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon19.TabIndex = 5
        Me.ColorPickerColorIcon19.Value = "Accent2,1"
        '
        'ColorPickerColorIcon40
        '
        Me.ColorPickerColorIcon40.ColorDef = Nothing
        Me.ColorPickerColorIcon40.ColorToBottom = True
        Me.ColorPickerColorIcon40.Location = New System.Drawing.Point(104, 23)
        Me.ColorPickerColorIcon40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon40.Name = "ColorPickerColorIcon40"
        Me.ColorPickerColorIcon40.ParentDropdown = Nothing
        Me.ColorPickerColorIcon40.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon40.TabIndex = 5
        Me.ColorPickerColorIcon40.Value = "Accent3,1"
        '
        'ColorPickerColorIcon52
        '
        Me.ColorPickerColorIcon52.ColorDef = Nothing
        Me.ColorPickerColorIcon52.ColorToBottom = True
        Me.ColorPickerColorIcon52.Location = New System.Drawing.Point(121, 23)
        Me.ColorPickerColorIcon52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon52.Name = "ColorPickerColorIcon52"
        Me.ColorPickerColorIcon52.ParentDropdown = Nothing
        Me.ColorPickerColorIcon52.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon52.TabIndex = 5
        Me.ColorPickerColorIcon52.Value = "Accent4,1"
        '
        'ColorPickerColorIcon58
        '
        Me.ColorPickerColorIcon58.ColorDef = Nothing
        Me.ColorPickerColorIcon58.ColorToBottom = True
        Me.ColorPickerColorIcon58.Location = New System.Drawing.Point(138, 23)
        Me.ColorPickerColorIcon58.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon58.Name = "ColorPickerColorIcon58"
        Me.ColorPickerColorIcon58.ParentDropdown = Nothing
        Me.ColorPickerColorIcon58.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon58.TabIndex = 5
        Me.ColorPickerColorIcon58.Value = "Accent5,1"
        '
        'ColorPickerColorIcon46
        '
        Me.ColorPickerColorIcon46.ColorDef = Nothing
        Me.ColorPickerColorIcon46.ColorToBottom = True
        Me.ColorPickerColorIcon46.Location = New System.Drawing.Point(155, 23)
        Me.ColorPickerColorIcon46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon46.Name = "ColorPickerColorIcon46"
        Me.ColorPickerColorIcon46.ParentDropdown = Nothing
        Me.ColorPickerColorIcon46.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon46.TabIndex = 5
        Me.ColorPickerColorIcon46.Value = "Accent6,1"
        '
        'ColorPickerColorIcon25
        '
        Me.ColorPickerColorIcon25.ColorDef = Nothing
        Me.ColorPickerColorIcon25.ColorToBottom = True
        Me.ColorPickerColorIcon25.ColorToTop = True
        Me.ColorPickerColorIcon25.Location = New System.Drawing.Point(2, 36)
        Me.ColorPickerColorIcon25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon25.Name = "ColorPickerColorIcon25"
        Me.ColorPickerColorIcon25.ParentDropdown = Nothing
        Me.ColorPickerColorIcon25.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon25.TabIndex = 5
        Me.ColorPickerColorIcon25.Value = "Dark1,2"
        '
        'ColorPickerColorIcon41
        '
        Me.ColorPickerColorIcon41.ColorDef = Nothing
        Me.ColorPickerColorIcon41.ColorToBottom = True
        Me.ColorPickerColorIcon41.ColorToTop = True
        Me.ColorPickerColorIcon41.Location = New System.Drawing.Point(19, 36)
        Me.ColorPickerColorIcon41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon41.Name = "ColorPickerColorIcon41"
        Me.ColorPickerColorIcon41.ParentDropdown = Nothing
        Me.ColorPickerColorIcon41.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon41.TabIndex = 5
        Me.ColorPickerColorIcon41.Value = "Light1,2"
        '
        'ColorPickerColorIcon53
        '
        Me.ColorPickerColorIcon53.ColorDef = Nothing
        Me.ColorPickerColorIcon53.ColorToBottom = True
        Me.ColorPickerColorIcon53.ColorToTop = True
        Me.ColorPickerColorIcon53.Location = New System.Drawing.Point(36, 36)
        Me.ColorPickerColorIcon53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon53.Name = "ColorPickerColorIcon53"
        Me.ColorPickerColorIcon53.ParentDropdown = Nothing
        Me.ColorPickerColorIcon53.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon53.TabIndex = 5
        Me.ColorPickerColorIcon53.Value = "Dark2,2"
        '
        'ColorPickerColorIcon59
        '
        Me.ColorPickerColorIcon59.ColorDef = Nothing
        Me.ColorPickerColorIcon59.ColorToBottom = True
        Me.ColorPickerColorIcon59.ColorToTop = True
        Me.ColorPickerColorIcon59.Location = New System.Drawing.Point(53, 36)
        Me.ColorPickerColorIcon59.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon59.Name = "ColorPickerColorIcon59"
        Me.ColorPickerColorIcon59.ParentDropdown = Nothing
        Me.ColorPickerColorIcon59.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon59.TabIndex = 5
        Me.ColorPickerColorIcon59.Value = "Light2,2"
        '
        'ColorPickerColorIcon47
        '
        Me.ColorPickerColorIcon47.ColorDef = Nothing
        Me.ColorPickerColorIcon47.ColorToBottom = True
        Me.ColorPickerColorIcon47.ColorToTop = True
        Me.ColorPickerColorIcon47.Location = New System.Drawing.Point(70, 36)
        Me.ColorPickerColorIcon47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon47.Name = "ColorPickerColorIcon47"
        Me.ColorPickerColorIcon47.ParentDropdown = Nothing
        Me.ColorPickerColorIcon47.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon47.TabIndex = 5
        Me.ColorPickerColorIcon47.Value = "Accent1,2"
        '
        'ColorPickerColorIcon2
        '
        Me.ColorPickerColorIcon2.ColorDef = Nothing
        Me.ColorPickerColorIcon2.ColorToBottom = True
        Me.ColorPickerColorIcon2.ColorToTop = True
        Me.ColorPickerColorIcon2.Location = New System.Drawing.Point(87, 36)
        Me.ColorPickerColorIcon2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon2.Name = "ColorPickerColorIcon2"
        Me.ColorPickerColorIcon2.ParentDropdown = Nothing
        Me.ColorPickerColorIcon2.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon2.TabIndex = 6
        Me.ColorPickerColorIcon2.Value = "Accent2,2"
        '
        'ColorPickerColorIcon31
        '
        Me.ColorPickerColorIcon31.ColorDef = Nothing
        Me.ColorPickerColorIcon31.ColorToBottom = True
        Me.ColorPickerColorIcon31.ColorToTop = True
        Me.ColorPickerColorIcon31.Location = New System.Drawing.Point(104, 36)
        Me.ColorPickerColorIcon31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon31.Name = "ColorPickerColorIcon31"
        Me.ColorPickerColorIcon31.ParentDropdown = Nothing
        Me.ColorPickerColorIcon31.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon31.TabIndex = 5
        Me.ColorPickerColorIcon31.Value = "Accent3,2"
        '
        'ColorPickerColorIcon42
        '
        Me.ColorPickerColorIcon42.ColorDef = Nothing
        Me.ColorPickerColorIcon42.ColorToBottom = True
        Me.ColorPickerColorIcon42.ColorToTop = True
        Me.ColorPickerColorIcon42.Location = New System.Drawing.Point(121, 36)
        Me.ColorPickerColorIcon42.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon42.Name = "ColorPickerColorIcon42"
        Me.ColorPickerColorIcon42.ParentDropdown = Nothing
        Me.ColorPickerColorIcon42.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon42.TabIndex = 5
        Me.ColorPickerColorIcon42.Value = "Accent4,2"
        '
        'ColorPickerColorIcon54
        '
        Me.ColorPickerColorIcon54.ColorDef = Nothing
        Me.ColorPickerColorIcon54.ColorToBottom = True
        Me.ColorPickerColorIcon54.ColorToTop = True
        Me.ColorPickerColorIcon54.Location = New System.Drawing.Point(138, 36)
        Me.ColorPickerColorIcon54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon54.Name = "ColorPickerColorIcon54"
        Me.ColorPickerColorIcon54.ParentDropdown = Nothing
        Me.ColorPickerColorIcon54.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon54.TabIndex = 5
        Me.ColorPickerColorIcon54.Value = "Accent5,2"
        '
        'ColorPickerColorIcon60
        '
        Me.ColorPickerColorIcon60.ColorDef = Nothing
        Me.ColorPickerColorIcon60.ColorToBottom = True
        Me.ColorPickerColorIcon60.ColorToTop = True
        Me.ColorPickerColorIcon60.Location = New System.Drawing.Point(155, 36)
        Me.ColorPickerColorIcon60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon60.Name = "ColorPickerColorIcon60"
        Me.ColorPickerColorIcon60.ParentDropdown = Nothing
        Me.ColorPickerColorIcon60.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon60.TabIndex = 5
        Me.ColorPickerColorIcon60.Value = "Accent6,2"
        '
        'ColorPickerColorIcon48
        '
        Me.ColorPickerColorIcon48.ColorDef = Nothing
        Me.ColorPickerColorIcon48.ColorToBottom = True
        Me.ColorPickerColorIcon48.ColorToTop = True
        Me.ColorPickerColorIcon48.Location = New System.Drawing.Point(2, 49)
        Me.ColorPickerColorIcon48.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon48.Name = "ColorPickerColorIcon48"
        Me.ColorPickerColorIcon48.ParentDropdown = Nothing
        Me.ColorPickerColorIcon48.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon48.TabIndex = 5
        Me.ColorPickerColorIcon48.Value = "Dark1,3"
        '
        'ColorPickerColorIcon8
        '
        Me.ColorPickerColorIcon8.ColorDef = Nothing
        Me.ColorPickerColorIcon8.ColorToBottom = True
        Me.ColorPickerColorIcon8.ColorToTop = True
        Me.ColorPickerColorIcon8.Location = New System.Drawing.Point(19, 49)
        Me.ColorPickerColorIcon8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon8.Name = "ColorPickerColorIcon8"
        Me.ColorPickerColorIcon8.ParentDropdown = Nothing
        Me.ColorPickerColorIcon8.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon8.TabIndex = 6
        Me.ColorPickerColorIcon8.Value = "Light1,3"
        '
        'ColorPickerColorIcon14
        '
        Me.ColorPickerColorIcon14.ColorDef = Nothing
        Me.ColorPickerColorIcon14.ColorToBottom = True
        Me.ColorPickerColorIcon14.ColorToTop = True
        Me.ColorPickerColorIcon14.Location = New System.Drawing.Point(36, 49)
        Me.ColorPickerColorIcon14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon14.Name = "ColorPickerColorIcon14"
        Me.ColorPickerColorIcon14.ParentDropdown = Nothing
        Me.ColorPickerColorIcon14.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon14.TabIndex = 6
        Me.ColorPickerColorIcon14.Value = "Dark2,3"
        '
        'ColorPickerColorIcon20
        '
        Me.ColorPickerColorIcon20.ColorDef = Nothing
        Me.ColorPickerColorIcon20.ColorToBottom = True
        Me.ColorPickerColorIcon20.ColorToTop = True
        Me.ColorPickerColorIcon20.Location = New System.Drawing.Point(53, 49)
        Me.ColorPickerColorIcon20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon20.Name = "ColorPickerColorIcon20"
        Me.ColorPickerColorIcon20.ParentDropdown = Nothing
        Me.ColorPickerColorIcon20.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon20.TabIndex = 6
        Me.ColorPickerColorIcon20.Value = "Light2,3"
        '
        'ColorPickerColorIcon26
        '
        Me.ColorPickerColorIcon26.ColorDef = Nothing
        Me.ColorPickerColorIcon26.ColorToBottom = True
        Me.ColorPickerColorIcon26.ColorToTop = True
        Me.ColorPickerColorIcon26.Location = New System.Drawing.Point(70, 49)
        Me.ColorPickerColorIcon26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon26.Name = "ColorPickerColorIcon26"
        Me.ColorPickerColorIcon26.ParentDropdown = Nothing
        Me.ColorPickerColorIcon26.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon26.TabIndex = 6
        Me.ColorPickerColorIcon26.Value = "Accent1,3"
        '
        'ColorPickerColorIcon3
        '
        Me.ColorPickerColorIcon3.ColorDef = Nothing
        Me.ColorPickerColorIcon3.ColorToBottom = True
        Me.ColorPickerColorIcon3.ColorToTop = True
        Me.ColorPickerColorIcon3.Location = New System.Drawing.Point(87, 49)
        Me.ColorPickerColorIcon3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon3.Name = "ColorPickerColorIcon3"
        Me.ColorPickerColorIcon3.ParentDropdown = Nothing
        Me.ColorPickerColorIcon3.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon3.TabIndex = 7
        Me.ColorPickerColorIcon3.Value = "Accent2,3"
        '
        'ColorPickerColorIcon32
        '
        Me.ColorPickerColorIcon32.ColorDef = Nothing
        Me.ColorPickerColorIcon32.ColorToBottom = True
        Me.ColorPickerColorIcon32.ColorToTop = True
        Me.ColorPickerColorIcon32.Location = New System.Drawing.Point(104, 49)
        Me.ColorPickerColorIcon32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon32.Name = "ColorPickerColorIcon32"
        Me.ColorPickerColorIcon32.ParentDropdown = Nothing
        Me.ColorPickerColorIcon32.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon32.TabIndex = 6
        Me.ColorPickerColorIcon32.Value = "Accent3,3"
        '
        'ColorPickerColorIcon9
        '
        Me.ColorPickerColorIcon9.ColorDef = Nothing
        Me.ColorPickerColorIcon9.ColorToBottom = True
        Me.ColorPickerColorIcon9.ColorToTop = True
        Me.ColorPickerColorIcon9.Location = New System.Drawing.Point(121, 49)
        Me.ColorPickerColorIcon9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon9.Name = "ColorPickerColorIcon9"
        Me.ColorPickerColorIcon9.ParentDropdown = Nothing
        Me.ColorPickerColorIcon9.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon9.TabIndex = 7
        Me.ColorPickerColorIcon9.Value = "Accent4,3"
        '
        'ColorPickerColorIcon15
        '
        Me.ColorPickerColorIcon15.ColorDef = Nothing
        Me.ColorPickerColorIcon15.ColorToBottom = True
        Me.ColorPickerColorIcon15.ColorToTop = True
        Me.ColorPickerColorIcon15.Location = New System.Drawing.Point(138, 49)
        Me.ColorPickerColorIcon15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon15.Name = "ColorPickerColorIcon15"
        Me.ColorPickerColorIcon15.ParentDropdown = Nothing
        Me.ColorPickerColorIcon15.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon15.TabIndex = 7
        Me.ColorPickerColorIcon15.Value = "Accent5,3"
        '
        'ColorPickerColorIcon21
        '
        Me.ColorPickerColorIcon21.ColorDef = Nothing
        Me.ColorPickerColorIcon21.ColorToBottom = True
        Me.ColorPickerColorIcon21.ColorToTop = True
        Me.ColorPickerColorIcon21.Location = New System.Drawing.Point(155, 49)
        Me.ColorPickerColorIcon21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon21.Name = "ColorPickerColorIcon21"
        Me.ColorPickerColorIcon21.ParentDropdown = Nothing
        Me.ColorPickerColorIcon21.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon21.TabIndex = 7
        Me.ColorPickerColorIcon21.Value = "Accent6,3"
        '
        'ColorPickerColorIcon27
        '
        Me.ColorPickerColorIcon27.ColorDef = Nothing
        Me.ColorPickerColorIcon27.ColorToBottom = True
        Me.ColorPickerColorIcon27.ColorToTop = True
        Me.ColorPickerColorIcon27.Location = New System.Drawing.Point(2, 62)
        Me.ColorPickerColorIcon27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon27.Name = "ColorPickerColorIcon27"
        Me.ColorPickerColorIcon27.ParentDropdown = Nothing
        Me.ColorPickerColorIcon27.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon27.TabIndex = 7
        Me.ColorPickerColorIcon27.Value = "Dark1,4"
        '
        'ColorPickerColorIcon4
        '
        Me.ColorPickerColorIcon4.ColorDef = Nothing
        Me.ColorPickerColorIcon4.ColorToBottom = True
        Me.ColorPickerColorIcon4.ColorToTop = True
        Me.ColorPickerColorIcon4.Location = New System.Drawing.Point(19, 62)
        Me.ColorPickerColorIcon4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon4.Name = "ColorPickerColorIcon4"
        Me.ColorPickerColorIcon4.ParentDropdown = Nothing
        Me.ColorPickerColorIcon4.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon4.TabIndex = 8
        Me.ColorPickerColorIcon4.Value = "Light1,4"
        '
        'ColorPickerColorIcon33
        '
        Me.ColorPickerColorIcon33.ColorDef = Nothing
        Me.ColorPickerColorIcon33.ColorToBottom = True
        Me.ColorPickerColorIcon33.ColorToTop = True
        Me.ColorPickerColorIcon33.Location = New System.Drawing.Point(36, 62)
        Me.ColorPickerColorIcon33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon33.Name = "ColorPickerColorIcon33"
        Me.ColorPickerColorIcon33.ParentDropdown = Nothing
        Me.ColorPickerColorIcon33.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon33.TabIndex = 7
        Me.ColorPickerColorIcon33.Value = "Dark2,4"
        '
        'ColorPickerColorIcon10
        '
        Me.ColorPickerColorIcon10.ColorDef = Nothing
        Me.ColorPickerColorIcon10.ColorToBottom = True
        Me.ColorPickerColorIcon10.ColorToTop = True
        Me.ColorPickerColorIcon10.Location = New System.Drawing.Point(53, 62)
        Me.ColorPickerColorIcon10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon10.Name = "ColorPickerColorIcon10"
        Me.ColorPickerColorIcon10.ParentDropdown = Nothing
        Me.ColorPickerColorIcon10.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon10.TabIndex = 8
        Me.ColorPickerColorIcon10.Value = "Light2,4"
        '
        'ColorPickerColorIcon16
        '
        Me.ColorPickerColorIcon16.ColorDef = Nothing
        Me.ColorPickerColorIcon16.ColorToBottom = True
        Me.ColorPickerColorIcon16.ColorToTop = True
        Me.ColorPickerColorIcon16.Location = New System.Drawing.Point(70, 62)
        Me.ColorPickerColorIcon16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon16.Name = "ColorPickerColorIcon16"
        Me.ColorPickerColorIcon16.ParentDropdown = Nothing
        Me.ColorPickerColorIcon16.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon16.TabIndex = 8
        Me.ColorPickerColorIcon16.Value = "Accent1,4"
        '
        'ColorPickerColorIcon22
        '
        Me.ColorPickerColorIcon22.ColorDef = Nothing
        Me.ColorPickerColorIcon22.ColorToBottom = True
        Me.ColorPickerColorIcon22.ColorToTop = True
        Me.ColorPickerColorIcon22.Location = New System.Drawing.Point(87, 62)
        Me.ColorPickerColorIcon22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon22.Name = "ColorPickerColorIcon22"
        Me.ColorPickerColorIcon22.ParentDropdown = Nothing
        Me.ColorPickerColorIcon22.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon22.TabIndex = 8
        Me.ColorPickerColorIcon22.Value = "Accent2,4"
        '
        'ColorPickerColorIcon28
        '
        Me.ColorPickerColorIcon28.ColorDef = Nothing
        Me.ColorPickerColorIcon28.ColorToBottom = True
        Me.ColorPickerColorIcon28.ColorToTop = True
        Me.ColorPickerColorIcon28.Location = New System.Drawing.Point(104, 62)
        Me.ColorPickerColorIcon28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon28.Name = "ColorPickerColorIcon28"
        Me.ColorPickerColorIcon28.ParentDropdown = Nothing
        Me.ColorPickerColorIcon28.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon28.TabIndex = 8
        Me.ColorPickerColorIcon28.Value = "Accent3,4"
        '
        'ColorPickerColorIcon5
        '
        Me.ColorPickerColorIcon5.ColorDef = Nothing
        Me.ColorPickerColorIcon5.ColorToBottom = True
        Me.ColorPickerColorIcon5.ColorToTop = True
        Me.ColorPickerColorIcon5.Location = New System.Drawing.Point(121, 62)
        Me.ColorPickerColorIcon5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon5.Name = "ColorPickerColorIcon5"
        Me.ColorPickerColorIcon5.ParentDropdown = Nothing
        Me.ColorPickerColorIcon5.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon5.TabIndex = 9
        Me.ColorPickerColorIcon5.Value = "Accent4,4"
        '
        'ColorPickerColorIcon34
        '
        Me.ColorPickerColorIcon34.ColorDef = Nothing
        Me.ColorPickerColorIcon34.ColorToBottom = True
        Me.ColorPickerColorIcon34.ColorToTop = True
        Me.ColorPickerColorIcon34.Location = New System.Drawing.Point(138, 62)
        Me.ColorPickerColorIcon34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon34.Name = "ColorPickerColorIcon34"
        Me.ColorPickerColorIcon34.ParentDropdown = Nothing
        Me.ColorPickerColorIcon34.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon34.TabIndex = 8
        Me.ColorPickerColorIcon34.Value = "Accent5,4"
        '
        'ColorPickerColorIcon11
        '
        Me.ColorPickerColorIcon11.ColorDef = Nothing
        Me.ColorPickerColorIcon11.ColorToBottom = True
        Me.ColorPickerColorIcon11.ColorToTop = True
        Me.ColorPickerColorIcon11.Location = New System.Drawing.Point(155, 62)
        Me.ColorPickerColorIcon11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon11.Name = "ColorPickerColorIcon11"
        Me.ColorPickerColorIcon11.ParentDropdown = Nothing
        Me.ColorPickerColorIcon11.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon11.TabIndex = 9
        Me.ColorPickerColorIcon11.Value = "Accent6,4"
        '
        'ColorPickerColorIcon17
        '
        Me.ColorPickerColorIcon17.ColorDef = Nothing
        Me.ColorPickerColorIcon17.ColorToTop = True
        Me.ColorPickerColorIcon17.Location = New System.Drawing.Point(2, 75)
        Me.ColorPickerColorIcon17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon17.Name = "ColorPickerColorIcon17"
        Me.ColorPickerColorIcon17.ParentDropdown = Nothing
        Me.ColorPickerColorIcon17.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon17.TabIndex = 9
        Me.ColorPickerColorIcon17.Value = "Dark1,5"
        '
        'ColorPickerColorIcon23
        '
        Me.ColorPickerColorIcon23.ColorDef = Nothing
        Me.ColorPickerColorIcon23.ColorToTop = True
        Me.ColorPickerColorIcon23.Location = New System.Drawing.Point(19, 75)
        Me.ColorPickerColorIcon23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon23.Name = "ColorPickerColorIcon23"
        Me.ColorPickerColorIcon23.ParentDropdown = Nothing
        Me.ColorPickerColorIcon23.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon23.TabIndex = 9
        Me.ColorPickerColorIcon23.Value = "Light1,5"
        '
        'ColorPickerColorIcon29
        '
        Me.ColorPickerColorIcon29.ColorDef = Nothing
        Me.ColorPickerColorIcon29.ColorToTop = True
        Me.ColorPickerColorIcon29.Location = New System.Drawing.Point(36, 75)
        Me.ColorPickerColorIcon29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon29.Name = "ColorPickerColorIcon29"
        Me.ColorPickerColorIcon29.ParentDropdown = Nothing
        Me.ColorPickerColorIcon29.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon29.TabIndex = 9
        Me.ColorPickerColorIcon29.Value = "Dark2,5"
        '
        'ColorPickerColorIcon6
        '
        Me.ColorPickerColorIcon6.ColorDef = Nothing
        Me.ColorPickerColorIcon6.ColorToTop = True
        Me.ColorPickerColorIcon6.Location = New System.Drawing.Point(53, 75)
        Me.ColorPickerColorIcon6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon6.Name = "ColorPickerColorIcon6"
        Me.ColorPickerColorIcon6.ParentDropdown = Nothing
        Me.ColorPickerColorIcon6.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon6.TabIndex = 10
        Me.ColorPickerColorIcon6.Value = "Light2,5"
        '
        'ColorPickerColorIcon35
        '
        Me.ColorPickerColorIcon35.ColorDef = Nothing
        Me.ColorPickerColorIcon35.ColorToTop = True
        Me.ColorPickerColorIcon35.Location = New System.Drawing.Point(70, 75)
        Me.ColorPickerColorIcon35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon35.Name = "ColorPickerColorIcon35"
        Me.ColorPickerColorIcon35.ParentDropdown = Nothing
        Me.ColorPickerColorIcon35.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon35.TabIndex = 9
        Me.ColorPickerColorIcon35.Value = "Accent1,5"
        '
        'ColorPickerColorIcon12
        '
        Me.ColorPickerColorIcon12.ColorDef = Nothing
        Me.ColorPickerColorIcon12.ColorToTop = True
        Me.ColorPickerColorIcon12.Location = New System.Drawing.Point(87, 75)
        Me.ColorPickerColorIcon12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon12.Name = "ColorPickerColorIcon12"
        Me.ColorPickerColorIcon12.ParentDropdown = Nothing
        Me.ColorPickerColorIcon12.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon12.TabIndex = 10
        Me.ColorPickerColorIcon12.Value = "Accent2,5"
        '
        'ColorPickerColorIcon18
        '
        Me.ColorPickerColorIcon18.ColorDef = Nothing
        Me.ColorPickerColorIcon18.ColorToTop = True
        Me.ColorPickerColorIcon18.Location = New System.Drawing.Point(104, 75)
        Me.ColorPickerColorIcon18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon18.Name = "ColorPickerColorIcon18"
        Me.ColorPickerColorIcon18.ParentDropdown = Nothing
        Me.ColorPickerColorIcon18.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon18.TabIndex = 10
        Me.ColorPickerColorIcon18.Value = "Accent3,5"
        '
        'ColorPickerColorIcon24
        '
        Me.ColorPickerColorIcon24.ColorDef = Nothing
        Me.ColorPickerColorIcon24.ColorToTop = True
        Me.ColorPickerColorIcon24.Location = New System.Drawing.Point(121, 75)
        Me.ColorPickerColorIcon24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon24.Name = "ColorPickerColorIcon24"
        Me.ColorPickerColorIcon24.ParentDropdown = Nothing
        Me.ColorPickerColorIcon24.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon24.TabIndex = 10
        Me.ColorPickerColorIcon24.Value = "Accent4,5"
        '
        'ColorPickerColorIcon30
        '
        Me.ColorPickerColorIcon30.ColorDef = Nothing
        Me.ColorPickerColorIcon30.ColorToTop = True
        Me.ColorPickerColorIcon30.Location = New System.Drawing.Point(138, 75)
        Me.ColorPickerColorIcon30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon30.Name = "ColorPickerColorIcon30"
        Me.ColorPickerColorIcon30.ParentDropdown = Nothing
        Me.ColorPickerColorIcon30.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon30.TabIndex = 10
        Me.ColorPickerColorIcon30.Value = "Accent5,5"
        '
        'ColorPickerColorIcon36
        '
        Me.ColorPickerColorIcon36.ColorDef = Nothing
        Me.ColorPickerColorIcon36.ColorToTop = True
        Me.ColorPickerColorIcon36.Location = New System.Drawing.Point(155, 75)
        Me.ColorPickerColorIcon36.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon36.Name = "ColorPickerColorIcon36"
        Me.ColorPickerColorIcon36.ParentDropdown = Nothing
        Me.ColorPickerColorIcon36.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon36.TabIndex = 10
        Me.ColorPickerColorIcon36.Value = "Accent6,5"
        '
        'LineControlUnderThemeColors
        '
        Me.LineControlUnderThemeColors.BorderColor = System.Drawing.Color.Empty
        Me.LineControlUnderThemeColors.Location = New System.Drawing.Point(3, 122)
        Me.LineControlUnderThemeColors.Name = "LineControlUnderThemeColors"
        Me.LineControlUnderThemeColors.Size = New System.Drawing.Size(166, 3)
        Me.LineControlUnderThemeColors.TabIndex = 18
        '
        'ColorPickerColorIcon64
        '
        Me.ColorPickerColorIcon64.ColorDef = Nothing
        Me.ColorPickerColorIcon64.Location = New System.Drawing.Point(2, 0)
        Me.ColorPickerColorIcon64.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon64.Name = "ColorPickerColorIcon64"
        Me.ColorPickerColorIcon64.ParentDropdown = Nothing
        Me.ColorPickerColorIcon64.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon64.TabIndex = 5
        Me.ColorPickerColorIcon64.Value = "192, 0, 0"
        '
        'ColorPickerColorIcon65
        '
        Me.ColorPickerColorIcon65.ColorDef = Nothing
        Me.ColorPickerColorIcon65.Location = New System.Drawing.Point(19, 0)
        Me.ColorPickerColorIcon65.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon65.Name = "ColorPickerColorIcon65"
        Me.ColorPickerColorIcon65.ParentDropdown = Nothing
        Me.ColorPickerColorIcon65.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon65.TabIndex = 5
        Me.ColorPickerColorIcon65.Value = "255, 0, 0"
        '
        'ColorPickerColorIcon61
        '
        Me.ColorPickerColorIcon61.ColorDef = Nothing
        Me.ColorPickerColorIcon61.Location = New System.Drawing.Point(36, 0)
        Me.ColorPickerColorIcon61.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon61.Name = "ColorPickerColorIcon61"
        Me.ColorPickerColorIcon61.ParentDropdown = Nothing
        Me.ColorPickerColorIcon61.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon61.TabIndex = 5
        Me.ColorPickerColorIcon61.Value = "255, 192, 0"
        '
        'ColorPickerColorIcon66
        '
        Me.ColorPickerColorIcon66.ColorDef = Nothing
        Me.ColorPickerColorIcon66.Location = New System.Drawing.Point(53, 0)
        Me.ColorPickerColorIcon66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon66.Name = "ColorPickerColorIcon66"
        Me.ColorPickerColorIcon66.ParentDropdown = Nothing
        Me.ColorPickerColorIcon66.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon66.TabIndex = 6
        Me.ColorPickerColorIcon66.Value = "255, 255, 0"
        '
        'ColorPickerColorIcon67
        '
        Me.ColorPickerColorIcon67.ColorDef = Nothing
        Me.ColorPickerColorIcon67.Location = New System.Drawing.Point(70, 0)
        Me.ColorPickerColorIcon67.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon67.Name = "ColorPickerColorIcon67"
        Me.ColorPickerColorIcon67.ParentDropdown = Nothing
        Me.ColorPickerColorIcon67.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon67.TabIndex = 7
        Me.ColorPickerColorIcon67.Value = "146, 208, 80"
        '
        'ColorPickerColorIcon68
        '
        Me.ColorPickerColorIcon68.ColorDef = Nothing
        Me.ColorPickerColorIcon68.Location = New System.Drawing.Point(87, 0)
        Me.ColorPickerColorIcon68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon68.Name = "ColorPickerColorIcon68"
        Me.ColorPickerColorIcon68.ParentDropdown = Nothing
        Me.ColorPickerColorIcon68.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon68.TabIndex = 8
        Me.ColorPickerColorIcon68.Value = "0, 176, 80"
        '
        'ColorPickerColorIcon69
        '
        Me.ColorPickerColorIcon69.ColorDef = Nothing
        Me.ColorPickerColorIcon69.Location = New System.Drawing.Point(104, 0)
        Me.ColorPickerColorIcon69.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon69.Name = "ColorPickerColorIcon69"
        Me.ColorPickerColorIcon69.ParentDropdown = Nothing
        Me.ColorPickerColorIcon69.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon69.TabIndex = 9
        Me.ColorPickerColorIcon69.Value = "0, 176, 240"
        '
        'ColorPickerColorIcon62
        '
        Me.ColorPickerColorIcon62.ColorDef = Nothing
        Me.ColorPickerColorIcon62.Location = New System.Drawing.Point(121, 0)
        Me.ColorPickerColorIcon62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon62.Name = "ColorPickerColorIcon62"
        Me.ColorPickerColorIcon62.ParentDropdown = Nothing
        Me.ColorPickerColorIcon62.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon62.TabIndex = 9
        Me.ColorPickerColorIcon62.Value = "0, 112, 192"
        '
        'ColorPickerColorIcon63
        '
        Me.ColorPickerColorIcon63.ColorDef = Nothing
        Me.ColorPickerColorIcon63.Location = New System.Drawing.Point(138, 0)
        Me.ColorPickerColorIcon63.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.ColorPickerColorIcon63.Name = "ColorPickerColorIcon63"
        Me.ColorPickerColorIcon63.ParentDropdown = Nothing
        Me.ColorPickerColorIcon63.Size = New System.Drawing.Size(13, 13)
        Me.ColorPickerColorIcon63.TabIndex = 5
        Me.ColorPickerColorIcon63.Value = "0, 32, 96"
        '
        'LastStandardColor
        '
        Me.LastStandardColor.ColorDef = Nothing
        Me.LastStandardColor.Location = New System.Drawing.Point(155, 0)
        Me.LastStandardColor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LastStandardColor.Name = "LastStandardColor"
        Me.LastStandardColor.ParentDropdown = Nothing
        Me.LastStandardColor.Size = New System.Drawing.Size(13, 13)
        Me.LastStandardColor.TabIndex = 5
        Me.LastStandardColor.Value = "112, 48, 160"
        '
        'LineControUnderStandardColors
        '
        Me.LineControUnderStandardColors.BorderColor = System.Drawing.Color.Empty
        Me.LineControUnderStandardColors.Location = New System.Drawing.Point(3, 173)
        Me.LineControUnderStandardColors.Name = "LineControUnderStandardColors"
        Me.LineControUnderStandardColors.Size = New System.Drawing.Size(166, 3)
        Me.LineControUnderStandardColors.TabIndex = 19
        '
        'Custom1
        '
        Me.Custom1.ColorDef = Nothing
        Me.Custom1.Location = New System.Drawing.Point(2, 2)
        Me.Custom1.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom1.Name = "Custom1"
        Me.Custom1.ParentDropdown = Nothing
        Me.Custom1.Size = New System.Drawing.Size(13, 13)
        Me.Custom1.TabIndex = 5
        Me.Custom1.Value = ""
        Me.Custom1.Visible = False
        '
        'Custom2
        '
        Me.Custom2.ColorDef = Nothing
        Me.Custom2.Location = New System.Drawing.Point(19, 2)
        Me.Custom2.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom2.Name = "Custom2"
        Me.Custom2.ParentDropdown = Nothing
        Me.Custom2.Size = New System.Drawing.Size(13, 13)
        Me.Custom2.TabIndex = 5
        Me.Custom2.Value = ""
        Me.Custom2.Visible = False
        '
        'Custom3
        '
        Me.Custom3.ColorDef = Nothing
        Me.Custom3.Location = New System.Drawing.Point(36, 2)
        Me.Custom3.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom3.Name = "Custom3"
        Me.Custom3.ParentDropdown = Nothing
        Me.Custom3.Size = New System.Drawing.Size(13, 13)
        Me.Custom3.TabIndex = 5
        Me.Custom3.Value = ""
        Me.Custom3.Visible = False
        '
        'Custom4
        '
        Me.Custom4.ColorDef = Nothing
        Me.Custom4.Location = New System.Drawing.Point(53, 2)
        Me.Custom4.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom4.Name = "Custom4"
        Me.Custom4.ParentDropdown = Nothing
        Me.Custom4.Size = New System.Drawing.Size(13, 13)
        Me.Custom4.TabIndex = 5
        Me.Custom4.Value = ""
        Me.Custom4.Visible = False
        '
        'Custom5
        '
        Me.Custom5.ColorDef = Nothing
        Me.Custom5.Location = New System.Drawing.Point(70, 2)
        Me.Custom5.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom5.Name = "Custom5"
        Me.Custom5.ParentDropdown = Nothing
        Me.Custom5.Size = New System.Drawing.Size(13, 13)
        Me.Custom5.TabIndex = 5
        Me.Custom5.Value = ""
        Me.Custom5.Visible = False
        '
        'Custom6
        '
        Me.Custom6.ColorDef = Nothing
        Me.Custom6.Location = New System.Drawing.Point(87, 2)
        Me.Custom6.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom6.Name = "Custom6"
        Me.Custom6.ParentDropdown = Nothing
        Me.Custom6.Size = New System.Drawing.Size(13, 13)
        Me.Custom6.TabIndex = 5
        Me.Custom6.Value = ""
        Me.Custom6.Visible = False
        '
        'Custom7
        '
        Me.Custom7.ColorDef = Nothing
        Me.Custom7.Location = New System.Drawing.Point(104, 2)
        Me.Custom7.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom7.Name = "Custom7"
        Me.Custom7.ParentDropdown = Nothing
        Me.Custom7.Size = New System.Drawing.Size(13, 13)
        Me.Custom7.TabIndex = 5
        Me.Custom7.Value = ""
        Me.Custom7.Visible = False
        '
        'Custom8
        '
        Me.Custom8.ColorDef = Nothing
        Me.Custom8.Location = New System.Drawing.Point(121, 2)
        Me.Custom8.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom8.Name = "Custom8"
        Me.Custom8.ParentDropdown = Nothing
        Me.Custom8.Size = New System.Drawing.Size(13, 13)
        Me.Custom8.TabIndex = 5
        Me.Custom8.Value = ""
        Me.Custom8.Visible = False
        '
        'Custom9
        '
        Me.Custom9.ColorDef = Nothing
        Me.Custom9.Location = New System.Drawing.Point(138, 2)
        Me.Custom9.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom9.Name = "Custom9"
        Me.Custom9.ParentDropdown = Nothing
        Me.Custom9.Size = New System.Drawing.Size(13, 13)
        Me.Custom9.TabIndex = 5
        Me.Custom9.Value = ""
        Me.Custom9.Visible = False
        '
        'Custom10
        '
        Me.Custom10.ColorDef = Nothing
        Me.Custom10.Location = New System.Drawing.Point(155, 2)
        Me.Custom10.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom10.Name = "Custom10"
        Me.Custom10.ParentDropdown = Nothing
        Me.Custom10.Size = New System.Drawing.Size(13, 13)
        Me.Custom10.TabIndex = 5
        Me.Custom10.Value = ""
        Me.Custom10.Visible = False
        '
        'Custom11
        '
        Me.Custom11.ColorDef = Nothing
        Me.Custom11.Location = New System.Drawing.Point(2, 19)
        Me.Custom11.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom11.Name = "Custom11"
        Me.Custom11.ParentDropdown = Nothing
        Me.Custom11.Size = New System.Drawing.Size(13, 13)
        Me.Custom11.TabIndex = 5
        Me.Custom11.Value = ""
        Me.Custom11.Visible = False
        '
        'Custom12
        '
        Me.Custom12.ColorDef = Nothing
        Me.Custom12.Location = New System.Drawing.Point(19, 19)
        Me.Custom12.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom12.Name = "Custom12"
        Me.Custom12.ParentDropdown = Nothing
        Me.Custom12.Size = New System.Drawing.Size(13, 13)
        Me.Custom12.TabIndex = 5
        Me.Custom12.Value = ""
        Me.Custom12.Visible = False
        '
        'Custom13
        '
        Me.Custom13.ColorDef = Nothing
        Me.Custom13.Location = New System.Drawing.Point(36, 19)
        Me.Custom13.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom13.Name = "Custom13"
        Me.Custom13.ParentDropdown = Nothing
        Me.Custom13.Size = New System.Drawing.Size(13, 13)
        Me.Custom13.TabIndex = 5
        Me.Custom13.Value = ""
        Me.Custom13.Visible = False
        '
        'Custom14
        '
        Me.Custom14.ColorDef = Nothing
        Me.Custom14.Location = New System.Drawing.Point(53, 19)
        Me.Custom14.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom14.Name = "Custom14"
        Me.Custom14.ParentDropdown = Nothing
        Me.Custom14.Size = New System.Drawing.Size(13, 13)
        Me.Custom14.TabIndex = 5
        Me.Custom14.Value = ""
        Me.Custom14.Visible = False
        '
        'Custom15
        '
        Me.Custom15.ColorDef = Nothing
        Me.Custom15.Location = New System.Drawing.Point(70, 19)
        Me.Custom15.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom15.Name = "Custom15"
        Me.Custom15.ParentDropdown = Nothing
        Me.Custom15.Size = New System.Drawing.Size(13, 13)
        Me.Custom15.TabIndex = 5
        Me.Custom15.Value = ""
        Me.Custom15.Visible = False
        '
        'Custom16
        '
        Me.Custom16.ColorDef = Nothing
        Me.Custom16.Location = New System.Drawing.Point(87, 19)
        Me.Custom16.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom16.Name = "Custom16"
        Me.Custom16.ParentDropdown = Nothing
        Me.Custom16.Size = New System.Drawing.Size(13, 13)
        Me.Custom16.TabIndex = 5
        Me.Custom16.Value = ""
        Me.Custom16.Visible = False
        '
        'Custom17
        '
        Me.Custom17.ColorDef = Nothing
        Me.Custom17.Location = New System.Drawing.Point(104, 19)
        Me.Custom17.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom17.Name = "Custom17"
        Me.Custom17.ParentDropdown = Nothing
        Me.Custom17.Size = New System.Drawing.Size(13, 13)
        Me.Custom17.TabIndex = 5
        Me.Custom17.Value = ""
        Me.Custom17.Visible = False
        '
        'Custom18
        '
        Me.Custom18.ColorDef = Nothing
        Me.Custom18.Location = New System.Drawing.Point(121, 19)
        Me.Custom18.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom18.Name = "Custom18"
        Me.Custom18.ParentDropdown = Nothing
        Me.Custom18.Size = New System.Drawing.Size(13, 13)
        Me.Custom18.TabIndex = 5
        Me.Custom18.Value = ""
        Me.Custom18.Visible = False
        '
        'Custom19
        '
        Me.Custom19.ColorDef = Nothing
        Me.Custom19.Location = New System.Drawing.Point(138, 19)
        Me.Custom19.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom19.Name = "Custom19"
        Me.Custom19.ParentDropdown = Nothing
        Me.Custom19.Size = New System.Drawing.Size(13, 13)
        Me.Custom19.TabIndex = 5
        Me.Custom19.Value = ""
        Me.Custom19.Visible = False
        '
        'Custom20
        '
        Me.Custom20.ColorDef = Nothing
        Me.Custom20.Location = New System.Drawing.Point(155, 19)
        Me.Custom20.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom20.Name = "Custom20"
        Me.Custom20.ParentDropdown = Nothing
        Me.Custom20.Size = New System.Drawing.Size(13, 13)
        Me.Custom20.TabIndex = 10
        Me.Custom20.Value = Nothing
        Me.Custom20.Visible = False
        '
        'Custom21
        '
        Me.Custom21.ColorDef = Nothing
        Me.Custom21.Location = New System.Drawing.Point(2, 36)
        Me.Custom21.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom21.Name = "Custom21"
        Me.Custom21.ParentDropdown = Nothing
        Me.Custom21.Size = New System.Drawing.Size(13, 13)
        Me.Custom21.TabIndex = 10
        Me.Custom21.Value = Nothing
        Me.Custom21.Visible = False
        '
        'Custom22
        '
        Me.Custom22.ColorDef = Nothing
        Me.Custom22.Location = New System.Drawing.Point(19, 36)
        Me.Custom22.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom22.Name = "Custom22"
        Me.Custom22.ParentDropdown = Nothing
        Me.Custom22.Size = New System.Drawing.Size(13, 13)
        Me.Custom22.TabIndex = 10
        Me.Custom22.Value = Nothing
        Me.Custom22.Visible = False
        '
        'Custom23
        '
        Me.Custom23.ColorDef = Nothing
        Me.Custom23.Location = New System.Drawing.Point(36, 36)
        Me.Custom23.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom23.Name = "Custom23"
        Me.Custom23.ParentDropdown = Nothing
        Me.Custom23.Size = New System.Drawing.Size(13, 13)
        Me.Custom23.TabIndex = 10
        Me.Custom23.Value = Nothing
        Me.Custom23.Visible = False
        '
        'Custom24
        '
        Me.Custom24.ColorDef = Nothing
        Me.Custom24.Location = New System.Drawing.Point(53, 36)
        Me.Custom24.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom24.Name = "Custom24"
        Me.Custom24.ParentDropdown = Nothing
        Me.Custom24.Size = New System.Drawing.Size(13, 13)
        Me.Custom24.TabIndex = 10
        Me.Custom24.Value = Nothing
        Me.Custom24.Visible = False
        '
        'Custom25
        '
        Me.Custom25.ColorDef = Nothing
        Me.Custom25.Location = New System.Drawing.Point(70, 36)
        Me.Custom25.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom25.Name = "Custom25"
        Me.Custom25.ParentDropdown = Nothing
        Me.Custom25.Size = New System.Drawing.Size(13, 13)
        Me.Custom25.TabIndex = 10
        Me.Custom25.Value = Nothing
        Me.Custom25.Visible = False
        '
        'Custom26
        '
        Me.Custom26.ColorDef = Nothing
        Me.Custom26.Location = New System.Drawing.Point(87, 36)
        Me.Custom26.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom26.Name = "Custom26"
        Me.Custom26.ParentDropdown = Nothing
        Me.Custom26.Size = New System.Drawing.Size(13, 13)
        Me.Custom26.TabIndex = 10
        Me.Custom26.Value = Nothing
        Me.Custom26.Visible = False
        '
        'Custom27
        '
        Me.Custom27.ColorDef = Nothing
        Me.Custom27.Location = New System.Drawing.Point(104, 36)
        Me.Custom27.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom27.Name = "Custom27"
        Me.Custom27.ParentDropdown = Nothing
        Me.Custom27.Size = New System.Drawing.Size(13, 13)
        Me.Custom27.TabIndex = 10
        Me.Custom27.Value = Nothing
        Me.Custom27.Visible = False
        '
        'Custom28
        '
        Me.Custom28.ColorDef = Nothing
        Me.Custom28.Location = New System.Drawing.Point(121, 36)
        Me.Custom28.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom28.Name = "Custom28"
        Me.Custom28.ParentDropdown = Nothing
        Me.Custom28.Size = New System.Drawing.Size(13, 13)
        Me.Custom28.TabIndex = 10
        Me.Custom28.Value = Nothing
        Me.Custom28.Visible = False
        '
        'Custom29
        '
        Me.Custom29.ColorDef = Nothing
        Me.Custom29.Location = New System.Drawing.Point(138, 36)
        Me.Custom29.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom29.Name = "Custom29"
        Me.Custom29.ParentDropdown = Nothing
        Me.Custom29.Size = New System.Drawing.Size(13, 13)
        Me.Custom29.TabIndex = 10
        Me.Custom29.Value = Nothing
        Me.Custom29.Visible = False
        '
        'Custom30
        '
        Me.Custom30.ColorDef = Nothing
        Me.Custom30.Location = New System.Drawing.Point(155, 36)
        Me.Custom30.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom30.Name = "Custom30"
        Me.Custom30.ParentDropdown = Nothing
        Me.Custom30.Size = New System.Drawing.Size(13, 13)
        Me.Custom30.TabIndex = 10
        Me.Custom30.Value = Nothing
        Me.Custom30.Visible = False
        '
        'Custom31
        '
        Me.Custom31.ColorDef = Nothing
        Me.Custom31.Location = New System.Drawing.Point(2, 53)
        Me.Custom31.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom31.Name = "Custom31"
        Me.Custom31.ParentDropdown = Nothing
        Me.Custom31.Size = New System.Drawing.Size(13, 13)
        Me.Custom31.TabIndex = 10
        Me.Custom31.Value = Nothing
        Me.Custom31.Visible = False
        '
        'Custom32
        '
        Me.Custom32.ColorDef = Nothing
        Me.Custom32.Location = New System.Drawing.Point(19, 53)
        Me.Custom32.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom32.Name = "Custom32"
        Me.Custom32.ParentDropdown = Nothing
        Me.Custom32.Size = New System.Drawing.Size(13, 13)
        Me.Custom32.TabIndex = 10
        Me.Custom32.Value = Nothing
        Me.Custom32.Visible = False
        '
        'Custom33
        '
        Me.Custom33.ColorDef = Nothing
        Me.Custom33.Location = New System.Drawing.Point(36, 53)
        Me.Custom33.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom33.Name = "Custom33"
        Me.Custom33.ParentDropdown = Nothing
        Me.Custom33.Size = New System.Drawing.Size(13, 13)
        Me.Custom33.TabIndex = 10
        Me.Custom33.Value = Nothing
        Me.Custom33.Visible = False
        '
        'Custom34
        '
        Me.Custom34.ColorDef = Nothing
        Me.Custom34.Location = New System.Drawing.Point(53, 53)
        Me.Custom34.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom34.Name = "Custom34"
        Me.Custom34.ParentDropdown = Nothing
        Me.Custom34.Size = New System.Drawing.Size(13, 13)
        Me.Custom34.TabIndex = 10
        Me.Custom34.Value = Nothing
        Me.Custom34.Visible = False
        '
        'Custom35
        '
        Me.Custom35.ColorDef = Nothing
        Me.Custom35.Location = New System.Drawing.Point(70, 53)
        Me.Custom35.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom35.Name = "Custom35"
        Me.Custom35.ParentDropdown = Nothing
        Me.Custom35.Size = New System.Drawing.Size(13, 13)
        Me.Custom35.TabIndex = 10
        Me.Custom35.Value = Nothing
        Me.Custom35.Visible = False
        '
        'Custom36
        '
        Me.Custom36.ColorDef = Nothing
        Me.Custom36.Location = New System.Drawing.Point(87, 53)
        Me.Custom36.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom36.Name = "Custom36"
        Me.Custom36.ParentDropdown = Nothing
        Me.Custom36.Size = New System.Drawing.Size(13, 13)
        Me.Custom36.TabIndex = 10
        Me.Custom36.Value = Nothing
        Me.Custom36.Visible = False
        '
        'Custom37
        '
        Me.Custom37.ColorDef = Nothing
        Me.Custom37.Location = New System.Drawing.Point(104, 53)
        Me.Custom37.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom37.Name = "Custom37"
        Me.Custom37.ParentDropdown = Nothing
        Me.Custom37.Size = New System.Drawing.Size(13, 13)
        Me.Custom37.TabIndex = 10
        Me.Custom37.Value = Nothing
        Me.Custom37.Visible = False
        '
        'Custom38
        '
        Me.Custom38.ColorDef = Nothing
        Me.Custom38.Location = New System.Drawing.Point(121, 53)
        Me.Custom38.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom38.Name = "Custom38"
        Me.Custom38.ParentDropdown = Nothing
        Me.Custom38.Size = New System.Drawing.Size(13, 13)
        Me.Custom38.TabIndex = 10
        Me.Custom38.Value = Nothing
        Me.Custom38.Visible = False
        '
        'Custom39
        '
        Me.Custom39.ColorDef = Nothing
        Me.Custom39.Location = New System.Drawing.Point(138, 53)
        Me.Custom39.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom39.Name = "Custom39"
        Me.Custom39.ParentDropdown = Nothing
        Me.Custom39.Size = New System.Drawing.Size(13, 13)
        Me.Custom39.TabIndex = 10
        Me.Custom39.Value = Nothing
        Me.Custom39.Visible = False
        '
        'Custom40
        '
        Me.Custom40.ColorDef = Nothing
        Me.Custom40.Location = New System.Drawing.Point(155, 53)
        Me.Custom40.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom40.Name = "Custom40"
        Me.Custom40.ParentDropdown = Nothing
        Me.Custom40.Size = New System.Drawing.Size(13, 13)
        Me.Custom40.TabIndex = 10
        Me.Custom40.Value = Nothing
        Me.Custom40.Visible = False
        '
        'Custom41
        '
        Me.Custom41.ColorDef = Nothing
        Me.Custom41.Location = New System.Drawing.Point(2, 70)
        Me.Custom41.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom41.Name = "Custom41"
        Me.Custom41.ParentDropdown = Nothing
        Me.Custom41.Size = New System.Drawing.Size(13, 13)
        Me.Custom41.TabIndex = 10
        Me.Custom41.Value = Nothing
        Me.Custom41.Visible = False
        '
        'Custom42
        '
        Me.Custom42.ColorDef = Nothing
        Me.Custom42.Location = New System.Drawing.Point(19, 70)
        Me.Custom42.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom42.Name = "Custom42"
        Me.Custom42.ParentDropdown = Nothing
        Me.Custom42.Size = New System.Drawing.Size(13, 13)
        Me.Custom42.TabIndex = 10
        Me.Custom42.Value = Nothing
        Me.Custom42.Visible = False
        '
        'Custom43
        '
        Me.Custom43.ColorDef = Nothing
        Me.Custom43.Location = New System.Drawing.Point(36, 70)
        Me.Custom43.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom43.Name = "Custom43"
        Me.Custom43.ParentDropdown = Nothing
        Me.Custom43.Size = New System.Drawing.Size(13, 13)
        Me.Custom43.TabIndex = 10
        Me.Custom43.Value = Nothing
        Me.Custom43.Visible = False
        '
        'Custom44
        '
        Me.Custom44.ColorDef = Nothing
        Me.Custom44.Location = New System.Drawing.Point(53, 70)
        Me.Custom44.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom44.Name = "Custom44"
        Me.Custom44.ParentDropdown = Nothing
        Me.Custom44.Size = New System.Drawing.Size(13, 13)
        Me.Custom44.TabIndex = 10
        Me.Custom44.Value = Nothing
        Me.Custom44.Visible = False
        '
        'Custom45
        '
        Me.Custom45.ColorDef = Nothing
        Me.Custom45.Location = New System.Drawing.Point(70, 70)
        Me.Custom45.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom45.Name = "Custom45"
        Me.Custom45.ParentDropdown = Nothing
        Me.Custom45.Size = New System.Drawing.Size(13, 13)
        Me.Custom45.TabIndex = 10
        Me.Custom45.Value = Nothing
        Me.Custom45.Visible = False
        '
        'Custom46
        '
        Me.Custom46.ColorDef = Nothing
        Me.Custom46.Location = New System.Drawing.Point(87, 70)
        Me.Custom46.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom46.Name = "Custom46"
        Me.Custom46.ParentDropdown = Nothing
        Me.Custom46.Size = New System.Drawing.Size(13, 13)
        Me.Custom46.TabIndex = 10
        Me.Custom46.Value = Nothing
        Me.Custom46.Visible = False
        '
        'Custom47
        '
        Me.Custom47.ColorDef = Nothing
        Me.Custom47.Location = New System.Drawing.Point(104, 70)
        Me.Custom47.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom47.Name = "Custom47"
        Me.Custom47.ParentDropdown = Nothing
        Me.Custom47.Size = New System.Drawing.Size(13, 13)
        Me.Custom47.TabIndex = 10
        Me.Custom47.Value = Nothing
        Me.Custom47.Visible = False
        '
        'Custom48
        '
        Me.Custom48.ColorDef = Nothing
        Me.Custom48.Location = New System.Drawing.Point(121, 70)
        Me.Custom48.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom48.Name = "Custom48"
        Me.Custom48.ParentDropdown = Nothing
        Me.Custom48.Size = New System.Drawing.Size(13, 13)
        Me.Custom48.TabIndex = 10
        Me.Custom48.Value = Nothing
        Me.Custom48.Visible = False
        '
        'Custom49
        '
        Me.Custom49.ColorDef = Nothing
        Me.Custom49.Location = New System.Drawing.Point(138, 70)
        Me.Custom49.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom49.Name = "Custom49"
        Me.Custom49.ParentDropdown = Nothing
        Me.Custom49.Size = New System.Drawing.Size(13, 13)
        Me.Custom49.TabIndex = 10
        Me.Custom49.Value = Nothing
        Me.Custom49.Visible = False
        '
        'Custom50
        '
        Me.Custom50.ColorDef = Nothing
        Me.Custom50.Location = New System.Drawing.Point(155, 70)
        Me.Custom50.Margin = New System.Windows.Forms.Padding(2)
        Me.Custom50.Name = "Custom50"
        Me.Custom50.ParentDropdown = Nothing
        Me.Custom50.Size = New System.Drawing.Size(13, 13)
        Me.Custom50.TabIndex = 10
        Me.Custom50.Value = Nothing
        Me.Custom50.Visible = False
        '
        'LineControlUnderValviLorColors
        '
        Me.LineControlUnderValviLorColors.BorderColor = System.Drawing.Color.Empty
        Me.LineControlUnderValviLorColors.Location = New System.Drawing.Point(3, 328)
        Me.LineControlUnderValviLorColors.Name = "LineControlUnderValviLorColors"
        Me.LineControlUnderValviLorColors.Size = New System.Drawing.Size(166, 3)
        Me.LineControlUnderValviLorColors.TabIndex = 20
        '
        'Recent1
        '
        Me.Recent1.ColorDef = Nothing
        Me.Recent1.Location = New System.Drawing.Point(2, 2)
        Me.Recent1.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent1.Name = "Recent1"
        Me.Recent1.ParentDropdown = Nothing
        Me.Recent1.Size = New System.Drawing.Size(13, 13)
        Me.Recent1.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.Recent1, "RecentSJ")
        Me.Recent1.Value = ""
        '
        'Recent2
        '
        Me.Recent2.ColorDef = Nothing
        Me.Recent2.Location = New System.Drawing.Point(19, 2)
        Me.Recent2.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent2.Name = "Recent2"
        Me.Recent2.ParentDropdown = Nothing
        Me.Recent2.Size = New System.Drawing.Size(13, 13)
        Me.Recent2.TabIndex = 5
        Me.Recent2.Value = ""
        '
        'Recent3
        '
        Me.Recent3.ColorDef = Nothing
        Me.Recent3.Location = New System.Drawing.Point(36, 2)
        Me.Recent3.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent3.Name = "Recent3"
        Me.Recent3.ParentDropdown = Nothing
        Me.Recent3.Size = New System.Drawing.Size(13, 13)
        Me.Recent3.TabIndex = 5
        Me.Recent3.Value = ""
        '
        'Recent4
        '
        Me.Recent4.ColorDef = Nothing
        Me.Recent4.Location = New System.Drawing.Point(53, 2)
        Me.Recent4.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent4.Name = "Recent4"
        Me.Recent4.ParentDropdown = Nothing
        Me.Recent4.Size = New System.Drawing.Size(13, 13)
        Me.Recent4.TabIndex = 5
        Me.Recent4.Value = ""
        '
        'Recent5
        '
        Me.Recent5.ColorDef = Nothing
        Me.Recent5.Location = New System.Drawing.Point(70, 2)
        Me.Recent5.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent5.Name = "Recent5"
        Me.Recent5.ParentDropdown = Nothing
        Me.Recent5.Size = New System.Drawing.Size(13, 13)
        Me.Recent5.TabIndex = 5
        Me.Recent5.Value = ""
        '
        'Recent6
        '
        Me.Recent6.ColorDef = Nothing
        Me.Recent6.Location = New System.Drawing.Point(87, 2)
        Me.Recent6.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent6.Name = "Recent6"
        Me.Recent6.ParentDropdown = Nothing
        Me.Recent6.Size = New System.Drawing.Size(13, 13)
        Me.Recent6.TabIndex = 6
        Me.Recent6.Value = ""
        '
        'Recent7
        '
        Me.Recent7.ColorDef = Nothing
        Me.Recent7.Location = New System.Drawing.Point(104, 2)
        Me.Recent7.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent7.Name = "Recent7"
        Me.Recent7.ParentDropdown = Nothing
        Me.Recent7.Size = New System.Drawing.Size(13, 13)
        Me.Recent7.TabIndex = 7
        Me.Recent7.Value = ""
        '
        'Recent8
        '
        Me.Recent8.ColorDef = Nothing
        Me.Recent8.Location = New System.Drawing.Point(121, 2)
        Me.Recent8.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent8.Name = "Recent8"
        Me.Recent8.ParentDropdown = Nothing
        Me.Recent8.Size = New System.Drawing.Size(13, 13)
        Me.Recent8.TabIndex = 8
        Me.Recent8.Value = ""
        '
        'Recent9
        '
        Me.Recent9.ColorDef = Nothing
        Me.Recent9.Location = New System.Drawing.Point(138, 2)
        Me.Recent9.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent9.Name = "Recent9"
        Me.Recent9.ParentDropdown = Nothing
        Me.Recent9.Size = New System.Drawing.Size(13, 13)
        Me.Recent9.TabIndex = 9
        Me.Recent9.Value = ""
        '
        'Recent10
        '
        Me.Recent10.ColorDef = Nothing
        Me.Recent10.Location = New System.Drawing.Point(155, 2)
        Me.Recent10.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent10.Name = "Recent10"
        Me.Recent10.ParentDropdown = Nothing
        Me.Recent10.Size = New System.Drawing.Size(13, 13)
        Me.Recent10.TabIndex = 10
        Me.Recent10.Value = ""
        '
        'Recent11
        '
        Me.Recent11.ColorDef = Nothing
        Me.Recent11.Location = New System.Drawing.Point(2, 19)
        Me.Recent11.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent11.Name = "Recent11"
        Me.Recent11.ParentDropdown = Nothing
        Me.Recent11.Size = New System.Drawing.Size(13, 13)
        Me.Recent11.TabIndex = 5
        Me.Recent11.Value = ""
        '
        'Recent12
        '
        Me.Recent12.ColorDef = Nothing
        Me.Recent12.Location = New System.Drawing.Point(19, 19)
        Me.Recent12.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent12.Name = "Recent12"
        Me.Recent12.ParentDropdown = Nothing
        Me.Recent12.Size = New System.Drawing.Size(13, 13)
        Me.Recent12.TabIndex = 5
        Me.Recent12.Value = ""
        '
        'Recent13
        '
        Me.Recent13.ColorDef = Nothing
        Me.Recent13.Location = New System.Drawing.Point(36, 19)
        Me.Recent13.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent13.Name = "Recent13"
        Me.Recent13.ParentDropdown = Nothing
        Me.Recent13.Size = New System.Drawing.Size(13, 13)
        Me.Recent13.TabIndex = 5
        Me.Recent13.Value = ""
        '
        'Recent14
        '
        Me.Recent14.ColorDef = Nothing
        Me.Recent14.Location = New System.Drawing.Point(53, 19)
        Me.Recent14.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent14.Name = "Recent14"
        Me.Recent14.ParentDropdown = Nothing
        Me.Recent14.Size = New System.Drawing.Size(13, 13)
        Me.Recent14.TabIndex = 5
        Me.Recent14.Value = ""
        '
        'Recent15
        '
        Me.Recent15.ColorDef = Nothing
        Me.Recent15.Location = New System.Drawing.Point(70, 19)
        Me.Recent15.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent15.Name = "Recent15"
        Me.Recent15.ParentDropdown = Nothing
        Me.Recent15.Size = New System.Drawing.Size(13, 13)
        Me.Recent15.TabIndex = 5
        Me.Recent15.Value = ""
        '
        'Recent16
        '
        Me.Recent16.ColorDef = Nothing
        Me.Recent16.Location = New System.Drawing.Point(87, 19)
        Me.Recent16.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent16.Name = "Recent16"
        Me.Recent16.ParentDropdown = Nothing
        Me.Recent16.Size = New System.Drawing.Size(13, 13)
        Me.Recent16.TabIndex = 6
        Me.Recent16.Value = ""
        '
        'Recent17
        '
        Me.Recent17.ColorDef = Nothing
        Me.Recent17.Location = New System.Drawing.Point(104, 19)
        Me.Recent17.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent17.Name = "Recent17"
        Me.Recent17.ParentDropdown = Nothing
        Me.Recent17.Size = New System.Drawing.Size(13, 13)
        Me.Recent17.TabIndex = 7
        Me.Recent17.Value = ""
        '
        'Recent18
        '
        Me.Recent18.ColorDef = Nothing
        Me.Recent18.Location = New System.Drawing.Point(121, 19)
        Me.Recent18.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent18.Name = "Recent18"
        Me.Recent18.ParentDropdown = Nothing
        Me.Recent18.Size = New System.Drawing.Size(13, 13)
        Me.Recent18.TabIndex = 8
        Me.Recent18.Value = ""
        '
        'Recent19
        '
        Me.Recent19.ColorDef = Nothing
        Me.Recent19.Location = New System.Drawing.Point(138, 19)
        Me.Recent19.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent19.Name = "Recent19"
        Me.Recent19.ParentDropdown = Nothing
        Me.Recent19.Size = New System.Drawing.Size(13, 13)
        Me.Recent19.TabIndex = 9
        Me.Recent19.Value = ""
        '
        'Recent20
        '
        Me.Recent20.ColorDef = Nothing
        Me.Recent20.Location = New System.Drawing.Point(155, 19)
        Me.Recent20.Margin = New System.Windows.Forms.Padding(2)
        Me.Recent20.Name = "Recent20"
        Me.Recent20.ParentDropdown = Nothing
        Me.Recent20.Size = New System.Drawing.Size(13, 13)
        Me.Recent20.TabIndex = 10
        Me.Recent20.Value = ""
        '
        'LineControlUnderRecentPresentationColors
        '
        Me.LineControlUnderRecentPresentationColors.BorderColor = System.Drawing.Color.Empty
        Me.LineControlUnderRecentPresentationColors.Location = New System.Drawing.Point(3, 428)
        Me.LineControlUnderRecentPresentationColors.Name = "LineControlUnderRecentPresentationColors"
        Me.LineControlUnderRecentPresentationColors.Size = New System.Drawing.Size(166, 3)
        Me.LineControlUnderRecentPresentationColors.TabIndex = 21
        '
        'LineControlUnderCustomColors
        '
        Me.LineControlUnderCustomColors.BorderColor = System.Drawing.Color.Empty
        Me.LineControlUnderCustomColors.Location = New System.Drawing.Point(3, 462)
        Me.LineControlUnderCustomColors.Name = "LineControlUnderCustomColors"
        Me.LineControlUnderCustomColors.Size = New System.Drawing.Size(166, 3)
        Me.LineControlUnderCustomColors.TabIndex = 22
        Me.LineControlUnderCustomColors.Visible = False
        '
        'ColorPickerDropDown
        '
        Me.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(182, 473)
        Me.Controls.Add(Me.BorderPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Name = "ColorPickerDropDown"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.BorderPanel.ResumeLayout(False)
        Me.BorderPanel.PerformLayout()
        Me.FlowLayoutPanel.ResumeLayout(False)
        Me.FlowLayoutPanel.PerformLayout()
        Me.ThemeColorPanel.ResumeLayout(False)
        Me.StandardColorPanel.ResumeLayout(False)
        Me.CustomColorPanel.ResumeLayout(False)
        Me.RecentColorPanel.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


End Class
