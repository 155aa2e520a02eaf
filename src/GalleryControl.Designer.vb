Partial Class GalleryControl
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Shapes", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Slides", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Personal Shapes", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Personal Slides", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup5 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Corporate Shapes", System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup6 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup("Corporate Slides", System.Windows.Forms.HorizontalAlignment.Left)
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GalleryControl))
        Me.ShapeGallery = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.RightClickContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPasteSourceFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPin = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.copyToCorporate = New System.Windows.Forms.ToolStripMenuItem()
        Me.moveToCorporate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.IconSizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SmallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtraLargeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BtnSaveShape = New System.Windows.Forms.Button()
        Me.tbSearch = New System.Windows.Forms.ComboBox()
        Me.ManageShapes = New System.Windows.Forms.Button()
        Me.lblFilter = New System.Windows.Forms.Label()
        Me.btFavouriteSort = New System.Windows.Forms.Button()
        Me.btOldestSort = New System.Windows.Forms.Button()
        Me.cbShapes = New System.Windows.Forms.CheckBox()
        Me.ddLayout = New System.Windows.Forms.ComboBox()
        Me.lblGallery = New System.Windows.Forms.Label()
        Me.cbPersonal = New System.Windows.Forms.CheckBox()
        Me.cbCorporate = New System.Windows.Forms.CheckBox()
        Me.ddCorpShapes = New System.Windows.Forms.ComboBox()
        Me.BtnSelectGallery = New System.Windows.Forms.Button()
        Me.cbUseSourceFormatting = New System.Windows.Forms.CheckBox()
        Me.BtnDownloadValviLorGalleries = New System.Windows.Forms.Button()
        Me.cbSlides = New System.Windows.Forms.CheckBox()
        Me.pbX = New System.Windows.Forms.PictureBox()
        Me.pbNotification = New System.Windows.Forms.PictureBox()
        Me.BackgroundWorkerCheckGalleryUpdates = New System.ComponentModel.BackgroundWorker()
        Me.ChkIconsOnly = New System.Windows.Forms.CheckBox()
        Me.SelectLibraryFlowPanel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.RightClickContextMenu.SuspendLayout()
        CType(Me.pbX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SelectLibraryFlowPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ShapeGallery
        '
        Me.ShapeGallery.AccessibleName = ""
        Me.ShapeGallery.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.ShapeGallery.AllowDrop = True
        Me.ShapeGallery.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.ShapeGallery.ContextMenuStrip = Me.RightClickContextMenu
        ListViewGroup1.Header = "Shapes"
        ListViewGroup1.Name = "Shapes"
        ListViewGroup2.Header = "Slides"
        ListViewGroup2.Name = "Slides"
        ListViewGroup3.Header = "Personal Shapes"
        ListViewGroup3.Name = "Personal Shapes"
        ListViewGroup4.Header = "Personal Slides"
        ListViewGroup4.Name = "Personal Slides"
        ListViewGroup5.Header = "Corporate Shapes"
        ListViewGroup5.Name = "Corporate Shapes"
        ListViewGroup6.Header = "Corporate Slides"
        ListViewGroup6.Name = "Corporate Slides"
        Me.ShapeGallery.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4, ListViewGroup5, ListViewGroup6})
        Me.ShapeGallery.HideSelection = False
        Me.ShapeGallery.LargeImageList = Me.ImageList1
        Me.ShapeGallery.Location = New System.Drawing.Point(0, 30)
        Me.ShapeGallery.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.ShapeGallery.MultiSelect = False
        Me.ShapeGallery.Name = "ShapeGallery"
        Me.ShapeGallery.ShowItemToolTips = True
        Me.ShapeGallery.Size = New System.Drawing.Size(228, 465)
        Me.ShapeGallery.SmallImageList = Me.ImageList1
        Me.ShapeGallery.TabIndex = 1
        Me.ShapeGallery.TileSize = New System.Drawing.Size(maxGallerySearchHistoryInMemory, 80)
        Me.ShapeGallery.UseCompatibleStateImageBehavior = False
        Me.ShapeGallery.VirtualMode = True
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Shape Gallery"
        Me.ColumnHeader1.Width = maxGallerySearchHistoryInMemory
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ColumnHeaderxx"
        '
        'RightClickContextMenu
        '
        Me.RightClickContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPaste, Me.MenuPasteSourceFormat, Me.MenuPin, Me.MenuRename, Me.MenuDelete, Me.Separator1, Me.copyToCorporate, Me.moveToCorporate, Me.ToolStripSeparator1, Me.IconSizeToolStripMenuItem})
        Me.RightClickContextMenu.Name = "ContextMenuStrip1"
        Me.RightClickContextMenu.Size = New System.Drawing.Size(239, 192)
        Me.RightClickContextMenu.Text = "textttext"
        '
        'MenuPaste
        '
        Me.MenuPaste.Name = "MenuPaste"
        Me.MenuPaste.Size = New System.Drawing.Size(238, 22)
        Me.MenuPaste.Text = "Paste using Destination Format"
        '
        'MenuPasteSourceFormat
        '
        Me.MenuPasteSourceFormat.Name = "MenuPasteSourceFormat"
        Me.MenuPasteSourceFormat.Size = New System.Drawing.Size(238, 22)
        Me.MenuPasteSourceFormat.Text = "Paste using Source Format"
        '
        'MenuPin
        '
        Me.MenuPin.Name = "MenuPin"
        Me.MenuPin.Size = New System.Drawing.Size(238, 22)
        Me.MenuPin.Text = "Pin"
        Me.MenuPin.Visible = False
        '
        'MenuRename
        '
        Me.MenuRename.Name = "MenuRename"
        Me.MenuRename.Size = New System.Drawing.Size(238, 22)
        Me.MenuRename.Text = "Rename"
        Me.MenuRename.ToolTipText = "Rename a Personal Library Shape or Slide." & vbCrLf & "Note that only items in Personal Gallery can " & vbCrLf & "be renamed, to avoid any conflicts when " & vbCrLf & "galleries are sync'ed" & vbCrLf
        '
        'MenuDelete
        '
        Me.MenuDelete.Name = "MenuDelete"
        Me.MenuDelete.Size = New System.Drawing.Size(238, 22)
        Me.MenuDelete.Text = "Delete"
        Me.MenuDelete.ToolTipText = "Delete a Personal Library Shape or Slide." & vbCrLf & "Note that only items in Personal Gallery can " & vbCrLf & "be renamed, to avoid any conflicts when " & vbCrLf & "galleries are sync'ed" & vbCrLf & vbCrLf
        '
        'Separator1
        '
        Me.Separator1.Name = "Separator1"
        Me.Separator1.Size = New System.Drawing.Size(235, 6)
        Me.Separator1.Visible = False
        '
        'copyToCorporate
        '
        Me.copyToCorporate.Name = "copyToCorporate"
        Me.copyToCorporate.Size = New System.Drawing.Size(238, 22)
        Me.copyToCorporate.Tag = "Copy to "
        Me.copyToCorporate.Text = "Copy to Corporate"
        Me.copyToCorporate.Visible = False
        '
        'moveToCorporate
        '
        Me.moveToCorporate.Name = "moveToCorporate"
        Me.moveToCorporate.Size = New System.Drawing.Size(238, 22)
        Me.moveToCorporate.Tag = "Move to "
        Me.moveToCorporate.Text = "Move to Corporate"
        Me.moveToCorporate.Visible = False
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(235, 6)
        '
        'IconSizeToolStripMenuItem
        '
        Me.IconSizeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AutoToolStripMenuItem, Me.SmallToolStripMenuItem, Me.MediumToolStripMenuItem, Me.LargeToolStripMenuItem, Me.ExtraLargeToolStripMenuItem})
        Me.IconSizeToolStripMenuItem.Name = "IconSizeToolStripMenuItem"
        Me.IconSizeToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.IconSizeToolStripMenuItem.Text = "Icon Size"
        '
        'AutoToolStripMenuItem
        '
        Me.AutoToolStripMenuItem.Name = "AutoToolStripMenuItem"
        Me.AutoToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.AutoToolStripMenuItem.Text = "Auto"
        '
        'SmallToolStripMenuItem
        '
        Me.SmallToolStripMenuItem.Name = "SmallToolStripMenuItem"
        Me.SmallToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.SmallToolStripMenuItem.Text = "Small"
        '
        'MediumToolStripMenuItem
        '
        Me.MediumToolStripMenuItem.Name = "MediumToolStripMenuItem"
        Me.MediumToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.MediumToolStripMenuItem.Text = "Medium"
        '
        'LargeToolStripMenuItem
        '
        Me.LargeToolStripMenuItem.Name = "LargeToolStripMenuItem"
        Me.LargeToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.LargeToolStripMenuItem.Text = "Large"
        '
        'ExtraLargeToolStripMenuItem
        '
        Me.ExtraLargeToolStripMenuItem.Name = "ExtraLargeToolStripMenuItem"
        Me.ExtraLargeToolStripMenuItem.Size = New System.Drawing.Size(132, 22)
        Me.ExtraLargeToolStripMenuItem.Text = "Extra Large"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(60, 45)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'BtnSaveShape
        '
        Me.BtnSaveShape.AutoSize = True
        Me.BtnSaveShape.Location = New System.Drawing.Point(3, 594)
        Me.BtnSaveShape.Name = "BtnSaveShape"
        Me.BtnSaveShape.Size = New System.Drawing.Size(83, 23)
        Me.BtnSaveShape.TabIndex = 4
        Me.BtnSaveShape.Text = "Save shape..."
        Me.BtnSaveShape.UseVisualStyleBackColor = False
        '
        'tbSearch
        '
        Me.tbSearch.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.tbSearch.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.tbSearch.Location = New System.Drawing.Point(4, 8)
        Me.tbSearch.MaxLength = 32
        Me.tbSearch.Name = "tbSearch"
        Me.tbSearch.Size = New System.Drawing.Size(172, 21)
        Me.tbSearch.TabIndex = 0
        Me.tbSearch.Tag = "commonfilter"
        '
        'ManageShapes
        '
        Me.ManageShapes.Location = New System.Drawing.Point(273, 594)
        Me.ManageShapes.Name = "ManageShapes"
        Me.ManageShapes.Size = New System.Drawing.Size(117, 23)
        Me.ManageShapes.TabIndex = 8
        Me.ManageShapes.Text = "Manage my shapes..."
        Me.ManageShapes.UseVisualStyleBackColor = True
        Me.ManageShapes.Visible = False
        '
        'lblFilter
        '
        Me.lblFilter.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.lblFilter.AutoEllipsis = True
        Me.lblFilter.BackColor = System.Drawing.SystemColors.Window
        Me.lblFilter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.lblFilter.Font = New System.Drawing.Font("Segoe UI", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilter.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.lblFilter.Location = New System.Drawing.Point(8, 10)
        Me.lblFilter.Name = "lblFilter"
        Me.lblFilter.Size = New System.Drawing.Size(188, 15)
        Me.lblFilter.TabIndex = 11
        Me.lblFilter.Tag = "commonfilter"
        Me.lblFilter.Text = "Filter"
        '
        'btFavouriteSort
        '
        Me.btFavouriteSort.Location = New System.Drawing.Point(342, 0)
        Me.btFavouriteSort.Name = "btFavouriteSort"
        Me.btFavouriteSort.Size = New System.Drawing.Size(40, 23)
        Me.btFavouriteSort.TabIndex = 14
        Me.btFavouriteSort.Text = "Fav"
        Me.btFavouriteSort.UseVisualStyleBackColor = True
        Me.btFavouriteSort.Visible = False
        '
        'btOldestSort
        '
        Me.btOldestSort.Location = New System.Drawing.Point(346, 25)
        Me.btOldestSort.Name = "btOldestSort"
        Me.btOldestSort.Size = New System.Drawing.Size(45, 23)
        Me.btOldestSort.TabIndex = 14
        Me.btOldestSort.Text = "Oldest"
        Me.btOldestSort.UseVisualStyleBackColor = True
        Me.btOldestSort.Visible = False
        '
        'cbShapes
        '
        Me.cbShapes.AutoSize = True
        Me.cbShapes.Checked = True
        Me.cbShapes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbShapes.Location = New System.Drawing.Point(305, 123)
        Me.cbShapes.Name = "cbShapes"
        Me.cbShapes.Size = New System.Drawing.Size(63, 17)
        Me.cbShapes.TabIndex = 1
        Me.cbShapes.Text = "Shapes"
        Me.cbShapes.UseVisualStyleBackColor = True
        Me.cbShapes.Visible = False
        '
        'ddLayout
        '
        Me.ddLayout.FormattingEnabled = True
        Me.ddLayout.Items.AddRange(New Object() {"Large Icons", "Small Icons", "List"})
        Me.ddLayout.Location = New System.Drawing.Point(232, 569)
        Me.ddLayout.Name = "ddLayout"
        Me.ddLayout.Size = New System.Drawing.Size(94, 21)
        Me.ddLayout.TabIndex = 5
        Me.ddLayout.Visible = False
        '
        'lblGallery
        '
        Me.lblGallery.AutoSize = True
        Me.lblGallery.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblGallery.Location = New System.Drawing.Point(304, 75)
        Me.lblGallery.Name = "lblGallery"
        Me.lblGallery.Size = New System.Drawing.Size(44, 13)
        Me.lblGallery.TabIndex = 11
        Me.lblGallery.Text = "Library:"
        Me.lblGallery.Visible = False
        '
        'cbPersonal
        '
        Me.cbPersonal.AutoSize = True
        Me.cbPersonal.Checked = True
        Me.cbPersonal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbPersonal.Location = New System.Drawing.Point(305, 91)
        Me.cbPersonal.Name = "cbPersonal"
        Me.cbPersonal.Size = New System.Drawing.Size(70, 17)
        Me.cbPersonal.TabIndex = 3
        Me.cbPersonal.Text = "Personal"
        Me.cbPersonal.UseVisualStyleBackColor = True
        Me.cbPersonal.Visible = False
        '
        'cbCorporate
        '
        Me.cbCorporate.AutoSize = True
        Me.cbCorporate.Checked = True
        Me.cbCorporate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCorporate.Location = New System.Drawing.Point(305, 55)
        Me.cbCorporate.Name = "cbCorporate"
        Me.cbCorporate.Size = New System.Drawing.Size(78, 17)
        Me.cbCorporate.TabIndex = 4
        Me.cbCorporate.Text = "Corporate"
        Me.cbCorporate.UseVisualStyleBackColor = True
        Me.cbCorporate.Visible = False
        '
        'ddCorpShapes
        '
        Me.ddCorpShapes.DropDownWidth = 300
        Me.ddCorpShapes.FormattingEnabled = True
        Me.ddCorpShapes.Location = New System.Drawing.Point(3, 569)
        Me.ddCorpShapes.Name = "ddCorpShapes"
        Me.ddCorpShapes.Size = New System.Drawing.Size(243, 21)
        Me.ddCorpShapes.TabIndex = 6
        '
        'BtnSelectGallery
        '
        Me.BtnSelectGallery.AutoSize = True
        Me.BtnSelectGallery.Location = New System.Drawing.Point(27, 0)
        Me.BtnSelectGallery.Margin = New System.Windows.Forms.Padding(0, 0, 13, 0)
        Me.BtnSelectGallery.Name = "BtnSelectGallery"
        Me.BtnSelectGallery.Size = New System.Drawing.Size(107, 23)
        Me.BtnSelectGallery.TabIndex = 7
        Me.BtnSelectGallery.Text = "Select libraries ..."
        Me.BtnSelectGallery.UseVisualStyleBackColor = False
        '
        'cbUseSourceFormatting
        '
        Me.cbUseSourceFormatting.AutoSize = True
        Me.cbUseSourceFormatting.Location = New System.Drawing.Point(3, 546)
        Me.cbUseSourceFormatting.Name = "cbUseSourceFormatting"
        Me.cbUseSourceFormatting.Size = New System.Drawing.Size(143, 17)
        Me.cbUseSourceFormatting.TabIndex = 3
        Me.cbUseSourceFormatting.Text = "Use Source Formatting"
        Me.cbUseSourceFormatting.UseVisualStyleBackColor = True
        '
        'BtnDownloadValviLorGalleries
        '
        Me.BtnDownloadValviLorGalleries.AutoSize = True
        Me.BtnDownloadValviLorGalleries.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BtnDownloadValviLorGalleries.BackColor = System.Drawing.Color.LightGreen
        Me.BtnDownloadValviLorGalleries.Location = New System.Drawing.Point(92, 594)
        Me.BtnDownloadValviLorGalleries.Name = "BtnDownloadValviLorGalleries"
        Me.BtnDownloadValviLorGalleries.Size = New System.Drawing.Size(129, 23)
        Me.BtnDownloadValviLorGalleries.TabIndex = 5
        Me.BtnDownloadValviLorGalleries.Text = "Download Libraries ..."
        Me.BtnDownloadValviLorGalleries.UseVisualStyleBackColor = True
        '
        'cbSlides
        '
        Me.cbSlides.AutoSize = True
        Me.cbSlides.Checked = True
        Me.cbSlides.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbSlides.Location = New System.Drawing.Point(305, 146)
        Me.cbSlides.Name = "cbSlides"
        Me.cbSlides.Size = New System.Drawing.Size(56, 17)
        Me.cbSlides.TabIndex = 2
        Me.cbSlides.Text = "Slides"
        Me.cbSlides.UseVisualStyleBackColor = True
        Me.cbSlides.Visible = False
        '
        'pbX
        '
        Me.pbX.AccessibleName = "IGNORE-UI-COLOR-THEME-CHANGE"
        Me.pbX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbX.Image = CType(resources.GetObject("pbX.Image"), System.Drawing.Image)
        Me.pbX.Location = New System.Drawing.Point(155, 10)
        Me.pbX.Name = "pbX"
        Me.pbX.Size = New System.Drawing.Size(15, 15)
        Me.pbX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbX.TabIndex = 22
        Me.pbX.TabStop = False
        Me.pbX.Visible = False
        '
        'pbNotification
        '
        Me.pbNotification.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbNotification.Image = My.Resources.Resources.alert
        Me.pbNotification.Location = New System.Drawing.Point(0, 0)
        Me.pbNotification.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.pbNotification.Name = "pbNotification"
        Me.pbNotification.Size = New System.Drawing.Size(24, 24)
        Me.pbNotification.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbNotification.TabIndex = 23
        Me.pbNotification.TabStop = False
        Me.pbNotification.Visible = False
        '
        'BackgroundWorkerCheckGalleryUpdates
        '
        Me.BackgroundWorkerCheckGalleryUpdates.WorkerReportsProgress = True
        Me.BackgroundWorkerCheckGalleryUpdates.WorkerSupportsCancellation = True
        '
        'ChkIconsOnly
        '
        Me.ChkIconsOnly.AutoSize = True
        Me.ChkIconsOnly.Location = New System.Drawing.Point(150, 3)
        Me.ChkIconsOnly.Margin = New System.Windows.Forms.Padding(3, 3, 0, 3)
        Me.ChkIconsOnly.Name = "ChkIconsOnly"
        Me.ChkIconsOnly.Size = New System.Drawing.Size(78, 17)
        Me.ChkIconsOnly.TabIndex = 24
        Me.ChkIconsOnly.Text = "Icons only"
        Me.ToolTip2.SetToolTip(Me.ChkIconsOnly, "Filter the current Library list to show " & vbCrLf & "only Shapes from Icon Libraries")
        Me.ChkIconsOnly.UseVisualStyleBackColor = True
        '
        'SelectLibraryFlowPanel
        '
        Me.SelectLibraryFlowPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SelectLibraryFlowPanel.Controls.Add(Me.pbNotification)
        Me.SelectLibraryFlowPanel.Controls.Add(Me.BtnSelectGallery)
        Me.SelectLibraryFlowPanel.Controls.Add(Me.ChkIconsOnly)
        Me.SelectLibraryFlowPanel.Controls.Add(Me.ShapeGallery)
        Me.SelectLibraryFlowPanel.Location = New System.Drawing.Point(4, 35)
        Me.SelectLibraryFlowPanel.Name = "SelectLibraryFlowPanel"
        Me.SelectLibraryFlowPanel.Size = New System.Drawing.Size(248, 505)
        Me.SelectLibraryFlowPanel.TabIndex = 25
        '
        'GalleryControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.SelectLibraryFlowPanel)
        Me.Controls.Add(Me.cbUseSourceFormatting)
        Me.Controls.Add(Me.pbX)
        Me.Controls.Add(Me.BtnDownloadValviLorGalleries)
        Me.Controls.Add(Me.ManageShapes)
        Me.Controls.Add(Me.BtnSaveShape)
        Me.Controls.Add(Me.ddCorpShapes)
        Me.Controls.Add(Me.ddLayout)
        Me.Controls.Add(Me.cbShapes)
        Me.Controls.Add(Me.lblFilter)
        Me.Controls.Add(Me.cbSlides)
        Me.Controls.Add(Me.btOldestSort)
        Me.Controls.Add(Me.tbSearch)
        Me.Controls.Add(Me.btFavouriteSort)
        Me.Controls.Add(Me.cbCorporate)
        Me.Controls.Add(Me.cbPersonal)
        Me.Controls.Add(Me.lblGallery)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MinimumSize = New System.Drawing.Size(142, 142)
        Me.Name = "GalleryControl"
        Me.Padding = New System.Windows.Forms.Padding(5)
        Me.Size = New System.Drawing.Size(254, 621)
        Me.RightClickContextMenu.ResumeLayout(False)
        CType(Me.pbX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SelectLibraryFlowPanel.ResumeLayout(False)
        Me.SelectLibraryFlowPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents BtnSaveShape As System.Windows.Forms.Button
    Friend WithEvents RightClickContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuRename As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuPaste As System.Windows.Forms.ToolStripMenuItem
End Class
