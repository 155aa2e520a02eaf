Imports System.Drawing
Imports NetOffice.PowerPointApi

Module FindClearSpaceOnSlide

    ''' <summary>
    ''' Prefers content-free zone based position and if not available, moves selected shapes to nearest available clear space on slide
    ''' </summary>
    ''' <param name="newShapes"></param>
    ''' <param name="position"></param>
    Public Sub PositioninClearArea(newShapes As List(Of Shape), position As ContentAlignment)
        ' Any error ends placement silently.
        Try
            If newShapes Is Nothing OrElse newShapes.Count = 0 Then Exit Sub
            ' Obstacles are read from this slide only, so every shape in the list should be on it.
            Dim sld As Slide = TryCast(newShapes(0).Parent, Slide)
            If sld Is Nothing Then Exit Sub
            Dim pres As Presentation = TryCast(sld.Parent, Presentation)

            Dim slideW As Single = pres.PageSetup.SlideWidth
            Dim slideH As Single = pres.PageSetup.SlideHeight
            ' Inset in points kept from every slide edge when clamping and searching.
            Dim margin As Single = 18

            ' The shapes move as one group: placement works on their union box and the same offset
            ' goes to each, so their relative layout is kept.
            Dim unionRect As RectangleF = GetUnionBounds(newShapes)
            ' The shapes being placed are excluded so they never block themselves.
            Dim obstacles As List(Of RectangleF) = GetObstacleRects(sld, newShapes)

            ' select anchor based on option
            Dim anchor As PointF = GetAnchorPointNFZ(position)

            ' candidate top-left for preferred placement
            Dim candidate As RectangleF = PlaceByAnchor(unionRect.Size, anchor, position)

            ' keep within slide margins
            Dim contentRect As New RectangleF(margin, margin, slideW - (2 * margin), slideH - (2 * margin))
            ' Clamping can pull the box off its anchor. A group wider than the content area ends
            ' at the left margin: width 1000 in a 924-wide area from 18 gives Min(left, -58), then
            ' Max(18, -58) = 18.
            candidate = ClampRect(candidate, contentRect)

            ' collision -> search nearest free spot
            If Collides(candidate, obstacles) Then
                ' The anchor stays the same; only the surrounding rings are searched.
                candidate = FindNearestFreeSpot(candidate.Size, anchor, position,
                                                contentRect, obstacles)
            End If

            ' apply delta to all selected shapes
            Dim dx As Single = candidate.Left - unionRect.Left
            ' Example: union left 100 and chosen left 300 give dx 200 for every shape.
            Dim dy As Single = candidate.Top - unionRect.Top
            MoveShapesBy(newShapes, dx, dy)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scales the shapes' positions from the designed slide size to the current slide size
    ''' and keeps each shape within the slide bounds.
    ''' </summary>
    Public Sub PositioninRelativeArea(newShapes As List(Of Shape))
        Try
            If newShapes Is Nothing OrElse newShapes.Count = 0 Then Exit Sub

            Dim sld As Slide = TryCast(newShapes(0).Parent, Slide)
            If sld Is Nothing Then Exit Sub

            Dim pres As Presentation = TryCast(sld.Parent, Presentation)
            If pres Is Nothing Then Exit Sub

            Dim slideW As Single = pres.PageSetup.SlideWidth
            Dim slideH As Single = pres.PageSetup.SlideHeight
            ' Positions are taken as laid out for a 960 x 540 point slide. On a 720 x 540 slide sx
            ' is 0.75, so Left 400 becomes 300 while Top is unchanged.
            Dim DESIGNED_WIDTH As Single = 960.0F
            Dim DESIGNED_HEIGHT As Single = 540.0F

            If DESIGNED_WIDTH <= 0 OrElse DESIGNED_HEIGHT <= 0 Then Exit Sub
            Dim sx As Single = slideW / DESIGNED_WIDTH
            Dim sy As Single = slideH / DESIGNED_HEIGHT

            Dim clamp = Function(v As Single, lo As Single, hi As Single) If(v < lo, lo, If(v > hi, hi, v))

            For i As Integer = 0 To newShapes.Count - 1
                Dim sh As Shape
                ' One shape failing does not stop the rest.
                Try
                    sh = newShapes(i)
                    If sh Is Nothing Then Continue For

                    ' Only the position is scaled; width and height stay as they are.
                    Dim x As Single = sh.Left * sx
                    Dim y As Single = sh.Top * sy

                    Dim lar = sh.LockAspectRatio

                    ' The upper bound keeps the right edge on the slide; a shape wider than the
                    ' slide is pinned at 0.
                    x = clamp(x, 0, Math.Max(0, slideW - sh.Width))
                    y = clamp(y, 0, Math.Max(0, slideH - sh.Height))
                    sh.Left = x
                    sh.Top = y

                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
    End Sub

#Region "Find Clear Area Helper Methods"
    ''' <summary>
    ''' returns the union bounding rectangle of all supplied shapes
    ''' </summary>
    ''' <param name="shapes"></param>
    ''' <returns></returns>
    Private Function GetUnionBounds(shapes As List(Of Shape)) As RectangleF

        ' The first shape seeds the box so an empty rectangle at the origin never stretches the
        ' union. Shapes that throw are skipped; if all throw, an empty rectangle is returned.
        Dim isFirst As Boolean = True
        Dim rc As RectangleF = Nothing

        For I As Integer = 0 To shapes.Count - 1
            Try
                Dim s As Shape = shapes(I)
                Dim r As New RectangleF(s.Left, s.Top, s.Width, s.Height)
                If isFirst Then
                    rc = r
                    isFirst = False
                Else
                    rc = RectangleF.Union(rc, r)
                End If
            Catch ex As Exception
            End Try
        Next
        Return rc
    End Function

    ''' <summary>
    ''' collects slide shapes that are visible and not part of the exclude list
    ''' </summary>
    ''' <param name="sld"></param>
    ''' <param name="exclude"></param>
    ''' <returns></returns>
    Private Function GetObstacleRects(sld As Slide, exclude As List(Of Shape)) As List(Of RectangleF)

        Dim result As New List(Of RectangleF)()
        ' Exclusion matches by Id, so a different wrapper for the same shape is still skipped.
        Dim skip As New HashSet(Of Integer)()

        For Each s As Shape In exclude
            Try
                skip.Add(s.Id)
            Catch
            End Try
        Next

        ' The Shapes collection is 1-based.
        For i As Integer = 1 To sld.Shapes.Count
            Try
                Dim s As Shape = sld.Shapes(i)
                If skip.Contains(s.Id) Then Continue For
                ' Hidden shapes never block placement.
                If s.Visible <> NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then Continue For
                Dim r As New RectangleF(s.Left, s.Top, s.Width, s.Height)
                ' Shapes under 0.1 pt in either dimension, such as straight horizontal or vertical
                ' lines, are not obstacles.
                If r.Width <= 0.1F OrElse r.Height <= 0.1F Then Continue For
                result.Add(r)
            Catch ex As Exception
            End Try
        Next
        Return result
    End Function

    ''' <summary>
    ''' maps a ContentAlignment enum to an anchor point on the slide, margin is a padding inside slide edges
    ''' </summary>
    ''' <param name="slideW"></param>
    ''' <param name="slideH"></param>
    ''' <param name="margin"></param>
    ''' <param name="position"></param>
    ''' <returns></returns>
    Private Function GetAnchorPoint(slideW As Single, slideH As Single, margin As Single,
                                    position As ContentAlignment) As PointF

        Dim left As Single = margin
        Dim cx As Single = slideW / 2.0F
        Dim right As Single = slideW - margin
        Dim top As Single = margin
        Dim cy As Single = slideH / 2.0F
        Dim bottom As Single = slideH - margin

        Select Case position
            Case ContentAlignment.TopLeft
                Return New PointF(left, top)
            Case ContentAlignment.TopCenter
                Return New PointF(cx, top)
            Case ContentAlignment.TopRight
                Return New PointF(right, top)
            Case ContentAlignment.MiddleLeft
                Return New PointF(left, cy)
            Case ContentAlignment.MiddleCenter
                Return New PointF(cx, cy)
            Case ContentAlignment.MiddleRight
                Return New PointF(right, cy)
            Case ContentAlignment.BottomLeft
                Return New PointF(left, bottom)
            Case ContentAlignment.BottomCenter
                Return New PointF(cx, bottom)
            Case ContentAlignment.BottomRight
                Return New PointF(right, bottom)
            Case Else
                Return New PointF(cx, cy)
        End Select
    End Function

    ''' <summary>
    ''' Uses setting nofly zone as boundary if exists for non overlapping mode
    ''' otherwise it return anchor point based on care position of the slide
    ''' </summary>
    ''' <param name="position"></param>
    ''' <returns></returns>
    Private Function GetAnchorPointNFZ(position As ContentAlignment) As PointF
        Dim slideW As Single = 0.0F
        Dim slideH As Single = 0.0F

        Try
            ' Overall slide bounds first
            Dim pres As Presentation = AddinCore.Appl.ActivePresentation
            slideW = CSng(pres.PageSetup.SlideWidth)
            slideH = CSng(pres.PageSetup.SlideHeight)

            ' compute clear zone boundary based on no-fly zone
            Dim nfzTop As Single = 0.0F
            Dim nfzLeft As Single = 0.0F
            Dim nfzRight As Single = 0.0F
            Dim nfzBottom As Single = 0.0F

            ' Negative values count as zero. Each value is an inset from its own edge, so Right
            ' and Bottom are subtracted from the slide size.
            nfzTop = Math.Max(0.0F, CSng(Features.NoFlyZone.Top))
            nfzLeft = Math.Max(0.0F, CSng(Features.NoFlyZone.Left))
            nfzRight = Math.Max(0.0F, CSng(Features.NoFlyZone.Right))
            nfzBottom = Math.Max(0.0F, CSng(Features.NoFlyZone.Bottom))

            ' Example: on a 960-wide slide, left 40 and right 60 give a clear span of 40 to 900
            ' with its center at 470.
            Dim clearLeft As Single = Math.Min(slideW, nfzLeft)
            Dim clearTop As Single = Math.Min(slideH, nfzTop)
            Dim clearRight As Single = Math.Max(0.0F, slideW - nfzRight)
            Dim clearBottom As Single = Math.Max(0.0F, slideH - nfzBottom)

            ' if NFZ is zero or produces a degenerate box, fall back to the full slide
            If clearRight <= clearLeft OrElse clearBottom <= clearTop Then
                clearLeft = 0.0F
                clearTop = 0.0F
                clearRight = slideW
                clearBottom = slideH
            End If

            ' Now align within the lane area inside the clear zone
            Dim laneLeft As Single = clearLeft
            Dim laneCx As Single = clearLeft + (clearRight - clearLeft) / 2.0F
            Dim laneRight As Single = clearRight
            Dim laneTop As Single = clearTop
            Dim laneCy As Single = clearTop + (clearBottom - clearTop) / 2.0F
            Dim laneBottom As Single = clearBottom

            Select Case position
                Case ContentAlignment.TopLeft : Return New PointF(laneLeft, laneTop)
                Case ContentAlignment.TopCenter : Return New PointF(laneCx, laneTop)
                Case ContentAlignment.TopRight : Return New PointF(laneRight, laneTop)
                Case ContentAlignment.MiddleLeft : Return New PointF(laneLeft, laneCy)
                Case ContentAlignment.MiddleCenter : Return New PointF(laneCx, laneCy)
                Case ContentAlignment.MiddleRight : Return New PointF(laneRight, laneCy)
                Case ContentAlignment.BottomLeft : Return New PointF(laneLeft, laneBottom)
                Case ContentAlignment.BottomCenter : Return New PointF(laneCx, laneBottom)
                Case ContentAlignment.BottomRight : Return New PointF(laneRight, laneBottom)
                Case Else : Return New PointF(laneCx, laneCy)
            End Select
        Catch ex As Exception
            ' If the slide size was read before the failure, the slide center is used; otherwise
            ' the origin.
            If slideW > 0 AndAlso slideH > 0 Then
                Return New PointF(slideW / 2.0F, slideH / 2.0F)
            End If
            Return New PointF(0.0F, 0.0F)
        End Try
    End Function

    ''' <summary>
    ''' computes a top-left rectangle such that the corner specified by 'position' sits on 'anchor'
    ''' </summary>
    ''' <param name="size"></param>
    ''' <param name="anchor"></param>
    ''' <param name="position"></param>
    ''' <returns></returns>
    Private Function PlaceByAnchor(size As SizeF, anchor As PointF,
                                   position As ContentAlignment) As RectangleF
        Dim w As Single = size.Width
        Dim h As Single = size.Height
        Dim x As Single
        Dim y As Single

        Select Case position
            Case ContentAlignment.TopLeft
                ' The point of the box named by position is placed on the anchor. Example:
                ' TopRight, width 200, anchor X 900 gives x 700.
                x = anchor.X : y = anchor.Y
            Case ContentAlignment.TopCenter
                x = anchor.X - w / 2.0F : y = anchor.Y
            Case ContentAlignment.TopRight
                x = anchor.X - w : y = anchor.Y
            Case ContentAlignment.MiddleLeft
                x = anchor.X : y = anchor.Y - h / 2.0F
            Case ContentAlignment.MiddleCenter
                x = anchor.X - w / 2.0F : y = anchor.Y - h / 2.0F
            Case ContentAlignment.MiddleRight
                x = anchor.X - w : y = anchor.Y - h / 2.0F
            Case ContentAlignment.BottomLeft
                x = anchor.X : y = anchor.Y - h
            Case ContentAlignment.BottomCenter
                x = anchor.X - w / 2.0F : y = anchor.Y - h
            Case ContentAlignment.BottomRight
                x = anchor.X - w : y = anchor.Y - h
            Case Else
                x = anchor.X - w / 2.0F : y = anchor.Y - h / 2.0F
        End Select

        Return New RectangleF(x, y, w, h)
    End Function

    ''' <summary>
    ''' clamps a rectangle inside a bounds rectangle
    ''' </summary>
    ''' <param name="r"></param>
    ''' <param name="bounds"></param>
    ''' <returns></returns>
    Private Function ClampRect(r As RectangleF, bounds As RectangleF) As RectangleF
        ' Min keeps the far edge inside, then Max wins, so a box larger than the bounds aligns to
        ' the left or top edge.
        Dim x As Single = Math.Max(bounds.Left, Math.Min(r.Left, bounds.Right - r.Width))
        Dim y As Single = Math.Max(bounds.Top, Math.Min(r.Top, bounds.Bottom - r.Height))
        Return New RectangleF(x, y, r.Width, r.Height)
    End Function

    ''' <summary>
    ''' checks whether a candidate rectangle overlaps any obstacle rectangle
    ''' </summary>
    ''' <param name="candidate"></param>
    ''' <param name="obstacles"></param>
    ''' <returns></returns>
    Private Function Collides(candidate As RectangleF,
                              obstacles As List(Of RectangleF)) As Boolean
        For Each obs As RectangleF In obstacles
            If RectsIntersect(candidate, obs) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' rectangle intersection test; rectangles that only touch do not intersect
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <returns></returns>
    Private Function RectsIntersect(a As RectangleF, b As RectangleF) As Boolean
        ' Strict comparisons let shapes sit flush against each other without counting as a
        ' collision.
        Return (a.Left < b.Right AndAlso a.Right > b.Left AndAlso
                a.Top < b.Bottom AndAlso a.Bottom > b.Top)
    End Function

    ''' <summary>
    ''' searches rings around the anchor until collision-free space is found
    ''' falls back to the preferred placement clamped to bounds
    ''' </summary>
    ''' <param name="size"></param>
    ''' <param name="anchor"></param>
    ''' <param name="position"></param>
    ''' <param name="contentRect"></param>
    ''' <param name="obstacles"></param>
    ''' <returns></returns>
    Private Function FindNearestFreeSpot(size As SizeF, anchor As PointF,
                                         position As ContentAlignment,
                                         contentRect As RectangleF,
                                         obstacles As List(Of RectangleF)) As RectangleF
        ' Example: a 300 x 240 group steps 40 points per ring; a 120 x 60 group would get 10, so
        ' the 12-point floor applies.
        Dim step_ As Single = Math.Max(12.0F, Math.Min(size.Width, size.Height) / 6.0F)
        ' Rings grow up to the larger content dimension. With a 924-wide area and step 40 that is
        ' 23 rings, at most 368 tests.
        Dim maxR As Single = Math.Max(contentRect.Width, contentRect.Height)

        Dim r As Single = step_
        Do While r <= maxR
            Dim samples As Integer = 16
            For k As Integer = 0 To samples - 1
                ' Sixteen samples per ring, 22.5 degrees apart, start to the right of the anchor.
                ' Because slide Y points down, positive angles turn clockwise on screen.
                Dim ang As Double = 2.0 * Math.PI * k / samples
                Dim ax As Single = anchor.X + CSng(r * Math.Cos(ang))
                Dim ay As Single = anchor.Y + CSng(r * Math.Sin(ang))
                Dim cand As RectangleF = PlaceByAnchor(size, New PointF(ax, ay), position)
                ' Each sample is clamped, so far samples near an edge can collapse onto the same
                ' spot.
                cand = ClampRect(cand, contentRect)
                If Not Collides(cand, obstacles) Then Return cand
            Next
            r += step_
        Loop

        ' When nothing is free, the preferred placement is returned even though it overlaps.
        Return ClampRect(PlaceByAnchor(size, anchor, position), contentRect)
    End Function

    ''' <summary>
    ''' Moves all shapes by delta (dx, dy) and ignores the shape if the move fails
    ''' </summary>
    ''' <param name="shapes"></param>
    ''' <param name="dx"></param>
    ''' <param name="dy"></param>
    Private Sub MoveShapesBy(shapes As List(Of Shape), dx As Single, dy As Single)
        For I As Integer = 0 To shapes.Count - 1
            ' A shape that cannot be moved keeps its place while the others still move.
            Try
                With shapes(I)
                    .Left = .Left + dx
                    .Top = .Top + dy
                End With
            Catch ex As Exception
            End Try
        Next
    End Sub
#End Region

End Module
