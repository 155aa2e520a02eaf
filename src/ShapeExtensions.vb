' Provides extension methods and small geometry types for PowerPoint shapes reached through
' NetOffice. They read and compare bounds, compute the axis-aligned box of a rotated shape, move
' shapes off exact overlaps, classify shapes by type, placeholder and tag, and find the text range
' under the current selection. RotatedCoords is the shared core: GetGroupBounds, MoveRotatedShape
' and both GetTopLeftShape overloads take their boxes from it, and RectangleSingle carries its
' result, including the deltaX and deltaY offsets. The selection helpers read the active window
' through Appl and recurse from tables and groups down to one text-bearing shape. Option Compare
' Text makes every = and <> on strings in this file case-insensitive, which covers the tag and
' name checks.
Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Module ShapeExtensions

    ''' <summary>
    ''' Returns the centre of the unrotated frame, which is also the centre of the rotated shape,
    ''' since RotatedCoords re-centres its box on this same point.
    ''' </summary>
    <Extension> Public Function CenterPoint(shp As Shape) As ShapeExtensions.RectanglePoint
        Return New ShapeExtensions.RectanglePoint(shp.Left + shp.Width / 2, shp.Top + shp.Height / 2)
    End Function
    ''' <summary>
    ''' Edges count as inside because all four comparisons are inclusive, and the test uses the
    ''' unrotated frame, ignoring Rotation.
    ''' </summary>
    <Extension> Public Function ContainsCoord(shp As Shape, x As Single, y As Single) As Boolean
        Return shp.Left <= x AndAlso shp.RightPosition >= x AndAlso shp.Top <= y AndAlso shp.BottomPosition >= y
    End Function
    ''' <summary>
    ''' Nothing yields 0 instead of throwing; the area is that of the unrotated frame.
    ''' </summary>
    <Extension> Public Function Area(shp As Shape) As Single
        If shp IsNot Nothing Then
            Return shp.Width * shp.Height
        End If
        Return 0
    End Function
    <Extension> Public Function RightPosition(shp As Shape) As Single
        Return shp.Left + shp.Width
    End Function
    ''' <summary>
    ''' Turns a fractional adjustment into points by scaling it by the shorter side. For example,
    ''' adjustment 0.25 on a 200 by 100 shape gives 0.25 * 100 = 25. The index is 1-based, as in the
    ''' Adjustments collection.
    ''' </summary>
    <Extension> Public Function AdjustmentLength(shp As Shape, Optional index As Integer = 1) As Single
        Return shp.Adjustments(index) * Math.Min(shp.Height, shp.Width)
    End Function
    <Extension> Public Function BottomPosition(shp As Shape) As Single
        Return shp.Top + shp.Height
    End Function

#Region "Class-like Modules"
    ''' <summary>
    ''' Mutable rectangle in points, used both as a snapshot of a shape's frame and as the rotated
    ''' bounding box that RotatedCoords returns; the derived properties are recomputed from Top,
    ''' Left, Width and Height on each read.
    ''' </summary>
    <ComVisible(False)>
    Public Class RectangleSingle
        Public Property Top As Single
        Public Property Left As Single
        Public Property Height As Single
        Public Property Width As Single
        ''' <summary>
        ''' Holds the first adjustment value when built from an autoshape, otherwise 0; Equals and
        ''' the Same* comparisons ignore it.
        ''' </summary>
        Public Property Adjustment1 As Single
        Public ReadOnly Property CenterX As Single
            Get
                Return Left + Width / 2
            End Get
        End Property
        Public ReadOnly Property CenterY As Single
            Get
                Return Top + Height / 2
            End Get
        End Property
        Public ReadOnly Property Right As Single
            Get
                Return Left + Width
            End Get
        End Property
        Public ReadOnly Property Bottom As Single
            Get
                Return Top + Height
            End Get
        End Property
        ''' <summary>
        ''' A Height of 0 gives Single infinity or NaN rather than an exception, because this is
        ''' floating-point division.
        ''' </summary>
        Public ReadOnly Property AspectRatio As Single
            Get
                Return Width / Height
            End Get
        End Property
        ''' <summary>
        ''' Offsets from the shape's unrotated Left/Top to this box's Left/Top; only RotatedCoords
        ''' sets them, and every constructor leaves them at 0.
        ''' </summary>
        Public deltaX As Single
        Public deltaY As Single
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Adjustment1 is read only when IsShapeType reports an autoshape, which also accepts a
        ''' placeholder whose contained type is an autoshape, and only when at least one adjustment
        ''' exists.
        ''' </summary>
        Public Sub New(s As Shape)
            Top = s.Top
            Left = s.Left
            Width = s.Width
            Height = s.Height
            Adjustment1 = If(IsShapeType(s, MsoShapeType.msoAutoShape) AndAlso s.Adjustments.Count > 0, s.Adjustments(1), 0)

        End Sub
        Public Sub New(rc As RectangleSingle)
            Top = rc.Top
            Left = rc.Left
            Width = rc.Width
            Height = rc.Height
            Adjustment1 = rc.Adjustment1
        End Sub
        Public Sub New(rcLeft As Single, rcTop As Single, rcWidth As Single, rcHeight As Single, Optional rcAdjustment1 As Single = 0)
            Top = rcTop
            Left = rcLeft
            Width = rcWidth
            Height = rcHeight
            Adjustment1 = rcAdjustment1
        End Sub
        ''' <summary>
        ''' Exact comparison of the four frame values with no tolerance; Adjustment1 and the deltas
        ''' are not compared. This is an overload taking RectangleSingle, alongside Object.Equals,
        ''' not an override of it.
        ''' </summary>
        Public Function Equals(newState As ShapeExtensions.RectangleSingle) As Boolean
            Return ((Height = newState.Height) AndAlso (Width = newState.Width) AndAlso (Top = newState.Top) AndAlso (Left = newState.Left))
        End Function
        ''' <summary>
        ''' Both differences must be strictly below variance; with the default 0.5, heights 100 and
        ''' 100.4 match but 100 and 100.5 do not.
        ''' </summary>
        Public Function SameSize(newState As ShapeExtensions.RectangleSingle, Optional variance As Single = 0.5F) As Boolean
            Return Math.Abs(Height - newState.Height) < variance AndAlso Math.Abs(Width - newState.Width) < variance
        End Function
        ''' <summary>
        ''' Same test against a live shape's unrotated Height and Width.
        ''' </summary>
        Public Function SameSize(newShape As Shape, Optional variance As Single = 0.5F) As Boolean
            Return Math.Abs(Height - newShape.Height) < variance AndAlso Math.Abs(Width - newShape.Width) < variance
        End Function
        ''' <summary>
        ''' Compares only Top and Left with the same strict tolerance; size is ignored.
        ''' </summary>
        Public Function SameLocation(newState As ShapeExtensions.RectangleSingle, Optional variance As Single = 0.5F) As Boolean
            Return Math.Abs(Top - newState.Top) < variance AndAlso Math.Abs(Left - newState.Left) < variance
        End Function
        Public Function SameLocation(newShape As Shape, Optional variance As Single = 0.5F) As Boolean
            Return Math.Abs(Top - newShape.Top) < variance AndAlso Math.Abs(Left - newShape.Left) < variance
        End Function
        ''' <summary>
        ''' All four differences must be below variance, which is SameSize and SameLocation
        ''' combined.
        ''' </summary>
        Public Function SameSizeLocation(newState As ShapeExtensions.RectangleSingle, Optional variance As Single = 0.5F) As Boolean
            Return Math.Abs(Height - newState.Height) < variance AndAlso Math.Abs(Width - newState.Width) < variance AndAlso Math.Abs(Top - newState.Top) < variance AndAlso Math.Abs(Left - newState.Left) < variance
        End Function
        Public Function SameSizeLocation(newShape As Shape, Optional variance As Single = 0.5F) As Boolean
            Return Math.Abs(Height - newShape.Height) < variance AndAlso Math.Abs(Width - newShape.Width) < variance AndAlso Math.Abs(Top - newShape.Top) < variance AndAlso Math.Abs(Left - newShape.Left) < variance
        End Function
    End Class
    ''' <summary>
    ''' Simple X/Y pair in points; the constructors write the auto-property backing fields _X and _Y
    ''' directly.
    ''' </summary>
    <ComVisible(False)>
    Public Class RectanglePoint
        Public Property X As Single
        Public Property Y As Single
        Public Sub New()

        End Sub
        Public Sub New(x As Single, y As Single)
            _X = x
            _Y = y
        End Sub
        ''' <summary>
        ''' Takes the shape's unrotated top-left corner, not its centre or its rotated box.
        ''' </summary>
        Public Sub New(shp As Shape)
            _X = shp.Left
            _Y = shp.Top
        End Sub
    End Class
#End Region


#Region "Grouped Shapes"
    ''' <summary>
    ''' Computes the union of the rotated bounding boxes of the given shapes. A box in
    ''' rotatedSlideShp, keyed by shape Id, is used instead of RotatedCoords, so a caller can supply
    ''' boxes captured earlier. Example: boxes (Left 10, Top 20, 100x50) and (Left 50, Top 5, 30x30)
    ''' give Left 10, Top 5, right edge 110 and bottom edge 70, so Width 100 and Height 65.
    ''' </summary>
    <Extension> Public Function GetGroupBounds(sel As IEnumerable(Of Shape), Optional rotatedSlideShp As Dictionary(Of Integer, RectangleSingle) = Nothing) As RectangleSingle
        ' Starting at plus or minus infinity lets the first shape set every edge. An empty
        ' sequence leaves Left and Top at positive infinity and Width and Height at negative
        ' infinity.
        Dim newGroupBounds As New RectangleSingle With {
            .Left = Single.PositiveInfinity,
            .Top = Single.PositiveInfinity}
        Dim RightMost As Single = Single.NegativeInfinity
        Dim BottomMost As Single = Single.NegativeInfinity

        For Each sh In sel
            Dim tmpShpRect As RectangleSingle
            If rotatedSlideShp IsNot Nothing AndAlso rotatedSlideShp.ContainsKey(sh.Id) Then
                tmpShpRect = rotatedSlideShp(sh.Id)
            Else
                tmpShpRect = RotatedCoords(sh)
            End If
            newGroupBounds.Left = Math.Min(newGroupBounds.Left, tmpShpRect.Left)
            newGroupBounds.Top = Math.Min(newGroupBounds.Top, tmpShpRect.Top)
            RightMost = Math.Max(RightMost, tmpShpRect.Left + tmpShpRect.Width)
            BottomMost = Math.Max(BottomMost, tmpShpRect.Top + tmpShpRect.Height)
        Next
        newGroupBounds.Width = RightMost - newGroupBounds.Left
        newGroupBounds.Height = BottomMost - newGroupBounds.Top
        Return newGroupBounds
    End Function
#End Region

#Region "Rotated Shapes"
    ''' <summary>
    ''' Retrieves the bounding box for a rotated shape
    ''' </summary>
    <Extension> Public Function RotatedCoords(shp As Shape) As RectangleSingle
        ' Rotation about the centre keeps the centre fixed, so the box is sized from the projected
        ' extents and then re-centred. Example: a 100x50 shape at Left 0, Top 0 rotated 90 degrees
        ' gives Width 50 and Height 100, Top 25 - 50 = -25 and Left 50 - 25 = 25, so deltaY is -25
        ' and deltaX is 25. At 45 degrees both sides become (100 + 50) * 0.7071, about 106.07.
        Dim RotateRect As New RectangleSingle
        Dim radianAngle As Single = 0
        Try
            ' A zero rotation, or any exception while reading Rotation, returns the plain
            ' unrotated frame with both deltas at 0.
            If shp.Rotation = 0 Then
                Return New RectangleSingle(shp)
            Else
                radianAngle = (shp.Rotation * Math.PI / 180)
            End If

        Catch ex As Exception
            Return New RectangleSingle(shp)
        End Try
        'Top&Left relate to position of TL corner of shape relative to original rotated orientation
        With RotateRect
            ' Abs on the cosine and sine keeps both extents positive in every quadrant, so 270
            ' degrees gives the same box as 90.
            .Width = (shp.Width * Math.Abs(Math.Cos(radianAngle))) + (shp.Height * Math.Abs(Math.Sin(radianAngle)))
            .Height = (shp.Width * Math.Abs(Math.Sin(radianAngle))) + (shp.Height * Math.Abs(Math.Cos(radianAngle)))
            .Top = shp.Top + (shp.Height / 2) - (.Height / 2)
            .Left = shp.Left + (shp.Width / 2) - (.Width / 2)
            ' Subtracting these deltas from a desired box Left/Top gives the unrotated Left/Top
            ' that puts the rotated box there.
            .deltaY = .Top - shp.Top
            .deltaX = .Left - shp.Left
        End With
        Return RotateRect
    End Function

    ''' <summary>
    ''' Moves the shape diagonally until no other non-placeholder shape shares its exact top-left position.
    ''' </summary>
    ''' <param name="candidate">The shape to check for identical location overlap.</param>
    ''' <param name="allShapes">The set of shapes to check against for exact location overlap.</param>
    <Extension> Public Sub MoveUniqueLocation(candidate As Shape, allShapes As IEnumerable(Of Shape), ByRef candidateLeftDelta As Single, ByRef candidateTopDelta As Single)
        ' Works on a local copy of the position and writes to the shape only once, at the end, so
        ' the scan compares other shapes against the trial spot. Example: a candidate at (100,
        ' 100), with other shapes at (100, 100) and (120, 120), ends at (140, 140) with both
        ' deltas at 40.
        Dim left = candidate.Left
        Dim top = candidate.Top

        Dim isUnique = False
        ' Loop until we've found a "free" spot
        While (Not isUnique)
            ' Assume we've found a spot...
            isUnique = True
            ' Each collision restarts the scan from the first shape, because a step of 20 points
            ' can land on a shape already checked. A shape with the candidate's Id never blocks a
            ' spot, and neither does a placeholder.
            For Each shp In allShapes
                ' Positions match when both coordinates differ by less than 0.001 points; size and
                ' rotation play no part here, unlike in SameLocation.
                If shp.Id <> candidate.Id AndAlso shp.Type <> MsoShapeType.msoPlaceholder AndAlso
                    Math.Abs(shp.Left - left) < 0.001 AndAlso Math.Abs(shp.Top - top) < 0.001 Then
                    ' ... And if we find any shape that is already at the spot, 
                    ' increment by a delta, and try all shapes again
                    left += 20
                    top += 20
                    isUnique = False
                    Exit For
                End If
            Next
        End While

        ' We've found a unique spot; move the shape there
        candidateLeftDelta = left - candidate.Left
        candidateTopDelta = top - candidate.Top
        candidate.Left = left
        candidate.Top = top
    End Sub

    ''' <summary>
    ''' Move and/or resizes shape, given a rotation and a rotated dimension, 
    ''' taking into account the MSP "center point" relationships between both.
    ''' </summary>
    ''' <param name="shp">The shape to start with.</param>
    ''' <param name="newLeft">Desired Unrotated Left. Set to the current shape if not specified.</param>
    ''' <param name="newTop">Desired Unrotated Top. Set to the current shape if not specified.</param>
    ''' <param name="newWidth">Desired Rotated Width. Set to the current shape if not specified.</param>
    ''' <param name="newHeight">Desired Rotated Height. Set to the current shape if not specified.</param>
    ''' <param name="rotatedCoords">Coordinates of the shape with the rotation factored in. Set to the current shape if not specified.</param>
    ''' <remarks>Tested... Good!</remarks>
    <Extension> Public Sub MoveRotatedShape(shp As Shape,
                                            Optional newLeft As Single? = Nothing,
                                            Optional newTop As Single? = Nothing,
                                            Optional newWidth As Single? = Nothing,
                                            Optional newHeight As Single? = Nothing,
                                            Optional rotatedCoords As RectangleSingle = Nothing)
        ' Any exception is swallowed, so a failure after the resize leaves the shape resized but
        ' not moved.
        Try
            ' The box is captured once, before resizing. The scale ratios and the position deltas
            ' both use this entry box, so newLeft and newTop are measured against where the
            ' rotated box sat before the size changed.
            If rotatedCoords Is Nothing Then rotatedCoords = ShapeExtensions.RotatedCoords(shp)

            If newWidth IsNot Nothing AndAlso newHeight IsNot Nothing Then
                'both specified
                Dim scaleRatioX = newWidth.Value / rotatedCoords.Width
                Dim scaleRatioY = newHeight.Value / rotatedCoords.Height
                shp.Width = shp.Width * scaleRatioX
                shp.Height = shp.Height * scaleRatioY
            ElseIf newWidth IsNot Nothing Then
                'only width specified
                Dim scaleRatioX = newWidth.Value / rotatedCoords.Width
                shp.Width = shp.Width * scaleRatioX
            ElseIf newHeight IsNot Nothing Then
                'only height specified
                Dim scaleRatioY = newHeight.Value / rotatedCoords.Height
                shp.Height = shp.Height * scaleRatioY
            End If

            If newLeft IsNot Nothing AndAlso newTop IsNot Nothing Then
                'both specified
                Dim deltaX = newLeft.Value - rotatedCoords.Left
                Dim deltaY = newTop.Value - rotatedCoords.Top
                shp.Left = shp.Left + deltaX
                shp.Top = shp.Top + deltaY
            ElseIf newLeft IsNot Nothing Then
                'only left specified
                Dim deltaX = newLeft.Value - rotatedCoords.Left
                shp.Left = shp.Left + deltaX
            ElseIf newTop IsNot Nothing Then
                Dim deltaY = newTop.Value - rotatedCoords.Top
                shp.Top = shp.Top + deltaY

            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Shape Location/Size"
    ''' <summary>
    ''' Snapshot of the unrotated frame; Adjustment1 and the deltas stay 0, unlike with the Shape
    ''' constructor of RectangleSingle.
    ''' </summary>
    <Extension> Public Function Location(shp As Shape) As ShapeExtensions.RectangleSingle
        Return New ShapeExtensions.RectangleSingle With {
            .Width = shp.Width,
            .Height = shp.Height,
            .Top = shp.Top,
            .Left = shp.Left
        }
    End Function
    ''' <summary>
    ''' Position is written after size, so the final Top and Left are the target values even if a
    ''' size setter moved them.
    ''' </summary>
    <Extension> Public Sub SetLocation(shp As Shape, targetLocation As RectangleSingle)
        shp.Width = targetLocation.Width
        shp.Height = targetLocation.Height
        shp.Top = targetLocation.Top
        shp.Left = targetLocation.Left
    End Sub

    ''' <summary>
    ''' Exact equality on the four frame values, with no rotation check; the Shape-to-Shape overload
    ''' below uses a tolerance and also compares Rotation.
    ''' </summary>
    <Extension> Public Function SameLocation(shp As Shape, targetLocation As RectangleSingle) As Boolean
        Return (shp.Width = targetLocation.Width AndAlso
                shp.Height = targetLocation.Height AndAlso
                shp.Top = targetLocation.Top AndAlso
                shp.Left = targetLocation.Left
        )
    End Function

    ''' <summary>
    ''' Compares two double values with a specified tolerance.
    ''' </summary>
    Private Function AreApproximatelyEqual(ByVal value1 As Double, ByVal value2 As Double, ByVal tolerance As Double) As Boolean
        ' The tolerance is inclusive: a difference exactly equal to it still counts as equal.
        Return Math.Abs(value1 - value2) <= tolerance
    End Function

    ''' <summary>
    ''' Checks if two shapes are located at the same position with a specified tolerance.
    ''' </summary>
    <Extension>
    Public Function SameLocation(shp As Shape, targetShape As Shape) As Boolean
        ' Differences of up to 1 point, or 1 degree of rotation, still count as the same location;
        ' OffsetIfExactOverlap uses this to find shapes stacked on each other.
        Const tolerance As Double = 1 ' Adjust this value based on your precision requirements.
        Return (AreApproximatelyEqual(shp.Width, targetShape.Width, tolerance) AndAlso
            AreApproximatelyEqual(shp.Height, targetShape.Height, tolerance) AndAlso
            AreApproximatelyEqual(shp.Top, targetShape.Top, tolerance) AndAlso
            AreApproximatelyEqual(shp.Left, targetShape.Left, tolerance) AndAlso
            AreApproximatelyEqual(shp.Rotation, targetShape.Rotation, tolerance))
    End Function

    ''' <summary>
    ''' Moves shp by (offsetX, offsetY) until no shape in the index range startShape to endShape has
    ''' a frame within 1 point and a rotation within 1 degree of it. Example: with a same-sized
    ''' shape already at shp's spot and another at +20, +20, shp moves twice and ends 40 points
    ''' right and down.
    ''' </summary>
    <Extension> Public Sub OffsetIfExactOverlap(shp As Shape, sld As Slide,
                                                Optional startShape As Integer = 1,
                                                Optional endShape As Integer = 0,
                                                Optional indexesToIgnore As List(Of Integer) = Nothing,
                                            Optional offsetX As Integer = 20,
                                            Optional offsetY As Integer = 20)
        'Does the shp at this location overlap with ANYTHING exactly?
        Try
            ' A startShape of 0 or less means 1, and an endShape of 0 means the last shape, so the
            ' defaults scan the whole slide.
            If startShape <= 0 Then startShape = 1
            If endShape = 0 Then endShape = sld.Shapes.Count
            ' Every index whose shape has shp's Id is added, so shp never matches itself; when the
            ' caller passes a list, these indexes are appended to that same list.
            If indexesToIgnore Is Nothing Then indexesToIgnore = New List(Of Integer)
            For i = sld.Shapes.Count To 1 Step -1
                If sld.Shapes(i).Id = shp.Id Then indexesToIgnore.Add(i)
            Next

            Dim foundExactOverlap As Boolean = False

            Do
                foundExactOverlap = False
                ' Scans from endShape down to startShape and stops at the first match; after each
                ' move the whole range is scanned again, since the new spot may hold another
                ' shape.
                For i = endShape To startShape Step -1
                    If Not indexesToIgnore.Contains(i) AndAlso
                        ShapeExtensions.SameLocation(sld.Shapes(i), shp) Then
                        foundExactOverlap = True
                    End If
                    If foundExactOverlap Then Exit For
                Next
                If foundExactOverlap Then
                    'dang!
                    Try
                        If shp IsNot Nothing Then
                            shp.Left += offsetX
                            shp.Top += offsetY
                        End If

                    Catch ex As Exception
                    End Try
                End If
            Loop While foundExactOverlap

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Selects text in the shape and reports whether a selection was made. Groups are searched
    ''' member by member, recursively, and return True at the first member that selects something.
    ''' Only shapes with non-empty text take part.
    ''' </summary>
    <Extension> Public Function SelectText(shp As Shape, Optional defaultTextToFind As String = "", Optional selectFirstCharacter As Boolean = False) As Boolean
        If shp.Type = MsoShapeType.msoGroup Then
            For i As Integer = 1 To shp.GroupItems.Count
                If shp.GroupItems(i).SelectText(defaultTextToFind, selectFirstCharacter) Then
                    Return True
                End If
            Next
        ElseIf CBool(shp.TextFrame.HasText) AndAlso shp.TextFrame.TextRange.Text <> "" Then
            ' Places a zero-length selection in the first paragraph at an offset equal to that
            ' paragraph's length, and returns True whether or not defaultTextToFind is set.
            If selectFirstCharacter Then
                With shp.TextFrame.TextRange.Paragraphs(1)
                    .Characters(.Length, 0).Select()
                    Return True
                End With
            ElseIf defaultTextToFind <> "" AndAlso shp.TextFrame.TextRange.Text.Contains(defaultTextToFind) Then
                Dim foundText As TextRange = shp.TextFrame.TextRange.Find(defaultTextToFind, 0, MsoTriState.msoTrue)
                If foundText IsNot Nothing Then
                    foundText.Select()
                    Return True
                End If
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Retrieves the currently selected text range within a shape, based on the desired <paramref name="rangeType"/>
    ''' </summary>
    ''' <param name="shp">The shape whose selected text range is to be returned.</param>
    ''' <param name="rangeType">The desired format of the returned text range.</param>
    ''' <returns>The text range that conforms to the specified <paramref name="rangeType"/>.</returns>
    <Extension> Public Function GetSelectedTextRange(shp As Shape, rangeType As ShapeExtensions.TextRangeType) As TextRange
        ' Any exception returns Nothing, as does every path below that does not reach a Return
        ' with a range.
        Try

            ' A table is resolved to the first cell from
            ' TableExtensions.GetSelectedCellsAndPosition, and that cell's shape is processed with
            ' the same rangeType.
            If shp.HasTable Then
                Return GetSelectedTextRange(TableExtensions.GetSelectedCellsAndPosition(shp.Table, True, False).First.Cell.Shape, rangeType)
            ElseIf Appl.ActiveWindow.Selection.HasChildShapeRange AndAlso
                   Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText AndAlso
                   shp.Type = MsoShapeType.msoGroup Then
                'It is possible that we are editing a single group shape. Return the group, NOT the grouped items
                Return Appl.ActiveWindow.Selection.TextRange
            ElseIf shp.HasTextFrame Then
                ' selStart is a 1-based character position. It stays 1 for a shape selection or a
                ' non-empty text selection, and takes the caret's Start only when the text
                ' selection has zero length.
                Dim selStart As Integer = 1
                Dim selCount As Integer = 1
                If Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                    selStart = 1
                ElseIf Appl.ActiveWindow.Selection.TextRange.Length = 0 Then
                    selStart = Appl.ActiveWindow.Selection.TextRange.Start
                End If

                ' Unassigned has no case here and so ends in Nothing.
                Select Case rangeType
                    Case ShapeExtensions.TextRangeType.FullRange
                        Return shp.TextFrame.TextRange
                    Case ShapeExtensions.TextRangeType.Word
                        If shp.TextFrame.TextRange.Length = 0 Then Return shp.TextFrame.TextRange
                        ' A caret at or past the end of the text resolves to the last word.
                        If selStart >= shp.TextFrame.TextRange.Length Then
                            'the desired start>= length of the shape?
                            'likely the user clicked "below" the last word. Return the last word.
                            Return shp.TextFrame.TextRange.Words().Last()
                        Else
                            ' selCount tracks the 1-based start of the current word, and the first
                            ' word whose end passes selStart is returned with trailing spaces
                            ' trimmed. Example: for words "Hello " (6) and "world" (5) with the
                            ' caret at 8, 1 + 6 = 7 is not above 8, so selCount becomes 7; 7 + 5 =
                            ' 12 is, so "world" is returned.
                            For Each wrd As TextRange In shp.TextFrame.TextRange.Words()
                                If selCount + wrd.Length > selStart Then
                                    Return wrd.TrimText
                                Else
                                    selCount += wrd.Length
                                End If
                            Next
                        End If
                    ' Returns the window's selection regardless of which shape was passed.
                    Case ShapeExtensions.TextRangeType.SelectedText
                        Return Appl.ActiveWindow.Selection.TextRange
                    Case ShapeExtensions.TextRangeType.Character
                        If shp.TextFrame.TextRange.Length = 0 Then Return shp.TextFrame.TextRange
                        If selStart >= shp.TextFrame.TextRange.Length Then
                            'the desired start>= length of the shape?
                            'likely the user clicked "below" the last letter. Return the last letter.
                            Return shp.TextFrame.TextRange.Characters().Last()
                        Else
                            ' Returns the single character at the caret; a shape selection gives
                            ' the first character.
                            Return shp.TextFrame.TextRange.Characters(selStart)
                        End If
                End Select

            ElseIf shp.Type = MsoShapeType.msoGroup Then
                ' A group outside child editing is reduced to the member whose rotated box is
                ' nearest the slide origin; with child shapes selected as shapes, that choice is
                ' made among the selected children instead.
                If Not Appl.ActiveWindow.Selection.HasChildShapeRange Then
                    Return GetSelectedTextRange(GetTopLeftShape(shp.GroupItems), rangeType)
                ElseIf Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                    Return GetSelectedTextRange(GetTopLeftShape(Appl.ActiveWindow.Selection.ChildShapeRange), rangeType)
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

#Region "Shape Type/Properties"
    ''' <summary>
    ''' Covers msoPicture, msoGraphic and placeholders that contain a picture; unlike IsShapeType,
    ''' there is no Try, so an exception reaches the caller.
    ''' </summary>
    <Extension> Public Function IsPicture(shp As Shape) As Boolean
        Return {MsoShapeType.msoPicture, MsoShapeType.msoGraphic}.Contains(shp.Type) OrElse
                (shp.Type = MsoShapeType.msoPlaceholder AndAlso
                shp.PlaceholderFormat.ContainedType = MsoShapeType.msoPicture)
    End Function
    ''' <summary>
    ''' Returns True at the first matching type; an empty list gives False.
    ''' </summary>
    <Extension> Public Function IsAutoShapeType(shp As Shape, autoShapeType As IEnumerable(Of MsoAutoShapeType)) As Boolean
        For Each shpType In autoShapeType
            If shp.IsAutoShapeType(shpType) Then Return True
        Next
        Return False
    End Function
    <Extension> Public Function IsAutoShapeType(shp As Shape, autoShapeType As MsoAutoShapeType) As Boolean
        Try
            ' Only autoshapes are compared, including placeholders whose contained type is an
            ' autoshape; Nothing and any exception give False.
            If shp Is Nothing OrElse Not (shp.IsShapeType(MsoShapeType.msoAutoShape)) Then Return False
            Return shp.AutoShapeType = autoShapeType
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Every member of the group must have one of allowedTypes. A group with no members yields
    ''' True, and an exception part-way also ends in True, so IsValueChain adds its own member-count
    ''' check.
    ''' </summary>
    <Extension>
    Public Function AreAllShapesAutoType(groupShape As Shape, ParamArray allowedTypes() As MsoAutoShapeType) As Boolean
        Try
            For i As Integer = 1 To groupShape.GroupItems.Count
                Dim shapeType As MsoAutoShapeType = groupShape.GroupItems(i).AutoShapeType
                If Not allowedTypes.Contains(shapeType) Then Return False
            Next i
        Catch ex As Exception

        End Try

        Return True
    End Function

    ''' <summary>
    ''' A placeholder matches by its contained type as well as by msoPlaceholder itself, so asking
    ''' for msoPlaceholder is True for every placeholder.
    ''' </summary>
    <Extension> Public Function IsShapeType(shp As Shape, shapeType As MsoShapeType) As Boolean
        Try
            If shp Is Nothing Then Return False
            Return (shp.Type = shapeType OrElse
                    (shp.Type = MsoShapeType.msoPlaceholder AndAlso
                     shp.PlaceholderFormat.ContainedType = shapeType))
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' True when any of the given types matches; an empty list gives False.
    ''' </summary>
    <Extension> Public Function IsShapeType(shp As Shape, shapeType As IEnumerable(Of MsoShapeType)) As Boolean
        For Each shpType In shapeType
            If shp.IsShapeType(shpType) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Maps placeholders to the kind of content they hold. Text-style placeholders count as
    ''' autoshapes, object placeholders report what they contain, and chart, picture, media and
    ''' table placeholders map to fixed types. Placeholder kinds not listed come back as
    ''' msoPlaceholder, and other shapes return Type unchanged.
    ''' </summary>
    <Extension> Public Function GetShapeType(shp As Shape) As MsoShapeType
        If shp.Type = MsoShapeType.msoPlaceholder Then
            Select Case shp.PlaceholderFormat.Type
                Case PpPlaceholderType.ppPlaceholderMixed, PpPlaceholderType.ppPlaceholderTitle,
                    PpPlaceholderType.ppPlaceholderBody, PpPlaceholderType.ppPlaceholderCenterTitle,
                    PpPlaceholderType.ppPlaceholderSubtitle, PpPlaceholderType.ppPlaceholderVerticalTitle,
                    PpPlaceholderType.ppPlaceholderVerticalBody, PpPlaceholderType.ppPlaceholderSlideNumber,
                    PpPlaceholderType.ppPlaceholderHeader, PpPlaceholderType.ppPlaceholderFooter,
                    PpPlaceholderType.ppPlaceholderDate, PpPlaceholderType.ppPlaceholderVerticalObject
                    Return MsoShapeType.msoAutoShape

                Case PpPlaceholderType.ppPlaceholderObject
                    Return shp.PlaceholderFormat.ContainedType

                Case PpPlaceholderType.ppPlaceholderChart, PpPlaceholderType.ppPlaceholderOrgChart
                    Return MsoShapeType.msoChart

                Case PpPlaceholderType.ppPlaceholderBitmap, PpPlaceholderType.ppPlaceholderPicture
                    Return MsoShapeType.msoPicture

                Case PpPlaceholderType.ppPlaceholderMediaClip
                    Return MsoShapeType.msoMedia

                Case PpPlaceholderType.ppPlaceholderTable
                    Return MsoShapeType.msoTable

            End Select
            Return shp.Type
        Else
            Return shp.Type
        End If
    End Function

    ''' <summary>
    ''' Mirrors GetShapeType: text and object placeholders report their own AutoShapeType, and
    ''' chart, picture, media and table placeholders give msoShapeMixed. Every other shape returns
    ''' AutoShapeType.
    ''' </summary>
    <Extension> Public Function GetAutoShapeType(shp As Shape) As MsoAutoShapeType
        If shp.Type = MsoShapeType.msoPlaceholder Then
            Select Case shp.PlaceholderFormat.Type
                Case PpPlaceholderType.ppPlaceholderMixed, PpPlaceholderType.ppPlaceholderTitle,
                    PpPlaceholderType.ppPlaceholderBody, PpPlaceholderType.ppPlaceholderCenterTitle,
                    PpPlaceholderType.ppPlaceholderSubtitle, PpPlaceholderType.ppPlaceholderVerticalTitle,
                    PpPlaceholderType.ppPlaceholderVerticalBody, PpPlaceholderType.ppPlaceholderObject,
                    PpPlaceholderType.ppPlaceholderSlideNumber, PpPlaceholderType.ppPlaceholderHeader,
                    PpPlaceholderType.ppPlaceholderFooter, PpPlaceholderType.ppPlaceholderDate,
                    PpPlaceholderType.ppPlaceholderVerticalObject
                    Return shp.AutoShapeType

                Case PpPlaceholderType.ppPlaceholderChart, PpPlaceholderType.ppPlaceholderOrgChart
                    Return MsoAutoShapeType.msoShapeMixed

                Case PpPlaceholderType.ppPlaceholderBitmap, PpPlaceholderType.ppPlaceholderPicture
                    Return MsoAutoShapeType.msoShapeMixed

                Case PpPlaceholderType.ppPlaceholderMediaClip
                    Return MsoAutoShapeType.msoShapeMixed

                Case PpPlaceholderType.ppPlaceholderTable
                    Return MsoAutoShapeType.msoShapeMixed

            End Select
            Return shp.AutoShapeType
        Else
            Return shp.AutoShapeType
        End If
    End Function

    <Extension> Public Function IsPlaceholder(shp As Shape, placeHolderType As PpPlaceholderType) As Boolean
        Return shp.Type = MsoShapeType.msoPlaceholder AndAlso shp.PlaceholderFormat.Type = placeHolderType
    End Function
    <Extension> Public Function IsPlaceholder(shp As Shape) As Boolean
        Return shp.Type = MsoShapeType.msoPlaceholder
    End Function
    ''' <summary>
    ''' True when PTR.IsInFootNoteArea accepts the shape, or when the shape is a footer placeholder;
    ''' PTR is evaluated first.
    ''' </summary>
    <Extension> Public Function IsFooter(shp As Shape) As Boolean
        Return PTR.IsInFootNoteArea(shp) OrElse
        (shp.Type = MsoShapeType.msoPlaceholder AndAlso shp.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderFooter)
    End Function
    ''' <summary>
    ''' slideOrMaster is late-bound, so any object whose Shapes collection exposes HasTitle and
    ''' Title works. The match is by reference with Is, and any failure gives False.
    ''' </summary>
    <Extension> Public Function IsTitle(shp As Shape, slideOrMaster As Object) As Boolean
        Try
            Return slideOrMaster.Shapes.HasTitle AndAlso shp Is slideOrMaster.Shapes.Title
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Picks the member whose rotated bounding box has its top-left corner nearest the slide origin
    ''' by straight-line distance. Example: corners at (Left 30, Top 40) and (Left 0, Top 60) are 50
    ''' and 60 away, so the first wins. Equal distances go to the shape higher in z-order.
    ''' </summary>
    <Extension> Public Function GetTopLeftShape(shps As GroupShapes) As Shape
        Dim topMost As Shape = Nothing
        Dim tmp As Double = 9.9999999E+07
        Dim topMostZPos As Integer = 0
        For i As Integer = 1 To shps.Count
            Dim shp As Shape = shps(i)
            Dim shpRect = RotatedCoords(shp)
            Dim distFromOrigin As Double = Math.Sqrt((shpRect.Top ^ 2) + (shpRect.Left ^ 2))
            If distFromOrigin < tmp OrElse
                (distFromOrigin = tmp AndAlso topMost IsNot Nothing AndAlso shp.ZOrderPosition > topMostZPos) Then
                topMost = shps(i)
                tmp = distFromOrigin
                topMostZPos = topMost.ZOrderPosition
            End If
        Next
        GetShapeById(CurrentSelection.SlideRange(1), topMost.Id)
        Return topMost
    End Function
    ''' <summary>
    ''' Finds a shape by Id among the slide's shapes and the direct members of its groups; deeper
    ''' nesting is not searched, and Nothing means no match.
    ''' </summary>
    Private Function GetShapeById(Slide As Slide, shpId As Integer) As Shape
        For i As Integer = 1 To Slide.Shapes.Count
            Dim shp As Shape = Slide.Shapes(i)
            If shp.Id = shpId Then Return shp
            If shp.Type = MsoShapeType.msoGroup Then
                For Each shpGrouped In shp.GroupItems
                    If shpGrouped.Id = shpId Then Return shpGrouped
                Next
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Same selection rule as the GroupShapes overload, applied to a ShapeRange; an empty range
    ''' returns Nothing.
    ''' </summary>
    <Extension> Public Function GetTopLeftShape(shps As ShapeRange) As Shape
        Dim topMost As Shape = Nothing
        Dim tmp As Double = 9.9999999E+07
        Dim topMostZPos As Integer = 0
        For i As Integer = 1 To shps.Count
            Dim shp As Shape = shps(i)
            Dim shpRect = RotatedCoords(shp)
            Dim distFromOrigin As Double = Math.Sqrt((shpRect.Top ^ 2) + (shpRect.Left ^ 2))
            If distFromOrigin < tmp OrElse
                (distFromOrigin = tmp AndAlso topMost IsNot Nothing AndAlso shp.ZOrderPosition > topMostZPos) Then
                topMost = shps(i)
                tmp = distFromOrigin
                topMostZPos = topMost.ZOrderPosition
            End If
        Next
        Return topMost
    End Function
    ''' <summary>
    ''' TextRange2 counterpart of GetSelectedTextRange, with the same branches and position rules,
    ''' reading TextFrame2 and Selection.TextRange2 instead.
    ''' </summary>
    <Extension> Public Function GetSelectedTextRange2(shp As Shape, rangeType As ShapeExtensions.TextRangeType) As NetOffice.OfficeApi.TextRange2
        Try

            If shp.HasTable Then
                Return GetSelectedTextRange2(TableExtensions.GetSelectedCellsAndPosition(shp.Table, True, False).First.Cell.Shape, rangeType)
            ElseIf Appl.ActiveWindow.Selection.HasChildShapeRange AndAlso
                   Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText AndAlso
                   shp.Type = MsoShapeType.msoGroup Then
                'It is possible that we are editing a single group shape. Return the group, NOT the grouped items
                Return Appl.ActiveWindow.Selection.TextRange2
            ElseIf shp.HasTextFrame Then
                Dim selStart As Integer = 1
                Dim selCount As Integer = 1
                If Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                    selStart = 1
                ElseIf Appl.ActiveWindow.Selection.TextRange2.Length = 0 Then
                    selStart = Appl.ActiveWindow.Selection.TextRange2.Start
                End If

                Select Case rangeType
                    Case ShapeExtensions.TextRangeType.FullRange
                        Return shp.TextFrame2.TextRange
                    Case ShapeExtensions.TextRangeType.Word
                        If shp.TextFrame2.TextRange.Length = 0 Then Return shp.TextFrame2.TextRange
                        If selStart >= shp.TextFrame2.TextRange.Length Then
                            'the desired start>= length of the shape?
                            'likely the user clicked "below" the last word. Return the last word.
                            Return shp.TextFrame2.TextRange.Words.Last
                        Else
                            ' Same word walk as above: the word whose span passes selStart is
                            ' returned trimmed, and a walk that finds none falls through to
                            ' Nothing.
                            For Each wrd As NetOffice.OfficeApi.TextRange2 In shp.TextFrame2.TextRange.Words
                                If selCount + wrd.Length > selStart Then
                                    Return wrd.TrimText
                                Else
                                    selCount += wrd.Length
                                End If
                            Next
                        End If
                    Case ShapeExtensions.TextRangeType.SelectedText
                        Return Appl.ActiveWindow.Selection.TextRange2
                    Case ShapeExtensions.TextRangeType.Character
                        If shp.TextFrame2.TextRange.Length = 0 Then Return shp.TextFrame2.TextRange
                        If selStart >= shp.TextFrame2.TextRange.Length Then
                            'the desired start>= length of the shape?
                            'likely the user clicked "below" the last letter. Return the last letter.
                            Return shp.TextFrame2.TextRange.Characters.Last
                        Else
                            Return shp.TextFrame2.TextRange.Characters(selStart)
                        End If
                End Select

            ElseIf shp.Type = MsoShapeType.msoGroup Then
                If Not Appl.ActiveWindow.Selection.HasChildShapeRange Then
                    Return GetSelectedTextRange2(GetTopLeftShape(shp.GroupItems), rangeType)
                ElseIf Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                    Return GetSelectedTextRange2(GetTopLeftShape(Appl.ActiveWindow.Selection.ChildShapeRange), rangeType)
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Flattens one level: a group yields its members rather than itself, and any other shape
    ''' yields a list holding only itself.
    ''' </summary>
    <Extension> Public Function AllShapes(shp As Shape) As List(Of Shape)
        Dim shapeList As New List(Of Shape)
        If shp.Type = MsoShapeType.msoGroup Then
            shapeList.AddRange(shp.GroupItems.ToList)
        Else
            shapeList.Add(shp)
        End If
        Return shapeList
    End Function

    ''' <summary>
    ''' Recognised purely by tags: PP_SHAPEIMAGE must equal "1" and PP_SHAPEIMAGETYPE must be
    ''' non-empty, both compared case-insensitively under Option Compare Text.
    ''' </summary>
    <Extension> Public Function IsStatusIndicator(shp As Shape) As Boolean
        'End users can create any shape and call it a "Status" indicator. It's fun.
        Try
            Return shp.Tags.Count > 0 AndAlso
                shp.Tags("PP_SHAPEIMAGE") = "1" AndAlso
                shp.Tags("PP_SHAPEIMAGETYPE") <> ""

        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Only a PP_HARVEYBALL tag equal to "1" counts; the Count check skips the lookup on untagged
    ''' shapes.
    ''' </summary>
    <Extension> Public Function IsHarveyBall(shp As Shape) As Boolean
        Try
            Return shp.Tags.Count > 0 AndAlso
                shp.Tags("PP_HARVEYBALL") = "1"

        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' True as soon as any shape in the sequence passes the single-shape check; an exception gives
    ''' False.
    ''' </summary>
    <Extension> Public Function IsTagged(shp As IEnumerable(Of Shape), tagName As String, Optional value As String = Nothing) As Boolean
        Try
            For i = 0 To shp.Count - 1
                If shp(i).IsTagged(tagName, value) Then Return True
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' With value Nothing, any non-empty tag counts; otherwise the tag must equal value, compared
    ''' case-insensitively. Direct group members are checked too, so a group counts as tagged when
    ''' only one member carries the tag.
    ''' </summary>
    <Extension> Public Function IsTagged(shp As Shape, tagName As String, Optional value As String = Nothing) As Boolean
        Try
            If value Is Nothing Then
                Return (shp.Tags.Count > 0 AndAlso shp.Tags(tagName) <> "") OrElse
                    (shp.IsShapeType(MsoShapeType.msoGroup) AndAlso
                     shp.GroupItems.Cast(Of Shape).Any(Function(s) s.Tags.Count > 0 AndAlso s.Tags(tagName) <> ""))
            Else
                Return (shp.Tags.Count > 0 AndAlso shp.Tags(tagName) = value) OrElse
                (shp.IsShapeType(MsoShapeType.msoGroup) AndAlso
                 shp.GroupItems.Cast(Of Shape).Any(Function(s) s.Tags.Count > 0 AndAlso s.Tags(tagName) = value))
            End If


        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Requires a non-empty group whose members are all chevrons or pentagons; the Count check
    ''' matters because AreAllShapesAutoType returns True for an empty group.
    ''' </summary>
    <Extension> Public Function IsValueChain(shp As Shape) As Boolean
        Return shp.IsShapeType(MsoShapeType.msoGroup) AndAlso
               shp.GroupItems.Count > 0 AndAlso
               ShapeExtensions.AreAllShapesAutoType(shp, MsoAutoShapeType.msoShapeChevron, MsoAutoShapeType.msoShapePentagon)

    End Function
    ''' <summary>
    ''' True when any named tag is non-empty on the shape or on any direct group member; the members
    ''' are checked even when the shape has no tags of its own. An empty tags list gives False.
    ''' </summary>
    <Extension> Public Function IsTagged(shp As Shape, tags As IEnumerable(Of String)) As Boolean
        Try
            If tags.Count > 0 AndAlso shp IsNot Nothing AndAlso shp.Tags.Count > 0 Then
                For Each t In tags
                    If shp.Tags(t) <> "" Then Return True
                Next
            End If
            If shp.IsShapeType(MsoShapeType.msoGroup) Then
                For Each s In shp.GroupItems
                    If s.Tags.Count > 0 Then
                        For Each t In tags
                            If s.Tags(t) <> "" Then Return True
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Like the previous overload, but the tag value must also appear in values; values.Contains
    ''' uses default string equality, so this match is case-sensitive, unlike the = comparisons
    ''' elsewhere in this file.
    ''' </summary>
    <Extension> Public Function IsTagged(shp As Shape, tags As IEnumerable(Of String), values As IEnumerable(Of String)) As Boolean
        Try
            If tags.Count > 0 AndAlso shp IsNot Nothing AndAlso shp.Tags.Count > 0 Then
                For Each t In tags
                    If shp.Tags(t) <> "" AndAlso values.Contains(shp.Tags(t)) Then Return True
                Next
            End If
            If shp.IsShapeType(MsoShapeType.msoGroup) Then
                For Each s In shp.GroupItems
                    If s.Tags.Count > 0 Then
                        For Each t In tags
                            If s.Tags(t) <> "" AndAlso values.Contains(s.Tags(t)) Then Return True
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Counts straight lines and autoshapes flagged as connectors; Nothing or an exception gives
    ''' False.
    ''' </summary>
    <Extension> Public Function IsLine(shape As Shape) As Boolean
        Try
            If shape IsNot Nothing AndAlso shape.Type = MsoShapeType.msoLine Then
                Return True
            ElseIf shape IsNot Nothing AndAlso shape.Type = MsoShapeType.msoAutoShape Then
                If shape.Connector = MsoTriState.msoTrue Then
                    Return True
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    <Extension> Public Function IsAgendaItem(shp As Shape) As Boolean
        Try
            Return shp.Tags.Count > 0 AndAlso
                shp.Tags(Features.AgendaTag.AutoGeneratedTag.Value) <> ""
        Catch ex As Exception

        End Try
        Return False
    End Function

#Region "ThinkCell"
    ''' <summary>
    ''' Any non-empty value of the thinkcellShapeDoNotDelete tag marks the shape; an exception from
    ''' the tag read gives False.
    ''' </summary>
    <Extension> Public Function IsThinkCellObject(shp As Shape) As Boolean
        Try
            Return shp.Tags("thinkcellShapeDoNotDelete") <> ""
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Narrows IsThinkCellObject: the tag value must start with "t" and must not equal
    ''' thinkcellActiveDocDoNotDelete. Under Option Compare Text both checks ignore case, so a value
    ''' starting with "T" also passes.
    ''' </summary>
    <Extension> Public Function IsThinkCellVisibleShape(shp As Shape) As Boolean
        Try
            Dim tagValue = shp.Tags("thinkcellShapeDoNotDelete")
            If tagValue = "" Or Left(tagValue, 1) <> "t" Then Return False
            If tagValue = "thinkcellActiveDocDoNotDelete" Then Return False

            Return True

        Catch ex As Exception
        End Try
        Return False

    End Function
#End Region

#End Region

#Region "Shape Collections"
    ''' <summary>
    ''' The first shape replaces the existing selection only when restartSelectionWithFirst is True;
    ''' every later shape is added to it, since Select receives False.
    ''' </summary>
    <Extension> Public Sub SelectAll(shps As List(Of Shape), Optional restartSelectionWithFirst As Boolean = False)
        For i As Integer = 0 To shps.Count - 1
            shps(i).Select(restartSelectionWithFirst AndAlso i = 0)
        Next
    End Sub

#End Region

#Region "Manipulating Shape Name"

    ''' <summary>
    ''' Identified only by its name matching BL.RibbonIcon.StampName, compared case-insensitively.
    ''' </summary>
    <Extension> Public Function IsStamp(shp As Shape) As Boolean
        Try
            Return shp.Name = BL.RibbonIcon.StampName
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Used to generate a unique tag to keep stuff from being duplicated. Location + size
    ''' </summary>
    <Extension> Public Function UniqueNameLocationId(shp As Shape) As String
        ' Builds "Top Left Height Width", with each value rounded and left-padded with zeros to
        ' four characters. Example: Top 12.4, Left 300.6, Height 50 and Width 1200 give "0012 0301
        ' 0050 1200". Math.Round rounds halves to even, so 12.5 becomes 12; values of 10000 or
        ' more keep all digits, and a Top of -5 becomes "00-5". Rotation is not part of the
        ' string.
        Return $"{Math.Round(shp.Top).ToString.PadLeft(4, "0"c)} {Math.Round(shp.Left).ToString.PadLeft(4, "0"c)} {Math.Round(shp.Height).ToString.PadLeft(4, "0"c)} {Math.Round(shp.Width).ToString.PadLeft(4, "0"c)}"
    End Function

#End Region

#Region "Custom Sorting Logic for Shapes"

#End Region

    ''' <summary>
    ''' Sorts in place and returns the same list. Only the first shape's rotation sets the order: 0
    ''' sorts by ascending Left, 180 by descending Left, and any other angle leaves the order as it
    ''' was. An empty list throws on shapes(0), which is caught, so the list comes back unchanged.
    ''' List.Sort is not stable, so shapes with equal Left may swap places.
    ''' </summary>
    <Extension> Public Function SortList(shapes As List(Of Shape)) As List(Of Shape)
        Try
            If shapes(0).Rotation = 0 Then
                shapes.Sort(Function(a As Shape, b As Shape) a.Left.CompareTo(b.Left))
            ElseIf shapes(0).Rotation = 180 Then
                shapes.Sort(Function(a As Shape, b As Shape) b.Left.CompareTo(a.Left))
            Else
                ' TODO: other rotations keep the order the shapes came in.
            End If


        Catch ex As Exception

        End Try
        Return shapes
    End Function

    ''' <summary>
    ''' Chooses what GetSelectedTextRange and GetSelectedTextRange2 return; Unassigned matches no
    ''' case there and yields Nothing.
    ''' </summary>
    <ComVisible(False)>
    Public Enum TextRangeType As Integer
        Unassigned = 0
        Character = 1
        Word = 2
        SelectedText = 3
        FullRange = 4
    End Enum
End Module
