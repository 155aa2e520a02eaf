' A Windows Forms control for one row of an agenda or table-of-contents list, owned by a host pane
' reached through the IAgenda interface. The row holds the item text, an indent depth, optional
' presenter, start time and duration, and slide and section identifiers. It switches between an
' agenda layout and a TOC layout. SetStatus drives its look for the Inactive, Hovering and Editing
' states, and a Selected flag paints over that look. Keyboard navigation, clicks, reordering and
' drag-and-drop are passed to the pane, which coordinates the rows. SetParent has to bind the pane
' before any handler that uses _pane runs. Option Compare Text makes string comparisons here
' case-insensitive.
Option Compare Text
Imports System.ComponentModel
Imports Newtonsoft.Json
Imports NetOffice.PowerPointApi
Namespace Features
Public Partial Class AgendaLine
    Public Const newItemText As String = "Click to add a new item"
    ''' <summary>
    ''' Last duration value accepted by TimeslotDuration_ValueChanged, which compares each new
    ''' picker value against it to find the step direction or to revert. SetParent seeds it.
    ''' </summary>
    Private mPrevDate As Date
    ''' <summary>
    ''' Re-entrancy guard, because TimeslotDuration_ValueChanged assigns TimeslotDuration.Value
    ''' itself, and that raises ValueChanged again.
    ''' </summary>
    Private mBusy As Boolean
    ''' <summary>
    ''' Drop-indicator thickness used by ShowDropLine. With the unselected height at 0, the test
    ''' "unselectedLineHeight &gt; 0" keeps the non-target separator hidden.
    ''' </summary>
    Private selectedLineHeight As Integer = 2
    Private unselectedLineHeight As Integer = 0
    ''' <summary>
    ''' New Int32(2) gives upper bound 2, so this array has three elements, indices 0 to 2.
    ''' </summary>
    Public indexList As Int32() = New Int32(2) {}
    ''' <summary>
    ''' Marks the trailing entry row. Many handlers branch on it: no drop target, no row grabber
    ''' while empty, an italic empty look, and finishing an edit with text asks the pane to add a
    ''' new line.
    ''' </summary>
    Public isLastLine As Boolean


    '-------------------------------------------------------------------------
    '                enum declaration
    '-------------------------------------------------------------------------
    Enum Status
        ''' <summary>
        ''' Set only through SetStatus. Hovering gives a white background and the row grabber.
        ''' Editing the last line clears its italic look and triggers pane renumbering.
        ''' </summary>
        Inactive
        Hovering
        Editing
    End Enum

    ''' <summary>
    ''' Hierarchy level.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Enum Deep
        ''' <summary>
        ''' The numeric values 0 to 3 feed UpdateIndent's 20-pixel step. IncreaseIndent stops at
        ''' Deep2, so here only SetItemtextAndIndent can reach Deep3, from three leading tabs.
        ''' </summary>
        Root
        Deep1
        Deep2
        Deep3
    End Enum
    '-------------------------------------------------------------------------
    '                variable and property declarations
    '-------------------------------------------------------------------------
    Private _status As AgendaLine.Status
    ''' <summary>
    ''' Written directly by the indent methods, which then call UpdateIndent themselves. The _Deep
    ''' setter does both in one step.
    ''' </summary>
    Private _deepField As AgendaLine.Deep
    Dim gap As Integer = 3
    Private Const WM_PASTE As Integer = &H302

    ''' <summary>
    ''' Passes every key to the base implementation unchanged.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' Set by the pane. ShowDropLine uses it so that only the first row can offer a drop above
    ''' itself.
    ''' </summary>
    Public Property IsFirst As Boolean

    ''' <summary>
    ''' Set by the text, checkbox and duration handlers. Nothing in this class clears it.
    ''' </summary>
    Public Property ChangesPending As Boolean

    ''' <summary>
    ''' Get and set the level of depth for the indentation
    ''' </summary>
    ''' <returns></returns>
    Public Property _Deep As AgendaLine.Deep
        Get
            Return _deepField
        End Get
        Set(value As AgendaLine.Deep)
            ' Assigning the depth re-runs UpdateIndent, so the index label and title box widths
            ' follow at once.
            _deepField = value
            UpdateIndent()
        End Set
    End Property

    Private _selected As Boolean = False
    Public Property Selected() As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            _selected = value
        End Set
    End Property

    Public Property AgendaItem() As String
        Get
            ' Backed by the title text box itself, with no separate field, so reads always reflect
            ' what the user has typed.
            Return txtInput.Text
        End Get
        Set(ByVal str As String)
            txtInput.Text = str
        End Set
    End Property
    Public ReadOnly Property IsNew() As Boolean
        Get
            ' True when the title box is empty. In a Visual Basic string comparison Nothing also
            ' equals "".
            Return AgendaItem = ""
        End Get
    End Property

    Dim strIndex As String
    Public Property ID() As String
        Get
            Return strIndex
        End Get
        Set(str As String)
            ' The ID is stored either way, but the label shows it only while labelIndex is
            ' enabled. Otherwise the label is blanked.
            strIndex = str
            If labelIndex.Enabled Then
                labelIndex.Text = strIndex
            Else
                labelIndex.Text = ""
            End If
        End Set
    End Property

    Public Property GenerateSlide() As Boolean
        Get
            ' Mirrors the divider checkbox, which decides whether a slide is generated for this
            ' item.
            Return chkShowDivider.Checked
        End Get
        Set(b As Boolean)
            chkShowDivider.Checked = b
        End Set
    End Property

    ''' <summary>
    ''' True if the slide number label is enabled, false otherwise
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Public Property ShowIndexNumber() As Boolean
        Get
            ' The getter reports labelIndex.Enabled, while the setter goes through IndexTextShow,
            ' which changes only the label's colour or text.
            Return labelIndex.Enabled
        End Get
        Set(b As Boolean)
            IndexTextShow = b
        End Set
    End Property

    Public Property SlideNumberChecked() As Boolean
        Get
            Return chkSlideNumber.Checked
        End Get
        Set(b As Boolean)
            chkSlideNumber.Checked = b
            ' The pane is synced only while the checkbox has focus, that is, for a change the user
            ' made. Programmatic loads while another control has focus do not push a sync.
            If Not _pane Is Nothing Then
                If chkSlideNumber.Focused Then
                    _pane.SyncChanges(True)
                End If
            End If
        End Set
    End Property

    Public Property TimeslotEnabled() As Boolean
        Get
            ' SetStatus overwrites this from the pane's TimeSlotsChecked each time it runs.
            Return TimeslotDuration.Enabled
        End Get
        Set(b As Boolean)
            TimeslotDuration.Enabled = b
        End Set
    End Property

    Dim strPresenter As String
    Public Property Presenter() As String
        Get
            Return txtPresenter.Text
        End Get
        Set(str As String)
            ' The value is kept in strPresenter as well, but the getter always reads the text box.
            strPresenter = str
            txtPresenter.Text = str
        End Set
    End Property
    Public Property PresenterEnabled() As Boolean
        Get
            Return txtPresenter.Enabled
        End Get
        Set(b As Boolean)
            txtPresenter.Enabled = b
        End Set
    End Property

    Dim _agendaFieldsVisible As Boolean = False
    ''' <summary>
    ''' True for an agenda line, false for a TOC line
    ''' </summary>
    Public Property AgendaFieldsVisible As Boolean
        Get
            Return _agendaFieldsVisible
        End Get
        Set(value As Boolean)
            ' Layout is suspended so both panels switch in one pass. The time slot text is
            ' refreshed only when agenda fields appear. UpdateWidth runs last because GetLineWidth
            ' depends on this flag.
            Me.SuspendLayout()
            OptionalFieldsPanel.SuspendLayout()
            _agendaFieldsVisible = value

            AgendaFieldsPanel.Visible = value
            TOCFieldsPanel.Visible = Not value
            If value Then
                UpdateTimeSlot()
            End If
            OptionalFieldsPanel.ResumeLayout()
            Me.ResumeLayout(False)
            UpdateWidth()
        End Set
    End Property
    Private Function GetLineWidth() As Integer
        ' Agenda rows give the title 290 base pixels and TOC rows 520, both scaled. With
        ' scalefactor 1, a Root-level title box is 290 or 520 wide.
        Return If(AgendaFieldsVisible, 290 * AgendaControl.scalefactor, 520 * AgendaControl.scalefactor)
    End Function

    Dim strTimeslot As String
    Public Property TimeSlot() As String
        Get
            Return txtTimeslot.Text
        End Get
        Set(str As String)
            strTimeslot = str
            txtTimeslot.Text = str
        End Set
    End Property

    Dim _startTime As Date
    ''' <summary>
    ''' Hide the format of specified start time
    ''' </summary>
    <JsonProperty("StartTime"), JsonConverter(GetType(CustomTimeConverter))>
    Public Property StartTime() As DateTime
        Get
            Return _startTime
        End Get
        Set(val As DateTime)
            _startTime = val
            UpdateTimeSlot()
        End Set
    End Property

    Public ReadOnly Property EndTime() As DateTime
        Get
            ' Derived from StartTime and Duration, not stored. Example: start 9:00 with Duration
            ' 45 gives 9:45.
            Return StartTime.AddMinutes(Duration)
        End Get
    End Property

    ''' <summary>
    ''' Format used for both ends of the slot text. Changing it reformats the text at once.
    ''' </summary>
    Private _timeFormat As String = "h:mm"
    Public Property TimeFormat() As String
        Get
            Return _timeFormat
        End Get
        Set(val As String)
            _timeFormat = val
            UpdateTimeSlot()
        End Set
    End Property
    Public Property Duration() As Integer
        Get
            ' The picker's time of day is the duration, and its date part is ignored. Example: a
            ' picker showing 01:25 gives 25 + 60 = 85 minutes.
            Return TimeslotDuration.Value.Minute + (TimeslotDuration.Value.Hour * 60)
        End Get
        Set(val As Integer)
            ' Resets to MinDate first so old values do not accumulate, then adds minutes and
            ' hours. Example: 85 adds 25 minutes, then 85 \ 60 = 1 hour. When a pane is bound,
            ' each of these three assignments passes through TimeslotDuration_ValueChanged and its
            ' 5-minute snapping.
            TimeslotDuration.Value = TimeslotDuration.MinDate
            TimeslotDuration.Value = TimeslotDuration.Value.AddMinutes(val Mod 60)
            TimeslotDuration.Value = TimeslotDuration.Value.AddHours(val \ 60)
        End Set
    End Property

    Dim _GUID As String
    Public Property GUID() As String
        Get
            Return Me._GUID
        End Get
        Set(str As String)
            Me._GUID = str
        End Set
    End Property

    Dim _SectionID As String
    Public Property SectionID() As String
        Get
            Return _SectionID
        End Get
        Set(str As String)
            _SectionID = str
        End Set
    End Property

    Dim _SlideID As Integer
    ''' <summary>
    ''' SlideID, SlideNumber and SlideIndex are filled together by ApplySlidePropertiesToAgenda. The
    ''' IDs are plain stored values with no side effects.
    ''' </summary>
    Public Property SlideID() As Integer
        Get
            Return _SlideID
        End Get
        Set(ByVal n As Integer)
            _SlideID = n
        End Set
    End Property


    Dim _SlideNumber As Integer
    Public Property SlideNumber() As Integer
        Get
            Return _SlideNumber
        End Get
        Set(ByVal n As Integer)
            _SlideNumber = n
        End Set
    End Property

    Dim _SlideIndex As Integer
    Public Property SlideIndex() As Integer
        Get
            Return _SlideIndex
        End Get
        Set(ByVal n As Integer)
            _SlideIndex = n
        End Set
    End Property

    Dim _SlideIdItemImportSource As Integer
    Public Property SlideIdItemImportSource() As Integer
        Get
            Return _SlideIdItemImportSource
        End Get
        Set(ByVal n As Integer)
            _SlideIdItemImportSource = n
        End Set
    End Property

    ''' <summary>
    ''' The drag/drop handle/row grabber
    ''' </summary>
    Private Property RowGrabber() As Boolean
        Get
            ' The grabber state is whether the picture box currently has an image. The setter
            ' loads the resource only when it is absent, so repeated hover calls do not reassign
            ' it.
            Return pbRowGrabber.Image IsNot Nothing
        End Get
        Set(value As Boolean)
            If value Then
                If pbRowGrabber.Image Is Nothing Then
                    pbRowGrabber.Image = My.Resources.rowgrabber
                    pbRowGrabber.Cursor = Cursors.Hand
                End If
            Else
                pbRowGrabber.Image = Nothing
                pbRowGrabber.Cursor = Cursors.Default
            End If
        End Set
    End Property

    ''' <summary>
    ''' True if the slide number label text is visible, false otherwise
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Private Property IndexTextShow() As Boolean
        Get
            ' Reports the text as visible when foreground and background colours differ.
            Return labelIndex.BackColor <> labelIndex.ForeColor
        End Get
        Set(b As Boolean)
            ' The text colour is set to ControlText only when a pane is bound, the pane's
            ' ShowIndexNumbersField is on and this is not the last line. In every other case the
            ' text is cleared; the colour is never reset here.
            If b AndAlso Not _pane Is Nothing _
            AndAlso _pane.ShowIndexNumbersField _
            AndAlso Not isLastLine Then
                labelIndex.ForeColor = System.Drawing.SystemColors.ControlText
            Else
                labelIndex.Text = ""
            End If
        End Set
    End Property

    Dim _Collapse As Boolean
    Public Property Collapse() As Boolean
        Get
            Return _Collapse
        End Get
        Set(ByVal value As Boolean)
            _Collapse = value
        End Set
    End Property

    '-------------------------------------------------------------------------
    '                constructor and dispose methods
    '-------------------------------------------------------------------------
    Public Sub New()
        ' Leaves _pane unset. SetParent must bind it before any handler that calls the pane runs.
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides ReadOnly Property CreateParams As CreateParams
        Get
            Dim cp = MyBase.CreateParams

            ' Activates double buffering at the form level.  All child
            ' controls are double buffered as well.
            cp.ExStyle = cp.ExStyle Or &H2000000

            Return cp
        End Get
    End Property

    ''' <summary>
    ''' In TOC mode the slot, presenter, start and duration fall back to "", "", "9:00" and "30". In
    ''' agenda mode the start time is formatted by DateTime's default ToString for the current
    ''' culture, not by TimeFormat.
    ''' </summary>
    Public ReadOnly Property JsonFormat() As String
        Get
            ' Builds the body of a JSON object without the enclosing braces. The item and presenter
            ' texts are JSON-quoted; the other values are inserted as they stand, booleans as "True"
            ' or "False" and _Deep as its number.
            Return String.Format(" ""AgendaItem"" : {0},
""_Deep"" : ""{1}"",
""GUID"" : ""{2}"",
""GenerateSlide"" : ""{3}"",
""ShowIndexNumber"" : ""{4}"",
""SlideNumberChecked"" : ""{5}"",
""AgendaFieldsVisible"" : ""{6}"",
""TimeslotEnabled"" : ""{7}"",
""PresenterEnabled"" : ""{8}"",
""TimeSlot"" : ""{9}"",
""Presenter"" : {10},
""StartTime"" : ""{11}"",
""Duration"" : ""{12}"",
""TimeFormat"" : ""{13}"",
""SectionID"" : ""{14}"",
""SlideID"" : ""{15}"",
""IndexTextShow"" : ""{16}""
",
                                 JsonConvert.ToString(AgendaItem),
                                 CInt(_Deep),
                                 GUID,
                                 GenerateSlide,
                                 ShowIndexNumber,
                                 SlideNumberChecked,
                                 AgendaFieldsVisible,
                                 TimeslotEnabled,
                                 PresenterEnabled,
                                 If(AgendaFieldsVisible, TimeSlot, ""),
                                  JsonConvert.ToString(If(AgendaFieldsVisible, Presenter, "")),
                                  If(AgendaFieldsVisible, StartTime, "9:00"),
                                  If(AgendaFieldsVisible, Duration, "30"),
                                  TimeFormat,
                                  SectionID,
                                  SlideID,
                                  IndexTextShow)

        End Get
    End Property

    Private titleWidth As Integer
    ''' <summary>
    ''' Base index-label width and row height, multiplied by CommonBL.GetScaledSize so they follow
    ''' display scaling.
    ''' </summary>
    Private indexWidth As Integer = 27 * CommonBL.GetScaledSize(1.0F)
    ''' <summary>
    ''' Initial unscaled row width. UpdateWidth later sets the real width from the child controls.
    ''' </summary>
    Const _width As Integer = 500
    Dim _height As Integer = 25 * CommonBL.GetScaledSize(1.0F)
    Private Const nDeepPixel As Integer = 10

    ''' <summary>
    ''' The host list. Most handlers call it without a null check, so SetParent must have run first.
    ''' </summary>
    Private _pane As IAgenda

    ''' <summary>
    ''' Constructor, used by the AddNewLine function
    ''' </summary>
    ''' <param name="pane"></param>
    Public Sub New(ByVal pane As IAgenda)
        MyBase.New()

        ' Errors from designer initialization are swallowed, so the pane binding in SetParent
        ' still happens.
        Try
            InitializeComponent()
        Catch ex As Exception
        End Try
        SetParent(pane)
    End Sub
    ''' <summary>
    ''' Order matters. The layout is positioned, the indent applied and the resulting title width
    ''' captured. mPrevDate is seeded so the first duration change compares against the picker's
    ''' current value. The row is then forced into TOC mode with separators and grabber hidden, and
    ''' finally sized.
    ''' </summary>
    Public Sub SetParent(pane As IAgenda, Optional initialise As Boolean = True)
        _pane = pane

        InitializePositions()

        _pane = pane

        UpdateIndent()

        titleWidth = txtInput.Width

        mPrevDate = TimeslotDuration.Value
        AgendaFieldsVisible = False
        separator.Visible = False
        separatorTop.Visible = False

        RowGrabber = False

        UpdateWidth()

    End Sub
    Private Sub InitializePositions()
        Me.Size = New Size(_width, _height)
        LayoutPanel.Location = New System.Drawing.Point(0, 0)
        ' The layout panel is kept short of the full row height so the bottom separator at _height
        ' - 1 is not covered.
        LayoutPanel.Height = _height - 2
        LayoutPanel.Width = _width

        separator.Location = New System.Drawing.Point(0, _height - 1)
        separator.Width = _width - separator.Left

        pbRowGrabber.AllowDrop = True
        separator.BackColor = CommonBL.ColorPPPBlueMid
        separatorTop.BackColor = CommonBL.ColorPPPBlueMid
    End Sub

    Protected Friend Sub SetItemtextAndIndent(ByVal str As String)
        ' Tab prefixes are tested longest first, so "\t\t\tA" becomes Deep3 rather than Deep1, and
        ' four or more tabs also give Deep3. Example: "\t\tBudget" gives Deep2 and the item text
        ' "Budget", because Trim also strips tabs.
        If Microsoft.VisualBasic.Left(str, 3) = vbTab & vbTab & vbTab Then
            _deepField = Deep.Deep3
        ElseIf Microsoft.VisualBasic.Left(str, 2) = vbTab & vbTab Then
            _deepField = Deep.Deep2
        ElseIf Microsoft.VisualBasic.Left(str, 1) = vbTab Then
            _deepField = Deep.Deep1
        Else
            _deepField = Deep.Root
        End If
        UpdateIndent()
        AgendaItem = str.Trim
    End Sub

    Protected Friend Sub ApplySlidePropertiesToAgenda(sld As Slide, sp As SectionProperties, withSectionAsItem As Boolean)
        ' Section data is read only when the section collection has entries. The name replaces the
        ' item text only when withSectionAsItem is set, and SectionID is copied only for a section
        ' index above 0. The slide ID, index and number are always copied.
        If sp.Count > 0 Then


            If withSectionAsItem Then
                AgendaItem = sp.Name(sld.sectionIndex)
            End If
            If sld.sectionIndex > 0 Then
                SectionID = sp.SectionID(sld.sectionIndex)
            End If
        End If

        SlideID = sld.SlideID

        SlideIndex = sld.SlideIndex

        SlideNumber = sld.SlideNumber
    End Sub

    Protected Friend Sub UpdateIndent()
        ' Each depth level adds 20 to the left padding and 40 to the label width, and takes 40
        ' from the title box, so indenting keeps the row's total width. Example: Deep2 gives t =
        ' 40, padding 40, label indexWidth + 80 and title width GetLineWidth() - 80.
        Dim t = _deepField * 20
        labelIndex.Width = indexWidth + t * 2
        labelIndex.Padding = New System.Windows.Forms.Padding(t, 0, 0, 0)
        txtInput.Width = GetLineWidth() - t * 2
    End Sub

    Public Function GetStatus() As AgendaLine.Status
        Return _status
    End Function

    Public Sub RefreshState()
        ' Replays the current state, for example after the pane's presenter or time slot options
        ' change.
        SetStatus(_status)
    End Sub
    Public Sub SetStatus(ByVal lineStatus As AgendaLine.Status)
        ' Presenter and duration editing always follow the pane's current checkboxes, whatever
        ' state is requested.
        If Not _pane Is Nothing Then
            txtPresenter.Enabled = _pane.PresentersChecked
            TimeslotDuration.Enabled = _pane.TimeSlotsChecked
        End If
        ' The grabber shows only while hovering, and on the last line only once it has text, so an
        ' empty entry row cannot be dragged.
        RowGrabber = (lineStatus = Status.Hovering) AndAlso (Not isLastLine OrElse (isLastLine AndAlso Me.AgendaItem <> ""))
        Select Case lineStatus
            Case AgendaLine.Status.Inactive
                ' An empty last line gets its idle look: italic, no index and not selected.
                If Me.isLastLine AndAlso AgendaItem = "" Then
                    IndexTextShow = False
                    If Me.Selected Then
                        Me.Selected = False
                    End If
                    ' A new Font is built from the current one with the Italic bit added. The
                    ' other branches remove it with "And Not".
                    txtInput.Font = New System.Drawing.Font(txtInput.Font, txtInput.Font.Style Or System.Drawing.FontStyle.Italic)
                    labelIndex.Text = ""
                Else
                    IndexTextShow = True

                    If txtInput.Text <> AgendaItem Then
                        txtInput.Text = AgendaItem
                    End If
                    txtInput.Font = New System.Drawing.Font(txtInput.Font, txtInput.Font.Style And Not System.Drawing.FontStyle.Italic)
                End If
                ' Assigning Nothing to a Color gives Color.Empty, which returns the control to its
                ' ambient background.
                Me.BackColor = Nothing
            Case AgendaLine.Status.Hovering
                Me.BackColor = Color.White
            Case AgendaLine.Status.Editing
                If Me.isLastLine Then
                    'not begin shown from the previous selection
                    txtInput.Font = New System.Drawing.Font(txtInput.Font, txtInput.Font.Style And Not System.Drawing.FontStyle.Italic)
                    IndexTextShow = True
                    Me.BackColor = Nothing
                    ' Starting to edit the trailing row asks the pane to renumber the rows. _pane
                    ' is not null-checked here.
                    _pane.AutoIndex()
                Else
                    IndexTextShow = True

                    Me.BackColor = Nothing
                    txtInput.Text = AgendaItem
                End If


        End Select

        ' Runs after the Select Case so the accent background of a selected row overrides the
        ' colour each state set.
        If Selected Then
            UpdateWidth()
            Me.BackColor = AddinCore.StyleSheet.ColorAccentLight
        End If

        ' Recorded last, so GetStatus and RefreshState see the state that was just applied.
        _status = lineStatus
    End Sub
    Protected Friend Sub UpdateWidth()
        UpdateIndent()

        ' Row width = right edge of the title box + the optional fields panel when visible + the
        ' end panel.
        Me.Width = txtInput.Left + txtInput.Width +
            If(OptionalFieldsPanel.Visible, OptionalFieldsPanel.Width, 0) +
             EndPanel.Width
    End Sub

    Public Sub DecreaseIndent()
        ' Deep3 has no case, so a Deep3 line stays at Deep3. Root is a no-op.
        Select Case _deepField
            Case AgendaLine.Deep.Deep1
                _deepField = AgendaLine.Deep.Root
            Case AgendaLine.Deep.Deep2
                _deepField = AgendaLine.Deep.Deep1
            Case AgendaLine.Deep.Root

        End Select
        UpdateIndent()
    End Sub

    Public Sub IncreaseIndent()
        ' Promotion stops at Deep2, which has an empty case.
        Select Case _deepField
            Case AgendaLine.Deep.Root
                _deepField = AgendaLine.Deep.Deep1
            Case AgendaLine.Deep.Deep1
                _deepField = AgendaLine.Deep.Deep2
            Case AgendaLine.Deep.Deep2

        End Select
        UpdateIndent()
    End Sub
    ''' <summary>
    ''' On the last line, typed text becomes a real row: the pane adds a new line and renumbers. On
    ''' other rows the pane moves down only when asked. Both paths end in Inactive.
    ''' </summary>
    Public Sub OnFinishEditing(Optional selectNewRow As Boolean = False)
        If isLastLine Then
            If txtInput.Text.Length > 0 Then
                _pane.AddNewLine(Nothing, selectNewRow, -1, True)
                _pane.AutoIndex()
            End If
        Else
            If selectNewRow Then
                _pane.NavigateRow(True, True)
            End If
        End If
        SetStatus(AgendaLine.Status.Inactive)
    End Sub


    Private Sub txtInputMain_KeyDown(sender As System.Object, e As KeyEventArgs) Handles txtInput.KeyDown, txtPresenter.KeyDown, TimeslotDuration.KeyDown
        ' Enter is suppressed so the text box does not act on it. The row is deselected, the edit
        ' finished and focus moved to the next row.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.Selected = False
            Me.OnFinishEditing(True)
            e.Handled = True
        ElseIf e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
            ' Plain arrows only; Shift+Alt arrows are handled by AgendaLine_KeyDown. On the last
            ' line, Up first finishes the edit, which may add a row, then moves up. Down is
            ' swallowed because nothing lies below.
            If e.Modifiers = Nothing Then
                If Me.isLastLine Then
                    If e.KeyCode = Keys.Up Then
                        OnFinishEditing()
                        _pane.NavigateRow(e.KeyCode = Keys.Down, True)
                    Else
                        e.SuppressKeyPress = True
                    End If
                Else
                    _pane.NavigateRow(e.KeyCode = Keys.Down, True)

                End If

            End If

        End If
    End Sub

    Private Sub txtPresenter_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles txtPresenter.PreviewKeyDown
        ' Tab from the presenter box finishes the row only when the duration picker is disabled.
        If e.KeyCode = Keys.Tab AndAlso e.Modifiers = Nothing AndAlso sender Is txtPresenter AndAlso Me.TimeslotDuration.Enabled = False Then
            Me.Selected = False
            OnFinishEditing(True)
        End If
    End Sub
    Private Sub txtInput_GotFocus(sender As Object, e As EventArgs) Handles txtInput.GotFocus
        ' Focusing the idle last line switches it to Editing, which removes the italic look and
        ' renumbers.
        If Me.isLastLine AndAlso Me.GetStatus = AgendaLine.Status.Inactive Then
            SetStatus(AgendaLine.Status.Editing)
        End If
    End Sub

    Private Sub txtInput_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs) Handles txtInput.PreviewKeyDown

        ' Tab and Shift+Tab in the title move to the next or previous row. The second argument is
        ' False here, while the arrow and Enter paths pass True.
        If e.KeyCode = Keys.Tab AndAlso e.Modifiers = Keys.Shift Then
            _pane.NavigateRow(False, False)
        ElseIf e.KeyCode = Keys.Tab AndAlso e.Modifiers = Nothing Then
            _pane.NavigateRow(True, False)
        End If
    End Sub

    Private Sub txtPresenter_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtInput.KeyPress
        If CStr(e.KeyChar) = Keys.Enter.ToString Then
            'nop
            e.Handled = True
        End If
    End Sub
    Dim strTitle As String
    Private Sub txtInputMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInput.KeyUp, txtPresenter.KeyUp, TimeslotDuration.KeyUp
        ' Every branch marks a Tab key-up from the title or presenter as handled. Other key-ups on
        ' the title record its text in strTitle.
        If e.KeyCode = Keys.Tab AndAlso Not Control.ModifierKeys AndAlso Not sender Is TimeslotDuration Then
            'nop
            If Me.AgendaFieldsVisible Then
                If Me.PresenterEnabled OrElse Me.TimeslotDuration.Enabled Then
                    e.SuppressKeyPress = True
                    e.Handled = True
                Else
                    e.SuppressKeyPress = True
                    e.Handled = True
                End If
            Else
                e.SuppressKeyPress = True
                e.Handled = True
            End If
        Else
            If sender Is txtInput Then
                strTitle = CStr(sender.text)
            End If
        End If
        ' After any key release the pane renumbers, and the grabber appears as soon as the title
        ' has text.
        _pane.AutoIndex()
        RowGrabber = AgendaItem <> ""
    End Sub

    Private Sub txtInputMain2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPresenter.KeyUp, txtTimeslot.KeyUp
        ' Enter released in the presenter or slot text box also finishes the row and moves on.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Me.OnFinishEditing(True)
            e.Handled = True

        End If
    End Sub

    Private Sub AgendaLine_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter, LayoutPanel.MouseEnter, labelIndex.MouseEnter, separator.MouseEnter, pbRowGrabber.MouseEnter, txtInput.MouseEnter, OptionalFieldsPanel.MouseEnter, TOCFieldsPanel.MouseEnter, chkSlideNumber.MouseEnter, AgendaFieldsPanel.MouseEnter, txtPresenter.MouseEnter, txtTimeslot.MouseEnter, EndPanel.MouseEnter, chkShowDivider.MouseEnter
        ' Any child's mouse-enter goes to the pane, which decides the hover state for this row.
        _pane.UpdateItemStatus(Me, False, Status.Hovering)
    End Sub

    Private Sub AgendaLine_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave, LayoutPanel.MouseLeave, labelIndex.MouseLeave, separator.MouseLeave, pbRowGrabber.MouseLeave, txtInput.MouseLeave, OptionalFieldsPanel.MouseLeave, TOCFieldsPanel.MouseLeave, chkSlideNumber.MouseLeave, AgendaFieldsPanel.MouseLeave, txtPresenter.MouseLeave, txtTimeslot.MouseLeave, EndPanel.MouseLeave, chkShowDivider.MouseLeave
        'v2.20 If not the last row
        If Not isLastLine Then
            SetStatus(AgendaLine.Status.Inactive)
        End If
    End Sub
    Private Sub labelIndex_MouseHover(sender As Object, e As EventArgs) Handles LayoutPanel.MouseEnter, labelIndex.MouseEnter, pbRowGrabber.MouseEnter
        AgendaLine_MouseHover(sender, e)
    End Sub
    ''' <summary>
    ''' Drag and drop thanks to MS [http://support.microsoft.com/kb/813287]
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub labelIndex_MouseDown(sender As Object, e As MouseEventArgs) Handles pbRowGrabber.MouseDown
        ' Dragging starts only without modifier keys. The last line first finishes its edit, so
        ' typed text becomes a row before the drag begins.
        If Control.ModifierKeys = Nothing Then

            If Not isLastLine Then
                ShowDropLine(e.Y, False)
                Me.DoDragDrop(Me, DragDropEffects.[Move])
            Else
                OnFinishEditing()
                ShowDropLine(e.Y, False)
                Me.DoDragDrop(Me, DragDropEffects.Move)

            End If
        End If
    End Sub
    Private Sub labelIndex_DragOver(sender As Object, e As DragEventArgs) Handles Me.DragOver, LayoutPanel.DragOver, LayoutPanel.DragOver, labelIndex.DragOver, separator.DragOver, pbRowGrabber.DragOver, separatorTop.DragOver, txtInput.DragOver, OptionalFieldsPanel.DragOver, TOCFieldsPanel.DragOver, chkSlideNumber.DragOver, AgendaFieldsPanel.DragOver, txtPresenter.DragOver, TimeslotDuration.DragOver, txtTimeslot.DragOver, EndPanel.DragOver, chkShowDivider.DragOver
        ' Only an AgendaLine payload is accepted, and never onto the last line. The drop line is
        ' still shown, and ShowDropLine skips the last line unless it is also the first.
        If e.Data.GetDataPresent(GetType(AgendaLine)) Then
            If Not isLastLine Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If

        Else
            e.Effect = DragDropEffects.None
        End If
        ShowDropLine(e.Y, True)
    End Sub

    Private Sub me_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter, LayoutPanel.DragEnter, LayoutPanel.DragEnter, labelIndex.DragEnter, separator.DragEnter, pbRowGrabber.DragEnter, separatorTop.DragEnter, txtInput.DragEnter, OptionalFieldsPanel.DragEnter, TOCFieldsPanel.DragEnter, chkSlideNumber.DragEnter, AgendaFieldsPanel.DragEnter, txtPresenter.DragEnter, TimeslotDuration.DragEnter, txtTimeslot.DragEnter, EndPanel.DragEnter, chkShowDivider.DragEnter
        ShowDropLine(e.Y, True)
        If (e.Data.GetDataPresent(GetType(AgendaLine))) Then
            If Not isLastLine Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Public ReadOnly Property DropBelow As Boolean
        Get
            ' Read by the host after a drop: False when the upper indicator is showing, meaning
            ' above this row.
            Return Not separatorTop.Visible
        End Get
    End Property
    ''' <summary>
    ''' eY is the drag's screen Y. For the first row, the upper half shows the top indicator.
    ''' Example: top at screen Y 300, height 25, threshold 312.5; a cursor at 305 gives the top
    ''' line, so DropBelow is False. Other rows, except the last, always show the bottom line.
    ''' </summary>
    Private Sub ShowDropLine(eY As Integer, show As Boolean)
        If show Then
            separator.Left = labelIndex.Left
            separator.Width = EndPanel.Left + EndPanel.Width - separator.Left
            separatorTop.Left = separator.Left
            separatorTop.Width = separator.Width

            If IsFirst Then
                If eY < Me.PointToScreen(System.Drawing.Point.Empty).Y + Me.Height / 2 Then
                    separatorTop.Visible = True
                    separatorTop.Height = selectedLineHeight
                    separator.Visible = unselectedLineHeight > 0
                    separatorTop.BringToFront()
                    separatorTop.Top = 0
                    separator.Height = unselectedLineHeight
                    separator.Top = _height - separator.Height
                Else
                    separatorTop.Visible = False
                    separator.Visible = selectedLineHeight > 0
                    separator.Height = selectedLineHeight
                    separator.Top = _height - separator.Height
                End If
            ElseIf Not isLastLine Then
                separator.Height = selectedLineHeight
                separator.Top = _height - separator.Height
                separator.Visible = selectedLineHeight > 0
                separatorTop.Visible = False
            End If
        Else
            separator.Visible = False
            separatorTop.Visible = False
        End If
    End Sub
    Private Sub me_DragLeave(sender As Object, e As EventArgs) Handles Me.DragLeave, LayoutPanel.DragLeave, LayoutPanel.DragLeave, labelIndex.DragLeave, separator.DragLeave, pbRowGrabber.DragLeave, separatorTop.DragLeave, txtInput.DragLeave, OptionalFieldsPanel.DragLeave, TOCFieldsPanel.DragLeave, chkSlideNumber.DragLeave, AgendaFieldsPanel.DragLeave, txtPresenter.DragLeave, TimeslotDuration.DragLeave, txtTimeslot.DragLeave, EndPanel.DragLeave, chkShowDivider.DragLeave
        ' Leaving the row hides both indicators.
        ShowDropLine(0, False)
    End Sub

    Private Sub labelIndex_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop, LayoutPanel.DragDrop, labelIndex.DragDrop, separator.DragDrop, pbRowGrabber.DragDrop, separatorTop.DragDrop, txtInput.DragDrop, OptionalFieldsPanel.DragDrop, TOCFieldsPanel.DragDrop, chkSlideNumber.DragDrop, AgendaFieldsPanel.DragDrop, txtPresenter.DragDrop, TimeslotDuration.DragDrop, txtTimeslot.DragDrop, EndPanel.DragDrop, chkShowDivider.DragDrop
        ' The pane performs the move, then renumbers, and the indicators are cleared afterwards.
        _pane.Drag_Drop(sender, e)
        _pane.AutoIndex()
        ShowDropLine(0, False)
    End Sub


    Private Sub TimeslotDuration_ValueChanged(sender As Object, e As EventArgs) Handles TimeslotDuration.ValueChanged
        ' Skips nested calls and rows with no pane; before binding, values are neither snapped nor
        ' tracked.
        If mBusy = True OrElse _pane Is Nothing Then
            Exit Sub
        End If
        mBusy = True

        'let's get rid of any non multiples of 5
        Dim d As DateTime = TimeslotDuration.Value
        ' ts is the step from the last accepted value. Values below MinDate revert. A wrap from
        ' hour 0 down to 23 (+23 h), a step past 23:55, or a wrap from 23 to 0 (-23 h) also
        ' reverts.
        Dim ts As TimeSpan = d - mPrevDate
        If d < TimeslotDuration.MinDate Then
            TimeslotDuration.Value = mPrevDate
        ElseIf (ts.TotalMinutes = 23 * 60 OrElse (mPrevDate.Minute = 55 AndAlso ts.TotalMinutes = 1)) AndAlso TimeslotDuration.Value.Hour = 23 Then
            TimeslotDuration.Value = mPrevDate
        ElseIf ts.TotalMinutes = -23 * 60 AndAlso TimeslotDuration.Value.Hour = 0 Then
            TimeslotDuration.Value = mPrevDate
        ElseIf d.Minute Mod 5 <> 0 Then
            ' A minute wrap from 0 to 59 reads as +59. At hour 0 it reverts, so the value stays at
            ' 0:00. Otherwise it and any negative step count as a 5-minute decrement: previous
            ' 1:00, the picker shows 1:59, the value becomes 0:55. Previous 0:05 stepping down
            ' goes to 0:00.
            If ts.Minutes = 59 AndAlso mPrevDate.Hour = 0 Then
                TimeslotDuration.Value = mPrevDate
            ElseIf ts.Minutes = 59 OrElse ts.Ticks < 0 Then
                If mPrevDate.Hour = 0 AndAlso mPrevDate.Minute <= 5 Then
                    TimeslotDuration.Value = mPrevDate.AddMinutes(-1 * mPrevDate.Minute)
                Else
                    TimeslotDuration.Value = mPrevDate.AddMinutes(-5)
                End If
            Else
                ' A positive step to a non-multiple of 5 becomes previous + 5. Example: 0:30
                ' stepped to 0:31 becomes 0:35.
                TimeslotDuration.Value = mPrevDate.AddMinutes(5)
            End If
        End If
        ' The snapped value becomes the new baseline, and every change the handler accepts is
        ' pushed to the pane.
        mPrevDate = TimeslotDuration.Value
        ChangesPending = True
        _pane.SyncChanges(True)

        mBusy = False
    End Sub

    Public Sub UpdateTimeSlot()

        ' Shows, for example, "9:00 - 9:45" with the default h:mm format. Blank on the last line
        ' or when the duration picker is disabled.
        If TimeslotDuration.Enabled AndAlso Not isLastLine Then
            txtTimeslot.Text = String.Format("{0} - {1}", StartTime.ToString(TimeFormat), EndTime.ToString(TimeFormat))
        Else
            txtTimeslot.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Returns the new end time so a caller can feed it to the next row's start. Example: 9:00 with
    ''' a 30-minute Duration returns 9:30.
    ''' </summary>
    Public Function UpdateStartTime(newStartTime As Object) As DateTime
        StartTime = newStartTime
        Return EndTime
    End Function
    ''' <summary>
    ''' Occurs when the section number checkbox is clicked by the user
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkSlideNumber_CheckedChanged(sender As Object, e As EventArgs) Handles chkSlideNumber.CheckedChanged, chkShowDivider.CheckedChanged
        ' Wired to both checkboxes. Assigning chkSlideNumber's value back through
        ' SlideNumberChecked runs its focus-dependent pane sync.
        SlideNumberChecked = chkSlideNumber.Checked

        ' Only Editing or Hovering rows are flagged, so a change while Inactive leaves
        ' ChangesPending as it was.
        If _status = Status.Editing OrElse _status = Status.Hovering Then
            ChangesPending = True
        End If
    End Sub

    Private Sub OptionalFieldsPanel_Click(sender As Object, e As EventArgs) Handles Me.Click, LayoutPanel.Click, labelIndex.Click, pbRowGrabber.Click, OptionalFieldsPanel.Click, TOCFieldsPanel.Click, AgendaFieldsPanel.Click, EndPanel.Click
        ' A click on any non-editing part of the row goes to the pane's selection logic.
        _pane.SelectRows(Me)
    End Sub

    Private Sub labelInactive_Click(sender As Object, e As EventArgs) Handles txtInput.Click, txtPresenter.Click, TimeslotDuration.Click, txtTimeslot.Click
        _pane.SelectRows(Me)
    End Sub
    Private Sub AgendaLine_KeyDown(sender As Object, e As KeyEventArgs) Handles chkSlideNumber.KeyDown, chkShowDivider.KeyDown, txtTimeslot.KeyDown, TimeslotDuration.KeyDown, txtInput.KeyDown, txtPresenter.KeyDown, Me.KeyDown
        ' Shift+Alt with an arrow reorders or changes the level through the pane: Up and Down move
        ' the row, Right demotes and Left promotes.
        If e.Shift AndAlso e.Alt Then
            If e.KeyCode = Keys.Up Then
                _pane.MoveUp()
            ElseIf e.KeyCode = Keys.Down Then
                _pane.MoveDown()
            ElseIf e.KeyCode = Keys.Right Then
                _pane.Demote()
            ElseIf e.KeyCode = Keys.Left Then
                _pane.Promote()
            End If
        End If
    End Sub

    Private Sub txtInput_TextChanged(sender As Object, e As EventArgs) Handles txtInput.TextChanged, txtPresenter.TextChanged
        ' Covers both the title and the presenter box. Only Editing or Hovering rows are flagged,
        ' so text changes while Inactive do not set ChangesPending.
        If _status = Status.Editing OrElse _status = Status.Hovering Then
            ChangesPending = True
        End If
    End Sub

End Class
End Namespace
