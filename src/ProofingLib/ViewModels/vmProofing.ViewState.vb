' Holds the proofing panel's view state: rule identifiers, menu and message text, theme accent and
' size defaults, and the rule and findings collections that the WPF view binds to. The constructor
' builds the collections, turns their CollectionChanged events into PropertyChanged notifications
' for derived properties such as Findings and FindingsCount, and creates the commands. Progress
' display uses a DispatcherTimer started by StartProgress; callers raise ProgressValue with
' IncrementProgress, and once it reaches ProgressMax a second timer stage hides the bar. The
' inspection flags each re-announce the computed FindingsEmpty, FindingsFound and NoRules, so the
' view re-evaluates them together whenever any flag changes.
Option Compare Text
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Data
Imports System.Windows.Input
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports PowerPointApi = NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features.Colors
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other

Namespace ProofingLib.ViewModels

Partial Public Class vmProofing
    Inherits BaseModel
    Implements INotifyPropertyChanged

    Private RGBSeparator As String = ","

    'Rules
    Private Id_RuleColorNonTheme = "ColorNonTheme"
    Private Id_RuleColorThemeRGB = "ColorThemeRGB"
    Private Id_RuleColorBW = "ColorThemeBW"
    Private Id_RuleColorContrast = "ColorContrast"

    'Menu item descriptions
    Private quickFix As String = "Quick fix - undoable"
    Private quickFixNoUndo As String = "Quick fix - immediate undo (Ctrl+Z)"
    Private investigate As String = "Manual review"
    Private msgDeletedText As String = "The shape or slide for this finding has already been deleted by this or another finding."
    ''' <summary>
    ''' String.Format inserts vbNewLine twice, so the hint sits one blank line below the first
    ''' sentence; it is built once, when the field is initialized.
    ''' </summary>
    Private msgAlreadyFixed As String = String.Format("This Finding was previously fixed.{0}{1}Use Ctrl+Z immediately after actioning a finding to revert.", vbNewLine, vbNewLine)

    Private ExcludeColorsList() As Integer = {16777215, 0}

    ''' <summary>
    ''' Takes the value of Id_ShapeMargins rather than a literal, so this rule id and that
    ''' identifier are always the same string; Id_RuleShapeCorners below works the same way.
    ''' </summary>
    Private Id_RuleShapeMargins As String = Id_ShapeMargins
    Private Id_RuleShapeTitleMargins As String = "ShapeTitleMargins"
    Private Id_RuleBulletSize As String = "BulletSize"
    Private Id_RuleShapeCorners As String = Id_ShapeCorners
    Private Id_RuleNonTemplateFonts As String = "NonTemplateFonts"
    Private Id_RuleSlideTitleFonts As String = "SlideTitleFonts"
    Private Id_RuleIndents As String = "Indents"
    Private Id_RuleLines As String = "Lines"
    Private Id_RuleLineArrows As String = "LineArrows"
    Private Id_RuleBorders As String = "Borders"
    Private Id_RuleTableBorders As String = "TableBorders"
    Private Id_RuleCellMargins As String = "CellMargins"

    'Template theme color
    Private Accent1 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeAccent1, 0)
    Private Accent2 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeAccent2, 0)
    Private Accent3 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeAccent3, 0)
    Private Accent4 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeAccent4, 0)
    Private Accent5 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeAccent5, 0)
    Private Accent6 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeAccent6, 0)

    Private MinFontSize As Single = 25
    Private MaxFontSize As Single = 40
    Private MaxTruncateText As Integer = 70
    Private MaxTruncateMid As Integer = 31
    Private Config_TopLeftRounding As Integer = 2

    Private Id_RuleShapesOutsideBoundary As String = "ShapesOutsideBoundary"
    Private Id_RuleSlideProofingLanguage As String = "SlideProofingLanguage"
    Private Id_RuleSlideTitle As String = "SlideTitle"
    Private Id_RuleLargeImages As String = "LargeImages"

    ''' <summary>
    ''' These two objects are the locks handed to BindingOperations.EnableCollectionSynchronization.
    ''' WPF takes them while reading the findings collections, so any code that changes those
    ''' collections off the UI thread must lock the same object.
    ''' </summary>
    Private ReadOnly slideFindingsLock As Object = New Object()
    Private ReadOnly ruleFindingsLock As Object = New Object()

    ''' <summary>
    ''' Field initializers run at construction, so this captures the context of the thread that
    ''' creates the view model; on a thread with no context it is Nothing.
    ''' </summary>
    Private uiContext As Threading.SynchronizationContext = System.Threading.SynchronizationContext.Current

    ''' <summary>
    ''' Resolves both indexes against Configurations and raises ScrollToItemRequested with the two
    ''' items, so the view can bring that range into view. Both indexes must be valid positions in
    ''' Configurations.
    ''' </summary>
    Private Sub ScrollToItem(itemIndexTop, itemIndexBottom)
        Dim itemTop As ConfigItem = Configurations(itemIndexTop)
        Dim itemBottom As ConfigItem = Configurations(itemIndexBottom)
        RaiseEvent ScrollToItemRequested(Me, New ScrollToItemEventArgs(itemTop, itemBottom))
    End Sub

    ''' <summary>
    ''' The outer Try logs any failure instead of throwing, so the panel can still be created; a
    ''' failure partway leaves the later commands and flags unset.
    ''' </summary>
    Sub New()
        ' Create a SlideStrategy with OnlySelection set to true
        Me.SlideStrategy = New SlideStrategy()
        Try

            ' Each collection gets a handler that only raises PropertyChanged for the properties
            ' derived from it.
            FindingsBySlides = New ConcurrentObservableCollection(Of FindingCategory)()
            AddHandler FindingsBySlides.CollectionChanged, AddressOf SlideTreeViewItems_CollectionChanged
            FindingsByRules = New ConcurrentObservableCollection(Of FindingCategory)()
            AddHandler FindingsByRules.CollectionChanged, AddressOf FindingRules_CollectionChanged
            Rules = New ConcurrentObservableCollection(Of RuleCategory)()
            AddHandler Rules.CollectionChanged, AddressOf Rules_CollectionChanged
            OfficeThemeColor = AddinCore.OfficeThemeColor

            ' WPF's binding library may be missing (no WPF view to bind then).
            Try
                EnableFindingsSynchronization()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Ribbon, String.Format("ProofingNew {0}", ex.ToString), False)
            End Try

            CloseControl = New Other.ActionCommand(AddressOf SyncVisualStatus)
            HelpControl = New Other.ActionCommand(AddressOf LearnMore)
            FeedbackControl = New Other.ActionCommand(AddressOf Feedback)
            ImportControl = New Other.ActionCommand(AddressOf ImportTemplateSettings)
            ' The lambda forwards the command parameter and fixes the remaining
            ' HighlightConfiguration arguments to 3, 7, Nothing and True.
            HighlightCommand = New Other.ActionCommand(Sub(param) HighlightConfiguration(param, 3, 7, Nothing, True))
            ' With ShowFindingsBySlide False, Findings always returns FindingsByRules whatever
            ' FindingsByRule holds.
            ShowFindingsBySlide = False
            FindingsByRule = True
            OpenTab = 0
            Inspected = False
            InspectionStarted = False
            InspectedCount = 0
            ' Goes through the property setter, so the saved setting also sets
            ' SlideStrategy.OnlySelection to its inverse.
            AllSlidesOption = My.Settings.ProofingAllSlides

            RunProofFindings = New ActionCommand(AddressOf RunFindings)
            RunExpandAll = New ActionCommand(AddressOf ExpandAll)
            RunCollapseAll = New ActionCommand(AddressOf CollapseAll)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, String.Format("ProofingNew {0}", ex.ToString), False)
        End Try
    End Sub

    Private Sub EnableFindingsSynchronization()
        'Create a lock to prevent accidental dual access to Findings
        BindingOperations.EnableCollectionSynchronization(FindingsByRules, ruleFindingsLock)
        BindingOperations.EnableCollectionSynchronization(FindingsBySlides, slideFindingsLock)
    End Sub

    ''' <summary>
    ''' The setter raises ChangeWindowVisibility on every assignment, even when the value is
    ''' unchanged, and raises no PropertyChanged.
    ''' </summary>
    Public Property Visible As Boolean
        Get
            Visible = _visible
        End Get
        Set
            _visible = Value
            SyncVisualStatus()
        End Set
    End Property

    ''' <summary>
    ''' Also the target of CloseControl, so that command re-sends the current Visible value rather
    ''' than changing it.
    ''' </summary>
    Private Sub SyncVisualStatus()
        RaiseEvent ChangeWindowVisibility(Visible)
    End Sub

    Private Sub LearnMore()
        ' Process.Start hands the URL to the shell, which opens it with the default handler.
        System.Diagnostics.Process.Start(CommonBL.proofingToolsURL)
    End Sub

    Private Sub Feedback()
        System.Diagnostics.Process.Start(CommonBL.proofingToolsFeedbackURL)
    End Sub

    ''' <summary>
    ''' Checks for an open presentation, highlights the settings the import will touch, asks for
    ''' confirmation, then imports and reloads. On Yes the same rows are highlighted green; on any
    ''' other answer the highlight is cleared with a transparent color.
    ''' </summary>
    Private Sub ImportTemplateSettings()
        ' Create a list of shape names for Size
        Dim selectedConfigNames As New List(Of String)

        'Ensure there is an active presentation present
        If AddinCore.Appl.Presentations.Count = 0 Then
            Dim logStr As String = "Import cannot start without an active presentation"
            CommonBL.MyMsgBox(logStr, MsgBoxStyle.Exclamation, "", False, False)
            Exit Sub
        End If

        ' These ids name the configuration rows to highlight; the same list is reused for the
        ' green highlight after a successful import.
        selectedConfigNames.AddRange({Id_MinFontSize, Id_RuleSlideProofingLanguage, Id_RuleNonTemplateFonts, Id_RuleLines, Id_RuleBorders, Id_RuleTableBorders, Id_RuleIndents})

        'Highlight the list that will be highlighted
        'We want to focus the grid on the first one in the list so also provide the scroll index
        HighlightConfiguration(selectedConfigNames, 10, 14, Nothing, False)

        ' DefaultButton2 makes No the default answer, so pressing Enter does not import; only Yes
        ' proceeds, and No and Cancel both fall to the Else branch.
        If CommonBL.MyMsgBox("Do you wish to update the settings from your template?" + vbNewLine +
                                       vbNewLine +
                                       "QuaveVan will quickly derive these highlighted settings from most templates:" + vbNewLine +
                                       " - Font sizes - based on smallest and largest font size in your slide masters" + vbNewLine +
                                       " - Proofing Language - default template text language" + vbNewLine +
                                       " - Lines and Borders - width and dash type for default line and shape" + vbNewLine +
                                       " - Indents - distances based on the slide master indents",
                                       MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2,
                                       "", False, False) = vbYes Then

            ' Runs before SetupConfig so the reloaded Configurations reflect the values just
            ' imported from the slide masters.
            ImportSlideMasterDefaults(True)

            'Reload settings
            Configurations = SetupConfig()

            HighlightConfiguration(selectedConfigNames, 3, 30, CommonBL.ColorPPPGreenLight, False)

        Else
            HighlightConfiguration(Nothing, 0, 0, Color.Transparent, False)
        End If

    End Sub

    Private Sub Rules_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        OnPropertyChanged("Rules")
    End Sub

    Private Sub FindingRules_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        OnPropertyChanged("FindingsByRules")
        OnPropertyChanged("Findings")
        ' FindingsCount and Fixed have no setters, so this notification is how the view learns
        ' that they changed.
        OnPropertyChanged("FindingsCount")
        OnPropertyChanged("Fixed")
    End Sub

    Private Sub SlideTreeViewItems_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        ' Findings is announced here as well because it may return FindingsBySlides, depending on
        ' the view flags.
        OnPropertyChanged("FindingsBySlides")
        OnPropertyChanged("Findings")
    End Sub


    Public Property ProgressValue As Integer
        Get
            ProgressValue = _progressValue
        End Get
        Set
            _progressValue = Value
            OnPropertyChanged("ProgressValue")
        End Set
    End Property

    ''' <summary>
    ''' Default ceiling of 100; with the increment of 1, a run of 100 IncrementProgress calls fills
    ''' the bar.
    ''' </summary>
    Private _progressMax As Integer = 100
    Public Property ProgressMax As Integer
        Get
            ProgressMax = _progressMax
        End Get
        Set
            _progressMax = Value
            OnPropertyChanged("ProgressMax")
        End Set
    End Property

    Public Property IsProgressVisible As Boolean
        Get
            IsProgressVisible = _isProgressVisible
        End Get
        Set
            _isProgressVisible = Value
            OnPropertyChanged("IsProgressVisible")
        End Set
    End Property

    Public Property AllFontList As List(Of String)
        Get
            AllFontList = _AllFontList
        End Get
        Set
            _AllFontList = Value
            OnPropertyChanged("AllFontList")
        End Set
    End Property

    Private _progressIncrement As Integer = 1
    ''' <summary>
    ''' Resets and shows the bar, then starts a new 100 ms DispatcherTimer that polls for
    ''' completion; each call creates its own timer.
    ''' </summary>
    Public Sub StartProgress()
        IsProgressVisible = True
        ProgressValue = 0
        Dim tmrTimer As New System.Windows.Threading.DispatcherTimer With {
            .Interval = TimeSpan.FromMilliseconds(100)
        }
        AddHandler tmrTimer.Tick, AddressOf CheckTimer
        tmrTimer.Start()
    End Sub

    Public Sub IncrementProgress()
        ' Adds 1 through the property, so every step raises PropertyChanged; the value is not
        ' clamped and can pass ProgressMax.
        ProgressValue += _progressIncrement
    End Sub

    Private Sub CheckTimer(sender As Object, e As EventArgs)
        ' Compares the backing fields directly; reaching or passing the maximum switches the timer
        ' to its hide stage.
        If _progressValue >= _progressMax Then
            Dim tmrTimer As System.Windows.Threading.DispatcherTimer = TryCast(sender, System.Windows.Threading.DispatcherTimer)
            ' The timer is reused with a 1 s interval and HideTimer added. CheckTimer stays
            ' attached, so on that later tick it runs first and adds HideTimer again before
            ' HideTimer stops the timer; the bar disappears about one second after the value
            ' reaches the maximum.
            tmrTimer.Stop()
            tmrTimer.Interval = TimeSpan.FromMilliseconds(1000)
            AddHandler tmrTimer.Tick, AddressOf HideTimer
            tmrTimer.Start()
        End If


    End Sub

    Private Sub HideTimer(sender As Object, e As EventArgs)
        Dim tmrTimer As System.Windows.Threading.DispatcherTimer = TryCast(sender, System.Windows.Threading.DispatcherTimer)
        tmrTimer.Stop()
        ' The bar is hidden only here, so it stays visible until the value reaches ProgressMax.
        IsProgressVisible = False

    End Sub

    Public Property FilterText As String
        Get
            FilterText = _filterText
        End Get
        Set
            ' The filter is applied before PropertyChanged is raised, so bound rule lists already
            ' reflect the new text.
            _filterText = Value
            FilterByText()
            OnPropertyChanged("FilterText")
        End Set
    End Property

    ''' <summary>
    ''' Empty or Nothing text (VB's = treats Nothing as "") shows every rule item. Otherwise it
    ''' matches substrings case-insensitively: a filter of "bord" keeps any item whose Name contains
    ''' "Bord" or "bord" and hides all others.
    ''' </summary>
    Private Sub FilterByText()
        If _filterText = "" Then
            For Each ruleCat As RuleCategory In Rules
                For Each item As RuleItem In ruleCat.Items
                    item.IsVisible = True
                Next
            Next
        Else
            For Each ruleCat As RuleCategory In Rules
                For Each item As RuleItem In ruleCat.Items
                    item.IsVisible = item.Name.IndexOf(_filterText, StringComparison.OrdinalIgnoreCase) >= 0
                Next
            Next
        End If
    End Sub

    Public Property HighlightCommand() As ICommand
        Get
            HighlightCommand = _HighlightCommand
        End Get
        Set(value As ICommand)
            _HighlightCommand = value
        End Set
    End Property

    ''' <summary>
    ''' Plain auto property with no notification; views see changes only through later Findings
    ''' notifications.
    ''' </summary>
    Public Property ShowFindingsBySlide As Boolean

    Public Property FindingsByRule As Boolean
        Get
            FindingsByRule = _findingsByRule
        End Get
        Set(value As Boolean)
            _findingsByRule = value
            ' Findings depends on this flag, so that is the notification raised.
            OnPropertyChanged("Findings")
        End Set
    End Property

    Public ReadOnly Property FindingsCount As Integer
        Get
            FindingsCount = Findings.Count
        End Get
    End Property

    Public Property InspectionStarted As Boolean
        Get
            InspectionStarted = _inspectionStarted
        End Get
        Set(value As Boolean)
            ' Each inspection flag re-announces the computed state properties that read it.
            _inspectionStarted = value
            OnPropertyChanged("InspectionStarted")
            OnPropertyChanged("Inspected")
            OnPropertyChanged("FindingsEmpty")
            OnPropertyChanged("FindingsFound")
        End Set
    End Property

    Public Property Inspected As Boolean
        Get
            Inspected = _inspected
        End Get
        Set(value As Boolean)
            _inspected = value
            OnPropertyChanged("Inspected")
            OnPropertyChanged("NoRules")
            OnPropertyChanged("InspectionStarted")
            OnPropertyChanged("FindingsEmpty")
            OnPropertyChanged("FindingsFound")
        End Set
    End Property

    Public Property InspectedCount As Integer
        Get
            InspectedCount = _inspectedCount
        End Get
        Set(value As Integer)
            _inspectedCount = value
            OnPropertyChanged("InspectedCount")
            OnPropertyChanged("NoRules")
            OnPropertyChanged("Inspected")
            OnPropertyChanged("InspectionStarted")
            OnPropertyChanged("FindingsEmpty")
            OnPropertyChanged("FindingsFound")
        End Set
    End Property

    Public ReadOnly Property FindingsEmpty As Boolean
        Get
            ' True only after at least one counted inspection that finished with no findings while
            ' at least one rule was set to run. With zero runnable rules it stays False, which
            ' leaves that case to NoRules.
            If InspectedCount > 0 AndAlso Inspected AndAlso Findings.Count = 0 Then
                FindingsEmpty = Rules.SelectMany(Function(ruleCat) ruleCat.Items).Where(Function(rule) rule.RunRule).Count > 0
            Else
                FindingsEmpty = False
            End If
        End Get
    End Property

    Public ReadOnly Property FindingsFound As Boolean
        Get
            ' While an inspection is running with InspectedCount above 0, this is True even with
            ' zero findings; once inspected, it needs at least one finding.
            FindingsFound = InspectedCount > 0 AndAlso (InspectionStarted OrElse (Inspected AndAlso Findings.Count > 0))
        End Get
    End Property

    Public ReadOnly Property NoRules As Boolean
        Get
            ' True only when no rule item has RunRule set, an inspection has started or finished,
            ' and InspectedCount is above 0.
            If Rules.SelectMany(Function(ruleCat) ruleCat.Items).Where(Function(rule) rule.RunRule).Count = 0 AndAlso (InspectionStarted OrElse Inspected) Then
                NoRules = InspectedCount > 0
            Else
                NoRules = False
            End If
        End Get
    End Property

    Public Property AllSlidesStrategyActive As Boolean
        Get
            Return _allSlidesStrategyActive
        End Get
        Set
            _allSlidesStrategyActive = Value
            OnPropertyChanged("AllSlidesStrategyActive")
        End Set
    End Property

    Public Property OpenTab As Integer
        Get
            Return _openTab
        End Get
        Set
            ' Raises PropertyChanged only when the tab index actually changes.
            If _openTab <> Value Then
                _openTab = Value
                OnPropertyChanged("OpenTab")
            End If
        End Set
    End Property

    Public Property AllSlidesOption As Boolean
        Get
            Return _AllSlidesOption
        End Get
        Set
            _AllSlidesOption = Value
            ' Set OnlySelection based on AllSlidesOption
            SlideStrategy.OnlySelection = Not Value
            OnPropertyChanged("AllSlidesOption")
        End Set
    End Property

    Public Property SelectAllRules As Boolean
        Get
            Return _selectAllRules
        End Get
        Set
            _selectAllRules = Value
            ' Applies the selection to the rules before notifying, so the view redraws with the
            ' new state.
            SetRuleSelection(Value)
            OnPropertyChanged("SelectAllRules")
        End Set
    End Property

    Public ReadOnly Property Findings As ConcurrentObservableCollection(Of FindingCategory)
        Get
            ' By slide shown and by rule set gives FindingsByRules; by slide shown and by rule
            ' cleared gives FindingsBySlides; by slide hidden always gives FindingsByRules.
            Findings = If(ShowFindingsBySlide, If(FindingsByRule, FindingsByRules, FindingsBySlides), FindingsByRules)
        End Get
    End Property

    Private _allSlidesStrategy As New SlideStrategy()
    Private _selectedSlidesStrategy As New SlideStrategy()

End Class
End Namespace
