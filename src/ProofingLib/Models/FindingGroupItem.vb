Option Compare Text
Imports QuaveVan.Features.Colors.ColorExtensions

Namespace ProofingLib.Models

    ''' <summary>
    ''' The third tree level: findings of one kind (same GroupName) under a sub-category, with a
    ''' command that fixes all of them.
    ''' </summary>
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class FindingGroupItem
        Inherits BaseCategory(Of FindingItem)

        ''' <summary>
        ''' Back-reference to the owning sub-category; UpdateFixText pushes its refresh upward
        ''' through it, and a group with no parent simply stops there.
        ''' </summary>
        Private _parent As FindingSubCategory
        Public Property Parent As FindingSubCategory
            Get
                Return _parent
            End Get
            Set(value As FindingSubCategory)
                _parent = value
                OnPropertyChanged("Parent")
            End Set
        End Property

        Private _colorBefore As ColorDef
        Public Property ColorBefore As ColorDef
            Get
                Return _colorBefore
            End Get
            Set(value As ColorDef)
                _colorBefore = value
                OnPropertyChanged("ColorBefore")
            End Set
        End Property

        Private _colorAfter As ColorDef
        Public Property ColorAfter As ColorDef
            Get
                Return _colorAfter
            End Get
            Set(value As ColorDef)
                _colorAfter = value
                OnPropertyChanged("ColorAfter")
            End Set
        End Property

        Private _isColor As Boolean
        Public Property IsColor As Boolean
            Get
                Return _isColor
            End Get
            Set(value As Boolean)
                _isColor = value
                OnPropertyChanged("IsColor")
            End Set
        End Property

        ''' <summary>
        ''' Plain auto-property that raises no PropertyChanged, so a binding only sees a value
        ''' assigned before it first reads it.
        ''' </summary>
        Public Property FixCommand As System.Windows.Input.ICommand

        ''' <summary>
        ''' The colour choices offered for the whole group (colour findings only).
        ''' </summary>
        Public ReadOnly Property FixCommands As ConcurrentObservableCollection(Of System.Windows.Input.ICommand)
            Get
                ' Computed from this group by Other.FixList.GenerateAll on each read and not
                ' cached here.
                Return Other.FixList.GenerateAll(Me)
            End Get
        End Property

        ''' <summary>
        ''' Summarises the group's findings the way FindingSubCategory does for its groups.
        ''' </summary>
        Friend ReadOnly Property FixState As FixState
            Get
                ' A missing or empty list returns NoItems before any counting, so the checks below
                ' can compare counts against a non-zero total.
                If Items Is Nothing OrElse Items.Count <= 0 Then Return FixState.NoItems
                ' Each count is a separate pass over Items; the order of the checks below decides
                ' which count wins.
                Dim fixCount = Items.Where(Function(f) f.Fixed).Count()
                Dim undoCount = Items.Where(Function(f) f.CanUndo).Count()
                Dim deleteCount = Items.Where(Function(f) f.ShowMenuOptions = FindingItem.MenuOptions.Delete).Count()
                Dim showCount = Items.Where(Function(f) f.ShowMenuOptions = FindingItem.MenuOptions.Compress OrElse f.ShowMenuOptions = FindingItem.MenuOptions.Navigate).Count()

                ' Batch mode wins over every count. For 3 items: all 3 fixed gives FixedUndoAll or
                ' FixedNoUndo, 1 fixed gives FixAll, none fixed with one to compress or navigate
                ' gives Show, all 3 delete-only gives DeleteAll, and 2 of 3 delete-only falls
                ' through to FixAll.
                If IsBatchMode Then
                    Return FixState.Fixing
                ElseIf fixCount = Items.Count Then
                    ' FixedUndoAll needs only one fixed item that can still be undone.
                    Return If(undoCount > 0, FixState.FixedUndoAll, FixState.FixedNoUndo)
                ElseIf fixCount > 0 Then
                    Return FixState.FixAll
                ElseIf showCount > 0 Then
                    Return FixState.Show
                ElseIf deleteCount = Items.Count Then
                    Return FixState.DeleteAll
                Else
                    Return FixState.FixAll
                End If
            End Get
        End Property

        Public ReadOnly Property FixTextL3 As String
            Get
                ' Recomputed from FixState on each read; bindings see a change only when
                ' UpdateFixText raises FixTextL3.
                Return StateAsString(FixState)
            End Get
        End Property

        ''' <summary>
        ''' Refreshes this group's state, then its sub-category (which refreshes the categories).
        ''' </summary>
        Public Sub UpdateFixText()
            ' An empty group counts as not fixed, since All alone would be True for no items.
            Fixed = Items.Count > 0 AndAlso Items.All(Function(f) f.Fixed)
            ' FixTextL3 has no setter, so its change has to be announced by hand after Fixed is
            ' updated.
            OnPropertyChanged("FixTextL3")
            Parent?.UpdateFixText()
        End Sub
    End Class

End Namespace
