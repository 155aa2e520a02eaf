' Pastes tabular clipboard data into PowerPoint as a table, and sends a file by e-mail.
' PasteClipboardAsTable picks a column separator and has GetClipboardData turn the clipboard into
' a DataTable of string cells. It then either fills the selected table, growing it or clipping to
' the selected cells, or creates a new centred table sized by FixColumnWidths or by XML column
' widths, shrunk through GetFontSize and nudged by MoveIfOverlap. SendMail chooses among Outlook,
' MAPI and mailto delivery from the emailMethod setting, and uses the MAPI error text to decide on
' fallback. Option Compare Text makes every = and <> string comparison here case-insensitive,
' including the mode, delimiter and format checks.
Option Compare Text

Imports System.IO
Imports System.Windows
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports NetOffice.OfficeApi.Enums
Imports NetOffice
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi
Imports QuaveVan.BL
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml.Linq
Imports DocumentFormat.OpenXml.Drawing
Imports QuaveVan.BL.My
Imports QuaveVan.CommonBL

Partial Public Class PTRibbon

#Region "Paste Clipboard As Table"
    ''' <summary>
    ''' Turns the clipboard into a DataTable and writes it cell by cell into a PowerPoint table.
    ''' Three flags set from the selection control the result: columnkeep (a new table was created),
    ''' bSameSize (the table may grow to fit the data) and firstCellSelectedHasKeepSize (writes
    ''' ignore the selected bounds). fromMouseClick lets a Ctrl+click force the separator prompt.
    ''' </summary>
    Protected Friend Sub PasteClipboardAsTable(Optional ByVal fromMouseClick As Boolean = False)
        Try
            ' When the window check fails the paste is abandoned, but the Finally block still logs
            ' the action, because Exit Sub inside Try runs Finally.
            If CheckWindowIsOpen(False, True, False) = False Then
                Exit Sub
            End If
            Dim delimiter As String = GetClipboardTableDataFormat(True, True)
            ' AndAlso binds tighter than OrElse, so the prompt shows for (Ctrl held and called
            ' from a click) or when no separator was detected. Example: a keyboard call with a
            ' detected tab skips the prompt, while a Ctrl+click shows it with the tab prefilled.
            If (Control.ModifierKeys And Keys.Control) <> 0 AndAlso fromMouseClick OrElse delimiter Is Nothing Then
                delimiter = InputBox("Enter your column separator (for the tab character, type: tab)", "Enter separator",
                                     delimiter)
                ' Typing the word "tab" is the only way to enter a tab character in an InputBox.
                ' Because of Option Compare Text and ToLower, "TAB" works too.
                If (delimiter.ToLower() = "tab") Then
                    delimiter = vbTab
                End If
            End If
            If delimiter IsNot Nothing Then
                ' The separator only affects plain-text clipboard content. XML Spreadsheet, CSV
                ' and HTML content choose their own separators inside GetClipboardData.
                Dim copydDt As DataTable = GetClipboardData(delimiter)
                If copydDt.Rows.Count > 0 Then
                    ' The table is wrapped in a mutable anonymous object so that the same holder
                    ' can later be handed to TableCellInsertedInfo.TableData. Both then see the
                    ' table assigned here.
                    Dim tableData = New With {.Table = DirectCast(Nothing, PowerPointApi.Table)}
                    Dim bSameSize As Boolean = True
                    Dim firstCellSelectedHasKeepSize As Boolean = False
                    Dim columnkeep As Boolean = False
                    Dim firstCol, lastCol, firstRow, lastRow As Integer
                    Dim iColUBound, iRowUBound As Integer
                    Select Case app.ActiveWindow.Selection.Type 'Get a reference to the table
                        Case PpSelectionType.ppSelectionShapes
                            If (app.ActiveWindow.Selection.ShapeRange.Count = 1) Then
                                If app.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                                    tableData.Table = app.ActiveWindow.Selection.ShapeRange(1).Table
                                    GetSelectedTableArea(tableData.Table, firstCol, lastCol, firstRow, lastRow)
                                    ' The whole table is selected. Example: in a 3-row by 4-column
                                    ' table, a selection of rows 1..3 and columns 1..4 pastes from
                                    ' cell (1,1), grows the table as needed and writes every value
                                    ' without bounds checks.
                                    If firstCol = 1 AndAlso firstRow = 1 AndAlso lastCol = tableData.Table.Columns.Count AndAlso lastRow = tableData.Table.Rows.Count Then
                                        'Full table
                                        firstCellSelectedHasKeepSize = True
                                        bSameSize = True
                                        iColUBound = copydDt.Columns.Count
                                        iRowUBound = copydDt.Rows.Count
                                    ElseIf firstRow = lastRow AndAlso firstCol = lastCol Then
                                        'Single cell selected -> keep the size
                                        firstCellSelectedHasKeepSize = False
                                        bSameSize = True
                                        iColUBound = copydDt.Columns.Count
                                        iRowUBound = copydDt.Rows.Count

                                    Else
                                        firstCellSelectedHasKeepSize = False
                                        bSameSize = False
                                        ' A block is selected, so only that block is filled and
                                        ' the table is not grown. Example: rows 2..4 give
                                        ' iRowUBound 3, and any extra pasted rows or columns are
                                        ' dropped.
                                        iRowUBound = lastRow - firstRow + 1
                                        iColUBound = lastCol - firstCol + 1
                                    End If
                                End If
                            End If
                        Case PpSelectionType.ppSelectionText
                            ' With the caret inside a table cell, the selection type is text. The
                            ' same three cases as for a shape selection apply.
                            Dim tText = app.ActiveWindow.Selection.TextRange

                            If app.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                                tableData.Table = app.ActiveWindow.Selection.ShapeRange(1).Table
                                GetSelectedTableArea(tableData.Table, firstCol, lastCol, firstRow, lastRow)
                                If firstCol = 1 AndAlso firstRow = 1 AndAlso lastCol = tableData.Table.Columns.Count AndAlso lastRow = tableData.Table.Rows.Count Then
                                    firstCellSelectedHasKeepSize = True
                                    bSameSize = True
                                    iColUBound = copydDt.Columns.Count
                                    iRowUBound = copydDt.Rows.Count

                                ElseIf firstRow = lastRow AndAlso firstCol = lastCol Then
                                    'Single cell selected -> keep the size
                                    firstCellSelectedHasKeepSize = False
                                    bSameSize = True
                                    iColUBound = copydDt.Columns.Count
                                    iRowUBound = copydDt.Rows.Count

                                Else
                                    firstCellSelectedHasKeepSize = False
                                    bSameSize = False
                                    iRowUBound = lastRow - firstRow + 1
                                    iColUBound = lastCol - firstCol + 1
                                End If
                            End If


                        ' A slide or empty selection leaves the table Nothing, which leads below
                        ' to a new table on the first selected slide.
                        Case PpSelectionType.ppSelectionSlides
                        Case PpSelectionType.ppSelectionNone
                    End Select
                    Try

                        ' GetSelectedTableArea was not called when no table exists, so 0 is
                        ' replaced by 1 to make the paste start at cell (1,1).
                        firstCol = If(firstCol = 0, 1, firstCol)
                        firstRow = If(firstRow = 0, 1, firstRow)
                        Dim i As Integer = firstCol
                        Dim j As Integer = firstRow
                        Dim shoudFixWidth As Boolean = False
                        ' A new table gets one row per data row and one column per data column. It
                        ' is 5 points tall per row and 80% of the slide wide, centred. Example: a
                        ' 960-point-wide slide gives width 768 and left (960-768)/2 = 96.
                        If tableData.Table Is Nothing Then
                            Dim height As Single = 5 * copydDt.Rows.Count
                            Dim width As Single = app.ActiveWindow.Presentation.PageSetup.SlideWidth * 0.8

                            Dim oShape = app.ActivePresentation.Slides(app.ActiveWindow.Selection.SlideRange(1).SlideIndex) _
                                .Shapes.AddTable(copydDt.Rows.Count, copydDt.Columns.Count,
                                                  (app.ActiveWindow.Presentation.PageSetup.SlideWidth - width) / 2,
                                                  (app.ActiveWindow.Presentation.PageSetup.SlideHeight - height) / 2,
                                                  width, height)
                            tableData.Table = oShape.Table
                            'full table
                            columnkeep = True
                            firstCellSelectedHasKeepSize = True
                            iRowUBound = copydDt.Rows.Count
                            iColUBound = copydDt.Columns.Count
                            lastRow = tableData.Table.Rows.Count
                            lastCol = tableData.Table.Columns.Count

                            ' Excel-style XML Spreadsheet data carries column widths, so those are
                            ' applied instead of the measured widths used for other formats.
                            If (delimiter = XMLSpreadsheet) Then

                                Dim xmlDocInfo As New TableCellInsertedInfo
                                xmlDocInfo.TableData = tableData
                                Dim xmlStream As System.IO.MemoryStream = CType(System.Windows.Forms.Clipboard.GetData(CommonBL.XMLSpreadsheet), System.IO.MemoryStream)
                                xmlDocInfo.Offset = 2
                                ' The final byte of the clipboard stream is dropped before the XML
                                ' is parsed.
                                xmlStream.SetLength(xmlStream.Length - 1)
                                Dim xmlDoc As XElement = XElement.Load(xmlStream)
                                ' The namespace is written in the {uri} form that XName uses for
                                ' qualified names.
                                xmlDocInfo.NamespaceName = "{urn:schemas-microsoft-com:office:spreadsheet}"

                                ' Column elements are matched by local name at any depth, so their
                                ' namespace does not matter. Each element is passed in document
                                ' order to SetColumnWidth, with ColumnIndex starting at 1.
                                Dim arrXColumn = (From x In xmlDoc.Descendants() Where x.Name.LocalName = "Column"
                                                  ).ToList()
                                xmlDocInfo.ColumnIndex = 1
                                If arrXColumn.Count = 0 Then
                                    For indexCol As Integer = 1 To xmlDocInfo.TableData.Table.Columns.Count
                                        xmlDocInfo.TableData.Table.Columns(indexCol).Width = 100
                                    Next
                                Else
                                    arrXColumn.ForEach(New Action(Of XElement)(AddressOf xmlDocInfo.SetColumnWidth))
                                End If
                            Else
                                ' Every column starts at 100 points. After the text is filled in,
                                ' shoudFixWidth makes FixColumnWidths narrow or widen each column
                                ' to its widest content.
                                For indexCol As Integer = 1 To tableData.Table.Columns.Count
                                    tableData.Table.Columns(indexCol).Width = 100
                                Next
                                shoudFixWidth = True
                            End If

                        Else
                            If bSameSize Then
                                ' Columns are added until the table reaches column firstCol + data
                                ' columns - 1. Example: a 3-column table, firstCol 2 and 4 data
                                ' columns need column 5, so the loop runs for 4 and 5 and adds
                                ' two. Rows grow the same way.
                                For iColCommand As Integer = tableData.Table.Columns.Count + 1 To firstCol + iColUBound - 1
                                    tableData.Table.Columns.Add()

                                Next
                                For iColCommand As Integer = tableData.Table.Rows.Count + 1 To firstRow + iRowUBound - 1
                                    tableData.Table.Rows.Add()
                                Next
                                iRowUBound = copydDt.Rows.Count
                                iColUBound = copydDt.Columns.Count
                                ' lastRow and lastCol become the grown table size, so the
                                ' single-cell case's bounds checks below never clip the data.
                                lastRow = tableData.Table.Rows.Count
                                lastCol = tableData.Table.Columns.Count
                            End If

                        End If


                        ' j is the table row and i the table column, both 1-based, starting at the
                        ' anchor cell and advancing once per data row or value. In clipped mode,
                        ' values outside firstRow..lastRow or firstCol..lastCol are skipped, but
                        ' the counters still advance.
                        For Each dr As DataRow In copydDt.Rows

                            i = firstCol
                            If firstCellSelectedHasKeepSize OrElse (Not firstCellSelectedHasKeepSize AndAlso
                                                                    j >= firstRow AndAlso j <= lastRow) Then
                                For Each dr1 In dr.ItemArray


                                    If firstCellSelectedHasKeepSize OrElse (Not firstCellSelectedHasKeepSize AndAlso
                                                                            i >= firstCol AndAlso i <= lastCol) Then

                                        ' Cells that a shorter data row never filled hold DBNull,
                                        ' whose ToString is empty, so they are written as blank
                                        ' text.
                                        tableData.Table.Cell(j, i).Shape.TextFrame.TextRange.Text =
                                            dr1.ToString()
                                    End If
                                    i += 1
                                Next
                            End If
                            j += 1
                        Next
                        If shoudFixWidth Then
                            FixColumnWidths(tableData.Table)
                        End If

                        ' The Parent of a PowerPoint table is the shape that holds it, which is
                        ' needed for sizing, positioning and selection.
                        Dim shp As PowerPointApi.Shape = tableData.Table.Parent

                        'fix the size of paste table
                        If columnkeep Then
                            ' A table taller than 75% of the slide height has its font reduced one
                            ' step at a time until it fits or the size reaches 6 or less. A size
                            ' of 0 from GetFontSize also ends the loop.
                            If shp.Height > app.ActiveWindow.Presentation.PageSetup.SlideHeight * 0.75 Then
                                Dim fontSize As Single = 0

                                fontSize = GetFontSize(shp)

                                ' The shape is selected first because the FontSizeDecrease action
                                ' is invoked by name and receives no shape argument.
                                shp.Select()
                                Dim h = shp.Height
                                Dim w = shp.Width
                                While fontSize > 6 AndAlso
                                    shp.Height > app.ActiveWindow.Presentation.PageSetup.SlideHeight * 0.75
                                    Call AddinCore.ButtonActions("FontSizeDecrease", Nothing, False, False, Nothing, False)
                                    fontSize = GetFontSize(shp)
                                End While
                            End If
                            ' The width is capped at 90% of the slide width.
                            If shp.Width > app.ActiveWindow.Presentation.PageSetup.SlideWidth * 0.9 Then
                                shp.Width = app.ActiveWindow.Presentation.PageSetup.SlideWidth * 0.9
                            End If
                            ' Using 1.15 times the slide height places the table a little below
                            ' centre. Example: slide height 540 and table height 300 give top
                            ' (621-300)/2 = 160.5, instead of 120.
                            shp.Top = (app.ActiveWindow.Presentation.PageSetup.SlideHeight * 1.15 - shp.Height) / 2

                            shp.Left = (app.ActiveWindow.Presentation.PageSetup.SlideWidth - shp.Width) / 2
                            Dim allShapes As PowerPointApi.Shapes = app.ActivePresentation.Slides(
                                    (app.ActiveWindow.Selection.SlideRange(1).SlideIndex)).Shapes
                            'Find and move any duplicates
                            MoveIfOverlap(shp, allShapes)
                        End If

                        ' A full-table or new-table paste selects the whole shape, and a
                        ' single-cell paste selects its anchor cell.
                        If firstCellSelectedHasKeepSize Then
                            shp.Select()
                        ElseIf (firstRow = lastRow AndAlso firstCol = lastCol) Then
                            tableData.Table.Cell(firstRow, firstCol).Select()
                        End If
                        ' The table shape is selected again whichever branch ran above.
                        shp.Select()
                    Catch exCr As Exception
                        ' Errors while building or filling the table are only logged; the user
                        ' sees no message.
                        SaveLog("ERROR", LogType.LogError, exCr.ToString(), False)

                    End Try

                End If
            Else

                ' Reached when no separator is available after the optional prompt.
                MyMsgBox("Clipboard is empty or data is not in the right format to paste", MsgBoxStyle.Information, "", False, False)
            End If

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        Finally
            SaveLog("Paste Data As Table", LogType.Action, "", False)
        End Try

    End Sub

    ''' <summary>
    ''' Each attempt reads the font size of the top-left cell's text. A failed read is tried again
    ''' on the next loop pass, and 0 is returned when every one of the Columns × Rows attempts
    ''' throws.
    ''' </summary>
    Private Function GetFontSize(shp As Object) As Object
        Dim fontSize As Single = 0
        For i = 1 To shp.Table.Columns.Count
            For ii = 1 To shp.Table.Rows.Count
                Try
                    fontSize = shp.Table.Cell(1, 1).Shape.TextFrame.TextRange.Font.Size
                    Return fontSize
                Catch

                End Try

            Next
        Next
        Return fontSize
    End Function


    ''' <summary>
    ''' Sets each column's width to the widest text in that column, measured as BoundWidth plus the
    ''' left and right margins plus 1 point. Example: BoundWidth 40 with 7.2-point margins gives
    ''' 55.4.
    ''' </summary>
    Protected Friend Sub FixColumnWidths(ByVal oTable As PowerPointApi.Table)
        Dim rw, col As Integer
        Dim tw As PowerPointApi.TextFrame
        Dim n As Single

        With oTable
            For col = 1 To .Columns.Count
                n = 0
                For rw = 1 To .Rows.Count
                    tw = .Cell(rw, col).Shape.TextFrame
                    ' The first row seeds the running maximum. Later rows replace it only when
                    ' they are wider.
                    If n = 0 Then
                        n = tw.TextRange.BoundWidth + tw.MarginLeft + tw.MarginRight + 1
                    End If
                    If n < tw.TextRange.BoundWidth + tw.MarginLeft + tw.MarginRight + 1 Then
                        n = tw.TextRange.BoundWidth + tw.MarginLeft + tw.MarginRight + 1
                    End If
                Next
                .Columns(col).Width = n
            Next
        End With
    End Sub

    ''' <summary>
    ''' When another shape has exactly the same top, left, height and width as shp, shp moves 10
    ''' points right and down. The recursive call then rescans the whole collection, so a stack of
    ''' identical shapes pushes shp repeatedly until no exact match remains. Example: two earlier
    ''' identical pastes move it by 20,20.
    ''' </summary>
    Private Sub MoveIfOverlap(ByVal shp As PowerPointApi.Shape, ByVal allShapes As PowerPointApi.Shapes)
        Dim offset = 10
        For i = 1 To allShapes.Count
            If allShapes(i).Id <> shp.Id AndAlso
               allShapes(i).Top = shp.Top AndAlso
               allShapes(i).Left = shp.Left AndAlso
               allShapes(i).Height = shp.Height AndAlso
               allShapes(i).Width = shp.Width Then
                shp.Top += offset
                shp.Left += offset
                MoveIfOverlap(shp, allShapes)
            End If
        Next
    End Sub


    ''' <summary>
    ''' Format priority is XML Spreadsheet (read as tab-separated text), then CSV, then HTML, then
    ''' plain text. Any exception is logged and swallowed, and the rows parsed so far are returned, possibly
    ''' none. The caller does nothing when there are no rows.
    ''' </summary>
    Protected Friend Function GetClipboardData(ByVal textSeparator As String) As DataTable
        ' Columns are created on demand as Column_1, Column_2, and so on, and all have the type
        ' String. Every branch widens the table to the widest row seen so far.
        Dim clipboardDt As DataTable = New DataTable()
        Try

            Dim iData As System.Windows.Forms.IDataObject = System.Windows.Forms.Clipboard.GetDataObject()
            If iData IsNot Nothing Then
                Dim delimiter As String = ""
                Dim hasfieldsInQuotes As Boolean = False
                Dim formatClipboard As String = ""
                Dim TrimmedEndRow As Boolean = False
                ' The detected separator is used only in the HTML branch, where it means the
                ' plain-text form should be parsed instead of the HTML markup.
                Dim stringdelimiter As String = GetClipboardTableDataFormat(True, True)
                Dim arrayFormat() As String = System.Windows.Forms.Clipboard.GetDataObject().GetFormats()
                ' Excel-style data is read from its plain-text form as tab-separated fields.
                ' TrimmedEndRow removes the trailing line break that would otherwise yield an
                ' extra empty row.
                If Array.IndexOf(arrayFormat, CommonBL.XMLSpreadsheet) >= 0 Then
                    delimiter = vbTab
                    hasfieldsInQuotes = True
                    formatClipboard = System.Windows.Forms.DataFormats.Text
                    TrimmedEndRow = True

                ElseIf Array.IndexOf(arrayFormat, System.Windows.Forms.DataFormats.CommaSeparatedValue) >= 0 Then
                    ' CSV uses the user's system list separator, so a locale whose separator is
                    ' ";" parses "a;b" as two cells.
                    delimiter = CommonBL.GetUsersSystemListSeparator()
                    hasfieldsInQuotes = True
                    formatClipboard = System.Windows.Forms.DataFormats.CommaSeparatedValue

                ElseIf Array.IndexOf(arrayFormat, System.Windows.Forms.DataFormats.Html) >= 0 Then
                    If (stringdelimiter IsNot Nothing) Then
                        delimiter = stringdelimiter
                        hasfieldsInQuotes = True
                        formatClipboard = System.Windows.Forms.DataFormats.Text
                    Else
                        delimiter = vbTab
                        hasfieldsInQuotes = True
                        formatClipboard = System.Windows.Forms.DataFormats.Html
                    End If

                ElseIf Array.IndexOf(arrayFormat, System.Windows.Forms.DataFormats.Text) >= 0 Then
                    ' Plain text alone is split with the separator chosen by the caller.
                    delimiter = textSeparator
                    hasfieldsInQuotes = True
                    formatClipboard = System.Windows.Forms.DataFormats.Text

                End If
                If formatClipboard = System.Windows.Forms.DataFormats.CommaSeparatedValue Then
                    Using s As New StreamReader(CType(iData.GetData(formatClipboard), System.IO.Stream))

                        ' Trailing null characters of the stream are removed. One parser reads the
                        ' whole text, so quoted cells may span lines.
                        Using sr As New StringReader(s.ReadToEnd().TrimEnd(ChrW(0)))
                            Using r As Microsoft.VisualBasic.FileIO.TextFieldParser =
                                      New Microsoft.VisualBasic.FileIO.TextFieldParser(sr)
                                r.TextFieldType = FileIO.FieldType.Delimited
                                r.Delimiters = New String() {delimiter}
                                r.HasFieldsEnclosedInQuotes = hasfieldsInQuotes
                                While Not r.EndOfData
                                    Dim currentRow() As String = r.ReadFields

                                    'Loop through all fields in the current row
                                    If currentRow IsNot Nothing Then
                                        ' Columns are added before the row, so a row wider than
                                        ' any before it still fits. Earlier, shorter rows keep
                                        ' DBNull in the new columns.
                                        For currentColumn = clipboardDt.Columns.Count + 1 To currentRow.Length
                                            clipboardDt.Columns _
                                                .Add(New DataColumn("Column_" & currentColumn, GetType(String)))

                                        Next
                                        clipboardDt.Rows.Add(currentRow)
                                    End If
                                End While
                            End Using
                        End Using
                        s.Close()

                    End Using
                ElseIf formatClipboard = System.Windows.Forms.DataFormats.Text Then
                    Dim data As String = CType(iData.GetData(formatClipboard), String)
                    ' Example: "a<Tab>b<CR><LF>c<Tab>d<CR><LF>" loses its final line break and so
                    ' gives two rows, not three.
                    If TrimmedEndRow Then
                        If data.EndsWith(Environment.NewLine) Then
                            data = data.Remove(data.LastIndexOf(Environment.NewLine))
                        End If
                    End If
                    ' Each line gets its own parser, so unlike the CSV branch, a quoted field
                    ' cannot span lines.
                    For Each lin As String In Split(data, vbCrLf)
                        Using sr As StringReader =
                                  New StringReader(lin)
                            Using r As Microsoft.VisualBasic.FileIO.TextFieldParser =
                                     New Microsoft.VisualBasic.FileIO.TextFieldParser(sr)
                                Dim currentRow() As String
                                Try
                                    ' With no separator, the whole line becomes a single cell.
                                    If (delimiter = "" OrElse delimiter Is Nothing) Then
                                        currentRow = New String() {lin}
                                    Else
                                        r.TextFieldType = FileIO.FieldType.Delimited
                                        r.Delimiters = New String() {delimiter}
                                        r.HasFieldsEnclosedInQuotes = hasfieldsInQuotes
                                        currentRow = r.ReadFields
                                    End If

                                Catch ex As Exception
                                    ' A line the parser rejects, for example one with unbalanced
                                    ' quotes, is kept as one cell rather than lost.
                                    currentRow = New String() {lin}
                                End Try

                                'Loop through all fields in the current row

                                If currentRow IsNot Nothing Then
                                    For currentColumn = clipboardDt.Columns.Count + 1 To currentRow.Length


                                        clipboardDt.Columns _
                                                   .Add(New DataColumn("Column_" & currentColumn, GetType(String)))
                                    Next
                                    If currentRow.Length > clipboardDt.Columns.Count Then
                                        clipboardDt.Rows.Add(
                                            currentRow.Take(clipboardDt.Columns.Count).ToArray())
                                    Else
                                        clipboardDt.Rows.Add(currentRow)

                                    End If
                                Else
                                    ' TextFieldParser returns Nothing for a blank line. Adding an
                                    ' empty row keeps that blank line as an empty table row, so
                                    ' rows stay aligned with the source.
                                    clipboardDt.Rows.Add(New Object() {})
                                End If

                            End Using

                        End Using
                    Next
                ElseIf formatClipboard = System.Windows.Forms.DataFormats.Html Then
                    Dim tableDelimiter As String = CType(iData.GetData(formatClipboard), String)

                    Dim htmlData As Object = System.Windows.Forms.Clipboard.GetData(System.Windows.Forms.DataFormats.Html)
                    ' Non-string HTML data becomes an empty string, which matches no table and
                    ' yields no rows.
                    Dim dataTableString As String = If(TypeOf htmlData Is String, DirectCast(htmlData, String), "")
                    Dim pattern As String = "<table[^>]*>(.*?)</table>"

                    ' Use RegexOptions.IgnoreCase and RegexOptions.Singleline for case-insensitive and multiline matching.
                    Dim tableMatch As Match = Regex.Match(dataTableString, pattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)

                    ' Only the first <table> in the HTML fragment is used. The column count comes
                    ' from its widest row.
                    If tableMatch.Success Then
                        ' The extracted table content is stored in the first capture group.
                        Dim tableContent As String = tableMatch.Groups(1).Value

                        ' Define a regular expression pattern to match table rows
                        Dim rowPattern As String = "<tr[^>]*>(.*?)</tr>"

                        ' Use RegexOptions.IgnoreCase and RegexOptions.Singleline for case-insensitive and multiline matching.
                        Dim matches As MatchCollection = Regex.Matches(tableContent, rowPattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)

                        ' Loop through each matched row and extract cell values
                        For i = 0 To matches.Count - 1
                            ' The row content is stored in the first capture group.
                            Dim rowContent As String = matches(i).Groups(1).Value

                            ' Define a regular expression pattern to match table cells
                            Dim cellPattern As String = "<t[dh][^>]*>(.*?)</t[dh]>"

                            ' Use RegexOptions.IgnoreCase and RegexOptions.Singleline for case-insensitive and multiline matching.
                            Dim cellMatches As MatchCollection = Regex.Matches(rowContent, cellPattern, RegexOptions.IgnoreCase Or RegexOptions.Singleline)

                            ' Add columns to the DataTable if they don't exist
                            If clipboardDt.Columns.Count < cellMatches.Count Then
                                ' j is 0-based here, so Column_{j+1} keeps the same 1-based names
                                ' as the other branches.
                                For j = clipboardDt.Columns.Count To cellMatches.Count - 1
                                    clipboardDt.Columns.Add(String.Format("Column_{0}", j + 1), GetType(String))
                                Next
                            End If
                            ' Add a new row to the DataTable
                            Dim newRow As DataRow = clipboardDt.NewRow()

                            ' Loop through each matched cell and add the value to the DataTable
                            For j = 0 To cellMatches.Count - 1
                                ' The cell content is stored in the first capture group.
                                Dim cellValue As String = System.Net.WebUtility.HtmlDecode(Regex.Replace(cellMatches(j).Groups(1).Value, "<[^>]*>", ""))

                                ' Set the cell value in the DataTable
                                newRow(j) = cellValue
                            Next

                            clipboardDt.Rows.Add(newRow)
                        Next
                    End If

                End If

            End If

        Catch ex As Exception
            ' A failure is logged and swallowed, and the rows parsed before it are still returned.
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        End Try
        Return clipboardDt
    End Function


    ''' <summary>
    ''' Returns True as soon as the selection contains at least one slide. The loop body runs at
    ''' most once. A count of zero or any exception returns False.
    ''' </summary>
    Protected Friend Function CheckForSelected() As Boolean
        Try
            For a = app.ActiveWindow.Selection.SlideRange.Count To 1 Step -1
                'OK we have a slide selected
                CheckForSelected = True
                Exit Function
            Next
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' When nothing is selected, the nearest slide is selected first so that a slide index is still
    ''' returned. The indexes come back sorted ascending whatever the selection order, e.g. a
    ''' selection of slides 5 and 2 gives {2, 5}. An exception returns the indexes collected up to
    ''' that point.
    ''' </summary>
    Public Shared Function GetSelectedSlideIndex() As Integer()
        Dim selectedSlideIndex As New List(Of Integer)
        Try
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone Then
                AddinCore.Appl.ActiveWindow.Selection.SelectNearestSlide(True)
            End If
            For slidePosition As Integer = 1 To AddinCore.Appl.ActiveWindow.Selection.SlideRange.Count
                selectedSlideIndex.Add(AddinCore.Appl.ActiveWindow.Selection.SlideRange(slidePosition).SlideIndex)
            Next
        Catch ex As Exception

        End Try
        Dim arrIndex as Integer()=selectedSlideIndex.ToArray()
        Array.Sort(arrIndex)
        Return arrIndex
    End Function
#End Region

#Region "Send Mail"
    Protected Friend Sub SendMail(ByVal filename As String, ByVal subject As String, Optional ByVal toName As String = "", Optional ByVal body As String = "")
        ' The mode comes from the emailMethod setting. An empty value behaves like "auto", and an
        ' unrecognised value sends nothing.
        Dim sendMode As String = My.Settings.emailMethod.ToLower()

        If sendMode = "" OrElse sendMode = "auto" Then
            'if MAPI not possible, try Outlook
            If (is64bitOfficeEnvironment) Then
                SendMailOutlook(filename, subject, toName, body)
            Else
                If CStr(SendMailMAPI(filename, subject, toName, body)) <> "" Then
                    SendMailOutlook(filename, subject, toName, body)
                End If
            End If
        ElseIf sendMode = "outlook" Then
            SendMailOutlook(filename, subject, toName, body)
        ElseIf sendMode = "mapi" Then
            Dim mapiError As String = CStr(SendMailMAPI(filename, subject, toName, body))
            If mapiError <> "" Then
                MyMsgBox(mapiError, MsgBoxStyle.Exclamation, "", False, False)
            End If
        ElseIf sendMode = "mailto" Then
            ' Mailto is used only when there is no attachment. Requests with a file are sent
            ' through MAPI instead, and any error is shown to the user.
            If filename = "" Then
                SendMailMailto(filename, subject, toName, body)
            Else
                Dim mapiError As String = CStr(SendMailMAPI(filename, subject, toName, body))
                If mapiError <> "" Then
                    MyMsgBox(mapiError, MsgBoxStyle.Exclamation, "", False, False)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' No return type is declared, so the String result comes back as Object, and callers convert
    ''' it with CStr. The attachment and the recipient are added only when they are non-empty.
    ''' </summary>
    Private Function SendMailMAPI(ByVal filename As String, ByVal subject As String, Optional ByVal toName As String = "", Optional ByVal body As String = "")
        Dim myMAPI = New MAPI
        If filename <> "" Then myMAPI.AddAttachment(filename)
        If toName <> "" Then myMAPI.AddRecipientTo(toName)
        ' A result above 1 means failure (1 is the user's cancel). The last MAPI error text is
        ' returned in that case, and an empty string on success or cancel.
        If myMAPI.SendMailPopup(subject, body) > 1 Then
            Return myMAPI.GetLastError
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' The subject and the HTML-stripped body are percent-escaped, while toName is inserted as
    ''' given. An attachment adds a quoted attachment parameter with spaces turned into %20, e.g.
    ''' "My File.pptx" becomes attachment="My%20File.pptx". Process.Start passes the URI to the
    ''' shell's handler for mailto.
    ''' </summary>
    Private Sub SendMailMailto(ByVal filename As String, ByVal subject As String, Optional ByVal toName As String = "", Optional ByVal body As String = "")
        'Seccond way to send mail using mailto (if Outlook not present)
        body = CommonBL.StripHTML(body)

        system.diagnostics.process.start(String.Format("mailto:{0}?subject={1}&body={2}{3}", _
            toName, Uri.EscapeDataString(subject), Uri.EscapeDataString(body), If(filename<>"", "&attachment=""" & filename.Replace(" ", "%20") & """","")))


    End Sub

#End Region
    
End Class
