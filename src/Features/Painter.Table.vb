' Copies the formatting of a selected source table onto a destination PowerPoint table by mapping
' each destination cell to a representative source cell. PaintTableFormat first checks whether the
' source selection has a distinct first row and a distinct last row, comparing fill, font and
' borders between rows with SameFill and the other Same* helpers. It then builds
' source-to-destination mappings in stages: first row, an optional last row, then alternating body
' bands for the first column, the last column and the interior columns. GetDistinationColumn fits
' the source column range to the destination width. Each mapping is then painted through
' PaintTableCellFormat.
Option Compare Text
Option Strict Off
Imports QuaveVan.Features.SelectionExtensions
Imports QuaveVan.Ribbon
Imports QuaveVan.Utils
Imports Forms = System.Windows.Forms
Imports NetOff = NetOffice
Imports NetOffExc = NetOffice.ExcelApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace Features
Partial Public Class Painter

#Region " Fields "
    ''' <summary>
    ''' Read by PaintTableFormat: when False and TablePainter is set, both tables are re-read with
    ''' GetSelectedCellsAndPosition instead of using the source selection's Cells.
    ''' </summary>
    Private Shared allowTablePainterCellPainting As Boolean

#End Region

#Region " Table Painter "
    ''' <summary>
    ''' Compares two rows' fills across the selected column range and returns True only when no
    ''' column differs. rowA and rowB are offsets added to the first selected row, so 0 and 1
    ''' compare the first selected row with the one below it.
    ''' </summary>
    Protected Friend Shared Function SameFill(shp As NetOff.PowerPointApi.Shape, cells As List(Of CellPosition), rowA As Integer, rowB As Integer)
        Dim newValue As Integer = 0
        Try
            With shp.Table

                Dim row1 As Integer = cells.First.Row + rowA
                Dim row2 As Integer = cells.First.Row + rowB

                ' A row past the table's end counts as different, so a band comparison near the
                ' bottom of the table fails rather than throwing.
                If row1 > .Rows.Count OrElse row2 > .Rows.Count Then
                    Return False
                End If

                Dim nc As Integer = cells.Last.Col - cells.First.Col + 1

                For col As Integer = cells.First.Col To cells.Last.Col

                    Dim fillA As NetOff.PowerPointApi.FillFormat = .Cell(row1, col).Shape.Fill
                    Dim fillB As NetOff.PowerPointApi.FillFormat = .Cell(row2, col).Shape.Fill

                    ' A column counts as a mismatch when fill type or visibility differ, or when
                    ' both match but the fore colors differ.
                    If fillA.Type = fillB.Type AndAlso
                        fillA.Visible = fillB.Visible Then
                        If Not SameColor(fillA.ForeColor, fillB.ForeColor) Then
                            newValue += 1
                        End If
                    Else
                        newValue += 1
                    End If
                Next
            End With
        Catch ex As Exception

        End Try
        ' Exceptions are swallowed, so the result reflects only the mismatches counted before any
        ' failure.
        Return newValue = 0
    End Function

    ''' <summary>
    ''' Two colors are equal only when their types match: scheme colors compare theme color,
    ''' brightness and tint, and all other types compare RGB. A type mismatch or an exception gives
    ''' False.
    ''' </summary>
    Protected Friend Shared Function SameColor(source As NetOff.PowerPointApi.ColorFormat, dest As NetOff.PowerPointApi.ColorFormat) As Boolean
        Try
            If source.Type = dest.Type Then
                If source.Type = NetOffice.OfficeApi.Enums.MsoColorType.msoColorTypeScheme Then
                    Return source.ObjectThemeColor = dest.ObjectThemeColor AndAlso
                    source.Brightness = dest.Brightness AndAlso
                    source.TintAndShade = dest.TintAndShade
                Else
                    Return source.RGB = dest.RGB
                End If
            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Paints every destination cell from a source cell chosen by band position and reports
    ''' progress. shapeNumber only changes the progress caption.
    ''' </summary>
    Protected Friend Shared Sub PaintTableFormat(destShp As NetOff.PowerPointApi.Shape, Optional shapeNumber As Integer = 0)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim fromCells As List(Of CellPosition)
        Dim toCells As List(Of CellPosition)

        ' AndAlso binds tighter than OrElse, so the condition is (table source AndAlso
        ' cursor-or-multishape destination) OrElse (cell painting not allowed AndAlso
        ' TablePainter).
        If SourceSelection.Type = SelectionType.Table AndAlso
            (DestinationSelection.Type = SelectionType.Cursor OrElse DestinationSelection.Type = SelectionType.MultiShape) OrElse (Not allowTablePainterCellPainting AndAlso TablePainter) Then

            fromCells = GetSelectedCellsAndPosition(SourceSelection.TableShape.Table, False, True)
            toCells = GetSelectedCellsAndPosition(destShp.Table, False, True)

        Else
            fromCells = SourceSelection.Cells
            toCells = GetSelectedCellsAndPosition(destShp.Table, True, False)
        End If

        ' The header counts as distinct only when the source table has FirstRow on, the selection
        ' starts at row 1, and row 1 differs from row 2 in fill, font or border. With First.Row =
        ' 1 the offsets become 0 and 1.
        Dim srcHasFirstRowShading As Boolean = SourceSelection.TableShape.Table.FirstRow AndAlso fromCells.First.Row = 1 AndAlso Not (SameFill(SourceSelection.Shape, fromCells, fromCells.First.Row - 1, fromCells.First.Row) AndAlso
              SameFont(SourceSelection.Shape, fromCells, fromCells.First.Row - 1, fromCells.First.Row) AndAlso
              SameBorder(SourceSelection.Shape, fromCells, fromCells.First.Row - 1, fromCells.First.Row, Nothing))
        ' tmp is the number of header rows to skip, 0 or 1, and the band calculations below are
        ' offset by it.
        Dim tmp As Integer = If(srcHasFirstRowShading, 1, 0)
        Dim srcHasSecondBandStartInRow2_3 As Boolean = (fromCells.Last.Row - fromCells.First.Row - tmp + 1 = 2 AndAlso Not SameFill(SourceSelection.Shape, fromCells, tmp, tmp + 1)) OrElse
            (fromCells.Last.Row - fromCells.First.Row - tmp + 1 >= 3 AndAlso SameFill(SourceSelection.Shape, fromCells, tmp, tmp + 2) AndAlso Not SameFill(SourceSelection.Shape, fromCells, tmp, tmp + 1))

        ' Needs at least two rows besides the header. The fill check compares the last row with
        ' the row two above it, which is in the same band parity. The font and border checks
        ' compare it with the row directly above.
        Dim srcHasLastRowShading As Boolean = fromCells.Last.Row - fromCells.First.Row - tmp + 1 >= 2 AndAlso
            Not (SameFill(SourceSelection.Shape, fromCells, fromCells.Last.Row - fromCells.First.Row, fromCells.Last.Row - fromCells.First.Row - 2) AndAlso
            SameFont(SourceSelection.Shape, fromCells, fromCells.Last.Row - fromCells.First.Row, fromCells.Last.Row - fromCells.First.Row - 1) AndAlso
            SameBorder(SourceSelection.Shape, fromCells, fromCells.Last.Row - fromCells.First.Row, fromCells.Last.Row - fromCells.First.Row - 1, Nothing))

        Dim srcFirstBandStartsInRow As Integer = fromCells.First.Row
        Dim srcFirstBandStartsInCol As Integer = fromCells.First.Col
        Dim srcBandingStartsInLastCol As Integer = fromCells.Last.Col
        Dim srcBandingStartsInLastRow As Integer = fromCells.Last.Row

        Dim srcTableHeight As Integer = fromCells.Last.Row - fromCells.First.Row + 1
        Dim srcTableWidth As Integer = fromCells.Last.Col - fromCells.First.Col + 1
        Dim dstTableWidth As Integer = toCells.Last.Col - toCells.First.Col + 1
        ' Example: source rows 1 to 5 with a distinct header give a second band starting at row 2
        ' and a third at row 3. Without a header they are rows 1 and 2.
        Dim srcSecondBandRowStart As Integer = If(srcTableHeight = 1, srcFirstBandStartsInRow, srcFirstBandStartsInRow + tmp)
        Dim srcThirdBandRowStart As Integer
        Select Case srcTableHeight
            ' The If here yields 1 either way, so a two-row source always uses its second row as
            ' the third band.
            Case 2 : srcThirdBandRowStart = srcFirstBandStartsInRow + If(srcHasFirstRowShading, 1, 1)
            Case 1 : srcThirdBandRowStart = srcFirstBandStartsInRow
            Case Else : srcThirdBandRowStart = srcFirstBandStartsInRow + If(srcHasFirstRowShading, 1, 0) + 1
        End Select
        ' Three rows made of a header, one body row and a distinct last row leave only one body
        ' band, so both bands use that row.
        If srcTableHeight = 3 AndAlso srcHasFirstRowShading AndAlso srcHasLastRowShading Then
            srcThirdBandRowStart = srcSecondBandRowStart
        End If
        ' When the source has a distinct last row, the destination's last row is kept out of the
        ' body banding because the last-row stage maps it.
        Dim dstBandingStartsInLastRow As Integer = toCells.Last.Row - If(srcHasLastRowShading, 1, 0)

        Dim cellMappings As New Mappings

        Dim shp As NetOff.PowerPointApi.Shape
        shp = SourceSelection.Shape

        Using progBar As New MyProgressBar
            progBar.Text = If(shapeNumber > 0, $"Table Painter - transferring format to table #{shapeNumber} ...", "Table Painter - transferring table formats ...")
            ' Steps are one at the start, one after the table-level properties, one per painted
            ' mapping and one at the end, which matches cells plus three when every mapping
            ' paints.
            progBar.ProgressBar.Maximum = destShp.Table.Rows.Count * destShp.Table.Columns.Count + 3
            progBar.Show()
            progBar.ProgressBar.PerformStep()
            progBar.ProgressBar.PerformLayout()

            Try
                ' Table-level style and flags are copied only when the destination selection
                ' covers every cell of its table and fill color is among the attributes to paint.
                ' Errors are logged and the cell painting still runs.
                If toCells.Count = destShp.Table.Rows.Count * destShp.Table.Columns.Count AndAlso
                    AttributesToApply.HasFlag(PaintFormat.PasteItem.FillColor) Then

                    If destShp.Table.Style.Id <> SourceSelection.Shape.Table.Style.Id Then
                        ' ApplyStyle is called only when the style differs, and its second
                        ' argument True asks PowerPoint to keep existing formatting.
                        destShp.Table.ApplyStyle(SourceSelection.Shape.Table.Style.Id, True)
                    End If
                    If destShp.Table.HorizBanding <> SourceSelection.Shape.Table.HorizBanding Then
                        destShp.Table.HorizBanding = SourceSelection.Shape.Table.HorizBanding
                    End If
                    If destShp.Table.VertBanding <> SourceSelection.Shape.Table.VertBanding Then
                        destShp.Table.VertBanding = SourceSelection.Shape.Table.VertBanding
                    End If
                    If destShp.Table.LastRow <> SourceSelection.Shape.Table.LastRow Then
                        destShp.Table.LastRow = SourceSelection.Shape.Table.LastRow
                    End If
                    If destShp.Table.FirstCol <> SourceSelection.Shape.Table.FirstCol Then
                        destShp.Table.FirstCol = SourceSelection.Shape.Table.FirstCol
                    End If
                    If destShp.Table.LastCol <> SourceSelection.Shape.Table.LastCol Then
                        destShp.Table.LastCol = SourceSelection.Shape.Table.LastCol
                    End If
                    If destShp.Table.FirstRow <> SourceSelection.Shape.Table.FirstRow Then
                        destShp.Table.FirstRow = SourceSelection.Shape.Table.FirstRow
                    End If
                    If destShp.Table.TableDirection <> SourceSelection.Shape.Table.TableDirection Then
                        destShp.Table.TableDirection = SourceSelection.Shape.Table.TableDirection
                    End If
                    If destShp.Table.AlternativeText <> SourceSelection.Shape.Table.AlternativeText Then
                        destShp.Table.AlternativeText = SourceSelection.Shape.Table.AlternativeText
                    End If
                    If destShp.Table.Title <> SourceSelection.Shape.Table.Title Then
                        destShp.Table.Title = SourceSelection.Shape.Table.Title
                    End If
                End If
            Catch ex As Exception
                CaptureException(Reflection.MethodBase.GetCurrentMethod.Name, ex)
            End Try
            progBar.ProgressBar.PerformStep()

            ' Stage one maps every column of the first destination row from the source's first
            ' selected row.
            For j As Integer = toCells.First.Col To toCells.Last.Col
                Dim dstBandingStartsInCol As Integer = GetDistinationColumn(j, fromCells, toCells)
                cellMappings.Add(New Mappings.CellReference(srcFirstBandStartsInRow, dstBandingStartsInCol),
                                 New Mappings.CellReference(toCells.First.Row, j))
            Next

            ' Each later stage runs only while there are fewer mappings than destination cells, so
            ' a one-row destination stops after stage one.
            If cellMappings.Count < (toCells.Count) AndAlso srcHasLastRowShading Then
                For j As Integer = toCells.First.Col To toCells.Last.Col
                    Dim dstBandingStartsInCol As Integer = GetDistinationColumn(j, fromCells, toCells)
                    cellMappings.Add(New Mappings.CellReference(srcBandingStartsInLastRow, dstBandingStartsInCol),
                                     New Mappings.CellReference(toCells.Last.Row, j))
                Next
            End If

            If cellMappings.Count < (toCells.Count) Then
                For i As Integer = toCells.First.Row + 1 To dstBandingStartsInLastRow
                    ' Parity uses the absolute destination row number. With a header (tmp 1), row
                    ' 2 takes the second band and row 3 the third. Without one, even rows take the
                    ' third band.
                    cellMappings.Add(New Mappings.CellReference(If(i Mod 2 = If(srcHasFirstRowShading, 1, 0), srcThirdBandRowStart, srcSecondBandRowStart),
                                                                srcFirstBandStartsInCol),
                                     New Mappings.CellReference(i,
                                                                toCells.First.Col))
                Next

                ' Last-column body cells take their format from the source's last selected column,
                ' which keeps right-edge borders.
                If cellMappings.Count < (toCells.Count) Then
                    For i As Integer = toCells.First.Row + 1 To dstBandingStartsInLastRow
                        cellMappings.Add(New Mappings.CellReference(If(i Mod 2 = If(srcHasFirstRowShading, 1, 0), srcThirdBandRowStart, srcSecondBandRowStart),
                                                                    srcBandingStartsInLastCol),
                                         New Mappings.CellReference(i,
                                                                    toCells.Last.Col))
                    Next

                    If cellMappings.Count < (toCells.Count) Then
                        For i As Integer = toCells.First.Row + 1 To dstBandingStartsInLastRow

                            ' Interior columns take their source column from GetDistinationColumn,
                            ' so a wider destination repeats an inner source column.
                            For j As Integer = toCells.First.Col + 1 To toCells.Last.Col - 1
                                Dim dstBandingStartsInCol As Integer = GetDistinationColumn(j, fromCells, toCells)

                                cellMappings.Add(New Mappings.CellReference(If(i Mod 2 = If(srcHasFirstRowShading, 1, 0), srcThirdBandRowStart, srcSecondBandRowStart),
                                                                            dstBandingStartsInCol),
                                                 New Mappings.CellReference(i,
                                                                            j))
                            Next

                        Next

                    End If

                End If

            End If

            ' Mappings are painted in reverse order of creation, so interior body cells come first
            ' and first-row cells last.
            For i As Integer = cellMappings.Count - 1 To 0 Step -1
                Try
                    ' First throws when no destination cell matches. The empty Catch then skips
                    ' that mapping along with its progress step.
                    Dim destCell As CellPosition = toCells.First(Function(c) c.Col = cellMappings(i).Destination.Col AndAlso c.Row = cellMappings(i).Destination.Row)
                    Dim s = destCell.Row

                    PaintTableCellFormat(shp.Table.Cell(cellMappings(i).Source.Row, cellMappings(i).Source.Col), destCell)

                    ' For a source of exactly tmp + 3 rows with a distinct last row, cells mapped
                    ' from the last body row (selection row tmp + 2) get their top and bottom borders
                    ' passed again. This happens only when the last row's top border differs from
                    ' the row above.
                    If srcHasLastRowShading AndAlso
                    fromCells.Last.Row - fromCells.First.Row - tmp = 2 AndAlso
                    cellMappings(i).Source.Row - fromCells.First.Row + 1 - tmp = 2 AndAlso
                    Not SameBorder(SourceSelection.Shape, fromCells, fromCells.Last.Row - fromCells.First.Row, fromCells.Last.Row - fromCells.First.Row - 1, New Collection From {PpBorderType.ppBorderTop}) Then
                        PaintBorder(shp.Table.Cell(cellMappings(i).Source.Row, cellMappings(i).Source.Col), destCell,
                                        Tuple.Create(PpBorderType.ppBorderTop, PpBorderType.ppBorderBottom))
                    End If
                    progBar.ProgressBar.PerformStep()
                Catch
                End Try
            Next

            progBar.ProgressBar.PerformStep()
        End Using

        PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Maps a destination column to a source column. The last destination column maps to the last
    ''' source column. Leading columns keep their offset from the first source column, and the rest
    ''' repeat the source's second-to-last column.
    ''' </summary>
    Private Shared Function GetDistinationColumn(destColCounter As Integer,
                                                 srcCells As List(Of CellPosition), destCells As List(Of CellPosition)) As Integer
        Dim dstColCount As Integer = destColCounter - destCells.First.Col
        ' Example: source columns 1 to 3 and destination columns 1 to 5 give nc = 5 - 2 - 1 = 2,
        ' so destination column 1 maps to 1, columns 2 to 4 map to 2, and column 5 maps to 3. With
        ' equal widths each column maps to itself.
        Dim nc As Integer = destCells.Last.Col - (destCells.Last.Col - destCells.First.Col + 1 - (srcCells.Last.Col - srcCells.First.Col + 1)) - 1

        If destColCounter = destCells.Last.Col Then
            Return srcCells.Last.Col
        ElseIf destColCounter < nc Then
            Return srcCells.First.Col + dstColCount
        End If

        ' Math.Max keeps a one-column source from returning a column before its first.
        Return Math.Max(srcCells.Last.Col - 1, srcCells.First.Col)
    End Function

    ''' <summary>
    ''' Copies one source cell's text frame, fill and borders onto the destination cell's shape and
    ''' records the elapsed time in PerfMonitor.
    ''' </summary>
    Private Shared Sub PaintTableCellFormat(sourceTableCell As NetOff.PowerPointApi.Cell, ByRef destinationTableCell As CellPosition)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        PaintTextFrame(sourceTableCell.Shape, destinationTableCell.Cell.Shape, True)
        PaintFill(sourceTableCell.Shape, destinationTableCell.Cell.Shape, True)
        PaintBorders(sourceTableCell, destinationTableCell, Nothing)

        PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

#End Region

End Class
End Namespace
