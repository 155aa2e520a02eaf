Option Compare Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports DocumentFormat.OpenXml.Drawing.Charts
Imports QuaveVan.Shape

<ComVisible(False)>
Public Module TableExtensions

    ''' <summary>
    ''' Row and Col are 1-based; the four flags mark the edges of the selected block, or of the
    ''' whole table in the all-cells list.
    ''' </summary>
    <ComVisible(False)>
    Structure CellPosition
        Dim Cell As NetOffice.PowerPointApi.Cell
        Dim Row As Integer
        Dim Col As Integer
        Dim Top As Boolean
        Dim Left As Boolean
        Dim Bottom As Boolean
        Dim Right As Boolean
    End Structure

    <System.Runtime.CompilerServices.Extension()>
    Function Width(table As NetOffice.PowerPointApi.Table) As Single
        ' Sums column widths, so merged cells do not affect the total.
        Dim w As Single = 0
        For c As Integer = 1 To table.Columns.Count
            w += table.Columns(c).Width
        Next
        Return w
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function Height(table As NetOffice.PowerPointApi.Table) As Single
        Dim h As Single = 0
        For r As Integer = 1 To table.Rows.Count
            h += table.Rows(r).Height
        Next
        Return h
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function WidestColumnNumber(table As NetOffice.PowerPointApi.Table) As Integer
        Dim c As Integer = 1
        If table.Columns.Count > 1 Then

            For col As Integer = 2 To table.Columns.Count
                ' The strict comparison keeps the lowest-numbered column among equal widths; 1 is
                ' returned even with a single column.
                If table.Columns(col).Width > table.Columns(c).Width Then
                    c = col
                End If
            Next
        End If

        Return c
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Sub SetAllColumnWidths(table As NetOffice.PowerPointApi.Table, size As Single)
        For c As Integer = 1 To table.Columns.Count
            table.Columns(c).Width = size
        Next
        For r As Integer = 1 To table.Rows.Count
            ' Setting height to 0 lets each row fall back to the smallest height its text allows
            ' at the new column widths.
            table.Rows(r).Height = 0
        Next
    End Sub


    <System.Runtime.CompilerServices.Extension()>
    Sub RemoveBlanksFromCells(table As NetOffice.PowerPointApi.Table)

        For r As Integer = 1 To table.Rows.Count
            For c As Integer = 1 To table.Columns.Count
                'iterate backward through paragraphs and delete blank paragraphs that have been entered to space out text horizontally in a column
                For p As Integer = table.Cell(r, c).Shape.TextFrame.TextRange.Paragraphs.Count To 1 Step -1
                    Dim txtStr() As String = table.Cell(r, c).Shape.TextFrame.TextRange.Paragraphs(p).Text.Split(vbCr)
                    ' Paragraph text keeps its trailing carriage return. A blank paragraph
                    ' therefore splits into two empty parts, and a text paragraph into its text
                    ' plus one empty part.
                    If txtStr.Length = 2 And txtStr(0) = "" Then
                        'delete paragraphs before other whitespace
                        table.Cell(r, c).Shape.TextFrame.TextRange.Paragraphs(p).Delete()

                    ElseIf txtStr.Length = 2 And txtStr(txtStr.Length - 1) = "" Then
                        'delete all paragraphs after other text
                        table.Cell(r, c).Shape.TextFrame.TextRange.Paragraphs(p).Text = txtStr(0)
                        ' Only the first text paragraph found from the end is trimmed, and
                        ' paragraphs before it are left as they are, so only trailing blank lines
                        ' go.
                        Exit For
                    End If
                Next
            Next
        Next

    End Sub

    <System.Runtime.CompilerServices.Extension()>
    Sub OptimiseColumnBoundaries(table As NetOffice.PowerPointApi.Table, minSizes As Dictionary(Of Integer, Single), tableWidthBefore As Single)

    End Sub

    'then minimise all width (except the reduced one) but only if the row height don't change


    <System.Runtime.CompilerServices.Extension()>
    Sub ReduceMostFlexibleColumn(table As NetOffice.PowerPointApi.Table, startCol As Integer, endCol As Integer, minSizes As Dictionary(Of Integer, Single), tableWidthBefore As Single)
        'save width of each column before resizing
        Dim origWidth = New Dictionary(Of Integer, Single)
        For i = startCol To endCol
            origWidth.Add(i, table.Columns.Item(i).Width)
        Next

        Dim heightBefore As Single

        'find which column, reduced to minimum, has the greatest impact
        Dim widthDiff As New Dictionary(Of Integer, Single)
        Dim heightDiff As New Dictionary(Of Integer, Single)
        For i = startCol To endCol
            Dim origColWidth = table.Columns.Item(i).Width
            heightBefore = table.Height

            Dim d1 As Single = 0
            Dim d2 As Single = 0

            'reduce each column's width till it reaches minimum unbreakable word length (or the height increases by one line of text)
            Dim oldColWidth As Single = 0


            ' Stops after two successive height increases are seen, when the column reaches its
            ' minimum, or when a step leaves the width unchanged, so it cannot spin on a column
            ' that will not narrow.
            While (d1 <= 0 OrElse d2 <= 0) AndAlso table.Columns.Item(i).Width <> minSizes(i) AndAlso table.Columns.Item(i).Width <> oldColWidth
                oldColWidth = table.Columns.Item(i).Width
                'decrease column width by steps that are supposed to cause a change in table height 
                Dim newHeight As Single = table.Height

                ' d1 and d2 hold table heights, not differences: d1 is the first height above the
                ' start, d2 the next larger one.
                If d1 = 0 AndAlso newHeight > heightBefore Then
                    d1 = newHeight
                ElseIf d1 > 0 AndAlso d2 = 0 AndAlso newHeight > d1 Then
                    d2 = newHeight
                End If

                ' Once d2 is set no further step is taken, and the loop condition then ends the
                ' search.
                If d2 = 0 Then
                    table.Columns.Item(i).Width -= 10
                End If


                ' Clamping makes the width equal the minimum, which also ends the loop.
                If table.Columns.Item(i).Width < minSizes(i) Then table.Columns.Item(i).Width = minSizes(i)
            End While


            widthDiff.Add(i, origColWidth - table.Columns.Item(i).Width)
            heightDiff.Add(i, table.Height)
            ' Restore the width so every column is tried against the same original table.
            table.Columns.Item(i).Width = origColWidth
        Next

        'what is the largest width difference between different heights?
        Dim colToBeReduced As Integer = startCol

        If endCol - startCol >= 1 Then
            For i As Integer = startCol + 1 To endCol
                ' The column that could lose the most width wins; ties go to the one with the
                ' smaller height after its trial.
                If widthDiff(i) > widthDiff(colToBeReduced) Then
                    colToBeReduced = i
                ElseIf widthDiff(i) = widthDiff(colToBeReduced) Then
                    'or what is the smallest table height for the same width difference?
                    If heightDiff(i) < heightDiff(colToBeReduced) Then colToBeReduced = i
                End If
            Next

            'reduce that column width till we hit a sweetspot (smaller height at same width as the more), or the minimum text size height of the original column size  
            For i As Integer = startCol To endCol
                ' Every column tied with the winner on both width and height is narrowed in turn
                ' until the table is back to tableWidthBefore.
                If widthDiff(i) = widthDiff(colToBeReduced) AndAlso heightDiff(i) = heightDiff(colToBeReduced) Then

                    If table.Width > tableWidthBefore Then
                        ' Min keeps the cut from taking the table below tableWidthBefore.
                        table.Columns.Item(i).Width -= Math.Min(widthDiff(colToBeReduced), table.Width - tableWidthBefore)
                    End If
                    If table.Width = tableWidthBefore Then Exit For

                End If
            Next
        End If

    End Sub


    'next, with the rest of the columns, minimise them to the minimum amount that does not reduce the height any further (as a sweet spot exists often where the row height goes down, then up for the same column width)
    <System.Runtime.CompilerServices.Extension()>
    Sub MinimiseAllColumnsKeepingTableHeight(table As NetOffice.PowerPointApi.Table, startCol As Integer, endCol As Integer,
                                            minSizes As Dictionary(Of Integer, Single), tableWidthBefore As Single)

        Dim tableHeightBefore = table.Height

        For i = startCol To endCol

            Dim min_X As Single = minSizes(i)
            Dim max_X As Single = table.Columns.Item(i).Width
            Dim isFound As Boolean = False
            Dim loop_ctr As Integer = 0
            Dim tableHeightAfter As Single

            ' The baseline is re-read for each column, so each is measured against the height left
            ' by the columns already narrowed.
            tableHeightBefore = table.Height

            ' Bisection between the minimum and the current width, capped at 15 tries. A width
            ' that keeps the table height within 1 point becomes the new upper bound; otherwise it
            ' becomes the new lower bound. Example: min 40 and width 100 tries 70; if the height
            ' holds it then tries 55, else 85.
            While Not isFound AndAlso loop_ctr < 15
                'decrease column width by steps that are supposed to cause a change in table height 
                Dim stepSize As Single = (max_X - min_X) / 2
                Dim newWidth As Single
                If table.Width > tableWidthBefore Then
                    'only reduce the last column's width (by the amount of space remaining) so that the table width never decreases and is the same as before
                    newWidth = table.Width - stepSize
                End If
                newWidth = min_X + stepSize

                ' A width within 5 points of the minimum snaps to the minimum itself.
                If newWidth < minSizes(i) + 5 Then newWidth = minSizes(i)

                table.Columns.Item(i).Width = newWidth

                tableHeightAfter = table.Height

                If Math.Abs(tableHeightAfter - tableHeightBefore) < 1 Then
                    'check if the code is just doing reductions on the same column width 
                    max_X = newWidth
                    ' The search ends when the bounds are less than 1 point apart.
                    If Math.Abs(min_X - max_X) < 1 Then isFound = True

                Else
                    min_X = newWidth
                    If newWidth = minSizes(i) Then
                        ' The minimum itself raises the height, so keep the last width that held it.
                        table.Columns.Item(i).Width = max_X
                        isFound = True
                    End If

                End If

                loop_ctr += 1
            End While
        Next
    End Sub


    <System.Runtime.CompilerServices.Extension()>
    Function GetMinimumColSizes(table As NetOffice.PowerPointApi.Table, Optional ByVal scale As Single = 1) As Dictionary(Of Integer, Single)
        'get max width of line of text in each column
        GetMinimumColSizes = New Dictionary(Of Integer, Single)

        For col As Integer = 1 To table.Columns.Count

            Dim maxWidth As Single = 0
            Dim tr As NetOffice.PowerPointApi.TextRange
            Dim tmp As String = ""
            For r As Integer = 1 To table.Rows.Count
                Dim c As NetOffice.PowerPointApi.Cell = table.Cell(r, col)
                If c.Shape.TextFrame.HasText Then
                    tr = c.Shape.TextFrame.TextRange

                    Dim textWidth As Single = GetLongestWord(tr, scale)

                    ' The minimum column width is the widest single word in any row plus that
                    ' cell's left and right margins; a column with no text gets 0.
                    maxWidth = Math.Max(maxWidth, textWidth + c.Shape.TextFrame.MarginLeft + c.Shape.TextFrame.MarginRight)
                    tmp &= String.Format("{0},", maxWidth)
                End If
            Next


            GetMinimumColSizes.Add(col, maxWidth)
        Next
    End Function

    Private Function GetLongestWord(tr As NetOffice.PowerPointApi.TextRange, Optional ByVal scale As Single = 1) As Single
        ' A Graphics for the desktop window gives a measuring surface without needing a form.
        Using g As Drawing.Graphics = Drawing.Graphics.FromHwnd(IntPtr.Zero)

            For i = 1 To tr.Paragraphs.Count
                ' Bold maps to FontStyle.Bold (1) and italic to FontStyle.Italic (2); any
                ' tri-state value other than 0 counts as set.
                Dim fontStyle As Drawing.FontStyle = If(CInt(tr.Paragraphs(i).Font.Bold) = 0, 0, 1) + If(CInt(tr.Paragraphs(i).Font.Italic) = 0, 0, 2)
                For Each word As String In tr.Paragraphs(i).Text.Split(" ")
                    Using f As New Drawing.Font(tr.Paragraphs(i).Font.Name, tr.Paragraphs(i).Font.Size, fontStyle)
                        Dim wordWidth As Single = g.MeasureString(word, f).Width
                        ' The measured width is scaled by 0.92 and divided by scale, so a word
                        ' measured at 100 with scale 2 counts as 46.
                        GetLongestWord = Math.Max(GetLongestWord, wordWidth * 0.92 / scale)
                    End Using
                Next
            Next

        End Using

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Sub ProportionalResize(table As NetOffice.PowerPointApi.Table, tableWidthBefore As Single)
        ' This is the ratio of the earlier width to the current one. A 600-wide table going back
        ' to 500 gives 0.833, so a 120 column becomes 100.
        Dim extraSpace As Single = tableWidthBefore / table.Width

        'shrink each column proportional to its original size - better way is to change the textbox margins later
        For c As Integer = 1 To table.Columns.Count
            table.Columns(c).Width *= extraSpace
        Next

        'make adjustments if the table isn't quite as wide as it was
        table.Columns(table.Columns.Count).Width += tableWidthBefore - table.Width()
    End Sub

    'added a defined "CellPosition" type so added top left positions
    <System.Runtime.CompilerServices.Extension()>
    Function GetSelectedCellsAndPosition(oTabl As NetOffice.PowerPointApi.Table, Optional ByVal getAllIfNoneSelected As Boolean = False, Optional ByVal getAllCells As Boolean = False) As List(Of CellPosition)
        Try
            Dim result As New List(Of CellPosition)
            Dim allCells As New List(Of CellPosition)


            Dim selCol As Integer = 0
            Dim selRow As Integer = 0
            ' Cells are visited column by column, top to bottom, so the first selected cell found
            ' is the top one in the leftmost selected column.
            For c = 1 To oTabl.Columns.Count
                For r = 1 To oTabl.Columns(c).Cells.Count
                    ' A cell that throws while being read is skipped, and may then be missing from
                    ' allCells as well.
                    Try


                        If Not IsError(oTabl.Columns(c).Cells(r).Selected) Then
                            If oTabl.Columns(c).Cells(r).Selected Then
                                'set initial position of selected cells
                                If selCol = 0 Then
                                    ' Top and Left are judged against this first cell only.
                                    selCol = c
                                    selRow = r
                                End If
                                'add cells in ROW FIRST PRIORITY order so that ALT+DOWN is prioritised
                                result.Add(New CellPosition() With {
                                    .Cell = oTabl.Columns(c).Cells(r),
                                    .Row = r,
                                    .Col = c,
                                    .Top = (r = selRow),
                                    .Left = (c = selCol),
                                    .Bottom = False,
                                    .Right = False
                                    })
                            End If
                        End If
                        'build up list of all possible cells in case none or all are selected
                        allCells.Add(New CellPosition() With {
                                .Cell = oTabl.Columns(c).Cells(r),
                                .Row = r,
                                .Col = c,
                                .Top = r = 1,
                                .Left = c = 1,
                                .Bottom = r = oTabl.Columns(c).Cells.Count,
                                .Right = c = oTabl.Columns.Count
                        })
                    Catch ex As Exception
                    End Try
                Next
            Next

            If getAllCells Or (getAllIfNoneSelected And result.Count = 0) Then
                Return allCells
            End If


            ' The last cell found sets the Bottom row and Right column. With nothing selected and
            ' neither flag set, Last throws and the outer Catch returns Nothing instead of an
            ' empty list.
            Dim bottom As Integer = result.Last.Row
            Dim rightCol As Integer = result.Last.Col
            For i As Integer = 0 To result.Count - 1
                If result(i).Row = bottom Or result(i).Col = rightCol Then
                    Dim tmp As CellPosition = result(i)
                    tmp.Bottom = tmp.Row = bottom
                    tmp.Right = tmp.Col = rightCol
                    result(i) = tmp
                End If
            Next

            Return result
        Catch ex As Exception
            ' Callers get Nothing, not an empty list, on any failure.
            Return Nothing
        End Try
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function GetSelectedCells(oTabl As NetOffice.PowerPointApi.Table) As List(Of NetOffice.PowerPointApi.Cell)
        Try
            Dim result As New List(Of NetOffice.PowerPointApi.Cell)
            Dim col As Integer
            Dim row As Integer
            For col = 1 To oTabl.Columns.Count
                For row = 1 To oTabl.Columns(col).Cells.Count
                    Try
                        If Not IsError(oTabl.Columns(col).Cells(row).Selected) Then
                            If oTabl.Columns(col).Cells(row).Selected Then
                                result.Add(oTabl.Columns(col).Cells(row))
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Next
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function GetSelectedRows(table As NetOffice.PowerPointApi.Table) As List(Of Integer)
        GetSelectedRows = New List(Of Integer)
        For c As Integer = 1 To table.Columns.Count
            For r As Integer = 1 To table.Rows.Count
                ' Order follows first appearance while scanning column by column; with no Try
                ' here, an exception reading Selected reaches the caller.
                If table.Cell(r, c).Selected Then
                    If Not GetSelectedRows.Contains(r) Then
                        GetSelectedRows.Add(r)
                    End If
                End If
            Next
        Next
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function GetSelectedColumns(table As NetOffice.PowerPointApi.Table) As List(Of Integer)
        GetSelectedColumns = New List(Of Integer)
        For c As Integer = 1 To table.Columns.Count
            For r As Integer = 1 To table.Rows.Count
                If table.Cell(r, c).Selected Then
                    If Not GetSelectedColumns.Contains(c) Then
                        GetSelectedColumns.Add(c)
                    End If
                End If
            Next
        Next
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function Cells(table As NetOffice.PowerPointApi.Table) As List(Of NetOffice.PowerPointApi.Cell)
        Cells = New List(Of NetOffice.PowerPointApi.Cell)

        For r As Integer = 1 To table.Rows.Count
            For c As Integer = 1 To table.Columns.Count
                ' Merged blocks appear once, as their top-left cell, in row-major order.
                If Not table.IsMergedCell(r, c) Then
                    Cells.Add(table.Cell(r, c))
                End If
            Next
        Next

    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function IsMergedCell(table As NetOffice.PowerPointApi.Table, r As Integer, c As Integer) As Boolean
        ' A cell covered by a merge is taken to share Left and Top with the neighbour it is merged
        ' into, so only the first cell of a merged block counts as not merged.
        If c > 1 AndAlso
            table.Cell(r, c).Shape.Left = table.Cell(r, c - 1).Shape.Left AndAlso
            table.Cell(r, c).Shape.Top = table.Cell(r, c - 1).Shape.Top Then
            Return True
        End If

        If r > 1 AndAlso
            table.Cell(r, c).Shape.Left = table.Cell(r - 1, c).Shape.Left AndAlso
            table.Cell(r, c).Shape.Top = table.Cell(r - 1, c).Shape.Top Then
            Return True

        End If

        Return False
    End Function


    ''' <summary>
    ''' This is a fix for a merged cell index mess up which makes merged cells pick itself as the portrayed but false lower left cell somehow
    ''' </summary>
    ''' <param name="countMergedRows">if true then merged rows get incremented for each merged subrow, false corrects the centering of vertical merged textboxes as the "selection merged memory bug." </param>
    <System.Runtime.CompilerServices.Extension()>
    Function Cell_WithMergeDetails(table As NetOffice.PowerPointApi.Table, row As Integer, col As Integer,
                                   Optional ByVal countMergedRows As Boolean = False,
                                   Optional ByVal countMergedColumns As Boolean = False) As NetOffice.PowerPointApi.Cell
        Try
            Dim r As Integer = 0
            Dim c As Integer = 0
            Dim lastTop As Single = -99999
            Dim lastLeft As Single = -99999

            For tr As Integer = 1 To table.Rows.Count

                ' AndAlso binds tighter than OrElse. Without countMergedRows every table row
                ' counts; with it, a row counts only when its column 1 Top differs from the last
                ' counted row. Example: if table rows 1 and 2 share a Top, logical row 2 is table
                ' row 3.
                If countMergedRows AndAlso table.Cell(tr, 1).Shape.Top <> lastTop OrElse Not countMergedRows Then
                    r += 1
                    lastTop = table.Cell(tr, 1).Shape.Top
                End If

                c = 0

                For tc As Integer = 1 To table.Columns.Count
                    ' The same rule applies to columns using Left; lastLeft is not reset between
                    ' rows.
                    If countMergedColumns AndAlso table.Cell(tr, tc).Shape.Left <> lastLeft OrElse Not countMergedColumns Then
                        c += 1
                        lastLeft = table.Cell(tr, tc).Shape.Left
                    End If

                    If row = r AndAlso col = c Then
                        Return table.Cell(tr, tc)
                    End If
                Next
            Next

        Catch ex As Exception
        End Try

        ' Returns Nothing when the position is not found or a cell read fails.
        Return Nothing
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function HasHeaderRow(table As NetOffice.PowerPointApi.Table) As Boolean
        If table.FirstRow Then
            Return True
        Else
            Dim tmp As Integer
            For c As Integer = 1 To table.Columns.Count
                If table.Cell(1, c).Shape.TextFrame.TextRange.Font.Bold = True Then
                    tmp += 1
                End If
            Next
            ' Without the first-row flag, a header needs more than half the first-row cells bold:
            ' 2 of 3, or 3 of 4.
            Return tmp > (table.Columns.Count / 2.0)
        End If
    End Function

    <System.Runtime.CompilerServices.Extension()>
    Function HasFooterRow(table As NetOffice.PowerPointApi.Table) As Boolean
        If table.LastRow Then
            Return True
        Else
            Dim tmp As Integer
            For c As Integer = 1 To table.Columns.Count
                If table.Cell(table.Rows.Count, c).Shape.TextFrame.TextRange.Font.Bold = True Then
                    tmp += 1
                End If
            Next
            ' Without the last-row flag, a footer needs more than half the last-row cells bold.
            Return tmp > (table.Columns.Count / 2.0)
        End If
    End Function
End Module
