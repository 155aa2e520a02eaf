Option Compare Text

Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Linq
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features.Colors.ColorExtensions

Namespace Features
''' <summary>
''' The agenda engine behind AgendaControl: reads the agenda stored in the presentation, and
''' creates, updates and deletes the cover (table of contents) and divider slides from the
''' agenda lines. Generated slides and shapes carry the AgendaTag keys.
''' </summary>
<ComVisible(False)>
Public Class Agenda

    ''' <summary>
    ''' Chosen through m_pane.CreateSections and read in CreateAgendaSlides: Add and Sync both run
    ''' SyncSections, Delete removes every section of the presentation but keeps the slides, and
    ''' Ignore leaves the sections alone.
    ''' </summary>
    Public Enum SectionAction
        Ignore = 0
        Add = 1
        Sync = 2
        Delete = 3
    End Enum

    ''' <summary>
    ''' The pane is both the source of every setting used here (level formats, separator, style and
    ''' layout names, column switches, section action) and the receiver of results through
    ''' Initialise and UpdateSectionInfo.
    ''' </summary>
    Friend m_pane As IAgenda
    ''' <summary>
    ''' Never Nothing: it starts empty and the property setter turns Nothing into an empty array, so
    ''' Length, Where and For loops over it need no null check.
    ''' </summary>
    Private _agendaLines As AgendaLine() = {}

    Public Sub New(pane As IAgenda)
        m_pane = pane
    End Sub

    ''' <summary>
    ''' Includes the pane's trailing new line (IsNew) and may hold Nothing entries; ItemLines
    ''' filters both out wherever only real items are wanted.
    ''' </summary>
    Public Property AgendaLines As AgendaLine()
        Get
            Return _agendaLines
        End Get
        Set(value As AgendaLine())
            _agendaLines = If(value, {})
        End Set
    End Property

    ''' <summary>
    ''' Read afresh on every use, so it always follows the presentation active at that moment;
    ''' callers that may run with no presentation open check Presentations.Count first.
    ''' </summary>
    Private Shared ReadOnly Property Pres As Presentation
        Get
            Return AddinCore.Appl.ActivePresentation
        End Get
    End Property

#Region "Reading the stored agenda"
    ''' <summary>
    ''' Loads the agenda lines stored in the presentation (none for a presentation without an
    ''' agenda) and hands them to the pane.
    ''' </summary>
    Public Sub Initialise()
        ' Fields are read with CStr and Val, so a missing or non-numeric value falls back to an
        ' empty string or 0 instead of throwing.
        Dim lines As New List(Of AgendaLine)
        For Each item As JObject In ReadStoredItems()
            Dim line As New AgendaLine(m_pane)
            line.AgendaItem = CStr(item("AgendaItem"))
            ' Val reads the leading number of the stored text, so "2" becomes level 2 and any
            ' non-numeric or missing value becomes level 0 (top level).
            line._Deep = CInt(Val(CStr(item("_Deep"))))
            line.GUID = CStr(item("GUID"))
            ' Only the text False turns these off; under Option Compare Text "false" counts too,
            ' and a missing key (compared as an empty string) leaves them on.
            line.GenerateSlide = CStr(item("GenerateSlide")) <> "False"
            line.SlideNumberChecked = CStr(item("SlideNumberChecked")) <> "False"
            line.Presenter = CStr(item("Presenter"))
            ' Duration and TimeFormat are set only when a usable value is stored, otherwise the
            ' line keeps its own defaults.
            If IsNumeric(CStr(item("Duration"))) Then line.Duration = CInt(CStr(item("Duration")))
            If CStr(item("TimeFormat")) <> "" Then line.TimeFormat = CStr(item("TimeFormat"))
            line.SectionID = CStr(item("SectionID"))
            line.SlideID = CInt(Val(CStr(item("SlideID"))))
            lines.Add(line)
        Next
        ' The lines are stored before the pane is initialised, so the pane can read them back
        ' through this engine.
        AgendaLines = lines.ToArray
        m_pane.Initialise(Me)
    End Sub

    Private Shared Function ReadStoredItems() As List(Of JObject)
        Dim result As New List(Of JObject)
        ' With no presentation open, ActivePresentation would fail, so an empty list means no
        ' agenda.
        If AddinCore.Appl.Presentations.Count = 0 Then Return result
        ' The presentation tag is the main store; the cover slide carries the same JSON, so an
        ' agenda survives on the cover when the presentation tag is missing.
        Dim json As String = Pres.Tags(AgendaTag.AgendaContent)
        If json = "" Then
            Dim idx As Integer = FindFirstAgendaWizardSlideIndex(1, True)
            If idx > 0 Then json = Pres.Slides(idx).Tags(AgendaTag.AgendaContent)
        End If
        If json = "" Then Return result
        Try
            ' The JSON must be an array; anything that fails to parse is logged and gives no
            ' items, and entries that are not objects or have an empty AgendaItem are skipped.
            For Each tok As JToken In JArray.Parse(json)
                Dim o As JObject = TryCast(tok, JObject)
                If o IsNot Nothing AndAlso CStr(o("AgendaItem")) <> "" Then result.Add(o)
            Next
        Catch ex As Exception
            CommonBL.SaveLog("Agenda", LogType.Agenda, "Stored agenda unreadable: " & ex.Message, False)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' The agenda stored by the wizard as indented text, one item a line and one tab per level.
    ''' </summary>
    Public Function ReadAgendaWizardCreatedSlidesText() As String
        Dim text As String = ""
        For Each item As JObject In ReadStoredItems()
            ' StrDup gives one tab per level and nothing for level 0; for example level 1 "Budget"
            ' becomes a tab, "Budget" and a line break.
            text &= StrDup(CInt(Val(CStr(item("_Deep")))), vbTab) & CStr(item("AgendaItem")) & Environment.NewLine
        Next
        Return text
    End Function

    ''' <summary>
    ''' The index of the first agenda slide from startIndex on (the cover when coverSlide is
    ''' set, else any agenda slide), or -1 when there is none.
    ''' </summary>
    Public Shared Function FindFirstAgendaWizardSlideIndex(startIndex As Integer, coverSlide As Boolean) As Integer
        ' Start indexes below 1 are clamped to slide 1; with coverSlide only the AgendaContent tag
        ' (the cover) counts, otherwise a divider's AgendaItemContent tag also matches, and the
        ' first hit wins.
        For i As Integer = Math.Max(1, startIndex) To Pres.Slides.Count
            Dim sl As Slide = Pres.Slides(i)
            If sl.Tags(AgendaTag.AgendaContent) <> "" Then Return i
            If Not coverSlide AndAlso sl.Tags(AgendaTag.AgendaItemContent) <> "" Then Return i
        Next
        Return -1
    End Function

    Public Shared Function IsAgendaWizardSlideItem(slideIndex As Integer) As Boolean
        ' The range check comes first so an index from a stale selection never reaches the Slides
        ' collection.
        If slideIndex < 1 OrElse slideIndex > Pres.Slides.Count Then Return False
        Return Pres.Slides(slideIndex).Tags(AgendaTag.AgendaItemContent) <> ""
    End Function
#End Region

#Region "Numbering"
    ''' <summary>
    ''' Formats an index such as {1, 2, 0} with the level formats, the start number (level 1)
    ''' and the separator, e.g. "1.b". Zero entries end the index.
    ''' </summary>
    Public Function FormatIndex(index As Integer()) As String
        ' Level 1's format comes from the IAgenda interface, while levels 2 and 3 are only known
        ' to an AgendaControl pane; any other pane numbers them as plain digits.
        Dim pane As AgendaControl = TryCast(m_pane, AgendaControl)
        Dim formats() As AgendaControl.LevelFormat = {m_pane.Level1,
            If(pane IsNot Nothing, pane.Level2, AgendaControl.LevelFormat.Numeric),
            If(pane IsNot Nothing, pane.Level3, AgendaControl.LevelFormat.Numeric)}
        ' Under Option Compare Text the stored setting [space] matches in any case and stands for
        ' a single space.
        Dim sep As String = If(m_pane.Separator = "[space]", " ", m_pane.Separator)
        Dim parts As New List(Of String)
        ' At most three levels are formatted, and the first zero or negative entry stops the loop,
        ' so {2, 0, 3} gives only the first level.
        For i As Integer = 0 To Math.Min(index.Length, 3) - 1
            If index(i) <= 0 Then Exit For
            ' Only the top level is shifted by StartNumbering: with StartNumbering 3, index 2
            ' gives 2 + 3 - 1 = 4; a negative start is treated as 0.
            Dim n As Integer = If(i = 0, index(i) + Math.Max(m_pane.StartNumbering, 0) - 1, index(i))
            Dim s As String = FormatLevel(n, formats(i))
            ' The None format yields an empty string, which is dropped so no empty piece or double
            ' separator appears.
            If s <> "" Then parts.Add(s)
        Next
        If parts.Count = 0 Then Return ""
        ' A single level keeps the separator after it ("1."); levels are joined by it ("1.2").
        If parts.Count = 1 Then Return If(formats(0) = AgendaControl.LevelFormat.Bullet, parts(0), parts(0) & sep)
        ' Several levels are joined by the trimmed separator, or by a space when it is blank: {1,
        ' 2} with separator ". " and AlphaLower at level 2 gives "1.b".
        Return String.Join(If(sep.Trim = "", " ", sep.Trim), parts)
    End Function

    ''' <summary>
    ''' Numeric and any format not listed fall to Case Else, the plain decimal number.
    ''' </summary>
    Private Shared Function FormatLevel(n As Integer, fmt As AgendaControl.LevelFormat) As String
        Select Case fmt
            Case AgendaControl.LevelFormat.RomanLower
                Return ToRoman(n).ToLower
            Case AgendaControl.LevelFormat.RomanUpper
                Return ToRoman(n)
            Case AgendaControl.LevelFormat.AlphaLower
                Return ToAlpha(n).ToLower
            Case AgendaControl.LevelFormat.AlphaUpper
                Return ToAlpha(n)
            Case AgendaControl.LevelFormat.Bullet
                Return ChrW(&H2022)
            Case AgendaControl.LevelFormat.None
                Return ""
            Case Else
                Return n.ToString
        End Select
    End Function

    ''' <summary>
    ''' Greedy subtraction from the largest value down, with the subtractive pairs (CM, IV...)
    ''' listed as values of their own: 14 takes X then IV, giving "XIV"; 0 or less gives "".
    ''' </summary>
    Private Shared Function ToRoman(n As Integer) As String
        Dim values() As Integer = {1000, 900, 500, 400, 100, 90, 50, 40, 10, 9, 5, 4, 1}
        Dim numerals() As String = {"M", "CM", "D", "CD", "C", "XC", "L", "XL", "X", "IX", "V", "IV", "I"}
        Dim r As String = ""
        For i As Integer = 0 To values.Length - 1
            Do While n >= values(i)
                r &= numerals(i)
                n -= values(i)
            Loop
        Next
        Return r
    End Function

    ''' <summary>
    ''' Bijective base 26 with no zero digit: subtracting 1 before each digit makes 1 give "A", 26
    ''' give "Z", 27 give "AA"; for 28, 27 Mod 26 = 1 gives "B", then 27 \ 26 = 1 gives "A", so
    ''' "AB".
    ''' </summary>
    Private Shared Function ToAlpha(n As Integer) As String
        Dim r As String = ""
        Do While n > 0
            n -= 1
            r = ChrW(AscW("A"c) + n Mod 26) & r
            n \= 26
        Loop
        Return r
    End Function

    ''' <summary>
    ''' Numbers a line from the line before it: a deeper line starts a new sub-count, a line at
    ''' the same level counts on, a shallower line counts on at its own level.
    ''' </summary>
    Public Sub UpdateAgendaNumber(line As AgendaLine, prevLine As AgendaLine, idx As Integer, showIndex As Boolean)
        ' Callers pass the lines in agenda order with each line's predecessor, since the counts
        ' are carried over from prevLine.indexList.
        If line Is Nothing Then Exit Sub
        ' Levels deeper than 2 share the third count, since only three counts exist.
        Dim level As Integer = Math.Min(CInt(line._Deep), 2)
        Dim counts(2) As Integer
        ' The pane's trailing new line does not pass on its counts, so a line after it starts
        ' again from {0, 0, 0}.
        If prevLine IsNot Nothing AndAlso Not prevLine.isLastLine Then Array.Copy(prevLine.indexList, counts, 3)
        ' After {2, 1, 0}, a top-level line gives {3, 0, 0} (deeper counts reset) and a level 2
        ' line gives {2, 1, 1}.
        counts(level) += 1
        For i As Integer = level + 1 To 2
            counts(i) = 0
        Next
        ' A line that skips a level gets 1 for the missing parents: after {2, 0, 0} a level 2 line
        ' becomes {2, 1, 1}, not {2, 0, 1}.
        For i As Integer = 0 To level - 1
            If counts(i) = 0 Then counts(i) = 1
        Next
        line.indexList = counts
        line.IsFirst = (idx = 0)
        ' The empty new line at the end is counted but shows no number.
        If line.isLastLine AndAlso line.IsNew Then
            line.ID = ""
        Else
            line.ID = If(showIndex, FormatIndex(counts), "")
        End If
        line.ShowIndexNumber = showIndex
    End Sub
#End Region

#Region "Creating and updating slides"
    ''' <summary>
    ''' Only real items: Nothing entries and the pane's new line are left out of every slide build
    ''' and section sync.
    ''' </summary>
    Private Function ItemLines() As List(Of AgendaLine)
        Return AgendaLines.Where(Function(l) l IsNot Nothing AndAlso Not l.IsNew).ToList
    End Function

    ''' <summary>
    ''' Cover and divider slides in slide order; the list is a snapshot, so callers may delete
    ''' slides from it while looping.
    ''' </summary>
    Private Shared Function AgendaSlides() As List(Of Slide)
        Dim r As New List(Of Slide)
        For i As Integer = 1 To Pres.Slides.Count
            Dim sl As Slide = Pres.Slides(i)
            If sl.Tags(AgendaTag.AgendaContent) <> "" OrElse sl.Tags(AgendaTag.AgendaItemContent) <> "" Then r.Add(sl)
        Next
        Return r
    End Function

    Private Shared Function FindDivider(guid As String) As Slide
        ' Without this guard an empty GUID would match any divider whose GUID tag is empty.
        If guid = "" Then Return Nothing
        For Each sl As Slide In AgendaSlides()
            ' Under Option Compare Text the GUID match ignores case.
            If sl.Tags(AgendaTag.AgendaItemContent) <> "" AndAlso sl.Tags(AgendaTag.GUID.Value) = guid Then Return sl
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Deletes the divider slides of removed lines: with withSlides also the slides that follow
    ''' it up to the next agenda slide.
    ''' </summary>
    Public Sub DeleteSlides(keepSlides As List(Of System.Windows.Forms.Control), withSlides As List(Of System.Windows.Forms.Control))
        ' keepSlides removes only the dividers of the given lines, leaving the slides after them
        ' in place.
        If keepSlides IsNot Nothing Then
            For Each c In keepSlides
                Dim sl As Slide = FindDivider(TryCast(c, AgendaLine)?.GUID)
                If sl IsNot Nothing Then sl.Delete()
            Next
        End If
        If withSlides IsNot Nothing Then
            For Each c In withSlides
                Dim sl As Slide = FindDivider(TryCast(c, AgendaLine)?.GUID)
                If sl Is Nothing Then Continue For
                ' After the divider is deleted the following slides move up, so idx now points at
                ' the first of them; each delete shifts the next one into idx until an agenda
                ' slide or the end is reached.
                Dim idx As Integer = sl.SlideIndex
                sl.Delete()
                Do While idx <= Pres.Slides.Count AndAlso Pres.Slides(idx).Tags(AgendaTag.AgendaContent) = "" AndAlso Pres.Slides(idx).Tags(AgendaTag.AgendaItemContent) = ""
                    Pres.Slides(idx).Delete()
                Loop
            Next
        End If
    End Sub

    ''' <summary>
    ''' Creates (createMode) or updates the cover and divider slides from AgendaLines, and stores
    ''' the agenda and its settings in the presentation so that the next run updates them.
    ''' </summary>
    Public Sub CreateAgendaSlides(createMode As Boolean)
        Dim items As List(Of AgendaLine) = ItemLines()
        ' Every item gets a GUID before any slide work, since dividers, shape tags and the stored
        ' JSON all key on it; "N" gives 32 hex digits without hyphens.
        For Each line In items
            If line.GUID = "" Then line.GUID = System.Guid.NewGuid.ToString("N")
        Next

        ' Cover slide: kept where it is, else placed after the current slide (in front of the first divider when one
        ' comes before it, below).
        Dim cover As Slide = Nothing
        ' coverIdx stays below 1 when no cover existed before this run, which later decides
        ' whether a new cover may be moved.
        Dim coverIdx As Integer = FindFirstAgendaWizardSlideIndex(1, True)
        If coverIdx > 0 Then cover = Pres.Slides(coverIdx)
        If m_pane.CreateCoverSlide Then
            If cover Is Nothing Then
                cover = NewAgendaSlide(InsertionIndex(), CoverLayout(), m_pane.CoverStyleName)
            Else
                ' An existing cover keeps its position and shapes but takes the currently chosen
                ' layout.
                cover.CustomLayout = CoverLayout()
            End If
        ElseIf cover IsNot Nothing Then
            cover.Delete()
            cover = Nothing
        End If

        ' Divider slides: one per top-level line that asks for one, in agenda order.
        Dim wanted As New Dictionary(Of String, AgendaLine)
        ' Only top-level lines asking for a slide get a divider, keyed by GUID, so a duplicate
        ' GUID keeps the later line; with dividers switched off the dictionary stays empty and
        ' every divider is deleted below.
        If m_pane.CreateDividerSlides Then
            For Each line In items
                If line._Deep = AgendaLine.Deep.Root AndAlso line.GenerateSlide Then wanted(line.GUID) = line
            Next
        End If
        For Each sl As Slide In AgendaSlides()
            ' Dividers of lines removed from the agenda, demoted, or no longer wanting a slide are
            ' deleted here, before any position is computed.
            If sl.Tags(AgendaTag.AgendaItemContent) <> "" AndAlso Not wanted.ContainsKey(sl.Tags(AgendaTag.GUID.Value)) Then sl.Delete()
        Next
        Dim dividers As New Dictionary(Of String, Slide)
        ' The slide a new divider goes in front of: its item's slide, else its section's first (none for an empty section).
        Dim starts As New Dictionary(Of String, Integer)
        ' SlideIDs rather than indexes are stored, since every insertion below shifts indexes but
        ' not ids.
        For Each line In wanted.Values
            ' The slide an item was imported from wins; otherwise the first slide of the item's
            ' section is used.
            Dim own As Slide = If(line.SlideIdItemImportSource > 0, FindSlideById(line.SlideIdItemImportSource), SectionSlide(line.SectionID))
            If own IsNot Nothing AndAlso FindDivider(line.GUID) Is Nothing Then starts(line.GUID) = own.SlideID
        Next
        ' New dividers without slides of their own are placed one after another from just behind
        ' the cover, or from the insertion point when there is no cover.
        Dim nextIndex As Integer = If(cover IsNot Nothing, cover.SlideIndex + 1, InsertionIndex())
        For Each line In wanted.Values
            Dim sl As Slide = FindDivider(line.GUID)
            Dim hasSlides As Boolean = sl IsNot Nothing OrElse starts.ContainsKey(line.GUID)
            If sl Is Nothing Then
                ' The item's own slide is looked up again by id because earlier insertions may
                ' have moved it.
                Dim idx As Integer = If(starts.ContainsKey(line.GUID), FindSlideById(starts(line.GUID)).SlideIndex, nextIndex)
                ' Clamped to Count + 1 so an index past the end appends the divider as the last
                ' slide.
                sl = NewAgendaSlide(Math.Min(idx, Pres.Slides.Count + 1), DividerLayout(), m_pane.DividerStyleName)
                sl.Tags.Add(AgendaTag.GUID.Value, line.GUID)
            Else
                sl.CustomLayout = DividerLayout()
            End If
            ' Written on every run, new or existing divider, so the divider always holds the
            ' current line's JSON; Tags.Add replaces an existing value of the same name.
            sl.Tags.Add(AgendaTag.AgendaItemContent, "{" & line.JsonFormat & "}")
            dividers(line.GUID) = sl
            nextIndex = sl.SlideIndex + 1
            ' Removed before the walk below, so the divider's own slide, now right after it, does
            ' not stop the walk as a start of another new divider.
            starts.Remove(line.GUID)
            ' A divider already there, or a new one in front of its item's slide or section, is followed by its item's slides:
            ' a new divider after it goes after them, before the next agenda slide or new divider's slide, or at the end.
            Do While hasSlides AndAlso nextIndex <= Pres.Slides.Count AndAlso Pres.Slides(nextIndex).Tags(AgendaTag.AgendaContent) = "" AndAlso Pres.Slides(nextIndex).Tags(AgendaTag.AgendaItemContent) = "" AndAlso Not starts.ContainsValue(Pres.Slides(nextIndex).SlideID)
                nextIndex += 1
            Loop
        Next
        ' Only a cover created in this run is moved, to just before the first divider when one
        ' ended up in front of it; an existing cover is never moved.
        If cover IsNot Nothing AndAlso coverIdx < 1 AndAlso dividers.Count > 0 Then
            Dim first As Integer = dividers.Values.Min(Function(d) d.SlideIndex)
            If first < cover.SlideIndex Then cover.MoveTo(first)
        End If

        Select Case m_pane.CreateSections
            Case SectionAction.Add, SectionAction.Sync
                SyncSections(items, dividers)
            Case SectionAction.Delete
                ' Deleted from the last section down so the remaining indexes stay valid; False
                ' keeps the slides and removes only the sections.
                For i As Integer = Pres.SectionProperties.Count To 1 Step -1
                    Pres.SectionProperties.Delete(i, False)
                Next
        End Select

        ' Slide numbers, ids and sections are read after every slide is in place.
        For i As Integer = 0 To AgendaLines.Length - 1
            Dim line As AgendaLine = AgendaLines(i)
            If line Is Nothing OrElse line.IsNew Then Continue For
            Dim target As Slide = ItemSlide(line, dividers)
            ' 0 means the line points at no slide; slide numbers and indexes are read only now,
            ' after every insertion, move and deletion above.
            line.SlideNumber = If(target IsNot Nothing, target.SlideNumber, 0)
            line.SlideIndex = If(target IsNot Nothing, target.SlideIndex, 0)
            ' An item's own slide (its divider; with no dividers, its section's first) gives it its section.
            If target IsNot Nothing AndAlso (dividers.Count = 0 OrElse dividers.ContainsKey(line.GUID)) Then line.ApplySlidePropertiesToAgenda(target, Pres.SectionProperties, False)
            ' The pane gets the line's section id and its divider's SlideID, or 0 when the line
            ' has no divider.
            m_pane.UpdateSectionInfo(i, line.SectionID, If(dividers.ContainsKey(line.GUID), dividers(line.GUID).SlideID, 0))
        Next

        Dim content As String = m_pane.AgendaContentAllJson
        If cover IsNot Nothing Then
            ' An unknown or empty style name falls back to the first loaded style, for the cover
            ' and dividers alike.
            Dim style As Style = StyleDefinition.SetupStyleDefaults(ValidStyle(m_pane.CoverStyleName), items.Count, m_pane, True, True)
            BuildSlide(cover, style, items, Nothing, dividers)
            ' The cover carries the whole agenda JSON as well, which is the fallback
            ' ReadStoredItems uses when the presentation tag is missing.
            cover.Tags.Add(AgendaTag.AgendaContent, content)
        End If
        If dividers.Count > 0 Then
            Dim style As Style = StyleDefinition.SetupStyleDefaults(ValidStyle(m_pane.DividerStyleName), items.Count, m_pane, True, False)
            For Each line In wanted.Values
                BuildSlide(dividers(line.GUID), style, items, line, dividers)
            Next
        End If

        ' With no cover and no dividers the stored agenda is removed, so the next Initialise finds
        ' no agenda.
        If cover Is Nothing AndAlso dividers.Count = 0 Then
            Pres.Tags.Delete(AgendaTag.AgendaContent)
            Pres.Tags.Delete(AgendaTag.AgendaOptions)
        Else
            ' Stored last, after SyncSections has read the previous run's items from these tags.
            Pres.Tags.Add(AgendaTag.AgendaContent, content)
            Pres.Tags.Add(AgendaTag.AgendaOptions, m_pane.AgendaConfigJson)
        End If
        CommonBL.SaveLog("Agenda", LogType.Agenda, If(createMode, "Created", "Updated") & " agenda of " & items.Count & " items", False)
    End Sub

    Private Shared Function ValidStyle(name As String) As String
        ' Any name not among the loaded styles, including an empty one, gets the first style.
        If name <> "" AndAlso StyleDefinition.Styles.ContainsKey(name) Then Return name
        Return StyleDefinition.Styles.Keys.First
    End Function

    Private Shared Function InsertionIndex() As Integer
        Try
            Dim sr As SlideRange = AddinCore.Appl.ActiveWindow.Selection.SlideRange
            ' A new slide goes after the selected slide in the active window.
            If sr IsNot Nothing AndAlso sr.Count > 0 Then Return sr.SlideIndex + 1
        Catch ex As Exception
        End Try
        ' Without a readable slide selection (no window, or an error reading it) the slide goes in
        ' as slide 2, or as slide 1 in an empty presentation.
        Return Math.Min(2, Pres.Slides.Count + 1)
    End Function

    Private Shared Function FindSlideById(id As Integer) As Slide
        ' A linear scan that returns Nothing for an unknown id or 0, which callers test for.
        For i As Integer = 1 To Pres.Slides.Count
            If Pres.Slides(i).SlideID = id Then Return Pres.Slides(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The slide an agenda line points at: its divider, else the divider of the top-level line
    ''' it belongs to; with no dividers, the first slide of its section.
    ''' </summary>
    Private Function ItemSlide(line As AgendaLine, dividers As Dictionary(Of String, Slide)) As Slide
        ' A top-level line with a divider points at it; other lines point at the divider of the
        ' nearest top-level line above them.
        If dividers.ContainsKey(line.GUID) Then Return dividers(line.GUID)
        ' Without dividers every line points at its own section's first slide, or Nothing when the
        ' section is gone or empty.
        If dividers.Count = 0 Then Return SectionSlide(line.SectionID)
        Dim items As List(Of AgendaLine) = ItemLines()
        ' IndexOf gives -1 for a line not in ItemLines, so the loop does not run and the line
        ' points at nothing.
        For i As Integer = items.IndexOf(line) - 1 To 0 Step -1
            If items(i)._Deep = AgendaLine.Deep.Root Then
                Return If(dividers.ContainsKey(items(i).GUID), dividers(items(i).GUID), Nothing)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>The index of the section with the id, or 0.</summary>
    Private Shared Function FindSection(sectionID As String) As Integer
        ' Sections are 1-based, so 0 is free to mean "not found", and an empty id never matches.
        If sectionID = "" Then Return 0
        For i As Integer = 1 To Pres.SectionProperties.Count
            If Pres.SectionProperties.SectionID(i) = sectionID Then Return i
        Next
        Return 0
    End Function

    ''' <summary>The first slide of the section with the id, or Nothing.</summary>
    Private Shared Function SectionSlide(sectionID As String) As Slide
        Dim idx As Integer = FindSection(sectionID)
        ' An empty section has no first slide, so it gives Nothing rather than an invalid index.
        If idx = 0 OrElse Pres.SectionProperties.FirstSlide(idx) < 1 Then Return Nothing
        Return Pres.Slides(Pres.SectionProperties.FirstSlide(idx))
    End Function

    ''' <summary>
    ''' Add and Sync: each agenda item with a slide of its own (its divider; with no dividers, the slide it
    ''' came from, else its section's first) gets a section beginning there, named as the item, the
    ''' sections in the items' order. An item's section is found by its SectionID; Sync first removes
    ''' those of items no longer in the agenda.
    ''' </summary>
    Private Sub SyncSections(items As List(Of AgendaLine), dividers As Dictionary(Of String, Slide))
        Dim sp As SectionProperties = Pres.SectionProperties
        If m_pane.CreateSections = SectionAction.Sync Then
            ' The presentation tags still hold the previous run's agenda here, since
            ' CreateAgendaSlides writes the new one only after this sub returns.
            For Each item As JObject In ReadStoredItems()
                Dim id As String = CStr(item("SectionID"))
                Dim idx As Integer = FindSection(id)
                ' Only sections recorded for the previous agenda whose id no current item still
                ' uses are deleted, and only the sections, not their slides; the lambda's
                ' comparison ignores case under Option Compare Text.
                If idx > 0 AndAlso Not items.Any(Function(l) l.SectionID = id) Then sp.Delete(idx, False)
            Next
        End If
        Dim kept As New List(Of String)
        For Each line In items
            ' With dividers only items that have a divider get a section; otherwise the
            ' import-source slide is taken, falling back to the section's first slide when that id
            ' is 0 or unknown.
            Dim sl As Slide = If(dividers.Count > 0, If(dividers.ContainsKey(line.GUID), dividers(line.GUID), Nothing), If(FindSlideById(line.SlideIdItemImportSource), SectionSlide(line.SectionID)))
            If sl Is Nothing Then Continue For
            ' An id already used by an earlier item is not reused, so two items sharing a
            ' SectionID each end up with a section of their own.
            Dim idx As Integer = If(kept.Contains(line.SectionID), 0, FindSection(line.SectionID))
            ' A section that already begins at the item's slide is kept and only renamed to the
            ' item's text.
            If idx > 0 AndAlso sp.FirstSlide(idx) = sl.SlideIndex Then
                sp.Rename(idx, line.AgendaItem)
            Else
                idx = sp.AddBeforeSlide(sl.SlideIndex, line.AgendaItem)
                ' The item's own section right after its slide (a divider added in front of it): its slides join the new one.
                If FindSection(line.SectionID) = idx + 1 Then sp.Delete(idx + 1, False)
                ' The item now points at the section just added, so later runs find and rename it
                ' instead of adding another.
                line.SectionID = sp.SectionID(idx)
            End If
            Dim prev As Integer = If(kept.Count > 0, FindSection(kept.Last), 0)
            ' Each section is placed right after the previous item's: with the previous at 5 and
            ' this one at 2, moving it to 5 shifts the previous to 4, so they end up 4 and 5; one
            ' further down goes to prev + 1.
            If prev > 0 AndAlso idx <> prev + 1 Then sp.Move(idx, If(idx > prev, prev + 1, prev))
            kept.Add(line.SectionID)
        Next
    End Sub

    Private Function CoverLayout() As CustomLayout
        Return StyleDefinition.FindSlideDesign(m_pane.CoverSlideMasterName, m_pane.CoverCustomLayoutName)
    End Function

    Private Function DividerLayout() As CustomLayout
        Return StyleDefinition.FindSlideDesign(m_pane.DividerSlideMasterName, m_pane.DividerCustomLayoutName)
    End Function

    ''' <summary>
    ''' A new agenda slide at index idx, of the chosen layout: the style's template slide when the style has one, else
    ''' a slide of the layout.
    ''' </summary>
    Private Shared Function NewAgendaSlide(idx As Integer, layout As CustomLayout, styleName As String) As Slide
        ' The style's template slide is used when it has one; otherwise a blank slide of the
        ' layout is added.
        Dim template As GalleryShape = StyleDefinition.Styles(ValidStyle(styleName)).GalleryShape
        Dim sl As Slide
        If template Is Nothing Then
            sl = Pres.Slides.AddSlide(idx, layout)
        Else
            ' InsertFromFile inserts after the given index, so idx - 1 lands the copied template
            ' slide at idx.
            Pres.Slides.InsertFromFile(template.Filename, idx - 1, template.SlideNumber, template.SlideNumber)
            sl = Pres.Slides(idx)
            GalleryControl.RemoveGalleryTagFromSlide(sl)
            sl.CustomLayout = layout
        End If
        ' Marks the slide as generated by the agenda.
        sl.Tags.Add(AgendaTag.AutoGeneratedTag.Value, AgendaTag.AutoGeneratedValue)
        Return sl
    End Function

    ''' <summary>
    ''' Replaces the generated shapes of an agenda slide: the title and one row per agenda line
    ''' (index, item, slide number, time slot, presenter). On a divider the current line is
    ''' highlighted, or shown alone for single-item divider styles.
    ''' </summary>
    Private Sub BuildSlide(sl As Slide, style As Style, items As List(Of AgendaLine), current As AgendaLine, dividers As Dictionary(Of String, Slide))
        ' Walked backwards because each Delete shifts the later shapes down; generated shapes from
        ' an earlier build and empty non-title placeholders go, while the user's own shapes and
        ' the title stay.
        For i As Integer = sl.Shapes.Count To 1 Step -1
            Dim shp As Shape = sl.Shapes(i)
            If shp.Tags(AgendaTag.AutoGeneratedTag.Value) = AgendaTag.AutoGeneratedValue Then
                shp.Delete()
            ElseIf shp.Type = MsoShapeType.msoPlaceholder AndAlso Not (CBool(sl.Shapes.HasTitle) AndAlso shp.Name = sl.Shapes.Title.Name) Then
                If shp.HasTextFrame AndAlso shp.TextFrame.TextRange.Text = "" Then shp.Delete()
            End If
        Next

        ' Single-item divider styles show only the current line, with its text as the slide title.
        Dim singleItem As Boolean = current IsNot Nothing AndAlso style.DividerStyle = DividerType.SingleItem
        If CBool(sl.Shapes.HasTitle) Then
            Dim title As Shape = sl.Shapes.Title
            title.TextFrame.TextRange.Text = If(Not m_pane.ShowSlideTitle, "", If(singleItem, current.AgendaItem, m_pane.AgendaTitleText))
            title.Tags.Add(AgendaTag.SlideTitleShape, "1")
        End If

        ' On the cover every item gets a row; on a divider with CollapseRows, sub-lines appear
        ' only under the current item, so other items show their top line only.
        Dim rows As New List(Of AgendaLine)
        For Each line In items
            If singleItem Then
                If line Is current Then rows.Add(line)
            ElseIf current IsNot Nothing AndAlso m_pane.CollapseRows AndAlso line._Deep <> AgendaLine.Deep.Root Then
                If ParentOf(items, line) Is current Then rows.Add(line)
            Else
                rows.Add(line)
            End If
        Next
        ' Nothing to lay out, so the slide keeps only its title and the user's shapes.
        If rows.Count = 0 Then Exit Sub

        Dim ps As PageSetup = Pres.PageSetup
        Dim b As Margins.BL.MarginsNew = style.AgendaBounds
        Dim areaLeft As Single = b.Left + style.LeftMargin
        Dim areaTop As Single = b.Top
        Dim areaWidth As Single = ps.SlideWidth - b.Left - b.Right - style.LeftMargin
        Dim areaHeight As Single = ps.SlideHeight - b.Top - b.Bottom
        ' Never more columns than rows, and at least one: 10 rows in 2 columns give 5 rows per
        ' column.
        Dim cols As Integer = Math.Max(1, Math.Min(style.Columns, rows.Count))
        Dim rowsPerCol As Integer = CInt(Math.Ceiling(rows.Count / cols))
        Dim colWidth As Single = (areaWidth - (cols - 1) * style.ColumnGap) / cols
        ' Sizes given for a 540 pt high slide scale with the actual slide height, so a 1080 pt
        ' high slide doubles line height and spacing.
        Dim scale As Single = ps.SlideHeight / 540
        ' The pane's spacing overrides the style's when positive; either is scaled and quartered,
        ' with the style's minimum as a floor.
        Dim gap As Single = Math.Max(style.SpacingBetweenLinesMinimum, If(m_pane.SpacingBetweenLines > 0, m_pane.SpacingBetweenLines, style.SpacingBetweenLines) * scale / 4)
        ' Row height is the scaled line height, at least 1.8 times the font, but capped to fit:
        ' with a 400 pt area, 5 rows and a 6 pt gap the cap is 74, so line height 30 and font 18
        ' give 32.4.
        Dim rowHeight As Single = Math.Min(Math.Max(style.LineHeight * scale, style.FontSize * 1.8F), areaHeight / rowsPerCol - gap)
        ' When rows would be shorter than the font, the gaps are dropped from the calculation and
        ' the rows share the whole area.
        If rowHeight < style.FontSize Then rowHeight = areaHeight / rowsPerCol
        Dim usedHeight As Single = rowsPerCol * (rowHeight + gap) - gap
        ' Middle anchoring centres the block: 5 rows of 32.4 with 6 pt gaps use 186 pt, so a 400
        ' pt area moves down 107 pt.
        If style.SlideBoundsVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle Then areaTop += Math.Max(0, (areaHeight - usedHeight) / 2)

        For r As Integer = 0 To rows.Count - 1
            Dim line As AgendaLine = rows(r)
            ' Horizontal flow fills rows across the columns (row 3 of 2 columns goes to column 1,
            ' row 1); otherwise columns fill top to bottom (with 5 rows per column, row 3 goes to
            ' column 0, row 3).
            Dim col As Integer = If(style.HorizontalFlow, r Mod cols, r \ rowsPerCol)
            Dim row As Integer = If(style.HorizontalFlow, r \ cols, r Mod rowsPerCol)
            Dim x As Single = areaLeft + col * (colWidth + style.ColumnGap)
            Dim y As Single = areaTop + row * (rowHeight + gap)
            ' On the cover the top-level items take the primary colours and the items below them the secondary ones.
            Dim selected As Boolean = If(current Is Nothing, line._Deep = AgendaLine.Deep.Root, line Is current)
            ' rowNumber is 1-based and ends up in shape names and tags; firstRow is true for the
            ' top row of every column.
            BuildRow(sl, style, line, r + 1, selected, row = 0, x, y, colWidth, rowHeight, dividers)
        Next
    End Sub

    Private Shared Function ParentOf(items As List(Of AgendaLine), line As AgendaLine) As AgendaLine
        ' The nearest top-level line above it, or Nothing when none comes before it.
        For i As Integer = items.IndexOf(line) - 1 To 0 Step -1
            If items(i)._Deep = AgendaLine.Deep.Root Then Return items(i)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Pieces run left to right: slide number when SlideNumberFirst, time slot, index, item text,
    ''' presenter, then the slide number when it goes last.
    ''' </summary>
    Private Sub BuildRow(sl As Slide, style As Style, line As AgendaLine, rowNumber As Integer, selected As Boolean, firstRow As Boolean, x As Single, y As Single, w As Single, h As Single, dividers As Dictionary(Of String, Slide))
        Dim fontSize As Single = If(selected, style.FontSize, style.NonSelectedFontSize)
        Dim fontName As String = If(selected, style.FontName, style.NonSelectedFontName)
        Dim fontBold As MsoTriState = If(selected, style.FontBold, style.NonSelectedFontBold)
        Dim indexSize As Single = If(selected, style.SelectedIndexFontSize, style.NonSelectedIndexFontSize)
        Dim showIndex As Boolean = m_pane.ShowIndexNumbersField AndAlso line.ID <> ""
        Dim target As Slide = ItemSlide(line, dividers)
        ' The meeting layout (the lines' meeting fields) shows no slide numbers.
        Dim showNumber As Boolean = m_pane.SlideNumbersChecked AndAlso Not line.AgendaFieldsVisible AndAlso line.SlideNumberChecked AndAlso target IsNot Nothing
        Dim showTime As Boolean = line.AgendaFieldsVisible AndAlso m_pane.TimeSlotsChecked
        Dim showPresenter As Boolean = line.AgendaFieldsVisible AndAlso m_pane.PresentersChecked
        ' The index column is at least 2.5 times the index font size wide, so two or three
        ' characters fit.
        Dim indexW As Single = If(showIndex, Math.Max(style.AgendaIndexWidth, indexSize * 2.5F), 0)
        Dim numW As Single = If(showNumber, style.SlideNumberWidth, 0)
        Dim timeW As Single = If(showTime, style.TimeSlotWidth, 0)
        Dim presW As Single = If(showPresenter, style.PresenterWidth, 0)
        Dim fixedW As Single = indexW + numW + timeW + presW + style.GapToAgendaText
        ' Fixed columns may take at most half the row and are shrunk in proportion: 250 pt of them
        ' in a 400 pt row scale by 0.8; the gap to the text is counted but not shrunk.
        If fixedW > w / 2 Then
            Dim f As Single = w / 2 / fixedW
            indexW *= f : numW *= f : timeW *= f : presW *= f
        End If
        ' One font size of indent per level: a level 2 line in 18 pt is indented 36 pt, moving its
        ' index and text but not the time slot or slide number.
        Dim indent As Single = CInt(line._Deep) * fontSize
        Dim left As Single = x

        Dim fontColor As ColorDef = If(selected, style.FontColor, style.NonSelectedFontColor)
        Dim fillColor As ColorDef = If(selected, style.FillColor, style.NonSelectedFillColor)

        If showNumber AndAlso style.SlideNumberFirst Then
            AddSlideNumber(sl, style, line, rowNumber, target, selected, left, y, numW, h)
            left += numW
        End If
        If showTime Then
            AddText(sl, AgendaTag.TimeSlotShape, line, rowNumber, line.TimeSlot, left, y, timeW, h, fontSize, fontName, fontBold, fontColor, fillColor, PpParagraphAlignment.ppAlignLeft, style)
            left += timeW
        End If
        If showIndex Then
            AddText(sl, AgendaTag.IndexShape, line, rowNumber, line.ID, left + indent, y, indexW, h, indexSize, If(selected, style.SelectedIndexFontName, style.NonSelectedIndexFontName), If(selected, style.SelectedIndexFontBold, style.NonSelectedIndexFontBold), If(selected, style.SelectedIndexFontColor, style.NonSelectedIndexFontColor), If(selected, style.SelectedIndexFillColor, style.NonSelectedIndexFillColor), style.IndexAlignment, style)
        End If
        Dim textLeft As Single = left + indent + indexW + style.GapToAgendaText
        ' The item text takes what remains of the row after the right-hand presenter and slide
        ' number columns.
        Dim textW As Single = x + w - textLeft - presW - If(showNumber AndAlso Not style.SlideNumberFirst, numW, 0)
        Dim itemText As String = If(style.FontUpperCase = MsoTriState.msoTrue, line.AgendaItem.ToUpper, line.AgendaItem)
        ' The text box is never narrower than one font size, even when the fixed columns use up
        ' the row.
        AddText(sl, AgendaTag.AgendaShape, line, rowNumber, itemText, textLeft, y, Math.Max(textW, fontSize), h, fontSize, fontName, fontBold, fontColor, fillColor, PpParagraphAlignment.ppAlignLeft, style)
        Dim right As Single = textLeft + Math.Max(textW, fontSize)
        If showPresenter Then
            AddText(sl, AgendaTag.PresenterShape, line, rowNumber, line.Presenter, right, y, presW, h, fontSize, fontName, fontBold, fontColor, fillColor, PpParagraphAlignment.ppAlignLeft, style)
            right += presW
        End If
        If showNumber AndAlso Not style.SlideNumberFirst Then
            AddSlideNumber(sl, style, line, rowNumber, target, selected, right, y, numW, h)
        End If
        ' Lines between the items: below each, and above the first of a column.
        If style.LineBetweenItems Then
            ' A top line on each column's first row plus a bottom line under every row gives one
            ' rule between any two rows.
            If firstRow Then AddSeparatorLine(sl, style, AgendaTag.HoriLineTop, line, rowNumber, x, y, w)
            AddSeparatorLine(sl, style, AgendaTag.HoriLineBottom, line, rowNumber, x, y + h, w)
        End If
        If style.VerticalLine AndAlso selected Then
            ' A short vertical bar 4 pt left of the item text marks the selected rows.
            Dim vl As Shape = sl.Shapes.AddLine(textLeft - 4, y, textLeft - 4, y + h)
            If Not style.VerticalLineColor.IsEmpty Then vl.Line.ForeColor.SetColor(style.VerticalLineColor)
            TagShape(vl, AgendaTag.VerticalLineLeft, line, rowNumber)
        End If
    End Sub

    Private Shared Sub AddSlideNumber(sl As Slide, style As Style, line As AgendaLine, rowNumber As Integer, target As Slide, selected As Boolean, x As Single, y As Single, w As Single, h As Single)
        ' target is never Nothing here, since showNumber requires a target before either call.
        AddText(sl, AgendaTag.SlideNumberShape, line, rowNumber, FormatNumber(target.SlideNumber, style), x, y, w, h,
                If(selected, style.SelectedSlideNumberFontSize, style.NonSelectedSlideNumberFontSize), If(selected, style.SelectedSlideNumberFontName, style.NonSelectedSlideNumberFontName),
                If(selected, style.SelectedSlideNumberFontBold, style.NonSelectedSlideNumberFontBold), If(selected, style.SelectedSlideNumberFontColor, style.NonSelectedSlideNumberTextColor),
                If(selected, style.SelectedSlideNumberFillColor, style.NonSelectedSlideNumberFillColor), style.SlideNumberAlignment, style)
    End Sub

    Private Shared Sub AddSeparatorLine(sl As Slide, style As Style, kind As String, line As AgendaLine, rowNumber As Integer, x As Single, y As Single, w As Single)
        Dim ln As Shape = sl.Shapes.AddLine(x, y, x + w, y)
        ln.Line.Weight = style.SeparatorLineWeight
        If Not style.SeparatorLineColor.IsEmpty Then ln.Line.ForeColor.SetColor(style.SeparatorLineColor)
        TagShape(ln, kind, line, rowNumber)
    End Sub

    Private Shared Function FormatNumber(n As Integer, style As Style) As String
        ' Leading zeros pad to two digits only: 7 gives "07", 123 stays "123".
        Return If(style.SlideNumberLeadingZeros, n.ToString("00"), n.ToString)
    End Function

    Private Shared Sub TagShape(shp As Shape, kind As String, line As AgendaLine, rowNumber As Integer)
        ' The generated tag lets BuildSlide delete the shape on the next build; the kind tag holds
        ' the row number and the GUID tag ties the shape to its line for RefreshSlideNumbers.
        shp.Tags.Add(AgendaTag.AutoGeneratedTag.Value, AgendaTag.AutoGeneratedValue)
        shp.Tags.Add(kind, rowNumber.ToString)
        shp.Tags.Add(AgendaTag.GUID.Value, line.GUID)
        shp.Name = kind & " " & rowNumber
    End Sub

    Private Shared Function AddText(sl As Slide, kind As String, line As AgendaLine, rowNumber As Integer, text As String, x As Single, y As Single, w As Single, h As Single, fontSize As Single, fontName As String, fontBold As MsoTriState, fontColor As ColorDef, fillColor As ColorDef, align As PpParagraphAlignment, style As Style) As Shape
        ' Width and height are kept at least 1 pt, as a shape cannot be given a size of 0.
        Dim shp As Shape = sl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, x, y, Math.Max(w, 1), Math.Max(h, 1))
        With shp.TextFrame
            .WordWrap = MsoTriState.msoTrue
            ' AutoSize is off so the box keeps the row height of the layout instead of growing or
            ' shrinking with its text.
            .AutoSize = PpAutoSize.ppAutoSizeNone
            .VerticalAnchor = style.TextFrameVerticalAnchor
            .TextRange.Text = text
            .TextRange.ParagraphFormat.Alignment = align
            .TextRange.Font.Size = Math.Max(fontSize, 1)
            ' Only msoTrue gives bold; any other tri-state value gives plain text.
            .TextRange.Font.Bold = If(fontBold = MsoTriState.msoTrue, MsoTriState.msoTrue, MsoTriState.msoFalse)
            If fontName <> "" Then .TextRange.Font.Name = fontName
            If fontColor IsNot Nothing AndAlso Not fontColor.IsEmpty Then .TextRange.Font.Color.SetColor(fontColor)
        End With
        shp.Height = Math.Max(h, 1)
        ' An empty, missing or transparent fill leaves the box with no fill, so the slide
        ' background shows through.
        If fillColor Is Nothing OrElse fillColor.IsEmpty OrElse fillColor.IsTransparent Then
            shp.Fill.Visible = MsoTriState.msoFalse
        Else
            shp.Fill.Visible = MsoTriState.msoTrue
            shp.Fill.ForeColor.SetColor(fillColor)
        End If
        TagShape(shp, kind, line, rowNumber)
        Return shp
    End Function

    ''' <summary>
    ''' Refreshes the slide numbers shown on the agenda slides of the active presentation after
    ''' slides were moved, added or deleted.
    ''' </summary>
    Friend Shared Sub RefreshSlideNumbers()
        If AddinCore.Appl Is Nothing OrElse AddinCore.Appl.Presentations.Count = 0 Then Exit Sub
        ' Only a presentation with a stored agenda has numbers to refresh.
        If Pres.Tags(AgendaTag.AgendaContent) = "" Then Exit Sub
        Dim numbers As New Dictionary(Of String, Integer)
        Dim slides As List(Of Slide) = AgendaSlides()
        For Each sl As Slide In slides
            ' Maps each divider's GUID to its current slide number.
            If sl.Tags(AgendaTag.AgendaItemContent) <> "" Then numbers(sl.Tags(AgendaTag.GUID.Value)) = sl.SlideNumber
        Next
        For Each sl As Slide In slides
            For i As Integer = 1 To sl.Shapes.Count
                Dim shp As Shape = sl.Shapes(i)
                If shp.Tags(AgendaTag.SlideNumberShape) = "" Then Continue For
                Dim n As Integer
                ' Shapes whose GUID matches no divider (numbers pointing at section slides when
                ' there are no dividers) are left as they are.
                If numbers.TryGetValue(shp.Tags(AgendaTag.GUID.Value), n) Then
                    Dim old As String = shp.TextFrame.TextRange.Text
                    ' The padding is read back from the old text: "07" becomes "12" for slide 12
                    ' and "05" for slide 5, while "7" stays unpadded.
                    Dim txt As String = If(old.Length > 1 AndAlso old.StartsWith("0"), n.ToString("00"), n.ToString)
                    ' The text is written only when it changes.
                    If old <> txt Then shp.TextFrame.TextRange.Text = txt
                End If
            Next
        Next
    End Sub
#End Region

#Region "Agenda style templates"
    ''' <summary>
    ''' Ribbon: adds the selected slides to the agenda cover styles (the cover template file).
    ''' </summary>
    Public Shared Sub AddCoverTemplate()
        AddTemplate(CommonBL.agendaCoverPathPPTFile, "Cover")
    End Sub

    ''' <summary>
    ''' Ribbon: adds the selected slides to the agenda divider styles (the divider template file).
    ''' </summary>
    Public Shared Sub AddDividerTemplate()
        AddTemplate(CommonBL.agendaDividerPathPPTFile, "Divider")
    End Sub

    Private Shared Sub AddTemplate(templateFile As String, kind As String)
        If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
        Dim sr As SlideRange = Nothing
        Try
            ' Reading the selection throws when no slides are selected, which leaves sr Nothing
            ' and shows the message below.
            sr = AddinCore.Appl.ActiveWindow.Selection.SlideRange
        Catch ex As Exception
        End Try
        If sr Is Nothing OrElse sr.Count = 0 Then
            CommonBL.MyMsgBox("Select the slide to add to the Agenda " & kind & " styles.", MsgBoxStyle.Information, "", False, False)
            Exit Sub
        End If
        ' Indexes are collected first, while the selection still belongs to the active window.
        Dim indexes As New List(Of Integer)
        For i As Integer = 1 To sr.Count
            indexes.Add(sr(i).SlideIndex)
        Next
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath, System.Guid.NewGuid.ToString("N") & ".pptx")
        Dim png As String = IO.Path.ChangeExtension(tmp, ".png")
        Try
            ' InsertFromFile needs a file, so the active presentation is saved as a temporary copy
            ' to insert from.
            Pres.SaveCopyAs(tmp)
            Dim target As Presentation
            If IO.File.Exists(templateFile) Then
                ' Opened without a window (the last argument) so the template file is edited out
                ' of sight; a missing file is started as a new windowless presentation.
                target = AddinCore.Appl.Presentations.Open(templateFile, MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoFalse)
            Else
                IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(templateFile))
                target = AddinCore.Appl.Presentations.Add(MsoTriState.msoFalse)
            End If
            For Each idx In indexes
                ' Each selected slide is inserted after the current last slide, one at a time, so
                ' the copy is always the last slide.
                target.Slides.InsertFromFile(tmp, target.Slides.Count, idx, idx)
                ' Tagged as the style loader reads it: a whole slide, its name and its picture.
                Dim copy As Slide = target.Slides(target.Slides.Count)
                copy.Export(png, "PNG")
                copy.Tags.Add(TagConstants.GalleryType, GalleryControl.wholeSlideTxt)
                ' The style name counts the template's slides: the third slide becomes "Agenda
                ' Cover 3" before Encrypt.
                copy.Tags.Add(TagConstants.GalleryItemName, GalleryControl.cc.Encrypt("Agenda " & kind & " " & target.Slides.Count, False, 0))
                copy.Tags.Add(TagConstants.GalleryImage, GalleryControl.ConvertImageToBase64String(png))
            Next
            target.SaveAs(templateFile)
            target.Close()
            ' The styles are reloaded so the new template appears as a style.
            StyleDefinition.ResetStyles()
            CommonBL.SaveLog("Agenda", LogType.Agenda, "Added " & indexes.Count & " slide(s) to " & templateFile, False)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Agenda, ex.ToString, False)
            CommonBL.MyMsgBox("The slide could not be added to the Agenda " & kind & " styles.", MsgBoxStyle.Exclamation, "", False, False)
        Finally
            ' The temporary copy and picture are removed whether the template was saved or not.
            If IO.File.Exists(tmp) Then IO.File.Delete(tmp)
            If IO.File.Exists(png) Then IO.File.Delete(png)
        End Try
    End Sub
#End Region

End Class
End Namespace
