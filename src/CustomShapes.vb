Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features.Colors.ColorExtensions

''' <summary>
''' Harvey balls and status indicators (arrows, tick, cross, plus, minus, traffic-light and
''' hand-drawn circles): inserted on the slide, or put in place of the selected ones.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class CustomShapes

    ''' <summary>
    ''' The diagonal arrows are turned 45 degrees; at this fraction of the straight arrows' size
    ''' their bounding box matches (1 / square root of 2).
    ''' </summary>
    Public Const ArrowRotatedRelativeSize As Single = 0.7071068F

    Private Const DefaultSize As Single = 20
    Private Const TagHarveyBall As String = "PP_HARVEYBALL"
    Private Const TagHarveyBallType As String = "PP_HARVEYBALLTYPE"
    Private Const TagShapeImage As String = "PP_SHAPEIMAGE"
    Private Const TagShapeImageType As String = "PP_SHAPEIMAGETYPE"

    Private Shared ReadOnly HarveyCycle As String() = {"HarveyBall00", "HarveyBall25", "HarveyBall50", "HarveyBall75", "HarveyBall100"}
    Private Shared ReadOnly IndicatorCycles As String()() = {
        New String() {"Arrow1", "Arrow2", "Arrow3", "Arrow4", "Arrow5"},
        New String() {"Tick", "Cross", "Plus", "Minus"},
        New String() {"CircleGreen", "CircleAmber", "CircleRed"},
        New String() {"HandDrawnCircleRed", "HandDrawnCircleOrange", "HandDrawnCircleYellow", "HandDrawnCircleGreen"}}

    Private Shared ReadOnly Property Appl As Application
        Get
            Return AddinCore.Appl
        End Get
    End Property

#Region "Harvey balls"

    ''' <summary>
    ''' Inserts the Harvey ball named by senderId (HarveyBall00 to HarveyBall100, the mirrored and
    ''' half variants, HarveyBallCustom with the custom percentage, or HarveyBallAll for the five
    ''' standard ones in a row). Selected Harvey balls are replaced in place instead.
    ''' </summary>
    Protected Friend Shared Sub InsertHarveyBall(senderId As String, tag As Object)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim selected = SelectedShapes().Where(Function(s) s.IsHarveyBall).ToList()
            Dim added As New List(Of Shape)
            If senderId = "HarveyBallAll" Then
                Dim sld = CurrentSlide()
                If sld Is Nothing Then Exit Sub
                Dim left = SlideCentre().X - (HarveyCycle.Length * DefaultSize * 1.5F) / 2
                For i As Integer = 0 To HarveyCycle.Length - 1
                    added.Add(AddHarveyBall(sld, HarveyCycle(i), left + i * DefaultSize * 1.5F, SlideCentre().Y - DefaultSize / 2, DefaultSize))
                Next
            ElseIf selected.Count > 0 Then
                For Each old In selected
                    added.Add(ReplaceWith(old, Function(sld, l, t, s) AddHarveyBall(sld, senderId, l, t, s)))
                Next
            Else
                Dim sld = CurrentSlide()
                If sld Is Nothing Then Exit Sub
                added.Add(AddHarveyBall(sld, senderId, SlideCentre().X - DefaultSize / 2, SlideCentre().Y - DefaultSize / 2, DefaultSize))
            End If
            SelectShapes(added)
            If senderId <> "HarveyBallAll" Then My.Settings.ShapeFormatLastHarveyBall = senderId
            PTRibbon.InvalidateControlWrapper("HarveyBallReapply")
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Insert Harvey Ball " & senderId, LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Steps each selected Harvey ball to the next standard size (0, 25, 50, 75, 100%, then 0 again).
    ''' With no Harvey ball selected, inserts a 0% one.
    ''' </summary>
    Protected Friend Shared Sub HarveyBallCycle()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim selected = SelectedShapes().Where(Function(s) s.IsHarveyBall).ToList()
            If selected.Count = 0 Then
                InsertHarveyBall("HarveyBall00", Nothing)
                Exit Sub
            End If
            Dim added As New List(Of Shape)
            For Each old In selected
                Dim nextId = NextInCycle(HarveyCycle, old.Tags(TagHarveyBallType))
                added.Add(ReplaceWith(old, Function(sld, l, t, s) AddHarveyBall(sld, nextId, l, t, s)))
            Next
            SelectShapes(added)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Harvey Ball Cycle", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The filled share (0 to 1) and the start angle of the filled part, in degrees clockwise from
    ''' three o'clock, for a Harvey ball id.
    ''' </summary>
    Private Shared Sub HarveyBallShape(id As String, ByRef share As Single, ByRef startAngle As Single, ByRef clockwise As Boolean)
        clockwise = Not id.EndsWith("mirror")
        startAngle = -90
        Select Case id
            Case "HarveyBall00" : share = 0
            Case "HarveyBall25", "HarveyBall25mirror" : share = 0.25
            Case "HarveyBall50", "HarveyBall50mirror" : share = 0.5
            Case "HarveyBall75", "HarveyBall75mirror" : share = 0.75
            Case "HarveyBall100" : share = 1
            Case "HarveyBall50top" : share = 0.5 : startAngle = 180
            Case "HarveyBall50bottom" : share = 0.5 : startAngle = 0
            Case "HarveyBallCustom" : share = Math.Max(0, Math.Min(100, My.Settings.HarveyBallCustomPercent)) / 100.0F
            Case Else : share = 0
        End Select
    End Sub

    ''' <summary>
    ''' A Harvey ball: an outlined circle, with the filled share drawn as a filled arc (pie) over it
    ''' and the two grouped. Tagged so it can be found, recoloured and cycled.
    ''' </summary>
    Private Shared Function AddHarveyBall(sld As Slide, id As String, left As Single, top As Single, size As Single) As Shape
        Dim share, startAngle As Single
        Dim clockwise As Boolean
        HarveyBallShape(id, share, startAngle, clockwise)
        Dim colour = HarveyBallColor()

        Dim circle = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, left, top, size, size)
        circle.Line.Visible = MsoTriState.msoTrue
        circle.Line.ForeColor.SetColor(colour)
        circle.Line.Weight = 0.75
        circle.Fill.Visible = MsoTriState.msoTrue
        ' The empty part shows the background colour, which recolouring leaves as it is.
        circle.Fill.ForeColor.SchemeColor = PpColorSchemeIndex.ppBackground
        circle.Fill.Solid()

        Dim result As Shape = circle
        If share >= 1 Then
            circle.Fill.ForeColor.SetColor(colour)
        ElseIf share > 0 Then
            Dim pie = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeArc, left, top, size, size)
            Dim sweep = 360 * share
            pie.Adjustments(1) = If(clockwise, startAngle, startAngle - sweep)
            pie.Adjustments(2) = If(clockwise, startAngle + sweep, startAngle)
            pie.Fill.Visible = MsoTriState.msoTrue
            pie.Fill.ForeColor.SetColor(colour)
            pie.Fill.Solid()
            pie.Line.Visible = MsoTriState.msoTrue
            pie.Line.ForeColor.SetColor(colour)
            pie.Line.Weight = 0.75
            result = sld.Shapes.Range({circle.Name, pie.Name}).Group()
        End If
        result.Name = id & " " & result.Id
        result.LockAspectRatio = MsoTriState.msoTrue
        result.Tags.Add(TagHarveyBall, "1")
        result.Tags.Add(TagHarveyBallType, id)
        Return result
    End Function

    ''' <summary>
    ''' The Harvey ball colour setting, as the Settings colour picker stores it ("Accent1" by default,
    ''' "R,G,B", "A,R,G,B", or a theme colour and tint such as "Accent3,2"); Accent1 when unreadable.
    ''' </summary>
    Private Shared Function HarveyBallColor() As ColorDef
        Dim colour As New ColorDef(My.Settings.HarveyBallFillColour)
        Return If(colour.IsSet, colour, New ColorDef("Accent1"))
    End Function

#End Region

#Region "Status indicators"

    ''' <summary>
    ''' Inserts the status indicator named by senderId, or puts it in place of the selected
    ''' indicators.
    ''' </summary>
    Protected Friend Shared Sub InsertStatusIndicator(senderId As String)
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim selected = SelectedShapes().Where(Function(s) s.IsStatusIndicator).ToList()
            Dim added As New List(Of Shape)
            If selected.Count > 0 Then
                For Each old In selected
                    added.Add(ReplaceWith(old, Function(sld, l, t, s) AddIndicator(sld, senderId, l, t, s)))
                Next
            Else
                Dim sld = CurrentSlide()
                If sld Is Nothing Then Exit Sub
                added.Add(AddIndicator(sld, senderId, SlideCentre().X - DefaultSize / 2, SlideCentre().Y - DefaultSize / 2, DefaultSize))
            End If
            SelectShapes(added)
            If senderId.StartsWith("Arrow") Then
                My.Settings.LastArrowShapeUsed = senderId
                PTRibbon.InvalidateControlWrapper("ArrowReapply")
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Insert Status Indicator " & senderId, LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' An indicator in the square (left, top, size): arrows turned to point up (Arrow1) through
    ''' right (Arrow3) to down (Arrow5), symbols from the tick/cross settings, filled traffic-light
    ''' circles, or outlined hand-drawn circles.
    ''' </summary>
    Private Shared Function AddIndicator(sld As Slide, id As String, left As Single, top As Single, size As Single) As Shape
        Dim shp As Shape
        Select Case id
            Case "Arrow1", "Arrow2", "Arrow3", "Arrow4", "Arrow5"
                Dim n = CInt(id.Substring(5))
                Dim s = If(n Mod 2 = 0, size * ArrowRotatedRelativeSize, size)
                shp = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRightArrow, left + (size - s) / 2, top + (size - s) / 2, s, s)
                shp.Rotation = (n - 3) * 45
                shp.Fill.ForeColor.RGB = StatusColor(id)
                shp.Line.Visible = MsoTriState.msoFalse
            Case "Tick", "Cross", "Plus", "Minus"
                shp = sld.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, left, top, size, size)
                With shp.TextFrame.TextRange
                    Select Case id
                        Case "Tick"
                            .Text = ChrW(CInt(My.Settings.TickCharacter))
                            .Font.Name = My.Settings.TickFont
                            .Font.Color.RGB = ToRgb(System.Drawing.Color.FromArgb(CInt(My.Settings.TickColor)))
                        Case "Cross"
                            .Text = ChrW(CInt(My.Settings.CrossCharacter))
                            .Font.Name = My.Settings.CrossFont
                            .Font.Color.RGB = ToRgb(System.Drawing.Color.FromArgb(My.Settings.CrossColor))
                        Case "Plus"
                            .Text = "+"
                            .Font.Bold = MsoTriState.msoTrue
                            .Font.Color.RGB = StatusColor(id)
                        Case "Minus"
                            .Text = ChrW(8211)
                            .Font.Bold = MsoTriState.msoTrue
                            .Font.Color.RGB = StatusColor(id)
                    End Select
                    .Font.Size = size
                    .ParagraphFormat.Alignment = PpParagraphAlignment.ppAlignCenter
                End With
            Case "CircleGreen", "CircleAmber", "CircleRed"
                shp = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, left, top, size, size)
                shp.Fill.ForeColor.RGB = StatusColor(id)
                shp.Fill.Solid()
                shp.Line.Visible = MsoTriState.msoFalse
            Case Else
                ' Hand-drawn circles: red, orange (amber), yellow, green from the settings.
                shp = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, left, top, size * 2, size)
                shp.Fill.Visible = MsoTriState.msoFalse
                shp.Line.Visible = MsoTriState.msoTrue
                shp.Line.Weight = 2.25
                shp.Line.ForeColor.RGB = ToRgb(ParseArgb(Select4(id, My.Settings.DefaultHanddrawnCircleRedColor, My.Settings.DefaultHanddrawnCircleAmberColor,
                                                                 My.Settings.DefaultHanddrawnCircleYellowColor, My.Settings.DefaultHanddrawnCircleGreenColor)))
                shp.Tags.Add(TagShapeImage, "1")
                shp.Tags.Add(TagShapeImageType, "HanddrawnCircle")
                shp.Tags.Add("PP_SHAPEIMAGEID", id)
                Return shp
        End Select
        shp.Tags.Add(TagShapeImage, "1")
        shp.Tags.Add(TagShapeImageType, id)
        Return shp
    End Function

    Private Shared Function Select4(id As String, red As String, amber As String, yellow As String, green As String) As String
        Select Case id
            Case "HandDrawnCircleOrange" : Return amber
            Case "HandDrawnCircleYellow" : Return yellow
            Case "HandDrawnCircleGreen" : Return green
            Case Else : Return red
        End Select
    End Function

    ''' <summary>
    ''' An "a,r,g,b" colour setting; black when it cannot be read.
    ''' </summary>
    Private Shared Function ParseArgb(text As String) As System.Drawing.Color
        Try
            Dim p = text.Split(","c).Select(Function(v) CInt(v.Trim())).ToArray()
            If p.Length = 4 Then Return System.Drawing.Color.FromArgb(p(0), p(1), p(2), p(3))
        Catch ex As Exception
        End Try
        Return System.Drawing.Color.Black
    End Function

    Private Shared Function ToRgb(c As System.Drawing.Color) As Integer
        Return RGB(c.R, c.G, c.B)
    End Function

    ''' <summary>
    ''' The status colour (green, amber or red setting) that the indicator's ribbon icon takes too.
    ''' </summary>
    Private Shared Function StatusColor(id As String) As Integer
        Return ToRgb(ColorMapper.Map(id).ToColor)
    End Function

#End Region

#Region "Toggle"

    ''' <summary>
    ''' Steps each selected Harvey ball or status indicator to the next in its set (Harvey ball
    ''' size, arrow direction, tick-cross-plus-minus, traffic-light colour, hand-drawn colour).
    ''' </summary>
    Protected Friend Shared Sub ToggleShape()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Dim added As New List(Of Shape)
            For Each old In SelectedShapes()
                If old.IsHarveyBall Then
                    Dim nextId = NextInCycle(HarveyCycle, old.Tags(TagHarveyBallType))
                    added.Add(ReplaceWith(old, Function(sld, l, t, s) AddHarveyBall(sld, nextId, l, t, s)))
                ElseIf old.IsStatusIndicator Then
                    Dim id = old.Tags(TagShapeImageType)
                    If id = "HanddrawnCircle" Then id = old.Tags("PP_SHAPEIMAGEID")
                    Dim cycle = IndicatorCycles.FirstOrDefault(Function(c) c.Contains(id))
                    If cycle Is Nothing Then Continue For
                    Dim nextId = NextInCycle(cycle, id)
                    added.Add(ReplaceWith(old, Function(sld, l, t, s) AddIndicator(sld, nextId, l, t, s)))
                End If
            Next
            If added.Count = 0 Then
                CommonBL.MyMsgBox("Please select a Harvey ball or status indicator to toggle.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If
            SelectShapes(added)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Toggle Shape", LogType.Action, "", False)
        End Try
    End Sub

#End Region

#Region "Helpers"

    Private Shared Function NextInCycle(cycle As String(), current As String) As String
        Dim i = Array.IndexOf(cycle, current)
        Return cycle((i + 1) Mod cycle.Length)
    End Function

    Private Shared Function SelectedShapes() As List(Of Shape)
        Dim result As New List(Of Shape)
        Dim sel = Appl.ActiveWindow.Selection
        If SelectionExtensions.IsShapeOrText(sel) Then
            For i As Integer = 1 To sel.ShapeRange.Count
                result.Add(sel.ShapeRange(i))
            Next
        End If
        Return result
    End Function

    Private Shared Function CurrentSlide() As Slide
        Return SelectionExtensions.GetSelectedSlide(Appl.ActiveWindow.Selection, True)
    End Function

    Private Shared Function SlideCentre() As System.Drawing.PointF
        Dim ps = Appl.ActivePresentation.PageSetup
        Return New System.Drawing.PointF(ps.SlideWidth / 2, ps.SlideHeight / 2)
    End Function

    ''' <summary>
    ''' Puts a new shape in the place (centre and size) of old, on old's slide, and deletes old. A
    ''' diagonal arrow is ArrowRotatedRelativeSize of its indicator's size.
    ''' </summary>
    Private Shared Function ReplaceWith(old As Shape, create As Func(Of Slide, Single, Single, Single, Shape)) As Shape
        Dim sld As Slide = CurrentSlide()
        Dim diagonal = old.Tags(TagShapeImageType) = "Arrow2" OrElse old.Tags(TagShapeImageType) = "Arrow4"
        Dim size = If(diagonal, old.Height / ArrowRotatedRelativeSize, old.Height)
        Dim cx = old.Left + old.Width / 2
        Dim cy = old.Top + old.Height / 2
        Dim shp = create(sld, cx - size / 2, cy - size / 2, size)
        shp.Left = cx - shp.Width / 2
        shp.Top = cy - shp.Height / 2
        old.Delete()
        Return shp
    End Function

    Private Shared Sub SelectShapes(shapes As List(Of Shape))
        For i As Integer = 0 To shapes.Count - 1
            shapes(i).Select(If(i = 0, MsoTriState.msoTrue, MsoTriState.msoFalse))
        Next
    End Sub

#End Region

End Class
