' Exposes the agenda editor's settings as properties that read from and write to its WinForms
' controls, and implements IAgenda so code holding the interface can get and set them; many of
' those implementations are Private and reachable only through IAgenda. Initialise loads stored
' configuration, fills flowPanel with AgendaLine rows plus one trailing row, and then records JSON
' snapshots that ChangesPending compares against. Setters that affect every row loop over
' flowPanel and then call UpdateHeadingLayout, which does nothing until Initialise sets
' initialised. When CoverSameAsDivider is checked, some color setters copy the value to the paired
' cover or divider picker. Option Compare Text makes = and <> on strings case-insensitive
' throughout this file.
Option Compare Text

Imports System.ComponentModel
Imports QuaveVan.Features.Colors.ColorExtensions

Namespace Features
Partial Public Class AgendaControl
    Inherits System.Windows.Forms.UserControl
    Implements IAgenda

    ''' <summary>
    ''' Reports unsaved work when any of three sources says so: the explicit flag, any row's own
    ''' ChangesPending, or a difference between the current config or content JSON and the snapshots
    ''' Initialise takes as its last step.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property ChangesPending As Boolean
        Get
            ' Both loops over flowPanel are cut short on the first True, so the JSON builds below
            ' run only when nothing cheaper has reported a change.
            If _pendingchanges Then Return True
            For i As Integer = 0 To flowPanel.Controls.Count - 1
                ' Assumes every control in flowPanel is an AgendaLine, because CType is used here
                ' instead of the TryCast used elsewhere in this file.
                If CType(flowPanel.Controls.Item(i), AgendaLine).ChangesPending Then Return True
            Next
            ' These string comparisons are ordinal, so an edit that only changes letter case in
            ' the config or content JSON still counts as a pending change.
            If Not String.Equals(If(originalConfig, ""), If(AgendaConfigJson, ""), StringComparison.Ordinal) Then Return True
            If Not String.Equals(If(originalContent, ""), If(AgendaContentAllJson, ""), StringComparison.Ordinal) Then
                Return True
            End If
            Return False
        End Get
        Set(value As Boolean)
            ' Only the explicit flag is stored, so setting False does not clear row flags or the
            ' JSON snapshots, and the getter can still return True afterwards.
            _pendingchanges = value
        End Set
    End Property

    Public Sub SelectItem(st As AgendaStyleThumbnail)
    End Sub

    Private Property CoverStyleName() As String Implements IAgenda.CoverStyleName
        Get
            Return CoverStyleControl.StyleName
        End Get
        Set(value As String)
            ' Under Option Compare Text this test ignores case, so a name that differs only in
            ' letter case leaves the current style untouched.
            If CoverStyleControl.StyleName <> value Then
                If StyleDefinition.Styles.ContainsKey(value) Then
                    CoverStyleControl.StyleName = value
                Else
                    ' An unknown style name falls back to the first key that FirstOrDefault yields
                    ' from StyleDefinition.Styles, not to the requested value.
                    CoverStyleControl.StyleName = StyleDefinition.Styles.FirstOrDefault.Key
                End If
            End If
            ' Records the requested name rather than the fallback, and only while no original is
            ' stored, so the first assignment becomes the baseline.
            If _origCoverStyleName = "" Then _origCoverStyleName = value
        End Set
    End Property

    Private Property CoverCustomLayoutName() As String Implements IAgenda.CoverCustomLayoutName
        Get
            Return CoverSlideLayout.SelectedCustomLayoutName
        End Get
        Set(value As String)
            CoverSlideLayout.SelectedCustomLayoutName = value
        End Set
    End Property

    Private Property CoverSlideMasterName() As String Implements IAgenda.CoverSlideMasterName
        Get
            Return CoverSlideLayout.SelectedSlideMasterDesignName
        End Get
        Set(value As String)
            CoverSlideLayout.SelectedSlideMasterDesignName = value
        End Set
    End Property

    Private Property DividerCustomLayoutName() As String Implements IAgenda.DividerCustomLayoutName
        Get
            Return DividerSlideLayout.SelectedCustomLayoutName
        End Get
        Set(value As String)
            DividerSlideLayout.SelectedCustomLayoutName = value
        End Set
    End Property

    Private Property DividerSlideMasterName() As String Implements IAgenda.DividerSlideMasterName
        Get
            Return DividerSlideLayout.SelectedSlideMasterDesignName
        End Get
        Set(value As String)
            DividerSlideLayout.SelectedSlideMasterDesignName = value
        End Set
    End Property

    Private Property DividerStyleName() As String Implements IAgenda.DividerStyleName
        Get
            Return DividerStyleControl.StyleName
        End Get
        Set(value As String)
            ' Unlike the cover style setter, the original is recorded before assignment and the
            ' name is passed through without checking StyleDefinition.Styles.
            If _origDividerStyleName = "" Then _origDividerStyleName = value
            DividerStyleControl.StyleName = value
        End Set
    End Property

    Private Property StyleGenerateAll() As Boolean Implements IAgenda.StyleGenerateAll
        Get
            Return False
        End Get
        Set(value As Boolean)

        End Set
    End Property

    Private Property PrimaryFontColorCover() As ColorDef Implements IAgenda.PrimaryFontColorCover
        Get
            Return ColorFontPrimaryCover.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFontPrimaryCover.ColorDef = value
        End Set
    End Property

    Private Property SecondaryFontColorCover() As ColorDef Implements IAgenda.SecondaryFontColorCover
        Get
            Return ColorFontSecondaryCover.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFontSecondaryCover.ColorDef = value
        End Set
    End Property

    Private Property SecondaryFillColorCover() As ColorDef Implements IAgenda.SecondaryFillColorCover
        Get
            Return ColorFillSecondaryCover.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFillSecondaryCover.ColorDef = value
        End Set
    End Property

    Private Property PrimaryFontColorDivider() As ColorDef Implements IAgenda.PrimaryFontColorDivider
        Get
            Return ColorFontPrimaryDivider.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFontPrimaryDivider.ColorDef = value
            ' With the cover linked to the divider, the divider's primary font color is also
            ' copied onto the cover picker.
            If CoverSameAsDivider Then
                ColorFontPrimaryCover.ColorDef = value
            End If
        End Set
    End Property

    Private Property SecondaryFontColorDivider() As ColorDef Implements IAgenda.SecondaryFontColorDivider
        Get
            Return ColorFontSecondaryDivider.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFontSecondaryDivider.ColorDef = value
        End Set
    End Property

    Private Property FontSize() As Single Implements IAgenda.FontSize
        Get
            ' An empty box or the autoFit text reads as 0, which the setter below turns back into
            ' autoFit, so 0 round-trips as auto-fit.
            If cbFontSize.Text <> "" AndAlso cbFontSize.Text <> autoFit Then
                ' Any other text is converted to a number by CommonBL.LocalNumberFormat.
                Return CommonBL.LocalNumberFormat(cbFontSize.Text)
            Else
                Return 0
            End If
        End Get
        Set(value As Single)
            ' Sizes below 6 switch to auto-fit: setting 5.5 shows autoFit and then reads back as
            ' 0, while setting 12 shows "12" and reads back as 12.
            If value < 6 Then
                cbFontSize.Text = autoFit
            Else
                cbFontSize.Text = value
            End If
        End Set
    End Property

    Private Property FontSizeAutofit() As Boolean Implements IAgenda.FontSizeAutofit
        Get
            ' The result comes only from the combo text, where empty, autoFit or "0" mean
            ' auto-fit, so the value the setter stores in _fontSizeAutoFit does not affect it.
            Return cbFontSize.Text = "" OrElse cbFontSize.Text = autoFit OrElse cbFontSize.Text = "0"
        End Get
        Set(value As Boolean)
            _fontSizeAutoFit = value
        End Set
    End Property

    Private Property SpacingBetweenLines() As Single Implements IAgenda.SpacingBetweenLines
        Get
            Return _SpacingBetweenLines
        End Get
        Set(value As Single)
            _SpacingBetweenLines = value
        End Set
    End Property


    Private Property PrimaryFillColorCover() As ColorDef Implements IAgenda.PrimaryFillColorCover
        Get
            Return ColorFillPrimaryCover.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFillPrimaryCover.ColorDef = value
            ' Primary fill is linked both ways: setting either the cover or the divider primary
            ' fill updates the other picker while CoverSameAsDivider is checked.
            If CoverSameAsDivider Then
                ColorFillPrimaryDivider.ColorDef = value
            End If
        End Set
    End Property

    Private Property PrimaryFillColorDivider() As ColorDef Implements IAgenda.PrimaryFillColorDivider
        Get
            Return ColorFillPrimaryDivider.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFillPrimaryDivider.ColorDef = value
            If CoverSameAsDivider Then
                ColorFillPrimaryCover.ColorDef = value
            End If
        End Set
    End Property

    Private Property SecondaryFillColorDivider() As ColorDef Implements IAgenda.SecondaryFillColorDivider
        Get
            Return ColorFillSecondaryDivider.ColorDef
        End Get
        Set(value As ColorDef)
            ColorFillSecondaryDivider.ColorDef = value
            ' The divider's secondary fill is copied to the cover only in this direction; the
            ' cover's secondary fill setter changes only its own picker.
            If CoverSameAsDivider Then
                ColorFillSecondaryCover.ColorDef = value
            End If
        End Set
    End Property

    Private Property CreateCoverSlide As Boolean Implements IAgenda.CreateCoverSlide
        Get
            Return chkCreateCover.Checked
        End Get
        Set(value As Boolean)
            chkCreateCover.Checked = value
        End Set
    End Property

    Private Property CreateDividerSlides As Boolean Implements IAgenda.CreateDividerSlides
        Get
            Return chkCreateDividerSlides.Checked
        End Get
        Set(value As Boolean)
            chkCreateDividerSlides.Checked = value
            ' SetLayout(True) runs after each change of this checkbox, and the CoverSameAsDivider
            ' setter below does the same.
            SetLayout(True)
        End Set
    End Property

    Private Property CoverSameAsDivider As Boolean Implements IAgenda.CoverSameAsDivider
        Get
            Return chkSameAsDividerSlide.Checked
        End Get
        Set(value As Boolean)
            chkSameAsDividerSlide.Checked = value
            SetLayout(True)
        End Set
    End Property

    Private Property DividerSlideStyleType As AgendaStyleThumbnail.StyleType Implements IAgenda.DividerSlideStyleType
        Get
            Return DividerStyleControl.StyleType
        End Get
        Set(value As AgendaStyleThumbnail.StyleType)
            DividerStyleControl.StyleType = value
        End Set
    End Property

    Private Property RefreshDividerSlides As Boolean Implements IAgenda.RefreshDividerSlides
        Get
            Return _RefreshDividerSlides
        End Get
        Set(value As Boolean)
            _RefreshDividerSlides = value
        End Set
    End Property

    Private Property RefreshCoverSlides As Boolean Implements IAgenda.RefreshCoverSlides
        Get
            Return _RefreshCoverSlides
        End Get
        Set(value As Boolean)
            _RefreshCoverSlides = value
        End Set
    End Property

    Friend Property ShowIndexNumbersField() As Boolean Implements IAgenda.ShowIndexNumbersField
        Get
            Return chkShowAgendaNumber.Checked
        End Get
        Set(value As Boolean)
            _ShowIndexNumbersField = value
            chkShowAgendaNumber.Checked = value
            For i As Integer = 0 To flowPanel.Controls.Count - 1
                Dim ag As AgendaLine = TryCast(flowPanel.Controls.Item(i), AgendaLine)
                ' The row marked isLastLine is skipped, so the trailing row never shows an index
                ' number.
                If ag IsNot Nothing AndAlso Not ag.isLastLine Then
                    ag.ShowIndexNumber = value
                End If
            Next
            ' Heading realignment runs only after Initialise has set initialised; during loading
            ' this call returns at once.
            UpdateHeadingLayout()
        End Set
    End Property

    Friend Property AgendaMeetingLayout() As Boolean
        Get
            Return _agendaLayout
        End Get
        Set(ByVal value As Boolean)
            ' Layout is suspended while the radio buttons and every row's field visibility change,
            ' and resumed before UpdateLayout(False) runs.
            Me.SuspendLayout()
            _agendaLayout = value
            ' Each radio button is set only if it is not already checked; True selects rbAgenda
            ' and False selects rbTOC.
            If value AndAlso Not rbAgenda.Checked Then
                rbAgenda.Checked = True
            ElseIf Not value AndAlso Not rbTOC.Checked Then
                rbTOC.Checked = True
            End If
            For i As Integer = 0 To flowPanel.Controls.Count - 1
                Dim ag As AgendaLine = TryCast(flowPanel.Controls.Item(i), AgendaLine)
                If ag IsNot Nothing Then
                    ag.AgendaFieldsVisible = value
                End If
            Next
            UpdateHeadingLayout()
            SetControlSize()
            Me.ResumeLayout()
            UpdateLayout(False)
        End Set
    End Property

    Public Sub Initialise(agenda As Agenda) Implements IAgenda.Initialise
        ' A Nothing argument is replaced by a new Agenda bound to this control, so m_agenda is set
        ' from here on.
        m_agenda = If(agenda, New Agenda(Me))
        ' Clearing initialised makes UpdateHeadingLayout return at once while controls are
        ' rebuilt; it is set again just before SetLayout(True).
        initialised = False
        Dim c As Boolean = LoadAgendaConfigFromPresentation()
        previewList.Clear()
        LoadStyles()
        ' When no configuration could be read from the presentation, the default styles and
        ' divider styles are loaded instead.
        If Not c Then
            LoadStyleDefaults(False)
            LoadDividerStyles(False)
        End If
        SetSectionsLabelSync()
        flowPanel.Controls.Clear()
        Dim agLine As AgendaLine

        ' An agenda without lines gets three placeholder rows, and the panel's controls are then
        ' copied into an array so AgendaLines refers to the same row objects.
        If m_agenda Is Nothing OrElse m_agenda.AgendaLines.Count = 0 Then
            createMode = True
            lastLine = Nothing
            AddNewLine(New AgendaLine(Me) With {.AgendaItem = "Agenda item A"}, False, -1, False)
            AddNewLine(New AgendaLine(Me) With {.AgendaItem = "Agenda item B"}, False, -1, False)
            AddNewLine(New AgendaLine(Me) With {.AgendaItem = "Agenda item C"}, False, -1, False)
            Dim ct(flowPanel.Controls.Count - 1) As Control
            flowPanel.Controls.CopyTo(ct, 0)
            m_agenda.AgendaLines = Array.ConvertAll(ct, Function(s As Control) CType(s, AgendaLine))
        End If
        AutoIndex()
        Dim al = m_agenda.AgendaLines
        Dim cs As Boolean = True
        For i As Integer = 0 To al.Length - 1
            agLine = al(i)
            If agLine IsNot Nothing Then

                agLine.SetParent(Me, True)
                agLine.AgendaFieldsVisible = Me.AgendaMeetingLayout
                agLine.TimeslotEnabled = Me.TimeSlotsChecked
                agLine.PresenterEnabled = Me.PresentersChecked
                agLine.ShowIndexNumber = Me.ShowIndexNumbersField
                ' The header slide-number box starts checked only if every non-Nothing row has its
                ' slide number checked; one unchecked row clears it.
                If Not agLine.SlideNumberChecked Then cs = False
                agLine.UpdateWidth()
                flowPanel.Controls.Add(agLine)
            End If
        Next
        chkShowSlideNumbers.Checked = cs

        lastLine = al.Last
        ' A trailing row is added after the real lines; AgendaContentAllJson skips the final
        ' control when building JSON.
        AddNewLine(Nothing, False, -1, True)
        SetControlSize()
        AutoIndex()

        Navigate(EditPage)
        ' initialised is set before SetLayout(True) so that layout refreshes triggered from there
        ' are not skipped.
        initialised = True
        SetLayout(True)

        ' The snapshots are taken only after all rows, styles and layout are in place, so a
        ' freshly loaded agenda reports no pending changes.
        ChangesPending = False
        originalConfig = AgendaConfigJson
        originalContent = AgendaContentAllJson
    End Sub

    Private Sub SetSectionsLabelSync()
        ' The label reads "Keep Sections" when CreateSections is Add or Sync and "Create Sections"
        ' for any other action.
        cbCreateSections.Text = If(CreateSections = Agenda.SectionAction.Add Or CreateSections = Agenda.SectionAction.Sync, "Keep Sections", "Create Sections")
    End Sub

    Private Sub UpdateHeadingLayout()
        If Not initialised Then Exit Sub
        UpdateAgendaLineLayout()
        ' Header labels are aligned to the first row's child controls, so that row sets the column
        ' positions for every heading.
        If flowPanel.Controls.Count > 0 Then
            Dim agl As AgendaLine = TryCast(flowPanel.Controls.Item(0), AgendaLine)
            lblTextInput.Left = agl.txtInput.Left
            ' Each label is centred over its column: offsets 100 and 20, a field at 10 with width
            ' 60 and a label width of 40 give 100+20+10+(60-40)/2 = 140.
            lblPresenter.Left = agl.OptionalFieldsPanel.Left + agl.AgendaFieldsPanel.Left + agl.txtPresenter.Left + (agl.txtPresenter.Width - lblPresenter.Width) / 2
            lblDuration.Left = agl.OptionalFieldsPanel.Left + agl.AgendaFieldsPanel.Left + agl.TimeslotDuration.Left + (agl.TimeslotDuration.Width - lblDuration.Width) / 2
            lblTimeslot.Left = agl.OptionalFieldsPanel.Left + agl.AgendaFieldsPanel.Left + agl.txtTimeslot.Left + (agl.txtTimeslot.Width - lblTimeslot.Width) / 2
            lblSlideNumbers.Left = agl.OptionalFieldsPanel.Left + agl.TOCFieldsPanel.Left + agl.chkSlideNumber.Left + (agl.chkSlideNumber.Width - lblSlideNumbers.Width) / 2
            lblCreateDivider.Left = agl.EndPanel.Left + agl.chkShowDivider.Left + (agl.chkShowDivider.Width - lblCreateDivider.Width) / 2
        End If
        lblPresenter.Visible = AgendaMeetingLayout
        lblTimeslot.Visible = AgendaMeetingLayout
        lblDuration.Visible = AgendaMeetingLayout
        lblSlideNumbers.Visible = Not AgendaMeetingLayout AndAlso chkShowSlideNumbers.Enabled
        ' The create-divider header is hidden in both layouts, whatever the first row's position.
        lblCreateDivider.Visible = False

        chkShowPresenter.Visible = AgendaMeetingLayout
        chkShowTimeslot.Visible = AgendaMeetingLayout
        chkShowSlideNumbers.Visible = Not AgendaMeetingLayout
        TimeslotOptions.Visible = AgendaMeetingLayout
        ' The timeslot options are enabled only while the timeslot checkbox is checked, and this
        ' is refreshed every time headings are laid out.
        TimeslotOptions.Enabled = chkShowTimeslot.Checked
    End Sub


    Friend Property PresentersChecked() As Boolean Implements IAgenda.PresentersChecked
        Get
            Return chkShowPresenter.Checked
        End Get
        Set(value As Boolean)
            chkShowPresenter.Checked = value
            For i As Integer = 0 To flowPanel.Controls.Count - 1
                Dim ag As AgendaLine = TryCast(flowPanel.Controls.Item(i), AgendaLine)
                If ag IsNot Nothing Then
                    ag.PresenterEnabled = value
                End If
            Next
            ' After every row's presenter field is toggled, SyncChanges(False) runs before the
            ' headings are realigned; TimeSlotsChecked follows the same order.
            SyncChanges(False)
            UpdateHeadingLayout()
        End Set
    End Property

    Friend Property TimeSlotsChecked() As Boolean Implements IAgenda.TimeSlotsChecked
        Get
            Return chkShowTimeslot.Checked
        End Get
        Set(value As Boolean)
            chkShowTimeslot.Checked = value
            For i As Integer = 0 To flowPanel.Controls.Count - 1
                Dim ag As AgendaLine = TryCast(flowPanel.Controls.Item(i), AgendaLine)
                If ag IsNot Nothing Then
                    ag.TimeslotEnabled = value
                End If
            Next
            SyncChanges(False)
            UpdateHeadingLayout()
        End Set
    End Property

    ''' <summary>
    ''' Unlike TimeSlotsChecked, this sets only the checkbox and leaves rows, SyncChanges and
    ''' headings untouched.
    ''' </summary>
    Friend Property TimeSlotChecked() As Boolean
        Get
            Return chkShowTimeslot.Checked
        End Get
        Set(value As Boolean)
            chkShowTimeslot.Checked = value
        End Set
    End Property

    Friend Property ShowSlideNumbersField() As Boolean
        Get
            Return chkShowSlideNumbers.Checked
        End Get
        Set(value As Boolean)
            chkShowSlideNumbers.Checked = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property SlideNumbersChecked() As Boolean Implements IAgenda.SlideNumbersChecked
        Get
            Return chkShowSlideNumbers.Checked
        End Get
    End Property

    Private Sub SyncSlideNumbers(directionUp As Boolean, value As Boolean)
        ' Pushing down sets the header checkbox and every row's slide-number box, clears
        ' SyncSlideNumberCheckToLines and sets allowLineItemSyncBack.
        If directionUp = False Then 'flyout to ribbon
            chkShowSlideNumbers.Checked = value
            SyncSlideNumberCheckToLines = Nothing
            For i As Integer = 0 To Me.flowPanel.Controls.Count - 1
                Dim ag As AgendaLine = TryCast(flowPanel.Controls.Item(i), AgendaLine)
                If ag IsNot Nothing Then
                    ag.SlideNumberChecked = value
                End If
            Next
            allowLineItemSyncBack = True
        Else 'ribbon to flyout
            ' In this branch directionUp is True, so both paths assign the value to the header
            ' checkbox and no row is touched.
            If SyncSlideNumberCheckToLines <> True Then
                chkShowSlideNumbers.Checked = value
            Else
                If directionUp Then chkShowSlideNumbers.Checked = value
            End If
        End If
    End Sub

    Private Property LinkCover As Boolean Implements IAgenda.LinkCover
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property


    Private Property ShowSlideTitle As Boolean Implements IAgenda.ShowSlideTitle
        Get
            Return chkShowSlideTitle.Checked
        End Get
        Set(value As Boolean)
            chkShowSlideTitle.Checked = value
            txtTitle.Enabled = value
        End Set
    End Property

    Private Property AgendaTitleText As String Implements IAgenda.AgendaTitleText
        Get
            Return txtTitle.Text
        End Get
        Set(value As String)
            txtTitle.Text = value
        End Set
    End Property

    Private Property AgendaTitleUseAgendaItems As Boolean Implements IAgenda.AgendaTitleUseAgendaItems
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Level1() As LevelFormat Implements IAgenda.Level1
        Get
            ' A SelectedIndex of 0 or -1 (no selection) gives Numeric; any other index is cast to
            ' LevelFormat, so combo item order must follow the enum order. Level2 and Level3 work
            ' the same way.
            If cbLevel1.SelectedIndex <= 0 Then
                Return LevelFormat.Numeric
            Else
                Return cbLevel1.SelectedIndex
            End If
        End Get
        Set(value As LevelFormat)
            ' The setter stores the enum value directly as the combo index, the reverse of the
            ' getter's cast.
            cbLevel1.SelectedIndex = value
        End Set
    End Property

    Friend Property Level2() As LevelFormat
        Get
            If cbLevel2.SelectedIndex <= 0 Then
                Return LevelFormat.Numeric
            Else
                Return cbLevel2.SelectedIndex
            End If
        End Get
        Set(value As LevelFormat)
            cbLevel2.SelectedIndex = value
        End Set
    End Property

    Friend Property Level3() As LevelFormat
        Get
            If cbLevel3.SelectedIndex <= 0 Then
                Return LevelFormat.Numeric
            Else
                Return cbLevel3.SelectedIndex
            End If
        End Get
        Set(value As LevelFormat)
            cbLevel3.SelectedIndex = value
        End Set
    End Property

    Friend Property StartTime() As String
        Get
            ' Hour and minute are not zero-padded, so 9:05 reads as "9:5"; the setter parses that
            ' back to 9:05.
            Return $"{dtpStartTime.Value.Hour}:{dtpStartTime.Value.Minute}"
        End Get
        Set(ByVal value As String)
            ' The text is split on ":" and each part converted with CInt; only the time part of
            ' the DateTime is used.
            Dim vals() As String = value.Split(New [Char]() {":"c})
            Try
                dtpStartTime.Value = New DateTime(2020, 1, 1, CInt(vals(0)), CInt(vals(1)), 0)
            Catch ex As Exception
                dtpStartTime.Value = New DateTime(2020, 1, 1, 9, 0, 0)
            End Try
        End Set
    End Property

    Friend Property TimeFormat() As String
        Get
            ' Under Option Compare Text the test on "12 hour" ignores case, and any other text
            ' reads as "H:mm".
            If cbTimeFormat.Text = "12 hour" Then Return "h:mm" Else Return "H:mm"
        End Get
        Set(ByVal value As String)
            ' The third argument False makes this comparison case-sensitive, so "H:mm" and every
            ' other value select index 1; round-tripping needs index 0 to be the "12 hour" item.
            If String.Compare(value, "h:mm", False) = 0 Then
                cbTimeFormat.SelectedIndex = 0
            Else
                cbTimeFormat.SelectedIndex = 1
            End If
            SyncChanges(False)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property CollapseRows As Boolean Implements IAgenda.CollapseRows
        Get
            Return cbCollapseRows.Checked
        End Get
        Set(value As Boolean)
            cbCollapseRows.Checked = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property AgendaContentAllJson() As String Implements IAgenda.AgendaContentAllJson
        Get
            Dim ct(flowPanel.Controls.Count - 1) As AgendaLine
            flowPanel.Controls.CopyTo(ct, 0)
            Dim r As New List(Of String)
            ' The loop stops before the final control, the trailing row appended in Initialise, so
            ' one control alone gives "[]".
            If flowPanel.Controls.Count > 1 Then
                For i As Integer = 0 To flowPanel.Controls.Count - 1 - 1
                    Dim page As AgendaLine = TryCast(flowPanel.Controls.Item(i), AgendaLine)
                    If page IsNot Nothing Then r.Add(page.JsonFormat)
                Next
            End If
            If r.Count > 0 Then
                ' Empty row strings are dropped and the rest joined inside one array: rows giving
                ' "a":1 and "b":2 produce [{"a":1} , {"b":2}], while rows that are all empty
                ' produce "[{}]".
                Return "[{" & String.Join("} , {", r.Where(Function(s As String) Not String.IsNullOrEmpty(s)).ToArray()) & "}]"
            Else
                Return "[]"
            End If
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property CreateSections As Agenda.SectionAction Implements IAgenda.CreateSections
        Get
            ' The meaning of the checkbox depends on originalCreateSections: with it set, checked
            ' gives Sync and unchecked gives Delete; without it, checked gives Add and unchecked
            ' gives Ignore.
            If originalCreateSections Then
                Return If(cbCreateSections.Checked, Agenda.SectionAction.Sync, Agenda.SectionAction.Delete)
            Else
                Return If(cbCreateSections.Checked, Agenda.SectionAction.Add, Agenda.SectionAction.Ignore)
            End If
        End Get
        Set(value As Agenda.SectionAction)
            _createSections = value
            ' Add and Sync check the box and other actions clear it; the getter reads the box and
            ' not _createSections, so setting Delete reads back as Ignore when
            ' originalCreateSections is False.
            cbCreateSections.Checked = (value = Agenda.SectionAction.Add Or value = Agenda.SectionAction.Sync)
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property StartNumbering() As Integer Implements IAgenda.StartNumbering
        Get
            ' NumericUpDown.Value is a Decimal, so it is converted implicitly to Integer on the
            ' way out.
            Return nudStartLevel1.Value
        End Get
        Set(ByVal value As Integer)
            ' NumericUpDown throws ArgumentOutOfRangeException for a value outside its Minimum and
            ' Maximum.
            nudStartLevel1.Value = value
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Separator() As String Implements IAgenda.Separator
        Get
            Return cbSeparator.Text
        End Get
        Set(ByVal value As String)
            cbSeparator.Text = value
        End Set
    End Property
End Class
End Namespace
