Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Windows.Input
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other

Namespace ProofingLib.ViewModels
    Partial Public Class vmProofing

        ''' <summary>
        ''' Font use over the slides of a run (FontManager): the names in use, each stretch of
        ''' text with its font, how often each font occurs, and the master's body and title fonts.
        ''' </summary>
        <System.Runtime.InteropServices.ComVisible(False)>
        Public Class RunsStatistics
            Public Property Name As String
            Public Property FontsNamesUsing As List(Of String)
            Public Property RunsItems As List(Of FontItem)
            Public Property FontsStatisticDictionary As Dictionary(Of String, Integer)
            Public Property FontSlideBody As List(Of String)
            Public Property FontSlideTitle As String
        End Class

#Region "Collections and options bound by the view"
        ''' <summary>
        ''' Replacing the whole collection raises PropertyChanged so bindings pick up the new
        ''' instance; changes made inside the existing collection are announced by the collection
        ''' itself instead.
        ''' </summary>
        Public Property Configurations As ObservableCollection(Of ConfigItem)
            Get
                Return _configurations
            End Get
            Set(value As ObservableCollection(Of ConfigItem))
                _configurations = value
                OnPropertyChanged("Configurations")
            End Set
        End Property

        Public Property FindingsBySlides As ConcurrentObservableCollection(Of FindingCategory)
            Get
                Return _findingsBySlides
            End Get
            Set(value As ConcurrentObservableCollection(Of FindingCategory))
                _findingsBySlides = value
                OnPropertyChanged("FindingsBySlides")
            End Set
        End Property

        Public Property FindingsByRules As ConcurrentObservableCollection(Of FindingCategory)
            Get
                Return _findingsByRules
            End Get
            Set(value As ConcurrentObservableCollection(Of FindingCategory))
                _findingsByRules = value
                OnPropertyChanged("FindingsByRules")
            End Set
        End Property

        Public Property Rules As ConcurrentObservableCollection(Of RuleCategory)
            Get
                Return _rules
            End Get
            Set(value As ConcurrentObservableCollection(Of RuleCategory))
                _rules = value
                OnPropertyChanged("Rules")
            End Set
        End Property

        ''' <summary>
        ''' Dash names for lines and connectors.
        ''' </summary>
        Public ReadOnly Property LineDash As LineDash
            Get
                ' Created on first read and then reused; the False argument is what separates this
                ' list from ShapeDash, which passes True.
                If _LineDash Is Nothing Then _LineDash = New LineDash(False)
                Return _LineDash
            End Get
        End Property

        ''' <summary>
        ''' Dash names for shape and table borders, which also offer "No Line".
        ''' </summary>
        Public ReadOnly Property ShapeDash As LineDash
            Get
                If _ShapeDash Is Nothing Then _ShapeDash = New LineDash(True)
                Return _ShapeDash
            End Get
        End Property

        Public ReadOnly Property Languages As Language
            Get
                If _Languages Is Nothing Then _Languages = New Language
                Return _Languages
            End Get
        End Property

        ''' <summary>
        ''' RunFindings dereferences this without a check, so it must be assigned before a run; if
        ''' it is Nothing the run fails inside the Try, is only logged, and still counts as an
        ''' inspection.
        ''' </summary>
        Public Property SlideStrategy As SlideStrategy
            Get
                Return _SlideStrategy
            End Get
            Set(value As SlideStrategy)
                _SlideStrategy = value
            End Set
        End Property
#End Region

#Region "Commands"
        ''' <summary>
        ''' This setter and the other command setters raise no change notification, so each command
        ''' has to be assigned before the view binds to it.
        ''' </summary>
        Public Property CloseControl As ICommand
            Get
                Return _CloseControl
            End Get
            Set(value As ICommand)
                _CloseControl = value
            End Set
        End Property

        Public Property HelpControl As ICommand
            Get
                Return _HelpControl
            End Get
            Set(value As ICommand)
                _HelpControl = value
            End Set
        End Property

        Public Property FeedbackControl As ICommand
            Get
                Return _FeedbackControl
            End Get
            Set(value As ICommand)
                _FeedbackControl = value
            End Set
        End Property

        Public Property ImportControl As ICommand
            Get
                Return _ImportControl
            End Get
            Set(value As ICommand)
                _ImportControl = value
            End Set
        End Property

        Public Property RunProofFindings As ICommand
            Get
                Return _RunProofFindings
            End Get
            Set(value As ICommand)
                _RunProofFindings = value
            End Set
        End Property

        Public Property RunExpandAll As ICommand
            Get
                Return _RunExpandAll
            End Get
            Set(value As ICommand)
                _RunExpandAll = value
            End Set
        End Property

        Public Property RunCollapseAll As ICommand
            Get
                Return _RunCollapseAll
            End Get
            Set(value As ICommand)
                _RunCollapseAll = value
            End Set
        End Property
#End Region

#Region "Loading rules and settings"
        ''' <summary>
        ''' Builds the rule list and applies the saved rule selection. Settings are loaded first
        ''' when they are not yet.
        ''' </summary>
        Friend Sub LoadRules()
            Try
                ' Settings are loaded first so that the rule builders below can read
                ' ConfigDictionary.
                If ConfigDictionary Is Nothing Then LoadDefaultConfigValues()
                ' Called before any category is built, so whatever it resets applies to the list
                ' rebuilt here rather than adding to the previous one.
                RuleItem.ResetRuleNumber()
                Rules.Clear()
                ' The order of these Add calls is the order of the categories in the bound list;
                ' each category gets its own code, and the codes jump from 700 to 900.
                Rules.Add(Rules_Colors("Colors", "100"))
                Rules.Add(Rules_FontsTitle("Fonts & Titles", "200"))
                Rules.Add(Rules_LinesOutlines("Lines & Outlines", "300"))
                Rules.Add(Rules_LayoutTransitions("Layout, Transitions & Animations", "400"))
                Rules.Add(Rules_PunctuationLanguage("Punctuation & Language", "500"))
                Rules.Add(Rules_MarginsBulletsIndents("Margins, Bullets & Indents", "600"))
                Rules.Add(Rules_FileSize("File size", "700"))
                Rules.Add(Rules_Confidentiality("Confidentiality", "900"))
                ' Both managers are recreated on every load, but only ConfigRules receives the
                ' saved selection.
                ConfigRules = New RuleManagement
                ConfigPriorityRules = New RuleManagement
                ' The check compares exact strings with the default ordinal equality of
                ' Enumerable.Contains rather than Option Compare Text, so only an empty setting or
                ' exactly "{}" skips Load; a padded value such as " {}" is still passed to
                ' ConfigRules.Load.
                If Not (New String() {"", "{}"}).Contains(My.Settings.ProofingConfigRulesToRun) Then
                    ConfigRules.Load(Rules, My.Settings.ProofingConfigRulesToRun)
                End If
            Catch ex As Exception
                ' The error is logged and swallowed, so a failure part-way leaves Rules holding
                ' only the categories added before it.
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"LoadRules {ex.ToString}", False)
            End Try
        End Sub
#End Region

#Region "Running the rules"
        ''' <summary>
        ''' Runs every ticked rule over the chosen slides (all, or the selected ones) and files the
        ''' findings by slide and by rule.
        ''' </summary>
        Public Sub RunFindings()
            Try
                ' Rules are built on demand, so a first run works even if LoadRules was never
                ' called.
                If Rules.Count = 0 Then LoadRules()
                InspectionStarted = True
                Inspected = False
                ' Results, finding IDs and master colours are reset before the slides are fetched,
                ' so an early exit below still leaves empty results rather than those of the
                ' previous run.
                ClearResults()
                FindingCategory.ResetID()
                FixList.ResetDesignMasterColors()

                SlideStrategy.OnlySelection = Not AllSlidesOption
                Dim slides As SlideRelated.SlideCollection = SlideStrategy.GetSlides()
                ' Exiting here still passes through Finally, so a run with no slides raises
                ' InspectedCount and sets Inspected.
                If slides Is Nothing Then Exit Sub

                ' The RGB of the six accent colours is taken once per run, and the border
                ' dictionary is recreated, so nothing carries over between runs.
                AccentList = {Accent1, Accent2, Accent3, Accent4, Accent5, Accent6}.Select(Function(c) CLng(c.RGB)).ToList()
                borderList = New Dictionary(Of Long, List(Of LineFormat))

                ' Takes a snapshot with ToList, so ticking or unticking rules during the run does
                ' not change which rules run.
                Dim rulesToRun = Rules.SelectMany(Function(c) c.Items).Where(Function(r) r.RunRule).ToList()
                ProgressMax = Math.Max(1, rulesToRun.Count)
                ProgressValue = 0
                IsProgressVisible = True
                For Each rule As RuleItem In rulesToRun
                    ' Each rule's own findings are cleared just before it runs, and it gets a
                    ' fresh RuleSlides over the same slide collection.
                    rule.FindingsItems.Clear()
                    rule.PopulateFindings(New RuleSlides(rule, slides))
                    IncrementProgress()
                Next
                ProgressValue = ProgressMax
                IsProgressVisible = False
                ' The selection is saved only when the whole run gets this far without an
                ' exception.
                SaveRuleSelection()
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"RunFindings {ex.ToString}", False)
            Finally
                ' These run on success, on the early exit and on failure alike, so InspectedCount
                ' counts attempts, not successful runs.
                InspectedCount += 1
                Inspected = True
                InspectionStarted = False
            End Try
        End Sub

        ''' <summary>
        ''' Files a finding of the rule being run under both trees.
        ''' </summary>
        Private Sub AddFinding(rs As RuleSlides, item As FindingItem)
            ' The finding is linked to its rule and added to that rule's list, which RuleCount
            ' reads; the Finding wrapper then copies the slide, layout and group fields so that
            ' AddFindingToModels can place it by slide and by rule.
            item.Rule = rs.RuleItem
            rs.RuleItem.FindingsItems.Add(item)
            AddFindingToModels(New Finding With {
                               .Slide = item.Slide,
                               .CustomLayout = item.CustomLayout,
                               .Rule = rs.RuleItem,
                               .FindingItem = item,
                               .GroupName = item.GroupName,
                               .GroupSort = item.GroupSort})
        End Sub

        ''' <summary>
        ''' The number of rules that found something in this run.
        ''' </summary>
        Private Function RuleCount() As Integer
            ' Counts over all categories, not only the ticked rules, and relies on whatever each
            ' rule's FindingsItems holds.
            Return Rules.SelectMany(Function(c) c.Items).Where(Function(r) r.FindingsItems.Count > 0).Count()
        End Function

        ''' <summary>
        ''' Ordering used when a category is inserted: -1 when b belongs before a (SortName,
        ''' ordinal), so the new category goes in ahead of the first one that sorts after it.
        ''' </summary>
        Private Function CompareCategories(a As FindingCategory, b As FindingCategory) As Integer
            ' Math.Sign turns the arbitrary magnitude of CompareOrdinal into -1, 0 or 1; equal
            ' names give 0, and ordinal order puts "Z" (90) before "a" (97).
            Return Math.Sign(String.CompareOrdinal(b.SortName, a.SortName))
        End Function

        Private Sub ExpandAll()
            SetExpanded(True)
        End Sub

        Private Sub CollapseAll()
            SetExpanded(False)
        End Sub

        Private Sub SetExpanded(value As Boolean)
            ' Walks three levels (category, subcategory, group); anything nested below a group
            ' keeps its own state.
            For Each cat As FindingCategory In Findings
                cat.IsExpanded = value
                For Each subCat As FindingSubCategory In cat.Items
                    subCat.IsExpanded = value
                    For Each group As FindingGroupItem In subCat.Items
                        group.IsExpanded = value
                    Next
                Next
            Next
        End Sub

        ''' <summary>
        ''' Keeps ConfigDictionary in step with the edited settings rows; a border weight row is
        ''' only editable while its dash style is not "No Line".
        ''' </summary>
        Private Sub OnFirstItemPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            Dim item = TryCast(sender, ConfigItem)
            ' Because of Option Compare Text this test on the property name is case-insensitive;
            ' changes to any property other than Value are ignored.
            If item Is Nothing OrElse e.PropertyName <> "Value" OrElse ConfigDictionary Is Nothing Then Return
            ' The dictionary is written before the Configurations check, so it stays current even
            ' when there are no rows; the indexer adds the key if it is missing.
            ConfigDictionary(item.Key) = item.Value
            If Configurations Is Nothing Then Return
            Select Case item.Key
                Case Id_BorderDash
                    Dim weightItem = FindConfigItemByKey(Id_BorderWeight)
                    ' Option Compare Text makes this test case-insensitive, so "no line" also
                    ' disables the weight row, and any other dash value enables it again.
                    If weightItem IsNot Nothing Then weightItem.IsEnabled = item.Value <> "No Line"
                Case Id_TableBorderDash
                    Dim weightItem = FindConfigItemByKey(Id_TableBorderWeight)
                    If weightItem IsNot Nothing Then weightItem.IsEnabled = item.Value <> "No Line"
            End Select
        End Sub

        ''' <summary>
        ''' False for the add-in's own shapes (stamps, sticky notes, agenda items, status
        ''' indicators), which the rules leave alone; finding then names the kind.
        ''' </summary>
        Private Function CheckShapeValid(ByRef finding As String, shape As Shape) As Boolean
            Try
                ' The checks run in this order, so a shape matching more than one kind is reported
                ' as the first match, e.g. a stamp that is also a sticky note gives "Stamp".
                If shape.IsStamp Then
                    finding = "Stamp"
                ElseIf shape.IsStickyNote Then
                    finding = "Sticky note"
                ElseIf shape.IsAgendaItem Then
                    finding = "Agenda item"
                ElseIf shape.IsStatusIndicator Then
                    finding = "Status indicator"
                Else
                    ' The only path that returns True, and finding is left untouched on it.
                    Return True
                End If
            Catch ex As Exception
                ' An exception while reading any of the shape's properties makes the shape count
                ' as not valid, with this label.
                finding = "Unreadable shape"
            End Try
            Return False
        End Function
#End Region

    End Class
End Namespace
