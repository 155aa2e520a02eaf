Option Compare Text

Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ShapeExtensions

Namespace Features

    Partial Public Module ShapeFunctions

#Region "Group"
        ''' <summary>
        ''' SelectedShapes gives Nothing when the selection is too small, and the command then ends
        ''' without changing anything. The new group is selected, so the user sees one shape instead
        ''' of its former members.
        ''' </summary>
        Public Sub GroupShapes()
            Dim shapes = SelectedShapes(2, "Please select at least two shapes to group")
            If shapes Is Nothing Then Exit Sub
            RangeOf(shapes).Group().Select()
            SaveLog("Group", LogType.Action, "", False)
        End Sub

        ''' <summary>
        ''' Ungroups the selected groups. Each member keeps the group's name in a tag so that
        ''' RegroupShapes can put the group together again.
        ''' </summary>
        Public Sub UngroupShapes()
            Dim shapes = SelectedShapes(1, "Please select a group to ungroup")
            If shapes Is Nothing Then Exit Sub
            ' Selected shapes that are not groups are ignored. They are also left out of the final
            ' selection.
            Dim groups = shapes.Where(Function(s) s.Type = MsoShapeType.msoGroup).ToList()
            If groups.Count = 0 Then
                MyMsgBox("Please select a group to ungroup", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim result As New List(Of Shape)
            For Each grp In groups
                ' The tag must be written before Ungroup runs, because afterwards the group shape
                ' and its name are gone. Each member carries the old group name, which lets
                ' RegroupShapes find every member on the slide and give the rebuilt group the same
                ' name.
                For Each member As Shape In grp.GroupItems
                    member.Tags.Add(TagConstants.MyGroup, grp.Name)
                Next
                ' Ungroup returns the former members as a range. These are collected across all
                ' the selected groups so they can be selected together.
                For Each member As Shape In grp.Ungroup()
                    result.Add(member)
                Next
            Next
            result.SelectAll(True)
            SaveLog("Ungroup", LogType.Action, "", False)
        End Sub

        ''' <summary>Groups again the shapes that were ungrouped from the groups of the selected shapes.</summary>
        Public Sub RegroupShapes()
            Dim shapes = SelectedShapes(1, "Please select a shape from an ungrouped group")
            If shapes Is Nothing Then Exit Sub
            Dim sld = CurrentSlide()
            Dim result As New List(Of Shape)
            ' PowerPoint returns an empty string for a tag a shape does not have, so untagged
            ' shapes drop out here. Each remaining group name is handled once, even if several of
            ' its former members are selected.
            For Each name In shapes.Select(Function(s) s.Tags(TagConstants.MyGroup)).Where(Function(n) n <> "").Distinct().ToList()
                ' The whole current slide is searched, not just the selection, so members the user
                ' did not select are regrouped too. The = comparison is case-insensitive because
                ' of Option Compare Text. Only top-level slide shapes are examined.
                Dim tagged = sld.Shapes.Cast(Of Shape).Where(Function(s) s.Tags(TagConstants.MyGroup) = name).ToList()
                ' A single tagged shape cannot form a group, so it is skipped and keeps its tag.
                If tagged.Count < 2 Then Continue For
                Dim members = RangeOf(tagged)
                ' The tags are removed so a later Regroup does not match these shapes again once
                ' they sit inside the rebuilt group.
                For Each member As Shape In members
                    member.Tags.Delete(TagConstants.MyGroup)
                Next
                Dim grp = members.Group()
                ' Restores the name the group had before it was ungrouped.
                grp.Name = name
                result.Add(grp)
            Next
            If result.Count = 0 Then
                MyMsgBox("No ungrouped group found for the selected shapes", MsgBoxStyle.Information)
                Exit Sub
            End If
            result.SelectAll(True)
            SaveLog("Regroup", LogType.Action, "", False)
        End Sub

        ''' <summary>
        ''' Groups the selected shapes that line up: shapes whose vertical extents overlap make one
        ''' row (or whose horizontal extents overlap, one column). Rows of one shape stay as they are.
        ''' </summary>
        Public Sub GroupRowCol(rows As Boolean)
            Dim shapes = SelectedShapes(2, "Please select at least two shapes")
            If shapes Is Nothing Then Exit Sub
            ' Rows (rows True) are found along the vertical axis. Lead gives a shape's start and
            ' Extent its size along the axis chosen by horizontal.
            Dim horizontal = Not rows
            ' The rotated bounds are computed once per shape, so rotated shapes are placed by
            ' their visible box.
            Dim bounds = shapes.ToDictionary(Function(s) s, Function(s) s.RotatedCoords())
            Dim lines As New List(Of List(Of Shape))
            ' lineEnd is the farthest end reached by any shape in the current line.
            Dim lineEnd As Single = Single.MinValue
            ' This is a sweep in order of start position: a shape joins the current line while it
            ' starts before lineEnd. Example for rows: A (top 0, height 50) sets the end to 50. B
            ' (top 30, height 40) joins, and the end becomes 70. C (top 80) starts a new line. A
            ' shape that starts exactly at lineEnd also starts a new line.
            For Each shp In shapes.OrderBy(Function(s) Lead(bounds(s), horizontal))
                Dim rc = bounds(shp)
                If lines.Count = 0 OrElse Lead(rc, horizontal) >= lineEnd Then lines.Add(New List(Of Shape))
                lines.Last.Add(shp)
                ' When a line has just been opened (Count = 1), the previous line's end is
                ' discarded, so the new end is the new shape's own end.
                lineEnd = Math.Max(If(lines.Last.Count = 1, Single.MinValue, lineEnd), Lead(rc, horizontal) + Extent(rc, horizontal))
            Next
            Dim result As New List(Of Shape)
            For Each line In lines
                ' A line with one shape is not grouped, but the shape is still selected with the
                ' new groups.
                If line.Count = 1 Then
                    result.Add(line(0))
                Else
                    result.Add(RangeOf(line).Group())
                End If
            Next
            result.SelectAll(True)
            SaveLog(If(rows, "Group Rows", "Group Columns"), LogType.Action, "", False)
        End Sub
#End Region

#Region "Slice and multiply"
        ''' <summary>Asks for the rows, columns and gap, offering the last ones used.</summary>
        Private Function AskGrid(title As String) As Boolean
            ' The saved values are offered as the default. If the user cancels, InputBox returns
            ' an empty string, which fails to parse below, so the function returns False.
            Dim answer = InputBox("Rows, columns and gap in points (e.g. 2,3,5):", title,
                                  $"{My.Settings.SliceRows},{My.Settings.SliceColumns},{My.Settings.SliceGap}")
            Dim parts = answer.Split(","c)
            Dim values As New List(Of Integer)
            For Each part In parts
                Dim value As Integer
                ' Any part that is not a whole number, or is negative (the gap included), rejects
                ' the whole answer before any setting is changed.
                If Not Integer.TryParse(part.Trim, value) OrElse value < 0 Then Return False
                values.Add(value)
            Next
            ' Two or three numbers are required, with rows and columns of at least 1 and at least
            ' two cells; 1,1 is rejected. With "2,3" the gap is omitted and the saved gap is kept.
            If values.Count < 2 OrElse values.Count > 3 OrElse values(0) < 1 OrElse values(1) < 1 OrElse values(0) * values(1) < 2 Then Return False
            My.Settings.SliceRows = values(0)
            My.Settings.SliceColumns = values(1)
            If values.Count = 3 Then My.Settings.SliceGap = values(2)
            ' The values are saved so the next Slice or Multiply offers them again.
            SaveMySettings(False)
            Return True
        End Function

        ''' <summary>Cuts the shape into a grid of smaller copies that fill its area.</summary>
        Public Sub Slice()
            Dim shapes = SelectedShapes(1, "Please select a shape to slice")
            If shapes Is Nothing OrElse Not AskGrid("Slice shape") Then Exit Sub
            Dim shp = shapes(0)
            Dim gap As Single = My.Settings.SliceGap
            ' Column width is chosen so that n cells plus n−1 gaps exactly fill the shape. For
            ' example, width 300, 3 columns and gap 5 give (300 − 10) / 3 ≈ 96.67.
            Dim cellWidth = (shp.Width - gap * (My.Settings.SliceColumns - 1)) / My.Settings.SliceColumns
            Dim cellHeight = (shp.Height - gap * (My.Settings.SliceRows - 1)) / My.Settings.SliceRows
            ' The gaps alone would be as wide or tall as the shape, which would leave cells of
            ' zero or negative size.
            If cellWidth <= 0 OrElse cellHeight <= 0 Then
                MyMsgBox("The gap is too large to slice this shape", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The original shape becomes the first cell and is resized, so the pieces together
            ' cover its old area.
            PlaceGrid(shp, cellWidth, cellHeight, gap, True)
            SaveLog("Slice", LogType.Action, "", False)
        End Sub

        ''' <summary>Copies the shape into a grid of rows and columns to its right and below it.</summary>
        Public Sub Multiply()
            Dim shapes = SelectedShapes(1, "Please select a shape to multiply")
            If shapes Is Nothing OrElse Not AskGrid("Multiply shape") Then Exit Sub
            Dim shp = shapes(0)
            ' Each cell is the shape's own size and no resizing is done, so the copies step right
            ' and down by width + gap.
            PlaceGrid(shp, shp.Width, shp.Height, My.Settings.SliceGap, False)
            SaveLog("Multiply", LogType.Action, "", False)
        End Sub

        Private Sub PlaceGrid(shp As Shape, cellWidth As Single, cellHeight As Single, gap As Single, resize As Boolean)
            ' The start position is captured first, because the original shape is itself moved and
            ' resized as the first piece.
            Dim left = shp.Left, top = shp.Top
            Dim result As New List(Of Shape)
            For r As Integer = 0 To My.Settings.SliceRows - 1
                For c As Integer = 0 To My.Settings.SliceColumns - 1
                    ' The first cell reuses the original shape; every other cell is a duplicate of
                    ' it. Duplicate returns a range, and (1) takes its single shape.
                    Dim piece = If(result.Count = 0, shp, shp.Duplicate()(1))
                    If resize Then
                        ' The aspect lock is released so width and height can be set
                        ' independently.
                        piece.LockAspectRatio = MsoTriState.msoFalse
                        piece.Width = cellWidth
                        piece.Height = cellHeight
                    End If
                    ' Column c is placed at left + c × (cellWidth + gap). For example, with cells
                    ' of 96.67 and gap 5, column 2 starts 203.33 points from the original left.
                    piece.Left = left + c * (cellWidth + gap)
                    piece.Top = top + r * (cellHeight + gap)
                    result.Add(piece)
                Next
            Next
            result.SelectAll(True)
        End Sub
#End Region

#Region "Select similar shapes"
        ''' <summary>
        ''' The selected shape (the last one when several are) and the shapes on the slide that
        ''' match it; with Ctrl held, the current selection is kept and the matches added.
        ''' </summary>
        Private Sub SelectMatching(matches As Func(Of Shape, Shape, Boolean))
            Dim shapes = SelectedShapes(1, "Please select a shape to match")
            If shapes Is Nothing Then Exit Sub
            ' The last selected shape is the reference all others are compared with.
            Dim ref = shapes.Last
            ' With Ctrl held, matches are appended to the existing selection list itself.
            ' Otherwise the list starts with the reference shape alone.
            Dim result = If(Hotkeys.IsControlKeyDown(), shapes, New List(Of Shape) From {ref})
            For Each shp As Shape In CurrentSlide().Shapes
                ' The Id check skips shapes already in the list, including the reference, so no
                ' shape is added twice.
                If Not result.Any(Function(s) s.Id = shp.Id) AndAlso matches(ref, shp) Then result.Add(shp)
            Next
            result.SelectAll(True)
        End Sub

        Public Sub SelectSameColourShapes()
            ' Equals compares the values themselves. Because an unfilled shape gives −1, unfilled
            ' shapes match each other.
            SelectMatching(Function(ref, shp) Equals(AttributeValue(ref, ShapeAttributeTypes.FillColor), AttributeValue(shp, ShapeAttributeTypes.FillColor)))
        End Sub

        Public Sub SelectSameSizeShapes()
            SelectMatching(Function(ref, shp) New RectangleSingle(ref).SameSize(shp))
        End Sub

        ''' <summary>
        ''' Opens the attribute dialog for the selected shape (the last of several); with Ctrl held,
        ''' the current selection is kept and the matches added.
        ''' </summary>
        Public Sub SelectSameAttributesPopup()
            Dim shapes = SelectedShapes(1, "Please select a shape to match")
            If shapes Is Nothing Then Exit Sub
            ' The starting shapes travel to the dialog in its Tag; selectSameAttributes reads them
            ' back from there.
            Using frm As New ShapeAttributesSelector With {.Tag = If(Hotkeys.IsControlKeyDown(), shapes, New List(Of Shape) From {shapes.Last})}
                frm.ShowDialog()
            End Using
        End Sub

        ''' <summary>
        ''' Selects the shapes the dialog was opened with and every shape on their slide that matches
        ''' the last of them in all the given attributes.
        ''' </summary>
        Public Sub selectSameAttributes(form As Form, attributes As List(Of ShapeAttributeTypes))
            ' If the Tag holds no shape list, nothing is selected.
            Dim start = TryCast(form.Tag, List(Of Shape))
            If start Is Nothing Then Exit Sub
            Dim ref = start.Last
            ' A new list is built so the list stored in the form's Tag is not changed.
            Dim result As New List(Of Shape)(start)
            For Each shp As Shape In CurrentSlide().Shapes
                ' With no attributes chosen, All would be true for every shape and select the
                ' whole slide; the Count check prevents that.
                If Not result.Any(Function(s) s.Id = shp.Id) AndAlso attributes.Count > 0 AndAlso
                    attributes.All(Function(a) Equals(AttributeValue(ref, a), AttributeValue(shp, a))) Then result.Add(shp)
            Next
            result.SelectAll(True)
        End Sub

        ''' <summary>The value of one attribute of a shape, Nothing where the shape has none.</summary>
        Private Function AttributeValue(shp As Shape, attribute As ShapeAttributeTypes) As Object
            Try
                Select Case attribute
                    ' Sizes are rounded to 0.1 pt so tiny differences still match. For example,
                    ' 100.04 and 99.96 both become 100.0.
                    Case ShapeAttributeTypes.Height : Return Math.Round(shp.Height, 1)
                    Case ShapeAttributeTypes.Width : Return Math.Round(shp.Width, 1)
                    ' Type and AutoShape type are combined, so a rectangle and a rounded rectangle
                    ' count as different shapes.
                    Case ShapeAttributeTypes.Shape : Return $"{shp.Type}/{shp.AutoShapeType}"
                    ' −1 stands for a hidden line. It cannot equal an RGB value, which is never
                    ' negative.
                    Case ShapeAttributeTypes.LineColor : Return If(shp.Line.Visible = MsoTriState.msoTrue, shp.Line.ForeColor.RGB, -1)
                    Case ShapeAttributeTypes.FillColor : Return If(shp.Fill.Visible = MsoTriState.msoTrue, shp.Fill.ForeColor.RGB, -1)
                    Case ShapeAttributeTypes.Shadow : Return shp.Shadow.Visible
                    Case ShapeAttributeTypes.TextAlignVertical : Return shp.TextFrame.VerticalAnchor
                End Select
                ' The cases below need text. A shape without a text frame gives Nothing, and
                ' because Equals(Nothing, Nothing) is True, such shapes match each other on these
                ' attributes.
                If shp.HasTextFrame <> MsoTriState.msoTrue Then Return Nothing
                With shp.TextFrame.TextRange
                    Select Case attribute
                        Case ShapeAttributeTypes.Font : Return .Font.Name
                        Case ShapeAttributeTypes.FontSize : Return .Font.Size
                        Case ShapeAttributeTypes.FontColor : Return .Font.Color.RGB
                        Case ShapeAttributeTypes.Boldness : Return .Font.Bold
                        Case ShapeAttributeTypes.Italics : Return .Font.Italic
                        Case ShapeAttributeTypes.TextAlignHorizontal : Return .ParagraphFormat.Alignment
                    End Select
                End With
            Catch ex As Exception
            End Try
            ' This is reached for attributes not handled above and whenever reading a property
            ' threw, since any exception is swallowed.
            Return Nothing
        End Function
#End Region

#Region "Align over table"
        ''' <summary>Places each selected shape over the whole table cell it lies on.</summary>
        Public Sub AlignShapesToTable()
            ' −1 is outside the named enum values, so neither Select Case in PlaceOverTable
            ' matches, and only the fitting moves the shape. Fitting both column and row makes the
            ' shape fill the cell. Cell margins are used when the AlignToShape setting equals
            ' AlignOverTableCellMargins.
            PlaceOverTable(CType(-1, MsoVerticalAnchor), CType(-1, HorizontalAlignment), My.Settings.AlignToShape = AlignOverTableCellMargins, True, True)
        End Sub

        ''' <summary>Sets each selected shape's left and width to the table column it lies on.</summary>
        Public Sub AlignShapesToTableColumn()
            PlaceOverTable(CType(-1, MsoVerticalAnchor), CType(-1, HorizontalAlignment), My.Settings.AlignToShape = AlignOverTableCellMargins, True, False)
        End Sub

        ''' <summary>Sets each selected shape's top and height to the table row it lies on.</summary>
        Public Sub AlignShapesToTableRow()
            PlaceOverTable(CType(-1, MsoVerticalAnchor), CType(-1, HorizontalAlignment), My.Settings.AlignToShape = AlignOverTableCellMargins, False, True)
        End Sub

        ''' <summary>
        ''' Aligns each selected shape inside the table cell it lies on, on one axis (-1 leaves the
        ''' other), against the cell borders (margin 0) or the cell's text margins (margin 1).
        ''' </summary>
        Public Sub AlignShapesToTable(vertical As MsoVerticalAnchor, horizontal As HorizontalAlignment, margin As Integer)
            ' A margin of 1 uses the text margins, and any other value the borders. No fitting is
            ' done; the shape only moves.
            PlaceOverTable(vertical, horizontal, margin = 1, False, False)
        End Sub

        Private Sub PlaceOverTable(vertical As MsoVerticalAnchor, horizontal As HorizontalAlignment, useMargins As Boolean, fitColumn As Boolean, fitRow As Boolean)
            Dim shapes = SelectedShapes(2, "Please select a table and the shapes to place over it")
            If shapes Is Nothing Then Exit Sub
            ' The first table in the selection provides the grid. Any other selected table is
            ' treated as a shape to place.
            Dim tableShape = shapes.FirstOrDefault(Function(s) s.HasTable = MsoTriState.msoTrue)
            If tableShape Is Nothing Then
                MyMsgBox("Please select a table and the shapes to place over it", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim tbl = tableShape.Table
            ' n columns give n + 1 edges, running from the table's left through the running sum of
            ' widths. For example, left 100 with widths 50 and 80 gives [100, 150, 230]. Rows work
            ' the same way from the top.
            Dim lefts As New List(Of Single), tops As New List(Of Single)
            Dim position = tableShape.Left
            For c As Integer = 1 To tbl.Columns.Count
                lefts.Add(position) : position += tbl.Columns(c).Width
            Next
            lefts.Add(position)
            position = tableShape.Top
            For r As Integer = 1 To tbl.Rows.Count
                tops.Add(position) : position += tbl.Rows(r).Height
            Next
            tops.Add(position)
            ' The table is excluded by Id, so it is never moved.
            For Each shp In shapes.Where(Function(s) s.Id <> tableShape.Id)
                ' The cell is chosen by the centre of the shape's unrotated box.
                Dim col = CellIndex(lefts, shp.Left + shp.Width / 2)
                Dim row = CellIndex(tops, shp.Top + shp.Height / 2)
                ' Column col (1-based) spans edges col − 1 to col of the zero-based edge list.
                Dim cell As New RectangleSingle(lefts(col - 1), tops(row - 1), lefts(col) - lefts(col - 1), tops(row) - tops(row - 1))
                If useMargins Then
                    ' Cell takes 1-based row and column. The text margins shrink the target
                    ' rectangle on all four sides.
                    With tbl.Cell(row, col).Shape.TextFrame
                        cell = New RectangleSingle(cell.Left + .MarginLeft, cell.Top + .MarginTop, cell.Width - .MarginLeft - .MarginRight, cell.Height - .MarginTop - .MarginBottom)
                    End With
                End If
                ' The aspect lock is released first, so setting the width does not also change the
                ' height.
                If fitColumn OrElse fitRow Then shp.LockAspectRatio = MsoTriState.msoFalse
                ' In a single-line If, every statement after Then is conditional, so both the
                ' position and the size depend on the flag.
                If fitColumn Then shp.Left = cell.Left : shp.Width = cell.Width
                If fitRow Then shp.Top = cell.Top : shp.Height = cell.Height
                ' Fitting runs before alignment, so alignment uses the shape's fitted size. The −1
                ' value matches no case and leaves that axis alone.
                Select Case vertical
                    Case MsoVerticalAnchor.msoAnchorTop : shp.Top = cell.Top
                    Case MsoVerticalAnchor.msoAnchorMiddle : shp.Top = cell.Top + (cell.Height - shp.Height) / 2
                    Case MsoVerticalAnchor.msoAnchorBottom : shp.Top = cell.Bottom - shp.Height
                End Select
                Select Case horizontal
                    Case HorizontalAlignment.Left : shp.Left = cell.Left
                    Case HorizontalAlignment.Center : shp.Left = cell.Left + (cell.Width - shp.Width) / 2
                    Case HorizontalAlignment.Right : shp.Left = cell.Right - shp.Width
                End Select
            Next
            SaveLog("Align Shapes To Table", LogType.Action, "", False)
        End Sub

        ''' <summary>The 1-based column (or row) whose span holds the point, the nearest end one outside.</summary>
        Private Function CellIndex(edges As List(Of Single), point As Single) As Integer
            ' Only interior edges are tested, since edges(0) is the table's start. With edges
            ' [100, 150, 230], a point at 120 gives 1 and a point at 160 gives 2. A point left of
            ' the table gives 1.
            For i As Integer = 1 To edges.Count - 2
                If point < edges(i) Then Return i
            Next
            ' A point past the last interior edge, including one beyond the table, falls in the
            ' last column or row.
            Return edges.Count - 1
        End Function
#End Region

#Region "Lines and adjustments"
        ''' <summary>Makes the selected lines exactly horizontal (or vertical) through their middle.</summary>
        Public Sub StraightenLines(horizontal As Boolean)
            Dim shapes = SelectedShapes(1, "Please select the lines to straighten")
            If shapes Is Nothing Then Exit Sub
            ' Shapes that are not lines are ignored.
            Dim lines = shapes.Where(Function(s) s.IsLine()).ToList()
            If lines.Count = 0 Then
                MyMsgBox("Please select the lines to straighten", MsgBoxStyle.Information)
                Exit Sub
            End If
            For Each line In lines
                If horizontal Then
                    ' The line collapses to zero height and is then moved so it runs through the
                    ' old middle. For example, top 100 and height 40 give a horizontal line at y =
                    ' 120 with its width unchanged.
                    Dim middle = line.Top + line.Height / 2
                    line.Height = 0
                    line.Top = middle
                Else
                    Dim middle = line.Left + line.Width / 2
                    line.Width = 0
                    line.Left = middle
                End If
            Next
            SaveLog("Straighten Lines", LogType.Action, "", False)
        End Sub

        ''' <summary>
        ''' Sets the first adjustment (the angle of a chevron or arrow, the corner of a rounded
        ''' rectangle) of the selected shapes to a length in points the user types.
        ''' </summary>
        Public Sub AdjustByNumber()
            Dim shapes = SelectedShapes(1, "Please select the shapes to adjust")
            If shapes Is Nothing Then Exit Sub
            ' Shapes without adjustment handles are skipped, so a mixed selection can still be
            ' adjusted.
            Dim adjustable = shapes.Where(Function(s) s.Adjustments.Count > 0).ToList()
            If adjustable.Count = 0 Then
                MyMsgBox("The selected shapes have no angles or corners to set", MsgBoxStyle.Information)
                Exit Sub
            End If
            ' The default offered is the first adjustable shape's current length, rounded to 0.1
            ' pt.
            Dim answer = InputBox("Size of the angle or corner in points:", "Set angles and corners", Math.Round(adjustable(0).AdjustmentLength(), 1).ToString)
            Dim length As Single
            ' A cancelled or non-numeric answer, or a negative one, ends the command without
            ' changing anything.
            If Not Single.TryParse(answer, length) OrElse length < 0 Then Exit Sub
            For Each shp In adjustable
                ' The adjustment value is a fraction of the shorter side, so points are divided by
                ' it. For example, 10 pt on a 200 × 50 shape gives 10 / 50 = 0.2.
                shp.Adjustments(1) = length / Math.Min(shp.Height, shp.Width)
            Next
            SaveLog("Set Angles Corners", LogType.Action, "", False)
        End Sub
#End Region

#Region "Mini slides"
        Private Const PastePng As Integer = 6 ' PpPasteDataType.ppPastePNG
        ''' <summary>
        ''' Pastes the slides on the clipboard as pictures, tiled over the no-fly zone (or the
        ''' slide), or cascaded with Ctrl. With a shape selected, the pictures take its place
        ''' (Ctrl: without asking).
        ''' </summary>
        Public Sub CreateMiniSlide()
            ' Ctrl is read once at the start, so the key state at that moment decides both the
            ' prompt and the layout.
            Dim ctrl = Hotkeys.IsControlKeyDown()
            Dim sld = CurrentSlide()
            Dim area = SlideArea(NoFlyZone.Enabled())
            Dim replaced As Shape = Nothing
            Dim sel = AddinCore.Appl.ActiveWindow.Selection
            ' Only a shape selection gives a target. The first shape of the range is the one
            ' replaced.
            If sel.Type = PpSelectionType.ppSelectionShapes Then
                replaced = sel.ShapeRange(1)
                ' Answering No ends the command before anything is pasted.
                If Not ctrl AndAlso MyMsgBox("Replace the selected shape with the mini slide(s)?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
                area = New RectangleSingle(replaced)
            End If
            Dim pictures As New List(Of Shape)
            Try
                ' The shapes collection is held as Object, so PasteSpecial is called late-bound
                ' with the integer data type.
                Dim shapesObj As Object = sld.Shapes
                For Each pic As Shape In shapesObj.PasteSpecial(PastePng)
                    pictures.Add(pic)
                Next
            Catch ex As Exception
                SaveLog("ERROR", LogType.ShapeTools, ex.ToString, False)
            End Try
            If pictures.Count = 0 Then
                MyMsgBox("Please first copy the slides to show as mini slides", MsgBoxStyle.Information)
                Exit Sub
            End If
            Dim count = pictures.Count
            ' The grid is kept nearly square. For example, 5 pictures give ceil(√5) = 3 columns
            ' and ceil(5/3) = 2 rows. When a shape is replaced, Ctrl only skips the prompt and the
            ' pictures are still tiled.
            Dim columns = If(ctrl AndAlso replaced Is Nothing, 1, CInt(Math.Ceiling(Math.Sqrt(count))))
            Dim rows = If(ctrl AndAlso replaced Is Nothing, 1, CInt(Math.Ceiling(count / columns)))
            Dim gap As Single = My.Settings.SliceGap
            For i As Integer = 0 To count - 1
                Dim pic = pictures(i)
                ' With the aspect ratio locked, setting the width below also scales the height.
                pic.LockAspectRatio = MsoTriState.msoTrue
                If ctrl AndAlso replaced Is Nothing Then
                    ' Cascade: each picture a step down and right of the one before.
                    Dim offset = 20 * (count - 1)
                    ' Each picture is made as large as fits in the area minus the cascade spread.
                    ' For example, a 600 × 400 area with offset 60 and a 16:9 picture gives
                    ' min(540, 340 × 16/9 ≈ 604) = 540.
                    pic.Width = Math.Min(area.Width - offset, (area.Height - offset) * pic.Width / pic.Height)
                    pic.Left = area.Left + 20 * i
                    pic.Top = area.Top + 20 * i
                Else
                    Dim cellWidth = (area.Width - gap * (columns - 1)) / columns
                    Dim cellHeight = (area.Height - gap * (rows - 1)) / rows
                    ' The picture is fitted inside its cell without distortion, then centred in it
                    ' on both axes.
                    pic.Width = Math.Min(cellWidth, cellHeight * pic.Width / pic.Height)
                    ' Pictures fill the grid row by row. For example, i = 4 with 3 columns lands
                    ' in column 4 Mod 3 = 1, row 4 \ 3 = 1.
                    pic.Left = area.Left + (i Mod columns) * (cellWidth + gap) + (cellWidth - pic.Width) / 2
                    pic.Top = area.Top + (i \ columns) * (cellHeight + gap) + (cellHeight - pic.Height) / 2
                End If
            Next
            ' The replaced shape is removed only after the pictures have been pasted and placed,
            ' so a failed paste leaves it on the slide.
            If replaced IsNot Nothing Then replaced.Delete()
            pictures.SelectAll(True)
            SaveLog("Create Mini Slide", LogType.Action, "", False)
        End Sub
#End Region

    End Module

End Namespace
