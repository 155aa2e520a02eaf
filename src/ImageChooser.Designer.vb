<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageChooser
    Inherits QuaveVan.Common.DefaultDialog

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageChooser))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.ShapeNameLabel = New System.Windows.Forms.Label()
        Me.Description = New System.Windows.Forms.TextBox()
        Me.buttonFullPage = New System.Windows.Forms.RadioButton()
        Me.buttonShapeOnly = New System.Windows.Forms.RadioButton()
        Me.OK = New System.Windows.Forms.Button()
        Me.Cancel = New System.Windows.Forms.Button()
        Me.Image3 = New System.Windows.Forms.PictureBox()
        Me.buttonQuarter = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.buttonWhole = New System.Windows.Forms.RadioButton()
        Me.Image4 = New System.Windows.Forms.PictureBox()
        Me.gbSaveShapes = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblComment = New System.Windows.Forms.Label()
        Me.gbWholeSlide = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbBulkImportSameSettings = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RbMetadata = New System.Windows.Forms.RadioButton()
        Me.rbSelectedShapes = New System.Windows.Forms.RadioButton()
        Me.RbNotesField = New System.Windows.Forms.RadioButton()
        Me.RbSlideTitle = New System.Windows.Forms.RadioButton()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.RbTextOnSlide = New System.Windows.Forms.RadioButton()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel3 = New System.Windows.Forms.FlowLayoutPanel()
        Me.FlowLayoutPanel4 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.linkLearnMore = New System.Windows.Forms.LinkLabel()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbSaveShapes.SuspendLayout()
        Me.gbWholeSlide.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.FlowLayoutPanel3.SuspendLayout()
        Me.FlowLayoutPanel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "shapeTrue_4.gif")
        Me.ImageList1.Images.SetKeyName(1, "shapeFalse_4.gif")
        '
        'Image1
        '
        Me.Image1.BackColor = System.Drawing.Color.White
        Me.Image1.Location = New System.Drawing.Point(12, 124)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(60, 45)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Image1.TabIndex = 1
        Me.Image1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Image1, "Use this image as the icon to show where the shapes are " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "relative to the whole slide" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Image2
        '
        Me.Image2.BackColor = System.Drawing.Color.White
        Me.Image2.Location = New System.Drawing.Point(88, 124)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(60, 45)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Image2.TabIndex = 1
        Me.Image2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Image2, "Use this image as the icon to show the selected shape(s) without " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "whitespace aroun" &
        "d it" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'ShapeNameLabel
        '
        Me.ShapeNameLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ShapeNameLabel.AutoSize = True
        Me.ShapeNameLabel.Location = New System.Drawing.Point(19, 10)
        Me.ShapeNameLabel.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.ShapeNameLabel.Name = "ShapeNameLabel"
        Me.ShapeNameLabel.Size = New System.Drawing.Size(64, 13)
        Me.ShapeNameLabel.TabIndex = 3
        Me.ShapeNameLabel.Text = "Item Name:"
        Me.ToolTip1.SetToolTip(Me.ShapeNameLabel, resources.GetString("ShapeNameLabel.ToolTip"))
        '
        'Description
        '
        Me.Description.Location = New System.Drawing.Point(3, 3)
        Me.Description.Name = "Description"
        Me.Description.Size = New System.Drawing.Size(511, 22)
        Me.Description.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.Description, resources.GetString("Description.ToolTip"))
        '
        'buttonFullPage
        '
        Me.buttonFullPage.AutoSize = True
        Me.buttonFullPage.Checked = True
        Me.buttonFullPage.Location = New System.Drawing.Point(12, 175)
        Me.buttonFullPage.Name = "buttonFullPage"
        Me.buttonFullPage.Size = New System.Drawing.Size(50, 17)
        Me.buttonFullPage.TabIndex = 0
        Me.buttonFullPage.TabStop = True
        Me.buttonFullPage.Text = "Slide"
        Me.ToolTip1.SetToolTip(Me.buttonFullPage, "Use this image as the icon to show where the shapes are " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "relative to the whole slide" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.buttonFullPage.UseVisualStyleBackColor = True
        '
        'buttonShapeOnly
        '
        Me.buttonShapeOnly.AutoSize = True
        Me.buttonShapeOnly.Location = New System.Drawing.Point(88, 175)
        Me.buttonShapeOnly.Name = "buttonShapeOnly"
        Me.buttonShapeOnly.Size = New System.Drawing.Size(57, 17)
        Me.buttonShapeOnly.TabIndex = 1
        Me.buttonShapeOnly.Text = "Shape"
        Me.ToolTip1.SetToolTip(Me.buttonShapeOnly, "Use this image as the icon to show the selected shape(s) without " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "whitespace around i" &
        "t" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.buttonShapeOnly.UseVisualStyleBackColor = True
        '
        'OK
        '
        Me.OK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK.Location = New System.Drawing.Point(486, 369)
        Me.OK.Name = "OK"
        Me.OK.Size = New System.Drawing.Size(75, 23)
        Me.OK.TabIndex = 2
        Me.OK.Text = "OK"
        Me.OK.UseVisualStyleBackColor = True
        '
        'Cancel
        '
        Me.Cancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel.Location = New System.Drawing.Point(567, 369)
        Me.Cancel.Name = "Cancel"
        Me.Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Cancel.TabIndex = 3
        Me.Cancel.Text = "Cancel"
        Me.Cancel.UseVisualStyleBackColor = True
        '
        'Image3
        '
        Me.Image3.BackColor = System.Drawing.Color.White
        Me.Image3.Location = New System.Drawing.Point(164, 124)
        Me.Image3.Name = "Image3"
        Me.Image3.Size = New System.Drawing.Size(60, 45)
        Me.Image3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Image3.TabIndex = 1
        Me.Image3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Image3, "Use this image as the icon to show about a third of the full shape" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'buttonQuarter
        '
        Me.buttonQuarter.AutoSize = True
        Me.buttonQuarter.Location = New System.Drawing.Point(164, 175)
        Me.buttonQuarter.Name = "buttonQuarter"
        Me.buttonQuarter.Size = New System.Drawing.Size(54, 17)
        Me.buttonQuarter.TabIndex = 2
        Me.buttonQuarter.Text = "Zoom"
        Me.ToolTip1.SetToolTip(Me.buttonQuarter, "Use this image as the icon to show about a third of the full shape" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.buttonQuarter.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(210, 26)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Select how shape should appear when " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "searching the library" & Global.Microsoft.VisualBasic.ChrW(8203) & ":"
        '
        'buttonWhole
        '
        Me.buttonWhole.AutoSize = True
        Me.buttonWhole.Location = New System.Drawing.Point(16, 175)
        Me.buttonWhole.Name = "buttonWhole"
        Me.buttonWhole.Size = New System.Drawing.Size(87, 17)
        Me.buttonWhole.TabIndex = 0
        Me.buttonWhole.Text = "Whole Slide"
        Me.ToolTip1.SetToolTip(Me.buttonWhole, "Use this image as the icon to show the full slide")
        Me.buttonWhole.UseVisualStyleBackColor = True
        '
        'Image4
        '
        Me.Image4.BackColor = System.Drawing.Color.White
        Me.Image4.Location = New System.Drawing.Point(16, 124)
        Me.Image4.Name = "Image4"
        Me.Image4.Size = New System.Drawing.Size(60, 45)
        Me.Image4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Image4.TabIndex = 1
        Me.Image4.TabStop = False
        Me.ToolTip1.SetToolTip(Me.Image4, "Use this image as the icon to show the full slide" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'gbSaveShapes
        '
        Me.gbSaveShapes.Controls.Add(Me.Label3)
        Me.gbSaveShapes.Controls.Add(Me.Image3)
        Me.gbSaveShapes.Controls.Add(Me.Image1)
        Me.gbSaveShapes.Controls.Add(Me.Image2)
        Me.gbSaveShapes.Controls.Add(Me.buttonQuarter)
        Me.gbSaveShapes.Controls.Add(Me.buttonFullPage)
        Me.gbSaveShapes.Controls.Add(Me.Label2)
        Me.gbSaveShapes.Controls.Add(Me.buttonShapeOnly)
        Me.gbSaveShapes.Location = New System.Drawing.Point(3, 3)
        Me.gbSaveShapes.Name = "gbSaveShapes"
        Me.gbSaveShapes.Size = New System.Drawing.Size(247, 197)
        Me.gbSaveShapes.TabIndex = 1
        Me.gbSaveShapes.TabStop = False
        Me.gbSaveShapes.Text = "Save to Slide Library as shape(s)" & Global.Microsoft.VisualBasic.ChrW(8203)
        Me.ToolTip1.SetToolTip(Me.gbSaveShapes, "Saves all shapes, but not the title, of the slide. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you also want the title, save as" &
        " Whole Slide")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(225, 52)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "When you select your saved shape(s) from " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the Slide Library it will add the s" &
    "elected " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "shape(s) to an existing slide in your " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "presentation" & Global.Microsoft.VisualBasic.ChrW(8203)
        '
        'lblComment
        '
        Me.lblComment.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblComment.AutoSize = True
        Me.lblComment.Location = New System.Drawing.Point(102, 371)
        Me.lblComment.Name = "lblComment"
        Me.lblComment.Size = New System.Drawing.Size(56, 13)
        Me.lblComment.TabIndex = 12
        Me.lblComment.Text = "Comment"
        '
        'gbWholeSlide
        '
        Me.gbWholeSlide.Controls.Add(Me.Label4)
        Me.gbWholeSlide.Controls.Add(Me.Image4)
        Me.gbWholeSlide.Controls.Add(Me.buttonWhole)
        Me.gbWholeSlide.Location = New System.Drawing.Point(256, 3)
        Me.gbWholeSlide.Name = "gbWholeSlide"
        Me.gbWholeSlide.Size = New System.Drawing.Size(247, 197)
        Me.gbWholeSlide.TabIndex = 2
        Me.gbWholeSlide.TabStop = False
        Me.gbWholeSlide.Text = "Save to Slide Library as a slide" & Global.Microsoft.VisualBasic.ChrW(8203)
        Me.ToolTip1.SetToolTip(Me.gbWholeSlide, "Saves all shapes and titles with the slide")
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(218, 78)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = resources.GetString("Label4.Text")
        '
        'cbBulkImportSameSettings
        '
        Me.cbBulkImportSameSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbBulkImportSameSettings.AutoSize = True
        Me.cbBulkImportSameSettings.Location = New System.Drawing.Point(117, 370)
        Me.cbBulkImportSameSettings.Name = "cbBulkImportSameSettings"
        Me.cbBulkImportSameSettings.Size = New System.Drawing.Size(279, 17)
        Me.cbBulkImportSameSettings.TabIndex = 1
        Me.cbBulkImportSameSettings.Text = "Bulk import remaining slides using these settings"
        Me.ToolTip1.SetToolTip(Me.cbBulkImportSameSettings, resources.GetString("cbBulkImportSameSettings.ToolTip"))
        Me.cbBulkImportSameSettings.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 30000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(610, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 21
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 12.0!)
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(19, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(224, 21)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Add to Shape and Slide Library"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 86)
        Me.Label5.Margin = New System.Windows.Forms.Padding(3, 10, 3, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Library Action:"
        '
        'RbMetadata
        '
        Me.RbMetadata.AutoSize = True
        Me.RbMetadata.Location = New System.Drawing.Point(3, 3)
        Me.RbMetadata.Name = "RbMetadata"
        Me.RbMetadata.Size = New System.Drawing.Size(103, 17)
        Me.RbMetadata.TabIndex = 0
        Me.RbMetadata.TabStop = True
        Me.RbMetadata.Text = "Existing library "
        Me.RbMetadata.UseVisualStyleBackColor = True
        '
        'rbSelectedShapes
        '
        Me.rbSelectedShapes.AutoSize = True
        Me.rbSelectedShapes.Location = New System.Drawing.Point(112, 3)
        Me.rbSelectedShapes.Name = "rbSelectedShapes"
        Me.rbSelectedShapes.Size = New System.Drawing.Size(57, 17)
        Me.rbSelectedShapes.TabIndex = 1
        Me.rbSelectedShapes.TabStop = True
        Me.rbSelectedShapes.Text = "Shape"
        Me.rbSelectedShapes.UseVisualStyleBackColor = True
        '
        'RbNotesField
        '
        Me.RbNotesField.AutoSize = True
        Me.RbNotesField.Location = New System.Drawing.Point(175, 3)
        Me.RbNotesField.Name = "RbNotesField"
        Me.RbNotesField.Size = New System.Drawing.Size(55, 17)
        Me.RbNotesField.TabIndex = 2
        Me.RbNotesField.TabStop = True
        Me.RbNotesField.Text = "Notes"
        Me.RbNotesField.UseVisualStyleBackColor = True
        '
        'RbSlideTitle
        '
        Me.RbSlideTitle.AutoSize = True
        Me.RbSlideTitle.Location = New System.Drawing.Point(236, 3)
        Me.RbSlideTitle.Name = "RbSlideTitle"
        Me.RbSlideTitle.Size = New System.Drawing.Size(47, 17)
        Me.RbSlideTitle.TabIndex = 3
        Me.RbSlideTitle.TabStop = True
        Me.RbSlideTitle.Text = "Title"
        Me.RbSlideTitle.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoSize = True
        Me.FlowLayoutPanel1.Controls.Add(Me.RbMetadata)
        Me.FlowLayoutPanel1.Controls.Add(Me.rbSelectedShapes)
        Me.FlowLayoutPanel1.Controls.Add(Me.RbNotesField)
        Me.FlowLayoutPanel1.Controls.Add(Me.RbSlideTitle)
        Me.FlowLayoutPanel1.Controls.Add(Me.RbTextOnSlide)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(10, 13)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(364, 23)
        Me.FlowLayoutPanel1.TabIndex = 25
        '
        'RbTextOnSlide
        '
        Me.RbTextOnSlide.AutoSize = True
        Me.RbTextOnSlide.Location = New System.Drawing.Point(289, 3)
        Me.RbTextOnSlide.Name = "RbTextOnSlide"
        Me.RbTextOnSlide.Size = New System.Drawing.Size(72, 17)
        Me.RbTextOnSlide.TabIndex = 4
        Me.RbTextOnSlide.TabStop = True
        Me.RbTextOnSlide.Text = "Slide text"
        Me.RbTextOnSlide.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.ShapeNameLabel, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.FlowLayoutPanel3, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 61)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(635, 290)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.gbSaveShapes)
        Me.FlowLayoutPanel2.Controls.Add(Me.gbWholeSlide)
        Me.FlowLayoutPanel2.Location = New System.Drawing.Point(89, 79)
        Me.FlowLayoutPanel2.MinimumSize = New System.Drawing.Size(250, 200)
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        Me.FlowLayoutPanel2.Size = New System.Drawing.Size(543, 208)
        Me.FlowLayoutPanel2.TabIndex = 25
        '
        'FlowLayoutPanel3
        '
        Me.FlowLayoutPanel3.AutoSize = True
        Me.FlowLayoutPanel3.Controls.Add(Me.Description)
        Me.FlowLayoutPanel3.Controls.Add(Me.FlowLayoutPanel4)
        Me.FlowLayoutPanel3.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel3.Location = New System.Drawing.Point(89, 3)
        Me.FlowLayoutPanel3.Name = "FlowLayoutPanel3"
        Me.FlowLayoutPanel3.Size = New System.Drawing.Size(517, 70)
        Me.FlowLayoutPanel3.TabIndex = 26
        '
        'FlowLayoutPanel4
        '
        Me.FlowLayoutPanel4.AutoSize = True
        Me.FlowLayoutPanel4.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel4.Controls.Add(Me.Label7)
        Me.FlowLayoutPanel4.Controls.Add(Me.FlowLayoutPanel1)
        Me.FlowLayoutPanel4.Location = New System.Drawing.Point(3, 31)
        Me.FlowLayoutPanel4.Name = "FlowLayoutPanel4"
        Me.FlowLayoutPanel4.Size = New System.Drawing.Size(476, 36)
        Me.FlowLayoutPanel4.TabIndex = 29
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(470, 13)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Enter a name for your shape/ slide, or click below to use the slide title, notes " &
    "or shape text"
        '
        'linkLearnMore
        '
        Me.linkLearnMore.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.linkLearnMore.AutoSize = True
        Me.linkLearnMore.Location = New System.Drawing.Point(9, 371)
        Me.linkLearnMore.Margin = New System.Windows.Forms.Padding(3, 0, 103, 8)
        Me.linkLearnMore.Name = "linkLearnMore"
        Me.linkLearnMore.Size = New System.Drawing.Size(76, 13)
        Me.linkLearnMore.TabIndex = 23
        Me.linkLearnMore.TabStop = True
        Me.linkLearnMore.Text = "Learn more ..."
        '
        'ImageChooser
        '
        Me.AcceptButton = Me.OK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(654, 400)
        Me.Controls.Add(Me.linkLearnMore)
        Me.Controls.Add(Me.cbBulkImportSameSettings)
        Me.Controls.Add(Me.Cancel)
        Me.Controls.Add(Me.lblComment)
        Me.Controls.Add(Me.OK)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(849, 636)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(670, 400)
        Me.Name = "ImageChooser"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Shape or Slide item details"
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Image4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbSaveShapes.ResumeLayout(False)
        Me.gbSaveShapes.PerformLayout()
        Me.gbWholeSlide.ResumeLayout(False)
        Me.gbWholeSlide.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.FlowLayoutPanel3.ResumeLayout(False)
        Me.FlowLayoutPanel3.PerformLayout()
        Me.FlowLayoutPanel4.ResumeLayout(False)
        Me.FlowLayoutPanel4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Image1 As System.Windows.Forms.PictureBox
    Friend WithEvents Image2 As System.Windows.Forms.PictureBox
    Friend WithEvents ShapeNameLabel As System.Windows.Forms.Label
    Friend WithEvents Description As System.Windows.Forms.TextBox
    Friend WithEvents buttonFullPage As System.Windows.Forms.RadioButton
    Friend WithEvents buttonShapeOnly As System.Windows.Forms.RadioButton
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button
    Friend WithEvents Image3 As System.Windows.Forms.PictureBox
    Friend WithEvents buttonQuarter As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents buttonWhole As System.Windows.Forms.RadioButton
    Friend WithEvents Image4 As System.Windows.Forms.PictureBox
    Friend WithEvents gbSaveShapes As System.Windows.Forms.GroupBox
    Friend WithEvents gbWholeSlide As System.Windows.Forms.GroupBox
    Friend WithEvents lblComment As System.Windows.Forms.Label
    Friend WithEvents cbBulkImportSameSettings As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As Label
    Friend WithEvents RbMetadata As RadioButton
    Friend WithEvents rbSelectedShapes As RadioButton
    Friend WithEvents RbNotesField As RadioButton
    Friend WithEvents RbSlideTitle As RadioButton
    Friend WithEvents FlowLayoutPanel1 As FlowLayoutPanel
    Friend WithEvents RbTextOnSlide As RadioButton
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents FlowLayoutPanel2 As FlowLayoutPanel
    Friend WithEvents FlowLayoutPanel3 As FlowLayoutPanel
    Friend WithEvents linkLearnMore As LinkLabel
    Friend WithEvents Label7 As Label
    Friend WithEvents FlowLayoutPanel4 As FlowLayoutPanel
End Class
