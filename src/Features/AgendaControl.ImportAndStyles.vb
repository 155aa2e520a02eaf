' Handles the agenda editor's import and style-synchronisation events. Import handlers first empty
' flowPanel, then wrap the chosen import routine in SuspendLayout/ResumeLayout so rows are added
' without a relayout after each one. Slide-content import compares the longest multi-paragraph
' text shape with the longest column of left-aligned shapes and passes the longer text to
' ImportFromText. When CoverSameAsDivider is set, change handlers on the cover and divider style,
' layout and colour controls copy each change to the other side. AgendaTag supplies the tag-name
' strings used with PowerPoint Tags collections. Option Compare Text makes the = comparisons and
' Select Case string matches here case-insensitive.
Option Compare Text
Imports System.Text.RegularExpressions
Imports NetOF = NetOffice.PowerPointApi
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports pptOps = QuaveVan.PPTops
Imports System.Xml
Imports NetOffice.Tools
Imports QuaveVan.Features


Namespace Features
Partial Public Class AgendaControl
    Inherits UserControl
    Implements IAgenda

    Private Sub lblStep1_MouseLeave(sender As Object, e As EventArgs) Handles lblStep2.MouseLeave, lblStep1.MouseLeave

        If Page <> sender.tag Then Exit Sub

    End Sub

    ''' <summary>
    ''' The wizard step labels keep their target page number in Tag, so a click navigates to the
    ''' page stored on the clicked label.
    ''' </summary>
    Private Sub lblStep1_CursorChanged(sender As Object, e As EventArgs) Handles lblStep2.Click, lblStep1.Click
        Me.Navigate(sender.tag)
    End Sub

    Private Sub ColorFontPrimaryButton2_BackColorChanged(sender As Object, e As EventArgs)
        If CoverSameAsDivider Then ColorFontPrimaryCover.ColorDef = ColorFontPrimaryDivider.ColorDef
    End Sub

    Private Sub ColorFontSecondaryButton2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ColorFillSecondaryButton2_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ColorFontPrimaryButton_BackColorChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub ColorFontSecondaryButton_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ColorFillPrimaryButton_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ColorFillSecondaryButton_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' The initialised guard keeps the prompt from appearing while the form loads its values into
    ''' the checkbox.
    ''' </summary>
    Private Sub cbCreateSections_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCreateSections.CheckedChanged
        If initialised Then
            ' Only No, Cancel or closing the box leads to re-checking, and only when the
            ' presentation started with sections. Re-checking raises this event again; in that
            ' nested call Checked is True, so no prompt appears and the outer call then stores the
            ' restored value.
            If originalCreateSections AndAlso Not cbCreateSections.Checked _
                AndAlso Not MyMsgBox(String.Format("Do you want to remove all sections from this presentation {0}upon completion of the wizard?", vbNewLine), MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                cbCreateSections.Checked = True
            End If

            ' In VB, CInt(True) is -1 and CInt(False) is 0, so a checked box stores enum value -1
            ' and an unchecked box stores 0.
            _createSections = CType(CInt(cbCreateSections.Checked), Agenda.SectionAction)

        End If
    End Sub


    ''' <summary>
    ''' Select-all goes through ExtendSelection with Keys.A, the same route used for a key-driven
    ''' selection.
    ''' </summary>
    Private Sub SelectAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SelectAll.Click
        ExtendSelection(Keys.A)
    End Sub

    ''' <summary>
    ''' Reuses the select-all step so that SelectedRowsDelete acts on every row.
    ''' </summary>
    Private Sub DeleteAll_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DeleteAll.Click
        ExtendSelection(Keys.A)
        SelectedRowsDelete(False)
    End Sub

    ''' <summary>
    ''' Clipboard text without a line break is ignored and the existing rows stay. The same
    ''' ImportFromText call serves PreFill.Clipboard in ImportAgendaItems.
    ''' </summary>
    Private Sub PasteFromClipboard_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles btnPaste.Click
        If Clipboard.GetText().Contains(vbNewLine) Then
            flowPanel.Controls.Clear()
            flowPanel.SuspendLayout()
            ImportFromText(Nothing, "", True, True)
            flowPanel.ResumeLayout()
        End If
    End Sub

    Private Sub FromSlideTitlesToolStripMenuItem_Click(sender As Object, e As EventArgs)
        flowPanel.Controls.Clear()
        flowPanel.SuspendLayout()
        flowPanel.ResumeLayout()
    End Sub

    Private Sub menuToClipboard_Click(sender As Object, e As EventArgs) Handles menuToClipboard.Click

        Copy(Nothing)
    End Sub

    Private Sub menuFillAgendaWizardSlides_Click(sender As Object, e As EventArgs)
        m_agenda.Initialise()
    End Sub

    Private Sub menuSectionNames_Click(sender As Object, e As EventArgs)
        flowPanel.Controls.Clear()
        flowPanel.SuspendLayout()
        ImportFromSectionNames(True)
        flowPanel.ResumeLayout()
    End Sub

    Private Sub menuSlideContent_Click(sender As Object, e As EventArgs)
        flowPanel.Controls.Clear()
        flowPanel.SuspendLayout()
        ImportSlideContent(True)
        flowPanel.ResumeLayout()
    End Sub


    ''' <summary>
    ''' Returns the text handed to ImportFromText, or an empty string when the slide is excluded or
    ''' holds no usable text.
    ''' </summary>
    Friend Function ImportSlideContent(populateLines As Boolean) As String

        'Get selected slide on which an agenda slide is
        Dim contentSlide As NetOF.Slide = AddinCore.CurrentSelection.GetSelectedSlide(False)

        ' A slide tagged as agenda content or agenda item content is skipped, so generated agenda
        ' slides are not imported back as items. With no selected slide, both finders below fall
        ' back to the current selection themselves.
        If Not contentSlide Is Nothing AndAlso (contentSlide.Tags(AgendaTag.AgendaContent) <> "" OrElse contentSlide.Tags(AgendaTag.AgendaItemContent) <> "") Then Return ""

        'return longest line with \r\n or \r\n
        Dim text1 As String = FindLongestTextShape(contentSlide)

        'return concatenation of linesup
        Dim text2 As String = FindShapesLinesUp(contentSlide)

        If text1.Length = 0 AndAlso text2.Length = 0 Then Return ""
        ' Ties go to the single shape. Example: a three-paragraph shape of 40 characters against a
        ' column of two shapes totalling 55 characters gives the column text, because 40 < 55.
        If text1.Length >= text2.Length Then
            Return ImportFromText(Nothing, text1, populateLines, True)
        Else
            Return ImportFromText(Nothing, text2, populateLines, True)
        End If

    End Function

    ''' <summary>
    ''' Treats shapes that share a Left position as one vertical column and returns the longest
    ''' column's joined text. The title placeholder is excluded.
    ''' </summary>
    Private Function FindShapesLinesUp(Optional ByVal currentSlide As NetOF.Slide = Nothing) As String
        'finds all lines that start at the same left position
        If currentSlide Is Nothing Then currentSlide = AddinCore.CurrentSelection.GetSelectedSlide(False)

        ' Keyed by Left converted to Integer. The conversion rounds, so shapes at 72.4 and 72.6
        ' land in columns 72 and 73 rather than one column.
        Dim linesUpAggregate As New Dictionary(Of Integer, String) 'Stores aggregate of each vertical line Column, string

        If Not currentSlide Is Nothing Then
            For i As Integer = 1 To currentSlide.Shapes.Count 'Loop per each shape row
                Try
                    ' Texts are joined in Shapes index order, not by vertical position, so the
                    ' result follows the slide's stacking order.
                    Dim ShapeLeft As Integer = currentSlide.Shapes.Item(i).Left
                    ' Any shape that throws while being read, for example a group, is skipped by
                    ' the Catch below, and the loop moves on to the next shape.
                    If Not (currentSlide.Shapes.HasTitle AndAlso Not currentSlide.Shapes.Title Is Nothing AndAlso currentSlide.Shapes(i) = currentSlide.Shapes.Title) Then
                        If linesUpAggregate.ContainsKey(ShapeLeft) AndAlso currentSlide.Shapes(i).HasTextFrame Then
                            linesUpAggregate(ShapeLeft) += Environment.NewLine & currentSlide.Shapes(i).TextFrame.TextRange.Text
                        ElseIf currentSlide.Shapes(i).HasTextFrame Then
                            linesUpAggregate.Add(ShapeLeft, currentSlide.Shapes(i).TextFrame.TextRange.Text)
                        End If
                    End If
                Catch ex As Exception
                    'If it fails it's most likely due to a group shape
                End Try
            Next
        End If

        ' Keeps the longest column text. On equal lengths the column met first in the enumeration
        ' wins, because the test uses a strict greater-than.
        FindShapesLinesUp = ""
        If linesUpAggregate.Count > 0 Then
            For Each aggregate In linesUpAggregate
                If FindShapesLinesUp = "" OrElse linesUpAggregate(aggregate.Key).Length > FindShapesLinesUp.Length Then FindShapesLinesUp = aggregate.Value
            Next
        End If

    End Function

    ''' <summary>
    ''' Returns the text of the longest shape whose text holds a paragraph break. Single-paragraph
    ''' shapes never qualify, so a slide with only short one-line boxes yields an empty string.
    ''' </summary>
    Private Function FindLongestTextShape(Optional ByVal currentSlide As NetOF.Slide = Nothing) As String

        If currentSlide Is Nothing Then currentSlide = AddinCore.CurrentSelection.GetSelectedSlide(False)
        Dim result As NetOF.Shape = Nothing


        If Not currentSlide Is Nothing Then
            For i As Integer = 1 To currentSlide.Shapes.Count 'Loop per each shape row
                Dim shp As NetOF.Shape = currentSlide.Shapes(i)
                If shp.HasTextFrame Then
                    ' vbNewLine itself contains vbCr, so the vbCr test alone decides. Any text
                    ' holding a carriage return passes.
                    If shp.TextFrame.TextRange.Text.Contains(vbNewLine) OrElse shp.TextFrame.TextRange.Text.Contains(vbCr) Then
                        If result Is Nothing OrElse shp.TextFrame.TextRange.Text.Length > result.TextFrame.TextRange.Text.Length Then result = currentSlide.Shapes(i)
                    End If
                End If
            Next
        End If

        If result Is Nothing Then
            Return ""
        Else
            Return result.TextFrame.TextRange.Text
        End If
    End Function

    Private Sub ImportEfficientElementsAgendaToolStripMenuItem_Click(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' Reads the agenda stored as XML in the presentation tag EE4P_AGENDAWIZARD and returns its
    ''' topics as tab-indented lines. When populateLines is True, it also copies the settings to the
    ''' control and adds a row per item. An empty tag returns an empty string before any parsing.
    ''' </summary>
    Friend Function ImportEfficientElementsAgenda(populateLines As Boolean) As String

        Dim result As String = ""
        Dim metadatas As New Dictionary(Of String, String)

        'vraag het xml document op uit de presentation.tags
        'Breng de info naar agendacontrol

        If AddinCore.Appl.ActivePresentation.Tags("EE4P_AGENDAWIZARD") = "" Then Return ""

        metadatas.Add("EE4P_AGENDAWIZARD", AddinCore.Appl.ActivePresentation.Tags("EE4P_AGENDAWIZARD"))
        Dim EE4PAgendaData As XmlDocument = New Xml.XmlDocument()
        ' LoadXml throws on text that is not well-formed XML. No handler here catches it, so the
        ' caller receives the exception.
        EE4PAgendaData.LoadXml(metadatas.Item("EE4P_AGENDAWIZARD"))

        If populateLines Then

            ' Only the first agenda element is read. The Exit For at the end of the loop body
            ' stops after it.
            Dim objCollectionAgenda As XmlNodeList = EE4PAgendaData.SelectNodes("/ee4p/contents/agenda")
            If Not objCollectionAgenda Is Nothing Then
                For Each itemAgenda As XmlNode In objCollectionAgenda
                    If Not itemAgenda.Attributes.Item("title") Is Nothing Then Me.AgendaTitleText = itemAgenda.Attributes.Item("title").Value
                    ' startTime is a count of minutes. Example: 570 gives Int(9.5) = 9 and 570 Mod
                    ' 60 = 30, so "9:30". Minutes are not zero-padded, so 545 gives "9:5".
                    If Not itemAgenda.Attributes.Item("startTime") Is Nothing Then Me.StartTime = String.Format("{0}:{1}", Int(CDbl(itemAgenda.Attributes.Item("startTime").Value) / 60), CDbl(itemAgenda.Attributes.Item("startTime").Value) Mod 60)
                    If Not itemAgenda.Attributes.Item("createSingleAgendaSlide") Is Nothing Then Me.CreateCoverSlide = CBool(itemAgenda.Attributes.Item("createSingleAgendaSlide").Value)
                    If Not itemAgenda.Attributes.Item("createSeparatingSlides") Is Nothing Then Me.CreateDividerSlides = CBool(itemAgenda.Attributes.Item("createSeparatingSlides").Value)
                    If Not itemAgenda.Attributes.Item("createSections") Is Nothing Then
                        Me.CreateSections = If(CBool(itemAgenda.Attributes.Item("createSections").Value), Agenda.SectionAction.Add, Agenda.SectionAction.Ignore)
                    End If
                    Exit For
                Next
            End If

            ' Each column element must carry a field attribute, because its Value is read without
            ' a Nothing check.
            Dim objCollectionColumns As XmlNodeList = EE4PAgendaData.SelectNodes("/ee4p/contents/agenda/columns/column")
            If Not objCollectionColumns Is Nothing Then
                For Each itemColumn As XmlNode In objCollectionColumns
                    ' VB cases do not fall through: "topic" and "freecolumn" match empty cases and
                    ' change nothing. The match ignores case under Option Compare Text.
                    Select Case itemColumn.Attributes.Item("field").Value
                        Case "itemno"
                            Me.ShowIndexNumbersField = If(Not itemColumn.Attributes.Item("checked") Is Nothing, CBool(itemColumn.Attributes.Item("checked").Value), False)
                            Exit Select
                        Case "topic"
                        Case "responsible"
                            Me.PresentersChecked = If(Not itemColumn.Attributes.Item("checked") Is Nothing, CBool(itemColumn.Attributes.Item("checked").Value), False)
                            ' AgendaMeetingLayout is OR-ed, so once the responsible or timeslot
                            ' column turns it on, a later unchecked column cannot turn it off.
                            Me.AgendaMeetingLayout = Me.PresentersChecked Or Me.AgendaMeetingLayout
                            Exit Select
                        Case "freecolumn"
                        Case "timeslot"
                            Me.TimeSlotChecked = If(Not itemColumn.Attributes.Item("checked") Is Nothing, CBool(itemColumn.Attributes.Item("checked").Value), False)
                            Me.AgendaMeetingLayout = Me.TimeSlotChecked Or Me.AgendaMeetingLayout
                            Exit Select
                        Case "pageno"
                            Me.SyncSlideNumbers(False, If(Not itemColumn.Attributes.Item("checked") Is Nothing, CBool(itemColumn.Attributes.Item("checked").Value), False))
                            Exit Select
                    End Select
                Next
            End If
        End If

        Dim objCollectionItems As XmlNodeList = EE4PAgendaData.SelectNodes("/ee4p/contents/agenda/items/item")
        If Not objCollectionItems Is Nothing Then
            For Each itemItem As XmlNode In objCollectionItems
                ' The XML level is 1-based and the row depth is 0-based: level 2 becomes depth 1.
                ' A missing level means depth 0.
                Dim ldeep As Integer = If(Not itemItem.Attributes.Item("level") Is Nothing, CInt(itemItem.Attributes.Item("level").Value) - 1, 0)

                If populateLines Then
                    ' Missing attributes fall back to an empty topic, a duration of 30 and
                    ' GenerateSlide = True.
                    Dim newline As New AgendaLine(Me) With {
                        .AgendaItem = If(Not itemItem.Attributes.Item("topic") Is Nothing, itemItem.Attributes.Item("topic").Value, ""),
                        ._Deep = ldeep, .Duration = If(Not itemItem.Attributes.Item("duration") Is Nothing, CInt(itemItem.Attributes.Item("duration").Value), 30),
                        .GenerateSlide = If(Not itemItem.Attributes.Item("generateAgendaSlide") Is Nothing, CBool(itemItem.Attributes.Item("generateAgendaSlide").Value), True)
                    }

                    AddNewLine(newline, False, -1, True)
                End If

                ' Each item with a topic adds one line indented by one tab per depth. Example:
                ' level 2 "Budget" becomes vbTab & "Budget" & vbCrLf. Items without a topic still
                ' get a row but add nothing to the returned text.
                Dim strDEEP As String = StrDup(ldeep, vbTab)
                result &= If(Not itemItem.Attributes.Item("topic") Is Nothing, strDEEP & itemItem.Attributes.Item("topic").Value + Environment.NewLine, "")

            Next

            ' The finishing steps run once, after all rows are added: trailing empty row, layout,
            ' then numbering.
            If populateLines Then
                'add an empty row
                AddEmptyLineAtEnd(False)
                SetLayout(True)
                UpdateLayout(False)
                AutoIndex()
            End If
        End If

        Return result
    End Function

    Private Sub ReadTagsInPresentation()
        For i As Integer = 1 To AddinCore.Appl.ActivePresentation.Slides.Count
            Dim slide As NetOF.Slide = AddinCore.Appl.ActivePresentation.Slides(i)
            If (slide.Tags.Count > 0) Then
                For iTag As Integer = 1 To slide.Tags.Count
                Next
                For s As Integer = 1 To slide.Shapes.Count
                    If slide.Shapes(s).Tags.Count > 0 Then
                        For iTag As Integer = 1 To slide.Tags.Count
                        Next
                    End If
                Next

            End If

        Next
    End Sub


    Private Sub Loadthumbnails()
    End Sub

    ''' <summary>
    ''' Entering the autoFit text (case-insensitive) strips everything except digits, commas and
    ''' dots. Setting Text raises this event again, which stops unless the stripped text still
    ''' equals autoFit.
    ''' </summary>
    Private Sub cbFontSize_TextChanged(sender As Object, e As EventArgs) Handles cbFontSize.TextChanged
        If cbFontSize.Text = autoFit Then
            cbFontSize.Text = Regex.Replace(cbFontSize.Text, "[^0-9,.]", "")
        End If
    End Sub

    Private Sub btnSaveSettings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveSettings.Click
        SaveAgendaSettings()
        MyMsgBox("Settings now saved as defaults for a new agenda", MsgBoxStyle.Information)
    End Sub
    ''' <summary>
    ''' Copies the cover style name, slide design and the two primary colours to the divider. The
    ''' secondary colours are not copied.
    ''' </summary>
    Private Sub btnCopyToDivider_Click(sender As Object, e As EventArgs)
        DividerStyleName = CoverStyleName

        DividerSlideLayout.SetDesign(CoverSlideMasterName, CoverCustomLayoutName, False)

        ColorFontPrimaryDivider.ColorDef = ColorFontPrimaryCover.ColorDef
        ColorFillPrimaryDivider.ColorDef = ColorFillPrimaryCover.ColorDef


    End Sub

    ''' <summary>
    ''' The defaults are loaded again after the divider name is synchronised, so they reflect both
    ''' names.
    ''' </summary>
    Private Sub CoverStyleControl_AgendaStyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CoverStyleControl.AgendaStyleChanged
        LoadStyleDefaults(True)
        ToolTip1.SetToolTip(CoverStyleControl, CoverStyleName)
        If CoverSameAsDivider Then
            DividerStyleName = CoverStyleName
            LoadStyleDefaults(True)
        End If
    End Sub

    ''' <summary>
    ''' Divider-to-cover direction of the style link. Cover defaults are reloaded only when the link
    ''' is on.
    ''' </summary>
    Private Sub DividerStyleControl_AgendaStyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DividerStyleControl.AgendaStyleChanged
        LoadDividerStyles(True)
        ToolTip1.SetToolTip(DividerStyleControl, DividerStyleName)

        If CoverSameAsDivider Then
            CoverStyleName = DividerStyleName
            LoadStyleDefaults(True)
        End If
    End Sub

    ''' <summary>
    ''' Checking the box copies divider to cover, with the divider as the source. SetLayout runs
    ''' even before initialisation and when unchecking.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkSameAsDividerSlide.CheckedChanged
        If initialised Then
            If chkSameAsDividerSlide.Checked Then
                CoverSlideLayout.SetDesign(DividerSlideMasterName, DividerCustomLayoutName, False)
                CoverStyleName = DividerStyleName

                ColorFontPrimaryCover.ColorDef = ColorFontPrimaryDivider.ColorDef
                ColorFillPrimaryCover.ColorDef = ColorFillPrimaryDivider.ColorDef
            End If
        End If


        SetLayout(True)

        Exit Sub
    End Sub

    ''' <summary>
    ''' The two layout handlers mirror each other, so a layout change on either side is pushed to
    ''' the other while the link is on.
    ''' </summary>
    Private Sub DividerSlideLayout_StyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DividerSlideLayout.SlideLayoutChanged
        If CoverSameAsDivider Then CoverSlideLayout.SetDesign(DividerSlideMasterName, DividerCustomLayoutName, False)
    End Sub

    Private Sub CoverSlideLayout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles CoverSlideLayout.SlideLayoutChanged
        If CoverSameAsDivider Then DividerSlideLayout.SetDesign(CoverSlideMasterName, CoverCustomLayoutName, False)
    End Sub

    ''' <summary>
    ''' The primary font and fill colours are mirrored in both directions by these four handlers
    ''' while CoverSameAsDivider is set.
    ''' </summary>
    Private Sub ColorFontPrimaryButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ColorFontPrimaryDivider.ColorChanged
        If CoverSameAsDivider Then ColorFontPrimaryCover.ColorDef = ColorFontPrimaryDivider.ColorDef
    End Sub

    Private Sub ColorFillPrimaryButton2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ColorFillPrimaryDivider.ColorChanged
        If CoverSameAsDivider Then ColorFillPrimaryCover.ColorDef = ColorFillPrimaryDivider.ColorDef
    End Sub

    Private Sub ColorFontPrimaryButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ColorFontPrimaryCover.ColorChanged
        If CoverSameAsDivider Then ColorFontPrimaryDivider.ColorDef = ColorFontPrimaryCover.ColorDef
    End Sub

    Private Sub ColorFillPrimaryButton_Click_1(ByVal sender As Object, ByVal e As EventArgs) Handles ColorFillPrimaryCover.ColorChanged
        If CoverSameAsDivider Then ColorFillPrimaryDivider.ColorDef = ColorFillPrimaryCover.ColorDef
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until the import form closes. Items are replaced only when it returns OK
    ''' and asks for a reload, and then the editor switches to the edit page.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnImportData.Click

        Dim importForm As New AgendaImport(Me)
        importForm.ShowDialog()
        If importForm.DialogResult = DialogResult.OK AndAlso importForm.ReloadAgendaItems Then
            ImportAgendaItems(importForm.PrefillSelection)
            If Me.Page <> Me.EditPage Then Me.Navigate(Me.EditPage)
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is disposed here after its
        ' results are read.
        importForm.Dispose()
    End Sub

    Private Sub ImportAgendaItems(ImportMode As AgendaControl.PreFill)

        ' No confirmation is asked when the panel holds at most one row. Any answer other than Yes
        ' leaves the agenda untouched.
        If flowPanel.Controls.Count > 1 Then
            If flowPanel.Controls.Count > 1 _
                AndAlso Not MyMsgBox("Existing agenda items will be removed and " & vbNewLine & "new slides will be generated for the imported content. " & vbNewLine & vbNewLine & "Do you wish to continue?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        ' Rows are deleted from the last index down, so removing a control does not shift the
        ' indices still to be visited. Every control in flowPanel must be an AgendaLine for the
        ' DirectCast.
        For i As Integer = (flowPanel.Controls.Count - 1) To 0 Step -1
            Dim row As AgendaLine = DirectCast(flowPanel.Controls(i), AgendaLine)
            Me.Delete_Line(row, False)
        Next

        flowPanel.SuspendLayout()

        ' Chooses the import source. PreFill.None and PreFill.Existing have no branch, so they
        ' leave the panel empty.
        Select Case ImportMode
            Case PreFill.Blank
                AddNewLine(Nothing, True, -1, True)
                Exit Select
            Case PreFill.Clipboard
                ImportFromText(Nothing, "", True, True)
                Exit Select
            Case PreFill.Current
                RestoreCurrentItems()
                Exit Select
            Case PreFill.SectionNames
                ImportFromSectionNames(True)
                Exit Select
            Case PreFill.SlideContent
                ImportSlideContent(True)
                Exit Select
            Case PreFill.SlideTitles
                ImportFromSlideTitles(True, True)
                Exit Select
            Case PreFill.SlideTitlesAll
                ImportFromSlideTitles(True, False)
                Exit Select
            Case PreFill.Wizard
                m_agenda.Initialise()
                Exit Select
        End Select


        flowPanel.ResumeLayout()
    End Sub

    ''' <summary>
    ''' The secondary colours are mirrored from cover to divider by these handlers.
    ''' </summary>
    Private Sub ColorFontSecondaryCover_StyleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ColorFontSecondaryCover.ColorChanged
        If CoverSameAsDivider Then ColorFontSecondaryDivider.ColorDef = ColorFontSecondaryCover.ColorDef
    End Sub

    Private Sub ColorFillSecondaryCover_ColorChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ColorFillSecondaryCover.ColorChanged
        If CoverSameAsDivider Then ColorFillSecondaryDivider.ColorDef = ColorFillSecondaryCover.ColorDef
    End Sub

    Private Sub ColorFillSecondaryDivider_Click(sender As Object, e As EventArgs) Handles ColorFillSecondaryDivider.Click

    End Sub

    ''' <summary>
    ''' Prev and Next jump to fixed pages 1 and 2 rather than stepping relative to the current page.
    ''' </summary>
    Private Sub BtnPrev_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnPrev.Click
        Me.Navigate(1)
    End Sub

    Private Sub BtnNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnNext.Click
        Me.Navigate(2)
    End Sub

    Public Enum LevelFormat As Integer
        Invalid = -1
        Numeric = 0
        RomanLower = 1
        RomanUpper = 2
        AlphaLower = 3
        AlphaUpper = 4
        Bullet = 5
        None = 6
    End Enum

    ''' <summary>
    ''' The values select the import source in ImportAgendaItems. ComVisible(False) keeps the enum
    ''' out of the COM type library.
    ''' </summary>
    <ComVisible(False)>
    Public Enum PreFill As Integer
        None = 0
        Blank = 1
        Clipboard = 2
        SlideTitles = 3
        SlideTitlesAll = 4
        Wizard = 5
        SlideContent = 6
        SectionNames = 7
        Existing = 8
        Current = 9
    End Enum

End Class

''' <summary>
''' Two kinds of tag names: string constants read directly from Tags collections, and shared
''' properties that wrap a name in an AgendaTag and expose it through Value.
''' </summary>
<ComVisible(False)> _
Public Class AgendaTag
    ''' <summary>
    ''' Only the first three constants carry the prefix. The concatenation is done at compile time,
    ''' since all parts are constants.
    ''' </summary>
    Private Const prefix As String = "PP"
    Public Const AgendaContent As String = prefix & "AGENDACONTENT"
    Public Const AgendaItemContent As String = prefix & "AGENDAITEMCONTENT"
    Public Const AgendaOptions As String = prefix & "AGENDAOPTIONS"

    Public Const PointerShape As String = "APS"
    Public Const IndexShape As String = "AIS"
    Public Const AgendaShape As String = "ASH"
    Public Const SlideNumberShape As String = "ASNS"
    Public Const TimeSlotShape As String = "ATS"
    Public Const PresenterShape As String = "APR"
    Public Const SlideTitleShape As String = "ASL"
    Public Const HomeLinkShape As String = "AHS"
    Public Const HoriLineTop As String = "AHLT"
    Public Const HoriLineBottom As String = "AHLB"
    Public Const VerticalLineLeft As String = "AVLL"
    Public Const BackgroundShape As String = "ABS"

    Public Const TextPlaceHolder As String = "APH"

    Public Const AgendaTitle As String = "ATI"
    Public Const AgendaCreateSummarySlide As String = "ACSS"
    Public Const AgendaCreateItemSlides As String = "ACI"
    Public Const AgendaCreateSections As String = "ACSE"
    Public Const AgendaCoverSameAsDivider As String = "ACSD"


    Public Const AgendaItemNumber As String = "AIN"
    Public Const AgendaRowNumber As String = "ARN"
    Public Const AgendaColNumber As String = "ACN"
    Public Const AgendaCols As String = "COL"
    Public Const AgendaRows As String = "ROW"
    Public Const AgendaShowIndex As String = "ASI"
    Public Const AgendaLayout As String = "ALA"
    Public Const AgendaShowTimeslot As String = "ASTS"
    Public Const AgendaShowPresenter As String = "ASP"
    Public Const AgendaShowSlideNumbers As String = "ASSN"
    Public Const AgendaCollapseRows As String = "ACR"
    Public Const AgendaTimeFormat As String = "ATF"
    Public Const AgendaStartTime As String = "ART"
    Public Const AgendaTitleUseAgendaItems As String = "ATA"
    Public Const AgendaShowTitle As String = "AST"
    Public Const AgendaLevel1 As String = "AL1"
    Public Const AgendaLevel2 As String = "AL2"
    Public Const AgendaLevel3 As String = "AL3"
    Public Const AgendaStartNumbering As String = "ASN"
    Public Const AgendaSeparator As String = "ASE"
    Public Const AgendaLinkCover As String = "ALC"

    Public Const AgendaCoverCustomLayout As String = "ACCL"
    Public Const AgendaCoverSlideMaster As String = "ACSM"
    Public Const AgendaDividerCustomLayout As String = "ADCL"
    Public Const AgendaDividerSlideMaster As String = "ADSM"
    Public Const AgendaCoverPrimaryFontColor As String = "ACPC"
    Public Const AgendaCoverPrimaryFillColor As String = "ACPF"
    Public Const AgendaCoverSecondaryFontColor As String = "ACSC"
    Public Const AgendaCoverSecondaryFillColor As String = "ACSF"
    Public Const AgendaFontSize As String = "AFS"
    Public Const AgendaFontSizeAutofit As String = "AFA"

    Public Const AgendaDividerPrimaryFontColor As String = "ADPC"
    Public Const AgendaDividerSecondaryFontColor As String = "ADSC"
    Public Const AgendaDividerPrimaryFillColor As String = "ADPF"
    Public Const AgendaDividerSecondaryFillColor As String = "ADSF"

    Public Const AgendaCoverStyle As String = "ACS"
    Public Const AgendaDividerStyle As String = "ADS"
    Public Const AgendaDividerType As String = "ADT"

    ''' <summary>
    ''' The private constructor means instances come only from the shared properties below.
    ''' </summary>
    Private Sub New(value As String)
        Me.Value = value
    End Sub

    Private _Value As String
    Public Property Value As String
        Get
            Return _Value
        End Get
        Private Set(value As String)
            _Value = value
        End Set
    End Property

    ''' <summary>
    ''' Each property access builds a new instance, so two reads are never the same object. Compare
    ''' tags by Value, not by reference.
    ''' </summary>
    Public Shared ReadOnly Property SectionID() As AgendaTag
        Get
            Return New AgendaTag("SECTIONID")
        End Get
    End Property

    Public Shared ReadOnly Property ID() As AgendaTag
        Get
            Return New AgendaTag("ID")
        End Get
    End Property

    Public Shared ReadOnly Property GUID() As AgendaTag
        Get
            Return New AgendaTag("GUID")
        End Get
    End Property

    Public Shared ReadOnly Property AgendaItem() As AgendaTag
        Get
            Return New AgendaTag("NAME")
        End Get
    End Property

    Public Shared ReadOnly Property Presenter() As AgendaTag
        Get
            Return New AgendaTag("PRESENTER")
        End Get
    End Property

    Public Shared ReadOnly Property Timeslot() As AgendaTag
        Get
            Return New AgendaTag("TIMESLOT")
        End Get
    End Property

    Public Shared ReadOnly Property Duration() As AgendaTag
        Get
            Return New AgendaTag("DURATION")
        End Get
    End Property

    Public Shared ReadOnly Property ShowSlideNumber() As AgendaTag
        Get
            Return New AgendaTag("SLIDENUMBERING")
        End Get
    End Property

    Public Shared ReadOnly Property ShowDividerSlide() As AgendaTag
        Get
            Return New AgendaTag("SHOWDIVIDER")
        End Get
    End Property

    Public Shared ReadOnly Property Indent() As AgendaTag
        Get
            Return New AgendaTag("INDENT")
        End Get
    End Property

    Public Shared ReadOnly Property FirstSlideID() As AgendaTag
        Get
            Return New AgendaTag("SLIDEID")
        End Get
    End Property

    Public Shared ReadOnly Property TocSectionID() As AgendaTag
        Get
            Return New AgendaTag("TOCSECID")
        End Get
    End Property

    Public Shared ReadOnly Property AutoGeneratedTag() As AgendaTag
        Get
            Return New AgendaTag("PPPAUTOGEN")
        End Get
    End Property

    Public Shared ReadOnly Property AutoGeneratedValue() As String
        Get
            Return "Y"
        End Get
    End Property

End Class
End Namespace
