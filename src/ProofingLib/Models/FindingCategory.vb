' Models a tree of proofing findings for a WPF view of a PowerPoint presentation. BaseModel gives
' every node change notification, visibility, selection, expansion, a hide command, tooltip
' wrapping and navigation to the finding's slide, layout, master, shape or text. BaseCategory(Of
' T) keeps a node's children in a sorted collection, passes collection changes on as property
' notifications and registers that collection for cross-thread WPF binding. FindingCategory is the
' top node: it takes a number from a shared counter and works out its fix caption by counting the
' fixed and undoable findings three levels below it. Hiding a node hides its parent once all of
' that parent's children are hidden, and the parent's own setter carries this further up.
Option Compare Text
Option Strict On
Option Explicit On
Imports NetOffice.PowerPointApi
Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace ProofingLib.Models
''' <summary>
''' A node with children of type T, which must derive from BaseModel and have a parameterless
''' constructor.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class BaseCategory(Of T As {BaseModel, New})
Inherits BaseModel
    #Region "Constructors"

    ''' <summary>
    ''' The collection is created before the handler is attached, so every later Add or Insert on it
    ''' raises notifications from this node.
    ''' </summary>
    Sub New()
        Items = New ConcurrentObservableCollection(Of T)
        AddHandler Items.CollectionChanged, AddressOf Items_CollectionChanged
        ' WPF's binding library may be missing (no WPF view to bind then).
        Try
            ' Calling through a separate method means System.Windows.Data is only resolved when
            ' that method is compiled, so a load failure becomes an exception that this Try can
            ' catch and ignore.
            HandleCollectionRegistering()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub HandleCollectionRegistering()
        ' A shared event holds a reference to this instance until the handler removes itself after
        ' it matches this node's collection.
        AddHandler System.Windows.Data.BindingOperations.CollectionRegistering, AddressOf BindingOperations_CollectionRegistering
    End Sub

    #End Region

    ''' <summary>
    ''' The CollectionChanged handler and the binding registration are both tied to the collection
    ''' created in New, not to any collection assigned here later.
    ''' </summary>
    Public Property Items As ConcurrentObservableCollection(Of T)
    ''' <summary>
    ''' The lock object given to WPF for this node's collection, one per instance.
    ''' </summary>
    Private ReadOnly _syncLock As New Object

    ''' <summary>
    ''' Inserts before the first item whose key is ordinally greater, so an equal key goes after the
    ''' items already there. Example: SortNames "A","C" and a new "B" give index 1, so the result is
    ''' A,B,C. The order only holds if the items were already sorted by the same key.
    ''' </summary>
    Public Sub AddOrdered(ByVal newItem As T, Optional orderGroupSortName As Boolean = False)
        Dim indexToAddIn As Integer = 0
        If Items.Count > 0 Then
            If orderGroupSortName Then
                ' An ordinal compare is case-sensitive, so "a" (97) sorts after "Z" (90). A
                ' Nothing key compares as less than any string.
                indexToAddIn = Items.ToList.FindIndex(Function(i) String.Compare(i.GroupSortName, newItem.GroupSortName, StringComparison.Ordinal) > 0)
            Else
                indexToAddIn = Items.ToList.FindIndex(Function(i) String.Compare(i.SortName, newItem.SortName, StringComparison.Ordinal) > 0)
            End If
            ' -1 means no item is greater, so the new item goes at the end.
            If indexToAddIn = -1 Then indexToAddIn = Items.Count
        End If
        ' With an empty collection the index stays 0.
        Items.Insert(indexToAddIn, newItem)
    End Sub


    ''' <summary>
    ''' Raises "Fixed" once for each added item. "Items" is raised for every action, including
    ''' removes, moves and resets.
    ''' </summary>
    Private Sub Items_CollectionChanged(ByVal sender As Object, ByVal e As System.Collections.Specialized.NotifyCollectionChangedEventArgs)
        If e.Action = System.Collections.Specialized.NotifyCollectionChangedAction.Add Then
            For Each added As Object In e.NewItems
                OnPropertyChanged("Fixed")
            Next
        End If
        OnPropertyChanged("Items")
    End Sub
    ''' <summary>
    ''' WPF raises this event for every collection it registers. Only the registration of this
    ''' node's Items acts, and the handler then unsubscribes, so synchronization is enabled at most
    ''' once.
    ''' </summary>
    Private Sub BindingOperations_CollectionRegistering(ByVal sender As Object, ByVal e As System.Windows.Data.CollectionRegisteringEventArgs)
        If Items IsNot Nothing Then
            Dim collection As ConcurrentObservableCollection(Of T) = Items
            If Object.Equals(e.Collection, collection) Then
                ' Lets the WPF binding engine read the collection under _syncLock, so it can be
                ' changed from threads other than the UI thread.
                System.Windows.Data.BindingOperations.EnableCollectionSynchronization(collection, Me._syncLock)
                RemoveHandler System.Windows.Data.BindingOperations.CollectionRegistering, AddressOf BindingOperations_CollectionRegistering
            End If
        End If
    End Sub

End Class
#Disable Warning BC42301 ' XML comment block must be immediately preceded by a language element
''' <summary>
''' This is the base class for any issues found to be fixed BY This addin (The FindingGroup Class) 
''' </summary>
#Enable Warning BC42301 ' XML comment block must be immediately preceded by a language element
''' <summary>
''' Base of every node in the findings tree: property change notification plus the visibility,
''' selection and expansion state that the view binds to.
''' </summary>
Public MustInherit Class BaseModel
Implements INotifyPropertyChanged
    
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises the event on whichever thread the setter runs, with no dispatcher marshalling.
    ''' </summary>
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

#Region "Properties"

    Private _Id As String
    ''' <summary>
    ''' Unlike the other setters, Id raises no notification.
    ''' </summary>
    Public Property Id As String
        Get
            Return _Id
        End Get
        Set(ByVal value As String)
            _Id = value
        End Set
    End Property

    Private _name As String
    Public Property Name As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            OnPropertyChanged("Name")
        End Set
    End Property

    Private _level As Integer
    ''' <summary>
    ''' Exposed as Long but stored as Integer: CInt throws OverflowException for values outside the
    ''' Integer range, such as 3,000,000,000.
    ''' </summary>
    Public Property Level As Long
        Get
            Return _level
        End Get
        Set(ByVal value As Long)
            _level = CInt(value)
            OnPropertyChanged("Level")
        End Set
    End Property

    Private _sortName As String
    Public Property SortName As String
        Get
            Return _sortName
        End Get
        Set(ByVal value As String)
            _sortName = value
            OnPropertyChanged("SortName")
        End Set
    End Property

    Private _groupSortName As String = Nothing
    ''' <summary>
    ''' The second sort key, used by AddOrdered when orderGroupSortName is True. Defaults to
    ''' Nothing.
    ''' </summary>
    Public Property GroupSortName As String
        Get
            Return _groupSortName
        End Get
        Set(ByVal value As String)
            _groupSortName = value
            OnPropertyChanged("GroupSortName")
        End Set
    End Property

#End Region
#Region "Props if Visible to User"

    Private _isSelected As Boolean
    ''' <summary>
    ''' Setting True navigates after notifying, every time, even if the node was already selected.
    ''' Setting False only notifies.
    ''' </summary>
    Public Property IsSelected As Boolean
        Get
            Return _isSelected
        End Get
        Set(ByVal value As Boolean)
            _isSelected = value
            OnPropertyChanged("IsSelected")
            If value = True Then Navigate()
        End Set
    End Property

    Private _runWithoutSelection As Boolean
    ''' <summary>
    ''' Also raises "Fixed" so that fix-state bindings re-read. FindingCategory reports Fixing while
    ''' this is True.
    ''' </summary>
    Public Property IsBatchMode As Boolean
        Get
            Return _runWithoutSelection
        End Get
        Set(ByVal value As Boolean)
            _runWithoutSelection = value
            OnPropertyChanged("IsBatchMode")
            OnPropertyChanged("Fixed")
        End Set
    End Property

    ''' <summary>
    ''' A private auto-property that starts True, so new nodes are shown.
    ''' </summary>
    Private Property _IsVisible As Boolean = True
    ''' <summary>
    ''' Either value runs the parent check afterwards. That check only ever hides parents and never
    ''' shows them again.
    ''' </summary>
    Public Property IsVisible As Boolean
        Get
            Return _IsVisible
        End Get
        Set(ByVal value As Boolean)
            _IsVisible = value
            OnPropertyChanged("IsVisible")
            HideParentIfChildrenNotVisible()
        End Set
    End Property

    ''' <summary>
    ''' Hides the parent object if all child items are hidden
    ''' </summary>
    Private Sub HideParentIfChildrenNotVisible()
        ' Branches on the runtime type. A FindingItem may sit under both a rule branch and a slide
        ' branch, and each is checked on its own. Example: a slide branch with three items, two
        ' already hidden. Hiding the third counts 0 visible, so the branch is hidden, and its
        ' setter repeats this one level up. A parent with no items is left alone.
        If TypeOf Me Is FindingItem Then
            Dim myItem = CType(Me, FindingItem)
            Dim visibleChildCount = 0
            If myItem.ParentRuleBranch IsNot Nothing Then
                If myItem.ParentRuleBranch.Items.Count > 0 Then
                    For Each child In myItem.ParentRuleBranch.Items
                        If child.IsVisible Then
                            visibleChildCount += 1
                        End If
                    Next
                    If visibleChildCount = 0 Then
                        myItem.ParentRuleBranch.IsVisible = False
                    End If
                    ' Resets the count so the rule branch's visible children are not added into
                    ' the slide branch's count.
                    visibleChildCount = 0
                End If
            End If
            If myItem.ParentSlideBranch IsNot Nothing Then
                If myItem.ParentSlideBranch.Items.Count > 0 Then
                    For Each child In myItem.ParentSlideBranch.Items
                        If child.IsVisible Then
                            visibleChildCount += 1
                        End If
                    Next
                    If visibleChildCount = 0 Then
                        myItem.ParentSlideBranch.IsVisible = False
                    End If
                End If
            End If

        ElseIf TypeOf Me Is FindingGroupItem Then
            Dim myItem = CType(Me, FindingGroupItem)

            Dim visibleChildCount = 0
            ' A FindingGroupItem has a single Parent, whose children are counted the same way.
            If myItem.Parent.Items.Count > 0 Then
                For Each child In myItem.Parent.Items
                    If child.IsVisible Then
                        visibleChildCount += 1
                    End If
                Next
                If visibleChildCount = 0 Then
                    myItem.Parent.IsVisible = False
                End If
            End If

        ElseIf TypeOf Me Is FindingSubCategory Then
            Dim myItem = CType(Me, FindingSubCategory)
            Dim visibleChildCount = 0
            If myItem.ParentRule IsNot Nothing Then
                If myItem.ParentRule.Items.Count > 0 Then
                    For Each child In myItem.ParentRule.Items
                        If child.IsVisible Then
                            visibleChildCount += 1
                        End If
                    Next
                    If visibleChildCount = 0 Then
                        myItem.ParentRule.IsVisible = False
                    End If
                    ' Resets the count before the slide parent is checked.
                    visibleChildCount = 0
                End If
            End If
            If myItem.ParentSld IsNot Nothing Then
                If myItem.ParentSld?.Items.Count > 0 Then
                    For Each child In myItem.ParentSld.Items
                        If child.IsVisible Then
                            visibleChildCount += 1
                        End If
                    Next
                    If visibleChildCount = 0 Then
                        myItem.ParentSld.IsVisible = False
                    End If

                End If
            End If

        End If

    End Sub

#End Region

    Private _isExpanded As Boolean = True 'Controls whether to display the children or not. only applicable to Categories
    Public Property IsExpanded As Boolean
        Get
            Return _isExpanded
        End Get
        Set(ByVal value As Boolean)
            _isExpanded = value
            OnPropertyChanged("IsExpanded")
        End Set
    End Property

#Region "Commands"

    Private _HideCommand As System.Windows.Input.ICommand
    Public Property HideCommand As System.Windows.Input.ICommand
        Get
            ' Each read returns a new command that calls CloseItem.
            Return New QuaveVan.ProofingLib.Other.ActionCommand(Sub(o) CloseItem())
        End Get
        Set(ByVal value As System.Windows.Input.ICommand)
            _HideCommand = value
        End Set
    End Property

    Private _Fixed As Boolean
    Public Property Fixed As Boolean
        Get
            Return _Fixed
        End Get
        Set(ByVal value As Boolean)
            ' Notifies without looking at or changing any children.
            _Fixed = value
            OnPropertyChanged("Fixed")
            OnPropertyChanged("Fixed")
        End Set
    End Property

#End Region

    Private _toggleExpandCommand As System.Windows.Input.ICommand
    Public ReadOnly Property ToggleExpandCommand As System.Windows.Input.ICommand
        Get
            If _toggleExpandCommand Is Nothing Then
                ' Created on first read and reused after that.
                _toggleExpandCommand = New RelayCommand(Sub(o) ToggleExpand())
            End If
            Return _toggleExpandCommand
        End Get
    End Property
    Private Sub ToggleExpand()
        IsExpanded = Not IsExpanded
    End Sub

    ''' <summary>
    ''' Hides this node, which triggers the parent cascade. For a group it may also untick the rule
    ''' of its first child, and then it hides every child. Any exception ends the method silently
    ''' and skips the remaining steps.
    ''' </summary>
    Private Sub CloseItem()
        Try
            IsVisible = False
            ' Compares type names rather than types, so a subclass with another name does not
            ' match. Under Option Compare Text the comparison also ignores case.
            If Me.GetType.Name = GetType(FindingGroupItem).Name Then
                Dim rule = TryCast(Me, FindingGroupItem)
                If rule.Items(0).Rule.RunRule Then
                    Dim msg As String = $"Do you wish to also exclude (untick) the ""{rule.Items(0).Rule.Name}"" rule from the Inspect list?"
                    Const cTitle As String = ""
                    Dim response As MsgBoxResult = CommonBL.MyMsgBox(msg, MsgBoxStyle.YesNoCancel, cTitle, False, False)
                    ' Only Yes changes RunRule. No and Cancel leave the rule ticked, and the node
                    ' stays hidden either way.
                    If response = vbYes Then
                        rule.Items(0).Rule.RunRule = False
                    End If
                End If

            End If

            If Me.GetType.Name = GetType(FindingItem).Name Then
                Dim item = TryCast(Me, FindingItem)
                ' Only the slide branch is rechecked here. The IsVisible setter has already
                ' checked both parents.
                If item.ParentSlideBranch IsNot Nothing AndAlso Not item.ParentSlideBranch.Items.Any(Function(child) child.IsVisible) Then
                    item.ParentSlideBranch.IsVisible = False
                End If
            ElseIf Me.GetType.Name = GetType(FindingGroupItem).Name Then
                Dim item = TryCast(Me, FindingGroupItem)
                ' Each child's IsVisible setter runs the parent check again, and the group itself
                ' is already hidden by this point.
                For Each child In item.Items
                    child.IsVisible = False
                Next
            End If

        Catch ex As Exception
        End Try

    End Sub

    Public Property Tooltip As String
        Get
            ' The stored text is wrapped at 80 characters on every read. The stored value itself
            ' keeps its original spacing.
            Return FormatString(_tooltip)
        End Get
        Set(value As String)
            _tooltip = value
            OnPropertyChanged("Tooltip")
        End Set
    End Property
    Dim _tooltip As String

    ''' <summary>
    ''' Turns a fix state into a button caption. NotFixed and Fix both show "Fix", and NoItems and
    ''' any unlisted value give "".
    ''' </summary>
    Friend Function StateAsString(ByVal state As FixState) As String
        Select Case state
            Case FixState.NoItems : Return ""
            Case FixState.NotFixed : Return "Fix"
            Case FixState.Delete : Return "Delete"
            Case FixState.Deleted : Return "Deleted"
            Case FixState.DeleteAll : Return "Delete All"
            Case FixState.Show : Return "Show"
            Case FixState.ShowAll : Return "Show All"
            Case FixState.Fix : Return "Fix"
            Case FixState.Fixing : Return "Fixing..."
            Case FixState.FixedNoUndo : Return "Fixed"
            Case FixState.FixedUndo : Return "Undo"
            Case FixState.FixedUndoAll : Return "Undo All"
            Case FixState.FixAll : Return "Fix All"
            Case FixState.Compress : Return "Compress"
            Case Else
                Return ""
        End Select

    End Function

    ''' <summary>
    ''' Breaks a line before any word that would push the line past maxLength characters (80 by
    ''' default), counting its trailing space. Example: words of 50 and 40 characters give 51, then 51+41=92, so the second
    ''' word starts a new line. Runs of spaces collapse to one, and words are never split. Nothing
    ''' returns Nothing, and "" returns "".
    ''' </summary>
    Public Function FormatString(ByVal input As String, Optional ByVal maxLength As Integer = 80) As String
        If input Is Nothing Then Return Nothing

        ' Only spaces split words, so tabs and line breaks stay inside a word.
        Dim words As String() = input.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
        Dim sb As New System.Text.StringBuilder()
        Dim lineLength As Integer = 0
        For Each word As String In words
            ' The + 1 counts the trailing space. A first word of 80 or more characters also meets
            ' this test, so the result then begins with a line break.
            If lineLength + word.Length + 1 > maxLength Then
                sb.Append(Environment.NewLine)
                lineLength = 0
            End If

            sb.Append(word + " ")
            lineLength += word.Length + 1
        Next

        ' TrimEnd removes the space added after the last word.
        Return sb.ToString().TrimEnd
    End Function

    ''' <summary>
    ''' Runs only for a FindingItem. It opens the first target that applies: the slide, else for
    ''' SlideDesign rules the custom layout, else the master. It then selects the shape and text,
    ''' opens any toggle and tab, and finally allows highlight navigation.
    ''' </summary>
    Private Sub Navigate()
        If TypeOf Me Is FindingItem Then
            Dim item = TryCast(Me, FindingItem)

            Dim navigator As New Navigate()
            If item.Slide IsNot Nothing Then
                CommonBL.ZoomFitToWindow()
                navigator.ToSlideView(item.Slide)
                item.Highlight = item.DoHighlight
            ElseIf item.Rule.RuleItemItemType = RuleItem.RuleItemType.SlideDesign AndAlso item.CustomLayout IsNot Nothing Then
                CommonBL.ZoomFitToWindow()
                navigator.ToCustomLayout(item.CustomLayout)
                item.Highlight = item.DoHighlight 
            ElseIf item.Rule.RuleItemItemType = RuleItem.RuleItemType.SlideDesign AndAlso item.Design IsNot Nothing Then
                CommonBL.ZoomFitToWindow()
                navigator.ToSlideMaster(item.Design)
                item.Highlight = item.DoHighlight
            End If
            If item.OnSelectionSelectShape AndAlso item.Shape IsNot Nothing Then

                Try
                    ' If exactly one shape is selected and it is this one, nothing is selected
                    ' again. With zero or several shapes selected, the shape is selected if its Id
                    ' is above 0.
                    If AddinCore.Appl.ActiveWindow.Selection.ShapeCount = 1 Then
                        If AddinCore.Appl.ActiveWindow.Selection.ShapeRange(1).Id <> item.Shape.Id Then 'if not selected already then select it
                            ' Select runs on a thread-pool task, so navigation does not wait for
                            ' it and any exception stays inside the task.
                            Task.Run(Sub() item.Shape.Select())
                        End If
                    Else

                        Try
                            If item.Shape.Id > 0 Then
                                Task.Run(Sub() item.Shape.Select())
                            End If
                        Catch ex As Exception
                            'Do nothing. SHape cant be found on that slide (e.g. title on Comment Slide)
                        End Try

                    End If

                Catch ex As Exception

                End Try


            End If
            If item.TextRange IsNot Nothing Then
                'running as a task seems to make selection quicker and not blocked off by other processes
                Task.Run(Sub() item.TextRange.Select()) 'Always select the text range
            End If

            ' Under Option Compare Text, Nothing compares equal to "", so an unset toggle is
            ' skipped.
            If item.OnSelectionOpenToggle <> "" Then
                Try
                    ' ExecuteMso flips the toggle, so it only runs when the toggle is not already
                    ' pressed. If this fails, it waits 20 ms and tries once more, and a second
                    ' failure is ignored.
                    If Not AddinCore.Appl.CommandBars.GetPressedMso(item.OnSelectionOpenToggle) Then
                        AddinCore.Appl.CommandBars.ExecuteMso(item.OnSelectionOpenToggle)
                    End If
                Catch ex As Exception
                    Threading.Thread.Sleep(20)
                    Try
                        If Not AddinCore.Appl.CommandBars.GetPressedMso(item.OnSelectionOpenToggle) Then
                            AddinCore.Appl.CommandBars.ExecuteMso(item.OnSelectionOpenToggle)
                        End If
                    Catch
                    End Try
                End Try
            End If


            If item.OnSelectionOpenTab <> "" Then
                Try
                    ' If the tab cannot be activated, the error is ignored.
                    PTRibbon.myRibbon.ActivateTabMso(item.OnSelectionOpenTab)
                Catch ex As Exception

                End Try
            End If
            ' Set only after all selection steps have been queued, and only for FindingItem nodes.
            QuaveVan.MarchingAnts.ShapeHighlighter.AllowHighlightNavigate = True
        End If
    End Sub

End Class
#Disable Warning BC42301 ' XML comment block must be immediately preceded by a language element
''' <summary>
''' Contains the Findings and the FixText to appear at the highest level in the GUI
''' </summary>
#Enable Warning BC42301 ' XML comment block must be immediately preceded by a language element
''' <summary>
''' The top node of the tree. Each construction adds 1 to the shared counter and stores the result
''' in CatID, so the first category gets 1 and the next 2. After ResetID the next one gets 1 again.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class FindingCategory
Inherits BaseCategory(Of FindingSubCategory)
    Sub New()
        _id += 1
        CatID = _id
    End Sub

    Private Shared _id As Integer = 0
    ''' <summary>
    ''' This shared Id hides BaseModel's instance Id. It returns the last number given out, not this
    ''' category's number, which is CatID.
    ''' </summary>
    Public Shared ReadOnly Property Id As Integer
        Get
            Return _id 
        End Get
    End Property

    Protected Friend Shared Sub ResetID()
        _id = 0
    End Sub


    Public Property FixCommand As System.Windows.Input.ICommand
    Private _fixText As String
    ''' <summary>
    ''' The getter ignores any stored text and works out the caption from FixState on each read. A
    ''' value that is set only raises notifications and is replaced on the next read.
    ''' </summary>
    Public Property FixTextL1 As String  'Used by both L1 and L2
        Get
            _fixText = StateAsString(FixState)
            Return _fixText
        End Get
        Set(ByVal value As String)
            _fixText = value
            OnPropertyChanged("FixTextL1")
            OnPropertyChanged("Fixed")
        End Set
    End Property

    ''' <summary>
    ''' Counts the leaf findings three levels down: subcategory, its items, then their items.
    ''' Example: 4 leaves all fixed with 1 undoable gives FixedUndo ("Undo"), and 3 of 4 fixed gives
    ''' NotFixed ("Fix"). Batch mode gives Fixing whatever the counts. Subcategories with no leaves
    ''' make both counts 0, which gives FixedNoUndo.
    ''' </summary>
    Private Function FixState() As FixState
        If Items Is Nothing OrElse Items.Count <= 0 Then Return FixState.NoItems
        Dim totCountFixed = 0
        Dim totCanUndo = 0
        Dim totCount = 0

        For Each subItem In Items
            For Each idItem In subItem.Items
                For Each colItem In idItem.Items

                    totCount += 1
                    If colItem.Fixed Then totCountFixed += 1
                    If colItem.CanUndo Then totCanUndo += 1
                Next
            Next
        Next
        If IsBatchMode Then
            FixState = FixState.Fixing
        ElseIf totCountFixed = totCount Then
            If totCanUndo > 0 Then
                FixState = FixState.FixedUndo
            Else
                FixState = FixState.FixedNoUndo
            End If
        Else
            FixState = FixState.NotFixed
        End If
    End Function

    Private _fixed As Boolean
    ''' <summary>
    ''' True only when every subcategory reports Fixed, so an empty Items gives True. Nothing is
    ''' stored; the value is worked out on each read.
    ''' </summary>
    Public ReadOnly Property Fixed As Boolean
        Get
            For Each rule As FindingSubCategory In Items
                If Not rule.Fixed Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Both values are worked out on demand and changes to leaves raise nothing here, so callers
    ''' use this to make bindings re-read them.
    ''' </summary>
    Public Sub UpdateFixText()

        OnPropertyChanged("Fixed")
        OnPropertyChanged("FixTextL1")
    End Sub
    Private _catID As Integer

    ''' <summary>
    ''' Holds the number this instance took from the shared counter when it was constructed.
    ''' </summary>
    Public Property CatID As Integer
        Get
            Return _catID
        End Get
        Set(value As Integer)
            _catID = value
            OnPropertyChanged("CatID")
        End Set
    End Property

    Private _Slide As Slide
    Public Property Slide As Slide
        Get
            Return _Slide
        End Get
        Set(ByVal value As Slide)
            _Slide = value
            OnPropertyChanged("Slide")
        End Set
    End Property

    Dim _customLayout As CustomLayout
    ''' <summary>
    ''' Gets or sets the custom layout
    ''' </summary>
    Public Property CustomLayout As CustomLayout
        Get
            Return _customLayout
        End Get
        Set(value As CustomLayout)
            _customLayout = Value
            OnPropertyChanged("CustomLayout")
        End Set
    End Property

    Private _Rule As RuleItem
    Public Property Rule As RuleItem
        Get
            Return _Rule
        End Get
        Set(ByVal value As RuleItem)
            _Rule = value
            OnPropertyChanged("Rule")
        End Set
    End Property


    Private _SlideName As String
    'Gets the slide name
    Public ReadOnly Property SlideName As String
        Get
            ' With no slide, ?. gives Nothing and & treats it as empty, so the result is "Slide ".
            Return "Slide " & _Slide?.SlideNumber
        End Get
    End Property

    Private _Selected As Boolean
    Public Property Selected As Boolean
        Get
            Return _Selected
        End Get
        Set(ByVal value As Boolean)
            _Selected = value
            OnPropertyChanged("Selected")
        End Set
    End Property

    Private _priority As Priority
    Public Property Priority As Priority
        Get
            Return _priority
        End Get
        Set(ByVal value As Priority)
            _priority = value
            OnPropertyChanged("Priority")
        End Set
    End Property

End Class
End Namespace
