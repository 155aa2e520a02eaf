<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChartControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChartControl))
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.WaterfallPanel = New System.Windows.Forms.Panel()
        Me.pbAggregate = New System.Windows.Forms.PictureBox()
        Me.chkAddTotalColumn = New System.Windows.Forms.CheckBox()
        Me.chkLeaderLine = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblGapValue = New System.Windows.Forms.Label()
        Me.lblColGar = New System.Windows.Forms.Label()
        Me.trckBarGap = New System.Windows.Forms.TrackBar()
        Me.FormatPanel = New System.Windows.Forms.Panel()
        Me.cbShowTotals = New System.Windows.Forms.CheckBox()
        Me.AxisPanel = New System.Windows.Forms.Panel()
        Me.pbYminmax = New System.Windows.Forms.PictureBox()
        Me.pbXlabel = New System.Windows.Forms.PictureBox()
        Me.pbYlabel = New System.Windows.Forms.PictureBox()
        Me.pbXlabelFormat = New System.Windows.Forms.PictureBox()
        Me.pbYlabelFormat = New System.Windows.Forms.PictureBox()
        Me.MinY = New System.Windows.Forms.TextBox()
        Me.lblYAxis = New System.Windows.Forms.Label()
        Me.LabelsX = New System.Windows.Forms.CheckBox()
        Me.lblDisplayUnit = New System.Windows.Forms.Label()
        Me.GridlinesX = New System.Windows.Forms.CheckBox()
        Me.GridlinesY = New System.Windows.Forms.CheckBox()
        Me.LabelsY = New System.Windows.Forms.CheckBox()
        Me.AxisLabelX = New System.Windows.Forms.TextBox()
        Me.BorderY = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.AxisLabelY = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TickSpacingY = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BorderX = New System.Windows.Forms.CheckBox()
        Me.MaxY = New System.Windows.Forms.TextBox()
        Me.TicksY = New System.Windows.Forms.CheckBox()
        Me.DisplayUnitY = New System.Windows.Forms.ComboBox()
        Me.LabelFormatY = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblXAxis = New System.Windows.Forms.Label()
        Me.LabelFormatX = New System.Windows.Forms.ComboBox()
        Me.TicksX = New System.Windows.Forms.CheckBox()
        Me.pbChartLabelFormat = New System.Windows.Forms.PictureBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblDataValues = New System.Windows.Forms.Label()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.cbLegend = New System.Windows.Forms.ComboBox()
        Me.LabelFormat = New System.Windows.Forms.ComboBox()
        Me.FontSize = New System.Windows.Forms.ComboBox()
        Me.WaterfallPanel.SuspendLayout()
        CType(Me.pbAggregate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trckBarGap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FormatPanel.SuspendLayout()
        Me.AxisPanel.SuspendLayout()
        CType(Me.pbYminmax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbXlabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbYlabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbXlabelFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbYlabelFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbChartLabelFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.AutoSize = True
        Me.lblErrorMessage.Location = New System.Drawing.Point(10, 118)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Size = New System.Drawing.Size(46, 13)
        Me.lblErrorMessage.TabIndex = 2
        Me.lblErrorMessage.Text = "             "
        '
        'WaterfallPanel
        '
        Me.WaterfallPanel.Controls.Add(Me.pbAggregate)
        Me.WaterfallPanel.Controls.Add(Me.chkAddTotalColumn)
        Me.WaterfallPanel.Controls.Add(Me.chkLeaderLine)
        Me.WaterfallPanel.Controls.Add(Me.Label7)
        Me.WaterfallPanel.Location = New System.Drawing.Point(3, 3)
        Me.WaterfallPanel.Name = "WaterfallPanel"
        Me.WaterfallPanel.Size = New System.Drawing.Size(194, 75)
        Me.WaterfallPanel.TabIndex = 0
        '
        'pbAggregate
        '
        Me.pbAggregate.Cursor = System.Windows.Forms.Cursors.Help
        Me.pbAggregate.Image = CType(resources.GetObject("pbAggregate.Image"), System.Drawing.Image)
        Me.pbAggregate.Location = New System.Drawing.Point(3, 53)
        Me.pbAggregate.Name = "pbAggregate"
        Me.pbAggregate.Size = New System.Drawing.Size(16, 16)
        Me.pbAggregate.TabIndex = 2
        Me.pbAggregate.TabStop = False
        '
        'chkAddTotalColumn
        '
        Me.chkAddTotalColumn.AutoSize = True
        Me.chkAddTotalColumn.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAddTotalColumn.Location = New System.Drawing.Point(23, 53)
        Me.chkAddTotalColumn.Name = "chkAddTotalColumn"
        Me.chkAddTotalColumn.Size = New System.Drawing.Size(131, 19)
        Me.chkAddTotalColumn.TabIndex = 1
        Me.chkAddTotalColumn.Text = "Add aggregate total"
        Me.chkAddTotalColumn.UseVisualStyleBackColor = True
        '
        'chkLeaderLine
        '
        Me.chkLeaderLine.AutoSize = True
        Me.chkLeaderLine.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLeaderLine.Location = New System.Drawing.Point(24, 28)
        Me.chkLeaderLine.Name = "chkLeaderLine"
        Me.chkLeaderLine.Size = New System.Drawing.Size(109, 19)
        Me.chkLeaderLine.TabIndex = 0
        Me.chkLeaderLine.Text = "Connector lines"
        Me.chkLeaderLine.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 7)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(94, 15)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Waterfall graph"
        '
        'lblGapValue
        '
        Me.lblGapValue.AutoSize = True
        Me.lblGapValue.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGapValue.Location = New System.Drawing.Point(119, 336)
        Me.lblGapValue.Name = "lblGapValue"
        Me.lblGapValue.Size = New System.Drawing.Size(41, 15)
        Me.lblGapValue.TabIndex = 28
        Me.lblGapValue.Text = "Label2"
        '
        'lblColGar
        '
        Me.lblColGar.AutoSize = True
        Me.lblColGar.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColGar.Location = New System.Drawing.Point(19, 316)
        Me.lblColGar.Name = "lblColGar"
        Me.lblColGar.Size = New System.Drawing.Size(76, 15)
        Me.lblColGar.TabIndex = 26
        Me.lblColGar.Text = "Column gap:"
        '
        'trckBarGap
        '
        Me.trckBarGap.Location = New System.Drawing.Point(101, 311)
        Me.trckBarGap.Name = "trckBarGap"
        Me.trckBarGap.Size = New System.Drawing.Size(81, 45)
        Me.trckBarGap.TabIndex = 27
        Me.trckBarGap.Value = 1
        '
        'FormatPanel
        '
        Me.FormatPanel.Controls.Add(Me.cbShowTotals)
        Me.FormatPanel.Controls.Add(Me.AxisPanel)
        Me.FormatPanel.Controls.Add(Me.pbChartLabelFormat)
        Me.FormatPanel.Controls.Add(Me.NumericUpDown1)
        Me.FormatPanel.Controls.Add(Me.Label4)
        Me.FormatPanel.Controls.Add(Me.Label3)
        Me.FormatPanel.Controls.Add(Me.Label1)
        Me.FormatPanel.Controls.Add(Me.lblDataValues)
        Me.FormatPanel.Controls.Add(Me.lblFontSize)
        Me.FormatPanel.Controls.Add(Me.cbLegend)
        Me.FormatPanel.Controls.Add(Me.LabelFormat)
        Me.FormatPanel.Controls.Add(Me.FontSize)
        Me.FormatPanel.Location = New System.Drawing.Point(4, 81)
        Me.FormatPanel.Name = "FormatPanel"
        Me.FormatPanel.Size = New System.Drawing.Size(193, 488)
        Me.FormatPanel.TabIndex = 1
        '
        'cbShowTotals
        '
        Me.cbShowTotals.AutoSize = True
        Me.cbShowTotals.Location = New System.Drawing.Point(102, 79)
        Me.cbShowTotals.Name = "cbShowTotals"
        Me.cbShowTotals.Size = New System.Drawing.Size(15, 14)
        Me.cbShowTotals.TabIndex = 11
        Me.cbShowTotals.UseVisualStyleBackColor = True
        '
        'AxisPanel
        '
        Me.AxisPanel.Controls.Add(Me.pbYminmax)
        Me.AxisPanel.Controls.Add(Me.pbXlabel)
        Me.AxisPanel.Controls.Add(Me.pbYlabel)
        Me.AxisPanel.Controls.Add(Me.pbXlabelFormat)
        Me.AxisPanel.Controls.Add(Me.pbYlabelFormat)
        Me.AxisPanel.Controls.Add(Me.MinY)
        Me.AxisPanel.Controls.Add(Me.lblYAxis)
        Me.AxisPanel.Controls.Add(Me.LabelsX)
        Me.AxisPanel.Controls.Add(Me.lblDisplayUnit)
        Me.AxisPanel.Controls.Add(Me.GridlinesX)
        Me.AxisPanel.Controls.Add(Me.GridlinesY)
        Me.AxisPanel.Controls.Add(Me.LabelsY)
        Me.AxisPanel.Controls.Add(Me.AxisLabelX)
        Me.AxisPanel.Controls.Add(Me.BorderY)
        Me.AxisPanel.Controls.Add(Me.lblGapValue)
        Me.AxisPanel.Controls.Add(Me.Label6)
        Me.AxisPanel.Controls.Add(Me.lblColGar)
        Me.AxisPanel.Controls.Add(Me.Label2)
        Me.AxisPanel.Controls.Add(Me.trckBarGap)
        Me.AxisPanel.Controls.Add(Me.Label10)
        Me.AxisPanel.Controls.Add(Me.AxisLabelY)
        Me.AxisPanel.Controls.Add(Me.Label11)
        Me.AxisPanel.Controls.Add(Me.Label8)
        Me.AxisPanel.Controls.Add(Me.TickSpacingY)
        Me.AxisPanel.Controls.Add(Me.Label9)
        Me.AxisPanel.Controls.Add(Me.BorderX)
        Me.AxisPanel.Controls.Add(Me.MaxY)
        Me.AxisPanel.Controls.Add(Me.TicksY)
        Me.AxisPanel.Controls.Add(Me.DisplayUnitY)
        Me.AxisPanel.Controls.Add(Me.LabelFormatY)
        Me.AxisPanel.Controls.Add(Me.Label5)
        Me.AxisPanel.Controls.Add(Me.lblXAxis)
        Me.AxisPanel.Controls.Add(Me.LabelFormatX)
        Me.AxisPanel.Controls.Add(Me.TicksX)
        Me.AxisPanel.Location = New System.Drawing.Point(0, 133)
        Me.AxisPanel.Name = "AxisPanel"
        Me.AxisPanel.Size = New System.Drawing.Size(193, 354)
        Me.AxisPanel.TabIndex = 10
        Me.AxisPanel.Visible = False
        '
        'pbYminmax
        '
        Me.pbYminmax.Cursor = System.Windows.Forms.Cursors.Help
        Me.pbYminmax.Image = CType(resources.GetObject("pbYminmax.Image"), System.Drawing.Image)
        Me.pbYminmax.Location = New System.Drawing.Point(3, 171)
        Me.pbYminmax.Name = "pbYminmax"
        Me.pbYminmax.Size = New System.Drawing.Size(16, 16)
        Me.pbYminmax.TabIndex = 2
        Me.pbYminmax.TabStop = False
        '
        'pbXlabel
        '
        Me.pbXlabel.Cursor = System.Windows.Forms.Cursors.Help
        Me.pbXlabel.Image = CType(resources.GetObject("pbXlabel.Image"), System.Drawing.Image)
        Me.pbXlabel.Location = New System.Drawing.Point(3, 218)
        Me.pbXlabel.Name = "pbXlabel"
        Me.pbXlabel.Size = New System.Drawing.Size(16, 16)
        Me.pbXlabel.TabIndex = 2
        Me.pbXlabel.TabStop = False
        '
        'pbYlabel
        '
        Me.pbYlabel.Cursor = System.Windows.Forms.Cursors.Help
        Me.pbYlabel.Image = CType(resources.GetObject("pbYlabel.Image"), System.Drawing.Image)
        Me.pbYlabel.Location = New System.Drawing.Point(3, 23)
        Me.pbYlabel.Name = "pbYlabel"
        Me.pbYlabel.Size = New System.Drawing.Size(16, 16)
        Me.pbYlabel.TabIndex = 2
        Me.pbYlabel.TabStop = False
        '
        'pbXlabelFormat
        '
        Me.pbXlabelFormat.Cursor = System.Windows.Forms.Cursors.Help
        Me.pbXlabelFormat.Image = CType(resources.GetObject("pbXlabelFormat.Image"), System.Drawing.Image)
        Me.pbXlabelFormat.Location = New System.Drawing.Point(3, 286)
        Me.pbXlabelFormat.Name = "pbXlabelFormat"
        Me.pbXlabelFormat.Size = New System.Drawing.Size(16, 16)
        Me.pbXlabelFormat.TabIndex = 2
        Me.pbXlabelFormat.TabStop = False
        '
        'pbYlabelFormat
        '
        Me.pbYlabelFormat.Cursor = System.Windows.Forms.Cursors.Help
        Me.pbYlabelFormat.Image = CType(resources.GetObject("pbYlabelFormat.Image"), System.Drawing.Image)
        Me.pbYlabelFormat.Location = New System.Drawing.Point(3, 116)
        Me.pbYlabelFormat.Name = "pbYlabelFormat"
        Me.pbYlabelFormat.Size = New System.Drawing.Size(16, 16)
        Me.pbYlabelFormat.TabIndex = 2
        Me.pbYlabelFormat.TabStop = False
        '
        'MinY
        '
        Me.MinY.Location = New System.Drawing.Point(50, 170)
        Me.MinY.Name = "MinY"
        Me.MinY.Size = New System.Drawing.Size(47, 20)
        Me.MinY.TabIndex = 14
        '
        'lblYAxis
        '
        Me.lblYAxis.AutoSize = True
        Me.lblYAxis.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYAxis.Location = New System.Drawing.Point(3, 3)
        Me.lblYAxis.Name = "lblYAxis"
        Me.lblYAxis.Size = New System.Drawing.Size(40, 15)
        Me.lblYAxis.TabIndex = 0
        Me.lblYAxis.Text = "Y Axis"
        '
        'LabelsX
        '
        Me.LabelsX.AutoSize = True
        Me.LabelsX.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelsX.Location = New System.Drawing.Point(22, 262)
        Me.LabelsX.Name = "LabelsX"
        Me.LabelsX.Size = New System.Drawing.Size(59, 19)
        Me.LabelsX.TabIndex = 22
        Me.LabelsX.Text = "Labels"
        Me.LabelsX.UseVisualStyleBackColor = True
        '
        'lblDisplayUnit
        '
        Me.lblDisplayUnit.AutoSize = True
        Me.lblDisplayUnit.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDisplayUnit.Location = New System.Drawing.Point(20, 143)
        Me.lblDisplayUnit.Name = "lblDisplayUnit"
        Me.lblDisplayUnit.Size = New System.Drawing.Size(72, 15)
        Me.lblDisplayUnit.TabIndex = 11
        Me.lblDisplayUnit.Text = "Display unit:"
        '
        'GridlinesX
        '
        Me.GridlinesX.AutoSize = True
        Me.GridlinesX.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridlinesX.Location = New System.Drawing.Point(101, 262)
        Me.GridlinesX.Name = "GridlinesX"
        Me.GridlinesX.Size = New System.Drawing.Size(72, 19)
        Me.GridlinesX.TabIndex = 23
        Me.GridlinesX.Text = "Gridlines"
        Me.GridlinesX.UseVisualStyleBackColor = True
        '
        'GridlinesY
        '
        Me.GridlinesY.AutoSize = True
        Me.GridlinesY.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridlinesY.Location = New System.Drawing.Point(106, 64)
        Me.GridlinesY.Name = "GridlinesY"
        Me.GridlinesY.Size = New System.Drawing.Size(72, 19)
        Me.GridlinesY.TabIndex = 6
        Me.GridlinesY.Text = "Gridlines"
        Me.GridlinesY.UseVisualStyleBackColor = True
        '
        'LabelsY
        '
        Me.LabelsY.AutoSize = True
        Me.LabelsY.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelsY.Location = New System.Drawing.Point(23, 64)
        Me.LabelsY.Name = "LabelsY"
        Me.LabelsY.Size = New System.Drawing.Size(59, 19)
        Me.LabelsY.TabIndex = 5
        Me.LabelsY.Text = "Labels"
        Me.LabelsY.UseVisualStyleBackColor = True
        '
        'AxisLabelX
        '
        Me.AxisLabelX.Location = New System.Drawing.Point(67, 217)
        Me.AxisLabelX.Name = "AxisLabelX"
        Me.AxisLabelX.Size = New System.Drawing.Size(115, 20)
        Me.AxisLabelX.TabIndex = 19
        '
        'BorderY
        '
        Me.BorderY.AutoSize = True
        Me.BorderY.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BorderY.Location = New System.Drawing.Point(23, 45)
        Me.BorderY.Name = "BorderY"
        Me.BorderY.Size = New System.Drawing.Size(61, 19)
        Me.BorderY.TabIndex = 3
        Me.BorderY.Text = "Border"
        Me.BorderY.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(20, 116)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(77, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Label format:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 89)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 15)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Tick spacing:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(20, 23)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(38, 15)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Label:"
        '
        'AxisLabelY
        '
        Me.AxisLabelY.Location = New System.Drawing.Point(68, 21)
        Me.AxisLabelY.Name = "AxisLabelY"
        Me.AxisLabelY.Size = New System.Drawing.Size(115, 20)
        Me.AxisLabelY.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(19, 219)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(38, 15)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "Label:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(20, 172)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 15)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Min:"
        '
        'TickSpacingY
        '
        Me.TickSpacingY.CausesValidation = False
        Me.TickSpacingY.FormattingEnabled = True
        Me.TickSpacingY.Items.AddRange(New Object() {"(Auto)", "0.1", "0.2", "0.25", "0.5", "1", "2", "3", "4", "5", "10", "15", "20", "25", "30", "40", "50", "100", "150", "200"})
        Me.TickSpacingY.Location = New System.Drawing.Point(106, 87)
        Me.TickSpacingY.Name = "TickSpacingY"
        Me.TickSpacingY.Size = New System.Drawing.Size(81, 21)
        Me.TickSpacingY.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(103, 172)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 15)
        Me.Label9.TabIndex = 15
        Me.Label9.Text = "Max:"
        '
        'BorderX
        '
        Me.BorderX.AutoSize = True
        Me.BorderX.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BorderX.Location = New System.Drawing.Point(22, 243)
        Me.BorderX.Name = "BorderX"
        Me.BorderX.Size = New System.Drawing.Size(61, 19)
        Me.BorderX.TabIndex = 20
        Me.BorderX.Text = "Border"
        Me.BorderX.UseVisualStyleBackColor = True
        '
        'MaxY
        '
        Me.MaxY.Location = New System.Drawing.Point(140, 170)
        Me.MaxY.Name = "MaxY"
        Me.MaxY.Size = New System.Drawing.Size(43, 20)
        Me.MaxY.TabIndex = 16
        '
        'TicksY
        '
        Me.TicksY.AutoSize = True
        Me.TicksY.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TicksY.Location = New System.Drawing.Point(106, 45)
        Me.TicksY.Name = "TicksY"
        Me.TicksY.Size = New System.Drawing.Size(52, 19)
        Me.TicksY.TabIndex = 4
        Me.TicksY.Text = "Ticks"
        Me.TicksY.UseVisualStyleBackColor = True
        '
        'DisplayUnitY
        '
        Me.DisplayUnitY.FormattingEnabled = True
        Me.DisplayUnitY.Items.AddRange(New Object() {"None", "Hundreds", "Thousands", "10000", "100000", "Millions", "10000000", "100000000", "Billions", "Trillions"})
        Me.DisplayUnitY.Location = New System.Drawing.Point(106, 141)
        Me.DisplayUnitY.Name = "DisplayUnitY"
        Me.DisplayUnitY.Size = New System.Drawing.Size(81, 21)
        Me.DisplayUnitY.TabIndex = 12
        '
        'LabelFormatY
        '
        Me.LabelFormatY.FormattingEnabled = True
        Me.LabelFormatY.Items.AddRange(New Object() {"General", "0", "0.0", "0,0", "0.00", "0,00", "#,##0", "#.##0", "#,##0.0", "#.##0,0", "#,##0.00", "#.##0,00", "0%", "0.0%", "0,0%", "0.00%", "0,00%", "d/mm/yyyy", "dd/mm/yyyy", "d-mmm-yy", "mmm-yy", "mm/dd/yyyy", "m/d/yy"})
        Me.LabelFormatY.Location = New System.Drawing.Point(106, 114)
        Me.LabelFormatY.Name = "LabelFormatY"
        Me.LabelFormatY.Size = New System.Drawing.Size(81, 21)
        Me.LabelFormatY.TabIndex = 10
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(19, 286)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(77, 15)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Label format:"
        '
        'lblXAxis
        '
        Me.lblXAxis.AutoSize = True
        Me.lblXAxis.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblXAxis.Location = New System.Drawing.Point(2, 199)
        Me.lblXAxis.Name = "lblXAxis"
        Me.lblXAxis.Size = New System.Drawing.Size(41, 15)
        Me.lblXAxis.TabIndex = 17
        Me.lblXAxis.Text = "X Axis"
        '
        'LabelFormatX
        '
        Me.LabelFormatX.FormattingEnabled = True
        Me.LabelFormatX.Items.AddRange(New Object() {"General", "0", "0.0", "0,0", "0.00", "0,00", "#,##0", "#.##0", "#,##0.0", "#.##0,0", "#,##0.00", "#.##0,00", "0%", "0""%""", "0.0%", "0,0%", "0.00%", "0,00%", "d/mm/yyyy", "dd/mm/yyyy", "d-mmm-yy", "mmm-yy", "mm/dd/yyyy", "m/d/yy"})
        Me.LabelFormatX.Location = New System.Drawing.Point(101, 284)
        Me.LabelFormatX.Name = "LabelFormatX"
        Me.LabelFormatX.Size = New System.Drawing.Size(81, 21)
        Me.LabelFormatX.TabIndex = 25
        '
        'TicksX
        '
        Me.TicksX.AutoSize = True
        Me.TicksX.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TicksX.Location = New System.Drawing.Point(101, 243)
        Me.TicksX.Name = "TicksX"
        Me.TicksX.Size = New System.Drawing.Size(52, 19)
        Me.TicksX.TabIndex = 21
        Me.TicksX.Text = "Ticks"
        Me.TicksX.UseVisualStyleBackColor = True
        '
        'pbChartLabelFormat
        '
        Me.pbChartLabelFormat.Cursor = System.Windows.Forms.Cursors.Help
        Me.pbChartLabelFormat.Image = CType(resources.GetObject("pbChartLabelFormat.Image"), System.Drawing.Image)
        Me.pbChartLabelFormat.Location = New System.Drawing.Point(2, 54)
        Me.pbChartLabelFormat.Name = "pbChartLabelFormat"
        Me.pbChartLabelFormat.Size = New System.Drawing.Size(16, 16)
        Me.pbChartLabelFormat.TabIndex = 2
        Me.pbChartLabelFormat.TabStop = False
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(165, 26)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(18, 20)
        Me.NumericUpDown1.TabIndex = 2
        Me.NumericUpDown1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(3, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 15)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Chart"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.Label3.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(19, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Show totals:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(20, 102)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Legend:"
        '
        'lblDataValues
        '
        Me.lblDataValues.AutoSize = True
        Me.lblDataValues.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDataValues.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataValues.Location = New System.Drawing.Point(19, 54)
        Me.lblDataValues.Name = "lblDataValues"
        Me.lblDataValues.Size = New System.Drawing.Size(77, 15)
        Me.lblDataValues.TabIndex = 4
        Me.lblDataValues.Text = "Label format:"
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSize.Location = New System.Drawing.Point(19, 27)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(56, 15)
        Me.lblFontSize.TabIndex = 0
        Me.lblFontSize.Text = "Font size:"
        '
        'cbLegend
        '
        Me.cbLegend.FormattingEnabled = True
        Me.cbLegend.Items.AddRange(New Object() {"None", "Top Right", "Right", "Left", "Top", "Bottom", "Custom"})
        Me.cbLegend.Location = New System.Drawing.Point(102, 100)
        Me.cbLegend.MaxDropDownItems = 25
        Me.cbLegend.Name = "cbLegend"
        Me.cbLegend.Size = New System.Drawing.Size(81, 21)
        Me.cbLegend.TabIndex = 2
        '
        'LabelFormat
        '
        Me.LabelFormat.FormattingEnabled = True
        Me.LabelFormat.Items.AddRange(New Object() {"(None)", "Abs", "Abs.0", "Abs.00", "Abs.000", "Abs,0", "Abs,00", "Abs,000", "%", "%.0", "%.00", "%.000", "%,0", "%,00", "%,000", "Abs (%)", "Abs.0 (%)", "Abs.00 (%)", "Abs.000 (%)", "Abs,0 (%)", "Abs,00 (%)", "Abs,000 (%)", "% (Abs)", "% (Abs.0)", "% (Abs.00)", "% (Abs.000)", "% (Abs,0)", "% (Abs,00)", "% (Abs,000)", "Abs NL (%)", "Abs.0 NL (%)", "Abs.00 NL (%)", "Abs.000 NL (%)", "Abs,0 NL (%)", "Abs,00 NL (%)", "Abs,000 NL (%)", "% NL (Abs)", "% NL (Abs.0)", "% NL (Abs.00)", "% NL (Abs.000)", "% NL (Abs,0)", "% NL (Abs,00)", "% NL (Abs,000)"})
        Me.LabelFormat.Location = New System.Drawing.Point(102, 52)
        Me.LabelFormat.MaxDropDownItems = 25
        Me.LabelFormat.Name = "LabelFormat"
        Me.LabelFormat.Size = New System.Drawing.Size(81, 21)
        Me.LabelFormat.TabIndex = 1
        '
        'FontSize
        '
        Me.FontSize.FormattingEnabled = True
        Me.FontSize.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "10.5", "10,5", "11", "11.5", "11,5", "12", "13", "14", "16", "18", "20", "24", "28", "32", "36", "40", "44", "48"})
        Me.FontSize.Location = New System.Drawing.Point(102, 25)
        Me.FontSize.Name = "FontSize"
        Me.FontSize.Size = New System.Drawing.Size(61, 21)
        Me.FontSize.TabIndex = 0
        '
        'ChartControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.Controls.Add(Me.FormatPanel)
        Me.Controls.Add(Me.WaterfallPanel)
        Me.Controls.Add(Me.lblErrorMessage)
        Me.DoubleBuffered = True
        Me.Name = "ChartControl"
        Me.Size = New System.Drawing.Size(213, 731)
        Me.WaterfallPanel.ResumeLayout(False)
        Me.WaterfallPanel.PerformLayout()
        CType(Me.pbAggregate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trckBarGap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FormatPanel.ResumeLayout(False)
        Me.FormatPanel.PerformLayout()
        Me.AxisPanel.ResumeLayout(False)
        Me.AxisPanel.PerformLayout()
        CType(Me.pbYminmax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbXlabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbYlabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbXlabelFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbYlabelFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbChartLabelFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
    Friend WithEvents WaterfallPanel As System.Windows.Forms.Panel
    Friend WithEvents lblColGar As System.Windows.Forms.Label
    Friend WithEvents trckBarGap As System.Windows.Forms.TrackBar
    Private WithEvents chkAddTotalColumn As System.Windows.Forms.CheckBox
    Private WithEvents chkLeaderLine As System.Windows.Forms.CheckBox
    Friend WithEvents lblGapValue As System.Windows.Forms.Label
    Friend WithEvents FormatPanel As System.Windows.Forms.Panel
    Friend WithEvents lblYAxis As System.Windows.Forms.Label
    Friend WithEvents lblXAxis As System.Windows.Forms.Label
    Friend WithEvents TicksY As System.Windows.Forms.CheckBox
    Friend WithEvents TicksX As System.Windows.Forms.CheckBox
    Friend WithEvents GridlinesY As System.Windows.Forms.CheckBox
    Friend WithEvents GridlinesX As System.Windows.Forms.CheckBox
    Friend WithEvents lblFontSize As System.Windows.Forms.Label
    Friend WithEvents FontSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblDisplayUnit As System.Windows.Forms.Label
    Friend WithEvents DisplayUnitY As System.Windows.Forms.ComboBox
    Friend WithEvents lblDataValues As System.Windows.Forms.Label
    Friend WithEvents LabelFormat As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFormatY As System.Windows.Forms.ComboBox
    Friend WithEvents LabelFormatX As System.Windows.Forms.ComboBox
    Friend WithEvents LabelsY As System.Windows.Forms.CheckBox
    Friend WithEvents LabelsX As System.Windows.Forms.CheckBox
    Friend WithEvents BorderY As System.Windows.Forms.CheckBox
    Friend WithEvents BorderX As System.Windows.Forms.CheckBox
    Friend WithEvents TickSpacingY As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents MinY As System.Windows.Forms.TextBox
    Friend WithEvents MaxY As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents AxisLabelX As System.Windows.Forms.TextBox
    Friend WithEvents AxisLabelY As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents AxisPanel As System.Windows.Forms.Panel
    Friend WithEvents cbLegend As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbShowTotals As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents pbAggregate As System.Windows.Forms.PictureBox
    Friend WithEvents pbYlabel As System.Windows.Forms.PictureBox
    Friend WithEvents pbXlabel As System.Windows.Forms.PictureBox
    Friend WithEvents pbYminmax As System.Windows.Forms.PictureBox
    Friend WithEvents pbYlabelFormat As System.Windows.Forms.PictureBox
    Friend WithEvents pbChartLabelFormat As System.Windows.Forms.PictureBox
    Friend WithEvents pbXlabelFormat As System.Windows.Forms.PictureBox

End Class
