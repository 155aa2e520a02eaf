Option Compare Text
Imports System.Windows.Forms
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Namespace Features
''' <summary>
''' Every member is Shared, so the fields below are a single set of state for the whole add-in; the
''' operations that read them reset them first.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class ConvertTable
    ''' <summary>
    ''' Growable buffer of shapes to convert. Only indices below shapes2TableCount are meaningful.
    ''' When the count reaches the array length, ReDim Preserve with the count as upper bound adds
    ''' exactly one slot, so an array of length 2 holding 2 shapes grows to length 3.
    ''' PasteClipboardToShapes replaces it wholesale with the flattened selection.
    ''' </summary>
    Private Shared shapes2Table(1) As NetOffice.PowerPointApi.Shape
    ''' <summary>
    ''' Number of valid entries in shapes2Table. It is set to zero at the start of
    ''' ConvertSelectedShapesToTable, so the leaves appended by UngroupItem can be found as the
    ''' slice between the count before a group and the count after it.
    ''' </summary>
    Private Shared shapes2TableCount As Integer
    ''' <summary>
    ''' Column left positions sampled by PasteClipboardToShapes, one per distinct left within
    ''' deviation; only the first nColumn entries are valid, and they are sorted ascending before
    ''' lookup. Being Integer, each stored Single left is rounded.
    ''' </summary>
    Private Shared SampleLeft(1) As Integer
    ''' <summary>
    ''' Row top positions, kept the same way as SampleLeft with nRow as the count.
    ''' </summary>
    Private Shared SampleTop(1) As Integer
    Private Shared nRow As Integer
    Private Shared nColumn As Integer
    ''' <summary>
    ''' Ids of shapes already added to the selection by SelectNextShapeBelow and
    ''' SelectNextShapeOnRight. It is created once per AutoSelectTableShapes call, so on one slide a
    ''' shape reached by both a rightward and a downward walk is taken only once.
    ''' </summary>
    Private Shared SelectedShapes As List(Of Integer)
    ''' <summary>
    ''' Alignment tolerance in points for the edge comparisons. With 10, a shape whose left is 105
    ''' counts as aligned with one whose left is 100. checkTops treats a top of 110 against a
    ''' recorded 100 as a new row because its test is strict.
    ''' </summary>
    Private Shared ReadOnly deviation As Integer = 10

    <System.Runtime.InteropServices.ComVisible(False)> _
    Public Class Alignment
        Public Horizontal As Integer
        Public HorizontalShapes As ShapeRange
        Public Vertical As Integer
        Public VerticalShapes As ShapeRange
        Public Totals As Integer
    End Class

    ''' <summary>
    ''' Entry point for the slide-level command. With nothing or only slides selected, it processes
    ''' every slide in the slide range by automatic selection; with a shape or text selection it
    ''' converts that selection once. Any exception ends the command without a message or a log
    ''' entry.
    ''' </summary>
    Protected Friend Shared Sub ConvertShapesToTable()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Return
            Dim mySelection As Selection = AddinCore.Appl.ActiveWindow.Selection

            If mySelection.Type = PpSelectionType.ppSelectionNone OrElse mySelection.Type = PpSelectionType.ppSelectionSlides Then
                Dim slds As SlideRange = mySelection.SlideRange
                For Each sld As Slide In slds
                    ' Selecting the slide first makes it the active context, so the shape
                    ' selections made by the automatic walk and the ActiveWindow.Selection read by
                    ' ConvertSelectedShapesToTable both refer to this slide.
                    sld.Select()
                    AutoSelectTableShapes(sld)

                Next
                ' After the loop the view returns to the first slide of the original range.
                slds(1).Select()
            Else
                ConvertSelectedShapesToTable()
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Converts every grid-like block of rectangles on one slide. Each pass asks
    ''' AutoSelectTopLeftShape for an anchor, which it selects. It then walks columns to the right
    ''' and, in each column, the shapes directly below, adds each to the selection and converts the
    ''' selection. The conversion deletes the rectangles it used by default, so the next anchor
    ''' search only sees what is left. The loop ends when no candidate has both a right and a below
    ''' neighbour.
    ''' </summary>
    Private Shared Sub AutoSelectTableShapes(sld As Slide)
        Try
            Dim refShape As Shape = AutoSelectTopLeftShape(sld)
            SelectedShapes = New List(Of Integer)
            ' Example for a 2×2 block A B over C D: the anchor is A, the downward walk from A adds
            ' C, the step right adds B, its downward walk adds D, and no shape lies right of B, so
            ' the selection is A, C, B, D.
            While refShape IsNot Nothing
                Dim nextRight As Shape = refShape
                While nextRight IsNot Nothing
                    Dim nextBelow As Shape = nextRight
                    While nextBelow IsNot Nothing
                        nextBelow = SelectNextShapeBelow(sld, nextBelow)
                    End While
                    nextRight = SelectNextShapeOnRight(sld, nextRight)
                End While
                ' ConvertSelectedShapesToTable runs with its defaults, deleting the rectangles and
                ' line shapes of the selection, which lets the next anchor search move on to other
                ' shapes.
                ConvertSelectedShapesToTable()
                refShape = AutoSelectTopLeftShape(sld)
            End While
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the first shape in slide collection order that sits directly below refShp and has not
    ''' been taken yet, using the strict adjacency test. It adds that shape to the current
    ''' selection, records its id and returns it, or returns Nothing when none qualifies. An error
    ''' on one shape only skips that shape.
    ''' </summary>
    Private Shared Function SelectNextShapeBelow(sld As Slide, refShp As Shape) As Object
        Try
            For i As Integer = 1 To sld.Shapes.Count
                Try
                    Dim shp As Shape = sld.Shapes(i)
                    If IsShapeVerticallyAlignedBelow(refShp, shp, True) AndAlso Not SelectedShapes.Contains(shp.Id) Then
                        ' msoFalse as the Replace argument extends the existing selection instead
                        ' of replacing it.
                        shp.Select(MsoTriState.msoFalse)
                        SelectedShapes.Add(shp.Id)
                        Return shp
                    End If
                Catch ex As System.Exception
                End Try
            Next
        Catch ex As System.Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Mirror of SelectNextShapeBelow for the neighbour immediately to the right of refShp, sharing
    ''' the same SelectedShapes record.
    ''' </summary>
    Private Shared Function SelectNextShapeOnRight(sld As Slide, refShp As Shape) As Object
        Try
            For i As Integer = 1 To sld.Shapes.Count
                Try
                    Dim shp As Shape = sld.Shapes(i)
                    If IsShapeHorizontallyAlignedRight(refShp, shp, True) AndAlso Not SelectedShapes.Contains(shp.Id) Then
                        shp.Select(MsoTriState.msoFalse)
                        SelectedShapes.Add(shp.Id)
                        Return shp
                    End If
                Catch ex As System.Exception
                End Try
            Next
        Catch ex As System.Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds to the current selection every shape except the slide title that passes the loose
    ''' right-alignment test against refShape; the title check applies only when the slide has a
    ''' title placeholder.
    ''' </summary>
    Private Shared Sub AutoSelectTopShapes(sld As Slide, refShape As Shape)
        Try
            For i As Integer = 1 To sld.Shapes.Count
                Try
                    Dim shp As Shape = sld.Shapes(i)
                    If (sld.Shapes.HasTitle AndAlso shp <> sld.Shapes.Title) OrElse sld.Shapes.HasTitle = False Then
                        If IsShapeHorizontallyAlignedRight(refShape, shp) Then shp.Select(MsoTriState.msoFalse)
                    End If
                Catch ex As System.Exception
                End Try
            Next
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Applies the same loose right-alignment test as AutoSelectTopShapes to every non-title shape
    ''' and adds each match to the selection.
    ''' </summary>
    Private Shared Sub AutoSelectShapesBelow(sld As Slide, refShape As Shape)
        Try
            For i As Integer = 1 To sld.Shapes.Count
                Try
                    Dim shp As Shape = sld.Shapes(i)
                    If (sld.Shapes.HasTitle AndAlso shp <> sld.Shapes.Title) OrElse sld.Shapes.HasTitle = False Then
                        If IsShapeHorizontallyAlignedRight(refShape, shp) Then shp.Select(MsoTriState.msoFalse)
                    End If
                Catch ex As System.Exception
                End Try
            Next
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Picks the rectangle most likely to be the top-left cell of a grid. Candidates are text-frame
    ''' rectangles that are neither the title nor a table, chart, diagram or SmartArt. Each is
    ''' scored by how many shapes lie in its column at or below it plus how many lie in its row at
    ''' or to its right, using the loose tests. The highest score with at least one shape each way
    ''' wins and is selected, replacing the selection; Nothing means no candidate qualified.
    ''' </summary>
    Private Shared Function AutoSelectTopLeftShape(sld As Slide) As Shape
        Try
            Dim refAlignments As New Dictionary(Of Integer, Alignment)
            ' Holds the winner's Name; it stays empty when no candidate qualifies, which the final
            ' check turns into a Nothing result.
            Dim topLeftShp As String = ""
            Dim alignmentTotals As Integer = 0
            For j As Integer = 1 To sld.Shapes.Count
                Try
                    Dim shp As Shape = sld.Shapes(j)
                    Dim itsAlignments As New Alignment

                    Try
                        ' These probes sit in their own Try, so a shape whose properties throw is
                        ' not skipped but still goes on to the candidate test below.
                        If sld.Shapes.HasTitle AndAlso shp = sld.Shapes.Title Then Continue For
                        If shp.HasTable OrElse shp.HasChart OrElse shp.HasDiagram OrElse shp.HasDiagramNode OrElse shp.HasSmartArt Then Continue For
                    Catch ex As System.Exception
                    End Try

                    ' Only rectangles with a text frame, the shapes a conversion takes and deletes,
                    ' can be anchors, but every shape on the slide counts as a neighbour.
                    If shp.HasTextFrame AndAlso shp.AutoShapeType = MsoAutoShapeType.msoShapeRectangle Then
                        For i As Integer = 1 To sld.Shapes.Count
                            Try
                                Dim nextBelow As Shape = sld.Shapes(i)
                                ' The loose tests accept any distance, so a shape counts when it
                                ' shares the candidate's column or row anywhere beyond it. In a
                                ' 3×3 grid the top-left rectangle scores 2 below plus 2 right = 4
                                ' and the centre scores 1 + 1 = 2. The top-right scores 2 below
                                ' plus 0 right and is rejected. The ElseIf counts each shape at
                                ' most once.
                                If IsShapeVerticallyAlignedBelow(shp, nextBelow) Then
                                    itsAlignments.Vertical += 1
                                ElseIf IsShapeHorizontallyAlignedRight(shp, nextBelow) Then
                                    itsAlignments.Horizontal += 1
                                End If
                            Catch ex As System.Exception
                            End Try
                        Next

                        itsAlignments.Totals = itsAlignments.Horizontal + itsAlignments.Vertical
                        ' Only a strictly greater total replaces the current winner, so on a tie
                        ' the candidate met first in collection order is kept.
                        If itsAlignments.Totals > alignmentTotals AndAlso itsAlignments.Horizontal > 0 AndAlso itsAlignments.Vertical > 0 Then
                            topLeftShp = shp.Name
                            alignmentTotals = itsAlignments.Totals
                        End If
                        refAlignments.Add(shp.Id, itsAlignments)
                    End If
                Catch ex As System.Exception
                End Try
            Next

            ' The shape is looked up again by name for both the Select call and the return value.
            If topLeftShp <> "" Then
                sld.Shapes(topLeftShp).Select()
                Return sld.Shapes(topLeftShp)
            Else
                Return Nothing
            End If
        Catch ex As System.Exception
        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Tests whether shpB sits in shpA's column at or below it: its top may be at most deviation
    ''' above shpA's top, and its left and right edges must each lie within deviation of shpA's.
    ''' With onlyIfItsTheNextClosest, shpB's top must also lie within deviation of shpA's bottom.
    ''' Example: shpA Left 100 Width 50 Top 0 Height 20 and shpB Left 95 Width 58 Top 25 pass both
    ''' tests (95 in 90..110, 153 in 140..160, 25 in 10..30); at Top 40 shpB passes only the loose
    ''' test.
    ''' </summary>
    Private Shared Function IsShapeVerticallyAlignedBelow(shpA As Shape, shpB As Shape, Optional onlyIfItsTheNextClosest As Boolean = False) As Boolean
        ' A shape is never aligned with itself, which keeps a candidate out of its own counts.
        If shpA.Id = shpB.Id Then Return False
        Dim result As Boolean = shpB.Top >= shpA.Top - deviation _
         AndAlso shpB.Left >= (shpA.Left - deviation) AndAlso shpB.Left <= (shpA.Left + deviation) _
         AndAlso shpB.Left + shpB.Width >= (shpA.Left + shpA.Width - deviation) AndAlso shpB.Left + shpB.Width <= (shpA.Left + shpA.Width + deviation)

        If result Then
            If onlyIfItsTheNextClosest Then
                Return shpB.Top >= (shpA.Top + shpA.Height - deviation) AndAlso shpB.Top <= (shpA.Top + shpA.Height + deviation)
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Row counterpart of IsShapeVerticallyAlignedBelow: shpB's left may be at most deviation left
    ''' of shpA's left, and its top and bottom edges must lie within deviation of shpA's. With
    ''' onlyIfItsTheNextClosest, its left must also lie within deviation of shpA's right edge, so
    ''' the two shapes touch or nearly touch.
    ''' </summary>
    Private Shared Function IsShapeHorizontallyAlignedRight(shpA As Shape, shpB As Shape, Optional onlyIfItsTheNextClosest As Boolean = False) As Boolean
        Dim result As Boolean = False
        If shpA.Id = shpB.Id Then Return False
        result = (shpB.Left >= shpA.Left - deviation) AndAlso shpB.Top >= (shpA.Top - deviation) AndAlso shpB.Top <= (shpA.Top + deviation) _
              AndAlso shpB.Top + shpB.Height >= (shpA.Top + shpA.Height - deviation) AndAlso shpB.Top + shpB.Height <= (shpA.Top + shpA.Height + deviation)

        If result Then
            If onlyIfItsTheNextClosest Then
                Return shpB.Left >= (shpA.Left + shpA.Width - deviation) AndAlso shpB.Left <= (shpA.Left + shpA.Width + deviation)
            Else
                Return True
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds one table from the selected shapes and returns its shape, or Nothing when there is
    ''' nothing to convert. Clipboard exports pass deleteOriginalShapes False to keep the original
    ''' shapes, and applyFormat False to skip fill, margin and border copying; text is copied either
    ''' way. Errors after the table exists are swallowed by the inner Try, so a table can be
    ''' returned with only part of its content filled in.
    ''' </summary>
    Public Shared Function ConvertSelectedShapesToTable(Optional deleteOriginalShapes As Boolean = True, Optional applyFormat As Boolean = True) As NetOffice.PowerPointApi.Shape
        Dim newTable As Shape = Nothing
        Try
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return Nothing

            Using progressBar As New MyProgressBar
                Try
                    Dim prs As Presentation = AddinCore.Appl.ActivePresentation

                    Dim currentSelection As Selection = AddinCore.Appl.ActiveWindow.Selection
                    Dim selectedShapesInRange As List(Of Shape) = New List(Of Shape)
                    Dim selectedshapeRange As ShapeRange = currentSelection.ShapeRange

                    Dim shapesContext As NetOffice.PowerPointApi.Shapes
                    Dim shapesLocation As String
                    ' The shape source depends on the selection. An explicit shape selection uses
                    ' just those shapes. Outside master view, any other selection uses every shape
                    ' of the slide range. In master view, the shapes of the selection's parent are
                    ' used. shapesLocation only feeds the progress text.
                    If currentSelection.Type = PpSelectionType.ppSelectionShapes Then
                        shapesContext = currentSelection.SlideRange.Shapes
                        selectedShapesInRange = selectedshapeRange.ToList
                        shapesLocation = currentSelection.SlideRange.SlideNumber
                    ElseIf Not CommonBL.IsMasterSlideView() Then
                        shapesContext = currentSelection.SlideRange.Shapes
                        selectedShapesInRange = currentSelection.SlideRange.Shapes.ToList
                        shapesLocation = currentSelection.SlideRange.SlideNumber
                    ElseIf AddinCore.Appl.ActiveWindow.View.Slide.GetType = GetType(Master) Then
                        shapesContext = selectedshapeRange.Parent.Shapes
                        selectedShapesInRange = shapesContext.ToList
                        shapesLocation = "Custom Layout"
                    Else
                        shapesContext = selectedshapeRange.Parent.Shapes
                        selectedShapesInRange = shapesContext.ToList
                        shapesLocation = "Master"
                    End If

                    ' Only the count is reset; shapes from earlier calls may remain in the array
                    ' beyond it, and reads never go past the count.
                    shapes2TableCount = 0

                    ' Groups in the selection are ungrouped on the slide itself, recursively, and
                    ' their leaves are counted and read below in the group's place. Table shapes
                    ' are not counted.
                    For Each item As Shape In selectedshapeRange
                        ' Example: with 3 shapes already counted and a group holding 4 leaves,
                        ' firstLeaf is 3 and UngroupItem raises the count to 7. Skip(3).Take(4)
                        ' then appends exactly those leaves to selectedShapesInRange in place of
                        ' the group.
                        If item.Type = MsoShapeType.msoGroup Then
                            Dim firstLeaf As Integer = shapes2TableCount
                            selectedShapesInRange.RemoveAll(Function(s) s.Id = item.Id)
                            UngroupItem(item)
                            selectedShapesInRange.AddRange(shapes2Table.Skip(firstLeaf).Take(shapes2TableCount - firstLeaf))
                        ElseIf item.HasTable = False Then
                            If shapes2TableCount = shapes2Table.GetLength(0) Then ReDim Preserve shapes2Table(shapes2TableCount)
                            shapes2Table(shapes2TableCount) = item
                            shapes2TableCount += 1
                        End If
                    Next

                    If shapes2TableCount = 0 Then
                        CommonBL.MyMsgBox("To convert selected shapes into a table, first select one or more non-table shapes on this slide", MsgBoxStyle.Information, "", False, False)
                        Return Nothing
                    End If

                    Dim itextBefore As Integer
                    If applyFormat Then
                        progressBar.Text = "Grouping " & shapes2TableCount & " shapes into table format, slide " & shapesLocation
                    Else
                        progressBar.Text = "Extracting " & shapes2TableCount & " text to export, slide " & shapesLocation
                    End If

                    ' Tolerance in points used both to merge border positions closer than 5 pt and
                    ' to decide whether a line shape lies on a rectangle's edge.
                    Dim borderTol As Single = 5.0F

                    ' Every rectangle autoshape becomes a cell, whether or not it holds text.
                    Dim textBoxes As List(Of Shape) = selectedShapesInRange.Where(Function(s) s.AutoShapeType = MsoAutoShapeType.msoShapeRectangle).ToList
                    ' pictures holds the line shapes of the selection. They are the border
                    ' candidates, and each matched line is removed from this list so it formats
                    ' only one cell.
                    Dim pictures As List(Of Shape) = selectedShapesInRange.Where(Function(s) s.Type = MsoShapeType.msoLine).ToList
                    ' A separate copy of the line list, kept whole for the deletion at the end
                    ' because pictures shrinks as lines are matched.
                    Dim headercells As List(Of Shape) = pictures.ToList

                    ' Plain edge coordinates of the same rectangles, in the same order and number
                    ' as textBoxes, since both apply the same filter to the same list; the
                    ' deletion loop at the end relies on that.
                    Dim rl As List(Of R4) = selectedShapesInRange.Where(Function(s) s.AutoShapeType = MsoAutoShapeType.msoShapeRectangle) _
                        .Select(Function(s) New R4 With {
                                         .Left = s.Left,
                                         .Top = s.Top,
                                         .RightPosition = s.Left + s.Width,
                                         .BottomPosition = s.Top + s.Height}).ToList()
                    ' With no rectangles the method returns before the progress bar is shown and
                    ' without a message.
                    If (rl.Count = 0) Then Return Nothing

                    ' The bar's maximum equals the rectangle count; one step is taken here and one
                    ' per rectangle in the cell loop.
                    progressBar.ProgressBar.Maximum = rl.Count
                    progressBar.Show()

                    ' Places the bar's top-left corner at the centre of the application window.
                    progressBar.Left = AddinCore.Appl.Left + (AddinCore.Appl.Width / 2)
                    progressBar.Top = AddinCore.Appl.Top + (AddinCore.Appl.Height / 2)
                    progressBar.Label = "Converting Shapes to Table"

                    progressBar.ProgressBar.PerformStep()

                    Dim myShapes As List(Of Shape) = textBoxes.ToList

                    ' The outer bounds of all rectangles. They pin the first and last borders and
                    ' give the table's size, so the table covers the area the rectangles covered.
                    Dim fSLeft As Single = textBoxes.Min(Function(r) r.Left)
                    Dim fSRight As Single = textBoxes.Max(Function(r) r.RightPosition)
                    Dim fSTop As Single = textBoxes.Min(Function(r) r.Top)
                    Dim fSBottom As Single = textBoxes.Max(Function(r) r.BottomPosition)

                    ' Each rectangle contributes its left and right edge. BuildBordersFromEdges
                    ' clusters near-equal edges into one border each, so two cells separated by a
                    ' 2 pt gap share a single border.
                    Dim xEdges As List(Of Single) = ExtractXEdges(rl)
                    Dim xBorders As List(Of Single) = BuildBordersFromEdges(xEdges)

                    Dim yEdges As List(Of Single) = ExtractYEdges(rl)
                    Dim yBorders As List(Of Single) = BuildBordersFromEdges(yEdges)

                    ' coalesce only the “real sliver” values:
                    xBorders = CoalesceBorders(xBorders, borderTol, fSLeft, fSRight)
                    yBorders = CoalesceBorders(yBorders, borderTol, fSTop, fSBottom)

                    Dim maxSWidth As Single = LargestSmallGap(xBorders)
                    Dim maxSHeight As Single = LargestSmallGap(yBorders)

                    ' Worked example: rectangles spanning x 0–100 and 102–200 give edges 0, 100,
                    ' 102, 200. Cluster1D's median gap is 98, so eps is 44.1, and 100 and 102
                    ' merge into 101, giving borders 0, 101, 200. LargestSmallGap on gaps 99 and
                    ' 101 finds no jump and takes 99, clamped to 5, so minOcc is 6. Each interval
                    ' overlaps a rectangle by at least 98, so both columns stay, 101 and 99 wide.
                    xBorders = RemoveEmptyIntervals(xBorders, rl, Function(r) r.Left, Function(r) r.RightPosition, minOcc:=maxSWidth + 1.0F)
                    yBorders = RemoveEmptyIntervals(yBorders, rl, Function(r) r.Top, Function(r) r.BottomPosition, minOcc:=maxSHeight + 1.0F)

                    ' The table always has at least one column and one row, even when a border
                    ' list collapses to a single interval.
                    Dim columnCount As Integer = Math.Max(1, xBorders.Count - 1)
                    Dim rowCount As Integer = Math.Max(1, yBorders.Count - 1)

                    Dim totWidth As Single = fSRight - fSLeft
                    Dim totHeight As Single = fSBottom - fSTop

                    ' The table is created over the bounding box; the column widths and row
                    ' heights set next split that box along the borders.
                    newTable = shapesContext.AddTable(rowCount, columnCount, fSLeft, fSTop, totWidth, totHeight)
                    With newTable.Table
                        .ApplyStyle("{2D5ABB26-0587-4C30-8999-92F81FD0307C}", True)

                        For col As Integer = 0 To columnCount - 1
                            .Columns(col + 1).Width = xBorders(col + 1) - xBorders(col)
                        Next

                        For row As Integer = 0 To rowCount - 1
                            .Rows(row + 1).Height = yBorders(row + 1) - yBorders(row)
                        Next

                        If CommonBL.IsSuperAdminEmail("") Then progressBar.Top = 0

                        For Each tb As Shape In myShapes
                            ' The border closest to a rectangle's left edge starts the column
                            ' after it, and the border closest to its right edge closes the last
                            ' column it covers. With borders 0, 101, 200, a rectangle from 102 to
                            ' 200 maps to column 2 alone. One from 0 to 200 maps to columns 1 to 2
                            ' and is merged.
                            Dim startCol = ClosestBorderIndex(xBorders, tb.Left) + 1
                            Dim endCol = ClosestBorderIndex(xBorders, tb.RightPosition)

                            Dim startRow As Integer = ClosestBorderIndex(yBorders, tb.Top) + 1
                            Dim endRow As Integer = ClosestBorderIndex(yBorders, tb.BottomPosition)

                            ' Clamping keeps both ends inside the table; for example, a start
                            ' computed from the last border would otherwise lie one past the last
                            ' column.
                            startCol = Math.Max(1, Math.Min(columnCount, startCol))
                            endCol = Math.Max(1, Math.Min(columnCount, endCol))

                            startRow = Math.Max(1, Math.Min(rowCount, startRow))
                            endRow = Math.Max(1, Math.Min(rowCount, endRow))

                            Dim targetCell As NetOffice.PowerPointApi.Cell = .Cell(startRow, startCol)
                            ' A rectangle covering several grid cells becomes one merged cell, and
                            ' its text and formatting go to that cell through targetCell.
                            If startCol <> endCol OrElse startRow <> endRow Then targetCell.Merge(.Cell(endRow, endCol))

                            progressBar.ProgressBar.PerformStep()

                            ' A failure while copying text is counted rather than stopping the
                            ' conversion; the count drives the warning after the loop.
                            If tb.HasTextFrame Then
                                Try
                                    CopyTextRangeAndFormat(tb.TextFrame.TextRange, targetCell.Shape.TextFrame.TextRange)
                                    CopyTextRange2AndFormatting(tb.TextFrame2.TextRange, targetCell.Shape.TextFrame2.TextRange)
                                Catch ex As Exception
                                    itextBefore += 1
                                End Try
                            End If

                            If applyFormat Then

                                Try
                                    ' set fill
                                    targetCell.Shape.Fill.Visible = tb.Fill.Visible
                                    If tb.Fill.Visible Then
                                        If tb.Fill.ForeColor.ObjectThemeColor > 0 Then
                                            targetCell.Shape.Fill.ForeColor.ObjectThemeColor = tb.Fill.ForeColor.ObjectThemeColor
                                            targetCell.Shape.Fill.ForeColor.TintAndShade = tb.Fill.ForeColor.TintAndShade
                                            targetCell.Shape.Fill.ForeColor.Brightness = tb.Fill.ForeColor.Brightness
                                        Else
                                            targetCell.Shape.Fill.ForeColor.RGB = tb.Fill.ForeColor.RGB
                                        End If
                                        If tb.Fill.BackColor.ObjectThemeColor > 0 Then
                                            targetCell.Shape.Fill.BackColor.ObjectThemeColor = tb.Fill.BackColor.ObjectThemeColor
                                            targetCell.Shape.Fill.BackColor.TintAndShade = tb.Fill.BackColor.TintAndShade
                                            targetCell.Shape.Fill.BackColor.Brightness = tb.Fill.BackColor.Brightness
                                        Else
                                            targetCell.Shape.Fill.BackColor.RGB = tb.Fill.BackColor.RGB
                                        End If
                                        targetCell.Shape.Fill.Transparency = tb.Fill.Transparency
                                    End If
                                Catch
                                End Try

                                Try
                                    targetCell.Shape.TextFrame.HorizontalAnchor = tb.TextFrame.HorizontalAnchor
                                    targetCell.Shape.TextFrame.MarginBottom = tb.TextFrame.MarginBottom
                                    targetCell.Shape.TextFrame.MarginLeft = tb.TextFrame.MarginLeft
                                    targetCell.Shape.TextFrame.MarginRight = tb.TextFrame.MarginRight
                                    targetCell.Shape.TextFrame.MarginTop = tb.TextFrame.MarginTop
                                    targetCell.Shape.TextFrame.VerticalAnchor = tb.TextFrame.VerticalAnchor
                                    targetCell.Shape.TextFrame.Orientation = tb.TextFrame.Orientation
                                Catch
                                End Try

                                'apply line formatting from overlapping shapes

                                With targetCell
                                    ' line

                                    Try
                                        ' The rectangle's outline is copied to all four sides of
                                        ' the cell; matching line shapes below may then overwrite
                                        ' single sides.
                                        .Borders(PpBorderType.ppBorderTop).Visible = tb.Line.Visible
                                        .Borders(PpBorderType.ppBorderBottom).Visible = tb.Line.Visible
                                        .Borders(PpBorderType.ppBorderRight).Visible = tb.Line.Visible
                                        .Borders(PpBorderType.ppBorderLeft).Visible = tb.Line.Visible
                                        Try
                                            If tb.Line.Visible = True Then
                                                .Borders(PpBorderType.ppBorderTop).Transparency = tb.Line.Transparency
                                                .Borders(PpBorderType.ppBorderBottom).Transparency = tb.Line.Transparency
                                                .Borders(PpBorderType.ppBorderRight).Transparency = tb.Line.Transparency
                                                .Borders(PpBorderType.ppBorderLeft).Transparency = tb.Line.Transparency
                                            End If
                                        Catch ex As System.Exception
                                        End Try

                                        .Borders(PpBorderType.ppBorderTop).ForeColor.RGB = tb.Line.ForeColor.RGB
                                        .Borders(PpBorderType.ppBorderBottom).ForeColor.RGB = tb.Line.ForeColor.RGB
                                        .Borders(PpBorderType.ppBorderLeft).ForeColor.RGB = tb.Line.ForeColor.RGB
                                        .Borders(PpBorderType.ppBorderRight).ForeColor.RGB = tb.Line.ForeColor.RGB
                                        .Borders(PpBorderType.ppBorderTop).BackColor.RGB = tb.Line.BackColor.RGB
                                        .Borders(PpBorderType.ppBorderBottom).BackColor.RGB = tb.Line.BackColor.RGB
                                        .Borders(PpBorderType.ppBorderLeft).BackColor.RGB = tb.Line.BackColor.RGB
                                        .Borders(PpBorderType.ppBorderRight).BackColor.RGB = tb.Line.BackColor.RGB

                                        Try
                                            If tb.Line.Pattern <> -2 Then .Borders(PpBorderType.ppBorderTop).Pattern = tb.Line.Pattern
                                            If tb.Line.Pattern <> -2 Then .Borders(PpBorderType.ppBorderBottom).Pattern = tb.Line.Pattern
                                            If tb.Line.Pattern <> -2 Then .Borders(PpBorderType.ppBorderRight).Pattern = tb.Line.Pattern
                                            If tb.Line.Pattern <> -2 Then .Borders(PpBorderType.ppBorderLeft).Pattern = tb.Line.Pattern
                                        Catch ex As System.Exception
                                        End Try


                                        ' Style, dash and weight are only copied when the outline
                                        ' is visible.
                                        If tb.Line.Visible = True Then
                                            .Borders(PpBorderType.ppBorderTop).Style = tb.Line.Style
                                            .Borders(PpBorderType.ppBorderBottom).Style = tb.Line.Style
                                            .Borders(PpBorderType.ppBorderRight).Style = tb.Line.Style
                                            .Borders(PpBorderType.ppBorderLeft).Style = tb.Line.Style
                                            .Borders(PpBorderType.ppBorderLeft).DashStyle = tb.Line.DashStyle
                                            .Borders(PpBorderType.ppBorderRight).DashStyle = tb.Line.DashStyle
                                            .Borders(PpBorderType.ppBorderTop).DashStyle = tb.Line.DashStyle
                                            .Borders(PpBorderType.ppBorderBottom).DashStyle = tb.Line.DashStyle
                                            .Borders(PpBorderType.ppBorderLeft).Weight = tb.Line.Weight
                                            .Borders(PpBorderType.ppBorderRight).Weight = tb.Line.Weight
                                            .Borders(PpBorderType.ppBorderTop).Weight = tb.Line.Weight
                                            .Borders(PpBorderType.ppBorderBottom).Weight = tb.Line.Weight
                                        End If

                                    Catch ex As System.Exception
                                    End Try

                                End With

                                ' The rectangle's geometry is read once here for the comparisons
                                ' with every line shape.
                                Dim tbWidth As Single = tb.Width
                                Dim tbHeight As Single = tb.Height
                                Dim tbTop As Single = tb.Top
                                Dim tbLeft As Single = tb.Left

                                ' A snapshot is iterated because matched lines are removed from
                                ' pictures inside the loop; lines not matched here stay available
                                ' for later rectangles.
                                For Each rc As Shape In pictures.ToList
                                    Try
                                        ' line

                                        Dim rcLeft As Single = rc.Left
                                        Dim rcTop As Single = rc.Top
                                        Dim rcRight As Single = rc.RightPosition
                                        Dim rcBottom As Single = rc.BottomPosition
                                        ' DrawCellBorderLines tags each line it draws. The tag is
                                        ' the only way to tell a down diagonal from an up
                                        ' diagonal, since both have the same bounding box. An
                                        ' untagged line leaves itsBorder at its default, which the
                                        ' diagonal tests below treat as no preference.
                                        Dim uptoDateBorderType As String = rc.Tags("PP_BorderType")
                                        Dim itsBorder As PpBorderType

                                        If uptoDateBorderType <> "" Then
                                            itsBorder = [Enum].Parse(GetType(PpBorderType), uptoDateBorderType)
                                        End If
                                        ' Top edge: a horizontal line at the rectangle's top,
                                        ' running from its left edge to its right edge, within
                                        ' borderTol at each end. With a rectangle at Left 100 Top
                                        ' 50 Width 80, a line from (101,52) to (178,52) matches,
                                        ' while one ending at 170 does not.
                                        If Math.Abs(rcTop - tbTop) < borderTol AndAlso Math.Abs(rcBottom - tbTop) < borderTol _
                                             AndAlso Math.Abs(rcLeft - tbLeft) < borderTol AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < borderTol Then

                                            targetCell.Borders(PpBorderType.ppBorderTop).Visible = MsoTriState.msoTrue
                                            CopyBorderFormatting(rc.Line, targetCell.Borders(PpBorderType.ppBorderTop), False)

                                            pictures.Remove(rc)
                                        ElseIf Math.Abs(rcLeft - (tbLeft + tbWidth)) < borderTol AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < borderTol _
                                            AndAlso Math.Abs(rcTop - tbTop) < borderTol AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < borderTol Then

                                            ' Right edge: a vertical line at the rectangle's
                                            ' right, spanning its top to its bottom.
                                            targetCell.Borders(PpBorderType.ppBorderRight).Visible = MsoTriState.msoTrue
                                            CopyBorderFormatting(rc.Line, targetCell.Borders(PpBorderType.ppBorderRight), False)

                                            pictures.Remove(rc)
                                        ElseIf Math.Abs(rcTop - (tbTop + tbHeight)) < borderTol _
                                        AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < borderTol AndAlso Math.Abs(rcLeft - tbLeft) < borderTol _
                                        AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < borderTol Then


                                            ' Bottom edge, matched the same way as the top edge
                                            ' but at the rectangle's bottom.
                                            targetCell.Borders(PpBorderType.ppBorderBottom).Visible = MsoTriState.msoTrue
                                            CopyBorderFormatting(rc.Line, targetCell.Borders(PpBorderType.ppBorderBottom), False)
                                            pictures.Remove(rc)
                                        ElseIf Math.Abs(rcLeft - tbLeft) < borderTol _
                                            AndAlso Math.Abs(rcRight - tbLeft) < borderTol _
                                            AndAlso Math.Abs(rcTop - tbTop) < borderTol AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < borderTol Then


                                            ' Left edge: a vertical line at the rectangle's left,
                                            ' spanning its top to its bottom.
                                            targetCell.Borders(PpBorderType.ppBorderLeft).Visible = MsoTriState.msoTrue
                                            CopyBorderFormatting(rc.Line, targetCell.Borders(PpBorderType.ppBorderLeft), False)
                                            pictures.Remove(rc)

                                        Else
                                            ' The remaining candidates are diagonals. A line whose
                                            ' bounding box matches the rectangle's is taken as the
                                            ' down diagonal unless its tag names another border;
                                            ' Continue For then skips the up-diagonal test for it.
                                            If Math.Abs(rcLeft - tbLeft) < borderTol AndAlso Math.Abs(rcTop - tbTop) < borderTol _
                                                AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < borderTol AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < borderTol Then


                                                If (itsBorder = Nothing OrElse itsBorder = PpBorderType.ppBorderDiagonalDown) Then


                                                    targetCell.Borders(PpBorderType.ppBorderDiagonalDown).Visible = MsoTriState.msoTrue
                                                    CopyBorderFormatting(rc.Line, targetCell.Borders(PpBorderType.ppBorderDiagonalDown), False)
                                                    pictures.Remove(rc)

                                                    Continue For
                                                End If
                                            End If

                                            ' AndAlso binds tighter than OrElse, so the condition
                                            ' below has two alternatives: a box with top and
                                            ' bottom swapped, or the same full-rectangle box as
                                            ' above. A line tagged as the up diagonal reaches it
                                            ' after the down test declined it.
                                            If (itsBorder = Nothing OrElse itsBorder = PpBorderType.ppBorderDiagonalUp) Then


                                                If Math.Abs(rcLeft - tbLeft) < borderTol AndAlso Math.Abs(rcTop - (tbTop + tbHeight)) < borderTol _
                                                   AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < borderTol AndAlso Math.Abs(rcBottom - tbTop) < borderTol _
                                                   OrElse Math.Abs(rcLeft - tbLeft) < borderTol AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < borderTol _
                                                   AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < borderTol AndAlso Math.Abs(rcTop - tbTop) < borderTol _
                                           Then

                                                    targetCell.Borders(PpBorderType.ppBorderDiagonalUp).Visible = MsoTriState.msoTrue
                                                    CopyBorderFormatting(rc.Line, targetCell.Borders(PpBorderType.ppBorderDiagonalUp), False)
                                                    pictures.Remove(rc)


                                                End If
                                            End If
                                        End If
                                    Catch ex As System.Exception
                                    End Try

                                Next
                            End If
                        Next

                    End With

                    ' The warning reports how many rectangles' text could not be copied; the table
                    ' is kept either way.
                    If itextBefore > 0 Then
                        CommonBL.MyMsgBox(String.Format("Due to a PowerPoint bug, the content of {0} textboxes cannot read." & vbCrLf & vbCrLf &
                                                        "There is a manual workaround in three easy steps:" & vbCrLf &
                                                        "1. Undo to revert the current action" & vbCrLf &
                                                        "2. Cut and Paste the selected shapes off and back onto the Slide" & vbCrLf &
                                                        "3. Retry to Shapes to Table conversion. " & vbCrLf & vbCrLf &
                                                        "The issue should then be resolved as PowerPoint regenerates the shapes on the slide", itextBefore), MsgBoxStyle.Exclamation, "", False, False)

                    End If

                    ' textBoxes is indexed up to rl.Count because both lists come from the same
                    ' filter. Every line shape of the selection is deleted, including lines that
                    ' matched no cell.
                    If deleteOriginalShapes Then
                        For i As Integer = 0 To rl.Count - 1
                            If textBoxes(i) IsNot Nothing Then textBoxes(i).Delete()
                        Next

                        For i As Integer = 0 To headercells.Count - 1
                            If headercells(i) IsNot Nothing Then headercells(i).Delete()
                        Next
                        ' Leaves the new table as the current selection.
                        newTable.Select()
                    End If
                Catch ex As System.Exception
                End Try
            End Using
        Catch ex As System.Exception
            ' Only errors outside the inner Try reach this log; errors inside it are swallowed
            ' silently. The Finally records the action whether or not the conversion succeeded,
            ' early returns included.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Convert shapes to table", LogType.Action, "", False)
        End Try
        Return newTable
    End Function

    ''' <summary>
    ''' Two x values per rectangle, left then right; their order does not matter because Cluster1D
    ''' sorts them.
    ''' </summary>
    Private Shared Function ExtractXEdges(rects As IEnumerable(Of R4)) As List(Of Single)
        Dim xs As New List(Of Single)
        For Each r In rects
            xs.Add(r.Left)
            xs.Add(r.RightPosition)
        Next
        Return xs
    End Function

    Private Shared Function ExtractYEdges(rects As IEnumerable(Of R4)) As List(Of Single)
        Dim ys As New List(Of Single)
        For Each r In rects
            ys.Add(r.Top)
            ys.Add(r.BottomPosition)
        Next
        Return ys
    End Function

    ' jumpRatio: the next gap is at least this many times bigger
    ' minReturn / maxReturn: bounds of the result
    Private Shared Function LargestSmallGap(borders As IList(Of Single),
                                        Optional jumpRatio As Single = 1.8F,
                                        Optional minReturn As Single = 0.5F,
                                        Optional maxReturn As Single = 5.0F) As Single
        '--- safety --------------------------------------------------------------
        If borders Is Nothing OrElse borders.Count < 2 Then Return minReturn

        '--- 1. Collect all positive gaps ---------------------------------------
        Dim gaps As New List(Of Single)(borders.Count - 1)
        ' Only adjacent differences are collected, and gaps of 0.01 pt or less are dropped, so
        ' duplicate borders cannot pull the result to zero.
        For i As Integer = 0 To borders.Count - 2
            Dim g As Single = borders(i + 1) - borders(i)
            If g > 0.01F Then gaps.Add(g)
        Next
        If gaps.Count = 0 Then Return minReturn

        gaps.Sort()                                         ' ascending

        '--- 2. Look for the first jump bigger than jumpRatio -------------------
        For i As Integer = 0 To gaps.Count - 2
            Dim cur As Single = gaps(i)
            Dim nxt As Single = gaps(i + 1)
            ' The first ratio of at least jumpRatio between neighbouring sorted gaps separates
            ' sliver gaps from real cell sizes. Example: gaps 2, 3, 10, 12 give 3/2 = 1.5, then
            ' 10/3 ≈ 3.3, so 3 is returned. On this path only minReturn bounds the result, not
            ' maxReturn.
            If cur > 0 AndAlso (nxt / cur) >= jumpRatio Then
                ' Everything up to “cur” is the intended spacing
                Dim tiny As Single = cur
                If tiny < minReturn Then tiny = minReturn
                Return tiny
            End If
        Next

        '--- 3. Fallback: no big jump detected ----------------------------------
        '    A) take the 40-percentile gap as “tiny”
        '    B) clamp to [minReturn, maxReturn]
        Dim idx As Integer = CInt(Math.Floor(gaps.Count * 0.4))
        ' Without a jump, the gap at the 40th percentile is used; with gaps 99 and 101 the index
        ' is Floor(0.8) = 0, so 99 is taken and clamped to maxReturn, 5.
        If idx < 0 Then idx = 0
        If idx > gaps.Count - 1 Then idx = gaps.Count - 1

        Dim result As Single = gaps(idx)
        If result < minReturn Then result = minReturn
        If result > maxReturn Then result = maxReturn
        Return result
    End Function
    ''' <summary>
    ''' Sorts the borders, averages groups of borders closer than the tolerance
    ''' and pins the outer borders.
    ''' </summary>
    Private Shared Function CoalesceBorders(
        borders As IEnumerable(Of Single),
        tolerance As Single,
        Optional pinFirst As Single? = Nothing,
        Optional pinLast As Single? = Nothing) _
        As List(Of Single)

        ' 1) sort ascending
        Dim sorted = borders.OrderBy(Function(v) v).ToList()

        ' 2) result list
        Dim cleaned As New List(Of Single)
        ' Empty input returns an empty list here, before the two-border guarantee at the end.
        If sorted.Count = 0 Then Return cleaned

        ' 3) collapse any near-equal borders
        Dim tmp As New List(Of Single) From {sorted(0)}
        For i As Integer = 1 To sorted.Count - 1
            ' Each value is compared with the latest member of the current group, so groups chain:
            ' with tolerance 5, values 0, 4 and 8 form one group averaging 4, even though 0 and 8
            ' are 8 apart.
            If Math.Abs(sorted(i) - tmp(tmp.Count - 1)) <= tolerance Then
                tmp.Add(sorted(i))
            Else
                cleaned.Add(tmp.Average())     ' average the group
                tmp.Clear()
                tmp.Add(sorted(i))
            End If
        Next
        cleaned.Add(tmp.Average())         ' last group

        ' 4) enforce strict monotonicity
        For i As Integer = 1 To cleaned.Count - 1
            ' Any value not above its predecessor is nudged to 0.001 past it, keeping the list
            ' strictly increasing so every interval has a positive width.
            If cleaned(i) <= cleaned(i - 1) Then cleaned(i) = cleaned(i - 1) + 0.001F
        Next

        If cleaned.Count >= 1 AndAlso pinFirst.HasValue Then
            ' The outer borders are replaced by the bounding-box edges, so averaging cannot move
            ' the table's outline; averaged borders 0.5, 101, 199.6 pinned to 0 and 200 become 0,
            ' 101, 200.
            cleaned(0) = pinFirst.Value          ' override “average”
        End If
        If cleaned.Count >= 2 AndAlso pinLast.HasValue Then
            cleaned(cleaned.Count - 1) = pinLast.Value
        End If

        ' 5) guarantee we return at least two borders (one cell)
        If cleaned.Count < 2 Then
            ' A single border gains a second one 1 pt further on, giving one cell.
            If cleaned.Count = 1 Then cleaned.Add(cleaned(0) + 1.0F)
            If cleaned.Count = 0 Then cleaned.AddRange({0.0F, 1.0F})
        End If
        Return cleaned
    End Function

    ''' <summary>
    ''' Drops any interval (border[i]…border[i+1]) that no rectangle
    ''' overlaps by at least <paramref name="minOcc"/>.
    ''' </summary>
    ''' <param name="borders">
    ''' Sorted list of border positions (size = intervalCount+1).
    ''' </param>
    ''' <param name="rects">
    ''' Original shape rectangles.
    ''' </param>
    ''' <param name="getStart">Selector for start coordinate</param>
    ''' <param name="getEnd">  Selector for end coordinate</param>
    ''' <param name="minOcc">
    ''' Minimum overlap in points before keeping that interval
    ''' </param>
    Private Shared Function RemoveEmptyIntervals(
        borders As List(Of Single),
        rects As IEnumerable(Of R4),
        getStart As Func(Of R4, Single),
        getEnd As Func(Of R4, Single),
        Optional minOcc As Single = 0.5
    ) As List(Of Single)

        ' If there are only two borders, there’s just one interval; 
        ' you cannot “drop” that in favor of zero intervals:
        If borders Is Nothing OrElse borders.Count <= 2 Then
            ' With two borders or fewer, the same list instance is returned unchanged.
            Return borders
        End If

        Dim nIntervals = borders.Count - 1
        Dim keep(nIntervals - 1) As Boolean

        ' decide keep/drop for each interval
        For i = 0 To nIntervals - 1
            Dim b0 = borders(i)
            Dim b1 = borders(i + 1)
            Dim hasRect As Boolean = False

            For Each r In rects
                Dim s = getStart(r)
                Dim e = getEnd(r)

                ' The overlap of the rectangle's span with the interval is negative when they are
                ' disjoint, so only a real overlap of at least minOcc keeps the interval.
                Dim overlap = Math.Min(e, b1) - Math.Max(s, b0)
                If overlap >= minOcc Then
                    hasRect = True
                    Exit For
                End If
            Next

            keep(i) = hasRect
        Next

        ' build the filtered borders list
        Dim result = New List(Of Single) From {borders(0)}
        ' Dropping interval i omits border i+1, so the dropped span joins the next kept interval.
        ' For example, borders 0, 100, 103, 200 with the 100–103 sliver dropped give 0, 100, 200,
        ' and the last column runs from 100.
        For i = 0 To nIntervals - 1
            If keep(i) Then result.Add(borders(i + 1))
        Next

        ' guarantee at least one interval
        If result.Count < 2 Then
            result.Clear()
            result.Add(borders(0))
            result.Add(borders(borders.Count - 1))
        End If

        Return result
    End Function

    ''' <summary>
    ''' Edge coordinates copied from a shape once, so the clustering and overlap loops work on plain
    ''' numbers.
    ''' </summary>
    Private Structure R4
        Public Left As Single, Top As Single, RightPosition As Single, BottomPosition As Single
    End Structure

    ''' <summary>
    ''' Builds border positions from a set of shape edges.
    ''' </summary>
    ''' <param name="edgeValues">List of low‐ and high‐edges (lefts &amp; rights, or tops &amp; bottoms).</param>
    ''' <param name="epsOverride">Optional: a fixed cluster radius.</param>
    ''' <returns>All border positions (positions where one cell ends and the next begins).</returns>
    Private Shared Function BuildBordersFromEdges(
        edgeValues As IEnumerable(Of Single),
        Optional epsOverride As Single? = Nothing
    ) As List(Of Single)

        ' 1) cluster the 1D edges into “slots” (columns or rows)
        Dim slots As List(Of Single) = Cluster1D(edgeValues, epsOverride)

        ' 2) sort them ascending (so we get left→right or top→bottom)
        slots.Sort()

        ' 3) ensure at least one gap
        If slots.Count < 2 AndAlso slots.Count = 1 Then
            ' The condition reduces to Count = 1: a lone slot gets a second border 1 pt after it,
            ' and an empty list stays empty.
            slots.Add(slots(0) + 1.0F)
        End If

        ' slots(i) + slots(i+1) are the i-th cell’s start and end
        Return slots
    End Function
    ''' <summary>
    ''' Groups one-dimensional values into clusters and returns each cluster's mean in ascending
    ''' order. A value joins the current cluster when it differs from the previous value by at most
    ''' eps. eps is the override if given, 1 for a single value, and otherwise 0.45 times the median
    ''' gap, at least 0.5.
    ''' </summary>
    Private Shared Function Cluster1D(
            values As IEnumerable(Of Single),
            Optional epsOverride As Single? = Nothing
        ) As List(Of Single)

        ' 1) sort the input
        Dim sorted As List(Of Single) = values.OrderBy(Function(v) v).ToList()
        If sorted.Count = 0 Then Return New List(Of Single)()

        ' 2) pick eps (the “cluster radius”)
        Dim eps As Single
        If epsOverride.HasValue Then
            eps = epsOverride.Value
        ElseIf sorted.Count = 1 Then
            eps = 1.0F
        Else
            ' compute gaps and take median as baseline
            Dim gaps As New List(Of Single)(sorted.Count - 1)
            For i As Integer = 1 To sorted.Count - 1
                gaps.Add(sorted(i) - sorted(i - 1))
            Next
            gaps.Sort()
            ' After sorting, gaps.Count \ 2 picks the median, or the upper of the two middle gaps
            ' for an even count. Example: edges 0, 100, 102, 200 give gaps 2, 98, 98, so the
            ' baseline is 98 and eps is 44.1, merging 100 and 102 but not 0 and 100.
            Dim baseline As Single = gaps(gaps.Count \ 2)
            eps = Math.Max(0.5F, baseline * 0.45F)
        End If

        ' 3) walk through and cluster
        Dim clusters As New List(Of List(Of Single))
        Dim curr As New List(Of Single) From {sorted(0)}

        For i As Integer = 1 To sorted.Count - 1
            ' The comparison is with the previous value, not the cluster's first, so values spaced
            ' just under eps apart chain into one cluster however wide it grows.
            If sorted(i) - sorted(i - 1) <= eps Then
                curr.Add(sorted(i))
            Else
                clusters.Add(curr)
                curr = New List(Of Single) From {sorted(i)}
            End If
        Next
        clusters.Add(curr)

        ' 4) compute each cluster’s mean
        Dim centres As New List(Of Single)(clusters.Count)
        For Each cluster In clusters
            centres.Add(cluster.Average())
        Next

        Return centres
    End Function

    ''' <summary>
    ''' Turns cluster centres into borders: the global minimum, the midpoint between each pair of
    ''' neighbouring centres, and the global maximum. Centres 10, 50, 90 with range 0 to 100 give
    ''' borders 0, 30, 70, 100.
    ''' </summary>
    Private Shared Function BuildBordersFromCenters(centres As IList(Of Single), globalMin As Single, globalMax As Single) As List(Of Single)
        Dim borders As New List(Of Single) From {globalMin}
        For i As Integer = 0 To centres.Count - 2
            borders.Add((centres(i) + centres(i + 1)) / 2.0F)
        Next
        borders.Add(globalMax)
        Return borders
    End Function

    ''' <summary>
    ''' Finds the index of the border that is closest to the specified value.
    ''' </summary>
    ''' <exception cref="ArgumentException">Thrown if 'borders' is null or empty</exception>
    Private Shared Function ClosestBorderIndex(borders As IList(Of Single), value As Single) As Integer
        If borders Is Nothing OrElse borders.Count = 0 Then
            Throw New ArgumentException("borders empty")
        End If

        ' clamp
        If value <= borders(0) Then Return 0
        If value >= borders(borders.Count - 1) Then Return borders.Count - 1

        ' binary‐search for insertion point
        Dim lo As Integer = 0, hi As Integer = borders.Count - 1
        ' Lower-bound binary search: lo ends at the first border that is not less than value.
        While lo < hi
            Dim mid As Integer = (lo + hi) \ 2
            If borders(mid) < value Then
                lo = mid + 1
            Else
                hi = mid
            End If
        End While

        Dim right As Integer = lo
        Dim left = right - 1

        ' pick whichever border is closer
        Dim dl = Math.Abs(value - borders(left))
        Dim dr = Math.Abs(borders(right) - value)
        ' Ties go to the left border. With borders 0, 101, 200 and value 150, right is 2; the
        ' distances are 49 to 101 and 50 to 200, so index 1 is returned, while 151 returns 2.
        Return If(dl <= dr, left, right)
    End Function

    ''' <summary>
    ''' Given ascending borders, find the interval index i such that
    ''' borders(i) ≤ v &lt; borders(i+1), but use “closest‐border” logic on partial overlaps
    ''' </summary>
    Private Shared Function IntervalByClosestBorder(borders As IList(Of Single), value As Single) As Integer
        ' Picks the interval on the value's side of its nearest border, capped to the last
        ' interval. With borders 0, 101, 200, value 150 is nearest 101 and at or after it, giving
        ' interval 1. Value 60 is also nearest 101 (41 against 60) but before it, giving interval
        ' 0.
        Dim nClosest As Integer = ClosestBorderIndex(borders, value)
        If value >= borders(nClosest) Then
            Return Math.Min(nClosest, borders.Count - 2)
        Else
            Return Math.Max(0, nClosest - 1)
        End If
    End Function

    ''' <summary>
    ''' Sorts the positions and starts the list with the smallest. A later position is added when
    ''' FirstOrDefault returns 0, which it does when no kept position lies within tolerance.
    ''' </summary>
    Private Shared Function BucketPositions(positions As IEnumerable(Of Single), tolerance As Single) As List(Of Single)
        ' returns deduped, sorted list of positions (e.g. all lefts or tops)
        Dim sorted = positions.OrderBy(Function(p) p).ToList()
        Dim result As New List(Of Single)
        For Each p In sorted
            If result.FirstOrDefault(Function(b) Math.Abs(b - p) <= tolerance) = 0 AndAlso result.Count > 0 Then
                ' new bucket
                result.Add(p)
            ElseIf result.Count = 0 Then
                result.Add(p)
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Builds a table from the rectangles in a Shapes collection, with one column per distinct left
    ''' and one row per distinct top, compared exactly. The table is placed one table height plus 10
    ''' pt below the rectangles' top. Cells get the rectangles' fill, and line shapes within 1 pt of
    ''' a rectangle's edges become cell borders and are deleted. Text is not copied and the
    ''' rectangles are kept.
    ''' </summary>
    Public Shared Sub ConvertShapesToTable(shapes As Shapes, tableShapes(,) As Shape)
        Dim tolerance As Single = 1
        Dim textboxes As List(Of Shape)
        Dim pictures As List(Of Shape)

        textboxes = shapes.Cast(Of Shape) _
            .Where(Function(s) s.AutoShapeType = MsoAutoShapeType.msoShapeRectangle).ToList()
        pictures = shapes.Cast(Of Shape) _
            .Where(Function(s) s.Type = MsoShapeType.msoLine).ToList()

        If textboxes.Count = 0 Then Return

        ' figure out our column-left and row-top positions
        Dim colLefts = textboxes.Select(Function(r) r.Left).Distinct.OrderBy(Function(x) x).ToList()
        Dim rowTops = textboxes.Select(Function(r) r.Top).Distinct.OrderBy(Function(y) y).ToList()
        Dim nCols = colLefts.Count, nRows = rowTops.Count

        ' The width is the largest width among each column's first rectangle, times the column
        ' count; first rectangles 80 and 100 wide in two columns give 200. The height is derived
        ' the same way per row.
        Dim tableWidth = textboxes.GroupBy(Function(r) r.Left) _
                          .Max(Function(g) g.First().Width) * nCols

        Dim tableHeight = textboxes.GroupBy(Function(r) r.Top) _
                           .Max(Function(g) g.First().Height) * nRows

        Dim newTable = shapes.AddTable(nRows, nCols,
                  colLefts.Min(), rowTops.Min() + tableHeight + 10, tableWidth, tableHeight).Table

        newTable.ApplyStyle("{2D5ABB26-0587-4C30-8999-92F81FD0307C}", True)

        For Each item In textboxes
            ' FindIndex returns the first recorded position within 1 pt, made one-based. Every
            ' left and top came from these rectangles, so each rectangle always finds a match.
            Dim col = colLefts.FindIndex(Function(x) Math.Abs(item.Left - x) < tolerance) + 1
            Dim row = rowTops.FindIndex(Function(y) Math.Abs(item.Top - y) < tolerance) + 1
            Dim thiscell As Cell = newTable.Cell(row, col)

            ' set fill
            Try
                thiscell.Shape.Fill.Visible = item.Fill.Visible
                If item.Fill.Visible Then
                    If item.Fill.ForeColor.ObjectThemeColor > 0 Then
                        thiscell.Shape.Fill.ForeColor.ObjectThemeColor = item.Fill.ForeColor.ObjectThemeColor
                        thiscell.Shape.Fill.ForeColor.TintAndShade = item.Fill.ForeColor.TintAndShade
                        thiscell.Shape.Fill.ForeColor.Brightness = item.Fill.ForeColor.Brightness
                    Else
                        thiscell.Shape.Fill.ForeColor.RGB = item.Fill.ForeColor.RGB
                    End If
                    If item.Fill.BackColor.ObjectThemeColor > 0 Then
                        thiscell.Shape.Fill.BackColor.ObjectThemeColor = item.Fill.BackColor.ObjectThemeColor
                        thiscell.Shape.Fill.BackColor.TintAndShade = item.Fill.BackColor.TintAndShade
                        thiscell.Shape.Fill.BackColor.Brightness = item.Fill.BackColor.Brightness
                    Else
                        thiscell.Shape.Fill.BackColor.RGB = item.Fill.BackColor.RGB
                    End If
                    thiscell.Shape.Fill.Transparency = item.Fill.Transparency
                End If
            Catch

            End Try

            Dim tbWidth As Single = item.Width
            Dim tbHeight As Single = item.Height
            Dim tbTop As Single = item.Top
            Dim tbLeft As Single = item.Left

            ' apply line formatting from overlapping lines
            For Each rc In pictures.ToList
                Dim rcLeft As Single = rc.Left
                Dim rcTop As Single = rc.Top
                Dim rcRight As Single = rc.RightPosition
                Dim rcBottom As Single = rc.BottomPosition
                Dim uptoDateBorderType As String = rc.Tags("PP_BorderType")
                Dim itsBorder As PpBorderType


                If uptoDateBorderType <> "" Then
                    itsBorder = [Enum].Parse(GetType(PpBorderType), uptoDateBorderType)
                End If

                If Math.Abs(rcTop - tbTop) < tolerance AndAlso Math.Abs(rcBottom - tbTop) < tolerance _
                 AndAlso Math.Abs(rcLeft - tbLeft) < tolerance AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < tolerance Then

                    thiscell.Borders(PpBorderType.ppBorderTop).Visible = MsoTriState.msoTrue
                    CopyBorderFormatting(rc.Line, thiscell.Borders(PpBorderType.ppBorderTop), False)

                    pictures.Remove(rc)
                    ' Matched lines are deleted at once here, rather than collected for deletion
                    ' at the end.
                    rc.Delete()
                ElseIf Math.Abs(rcLeft - (tbLeft + tbWidth)) < tolerance AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < tolerance _
                 AndAlso Math.Abs(rcTop - tbTop) < tolerance AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < tolerance Then

                    thiscell.Borders(PpBorderType.ppBorderRight).Visible = MsoTriState.msoTrue
                    CopyBorderFormatting(rc.Line, thiscell.Borders(PpBorderType.ppBorderRight), False)

                    pictures.Remove(rc)
                    rc.Delete()
                ElseIf Math.Abs(rcTop - (tbTop + tbHeight)) < tolerance AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < tolerance _
                 AndAlso Math.Abs(rcLeft - tbLeft) < tolerance AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < tolerance Then

                    thiscell.Borders(PpBorderType.ppBorderBottom).Visible = MsoTriState.msoTrue
                    CopyBorderFormatting(rc.Line, thiscell.Borders(PpBorderType.ppBorderBottom), False)

                    pictures.Remove(rc)
                    rc.Delete()
                ElseIf Math.Abs(rcLeft - tbLeft) < tolerance AndAlso Math.Abs(rcRight - tbLeft) < tolerance _
                 AndAlso Math.Abs(rcTop - tbTop) < tolerance AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < tolerance Then

                    thiscell.Borders(PpBorderType.ppBorderLeft).Visible = MsoTriState.msoTrue
                    CopyBorderFormatting(rc.Line, thiscell.Borders(PpBorderType.ppBorderLeft), False)

                    pictures.Remove(rc)
                    rc.Delete()

                Else
                    If Math.Abs(rcLeft - tbLeft) < tolerance AndAlso Math.Abs(rcTop - tbTop) < tolerance _
                      AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < tolerance AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < tolerance Then


                        ' As in the selection-based conversion, an untagged line with a
                        ' full-rectangle bounding box is taken as the down diagonal first.
                        If (itsBorder = Nothing OrElse itsBorder = PpBorderType.ppBorderDiagonalDown) Then

                            thiscell.Borders(PpBorderType.ppBorderDiagonalDown).Visible = MsoTriState.msoTrue
                            CopyBorderFormatting(rc.Line, thiscell.Borders(PpBorderType.ppBorderDiagonalDown), False)
                            pictures.Remove(rc)
                            rc.Delete()
                            Continue For
                        End If
                    End If

                    If (itsBorder = Nothing OrElse itsBorder = PpBorderType.ppBorderDiagonalUp) Then

                        If Math.Abs(rcLeft - tbLeft) < tolerance AndAlso Math.Abs(rcTop - (tbTop + tbHeight)) < tolerance _
                      AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < tolerance AndAlso Math.Abs(rcBottom - tbTop) < tolerance _
                      OrElse Math.Abs(rcLeft - tbLeft) < tolerance AndAlso Math.Abs(rcBottom - (tbTop + tbHeight)) < tolerance _
                         AndAlso Math.Abs(rcRight - (tbLeft + tbWidth)) < tolerance AndAlso Math.Abs(rcTop - tbTop) < tolerance _
                       Then

                            thiscell.Borders(PpBorderType.ppBorderDiagonalUp).Visible = MsoTriState.msoTrue
                            CopyBorderFormatting(rc.Line, thiscell.Borders(PpBorderType.ppBorderDiagonalUp), False)
                            pictures.Remove(rc)
                            rc.Delete()
                        End If
                    End If
                End If

            Next
        Next
    End Sub

    ''' <summary>
    ''' Copies text and per-character formatting between text ranges. The destination text is first
    ''' set to the source text, so both share character positions. Each source paragraph's bullet
    ''' settings then go to the paragraph with the same index, and each run's font formatting goes
    ''' to the destination characters at the same start and length. Any error stops the copy
    ''' silently, keeping what was already copied.
    ''' </summary>
    Protected Friend Shared Sub CopyTextRangeAndFormat(srcTextRange As TextRange, destTextRange As TextRange)
        Try
            If srcTextRange Is Nothing Then
                Exit Sub
            End If

            destTextRange.Text = srcTextRange.Text
            Dim paraCount As Integer = CType(srcTextRange.Paragraphs(), Collection).Count
            For i As Integer = 1 To paraCount
                Dim para As TextRange = srcTextRange.Paragraphs(i)
                destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Visible = para.ParagraphFormat.Bullet.Visible
                destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Character = para.ParagraphFormat.Bullet.Character
                destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Style = para.ParagraphFormat.Bullet.Style
                destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Type = para.ParagraphFormat.Bullet.Type
                destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Font.Size = para.ParagraphFormat.Bullet.Font.Size
                destTextRange.Paragraphs(i).ParagraphFormat.Bullet.RelativeSize = para.ParagraphFormat.Bullet.RelativeSize
                destTextRange.Paragraphs(i).ParagraphFormat.Bullet.UseTextFont = para.ParagraphFormat.Bullet.UseTextFont
                ' The bullet font name is copied only when the bullet does not follow the text
                ' font.
                If para.ParagraphFormat.Bullet.UseTextFont = MsoTriState.msoFalse Then
                    destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Font.Name = para.ParagraphFormat.Bullet.Font.Name
                End If
                ' When the bullet uses the text colour, that flag is copied. Otherwise its own
                ' colour is copied: as a theme colour with brightness and tint for scheme colours,
                ' else as RGB.
                If para.ParagraphFormat.Bullet.UseTextColor Then
                    destTextRange.Paragraphs(i).ParagraphFormat.Bullet.UseTextColor = para.ParagraphFormat.Bullet.UseTextColor
                Else
                    If para.ParagraphFormat.Bullet.Font.Color.Type = MsoColorType.msoColorTypeScheme Then
                        destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Font.Color.ObjectThemeColor = para.ParagraphFormat.Bullet.Font.Color.ObjectThemeColor
                        destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Font.Color.Brightness = para.ParagraphFormat.Bullet.Font.Color.Brightness
                        destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Font.Color.TintAndShade = para.ParagraphFormat.Bullet.Font.Color.TintAndShade
                    Else
                        destTextRange.Paragraphs(i).ParagraphFormat.Bullet.Font.Color.RGB = para.ParagraphFormat.Bullet.Font.Color.RGB
                    End If
                End If

                Dim NoRuns As Integer = CType(para.Runs, Collection).Count
                For runIndex As Integer = 1 To NoRuns

                    Dim orgRun As TextRange = para.Runs(runIndex)

                    ' 1 when the run ends in a line or paragraph break; the break is left out of
                    ' the destination range, so only the run's other characters are formatted.
                    Dim hasBR As Integer = If({vbCr, vbLf, vbCrLf}.Contains(orgRun.Characters(orgRun.Length).Text), 1, 0)

                    ' Positions line up because the destination text was set equal to the source
                    ' text above; the source characters at the same positions are then read back
                    ' for their font.
                    Dim destRun As TextRange = destTextRange.Characters(orgRun.Start, orgRun.Length - hasBR)
                    CopyFontFormatting(srcTextRange.Characters(destRun.Start, destRun.Length), destRun)
                Next
            Next

        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Copies paragraph alignment, line-spacing rules, spacing and indents from each source
    ''' paragraph to the destination paragraph with the same index. The destination must already
    ''' have the same paragraph split, which setting identical text provides. Each paragraph has its
    ''' own Try, and spacing has an inner one, so a spacing failure still lets the indents through.
    ''' </summary>
    Protected Friend Shared Sub CopyTextRange2AndFormatting(srcRun As NetOffice.OfficeApi.TextRange2, destRun As NetOffice.OfficeApi.TextRange2)
        Try
            Dim paraCount As Integer = srcRun.Paragraphs.Count
            For i As Integer = 1 To paraCount
                Dim para As NetOffice.OfficeApi.TextRange2 = srcRun.Paragraphs(i)
                Dim destPara As NetOffice.OfficeApi.TextRange2 = destRun.Paragraphs(i)
                destPara.ParagraphFormat.Alignment = para.ParagraphFormat.Alignment
                Try
                    Try

                        destPara.ParagraphFormat.LineRuleAfter = para.ParagraphFormat.LineRuleAfter
                        destPara.ParagraphFormat.LineRuleBefore = para.ParagraphFormat.LineRuleBefore
                        destPara.ParagraphFormat.LineRuleWithin = para.ParagraphFormat.LineRuleWithin
                        destPara.ParagraphFormat.SpaceAfter = para.ParagraphFormat.SpaceAfter
                        ' Negative SpaceBefore values are not copied.
                        If (para.ParagraphFormat.SpaceBefore >= 0) Then
                            destPara.ParagraphFormat.SpaceBefore = para.ParagraphFormat.SpaceBefore
                        End If

                        destPara.ParagraphFormat.SpaceWithin = para.ParagraphFormat.SpaceWithin
                    Catch ex As System.Exception
                    End Try


                    destPara.ParagraphFormat.IndentLevel = para.ParagraphFormat.IndentLevel

                    If (para.ParagraphFormat.LeftIndent > -999) Then
                        destPara.ParagraphFormat.LeftIndent = para.ParagraphFormat.LeftIndent
                    End If
                    destPara.ParagraphFormat.FirstLineIndent = para.ParagraphFormat.FirstLineIndent
                Catch ex As System.Exception
                End Try
            Next
        Catch ex As System.Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies font name, size, bold, italic, underline, colour and emboss; colour goes through RGB
    ''' only. Shadow, subscript and superscript are only switched on, never off, so the destination
    ''' keeps its own value where the source has them off. With no source, the style flags are reset
    ''' to False, and name, size and colour are left alone.
    ''' </summary>
    Protected Friend Shared Sub CopyFontFormatting(srcRun As TextRange, destRun As TextRange)
        Try

            If srcRun IsNot Nothing Then
                destRun.Font.Name = srcRun.Font.Name
                destRun.Font.Size = srcRun.Font.Size
                destRun.Font.Bold = srcRun.Font.Bold
                destRun.Font.Italic = srcRun.Font.Italic
                destRun.Font.Underline = srcRun.Font.Underline
                destRun.Font.Color.RGB = srcRun.Font.Color.RGB
                destRun.Font.Emboss = srcRun.Font.Emboss
                If srcRun.Font.Shadow Then
                    destRun.Font.Shadow = srcRun.Font.Shadow
                End If
                If srcRun.Font.Subscript Then
                    destRun.Font.Subscript = srcRun.Font.Subscript
                End If
                If srcRun.Font.Superscript Then
                    destRun.Font.Superscript = srcRun.Font.Superscript
                End If

            Else
                destRun.Font.Bold = False
                destRun.Font.Italic = False
                destRun.Font.Underline = False
                destRun.Font.Shadow = False
                destRun.Font.Emboss = False
                destRun.Font.Subscript = False
                destRun.Font.Superscript = False
            End If
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Takes a table and cycles through it to rebuild single shapes.
    ''' </summary>
    Public Shared Sub ConvertTableToShapes()
        ' For each selected table, adds a rectangle over every cell that IsMergedCell does not
        ' flag, copies the cell's text, margins, orientation and fill into it, and adds it to the
        ' selection. The table is deleted afterwards. When a cell's four outer borders match, they
        ' become the rectangle's outline; otherwise the outline stays hidden and
        ' DrawCellBorderLines draws separate lines. Failures inside one cell are swallowed, so the
        ' rest still converts.
        Try
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return

            Using progressBar As New MyProgressBar
                Try
                    Dim currentSelection As Selection = AddinCore.Appl.ActiveWindow.Selection

                    ' A text selection is accepted, so a cursor inside a table cell converts that
                    ' table.
                    If Not {PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText}.Contains(currentSelection.Type) Then
                        CommonBL.MyMsgBox("Select a table to convert to shapes", MsgBoxStyle.Information, "", False, False)
                        Return
                    End If

                    Dim selectedShapeRange As ShapeRange = currentSelection.ShapeRange
                    Dim itemCount As Integer
                    Dim plural As String = ""
                    For Each item As Shape In selectedShapeRange
                        If item.HasTable Then
                            ' The count sums cells over all selected tables; plural is set once a
                            ' second table is met.
                            If itemCount > 0 Then plural = "s"
                            itemCount += item.Table.Columns.Count * item.Table.Rows.Count
                        End If
                    Next

                    progressBar.Text = "Ungrouping table" & plural & " into " & itemCount & " shapes ..."
                    progressBar.ProgressBar.Maximum = itemCount
                    progressBar.Show()

                    progressBar.Left = AddinCore.Appl.Left + (AddinCore.Appl.Width / 2)
                    progressBar.Top = AddinCore.Appl.Top + (AddinCore.Appl.Height / 2)

                    Dim nCols As Integer
                    Dim bordersDrawn As Boolean
                    Dim firstCellZOrder As Integer

                    For Each item As Shape In selectedShapeRange
                        If item.HasTable Then
                            With item.Table
                                nCols = .Columns.Count
                                For r As Integer = 1 To .Rows.Count
                                    For c As Integer = 1 To nCols
                                        progressBar.ProgressBar.PerformStep()
                                        If Not .IsMergedCell(r, c) Then
                                            Dim tempItem As Shape = item.Parent.Shapes.AddShape _
                                                (MsoAutoShapeType.msoShapeRectangle _
                                                , .Cell(r, c).Shape.Left _
                                                , .Cell(r, c).Shape.Top _
                                                , .Cell(r, c).Shape.Width _
                                                , .Cell(r, c).Shape.Height)

                                            ' Recorded when the rectangle for cell (1,1) is
                                            ' created; the send-backward loops below use it as
                                            ' their end point.
                                            If r = 1 AndAlso c = 1 Then firstCellZOrder = tempItem.ZOrderPosition

                                            Try
                                                ' Text is set first so CopyTextRangeAndFormat can
                                                ' map runs by position. Errors here leave the text
                                                ' formatting incomplete, but margins, fill and
                                                ' borders are still copied.
                                                tempItem.TextFrame.TextRange.Text = .Cell(r, c).Shape.TextFrame.TextRange.Text
                                                CopyTextRangeAndFormat(.Cell(r, c).Shape.TextFrame.TextRange.Runs(), tempItem.TextFrame.TextRange.Runs())
                                                CopyTextRange2AndFormatting(.Cell(r, c).Shape.TextFrame2.TextRange, tempItem.TextFrame2.TextRange.Runs())
                                            Catch
                                            End Try

                                            Try
                                                tempItem.TextFrame.HorizontalAnchor = .Cell(r, c).Shape.TextFrame.HorizontalAnchor
                                                tempItem.TextFrame.MarginBottom = .Cell(r, c).Shape.TextFrame.MarginBottom
                                                tempItem.TextFrame.MarginLeft = .Cell(r, c).Shape.TextFrame.MarginLeft
                                                tempItem.TextFrame.MarginRight = .Cell(r, c).Shape.TextFrame.MarginRight
                                                tempItem.TextFrame.MarginTop = .Cell(r, c).Shape.TextFrame.MarginTop
                                                tempItem.TextFrame.VerticalAnchor = .Cell(r, c).Shape.TextFrame.VerticalAnchor

                                            Catch
                                            End Try

                                            Try
                                                tempItem.TextFrame.Orientation = .Cell(r, c).Shape.TextFrame.Orientation
                                            Catch
                                            End Try

                                            Try
                                                ' fill
                                                tempItem.Fill.Visible = .Cell(r, c).Shape.Fill.Visible
                                                If .Cell(r, c).Shape.Fill.Visible Then
                                                    Try
                                                        If .Cell(r, c).Shape.Fill.ForeColor.ObjectThemeColor > 0 Then
                                                            tempItem.Fill.ForeColor.ObjectThemeColor = .Cell(r, c).Shape.Fill.ForeColor.ObjectThemeColor
                                                            tempItem.Fill.ForeColor.TintAndShade = .Cell(r, c).Shape.Fill.ForeColor.TintAndShade
                                                            tempItem.Fill.ForeColor.Brightness = .Cell(r, c).Shape.Fill.ForeColor.Brightness
                                                        Else
                                                            tempItem.Fill.ForeColor.RGB = .Cell(r, c).Shape.Fill.ForeColor.RGB
                                                        End If
                                                        If .Cell(r, c).Shape.Fill.BackColor.ObjectThemeColor > 0 Then
                                                            tempItem.Fill.BackColor.ObjectThemeColor = .Cell(r, c).Shape.Fill.BackColor.ObjectThemeColor
                                                            tempItem.Fill.BackColor.TintAndShade = .Cell(r, c).Shape.Fill.BackColor.TintAndShade
                                                            tempItem.Fill.BackColor.Brightness = .Cell(r, c).Shape.Fill.BackColor.Brightness
                                                        Else
                                                            tempItem.Fill.BackColor.RGB = .Cell(r, c).Shape.Fill.BackColor.RGB
                                                        End If
                                                        tempItem.Fill.Transparency = .Cell(r, c).Shape.Fill.Transparency
                                                    Catch ex As System.Exception
                                                    End Try
                                                End If

                                                ' The outline starts hidden; only
                                                ' CopyCellBorderToShape can make it visible again.
                                                tempItem.Line.Visible = MsoTriState.msoFalse

                                                ' When all four sides agree, one outline can stand
                                                ' in for them; otherwise each visible side needs its
                                                ' own line.
                                                If CellOuterBordersAllSame(.Cell(r, c)) Then
                                                    CopyCellBorderToShape(.Cell(r, c), tempItem)
                                                    tempItem.ZOrder(MsoZOrderCmd.msoBringToFront)

                                                    ' VB evaluates the loop bounds once. After
                                                    ' msoBringToFront the shape is stepped back
                                                    ' ZOrderPosition - firstCellZOrder + 1 times, which
                                                    ' takes it to or below the z-position recorded for
                                                    ' cell (1,1). Border lines added later stay above
                                                    ' the rectangles.
                                                    For i As Integer = tempItem.ZOrderPosition To firstCellZOrder Step -1
                                                        tempItem.ZOrder(MsoZOrderCmd.msoSendBackward)
                                                    Next

                                                Else
                                                    For i As Integer = tempItem.ZOrderPosition To firstCellZOrder Step -1
                                                        tempItem.ZOrder(MsoZOrderCmd.msoSendBackward)
                                                    Next
                                                    If Not .IsMergedCell(r, c) Then
                                                        ' The left and top sides are drawn only for the
                                                        ' first column and row. Every other cell's left and
                                                        ' top coincide with a neighbour's right and bottom,
                                                        ' which were drawn or carried by an outline when
                                                        ' that earlier cell was processed, so a shared edge
                                                        ' gets one line.
                                                        DrawCellBorderLines(.Cell(r, c), c = 1, r = 1)
                                                        bordersDrawn = True
                                                    End If
                                                End If

                                            Catch ex As System.Exception
                                            End Try

                                            ' Each new rectangle is added to the selection, so all
                                            ' of them end up selected together.
                                            tempItem.Select(MsoTriState.msoFalse)

                                        End If
                                    Next
                                Next
                                ' bordersDrawn is not reset between tables, so once any cell
                                ' needed separate lines the notice also shows after each later
                                ' table.
                                If bordersDrawn Then
                                    CommonBL.PopupNotification("TableDecontructLines", ToastMessageType.Info)
                                End If
                                ' The table is deleted only after all its cells have been rebuilt,
                                ' since the cells are read throughout the loop.
                                item.Delete()
                            End With

                        End If
                    Next
                Catch ex As System.Exception
                End Try
            End Using

        Catch ex As System.Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Convert table to shapes", LogType.Action, "", False)
        End Try
    End Sub
    ''' <summary>
    ''' Copy the border information from a cell border to a created shape
    ''' </summary>
    Private Shared Sub CopyCellBorderToShape(cell As Cell, textBox As Shape)
        ' The top border stands for all four; this method is called only after
        ' CellOuterBordersAllSame found them equal.
        Dim cellBorder As LineFormat = cell.Borders(PpBorderType.ppBorderTop)
        Dim textBorder As LineFormat = textBox.Line

        Try
            ' A negative weight from the cell border is replaced with 1 pt.
            If cellBorder.Weight < 0 Then
                textBorder.Weight = 1
            Else
                textBorder.Weight = cellBorder.Weight
            End If
            textBorder.Style = cellBorder.Style
            textBorder.DashStyle = cellBorder.DashStyle
            textBorder.Transparency = cellBorder.Transparency
            Try
                If cellBorder.Pattern <> -2 Then textBorder.Pattern = cellBorder.Pattern
            Catch ex As System.Exception
            End Try
            If cellBorder.ForeColor.ObjectThemeColor > 0 Then
                textBorder.ForeColor.ObjectThemeColor = cellBorder.ForeColor.ObjectThemeColor
                textBorder.ForeColor.TintAndShade = cellBorder.ForeColor.TintAndShade
                textBorder.ForeColor.Brightness = cellBorder.ForeColor.Brightness
            Else
                textBorder.ForeColor.RGB = cellBorder.ForeColor.RGB
            End If
            If cellBorder.BackColor.ObjectThemeColor > 0 Then
                textBorder.BackColor.ObjectThemeColor = cellBorder.BackColor.ObjectThemeColor
                textBorder.BackColor.TintAndShade = cellBorder.BackColor.TintAndShade
                textBorder.BackColor.Brightness = cellBorder.BackColor.Brightness
            Else
                textBorder.BackColor.RGB = cellBorder.BackColor.RGB
            End If
            ' Visibility comes from the cell border, so an invisible uniform border leaves the
            ' outline hidden.
            textBorder.Visible = cellBorder.Visible
        Catch ex As System.Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, "CopyCellBorderToShape " & ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Draws thin lines for the visible cell border lines
    ''' </summary>
    Public Shared Sub DrawCellBorderLines(cell As Cell, left As Boolean, top As Boolean)
        ' Draws one line shape per visible border that is not fully transparent, on the first
        ' slide of the current selection's slide range. Each line is tagged with PP_BorderType so
        ' ConvertSelectedShapesToTable can later tell the two diagonals apart. Left and top are
        ' drawn only when their flags are set; right, bottom and both diagonals are always
        ' considered.
        Try

            Dim tempSlide As Slide = AddinCore.Appl.ActiveWindow.Selection.SlideRange(1)
            Dim L As Single = cell.Shape.Left
            Dim T As Single = cell.Shape.Top
            Dim W As Single = cell.Shape.Width
            Dim H As Single = cell.Shape.Height
            Dim border As LineFormat
            Dim tempShape As Shape

            If top Then
                border = cell.Borders(PpBorderType.ppBorderTop)
                If border.Visible = MsoTriState.msoTrue AndAlso border.Transparency < 1 Then
                    ' This line runs from the cell's top-left to its top-right corner; the others
                    ' use the same corner arithmetic, with the up diagonal running from
                    ' bottom-left to top-right.
                    tempShape = tempSlide.Shapes.AddLine(L, T, L + W, T)
                    CopyBorderFormatting(cell.Borders(PpBorderType.ppBorderTop), tempShape.Line)
                    tempShape.Tags.Add("PP_BorderType", PpBorderType.ppBorderTop)


                End If
                border = Nothing
            End If

            If left Then
                border = cell.Borders(PpBorderType.ppBorderLeft)
                If border.Visible = MsoTriState.msoTrue AndAlso border.Transparency < 1 Then
                    tempShape = tempSlide.Shapes.AddLine(L, T, L, T + H)
                    CopyBorderFormatting(cell.Borders(PpBorderType.ppBorderLeft), tempShape.Line)
                    tempShape.Tags.Add("PP_BorderType", PpBorderType.ppBorderLeft)
                End If
                border = Nothing
            End If

            border = cell.Borders(PpBorderType.ppBorderRight)
            If border.Visible = MsoTriState.msoTrue AndAlso border.Transparency < 1 Then
                tempShape = tempSlide.Shapes.AddLine(L + W, T, L + W, T + H)
                CopyBorderFormatting(cell.Borders(PpBorderType.ppBorderRight), tempShape.Line)
                tempShape.Tags.Add("PP_BorderType", PpBorderType.ppBorderRight)
            End If
            border = Nothing


            border = cell.Borders(PpBorderType.ppBorderBottom)
            If border.Visible = MsoTriState.msoTrue AndAlso border.Transparency < 1 Then
                tempShape = tempSlide.Shapes.AddLine(L, T + H, L + W, T + H)
                CopyBorderFormatting(cell.Borders(PpBorderType.ppBorderBottom), tempShape.Line)
                tempShape.Tags.Add("PP_BorderType", PpBorderType.ppBorderBottom)
            End If
            border = Nothing

            border = cell.Borders(PpBorderType.ppBorderDiagonalDown)
            If border.Visible = MsoTriState.msoTrue AndAlso border.Transparency < 1 Then
                tempShape = tempSlide.Shapes.AddLine(L, T, L + W, T + H)
                CopyBorderFormatting(cell.Borders(PpBorderType.ppBorderDiagonalDown), tempShape.Line)
                tempShape.Tags.Add("PP_BorderType", PpBorderType.ppBorderDiagonalDown)
            End If
            border = Nothing

            border = cell.Borders(PpBorderType.ppBorderDiagonalUp)
            If border.Visible = MsoTriState.msoTrue AndAlso border.Transparency < 1 Then
                tempShape = tempSlide.Shapes.AddLine(L, T + H, L + W, T)
                CopyBorderFormatting(cell.Borders(PpBorderType.ppBorderDiagonalUp), tempShape.Line)
                tempShape.Tags.Add("PP_BorderType", PpBorderType.ppBorderDiagonalUp)
            End If
            border = Nothing

        Catch ex As System.Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, "DrawCellBorderLines " & ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Copy the border properties from the cell border to the new line
    ''' </summary>
    ''' <param name="sourceLine">Source border</param>
    ''' <param name="targetLine">Target shape.line</param>
    Private Shared Sub CopyBorderFormatting( _
        ByVal sourceLine As NetOffice.PowerPointApi.LineFormat _
        , ByVal targetLine As NetOffice.PowerPointApi.LineFormat _
        , Optional setArrowHeads As Boolean = True)

        ' Copies weight, style, dash, transparency, pattern and colours from one LineFormat to
        ' another. setArrowHeads clears both arrowheads for new line shapes; cell-border targets
        ' pass False. An error is logged and stops the copy partway.
        Try
            If setArrowHeads Then

                targetLine.BeginArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone
                targetLine.EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadNone
            End If
            ' A negative source weight is written as 1 pt.
            If sourceLine.Weight < 0 Then
                targetLine.Weight = 1
            Else
                targetLine.Weight = sourceLine.Weight
            End If
            targetLine.Style = sourceLine.Style
            targetLine.DashStyle = sourceLine.DashStyle
            targetLine.Transparency = sourceLine.Transparency

            Try

                If sourceLine.Pattern <> -2 Then targetLine.Pattern = sourceLine.Pattern
            Catch ex As System.Exception
            End Try
            ' Theme colours are copied with their tint and brightness; anything else is copied by
            ' RGB.
            If sourceLine.ForeColor.ObjectThemeColor > 0 Then
                targetLine.ForeColor.ObjectThemeColor = sourceLine.ForeColor.ObjectThemeColor
                targetLine.ForeColor.TintAndShade = sourceLine.ForeColor.TintAndShade
                targetLine.ForeColor.Brightness = sourceLine.ForeColor.Brightness
            Else
                targetLine.ForeColor.RGB = sourceLine.ForeColor.RGB
            End If
            If sourceLine.BackColor.ObjectThemeColor > 0 Then
                targetLine.BackColor.ObjectThemeColor = sourceLine.BackColor.ObjectThemeColor
                targetLine.BackColor.TintAndShade = sourceLine.BackColor.TintAndShade
                targetLine.BackColor.Brightness = sourceLine.BackColor.Brightness
            Else
                targetLine.BackColor.RGB = sourceLine.BackColor.RGB
            End If
        Catch ex As System.Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, "CopyBorderFormatting " & ex.ToString, False)
        End Try
    End Sub


    ''' <summary>
    ''' Returns True when bottom, left and right each match the top border according to
    ''' AreLineFormatsEqual. The first entry is stored as the reference, with 0 marking that none is
    ''' stored yet.
    ''' </summary>
    Public Shared Function CellOuterBordersAllSame(cell As Cell) As Boolean
        If cell Is Nothing Then
            Throw New ArgumentNullException(NameOf(cell))
        End If

        Dim borders = cell.Borders

        ' Define the borders to check
        Dim borderTypes As PpBorderType() = {
        PpBorderType.ppBorderTop,
        PpBorderType.ppBorderBottom,
        PpBorderType.ppBorderLeft,
        PpBorderType.ppBorderRight
    }
        Dim firstBorderType As PpBorderType = 0

        ' Check if all borders are identical
        For Each borderType2 As PpBorderType In borderTypes

            Dim borderType As PpBorderType = 0
            Try

                borderType = borderType2

            Catch ex As System.Exception
                Return False
            End Try
            If firstBorderType = 0 Then
                firstBorderType = borderType
                Continue For
            End If

            If Not AreLineFormatsEqual(cell, firstBorderType, borderType) Then
                Return False
            End If
        Next

        ' All borders match the first one
        Return True
    End Function

    ''' <summary>
    ''' Compares visibility, foreground RGB, weight, dash style and transparency; style, pattern and
    ''' back colour are not compared. Two 0 types count as equal and a single 0 as different. Any
    ''' error while reading properties counts as a difference.
    ''' </summary>
    Private Shared Function AreLineFormatsEqual(cell As Cell, a As PpBorderType, b As PpBorderType) As Boolean
        If a = 0 AndAlso b = 0 Then
            Return True
        End If

        If (a = 0) Xor (b = 0) Then
            Return False
        End If

        ' Get border objects
        Dim border1 As LineFormat = cell.Borders(a)
        Dim border2 As LineFormat = cell.Borders(b)

        Try
            ' Compare border properties
            If border1.Visible <> border2.Visible Then Return False
            ' The colour check is skipped when either ForeColor is Nothing.
            If border1.ForeColor IsNot Nothing AndAlso border2.ForeColor IsNot Nothing AndAlso border1.ForeColor.RGB <> border2.ForeColor.RGB Then Return False
            If border1.Weight <> border2.Weight Then Return False
            If border1.DashStyle <> border2.DashStyle Then Return False
            If border1.Transparency <> border2.Transparency Then Return False
        Catch ex As Exception
            ' If any exception occurs, consider the borders as different
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Ungroups an item and its nested child groups
    ''' </summary>
    ''' <param name="item">shape</param>
    Private Shared Sub UngroupItem(item As Shape)
        ' Ungroups the shape on the slide itself, recursing into nested groups, and appends each
        ' leaf to shapes2Table, growing it one slot at a time. Callers read the new leaves as the
        ' slice added to shapes2TableCount.
        Dim ungroupedShapes As ShapeRange = item.Ungroup()
        For Each ungroupedItem As Shape In ungroupedShapes
            If ungroupedItem.Type = MsoShapeType.msoGroup Then
                'keep recursing til nested child objects are ungrouped
                UngroupItem(ungroupedItem)
            Else
                If shapes2TableCount = shapes2Table.GetLength(0) Then ReDim Preserve shapes2Table(shapes2TableCount)
                shapes2Table(shapes2TableCount) = ungroupedItem
                shapes2TableCount += 1
            End If
        Next
    End Sub

    ''' <summary>
    ''' True when item's top is not strictly within deviation of any top recorded so far, meaning it
    ''' opens a new row. With a recorded top of 100, a top of 109 joins that row and a top of 110
    ''' opens another.
    ''' </summary>
    Private Shared Function checkTops(item As Shape) As Boolean
        For Ly As Integer = 0 To nRow - 1
            If (item.Top < SampleTop(Ly) + deviation) And (item.Top > SampleTop(Ly) - deviation) Then
                Return False
            End If
        Next
        Return True
    End Function
    Private Shared Function checkLefts(item As Shape) As Boolean
        For Lx As Integer = 0 To nColumn - 1
            If (item.Left < SampleLeft(Lx) + deviation) And (item.Left > SampleLeft(Lx) - deviation) Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Index of the first recorded row whose top lies within deviation. When none matches, Return
    ''' Nothing yields 0 for an Integer, so the shape maps to row 0.
    ''' </summary>
    Private Shared Function GetRowNumber(item As Shape) As Integer
        For Ly As Integer = 0 To nRow - 1
            If (item.Top < SampleTop(Ly) + deviation) And (item.Top > SampleTop(Ly) - deviation) Then
                Return Ly
            End If
        Next
        Return Nothing
    End Function
    Private Shared Function GetColumnNumber(item As Shape) As Integer
        For Lx As Integer = 0 To nColumn - 1
            If (item.Left < SampleLeft(Lx) + deviation) And (item.Left > SampleLeft(Lx) - deviation) Then
                Return Lx
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Flattens groups by reading GroupItems without ungrouping on the slide, appending every
    ''' non-group shape to shapeArray in depth-first order.
    ''' </summary>
    Private Shared Sub RecursiveShapeTraversal(ByVal selectedShape As Shape, ByRef shapeArray As List(Of Shape))
        ' Base case: if shape is not a group, add it to the list
        If selectedShape.Type <> MsoShapeType.msoGroup Then
            shapeArray.Add(selectedShape)
            Return
        End If

        ' Recursion step: if shape is a group, traverse its child shapes
        Try
            For subShapeIter As Integer = 1 To selectedShape.GroupItems.Count

                RecursiveShapeTraversal(selectedShape.GroupItems(subShapeIter), shapeArray)
            Next
        Catch ex As System.Exception
        End Try
    End Sub

    ''' <summary>
    ''' Writes tabular clipboard data into the selected shapes laid out as a grid. The shapes, with
    ''' groups flattened, are sorted into rows by top and columns by left within deviation. Each
    ''' clipboard row then fills the shapes of the matching grid row from left to right, trimmed,
    ''' skipping grid positions that hold no shape. Errors are logged, and the action is logged
    ''' either way.
    ''' </summary>
    Protected Friend Shared Sub PasteClipboardToShapes()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Return

            If SelectionExtensions.ShapeCount(AddinCore.Appl.ActiveWindow.Selection) < 1 Then
                CommonBL.MyMsgBox("Please select one or more shapes to copy clipboard text onto", MsgBoxStyle.Information, "", False, False)
                Return
            End If

            Dim dataType As String = CommonBL.GetClipboardTableDataFormat(True, True)
            If dataType Is Nothing Then
                CommonBL.MyMsgBox("Clipboard does not contain Excel/tabular data to paste into selected shapes", MsgBoxStyle.Information, "", False, False)
                Return
            End If

            ' Grid indices run from 0 to 100 each way; a shape in a 102nd row or column, or a
            ' clipboard value beyond that range, throws and ends the paste through the outer
            ' handler.
            Dim shapesFromSelect(100, 100) As Shape
            Dim shapeArray As New List(Of Shape)
            ' Start the recursive traversal from the top level of selected shapes
            For Each selectedShape As Shape In AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                RecursiveShapeTraversal(selectedShape, shapeArray)
            Next

            shapes2TableCount = shapeArray.Count
            ReDim shapes2Table(shapes2TableCount - 1)
            shapes2Table = shapeArray.ToArray()

            nRow = 0
            nColumn = 0
            ' Starting with one slot and zero counts means the first shape always opens the first
            ' row and the first column.
            ReDim SampleTop(0)
            ReDim SampleLeft(0)

            ' Each shape whose top or left is new records that position; the arrays grow by one
            ' slot when full, as shapes2Table does.
            For i As Integer = 0 To shapes2TableCount - 1
                If checkTops(shapes2Table(i)) Then
                    If nRow = SampleTop.GetLength(0) Then ReDim Preserve SampleTop(nRow)
                    SampleTop(nRow) = shapes2Table(i).Top
                    nRow += 1
                End If
                If checkLefts(shapes2Table(i)) Then
                    If nColumn = SampleLeft.GetLength(0) Then ReDim Preserve SampleLeft(nColumn)
                    SampleLeft(nColumn) = shapes2Table(i).Left
                    nColumn += 1
                End If
            Next
            ' Pairwise exchange sort into ascending order, so row and column indices run top to
            ' bottom and left to right.
            For i As Integer = 0 To nRow - 1
                For j As Integer = i + 1 To nRow - 1
                    If SampleTop(i) > SampleTop(j) Then
                        Dim tmp As Object = SampleTop(i)
                        SampleTop(i) = SampleTop(j)
                        SampleTop(j) = tmp
                    End If
                Next
            Next
            For i As Integer = 0 To nColumn - 1
                For j As Integer = i + 1 To nColumn - 1
                    If SampleLeft(i) > SampleLeft(j) Then
                        Dim tmp As Object = SampleLeft(i)
                        SampleLeft(i) = SampleLeft(j)
                        SampleLeft(j) = tmp
                    End If
                Next
            Next
            Dim row As Object
            Dim column As Object
            For i As Integer = 0 To shapes2TableCount - 1
                ' Two shapes falling into the same row and column share one slot, and the later
                ' one in shapes2Table keeps it.
                row = GetRowNumber(shapes2Table(i))
                column = GetColumnNumber(shapes2Table(i))
                shapesFromSelect(row, column) = shapes2Table(i)
            Next

            Dim iColumn As Integer = 0
            Dim iRow As Integer = 0

            ' Values map by position: value j of clipboard row i goes to the shape at grid row i,
            ' column j.
            With AddinCore.PTR.GetClipboardData(dataType)
                For Each r As DataRow In .Rows
                    iColumn = 0
                    For Each val As Object In r.ItemArray
                        If Not shapesFromSelect(iRow, iColumn) Is Nothing Then
                            shapesFromSelect(iRow, iColumn).TextFrame.TextRange.Text = val.ToString().Trim()
                        End If
                        iColumn += 1
                    Next
                    iRow += 1
                Next
            End With
        Catch ex As System.Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Import to Shapes from Clipboard Excel format", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the selection's text to the clipboard as tab-separated text. A single selected table
    ''' is read directly. Anything else goes through ConvertSelectedShapesToTable without deleting
    ''' the originals or copying formatting, and that temporary table is deleted in the Finally once
    ''' text was produced. The Finally also runs after the early returns, when tsv is still empty
    ''' and nothing happens there.
    ''' </summary>
    Protected Friend Shared Sub CopyShapesToClipboardAsTSV()
        Dim convertedTable As Shape = Nothing
        Dim tsv As String = ""
        Dim tableCreated As Boolean = False
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Return

            If SelectionExtensions.ShapeCount(AddinCore.Appl.ActiveWindow.Selection) < 1 Then
                CommonBL.MyMsgBox("Please select one or more shapes to Export to clipboard", MsgBoxStyle.Information, "", False, False)
                Return
            End If

            If SelectionExtensions.ShapeCount(AddinCore.Appl.ActiveWindow.Selection) = 1 AndAlso AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).HasTable Then
                convertedTable = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1)
                tableCreated = False
            Else
                convertedTable = ConvertSelectedShapesToTable(False, False)
                tableCreated = True
            End If
            tsv = TableToTSV(convertedTable)
        Catch ex As System.Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            If tsv <> "" Then
                Windows.Forms.Clipboard.SetText(tsv)

                If tableCreated AndAlso Not convertedTable Is Nothing Then convertedTable.Delete()
                If My.Settings.ShowExportToExcelMsg Then CommonBL.MyMsgBox($"Text from selected shapes has been copied to the clipboard.{vbCrLf}{vbCrLf}Paste to Excel or import into PowerPoint tabular text shapes", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Data export complete", My.Settings.ShowExportToExcelMsg, My.Settings.ShowExportToExcelMsg)

                CommonBL.SaveLog("Export Shapes to Clipboard Excel format", LogType.Action, "", False)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Joins cell texts with tabs within a row and CRLF between rows. Cells that IsMergedCell flags
    ''' contribute no text but still get their tab, so the columns stay aligned. Each finished row
    ''' except the last is trimmed at its end, which also drops its trailing tabs. A 2×2 table
    ''' holding a, b, c and an empty cell gives a TAB b CRLF c TAB.
    ''' </summary>
    Private Shared Function TableToTSV(newTable As Shape) As String
        Dim tsv As String = ""
        With newTable.Table
            For row As Integer = 1 To .Rows.Count
                For col As Integer = 1 To .Columns.Count
                    Try 'in case of merged cells in table
                        If Not .IsMergedCell(row, col) Then tsv &= .Cell(row, col).Shape.TextFrame.TextRange.Text
                    Catch ex As System.Exception
                    End Try
                    If col < .Columns.Count Then tsv &= vbTab
                Next
                If row <> .Rows.Count Then tsv = tsv.TrimEnd & vbCrLf
            Next
        End With
        Return tsv
    End Function

    ''' <summary>
    ''' Copies the selection to the clipboard through a temporary table that the Finally always
    ''' deletes. With keepFormat the whole table is copied with its formatting. Without it, a single
    ''' cell copies just its text, a single column is merged into one cell whose text is copied, and
    ''' any wider grid copies the table.
    ''' </summary>
    Protected Friend Shared Sub CopyShapesToClipboard(keepFormat As Boolean)
        Dim convertedTable As Shape = Nothing
        Try


            ' The original shapes are kept; keepFormat decides whether fill, margins and borders
            ' are copied into the cells.
            convertedTable = ConvertSelectedShapesToTable(False, keepFormat)

            If Not convertedTable Is Nothing Then

                If keepFormat Then
                    convertedTable.Copy()
                Else

                    If convertedTable.Table.Rows.Count = 1 AndAlso convertedTable.Table.Columns.Count = 1 Then
                        convertedTable.Table.Cell(1, 1).Shape.TextFrame.TextRange.Copy()
                    ElseIf convertedTable.Table.Rows.Count > 1 AndAlso convertedTable.Table.Columns.Count = 1 Then
                        convertedTable.Table.Cell(1, 1).Merge(convertedTable.Table.Cell(convertedTable.Table.Rows.Count, 1))
                        convertedTable.Table.Cell(1, 1).Shape.TextFrame.TextRange.Copy()
                    Else
                        convertedTable.Copy()
                    End If
                End If

            End If
        Catch ex As System.Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            If Not convertedTable Is Nothing Then convertedTable.Delete()
            CommonBL.SaveLog(If(keepFormat, "Export Shapes Text And Background", "Export Shapes Text Only"), LogType.Action, "", False)
        End Try
    End Sub
End Class
End Namespace
