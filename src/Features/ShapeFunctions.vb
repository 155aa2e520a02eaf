Option Compare Text

Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ShapeExtensions

Namespace Features

    ''' <summary>
    ''' The shape arrangement commands of the ribbon. Each works on the shapes selected in the
    ''' active window, in the order they were selected.
    ''' </summary>
    <ComVisible(False)>
    Partial Public Module ShapeFunctions

        ''' <summary>Points each click of the squeeze/expand buttons adds to or takes from every gap.</summary>
        Private Const SpacingStep As Single = 2

        ''' <summary>My.Settings.AlignToShape values (CoreShapeTools.AlignToShapeOptions) read here.</summary>
        Private Const AlignOutermost As Integer = 0, AlignNoFlyZone As Integer = 2, AlignLastSelected As Integer = 3,
            AlignSlide As Integer = 4, AlignOverTableCellMargins As Integer = 5

#Region "Helpers"
        ''' <summary>
        ''' The selected shapes in selection order, or Nothing (after telling the user) when fewer
        ''' than minimum are selected.
        ''' </summary>
        Private Function SelectedShapes(minimum As Integer, message As String) As List(Of Shape)
            Dim shapes As New List(Of Shape)
            Try
                Dim sel = AddinCore.Appl.ActiveWindow.Selection
                If sel.Type = PpSelectionType.ppSelectionShapes OrElse sel.Type = PpSelectionType.ppSelectionText Then
                    For Each shp As Shape In sel.ShapeRange
                        shapes.Add(shp)
                    Next
                End If
            Catch ex As Exception
                SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
            End Try
            If shapes.Count < minimum Then
                MyMsgBox(message, MsgBoxStyle.Information)
                Return Nothing
            End If
            Return shapes
        End Function

        ''' <summary>The first selected shape, or the last when the alignment option says so.</summary>
        Private Function ReferenceShape(shapes As List(Of Shape)) As Shape
            Return If(My.Settings.AlignToShape = AlignLastSelected, shapes.Last, shapes.First)
        End Function

        ''' <summary>The slide, or its no-fly zone, as a rectangle.</summary>
        Friend Function SlideArea(useNoFlyZone As Boolean) As RectangleSingle
            If useNoFlyZone Then Return New RectangleSingle(NoFlyZone.AsRectangle)
            With AddinCore.Appl.ActivePresentation.PageSetup
                Return New RectangleSingle(0, 0, .SlideWidth, .SlideHeight)
            End With
        End Function

        Private Function CurrentSlide() As Slide
            Return CType(AddinCore.Appl.ActiveWindow.View.Slide, Slide)
        End Function

        ''' <summary>The given shapes of the current slide as one range (matched by Id).</summary>
        Private Function RangeOf(shapes As IEnumerable(Of Shape)) As ShapeRange
            Dim ids = shapes.Select(Function(s) s.Id).ToList()
            Dim sld = CurrentSlide()
            Dim indexes As New List(Of Integer)
            For i As Integer = 1 To sld.Shapes.Count
                If ids.Contains(sld.Shapes(i).Id) Then indexes.Add(i)
            Next
            Return sld.Shapes.Range(indexes.ToArray())
        End Function

        Private Function Lead(rc As RectangleSingle, horizontal As Boolean) As Single
            Return If(horizontal, rc.Left, rc.Top)
        End Function

        Private Function Extent(rc As RectangleSingle, horizontal As Boolean) As Single
            Return If(horizontal, rc.Width, rc.Height)
        End Function

        ''' <summary>Moves the shape so its rotated bounds start at position along the axis.</summary>
        Private Sub MoveTo(shp As Shape, horizontal As Boolean, position As Single, rc As RectangleSingle)
            If horizontal Then
                shp.MoveRotatedShape(newLeft:=position, rotatedCoords:=rc)
            Else
                shp.MoveRotatedShape(newTop:=position, rotatedCoords:=rc)
            End If
        End Sub
#End Region

#Region "Distribute, stack, squeeze and expand"
        Public Sub DistributeHorizontally(stack As Boolean)
            Distribute(True, stack)
        End Sub

        Public Sub DistributeVertically(stack As Boolean)
            Distribute(False, stack)
        End Sub

        ''' <summary>
        ''' Stacking puts the shapes edge to edge from the first one; otherwise the space between the
        ''' outer shapes is shared out equally between them.
        ''' </summary>
        Private Sub Distribute(horizontal As Boolean, stack As Boolean)
            Dim shapes = SelectedShapes(2, "Please select at least two shapes")
            If shapes Is Nothing Then Exit Sub
            Dim bounds = shapes.ToDictionary(Function(s) s, Function(s) s.RotatedCoords())
            Dim ordered = shapes.OrderBy(Function(s) Lead(bounds(s), horizontal)).ToList()
            Dim position = Lead(bounds(ordered.First), horizontal)
            Dim gap As Single = 0
            If Not stack Then
                Dim span = bounds.Values.Max(Function(b) Lead(b, horizontal) + Extent(b, horizontal)) - position
                gap = (span - bounds.Values.Sum(Function(b) Extent(b, horizontal))) / (ordered.Count - 1)
            End If
            For Each shp In ordered
                MoveTo(shp, horizontal, position, bounds(shp))
                position += Extent(bounds(shp), horizontal) + gap
            Next
            SaveLog(If(stack, "Stack", "Distribute") & If(horizontal, " Horizontally", " Vertically"), LogType.Action, "", False)
        End Sub

        Public Sub EqualGaps(mode As ShapeGaps.Mode)
            If SelectedShapes(2, "Please select at least two shapes") Is Nothing Then Exit Sub
            Using frm As New ShapeGaps()
                frm.SetGaps(mode)
            End Using
        End Sub

        Public Sub SqueezeHorizontally()
            ChangeSpacing(True, -SpacingStep)
        End Sub

        Public Sub ExpandHorizontally()
            ChangeSpacing(True, SpacingStep)
        End Sub

        Public Sub SqueezeVertically()
            ChangeSpacing(False, -SpacingStep)
        End Sub

        Public Sub ExpandVertically()
            ChangeSpacing(False, SpacingStep)
        End Sub

        ''' <summary>
        ''' Adds delta to every gap between the shapes. The anchor setting decides which part stays
        ''' put: the first shape (Left/Top), the last (Right/Bottom) or the middle (Center).
        ''' </summary>
        Private Sub ChangeSpacing(horizontal As Boolean, delta As Single)
            Dim shapes = SelectedShapes(2, "Please select at least two shapes")
            If shapes Is Nothing Then Exit Sub
            Dim bounds = shapes.ToDictionary(Function(s) s, Function(s) s.RotatedCoords())
            Dim ordered = shapes.OrderBy(Function(s) Lead(bounds(s), horizontal)).ToList()
            Dim mode = If(horizontal, My.Settings.HorizontalMode, My.Settings.VerticalMode)
            Dim total = delta * (ordered.Count - 1)
            Dim offset As Single = If(mode = "Left" OrElse mode = "Top", 0, If(mode = "Right" OrElse mode = "Bottom", -total, -total / 2))
            For i As Integer = 0 To ordered.Count - 1
                MoveTo(ordered(i), horizontal, Lead(bounds(ordered(i)), horizontal) + offset + i * delta, bounds(ordered(i)))
            Next
            SaveLog(If(delta > 0, "Expand", "Squeeze") & If(horizontal, " Horizontally", " Vertically"), LogType.Action, "", False)
        End Sub

        ''' <summary>Steps the vertical anchor of squeeze/expand: Top, Center, Bottom.</summary>
        Public Sub SetVerticalMode()
            My.Settings.VerticalMode = NextMode(My.Settings.VerticalMode, {"Top", "Center", "Bottom"})
            ModeChanged({"btnVertLock", "ObjectsLockTop", "ObjectsLockMiddleVertical", "ObjectsLockBottom"})
        End Sub

        ''' <summary>Steps the horizontal anchor of squeeze/expand: Left, Center, Right.</summary>
        Public Sub SetHorizontalMode()
            My.Settings.HorizontalMode = NextMode(My.Settings.HorizontalMode, {"Left", "Center", "Right"})
            ModeChanged({"btnHoriLock", "ObjectsLockLeft", "ObjectsLockCenterHorizontal", "ObjectsLockRight"})
        End Sub

        Private Function NextMode(current As String, modes As String()) As String
            Return modes((Array.IndexOf(modes, current) + 1) Mod modes.Length)
        End Function

        Private Sub ModeChanged(controls As String())
            SaveMySettings(False)
            For Each id In controls
                PTRibbon.InvalidateControlWrapper(id)
            Next
        End Sub
#End Region

#Region "Same size, stretch and fill"
        Public Sub SameHeight()
            SameSize(False, True)
        End Sub

        Public Sub SameWidth()
            SameSize(True, False)
        End Sub

        Public Sub SameHeightWidth()
            SameSize(True, True)
        End Sub

        Private Sub SameSize(width As Boolean, height As Boolean)
            Dim shapes = SelectedShapes(2, "Please select at least two shapes")
            If shapes Is Nothing Then Exit Sub
            Dim ref = ReferenceShape(shapes)
            For Each shp In shapes.Where(Function(s) s.Id <> ref.Id)
                ' A locked aspect ratio would change the other side too.
                Dim locked = shp.LockAspectRatio
                shp.LockAspectRatio = MsoTriState.msoFalse
                If width Then shp.Width = ref.Width
                If height Then shp.Height = ref.Height
                shp.LockAspectRatio = locked
            Next
            SaveLog("Same Size", LogType.Action, "", False)
        End Sub

        ''' <summary>The coordinate of the given edge of a rectangle.</summary>
        Private Function EdgeOf(rc As RectangleSingle, edge As Boundary) As Single
            Select Case edge
                Case Boundary.Top : Return rc.Top
                Case Boundary.Bottom : Return rc.Bottom
                Case Boundary.Left : Return rc.Left
                Case Else : Return rc.Right
            End Select
        End Function

        ''' <summary>Moves one edge of the shape to target, keeping the opposite edge where it is.</summary>
        Private Sub MoveEdge(shp As Shape, edge As Boundary, target As Single)
            Select Case edge
                Case Boundary.Top
                    If shp.BottomPosition > target Then shp.Height = shp.BottomPosition - target : shp.Top = target
                Case Boundary.Bottom
                    If target > shp.Top Then shp.Height = target - shp.Top
                Case Boundary.Left
                    If shp.RightPosition > target Then shp.Width = shp.RightPosition - target : shp.Left = target
                Case Boundary.Right
                    If target > shp.Left Then shp.Width = target - shp.Left
            End Select
        End Sub

        ''' <summary>
        ''' Stretches the given edge of the shapes to the same edge of the reference shape, of the
        ''' outermost shape, or of the slide/no-fly zone (also used for a single shape).
        ''' </summary>
        Public Sub Stretch(edge As Boundary)
            Dim shapes = SelectedShapes(1, "Please select the shapes to stretch")
            If shapes Is Nothing Then Exit Sub
            Dim target As Single
            Dim toStretch = shapes
            Dim alignOption = My.Settings.AlignToShape
            If shapes.Count = 1 OrElse alignOption = AlignSlide OrElse alignOption = AlignNoFlyZone Then
                Dim useNfz = If(shapes.Count = 1, My.Settings.AlignToSlide = 1, alignOption = AlignNoFlyZone)
                target = EdgeOf(SlideArea(useNfz), edge)
            ElseIf alignOption = AlignOutermost Then
                Dim edges = shapes.Select(Function(s) EdgeOf(New RectangleSingle(s), edge))
                target = If(edge = Boundary.Top OrElse edge = Boundary.Left, edges.Min, edges.Max)
            Else
                Dim ref = ReferenceShape(shapes)
                target = EdgeOf(New RectangleSingle(ref), edge)
                toStretch = shapes.Where(Function(s) s.Id <> ref.Id).ToList()
            End If
            For Each shp In toStretch
                MoveEdge(shp, edge, target)
            Next
            SaveLog("Stretch " & edge.ToString, LogType.Action, "", False)
        End Sub

        ''' <summary>
        ''' Grows the shapes towards the given side until they meet the reference shape (FillTop: up
        ''' to its bottom). A single shape, or the slide/no-fly-zone option, fills up to the nearest
        ''' shape on that side, or else to the edge of the slide/no-fly zone.
        ''' </summary>
        Public Sub FillSpace(edge As Boundary)
            Dim shapes = SelectedShapes(1, "Please select the shapes to fill the space with")
            If shapes Is Nothing Then Exit Sub
            Dim opposite = CType((edge + 2) Mod 4, Boundary)
            Dim alignOption = My.Settings.AlignToShape
            If shapes.Count = 1 OrElse alignOption = AlignSlide OrElse alignOption = AlignNoFlyZone Then
                Dim area = SlideArea(If(shapes.Count = 1, My.Settings.AlignToSlide = 1, alignOption = AlignNoFlyZone))
                For Each shp In shapes
                    MoveEdge(shp, edge, NearestObstacle(shp, edge, EdgeOf(area, edge)))
                Next
            Else
                Dim ref As Shape
                If alignOption = AlignOutermost Then
                    ' The shape furthest out on that side is the one the others grow to.
                    Dim sign = If(edge = Boundary.Top OrElse edge = Boundary.Left, 1, -1)
                    ref = shapes.OrderBy(Function(s) sign * EdgeOf(New RectangleSingle(s), edge)).First
                Else
                    ref = ReferenceShape(shapes)
                End If
                Dim target = EdgeOf(New RectangleSingle(ref), opposite)
                For Each shp In shapes.Where(Function(s) s.Id <> ref.Id)
                    MoveEdge(shp, edge, target)
                Next
            End If
            SaveLog("Fill " & edge.ToString, LogType.Action, "", False)
        End Sub

        ''' <summary>
        ''' The facing edge of the nearest other shape on the slide that lies on the given side of
        ''' the shape and overlaps it across that side; limit when there is none.
        ''' </summary>
        Private Function NearestObstacle(shp As Shape, edge As Boundary, limit As Single) As Single
            Dim me1 As New RectangleSingle(shp)
            Dim horizontal = edge = Boundary.Left OrElse edge = Boundary.Right
            Dim opposite = CType((edge + 2) Mod 4, Boundary)
            Dim target = limit
            For Each other As Shape In CurrentSlide().Shapes
                If other.Id = shp.Id Then Continue For
                Dim rc As New RectangleSingle(other)
                Dim overlaps = If(horizontal, rc.Top < me1.Bottom AndAlso rc.Bottom > me1.Top, rc.Left < me1.Right AndAlso rc.Right > me1.Left)
                If Not overlaps Then Continue For
                Dim facing = EdgeOf(rc, opposite)
                If edge = Boundary.Top OrElse edge = Boundary.Left Then
                    If facing <= EdgeOf(me1, edge) AndAlso facing > target Then target = facing
                Else
                    If facing >= EdgeOf(me1, edge) AndAlso facing < target Then target = facing
                End If
            Next
            Return target
        End Function
#End Region

#Region "Swap"
        Public Sub SwapHorizontal(fromMouseClick As Boolean, useCenters As Boolean)
            Swap(fromMouseClick, useCenters, True, False)
        End Sub

        Public Sub SwapVertical(fromMouseClick As Boolean, useCenters As Boolean)
            Swap(fromMouseClick, useCenters, False, True)
        End Sub

        ''' <summary>Swaps both coordinates, of the top-left points (or the centres).</summary>
        Public Sub SwapPosition(fromMouseClick As Boolean, useCenters As Boolean)
            Swap(fromMouseClick, useCenters, True, True)
        End Sub

        Private Sub Swap(fromMouseClick As Boolean, useCenters As Boolean, horizontal As Boolean, vertical As Boolean)
            Dim shapes = SelectedShapes(2, "Please select two shapes to swap")
            If shapes Is Nothing Then Exit Sub
            If shapes.Count <> 2 Then
                MyMsgBox("Please select two shapes to swap", MsgBoxStyle.Information)
                Exit Sub
            End If
            If fromMouseClick AndAlso Not useCenters AndAlso My.Settings.SwapShapesCenterShowMessage Then
                Dim showAgain As Boolean = True
                MyMsgBox("To swap using the centre points as reference, Ctrl+Click the button or map a shortcut key to the 'Center' swap functions.", MsgBoxStyle.Information, "Swap", True, showAgain)
                If Not showAgain Then
                    My.Settings.SwapShapesCenterShowMessage = False
                    SaveMySettings(False)
                End If
            End If
            Dim a = shapes(0).RotatedCoords(), b = shapes(1).RotatedCoords()
            Dim axes As New List(Of Boolean)
            If horizontal Then axes.Add(True)
            If vertical Then axes.Add(False)
            For Each h In axes
                Dim newA, newB As Single
                If useCenters Then
                    newA = Lead(b, h) + Extent(b, h) / 2 - Extent(a, h) / 2
                    newB = Lead(a, h) + Extent(a, h) / 2 - Extent(b, h) / 2
                ElseIf horizontal AndAlso vertical Then
                    newA = Lead(b, h)
                    newB = Lead(a, h)
                ElseIf Lead(a, h) <= Lead(b, h) Then
                    ' The outer edges stay where they are: the first shape ends where the second
                    ' ended and the second starts where the first started.
                    newB = Lead(a, h)
                    newA = Lead(b, h) + Extent(b, h) - Extent(a, h)
                Else
                    newA = Lead(b, h)
                    newB = Lead(a, h) + Extent(a, h) - Extent(b, h)
                End If
                MoveTo(shapes(0), h, newA, a)
                MoveTo(shapes(1), h, newB, b)
                a = shapes(0).RotatedCoords() : b = shapes(1).RotatedCoords()
            Next
            SaveLog("Swap", LogType.Action, "", False)
        End Sub
#End Region

        ''' <summary>
        ''' Shape geometry used when laying shapes out on new slides.
        ''' </summary>
        <ComVisible(False)>
        Public Class ShapeList
            ''' <summary>The bounding box of the shape as rotated, in whole points.</summary>
            Public Shared Function GetRotationCoords(shp As Shape) As Rectangle
                Dim rc = shp.RotatedCoords()
                Return New Rectangle(CInt(rc.Left), CInt(rc.Top), CInt(rc.Width), CInt(rc.Height))
            End Function
        End Class

    End Module

End Namespace
