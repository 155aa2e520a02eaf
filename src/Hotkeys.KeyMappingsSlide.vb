' Builds a printable PowerPoint deck that lists the user's keyboard shortcuts in a table, grouped
' by function. DisplayKeyMappingsSlide filters and orders shortcutsByAction, then creates a new A4
' presentation with a blank slide holding a background, logo, legend, title and table. It sizes
' the table to one page and duplicates that slide for any further pages. It then fills the table
' one shortcut at a time. MoveNextCell advances the shared row, column group and page state by
' reference, and switches to the table on the next duplicated slide when a page fills up.
' SetupColumn sets widths at the top of each column group, FormatCell writes text and shading, and
' GenerateShortCutMode stays set until the Finally block clears it.
Option Compare Text
Option Explicit On
Imports System.Runtime.InteropServices
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports System.Reflection
Imports NetOffice.OfficeApi.Enums
Imports System.Text.RegularExpressions
Imports System.Collections.Generic
Imports System.Linq

Partial Public Class Hotkeys

    ''' <summary>
    ''' Base point size for every table cell; slides 720 points wide or narrower use one point less.
    ''' </summary>
    Private Shared fontSize As Single
    ''' <summary>
    ''' Appended to the feature label of user-defined shortcuts, matching the "*" line of the
    ''' legend.
    ''' </summary>
    Private Const userDefined = " *"
    ''' <summary>
    ''' Name given to the table shape so that MoveNextCell can find the copy of the table on each
    ''' duplicated slide.
    ''' </summary>
    Private Const tableName As String = "MainTable"

    ''' <summary>
    ''' Runs as one pass from filtering to the finished deck; any exception is logged rather than
    ''' raised, and the progress bar is shown only when showProgress is set.
    ''' </summary>
    Protected Friend Shared Sub DisplayKeyMappingsSlide(Optional showProgress As Boolean = False)
        GenerateShortCutMode = True
        Dim diagString As String = ""
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim Page As Integer
        ' These three locals are fixed here. autoFit drops entries without a key combination, and
        ' with showHeader off the content starts on table row 1.
        Dim autoFit As Boolean = True
        Dim landScape As Boolean = True
        Dim showHeader As Boolean = False

        Try
            Dim textToPrint As String
            Dim labelSuffix As String = ""
            Dim tableRows As Integer = 0
            Dim lastGroup As String = ""
            Dim filteredShortcuts As New Dictionary(Of String, Shortcut)
            Dim shortcutsCount As Integer = 0
            Dim groupCount As Integer = 0

            'Create a dictionary to loop through the shortcuts and create a filtered/ordered list
            Dim filteredOrderedShortcuts As Dictionary(Of String, Shortcut) = shortcutsByAction.OrderBy(Function(x) Hotkeys.getSortOrder(x.Value.Action)).ToDictionary(Function(x) x.Key, Function(x) x.Value)

            ' Walks the entries in sort order, keeps those that pass the filter, and counts
            ' shortcuts and group changes for the sizing calculations below.
            For Each item In filteredOrderedShortcuts

                'Skip entries that have no key combination
                If (autoFit AndAlso item.Value.KeyComboDescription = "") Then
                    Continue For
                End If

                filteredShortcuts.Add(item.Key, item.Value)

                'Update counters, to be used for other sizing calculations
                If item.Value.KeyComboDescription <> "" Then
                    shortcutsCount += 1
                    ' Counts transitions between consecutive groups, not distinct groups: groups
                    ' A, A, B, A give 3. Each transition later takes a header row, so the count is
                    ' added to the row total when sizing.
                    If FunctionNames.Controls.ContainsKey(item.Value.Action) AndAlso FunctionNames.Controls(item.Value.Action).Group <> lastGroup Then
                        groupCount += 1
                        lastGroup = FunctionNames.Controls(item.Value.Action).Group
                    End If
                End If
            Next

            ' With autoFit on, every kept entry has a key combination, so this equals
            ' shortcutsCount.
            tableRows = filteredShortcuts.Count

            Using pb As New MyProgressBar

                If showProgress = True Then
                    pb.Text = "Generating a personalized, printable shortcut keys list"
                    ' Every PerformStep call below is guarded by showProgress, so a hidden bar is
                    ' never stepped.
                    pb.ProgressBar.Maximum = 8 + tableRows + groupCount
                    pb.Show()
                    pb.PerformStep("Creating Presentation")
                End If


                'Create a new presentation
                '=========================
                Dim ppt_presentation As Presentation = AddinCore.PTR.app.Presentations.Add()
                ppt_presentation.PageSetup.SlideOrientation = If(landScape, MsoOrientation.msoOrientationVertical, MsoOrientation.msoOrientationHorizontal)
                ' The A4 size fixes the slide width used later for the table width, the centring
                ' and the 720-point font check.
                ppt_presentation.PageSetup.SlideSize = PpSlideSizeType.ppSlideSizeA4Paper

                If showProgress = True Then pb.PerformStep("Adding Slide")
                'Add a slide
                Dim ppt_slide As Slide = ppt_presentation.Slides.Add(1, PpSlideLayout.ppLayoutBlank)

                If showProgress = True Then
                    pb.PerformStep("Loading Images")
                    pb.BringToFront()
                End If

                'Add a white background
                Dim background As Shape = ppt_slide.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, ppt_presentation.PageSetup.SlideWidth, ppt_presentation.PageSetup.SlideHeight)
                background.Fill.Visible = MsoTriState.msoTrue
                background.Fill.Solid()
                background.Fill.ForeColor.RGB = RGB(255, 255, 255)
                background.Line.ForeColor.RGB = RGB(255, 255, 255)

                'Create Table on Slide
                '=====================
                Dim maxInitialCols = If(landScape, 2, 3)
                ' Rows needed per column group, plus one. For example, 50 shortcuts with 7 group
                ' changes over 2 groups gives Ceiling(57 / 2) + 1 = 30.
                Dim stepPageSize As Integer = Math.Ceiling((tableRows + groupCount) / maxInitialCols) + 1
                Dim maxRowsPerPage As Single
                Page = 1

                ' Zero-based row position within the current column group; passed ByRef to
                ' MoveNextCell as its row, and added to rowSpace to address table rows.
                Dim slideOffsetStart As Integer = 0 'Starting table row
                Dim rowSpace As Integer = If(showHeader, 2, 1)
                Dim col As Integer = 0 'Starting table column

                Dim numPages As Integer 'Number of pages
                ' Each column group spans four table columns: group header or marker, icon,
                ' feature label and key combination.
                Dim columnTypes As Integer = 4 'Variable to count column types

                ' Must run before any GetLocation path is used for the logo or the icons; the
                ' Finally block calls DeleteResourceFiles to remove them.
                Call ConvertResourcesToFiles()

                'Add logo
                If showProgress = True Then pb.PerformStep("Adding logo")
                ' Logo at the top left, scaled to 150 points wide with its aspect ratio locked.
                Dim shplogo = ppt_slide.Shapes.AddPicture(GetLocation("ppt_logo_at200_transp_bg"), MsoTriState.msoFalse, MsoTriState.msoTrue, 10, 11)
                shplogo.LockAspectRatio = MsoTriState.msoCTrue
                shplogo.Width = 150

                Dim boxwidth As Integer = 120

                If showProgress = True Then pb.PerformStep("Loading Key")
                ' Legend box, 120 points wide, placed against the right edge of the slide.
                Dim key As Shape = ppt_slide.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, ppt_presentation.PageSetup.SlideWidth - boxwidth, 1, boxwidth, 40)
                ' Paragraph order matters: the formatting below makes paragraph 2 underlined,
                ' which matches the underline FormatCell puts on system shortcut key combos.
                key.TextFrame.TextRange.Text = "Key:" & vbCrLf &
                    "System defined shortcut" & vbCrLf &
                    CommonBL.ProductName & " shortcut" & vbCrLf &
                    "* = User-defined shortcut" & vbCrLf &
                    "^ = Ctrl+click to align to first shape selected"
                key.Fill.Visible = MsoTriState.msoFalse
                key.Line.Visible = MsoTriState.msoFalse
                key.TextFrame.MarginTop = 0
                key.TextFrame.MarginLeft = 0
                key.TextFrame.MarginBottom = 0
                key.TextFrame.TextRange.ParagraphFormat.Bullet.Visible = MsoTriState.msoFalse
                key.TextFrame.TextRange.Font.Size = 5
                key.TextFrame.TextRange.Paragraphs(1).Font.Bold = MsoTriState.msoTrue
                key.TextFrame.TextRange.Paragraphs(1).Font.Underline = MsoTriState.msoFalse
                key.TextFrame.TextRange.Paragraphs(2).Font.Underline = MsoTriState.msoCTrue
                key.TextFrame.TextRange.Paragraphs(2).Font.Bold = MsoTriState.msoFalse
                key.TextFrame.TextRange.Paragraphs(3).Font.Italic = MsoTriState.msoFalse
                key.TextFrame.TextRange.Paragraphs(3).Font.Underline = MsoTriState.msoFalse
                key.TextFrame.TextRange.Paragraphs(3).Font.Bold = MsoTriState.msoFalse
                key.TextFrame.TextRange.Paragraphs(4).Font.Underline = MsoTriState.msoFalse
                key.TextFrame.TextRange.Paragraphs(4).Font.Bold = MsoTriState.msoFalse
                key.TextFrame.TextRange.Paragraphs(4).Font.Italic = MsoTriState.msoFalse
                ' A second legend line under the key, shown only when either alternate layout flag
                ' in Config is on. Its light blue fill matches the rows given lightShading and the
                ' " #" suffix.
                If Config.McKinseyKeys Or Config.BainKeys Then
                    Dim keyMcKinsey As Shape = ppt_slide.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, ppt_presentation.PageSetup.SlideWidth - boxwidth, key.Top + key.Height, boxwidth - 10, 12)
                    keyMcKinsey.TextFrame.TextRange.Font.Size = 5
                    keyMcKinsey.TextFrame.MarginTop = 0
                    keyMcKinsey.TextFrame.MarginLeft = 0
                    keyMcKinsey.TextFrame.MarginBottom = 0
                    keyMcKinsey.TextFrame.TextRange.ParagraphFormat.Bullet.Visible = MsoTriState.msoFalse
                    keyMcKinsey.TextFrame.TextRange.Text = If(Config.McKinseyKeys, "# = McKinsey", "# = Bain")
                    keyMcKinsey.Fill.ForeColor.RGB = TextFunctions.BGR(CommonBL.ColorPPPBlueLight.ToRGB)
                    keyMcKinsey.TextFrame.TextRange.Paragraphs(1).Font.Underline = MsoTriState.msoFalse
                    keyMcKinsey.TextFrame.TextRange.Paragraphs(1).Font.Bold = MsoTriState.msoFalse
                    keyMcKinsey.TextFrame.TextRange.Paragraphs(1).Font.Italic = MsoTriState.msoFalse
                End If

                ppt_slide.Select()
                'Add title
                If showProgress = True Then pb.PerformStep("Loading Title")
                ' A 500-point-wide title box starting 250 points left of centre, so the centred
                ' text sits in the middle of the slide.
                Dim title As Shape = ppt_slide.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, (ppt_presentation.PageSetup.SlideWidth / 2) - 250, 11, 500, 20)
                textToPrint = "Shortcut Keys"
                title.TextFrame2.TextRange.Text = textToPrint
                title.TextFrame2.TextRange.Font.Bold = MsoTriState.msoTrue
                title.TextFrame2.TextRange.ParagraphFormat.Bullet.Visible = MsoTriState.msoFalse
                title.TextFrame2.TextRange.ParagraphFormat.Alignment = MsoParagraphAlignment.msoAlignCenter

                If showProgress = True Then pb.PerformStep("Adding Table")
                ' Starts with 2 rows and four columns per group, 10 points in from each side and
                ' 40 points down; the remaining rows are added after the first two are formatted.
                Dim table As Shape = ppt_slide.Shapes.AddTable(2, maxInitialCols * columnTypes, 10, 40, ppt_presentation.PageSetup.SlideWidth - 20)
                Dim shortcutCountToSet As Integer = 0

                'Apply Table Style options
                If showProgress = True Then pb.PerformStep("Formatting Table Style")
                With table.Table
                    ' The table is named here, before any duplication, so that every copy carries
                    ' the name MainTable.
                    .ApplyStyle(TableStyle, False)
                    table.Name = tableName

                    If showProgress = True Then pb.PerformStep("Applying Table Cell Formatting")
                    For a = 1 To 2
                        For i = 1 To maxInitialCols * columnTypes
                            'Apply text formatting
                            If ppt_presentation.PageSetup.SlideWidth <= 720 Then
                                .Cell(a, i).Shape.TextFrame.TextRange.Font.Size = fontSize - 1
                            Else
                                .Cell(a, i).Shape.TextFrame.TextRange.Font.Size = fontSize
                            End If
                            .Cell(a, i).Shape.TextFrame.MarginLeft = 2
                            .Cell(a, i).Shape.TextFrame.MarginRight = 2
                            .Cell(a, i).Shape.TextFrame.MarginTop = 2
                            .Cell(a, i).Shape.TextFrame.MarginBottom = 2
                            .Cell(a, i).Shape.TextFrame.VerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle

                            'Apply current prefs/ribbon button options
                            'Show Header: Enable header row/Apply header row shading
                            If a = 1 AndAlso showHeader <> False Then
                                .Cell(a, i).Shape.Fill.ForeColor.RGB = CommonBL.PrimaryBlue
                            Else
                                ' Body cells are set to white unless their fill is hidden or
                                ' already MidBlue.
                                If .Cell(a, i).Shape.Fill.Visible <> MsoTriState.msoFalse AndAlso .Cell(a, i).Shape.Fill.ForeColor.RGB <> CommonBL.MidBlue Then
                                    .Cell(a, i).Shape.Fill.ForeColor.RGB = Color.White.ToRGB
                                End If
                            End If

                            'Apply border formatting
                            .Cell(a, i).Borders(PpBorderType.ppBorderTop).ForeColor.RGB = CommonBL.PrimaryBlue
                            .Cell(a, i).Borders(PpBorderType.ppBorderBottom).ForeColor.RGB = CommonBL.PrimaryBlue
                            ' Outer left and right borders are drawn only on the first and last
                            ' columns; the separators between groups are copied in below.
                            If i = 1 Then
                                .Cell(a, i).Borders(PpBorderType.ppBorderLeft).ForeColor.RGB = CommonBL.PrimaryBlue
                            ElseIf i = (maxInitialCols * columnTypes) Then
                                .Cell(a, i).Borders(PpBorderType.ppBorderRight).ForeColor.RGB = CommonBL.PrimaryBlue
                            End If
                        Next

                        Try
                            'Duplicate calls to set the row height fix a bug where ROW.HEIGHT is not applied the first time if cell text auto-wraps
                            If .Rows(a).Height <> 5 Then .Rows(a).Height = 5
                        Catch ex As Exception
                            CommonBL.SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
                        End Try
                    Next

                    'Copy the right border of the last column to the last column of each column group
                    For j As Integer = 0 To maxInitialCols - 2

                        ' For each group except the last, copies the right border of the table's
                        ' last column onto the group's last column, (j + 1) * 4. With 2 groups,
                        ' column 4 takes column 8's border, which draws a vertical separator
                        ' between them.
                        For n As Integer = 1 To 2
                            .Cell(n + slideOffsetStart, ((j + 1) * columnTypes)).Borders(PpBorderType.ppBorderRight).Weight = .Cell(n + slideOffsetStart, (maxInitialCols * columnTypes)).Borders(PpBorderType.ppBorderRight).Weight
                            .Cell(n + slideOffsetStart, ((j + 1) * columnTypes)).Borders(PpBorderType.ppBorderRight).Visible = .Cell(n + slideOffsetStart, (maxInitialCols * columnTypes)).Borders(PpBorderType.ppBorderRight).Visible
                            .Cell(n + slideOffsetStart, ((j + 1) * columnTypes)).Borders(PpBorderType.ppBorderRight).DashStyle = .Cell(n + slideOffsetStart, (maxInitialCols * columnTypes)).Borders(PpBorderType.ppBorderRight).DashStyle
                            .Cell(n + slideOffsetStart, ((j + 1) * columnTypes)).Borders(PpBorderType.ppBorderRight).ForeColor = .Cell(n + slideOffsetStart, (maxInitialCols * columnTypes)).Borders(PpBorderType.ppBorderRight).ForeColor
                        Next

                    Next
                    If showProgress = True Then pb.PerformStep("Adding new Table Rows")
                    ' Rows that fit in the space left below the two-row table, by integer
                    ' division. For example, (842 - 40 - 20) \ 10 = 78, which is then capped to
                    ' stepPageSize.
                    maxRowsPerPage = (ppt_presentation.PageSetup.SlideHeight - table.Top - table.Height) \ (.Rows(1).Height)
                    If stepPageSize < maxRowsPerPage Then maxRowsPerPage = stepPageSize

                    'Add rows to table
                    For iNoOfSpaces As Integer = 1 To maxRowsPerPage - If(showHeader, 1, 2)
                        .Rows.Add(-1)
                    Next
                    'https://social.msdn.microsoft.com/Forums/en-US/20c14d87-1d71-4bfc-848f-1b30bfa392af/table-row-creation-is-a-bit-messy-table-rows-missing-or-structure-changed?forum=oxmlsdk

                    'Duplicate slides to create however many slides are required
                    numPages = Math.Ceiling(stepPageSize / maxRowsPerPage)

                    If numPages > 1 Then
                        For a As Integer = 2 To numPages
                            ppt_slide.Duplicate()
                        Next

                    End If
                End With

                Dim spareRowsChecked As Boolean = True
                ' Width of one column after AddTable's even split; SetupColumn multiplies it by
                ' four to get the width of a whole group.
                Dim colWidth As Single = table.Table.Columns(1).Width
                Dim lastRowType As String = ""
                CommonBL.WriteDebug($"filteredOrderedShortcuts: {filteredShortcuts.Count} shortcutsbyaction: {shortcutsByAction.Count} shortcutsCount:{shortcutsCount} groupCount:{groupCount}")
                'add rows and fill them out with relevant content
                For Each kvp In filteredShortcuts
                    ' The Try covers only the writing of cells, so a failing entry is logged and
                    ' MoveNextCell still advances past its cell.
                    Try
                        'Skip unused shortcut keys
                        If kvp.Value.KeyComboDescription = "" AndAlso kvp.Value.IsSystemShortCut Then Continue For

                        'Add master control text and combo
                        With table.Table
                            ' First column index of the current group, minus one: col 1 gives 4,
                            ' so the group's cells are columns 5 to 8.
                            Dim subColOffset As Integer = col * columnTypes

                            'Setup column widths, or move along one column
                            SetupColumn(slideOffsetStart, showHeader, table.Table, subColOffset, colWidth)

                            Dim action = kvp.Value.Action
                            Dim parameter = ""
                            ' The resulting action is what the group lookup and the label use,
                            ' while kvp.Value.Action stays whole for the icon lookup.
                            AddinCore.SplitControlComponents(action, parameter)

                            'Check to see if this is a McKinsey shortcut, and keyboard option is selected
                            Dim mckinseyStyle As Boolean = (Config.McKinseyKeys AndAlso IsMcKinsey(kvp.Value.Action)) OrElse (Config.BainKeys AndAlso IsBain(kvp.Value.Action))

                            If showProgress = True Then pb.PerformStep($"Adding {kvp.Value.FunctionalDescription}")

                            'FindThe Functional Description in the group list, using the prefix and Control Part
                            If FunctionNames.Controls.ContainsKey(action) Then
                                ' On a change of group, merges the row's four cells into a header
                                ' with dark fill and white text, then advances one cell so the
                                ' shortcut lands below the header. This extra row is why
                                ' groupCount is counted in the sizing.
                                If lastRowType <> FunctionNames.Controls(action).Group Then
                                    .Cell(rowSpace + slideOffsetStart, 1 + subColOffset).Merge(.Cell(rowSpace + slideOffsetStart, 4 + subColOffset))
                                    FormatCell(.Cell(rowSpace + slideOffsetStart, 1 + subColOffset), FunctionNames.Controls(action).Group, True, shading:=True)
                                    ' The Single maxRowsPerPage is passed through an Integer local
                                    ' and copied back after the call.
                                    Dim tRow As Integer = maxRowsPerPage
                                    MoveNextCell(slideOffsetStart, col, tRow, maxInitialCols, Page, numPages, stepPageSize, spareRowsChecked, ppt_presentation, ppt_slide, table, tableName)
                                    maxRowsPerPage = tRow

                                    ' The advance may have moved to a new group or a new page, so
                                    ' the column offset and the width setup are redone.
                                    subColOffset = col * columnTypes
                                    SetupColumn(slideOffsetStart, showHeader, table.Table, subColOffset, colWidth)

                                    lastRowType = FunctionNames.Controls(action).Group
                                End If

                            End If

                            ' " *" marks user-defined shortcuts and " #" marks alternate layout
                            ' ones, matching the legend.
                            labelSuffix = If(kvp.Value.IsUserDefined, userDefined, "")
                            labelSuffix &= If(mckinseyStyle, " #", "")

                            If mckinseyStyle Then
                                Call FormatCell(table.Table.Cell(rowSpace + slideOffsetStart, 1 + subColOffset), lightShading:=True)
                                Call FormatCell(table.Table.Cell(rowSpace + slideOffsetStart, 2 + subColOffset), lightShading:=True)

                            End If

                            Dim iconCmd = action
                            ' For IdInsertShape with a parameter, the label comes from the full,
                            ' unsplit action. The long Ctrl+click phrase is shortened to " ^" to
                            ' match the legend.
                            If action = FunctionNames.IdInsertShape AndAlso parameter <> "" Then
                                iconCmd = kvp.Value.Action
                            End If

                            FormatCell(table.Table.Cell(rowSpace + slideOffsetStart, 3 + subColOffset),
                                        AddinCore.GetRibbonLabelText(iconCmd, False, kvp.Value.ColorTag).Replace(", use Ctrl+click to align to first shape selected", " ^") & labelSuffix,
                                        bold:=True, lightShading:=mckinseyStyle)

                            CommonBL.WriteDebug($"Contains:{shortcutsByKeyCode.ContainsKey(kvp.Value.KeyCode)} Desc:{kvp.Value.KeyComboDescription} Keycode:{kvp.Value.KeyCode} Function:{kvp.Value.FunctionalDescription}")

                            ' System shortcuts are underlined, as the legend shows. In the ribbon
                            ' branch the text is empty, so FormatCell keeps the cell's text and
                            ' applies only italics and shading.
                            If kvp.Value.KeyComboDescription <> "" Then
                                FormatCell(table.Table.Cell(rowSpace + slideOffsetStart, 4 + subColOffset), kvp.Value.KeyComboDescription, underline:=kvp.Value.IsSystemShortCut, lightShading:=mckinseyStyle)
                                shortcutCountToSet += 1
                            ElseIf kvp.Value.IsRibbonShortCut Then
                                FormatCell(table.Table.Cell(rowSpace + slideOffsetStart, 4 + subColOffset), kvp.Value.KeyComboDescription, underline:=kvp.Value.IsSystemShortCut, italic:=True, lightShading:=mckinseyStyle)
                                shortcutCountToSet += 1
                            End If

                            'Next, add the icon
                            If My.Computer.FileSystem.FileExists(GetLocation(kvp.Value.Action)) Then
                                table.Table.Cell(rowSpace + slideOffsetStart, 2 + subColOffset).Shape.Fill.UserPicture(GetLocation(kvp.Value.Action))
                            End If

                        End With

                    Catch ex2 As Exception
                        'Catch exceptions just in case shortcut doesn't exist/no text to write
                        CommonBL.SaveLog("ERROR", LogType.Ribbon, kvp.Value.Action + ex2.ToString, False)
                    End Try

                    'Move to next cell
                    Call MoveNextCell(slideOffsetStart, col, maxRowsPerPage, maxInitialCols, Page, numPages, stepPageSize, spareRowsChecked, ppt_presentation, ppt_slide, table, tableName)
                Next kvp

                If showProgress = True Then pb.ProgressBar.PerformStep()

                'Redo slide centre alignment
                '===========================
                table.Left = ((ppt_presentation.PageSetup.SlideWidth - table.Width) / 2)

                If showProgress = True Then pb.Close()

            End Using

        Catch ex As Exception

            ' Any failure in building the deck ends here and is logged rather than raised.
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)

        Finally

            ' The Finally block runs on success and failure alike, so the ribbon tab, the mode
            ' flag and the resource files are restored or cleaned up either way.
            diagString &= "Overall: " & sw.ElapsedMilliseconds
            PTRibbon.myRibbon.ActivateTab("TabQuaveVan")
            GenerateShortCutMode = False
            DeleteResourceFiles()
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when row is 0. The group width is four original column widths minus the row
    ''' height, with the icon column made square. For example, widths of 50 and a row height of 10
    ''' give 190, split 9.5 / 133 / 47.5, plus 10 for the icon, which totals 200.
    ''' </summary>
    Private Shared Sub SetupColumn(row As Integer, showHeader As Boolean, table As Table, colOffset As Integer, originalWidth As Single)
        'Only set up the columns on the first row
        If row = 0 Then
            With table
                If showHeader Then
                    FormatCell(.Cell(1, 1 + colOffset), "", True) 'Hide empty master column
                    FormatCell(.Cell(1, 3 + colOffset), "Feature", True)
                    FormatCell(.Cell(1, 4 + colOffset), "Shortcut Key", True)
                End If
                Dim cellWidth = (4 * originalWidth) - .Rows(1).Height
                .Columns(1 + colOffset).Width = cellWidth * 0.05
                .Columns(3 + colOffset).Width = cellWidth * 0.7
                .Columns(4 + colOffset).Width = cellWidth * 0.25
                .Columns(2 + colOffset).Width = .Rows(1).Height
            End With
        End If
    End Sub

    ''' <summary>
    ''' Advances the shared cell position by reference. The row increments and wraps to the next
    ''' column group; after the last group it moves to the next slide and swaps the caller's slide
    ''' and table for that slide's MainTable.
    ''' </summary>
    Private Shared Sub MoveNextCell(ByRef row As Integer, ByRef col As Integer, ByRef maxRowsPerPage As Integer, ByRef totalCols As Integer,
                                    ByRef Page As Integer, ByRef numPages As Integer, ByRef totalTableRows As Integer,
                                    ByRef spareRowsToDelete As Boolean,
                                    ByRef pptPresentation As Presentation,
                                    ByRef slide As Slide,
                                    ByRef shp As Shape,
                                    tableName As String
                                    )
        Try
            row += 1
            ' Cells per page across all groups, for example 30 rows × 2 groups = 60.
            Dim MaxRowsInt As Integer = maxRowsPerPage * totalCols
            Dim currentPage = Page
            Dim test = numPages
            ' A group ends when the row reaches the per-group total, fills the page, or, on the
            ' last page, equals the total less the rows that earlier pages used.
            If row >= totalTableRows OrElse row >= maxRowsPerPage OrElse (Page = numPages AndAlso totalTableRows - ((Page - 1) * MaxRowsInt) = row) Then
                row = 0
                col += 1
                spareRowsToDelete = False
                If col = totalCols Then
                    col = 0

                    'Move to the next page
                    Page += 1

                    ' When no further slide exists, slide and shp stay unchanged. Otherwise the
                    ' old table is centred before shp is re-pointed at the new slide's MainTable.
                    If Page <= pptPresentation.Slides.Count Then
                        spareRowsToDelete = True
                        slide = pptPresentation.Slides(Page)
                        shp.Left = (pptPresentation.PageSetup.SlideWidth - shp.Width) / 2
                        For i As Integer = 1 To slide.Shapes.Count
                            If slide.Shapes(i).Name = tableName Then shp = slide.Shapes(i)
                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            ' Errors are logged and swallowed, so the caller carries on with whatever position was
            ' reached.
            CommonBL.SaveLog("ERROR", LogType.Ribbon, String.Format("DisplayKeyMappings - Move next cell {0}", ex.ToString), False)
        End Try
    End Sub

    ''' <summary>
    ''' Empty text leaves the cell's text unchanged, so the function can restyle a cell without
    ''' touching its text. Bold is explicitly cleared when not asked for, while underline and italic
    ''' are only ever switched on. Without shading the font is forced to black, and lightShading
    ''' runs last, so it overrides the fill that shading sets.
    ''' </summary>
    Private Shared Sub FormatCell(cell As Cell, Optional text As String = "", Optional bold As Boolean = False, Optional underline As Boolean = False, Optional italic As Boolean = False, Optional shading As Boolean = False, Optional lightShading As Boolean = False)
        If text <> "" Then cell.Shape.TextFrame.TextRange.Text = text
        If bold Then
            cell.Shape.TextFrame.TextRange.Font.Bold = MsoTriState.msoTrue
        ElseIf cell.Shape.TextFrame.TextRange.Font.Bold = MsoTriState.msoTrue Then
            cell.Shape.TextFrame.TextRange.Font.Bold = MsoTriState.msoFalse
        End If
        If underline Then cell.Shape.TextFrame.TextRange.Font.Underline = CInt(underline)
        If italic Then cell.Shape.TextFrame.TextRange.Font.Italic = CInt(italic)
        If shading Then
            cell.Shape.Fill.ForeColor.RGB = TextFunctions.BGR(CommonBL.ColorPPPBlueMid.ToRGB)
            cell.Shape.TextFrame.TextRange.Font.Color.RGB = CommonBL.ColorPPPWhite.ToRGB
        Else
            If cell.Shape.TextFrame.TextRange.Font.Color.RGB <> CommonBL.ColorPPPBlack.ToRGB Then cell.Shape.TextFrame.TextRange.Font.Color.RGB = CommonBL.ColorPPPBlack.ToRGB
        End If
        If lightShading Then cell.Shape.Fill.ForeColor.RGB = TextFunctions.BGR(CommonBL.ColorPPPBlueLight.ToRGB)
    End Sub

End Class
