Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports NetOffice.PowerPointApi.Enums

' Tables (paste, export, format, structure, sort, text box and shapes to table and back).
Public Class TableTests

    ''' <summary>
    ''' Licensed, with the window messages the start left behind handled first: the start's failed
    ''' "temp folder" message box (shown while the log is locked) leaves a quit message that would
    ''' end the next modal dialog at once.
    ''' </summary>
    Private Shared Sub LicensedAndIdle()
        Licensed()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds a table of rows.Length rows and rows(0).Length columns at 50, 50, asking 100 pt per
    ''' column and 40 pt per row, then fills each cell. PowerPoint cells count from 1 and the arrays
    ''' from 0, hence r - 1 and c - 1. Every row must have at least as many entries as the first or
    ''' the indexing throws, and an empty rows array throws at rows(0).
    ''' </summary>
    Private Shared Function NewTable(slide As Slide, ParamArray rows As String()()) As Shape
        Dim shp = slide.Shapes.AddTable(rows.Length, rows(0).Length, 50, 50, 100 * rows(0).Length, 40 * rows.Length)
        For r = 1 To rows.Length
            For c = 1 To rows(0).Length
                shp.Table.Cell(r, c).Shape.TextFrame.TextRange.Text = rows(r - 1)(c - 1)
            Next
        Next
        Return shp
    End Function

    ''' <summary>
    ''' Flattens a table to text, cells joined by commas and rows by slashes, so a 2 x 2 table of a,
    ''' b, 1, 2 reads "a,b/1,2"; an empty cell shows as nothing between two commas, as in "a,,b".
    ''' </summary>
    Private Shared Function Texts(t As Table) As String
        Return String.Join("/", Enumerable.Range(1, t.Rows.Count).Select(Function(r) String.Join(",", Enumerable.Range(1, t.Columns.Count).Select(Function(c) t.Cell(r, c).Shape.TextFrame.TextRange.Text))))
    End Function

    Private Shared Function OnlyTable(slide As Slide) As Shape
        ' Single fails the test when the slide holds no table or more than one, so each use also
        ' asserts that exactly one table was made.
        Return slide.Shapes.Cast(Of Shape)().Single(Function(s) s.HasTable = MsoTriState.msoTrue)
    End Function

    <Fact>
    Public Sub PasteDataAsATableMakesATableFromCommaText()
        Dim pres = NewDeck()
        LicensedAndIdle()
        ' Comma text with CRLF between rows; selecting the slide afterwards makes it the place for
        ' the new table.
        Clipboard.SetText("a,b" & vbCrLf & "1,2")
        pres.Slides(1).Select()
        Click("PasteDataAsATable")
        Assert.Equal("a,b/1,2", Texts(OnlyTable(pres.Slides(1)).Table))
        ' Two rows at 28.8 pt each make the table 57.6 pt high, compared to two decimal places.
        Assert.Equal(2 * 28.8F, OnlyTable(pres.Slides(1)).Height, 2)
    End Sub

    ' Excel's XML Spreadsheet data sets the column widths (ss:Width + 2, ss:Span repeats it).
    <Fact>
    Public Sub PastedSpreadsheetDataTakesItsColumnWidths()
        Dim pres = NewDeck()
        LicensedAndIdle()
        ' Three column widths: 60, then 80 with ss:Span 1, which covers one more column at 80. The
        ' stream ends with a null character.
        Dim xml = "<?xml version=""1.0""?><Workbook xmlns=""urn:schemas-microsoft-com:office:spreadsheet"" xmlns:ss=""urn:schemas-microsoft-com:office:spreadsheet""><Worksheet ss:Name=""S""><Table>" &
                  "<Column ss:Width=""60""/><Column ss:Width=""80"" ss:Span=""1""/><Row><Cell><Data ss:Type=""String"">a</Data></Cell></Row></Table></Worksheet></Workbook>" & ChrW(0)
        Dim data As New DataObject()
        ' The table's values come from this tab-separated text; the XML row holds only "a", so the
        ' XML is read here for its widths.
        data.SetData(DataFormats.Text, "a" & vbTab & "b" & vbTab & "c" & vbCrLf & "1" & vbTab & "2" & vbTab & "3" & vbCrLf)
        data.SetData("XML Spreadsheet", New MemoryStream(Encoding.UTF8.GetBytes(xml)))
        Clipboard.SetDataObject(data)
        pres.Slides(1).Select()
        Click("PasteDataAsATable")
        Dim t = OnlyTable(pres.Slides(1)).Table
        Assert.Equal("a,b,c/1,2,3", Texts(t))
        ' Each ss:Width gains 2: 60 becomes 62 and 80 becomes 82, and the span gives the third
        ' column 82 as well.
        Assert.Equal({62.0F, 82.0F, 82.0F}, Enumerable.Range(1, 3).Select(Function(c) t.Columns(c).Width).ToArray())
    End Sub

    ' A quoted CSV cell may hold a line break; the rows after it are kept.
    <Fact>
    Public Sub PastedCsvDataKeepsTheRowsAfterACellWithALineBreak()
        Dim pres = NewDeck()
        LicensedAndIdle()
        ' The first field is quoted and holds a CRLF, so the data is two rows: the cell "a<CRLF>b"
        ' with c, then 1 and 2.
        Dim csv = """a" & vbCrLf & "b"",c" & vbCrLf & "1,2" & vbCrLf
        Dim data As New DataObject()
        data.SetData(DataFormats.Text, csv)
        ' The CSV format is put beside the plain text as a null-terminated UTF-8 stream.
        data.SetData(DataFormats.CommaSeparatedValue, New MemoryStream(Encoding.UTF8.GetBytes(csv & ChrW(0))))
        Clipboard.SetDataObject(data)
        pres.Slides(1).Select()
        ' Any message box shown during the paste is answered OK and its text collected; none is
        ' expected.
        Dim seen = Answering("OK", Sub() Click("PasteDataAsATable"))
        Assert.Empty(seen)
        Dim t = OnlyTable(pres.Slides(1)).Table
        ' Two rows, not three: the break inside the quotes did not start a row, and the 1,2 row
        ' after it is row 2.
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal("1", t.Cell(2, 1).Shape.TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub ExportTableTextPutsTabSeparatedTextOnTheClipboard()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"})
        shp.Select()
        LicensedAndIdle()
        ' A message shown after the export is answered OK; only the clipboard is checked.
        Answering("OK", Sub() Click("ExportShapesTabularTextToExcel"))
        ' Cells are tab separated and rows CRLF separated, with no line break after the last row.
        Assert.Equal("a" & vbTab & "b" & vbCrLf & "1" & vbTab & "2", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub StripesGreyEveryOtherBodyRow()
        Dim pres = NewDeck()
        ' A header row and three body rows: row 2 is the first body row, row 3 the second.
        Dim shp = NewTable(pres.Slides(1), {"h", "h"}, {"1", "1"}, {"2", "2"}, {"3", "3"})
        shp.Select()
        LicensedAndIdle()
        ' The only message collected mentions the header row and is answered Yes; Single fails if
        ' there were none or more than one.
        Assert.Contains("header row", Answering("Yes", Sub() Click("Stripes")).Single())
        Assert.Equal("1", shp.Tags("Stripes"))
        Assert.Equal(RGB(226, 226, 226), shp.Table.Cell(3, 1).Shape.Fill.ForeColor.RGB)
        ' The first body row has no visible fill, while the second is grey 226.
        Assert.Equal(MsoTriState.msoFalse, shp.Table.Cell(2, 1).Shape.Fill.Visible)
        ' With nothing selected, the slide's only table is the one striped.
        Dim other = NewTable(NewDeck().Slides(1), {"h", "h"}, {"1", "1"}, {"2", "2"})
        ' The second table is on a new deck's slide; with the selection cleared the command has to
        ' find the slide's only table itself.
        App.ActiveWindow.Selection.Unselect()
        Answering("Yes", Sub() Click("Stripes"))
        Assert.Equal(RGB(226, 226, 226), other.Table.Cell(3, 1).Shape.Fill.ForeColor.RGB)
    End Sub

    <Fact>
    Public Sub ColGapsAddNarrowEmptyColumns()
        Dim pres = NewDeck()
        ' Three columns of 100 pt: 300 pt wide in all.
        Dim shp = NewTable(pres.Slides(1), {"a", "b", "c"}, {"1", "2", "3"})
        shp.Select()
        LicensedAndIdle()
        Click("ColGaps")
        ' A gap goes between each pair of data columns, so 3 columns become 5 and the gap columns
        ' are empty.
        Assert.Equal("a,,b,,c/1,,2,,3", Texts(shp.Table))
        Assert.Equal(15.0F, shp.Table.Columns(2).Width)
        ' Two 15 pt gaps are added yet the table stays 300 pt wide, so the data columns give up
        ' the 30 pt between them.
        Assert.Equal(300.0F, shp.Width)
        Assert.Equal("1", shp.Tags("ColGaps"))
    End Sub

    <Fact>
    Public Sub DefaultFormatUnderlinesTheHeader()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"}, {"3", "4"})
        shp.Select()
        LicensedAndIdle()
        Click("DefaultFormat")
        Dim border = shp.Table.Cell(1, 1).Borders(PpBorderType.ppBorderBottom)
        Assert.Equal(MsoTriState.msoTrue, border.Visible)
        Assert.Equal(1.5F, border.Weight)
        ' Only the header row is underlined: the first body row's bottom border stays hidden.
        Assert.Equal(MsoTriState.msoFalse, shp.Table.Cell(2, 1).Borders(PpBorderType.ppBorderBottom).Visible)
    End Sub

    ' The format options dialog, answered with its defaults (header on, the rest as tagged).
    <Fact>
    Public Sub CustomFormatAppliesTheChosenOptions()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"}, {"3", "4"})
        ' With Stripes tagged beforehand, accepting the dialog's defaults also stripes the table,
        ' as the grey row 3 shows.
        shp.Tags.Add("Stripes", "1")
        shp.Select()
        LicensedAndIdle()
        Answering("OK", Sub() Click("CustomFormat"))
        ' The header underline on cell (1, 2) shows the whole header row gets the 1.5 pt border,
        ' not only the first cell.
        Assert.Equal(1.5F, shp.Table.Cell(1, 2).Borders(PpBorderType.ppBorderBottom).Weight)
        Assert.Equal(RGB(226, 226, 226), shp.Table.Cell(3, 1).Shape.Fill.ForeColor.RGB)
        Assert.Equal("1", shp.Tags("Stripes"))
    End Sub

    ' Left Column Fill goes into the table's tags, so Stripes keeps the coloured first column and asks no header question.
    <Fact>
    Public Sub CustomFormatLeftColumnFillStaysThroughStripes()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"}, {"3", "4"})
        shp.Select()
        LicensedAndIdle()
        ' The callback does nothing until a visible TableFormatOptions dialog exists; then it
        ' ticks Left Column Fill and presses OK so CustomFormat can finish.
        Ticking(150, Sub()
                         Dim dlg = Application.OpenForms.OfType(Of TableFormatOptions)().FirstOrDefault(Function(f) f.Visible)
                         If dlg Is Nothing Then Return
                         dlg.chkLeftColFill.Checked = True
                         dlg.OK.PerformClick()
                     End Sub, Sub() Click("CustomFormat"))
        ' The colour CustomFormat gave the left column's first body cell, kept to compare after
        ' striping.
        Dim fill = shp.Table.Cell(2, 1).Shape.Fill.ForeColor.RGB
        ' Stripes is pressed twice and no message is collected on either press.
        Assert.Empty(Answering("Yes", Sub()
                                          Click("Stripes")
                                          Click("Stripes")
                                      End Sub))
        ' Cell (2, 1) is in the first body row, which stripes leave unfilled, so a visible fill
        ' there can only be the left column's.
        Assert.Equal(MsoTriState.msoTrue, shp.Table.Cell(2, 1).Shape.Fill.Visible)
        Assert.Equal(fill, shp.Table.Cell(2, 1).Shape.Fill.ForeColor.RGB)
    End Sub

    <Fact>
    Public Sub InsertColumnRightAddsAColumnAfterTheSelectedCell()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"})
        ' Selecting cell (1, 1) gives the command a cursor position, not the whole table, to
        ' insert after.
        shp.Table.Cell(1, 1).Select()
        LicensedAndIdle()
        Click("InsertColumnRight")
        ' The new column 2 sits between a and b and is empty in both rows.
        Assert.Equal("a,,b/1,,2", Texts(shp.Table))
    End Sub

    <Fact>
    Public Sub CenterTableCentresItHorizontally()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"})
        shp.Select()
        LicensedAndIdle()
        Click("CenterTable")
        ' Two 100 pt columns make the table 200 pt wide, so its left is half of the slide width
        ' less 200; Top stays at NewTable's 50, as only the horizontal is changed.
        Assert.Equal((pres.PageSetup.SlideWidth - 200) / 2, shp.Left)
        Assert.Equal(50.0F, shp.Top)
    End Sub

    <Fact>
    Public Sub OptimiseTableLayoutGivesTheLongerTextTheWiderColumn()
        Dim pres = NewDeck()
        ' extraordinarily has 15 letters against long's 4, so column 2 needs the room.
        Dim shp = NewTable(pres.Slides(1), {"a", "extraordinarily"}, {"b", "long"})
        shp.Select()
        LicensedAndIdle()
        Click("OptimiseTableLayout")
        ' The total width stays at the 200 pt NewTable gave, within 1 pt; only the split between
        ' the columns changes.
        Assert.Equal(200.0F, shp.Width, 1)
        Assert.True(shp.Table.Columns(2).Width > shp.Table.Columns(1).Width)
        ' Row 1 ends at 28.8 pt, down from the 40 pt per row NewTable asked for.
        Assert.Equal(28.8F, shp.Table.Rows(1).Height, 2)
    End Sub

    <Fact>
    Public Sub EquallyDistributeGivesColumnsTheSameWidth()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"})
        ' Widths 50 and 250 add to 300; distributing splits that sum, 150 per column.
        shp.Table.Columns(1).Width = 50
        shp.Table.Columns(2).Width = 250
        shp.Select()
        LicensedAndIdle()
        Click("EquallyDistribute")
        Assert.Equal(150.0F, shp.Table.Columns(1).Width)
        Assert.Equal(150.0F, shp.Table.Columns(2).Width)
    End Sub

    <Fact>
    Public Sub SortTableAscendingSortsTheBodyRowsAndSavesTheOrder()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"h", "x"}, {"3", "c"}, {"1", "a"}, {"2", "b"})
        ' The selected cell's column, column 1, is the sort key; the header row h, x stays on top.
        shp.Table.Cell(2, 1).Select()
        LicensedAndIdle()
        Click("SortTableAscending")
        Assert.Equal("h,x/1,a/2,b/3,c", Texts(shp.Table))
        ' PPP_SortOrder records the key columns and their directions: column 1, ascending True.
        Assert.Equal("1|True", shp.Tags("PPP_SortOrder"))
    End Sub

    <Fact>
    Public Sub SwapRowDownMovesTheSelectedRowWithItsFormat()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"h", "x"}, {"1", "a"}, {"2", "b"})
        ' Only cell (2, 1) of the row holding 1 is bold, so the bold shows where that row's format
        ' went.
        shp.Table.Cell(2, 1).Shape.TextFrame.TextRange.Font.Bold = MsoTriState.msoTrue
        shp.Table.Cell(2, 1).Select()
        LicensedAndIdle()
        Click("SwapTableRowWithFormattingDown")
        ' Rows 2 and 3 swap places; the header row stays.
        Assert.Equal("h,x/2,b/1,a", Texts(shp.Table))
        Assert.Equal(MsoTriState.msoTrue, shp.Table.Cell(3, 1).Shape.TextFrame.TextRange.Font.Bold)
        Assert.Equal(MsoTriState.msoFalse, shp.Table.Cell(2, 1).Shape.TextFrame.TextRange.Font.Bold)
    End Sub

    <Fact>
    Public Sub ConvertTextBoxToTableSplitsParagraphsIntoRows()
        Dim pres = NewDeck()
        ' A 200 x 60 text box with two paragraphs split by vbCr, each holding two comma-separated
        ' values.
        Dim tb = pres.Slides(1).Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 100, 100, 200, 60)
        tb.TextFrame.TextRange.Text = "a,b" & vbCr & "1,2"
        tb.Select()
        LicensedAndIdle()
        Answering("OK", Sub() Click("ConvertTextBoxToTable"))
        ' The text box is replaced: the slide's only shape is the new table.
        Assert.Equal(1, pres.Slides(1).Shapes.Count)
        Assert.Equal("a,b/1,2", Texts(OnlyTable(pres.Slides(1)).Table))
    End Sub

    <Fact>
    Public Sub GroupTableTurnsAGridOfShapesIntoATable()
        Dim pres = NewDeck()
        Dim s = pres.Slides(1)
        ' Four 100 x 40 boxes, lefts 100 and 200, tops 100 and 140, form a 2 x 2 grid with edges
        ' touching.
        Dim boxes = {Box(s, 100, 100, 100, 40), Box(s, 200, 100, 100, 40), Box(s, 100, 140, 100, 40), Box(s, 200, 140, 100, 40)}
        For i = 0 To 3
            ' Texts go row by row: a, b on top, 1, 2 below.
            boxes(i).TextFrame.TextRange.Text = {"a", "b", "1", "2"}(i)
        Next
        SelectShapes(boxes)
        LicensedAndIdle()
        Click("GroupTable")
        ' The four boxes are gone and a single table remains.
        Assert.Equal(1, s.Shapes.Count)
        Assert.Equal("a,b/1,2", Texts(OnlyTable(s).Table))
    End Sub

    ' A selected group of boxes becomes a table of the boxes it holds.
    <Fact>
    Public Sub GroupTableTurnsAGroupOfShapesIntoATable()
        Dim pres = NewDeck()
        Dim s = pres.Slides(1)
        ' The last Box argument names each box, and the loop sets its text to that name, so names
        ' and texts both read a, b, 1, 2.
        Dim boxes = {Box(s, 100, 100, 100, 40, "a"), Box(s, 200, 100, 100, 40, "b"), Box(s, 100, 140, 100, 40, "1"), Box(s, 200, 140, 100, 40, "2")}
        For Each b In boxes
            b.TextFrame.TextRange.Text = b.Name
        Next
        ' Shapes.Range picks the four boxes by name; the group they form, not the boxes, is what
        ' gets selected.
        s.Shapes.Range(New Object() {"a", "b", "1", "2"}).Group().Select()
        LicensedAndIdle()
        Click("GroupTable")
        Assert.Equal(1, s.Shapes.Count)
        Assert.Equal("a,b/1,2", Texts(OnlyTable(s).Table))
    End Sub

    ' With nothing selected, a grid of text shapes that are not rectangles is left as it is (and the command ends).
    <Fact>
    Public Sub GroupTableWithNoSelectionLeavesAGridOfRoundedBoxes()
        Dim pres = NewDeck()
        Dim s = pres.Slides(1)
        For i = 0 To 3
            ' i Mod 2 picks the column (left 100 or 200) and i \ 2 the row (top 100 or 140), the
            ' same 2 x 2 grid as the rectangle tests but of rounded rectangles, each holding x.
            s.Shapes.AddShape(MsoAutoShapeType.msoShapeRoundedRectangle, 100 + 100 * (i Mod 2), 100 + 40 * (i \ 2), 100, 40).TextFrame.TextRange.Text = "x"
        Next
        LicensedAndIdle()
        Click("GroupTable")
        ' All four shapes are still there; no table was made.
        Assert.Equal(4, s.Shapes.Count)
    End Sub

    ' A table turned into shapes and back keeps the first column's left border and its single row's bottom border.
    <Fact>
    Public Sub UnGroupTableAndBackKeepsTheLeftAndBottomBorders()
        Dim pres = NewDeck()
        Dim s = pres.Slides(1)
        ' A one-row table whose first cell has a 3 pt left border.
        NewTable(s, {"a", "b"}).Table.Cell(1, 1).Borders(PpBorderType.ppBorderLeft).Weight = 3
        OnlyTable(s).Select()
        LicensedAndIdle()
        ' The table becomes shapes; every shape on the slide is then selected and grouped back
        ' into a table.
        Click("UnGroupTable")
        SelectShapes(s.Shapes.Cast(Of Shape)().ToArray())
        Click("GroupTable")
        Dim cell = OnlyTable(s).Table.Cell(1, 1)
        Assert.Equal(MsoTriState.msoTrue, cell.Borders(PpBorderType.ppBorderLeft).Visible)
        Assert.Equal(3.0F, cell.Borders(PpBorderType.ppBorderLeft).Weight)
        ' The single row is also the last, so its bottom border is the table's outer edge and
        ' still shows after the round trip.
        Assert.Equal(MsoTriState.msoTrue, cell.Borders(PpBorderType.ppBorderBottom).Visible)
    End Sub

    <Fact>
    Public Sub UnGroupTableTurnsCellsIntoShapes()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"})
        shp.Select()
        LicensedAndIdle()
        Click("UnGroupTable")
        Dim boxes = pres.Slides(1).Shapes.Cast(Of Shape)().ToList()
        Assert.Equal(4, boxes.Count)
        ' Ordering by top then left reads the shapes row by row, whatever order they were created
        ' in.
        Assert.Equal({"a", "b", "1", "2"}, boxes.OrderBy(Function(b) b.Top).ThenBy(Function(b) b.Left).Select(Function(b) b.TextFrame.TextRange.Text).ToArray())
        ' The table starts at left 50 with 100 pt columns, so the column 2 shape starts at 150.
        Assert.Equal(150.0F, boxes.Single(Function(b) b.TextFrame.TextRange.Text = "b").Left)
    End Sub

    ' Rules under the jobs: delimiter detection, pasting into a selected cell, the sort compare.

    ' Plain tab-separated text (as the table text export writes it) is split on its tabs.
    <Fact>
    Public Sub PastedTabSeparatedTextIsSplitOnTabs()
        Dim pres = NewDeck()
        LicensedAndIdle()
        ' The same data as the comma test but tab separated; the same a,b/1,2 result shows the
        ' tabs were taken as the delimiter.
        Clipboard.SetText("a" & vbTab & "b" & vbCrLf & "1" & vbTab & "2")
        pres.Slides(1).Select()
        Click("PasteDataAsATable")
        Assert.Equal("a,b/1,2", Texts(OnlyTable(pres.Slides(1)).Table))
    End Sub

    ' Pasted at a selected cell, the data fills from that cell and the table grows to hold it.
    <Fact>
    Public Sub PasteIntoASelectedCellGrowsTheTable()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"})
        ' Cell (2, 2) is the bottom-right cell of the 2 x 2 table.
        shp.Table.Cell(2, 2).Select()
        LicensedAndIdle()
        Clipboard.SetText("x,y" & vbCrLf & "z,w")
        Click("PasteDataAsATable")
        ' The 2 x 2 data starting at (2, 2) needs rows 2 to 3 and columns 2 to 3, so a row and a
        ' column are added; cells it does not reach stay empty, as the trailing comma of a,b, and
        ' the leading one of ,z,w show.
        Assert.Equal("a,b,/1,x,y/,z,w", Texts(shp.Table))
    End Sub

    ' Numbers with currency, thousands separators and k/m scales sort by value, not as text.
    <Fact>
    Public Sub SortComparesCurrencyAndScaledNumbersByValue()
        Dim pres = NewDeck()
        ' Read as values: 1200, 5000, 900 and 50 once the $ sign, the thousands comma and the k
        ' scale are taken into account.
        Dim shp = NewTable(pres.Slides(1), {"h"}, {"$1,200"}, {"$5k"}, {"$900"}, {"$50"})
        shp.Table.Cell(2, 1).Select()
        LicensedAndIdle()
        Click("SortTableAscending")
        ' As text $1,200 would come before $50; by value the order is 50, 900, 1200, 5000.
        Assert.Equal("h/$50/$900/$1,200/$5k", Texts(shp.Table))
    End Sub

    ' A decimal with more than three places keeps its decimal point.
    <Fact>
    Public Sub SortKeepsTheDecimalPointOfLongDecimals()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"h"}, {"3.14159"}, {"10"}, {"2.5"})
        shp.Table.Cell(2, 1).Select()
        LicensedAndIdle()
        Click("SortTableAscending")
        ' Had 3.14159 lost its point it would read 314159 and sort last; kept, the order is 2.5,
        ' 3.14159, 10.
        Assert.Equal("h/2.5/3.14159/10", Texts(shp.Table))
    End Sub

    ' An added sort column is appended to the saved order and breaks ties of the first.
    <Fact>
    Public Sub AddedSortColumnBreaksTiesOfTheSavedOrder()
        Dim pres = NewDeck()
        ' Column 1 holds b, a, b: the two b rows tie on the first key, and column 2 (2 and 1)
        ' decides between them.
        Dim shp = NewTable(pres.Slides(1), {"h", "h"}, {"b", "2"}, {"a", "9"}, {"b", "1"})
        shp.Table.Cell(2, 1).Select()
        LicensedAndIdle()
        ' The first press sorts column 1 ascending: a,9 first, then the two b rows.
        Click("SortTableAscending")
        shp.Table.Cell(2, 2).Select()
        ' Column 2 as a descending secondary key puts b,2 before b,1, while a,9 keeps its place
        ' from column 1.
        Click("SortTableAddSecondaryColumnDescending")
        Assert.Equal("h,h/a,9/b,2/b,1", Texts(shp.Table))
        ' The saved order lists both key columns and both directions: 1,2 with True,False.
        Assert.Equal("1,2|True,False", shp.Tags("PPP_SortOrder"))
    End Sub

    ' With shapes selected, the clipboard rows and columns go into the grid of shapes.
    <Fact>
    Public Sub ImportTabularTextFillsAGridOfShapes()
        Dim pres = NewDeck()
        Dim s = pres.Slides(1)
        ' The boxes are listed out of order: the first is the top-right box at 200, 100, the
        ' second the top-left one.
        Dim boxes = {Box(s, 200, 100, 100, 40), Box(s, 100, 100, 100, 40), Box(s, 100, 140, 100, 40), Box(s, 200, 140, 100, 40)}
        SelectShapes(boxes)
        LicensedAndIdle()
        Clipboard.SetText("a,b" & vbCrLf & "1,2")
        Click("ImportExcelOrTabularTextToShapes")
        ' Texts follow the boxes' positions, not the list: the top-right box gets b and the
        ' top-left a, then 1 and 2 along the bottom row.
        Assert.Equal({"b", "a", "1", "2"}, boxes.Select(Function(b) b.TextFrame.TextRange.Text).ToArray())
    End Sub

    ' A row is added to a selected table that has more rows than columns.
    <Fact>
    Public Sub InsertRowWorksOnATallTable()
        Dim pres = NewDeck()
        Dim shp = NewTable(pres.Slides(1), {"a", "b"}, {"1", "2"}, {"3", "4"})
        shp.Select()
        LicensedAndIdle()
        Click("InsertRowAbove")
        ' The 3-row, 2-column table grows to 4 rows with the whole table selected.
        Assert.Equal(4, shp.Table.Rows.Count)
    End Sub
    ' A pasted table taller than three quarters of the slide gets smaller text until it fits.
    <Fact>
    Public Sub ATallPastedTableGetsSmallerTextUntilItFits()
        Dim pres = NewDeck()
        LicensedAndIdle()
        ' Twenty comma rows, Row1,1 to Row20,20, pasted as a 20 x 2 table.
        Clipboard.SetText(String.Join(vbCrLf, Enumerable.Range(1, 20).Select(Function(i) "Row" & i & "," & i)))
        pres.Slides(1).Select()
        Click("PasteDataAsATable")
        Dim shp = OnlyTable(pres.Slides(1))
        ' The text has come down to 10.5 pt, checked in the last row's second cell.
        Assert.Equal(10.5F, shp.Table.Cell(20, 2).Shape.TextFrame.TextRange.Font.Size)
        ' 396 pt over 20 rows is 19.8 pt per row, compared within 1 pt.
        Assert.Equal(396.0F, shp.Height, 1)
    End Sub

End Class
