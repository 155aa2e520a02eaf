' Stand-in for PowerPoint's tables behind NetOffice 1.7.3 PowerPointApi.Table/Rows/Columns/Row/Column/Cell/
' CellRange: a grid of cells, each with a text shape and four borders; rows have heights, columns widths.
' A row is at least as high as its cells' text needs (lines wrapped at the column width, a character half the
' font size wide), as PowerPoint grows rows to fit.
' Merging keeps the cells and records which cell they are merged into (the text goes to the first one).
' A cell's shape has the cell's (or its merged block's) rectangle; Cell.Select puts the cursor in the cell.
' With the table selected as a shape, every cell is selected.

Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    Partial Public Class Table
        ''' <summary>Grid(row)(column), 0-based.</summary>
        Friend ReadOnly Grid As New List(Of List(Of Cell))

        Friend Sub Build(numRows As Integer, numCols As Integer, colWidth As Single, rowHeight As Single)
            For c = 1 To numCols
                Columns.AddColumn(colWidth, c - 1, False)
            Next
            For r = 1 To numRows
                Rows.AddRow(rowHeight, r - 1)
            Next
        End Sub

        Friend Function NewCell() As Cell
            Dim c = NewChild(Of Cell)()
            Dim s = c.Shape
            s.Type = MsoShapeType.msoAutoShape
            s.HasTextFrame = MsoTriState.msoTrue
            s.Fill.Visible = MsoTriState.msoTrue
            s.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
            s.TextStore.EndFormat.Color.ThemeColor = MsoThemeColorIndex.msoThemeColorText1
            For Each b In {PpBorderType.ppBorderTop, PpBorderType.ppBorderLeft, PpBorderType.ppBorderBottom, PpBorderType.ppBorderRight}
                c.Borders(b).Visible = MsoTriState.msoTrue
                c.Borders(b).Weight = 1
                c.Borders(b).ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
            Next
            Return c
        End Function

        Public Function Cell(row As Integer, column As Integer) As Cell
            If row < 1 OrElse row > Grid.Count OrElse column < 1 OrElse column > Grid(0).Count Then
                Throw New COMException("Table.Cell : The specified value is out of range.")
            End If
            Return Grid(row - 1)(column - 1)
        End Function

        Public Sub ApplyStyle(styleID As Object, saveFormatting As Object)
            Style.Id = CStr(styleID)
        End Sub

        Public Sub ApplyStyle(styleID As Object)
            ApplyStyle(styleID, False)
        End Sub

        Friend Function CloneFor(shp As Shape) As Table
            Dim t As New Table With {.ParentObject = shp}
            t.FirstRow = FirstRow : t.LastRow = LastRow : t.FirstCol = FirstCol : t.LastCol = LastCol
            t.HorizBanding = HorizBanding : t.VertBanding = VertBanding : t.Style.Id = Style.Id
            For Each c As Column In Columns.InnerList
                t.Columns.AddColumn(c.Width, t.Columns.Count, False)
            Next
            For Each r As Row In Rows.InnerList
                t.Rows.AddRow(r.Height, t.Rows.Count)
            Next
            For r = 0 To Grid.Count - 1
                For c = 0 To Grid(r).Count - 1
                    t.Grid(r)(c).CopyFrom(Grid(r)(c))
                Next
            Next
            Return t
        End Function
    End Class

    Partial Public Class Rows
        Private ReadOnly Property Table As Table
            Get
                Return DirectCast(ParentObject, Table)
            End Get
        End Property

        Friend Function AddRow(height As Single, at As Integer) As Row
            Dim r = NewChild(Of Row)()
            r.Height = height
            InnerList.Insert(at, r)
            Dim cells As New List(Of Cell)
            For c = 1 To Table.Columns.Count
                cells.Add(Table.NewCell())
            Next
            Table.Grid.Insert(at, cells)
            Return r
        End Function

        ''' <summary>A new row before beforeRow (at the end when not given), as high as its neighbour.</summary>
        Public Function Add(beforeRow As Object) As Row
            Dim at = If(beforeRow Is Nothing OrElse CInt(beforeRow) < 1, InnerList.Count, CInt(beforeRow) - 1)
            Dim like_ = If(InnerList.Count = 0, Nothing, DirectCast(InnerList(Math.Min(at, InnerList.Count - 1)), Row))
            Dim r = AddRow(If(like_ Is Nothing, 40, like_.Height), at)
            If like_ IsNot Nothing Then
                Dim src = Table.Grid(InnerList.IndexOf(like_))
                For c = 0 To src.Count - 1
                    Table.Grid(at)(c).CopyFormatFrom(src(c))
                Next
            End If
            Return r
        End Function

        Public Function Add() As Row
            Return Add(Nothing)
        End Function
    End Class

    Partial Public Class Columns
        Private ReadOnly Property Table As Table
            Get
                Return DirectCast(ParentObject, Table)
            End Get
        End Property

        Friend Function AddColumn(width As Single, at As Integer, withCells As Boolean) As Column
            Dim c = NewChild(Of Column)()
            c.Width = width
            InnerList.Insert(at, c)
            For Each row In Table.Grid
                row.Insert(at, Table.NewCell())
            Next
            Return c
        End Function

        ''' <summary>A new column before beforeColumn (at the end when not given), as wide as its neighbour.</summary>
        Public Function Add(beforeColumn As Object) As Column
            Dim at = If(beforeColumn Is Nothing OrElse CInt(beforeColumn) < 1, InnerList.Count, CInt(beforeColumn) - 1)
            Dim like_ = If(InnerList.Count = 0, Nothing, DirectCast(InnerList(Math.Min(at, InnerList.Count - 1)), Column))
            Dim likeIdx = If(like_ Is Nothing, -1, InnerList.IndexOf(like_))
            Dim col = AddColumn(If(like_ Is Nothing, 100, like_.Width), at, True)
            If likeIdx >= 0 Then
                If likeIdx >= at Then likeIdx += 1
                For Each row In Table.Grid
                    row(at).CopyFormatFrom(row(likeIdx))
                Next
            End If
            Return col
        End Function

        Public Function Add() As Column
            Return Add(Nothing)
        End Function
    End Class

    Partial Public Class Row
        Private _height As Single

        ''' <summary>The height set, grown to what its cells' text needs as PowerPoint does (0 shrinks the row to its text).</summary>
        Public Property Height As Single
            Get
                Return Math.Max(_height, Cells.InnerList.Cast(Of Cell)().Select(Function(c) c.TextHeight()).DefaultIfEmpty(0).Max())
            End Get
            Set(value As Single)
                _height = value
            End Set
        End Property

        Public ReadOnly Property Cells As CellRange
            Get
                Dim t = DirectCast(ParentObject.ParentObject, Table)
                Dim r = New CellRange With {.ParentObject = Me}
                r.InnerList.AddRange(t.Grid(DirectCast(ParentObject, Rows).InnerList.IndexOf(Me)))
                Return r
            End Get
        End Property

        Public Sub Delete()
            Dim rows = DirectCast(ParentObject, Rows)
            Dim t = DirectCast(rows.ParentObject, Table)
            Dim i = rows.InnerList.IndexOf(Me)
            rows.InnerList.RemoveAt(i)
            t.Grid.RemoveAt(i)
        End Sub
    End Class

    Partial Public Class Column
        Public ReadOnly Property Cells As CellRange
            Get
                Dim t = DirectCast(ParentObject.ParentObject, Table)
                Dim i = DirectCast(ParentObject, Columns).InnerList.IndexOf(Me)
                Dim r = New CellRange With {.ParentObject = Me}
                r.InnerList.AddRange(t.Grid.Select(Function(row) row(i)))
                Return r
            End Get
        End Property

        Public Sub Delete()
            Dim cols = DirectCast(ParentObject, Columns)
            Dim t = DirectCast(cols.ParentObject, Table)
            Dim i = cols.InnerList.IndexOf(Me)
            cols.InnerList.RemoveAt(i)
            For Each row In t.Grid
                row.RemoveAt(i)
            Next
        End Sub
    End Class

    Partial Public Class CellRange
        ''' <summary>The borders of all the range's cells at once: a border setting made here is made on each cell.</summary>
        Public ReadOnly Property Borders As RangeBorders
            Get
                Return New RangeBorders With {.Cells = InnerList.Cast(Of Cell)().ToList()}
            End Get
        End Property
    End Class

    Public Class RangeBorders
        Friend Cells As List(Of Cell)

        Default Public ReadOnly Property Item(borderType As PpBorderType) As RangeBorder
            Get
                Return New RangeBorder With {.Lines = Cells.Select(Function(c) c.Borders(borderType)).ToList()}
            End Get
        End Property
    End Class

    ''' <summary>One border of each cell of a range: reads the first, sets them all.</summary>
    Public Class RangeBorder
        Friend Lines As List(Of LineFormat)

        Public Property Visible As MsoTriState
            Get
                Return Lines(0).Visible
            End Get
            Set(value As MsoTriState)
                Lines.ForEach(Sub(l) l.Visible = value)
            End Set
        End Property

        Public Property Weight As Single
            Get
                Return Lines(0).Weight
            End Get
            Set(value As Single)
                Lines.ForEach(Sub(l) l.Weight = value)
            End Set
        End Property

        Public Property Transparency As Single
            Get
                Return Lines(0).Transparency
            End Get
            Set(value As Single)
                Lines.ForEach(Sub(l) l.Transparency = value)
            End Set
        End Property
    End Class

    Partial Public Class Cell
        ''' <summary>The cell this one is merged into (Nothing when not merged).</summary>
        Friend MergedInto As Cell

        Private ReadOnly Property Table As Table
            Get
                Return DirectCast(ParentObject, Table)
            End Get
        End Property

        Private Function Position() As Integer()
            For r = 0 To Table.Grid.Count - 1
                Dim c = Table.Grid(r).IndexOf(Me)
                If c >= 0 Then Return {r, c}
            Next
            Return {-1, -1}
        End Function

        Friend Sub CopyFormatFrom(o As Cell)
            Shape.Fill.CopyFrom(o.Shape.Fill)
            Shape.TextStore.EndFormat = o.Shape.TextStore.EndFormat.Clone()
            For Each b In {PpBorderType.ppBorderTop, PpBorderType.ppBorderLeft, PpBorderType.ppBorderBottom, PpBorderType.ppBorderRight}
                Borders(b).CopyFrom(o.Borders(b))
            Next
        End Sub

        Friend Sub CopyFrom(o As Cell)
            CopyFormatFrom(o)
            Dim src = o.Shape.TextStore.Clone()
            Dim dst = Shape.TextStore
            dst.Text = src.Text
            dst.Formats.Clear() : dst.Formats.AddRange(src.Formats)
            dst.Paras.Clear() : dst.Paras.AddRange(src.Paras)
        End Sub

        ''' <summary>Merges the rectangle from this cell to mergeTo: their text goes into the top-left cell.</summary>
        Public Sub Merge(mergeTo As Cell)
            Dim a = Position(), b = mergeTo.Position()
            Dim first = Table.Grid(Math.Min(a(0), b(0)))(Math.Min(a(1), b(1)))
            For r = Math.Min(a(0), b(0)) To Math.Max(a(0), b(0))
                For c = Math.Min(a(1), b(1)) To Math.Max(a(1), b(1))
                    Dim cell = Table.Grid(r)(c)
                    If cell Is first Then Continue For
                    Dim t = cell.Shape.TextFrame.TextRange.Text
                    If t <> "" Then
                        Dim tr = first.Shape.TextFrame.TextRange
                        tr.InsertAfter(If(tr.Length > 0, vbCr, "") & t)
                        cell.Shape.TextFrame.TextRange.Text = ""
                    End If
                    cell.MergedInto = first
                Next
            Next
        End Sub

        ''' <summary>Undoes a merge of this cell; on a plain cell, adds the extra rows and columns after it.</summary>
        Public Sub Split(numRows As Integer, numColumns As Integer)
            Dim merged = Table.Grid.SelectMany(Function(row) row).Where(Function(c) c.MergedInto Is Me).ToList()
            If merged.Count > 0 Then
                For Each c In merged
                    c.MergedInto = Nothing
                Next
                Return
            End If
            ' As in PowerPoint, the new column (row) is split only here: in the other rows (columns) the new
            ' cell is merged into its neighbour, so splitting that neighbour next undoes the merge.
            Dim p = Position()
            Dim cols = Table.Columns.InnerList, rows = Table.Rows.InnerList
            Dim colW = DirectCast(cols(p(1)), Column).Width / numColumns, rowH = DirectCast(rows(p(0)), Row).Height / numRows
            For i = 2 To numColumns
                Table.Columns.Add(p(1) + 2)
                For r = 0 To Table.Grid.Count - 1
                    If r <> p(0) Then Table.Grid(r)(p(1) + 1).MergedInto = If(Table.Grid(r)(p(1)).MergedInto, Table.Grid(r)(p(1)))
                Next
            Next
            For i = 2 To numRows
                Table.Rows.Add(p(0) + 2)
                For c = 0 To Table.Grid(0).Count - 1
                    If c <> p(1) Then Table.Grid(p(0) + 1)(c).MergedInto = If(Table.Grid(p(0))(c).MergedInto, Table.Grid(p(0))(c))
                Next
            Next
            For i = 0 To numColumns - 1
                DirectCast(cols(p(1) + i), Column).Width = colW
            Next
            For i = 0 To numRows - 1
                DirectCast(rows(p(0) + i), Row).Height = rowH
            Next
        End Sub

        ''' <summary>True while the cursor is in this cell (the window's selection is this cell's text) or the table is selected as a shape.</summary>
        Public ReadOnly Property Selected As Boolean
            Get
                Dim shp = FindParent(Of Shape)()
                Dim w = If(shp Is Nothing, Nothing, shp.Window())
                If w IsNot Nothing AndAlso w.Selection.Type = PpSelectionType.ppSelectionShapes Then Return w.Selection.ShapeRange.Contains(shp)
                If w Is Nothing OrElse w.Selection.Type <> PpSelectionType.ppSelectionText Then Return False
                Return w.Selection.TextRange.FindParent(Of Cell)() Is Me
            End Get
        End Property

        ''' <summary>Puts the cursor in the cell: the selection becomes the cell's text in the table's shape.</summary>
        Public Sub [Select]()
            Dim shp = FindParent(Of Shape)()
            Dim w = If(shp Is Nothing, Nothing, shp.Window())
            If w IsNot Nothing Then w.Selection.SetText(Shape.TextFrame.TextRange, shp)
        End Sub

        ''' <summary>The height the cell's text needs: its lines (wrapped at the cell's width, a character half the font size wide) times
        ''' the font size and line spacing, plus the top and bottom margins.</summary>
        Friend Function TextHeight() As Single
            If MergedInto IsNot Nothing Then Return 0
            Dim pos = Position()
            Dim row = Table.Grid(pos(0))
            Dim width = Enumerable.Range(0, row.Count).Where(Function(c) row(c) Is Me OrElse row(c).MergedInto Is Me).Sum(Function(c) DirectCast(Table.Columns.InnerList(c), Column).Width)
            Dim tf = Shape.TextFrame, store = Shape.TextStore
            Dim avail = Math.Max(1, width - tf.MarginLeft - tf.MarginRight)
            Dim h = tf.MarginTop + tf.MarginBottom
            For Each ln In store.Units(TextUnit.Line, 0, store.Text.Length).DefaultIfEmpty({0, 0})
                Dim size = If(ln(1) = 0, store.FormatAt(ln(0)).Size, store.Formats.Skip(ln(0)).Take(ln(1)).Max(Function(f) f.Size))
                Dim cw = size / 2, lines = 1, x = 0F
                For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(store.Text.Substring(ln(0), ln(1)), "\S+\s*")
                    Dim ww = m.Value.TrimEnd().Length * cw
                    If x > 0 AndAlso x + ww > avail Then lines += 1 : x = 0
                    Do While ww > avail
                        lines += 1 : ww -= avail
                    Loop
                    x += ww + (m.Value.Length - m.Value.TrimEnd().Length) * cw
                Next
                Dim spacing As Object = Nothing
                If Not store.Paras(store.ParaIndexAt(ln(0))).Extra.TryGetValue("SpaceWithin", spacing) Then spacing = 1.0F
                h += lines * size * 1.2F * CSng(spacing)
            Next
            Return h
        End Function

        ''' <summary>The cell's rectangle on the slide {left, top, right, bottom}; a merged block's cells all give the block's.</summary>
        Friend Function Bounds() As Single()
            Dim root = If(MergedInto, Me)
            Dim grid = Table.Grid
            Dim rs As New List(Of Integer), cs As New List(Of Integer)
            For r = 0 To grid.Count - 1
                For c = 0 To grid(r).Count - 1
                    If grid(r)(c) Is root OrElse grid(r)(c).MergedInto Is root Then rs.Add(r) : cs.Add(c)
                Next
            Next
            If rs.Count = 0 Then Return {0, 0, 0, 0}
            Dim widths = Table.Columns.InnerList.Cast(Of Column)().Select(Function(x) x.Width).ToList()
            Dim heights = Table.Rows.InnerList.Cast(Of Row)().Select(Function(x) x.Height).ToList()
            Dim frame = DirectCast(Table.ParentObject, Shape)
            Dim l = frame.Left + widths.Take(cs.Min()).Sum(), t = frame.Top + heights.Take(rs.Min()).Sum()
            Return {l, t, frame.Left + widths.Take(cs.Max() + 1).Sum(), frame.Top + heights.Take(rs.Max() + 1).Sum()}
        End Function
    End Class

End Namespace
