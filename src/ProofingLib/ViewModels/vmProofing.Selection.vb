' Runs "fix all" for whichever node of the findings tree a command points at, and sets which
' proofing rules are selected. Fix_AllChildren checks the command's FindingGroupItem,
' FindingSubCategory and FindingCategory in that order and handles only the first one that is set.
' Group and subcategory fixes are fed through a DispatcherTimer that ticks every 5 ms; each tick
' runs fixes until about 50 ms have passed, and counters captured by the lambdas carry progress
' from one tick to the next. Category fixes run in one synchronous pass. Option Compare Text makes
' the settings string check in SetPriorityRuleSelection case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Collections.Concurrent
Imports System.Windows.Threading
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports QuaveVan.ProofingLib.Other.EnumsNS
Imports NetOffice
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ProofingLib.Models.EnumsNS

Namespace ProofingLib.ViewModels
Partial Public Class vmProofing
    Inherits Models.BaseModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Any exception that reaches the outer Try is swallowed. In the category branch this means one
    ''' failing fix leaves the rest of the category unfixed.
    ''' </summary>
    Private Sub Fix_AllChildren(actionCmd As ActionCommand)

        Try

            If actionCmd?.FindingGroupItem IsNot Nothing Then

                With actionCmd.FindingGroupItem
                    Dim visibleItemsCount As Integer = .Items.Where(Function(item) item.Fixed).Count()
                    ' Counts items whose menu option is Compress or Navigate. If any exist, the
                    ' command toggles the group's expansion instead of fixing it.
                    Dim visibleFixedItemsCount As Integer = .Items.Where(Function(item) {FindingItem.MenuOptions.Compress, FindingItem.MenuOptions.Navigate}.Contains(item.ShowMenuOptions)).Count()
                    ' The loop bound is read once here, so items added to the group after the run
                    ' starts are not fixed by it.
                    Dim visibleMenuActionCount As Integer = .Items.Count

                    ' A group already fixed without undo only shows a message and is not run
                    ' again.
                    If actionCmd.FindingGroupItem.FixState = FixState.FixedNoUndo Then
                        MyMsgBox(msgAlreadyFixed, MsgBoxStyle.Information, "", False, False)

                    ElseIf visibleFixedItemsCount > 0 Then
                        .IsExpanded = Not .IsExpanded

                    ElseIf Not .IsBatchMode Then
                        Dim groupState = .FixState
                        ' IsBatchMode is set before the timer starts, so repeating the command
                        ' while the flag is set falls through the ElseIf and does not start a
                        ' second run.
                        .IsBatchMode = True

                        Try
                            Dim num As Integer = 0
                            Dim interval As Integer = 50
                            Dim cancel As Boolean = False
                            Dim sw As System.Diagnostics.Stopwatch = New System.Diagnostics.Stopwatch()
                            ' Resumes at num on each tick, because the closure shares num with the
                            ' tick handler. timeoutReached starts False, so a tick always fixes at
                            ' least one item. For example, if each fix takes 20 ms, a tick runs
                            ' three items (20, 40, 60 > 50 ms) and then yields to the dispatcher.
                            Dim action As Action = Sub()

                                                       Try
                                                           Dim timeoutReached As Boolean
                                                           While num < visibleMenuActionCount AndAlso Not cancel AndAlso Not timeoutReached
                                                               .Items(num).FixCommand.Execute(.Items(num))
                                                               num += 1
                                                               timeoutReached = If(sw Is Nothing, True, sw.ElapsedMilliseconds > interval)
                                                           End While
                                                       Catch ex As Exception
                                                           ' When FixCommand throws, num has not yet advanced,
                                                           ' so this step moves it past the failing item. The
                                                           ' tick then ends, and the next tick continues with
                                                           ' the following item.
                                                           num += 1
                                                       End Try
                                                   End Sub
                            Dim timer As DispatcherTimer = New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(5)}
                            AddHandler timer.Tick, Sub(sender As Object, args As EventArgs)
                                                       ' Restarting the stopwatch gives each tick its own
                                                       ' 50 ms budget, measured from the start of that
                                                       ' tick.
                                                       sw.Restart()
                                                       action()
                                                       ' The timer stops once num reaches the count
                                                       ' captured at the start.
                                                       If num >= visibleMenuActionCount OrElse cancel Then timer.Stop()
                                                   End Sub
                            timer.Start()

                        Catch ex As Exception
                        End Try

                    End If

                End With

            ElseIf actionCmd?.FindingSubCategory IsNot Nothing Then

                With actionCmd.FindingSubCategory
                    ' This guard keeps a second batch from starting while the subcategory is
                    ' already in batch mode.
                    If Not .IsBatchMode Then
                        Dim hasVisibleFixedItems, hasVisibleNonFixedItems As Boolean
                        For Each item As FindingGroupItem In actionCmd.FindingSubCategory.Items
                            For Each fitem As FindingItem In item.Items
                                If fitem.IsVisible Then
                                    If fitem.Fixed Then
                                        hasVisibleFixedItems = True
                                    Else
                                        hasVisibleNonFixedItems = True
                                    End If
                                End If
                            Next
                            If hasVisibleFixedItems AndAlso hasVisibleNonFixedItems Then Exit For
                        Next

                        If actionCmd.FindingSubCategory.FixState = FixState.FixedNoUndo Then
                            MyMsgBox(msgAlreadyFixed, MsgBoxStyle.Information, "", False, False)
                        Else
                            ' kk is True only when the subcategory has both visible fixed and
                            ' visible unfixed items.
                            Dim kk As Boolean = If(hasVisibleFixedItems AndAlso hasVisibleNonFixedItems, True, False)

                            Dim groupState = actionCmd.FindingSubCategory.FixState
                            Dim sc = actionCmd.FindingSubCategory
                            Dim num As Integer = 0
                            Dim count As Integer = 0
                            Dim collection As ConcurrentObservableCollection(Of FindingGroupItem) = actionCmd.FindingSubCategory.Items
                            Dim interval As Integer = 50
                            Dim cancel As Boolean = False
                            Dim sw As System.Diagnostics.Stopwatch = New System.Diagnostics.Stopwatch
                            ' Batch mode is set, and the fix text refreshed, on the subcategory
                            ' and each of its groups before any fix runs.
                            sc.IsBatchMode = True
                            sc.UpdateFixText()
                            For Each item As FindingGroupItem In actionCmd.FindingSubCategory.Items
                                item.IsBatchMode = True
                                item.UpdateFixText()
                            Next
                            ' Work is split per group: the time budget is checked only after a
                            ' whole group has finished, so one large group can run well past 50 ms
                            ' in a single tick. count persists across ticks.
                            Dim dispatcherTimer_Tick As Action = Sub()

                                                                     Dim timeoutReached As Boolean
                                                                     If sw Is Nothing OrElse collection Is Nothing Then Return

                                                                     Dim fn As Action = Sub()
                                                                                            While count < collection.Count AndAlso Not cancel AndAlso Not timeoutReached
                                                                                                With collection(count)
                                                                                                    ' This is the number of fixed items. In the mixed
                                                                                                    ' case a group is skipped only when this equals its
                                                                                                    ' item count. For example, 1 fixed item out of 1 is
                                                                                                    ' skipped, while 1 fixed out of 3 is run.
                                                                                                    Dim visibleItemsCount As Integer = .Items.Where(Function(item) item.Fixed).Count()
                                                                                                    Dim visibleMenuActionCount As Integer = .Items.Count
                                                                                                    ' When kk is False, every group runs. When kk is
                                                                                                    ' True, groups whose items are all fixed are
                                                                                                    ' skipped.
                                                                                                    If ((visibleItemsCount <> visibleMenuActionCount AndAlso kk) OrElse Not kk) Then
                                                                                                        ' num walks every item of the group.
                                                                                                        For num = 0 To visibleMenuActionCount - 1
                                                                                                            ' Each item's batch flag is set only while its own
                                                                                                            ' fix runs. A throwing fix is swallowed so the rest
                                                                                                            ' of the group still runs.
                                                                                                            .Items(num).IsBatchMode = True
                                                                                                            Try
                                                                                                                .Items(num).FixCommand.Execute(.Items(num))
                                                                                                            Catch ex As Exception
                                                                                                            End Try
                                                                                                            .Items(num).IsBatchMode = False
                                                                                                            Dim fixfalse = False
                                                                                                        Next
                                                                                                    End If
                                                                                                End With
                                                                                                count += 1
                                                                                                timeoutReached = If(sw Is Nothing, True, sw.ElapsedMilliseconds > interval)
                                                                                            End While
                                                                                        End Sub

                                                                     fn()
                                                                 End Sub
                            Dim timer As DispatcherTimer = New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(5)}
                            AddHandler timer.Tick, Sub(sender As Object, args As EventArgs)
                                                       sw.Restart()
                                                       dispatcherTimer_Tick()
                                                       ' The group count is read again on each tick, so the
                                                       ' stop condition follows the live collection.
                                                       If count >= collection.Count OrElse cancel Then timer.Stop()
                                                   End Sub
                            timer.Start()

                        End If

                        ' This runs right after the timer starts, before any tick, and also on the
                        ' FixedNoUndo path. FixTextL2 is therefore cleared before the fixes
                        ' finish.
                        actionCmd.FindingSubCategory.FixTextL2 = ""
                    End If
                End With

            ElseIf actionCmd?.FindingCategory IsNot Nothing Then

                With actionCmd.FindingCategory
                    ' This scan has no early exit and visits every item in every group of every
                    ' subcategory.
                    Dim hasVisibleFixedItems, hasVisibleNonFixedItems As Boolean
                    For Each sc As FindingSubCategory In .Items
                        For Each item As FindingGroupItem In sc.Items
                            For Each fitem As FindingItem In item.Items
                                If fitem.IsVisible Then
                                    If fitem.Fixed Then
                                        hasVisibleFixedItems = True
                                    Else
                                        hasVisibleNonFixedItems = True
                                    End If
                                End If
                            Next
                        Next
                    Next
                    ' groupMix means that, across the whole category, at least one visible item is
                    ' fixed and at least one visible item is not.
                    Dim groupMix As Boolean = If(hasVisibleFixedItems AndAlso hasVisibleNonFixedItems, True, False)

                    For Each sc As FindingSubCategory In .Items
                        For Each item As FindingGroupItem In sc.Items
                            For Each fitem As FindingItem In item.Items
                                ' The mix is decided from visible items, but this filter applies
                                ' to all items. For example, with one visible fixed item and one
                                ' visible unfixed item, only unfixed items run; with only unfixed
                                ' items, every item runs, including hidden ones.
                                If (groupMix AndAlso Not fitem.Fixed) OrElse Not groupMix Then
                                    fitem.IsBatchMode = True
                                    fitem.FixCommand.Execute(fitem)
                                    fitem.IsBatchMode = False
                                    Dim fixfalse = False
                                End If
                            Next
                            ' Each group's fix text is refreshed after all of its items have been
                            ' processed. The subcategory and category texts are cleared after
                            ' that.
                            item.UpdateFixText()
                        Next
                        sc.FixTextL2 = ""
                    Next
                    actionCmd.FindingCategory.FixTextL1 = ""
                End With

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sets Selected on every category to checkValue. Rule-level RunRule flags are not touched.
    ''' </summary>
    Private Sub SetRuleSelection(checkValue As Boolean)
        For Each category As RuleCategory In Rules
            category.Selected = checkValue
        Next
    End Sub

    ''' <summary>
    ''' Clears Selected on every category whatever checkValue holds.
    ''' </summary>
    Private Sub SetNoRuleSelection(checkValue As Boolean)
        For Each category As RuleCategory In Rules
            category.Selected = False
        Next
    End Sub

    Private Sub SetPriorityRuleSelection(checkValue As Boolean)
        ' An empty JSON object in settings is replaced by a default set of four rule ids, all
        ' true, which is then saved. Any other value is used as it stands.
        If My.Settings.ProofingConfigPriority = "{}" Then
            My.Settings.ProofingConfigPriority = "{""LargeImages"":true,""Stamps"":true,""StickyNotes"":true,""OutsideSlide"":true}"
            SaveMySettings(False)
        End If
        ' The dictionary uses the default key comparer, so rule ids must match the settings keys
        ' exactly, including case.
        Dim objProofingConfigPriority As Dictionary(Of String, Boolean) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, Boolean))(My.Settings.ProofingConfigPriority)
        For Each category As RuleCategory In Rules
            Dim selectCategory As Boolean = True
            category.Selected = False
            For Each rule As RuleItem In category.Items
                ' A rule runs only when its Id is a key mapped to true. Ids that are missing count
                ' as false.
                rule.RunRule = objProofingConfigPriority.ContainsKey(rule.Id) AndAlso objProofingConfigPriority.Item(rule.Id)
                If rule.RunRule = False Then selectCategory = False
            Next
            ' A category is selected only if every one of its rules runs. For example, with
            ' LargeImages true and a sibling rule absent, the category stays unselected. A
            ' category with no rules ends up selected, because selectCategory starts True.
            If selectCategory Then category.Selected = True
        Next
    End Sub

#Region "Output Performance"
    ''' <summary>
    ''' The property is shared across all instances and can be set only inside the class.
    ''' </summary>
    Public Shared Property SelectedItem As Object
        Get
            Return _selectedItem
        End Get
        Private Set
            ' The comparison is by reference, so assigning the same object again does not call the
            ' change hook.
            If _selectedItem IsNot Value Then
                _selectedItem = Value
                OnSelectedItemChanged()
            End If
        End Set
    End Property
    Private Shared Sub OnSelectedItemChanged()
    End Sub
#End Region

End Class
End Namespace
