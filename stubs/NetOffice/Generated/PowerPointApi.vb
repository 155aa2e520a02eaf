' Stand-in for NetOffice 1.7.3 (PowerPointApi): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.PowerPointApi

    Partial Public Class ActionSetting
        Inherits NetOffice.COMObject
        Public Property Action As NetOffice.PowerPointApi.Enums.PpActionType
        Private m_Hyperlink As NetOffice.PowerPointApi.Hyperlink
        Public Property Hyperlink As NetOffice.PowerPointApi.Hyperlink
            Get
                If m_Hyperlink Is Nothing Then m_Hyperlink = NewChild(Of NetOffice.PowerPointApi.Hyperlink)()
                Return m_Hyperlink
            End Get
            Set(value As NetOffice.PowerPointApi.Hyperlink)
                m_Hyperlink = value
            End Set
        End Property
    End Class

    Partial Public Class ActionSettings
        Inherits NetOffice.PowerPointApi.Collection
        Private ReadOnly m_Item As New System.Collections.Generic.Dictionary(Of NetOffice.PowerPointApi.Enums.PpMouseActivation, NetOffice.PowerPointApi.ActionSetting)
        Default Public ReadOnly Property Item(index As NetOffice.PowerPointApi.Enums.PpMouseActivation) As NetOffice.PowerPointApi.ActionSetting
            Get
                Dim v As NetOffice.PowerPointApi.ActionSetting = Nothing
                If Not m_Item.TryGetValue(index, v) Then
                    v = NewChild(Of NetOffice.PowerPointApi.ActionSetting)()
                    m_Item(index) = v
                End If
                Return v
            End Get
        End Property
    End Class

    Partial Public Class Adjustments
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class AnimationBehavior
        Inherits NetOffice.COMObject
        Public Property Additive As NetOffice.PowerPointApi.Enums.MsoAnimAdditive
        Private m_CommandEffect As NetOffice.PowerPointApi.CommandEffect
        Public Property CommandEffect As NetOffice.PowerPointApi.CommandEffect
            Get
                If m_CommandEffect Is Nothing Then m_CommandEffect = NewChild(Of NetOffice.PowerPointApi.CommandEffect)()
                Return m_CommandEffect
            End Get
            Set(value As NetOffice.PowerPointApi.CommandEffect)
                m_CommandEffect = value
            End Set
        End Property
        Private m_FilterEffect As NetOffice.PowerPointApi.FilterEffect
        Public Property FilterEffect As NetOffice.PowerPointApi.FilterEffect
            Get
                If m_FilterEffect Is Nothing Then m_FilterEffect = NewChild(Of NetOffice.PowerPointApi.FilterEffect)()
                Return m_FilterEffect
            End Get
            Set(value As NetOffice.PowerPointApi.FilterEffect)
                m_FilterEffect = value
            End Set
        End Property
        Private m_MotionEffect As NetOffice.PowerPointApi.MotionEffect
        Public Property MotionEffect As NetOffice.PowerPointApi.MotionEffect
            Get
                If m_MotionEffect Is Nothing Then m_MotionEffect = NewChild(Of NetOffice.PowerPointApi.MotionEffect)()
                Return m_MotionEffect
            End Get
            Set(value As NetOffice.PowerPointApi.MotionEffect)
                m_MotionEffect = value
            End Set
        End Property
        Private m_PropertyEffect As NetOffice.PowerPointApi.PropertyEffect
        Public Property PropertyEffect As NetOffice.PowerPointApi.PropertyEffect
            Get
                If m_PropertyEffect Is Nothing Then m_PropertyEffect = NewChild(Of NetOffice.PowerPointApi.PropertyEffect)()
                Return m_PropertyEffect
            End Get
            Set(value As NetOffice.PowerPointApi.PropertyEffect)
                m_PropertyEffect = value
            End Set
        End Property
        Private m_RotationEffect As NetOffice.PowerPointApi.RotationEffect
        Public Property RotationEffect As NetOffice.PowerPointApi.RotationEffect
            Get
                If m_RotationEffect Is Nothing Then m_RotationEffect = NewChild(Of NetOffice.PowerPointApi.RotationEffect)()
                Return m_RotationEffect
            End Get
            Set(value As NetOffice.PowerPointApi.RotationEffect)
                m_RotationEffect = value
            End Set
        End Property
        Private m_ScaleEffect As NetOffice.PowerPointApi.ScaleEffect
        Public Property ScaleEffect As NetOffice.PowerPointApi.ScaleEffect
            Get
                If m_ScaleEffect Is Nothing Then m_ScaleEffect = NewChild(Of NetOffice.PowerPointApi.ScaleEffect)()
                Return m_ScaleEffect
            End Get
            Set(value As NetOffice.PowerPointApi.ScaleEffect)
                m_ScaleEffect = value
            End Set
        End Property
        Private m_SetEffect As NetOffice.PowerPointApi.SetEffect
        Public Property SetEffect As NetOffice.PowerPointApi.SetEffect
            Get
                If m_SetEffect Is Nothing Then m_SetEffect = NewChild(Of NetOffice.PowerPointApi.SetEffect)()
                Return m_SetEffect
            End Get
            Set(value As NetOffice.PowerPointApi.SetEffect)
                m_SetEffect = value
            End Set
        End Property
        Private m_Timing As NetOffice.PowerPointApi.Timing
        Public Property Timing As NetOffice.PowerPointApi.Timing
            Get
                If m_Timing Is Nothing Then m_Timing = NewChild(Of NetOffice.PowerPointApi.Timing)()
                Return m_Timing
            End Get
            Set(value As NetOffice.PowerPointApi.Timing)
                m_Timing = value
            End Set
        End Property
        Public Property Type As NetOffice.PowerPointApi.Enums.MsoAnimType
    End Class

    Partial Public Class AnimationBehaviors
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.AnimationBehavior
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class AnimationPoint
        Inherits NetOffice.COMObject
        Public Property Formula As String
        Public Property Time As Single
        Public Property Value As Object
    End Class

    Partial Public Class AnimationPoints
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.AnimationPoint)
        ''' <summary>
        ''' Returns Nothing and leaves Items unchanged, so Count does not grow. In PowerPoint,
        ''' AnimationPoints.Add inserts a point at the given index and returns it, so code here that
        ''' sets Time or Value on the result hits a null reference.
        ''' </summary>
        Public Function Add(index As Object) As NetOffice.PowerPointApi.AnimationPoint
            Return Nothing
        End Function
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.AnimationPoint
            Get
                Return PickItem(Items, index)
            End Get
        End Property
        Public Property Smooth As NetOffice.OfficeApi.Enums.MsoTriState
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
    End Class

    Partial Public Class Application
        Inherits NetOffice.PowerPointApi._Application
    End Class

    Partial Public Class Axis
        Inherits NetOffice.COMObject
        Private m_AxisTitle As NetOffice.PowerPointApi.AxisTitle
        ''' <summary>
        ''' Created on first read whatever HasTitle holds; in PowerPoint reading AxisTitle on an
        ''' axis that has no title raises an error.
        ''' </summary>
        Public Property AxisTitle As NetOffice.PowerPointApi.AxisTitle
            Get
                If m_AxisTitle Is Nothing Then m_AxisTitle = NewChild(Of NetOffice.PowerPointApi.AxisTitle)()
                Return m_AxisTitle
            End Get
            Set(value As NetOffice.PowerPointApi.AxisTitle)
                m_AxisTitle = value
            End Set
        End Property
        Public Property CategoryNames As Object
        Public Property HasTitle As Boolean
        ''' <summary>
        ''' Stored on its own here. In PowerPoint, assigning MinimumScale also sets
        ''' MinimumScaleIsAuto to False, and the same link holds for MaximumScale and MajorUnit with
        ''' their IsAuto flags; this stub keeps none of these links.
        ''' </summary>
        Public Property MinimumScale As Double
        Public Property TickLabelPosition As NetOffice.PowerPointApi.Enums.XlTickLabelPosition
        Private m_TickLabels As NetOffice.PowerPointApi.TickLabels
        Public Property TickLabels As NetOffice.PowerPointApi.TickLabels
            Get
                If m_TickLabels Is Nothing Then m_TickLabels = NewChild(Of NetOffice.PowerPointApi.TickLabels)()
                Return m_TickLabels
            End Get
            Set(value As NetOffice.PowerPointApi.TickLabels)
                m_TickLabels = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        ''' <summary>
        ''' HasMajorGridlines and HasMinorGridlines are plain flags with no tie to MajorGridlines or
        ''' MinorGridlines, which exist once read; in PowerPoint setting these flags shows or
        ''' removes the gridlines.
        ''' </summary>
        Public Property HasMajorGridlines As Boolean
        Public Property HasMinorGridlines As Boolean
        Private m_MajorGridlines As NetOffice.PowerPointApi.Gridlines
        Public Property MajorGridlines As NetOffice.PowerPointApi.Gridlines
            Get
                If m_MajorGridlines Is Nothing Then m_MajorGridlines = NewChild(Of NetOffice.PowerPointApi.Gridlines)()
                Return m_MajorGridlines
            End Get
            Set(value As NetOffice.PowerPointApi.Gridlines)
                m_MajorGridlines = value
            End Set
        End Property
        Private m_MinorGridlines As NetOffice.PowerPointApi.Gridlines
        Public Property MinorGridlines As NetOffice.PowerPointApi.Gridlines
            Get
                If m_MinorGridlines Is Nothing Then m_MinorGridlines = NewChild(Of NetOffice.PowerPointApi.Gridlines)()
                Return m_MinorGridlines
            End Get
            Set(value As NetOffice.PowerPointApi.Gridlines)
                m_MinorGridlines = value
            End Set
        End Property
        Public Property MinorTickMark As NetOffice.PowerPointApi.Enums.XlTickMark
        Public Property MaximumScale As Double
        Public Property MajorUnit As Double
        Public Property MinorUnit As Double
        Public Property MajorUnitIsAuto As Boolean
        Public Property MinimumScaleIsAuto As Boolean
        Public Property MaximumScaleIsAuto As Boolean
        Public Property DisplayUnit As Integer
        Public Property Type As NetOffice.PowerPointApi.Enums.XlAxisType
        ''' <summary>
        ''' Settable here, whereas in PowerPoint AxisGroup is read-only and follows the series
        ''' plotted on the axis.
        ''' </summary>
        Public Property AxisGroup As NetOffice.PowerPointApi.Enums.XlAxisGroup
    End Class

    Partial Public Class AxisTitle
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
    End Class

    Partial Public Class Borders
        Inherits NetOffice.COMObject
        Private ReadOnly m_Item As New System.Collections.Generic.Dictionary(Of NetOffice.PowerPointApi.Enums.PpBorderType, NetOffice.PowerPointApi.LineFormat)
        Default Public ReadOnly Property Item(borderType As NetOffice.PowerPointApi.Enums.PpBorderType) As NetOffice.PowerPointApi.LineFormat
            Get
                Dim v As NetOffice.PowerPointApi.LineFormat = Nothing
                If Not m_Item.TryGetValue(borderType, v) Then
                    v = NewChild(Of NetOffice.PowerPointApi.LineFormat)()
                    m_Item(borderType) = v
                End If
                Return v
            End Get
        End Property
    End Class

    Partial Public Class Cell
        Inherits NetOffice.COMObject
        Private m_Borders As NetOffice.PowerPointApi.Borders
        Public Property Borders As NetOffice.PowerPointApi.Borders
            Get
                If m_Borders Is Nothing Then m_Borders = NewChild(Of NetOffice.PowerPointApi.Borders)()
                Return m_Borders
            End Get
            Set(value As NetOffice.PowerPointApi.Borders)
                m_Borders = value
            End Set
        End Property
        Private m_Shape As NetOffice.PowerPointApi.Shape
        Public Property Shape As NetOffice.PowerPointApi.Shape
            Get
                If m_Shape Is Nothing Then m_Shape = NewChild(Of NetOffice.PowerPointApi.Shape)()
                Return m_Shape
            End Get
            Set(value As NetOffice.PowerPointApi.Shape)
                m_Shape = value
            End Set
        End Property
    End Class

    Partial Public Class CellRange
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.Cell
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class Chart
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' The body is empty, so layout and chartType are ignored and nothing on this Chart
        ''' changes; PowerPoint rearranges the chart's title, legend and labels to the chosen
        ''' layout.
        ''' </summary>
        Public Sub ApplyLayout(layout As Integer, chartType As Object)
        End Sub
        Private m_ChartData As NetOffice.PowerPointApi.ChartData
        Public Property ChartData As NetOffice.PowerPointApi.ChartData
            Get
                If m_ChartData Is Nothing Then m_ChartData = NewChild(Of NetOffice.PowerPointApi.ChartData)()
                Return m_ChartData
            End Get
            Set(value As NetOffice.PowerPointApi.ChartData)
                m_ChartData = value
            End Set
        End Property
        Private m_ChartTitle As NetOffice.PowerPointApi.ChartTitle
        ''' <summary>
        ''' Created on first read whatever HasTitle holds; in PowerPoint reading ChartTitle while
        ''' the chart has no title raises an error.
        ''' </summary>
        Public Property ChartTitle As NetOffice.PowerPointApi.ChartTitle
            Get
                If m_ChartTitle Is Nothing Then m_ChartTitle = NewChild(Of NetOffice.PowerPointApi.ChartTitle)()
                Return m_ChartTitle
            End Get
            Set(value As NetOffice.PowerPointApi.ChartTitle)
                m_ChartTitle = value
            End Set
        End Property
        Public Property ChartType As NetOffice.OfficeApi.Enums.XlChartType
        Private m_DataTable As NetOffice.PowerPointApi.ChartDataTable
        Public Property DataTable As NetOffice.PowerPointApi.ChartDataTable
            Get
                If m_DataTable Is Nothing Then m_DataTable = NewChild(Of NetOffice.PowerPointApi.ChartDataTable)()
                Return m_DataTable
            End Get
            Set(value As NetOffice.PowerPointApi.ChartDataTable)
                m_DataTable = value
            End Set
        End Property
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        ''' <summary>
        ''' HasDataTable, HasLegend and HasTitle are independent stored flags that neither create
        ''' nor drop DataTable, Legend or ChartTitle; in PowerPoint switching them on or off adds or
        ''' removes the matching chart element.
        ''' </summary>
        Public Property HasDataTable As Boolean
        Public Property HasLegend As Boolean
        Public Property HasTitle As Boolean
        Private m_Legend As NetOffice.PowerPointApi.Legend
        ''' <summary>
        ''' Created on first read even while HasLegend is False; in PowerPoint reading Legend on a
        ''' chart without a legend raises an error.
        ''' </summary>
        Public Property Legend As NetOffice.PowerPointApi.Legend
            Get
                If m_Legend Is Nothing Then m_Legend = NewChild(Of NetOffice.PowerPointApi.Legend)()
                Return m_Legend
            End Get
            Set(value As NetOffice.PowerPointApi.Legend)
                m_Legend = value
            End Set
        End Property
        Public Property Name As String
        Private m_PlotArea As NetOffice.PowerPointApi.PlotArea
        Public Property PlotArea As NetOffice.PowerPointApi.PlotArea
            Get
                If m_PlotArea Is Nothing Then m_PlotArea = NewChild(Of NetOffice.PowerPointApi.PlotArea)()
                Return m_PlotArea
            End Get
            Set(value As NetOffice.PowerPointApi.PlotArea)
                m_PlotArea = value
            End Set
        End Property
        Private m_Floor As NetOffice.PowerPointApi.Floor
        Public Property Floor As NetOffice.PowerPointApi.Floor
            Get
                If m_Floor Is Nothing Then m_Floor = NewChild(Of NetOffice.PowerPointApi.Floor)()
                Return m_Floor
            End Get
            Set(value As NetOffice.PowerPointApi.Floor)
                m_Floor = value
            End Set
        End Property
        Private m_Walls As NetOffice.PowerPointApi.Walls
        Public Property Walls As NetOffice.PowerPointApi.Walls
            Get
                If m_Walls Is Nothing Then m_Walls = NewChild(Of NetOffice.PowerPointApi.Walls)()
                Return m_Walls
            End Get
            Set(value As NetOffice.PowerPointApi.Walls)
                m_Walls = value
            End Set
        End Property
        Private m_BackWall As NetOffice.PowerPointApi.Walls
        Public Property BackWall As NetOffice.PowerPointApi.Walls
            Get
                If m_BackWall Is Nothing Then m_BackWall = NewChild(Of NetOffice.PowerPointApi.Walls)()
                Return m_BackWall
            End Get
            Set(value As NetOffice.PowerPointApi.Walls)
                m_BackWall = value
            End Set
        End Property
        Private m_SideWall As NetOffice.PowerPointApi.Walls
        Public Property SideWall As NetOffice.PowerPointApi.Walls
            Get
                If m_SideWall Is Nothing Then m_SideWall = NewChild(Of NetOffice.PowerPointApi.Walls)()
                Return m_SideWall
            End Get
            Set(value As NetOffice.PowerPointApi.Walls)
                m_SideWall = value
            End Set
        End Property
    End Class

    Partial Public Class ChartBorder
        Inherits NetOffice.COMObject
        Public Property Color As Object
        Public Property ColorIndex As Object
        Public Property LineStyle As Object
        Public Property Weight As Object
    End Class

    Partial Public Class ChartData
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class ChartFont
        Inherits NetOffice.COMObject
        Public Property Bold As Object
        Public Property Color As Object
        Public Property Italic As Object
        Public Property Name As Object
        Public Property Size As Object
    End Class

    Partial Public Class ChartFormat
        Inherits NetOffice.COMObject
        Private m_Fill As NetOffice.PowerPointApi.FillFormat
        Public Property Fill As NetOffice.PowerPointApi.FillFormat
            Get
                If m_Fill Is Nothing Then m_Fill = NewChild(Of NetOffice.PowerPointApi.FillFormat)()
                Return m_Fill
            End Get
            Set(value As NetOffice.PowerPointApi.FillFormat)
                m_Fill = value
            End Set
        End Property
        Private m_Line As NetOffice.PowerPointApi.LineFormat
        Public Property Line As NetOffice.PowerPointApi.LineFormat
            Get
                If m_Line Is Nothing Then m_Line = NewChild(Of NetOffice.PowerPointApi.LineFormat)()
                Return m_Line
            End Get
            Set(value As NetOffice.PowerPointApi.LineFormat)
                m_Line = value
            End Set
        End Property
        Private m_TextFrame2 As NetOffice.PowerPointApi.TextFrame2
        Public Property TextFrame2 As NetOffice.PowerPointApi.TextFrame2
            Get
                If m_TextFrame2 Is Nothing Then m_TextFrame2 = NewChild(Of NetOffice.PowerPointApi.TextFrame2)()
                Return m_TextFrame2
            End Get
            Set(value As NetOffice.PowerPointApi.TextFrame2)
                m_TextFrame2 = value
            End Set
        End Property
    End Class

    Partial Public Class ChartGroup
        Inherits NetOffice.COMObject
        Public Property GapWidth As Integer
        Public Property Overlap As Integer
        ''' <summary>
        ''' HasUpDownBars is not linked to UpBars or DownBars, which are created on first read
        ''' regardless; in PowerPoint the flag adds or removes those bars.
        ''' </summary>
        Public Property HasUpDownBars As Boolean
        Private m_UpBars As NetOffice.PowerPointApi.UpBars
        Public Property UpBars As NetOffice.PowerPointApi.UpBars
            Get
                If m_UpBars Is Nothing Then m_UpBars = NewChild(Of NetOffice.PowerPointApi.UpBars)()
                Return m_UpBars
            End Get
            Set(value As NetOffice.PowerPointApi.UpBars)
                m_UpBars = value
            End Set
        End Property
        Private m_DownBars As NetOffice.PowerPointApi.DownBars
        Public Property DownBars As NetOffice.PowerPointApi.DownBars
            Get
                If m_DownBars Is Nothing Then m_DownBars = NewChild(Of NetOffice.PowerPointApi.DownBars)()
                Return m_DownBars
            End Get
            Set(value As NetOffice.PowerPointApi.DownBars)
                m_DownBars = value
            End Set
        End Property
    End Class

    Partial Public Class ChartTitle
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
    End Class

    Partial Public Class Column
        Inherits NetOffice.COMObject
        Public Property Width As Single
    End Class

    Partial Public Class Columns
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.Column
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class CommandEffect
        Inherits NetOffice.COMObject
        Public Property bookmark As String
        Public Property Command As String
        Public Property Type As NetOffice.PowerPointApi.Enums.MsoAnimCommandType
    End Class

    Partial Public Class ConnectorFormat
        Inherits NetOffice.COMObject
        Public Property Type As NetOffice.OfficeApi.Enums.MsoConnectorType
    End Class

    Partial Public Class CustomLayout
        Inherits NetOffice.COMObject
        Private m_Design As NetOffice.PowerPointApi.Design
        Public Property Design As NetOffice.PowerPointApi.Design
            Get
                If m_Design Is Nothing Then m_Design = NewChild(Of NetOffice.PowerPointApi.Design)()
                Return m_Design
            End Get
            Set(value As NetOffice.PowerPointApi.Design)
                m_Design = value
            End Set
        End Property
        Public Property Name As String
        Private m_Shapes As NetOffice.PowerPointApi.Shapes
        Public Property Shapes As NetOffice.PowerPointApi.Shapes
            Get
                If m_Shapes Is Nothing Then m_Shapes = NewChild(Of NetOffice.PowerPointApi.Shapes)()
                Return m_Shapes
            End Get
            Set(value As NetOffice.PowerPointApi.Shapes)
                m_Shapes = value
            End Set
        End Property
    End Class

    Partial Public Class CustomLayouts
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.CustomLayout
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class CustomerData
        Inherits NetOffice.PowerPointApi.Collection
    End Class

    Partial Public Class DataLabel
        Inherits NetOffice.COMObject
        Private m_Font As NetOffice.PowerPointApi.ChartFont
        Public Property Font As NetOffice.PowerPointApi.ChartFont
            Get
                If m_Font Is Nothing Then m_Font = NewChild(Of NetOffice.PowerPointApi.ChartFont)()
                Return m_Font
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFont)
                m_Font = value
            End Set
        End Property
    End Class

    Partial Public Class DataLabels
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Public Property Position As NetOffice.PowerPointApi.Enums.XlDataLabelPosition
    End Class

    Partial Public Class ChartDataTable
        Inherits NetOffice.COMObject
        Private m_Font As NetOffice.PowerPointApi.ChartFont
        Public Property Font As NetOffice.PowerPointApi.ChartFont
            Get
                If m_Font Is Nothing Then m_Font = NewChild(Of NetOffice.PowerPointApi.ChartFont)()
                Return m_Font
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFont)
                m_Font = value
            End Set
        End Property
    End Class

    Partial Public Class Design
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' Settable here; in PowerPoint Design.Index is read-only and gives the design's position
        ''' in the Designs collection.
        ''' </summary>
        Public Property Index As Integer
        Public Property Name As String
        Private m_SlideMaster As NetOffice.PowerPointApi._Master
        Public Property SlideMaster As NetOffice.PowerPointApi._Master
            Get
                If m_SlideMaster Is Nothing Then m_SlideMaster = NewChild(Of NetOffice.PowerPointApi.Master)()
                Return m_SlideMaster
            End Get
            Set(value As NetOffice.PowerPointApi._Master)
                m_SlideMaster = value
            End Set
        End Property
    End Class

    Partial Public Class Designs
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.Design
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class DocumentWindow
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' Settable here; in PowerPoint the Active property of a document window, like that of a
        ''' pane, is read-only and reports whether it has the focus.
        ''' </summary>
        Public Property Active As NetOffice.OfficeApi.Enums.MsoTriState
        Private m_Selection As NetOffice.PowerPointApi.Selection
        Public Property Selection As NetOffice.PowerPointApi.Selection
            Get
                If m_Selection Is Nothing Then m_Selection = NewChild(Of NetOffice.PowerPointApi.Selection)()
                Return m_Selection
            End Get
            Set(value As NetOffice.PowerPointApi.Selection)
                m_Selection = value
            End Set
        End Property
        Private m_View As NetOffice.PowerPointApi.View
        Public Property View As NetOffice.PowerPointApi.View
            Get
                If m_View Is Nothing Then m_View = NewChild(Of NetOffice.PowerPointApi.View)()
                Return m_View
            End Get
            Set(value As NetOffice.PowerPointApi.View)
                m_View = value
            End Set
        End Property
        Public Property ViewType As NetOffice.PowerPointApi.Enums.PpViewType
        Public Property Width As Single
    End Class

    Partial Public Class DocumentWindows
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.DocumentWindow
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class DownBars
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class Effect
        Inherits NetOffice.COMObject
        Private m_Behaviors As NetOffice.PowerPointApi.AnimationBehaviors
        Public Property Behaviors As NetOffice.PowerPointApi.AnimationBehaviors
            Get
                If m_Behaviors Is Nothing Then m_Behaviors = NewChild(Of NetOffice.PowerPointApi.AnimationBehaviors)()
                Return m_Behaviors
            End Get
            Set(value As NetOffice.PowerPointApi.AnimationBehaviors)
                m_Behaviors = value
            End Set
        End Property
        Private m_EffectInformation As NetOffice.PowerPointApi.EffectInformation
        Public Property EffectInformation As NetOffice.PowerPointApi.EffectInformation
            Get
                If m_EffectInformation Is Nothing Then m_EffectInformation = NewChild(Of NetOffice.PowerPointApi.EffectInformation)()
                Return m_EffectInformation
            End Get
            Set(value As NetOffice.PowerPointApi.EffectInformation)
                m_EffectInformation = value
            End Set
        End Property
        Private m_EffectParameters As NetOffice.PowerPointApi.EffectParameters
        Public Property EffectParameters As NetOffice.PowerPointApi.EffectParameters
            Get
                If m_EffectParameters Is Nothing Then m_EffectParameters = NewChild(Of NetOffice.PowerPointApi.EffectParameters)()
                Return m_EffectParameters
            End Get
            Set(value As NetOffice.PowerPointApi.EffectParameters)
                m_EffectParameters = value
            End Set
        End Property
        Public Property EffectType As NetOffice.PowerPointApi.Enums.MsoAnimEffect
        Public Property [Exit] As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Paragraph As Integer
        Private m_Shape As NetOffice.PowerPointApi.Shape
        ''' <summary>
        ''' An Effect that was never given a Shape creates a new one here, and that shape sits in no
        ''' Shapes collection; in PowerPoint Effect.Shape is the shape on the slide that the effect
        ''' animates.
        ''' </summary>
        Public Property Shape As NetOffice.PowerPointApi.Shape
            Get
                If m_Shape Is Nothing Then m_Shape = NewChild(Of NetOffice.PowerPointApi.Shape)()
                Return m_Shape
            End Get
            Set(value As NetOffice.PowerPointApi.Shape)
                m_Shape = value
            End Set
        End Property
        Private m_Timing As NetOffice.PowerPointApi.Timing
        Public Property Timing As NetOffice.PowerPointApi.Timing
            Get
                If m_Timing Is Nothing Then m_Timing = NewChild(Of NetOffice.PowerPointApi.Timing)()
                Return m_Timing
            End Get
            Set(value As NetOffice.PowerPointApi.Timing)
                m_Timing = value
            End Set
        End Property
    End Class

    Partial Public Class EffectInformation
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' A plain stored value here; in PowerPoint every EffectInformation property is read-only
        ''' and derived from the effect's settings.
        ''' </summary>
        Public Property BuildByLevelEffect As NetOffice.PowerPointApi.Enums.MsoAnimateByLevel
    End Class

    Partial Public Class EffectParameters
        Inherits NetOffice.COMObject
        Public Property Amount As Single
        Public Property Direction As NetOffice.PowerPointApi.Enums.MsoAnimDirection
        Public Property FontName As String
        Public Property Relative As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Size As Single
    End Class

    Partial Public Class ErrorBars
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class FillFormat
        Inherits NetOffice.COMObject
        Private m_BackColor As NetOffice.PowerPointApi.ColorFormat
        Public Property BackColor As NetOffice.PowerPointApi.ColorFormat
            Get
                If m_BackColor Is Nothing Then m_BackColor = NewChild(Of NetOffice.PowerPointApi.ColorFormat)()
                Return m_BackColor
            End Get
            Set(value As NetOffice.PowerPointApi.ColorFormat)
                m_BackColor = value
            End Set
        End Property
        Private m_ForeColor As NetOffice.PowerPointApi.ColorFormat
        Public Property ForeColor As NetOffice.PowerPointApi.ColorFormat
            Get
                If m_ForeColor Is Nothing Then m_ForeColor = NewChild(Of NetOffice.PowerPointApi.ColorFormat)()
                Return m_ForeColor
            End Get
            Set(value As NetOffice.PowerPointApi.ColorFormat)
                m_ForeColor = value
            End Set
        End Property
        Public Property GradientAngle As Single
        Public Property GradientColorType As NetOffice.OfficeApi.Enums.MsoGradientColorType
        Public Property GradientDegree As Single
        Private m_GradientStops As NetOffice.OfficeApi.GradientStops
        Public Property GradientStops As NetOffice.OfficeApi.GradientStops
            Get
                If m_GradientStops Is Nothing Then m_GradientStops = NewChild(Of NetOffice.OfficeApi.GradientStops)()
                Return m_GradientStops
            End Get
            Set(value As NetOffice.OfficeApi.GradientStops)
                m_GradientStops = value
            End Set
        End Property
        Public Property GradientStyle As NetOffice.OfficeApi.Enums.MsoGradientStyle
        Public Property GradientVariant As Integer
        Public Property Pattern As NetOffice.OfficeApi.Enums.MsoPatternType
        Public Property PresetGradientType As NetOffice.OfficeApi.Enums.MsoPresetGradientType
        Public Property PresetTexture As NetOffice.OfficeApi.Enums.MsoPresetTexture
        Public Property RotateWithObject As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property TextureAlignment As NetOffice.OfficeApi.Enums.MsoTextureAlignment
        Public Property TextureHorizontalScale As Single
        Public Property TextureOffsetX As Single
        Public Property TextureOffsetY As Single
        Public Property TextureTile As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property TextureVerticalScale As Single
        Public Property Transparency As Single
        ''' <summary>
        ''' Settable here and never changed when ForeColor, gradient or texture members are set; in
        ''' PowerPoint FillFormat.Type is read-only and follows the kind of fill chosen through
        ''' those members or methods such as Solid.
        ''' </summary>
        Public Property Type As NetOffice.OfficeApi.Enums.MsoFillType
        Public Property Visible As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class FilterEffect
        Inherits NetOffice.COMObject
        Public Property Reveal As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Subtype As NetOffice.PowerPointApi.Enums.MsoAnimFilterEffectSubtype
        Public Property Type As NetOffice.PowerPointApi.Enums.MsoAnimFilterEffectType
    End Class

    Partial Public Class Floor
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class Fonts
        Inherits NetOffice.PowerPointApi.Collection
    End Class

    Partial Public Class Gridlines
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class GroupShapes
        Inherits NetOffice.COMObject
        Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Shape)
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.Shape)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of NetOffice.PowerPointApi.Shape) Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Shape).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.Shape
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class Guide
        Inherits NetOffice.COMObject
        Public Property Orientation As NetOffice.PowerPointApi.Enums.PpGuideOrientation
        Public Property Position As Single
    End Class

    Partial Public Class Guides
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.Guide
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class Hyperlink
        Inherits NetOffice.COMObject
        Public Property Address As String
        Public Property SubAddress As String
    End Class

    Partial Public Class Interior
        Inherits NetOffice.COMObject
        Public Property Color As Object
        Public Property ColorIndex As Object
        Public Property Pattern As Object
    End Class

    Partial Public Class LeaderLines
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class Legend
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Public Property Position As NetOffice.PowerPointApi.Enums.XlLegendPosition
    End Class

    Partial Public Class LegendEntries
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.LegendEntry)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.LegendEntry
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class LegendEntry
        Inherits NetOffice.COMObject
        Private m_Font As NetOffice.PowerPointApi.ChartFont
        Public Property Font As NetOffice.PowerPointApi.ChartFont
            Get
                If m_Font Is Nothing Then m_Font = NewChild(Of NetOffice.PowerPointApi.ChartFont)()
                Return m_Font
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFont)
                m_Font = value
            End Set
        End Property
        Private m_LegendKey As NetOffice.PowerPointApi.LegendKey
        Public Property LegendKey As NetOffice.PowerPointApi.LegendKey
            Get
                If m_LegendKey Is Nothing Then m_LegendKey = NewChild(Of NetOffice.PowerPointApi.LegendKey)()
                Return m_LegendKey
            End Get
            Set(value As NetOffice.PowerPointApi.LegendKey)
                m_LegendKey = value
            End Set
        End Property
    End Class

    Partial Public Class LegendKey
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class LineFormat
        Inherits NetOffice.COMObject
        Private m_BackColor As NetOffice.PowerPointApi.ColorFormat
        Public Property BackColor As NetOffice.PowerPointApi.ColorFormat
            Get
                If m_BackColor Is Nothing Then m_BackColor = NewChild(Of NetOffice.PowerPointApi.ColorFormat)()
                Return m_BackColor
            End Get
            Set(value As NetOffice.PowerPointApi.ColorFormat)
                m_BackColor = value
            End Set
        End Property
        Public Property BeginArrowheadLength As NetOffice.OfficeApi.Enums.MsoArrowheadLength
        Public Property BeginArrowheadStyle As NetOffice.OfficeApi.Enums.MsoArrowheadStyle
        Public Property BeginArrowheadWidth As NetOffice.OfficeApi.Enums.MsoArrowheadWidth
        Public Property DashStyle As NetOffice.OfficeApi.Enums.MsoLineDashStyle
        Public Property EndArrowheadLength As NetOffice.OfficeApi.Enums.MsoArrowheadLength
        Public Property EndArrowheadStyle As NetOffice.OfficeApi.Enums.MsoArrowheadStyle
        Public Property EndArrowheadWidth As NetOffice.OfficeApi.Enums.MsoArrowheadWidth
        Private m_ForeColor As NetOffice.PowerPointApi.ColorFormat
        Public Property ForeColor As NetOffice.PowerPointApi.ColorFormat
            Get
                If m_ForeColor Is Nothing Then m_ForeColor = NewChild(Of NetOffice.PowerPointApi.ColorFormat)()
                Return m_ForeColor
            End Get
            Set(value As NetOffice.PowerPointApi.ColorFormat)
                m_ForeColor = value
            End Set
        End Property
        Public Property Pattern As NetOffice.OfficeApi.Enums.MsoPatternType
        Public Property Style As NetOffice.OfficeApi.Enums.MsoLineStyle
        Public Property Transparency As Single
        Public Property Visible As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Weight As Single
    End Class

    Partial Public Class Master
        Inherits NetOffice.PowerPointApi._Master
    End Class

    Partial Public Class MotionEffect
        Inherits NetOffice.COMObject
        Public Property ByX As Single
        Public Property ByY As Single
        Public Property FromX As Single
        Public Property FromY As Single
        Public Property Path As String
        Public Property ToX As Single
        Public Property ToY As Single
    End Class

    Partial Public Class PageSetup
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' SlideHeight, SlideWidth and SlideSize are independent stored values here. In PowerPoint
        ''' choosing a SlideSize also changes SlideWidth and SlideHeight, and setting either
        ''' dimension turns SlideSize to custom.
        ''' </summary>
        Public Property SlideHeight As Single
        Public Property SlideOrientation As NetOffice.OfficeApi.Enums.MsoOrientation
        Public Property SlideSize As NetOffice.PowerPointApi.Enums.PpSlideSizeType
        Public Property SlideWidth As Single
    End Class

    Partial Public Class Pane
        Inherits NetOffice.COMObject
        Public Property Active As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property ViewType As NetOffice.PowerPointApi.Enums.PpViewType
    End Class

    Partial Public Class Panes
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.Pane
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class PictureFormat
        Inherits NetOffice.COMObject
        Public Property CropBottom As Single
        Public Property CropLeft As Single
        Public Property CropRight As Single
        Public Property CropTop As Single
    End Class

    Partial Public Class PlaceholderFormat
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' ContainedType and Type are settable here; in PowerPoint both are read-only and describe
        ''' the placeholder as it exists on the slide.
        ''' </summary>
        Public Property ContainedType As NetOffice.OfficeApi.Enums.MsoShapeType
        Public Property Type As NetOffice.PowerPointApi.Enums.PpPlaceholderType
    End Class

    Partial Public Class Placeholders
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.Shape)
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.Shape
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class PlotArea
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class Point
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class Presentation
        Inherits NetOffice.PowerPointApi._Presentation
    End Class

    Partial Public Class Presentations
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.Presentation
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class PrintOptions
        Inherits NetOffice.COMObject
        Private m_Ranges As NetOffice.PowerPointApi.PrintRanges
        Public Property Ranges As NetOffice.PowerPointApi.PrintRanges
            Get
                If m_Ranges Is Nothing Then m_Ranges = NewChild(Of NetOffice.PowerPointApi.PrintRanges)()
                Return m_Ranges
            End Get
            Set(value As NetOffice.PowerPointApi.PrintRanges)
                m_Ranges = value
            End Set
        End Property
        Public Property RangeType As NetOffice.PowerPointApi.Enums.PpPrintRangeType
    End Class

    Partial Public Class PrintRange
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class PrintRanges
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' Returns Nothing and stores no range; in PowerPoint this appends the slide range from
        ''' start to end to the print ranges and returns the new PrintRange.
        ''' </summary>
        Public Function Add(start As Integer, [end] As Integer) As NetOffice.PowerPointApi.PrintRange
            Return Nothing
        End Function
        ''' <summary>
        ''' Does nothing here; in PowerPoint it removes every range added to the print options.
        ''' </summary>
        Public Sub ClearAll()
        End Sub
    End Class

    Partial Public Class PropertyEffect
        Inherits NetOffice.COMObject
        Public Property [From] As Object
        Private m_Points As NetOffice.PowerPointApi.AnimationPoints
        Public Property Points As NetOffice.PowerPointApi.AnimationPoints
            Get
                If m_Points Is Nothing Then m_Points = NewChild(Of NetOffice.PowerPointApi.AnimationPoints)()
                Return m_Points
            End Get
            Set(value As NetOffice.PowerPointApi.AnimationPoints)
                m_Points = value
            End Set
        End Property
        Public Property [Property] As NetOffice.PowerPointApi.Enums.MsoAnimProperty
        Public Property [To] As Object
    End Class

    Partial Public Class ProtectedViewWindow
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class ProtectedViewWindows
        Inherits NetOffice.PowerPointApi.Collection
    End Class

    Partial Public Class RotationEffect
        Inherits NetOffice.COMObject
        Public Property By As Single
        Public Property [From] As Single
        Public Property [To] As Single
    End Class

    Partial Public Class Row
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class Rows
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.Row
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class Ruler
        Inherits NetOffice.COMObject
        Private m_Levels As NetOffice.PowerPointApi.RulerLevels
        Public Property Levels As NetOffice.PowerPointApi.RulerLevels
            Get
                If m_Levels Is Nothing Then m_Levels = NewChild(Of NetOffice.PowerPointApi.RulerLevels)()
                Return m_Levels
            End Get
            Set(value As NetOffice.PowerPointApi.RulerLevels)
                m_Levels = value
            End Set
        End Property
        Private m_TabStops As NetOffice.PowerPointApi.TabStops
        Public Property TabStops As NetOffice.PowerPointApi.TabStops
            Get
                If m_TabStops Is Nothing Then m_TabStops = NewChild(Of NetOffice.PowerPointApi.TabStops)()
                Return m_TabStops
            End Get
            Set(value As NetOffice.PowerPointApi.TabStops)
                m_TabStops = value
            End Set
        End Property
    End Class

    Partial Public Class RulerLevel
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class RulerLevels
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.RulerLevel
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class ScaleEffect
        Inherits NetOffice.COMObject
        Public Property ByX As Single
        Public Property ByY As Single
        Public Property FromX As Single
        Public Property FromY As Single
        Public Property ToX As Single
        Public Property ToY As Single
    End Class

    Partial Public Class SectionProperties
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class Sequence
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Integer) As NetOffice.PowerPointApi.Effect
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class Series
        Inherits NetOffice.COMObject
        Public Property ChartType As NetOffice.OfficeApi.Enums.XlChartType
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Public Property Formula As String
        Public Property HasDataLabels As Boolean
        Public Property Name As String
        Public Property XValues As Object
        Private m_ErrorBars As NetOffice.PowerPointApi.ErrorBars
        Public Property ErrorBars As NetOffice.PowerPointApi.ErrorBars
            Get
                If m_ErrorBars Is Nothing Then m_ErrorBars = NewChild(Of NetOffice.PowerPointApi.ErrorBars)()
                Return m_ErrorBars
            End Get
            Set(value As NetOffice.PowerPointApi.ErrorBars)
                m_ErrorBars = value
            End Set
        End Property
        Private m_LeaderLines As NetOffice.PowerPointApi.LeaderLines
        Public Property LeaderLines As NetOffice.PowerPointApi.LeaderLines
            Get
                If m_LeaderLines Is Nothing Then m_LeaderLines = NewChild(Of NetOffice.PowerPointApi.LeaderLines)()
                Return m_LeaderLines
            End Get
            Set(value As NetOffice.PowerPointApi.LeaderLines)
                m_LeaderLines = value
            End Set
        End Property
        ''' <summary>
        ''' HasLeaderLines and HasErrorBars are not tied to LeaderLines or ErrorBars, which are
        ''' created on first read regardless; in PowerPoint these flags add or remove the elements.
        ''' </summary>
        Public Property HasLeaderLines As Boolean
        Public Property HasErrorBars As Boolean
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class SetEffect
        Inherits NetOffice.COMObject
        Public Property [Property] As NetOffice.PowerPointApi.Enums.MsoAnimProperty
        Public Property [To] As Object
    End Class

    Partial Public Class ShadowFormat
        Inherits NetOffice.COMObject
        Public Property Blur As Single
        Private m_ForeColor As NetOffice.PowerPointApi.ColorFormat
        Public Property ForeColor As NetOffice.PowerPointApi.ColorFormat
            Get
                If m_ForeColor Is Nothing Then m_ForeColor = NewChild(Of NetOffice.PowerPointApi.ColorFormat)()
                Return m_ForeColor
            End Get
            Set(value As NetOffice.PowerPointApi.ColorFormat)
                m_ForeColor = value
            End Set
        End Property
        Public Property Obscured As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property OffsetX As Single
        Public Property OffsetY As Single
        Public Property RotateWithShape As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Size As Single
        Public Property Style As NetOffice.OfficeApi.Enums.MsoShadowStyle
        Public Property Transparency As Single
        Public Property Type As NetOffice.OfficeApi.Enums.MsoShadowType
        Public Property Visible As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class Shape
        Inherits NetOffice.COMObject
        Private m_Adjustments As NetOffice.PowerPointApi.Adjustments
        Public Property Adjustments As NetOffice.PowerPointApi.Adjustments
            Get
                If m_Adjustments Is Nothing Then m_Adjustments = NewChild(Of NetOffice.PowerPointApi.Adjustments)()
                Return m_Adjustments
            End Get
            Set(value As NetOffice.PowerPointApi.Adjustments)
                m_Adjustments = value
            End Set
        End Property
        Public Property AutoShapeType As NetOffice.OfficeApi.Enums.MsoAutoShapeType
        Public Property BlackWhiteMode As NetOffice.OfficeApi.Enums.MsoBlackWhiteMode
        Private m_Chart As NetOffice.PowerPointApi.Chart
        ''' <summary>
        ''' Any shape hands out a Chart here, created on first read whatever HasChart holds;
        ''' PowerPoint raises an error when Chart is read on a shape that has no chart.
        ''' </summary>
        Public Property Chart As NetOffice.PowerPointApi.Chart
            Get
                If m_Chart Is Nothing Then m_Chart = NewChild(Of NetOffice.PowerPointApi.Chart)()
                Return m_Chart
            End Get
            Set(value As NetOffice.PowerPointApi.Chart)
                m_Chart = value
            End Set
        End Property
        ''' <summary>
        ''' Settable here and unrelated to ConnectorFormat, which any shape creates on first read;
        ''' in PowerPoint Connector is read-only and ConnectorFormat is only usable on connectors.
        ''' </summary>
        Public Property Connector As NetOffice.OfficeApi.Enums.MsoTriState
        Private m_ConnectorFormat As NetOffice.PowerPointApi.ConnectorFormat
        Public Property ConnectorFormat As NetOffice.PowerPointApi.ConnectorFormat
            Get
                If m_ConnectorFormat Is Nothing Then m_ConnectorFormat = NewChild(Of NetOffice.PowerPointApi.ConnectorFormat)()
                Return m_ConnectorFormat
            End Get
            Set(value As NetOffice.PowerPointApi.ConnectorFormat)
                m_ConnectorFormat = value
            End Set
        End Property
        Private m_CustomerData As NetOffice.PowerPointApi.CustomerData
        Public Property CustomerData As NetOffice.PowerPointApi.CustomerData
            Get
                If m_CustomerData Is Nothing Then m_CustomerData = NewChild(Of NetOffice.PowerPointApi.CustomerData)()
                Return m_CustomerData
            End Get
            Set(value As NetOffice.PowerPointApi.CustomerData)
                m_CustomerData = value
            End Set
        End Property
        Private m_Fill As NetOffice.PowerPointApi.FillFormat
        Public Property Fill As NetOffice.PowerPointApi.FillFormat
            Get
                If m_Fill Is Nothing Then m_Fill = NewChild(Of NetOffice.PowerPointApi.FillFormat)()
                Return m_Fill
            End Get
            Set(value As NetOffice.PowerPointApi.FillFormat)
                m_Fill = value
            End Set
        End Property
        Private m_Glow As NetOffice.OfficeApi.GlowFormat
        Public Property Glow As NetOffice.OfficeApi.GlowFormat
            Get
                If m_Glow Is Nothing Then m_Glow = NewChild(Of NetOffice.OfficeApi.GlowFormat)()
                Return m_Glow
            End Get
            Set(value As NetOffice.OfficeApi.GlowFormat)
                m_Glow = value
            End Set
        End Property
        ''' <summary>
        ''' These Has flags are plain settable values that start at the enum's zero value. They are
        ''' not tied to Chart, TextFrame or the other parts; in PowerPoint they are read-only and
        ''' reflect what the shape actually contains.
        ''' </summary>
        Public Property HasChart As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property HasDiagram As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property HasDiagramNode As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property HasSmartArt As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property HasTable As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property HasTextFrame As NetOffice.OfficeApi.Enums.MsoTriState
        Private m_Line As NetOffice.PowerPointApi.LineFormat
        Public Property Line As NetOffice.PowerPointApi.LineFormat
            Get
                If m_Line Is Nothing Then m_Line = NewChild(Of NetOffice.PowerPointApi.LineFormat)()
                Return m_Line
            End Get
            Set(value As NetOffice.PowerPointApi.LineFormat)
                m_Line = value
            End Set
        End Property
        Public Property LockAspectRatio As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Name As String
        Private m_Nodes As NetOffice.PowerPointApi.ShapeNodes
        Public Property Nodes As NetOffice.PowerPointApi.ShapeNodes
            Get
                If m_Nodes Is Nothing Then m_Nodes = NewChild(Of NetOffice.PowerPointApi.ShapeNodes)()
                Return m_Nodes
            End Get
            Set(value As NetOffice.PowerPointApi.ShapeNodes)
                m_Nodes = value
            End Set
        End Property
        ''' <summary>
        ''' Settable here, storing the value in ParentObject; in PowerPoint Shape.Parent is
        ''' read-only and gives the object that contains the shape.
        ''' </summary>
        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
        Private m_PictureFormat As NetOffice.PowerPointApi.PictureFormat
        Public Property PictureFormat As NetOffice.PowerPointApi.PictureFormat
            Get
                If m_PictureFormat Is Nothing Then m_PictureFormat = NewChild(Of NetOffice.PowerPointApi.PictureFormat)()
                Return m_PictureFormat
            End Get
            Set(value As NetOffice.PowerPointApi.PictureFormat)
                m_PictureFormat = value
            End Set
        End Property
        Private m_PlaceholderFormat As NetOffice.PowerPointApi.PlaceholderFormat
        ''' <summary>
        ''' Created on first read for any shape; PowerPoint raises an error when PlaceholderFormat
        ''' is read on a shape that is not a placeholder.
        ''' </summary>
        Public Property PlaceholderFormat As NetOffice.PowerPointApi.PlaceholderFormat
            Get
                If m_PlaceholderFormat Is Nothing Then m_PlaceholderFormat = NewChild(Of NetOffice.PowerPointApi.PlaceholderFormat)()
                Return m_PlaceholderFormat
            End Get
            Set(value As NetOffice.PowerPointApi.PlaceholderFormat)
                m_PlaceholderFormat = value
            End Set
        End Property
        Private m_Reflection As NetOffice.OfficeApi.ReflectionFormat
        Public Property Reflection As NetOffice.OfficeApi.ReflectionFormat
            Get
                If m_Reflection Is Nothing Then m_Reflection = NewChild(Of NetOffice.OfficeApi.ReflectionFormat)()
                Return m_Reflection
            End Get
            Set(value As NetOffice.OfficeApi.ReflectionFormat)
                m_Reflection = value
            End Set
        End Property
        Public Property Rotation As Single
        Private m_Shadow As NetOffice.PowerPointApi.ShadowFormat
        Public Property Shadow As NetOffice.PowerPointApi.ShadowFormat
            Get
                If m_Shadow Is Nothing Then m_Shadow = NewChild(Of NetOffice.PowerPointApi.ShadowFormat)()
                Return m_Shadow
            End Get
            Set(value As NetOffice.PowerPointApi.ShadowFormat)
                m_Shadow = value
            End Set
        End Property
        Private m_SoftEdge As NetOffice.OfficeApi.SoftEdgeFormat
        Public Property SoftEdge As NetOffice.OfficeApi.SoftEdgeFormat
            Get
                If m_SoftEdge Is Nothing Then m_SoftEdge = NewChild(Of NetOffice.OfficeApi.SoftEdgeFormat)()
                Return m_SoftEdge
            End Get
            Set(value As NetOffice.OfficeApi.SoftEdgeFormat)
                m_SoftEdge = value
            End Set
        End Property
        Private m_Tags As NetOffice.PowerPointApi.Tags
        Public Property Tags As NetOffice.PowerPointApi.Tags
            Get
                If m_Tags Is Nothing Then m_Tags = NewChild(Of NetOffice.PowerPointApi.Tags)()
                Return m_Tags
            End Get
            Set(value As NetOffice.PowerPointApi.Tags)
                m_Tags = value
            End Set
        End Property
        Private m_TextFrame As NetOffice.PowerPointApi.TextFrame
        ''' <summary>
        ''' Created on first read for every shape, whatever HasTextFrame says; in PowerPoint reading
        ''' TextFrame on a shape that cannot hold text raises an error.
        ''' </summary>
        Public Property TextFrame As NetOffice.PowerPointApi.TextFrame
            Get
                If m_TextFrame Is Nothing Then m_TextFrame = NewChild(Of NetOffice.PowerPointApi.TextFrame)()
                Return m_TextFrame
            End Get
            Set(value As NetOffice.PowerPointApi.TextFrame)
                m_TextFrame = value
            End Set
        End Property
        Private m_TextFrame2 As NetOffice.PowerPointApi.TextFrame2
        Public Property TextFrame2 As NetOffice.PowerPointApi.TextFrame2
            Get
                If m_TextFrame2 Is Nothing Then m_TextFrame2 = NewChild(Of NetOffice.PowerPointApi.TextFrame2)()
                Return m_TextFrame2
            End Get
            Set(value As NetOffice.PowerPointApi.TextFrame2)
                m_TextFrame2 = value
            End Set
        End Property
        Private m_ThreeD As NetOffice.PowerPointApi.ThreeDFormat
        Public Property ThreeD As NetOffice.PowerPointApi.ThreeDFormat
            Get
                If m_ThreeD Is Nothing Then m_ThreeD = NewChild(Of NetOffice.PowerPointApi.ThreeDFormat)()
                Return m_ThreeD
            End Get
            Set(value As NetOffice.PowerPointApi.ThreeDFormat)
                m_ThreeD = value
            End Set
        End Property
        ''' <summary>
        ''' Settable here with no effect on the other members; in PowerPoint Shape.Type is read-only
        ''' and is fixed by the kind of shape.
        ''' </summary>
        Public Property Type As NetOffice.OfficeApi.Enums.MsoShapeType
        Public Property Visible As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class ShapeNode
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class ShapeNodes
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.ShapeNode)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.ShapeNode
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class ShapeRange
        Inherits NetOffice.COMObject
        Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Shape)
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.Shape)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of NetOffice.PowerPointApi.Shape) Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Shape).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.Shape
            Get
                Return PickItem(Items, index)
            End Get
        End Property
        ''' <summary>
        ''' Settable and backed by ParentObject here; in PowerPoint a ShapeRange's Parent is
        ''' read-only.
        ''' </summary>
        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
    End Class

    Partial Public Class Shapes
        Inherits NetOffice.COMObject
        Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Shape)
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.Shape)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        ''' <summary>
        ''' Enumerates a copy of Items taken when the loop starts, so shapes added to or removed
        ''' from Items during the loop do not disturb it; PowerPoint's Shapes always reflects the
        ''' live slide.
        ''' </summary>
        Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of NetOffice.PowerPointApi.Shape) Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Shape).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.Shape
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class Slide
        Inherits NetOffice.PowerPointApi._Slide
    End Class

    Partial Public Class SlideRange
        Inherits NetOffice.COMObject
        Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Slide)
        Friend ReadOnly Items As New System.Collections.Generic.List(Of NetOffice.PowerPointApi.Slide)
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Public Function GetEnumerator() As System.Collections.Generic.IEnumerator(Of NetOffice.PowerPointApi.Slide) Implements System.Collections.Generic.IEnumerable(Of NetOffice.PowerPointApi.Slide).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function
        Private Function GetEnumeratorUntyped() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.Slide
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class SlideShowTransition
        Inherits NetOffice.COMObject
        Public Property EntryEffect As Integer
        Public Property Hidden As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class SlideShowWindow
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class SlideShowWindows
        Inherits NetOffice.PowerPointApi.Collection
    End Class

    Partial Public Class Slides
        Inherits NetOffice.PowerPointApi.Collection
        Default Public ReadOnly Property Item(index As Object) As NetOffice.PowerPointApi.Slide
            Get
                Return PickItem(InnerList, index)
            End Get
        End Property
    End Class

    Partial Public Class TabStop
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class TabStops
        Inherits NetOffice.PowerPointApi.Collection
        Public Property DefaultSpacing As Single
    End Class

    Partial Public Class Table
        Inherits NetOffice.COMObject
        Public Property AlternativeText As String
        Private m_Columns As NetOffice.PowerPointApi.Columns
        ''' <summary>
        ''' Columns and Rows are separate collections created on first read and linked neither to
        ''' each other nor to any cells; in PowerPoint they always match the table's grid.
        ''' </summary>
        Public Property Columns As NetOffice.PowerPointApi.Columns
            Get
                If m_Columns Is Nothing Then m_Columns = NewChild(Of NetOffice.PowerPointApi.Columns)()
                Return m_Columns
            End Get
            Set(value As NetOffice.PowerPointApi.Columns)
                m_Columns = value
            End Set
        End Property
        Public Property FirstCol As Boolean
        Public Property FirstRow As Boolean
        Public Property HorizBanding As Boolean
        Public Property LastCol As Boolean
        Public Property LastRow As Boolean
        ''' <summary>
        ''' Settable here; in PowerPoint Table.Parent is read-only and gives the shape that holds
        ''' the table.
        ''' </summary>
        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
        Private m_Rows As NetOffice.PowerPointApi.Rows
        Public Property Rows As NetOffice.PowerPointApi.Rows
            Get
                If m_Rows Is Nothing Then m_Rows = NewChild(Of NetOffice.PowerPointApi.Rows)()
                Return m_Rows
            End Get
            Set(value As NetOffice.PowerPointApi.Rows)
                m_Rows = value
            End Set
        End Property
        Private m_Style As NetOffice.PowerPointApi.TableStyle
        ''' <summary>
        ''' The setter swaps the style object directly; in PowerPoint Table.Style is read-only and a
        ''' style is applied with the table's ApplyStyle method.
        ''' </summary>
        Public Property Style As NetOffice.PowerPointApi.TableStyle
            Get
                If m_Style Is Nothing Then m_Style = NewChild(Of NetOffice.PowerPointApi.TableStyle)()
                Return m_Style
            End Get
            Set(value As NetOffice.PowerPointApi.TableStyle)
                m_Style = value
            End Set
        End Property
        Public Property TableDirection As NetOffice.PowerPointApi.Enums.PpDirection
        Public Property Title As String
        Public Property VertBanding As Boolean
    End Class

    Partial Public Class TableStyle
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' Settable here; in PowerPoint TableStyle.Id is read-only and identifies a built-in or
        ''' document table style.
        ''' </summary>
        Public Property Id As String
    End Class

    Partial Public Class Tags
        Inherits NetOffice.PowerPointApi.Collection
    End Class

    Partial Public Class TextFrame
        Inherits NetOffice.COMObject
        Public Property AutoSize As NetOffice.PowerPointApi.Enums.PpAutoSize
        Public Property HorizontalAnchor As NetOffice.OfficeApi.Enums.MsoHorizontalAnchor
        Public Property MarginBottom As Single
        Public Property MarginLeft As Single
        Public Property MarginRight As Single
        Public Property MarginTop As Single
        Public Property Orientation As NetOffice.OfficeApi.Enums.MsoTextOrientation
        Private m_Ruler As NetOffice.PowerPointApi.Ruler
        Public Property Ruler As NetOffice.PowerPointApi.Ruler
            Get
                If m_Ruler Is Nothing Then m_Ruler = NewChild(Of NetOffice.PowerPointApi.Ruler)()
                Return m_Ruler
            End Get
            Set(value As NetOffice.PowerPointApi.Ruler)
                m_Ruler = value
            End Set
        End Property
        Public Property VerticalAnchor As NetOffice.OfficeApi.Enums.MsoVerticalAnchor
        Public Property WordWrap As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class TextFrame2
        Inherits NetOffice.COMObject
        Public Property AutoSize As NetOffice.OfficeApi.Enums.MsoAutoSize
        Public Property MarginLeft As Single
        Public Property VerticalAnchor As NetOffice.OfficeApi.Enums.MsoVerticalAnchor
        Public Property WordWrap As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class TextStyle
        Inherits NetOffice.COMObject
        Private m_TextFrame As NetOffice.PowerPointApi.TextFrame
        Public Property TextFrame As NetOffice.PowerPointApi.TextFrame
            Get
                If m_TextFrame Is Nothing Then m_TextFrame = NewChild(Of NetOffice.PowerPointApi.TextFrame)()
                Return m_TextFrame
            End Get
            Set(value As NetOffice.PowerPointApi.TextFrame)
                m_TextFrame = value
            End Set
        End Property
    End Class

    Partial Public Class TextStyles
        Inherits NetOffice.COMObject
        Private ReadOnly m_Item As New System.Collections.Generic.Dictionary(Of NetOffice.PowerPointApi.Enums.PpTextStyleType, NetOffice.PowerPointApi.TextStyle)
        Default Public ReadOnly Property Item(type As NetOffice.PowerPointApi.Enums.PpTextStyleType) As NetOffice.PowerPointApi.TextStyle
            Get
                Dim v As NetOffice.PowerPointApi.TextStyle = Nothing
                If Not m_Item.TryGetValue(type, v) Then
                    v = NewChild(Of NetOffice.PowerPointApi.TextStyle)()
                    m_Item(type) = v
                End If
                Return v
            End Get
        End Property
    End Class

    Partial Public Class ThreeDFormat
        Inherits NetOffice.COMObject
        Public Property BevelBottomDepth As Single
        Public Property BevelBottomInset As Single
        Public Property BevelBottomType As NetOffice.OfficeApi.Enums.MsoBevelType
        Public Property BevelTopDepth As Single
        Public Property BevelTopInset As Single
        Public Property BevelTopType As NetOffice.OfficeApi.Enums.MsoBevelType
        Private m_ContourColor As NetOffice.PowerPointApi.ColorFormat
        Public Property ContourColor As NetOffice.PowerPointApi.ColorFormat
            Get
                If m_ContourColor Is Nothing Then m_ContourColor = NewChild(Of NetOffice.PowerPointApi.ColorFormat)()
                Return m_ContourColor
            End Get
            Set(value As NetOffice.PowerPointApi.ColorFormat)
                m_ContourColor = value
            End Set
        End Property
        Public Property ContourWidth As Single
        Public Property Depth As Single
        Private m_ExtrusionColor As NetOffice.PowerPointApi.ColorFormat
        Public Property ExtrusionColor As NetOffice.PowerPointApi.ColorFormat
            Get
                If m_ExtrusionColor Is Nothing Then m_ExtrusionColor = NewChild(Of NetOffice.PowerPointApi.ColorFormat)()
                Return m_ExtrusionColor
            End Get
            Set(value As NetOffice.PowerPointApi.ColorFormat)
                m_ExtrusionColor = value
            End Set
        End Property
        Public Property ExtrusionColorType As NetOffice.OfficeApi.Enums.MsoExtrusionColorType
        Public Property FieldOfView As Single
        Public Property LightAngle As Single
        Public Property Perspective As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property PresetLighting As NetOffice.OfficeApi.Enums.MsoLightRigType
        Public Property PresetLightingDirection As NetOffice.OfficeApi.Enums.MsoPresetLightingDirection
        Public Property PresetLightingSoftness As NetOffice.OfficeApi.Enums.MsoPresetLightingSoftness
        Public Property PresetMaterial As NetOffice.OfficeApi.Enums.MsoPresetMaterial
        Public Property RotationX As Single
        Public Property RotationY As Single
        Public Property RotationZ As Single
        Public Property Visible As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Z As Single
    End Class

    Partial Public Class TickLabels
        Inherits NetOffice.COMObject
        Private m_Font As NetOffice.PowerPointApi.ChartFont
        Public Property Font As NetOffice.PowerPointApi.ChartFont
            Get
                If m_Font Is Nothing Then m_Font = NewChild(Of NetOffice.PowerPointApi.ChartFont)()
                Return m_Font
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFont)
                m_Font = value
            End Set
        End Property
    End Class

    Partial Public Class TimeLine
        Inherits NetOffice.COMObject
        Private m_MainSequence As NetOffice.PowerPointApi.Sequence
        Public Property MainSequence As NetOffice.PowerPointApi.Sequence
            Get
                If m_MainSequence Is Nothing Then m_MainSequence = NewChild(Of NetOffice.PowerPointApi.Sequence)()
                Return m_MainSequence
            End Get
            Set(value As NetOffice.PowerPointApi.Sequence)
                m_MainSequence = value
            End Set
        End Property
    End Class

    Partial Public Class Timing
        Inherits NetOffice.COMObject
        Public Property Accelerate As Single
        Public Property AutoReverse As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property BounceEnd As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property BounceEndIntensity As Single
        Public Property Decelerate As Single
        Public Property Duration As Single
        Public Property RepeatCount As Integer
        Public Property RepeatDuration As Single
        Public Property Restart As NetOffice.PowerPointApi.Enums.MsoAnimEffectRestart
        Public Property RewindAtEnd As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property SmoothEnd As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property SmoothStart As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Speed As Single
        Public Property TriggerBookmark As String
        Public Property TriggerDelayTime As Single
        Private m_TriggerShape As NetOffice.PowerPointApi.Shape
        ''' <summary>
        ''' A Timing that was never given a trigger shape creates a new Shape here that belongs to
        ''' no slide; in PowerPoint TriggerShape is the existing shape whose click starts the
        ''' effect.
        ''' </summary>
        Public Property TriggerShape As NetOffice.PowerPointApi.Shape
            Get
                If m_TriggerShape Is Nothing Then m_TriggerShape = NewChild(Of NetOffice.PowerPointApi.Shape)()
                Return m_TriggerShape
            End Get
            Set(value As NetOffice.PowerPointApi.Shape)
                m_TriggerShape = value
            End Set
        End Property
        Public Property TriggerType As NetOffice.PowerPointApi.Enums.MsoAnimTriggerType
    End Class

    Partial Public Class Trendline
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class UpBars
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class View
        Inherits NetOffice.COMObject
        Public Property ZoomToFit As NetOffice.OfficeApi.Enums.MsoTriState
    End Class

    Partial Public Class Walls
        Inherits NetOffice.COMObject
        Private m_Format As NetOffice.PowerPointApi.ChartFormat
        Public Property Format As NetOffice.PowerPointApi.ChartFormat
            Get
                If m_Format Is Nothing Then m_Format = NewChild(Of NetOffice.PowerPointApi.ChartFormat)()
                Return m_Format
            End Get
            Set(value As NetOffice.PowerPointApi.ChartFormat)
                m_Format = value
            End Set
        End Property
        Private m_Border As NetOffice.PowerPointApi.ChartBorder
        Public Property Border As NetOffice.PowerPointApi.ChartBorder
            Get
                If m_Border Is Nothing Then m_Border = NewChild(Of NetOffice.PowerPointApi.ChartBorder)()
                Return m_Border
            End Get
            Set(value As NetOffice.PowerPointApi.ChartBorder)
                m_Border = value
            End Set
        End Property
        Private m_Interior As NetOffice.PowerPointApi.Interior
        Public Property Interior As NetOffice.PowerPointApi.Interior
            Get
                If m_Interior Is Nothing Then m_Interior = NewChild(Of NetOffice.PowerPointApi.Interior)()
                Return m_Interior
            End Get
            Set(value As NetOffice.PowerPointApi.Interior)
                m_Interior = value
            End Set
        End Property
    End Class

    Partial Public Class _Application
        Inherits NetOffice.COMObject
        ''' <summary>
        ''' Empty here; in PowerPoint it activates the application's window.
        ''' </summary>
        Public Sub Activate()
        End Sub
        ''' <summary>
        ''' Settable here; in PowerPoint Application.Active is read-only and reports whether the
        ''' application has the focus.
        ''' </summary>
        Public Property Active As NetOffice.OfficeApi.Enums.MsoTriState
        Private m_ActiveProtectedViewWindow As NetOffice.PowerPointApi.ProtectedViewWindow
        Public Property ActiveProtectedViewWindow As NetOffice.PowerPointApi.ProtectedViewWindow
            Get
                If m_ActiveProtectedViewWindow Is Nothing Then m_ActiveProtectedViewWindow = NewChild(Of NetOffice.PowerPointApi.ProtectedViewWindow)()
                Return m_ActiveProtectedViewWindow
            End Get
            Set(value As NetOffice.PowerPointApi.ProtectedViewWindow)
                m_ActiveProtectedViewWindow = value
            End Set
        End Property
        Private m_COMAddIns As NetOffice.OfficeApi.COMAddIns
        ''' <summary>
        ''' This and the other application-level collections, such as CommandBars, Presentations and
        ''' the window collections, can be replaced through their setters here; in PowerPoint they
        ''' are read-only.
        ''' </summary>
        Public Property COMAddIns As NetOffice.OfficeApi.COMAddIns
            Get
                If m_COMAddIns Is Nothing Then m_COMAddIns = NewChild(Of NetOffice.OfficeApi.COMAddIns)()
                Return m_COMAddIns
            End Get
            Set(value As NetOffice.OfficeApi.COMAddIns)
                m_COMAddIns = value
            End Set
        End Property
        Private m_LanguageSettings As NetOffice.OfficeApi.LanguageSettings
        Public ReadOnly Property LanguageSettings As NetOffice.OfficeApi.LanguageSettings
            Get
                If m_LanguageSettings Is Nothing Then m_LanguageSettings = NewChild(Of NetOffice.OfficeApi.LanguageSettings)()
                Return m_LanguageSettings
            End Get
        End Property
        Private m_CommandBars As NetOffice.OfficeApi.CommandBars
        Public Property CommandBars As NetOffice.OfficeApi.CommandBars
            Get
                If m_CommandBars Is Nothing Then m_CommandBars = NewChild(Of NetOffice.OfficeApi.CommandBars)()
                Return m_CommandBars
            End Get
            Set(value As NetOffice.OfficeApi.CommandBars)
                m_CommandBars = value
            End Set
        End Property
        Public Property DisplayGuides As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Height As Single
        Public Property Left As Single
        Private m_Presentations As NetOffice.PowerPointApi.Presentations
        Public Property Presentations As NetOffice.PowerPointApi.Presentations
            Get
                If m_Presentations Is Nothing Then m_Presentations = NewChild(Of NetOffice.PowerPointApi.Presentations)()
                Return m_Presentations
            End Get
            Set(value As NetOffice.PowerPointApi.Presentations)
                m_Presentations = value
            End Set
        End Property
        Private m_ProtectedViewWindows As NetOffice.PowerPointApi.ProtectedViewWindows
        Public Property ProtectedViewWindows As NetOffice.PowerPointApi.ProtectedViewWindows
            Get
                If m_ProtectedViewWindows Is Nothing Then m_ProtectedViewWindows = NewChild(Of NetOffice.PowerPointApi.ProtectedViewWindows)()
                Return m_ProtectedViewWindows
            End Get
            Set(value As NetOffice.PowerPointApi.ProtectedViewWindows)
                m_ProtectedViewWindows = value
            End Set
        End Property
        Private m_SlideShowWindows As NetOffice.PowerPointApi.SlideShowWindows
        Public Property SlideShowWindows As NetOffice.PowerPointApi.SlideShowWindows
            Get
                If m_SlideShowWindows Is Nothing Then m_SlideShowWindows = NewChild(Of NetOffice.PowerPointApi.SlideShowWindows)()
                Return m_SlideShowWindows
            End Get
            Set(value As NetOffice.PowerPointApi.SlideShowWindows)
                m_SlideShowWindows = value
            End Set
        End Property
        ''' <summary>
        ''' Empty here, so no undo boundary is recorded; in PowerPoint it starts a new undo entry,
        ''' so later changes can be undone apart from earlier ones.
        ''' </summary>
        Public Sub StartNewUndoEntry()
        End Sub
        Public Property Top As Single
        Public Property Visible As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Width As Single
        Public Property WindowState As NetOffice.PowerPointApi.Enums.PpWindowState
    End Class

    Partial Public Class _Master
        Inherits NetOffice.COMObject
        Private m_CustomLayouts As NetOffice.PowerPointApi.CustomLayouts
        Public Property CustomLayouts As NetOffice.PowerPointApi.CustomLayouts
            Get
                If m_CustomLayouts Is Nothing Then m_CustomLayouts = NewChild(Of NetOffice.PowerPointApi.CustomLayouts)()
                Return m_CustomLayouts
            End Get
            Set(value As NetOffice.PowerPointApi.CustomLayouts)
                m_CustomLayouts = value
            End Set
        End Property
        Private m_Guides As NetOffice.PowerPointApi.Guides
        Public Property Guides As NetOffice.PowerPointApi.Guides
            Get
                If m_Guides Is Nothing Then m_Guides = NewChild(Of NetOffice.PowerPointApi.Guides)()
                Return m_Guides
            End Get
            Set(value As NetOffice.PowerPointApi.Guides)
                m_Guides = value
            End Set
        End Property
        Private m_Shapes As NetOffice.PowerPointApi.Shapes
        Public Property Shapes As NetOffice.PowerPointApi.Shapes
            Get
                If m_Shapes Is Nothing Then m_Shapes = NewChild(Of NetOffice.PowerPointApi.Shapes)()
                Return m_Shapes
            End Get
            Set(value As NetOffice.PowerPointApi.Shapes)
                m_Shapes = value
            End Set
        End Property
        Private m_TextStyles As NetOffice.PowerPointApi.TextStyles
        Public Property TextStyles As NetOffice.PowerPointApi.TextStyles
            Get
                If m_TextStyles Is Nothing Then m_TextStyles = NewChild(Of NetOffice.PowerPointApi.TextStyles)()
                Return m_TextStyles
            End Get
            Set(value As NetOffice.PowerPointApi.TextStyles)
                m_TextStyles = value
            End Set
        End Property
        Private m_Theme As NetOffice.OfficeApi.OfficeTheme
        Public Property Theme As NetOffice.OfficeApi.OfficeTheme
            Get
                If m_Theme Is Nothing Then m_Theme = NewChild(Of NetOffice.OfficeApi.OfficeTheme)()
                Return m_Theme
            End Get
            Set(value As NetOffice.OfficeApi.OfficeTheme)
                m_Theme = value
            End Set
        End Property
    End Class

    Partial Public Class _Presentation
        Inherits NetOffice.COMObject
        Public Property DefaultLanguageID As NetOffice.OfficeApi.Enums.MsoLanguageID
        Private m_Designs As NetOffice.PowerPointApi.Designs
        Public Property Designs As NetOffice.PowerPointApi.Designs
            Get
                If m_Designs Is Nothing Then m_Designs = NewChild(Of NetOffice.PowerPointApi.Designs)()
                Return m_Designs
            End Get
            Set(value As NetOffice.PowerPointApi.Designs)
                m_Designs = value
            End Set
        End Property
        Private m_Fonts As NetOffice.PowerPointApi.Fonts
        Public Property Fonts As NetOffice.PowerPointApi.Fonts
            Get
                If m_Fonts Is Nothing Then m_Fonts = NewChild(Of NetOffice.PowerPointApi.Fonts)()
                Return m_Fonts
            End Get
            Set(value As NetOffice.PowerPointApi.Fonts)
                m_Fonts = value
            End Set
        End Property
        Private m_Guides As NetOffice.PowerPointApi.Guides
        Public Property Guides As NetOffice.PowerPointApi.Guides
            Get
                If m_Guides Is Nothing Then m_Guides = NewChild(Of NetOffice.PowerPointApi.Guides)()
                Return m_Guides
            End Get
            Set(value As NetOffice.PowerPointApi.Guides)
                m_Guides = value
            End Set
        End Property
        Private m_HandoutMaster As NetOffice.PowerPointApi._Master
        Public Property HandoutMaster As NetOffice.PowerPointApi._Master
            Get
                If m_HandoutMaster Is Nothing Then m_HandoutMaster = NewChild(Of NetOffice.PowerPointApi.Master)()
                Return m_HandoutMaster
            End Get
            Set(value As NetOffice.PowerPointApi._Master)
                m_HandoutMaster = value
            End Set
        End Property
        ''' <summary>
        ''' Plain settable flags, unrelated to HandoutMaster and NotesMaster, which are created on
        ''' first read regardless; in PowerPoint both flags are read-only and reflect whether the
        ''' presentation has those masters.
        ''' </summary>
        Public Property HasHandoutMaster As Boolean
        Public Property HasNotesMaster As Boolean
        Private m_NotesMaster As NetOffice.PowerPointApi._Master
        Public Property NotesMaster As NetOffice.PowerPointApi._Master
            Get
                If m_NotesMaster Is Nothing Then m_NotesMaster = NewChild(Of NetOffice.PowerPointApi.Master)()
                Return m_NotesMaster
            End Get
            Set(value As NetOffice.PowerPointApi._Master)
                m_NotesMaster = value
            End Set
        End Property
        Private m_PageSetup As NetOffice.PowerPointApi.PageSetup
        Public Property PageSetup As NetOffice.PowerPointApi.PageSetup
            Get
                If m_PageSetup Is Nothing Then m_PageSetup = NewChild(Of NetOffice.PowerPointApi.PageSetup)()
                Return m_PageSetup
            End Get
            Set(value As NetOffice.PowerPointApi.PageSetup)
                m_PageSetup = value
            End Set
        End Property
        Private m_PrintOptions As NetOffice.PowerPointApi.PrintOptions
        Public Property PrintOptions As NetOffice.PowerPointApi.PrintOptions
            Get
                If m_PrintOptions Is Nothing Then m_PrintOptions = NewChild(Of NetOffice.PowerPointApi.PrintOptions)()
                Return m_PrintOptions
            End Get
            Set(value As NetOffice.PowerPointApi.PrintOptions)
                m_PrintOptions = value
            End Set
        End Property
        ''' <summary>
        ''' Settable here; in PowerPoint Presentation.ReadOnly is read-only and tells whether the
        ''' file was opened read-only.
        ''' </summary>
        Public Property [ReadOnly] As NetOffice.OfficeApi.Enums.MsoTriState
        Public Property Saved As NetOffice.OfficeApi.Enums.MsoTriState
        Private m_SectionProperties As NetOffice.PowerPointApi.SectionProperties
        Public Property SectionProperties As NetOffice.PowerPointApi.SectionProperties
            Get
                If m_SectionProperties Is Nothing Then m_SectionProperties = NewChild(Of NetOffice.PowerPointApi.SectionProperties)()
                Return m_SectionProperties
            End Get
            Set(value As NetOffice.PowerPointApi.SectionProperties)
                m_SectionProperties = value
            End Set
        End Property
        Private m_Slides As NetOffice.PowerPointApi.Slides
        Public Property Slides As NetOffice.PowerPointApi.Slides
            Get
                If m_Slides Is Nothing Then m_Slides = NewChild(Of NetOffice.PowerPointApi.Slides)()
                Return m_Slides
            End Get
            Set(value As NetOffice.PowerPointApi.Slides)
                m_Slides = value
            End Set
        End Property
        Private m_Tags As NetOffice.PowerPointApi.Tags
        Public Property Tags As NetOffice.PowerPointApi.Tags
            Get
                If m_Tags Is Nothing Then m_Tags = NewChild(Of NetOffice.PowerPointApi.Tags)()
                Return m_Tags
            End Get
            Set(value As NetOffice.PowerPointApi.Tags)
                m_Tags = value
            End Set
        End Property
        Private m_Windows As NetOffice.PowerPointApi.DocumentWindows
        Public Property Windows As NetOffice.PowerPointApi.DocumentWindows
            Get
                If m_Windows Is Nothing Then m_Windows = NewChild(Of NetOffice.PowerPointApi.DocumentWindows)()
                Return m_Windows
            End Get
            Set(value As NetOffice.PowerPointApi.DocumentWindows)
                m_Windows = value
            End Set
        End Property
    End Class

    Partial Public Class _Slide
        Inherits NetOffice.COMObject
        Private m_Background As NetOffice.PowerPointApi.ShapeRange
        Public Property Background As NetOffice.PowerPointApi.ShapeRange
            Get
                If m_Background Is Nothing Then m_Background = NewChild(Of NetOffice.PowerPointApi.ShapeRange)()
                Return m_Background
            End Get
            Set(value As NetOffice.PowerPointApi.ShapeRange)
                m_Background = value
            End Set
        End Property
        Private m_CustomLayout As NetOffice.PowerPointApi.CustomLayout
        Public Property CustomLayout As NetOffice.PowerPointApi.CustomLayout
            Get
                If m_CustomLayout Is Nothing Then m_CustomLayout = NewChild(Of NetOffice.PowerPointApi.CustomLayout)()
                Return m_CustomLayout
            End Get
            Set(value As NetOffice.PowerPointApi.CustomLayout)
                m_CustomLayout = value
            End Set
        End Property
        ''' <summary>
        ''' Settable and backed by ParentObject here; in PowerPoint Slide.Parent is read-only and
        ''' gives the presentation.
        ''' </summary>
        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
        Private m_Shapes As NetOffice.PowerPointApi.Shapes
        Public Property Shapes As NetOffice.PowerPointApi.Shapes
            Get
                If m_Shapes Is Nothing Then m_Shapes = NewChild(Of NetOffice.PowerPointApi.Shapes)()
                Return m_Shapes
            End Get
            Set(value As NetOffice.PowerPointApi.Shapes)
                m_Shapes = value
            End Set
        End Property
        Private m_Tags As NetOffice.PowerPointApi.Tags
        Public Property Tags As NetOffice.PowerPointApi.Tags
            Get
                If m_Tags Is Nothing Then m_Tags = NewChild(Of NetOffice.PowerPointApi.Tags)()
                Return m_Tags
            End Get
            Set(value As NetOffice.PowerPointApi.Tags)
                m_Tags = value
            End Set
        End Property
        Private m_SlideShowTransition As NetOffice.PowerPointApi.SlideShowTransition
        Public ReadOnly Property SlideShowTransition As NetOffice.PowerPointApi.SlideShowTransition
            Get
                If m_SlideShowTransition Is Nothing Then m_SlideShowTransition = NewChild(Of NetOffice.PowerPointApi.SlideShowTransition)()
                Return m_SlideShowTransition
            End Get
        End Property
        Private m_TimeLine As NetOffice.PowerPointApi.TimeLine
        Public Property TimeLine As NetOffice.PowerPointApi.TimeLine
            Get
                If m_TimeLine Is Nothing Then m_TimeLine = NewChild(Of NetOffice.PowerPointApi.TimeLine)()
                Return m_TimeLine
            End Get
            Set(value As NetOffice.PowerPointApi.TimeLine)
                m_TimeLine = value
            End Set
        End Property
    End Class

End Namespace
