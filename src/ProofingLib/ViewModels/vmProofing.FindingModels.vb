Option Compare Text

Imports QuaveVan.ProofingLib.Models
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data.Common
Imports QuaveVan.ProofingLib.Other
Imports DocumentFormat.OpenXml.Drawing
Imports DocumentFormat.OpenXml.Presentation

Namespace ProofingLib.ViewModels
Partial Public Class vmProofing
    Inherits BaseModel

#Region "Variables"
#End Region

#Region "Object Models"
    ''' <summary>
    ''' Adds a Finding to the correct model list(s). 
    ''' 2 terminologies to keep in mind:
    ''' Group: This is the MidBranch of the PaneTree. 
    ''' Sub-Category: This is the Branch of the PaneTree. 
    ''' </summary>
    ''' <param name="f"></param>
    ''' <remarks>2 models are updated
    ''' 1) Findings is a master model. meaning it contains every finding. 
    ''' it is easier to add to this model rather then modify it after creation. For example,
    ''' if we want to add to the version that lists all the issues byrule and sub-category,
    ''' we have access to the 'rule.parent.name' and the 'f.subcat'. 
    ''' However, once added to the createFindingsBYRuleModel, we have to rewrite the entire model in order 
    ''' to put that issue in the right Sub-Category. 
    ''' 2) all other models. ShowFindingsBySlide read AppSettings.bag.showFindingsBySlide. Whenever we toggle 
    ''' between organizing by slide/rule, the Findings property that feeds the UI is changed. PROBLEM: 
    ''' If we change the organization while findings are being added (for example, when a check is running
    ''' in the background), the underlying model will change (the example I'm thinking of is when we
    ''' find issues in a layout on a slide the target of that issue objects changes - its added as a finding
    ''' object twice (once in SlideBased organization for the actual slide, once for the layout). In ByRule, only
    ''' the actual slide as target and once to the resetLayoutstoSU rule. 
    ''' Models will either be organized bySlide OR byRule. I think by slide was where we went initially
    '''  When making changes in front of the user, we need to be
    ''' sure to update all Models (IF possible), to act as if the change was made in the Findings list.  
    ''' </remarks>
    Private Sub AddFindingToModels(ByVal f As Finding)

        Try
            Dim subCategoryName As String
            Dim resultGroupName = f.Rule.ResultGroupName
            ' Under VB string comparison Nothing equals "", so a missing ResultGroupName also
            ' falls back to the rule name. The same group name keys both trees.
            If resultGroupName <> "" Then
                subCategoryName = resultGroupName
            Else
                subCategoryName = f.Rule.Name
            End If
            ' At or above this many findings, newly created groups start collapsed.
            Dim maxNumFindingsToExpand = 25

            ' This counts the leaf finding items in the tree currently shown (category, then
            ' sub-category, then group, then item). Newly created groups open only while fewer
            ' than 25 items exist.
            Dim numFindings = Findings.SelectMany(Function(cat) cat.Items).SelectMany(Function(subCat) subCat.Items).SelectMany(Function(groupItem) groupItem.Items).Count()
            Dim addFindingAndExpand = numFindings < maxNumFindingsToExpand
            ' The count is taken before this finding is added, so the collapse runs once, on the
            ' 27th finding. With 26 already filed, every open group is closed. It is skipped when
            ' only one rule has findings.
            If RuleCount() > 1 AndAlso numFindings = maxNumFindingsToExpand + 1 Then
                addFindingAndExpand = False
                ' The query is copied with ToList before IsExpanded is changed. That lets ForEach
                ' be used, and the filtered sequence is not re-read while it is being modified.
                FindingsByRules.SelectMany(Function(cat) cat.Items).SelectMany(Function(subCat) subCat.Items).Where(Function(group) group.IsExpanded).ToList().ForEach(Sub(item) item.IsExpanded = False)
                ' The by-slide groups are collapsed only when that tree is being filled, which
                ' matches the condition used for adding to it.
                If ShowFindingsBySlide Then FindingsBySlides.SelectMany(Function(cat) cat.Items).SelectMany(Function(subCat) subCat.Items).Where(Function(group) group.IsExpanded).ToList().ForEach(Sub(item) item.IsExpanded = False)
            End If
            'add the finding to the slide/rule model. The 'get' that any UI binding usses to listen for changes 
            'obtains a copy of a slide/rule model so if we make changes to get better performance, be sure
            'the full slide/rule models are fully updated before that get in case it is called

            f.FindingItem.Level = 4
            If ShowFindingsBySlide AndAlso Not (f.Rule.RuleItemItemType = RuleItem.RuleItemType.Slide AndAlso f.Slide Is Nothing) Then
                'add the FindingItem to all Models in SyncLock blocks to protect against simultaneous access from other threads
                'check for siblings (rules for slides and groups for rules)  before adding it
                SyncLock slideFindingsLock
                    Dim catSld As FindingCategory = Nothing
                    If f.Rule.RuleItemItemType = RuleItem.RuleItemType.Slide Then
                        ' A slide-scoped finding with no slide is filtered out above, so it skips
                        ' this tree and is still added to the by-rule tree.
                        If f.Slide Is Nothing Then Return
                        catSld = FindingsBySlides.FirstOrDefault(Function(a) a.Slide = f.Slide)
                        If catSld Is Nothing Then 'slide doesn't exist yet
                            ' Initializer assignments run in order, so .SlideName is read after
                            ' .Slide has been set.
                            catSld = New FindingCategory With {.Slide = f.Slide, .Name = .SlideName}
                            Dim slideix = f.Slide.SlideIndex
                            ' The slide index is padded so that text sorting matches slide order.
                            ' For example, slide 9 becomes "0009" and sorts before slide 10's
                            ' "0010".
                            catSld.SortName = slideix.ToString("D4")
                            catSld.FixCommand = New ActionCommand(AddressOf Fix_AllChildren)
                            catSld.Level = 1
                            AddOrdered(FindingsBySlides, catSld)
                        End If
                    ElseIf f.Rule.RuleItemItemType = RuleItem.RuleItemType.SlideDesign Then
                        catSld = FindingsBySlides.FirstOrDefault(Function(a) a.Name = "Design Layout")
                        If catSld Is Nothing Then
                            catSld = New FindingCategory With {.Name = "Design Layout"}
                            catSld.FixCommand = New ActionCommand(AddressOf Fix_AllChildren)
                            catSld.Level = 1
                            AddOrdered(FindingsBySlides, catSld)
                        End If
                    Else 'item types other than slide based rules currently end up in presentation category. if they need to belong to a slide, 
                        'the must specify f.Slide in the finding specific code call in the running rule code 
                        catSld = FindingsBySlides.FirstOrDefault(Function(a) a.Name = "Presentation")
                        If catSld Is Nothing Then
                            catSld = New FindingCategory With {.Name = "Presentation"}
                            catSld.FixCommand = New ActionCommand(AddressOf Fix_AllChildren)
                            catSld.Level = 1
                            AddOrdered(FindingsBySlides, catSld)
                        End If
                    End If
                    ' Option Compare Text makes these name lookups case-insensitive.
                    ' "Presentation" and "presentation" therefore land in one node.
                    Dim subCatSld As FindingSubCategory = catSld.Items.FirstOrDefault(Function(a) a.Name = subCategoryName)
                    If subCatSld Is Nothing Then
                        subCatSld = New FindingSubCategory With {
                            .Name = subCategoryName,
                            .SortName = f.Rule.SortName,
                            .FixCommand = New ActionCommand(AddressOf Fix_AllChildren),
                            .Tooltip = f.Rule.Tooltip?.Replace(vbCrLf, ""),
                            .ParentSld = catSld,
                            .Level = 2
                        }
                        catSld.AddOrdered(subCatSld, False)
                    End If
                    Dim sumSld As FindingGroupItem = subCatSld.Items.FirstOrDefault(Function(a) a.Name = f.GroupName)
                    If sumSld Is Nothing Then
                        sumSld = New FindingGroupItem With {
                            .Name = f.GroupName,
                            .ColorBefore = f.FindingItem.ColorBefore,
                            .IsColor = f.FindingItem.IsColor,
                            .IsExpanded = addFindingAndExpand,
                            .FixCommand = New ActionCommand(AddressOf Fix_AllChildren),
                            .Parent = subCatSld,
                            .Level = 3
                        }

                        subCatSld.AddOrdered(sumSld, False)
                    End If
                    ' The same FindingItem object is placed in both trees. Each tree keeps its own
                    ' back-reference to the group that holds it.
                    f.FindingItem.ParentSlideBranch = sumSld
                    sumSld.AddOrdered(f.FindingItem, False)
                    sumSld.UpdateFixText()
                End SyncLock
            End If
            ' The by-rule tree is always filled, even when the by-slide tree is skipped. Each tree
            ' has its own lock, so filling one does not block the other.
            Dim rulename = f.Rule.Parent.Name
            SyncLock ruleFindingsLock
                Dim catRule As FindingCategory = FindingsByRules.FirstOrDefault(Function(p) p.Name = rulename)
                If catRule Is Nothing Then
                    catRule = New FindingCategory With {
                        .Name = rulename,
                        .SortName = f.Rule.Parent.SortName,
                        .FixCommand = New ActionCommand(AddressOf Fix_AllChildren),
                        .Level = 1
                    }

                    AddOrdered(FindingsByRules, catRule)
                End If
                Dim ruleName1 = f.Rule.Name
                Dim subCat As FindingSubCategory = catRule.Items.FirstOrDefault(Function(p) p.Name = subCategoryName)
                If subCat Is Nothing Then
                    subCat = New FindingSubCategory With {
                        .Name = subCategoryName,
                        .SortName = f.Rule.SortName,
                        .ShowFixAll = f.Rule.AllowFixAll,
                        .Tooltip = f.Rule.Tooltip?.Replace(vbCrLf, ""),
                        .FixCommand = New ActionCommand(AddressOf Fix_AllChildren),
                        .ParentRule = catRule,
                        .Level = 2
                    }
                    catRule.AddOrdered(subCat, False)
                End If
                Dim gItem As FindingGroupItem = subCat.Items.FirstOrDefault(Function(p) p.Name = f.GroupName)
                If gItem Is Nothing Then
                    gItem = New FindingGroupItem With {
                        .Name = f.GroupName,
                        .ColorBefore = f.FindingItem.ColorBefore,
                        .IsColor = f.FindingItem.IsColor,
                        .IsExpanded = addFindingAndExpand,
                        .FixCommand = New ActionCommand(AddressOf Fix_AllChildren),
                        .Parent = subCat,
                        .GroupSortName = f.FindingItem.GroupSort,
                        .Level = 3
                    }
                    subCat.AddOrdered(gItem, True)
                End If
                f.FindingItem.ParentRuleBranch = gItem
                gItem.AddOrdered(f.FindingItem, False)
                gItem.UpdateFixText()
            End SyncLock
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Proofing, $"AddFindingToModels {ex.ToString}", False)
        End Try

    End Sub

    Private Sub AddOrdered(ByRef collection As ConcurrentObservableCollection(Of FindingCategory), item As FindingCategory)
        Dim i = 0
        ' For an empty collection the insert index stays 0.
        If collection.Count > 0 Then 'if no items, AddIndex should be zero
            'insert new rule into the list based on the sortOrder field
            i = collection.ToList().FindIndex(Function(a) CompareCategories(a, item) = -1)
            ' If no existing category matches, the new one is appended at the end.
            If i = -1 Then i = collection.Count
        End If
        collection.Insert(i, item)
    End Sub
#End Region
End Class
End Namespace
