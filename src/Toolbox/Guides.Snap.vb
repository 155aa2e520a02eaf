Option Compare Text

Imports System.Collections.ObjectModel
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports Newtonsoft.Json
Imports QuaveVan.Guides

Namespace Toolbox
    ''' <summary>
    ''' Snapping and placing on the guide grid. The grid is the guides of the presentation and of
    ''' its slide master: vertical guides in pairs bound the columns, horizontal guides in pairs
    ''' the rows; the spaces between pairs are the gutters.
    ''' </summary>
    Partial Public Class Guides

        ''' <summary>
        ''' An edge this close to a guide (in points) moves onto it.
        ''' </summary>
        Friend Shared SnapDistance As Single = 10

        Private Shared ReadOnly lastStates As New Dictionary(Of Integer, ShapeExtensions.RectangleSingle)
        Private Shared lastPercentCircle As Shape

#Region "Grid"
        Private Shared Function GuidePositions(sld As Slide, orientation As PpGuideOrientation) As List(Of Single)
            Dim pres As Presentation = TryCast(sld.Parent, Presentation)
            Dim all As IEnumerable(Of Guide) = pres.Guides.Cast(Of Guide).Concat(pres.SlideMaster.Guides.Cast(Of Guide))
            Return all.Where(Function(g) g.Orientation = orientation).Select(Function(g) g.Position).Distinct.OrderBy(Function(p) p).ToList
        End Function

        ''' <summary>
        ''' Consecutive pairs of guides: (start, end) of each column or row. Without guides the
        ''' whole slide is one cell.
        ''' </summary>
        Private Shared Function Cells(sld As Slide, orientation As PpGuideOrientation) As List(Of (Start As Single, [End] As Single))
            Dim pos As List(Of Single) = GuidePositions(sld, orientation)
            Dim rv As New List(Of (Start As Single, [End] As Single))
            For i As Integer = 0 To pos.Count - 2 Step 2
                rv.Add((pos(i), pos(i + 1)))
            Next
            If rv.Count = 0 Then
                Dim ps As PageSetup = TryCast(sld.Parent, Presentation).PageSetup
                rv.Add((0, If(orientation = PpGuideOrientation.ppGuideVertical, ps.SlideWidth, ps.SlideHeight)))
            End If
            Return rv
        End Function

        ''' <summary>
        ''' The distance to move so that the nearer of the two edges lies on a guide within
        ''' SnapDistance; 0 when none is that close.
        ''' </summary>
        Private Shared Function SnapDelta(edge1 As Single, edge2 As Single, guides As List(Of Single)) As Single
            Dim best As Single = 0
            Dim bestDistance As Single = SnapDistance
            For Each g As Single In guides
                For Each edge As Single In {edge1, edge2}
                    If Math.Abs(g - edge) <= bestDistance Then
                        bestDistance = Math.Abs(g - edge)
                        best = g - edge
                    End If
                Next
            Next
            Return best
        End Function

        Private Shared Sub MoveShapes(shapes As IEnumerable(Of Shape), dx As Single, dy As Single)
            For Each s As Shape In shapes
                s.Left += dx
                s.Top += dy
            Next
        End Sub
#End Region

#Region "ISnapStrategy"
        ''' <summary>
        ''' Moves the shape so that its nearest edges lie on the guides, when snapping is on.
        ''' </summary>
        Public Sub Snap(shape As Shape) Implements ISnapStrategy.Snap
            If Not My.Settings.GuidesSnap Then Exit Sub
            Dim sld As Slide = TryCast(shape.Parent, Slide)
            If sld Is Nothing Then Exit Sub
            Dim rc As ShapeExtensions.RectangleSingle = shape.RotatedCoords
            MoveShapes({shape}, SnapDelta(rc.Left, rc.Right, GuidePositions(sld, PpGuideOrientation.ppGuideVertical)),
                                SnapDelta(rc.Top, rc.Bottom, GuidePositions(sld, PpGuideOrientation.ppGuideHorizontal)))
        End Sub

        ''' <summary>
        ''' Fits the height of shapes that size to their text (group items too) to the text; with
        ''' setPosition, a shape that now runs past the slide's foot is moved up onto the slide.
        ''' </summary>
        Public Sub SizeText(shape As Shape, Optional setPosition As Boolean = False, Optional sld As Slide = Nothing) Implements ISnapStrategy.SizeText
            If shape.Type = MsoShapeType.msoGroup Then
                For Each s As Shape In shape.GroupItems
                    SizeText(s, False, sld)
                Next
            ElseIf shape.HasTextFrame = MsoTriState.msoTrue AndAlso shape.TextFrame.AutoSize = PpAutoSize.ppAutoSizeShapeToFitText AndAlso shape.TextFrame.HasText = MsoTriState.msoTrue Then
                shape.Height = shape.TextFrame.TextRange.BoundHeight + shape.TextFrame.MarginTop + shape.TextFrame.MarginBottom
            End If
            If setPosition AndAlso sld IsNot Nothing Then
                Dim slideHeight As Single = TryCast(sld.Parent, Presentation).PageSetup.SlideHeight
                If shape.Top + shape.Height > slideHeight Then shape.Top = Math.Max(0, slideHeight - shape.Height)
            End If
        End Sub
#End Region

        ''' <summary>
        ''' Puts the shape (a gutter chevron) in the gutter nearest its centre: centred in it, and
        ''' with fitWidth as wide as the gutter.
        ''' </summary>
        Friend Sub SnapToGutter(shape As Shape, rc As ShapeExtensions.RectangleSingle, centre As Boolean, fitWidth As Boolean)
            Dim cols = Cells(TryCast(shape.Parent, Slide), PpGuideOrientation.ppGuideVertical)
            If cols.Count < 2 Then Exit Sub
            Dim gutters = Enumerable.Range(0, cols.Count - 1).Select(Function(i) (Start:=cols(i).End, [End]:=cols(i + 1).Start)).ToList
            Dim gutter = gutters.OrderBy(Function(g) Math.Abs((g.Start + g.End) / 2 - rc.CenterX)).First
            If fitWidth Then shape.Width = gutter.End - gutter.Start
            If centre Then shape.Left = (gutter.Start + gutter.End) / 2 - shape.Width / 2
        End Sub

        ''' <summary>
        ''' Places the new shapes together by the guides' outer bounds (the slide's without
        ''' guides), as the element's PP_ALIGN_GUIDES value says: T top, L left, R right, LR left
        ''' and as wide as the grid, A/B above the top left/right, C/D below the title left/right,
        ''' E/F above the foot (no-fly zone) left/right.
        ''' </summary>
        Friend Sub PositionByGuide(newShapes As List(Of Shape), alignment As String)
            Dim sld As Slide = TryCast(newShapes(0).Parent, Slide)
            Dim cols = Cells(sld, PpGuideOrientation.ppGuideVertical)
            Dim rows = Cells(sld, PpGuideOrientation.ppGuideHorizontal)
            Dim gl As Single = cols.First.Start, gr As Single = cols.Last.End
            Dim gt As Single = rows.First.Start, gb As Single = rows.Last.End
            Dim titleBottom As Single = gt
            If sld.Shapes.HasTitle = MsoTriState.msoTrue Then titleBottom = sld.Shapes.Title.Top + sld.Shapes.Title.Height

            If alignment = TagConstants.AlignGuidesValueLeftRight AndAlso newShapes.Count = 1 Then
                newShapes(0).Left = gl
                newShapes(0).Width = gr - gl
                Exit Sub
            End If

            Dim b As ShapeExtensions.RectangleSingle = newShapes.GetGroupBounds
            Dim x As Single = b.Left, y As Single = b.Top
            Select Case alignment
                Case TagConstants.AlignGuidesValueTop : y = gt
                Case TagConstants.AlignGuidesValueLeft, TagConstants.AlignGuidesValueLeftRight : x = gl
                Case TagConstants.AlignGuidesValueRight : x = gr - b.Width
                Case TagConstants.AlignGuidesValueAboveTopLeft : x = gl : y = gt - b.Height
                Case TagConstants.AlignGuidesValueAboveTopRight : x = gr - b.Width : y = gt - b.Height
                Case TagConstants.AlignGuidesValueBelowTitleTopLeft : x = gl : y = titleBottom
                Case TagConstants.AlignGuidesValueBelowTitleTopRight : x = gr - b.Width : y = titleBottom
                Case TagConstants.AlignGuidesValueAboveNFZTopLeft : x = gl : y = gb - b.Height
                Case TagConstants.AlignGuidesValueAboveNFZTopRight : x = gr - b.Width : y = gb - b.Height
            End Select
            MoveShapes(newShapes, x - b.Left, y - b.Top)
        End Sub

        ''' <summary>
        ''' Moves the new shapes to the top left of the first grid cell (row by row) that no other
        ''' shape on the slide overlaps; they stay where they are when every cell is taken.
        ''' </summary>
        Friend Sub PlaceNewShapesInAvailableCell(sld As Slide, newShapes As List(Of Shape), snapHorizontal As Boolean)
            Dim ids As List(Of Integer) = newShapes.Select(Function(s) s.Id).ToList
            Dim others As List(Of ShapeExtensions.RectangleSingle) = sld.Shapes.Cast(Of Shape).Where(Function(s) Not ids.Contains(s.Id)).Select(Function(s) s.RotatedCoords).ToList
            Dim b As ShapeExtensions.RectangleSingle = newShapes.GetGroupBounds
            For Each r In Cells(sld, PpGuideOrientation.ppGuideHorizontal)
                For Each c In Cells(sld, PpGuideOrientation.ppGuideVertical)
                    If Not others.Any(Function(o) o.Left < c.End AndAlso o.Right > c.Start AndAlso o.Top < r.End AndAlso o.Bottom > r.Start) Then
                        MoveShapes(newShapes, c.Start - b.Left, r.Start - b.Top)
                        Exit Sub
                    End If
                Next
            Next
        End Sub

        ''' <summary>
        ''' Widens or narrows the shape to the outer guides of the columns it overlaps.
        ''' </summary>
        Friend Sub SnapShapeColumnWidth(shape As Shape, sld As Slide)
            Dim rc As ShapeExtensions.RectangleSingle = shape.RotatedCoords
            Dim hit = Cells(sld, PpGuideOrientation.ppGuideVertical).Where(Function(c) c.Start < rc.Right AndAlso c.End > rc.Left).ToList
            If hit.Count = 0 Then Exit Sub
            shape.Left = hit.First.Start
            shape.Width = hit.Last.End - hit.First.Start
        End Sub

        ''' <summary>
        ''' Records the position and size of the selected shapes; with snap, a shape that has
        ''' moved or changed size since its last record is snapped first.
        ''' </summary>
        Friend Sub UpdateLastStatesForSelection(sr As ShapeRange, snap As Boolean)
            For Each shp As Shape In sr
                Dim last As ShapeExtensions.RectangleSingle = Nothing
                If snap AndAlso lastStates.TryGetValue(shp.Id, last) AndAlso Not last.SameSizeLocation(shp) Then Me.Snap(shp)
                lastStates(shp.Id) = New ShapeExtensions.RectangleSingle(shp)
            Next
        End Sub

        ''' <summary>
        ''' On each selection change: the percentage circle selected before gets its arc set from
        ''' the number in its text (75 gives three quarters of the circle), and a newly selected
        ''' one is remembered.
        ''' </summary>
        Protected Friend Shared Sub CheckPercentageCircleSelectionChange()
            Try
                If lastPercentCircle IsNot Nothing Then
                    Dim circle As Shape = lastPercentCircle
                    lastPercentCircle = Nothing
                    Dim parts As List(Of Shape) = If(circle.Type = MsoShapeType.msoGroup, circle.GroupItems.Cast(Of Shape).ToList, New List(Of Shape) From {circle})
                    Dim textShape As Shape = parts.FirstOrDefault(Function(s) s.HasTextFrame = MsoTriState.msoTrue AndAlso s.TextFrame.HasText = MsoTriState.msoTrue)
                    Dim arc As Shape = parts.FirstOrDefault(Function(s) s.IsAutoShapeType({MsoAutoShapeType.msoShapePie, MsoAutoShapeType.msoShapeBlockArc, MsoAutoShapeType.msoShapeArc}))
                    Dim pct As Single
                    If textShape IsNot Nothing AndAlso arc IsNot Nothing AndAlso arc.Adjustments.Count >= 2 AndAlso
                        Single.TryParse(textShape.TextFrame.TextRange.Text.Replace("%", "").Trim, pct) Then
                        ' The arc starts at the top (-90 degrees) and runs clockwise.
                        arc.Adjustments(1) = -90
                        arc.Adjustments(2) = -90 + 360 * Math.Max(0, Math.Min(100, pct)) / 100
                    End If
                End If
                If AddinCore.CurrentSelection.IsShapeOrText AndAlso AddinCore.CurrentSelection.ShapeRange(1).IsTagged(TagConstants.GuidName, TagConstants.PercentCircle) Then
                    lastPercentCircle = AddinCore.CurrentSelection.ShapeRange(1)
                End If
            Catch ex As Exception
            End Try
        End Sub

#Region "Factory defaults"
        ''' <summary>
        ''' The slide elements the add-in ships with (the DefaultShapesJson resource).
        ''' </summary>
        Protected Friend Shared ReadOnly Property FactoryDefaultShapes As List(Of GuidesModel.ThumbnailItem)
            Get
                Return If(JsonConvert.DeserializeObject(Of List(Of GuidesModel.ThumbnailItem))(My.Resources.DefaultShapesJson), New List(Of GuidesModel.ThumbnailItem))
            End Get
        End Property

        Protected Friend Shared Sub ResetFactoryDefaults()
            SaveThumbnails(New ObservableCollection(Of GuidesModel.ThumbnailItem)(FactoryDefaultShapes))
        End Sub

        ''' <summary>
        ''' Adds the factory elements with the given GUIDs that the saved elements lack, at the end.
        ''' </summary>
        Protected Friend Shared Sub MergeNewShapesIntoShapeElements(guids As List(Of String))
            Dim oc As ObservableCollection(Of GuidesModel.ThumbnailItem) = If(JsonConvert.DeserializeObject(Of ObservableCollection(Of GuidesModel.ThumbnailItem))(My.Settings.ToolkitShapes), New ObservableCollection(Of GuidesModel.ThumbnailItem))
            For Each ti As GuidesModel.ThumbnailItem In FactoryDefaultShapes
                If guids.Contains(ti.GUID.ToString("D")) AndAlso Not oc.Any(Function(i) i IsNot Nothing AndAlso i.GUID = ti.GUID) Then oc.Add(ti)
            Next
            SaveThumbnails(oc)
        End Sub
#End Region

    End Class
End Namespace
