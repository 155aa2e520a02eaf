' Holds the category models that group proofing findings for tree views. PropertyChange pairs a
' before value with an after value. FindingSubCategory sits between the findings and two parent
' categories: it reads the FindingItem objects inside each of its FindingGroupItem children to
' derive one fix state, and UpdateFixText pushes change notifications up to both parents.
' RuleCategory holds rules behind one checkbox: setting Selected pushes the value down to every
' rule's RunRule, and SyncCheckbox recomputes the checkbox from the rules without pushing it back
' down.
Namespace ProofingLib.Models

    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class PropertyChange(Of T)
        Public Property Before As T
        Public Property After As T
        Public Sub New(before As T, after As T)
            Me.Before = before
            Me.After = after
        End Sub

    End Class

    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class FindingSubCategory
        Inherits BaseCategory(Of FindingGroupItem)


        ''' <summary>
        ''' The same sub-category hangs under two trees, the slide view and the rule view, so it
        ''' keeps one parent for each. Either may be Nothing, and UpdateFixText skips an unset
        ''' parent.
        ''' </summary>
        Private _parentSld As FindingCategory


        Private _parentRule As FindingCategory
        Private _priority As Priority
        ''' <summary>
        ''' Starts True, so the fix-all option is shown unless a caller turns it off.
        ''' </summary>
        Private _showFixAll As Boolean = True
        Private _FixCommand As System.Windows.Input.ICommand
        Private _fixText As String
        Private _fixed As Boolean


#Region "Link back to parents - TreeView requirement"

        Public Property ParentSld() As FindingCategory
            Get
                Return _parentSld
            End Get
            Set(value As FindingCategory)
                _parentSld = value
                OnPropertyChanged("ParentSld")
            End Set
        End Property

        Public Property ParentRule() As FindingCategory
            Get
                Return _parentRule
            End Get
            Set(value As FindingCategory)
                _parentRule = value
                OnPropertyChanged("ParentRule")
            End Set
        End Property
#End Region

        Public Property Priority() As Priority
            Get
                Return _priority
            End Get
            Set(value As Priority)
                _priority = value
                OnPropertyChanged("Priority")
            End Set
        End Property

        Public Property ShowFixAll() As Boolean
            Get
                Return _showFixAll
            End Get
            Set(value As Boolean)
                _showFixAll = value
                OnPropertyChanged("ShowFixAll")
            End Set
        End Property

        ''' <summary>
        ''' Setting this raises no PropertyChanged, so a binding only sees the command present when
        ''' it first reads the property.
        ''' </summary>
        Public Property FixCommand As System.Windows.Input.ICommand
            Get
                Return _FixCommand
            End Get
            Set(value As System.Windows.Input.ICommand)
                _FixCommand = value
            End Set
        End Property

        Public Property FixTextL2() As String
            Get
                ' The text is recomputed from FixState on every read, so a value stored through
                ' the setter is overwritten on the next get.
                _fixText = StateAsString(FixState)
                Return _fixText
            End Get
            Set(value As String)
                _fixText = value
                ' The setter's real effect is the notification cascade in UpdateFixText, which
                ' makes bound views re-read FixTextL2.
                UpdateFixText()
            End Set
        End Property

        Friend ReadOnly Property FixState As FixState
            Get
                ' Nothing or empty Items gives NoItems before any counting is done.
                If Items Is Nothing OrElse Items.Count <= 0 Then Return FixState.NoItems

                Dim FixCount As Integer = 0
                Dim UndoCount As Integer = 0
                Dim DeleteCount As Integer = 0
                Dim ShowCount As Integer = 0
                Dim ItemCount As Integer = 0

                ' Counts every finding two levels down, across all groups, so the state reflects
                ' the whole sub-category and not single groups.
                For Each sld As FindingGroupItem In Items
                    For Each fnd As FindingItem In sld.Items
                        ItemCount += 1
                        If fnd.Fixed Then FixCount += 1
                        If fnd.CanUndo Then UndoCount += 1
                        ' These are equality tests, so a finding whose ShowMenuOptions combines
                        ' several flags is counted as neither Delete nor Compress.
                        If fnd.ShowMenuOptions = FindingItem.MenuOptions.Delete Then DeleteCount += 1
                        If fnd.ShowMenuOptions = FindingItem.MenuOptions.Compress Then ShowCount += 1
                    Next
                Next

                ' Batch mode wins over all counts. The checks below run in order: with 3 findings
                ' of which 1 is fixed the result is FixAll, and with all 3 fixed and at least one
                ' undoable it is FixedUndoAll.
                If IsBatchMode Then
                    Return FixState.Fixing
                ElseIf FixCount = ItemCount Then
                    If UndoCount > 0 Then
                        Return FixState.FixedUndoAll
                    Else
                        Return FixState.FixedNoUndo
                    End If
                ElseIf FixCount > 0 Then
                    Return FixState.FixAll
                ElseIf ShowCount > 0 Then
                    Return FixState.Show
                ElseIf DeleteCount > 0 AndAlso DeleteCount = ItemCount Then
                    Return FixState.DeleteAll
                Else
                    Return FixState.FixAll
                End If
            End Get
        End Property

        'check if ALL sub-categories are fixed


        Public ReadOnly Property Fixed() As Boolean
            Get
                ' Stops at the first unfixed group. If Items is empty the loop does not run and
                ' the result is True.
                For Each sub1 As FindingGroupItem In Items
                    If sub1.Fixed = False Then Return False
                Next

                Return True

            End Get
        End Property


        Public Sub UpdateFixText()
            ' Raises change events for the derived properties first, then asks both parent
            ' categories to refresh, so a change in a finding propagates up to the top of each
            ' tree.
            OnPropertyChanged("FixTextL2")
            OnPropertyChanged("Level")
            OnPropertyChanged("Fixed")
            ParentSld?.UpdateFixText()
            ParentRule?.UpdateFixText()
        End Sub
    End Class

    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class RuleCategory
        Inherits BaseCategory(Of RuleItem)

        <System.Runtime.InteropServices.ComVisible(False)>
        Public Enum RuleType
            Slide
            SlideDesign
            Presentation
        End Enum

        ''' <summary>
        ''' New rule categories count as slide-level until set otherwise.
        ''' </summary>
        Private _RuleCatType As RuleType = RuleType.Slide

        Public Property RuleCatType() As RuleType
            Get
                Return _RuleCatType
            End Get
            Set(value As RuleType)
                _RuleCatType = value
                OnPropertyChanged("RuleCatType")
            End Set
        End Property


        Private _Selected As Boolean
        Public Property Selected As Boolean
            Get
                Return _Selected
            End Get
            Set(value As Boolean)
                _Selected = value
                ' Pushes the checkbox value down to every rule before notifying, so views bound to
                ' the rules and to the category update together.
                SelectChildren(value)
                OnPropertyChanged("Selected")
            End Set
        End Property

        Private _priority As Priority
        Public Property Priority() As Priority
            Get
                Return _priority
            End Get
            Set(value As Priority)
                _priority = value
                OnPropertyChanged("Priority")
            End Set
        End Property


        Friend Sub SyncCheckbox()
            ' Counts the rules that will run. Selected becomes True only when all of them run:
            ' with 3 rules of which 2 run it becomes False, and an empty Items gives 0 = 0 and so
            ' True.
            Dim sum = Items.Sum(Function(item) If(item.RunRule, 1, 0))
            ' The first = assigns and the second compares. The backing field is set directly, so
            ' the RunRule values of the rules are left as they are.
            _Selected = sum = Items.Count
            OnPropertyChanged("Selected")
        End Sub


        Private Sub SelectChildren(value As Boolean)
            For Each fnd In Items
                fnd.RunRule = value
            Next
        End Sub

    End Class


End Namespace
