' Maintains the agenda rows held in flowPanel. It adds, inserts, selects, navigates, deletes and
' reorders rows, and it imports rows from pasted text, slide titles or section names. The order of
' flowPanel.Controls is the agenda order. The field lastLine points at the most recently added
' row, and a row flagged isLastLine is the trailing blank entry row, which GetCurrentItems and
' GetSavedItems leave out. The import and reorder paths finish with AutoIndex so that numbering
' and the collapse toggle follow the new order, and they refresh layout through SetLayout,
' UpdateLayout and SetControlSize. Option Compare Text makes the = and <> string comparisons here
' case-insensitive.
Option Compare Text

#Region " Imports "

Imports System.ComponentModel
Imports System.Drawing.Imaging

Imports NetOffice
Imports NetOffice.PowerPointApi.Enums

Imports Xceed.Wpf.Toolkit
#End Region


Namespace Features
    Partial Public Class AgendaControl
        Inherits UserControl
        Implements IAgenda

#Region "Properties"
        ''' <summary>
        ''' The hosting task pane form. It is set only by SetParent outside design mode. Painting
        ''' and resizing skip their parent-dependent steps while it is Nothing.
        ''' </summary>
        Private m_ParentTaskpane As Form = Nothing
#End Region

        ''' <summary>
        ''' InitializeComponent must run first because dtpStartTime exists only after it; mPrevDate
        ''' starts as the picker's initial value.
        ''' </summary>
        Public Sub New()

            ' This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Add any initialization after the InitializeComponent() call.
            mPrevDate = dtpStartTime.Value
        End Sub

        ''' <summary>
        ''' Because of Option Compare Text, "blank" or "BLANK" also counts as blank; the Boolean
        ''' result is returned boxed as Object.
        ''' </summary>
        Protected Friend Shared Function IsBlank(name As String) As Object
            Return name = "Blank"
        End Function

#Region "Events"

        Protected Overrides ReadOnly Property CreateParams() As CreateParams
            Get
                Dim cp As CreateParams = MyBase.CreateParams
                ' The Or keeps every extended style the base class already set and adds one more
                ' bit.
                cp.ExStyle = cp.ExStyle Or &H2000000
                Return cp
            End Get
        End Property

        Public Sub SetParent(parent As Form) Implements IAgenda.SetParent
            ' In the designer nothing is stored or resized, so design-time hosting leaves
            ' m_ParentTaskpane as Nothing.
            If Not DesignMode Then
                m_ParentTaskpane = parent
                ' Resizing right away lets ResizeControls pin btnCreateAgenda against the new
                ' parent's height.
                ResizeControls()
            End If
        End Sub

        ''' <summary>
        ''' itemIndex is a position in flowPanel.Controls, so the caller must pass the index of an
        ''' existing AgendaLine row.
        ''' </summary>
        Public Sub UpdateSectionInfo(itemIndex As Integer, SectionID As String, slideID As Integer) Implements IAgenda.UpdateSectionInfo
            Dim line As AgendaLine = TryCast(flowPanel.Controls(itemIndex), AgendaLine)
            line.SectionID = SectionID
            line.SlideID = slideID
        End Sub

        Public Sub LoadStyles()
        End Sub

        ''' <summary>
        ''' When updateScale is set, scalefactor becomes the scaled size of one unit, which later
        ''' multiplies the 30-unit margin; only Page 3 resizes anything, and Page 2 and every other
        ''' value leave the layout untouched.
        ''' </summary>
        Public Sub UpdateLayout(Optional updateScale As Boolean = False)
            If updateScale Then
                scalefactor = CommonBL.GetScaledSize(1.0F)
            End If
            Select Case Page
                Case 2
                Case 3
                    ' Stretches the setup table to the edit page's right and bottom edges less 3,
                    ' measured from the table's own top-left offset.
                    AgendaSetupTable.Height = Page1EditAgenda.Top + Page1EditAgenda.Height - AgendaSetupTable.Top - 3
                    AgendaSetupTable.Width = Page1EditAgenda.Left + Page1EditAgenda.Width - AgendaSetupTable.Left - 3
                    AgendaSetupTable.GetCellPosition(flowPanel)
                    flowPanel.Width = Page1EditAgenda.Width - AgendaSetupTable.GetColumnWidths()(0) - 10
                    ' Height is the control height minus the tabs, the first four table rows,
                    ' FlowLayoutPanel6's height twice and the scaled margin; e.g. 800 − 40 −
                    ' (4×30) − (2×50) − 30×1.5 = 495.
                    flowPanel.Height = CInt(Me.Height - PanelTabs.Height - AgendaSetupTable.GetRowHeights()(0) - AgendaSetupTable.GetRowHeights()(1) - AgendaSetupTable.GetRowHeights()(2) - AgendaSetupTable.GetRowHeights()(3) - FlowLayoutPanel6.Height - FlowLayoutPanel6.Height - 30.0F * scalefactor)
                    flowPanel.BackColor = AddinCore.StyleSheet.ColorAccentLightest
            End Select
        End Sub

        Private Sub AgendaPane_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
            ' A repaint reasserts Editing on lastLine only while the pane is visible and that row
            ' is already editing, so its editing appearance survives the repaint.
            If m_ParentTaskpane IsNot Nothing AndAlso m_ParentTaskpane.Visible = True AndAlso lastLine IsNot Nothing AndAlso lastLine.GetStatus = AgendaLine.Status.Editing Then
                lastLine.SetStatus(AgendaLine.Status.Editing)
            End If
        End Sub

        Private Sub AgendaPane_Resize(sender As Object, e As EventArgs) Handles Me.Resize
            ResizeControls()
        End Sub

        ''' <summary>
        ''' Widens the setup table to the control width less 10, pins the create button 24 pixels
        ''' above the parent's bottom edge, and makes the active page fill PageLayoutPanel, with
        ''' auto-scroll turned off so the page size rather than scrolling fits the panel.
        ''' </summary>
        Sub ResizeControls()
            AgendaSetupTable.Width = Me.Width - 10

            If m_ParentTaskpane IsNot Nothing Then
                btnCreateAgenda.Top = m_ParentTaskpane.Height - btnCreateAgenda.Height - 24
            End If


            PageLayoutPanel.AutoScroll = False
            If Page = EditPage Then
                Page1EditAgenda.Width = PageLayoutPanel.Width
                Page1EditAgenda.Height = PageLayoutPanel.Height
                AgendaSetupTable.Height = Page1EditAgenda.Height
            Else
                Page2CoverSlide.Width = PageLayoutPanel.Width
                Page2CoverSlide.Height = PageLayoutPanel.Height
            End If
            ' The heading layout and the flowPanel width are recomputed after the page sizes are
            ' set, so they use the new dimensions.
            UpdateHeadingLayout()
            SetControlSize()
        End Sub

        Sub UpdateAgendaLineLayout()
            For i = 0 To flowPanel.Controls.Count - 1
                ' Expects every child of flowPanel to be an AgendaLine.
                TryCast(flowPanel.Controls(i), AgendaLine).UpdateWidth()
            Next
        End Sub

        Sub SetControlSize()
            If flowPanel.Controls.Count > 0 Then
                ' Sizes the panel to one row plus a vertical scrollbar and 3 pixels, e.g. 300 + 17
                ' + 3 = 320; an empty panel keeps its current width.
                flowPanel.Width = flowPanel.Controls(0).Width + SystemInformation.VerticalScrollBarWidth + 3
            End If
        End Sub

        ''' <summary>
        ''' This indexed overload has an empty body.
        ''' </summary>
        Sub SetControlSize(i As Integer)
        End Sub

#End Region

        ''' <summary>
        ''' The first pass finds the first row that has focus or is selected and records which of
        ''' its inputs had focus (1 text, 2 presenter, 3 duration), while clearing the selection of
        ''' every selected row. The second step moves one row up or down, selects that row and puts
        ''' it into editing.
        ''' </summary>
        Sub NavigateRow(down As Boolean, setFocus As Boolean) Implements IAgenda.NavigateRow
            Dim prevRow As Integer = -1
            Dim focusoncontrol As Integer = -1
            For i As Integer = 0 To flowPanel.Controls.Count - 1
                Dim obj As AgendaLine = flowPanel.Controls(i)
                If obj.ContainsFocus OrElse obj.Selected Then
                    If prevRow < 0 Then
                        prevRow = i
                        If obj.txtInput.Focused Then
                            focusoncontrol = 1
                        ElseIf obj.txtPresenter.Focused Then
                            focusoncontrol = 2
                        ElseIf obj.TimeslotDuration.Focused Then
                            focusoncontrol = 3
                        End If
                    End If
                End If
                If obj.Selected Then
                    obj.Selected = False
                    obj.RefreshState()
                End If
            Next

            ' With no focused or selected row, prevRow stays -1, so moving up does nothing and
            ' moving down goes to index 0; e.g. with three rows, -1 < 2 holds and row 0 is
            ' selected. On the last row, moving down does nothing.
            If (prevRow > 0 AndAlso Not down) OrElse (prevRow < flowPanel.Controls.Count - 1 AndAlso down) Then
                Dim index As Integer = prevRow
                If down Then
                    index += 1
                Else
                    index -= 1
                End If
                Dim current As AgendaLine = flowPanel.Controls.Item(index)
                current.Selected = True
                current.SetStatus(AgendaLine.Status.Editing)
                If Not current.txtInput.ContainsFocus AndAlso setFocus Then
                    ' A focusoncontrol of -1, meaning none of the three inputs had focus, moves
                    ' focus nowhere.
                    Select Case focusoncontrol
                        Case 1
                            current.txtInput.Focus()
                        Case 2
                            current.txtPresenter.Focus()
                        Case 3
                            current.TimeslotDuration.Focus()
                    End Select
                Else
                    If current.txtInput.SelectedText = "" Then

                    End If
                End If
            End If

        End Sub

        ''' <summary>
        ''' Passing Nothing creates a fresh trailing entry row flagged isLastLine, while a supplied
        ''' row is treated as content. The row receives the current slide-number, meeting-layout and
        ''' divider-slide options before it is placed.
        ''' </summary>
        Sub AddNewLine(Optional newline As AgendaLine = Nothing, Optional requireFocus As Boolean = True, Optional insertionIndex As Integer = -1, Optional updateScreenLayout As Boolean = True) Implements IAgenda.AddNewLine
            If newline Is Nothing Then
                lastLine = New AgendaLine(Me)
                lastLine.isLastLine = True
            Else
                lastLine = newline
                lastLine.isLastLine = False
            End If
            lastLine.SlideNumberChecked = ShowSlideNumbersField
            lastLine.AgendaFieldsVisible = AgendaMeetingLayout
            lastLine.GenerateSlide = CreateDividerSlides
            'set insertion level to last line in agenda if not specified or already occupied by last line
            If insertionIndex < 0 Then
                ' The default position is in front of an existing trailing entry row when adding
                ' content, and otherwise the end; e.g. with four rows whose last is the entry row,
                ' a content row goes to index 3, while a new entry row goes to 4.
                insertionIndex = If(lastLine.isLastLine = False AndAlso flowPanel.Controls.Count > 0 AndAlso CType(flowPanel.Controls(flowPanel.Controls.Count - 1), AgendaLine).isLastLine, flowPanel.Controls.Count - 1, flowPanel.Controls.Count)
            End If
            If flowPanel.Controls.Count > 0 Then
                ' The snapshot is taken before the add, so tmpArr holds only the original rows.
                Dim tmpArr(flowPanel.Controls.Count - 1) As Control

                ' The new row is added and moved to the insertion point. Only the final original
                ' row is marked isLastLine afterwards, and every row before the insertion point is cleared.
                flowPanel.Controls.CopyTo(tmpArr, 0)
                ' An index past the end is clamped; e.g. 9 with four rows becomes 4, which
                ' appends.
                insertionIndex = Math.Min(tmpArr.Count, insertionIndex)
                For i = 0 To insertionIndex - 1
                    CType(tmpArr(i), AgendaLine).isLastLine = False
                Next
                flowPanel.Controls.Add(lastLine)
                ' Add places the row at the end, and SetChildIndex then moves it to
                ' insertionIndex, shifting later rows down by one.
                flowPanel.Controls.SetChildIndex(lastLine, insertionIndex)

                ' When appending (insertionIndex equals the original count) this loop does not
                ' run, so the first loop has cleared every original flag and only the new row's
                ' own flag remains.
                For i = insertionIndex To tmpArr.Count - 1
                    If i = tmpArr.Count - 1 Then CType(tmpArr(i), AgendaLine).isLastLine = True
                Next
            Else
                ' An empty panel simply receives the row, which keeps the flag set above.
                flowPanel.Controls.Add(lastLine)

            End If

            SetControlSize()
            ' Bulk imports pass False here so that layout is refreshed once after all rows are
            ' added instead of per row.
            If updateScreenLayout Then
                SetLayout(True)
                UpdateLayout()
            End If

            ' With focus, the row becomes selected and editing with the caret in its text box;
            ' otherwise it is left Inactive.
            If requireFocus Then
                lastLine.Selected = True
                lastLine.SetStatus(AgendaLine.Status.Editing)

                lastLine.txtInput.Focus()
                lastLine.txtInput.Select()
            Else
                lastLine.SetStatus(AgendaLine.Status.Inactive)

            End If
            lastLine.UpdateWidth()
        End Sub

        ''' <summary>
        ''' Counts selected content rows whose text box has no highlighted text and has its caret at
        ''' the end of the text. It returns False when no row qualifies, and True once deletion has
        ''' been handled, including when the user declines the prompt.
        ''' </summary>
        Function SelectedRowsDelete(showPrompt As Boolean) As Boolean Implements IAgenda.SelectedRowsDelete
            Dim res As Integer
            Dim selected As Integer
            For Each con As AgendaLine In flowPanel.Controls
                If con.Selected AndAlso Not con.isLastLine AndAlso con.txtInput.SelectedText = "" AndAlso con.txtInput.SelectionStart = con.txtInput.Text.Length Then
                    selected += 1
                End If
            Next

            If selected > 0 Then
                If showPrompt Then
                    res = CommonBL.MyMsgBox("Do you wish to delete selected agenda rows?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2, "", False, False)
                    ' No and Cancel both return True without deleting; DefaultButton2 makes No the
                    ' default answer.
                    If res <> MsgBoxResult.Yes Then
                        Return True
                    End If
                End If
                DeleteSelectedRows()
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns False without touching the clipboard when the current row has highlighted text.
        ''' Otherwise it builds the title and a blank line, then one line per row indented by one
        ''' tab per depth level from Root to Deep3.
        ''' </summary>
        Protected Friend Function Copy(current As AgendaLine) As Boolean
            If current IsNot Nothing AndAlso current.txtInput.SelectedText <> "" Then
                Return False
            End If

            Dim copyText As String = String.Format("{0}{1}", AgendaTitleText, vbNewLine)
            Dim count As Integer = 0
            ' The loop stops one short of the final control, so the last row is not copied; with
            ' zero or one row, count stays 0, nothing is copied and the result is False.
            For i = 0 To (flowPanel.Controls.Count - 1) - 1
                count += 1
                Dim line As AgendaLine = flowPanel.Controls(i)
                Select Case line._Deep
                    Case AgendaLine.Deep.Root
                        ' E.g. a title "Plan", a Root row "Intro" and a Deep1 row "Goals" give
                        ' "Plan", a blank line, "Intro" and then a tab followed by "Goals".
                        copyText &= String.Format("{0}{1}", vbNewLine, line.AgendaItem)
                    Case AgendaLine.Deep.Deep1
                        copyText &= String.Format("{0}{1}{2}", vbNewLine, vbTab, line.AgendaItem)
                    Case AgendaLine.Deep.Deep2
                        copyText &= String.Format("{0}{1}{2}{3}", vbNewLine, vbTab, vbTab, line.AgendaItem)
                    Case AgendaLine.Deep.Deep3
                        copyText &= String.Format("{0}{1}{2}{3}{4}", vbNewLine, vbTab, vbTab, vbTab, line.AgendaItem)
                End Select
            Next

            If count > 0 Then
                Clipboard.SetText(copyText)
                CommonBL.MyMsgBox("Full agenda content is now available to paste from your clipboard", MsgBoxStyle.Information, "", False, False)
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' The interface member only forwards to the Friend Copy.
        ''' </summary>
        Private Function Copy1(current As AgendaLine) As Boolean Implements IAgenda.Copy
            Return Copy(current)
        End Function

        ''' <summary>
        ''' Returns the non-blank imported lines joined with newlines whether or not populateLines
        ''' is set, so callers can get the parsed text without changing any rows; an empty
        ''' pastedText falls back to the clipboard text.
        ''' </summary>
        Protected Friend Function ImportFromText(current As AgendaLine,
                                   Optional ByVal pastedText As String = "",
                                   Optional populateLines As Boolean = True,
                                   Optional addNewLineFirst As Boolean = True
                                                ) As String
            Dim isfirstLineItem As Boolean
            If pastedText = "" Then
                pastedText = Clipboard.GetText
            End If

            Dim lines As String()
            Dim pastedString As String = ""

            If current IsNot Nothing Then
                Dim itemIndex = flowPanel.Controls.IndexOf(current)
                ' True when the row's whole text is selected, which lets the first pasted line
                ' replace it.
                isfirstLineItem = (current.txtInput.SelectedText = current.AgendaItem)
                Dim selectionStart = current.txtInput.SelectionStart
                Dim selectionLength = current.txtInput.SelectionLength

            End If

            ' CRLF is replaced before lone LF so that each Windows line break becomes one CR
            ' rather than two; e.g. "a\r\nb\nc" becomes "a\rb\rc".
            pastedText = pastedText.Replace(vbCrLf, vbCr)
            pastedText = pastedText.Replace(vbLf, vbCr)

            ' Text with no line break and no leading tab imports nothing and returns an empty
            ' string.
            If pastedText.Contains(vbCr) OrElse pastedText.StartsWith(vbTab) Then ' vbTab if content is single line tab separated values so must remove extra leading tabs
                lines = pastedText.Split({vbCr}, StringSplitOptions.None)
                Dim listLines = lines.ToList
                ' Needs at least three lines; e.g. "Plan", "", "Intro" makes "Plan" the title and
                ' leaves only "Intro". Both lines are dropped even when populateLines is False, so
                ' the returned text never includes the title.
                If listLines.Count > 2 Then 'check for blank following first line
                    If Trim(listLines(1)) = "" OrElse Trim(listLines(1)) = vbLf Then
                        If populateLines Then AgendaTitleText = Trim(listLines(0))
                        listLines.RemoveAt(1)
                        listLines.RemoveAt(0)

                    End If
                End If

                If populateLines Then
                    ' Adding the blank entry row first means AddNewLine's default position puts
                    ' every later content row in front of it.
                    If addNewLineFirst Then AddNewLine(Nothing, False)
                End If
                Dim line As AgendaLine
                For iIndex = 0 To listLines.Count - 1
                    If populateLines Then
                        ' The first line goes into the current row when that row is empty or fully
                        ' selected. SetItemtextAndIndent takes both the text and the indent from
                        ' the line.
                        If iIndex = 0 AndAlso ((current IsNot Nothing AndAlso current.AgendaItem = "") OrElse isfirstLineItem) Then
                            current.SetItemtextAndIndent(listLines(iIndex))

                            Dim lineIsLast = current.isLastLine
                            'go to next line
                        Else
                            ' Other non-blank lines become new rows in front of the trailing row,
                            ' without focus and with the layout update deferred.
                            If Trim(listLines(iIndex)) <> "" Then
                                line = New AgendaLine(Me)
                                line.SetItemtextAndIndent(listLines(iIndex))
                                AddNewLine(line, False, -1, False)
                            End If
                        End If
                    End If
                    If Trim(listLines(iIndex)) <> "" Then
                        pastedString &= listLines(iIndex) & System.Environment.NewLine
                    End If
                Next
                ' Numbering is recomputed once, after all rows are in place.
                If populateLines Then AutoIndex()
            End If
            Return pastedString
        End Function

        Private Function ImportFromText1(current As AgendaLine,
                                   Optional ByVal pastedText As String = "",
                                   Optional populateLines As Boolean = True,
                                   Optional addNewLineFirst As Boolean = True
                                                ) As String Implements IAgenda.ImportFromText
            Return ImportFromText(current, pastedText, populateLines, addNewLineFirst)
        End Function

#Region "Export"
        ''' <summary>
        ''' Serializes the snapshot taken by SaveCurrentItems. Each content row becomes one line
        ''' prefixed by as many tabs as _Deep's numeric value, e.g. a value of 2 with "Budget" gives
        ''' two tabs and then "Budget".
        ''' </summary>
        Friend Function GetSavedItems() As String
            Dim agendaString As String = ""
            For i = 0 To savedAgendaItems.Count - 1
                Dim line As AgendaLine = savedAgendaItems(i)
                If line IsNot Nothing AndAlso Not line.isLastLine Then
                    agendaString &= StrDup(line._Deep, vbTab) & line.AgendaItem & Environment.NewLine
                End If
            Next
            Return agendaString
        End Function

        ''' <summary>
        ''' Uses the same format as GetSavedItems, applied to the live rows in their current order.
        ''' </summary>
        Friend Function GetCurrentItems() As String
            Dim agendaItems As String = ""
            For i = 0 To flowPanel.Controls.Count - 1
                Dim line As AgendaLine = flowPanel.Controls(i)
                If line IsNot Nothing AndAlso Not line.isLastLine Then
                    agendaItems &= StrDup(line._Deep, vbTab) & line.AgendaItem & Environment.NewLine
                End If
            Next
            Return agendaItems
        End Function
        ''' <summary>
        ''' Holds references to the row controls themselves, so edits made to those rows after
        ''' saving show up in GetSavedItems.
        ''' </summary>
        Private savedAgendaItems As New List(Of Control)
        Private Sub SaveCurrentItems()
            ' The snapshot is replaced only when there are at least two rows; with zero or one row
            ' the previous snapshot is kept.
            If flowPanel.Controls.Count > 1 Then
                savedAgendaItems.Clear()
                For i = 0 To flowPanel.Controls.Count - 1
                    Dim line As AgendaLine = flowPanel.Controls(i)
                    savedAgendaItems.Add(line)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Clears the panel and re-adds the snapshot in saved order; an empty snapshot leaves the
        ''' panel empty.
        ''' </summary>
        Private Sub RestoreCurrentItems()
            flowPanel.Controls.Clear()
            flowPanel.Controls.AddRange(savedAgendaItems.ToArray)

        End Sub

        ''' <summary>
        ''' Unless addBlank forces it, a new trailing entry row is added only when no row anywhere
        ''' in the panel is flagged isLastLine.
        ''' </summary>
        Private Sub AddEmptyLineAtEnd(Optional ByVal addBlank As Boolean = False)
            If Not addBlank Then
                Dim hasBlankLastLine As Boolean = False
                For i = flowPanel.Controls.Count - 1 To 0 Step -1
                    If TryCast(flowPanel.Controls(i), AgendaLine).isLastLine Then
                        hasBlankLastLine = True
                    End If
                Next
                If Not hasBlankLastLine Then addBlank = True
            End If
            If addBlank Then AddNewLine(Nothing, False)
        End Sub

        ''' <summary>
        ''' With selectedOnly, and a window selection of slides or nothing that spans at least one
        ''' slide, only the selected slides' titles are imported; otherwise every slide's title is.
        ''' currentLine is captured before the entry row is added, so the first title can fill the
        ''' existing final row.
        ''' </summary>
        Friend Function ImportFromSlideTitles(populateLines As Boolean, selectedOnly As Boolean) As String
            Dim pastedString As String = ""
            ' Passed ByRef through every AddSlideTitle call, so at most one title can reuse
            ' currentLine and the rest become new rows.
            Dim lineitemAdded As Boolean = False


            Dim currentLine As AgendaLine = If(flowPanel.Controls.Count > 0, flowPanel.Controls(flowPanel.Controls.Count - 1), Nothing)
            If selectedOnly AndAlso {PpSelectionType.ppSelectionSlides, PpSelectionType.ppSelectionNone}.Contains(AddinCore.Appl.ActiveWindow.Selection.Type) AndAlso AddinCore.Appl.ActiveWindow.Selection.SlideRange.Count >= 1 Then
                AddEmptyLineAtEnd()
                'populate selected titles, if any selected
                Dim listOfselectedSlideNumbers As New List(Of Integer)
                For Each slide As PowerPointApi.Slide In AddinCore.Appl.ActiveWindow.Selection.SlideRange
                    listOfselectedSlideNumbers.Add(slide.SlideNumber)
                Next
                ' Sorting by slide number keeps the imported rows in presentation order whatever
                ' order the range yields.
                listOfselectedSlideNumbers.Sort()
                For Each slideIdx In listOfselectedSlideNumbers
                    pastedString &= AddSlideTitle(AddinCore.Appl.ActivePresentation.Slides(slideIdx), currentLine, populateLines, lineitemAdded, -1)
                Next
            Else
                AddEmptyLineAtEnd()
                'populate all titles
                For slideIdx = 1 To AddinCore.Appl.ActivePresentation.Slides.Count
                    pastedString &= AddSlideTitle(AddinCore.Appl.ActivePresentation.Slides(slideIdx), currentLine, populateLines, lineitemAdded, slideIdx)
                Next
            End If
            ' Adding the trailing row again restores it when the first title filled the row that
            ' was the entry row.
            If populateLines Then
                AddEmptyLineAtEnd()
                SetLayout(True)
                UpdateLayout()
                AutoIndex()
            End If
            Return pastedString
        End Function
        ''' <summary>
        ''' Only a slide with a title holding non-empty text contributes; it returns that text plus
        ''' a newline, and any other slide, or any exception raised while reading the slide, gives
        ''' an empty string.
        ''' </summary>
        Private Function AddSlideTitle(slide As PowerPointApi.Slide, current As AgendaLine, populateLines As Boolean, ByRef lineitemAdded As Boolean, i As Integer) As String
            Try
                If slide.Shapes.HasTitle = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue AndAlso slide.Shapes.Title.TextFrame.TextRange.Text <> "" Then
                    If populateLines Then
                        ' The first title fills current when that row is empty or is the entry
                        ' row; later titles become new rows in front of the trailing row.
                        ' SectionID is cleared and the source slide ID recorded on either row.
                        If Not lineitemAdded AndAlso current IsNot Nothing AndAlso (current.AgendaItem = "" OrElse current.isLastLine) Then
                            current.AgendaItem = slide.Shapes.Title.TextFrame.TextRange.Text
                            current.SetStatus(AgendaLine.Status.Inactive)
                            current.SlideIdItemImportSource = slide.SlideID
                            current.SectionID = ""
                            lineitemAdded = True
                        Else
                            Dim line As New AgendaLine(Me)
                            line.AgendaItem = slide.Shapes.Title.TextFrame.TextRange.Text
                            line.SectionID = ""
                            line.SlideIdItemImportSource = slide.SlideID
                            AddNewLine(line, False, -1, False)
                            lineitemAdded = True
                        End If

                    End If

                    Return slide.Shapes.Title.TextFrame.TextRange.Text & Environment.NewLine
                End If
            Catch ex As Exception
            End Try
            Return ""

        End Function

        Friend Function ImportFromSectionNames(populateLines As Boolean) As String
            Dim excludeSectionIndex As Integer = -1
            ' The first agenda wizard slide's section is excluded unless another wizard item slide
            ' shares that section. In that case the index becomes 0, which matches no 1-based
            ' section, so every section is imported; e.g. an agenda slide at 3 in section 2, with
            ' no other item slides there, skips section 2.
            Dim sectionLinkIndex As Integer = m_agenda.FindFirstAgendaWizardSlideIndex(1, True)
            If sectionLinkIndex >= 0 Then
                excludeSectionIndex = AddinCore.Appl.ActivePresentation.Slides(sectionLinkIndex).sectionIndex
                For i As Integer = 1 To AddinCore.Appl.ActivePresentation.Slides.Count
                    If AddinCore.Appl.ActivePresentation.Slides(i).sectionIndex = excludeSectionIndex AndAlso i <> sectionLinkIndex AndAlso m_agenda.IsAgendaWizardSlideItem(i) Then
                        excludeSectionIndex = 0
                        Exit For
                    End If
                Next
            End If

            Dim pastedString As String = ""

            For i As Integer = 1 To AddinCore.Appl.ActivePresentation.SectionProperties.Count
                If excludeSectionIndex <> i Then
                    If populateLines Then
                        Dim line As New AgendaLine(Me)
                        line.AgendaItem = AddinCore.Appl.ActivePresentation.SectionProperties.Name(i)
                        line.SectionID = AddinCore.Appl.ActivePresentation.SectionProperties.SectionID(i)
                        ' Each row is inserted at its section number minus one, which AddNewLine
                        ' clamps to the row count; e.g. on an empty panel, section 1 lands at
                        ' index 0 and section 2 at index 1.
                        AddNewLine(line, False, i - 1, False)
                    End If
                    pastedString &= AddinCore.Appl.ActivePresentation.SectionProperties.Name(i) & Environment.NewLine
                End If
            Next
            ' The trailing row and the numbering are refreshed even when populateLines is False.
            AddEmptyLineAtEnd()
            AutoIndex()
            ' Marks sections for synchronisation only when rows were actually created.
            If populateLines Then CreateSections = Agenda.SectionAction.Sync
            Return pastedString
        End Function

#End Region

        ''' <summary>
        ''' Down scans from the top, passes the first block of selected rows and selects the next
        ''' unselected row, e.g. with rows 1 and 2 selected it selects row 3. Up mirrors this from
        ''' the bottom. Neither changes anything when no row is selected or the block reaches the
        ''' edge. A selects every row, including the trailing one.
        ''' </summary>
        Sub ExtendSelection(key As Keys) Implements IAgenda.ExtendSelection
            Dim exit_count As Boolean
            If key = Keys.Down Then
                For index As Integer = 0 To flowPanel.Controls.Count - 1
                    Dim current As AgendaLine = TryCast(flowPanel.Controls.Item(index), AgendaLine)
                    If current.Selected AndAlso exit_count = False Then
                        exit_count = True
                    ElseIf current.Selected AndAlso exit_count Then
                        'continue
                    ElseIf exit_count AndAlso current.Selected = False Then
                        current.Selected = True
                        current.RefreshState()
                        Exit Sub
                    End If
                Next
            ElseIf key = Keys.Up Then
                For index As Integer = flowPanel.Controls.Count - 1 To 0 Step -1
                    Dim current As AgendaLine = TryCast(flowPanel.Controls.Item(index), AgendaLine)
                    If current.Selected AndAlso exit_count = False Then
                        exit_count = True
                    ElseIf current.Selected AndAlso exit_count Then
                        'continue
                    ElseIf exit_count AndAlso current.Selected = False Then
                        current.Selected = True
                        current.RefreshState()
                        Exit Sub
                    End If
                Next
            ElseIf key = Keys.A Then
                For index As Integer = flowPanel.Controls.Count - 1 To 0 Step -1
                    Dim current As AgendaLine = TryCast(flowPanel.Controls.Item(index), AgendaLine)
                    If Not current.Selected Then
                        current.Selected = True
                        current.RefreshState()
                    End If
                Next
            End If
        End Sub

        Public Sub SelectRows(line As AgendaLine) Implements IAgenda.SelectRows
            Dim lastLine As AgendaLine = TryCast(flowPanel.Controls.Item(flowPanel.Controls.Count - 1), AgendaLine)
            ' Before the click is handled, the final row finishes its edit unless it is new.
            If Not lastLine.IsNew Then
                lastLine.OnFinishEditing(False)
            End If

            ' Ctrl is tested with a mask, so Ctrl+Shift takes this toggle branch, while the Shift
            ' branch requires Shift alone.
            If (Control.ModifierKeys And Keys.Control) = Keys.Control Then
                line.Selected = Not line.Selected
                If line.Selected Then
                    lastSelectedLine = line
                Else
                    lastSelectedLine = Nothing
                End If
                line.RefreshState()

            ElseIf Control.ModifierKeys = Keys.Shift Then
                Dim collecting As Boolean = False
                Dim collectCount As Boolean = False
                ' Without an anchor, the last selected row in panel order becomes the anchor.
                If lastSelectedLine Is Nothing Then
                    For Each selectedLine As AgendaLine In flowPanel.Controls
                        If selectedLine.Selected Then
                            lastSelectedLine = selectedLine
                        End If
                    Next
                End If

                ' Selection starts at whichever endpoint comes first, the clicked row or the
                ' anchor, and the loop stops once both are passed. E.g. anchor row 1 and click on
                ' row 4 select rows 1 to 4. With no anchor at all, the range runs from the top to
                ' the clicked row. The trailing row is never selected.
                For Each current In flowPanel.Controls
                    Dim linExc As AgendaLine = TryCast(current, AgendaLine)
                    Dim index = flowPanel.Controls.IndexOf(current)
                    If lastSelectedLine Is Nothing OrElse linExc.Equals(line) Then
                        collecting = True
                    End If
                    If linExc.Equals(lastSelectedLine) Then
                        collectCount = True
                    End If
                    If collecting OrElse collectCount Then
                        If Not linExc.isLastLine Then
                            linExc.Selected = True
                            linExc.RefreshState()
                        End If
                    End If
                    If collecting AndAlso collectCount Then Exit For
                Next
                lastSelectedLine = line
            Else
                'no modifier key was pressed
                UpdateItemStatus(line, Not (Control.ModifierKeys = Keys.Control), AgendaLine.Status.Editing)
                lastSelectedLine = line

            End If

        End Sub

        ''' <summary>
        ''' Each row takes only the first branch it matches in a single pass. Layout is suspended so
        ''' that the status changes produce one relayout, and ResumeLayout(False) does not force
        ''' that layout immediately.
        ''' </summary>
        Sub UpdateItemStatus(current As AgendaLine, removeSelectedItemsHighlight As Boolean, Optional status As AgendaLine.Status = AgendaLine.Status.Inactive) Implements IAgenda.UpdateItemStatus 'optional param used to simplify function when codeing for delete row where only current row needs updating (not sections)
            SuspendLayout()
            For Each line As AgendaLine In flowPanel.Controls
                ' When status is Inactive the target row skips this branch and falls through to
                ' the later checks.
                If line Is current AndAlso status <> AgendaLine.Status.Inactive Then
                    If status = AgendaLine.Status.Editing Then
                        line.Selected = True
                    Else
                        If removeSelectedItemsHighlight Then
                            line.Selected = False
                        End If
                    End If
                    line.SetStatus(status)
                ElseIf line.GetStatus = AgendaLine.Status.Editing AndAlso Not line.isLastLine Then
                    line.OnFinishEditing(False)
                ElseIf line.Selected AndAlso removeSelectedItemsHighlight Then
                    line.Selected = False
                    line.SetStatus(AgendaLine.Status.Inactive)
                ElseIf line.GetStatus = AgendaLine.Status.Hovering AndAlso line IsNot current Then
                    line.SetStatus(AgendaLine.Status.Inactive)
                ElseIf Not line.isLastLine AndAlso line Is current Then
                    If lastLine IsNot Nothing Then
                        lastLine.SetStatus(AgendaLine.Status.Inactive)
                    End If
                ElseIf line.isLastLine AndAlso line.GetStatus = AgendaLine.Status.Editing AndAlso Not line.Selected Then
                    line.SetStatus(AgendaLine.Status.Inactive)

                End If
            Next
            ResumeLayout(False)
        End Sub

#Region "Autoindex"

#End Region

        ''' <summary>
        ''' Walks the rows in order, passing each row, its predecessor (Nothing for the first) and
        ''' its position to UpdateAgendaNumber. The collapse toggle is shown only when some row is
        ''' deeper than Root. Nothing happens while m_agenda is Nothing.
        ''' </summary>
        Sub AutoIndex() Implements IAgenda.AutoIndex
            If m_agenda IsNot Nothing Then
                Dim line As AgendaLine = Nothing
                Dim idx = 0
                Dim showToggleButton As Boolean
                For Each current In flowPanel.Controls
                    Dim linExc As AgendaLine = TryCast(current, AgendaLine)
                    m_agenda.UpdateAgendaNumber(linExc, line, idx, ShowIndexNumbersField)
                    showToggleButton = showToggleButton OrElse linExc._Deep <> AgendaLine.Deep.Root
                    line = linExc
                    idx += 1
                Next
                ' Checked before visibility is updated, so the saved collapse setting is reapplied
                ' whenever the toggle is currently hidden, including when it stays hidden.
                If initialised AndAlso Not cbCollapseRows.Visible Then
                    CollapseRows = My.Settings.AgendaCollapseRows
                End If
                cbCollapseRows.Visible = showToggleButton
            End If

        End Sub

        Sub MoveUp() Implements IAgenda.MoveUp
            ' Renumbering follows the move so that the indexes match the new order.
            MoveUpAsGroup()
            AutoIndex()
        End Sub

        Private Sub MoveLineUp(current As AgendaLine)
            Dim currentIdx = flowPanel.Controls.IndexOf(current)
            ' The top row cannot move further up and is left in place.
            If currentIdx > 0 Then
                flowPanel.Controls.SetChildIndex(current, currentIdx - 1)
            End If
        End Sub

        ''' <summary>
        ''' Unlike MoveUp, this method does not call AutoIndex after the move.
        ''' </summary>
        Sub MoveDown() Implements IAgenda.MoveDown
            MoveDownAsGroup()
        End Sub

    End Class

End Namespace
