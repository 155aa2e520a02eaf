Imports QuaveVan.Feature_Agenda

Namespace Features
Partial Public Class AgendaControl
    Inherits UserControl

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AgendaControl))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblLevel3 = New System.Windows.Forms.Label()
        Me.lblStartNumber = New System.Windows.Forms.Label()
        Me.cbLevel2 = New System.Windows.Forms.ComboBox()
        Me.cbLevel1 = New System.Windows.Forms.ComboBox()
        Me.nudStartLevel1 = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbSeparator = New System.Windows.Forms.ComboBox()
        Me.lblSampleOutput = New System.Windows.Forms.Label()
        Me.lbllevel2 = New System.Windows.Forms.Label()
        Me.lblSeparator = New System.Windows.Forms.Label()
        Me.lblLevel1 = New System.Windows.Forms.Label()
        Me.cbLevel3 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.linkLearnMore = New System.Windows.Forms.LinkLabel()
        Me.btnCreateAgenda = New System.Windows.Forms.Button()
        Me.Page1EditAgenda = New System.Windows.Forms.FlowLayoutPanel()
        Me.AgendaSetupTable = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnPromote = New System.Windows.Forms.Button()
        Me.btnDemote = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnPaste = New System.Windows.Forms.Button()
        Me.flowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ContextMenuAgendaActions = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.menuToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.HeadingPanel = New System.Windows.Forms.Panel()
        Me.lblSlideNumbers = New System.Windows.Forms.Label()
        Me.lblCreateDivider = New System.Windows.Forms.Label()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.lblTimeslot = New System.Windows.Forms.Label()
        Me.lblPresenter = New System.Windows.Forms.Label()
        Me.lblTextInput = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.chkShowSlideTitle = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel5 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkShowAgendaNumber = New System.Windows.Forms.CheckBox()
        Me.chkShowSlideNumbers = New System.Windows.Forms.CheckBox()
        Me.chkShowPresenter = New System.Windows.Forms.CheckBox()
        Me.chkShowTimeslot = New System.Windows.Forms.CheckBox()
        Me.TimeslotOptions = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbTimeFormat = New System.Windows.Forms.ComboBox()
        Me.lblTimeslotStart = New System.Windows.Forms.Label()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.FlowLayoutPanel11 = New System.Windows.Forms.FlowLayoutPanel()
        Me.rbAgenda = New System.Windows.Forms.RadioButton()
        Me.rbTOC = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel5 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.cbFontSize = New System.Windows.Forms.ComboBox()
        Me.cbCreateSections = New System.Windows.Forms.CheckBox()
        Me.cbCollapseRows = New System.Windows.Forms.CheckBox()
        Me.Page5 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel12 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tbSourceLocation = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.PageLayoutPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.Page2CoverSlide = New System.Windows.Forms.Panel()
        Me.ColorLayoutPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.DividerSlideLayout = New SlideLayoutControl()
        Me.DividerStyleControl = New AgendaStyleControl()
        Me.FlowLayoutPanel9 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ColorFontPrimaryDivider = New ColorPickerButton()
        Me.ColorFillPrimaryDivider = New ColorPickerButton()
        Me.FlowLayoutPanel10 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ColorFontSecondaryDivider = New ColorPickerButton()
        Me.ColorFillSecondaryDivider = New ColorPickerButton()
        Me.FlowLayoutPanel15 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkCreateDividerSlides = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel14 = New System.Windows.Forms.FlowLayoutPanel()
        Me.chkCreateCover = New System.Windows.Forms.CheckBox()
        Me.chkSameAsDividerSlide = New System.Windows.Forms.CheckBox()
        Me.FlowLayoutPanel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ColorFontPrimaryCover = New ColorPickerButton()
        Me.ColorFillPrimaryCover = New ColorPickerButton()
        Me.CoverStyleControl = New AgendaStyleControl()
        Me.CoverSlideLayout = New SlideLayoutControl()
        Me.FormattedLabel2 = New FormattedLabel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FormattedLabel1 = New FormattedLabel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel8 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ColorFontSecondaryCover = New ColorPickerButton()
        Me.ColorFillSecondaryCover = New ColorPickerButton()
        Me.PanelTabs = New System.Windows.Forms.Panel()
        Me.lblStep2 = New System.Windows.Forms.Label()
        Me.lblStep1 = New System.Windows.Forms.Label()
        Me.Underline = New LineControl()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnUpdateAgenda = New System.Windows.Forms.Button()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.BtnPrev = New System.Windows.Forms.Button()
        Me.btnSaveSettings = New System.Windows.Forms.Button()
        Me.btnImportData = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.nudStartLevel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Page1EditAgenda.SuspendLayout()
        Me.AgendaSetupTable.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.ContextMenuAgendaActions.SuspendLayout()
        Me.HeadingPanel.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel5.SuspendLayout()
        Me.TimeslotOptions.SuspendLayout()
        Me.FlowLayoutPanel11.SuspendLayout()
        Me.TableLayoutPanel5.SuspendLayout()
        Me.FlowLayoutPanel6.SuspendLayout()
        Me.Page5.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.FlowLayoutPanel12.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.PageLayoutPanel.SuspendLayout()
        Me.Page2CoverSlide.SuspendLayout()
        Me.ColorLayoutPanel.SuspendLayout()
        Me.FlowLayoutPanel9.SuspendLayout()
        Me.FlowLayoutPanel10.SuspendLayout()
        Me.FlowLayoutPanel15.SuspendLayout()
        Me.FlowLayoutPanel14.SuspendLayout()
        Me.FlowLayoutPanel7.SuspendLayout()
        Me.FlowLayoutPanel8.SuspendLayout()
        Me.PanelTabs.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.lblLevel3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblStartNumber, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cbLevel2, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.cbLevel1, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.nudStartLevel1, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.cbSeparator, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSampleOutput, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lbllevel2, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblSeparator, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLevel1, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.cbLevel3, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 6
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(276, 154)
        Me.TableLayoutPanel1.TabIndex = 21
        Me.TableLayoutPanel1.Visible = False
        '
        'lblLevel3
        '
        Me.lblLevel3.AutoSize = True
        Me.lblLevel3.Location = New System.Drawing.Point(3, 84)
        Me.lblLevel3.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblLevel3.Name = "lblLevel3"
        Me.lblLevel3.Size = New System.Drawing.Size(44, 13)
        Me.lblLevel3.TabIndex = 6
        Me.lblLevel3.Text = "Level 3:"
        '
        'lblStartNumber
        '
        Me.lblStartNumber.AutoSize = True
        Me.lblStartNumber.Location = New System.Drawing.Point(190, 8)
        Me.lblStartNumber.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblStartNumber.Name = "lblStartNumber"
        Me.lblStartNumber.Size = New System.Drawing.Size(31, 13)
        Me.lblStartNumber.TabIndex = 8
        Me.lblStartNumber.Text = "Start"
        '
        'cbLevel2
        '
        Me.cbLevel2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLevel2.FormattingEnabled = True
        Me.cbLevel2.Items.AddRange(New Object() {"1, 2, 3", "i, ii, iii", "I, II, III", "a, b, c", "A, B, C", "Bullet", "None"})
        Me.cbLevel2.Location = New System.Drawing.Point(95, 52)
        Me.cbLevel2.Name = "cbLevel2"
        Me.cbLevel2.Size = New System.Drawing.Size(89, 21)
        Me.cbLevel2.TabIndex = 1
        '
        'cbLevel1
        '
        Me.cbLevel1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLevel1.FormattingEnabled = True
        Me.cbLevel1.Items.AddRange(New Object() {"1, 2, 3", "i, ii, iii", "I, II, III", "a, b, c", "A, B, C", "Bullet", "None"})
        Me.cbLevel1.Location = New System.Drawing.Point(95, 24)
        Me.cbLevel1.Name = "cbLevel1"
        Me.cbLevel1.Size = New System.Drawing.Size(89, 21)
        Me.cbLevel1.TabIndex = 2
        '
        'nudStartLevel1
        '
        Me.nudStartLevel1.Location = New System.Drawing.Point(190, 24)
        Me.nudStartLevel1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.nudStartLevel1.Name = "nudStartLevel1"
        Me.nudStartLevel1.Size = New System.Drawing.Size(21, 22)
        Me.nudStartLevel1.TabIndex = 9
        Me.nudStartLevel1.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 138)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(86, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Sample output:"
        '
        'cbSeparator
        '
        Me.cbSeparator.FormattingEnabled = True
        Me.cbSeparator.Items.AddRange(New Object() {".", ",", ") ", "[space]"})
        Me.cbSeparator.Location = New System.Drawing.Point(95, 106)
        Me.cbSeparator.Name = "cbSeparator"
        Me.cbSeparator.Size = New System.Drawing.Size(54, 21)
        Me.cbSeparator.TabIndex = 11
        '
        'lblSampleOutput
        '
        Me.lblSampleOutput.AutoSize = True
        Me.lblSampleOutput.Location = New System.Drawing.Point(95, 138)
        Me.lblSampleOutput.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblSampleOutput.Name = "lblSampleOutput"
        Me.lblSampleOutput.Size = New System.Drawing.Size(40, 13)
        Me.lblSampleOutput.TabIndex = 22
        Me.lblSampleOutput.Text = "Label3"
        '
        'lbllevel2
        '
        Me.lbllevel2.AutoSize = True
        Me.lbllevel2.Location = New System.Drawing.Point(3, 57)
        Me.lbllevel2.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lbllevel2.Name = "lbllevel2"
        Me.lbllevel2.Size = New System.Drawing.Size(44, 13)
        Me.lbllevel2.TabIndex = 5
        Me.lbllevel2.Text = "Level 2:"
        '
        'lblSeparator
        '
        Me.lblSeparator.AutoSize = True
        Me.lblSeparator.Location = New System.Drawing.Point(3, 111)
        Me.lblSeparator.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblSeparator.Name = "lblSeparator"
        Me.lblSeparator.Size = New System.Drawing.Size(65, 13)
        Me.lblSeparator.TabIndex = 10
        Me.lblSeparator.Text = "Separators:"
        '
        'lblLevel1
        '
        Me.lblLevel1.AutoSize = True
        Me.lblLevel1.Location = New System.Drawing.Point(3, 29)
        Me.lblLevel1.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.lblLevel1.Name = "lblLevel1"
        Me.lblLevel1.Size = New System.Drawing.Size(44, 13)
        Me.lblLevel1.TabIndex = 4
        Me.lblLevel1.Text = "Level 1:"
        '
        'cbLevel3
        '
        Me.cbLevel3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLevel3.FormattingEnabled = True
        Me.cbLevel3.Items.AddRange(New Object() {"1, 2, 3", "i, ii, iii", "I, II, III", "a, b, c", "A, B, C", "Bullet", "None"})
        Me.cbLevel3.Location = New System.Drawing.Point(95, 79)
        Me.cbLevel3.Name = "cbLevel3"
        Me.cbLevel3.Size = New System.Drawing.Size(89, 21)
        Me.cbLevel3.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(95, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 8, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Style"
        '
        'linkLearnMore
        '
        Me.linkLearnMore.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.linkLearnMore.AutoSize = True
        Me.linkLearnMore.Location = New System.Drawing.Point(67, 10)
        Me.linkLearnMore.Margin = New System.Windows.Forms.Padding(3, 0, 30, 8)
        Me.linkLearnMore.Name = "linkLearnMore"
        Me.linkLearnMore.Size = New System.Drawing.Size(76, 13)
        Me.linkLearnMore.TabIndex = 5
        Me.linkLearnMore.TabStop = True
        Me.linkLearnMore.Text = "Learn more ..."
        '
        'btnCreateAgenda
        '
        Me.btnCreateAgenda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCreateAgenda.AutoSize = True
        Me.btnCreateAgenda.Location = New System.Drawing.Point(755, 3)
        Me.btnCreateAgenda.Name = "btnCreateAgenda"
        Me.btnCreateAgenda.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.btnCreateAgenda.Size = New System.Drawing.Size(77, 25)
        Me.btnCreateAgenda.TabIndex = 0
        Me.btnCreateAgenda.Text = "C&reate"
        Me.btnCreateAgenda.UseVisualStyleBackColor = True
        '
        'Page1EditAgenda
        '
        Me.Page1EditAgenda.Controls.Add(Me.AgendaSetupTable)
        Me.Page1EditAgenda.Location = New System.Drawing.Point(0, 0)
        Me.Page1EditAgenda.Margin = New System.Windows.Forms.Padding(0)
        Me.Page1EditAgenda.Name = "Page1EditAgenda"
        Me.Page1EditAgenda.Size = New System.Drawing.Size(926, 320)
        Me.Page1EditAgenda.TabIndex = 13
        '
        'AgendaSetupTable
        '
        Me.AgendaSetupTable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AgendaSetupTable.ColumnCount = 2
        Me.AgendaSetupTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AgendaSetupTable.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.AgendaSetupTable.Controls.Add(Me.TableLayoutPanel4, 0, 3)
        Me.AgendaSetupTable.Controls.Add(Me.flowPanel, 1, 3)
        Me.AgendaSetupTable.Controls.Add(Me.HeadingPanel, 1, 2)
        Me.AgendaSetupTable.Controls.Add(Me.TableLayoutPanel3, 0, 0)
        Me.AgendaSetupTable.Controls.Add(Me.TableLayoutPanel5, 0, 4)
        Me.AgendaSetupTable.Location = New System.Drawing.Point(3, 3)
        Me.AgendaSetupTable.Name = "AgendaSetupTable"
        Me.AgendaSetupTable.RowCount = 5
        Me.AgendaSetupTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AgendaSetupTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AgendaSetupTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AgendaSetupTable.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.AgendaSetupTable.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.AgendaSetupTable.Size = New System.Drawing.Size(920, 317)
        Me.AgendaSetupTable.TabIndex = 13
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.AutoSize = True
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 72.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.FlowLayoutPanel1, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.btnMoveUp, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.btnMoveDown, 0, 2)
        Me.TableLayoutPanel4.Controls.Add(Me.btnDelete, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.btnPaste, 0, 4)
        Me.TableLayoutPanel4.Location = New System.Drawing.Point(3, 120)
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowCount = 5
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel4.Size = New System.Drawing.Size(72, 160)
        Me.TableLayoutPanel4.TabIndex = 1
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.btnPromote)
        Me.FlowLayoutPanel1.Controls.Add(Me.btnDemote)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(8, 28)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(56, 28)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'btnPromote
        '
        Me.btnPromote.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPromote.AutoSize = True
        Me.btnPromote.BackColor = System.Drawing.SystemColors.Window
        Me.btnPromote.BackgroundImage = My.Resources.Resources.Agenda_IndentDecrease20
        Me.btnPromote.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPromote.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPromote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPromote.Location = New System.Drawing.Point(3, 3)
        Me.btnPromote.Name = "btnPromote"
        Me.btnPromote.Size = New System.Drawing.Size(22, 22)
        Me.btnPromote.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.btnPromote, "Promote agenda item to same indent level as parent. [Shift+Alt+Left Arrow]")
        Me.btnPromote.UseVisualStyleBackColor = False
        '
        'btnDemote
        '
        Me.btnDemote.AutoSize = True
        Me.btnDemote.BackColor = System.Drawing.SystemColors.Window
        Me.btnDemote.BackgroundImage = My.Resources.Resources.Agenda_IndentClassic20
        Me.btnDemote.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDemote.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnDemote.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDemote.Location = New System.Drawing.Point(31, 3)
        Me.btnDemote.Name = "btnDemote"
        Me.btnDemote.Size = New System.Drawing.Size(22, 22)
        Me.btnDemote.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnDemote, "Demote agenda item to child indent level. [Shift+Alt+Right Arrow]")
        Me.btnDemote.UseVisualStyleBackColor = False
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnMoveUp.AutoSize = True
        Me.btnMoveUp.BackColor = System.Drawing.SystemColors.Window
        Me.btnMoveUp.BackgroundImage = My.Resources.Resources.Agenda_MeetingsToolPrevious20
        Me.btnMoveUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMoveUp.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveUp.Location = New System.Drawing.Point(25, 3)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveUp.TabIndex = 0
        Me.btnMoveUp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.btnMoveUp, "Move agenda item and any child items up one level. [Shift+Alt+Up Arrow]")
        Me.btnMoveUp.UseVisualStyleBackColor = False
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnMoveDown.AutoSize = True
        Me.btnMoveDown.BackColor = System.Drawing.SystemColors.Window
        Me.btnMoveDown.BackgroundImage = My.Resources.Resources.Agenda_MeetingsToolNext20
        Me.btnMoveDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnMoveDown.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveDown.Location = New System.Drawing.Point(25, 59)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveDown.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.btnMoveDown, "Move agenda item and any child items down one level. [Shift+Alt+Down Arrow]")
        Me.btnMoveDown.UseVisualStyleBackColor = False
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDelete.AutoSize = True
        Me.btnDelete.BackColor = System.Drawing.SystemColors.Window
        Me.btnDelete.BackgroundImage = My.Resources.Resources.Agenda_MeetingsToolAppointmentDeleteSummary20
        Me.btnDelete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDelete.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDelete.Location = New System.Drawing.Point(25, 97)
        Me.btnDelete.Margin = New System.Windows.Forms.Padding(3, 13, 3, 13)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Padding = New System.Windows.Forms.Padding(2)
        Me.btnDelete.Size = New System.Drawing.Size(22, 22)
        Me.btnDelete.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        Me.btnDelete.UseVisualStyleBackColor = False
        '
        'btnPaste
        '
        Me.btnPaste.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPaste.AutoSize = True
        Me.btnPaste.BackColor = System.Drawing.SystemColors.Window
        Me.btnPaste.BackgroundImage = My.Resources.Resources.Agenda_PasteText20
        Me.btnPaste.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnPaste.FlatAppearance.BorderColor = System.Drawing.SystemColors.ActiveBorder
        Me.btnPaste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPaste.Location = New System.Drawing.Point(25, 135)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(22, 22)
        Me.btnPaste.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnPaste, "Paste agenda content using the clipboard [Ctrl+V]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " - Each new l" &
        "ine is an agenda item, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " - If there is a blank line after the title, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   the first l" &
        "ine is set as the title" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.btnPaste.UseVisualStyleBackColor = False
        '
        'flowPanel
        '
        Me.flowPanel.AllowDrop = True
        Me.flowPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.flowPanel.AutoScroll = True
        Me.flowPanel.AutoScrollMargin = New System.Drawing.Size(20, 20)
        Me.flowPanel.ContextMenuStrip = Me.ContextMenuAgendaActions
        Me.flowPanel.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.flowPanel.Location = New System.Drawing.Point(81, 117)
        Me.flowPanel.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.flowPanel.MinimumSize = New System.Drawing.Size(50, 20)
        Me.flowPanel.Name = "flowPanel"
        Me.flowPanel.Size = New System.Drawing.Size(836, 169)
        Me.flowPanel.TabIndex = 0
        Me.flowPanel.WrapContents = False
        '
        'ContextMenuAgendaActions
        '
        Me.ContextMenuAgendaActions.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuAgendaActions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuToClipboard, Me.ToolStripSeparator3, Me.SelectAll, Me.ToolStripSeparator1, Me.DeleteAll})
        Me.ContextMenuAgendaActions.Name = "ContextMenuAgendaActions"
        Me.ContextMenuAgendaActions.Size = New System.Drawing.Size(224, 82)
        '
        'menuToClipboard
        '
        Me.menuToClipboard.Name = "menuToClipboard"
        Me.menuToClipboard.Size = New System.Drawing.Size(223, 22)
        Me.menuToClipboard.Text = "Export to Clipboard (Ctrl+C)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(220, 6)
        '
        'SelectAll
        '
        Me.SelectAll.Name = "SelectAll"
        Me.SelectAll.Size = New System.Drawing.Size(223, 22)
        Me.SelectAll.Text = "Select All (Ctrl+A)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'DeleteAll
        '
        Me.DeleteAll.Name = "DeleteAll"
        Me.DeleteAll.Size = New System.Drawing.Size(223, 22)
        Me.DeleteAll.Text = "Clear All (Ctrl+A, Del)"
        '
        'HeadingPanel
        '
        Me.HeadingPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HeadingPanel.AutoSize = True
        Me.HeadingPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.HeadingPanel.BackColor = System.Drawing.Color.Transparent
        Me.HeadingPanel.Controls.Add(Me.lblSlideNumbers)
        Me.HeadingPanel.Controls.Add(Me.lblCreateDivider)
        Me.HeadingPanel.Controls.Add(Me.lblDuration)
        Me.HeadingPanel.Controls.Add(Me.lblTimeslot)
        Me.HeadingPanel.Controls.Add(Me.lblPresenter)
        Me.HeadingPanel.Controls.Add(Me.lblTextInput)
        Me.HeadingPanel.Location = New System.Drawing.Point(78, 95)
        Me.HeadingPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.HeadingPanel.Name = "HeadingPanel"
        Me.HeadingPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 3)
        Me.HeadingPanel.Size = New System.Drawing.Size(881, 22)
        Me.HeadingPanel.TabIndex = 14
        '
        'lblSlideNumbers
        '
        Me.lblSlideNumbers.AutoSize = True
        Me.lblSlideNumbers.Location = New System.Drawing.Point(144, 6)
        Me.lblSlideNumbers.Name = "lblSlideNumbers"
        Me.lblSlideNumbers.Size = New System.Drawing.Size(81, 13)
        Me.lblSlideNumbers.TabIndex = 1
        Me.lblSlideNumbers.Text = "Slide Numbers"
        Me.lblSlideNumbers.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblSlideNumbers, "Show/hide slide numbers on divider slide")
        '
        'lblCreateDivider
        '
        Me.lblCreateDivider.AutoSize = True
        Me.lblCreateDivider.Location = New System.Drawing.Point(245, 6)
        Me.lblCreateDivider.Name = "lblCreateDivider"
        Me.lblCreateDivider.Size = New System.Drawing.Size(82, 13)
        Me.lblCreateDivider.TabIndex = 1
        Me.lblCreateDivider.Text = "Generate Slide"
        Me.lblCreateDivider.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.lblCreateDivider, "Generate divider slide")
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.Location = New System.Drawing.Point(447, 6)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(53, 13)
        Me.lblDuration.TabIndex = 1
        Me.lblDuration.Text = "Duration"
        Me.ToolTip1.SetToolTip(Me.lblDuration, "Duration auto calculates the start and end time")
        '
        'lblTimeslot
        '
        Me.lblTimeslot.AutoSize = True
        Me.lblTimeslot.Location = New System.Drawing.Point(571, 6)
        Me.lblTimeslot.Name = "lblTimeslot"
        Me.lblTimeslot.Size = New System.Drawing.Size(50, 13)
        Me.lblTimeslot.TabIndex = 1
        Me.lblTimeslot.Text = "Timeslot"
        Me.ToolTip1.SetToolTip(Me.lblTimeslot, "timeslot auto calculated based on start time and duration")
        '
        'lblPresenter
        '
        Me.lblPresenter.AutoSize = True
        Me.lblPresenter.Location = New System.Drawing.Point(386, 6)
        Me.lblPresenter.Name = "lblPresenter"
        Me.lblPresenter.Size = New System.Drawing.Size(55, 13)
        Me.lblPresenter.TabIndex = 1
        Me.lblPresenter.Text = "Presenter"
        Me.ToolTip1.SetToolTip(Me.lblPresenter, "Presenter name")
        '
        'lblTextInput
        '
        Me.lblTextInput.AutoSize = True
        Me.lblTextInput.Location = New System.Drawing.Point(48, 6)
        Me.lblTextInput.Name = "lblTextInput"
        Me.lblTextInput.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.lblTextInput.Size = New System.Drawing.Size(75, 13)
        Me.lblTextInput.TabIndex = 0
        Me.lblTextInput.Text = "Agenda Item"
        Me.ToolTip1.SetToolTip(Me.lblTextInput, "Agenda item")
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 2
        Me.AgendaSetupTable.SetColumnSpan(Me.TableLayoutPanel3, 2)
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 127.0!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label13, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel2, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel5, 1, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.FlowLayoutPanel11, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.Label12, 0, 2)
        Me.TableLayoutPanel3.Controls.Add(Me.Label8, 0, 1)
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(3, 0)
        Me.TableLayoutPanel3.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowCount = 3
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(799, 95)
        Me.TableLayoutPanel3.TabIndex = 22
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(92, 13)
        Me.Label13.Margin = New System.Windows.Forms.Padding(3, 6, 3, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 13)
        Me.Label13.TabIndex = 18
        Me.Label13.Text = "Title:"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.AutoSize = True
        Me.FlowLayoutPanel2.Controls.Add(Me.txtTitle)
        Me.FlowLayoutPanel2.Controls.Add(Me.chkShowSlideTitle)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(130, 3)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(405, 28)
        Me.FlowLayoutPanel2.TabIndex = 17
        '
        'txtTitle
        '
        Me.txtTitle.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.txtTitle.Location = New System.Drawing.Point(3, 3)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(338, 22)
        Me.txtTitle.TabIndex = 0
        Me.txtTitle.Text = "Agenda Overview"
        '
        'chkShowSlideTitle
        '
        Me.chkShowSlideTitle.AutoSize = True
        Me.chkShowSlideTitle.Checked = True
        Me.chkShowSlideTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowSlideTitle.Location = New System.Drawing.Point(347, 6)
        Me.chkShowSlideTitle.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.chkShowSlideTitle.Name = "chkShowSlideTitle"
        Me.chkShowSlideTitle.Size = New System.Drawing.Size(55, 17)
        Me.chkShowSlideTitle.TabIndex = 1
        Me.chkShowSlideTitle.Text = "Show"
        Me.chkShowSlideTitle.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel5
        '
        Me.FlowLayoutPanel5.AutoSize = True
        Me.FlowLayoutPanel5.Controls.Add(Me.chkShowAgendaNumber)
        Me.FlowLayoutPanel5.Controls.Add(Me.chkShowSlideNumbers)
        Me.FlowLayoutPanel5.Controls.Add(Me.chkShowPresenter)
        Me.FlowLayoutPanel5.Controls.Add(Me.chkShowTimeslot)
        Me.FlowLayoutPanel5.Controls.Add(Me.TimeslotOptions)
        Me.FlowLayoutPanel5.Location = New System.Drawing.Point(130, 66)
        Me.FlowLayoutPanel5.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.FlowLayoutPanel5.MinimumSize = New System.Drawing.Size(666, 29)
        Me.FlowLayoutPanel5.Name = "FlowLayoutPanel5"
        Me.FlowLayoutPanel5.Size = New System.Drawing.Size(666, 29)
        Me.FlowLayoutPanel5.TabIndex = 21
        '
        'chkShowAgendaNumber
        '
        Me.chkShowAgendaNumber.AutoSize = True
        Me.chkShowAgendaNumber.Location = New System.Drawing.Point(3, 4)
        Me.chkShowAgendaNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.chkShowAgendaNumber.Name = "chkShowAgendaNumber"
        Me.chkShowAgendaNumber.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.chkShowAgendaNumber.Size = New System.Drawing.Size(97, 22)
        Me.chkShowAgendaNumber.TabIndex = 1
        Me.chkShowAgendaNumber.Text = "Item Numbers"
        Me.chkShowAgendaNumber.UseVisualStyleBackColor = True
        '
        'chkShowSlideNumbers
        '
        Me.chkShowSlideNumbers.AutoSize = True
        Me.chkShowSlideNumbers.Checked = True
        Me.chkShowSlideNumbers.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowSlideNumbers.Location = New System.Drawing.Point(106, 4)
        Me.chkShowSlideNumbers.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.chkShowSlideNumbers.Name = "chkShowSlideNumbers"
        Me.chkShowSlideNumbers.Size = New System.Drawing.Size(100, 17)
        Me.chkShowSlideNumbers.TabIndex = 2
        Me.chkShowSlideNumbers.Text = "Slide Numbers"
        Me.ToolTip1.SetToolTip(Me.chkShowSlideNumbers, "Show/hide slide numbers")
        Me.chkShowSlideNumbers.UseVisualStyleBackColor = True
        '
        'chkShowPresenter
        '
        Me.chkShowPresenter.AutoSize = True
        Me.chkShowPresenter.Checked = True
        Me.chkShowPresenter.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPresenter.FlatAppearance.BorderColor = System.Drawing.SystemColors.MenuHighlight
        Me.chkShowPresenter.Location = New System.Drawing.Point(212, 4)
        Me.chkShowPresenter.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.chkShowPresenter.Name = "chkShowPresenter"
        Me.chkShowPresenter.Size = New System.Drawing.Size(74, 17)
        Me.chkShowPresenter.TabIndex = 3
        Me.chkShowPresenter.Text = "Presenter"
        Me.chkShowPresenter.UseVisualStyleBackColor = True
        '
        'chkShowTimeslot
        '
        Me.chkShowTimeslot.AutoSize = True
        Me.chkShowTimeslot.Checked = True
        Me.chkShowTimeslot.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowTimeslot.Location = New System.Drawing.Point(292, 4)
        Me.chkShowTimeslot.Margin = New System.Windows.Forms.Padding(3, 4, 3, 3)
        Me.chkShowTimeslot.Name = "chkShowTimeslot"
        Me.chkShowTimeslot.Size = New System.Drawing.Size(69, 17)
        Me.chkShowTimeslot.TabIndex = 4
        Me.chkShowTimeslot.Text = "Timeslot"
        Me.chkShowTimeslot.UseVisualStyleBackColor = True
        '
        'TimeslotOptions
        '
        Me.TimeslotOptions.AutoSize = True
        Me.TimeslotOptions.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TimeslotOptions.BackColor = System.Drawing.Color.Transparent
        Me.TimeslotOptions.Controls.Add(Me.Label11)
        Me.TimeslotOptions.Controls.Add(Me.cbTimeFormat)
        Me.TimeslotOptions.Controls.Add(Me.lblTimeslotStart)
        Me.TimeslotOptions.Controls.Add(Me.dtpStartTime)
        Me.TimeslotOptions.Location = New System.Drawing.Point(364, 0)
        Me.TimeslotOptions.Margin = New System.Windows.Forms.Padding(0)
        Me.TimeslotOptions.Name = "TimeslotOptions"
        Me.TimeslotOptions.Size = New System.Drawing.Size(302, 25)
        Me.TimeslotOptions.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(3, 5)
        Me.Label11.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(70, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Time Format"
        '
        'cbTimeFormat
        '
        Me.cbTimeFormat.FormattingEnabled = True
        Me.cbTimeFormat.Items.AddRange(New Object() {"12 hour", "24 hour"})
        Me.cbTimeFormat.Location = New System.Drawing.Point(79, 3)
        Me.cbTimeFormat.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cbTimeFormat.MinimumSize = New System.Drawing.Size(76, 0)
        Me.cbTimeFormat.Name = "cbTimeFormat"
        Me.cbTimeFormat.Size = New System.Drawing.Size(76, 21)
        Me.cbTimeFormat.TabIndex = 1
        '
        'lblTimeslotStart
        '
        Me.lblTimeslotStart.AutoSize = True
        Me.lblTimeslotStart.Location = New System.Drawing.Point(161, 5)
        Me.lblTimeslotStart.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.lblTimeslotStart.Name = "lblTimeslotStart"
        Me.lblTimeslotStart.Size = New System.Drawing.Size(59, 13)
        Me.lblTimeslotStart.TabIndex = 2
        Me.lblTimeslotStart.Text = "Start time:"
        '
        'dtpStartTime
        '
        Me.dtpStartTime.CustomFormat = "hh:mm"
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(226, 3)
        Me.dtpStartTime.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.dtpStartTime.MinimumSize = New System.Drawing.Size(73, 22)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(73, 22)
        Me.dtpStartTime.TabIndex = 3
        Me.dtpStartTime.Value = New Date(2020, 1, 1, 9, 0, 0, 0)
        '
        'FlowLayoutPanel11
        '
        Me.FlowLayoutPanel11.AutoSize = True
        Me.FlowLayoutPanel11.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel11.Controls.Add(Me.rbAgenda)
        Me.FlowLayoutPanel11.Controls.Add(Me.rbTOC)
        Me.FlowLayoutPanel11.Location = New System.Drawing.Point(130, 37)
        Me.FlowLayoutPanel11.Name = "FlowLayoutPanel11"
        Me.FlowLayoutPanel11.Size = New System.Drawing.Size(239, 23)
        Me.FlowLayoutPanel11.TabIndex = 3
        '
        'rbAgenda
        '
        Me.rbAgenda.AutoSize = True
        Me.rbAgenda.Location = New System.Drawing.Point(3, 3)
        Me.rbAgenda.Name = "rbAgenda"
        Me.rbAgenda.Size = New System.Drawing.Size(111, 17)
        Me.rbAgenda.TabIndex = 1
        Me.rbAgenda.Text = "Meeting Agenda"
        Me.ToolTip1.SetToolTip(Me.rbAgenda, "Single vertical column, with presenter and meeting timing fields")
        Me.rbAgenda.UseVisualStyleBackColor = True
        '
        'rbTOC
        '
        Me.rbTOC.AutoSize = True
        Me.rbTOC.Location = New System.Drawing.Point(120, 3)
        Me.rbTOC.Name = "rbTOC"
        Me.rbTOC.Size = New System.Drawing.Size(116, 17)
        Me.rbTOC.TabIndex = 2
        Me.rbTOC.Text = "Table of Contents"
        Me.ToolTip1.SetToolTip(Me.rbTOC, "Vertical or horiontal flow agendas, one or more columns")
        Me.rbTOC.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(72, 74)
        Me.Label12.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 20
        Me.Label12.Text = "Content:"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(72, 43)
        Me.Label8.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "Purpose:"
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.AutoSize = True
        Me.TableLayoutPanel5.ColumnCount = 2
        Me.AgendaSetupTable.SetColumnSpan(Me.TableLayoutPanel5, 2)
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 127.0!))
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.FlowLayoutPanel6, 1, 0)
        Me.TableLayoutPanel5.Location = New System.Drawing.Point(3, 286)
        Me.TableLayoutPanel5.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.RowCount = 1
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel5.Size = New System.Drawing.Size(953, 31)
        Me.TableLayoutPanel5.TabIndex = 23
        '
        'FlowLayoutPanel6
        '
        Me.FlowLayoutPanel6.Controls.Add(Me.lblFontSize)
        Me.FlowLayoutPanel6.Controls.Add(Me.cbFontSize)
        Me.FlowLayoutPanel6.Controls.Add(Me.cbCreateSections)
        Me.FlowLayoutPanel6.Controls.Add(Me.cbCollapseRows)
        Me.FlowLayoutPanel6.Location = New System.Drawing.Point(127, 0)
        Me.FlowLayoutPanel6.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel6.Name = "FlowLayoutPanel6"
        Me.FlowLayoutPanel6.Size = New System.Drawing.Size(826, 31)
        Me.FlowLayoutPanel6.TabIndex = 0
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(3, 7)
        Me.lblFontSize.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(57, 13)
        Me.lblFontSize.TabIndex = 19
        Me.lblFontSize.Text = "Font Size:"
        '
        'cbFontSize
        '
        Me.cbFontSize.FormatString = "N1"
        Me.cbFontSize.FormattingEnabled = True
        Me.cbFontSize.Items.AddRange(New Object() {autoFit, "8", "9", "10", "10.5", "11", "12", "14", "16", "18", "20", "24", "36"})
        Me.cbFontSize.Location = New System.Drawing.Point(66, 3)
        Me.cbFontSize.Margin = New System.Windows.Forms.Padding(3, 3, 13, 3)
        Me.cbFontSize.Name = "cbFontSize"
        Me.cbFontSize.Size = New System.Drawing.Size(65, 21)
        Me.cbFontSize.TabIndex = 20
        '
        'cbCreateSections
        '
        Me.cbCreateSections.AutoSize = True
        Me.cbCreateSections.Location = New System.Drawing.Point(147, 6)
        Me.cbCreateSections.Margin = New System.Windows.Forms.Padding(3, 6, 3, 3)
        Me.cbCreateSections.Name = "cbCreateSections"
        Me.cbCreateSections.Size = New System.Drawing.Size(105, 17)
        Me.cbCreateSections.TabIndex = 12
        Me.cbCreateSections.Text = "Create Sections"
        Me.ToolTip1.SetToolTip(Me.cbCreateSections, "Create a sync PowerPoint Section for each Agenda item")
        Me.cbCreateSections.UseVisualStyleBackColor = True
        '
        'cbCollapseRows
        '
        Me.cbCollapseRows.AutoSize = True
        Me.cbCollapseRows.Location = New System.Drawing.Point(268, 6)
        Me.cbCollapseRows.Margin = New System.Windows.Forms.Padding(13, 6, 3, 3)
        Me.cbCollapseRows.Name = "cbCollapseRows"
        Me.cbCollapseRows.Size = New System.Drawing.Size(169, 17)
        Me.cbCollapseRows.TabIndex = 0
        Me.cbCollapseRows.Text = "Auto Collapse Subheadings"
        Me.ToolTip1.SetToolTip(Me.cbCollapseRows, resources.GetString("cbCollapseRows.ToolTip"))
        Me.cbCollapseRows.UseVisualStyleBackColor = True
        '
        'Page5
        '
        Me.Page5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Page5.AutoSize = True
        Me.Page5.ColumnCount = 2
        Me.Page5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.Page5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.Page5.Controls.Add(Me.FlowLayoutPanel4, 1, 2)
        Me.Page5.Location = New System.Drawing.Point(0, 614)
        Me.Page5.Margin = New System.Windows.Forms.Padding(0)
        Me.Page5.Name = "Page5"
        Me.Page5.RowCount = 3
        Me.Page5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.Page5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.Page5.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.Page5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.Page5.Size = New System.Drawing.Size(719, 317)
        Me.Page5.TabIndex = 16
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.Controls.Add(Me.TableLayoutPanel1)
        Me.FlowLayoutPanel4.Controls.Add(Me.FlowLayoutPanel12)
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(713, 311)
        Me.FlowLayoutPanel4.TabIndex = 0
        Me.FlowLayoutPanel4.Visible = False
        '
        'FlowLayoutPanel12
        '
        Me.FlowLayoutPanel12.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel12.Controls.Add(Me.Label15)
        Me.FlowLayoutPanel12.Controls.Add(Me.tbSourceLocation)
        Me.FlowLayoutPanel12.Location = New System.Drawing.Point(285, 88)
        Me.FlowLayoutPanel12.Name = "FlowLayoutPanel12"
        Me.FlowLayoutPanel12.Size = New System.Drawing.Size(350, 69)
        Me.FlowLayoutPanel12.TabIndex = 11
        Me.FlowLayoutPanel12.Visible = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(3, 7)
        Me.Label15.Margin = New System.Windows.Forms.Padding(3, 7, 3, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 13)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "(HIDDEN) Source:"
        '
        'tbSourceLocation
        '
        Me.tbSourceLocation.Location = New System.Drawing.Point(104, 3)
        Me.tbSourceLocation.Name = "tbSourceLocation"
        Me.tbSourceLocation.Size = New System.Drawing.Size(88, 22)
        Me.tbSourceLocation.TabIndex = 3
        Me.tbSourceLocation.Text = "C:\Users\Public\Documents\QuaveVan\AgendaNew\corporategallery.pptx"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel2.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.PageLayoutPanel, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.PanelTabs, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.FlowLayoutPanel3, 0, 3)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 4
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(921, 428)
        Me.TableLayoutPanel2.TabIndex = 15
        '
        'PageLayoutPanel
        '
        Me.PageLayoutPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PageLayoutPanel.AutoScroll = True
        Me.PageLayoutPanel.AutoSize = True
        Me.PageLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.PageLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.PageLayoutPanel.Controls.Add(Me.Page1EditAgenda)
        Me.PageLayoutPanel.Controls.Add(Me.Page2CoverSlide)
        Me.PageLayoutPanel.Controls.Add(Me.Page5)
        Me.PageLayoutPanel.Location = New System.Drawing.Point(0, 36)
        Me.PageLayoutPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.PageLayoutPanel.Name = "PageLayoutPanel"
        Me.PageLayoutPanel.Size = New System.Drawing.Size(921, 355)
        Me.PageLayoutPanel.TabIndex = 0
        '
        'Page2CoverSlide
        '
        Me.Page2CoverSlide.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Page2CoverSlide.AutoSize = True
        Me.Page2CoverSlide.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Page2CoverSlide.Controls.Add(Me.ColorLayoutPanel)
        Me.Page2CoverSlide.Location = New System.Drawing.Point(0, 320)
        Me.Page2CoverSlide.Margin = New System.Windows.Forms.Padding(0)
        Me.Page2CoverSlide.Name = "Page2CoverSlide"
        Me.Page2CoverSlide.Size = New System.Drawing.Size(720, 294)
        Me.Page2CoverSlide.TabIndex = 15
        '
        'ColorLayoutPanel
        '
        Me.ColorLayoutPanel.AutoSize = True
        Me.ColorLayoutPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorLayoutPanel.ColumnCount = 5
        Me.ColorLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ColorLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ColorLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ColorLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ColorLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.ColorLayoutPanel.Controls.Add(Me.DividerSlideLayout, 1, 4)
        Me.ColorLayoutPanel.Controls.Add(Me.DividerStyleControl, 2, 4)
        Me.ColorLayoutPanel.Controls.Add(Me.FlowLayoutPanel9, 3, 4)
        Me.ColorLayoutPanel.Controls.Add(Me.FlowLayoutPanel10, 4, 4)
        Me.ColorLayoutPanel.Controls.Add(Me.FlowLayoutPanel15, 0, 4)
        Me.ColorLayoutPanel.Controls.Add(Me.FlowLayoutPanel14, 0, 2)
        Me.ColorLayoutPanel.Controls.Add(Me.FlowLayoutPanel7, 3, 2)
        Me.ColorLayoutPanel.Controls.Add(Me.CoverStyleControl, 2, 2)
        Me.ColorLayoutPanel.Controls.Add(Me.CoverSlideLayout, 1, 2)
        Me.ColorLayoutPanel.Controls.Add(Me.FormattedLabel2, 0, 3)
        Me.ColorLayoutPanel.Controls.Add(Me.Label9, 1, 1)
        Me.ColorLayoutPanel.Controls.Add(Me.Label24, 2, 1)
        Me.ColorLayoutPanel.Controls.Add(Me.Label16, 3, 1)
        Me.ColorLayoutPanel.Controls.Add(Me.Label1, 4, 3)
        Me.ColorLayoutPanel.Controls.Add(Me.Label4, 3, 3)
        Me.ColorLayoutPanel.Controls.Add(Me.Label5, 2, 3)
        Me.ColorLayoutPanel.Controls.Add(Me.Label7, 1, 3)
        Me.ColorLayoutPanel.Controls.Add(Me.FormattedLabel1, 0, 1)
        Me.ColorLayoutPanel.Controls.Add(Me.Label6, 4, 1)
        Me.ColorLayoutPanel.Controls.Add(Me.FlowLayoutPanel8, 4, 2)
        Me.ColorLayoutPanel.Location = New System.Drawing.Point(13, 3)
        Me.ColorLayoutPanel.Name = "ColorLayoutPanel"
        Me.ColorLayoutPanel.RowCount = 6
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ColorLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.ColorLayoutPanel.Size = New System.Drawing.Size(704, 288)
        Me.ColorLayoutPanel.TabIndex = 18
        '
        'DividerSlideLayout
        '
        Me.DividerSlideLayout.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DividerSlideLayout.AutoSize = True
        Me.DividerSlideLayout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DividerSlideLayout.Location = New System.Drawing.Point(212, 183)
        Me.DividerSlideLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.DividerSlideLayout.Name = "DividerSlideLayout"
        Me.DividerSlideLayout.SelectedCustomLayoutName = Nothing
        Me.DividerSlideLayout.SelectedSlideMasterDesignName = Nothing
        Me.DividerSlideLayout.Size = New System.Drawing.Size(104, 105)
        Me.DividerSlideLayout.TabIndex = 13
        '
        'DividerStyleControl
        '
        Me.DividerStyleControl.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.DividerStyleControl.AutoSize = True
        Me.DividerStyleControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.DividerStyleControl.Location = New System.Drawing.Point(316, 183)
        Me.DividerStyleControl.Margin = New System.Windows.Forms.Padding(0)
        Me.DividerStyleControl.Name = "DividerStyleControl"
        Me.DividerStyleControl.Size = New System.Drawing.Size(112, 66)
        Me.DividerStyleControl.TabIndex = 23
        '
        'FlowLayoutPanel9
        '
        Me.FlowLayoutPanel9.AutoSize = True
        Me.FlowLayoutPanel9.Controls.Add(Me.ColorFontPrimaryDivider)
        Me.FlowLayoutPanel9.Controls.Add(Me.ColorFillPrimaryDivider)
        Me.FlowLayoutPanel9.Location = New System.Drawing.Point(428, 183)
        Me.FlowLayoutPanel9.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel9.Name = "FlowLayoutPanel9"
        Me.FlowLayoutPanel9.Size = New System.Drawing.Size(138, 56)
        Me.FlowLayoutPanel9.TabIndex = 28
        '
        'ColorFontPrimaryDivider
        '
        Me.ColorFontPrimaryDivider.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFontPrimaryDivider.AutoSize = True
        Me.ColorFontPrimaryDivider.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFontPrimaryDivider.Image = CType(resources.GetObject("ColorFontPrimaryDivider.Image"), System.Drawing.Image)
        Me.ColorFontPrimaryDivider.Location = New System.Drawing.Point(7, 3)
        Me.ColorFontPrimaryDivider.Margin = New System.Windows.Forms.Padding(7, 3, 3, 3)
        Me.ColorFontPrimaryDivider.Name = "ColorFontPrimaryDivider"
        Me.ColorFontPrimaryDivider.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFontPrimaryDivider.ShowText = True
        Me.ColorFontPrimaryDivider.Size = New System.Drawing.Size(61, 50)
        Me.ColorFontPrimaryDivider.Style = ColorPickerButton.ColorType.Font
        Me.ColorFontPrimaryDivider.TabIndex = 13
        Me.ColorFontPrimaryDivider.Text = "Font"
        Me.ColorFontPrimaryDivider.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFontPrimaryDivider.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ColorFillPrimaryDivider
        '
        Me.ColorFillPrimaryDivider.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFillPrimaryDivider.AutoSize = True
        Me.ColorFillPrimaryDivider.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFillPrimaryDivider.Image = CType(resources.GetObject("ColorFillPrimaryDivider.Image"), System.Drawing.Image)
        Me.ColorFillPrimaryDivider.Location = New System.Drawing.Point(74, 3)
        Me.ColorFillPrimaryDivider.Name = "ColorFillPrimaryDivider"
        Me.ColorFillPrimaryDivider.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFillPrimaryDivider.ShowText = True
        Me.ColorFillPrimaryDivider.Size = New System.Drawing.Size(61, 50)
        Me.ColorFillPrimaryDivider.TabIndex = 18
        Me.ColorFillPrimaryDivider.Text = " Fill"
        Me.ColorFillPrimaryDivider.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFillPrimaryDivider.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FlowLayoutPanel10
        '
        Me.FlowLayoutPanel10.AutoSize = True
        Me.FlowLayoutPanel10.Controls.Add(Me.ColorFontSecondaryDivider)
        Me.FlowLayoutPanel10.Controls.Add(Me.ColorFillSecondaryDivider)
        Me.FlowLayoutPanel10.Location = New System.Drawing.Point(566, 183)
        Me.FlowLayoutPanel10.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel10.Name = "FlowLayoutPanel10"
        Me.FlowLayoutPanel10.Size = New System.Drawing.Size(138, 56)
        Me.FlowLayoutPanel10.TabIndex = 28
        '
        'ColorFontSecondaryDivider
        '
        Me.ColorFontSecondaryDivider.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFontSecondaryDivider.AutoSize = True
        Me.ColorFontSecondaryDivider.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFontSecondaryDivider.Image = CType(resources.GetObject("ColorFontSecondaryDivider.Image"), System.Drawing.Image)
        Me.ColorFontSecondaryDivider.Location = New System.Drawing.Point(7, 3)
        Me.ColorFontSecondaryDivider.Margin = New System.Windows.Forms.Padding(7, 3, 3, 3)
        Me.ColorFontSecondaryDivider.Name = "ColorFontSecondaryDivider"
        Me.ColorFontSecondaryDivider.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFontSecondaryDivider.ShowText = True
        Me.ColorFontSecondaryDivider.Size = New System.Drawing.Size(61, 50)
        Me.ColorFontSecondaryDivider.Style = ColorPickerButton.ColorType.Font
        Me.ColorFontSecondaryDivider.TabIndex = 14
        Me.ColorFontSecondaryDivider.Text = "Font"
        Me.ColorFontSecondaryDivider.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFontSecondaryDivider.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ColorFillSecondaryDivider
        '
        Me.ColorFillSecondaryDivider.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFillSecondaryDivider.AutoSize = True
        Me.ColorFillSecondaryDivider.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFillSecondaryDivider.Image = CType(resources.GetObject("ColorFillSecondaryDivider.Image"), System.Drawing.Image)
        Me.ColorFillSecondaryDivider.Location = New System.Drawing.Point(74, 3)
        Me.ColorFillSecondaryDivider.Name = "ColorFillSecondaryDivider"
        Me.ColorFillSecondaryDivider.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFillSecondaryDivider.ShowText = True
        Me.ColorFillSecondaryDivider.Size = New System.Drawing.Size(61, 50)
        Me.ColorFillSecondaryDivider.TabIndex = 19
        Me.ColorFillSecondaryDivider.Text = " Fill"
        Me.ColorFillSecondaryDivider.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFillSecondaryDivider.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'FlowLayoutPanel15
        '
        Me.FlowLayoutPanel15.AutoSize = True
        Me.FlowLayoutPanel15.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel15.Controls.Add(Me.chkCreateDividerSlides)
        Me.FlowLayoutPanel15.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel15.Location = New System.Drawing.Point(23, 186)
        Me.FlowLayoutPanel15.Margin = New System.Windows.Forms.Padding(23, 3, 3, 3)
        Me.FlowLayoutPanel15.Name = "FlowLayoutPanel15"
        Me.FlowLayoutPanel15.Size = New System.Drawing.Size(151, 23)
        Me.FlowLayoutPanel15.TabIndex = 29
        '
        'chkCreateDividerSlides
        '
        Me.chkCreateDividerSlides.AutoSize = True
        Me.chkCreateDividerSlides.Location = New System.Drawing.Point(3, 3)
        Me.chkCreateDividerSlides.Name = "chkCreateDividerSlides"
        Me.chkCreateDividerSlides.Size = New System.Drawing.Size(145, 17)
        Me.chkCreateDividerSlides.TabIndex = 6
        Me.chkCreateDividerSlides.Text = "Generate Divider Slides"
        Me.chkCreateDividerSlides.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel14
        '
        Me.FlowLayoutPanel14.AutoSize = True
        Me.FlowLayoutPanel14.Controls.Add(Me.chkCreateCover)
        Me.FlowLayoutPanel14.Controls.Add(Me.chkSameAsDividerSlide)
        Me.FlowLayoutPanel14.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel14.Location = New System.Drawing.Point(23, 42)
        Me.FlowLayoutPanel14.Margin = New System.Windows.Forms.Padding(23, 3, 3, 3)
        Me.FlowLayoutPanel14.Name = "FlowLayoutPanel14"
        Me.FlowLayoutPanel14.Size = New System.Drawing.Size(186, 56)
        Me.FlowLayoutPanel14.TabIndex = 29
        '
        'chkCreateCover
        '
        Me.chkCreateCover.AutoSize = True
        Me.chkCreateCover.Location = New System.Drawing.Point(3, 3)
        Me.chkCreateCover.Name = "chkCreateCover"
        Me.chkCreateCover.Size = New System.Drawing.Size(133, 17)
        Me.chkCreateCover.TabIndex = 5
        Me.chkCreateCover.Text = "Generate Cover Slide"
        Me.chkCreateCover.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCreateCover.UseVisualStyleBackColor = True
        '
        'chkSameAsDividerSlide
        '
        Me.chkSameAsDividerSlide.AutoSize = True
        Me.chkSameAsDividerSlide.Location = New System.Drawing.Point(23, 26)
        Me.chkSameAsDividerSlide.Margin = New System.Windows.Forms.Padding(23, 3, 3, 13)
        Me.chkSameAsDividerSlide.Name = "chkSameAsDividerSlide"
        Me.chkSameAsDividerSlide.Size = New System.Drawing.Size(160, 17)
        Me.chkSameAsDividerSlide.TabIndex = 27
        Me.chkSameAsDividerSlide.Text = "Sync changes with Divider"
        Me.ToolTip1.SetToolTip(Me.chkSameAsDividerSlide, "Synchronizes any changes to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Cover Slide with Divider slide, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "or Divider " &
        "Slides with Cover Slide")
        Me.chkSameAsDividerSlide.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel7
        '
        Me.FlowLayoutPanel7.AutoSize = True
        Me.FlowLayoutPanel7.Controls.Add(Me.ColorFontPrimaryCover)
        Me.FlowLayoutPanel7.Controls.Add(Me.ColorFillPrimaryCover)
        Me.FlowLayoutPanel7.Location = New System.Drawing.Point(428, 39)
        Me.FlowLayoutPanel7.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel7.Name = "FlowLayoutPanel7"
        Me.FlowLayoutPanel7.Size = New System.Drawing.Size(138, 56)
        Me.FlowLayoutPanel7.TabIndex = 28
        '
        'ColorFontPrimaryCover
        '
        Me.ColorFontPrimaryCover.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFontPrimaryCover.AutoSize = True
        Me.ColorFontPrimaryCover.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFontPrimaryCover.Image = CType(resources.GetObject("ColorFontPrimaryCover.Image"), System.Drawing.Image)
        Me.ColorFontPrimaryCover.Location = New System.Drawing.Point(7, 3)
        Me.ColorFontPrimaryCover.Margin = New System.Windows.Forms.Padding(7, 3, 3, 3)
        Me.ColorFontPrimaryCover.Name = "ColorFontPrimaryCover"
        Me.ColorFontPrimaryCover.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFontPrimaryCover.ShowText = True
        Me.ColorFontPrimaryCover.Size = New System.Drawing.Size(61, 50)
        Me.ColorFontPrimaryCover.Style = ColorPickerButton.ColorType.Font
        Me.ColorFontPrimaryCover.TabIndex = 13
        Me.ColorFontPrimaryCover.Text = "Font"
        Me.ColorFontPrimaryCover.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFontPrimaryCover.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ColorFillPrimaryCover
        '
        Me.ColorFillPrimaryCover.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFillPrimaryCover.AutoSize = True
        Me.ColorFillPrimaryCover.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFillPrimaryCover.Image = CType(resources.GetObject("ColorFillPrimaryCover.Image"), System.Drawing.Image)
        Me.ColorFillPrimaryCover.Location = New System.Drawing.Point(74, 3)
        Me.ColorFillPrimaryCover.Name = "ColorFillPrimaryCover"
        Me.ColorFillPrimaryCover.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFillPrimaryCover.ShowText = True
        Me.ColorFillPrimaryCover.Size = New System.Drawing.Size(61, 50)
        Me.ColorFillPrimaryCover.TabIndex = 18
        Me.ColorFillPrimaryCover.Text = "Fill"
        Me.ColorFillPrimaryCover.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFillPrimaryCover.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'CoverStyleControl
        '
        Me.CoverStyleControl.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CoverStyleControl.AutoSize = True
        Me.CoverStyleControl.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoverStyleControl.Location = New System.Drawing.Point(316, 39)
        Me.CoverStyleControl.Margin = New System.Windows.Forms.Padding(0)
        Me.CoverStyleControl.Name = "CoverStyleControl"
        Me.CoverStyleControl.Size = New System.Drawing.Size(112, 66)
        Me.CoverStyleControl.TabIndex = 19
        '
        'CoverSlideLayout
        '
        Me.CoverSlideLayout.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CoverSlideLayout.AutoSize = True
        Me.CoverSlideLayout.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.CoverSlideLayout.Location = New System.Drawing.Point(212, 39)
        Me.CoverSlideLayout.Margin = New System.Windows.Forms.Padding(0)
        Me.CoverSlideLayout.Name = "CoverSlideLayout"
        Me.CoverSlideLayout.SelectedCustomLayoutName = Nothing
        Me.CoverSlideLayout.SelectedSlideMasterDesignName = Nothing
        Me.CoverSlideLayout.Size = New System.Drawing.Size(104, 105)
        Me.CoverSlideLayout.TabIndex = 13
        '
        'FormattedLabel2
        '
        Me.FormattedLabel2.AutoSize = True
        Me.FormattedLabel2.Font = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormattedLabel2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormattedLabel2.Location = New System.Drawing.Point(3, 144)
        Me.FormattedLabel2.Name = "FormattedLabel2"
        Me.FormattedLabel2.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.FormattedLabel2.Size = New System.Drawing.Size(101, 39)
        Me.FormattedLabel2.Style = FormattedLabel.LabelStyle.H2
        Me.FormattedLabel2.TabIndex = 32
        Me.FormattedLabel2.Text = "Divider Slides"
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(229, 23)
        Me.Label9.Margin = New System.Windows.Forms.Padding(3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(69, 13)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Slide Layout"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(335, 26)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(74, 13)
        Me.Label24.TabIndex = 22
        Me.Label24.Text = "Agenda Style"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(459, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(75, 13)
        Me.Label16.TabIndex = 15
        Me.Label16.Text = "Primary Color"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(589, 170)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "Secondary Color"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(459, 170)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(75, 13)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "Primary Color"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(335, 170)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 13)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "Agenda Style"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(229, 167)
        Me.Label7.Margin = New System.Windows.Forms.Padding(3)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Slide Layout"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FormattedLabel1
        '
        Me.FormattedLabel1.AutoSize = True
        Me.FormattedLabel1.Font = New System.Drawing.Font("Segoe UI", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormattedLabel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(112, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FormattedLabel1.Location = New System.Drawing.Point(3, 0)
        Me.FormattedLabel1.Name = "FormattedLabel1"
        Me.FormattedLabel1.Padding = New System.Windows.Forms.Padding(0, 20, 0, 0)
        Me.FormattedLabel1.Size = New System.Drawing.Size(86, 39)
        Me.FormattedLabel1.Style = FormattedLabel.LabelStyle.H2
        Me.FormattedLabel1.TabIndex = 31
        Me.FormattedLabel1.Text = "Cover Slide"
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(589, 26)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Secondary Color"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlowLayoutPanel8
        '
        Me.FlowLayoutPanel8.AutoSize = True
        Me.FlowLayoutPanel8.Controls.Add(Me.ColorFontSecondaryCover)
        Me.FlowLayoutPanel8.Controls.Add(Me.ColorFillSecondaryCover)
        Me.FlowLayoutPanel8.Location = New System.Drawing.Point(566, 39)
        Me.FlowLayoutPanel8.Margin = New System.Windows.Forms.Padding(0)
        Me.FlowLayoutPanel8.Name = "FlowLayoutPanel8"
        Me.FlowLayoutPanel8.Size = New System.Drawing.Size(138, 56)
        Me.FlowLayoutPanel8.TabIndex = 28
        '
        'ColorFontSecondaryCover
        '
        Me.ColorFontSecondaryCover.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFontSecondaryCover.AutoSize = True
        Me.ColorFontSecondaryCover.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFontSecondaryCover.Image = CType(resources.GetObject("ColorFontSecondaryCover.Image"), System.Drawing.Image)
        Me.ColorFontSecondaryCover.Location = New System.Drawing.Point(7, 3)
        Me.ColorFontSecondaryCover.Margin = New System.Windows.Forms.Padding(7, 3, 3, 3)
        Me.ColorFontSecondaryCover.Name = "ColorFontSecondaryCover"
        Me.ColorFontSecondaryCover.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFontSecondaryCover.ShowText = True
        Me.ColorFontSecondaryCover.Size = New System.Drawing.Size(61, 50)
        Me.ColorFontSecondaryCover.Style = ColorPickerButton.ColorType.Font
        Me.ColorFontSecondaryCover.TabIndex = 14
        Me.ColorFontSecondaryCover.Text = "Font"
        Me.ColorFontSecondaryCover.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFontSecondaryCover.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ColorFillSecondaryCover
        '
        Me.ColorFillSecondaryCover.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ColorFillSecondaryCover.AutoSize = True
        Me.ColorFillSecondaryCover.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ColorFillSecondaryCover.Image = CType(resources.GetObject("ColorFillSecondaryCover.Image"), System.Drawing.Image)
        Me.ColorFillSecondaryCover.Location = New System.Drawing.Point(74, 3)
        Me.ColorFillSecondaryCover.Name = "ColorFillSecondaryCover"
        Me.ColorFillSecondaryCover.Padding = New System.Windows.Forms.Padding(8, 3, 3, 3)
        Me.ColorFillSecondaryCover.ShowText = True
        Me.ColorFillSecondaryCover.Size = New System.Drawing.Size(61, 50)
        Me.ColorFillSecondaryCover.TabIndex = 19
        Me.ColorFillSecondaryCover.Text = " Fill"
        Me.ColorFillSecondaryCover.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.ColorFillSecondaryCover.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'PanelTabs
        '
        Me.PanelTabs.AutoSize = True
        Me.PanelTabs.Controls.Add(Me.lblStep2)
        Me.PanelTabs.Controls.Add(Me.lblStep1)
        Me.PanelTabs.Controls.Add(Me.Underline)
        Me.PanelTabs.Location = New System.Drawing.Point(3, 3)
        Me.PanelTabs.Name = "PanelTabs"
        Me.PanelTabs.Size = New System.Drawing.Size(699, 30)
        Me.PanelTabs.TabIndex = 1
        '
        'lblStep2
        '
        Me.lblStep2.AutoSize = True
        Me.lblStep2.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblStep2.Location = New System.Drawing.Point(188, 8)
        Me.lblStep2.Margin = New System.Windows.Forms.Padding(3, 0, 33, 0)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.Size = New System.Drawing.Size(135, 20)
        Me.lblStep2.TabIndex = 13
        Me.lblStep2.Tag = "2"
        Me.lblStep2.Text = "2. Format Agenda"
        '
        'lblStep1
        '
        Me.lblStep1.AutoSize = True
        Me.lblStep1.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep1.ForeColor = System.Drawing.SystemColors.ScrollBar
        Me.lblStep1.Location = New System.Drawing.Point(15, 8)
        Me.lblStep1.Margin = New System.Windows.Forms.Padding(3, 0, 33, 0)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.Size = New System.Drawing.Size(155, 20)
        Me.lblStep1.TabIndex = 14
        Me.lblStep1.Tag = "1"
        Me.lblStep1.Text = "1. Edit Agenda Items"
        '
        'Underline
        '
        Me.Underline.BorderColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Underline.Location = New System.Drawing.Point(596, 27)
        Me.Underline.Name = "Underline"
        Me.Underline.Size = New System.Drawing.Size(100, 3)
        Me.Underline.TabIndex = 15
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel3.Controls.Add(Me.btnCancel)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnCreateAgenda)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnUpdateAgenda)
        Me.FlowLayoutPanel3.Controls.Add(Me.BtnNext)
        Me.FlowLayoutPanel3.Controls.Add(Me.BtnPrev)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnSaveSettings)
        Me.FlowLayoutPanel3.Controls.Add(Me.btnImportData)
        Me.FlowLayoutPanel3.Controls.Add(Me.linkLearnMore)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.RightToLeft
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(3, 394)
        Me.FlowLayoutPanel3.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(918, 31)
        Me.FlowLayoutPanel3.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.AutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(838, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.btnCancel.Size = New System.Drawing.Size(77, 25)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnUpdateAgenda
        '
        Me.btnUpdateAgenda.AutoSize = True
        Me.btnUpdateAgenda.Location = New System.Drawing.Point(672, 3)
        Me.btnUpdateAgenda.Name = "btnUpdateAgenda"
        Me.btnUpdateAgenda.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.btnUpdateAgenda.Size = New System.Drawing.Size(77, 25)
        Me.btnUpdateAgenda.TabIndex = 1
        Me.btnUpdateAgenda.Text = "&Update"
        Me.btnUpdateAgenda.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Location = New System.Drawing.Point(589, 3)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(77, 25)
        Me.BtnNext.TabIndex = 8
        Me.BtnNext.Text = "Next >>"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'BtnPrev
        '
        Me.BtnPrev.Location = New System.Drawing.Point(506, 3)
        Me.BtnPrev.Name = "BtnPrev"
        Me.BtnPrev.Size = New System.Drawing.Size(77, 25)
        Me.BtnPrev.TabIndex = 8
        Me.BtnPrev.Text = "<< Prev"
        Me.BtnPrev.UseVisualStyleBackColor = True
        '
        'btnSaveSettings
        '
        Me.btnSaveSettings.AutoSize = True
        Me.btnSaveSettings.Location = New System.Drawing.Point(331, 3)
        Me.btnSaveSettings.Margin = New System.Windows.Forms.Padding(3, 3, 53, 3)
        Me.btnSaveSettings.Name = "btnSaveSettings"
        Me.btnSaveSettings.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.btnSaveSettings.Size = New System.Drawing.Size(119, 25)
        Me.btnSaveSettings.TabIndex = 6
        Me.btnSaveSettings.Text = "&Save Settings ..."
        Me.btnSaveSettings.UseVisualStyleBackColor = True
        '
        'btnImportData
        '
        Me.btnImportData.AutoSize = True
        Me.btnImportData.Location = New System.Drawing.Point(176, 3)
        Me.btnImportData.Name = "btnImportData"
        Me.btnImportData.Size = New System.Drawing.Size(149, 25)
        Me.btnImportData.TabIndex = 7
        Me.btnImportData.Text = "&Import Agenda Items ..."
        Me.btnImportData.UseVisualStyleBackColor = True
        '
        'AgendaControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.MinimumSize = New System.Drawing.Size(400, 350)
        Me.Name = "AgendaControl"
        Me.Size = New System.Drawing.Size(921, 428)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.nudStartLevel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Page1EditAgenda.ResumeLayout(False)
        Me.AgendaSetupTable.ResumeLayout(False)
        Me.AgendaSetupTable.PerformLayout()
        Me.TableLayoutPanel4.ResumeLayout(False)
        Me.TableLayoutPanel4.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.ContextMenuAgendaActions.ResumeLayout(False)
        Me.HeadingPanel.ResumeLayout(False)
        Me.HeadingPanel.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel2.PerformLayout()
        Me.FlowLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel5.PerformLayout()
        Me.TimeslotOptions.ResumeLayout(False)
        Me.TimeslotOptions.PerformLayout()
        Me.FlowLayoutPanel11.ResumeLayout(False)
        Me.FlowLayoutPanel11.PerformLayout()
        Me.TableLayoutPanel5.ResumeLayout(False)
        Me.FlowLayoutPanel6.ResumeLayout(False)
        Me.FlowLayoutPanel6.PerformLayout()
        Me.Page5.ResumeLayout(False)
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel12.ResumeLayout(False)
        Me.FlowLayoutPanel12.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.PageLayoutPanel.ResumeLayout(False)
        Me.PageLayoutPanel.PerformLayout()
        Me.Page2CoverSlide.ResumeLayout(False)
        Me.Page2CoverSlide.PerformLayout()
        Me.ColorLayoutPanel.ResumeLayout(False)
        Me.ColorLayoutPanel.PerformLayout()
        Me.FlowLayoutPanel9.ResumeLayout(False)
        Me.FlowLayoutPanel9.PerformLayout()
        Me.FlowLayoutPanel10.ResumeLayout(False)
        Me.FlowLayoutPanel10.PerformLayout()
        Me.FlowLayoutPanel15.ResumeLayout(False)
        Me.FlowLayoutPanel15.PerformLayout()
        Me.FlowLayoutPanel14.ResumeLayout(False)
        Me.FlowLayoutPanel14.PerformLayout()
        Me.FlowLayoutPanel7.ResumeLayout(False)
        Me.FlowLayoutPanel7.PerformLayout()
        Me.FlowLayoutPanel8.ResumeLayout(False)
        Me.FlowLayoutPanel8.PerformLayout()
        Me.PanelTabs.ResumeLayout(False)
        Me.PanelTabs.PerformLayout()
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
