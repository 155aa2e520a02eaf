' Implements table commands for PowerPoint: column and row gaps, a header underline, stripes, a
' combined format pass, inserting columns and rows, centring, evenly sized columns, layout
' optimisation, text-box-to-table conversion, multi-column sorting and moving rows or columns.
' Most commands find their table through GetTable, which may select the slide's only table so that
' later reads of Selection.ShapeRange reach it. Toggle state lives in shape tags holding "1" or
' "0", and IsFeatureOn reads them so that a call without an explicit value flips the feature.
' Sorting and moving capture each cell's text and TextFrameFormat, reorder the captures and write
' them back. Option Compare Text makes the tag string comparisons case-insensitive.
Option Compare Text

Imports System.Windows.Forms
Imports NetOffice
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace Features
''' <summary>
''' Holds only shared members. Most entry points catch their own exceptions and log them through
''' CommonBL.SaveLog rather than letting them reach the caller.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Tables
    ''' <summary>
    ''' Weight in points of the header underline that SetHeader and SetTableFormatAll draw.
    ''' </summary>
    Private Const _BorderThickness As Double = 1.5
    ''' <summary>
    ''' Width limit for recognising an existing gap column, always paired with a test that the
    ''' column's first-row cell is empty. SetHeader, column-gap removal, SetTableFormatAll and
    ''' EquallyDistribute use it.
    ''' </summary>
    Private Const _MinColGapWidth As Integer = 40
    ''' <summary>
    ''' Height limit in points for rows treated as gap rows. It is also reused as the pass limit in
    ''' OptimiseTableLayout and as the padding width in DebugTable.
    ''' </summary>
    Private Const _MinRowGapWidth As Integer = 10
    ''' <summary>
    ''' Tag values for an enabled or disabled feature. IsFeatureOn compares only against _OnTag, so
    ''' any other stored value counts as off.
    ''' </summary>
    Private Const _OnTag As String = "1"
    Private Const _OffTag As String = "0"

    ''' <summary>
    ''' Reports whether the selected shape range carries the controlid tag set to "1". With nothing
    ''' or only slides selected it returns False, and any COM failure is swallowed and also yields
    ''' False. A caller that toggles with Not IsFeatureOn(...) therefore switches the feature on in
    ''' those cases.
    ''' </summary>
    Private Shared Function IsFeatureOn(ByVal controlid As String) As Boolean
        Try
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone Then
                Return False
            End If
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides Then
                Return False
            End If
            ' The Count check lets an untagged shape answer False without a tag lookup.
            Return AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags.Count > 0 AndAlso AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags(controlid) = _OnTag
        Catch
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Records a feature's state on the selected shape range. Failures are logged at debug level
    ''' and are not raised.
    ''' </summary>
    Private Shared Sub SetTag(ByVal shortSenderid As String, ByVal isPressed As Boolean)
        Try
            AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags.Add(shortSenderid, If(isPressed, _OnTag, _OffTag))
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.Connect, "Exception: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts or removes thin empty columns between data columns, toggling from the ColGaps tag
    ''' when enable is omitted. Inserting splits column i, gives the new right half a 15-point width
    ''' and takes that width back from the neighbouring columns so the table keeps its total width.
    ''' Removing merges each narrow column with an empty header into its right neighbour and hands
    ''' half its width to each side. The tag is written in Finally, so it changes even when the
    ''' table work fails.
    ''' </summary>
    Protected Friend Shared Sub SetColGaps(Optional enable As Boolean? = Nothing)
        Dim colWidth As Single
        Dim merged_border_col_RBG As Integer
        Dim merged_border_col_transparency As Single
        Dim merged_border_col_style As Single
        Dim merged_border_col_visibility As MsoTriState
        Dim i As Integer
        ' Width of the gaps this method creates. It is distinct from the 40-point _MinColGapWidth
        ' used to recognise gaps on removal, so a created gap always falls under the removal
        ' limit.
        Dim minColGapWidth As Integer = 15
        ' Slack added to the gap width: both neighbours must be wider than 20 points before a gap
        ' is made. An existing 15-point gap therefore never gets a second gap beside it.
        Dim minGapWidth As Integer = 5

        Try
            Dim tbl As Table = GetTable()

            ' Nothing means toggle from the stored tag. True or False forces the state, as
            ' DefaultFormat and SetTableFormatAll do.
            If Not enable.HasValue Then enable = Not IsFeatureOn("ColGaps")
            If IsNothing(tbl) = False Then
                i = 1
                ' Columns.Count is read again on every pass because splits and merges change it.
                ' The loop stops before the last column since each step also looks at column i+1.
                While i < tbl.Columns.Count
                    If enable Then    'SETTING COL GAPS
                        If tbl.Columns(i).Width > minColGapWidth + minGapWidth AndAlso tbl.Columns(i + 1).Width > minColGapWidth + minGapWidth Then    'only make a column gap if neighbouring columns are wide enough
                            colWidth = tbl.Columns(i).Width  'Save the column width before we split it
                            For r As Integer = 1 To tbl.Rows.Count
                                ' Splitting each row's cell in column i into one row by two
                                ' columns inserts the new column i+1 across the whole table.
                                tbl.Cell(r, i).Split(1, 2)
                            Next
                            tbl.Columns(i + 1).Width = CSng(minColGapWidth)        'set the gapwidth
                            ' Worked example for three 100-point columns. At i = 1 the first
                            ' column gives up half the gap: 100 - 7.5 = 92.5. At i = 3 the column
                            ' gives up the whole gap: 85. After the last-column trim below, the
                            ' widths are 92.5, 15, 85, 15, 92.5, which still sum to 300.
                            tbl.Columns(i).Width = colWidth - CSng(tbl.Columns(i + 1).Width / IIf(i = 1 OrElse i = tbl.Columns.Count - 1, 2, 1))        'set the default width of col 1
                            ClearBorder(tbl.Cell(1, i + 1), PpBorderType.ppBorderBottom)        'if the gap's header cell has a bottom border, remove it
                            ' Moves onto the new gap column so that the loop's own increment lands
                            ' on the original next column.
                            i += 1
                            ' When the gap sits just before the last column, the last column gives
                            ' up the other half of a gap width. The two outer columns together pay
                            ' for one gap, and each inner split column pays for its own.
                            If i + 1 = tbl.Columns.Count Then
                                tbl.Columns(i + 1).Width = tbl.Columns(i + 1).Width - (minColGapWidth / 2)
                            End If
                        End If
                    Else    'REMOVING COL GAPS
                        ' On removal, a column other than the last counts as a gap when it is at
                        ' most 40 points wide and its first-row cell is empty. A narrow column
                        ' with header text is kept.
                        If i <> tbl.Columns.Count AndAlso tbl.Columns(i).Width <= _MinColGapWidth AndAlso tbl.Columns(i).Cells(1).Shape.TextFrame.TextRange.Text.Length = 0 Then
                            colWidth = tbl.Columns(i).Width
                            ' Half the gap goes to each neighbour before the merge, so the totals
                            ' come back. For 92.5, 15, 92.5 the first column becomes 100, the
                            ' right column becomes 85, and the merge of 15 + 85 gives 100.
                            tbl.Columns(i - 1).Width += colWidth / 2
                            tbl.Columns(i + 1).Width -= colWidth / 2
                            For r As Integer = 1 To tbl.Rows.Count
                                ' The right-hand cell's bottom-border settings are captured before
                                ' Merge and written back afterwards, so the merged cell keeps that
                                ' cell's underline.
                                merged_border_col_RBG = tbl.Cell(r, i + 1).Borders(PpBorderType.ppBorderBottom).ForeColor.RGB
                                merged_border_col_transparency = tbl.Cell(r, i + 1).Borders(PpBorderType.ppBorderBottom).Transparency
                                merged_border_col_style = Math.Round(tbl.Cell(r, i + 1).Borders(PpBorderType.ppBorderBottom).Weight, 1)
                                merged_border_col_visibility = tbl.Cell(r, i + 1).Borders(PpBorderType.ppBorderBottom).Visible
                                tbl.Cell(r, i).Merge(tbl.Cell(r, i + 1))
                                tbl.Cell(r, i).Borders(PpBorderType.ppBorderBottom).ForeColor.RGB = merged_border_col_RBG
                                ' Transparency and weight are copied back only for a visible
                                ' border. Colour and visibility are restored either way.
                                If CInt(merged_border_col_visibility) = -1 Then  'if the original bottom border is visible
                                    tbl.Cell(r, i).Borders(PpBorderType.ppBorderBottom).Transparency = Math.Round(merged_border_col_transparency, 1)
                                    tbl.Cell(r, i).Borders(PpBorderType.ppBorderBottom).Weight = merged_border_col_style
                                End If
                                tbl.Cell(r, i).Borders(PpBorderType.ppBorderBottom).Visible = merged_border_col_visibility
                            Next
                            ' Steps back so the increment examines index i again, which now holds
                            ' the merged, wider column.
                            i -= 1
                        End If
                    End If
                    i += 1
                End While
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            ' Runs even after an exception, so the ColGaps tag reflects the requested state, not
            ' the state the table reached.
            SetTag("ColGaps", enable)
            CommonBL.SaveLog("Set Table Col Gaps", LogType.Action)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts or removes thin empty rows between data rows, toggling from the RowGaps tag when
    ''' enable is Nothing. The scan starts at row 2, so gaps are only placed between two existing
    ''' rows, and removal never touches rows 1 or the last row. Gap rows get 1-point text, a fully
    ''' transparent fill and 3.6-point margins so they can shrink as far as their content allows.
    ''' </summary>
    Protected Friend Shared Sub SetRowGaps(ByVal enable As Boolean?, ByVal headerReqd As CheckState)
        Dim rowHeight As Single
        Dim i As Integer
        Dim tbl As Table
        Dim gapRow As Row
        Dim first_row As Boolean = True

        Try
            tbl = GetTable()
            If Not enable.HasValue Then enable = Not IsFeatureOn("RowGaps")
            If IsNothing(tbl) = False Then

                i = 2

                ' Rows.Count is read again on each pass because rows are added and deleted inside
                ' the loop.
                While i <= tbl.Rows.Count
                    If enable Then 'SETTING ROW GAPS
                        ' A gap is added only when this row and the one above are both taller than
                        ' 10 points. This skips pairs where either row is already gap-sized.
                        If tbl.Rows(i).Height > _MinRowGapWidth AndAlso tbl.Rows(i - 1).Height > _MinRowGapWidth Then
                            rowHeight = tbl.Rows(i).Height
                            ' Rows.Add(i) inserts the new row before row i, which pushes the
                            ' original row i down to i+1.
                            gapRow = tbl.Rows.Add(i)
                            ' Asks for zero height. The row can only shrink as far as its text and
                            ' margins allow, which is why the cells get tiny text and small
                            ' margins below.
                            gapRow.Height = 0

                            For t As Integer = 1 To tbl.Columns.Count
                                ' Only the first gap row added in this call has its bottom border
                                ' cleared. Later gap rows keep whatever bottom border the
                                ' insertion gave them.
                                If first_row = True Then ClearBorder(gapRow.Cells(t), PpBorderType.ppBorderBottom)
                                gapRow.Cells(t).Shape.TextFrame.TextRange.Font.Size = 1
                                gapRow.Cells(t).Shape.Fill.Transparency = 1
                                gapRow.Cells(t).Shape.TextFrame.MarginTop = 3.6
                                gapRow.Cells(t).Shape.TextFrame.MarginBottom = 3.6
                                gapRow.Cells(t).Shape.TextFrame.MarginLeft = 3.6
                                gapRow.Cells(t).Shape.TextFrame.MarginRight = 3.6
                            Next
                            ' Skips the original row, now at i+1. With the loop increment, the
                            ' next check pairs the next original row with it.
                            i += 1
                            first_row = False
                        End If
                    Else    'REMOVING ROW GAPS
                        ' Removal deletes any row other than the last that is 10 points tall or
                        ' less, whether or not it was made as a gap. It then steps back so the row
                        ' that moves up into index i is checked too.
                        If i <> tbl.Rows.Count AndAlso tbl.Rows(i).Height <= _MinRowGapWidth Then
                            rowHeight = tbl.Rows(i).Height
                            tbl.Rows(i).Delete()
                            i -= 1
                        End If
                    End If
                    i += 1
                End While
            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            ' As in SetColGaps, the RowGaps tag is written even after a failure.
            SetTag("RowGaps", enable)
            CommonBL.SaveLog("Set Table Row Gaps", LogType.Action)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the default look in a fixed order: header underline on, stripes off, column gaps on,
    ''' row gaps off, then white text on transparent cells is recoloured. Each step looks the table
    ''' up again through GetTable.
    ''' </summary>
    Protected Friend Shared Sub DefaultFormat()
        If CommonBL.CheckWindowIsOpen(False, True) Then
            SetHeader(True)
            ' Stripes are turned off before the gaps change. This hides the cell fills, clears
            ' right borders and clears the bottom borders below row 1.
            SetStripes(False)
            SetColGaps(True)
            SetRowGaps(False, CheckState.Unchecked)
            ' Runs last so it sees the transparent fills that the earlier steps set.
            FixWhiteOnWhiteText()
        End If
    End Sub

    ''' <summary>
    ''' Formats row 1 as a header. Data columns get a 1.5-point accent bottom border. Gap columns
    ''' (narrower than 40 points with no text) get no border, and so does every column when enable
    ''' is False. Every header cell's fill becomes fully transparent either way, so white header
    ''' text is switched to the theme's Dark1 colour.
    ''' </summary>
    Protected Friend Shared Sub SetHeader(ByVal enable As Boolean)
        Try
            Dim tbl As Table = GetTable()
            Dim cl As Cell
            If IsNothing(tbl) = False Then
                For i As Integer = 1 To tbl.Columns.Count
                    cl = tbl.Cell(1, i)
                    ' VB evaluates And before Or, so the condition reads (narrow And empty) Or Not
                    ' enable.
                    If tbl.Columns(i).Width < _MinColGapWidth And cl.Shape.TextFrame.TextRange.Text.Length = 0 Or enable = False Then
                        ClearBorder(cl, PpBorderType.ppBorderBottom)
                        cl.Shape.Fill.Transparency = 1
                    Else
                        SetBorder(cl, PpBorderType.ppBorderBottom, _BorderThickness, PpColorSchemeIndex.ppAccent1)
                        cl.Shape.Fill.Transparency = 1
                    End If

                    ' HasText is tested against msoFalse rather than msoTrue, so a mixed answer
                    ' also counts as having text.
                    If cl.Shape.TextFrame.HasText <> MsoTriState.msoFalse AndAlso cl.Shape.TextFrame.TextRange.Font.Color.RGB = vbWhite Then
                        cl.Shape.TextFrame.TextRange.Font.Color.ObjectThemeColor = OfficeApi.Enums.MsoThemeColorIndex.msoThemeColorDark1
                    End If

                Next
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            CommonBL.SaveLog("Set Table Header", LogType.Action)
        End Try
    End Sub

    ''' <summary>
    ''' Visits every cell, column by column, and recolours white text to the theme's Dark1 colour
    ''' wherever the cell fill is fully transparent (Transparency = 1). Cells with any visible fill
    ''' keep their text colour.
    ''' </summary>
    Protected Friend Shared Sub FixWhiteOnWhiteText()
        Try
            Dim tbl As Table = GetTable()
            Dim cl As Cell
            If IsNothing(tbl) = False Then
                For c As Integer = 1 To tbl.Columns.Count
                    For r As Integer = 1 To tbl.Rows.Count
                        cl = tbl.Cell(r, c)
                        If cl.Shape.Fill.Transparency = 1 AndAlso cl.Shape.TextFrame.HasText <> MsoTriState.msoFalse AndAlso cl.Shape.TextFrame.TextRange.Font.Color.RGB = vbWhite Then
                            cl.Shape.TextFrame.TextRange.Font.Color.ObjectThemeColor = OfficeApi.Enums.MsoThemeColorIndex.msoThemeColorDark1
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shades alternate data rows light grey, toggling from the Stripes tag when enable is Nothing.
    ''' When switching on, it asks whether row 1 is a header if the table has no HEADER tag yet or
    ''' Ctrl is held, and stores the answer in that tag. The ROWGAPS, HORIBOXES and HEADER tags then
    ''' decide which rows are data rows and whether the first column gets its saved fill. Unshaded
    ''' rows lose their fill and inner borders, and the outer border is removed.
    ''' </summary>
    Protected Friend Shared Sub SetStripes(Optional enable As Boolean? = Nothing)
        Dim rowCount As Integer
        Dim cellCount As Integer
        Dim tbl As Table = Nothing
        Dim ForColRow As Boolean = False
        Dim cloud_overlay As Boolean = False
        Dim tRow As Row
        Dim act_row As Integer = 0
        Dim originalColFillColor As Global.System.Drawing.Color
        Dim ctrlPressed As Boolean

        If CommonBL.CheckWindowIsOpen(False, True) Then
            ' Ctrl is sampled before any dialog opens, so holding it while starting the command
            ' brings the header question back.
            ctrlPressed = Global.System.Windows.Forms.Control.ModifierKeys = Keys.Control
            If Not enable.HasValue Then enable = Not IsFeatureOn("Stripes")
            If enable <> False Then
                ' With nothing or only a slide selected, GetTable selects the slide's only table, so the
                ' header tag below is read from it.
                If (AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone OrElse AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides) AndAlso GetTable() Is Nothing Then Exit Sub
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags("HEADER") = "" Or ctrlPressed = True Then
                    Select Case CommonBL.MyMsgBox("Does your table have a header row?", MsgBoxStyle.YesNo, "", False, False)
                        Case MsgBoxResult.Yes
                            AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags.Add("HEADER", _OnTag)
                        Case MsgBoxResult.No
                            AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags.Add("HEADER", _OffTag)
                    End Select
                End If
            End If
            ' Using disposes the progress form even when the Try block throws, and Finally also
            ' hides it.
            Using pbar As New MyProgressBar
                Try
                    pbar.Text = "Set Stripes - " & pbar.Text

                    tbl = GetTable()
                    If IsNothing(tbl) = False Then
                        With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                            ' With no tags at all the defaults stand: no row gaps, no first-column
                            ' fill, and act_row 0, meaning no header.
                            If .Tags.Count > 0 Then
                                If .Tags("ROWGAPS") = _OnTag Then
                                    cloud_overlay = True
                                End If
                                If .Tags("HORIBOXES") = _OnTag Then
                                    ForColRow = True
                                    ' COLFILLCOLOR holds a colour as the decimal text of an ARGB
                                    ' integer. Only its R, G and B parts are used below.
                                    originalColFillColor = Global.System.Drawing.Color.FromArgb(Convert.ToInt32(AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags("COLFILLCOLOR")))
                                End If
                                If .Tags("HEADER") = _OnTag Then
                                    ' act_row counts the leading rows that are not data: one for a
                                    ' header, two for a header followed by a gap row.
                                    If cloud_overlay Then act_row = 2 Else act_row = 1
                                Else
                                    act_row = 0
                                End If
                            End If
                        End With

                        ' Sized for one step per cell plus four steps for the outer borders.
                        pbar.ProgressBar.Maximum = tbl.Columns.Count * tbl.Rows.Count + 4
                        pbar.Show()

                        ' The table shape's own fill is hidden so that only the cell fills colour
                        ' the table.
                        tbl.Parent.Fill.Visible = MsoTriState.msoFalse

                        For Each tRow In tbl.Rows
                            rowCount += 1
                            pbar.ProgressBar.PerformStep()
                            ' Without row gaps, stripes start after the first data row. With a
                            ' header (act_row 1) rows 3, 5, 7... are shaded. With no header
                            ' (act_row 0) rows 2, 4, 6... are shaded. The first data row therefore
                            ' always stays unshaded.
                            If enable <> False AndAlso cloud_overlay = False AndAlso rowCount > act_row + 1 AndAlso (rowCount + act_row) Mod 2 = 0 Then
                                'Set stripes
                                For cellCount = 1 To tRow.Cells.Count
                                    pbar.ProgressBar.PerformStep()
                                    With tRow.Cells(cellCount).Shape
                                        .Fill.Solid()
                                        .Fill.ForeColor.RGB = RGB(226, 226, 226)
                                        .Fill.BackColor.RGB = RGB(226, 226, 226)
                                        .Fill.Transparency = 0
                                    End With
                                    ' Shaded cells also lose their right border, so no vertical
                                    ' line crosses the grey band.
                                    ClearBorder(tRow.Cells(cellCount), PpBorderType.ppBorderRight)
                                Next
                            ElseIf enable <> False AndAlso cloud_overlay = True AndAlso rowCount > act_row AndAlso (rowCount - 3 - act_row) Mod 4 = 0 Then
                                'Set stripes
                                For cellCount = 1 To tRow.Cells.Count
                                    ' In this branch row gaps are on, and (rowCount - 3 - act_row)
                                    ' Mod 4 = 0 picks rows 5, 9, 13... with a header and gap row
                                    ' (act_row 2), or rows 3, 7, 11... without a header. Since
                                    ' data and gap rows alternate, that is every second data row.
                                    pbar.ProgressBar.PerformStep()
                                    With tRow.Cells(cellCount).Shape
                                        .Fill.Solid()
                                        .Fill.ForeColor.RGB = RGB(226, 226, 226)
                                        .Fill.BackColor.RGB = RGB(226, 226, 226)
                                        .Fill.Transparency = 0
                                    End With
                                    ClearBorder(tRow.Cells(cellCount), PpBorderType.ppBorderRight)
                                Next
                            Else
                                ' Any other row loses its fill and right borders. Rows after the
                                ' first also lose their bottom border, which leaves row 1's
                                ' underline alone.
                                For cellCount = 1 To tRow.Cells.Count
                                    pbar.ProgressBar.PerformStep()
                                    tRow.Cells(cellCount).Shape.Fill.Visible = False
                                    ' ClearBorder is late-bound, so it accepts the row's whole
                                    ' cell range as well as a single cell.
                                    ClearBorder(tRow.Cells, PpBorderType.ppBorderRight)
                                    If rowCount > 1 Then ClearBorder(tRow.Cells, PpBorderType.ppBorderBottom)
                                Next
                            End If
                            ' With HORIBOXES on, the first cell of each data row is filled with
                            ' the saved colour, centred and given white text. Row 1 qualifies only
                            ' when there is no header. With row gaps only odd rows qualify, and
                            ' those are the data rows in both header layouts.
                            If (rowCount = 1 And act_row = 0 Or rowCount > 1) And ForColRow Then
                                If (cloud_overlay AndAlso rowCount Mod 2 = 1) Or cloud_overlay = False Then
                                    With tRow.Cells(1).Shape
                                        .Fill.Visible = MsoTriState.msoTrue
                                        .Fill.Solid()
                                        .Fill.ForeColor.RGB = RGB(originalColFillColor.R, originalColFillColor.G, originalColFillColor.B)
                                        .TextFrame.HorizontalAnchor = OfficeApi.Enums.MsoHorizontalAnchor.msoAnchorCenter
                                        .TextFrame.VerticalAnchor = OfficeApi.Enums.MsoVerticalAnchor.msoAnchorMiddle
                                        .TextFrame.TextRange.Font.Color.RGB = RGB(255, 255, 255)
                                    End With
                                End If
                            End If
                        Next

                        'Table Borders
                        ClearBorder(tbl.Columns(1).Cells, PpBorderType.ppBorderLeft)
                        pbar.ProgressBar.PerformStep()
                        ' Together with the left-edge clear just above, these calls remove the
                        ' table's whole outer border, one progress step each.
                        ClearBorder(tbl.Rows(1).Cells, PpBorderType.ppBorderTop)
                        pbar.ProgressBar.PerformStep()
                        ClearBorder(tbl.Columns(tbl.Columns.Count).Cells, PpBorderType.ppBorderRight)
                        pbar.ProgressBar.PerformStep()
                        ClearBorder(tbl.Rows(tbl.Rows.Count).Cells, PpBorderType.ppBorderBottom)
                        pbar.ProgressBar.PerformStep()

                        tbl.Parent.BlackWhiteMode = OfficeApi.Enums.MsoBlackWhiteMode.msoBlackWhiteGrayScale

                        'Setting Stripes on
                        AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Tags.Add("STRIPES", _OnTag)
                    Else
                        CommonBL.MyMsgBox("Selected shape must be a table", MsgBoxStyle.Information, "", False, False)
                    End If

                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
                Finally
                    SetTag("Stripes", enable)
                    CommonBL.SaveLog("Set Table Stripes", LogType.Action)
                    pbar.Hide()
                End Try
            End Using

        End If
    End Sub

    ''' <summary>
    ''' Applies every option from the format dialog in one pass. Column gaps are removed first, and
    ''' row gaps are set or removed before the row loop; an indeterminate state leaves them alone.
    ''' The loop then styles the header row, stripes, first-column fill and white first-column
    ''' borders cell by cell. Column gaps are added only at the end, after the outer borders are
    ''' cleared. needToClear plays the role that act_row plays in SetStripes.
    ''' </summary>
    Protected Friend Shared Sub SetTableFormatAll(ByVal headerReqd As CheckState, ByVal stripes As CheckState, ByVal rowGaps As CheckState, ByVal colGaps As CheckState, ByVal leftColFill As CheckState, ByVal headerUnderlineColor As Global.System.Drawing.Color, ByVal colFill As Global.System.Drawing.Color, ByVal cellBorder As CheckState)
        Dim rowCount As Integer
        Dim cellCount As Integer
        Dim cellCheck As Boolean = False
        Dim tbl As Table = Nothing
        Dim tRow As Row
        Dim needToClear As Integer = 0
        Dim shapeIsObject As Object

        Using pbar As New MyProgressBar
            Try
                pbar.Text = "Set Table Format - " & pbar.Text

                tbl = GetTable()
                If IsNothing(tbl) = False Then
                    ' needToClear counts the non-data rows at the top: 2 for a header plus gap
                    ' row, 1 for a header alone, 0 for no header.
                    If headerReqd = CheckState.Checked Then
                        If rowGaps = CheckState.Checked Then
                            needToClear = 2
                        Else
                            needToClear = 1
                        End If
                    Else
                        needToClear = 0
                    End If
                    ' Sized as a rough budget covering the cells plus the block increments for the
                    ' gap passes.
                    pbar.ProgressBar.Maximum = (tbl.Columns.Count + 2) * (tbl.Rows.Count + 2)

                    pbar.Show()

                    ' Only Unchecked removes column gaps here. Checked adds them after the loop,
                    ' and Indeterminate leaves them as they are.
                    If colGaps = CheckState.Unchecked Then SetColGaps(False)
                    pbar.ProgressBar.Increment(tbl.Columns.Count)
                    If rowGaps = CheckState.Unchecked Then
                        SetRowGaps(False, headerReqd)
                    ElseIf rowGaps = CheckState.Checked Then
                        SetRowGaps(True, headerReqd)
                    End If
                    pbar.ProgressBar.Increment(tbl.Rows.Count)
                    For Each tRow In tbl.Rows
                        rowCount += 1
                        For cellCount = 1 To tRow.Cells.Count
                            pbar.ProgressBar.PerformStep()
                            ' Header row. Gap cells (narrower than 40 points and empty) get no
                            ' underline, and so does the top-left cell when the first column is
                            ' not filled. The other cells get the chosen underline colour, no
                            ' fill, no right border and Dark1 text.
                            If rowCount = 1 AndAlso headerReqd = CheckState.Checked Then
                                If tbl.Columns(cellCount).Width < _MinColGapWidth And tbl.Cell(1, cellCount).Shape.TextFrame.TextRange.Text.Length = 0 Or (rowCount = 1 And cellCount = 1 And headerReqd = CheckState.Checked And leftColFill = CheckState.Unchecked) Then
                                    ClearBorder(tbl.Cell(rowCount, cellCount), PpBorderType.ppBorderBottom)
                                    tbl.Cell(rowCount, cellCount).Shape.Fill.Visible = False

                                Else
                                    ' RGB() packs the chosen System.Drawing colour into the
                                    ' integer form PowerPoint uses, leaving out its alpha.
                                    SetBorder(tbl.Cell(rowCount, cellCount), PpBorderType.ppBorderBottom, _BorderThickness, RGB(headerUnderlineColor.R, headerUnderlineColor.G, headerUnderlineColor.B))
                                    tbl.Cell(rowCount, cellCount).Shape.Fill.Visible = False
                                    ClearBorder(tbl.Cell(rowCount, cellCount), PpBorderType.ppBorderRight)
                                    tbl.Cell(rowCount, cellCount).Shape.TextFrame.TextRange.Font.Color.ObjectThemeColor = OfficeApi.Enums.MsoThemeColorIndex.msoThemeColorDark1
                                End If
                            ElseIf (rowCount > needToClear + 1 AndAlso (rowCount + needToClear) Mod 2 = 0) AndAlso stripes = CheckState.Checked AndAlso rowGaps <> CheckState.Checked Then
                                With tRow.Cells(cellCount).Shape
                                    .Fill.Solid()
                                    .Fill.ForeColor.RGB = RGB(226, 226, 226)
                                    .Fill.BackColor.RGB = RGB(226, 226, 226)
                                    .Fill.Transparency = 0
                                End With
                                shapeIsObject = tRow.Cells(cellCount)
                                ClearBorder(shapeIsObject, PpBorderType.ppBorderRight)
                            ElseIf stripes = CheckState.Checked AndAlso rowGaps = CheckState.Checked AndAlso rowCount > needToClear AndAlso (rowCount - 3 - needToClear) Mod 4 = 0 Then
                                With tRow.Cells(cellCount).Shape
                                    .Fill.Solid()
                                    .Fill.ForeColor.RGB = RGB(226, 226, 226)
                                    .Fill.BackColor.RGB = RGB(226, 226, 226)
                                    .Fill.Transparency = 0
                                End With
                                shapeIsObject = tRow.Cells(cellCount)
                                ClearBorder(shapeIsObject, PpBorderType.ppBorderRight)
                            Else
                                ' Unshaded cells lose their fill and right border. Below row 1
                                ' they also lose the bottom border, so only the first row keeps an
                                ' underline.
                                shapeIsObject = tRow.Cells(cellCount)
                                tRow.Cells(cellCount).Shape.Fill.Visible = False
                                ClearBorder(shapeIsObject, PpBorderType.ppBorderRight)
                                If rowCount > 1 Then ClearBorder(shapeIsObject, PpBorderType.ppBorderBottom)
                            End If
                            ' First-column fill applies to column 1 of every row after row 1, and
                            ' to row 1 as well when there is no header. With row gaps checked only
                            ' odd rows qualify, which are the data rows. cellCheck records that at
                            ' least one cell was filled.
                            If (rowCount = 1 And cellCount = 1 And headerReqd = CheckState.Unchecked And leftColFill = CheckState.Checked) OrElse (rowCount > 1 AndAlso cellCount = 1 AndAlso leftColFill = CheckState.Checked) Then
                                With tRow.Cells(cellCount).Shape
                                    If ((rowGaps = CheckState.Checked AndAlso rowCount Mod 2 = 1) OrElse rowGaps <> CheckState.Checked) Then
                                        .Fill.Visible = MsoTriState.msoTrue
                                        .Fill.Solid()
                                        .Fill.ForeColor.RGB = RGB(colFill.R, colFill.G, colFill.B)
                                        .TextFrame.HorizontalAnchor = OfficeApi.Enums.MsoHorizontalAnchor.msoAnchorCenter
                                        .TextFrame.VerticalAnchor = OfficeApi.Enums.MsoVerticalAnchor.msoAnchorMiddle
                                        .TextFrame.TextRange.Font.Color.RGB = RGB(255, 255, 255)
                                        cellCheck = True
                                    End If
                                End With
                            End If
                        Next

                        ' With a header, row 1 is skipped. Otherwise every row's first cell gets a
                        ' 4.5-point white border on all four sides when cellBorder is checked.
                        If cellBorder = CheckState.Checked And ((rowCount > 1 And needToClear >= 1) Or needToClear = 0) Then   'need to stay conscious of when it's empty because of no header row
                            SetBorder(tbl.Cell(rowCount, 1), PpBorderType.ppBorderBottom, 4.5, RGB(255, 255, 255))
                            SetBorder(tbl.Cell(rowCount, 1), PpBorderType.ppBorderTop, 4.5, RGB(255, 255, 255))
                            SetBorder(tbl.Cell(rowCount, 1), PpBorderType.ppBorderRight, 4.5, RGB(255, 255, 255))
                            SetBorder(tbl.Cell(rowCount, 1), PpBorderType.ppBorderLeft, 4.5, RGB(255, 255, 255))
                        End If
                    Next

                    'Table Borders
                    If Not cellCheck Or rowGaps = CheckState.Checked Then ClearBorder(tbl.Columns(1).Cells, PpBorderType.ppBorderLeft)
                    ' The left and bottom outer edges are cleared unless a first-column fill was
                    ' applied without row gaps, in which case the filled cells keep those edges.
                    ' The top and right edges are always cleared.
                    If Not cellCheck Or rowGaps = CheckState.Checked Then ClearBorder(tbl.Rows(tbl.Rows.Count).Cells, PpBorderType.ppBorderBottom)
                    ClearBorder(tbl.Rows(1).Cells, PpBorderType.ppBorderTop)
                    ClearBorder(tbl.Columns(tbl.Columns.Count).Cells, PpBorderType.ppBorderRight)
                    ' Gaps are inserted only after the formatting pass. SetColGaps then clears
                    ' each new gap's header underline.
                    If colGaps = CheckState.Checked Then SetColGaps(True)
                    pbar.ProgressBar.Increment(tbl.Columns.Count)

                    ' Recolours white text left on cells whose fill is now transparent, such as
                    ' body cells whose fill was hidden above.
                    FixWhiteOnWhiteText()

                    tbl.Parent.BlackWhiteMode = OfficeApi.Enums.MsoBlackWhiteMode.msoBlackWhiteGrayScale
                Else
                    CommonBL.MyMsgBox("Selected shape must be a table", MsgBoxStyle.Information, "", False, False)
                End If
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
            Finally
                CommonBL.SaveLog("Set Table Stripes", LogType.Action)
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Finds the table a command should act on. A selected table shape, or text being edited inside
    ''' a table, gives that table. Any other shape selection or text outside a table shows a message
    ''' and gives Nothing. With nothing or only slides selected, it switches to the normal view
    ''' pane. If the first selected slide holds exactly one table, it selects that table's shape and
    ''' returns the table; otherwise a message appears and Nothing is returned. Exceptions are
    ''' logged and also give Nothing.
    ''' </summary>
    Protected Friend Shared Function GetTable() As Table
        Try
            Dim shapeIsObject As Object = Nothing

            If CommonBL.CheckWindowIsOpen(False, True) = False Then Return Nothing

            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then           'If we have one or more shapes selected
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoFalse Then ' we can't rely on the shapes having names with TABLE in them or of type 19!
                    CommonBL.MyMsgBox("Selected shape must be a table", MsgBoxStyle.Exclamation, "", False, False)
                ElseIf AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                    shapeIsObject = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table
                Else
                    ' Reached when HasTable is neither msoTrue nor msoFalse, such as the mixed
                    ' state of a range of several shapes.
                    CommonBL.MyMsgBox("Selected shape must be a table", MsgBoxStyle.Exclamation, "", False, False)
                End If
            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then        'If we have a cell selected
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                    shapeIsObject = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table
                Else
                    CommonBL.MyMsgBox("Selected shape must be a table", MsgBoxStyle.Exclamation, "", False, False)
                End If
            Else
                Dim onlyTable As Table = Nothing
                Dim multipleTables As Boolean = False
                If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone OrElse AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionSlides Then
                    Dim win As DocumentWindow = AddinCore.Appl.ActiveWindow
                    CommonBL.ActivatePane(AddinCore.Appl, PpViewType.ppViewNormal)
                    ' Only the first slide of the selected range is scanned. The loop keeps going
                    ' after a table is found, so a second table can mark the slide as ambiguous.
                    For i As Integer = 1 To CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), _Slide).Shapes.Count
                        If CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), _Slide).Shapes(i).HasTable Then
                            If onlyTable Is Nothing Then
                                onlyTable = CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), _Slide).Shapes(i).Table
                            Else
                                multipleTables = True
                            End If
                        End If
                    Next
                End If
                If onlyTable IsNot Nothing AndAlso multipleTables = False Then
                    ' Selecting the shape is a side effect that callers rely on. Afterwards
                    ' Selection.ShapeRange is that table, so its tags can be read and written.
                    CType(onlyTable.Parent, Shape).Select()
                    shapeIsObject = onlyTable
                Else
                    CommonBL.MyMsgBox("Selected shape must be a table", MsgBoxStyle.Exclamation, "", False, False)
                    Return Nothing
                End If
            End If
            Return CType(shapeIsObject, Table)

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Untyped parameters make the calls late-bound, so vVariant may be a Cell or a cell range. It
    ''' sets the edge's weight and colour and makes the edge visible and opaque.
    ''' </summary>
    Private Shared Sub SetBorder(ByVal vVariant, ByVal pEdge, ByVal sThick, ByVal aRGB)
        With vVariant.Borders(pEdge)
            .Weight = sThick
            With .ForeColor
                .RGB = aRGB
            End With
            .Visible = True
            .Transparency = 0
        End With
    End Sub

    ''' <summary>
    ''' Hides one edge of a Cell or cell range, also setting its weight to 0.
    ''' </summary>
    Private Shared Sub ClearBorder(ByVal vVariant As Object, ByVal pEdge As PpBorderType)
        With vVariant.Borders(pEdge)
            .Weight = 0
            .Transparency = 0
            .Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Inserts columns next to the selection. With the table shape selected, it finds the first
    ''' column holding a selected cell and adds a column before index selectedColumn + colOffsetPos.
    ''' Left (0) therefore inserts before that column and Right (1) before the next; for the last
    ''' column with Right, -1 is passed instead. When editing text in the table, it adds as many
    ''' columns as are selected, left of the leftmost or right of the rightmost. With every column
    ''' selected it adds one column at the start or the end.
    ''' </summary>
    Protected Friend Shared Sub InsertColumn(ByVal colOffsetPos As ColumnLocation, Optional fromMouseClick As Boolean = True)
        'Insert column to the left or right of selected cell
        Try
            Dim selectedColumn As Integer = -1
            Dim selectedRow As Integer = 0
            Dim tbl As Table

            If CommonBL.CheckWindowIsOpen(False, True) = False Then Exit Sub
            Dim slideID = CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), _Slide).SlideIndex
            Dim zOrder = 0

            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoFalse Then
                    CommonBL.MyMsgBox("Please select a table before you add a column", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                tbl = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table
                'Determine which column is selected
                For i As Integer = 1 To tbl.Columns.Count
                    ' selectedColumn stays -1 if no cell reports Selected. This check stops the
                    ' scan at the first column that holds a selected cell.
                    If selectedColumn = -1 Then
                        For j As Integer = 1 To tbl.Columns(i).Cells.Count
                            If tbl.Columns(i).Cells(j).Selected Then selectedColumn = i
                        Next
                    End If
                Next

                'determine offset from selected column and perform table column insert
                If selectedColumn = tbl.Columns.Count AndAlso colOffsetPos = ColumnLocation.Right Then
                    tbl.Columns.Add(-1)
                Else
                    tbl.Columns.Add(selectedColumn + colOffsetPos)
                End If

                tbl = Nothing

            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                    tbl = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table
                    Dim selectedColumns As List(Of Integer) = tbl.GetSelectedColumns()
                    If selectedColumns.Count = tbl.Columns.Count Then
                        If colOffsetPos = 0 Then
                            tbl.Columns.Add(1)
                        Else
                            tbl.Columns.Add()
                        End If

                    Else
                        If colOffsetPos = 0 Then
                            ' Adding repeatedly before the same index keeps the new columns
                            ' together. With columns 2 and 3 selected, two inserts before column 2
                            ' leave new columns at 2 and 3 and push the originals to 4 and 5.
                            For iAdd As Integer = 1 To selectedColumns.Count
                                tbl.Columns.Add(selectedColumns.Min)
                            Next
                        Else
                            ' When the rightmost selected column is the last one, there is no
                            ' column to insert before. Columns.Add() with no argument adds them at
                            ' the right-hand end.
                            If tbl.Columns.Count = selectedColumns.Max Then
                                For iAdd As Integer = 1 To selectedColumns.Count
                                    tbl.Columns.Add()
                                Next
                            Else
                                ' Inserting before Max + 1 each time keeps the new columns
                                ' directly to the right of the selected ones.
                                For iAdd As Integer = 1 To selectedColumns.Count
                                    tbl.Columns.Add(selectedColumns.Max + 1)
                                Next
                            End If
                        End If
                    End If

                    tbl = Nothing
                Else
                    CommonBL.MyMsgBox("Please select a table before you add a column", MsgBoxStyle.Exclamation)
                End If

            End If


        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            If colOffsetPos = ColumnLocation.Left Then
                CommonBL.SaveLog("Insert Column - Left", LogType.Action)
            Else
                CommonBL.SaveLog("Insert Column - Right", LogType.Action)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds rows at the selection. With the table shape selected it uses the row of the first
    ''' selected cell found, scanning column by column. When posBelow is True, Rows.Add receives
    ''' that row's index; otherwise it receives the next index, or the row is added at the end when
    ''' the selection is in the last row. When editing text, it adds as many rows as are selected,
    ''' either at the first selected row when posBelow is True or after the last one otherwise. With
    ''' all rows selected it adds a single row at row 1 or at the end.
    ''' </summary>
    Protected Friend Shared Sub InsertRow(Optional ByVal posBelow As Boolean = True)
        Try
            If CommonBL.CheckWindowIsOpen(False, True) = False Then Exit Sub
            Dim tbl As Table
            Dim selectedRow As Integer = -1

            Dim slideID = CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), _Slide).SlideIndex

            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoFalse Then
                    CommonBL.MyMsgBox("Please select a table before you add a row", MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
                tbl = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table
                'Determine which row is selected
                For i As Integer = 1 To tbl.Columns.Count
                    If selectedRow = -1 Then

                        For j As Integer = 1 To tbl.Columns(i).Cells.Count
                            ' j indexes the cells within a column, so it is the row number.
                            If tbl.Columns(i).Cells(j).Selected Then selectedRow = j
                        Next
                    End If
                Next
                CommonBL.SaveLog("DEBUG", LogType.Action, "Insert Row - Row selected=" & selectedRow)

                If posBelow Then
                    tbl.Rows.Add(selectedRow)
                ElseIf selectedRow = tbl.Rows.Count Then
                    tbl.Rows.Add()
                Else
                    tbl.Rows.Add(selectedRow + 1)
                End If

                tbl = Nothing

            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                    tbl = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table
                    Dim selectedRows As List(Of Integer) = tbl.GetSelectedRows()
                    If selectedRows.Count = tbl.Rows.Count Then
                        If posBelow Then
                            tbl.Rows.Add(1)
                        Else
                            tbl.Rows.Add()
                        End If
                    Else
                        If posBelow Then
                            For iAdd As Integer = 1 To selectedRows.Count
                                tbl.Rows.Add(selectedRows.Min)
                            Next
                        Else
                            If tbl.Rows.Count = selectedRows.Max Then
                                For iAdd As Integer = 1 To selectedRows.Count
                                    tbl.Rows.Add()
                                Next
                            Else
                                For iAdd As Integer = 1 To selectedRows.Count
                                    tbl.Rows.Add(selectedRows.Max + 1)
                                Next
                            End If
                        End If
                    End If
                    tbl = Nothing
                End If

            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            If posBelow Then
                CommonBL.SaveLog("Insert Column - Below", LogType.Action)
            Else
                CommonBL.SaveLog("Insert Column - Above", LogType.Action)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Centres the selected table horizontally by setting Left to half the free width; the vertical
    ''' position is unchanged. Example: a 600-point table on a 960-point slide gets Left = (960 -
    ''' 600) / 2 = 180.
    ''' </summary>
    Protected Friend Shared Sub CentreTable()
        Try
            If CommonBL.CheckWindowIsOpen(False, True) = False Then Exit Sub

            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoFalse Then
                    CommonBL.MyMsgBox("Please select a table to center", MsgBoxStyle.Exclamation, "", False, False)
                    Exit Sub
                ElseIf AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                    With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                        .Left = (CType(AddinCore.Appl.ActivePresentation, _Presentation).PageSetup.SlideWidth - .Width) / 2
                    End With
                Else
                    CommonBL.MyMsgBox("Please select a table to center", MsgBoxStyle.Exclamation, "", False, False)
                End If

            ElseIf AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionText Then
                If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                    With AddinCore.Appl.ActiveWindow.Selection.ShapeRange
                        .Left = (CType(AddinCore.Appl.ActivePresentation, _Presentation).PageSetup.SlideWidth - .Width) / 2
                    End With
                Else
                    CommonBL.MyMsgBox("Please select a table before you centre it", MsgBoxStyle.Exclamation, "", False, False)
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            CommonBL.SaveLog("Centre table", LogType.Action)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the table format dialog modally. Using disposes the dialog once ShowDialog returns.
    ''' </summary>
    Protected Friend Shared Sub ShowTableFormatWindow()
        Try
            If CommonBL.CheckWindowIsOpen() = False Then Exit Sub
            Using frm As New TableFormatOptions
                frm.ShowDialog()
                ' the dialog may have changed ColGaps, RowGaps or Stripes, so the ribbon buttons are invalidated to refresh their pressed state
                AddinCore.InvalidateControlWrapper("ColGaps")
                AddinCore.InvalidateControlWrapper("RowGaps")
                AddinCore.InvalidateControlWrapper("Stripes")
            End Using

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            CommonBL.SaveLog("Set Table Format", LogType.Action)
        End Try
    End Sub

    ''' <summary>
    ''' Gives every column in a range the same width while keeping the range's total width. The
    ''' range runs from the first to the last column that holds a selected cell. No selection or a
    ''' single column widens the range to the whole table. With handleColGaps, narrow columns with
    ''' empty headers are left out of the count and of the resizing. Example without gaps: selected
    ''' columns of 120 and 80 points both become (120 + 80) / 2 = 100.
    ''' </summary>
    Protected Friend Shared Sub EquallyDistribute(Optional handleColGaps As Boolean = False)
        Dim col As Integer
        Dim row As Integer
        Dim colCount As Integer
        Dim colToAnalyze As Single
        Dim startCol As Integer
        Dim endCol As Integer
        Dim allColsTotal As Single
        Dim gapColsTotal As Single
        Dim tbl As Table = Nothing

        Try

            If CommonBL.CheckWindowIsOpen(False, True) = False Then Exit Sub
            tbl = GetTable()
            With tbl
                'Determine which columns are selected
                startCol = 0
                endCol = 0
                For col = 1 To .Columns.Count
                    For row = 1 To .Columns(col).Cells.Count
                        If .Columns(col).Cells(row).Selected Then
                            If startCol = 0 Then startCol = col
                            endCol = col
                        End If
                    Next
                Next
                'If one column is selected then just select all of them
                If startCol = 0 Or startCol = endCol Then
                    startCol = 1
                    endCol = tbl.Columns.Count
                End If
            End With
            For col = startCol To endCol
                allColsTotal += tbl.Columns(col).Width
            Next
            For col = startCol To endCol
                If handleColGaps AndAlso tbl.Columns(col).Width < _MinColGapWidth AndAlso tbl.Columns(col).Cells(1).Shape.TextFrame.TextRange.Text.Length = 0 Then
                    'we found a column gap - ignore the column
                    tbl.Columns(col).Width = 0
                    gapColsTotal += tbl.Columns(col).Width
                Else
                    colCount += 1
                End If
            Next
            colToAnalyze = (allColsTotal - gapColsTotal) / colCount

            For col = startCol To endCol
                If Not ((handleColGaps AndAlso tbl.Columns(col).Width < _MinColGapWidth) And tbl.Columns(col).Cells(1).Shape.TextFrame.TextRange.Text.Length = 0) Then
                    tbl.Columns(col).Width = colToAnalyze
                End If
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            CommonBL.SaveLog("Equally distribute columns", LogType.Action)
        End Try
    End Sub

    ''' <summary>
    ''' Tries to narrow columns to fit their content without widening the table and, if that makes
    ''' it taller, puts the widths back. It records the starting widths, centres a progress bar on
    ''' the application window and works out a screen scale factor. It then calls the
    ''' TableExtensions helpers in turn: minimum column sizes, blank removal, setting all widths to
    ''' the original table width, and minimising columns. While the table is still wider than at the
    ''' start, it reduces a column again, for at most ten passes, then restores the shape's width.
    ''' </summary>
    Protected Friend Shared Sub OptimiseTableLayout()
        If CommonBL.CheckWindowIsOpen(False, True) = False Then Exit Sub

        Using pbar As New MyProgressBar
            Try
                Dim tbl As Table = GetTable()
                ' Single-column tables have nothing to redistribute. Exit Sub here still runs the
                ' Finally log and disposes the progress bar.
                If IsNothing(tbl) OrElse tbl.Columns.Count <= 1 Then Exit Sub

                Dim columnsAtStart As List(Of Single)
                columnsAtStart = New List(Of Single)
                Dim originalHeight As Single
                Dim originalWidth As Single
                Dim widthAfter As Single
                ' Widths are stored from index 0, hence columnsAtStart(I - 1) when they are
                ' restored.
                For I = 1 To tbl.Columns.Count
                    columnsAtStart.Add(tbl.Columns(I).Width)
                Next
                pbar.ProgressBar.Maximum = 4
                ' Centre of the application window. CType rounds the Single result to an Integer.
                pbar.Left = CType(AddinCore.Appl.Left + AddinCore.Appl.Width / 2, Integer)
                pbar.Top = CType(AddinCore.Appl.Top + AddinCore.Appl.Height / 2, Integer)
                pbar.Text = "Optimize Table Layout - " & pbar.Text
                pbar.ProgressBar.PerformStep()
                pbar.Show()

                ' Lets the progress form paint before the long run of COM calls keeps the UI
                ' thread busy.
                Global.System.Windows.Forms.Application.DoEvents()

                pbar.ProgressBar.PerformStep()

                Dim zoomFactor As Single = 1 'default to 100%
                Try
                    Dim g As Global.System.Drawing.Bitmap = New Global.System.Drawing.Bitmap(1, 1)       'Should default to 100% since its not on screen
                    ' HorizontalResolution of a new bitmap divided by HundredPercentPixelDPI gives
                    ' the scale factor; if that throws, the registry's AppliedDPI is used, with
                    ' HundredPercentPixelDPI as its default.
                    ' A bitmap without a resolution (0 under Mono's libgdiplus) keeps the 100% default.
                    If g.HorizontalResolution > 0 Then zoomFactor = g.HorizontalResolution / CommonBL.HundredPercentPixelDPI
                Catch ex As Exception
                    If zoomFactor = 1 Then  'If we haven't been able to determine it then check the registry for the screen DPI
                        zoomFactor = CSng(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Control Panel\Desktop\WindowMetrics", "AppliedDPI", CommonBL.HundredPercentPixelDPI))
                    End If
                End Try

                originalWidth = TableExtensions.Width(tbl)
                originalHeight = TableExtensions.Height(tbl)
                Dim minimumColSizes = TableExtensions.GetMinimumColSizes(tbl, zoomFactor)
                TableExtensions.RemoveBlanksFromCells(tbl)

                TableExtensions.SetAllColumnWidths(tbl, originalWidth)

                pbar.ProgressBar.PerformStep()

                TableExtensions.MinimiseAllColumnsKeepingTableHeight(tbl, 1, tbl.Columns.Count, minimumColSizes, originalWidth)

                Dim rowCnt As Integer
                widthAfter = TableExtensions.Width(tbl)
                ' Stops once the width is back within the original or after ten passes;
                ' _MinRowGapWidth (10) serves as the pass limit.
                Do Until widthAfter <= originalWidth OrElse rowCnt >= _MinRowGapWidth
                    Dim originalHeightBeforeReduce As Single = TableExtensions.Height(tbl)
                    TableExtensions.ReduceMostFlexibleColumn(tbl, 1, tbl.Columns.Count, minimumColSizes, originalWidth)
                    widthAfter = TableExtensions.Width(tbl)
                    ' If reducing one column still leaves the table too wide, all columns are
                    ' minimised again before the next pass.
                    If widthAfter > originalWidth Then
                        TableExtensions.MinimiseAllColumnsKeepingTableHeight(tbl, 1, tbl.Columns.Count, minimumColSizes, originalWidth)
                        widthAfter = TableExtensions.Width(tbl)
                    End If
                    rowCnt += 1
                Loop

                ' The shape width is reset to the starting width whichever way the loop ended.
                tbl.Parent.Width = originalWidth
                widthAfter = TableExtensions.Width(tbl)

                'if the table got taller, restore the original column widths
                Dim heightAfterOpt As Single = TableExtensions.Height(tbl)
                ' Only the column widths are put back; the earlier helper calls are not undone.
                If originalHeight < heightAfterOpt Then
                    For I = 1 To tbl.Columns.Count
                        tbl.Columns(I).Width = columnsAtStart(I - 1)
                    Next
                End If

                pbar.ProgressBar.PerformStep()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
            Finally
                CommonBL.SaveLog("Optimise Table layout", LogType.Action)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Logs each column width followed by a comma and padded with spaces to about ten characters,
    ''' plus the total. Example: a width of 92.5 gives "92.5," followed by 10 - 4 = 6 spaces.
    ''' </summary>
    Private Shared Sub DebugTable(tbl As Table, desc As String)
        Dim total As Single = 0
        Dim s As String = ""
        For col As Integer = 1 To tbl.Columns.Count
            Dim extraSpace As Integer = _MinRowGapWidth - tbl.Columns(col).Width.ToString.Length
            s &= String.Format("{0},", tbl.Columns(col).Width) & StrDup(extraSpace, " ")
            total += tbl.Columns(col).Width
        Next
        CommonBL.SaveLog("Table optimise", LogType.Ribbon, String.Format("{0}: Col width {1} total: {2}", desc, s, total))
    End Sub

    ''' <summary>
    ''' Turns a single text shape into a table, with one row per paragraph. The column count is the
    ''' number of fields the first paragraph splits into, using the delimiter chosen in the
    ''' TextBoxToTable dialog. The table takes the shape's position and width, and its height if
    ''' requested. It can copy fill, font, alignment and bullets, and it either replaces the shape
    ''' or sits offset from it. A COM error shows a message suggesting cut and paste; other errors
    ''' are logged.
    ''' </summary>
    Protected Friend Shared Sub ConvertTextBoxToTable()
        Try
            If CommonBL.CheckWindowIsOpen() = False Then Exit Sub

            Select Case AddinCore.Appl.ActiveWindow.Selection.Type
                Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText
                    ' A selection of several shapes is refused. The checks that follow reject
                    ' tables and shapes without a text frame, such as groups.
                    If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count > 1 Then
                        CommonBL.MyMsgBox("Please select a one text shape to convert into a table", MsgBoxStyle.Exclamation, "", False, False)
                        Exit Sub
                    Else
                        If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                            CommonBL.MyMsgBox("This shape is already a table. Please select a textbox to convert to a table.", MsgBoxStyle.Exclamation, "", False, False)
                            Exit Sub
                        Else
                            If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTextFrame = MsoTriState.msoFalse Then
                                CommonBL.MyMsgBox("This is a 'grouped' shape or does not contain text." + vbCrLf + "Please select an ungrouped, text-only shape to convert to a table.", MsgBoxStyle.Exclamation, "", False, False)
                                Exit Sub
                            Else
                                Dim shp As Shape
                                Dim tbl As Shape
                                Dim cel As Cell
                                Dim r As Integer
                                Dim c As Integer
                                Dim aStr() As String
                                Dim row_count As Integer
                                Dim col_count As Integer

                                shp = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Item(1)

                                Using dlg As New TextBoxToTable
                                    dlg.determineDelimiter(shp.TextFrame.TextRange.Paragraphs(1).Text)
                                    If dlg.ShowDialog() = DialogResult.OK Then
                                        aStr = Split(shp.TextFrame.TextRange.Paragraphs(1).Text, dlg.delimCharacter)
                                        ' The first paragraph fixes the column count for the whole
                                        ' table. For example, "Name,Age,City" with a comma
                                        ' delimiter gives three columns.
                                        col_count = aStr.Length
                                        If dlg.sameHeight = True Then
                                            ' AddTable takes rows, columns, left, top and width,
                                            ' plus height only in this branch; the other branch
                                            ' leaves the height to PowerPoint.
                                            tbl = CType(AddinCore.Appl.ActivePresentation.Slides(CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), _Slide).SlideIndex), _Slide).Shapes.AddTable((shp.TextFrame.TextRange.Paragraphs).Count, col_count, shp.Left, shp.Top, shp.Width, shp.Height)
                                        Else
                                            tbl = CType(AddinCore.Appl.ActivePresentation.Slides(CType(AddinCore.Appl.ActiveWindow.Selection.SlideRange(1), _Slide).SlideIndex), _Slide).Shapes.AddTable((shp.TextFrame.TextRange.Paragraphs).Count, col_count, shp.Left, shp.Top, shp.Width)
                                        End If
                                        tbl.Table.HorizBanding = False
                                        tbl.Table.FirstRow = False
                                        tbl.Table.LastRow = False
                                        If dlg.keepFormat = True Then
                                            tbl.Fill.BackColor.RGB = shp.Fill.BackColor.RGB
                                            tbl.Fill.ForeColor.RGB = shp.Fill.ForeColor.RGB
                                            tbl.Fill.Visible = shp.Fill.Visible
                                            ' An invisible source fill becomes a visible white
                                            ' fill on the table, not a missing fill.
                                            If shp.Fill.Visible = MsoTriState.msoFalse Then
                                                tbl.Fill.Visible = MsoTriState.msoTrue
                                                tbl.Fill.ForeColor.RGB = RGB(255, 255, 255)
                                            End If
                                        End If
                                        For r = 1 To tbl.Table.Rows.Count
                                            Dim strToConvert As String = shp.TextFrame.TextRange.Paragraphs(r, 1).Text
                                            ' A paragraph's text can end with its line break. A
                                            ' trailing CRLF, then a trailing CR, is removed so the
                                            ' last field holds only its text.
                                            If strToConvert.EndsWith(Environment.NewLine) Then
                                                strToConvert = strToConvert.Remove(strToConvert.LastIndexOf(Environment.NewLine))
                                            End If
                                            If strToConvert.EndsWith(vbCr) Then
                                                strToConvert = strToConvert.Remove(strToConvert.LastIndexOf(vbCr))
                                            End If
                                            aStr = Split(strToConvert, dlg.delimCharacter)
                                            ' row_count holds the last field index to fill. Fields
                                            ' beyond the column count are dropped, and a short
                                            ' line leaves its remaining cells empty. With three
                                            ' columns, "a,b,c,d" fills a, b and c, while "Bob,42"
                                            ' fills two cells.
                                            If aStr.Length > col_count Then
                                                row_count = col_count - 1
                                            Else
                                                row_count = aStr.Length - 1
                                            End If
                                            For c = 0 To row_count
                                                cel = tbl.Table.Cell(r, c + 1)
                                                cel.Shape.TextFrame.TextRange.Text = aStr(c)
                                                If dlg.keepFormat = True Then   'apply the existing text format
                                                    ' Font settings are taken from the whole source
                                                    ' paragraph r.
                                                    cel.Shape.TextFrame.TextRange.Font.Bold = shp.TextFrame.TextRange.Paragraphs(r, 1).Font.Bold
                                                    cel.Shape.TextFrame.TextRange.Font.Italic = shp.TextFrame.TextRange.Paragraphs(r, 1).Font.Italic
                                                    cel.Shape.TextFrame.TextRange.Font.Size = shp.TextFrame.TextRange.Paragraphs(r, 1).Font.Size
                                                    cel.Shape.TextFrame.TextRange.Font.Name = shp.TextFrame.TextRange.Paragraphs(r, 1).Font.Name
                                                    cel.Shape.TextFrame.TextRange.Font.Color.RGB = shp.TextFrame.TextRange.Paragraphs(r, 1).Font.Color.RGB

                                                    'apply the paragraph alignment
                                                    cel.Shape.TextFrame.TextRange.ParagraphFormat.Alignment = shp.TextFrame.TextRange.ParagraphFormat.Alignment

                                                    'apply paragraph bullet listing
                                                    If shp.TextFrame.TextRange.Paragraphs(r, 1).ParagraphFormat.Bullet.Visible = True Then
                                                        cel.Shape.TextFrame.TextRange.ParagraphFormat.Bullet.Visible = shp.TextFrame.TextRange.Paragraphs(r, 1).ParagraphFormat.Bullet.Visible
                                                        cel.Shape.TextFrame.TextRange.ParagraphFormat.Bullet.Font.Name = shp.TextFrame.TextRange.Paragraphs(r, 1).ParagraphFormat.Bullet.Font.Name
                                                        cel.Shape.TextFrame.TextRange.ParagraphFormat.Bullet.Character = shp.TextFrame.TextRange.Paragraphs(r, 1).ParagraphFormat.Bullet.Character
                                                        cel.Shape.TextFrame.TextRange.ParagraphFormat.Bullet.RelativeSize = shp.TextFrame.TextRange.Paragraphs(r, 1).ParagraphFormat.Bullet.RelativeSize
                                                        cel.Shape.TextFrame.TextRange.ParagraphFormat.Bullet.Font.Color.RGB = shp.TextFrame.TextRange.Paragraphs(r, 1).ParagraphFormat.Bullet.Font.Color.RGB
                                                    End If
                                                End If
                                            Next
                                        Next

                                        ' When the shape is kept, the table is shifted 50 points
                                        ' right of the shape and 20 points down so it does not
                                        ' cover it exactly.
                                        If dlg.replaceTextBox = True Then
                                            shp.Delete()
                                        Else
                                            tbl.Left = shp.Left + 50
                                            tbl.Top += 20
                                        End If
                                        ' Selects the new table, so the other table commands,
                                        ' which read the selection, act on it next.
                                        tbl.Select()

                                    End If
                                End Using
                            End If
                        End If
                    End If
                Case Else
                    CommonBL.MyMsgBox("Please select a single shape to convert into a table", MsgBoxStyle.Exclamation, "", False, False)
                    Exit Sub
            End Select
        Catch ex As Global.System.Runtime.InteropServices.COMException
            CommonBL.MyMsgBox("Cannot determine textbox attributes due to Microsoft PowerPoint error. " + vbCrLf + "To resolve, simply cut and paste the textbox back into the same position and try again.", MsgBoxStyle.Exclamation, "", False, False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            CommonBL.SaveLog("Convert Text to Table", LogType.Action)
        End Try
    End Sub

#Region "Sort Tables"

    ''' <summary>
    ''' Sorts the selected table's body rows by one or more columns and keeps the criteria in the
    ''' shape's PPP_SortOrder tag. The selected columns become new criteria, all in the given
    ''' direction. With reSort the stored criteria are reloaded and the new ones are ignored.
    ''' Without addToPreviousSort the new criteria replace the stored list; with it they are
    ''' appended. For example, stored "2|True" plus column 4 descending becomes "2,4|True,False":
    ''' sort by column 2 ascending, then column 4 descending.
    ''' </summary>
    Protected Friend Shared Sub SortTableBasedOnSelectedColumns(ascending As Boolean, addToPreviousSort As Boolean, Optional reSort As Boolean = False)
        Try
            If CommonBL.CheckWindowIsOpen() = False Then Exit Sub
            Dim app As PowerPointApi.Application = AddinCore.Appl
            Dim tableShape As Shape
            Dim columns As List(Of Integer)
            Dim oldColumns As New List(Of Integer)
            Dim oldOrders As New List(Of Boolean)
            Dim newColumns As List(Of Integer)
            Dim newOrders As List(Of Boolean)

            If {PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText}.Contains(app.ActiveWindow.Selection.Type) AndAlso app.ActiveWindow.Selection.ShapeRange.Count = 1 Then     'could be a shape within a table if you double click on a cell to edit it
                tableShape = app.ActiveWindow.Selection.ShapeRange.Item(1)
                If tableShape.HasTable Then   'If this shape is a table
                    columns = tableShape.Table.GetSelectedColumns
                    If columns.Count > 0 Then     'If one or more columns were selected

                        newColumns = columns
                        ' One direction per selected column, each equal to ascending.
                        newOrders = Enumerable.Repeat(ascending, columns.Count).ToList()

                        If reSort Then
                            ' A missing or unreadable tag leaves both lists empty, so the sort
                            ' then has no keys.
                            LoadSortOrderFromShapeTag(tableShape, oldColumns, oldOrders)
                        Else
                            If addToPreviousSort = False Then       'Just sort on these columns
                                oldColumns = columns
                                oldOrders = newOrders
                                SaveSortOrderToShapeTag(tableShape, oldColumns, oldOrders)
                            Else    'Otherwise, add this latest sort order to the end
                                ' If the stored tag cannot be read, the lists come back empty and
                                ' the result is just the new criteria.
                                LoadSortOrderFromShapeTag(tableShape, oldColumns, oldOrders)
                                oldColumns.AddRange(newColumns)
                                oldOrders.AddRange(newOrders)
                                SaveSortOrderToShapeTag(tableShape, oldColumns, oldOrders)
                            End If
                        End If

                        SortTableByMultipleColumnsWithFormatting(tableShape.Table, oldColumns, oldOrders)

                        ' The re-sort controls are refreshed only after a new sort, because a
                        ' re-sort leaves the stored criteria unchanged.
                        If reSort = False Then
                            PTRibbon.InvalidateControlWrapper("SortTableReSortExistingCriteria")
                            PTRibbon.InvalidateControlWrapper("SortTableReSortExistingCriteria_3")
                            PTRibbon.InvalidateControlWrapper("SortTableReSortExistingCriteria_4")
                        End If
                    Else
                        CommonBL.MyMsgBox("Please select one or more columns in the table", MsgBoxStyle.Information, "", False, False)
                        Exit Sub
                    End If
                Else
                    CommonBL.MyMsgBox("Please select a table to sort", MsgBoxStyle.Information, "", False, False)
                    Exit Sub
                End If
            Else
                CommonBL.MyMsgBox("Please select a table shape to sort", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            CommonBL.SaveLog("Table Sort", LogType.Action, $"{If(ascending, "Asc", "Desc")}{If(addToPreviousSort, " Add sort", "")}{If(reSort, " Resort", "")}")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the criteria as "columns|orders". For example, columns 2 and 4 with True and False
    ''' give "2,4|True,False". Boolean.ToString writes True or False, which
    ''' LoadSortOrderFromShapeTag reads back with Boolean.TryParse.
    ''' </summary>
    Protected Friend Shared Sub SaveSortOrderToShapeTag(shape As Shape, columns As List(Of Integer), ascendingOrders As List(Of Boolean))
        Dim columnsString = String.Join(",", columns)
        Dim ordersString = String.Join(",", ascendingOrders.Select(Function(o) o.ToString()))
        Dim tagValue = $"{columnsString}|{ordersString}"
        shape.Tags.Add(TableSortTag, tagValue)
    End Sub

    ''' <summary>
    ''' Tag name shared by saving, loading and GetShapeIfSorted.
    ''' </summary>
    Private Const TableSortTag = "PPP_SortOrder"

    Private Shared Sub LoadSortOrderFromShapeTag_old(shape As Shape, ByRef columns As List(Of Integer), ByRef ascendingOrders As List(Of Boolean))
    End Sub

    ''' <summary>
    ''' Parses the "columns|orders" tag into the two ByRef lists and returns True only when both
    ''' parts parse and hold the same number of entries. Each failure is logged and returns False.
    ''' After a parse or count failure both lists are empty, while a tag without "|" leaves the
    ''' caller's lists untouched. An exception shows a message box rather than being logged.
    ''' </summary>
    Private Shared Function LoadSortOrderFromShapeTag(shape As Shape, ByRef columns As List(Of Integer), ByRef ascendingOrders As List(Of Boolean)) As Boolean
        Try
            Dim tagValue As String = shape.Tags.Item(TableSortTag)
            If Not tagValue.Contains("|") Then
                CommonBL.SaveLog("ERROR", LogType.LogError, $"Invalid tag format: Missing expected delimiter '|' between columns and orders: " & tagValue)
                Return False
            End If

            ' A tag with more than one "|" splits into more than two parts and is rejected. For
            ' example, "2,4|True,False" gives "2,4" and "True,False".
            Dim parts As String() = tagValue.Split("|")
            If parts.Length <> 2 Then
                CommonBL.SaveLog("ERROR", LogType.LogError, $"Invalid tag format: Incorrect number of data parts: " & tagValue)
                Return False
            End If

            ' Process columns
            Dim columnParts As String() = parts(0).Split(",")
            columns = New List(Of Integer)
            For Each col In columnParts
                Dim colNumber As Integer
                ' An empty entry, such as the one from the tag "|", fails TryParse and rejects the
                ' whole tag.
                If Integer.TryParse(col, colNumber) Then
                    columns.Add(colNumber)
                Else
                    CommonBL.SaveLog("ERROR", LogType.LogError, $"Invalid tag format: Column '{col}' is not a valid integer: " & tagValue)
                    columns.Clear()
                    ascendingOrders.Clear()
                    Return False
                End If
            Next

            ' Process orders
            Dim orderParts As String() = parts(1).Split(","c)
            ascendingOrders = New List(Of Boolean)
            For Each order In orderParts
                Dim ascOrder As Boolean
                If Boolean.TryParse(order, ascOrder) Then
                    ascendingOrders.Add(ascOrder)
                Else
                    CommonBL.SaveLog("ERROR", LogType.LogError, $"Invalid tag format: Sort order '{order}' is not a valid Boolean: " & tagValue)
                    columns.Clear()
                    ascendingOrders.Clear()
                    Return False
                End If
            Next

            ' Ensure both lists have the same count
            If columns.Count <> ascendingOrders.Count Then
                CommonBL.SaveLog("ERROR", LogType.LogError, $"Invalid tag format: Number of columns and sort orders do not match: " & tagValue)
                columns.Clear()
                ascendingOrders.Clear()
                Return False
            End If

            Return True
        Catch ex As Exception
            MsgBox("Error reading tag: " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists up to three column numbers separated by commas, adding "..." when there are more. [1,
    ''' 2, 3, 4] gives "1, 2, 3..." and [5] gives "5".
    ''' </summary>
    Protected Friend Shared Function GetColumnNumberListText(ByVal columns As List(Of Integer), Optional ByVal maxLevels As Integer = 3) As String
        Dim sColCnt As String = ""
        Dim toTake As List(Of Integer)
        If columns.Count > 3 Then
            toTake = columns.Take(3).ToList()
            sColCnt = "..."

        Else
            toTake = columns.ToList()
        End If

        Return $"{String.Join(", ", toTake.Select(Function(col) $"{col}"))}{sColCnt}"
    End Function

    ''' <summary>
    ''' Builds a label such as "Col 2 (Asc), Col 1 (Desc)" from the stored criteria of the given
    ''' shape, or of the selected sorted table when no shape is given. At most maxLevels criteria
    ''' are listed, and "..." is appended when there are more. An unsorted or missing table gives an
    ''' empty string.
    ''' </summary>
    Protected Friend Shared Function GetSortOrderDescription(Optional shape As Shape = Nothing, Optional ByVal maxLevels As Integer = 3) As String
        Dim result As String = ""
        Dim columns As New List(Of Integer)()
        Dim ascendingOrders As New List(Of Boolean)()
        If shape Is Nothing Then shape = GetShapeIfSorted()
        If shape IsNot Nothing Then
            ' The Boolean result is not needed here: on failure the lists are empty and the check
            ' below skips the loop.
            LoadSortOrderFromShapeTag(shape, columns, ascendingOrders)
            If columns.Count > 0 AndAlso ascendingOrders.Count > 0 Then
                For i As Integer = 0 To Math.Min(columns.Count, maxLevels) - 1
                    Dim col As Integer = columns(i)
                    Dim orderText As String = If(ascendingOrders(i), "Asc", "Desc")
                    result &= $"Col {col} ({orderText})"
                    If i < columns.Count - 1 Then
                        result &= ", "
                    End If
                Next
            End If
        End If
        If columns.Count > 0 AndAlso columns.Count > maxLevels Then result &= "..."
        Return result
    End Function

    ''' <summary>
    ''' Returns the shape if it carries a non-empty sort tag. With no shape given, it uses the
    ''' single selected shape when IsShapeType reports msoTable, whether the shape itself is
    ''' selected or text inside a cell is being edited; otherwise it returns Nothing.
    ''' returnShapeIfNotSorted makes an unsorted shape come back as well.
    ''' </summary>
    Protected Friend Shared Function GetShapeIfSorted(Optional shape As Shape = Nothing, Optional returnShapeIfNotSorted As Boolean = False) As Shape
        If shape Is Nothing Then
            If {PpSelectionType.ppSelectionText, PpSelectionType.ppSelectionShapes}.Contains(AddinCore.Appl.ActiveWindow.Selection.Type) AndAlso AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count = 1 AndAlso AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Item(1).IsShapeType(MsoShapeType.msoTable) Then     'could be a shape within a table if you double click on a cell to edit it
                shape = AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Item(1)
            Else
                Return Nothing
            End If
        End If
        If shape.Tags.Count > 0 AndAlso shape.Tags.Item(TableSortTag) <> "" Then
            Return shape
        ElseIf shape IsNot Nothing AndAlso returnShapeIfNotSorted <> False Then
            Return shape
        End If
        Return Nothing

    End Function

    ' Gets the data and format of a row in the table
    Private Shared Function GetRowDataAndFormat(table As Table, rowIndex As Integer) As Tuple(Of List(Of String), List(Of TextFrameFormat))
        ' Texts and formats line up by index: entry col - 1 belongs to column col, as
        ' SetRowDataAndFormat expects.
        Dim data As New List(Of String)
        Dim format As New List(Of TextFrameFormat)
        For col As Integer = 1 To table.Columns.Count
            Dim cell As Cell = table.Cell(rowIndex, col)
            data.Add(cell.Shape.TextFrame.TextRange.Text)
            format.Add(GetTextFrameFormat(cell.Shape))
        Next
        Return Tuple.Create(data, format)
    End Function

    ' Sets the data and format of a row in the table
    Private Shared Sub SetRowDataAndFormat(table As Table, rowIndex As Integer, dataAndFormat As Tuple(Of List(Of String), List(Of TextFrameFormat)))
        For col As Integer = 1 To table.Columns.Count
            Dim cell As Cell = table.Cell(rowIndex, col)
            cell.Shape.TextFrame.TextRange.Text = dataAndFormat.Item1(col - 1)
            ApplyTextFrameFormat(cell.Shape, dataAndFormat.Item2(col - 1))
        Next
    End Sub

    ''' <summary>
    ''' Wraps the GetSelectedRows extension and throws when no row is selected. The swap method
    ''' catches the exception and logs only the direction.
    ''' </summary>
    Private Shared Function GetSelectedRows(shp As Shape) As IList(Of Integer)
        Dim rows As IList(Of Integer) = shp.Table.GetSelectedRows()
        If rows Is Nothing OrElse rows.Count = 0 Then
            Throw New ArgumentException("Please select at least one cell within the table.")
        End If
        Return rows
    End Function

    ''' <summary>
    ''' Moves the span of selected rows one place up or down by rotating it with its neighbour,
    ''' carrying each cell's text and formatting. Moving rows 3 and 4 up saves row 2's contents,
    ''' writes rows 3 and 4 into 2 and 3, then writes the saved row into 4. Every row between the
    ''' first and last selected row moves, even unselected ones. Any failure, including the guard
    ''' exceptions, ends in the catch, which logs only the direction.
    ''' </summary>
    Protected Friend Shared Sub SwapSelectedTableRowWithFormatting(moveUp As Boolean)
        Try
            If CommonBL.CheckWindowIsOpen() = False Then Exit Sub
            Dim selection As Selection = AddinCore.Appl.ActiveWindow.Selection
            If Not selection.IsShapeOrText Then Throw New ArgumentException("Please select a table cell to perform the move.")
            Dim shp As Shape = selection.ShapeRange.Item(1)
            If shp.HasTable = MsoTriState.msoFalse Then Throw New ArgumentException("The selected shape is not a table.")
            Dim table As Table = shp.Table

            ' Get the selected rows
            Dim selectedRows As IList(Of Integer) = GetSelectedRows(shp)

            ' Determine the range of selected rows
            Dim orderedSelectedRows As List(Of Integer) = selectedRows.ToList()
            orderedSelectedRows.Sort()
            Dim firstSelectedRow As Integer = orderedSelectedRows(0)
            Dim lastSelectedRow As Integer = orderedSelectedRows(orderedSelectedRows.Count - 1)

            ' Check if the selected rows are within the sortable region
            Dim minRow As Integer = 1
            Dim maxRow As Integer = table.Rows.Count
            ' Checks against 1 to Rows.Count; unlike sorting, this does not exclude a header or
            ' footer row.
            If firstSelectedRow < minRow Or lastSelectedRow > maxRow Then
                Throw New ArgumentException("The selected rows are not within the sortable region.")
            End If

            ' Perform the move operation
            If moveUp Then
                ' Check if the top selected row is already at the top of the sortable region
                If firstSelectedRow <= minRow Then
                    Throw New ArgumentException("Cannot move the selected rows further up.")
                End If

                Dim rowAbove = GetRowDataAndFormat(table, firstSelectedRow - 1)
                ' Move rows up
                Dim selectedRowsData As New List(Of Tuple(Of List(Of String), List(Of TextFrameFormat)))()
                For row As Integer = firstSelectedRow To lastSelectedRow
                    selectedRowsData.Add(GetRowDataAndFormat(table, row))
                Next
                For rowOffset As Integer = 0 To selectedRowsData.Count - 1
                    SetRowDataAndFormat(table, firstSelectedRow + rowOffset - 1, selectedRowsData(rowOffset))
                Next
                SetRowDataAndFormat(table, lastSelectedRow, rowAbove)
            Else
                ' Check if the bottom selected row is already at the bottom of the sortable region
                If lastSelectedRow >= maxRow Then
                    Throw New ArgumentException("Cannot move the selected rows further down.")
                End If

                ' Moving down mirrors moving up. For rows 3 and 4, row 5 is saved, row 4's
                ' contents go to 5 and row 3's to 4, and the saved row goes to 3.
                Dim rowBelow = GetRowDataAndFormat(table, lastSelectedRow + 1)
                ' Move rows down
                Dim selectedRowsData As New List(Of Tuple(Of List(Of String), List(Of TextFrameFormat)))()
                For row As Integer = firstSelectedRow To lastSelectedRow
                    selectedRowsData.Add(GetRowDataAndFormat(table, row))
                Next
                ' Every row was read before any write, so either loop direction gives the same
                ' result.
                For rowOffset As Integer = selectedRowsData.Count - 1 To 0 Step -1
                    SetRowDataAndFormat(table, firstSelectedRow + rowOffset + 1, selectedRowsData(rowOffset))
                Next
                SetRowDataAndFormat(table, firstSelectedRow, rowBelow)
            End If

        Catch ex As Exception
            CommonBL.SaveLog("Move Row", LogType.Action, If(moveUp, "Up", "Down"))
        End Try
    End Sub

    ''' <summary>
    ''' Sorts the rows between an optional header row and an optional footer row, leaving those two
    ''' in place, as decided by TableExtensions.HasHeaderRow and HasFooterRow. Each row's texts and
    ''' formats are captured first, sorted in memory with TableRowComparer and written back in
    ''' order, so formatting travels with its text. List.Sort is not stable, so rows that are equal
    ''' on every key may change places. columns holds 1-based column numbers, matched index for
    ''' index with ascending.
    ''' </summary>
    Protected Friend Shared Sub SortTableByMultipleColumnsWithFormatting(table As Table, columns As List(Of Integer), ascending As List(Of Boolean))
        ' Get the number of rows and columns in the table
        Dim rowCount As Integer = table.Rows.Count
        Dim colCount As Integer = table.Columns.Count

        ' Create a list to store row data and format
        Dim rows As New List(Of Tuple(Of List(Of String), List(Of TextFrameFormat)))

        ' Populate the list with row data and format
        Dim start As Integer = If(TableExtensions.HasHeaderRow(table), 2, 1)
        Dim finish As Integer = rowCount - If(TableExtensions.HasFooterRow(table), 1, 0)
        For row As Integer = start To finish
            Dim rowData As New List(Of String)
            Dim rowFormat As New List(Of TextFrameFormat)
            For col As Integer = 1 To colCount
                Dim cell As Cell = table.Cell(row, col)
                rowData.Add(cell.Shape.TextFrame.TextRange.Text)
                rowFormat.Add(GetTextFrameFormat(cell.Shape))
            Next
            rows.Add(New Tuple(Of List(Of String), List(Of TextFrameFormat))(rowData, rowFormat))
        Next

        ' Sort the rows based on the specified columns
        rows.Sort(New TableRowComparer(columns, ascending))

        ' Apply the sorted data and format back to the table
        For row As Integer = start To finish
            For col As Integer = 1 To colCount
                ' rows(row - start) maps table row start to list entry 0.
                table.Cell(row, col).Shape.TextFrame.TextRange.Text = rows(row - start).Item1(col - 1)
                ApplyTextFrameFormat(table.Cell(row, col).Shape, rows(row - start).Item2(col - 1))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adapts the row comparison to IComparer so that List.Sort can use it. It keeps references to
    ''' the criteria lists.
    ''' </summary>
    Private Class TableRowComparer
        Implements IComparer(Of Tuple(Of List(Of String), List(Of TextFrameFormat)))

        Private columns As List(Of Integer)
        Private ascendingOrders As List(Of Boolean)

        Public Sub New(columns As List(Of Integer), ascendingOrders As List(Of Boolean))
            Me.columns = columns
            Me.ascendingOrders = ascendingOrders
        End Sub

        Public Function Compare(row1 As Tuple(Of List(Of String), List(Of TextFrameFormat)), row2 As Tuple(Of List(Of String), List(Of TextFrameFormat))) As Integer Implements IComparer(Of Tuple(Of List(Of String), List(Of TextFrameFormat))).Compare
            Return CompareRowsWithNumericSupportAndFormatting(row1, row2, columns, ascendingOrders)
        End Function
    End Class

    ' Gets the data and format of a column in the table
    Private Shared Function GetColumnDataAndFormat(table As Table, colIndex As Integer) As Tuple(Of List(Of String), List(Of TextFrameFormat))
        ' Column counterpart of GetRowDataAndFormat: entry row - 1 belongs to that row.
        Dim data As New List(Of String)
        Dim format As New List(Of TextFrameFormat)
        For row As Integer = 1 To table.Rows.Count
            Dim cell As Cell = table.Cell(row, colIndex)
            data.Add(cell.Shape.TextFrame.TextRange.Text)
            format.Add(GetTextFrameFormat(cell.Shape))
        Next
        Return Tuple.Create(data, format)
    End Function

    ' Sets the data and format of a column in the table
    Private Shared Sub SetColumnDataAndFormat(table As Table, colIndex As Integer, dataAndFormat As Tuple(Of List(Of String), List(Of TextFrameFormat)))
        For row As Integer = 1 To table.Rows.Count
            Dim cell As Cell = table.Cell(row, colIndex)
            cell.Shape.TextFrame.TextRange.Text = dataAndFormat.Item1(row - 1)
            ApplyTextFrameFormat(cell.Shape, dataAndFormat.Item2(row - 1))
        Next
    End Sub

    ''' <summary>
    ''' Column counterpart of GetSelectedRows: throws when no column is selected.
    ''' </summary>
    Private Shared Function GetSelectedColumns(shp As Shape) As IList(Of Integer)
        Dim cols As IList(Of Integer) = shp.Table.GetSelectedColumns()
        If cols Is Nothing OrElse cols.Count = 0 Then
            Throw New ArgumentException("Please select at least one cell within the table.")
        End If
        Return cols
    End Function

    ''' <summary>
    ''' Column counterpart of SwapSelectedTableRowWithFormatting. The span from the first to the
    ''' last selected column trades places with its left or right neighbour. Cell text and
    ''' formatting move, but each column keeps its width. Failures are logged under "Move Row" with
    ''' Left or Right.
    ''' </summary>
    Protected Friend Shared Sub SwapSelectedTableColumnWithFormatting(moveLeft As Boolean)
        Try
            If CommonBL.CheckWindowIsOpen() = False Then Exit Sub
            Dim selection As Selection = AddinCore.Appl.ActiveWindow.Selection
            If Not selection.IsShapeOrText Then Throw New ArgumentException("Please select a table cell to perform the move.")
            Dim shp As Shape = selection.ShapeRange.Item(1)
            If shp.HasTable = MsoTriState.msoFalse Then Throw New ArgumentException("The selected shape is not a table.")
            Dim table As Table = shp.Table

            ' Get the selected columns
            Dim selectedColumns As IList(Of Integer) = GetSelectedColumns(shp)

            ' Determine the range of selected columns
            Dim orderedSelectedColumns As List(Of Integer) = selectedColumns.ToList()
            orderedSelectedColumns.Sort()
            Dim firstSelectedColumn As Integer = orderedSelectedColumns(0)
            Dim lastSelectedColumn As Integer = orderedSelectedColumns(orderedSelectedColumns.Count - 1)

            ' Check if the selected columns are within the sortable region
            Dim minColumn As Integer = 1
            Dim maxColumn As Integer = table.Columns.Count
            If firstSelectedColumn < minColumn Or lastSelectedColumn > maxColumn Then
                Throw New ArgumentException("The selected columns are not within the sortable region.")
            End If

            ' Perform the move operation
            If moveLeft Then
                ' Check if the leftmost selected column is already at the leftmost position of the sortable region
                If firstSelectedColumn <= minColumn Then
                    Throw New ArgumentException("Cannot move the selected columns further to the left.")
                End If

                Dim columnLeft = GetColumnDataAndFormat(table, firstSelectedColumn - 1)
                ' Move columns left
                Dim selectedColumnsData As New List(Of Tuple(Of List(Of String), List(Of TextFrameFormat)))()
                For col As Integer = firstSelectedColumn To lastSelectedColumn
                    selectedColumnsData.Add(GetColumnDataAndFormat(table, col))
                Next
                For colOffset As Integer = 0 To selectedColumnsData.Count - 1
                    SetColumnDataAndFormat(table, firstSelectedColumn + colOffset - 1, selectedColumnsData(colOffset))
                Next
                SetColumnDataAndFormat(table, lastSelectedColumn, columnLeft)
            Else
                ' Check if the rightmost selected column is already at the rightmost position of the sortable region
                If lastSelectedColumn >= maxColumn Then
                    Throw New ArgumentException("Cannot move the selected columns further to the right.")
                End If

                Dim columnRight = GetColumnDataAndFormat(table, lastSelectedColumn + 1)
                ' Move columns right
                Dim selectedColumnsData As New List(Of Tuple(Of List(Of String), List(Of TextFrameFormat)))()
                For col As Integer = firstSelectedColumn To lastSelectedColumn
                    selectedColumnsData.Add(GetColumnDataAndFormat(table, col))
                Next
                For colOffset As Integer = selectedColumnsData.Count - 1 To 0 Step -1
                    SetColumnDataAndFormat(table, firstSelectedColumn + colOffset + 1, selectedColumnsData(colOffset))
                Next
                SetColumnDataAndFormat(table, firstSelectedColumn, columnRight)
            End If

        Catch ex As Exception
            CommonBL.SaveLog("Move Row", LogType.Action, If(moveLeft, "Left", "Right"))
        End Try
    End Sub

    ' Compares two rows of data, taking into account ascending/descending order and numeric comparisons
    Private Shared Function CompareRowsWithNumericSupportAndFormattingAdvanced(row1 As Tuple(Of List(Of String), List(Of TextFrameFormat)), row2 As Tuple(Of List(Of String), List(Of TextFrameFormat)), columns As List(Of Integer), ascendingOrders As List(Of Boolean)) As Integer
        ' Same key-by-key logic as CompareRowsWithNumericSupportAndFormatting.
        For i As Integer = 0 To columns.Count - 1
            Dim col As Integer = columns(i)
            Dim ascending As Boolean = ascendingOrders(i)
            Dim value1 As String = row1.Item1(col - 1).Trim()
            Dim value2 As String = row2.Item1(col - 1).Trim()
            Dim comp As Integer

            ' Check if the values are numeric
            If IsNumberWithSymbols(value1) AndAlso IsNumberWithSymbols(value2) Then
                Dim num1 As Double = ConvertToNumberWithSymbols(value1)
                Dim num2 As Double = ConvertToNumberWithSymbols(value2)
                comp = num1.CompareTo(num2)
            Else
                comp = String.Compare(value1, value2, StringComparison.CurrentCulture)
            End If

            ' Adjust the comparison result based on the sort order (ascending or descending)
            If Not ascending Then comp = -comp
            If comp <> 0 Then Return comp
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Compares two row captures key by key; the first key on which they differ decides. Cell texts
    ''' are trimmed. When both parse as numbers after unit and currency handling, the converted
    ''' values are compared; otherwise a culture-aware string comparison is used. A descending key
    ''' negates the result. Example: "9" sorts before "10" numerically, where text order would put
    ''' "10" first, and "500 g" and "5 kg" compare as 500 and 5000.
    ''' </summary>
    Private Shared Function CompareRowsWithNumericSupportAndFormatting(row1 As Tuple(Of List(Of String), List(Of TextFrameFormat)), row2 As Tuple(Of List(Of String), List(Of TextFrameFormat)), columns As List(Of Integer), ascendingOrders As List(Of Boolean)) As Integer
        For i As Integer = 0 To columns.Count - 1
            Dim col As Integer = columns(i)
            Dim ascending As Boolean = ascendingOrders(i)
            Dim value1 As String = row1.Item1(col - 1).Trim()
            Dim value2 As String = row2.Item1(col - 1).Trim()
            Dim comp As Integer

            ' Check if the values are numeric
            If IsNumberWithSymbols(value1) AndAlso IsNumberWithSymbols(value2) Then
                Dim num1 As Double = ConvertToNumberWithSymbols(value1)
                Dim num2 As Double = ConvertToNumberWithSymbols(value2)
                comp = num1.CompareTo(num2)
            Else
                comp = String.Compare(value1, value2, StringComparison.CurrentCulture)
            End If

            ' Adjust the comparison result based on the sort order (ascending or descending)
            If Not ascending Then comp = -comp
            If comp <> 0 Then Return comp
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Strips everything but the number. It first removes currency symbols, percent signs,
    ''' whitespace and a few listed currency characters, then removes any listed unit or magnitude
    ''' letters, ignoring case and wherever they occur, then normalises separators. Example: "€
    ''' 1.234,50" becomes "1.234,50" and then "1234.50", and "12 kg" becomes "12".
    ''' ApplyScaleFileSizeAndDistanceFactors reads the removed units again from the original text.
    ''' </summary>
    Private Shared Function CleanNumberString(input As String) As String
        ' Remove currency symbols, magnitudes, and whitespace
        input = Text.RegularExpressions.Regex.Replace(input, "[\p{Sc}%\s¥元₹₽]", "").Trim()

        ' Remove common units
        input = Text.RegularExpressions.Regex.Replace(input, "(fl oz|hp·h|km/h|m/s|mph|kwh|mi²|ft²|cm²|mm²|mbar|µl|ft³|in³|yd²|ha|au|ly|pc|°c|°f|µm|µg|µs|kj|wh|ms|ns|ps|oz|lb|st|ml|kg|km²|cal|ton|nmi|gal|pt|qt|bbl|bar|psi|torr|gw|mw|mw|gb|mb|kb|tb|t|g|l|k|m|j|pa|k|k)", "", Text.RegularExpressions.RegexOptions.IgnoreCase).Trim()

        ' Handle thousands separators and decimal points correctly
        input = NormalizeNumberFormatting(input)

        Return input
    End Function

    ''' <summary>
    ''' Dots that split the whole number into groups of three digits are read as German-style
    ''' thousands separators: dots are dropped and the comma becomes the decimal point. So
    ''' "1.234,50" gives "1234.50" and "1.234" gives "1234", but "3.14159" is kept. Otherwise
    ''' commas are read as thousands separators and dropped, so "1,234.50" gives "1234.50".
    ''' </summary>
    Private Shared Function NormalizeNumberFormatting(input As String) As String
        ' Trim whitespace
        input = input.Trim()

        ' Handle comma as thousands separator
        If Text.RegularExpressions.Regex.IsMatch(input, "^\D*\d+(\.\d{3})+(,\d+)?\D*$") Then
            input = input.Replace(".", "").Replace(",", ".")
        Else
            input = input.Replace(",", "")
        End If

        Return input
    End Function

    ''' <summary>
    ''' True when the cleaned text parses as a number: first with the invariant culture, then with
    ''' the German culture after dots are dropped and commas turned into dots. NumberStyles.Any also
    ''' admits signs, parentheses and exponents. Empty cells, or text made only of listed units such
    ''' as "kg", clean to an empty string and fail both parses, so they are compared as text.
    ''' </summary>
    Private Shared Function IsNumberWithSymbols(input As String) As Boolean
        Dim testString = CleanNumberString(input)
        Dim result As Double
        If Double.TryParse(testString, System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.InvariantCulture, result) Then
            Return True

        ElseIf Double.TryParse(testString.Replace(".", "").Replace(",", "."), System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.GetCultureInfo("de-DE"), result) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Parses the cleaned text the same way, with commas removed for the invariant attempt, then
    ''' scales it by the units found in the original text. Text that fails both parses gives 0; the
    ''' comparer calls this only after IsNumberWithSymbols has succeeded for both values.
    ''' </summary>
    Private Shared Function ConvertToNumberWithSymbols(input As String) As Double
        Dim testString = CleanNumberString(input)
        Dim result As Double
        If Double.TryParse(testString.Replace(",", ""), System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.InvariantCulture, result) Then
            Return ApplyScaleFileSizeAndDistanceFactors(input, result)

        ElseIf Double.TryParse(testString.Replace(".", "").Replace(",", "."), System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.GetCultureInfo("de-DE"), result) Then
            Return ApplyScaleFileSizeAndDistanceFactors(input, result)

        End If
        Return 0
    End Function

    ''' <summary>
    ''' Scales a parsed value by unit words found anywhere in the lowercased original text. Within
    ''' each group (file size, scale words, distance, volume, area, temperature, pressure, energy,
    ''' power, mass) only the first matching substring applies, and the groups apply one after
    ''' another. Last, a trailing k, m or b multiplies by a thousand, a million or a billion.
    ''' Example: "5 kg" gives 5 × 1000 = 5000, and "500 g" stays 500.
    ''' </summary>
    Private Shared Function ApplyScaleFileSizeAndDistanceFactors(originalInput As String, value As Double) As Double
        originalInput = originalInput.ToLower

        ' Handle the file size factor
        If originalInput.Contains("tb") Then
            ' File sizes use binary multiples: kb is 1024, mb is 1024², and so on.
            value *= 1024 ^ 4
        ElseIf originalInput.Contains("gb") Then
            value *= 1024 ^ 3
        ElseIf originalInput.Contains("mb") Then
            value *= 1024 ^ 2
        ElseIf originalInput.Contains("kb") Then
            value *= 1024
        End If

        ' Handle the scale factor
        If originalInput.Contains("million") Then
            value *= 1000000
        ElseIf originalInput.Contains("billion") Then
            value *= 1000000000
        End If

        ' Handle the distance factor
        If originalInput.Contains("km") Then
            value *= 1000
        ElseIf originalInput.Contains("mi") Then
            value *= 1609.34
        ElseIf originalInput.Contains("cm") Then
            value /= 100
        ElseIf originalInput.Contains("mm") Then
            value /= 1000
        ElseIf originalInput.Contains("µm") Then
            value /= 1000000
        ElseIf originalInput.Contains("ft") Then
            value *= 0.3048
        ElseIf originalInput.Contains("inch") OrElse originalInput.Contains("in") Then
            value *= 0.0254
        ElseIf originalInput.Contains("yd") Then
            value *= 0.9144
        ElseIf originalInput.Contains("nmi") Then
            value *= 1852
        ElseIf originalInput.Contains("ly") Then
            value *= 9.461e15
        ElseIf originalInput.Contains("au") Then
            value *= 1.496e11
        ElseIf originalInput.Contains("pc") Then
            value *= 3.086e16
        End If

        ' Handle the volume factor
        If originalInput.Contains("ml") Then
            value *= 1
        ElseIf originalInput.Contains("µl") Then
            value /= 1000
        ElseIf originalInput.Contains("gal") Then
            value *= 3785.41
        ElseIf originalInput.Contains("fl oz") Then
            value *= 29.5735
        ElseIf originalInput.Contains("pt") Then
            value *= 473.176
        ElseIf originalInput.Contains("qt") Then
            value *= 946.353
        ElseIf originalInput.Contains("bbl") Then
            value *= 159000
        ElseIf originalInput.Contains("l") Then
            value *= 1000
        End If

        ' Handle the area factor
        If originalInput.Contains("cm²") Then
            value /= 10000
        ElseIf originalInput.Contains("mm²") Then
            value /= 1000000
        ElseIf originalInput.Contains("km²") Then
            value *= 1000000
        ElseIf originalInput.Contains("ha") Then
            value *= 10000
        ElseIf originalInput.Contains("acre") Then
            value *= 4046.86
        End If

        ' Handle the temperature factor
        If originalInput.Contains("°c") Then
            ' Both temperature scales are converted to kelvin so they compare on one scale. "20
            ' °c" gives 293.15, and "68 °f" gives (68 - 32) × 5 / 9 + 273.15 = 293.15.
            value += 273.15
        ElseIf originalInput.Contains("°f") Then
            value = (value - 32) * 5 / 9 + 273.15
        End If

        ' Handle the pressure factor
        If originalInput.Contains("pa") Then
            value *= 1
        ElseIf originalInput.Contains("kpa") Then
            value *= 1000
        ElseIf originalInput.Contains("bar") Then
            value *= 100000
        ElseIf originalInput.Contains("mbar") Then
            value *= 100
        ElseIf originalInput.Contains("psi") Then
            value *= 6894.76
        ElseIf originalInput.Contains("torr") Then
            value *= 133.322
        End If

        ' Handle the energy factor
        If originalInput.Contains("kj") Then
            value *= 1000
        ElseIf originalInput.Contains("cal") Then
            value *= 4.184
        ElseIf originalInput.Contains("kcal") Then
            value *= 4184
        ElseIf originalInput.Contains("ev") Then
            value *= 1.60218e-19
        ElseIf originalInput.Contains("btu") Then
            value *= 1055.06
        ElseIf originalInput.Contains("j") Then
            value *= 1
        End If

        ' Handle the power factor
        If originalInput.Contains("mw") Then
            value /= 1000
        ElseIf originalInput.Contains("kw") Then
            value *= 1000
        ElseIf originalInput.Contains("gw") Then
            value *= 1000000000
        ElseIf originalInput.Contains("w") Then
            value *= 1
        End If

        ' Handle the mass factor
        If originalInput.Contains("mg") Then
            value /= 1000
        ElseIf originalInput.Contains("kg") Then
            value *= 1000
        ElseIf originalInput.Contains("g") Then
            value *= 1
        ElseIf originalInput.Contains("ton") OrElse originalInput.Contains("t") Then
            value *= 1000000
        ElseIf originalInput.Contains("st") Then
            value *= 6350.29
        ElseIf originalInput.Contains("oz") Then
            value *= 28.3495
        ElseIf originalInput.Contains("lb") OrElse originalInput.Contains("lbs") Then
            value *= 453.592
        End If

        ' Handle the notation factor (e.g., k, m, b)
        If originalInput.EndsWith("k") Then
            ' Suffix check on the whole lowercased text. For example, "5k" cleans to 5 and comes
            ' out as 5000.
            value *= 1000
        ElseIf originalInput.EndsWith("m") Then
            value *= 1000000
        ElseIf originalInput.EndsWith("b") Then
            value *= 1000000000
        End If

        Return value
    End Function

    ''' <summary>
    ''' Simpler test that strips only currency symbols and whitespace. It removes commas and tries
    ''' the invariant culture, then falls back to the German culture. Example: "$1,200" parses as
    ''' 1200.
    ''' </summary>
    Private Shared Function IsNumberWithCurrency(input As String) As Boolean
        ' Remove currency symbols and whitespace
        Dim testString As String = Text.RegularExpressions.Regex.Replace(input, "[\p{Sc}\s]", "").Trim()

        ' Handle different formats
        Dim result As Double
        If Double.TryParse(testString.Replace(",", ""), System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.InvariantCulture, result) Then
            Return True
        ElseIf Double.TryParse(testString.Replace(".", "").Replace(",", "."), System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.GetCultureInfo("de-DE"), result) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Same parsing as IsNumberWithCurrency, but it returns the value, or 0 when neither attempt
    ''' parses.
    ''' </summary>
    Private Shared Function ConvertToNumber(input As String) As Double
        ' Remove currency symbols and whitespace
        Dim testString As String = Text.RegularExpressions.Regex.Replace(input, "[\p{Sc}\s]", "").Trim()

        ' Handle different formats
        Dim result As Double
        If Double.TryParse(testString.Replace(",", ""), System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.InvariantCulture, result) Then
            Return result
        ElseIf Double.TryParse(testString.Replace(".", "").Replace(",", "."), System.Globalization.NumberStyles.Any, Global.System.Globalization.CultureInfo.GetCultureInfo("de-DE"), result) Then
            Return result
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Captures a cell's font and fill so they can travel with a moved or sorted row. Font values
    ''' are read from the whole text range. For the fill, an RGB colour is stored when ForeColor is
    ''' not a theme colour; otherwise the theme index, brightness and tint are stored. In the RGB
    ''' case BackgroundObjectThemeColor keeps its default value.
    ''' </summary>
    Private Shared Function GetTextFrameFormat(shape As Shape) As TextFrameFormat
        Dim textRange As TextRange = shape.TextFrame.TextRange
        Dim format As New TextFrameFormat()
        format.FontName = textRange.Font.Name
        format.FontSize = textRange.Font.Size
        format.FontBold = textRange.Font.Bold
        format.FontItalic = textRange.Font.Italic
        format.FontUnderline = textRange.Font.Underline
        format.FontColor = textRange.Font.Color.RGB
        format.BackgroundColorType = CInt(shape.Fill.ForeColor.ObjectThemeColor)
        If shape.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor Then
            format.BackgroundColorRGB = shape.Fill.ForeColor.RGB
        Else
            format.BackgroundObjectThemeColor = shape.Fill.ForeColor.ObjectThemeColor
            format.BackgroundBrightness = shape.Fill.ForeColor.Brightness
            format.BackgroundTintAndShade = shape.Fill.ForeColor.TintAndShade
        End If
        format.BackgroundTransparency = shape.Fill.Transparency
        format.BackgroundVisible = shape.Fill.Visible
        Return format
    End Function

    ''' <summary>
    ''' Data holder for one cell's captured font and fill settings. GetTextFrameFormat fills it and
    ''' ApplyTextFrameFormat reads it.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class TextFrameFormat
        Public Property FontName As String
        Public Property FontSize As Single
        Public Property FontBold As MsoTriState
        Public Property FontItalic As MsoTriState
        Public Property FontUnderline As MsoTriState
        Public Property FontColor As Integer
        Public Property BackgroundColorType As Integer
        Public Property BackgroundColorRGB As Integer
        Public Property BackgroundBrightness As Single
        Public Property BackgroundObjectThemeColor As MsoThemeColorIndex
        Public Property BackgroundTintAndShade As Single

        Public Property BackgroundTransparency As Single
        Public Property BackgroundVisible As MsoTriState
    End Class

    ''' <summary>
    ''' Writes a captured format back to a cell, changing only properties that differ, which avoids
    ''' a COM write for each unchanged property. Fill visibility is always synced. Fill colour and
    ''' transparency are applied only when the TableSortFormatMove setting is on and the captured
    ''' fill was visible (-1 is msoTrue); otherwise the cell keeps its own background. Exceptions
    ''' are swallowed, so a failure partway leaves the earlier properties applied.
    ''' </summary>
    Private Shared Sub ApplyTextFrameFormat(shape As Shape, format As TextFrameFormat)
        Try
            ' Apply the format to the shape's text frame
            Dim textRange As Font = shape.TextFrame.TextRange.Font
            If textRange.Name <> format.FontName Then textRange.Name = format.FontName
            If textRange.Size <> format.FontSize Then textRange.Size = format.FontSize
            If textRange.Bold <> format.FontBold Then textRange.Bold = format.FontBold
            If textRange.Italic <> format.FontItalic Then textRange.Italic = format.FontItalic
            If textRange.Underline <> format.FontUnderline Then textRange.Underline = format.FontUnderline
            If textRange.Color.RGB <> format.FontColor Then textRange.Color.RGB = format.FontColor
            textRange = Nothing

            ' Apply the format to the shape's fill
            If shape.Fill.Visible <> format.BackgroundVisible Then shape.Fill.Visible = format.BackgroundVisible
            If My.Settings.TableSortFormatMove AndAlso CInt(format.BackgroundVisible) = -1 Then
                ' A captured non-theme colour is restored by RGB, and a theme colour by its index
                ' plus brightness and tint.
                If format.BackgroundObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor Then
                    If shape.Fill.ForeColor.RGB <> format.BackgroundColorRGB Then shape.Fill.ForeColor.RGB = format.BackgroundColorRGB
                Else
                    If shape.Fill.ForeColor.ObjectThemeColor <> format.BackgroundObjectThemeColor Then shape.Fill.ForeColor.ObjectThemeColor = format.BackgroundObjectThemeColor
                    If shape.Fill.ForeColor.Brightness <> format.BackgroundBrightness Then shape.Fill.ForeColor.Brightness = format.BackgroundBrightness
                    If shape.Fill.ForeColor.TintAndShade <> format.BackgroundTintAndShade Then shape.Fill.ForeColor.TintAndShade = format.BackgroundTintAndShade
                End If
                If shape.Fill.Transparency <> format.BackgroundTransparency Then shape.Fill.Transparency = format.BackgroundTransparency
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Number test using the current culture, unlike the invariant and German parsing used for
    ''' sorting.
    ''' </summary>
    Private Shared Function IsNumeric(value As String) As Boolean
        Dim result As Double
        Return Double.TryParse(value, result)
    End Function

    ''' <summary>
    ''' Flips the setting that decides whether ApplyTextFrameFormat carries cell backgrounds along
    ''' when rows are moved or sorted. It then invalidates the matching control so its state
    ''' redraws. The log records the value after the flip.
    ''' </summary>
    Protected Friend Shared Sub ToggleFormatPreserve()
        Try
            If CommonBL.CheckWindowIsOpen() = False Then Exit Sub
            My.Settings.TableSortFormatMove = Not My.Settings.TableSortFormatMove
            PTRibbon.InvalidateControlWrapper("SortTableChangeBackgroundFormat")
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString)
        Finally
            CommonBL.SaveLog($"Table Sort Move Format {My.Settings.TableSortFormatMove}", LogType.Action)
        End Try
    End Sub

#End Region

    ' Enumeration for insert location
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Enum ColumnLocation
        ''' <summary>
        ''' These values are added to the selected column index in InsertColumn: Left (0) inserts
        ''' before the selected column and Right (1) before the next one.
        ''' </summary>
        Left = 0
        Right = 1
    End Enum

End Class
End Namespace
