' Provides a WPF ICommand. Execute first tries to close a WPF SplitButton passed as the parameter.
' When ActionName and ColorDef are both set, it applies ColorDef as the fix colour for a finding
' row. Otherwise it picks a target by the parameter's exact runtime type, running the FixCommand
' of a finding item, group, subcategory or category, and falls back to the action delegate.
' CanExecute defers to the optional predicate, and change notification rides on the CommandManager
' requery event.
Option Compare Text
Imports System.Windows.Forms
Imports System.Windows.Input
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ProofingLib.Models
Imports System
Imports System.Runtime.InteropServices

Namespace ProofingLib.Other
    ''' <summary>
    ''' Out makes the type parameter covariant, so a strategy that returns a derived collection type
    ''' can be used where one returning its base type is expected.
    ''' </summary>
    <ComVisible(False)> _
    Public Interface ISlideStrategy(Of Out SlideCollection)
        Function GetSlides() As SlideCollection
    End Interface

<ComVisible(False)> _
Public Class ActionCommand
    Implements ICommand

    ' Variables
    Private _action As Action(Of Object) = Nothing
    ''' <summary>
    ''' Optional predicate behind CanExecute; the one-argument constructor leaves it Nothing, and
    ''' the command is then always executable.
    ''' </summary>
    Private _func As Func(Of Boolean)
    Private _canBeExecuted As Boolean = True

    ' Constructors
    Public Sub New(ByVal action As Action(Of Object))
        MyBase.New()
        Me._action = action
    End Sub

    Public Sub New(ByVal action As Action(Of Object), ByVal func As Func(Of Boolean))
        MyBase.New()
        Me._action = action
        Me._func = func

    End Sub

    Public Property Header As String


    Public Property Parameter As Object

    Public Property ToolTip As String

    ''' <summary>
    ''' With a non-empty ActionName, a set ColorDef switches Execute to the row-button path, where
    ''' ColorDef becomes the fix colour.
    ''' </summary>
    Public Property ColorDef As Features.Colors.ColorExtensions.ColorDef

    Public Property ColorRGB As Integer

    Public Property RGBString As String

    Public Property ActionName As String

    Public Property FindingItem As FindingItem

    Public Property FindingGroupItem As FindingGroupItem

    Public Property FindingSubCategory As FindingSubCategory

    Public Property FindingCategory As FindingCategory

    Public ReadOnly Property Assigned As Boolean
        Get
            Return Not (_action Is Nothing)
        End Get
    End Property

    Public ReadOnly Property CanBeExecuted As Boolean
        Get
            Return _canBeExecuted
        End Get
    End Property

    ''' <summary>
    ''' The parameter is ignored: the result is the predicate's when one was given, else True.
    ''' DebuggerStepThrough keeps the debugger from stepping into this method, which WPF polls
    ''' often.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements ICommand.CanExecute
        If _func IsNot Nothing Then
            Return _func.Invoke()

        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the parameter is a WPF SplitButton that was closed and relabelled;
    ''' Nothing, any other type or any exception yields False.
    ''' </summary>
    Private Function CloseSplitButton(parameter As Object) As Boolean
        Dim done As Boolean = False
        'Close the SplitButton if we clicked a menu option for it
        If parameter IsNot Nothing AndAlso parameter.GetType.FullName = GetType(Xceed.Wpf.Toolkit.SplitButton).FullName Then
            Try
                ' Both the full-name match and this TypeOf test must pass; IsOpen and Content are
                ' then set by late binding on the Object parameter, and the button's caption
                ' becomes ActionName.
                If TypeOf parameter Is Xceed.Wpf.Toolkit.SplitButton Then
                    parameter.IsOpen = False
                    parameter.Content = ActionName
                    done = True
                End If
            Catch ex As Exception

            End Try
        End If
        Return done
    End Function

    ''' <summary>
    ''' Any exception anywhere in the dispatch is caught and logged under LogType.Ribbon instead of
    ''' reaching WPF.
    ''' </summary>
    Public Sub Execute(ByVal parameter As Object) Implements ICommand.Execute
        Try
            Dim f As Boolean = True
            Dim done As New Boolean 'denotes if we executed a command on say the underlying SplitButton
            done = False
            ' The SplitButton is WPF; where WPF is missing, no parameter is one.
            Try
                done = CloseSplitButton(parameter)
            Catch ex As Exception
            End Try


            '--------------------------------ROWBUTTON
            If Not ActionName = "" AndAlso Not ColorDef Is Nothing Then
                If done Then
                    ' The split button's DataContext decides the target: a FindingGroupItem gets
                    ' the colour on itself and on each of its items before one group fix, and any
                    ' other context uses the FindingItem already held in the property.
                    If parameter.DataContext.GetType.FullName = GetType(FindingGroupItem).FullName Then
                        FindingGroupItem = parameter.DataContext
                        FindingGroupItem.ColorAfter = ColorDef
                        For Each groupFinding In FindingGroupItem.Items
                            groupFinding.ColorAfter = ColorDef
                        Next

                        FindingGroupItem.FixCommand.Execute(Me)
                    Else
                        FindingItem.ColorAfter = ColorDef
                        FindingItem.FixCommand.Execute(Me)
                        FindingItem.Action = "Undo"
                        FindingItem.SelectedAction = "Fixed"

                        FindingItem.SelectedColorAfter = ColorDef
                        FindingItem.SelectedFixed = True
                    End If
                End If
                ' This refresh runs whether or not a split button was closed; the null-conditional
                ' allows a missing slide branch, but ParentRuleBranch must be set.
                FindingItem.ParentSlideBranch?.UpdateFixText()
                FindingItem.ParentRuleBranch.UpdateFixText()

            Else
                '--------------------------------IEXECUTABLE 
                'Action command
                If parameter?.GetType.FullName = GetType(FindingItem).FullName Then
                    FindingItem = parameter
                    ' With f True, the fix runs at once, the pending Action text is cleared and
                    ' the parent fix texts refresh; outside batch mode the item is then
                    ' highlighted when DoHighlight is set, and selected.
                    If f Then
                        parameter.Fixcommand.Execute(Me)
                        FindingItem.Action = ""
                        FindingItem.ParentSlideBranch?.UpdateFixText()
                        FindingItem.ParentRuleBranch.UpdateFixText()

                        If Not FindingItem.IsBatchMode Then
                            If FindingItem.DoHighlight Then
                                FindingItem.Highlight = True
                            End If
                            FindingItem.IsSelected = True
                        End If
                    Else
                        If FindingItem.IsSelected OrElse FindingItem.IsBatchMode Then
                            parameter.Fixcommand.Execute(Me)
                            FindingItem.ParentSlideBranch?.UpdateFixText()
                            FindingItem.ParentRuleBranch.UpdateFixText()
                            If FindingItem.DoHighlight Then
                                FindingItem.Highlight = True
                            End If

                        Else
                            If FindingItem.DoHighlight Then
                                FindingItem.Highlight = True
                            End If
                            FindingItem.IsSelected = True

                        End If
                    End If


                ElseIf parameter?.GetType.FullName = GetType(FindingGroupItem).FullName Then
                    FindingGroupItem = parameter
                    If f Then
                        parameter.Fixcommand.Execute(Me)
                        FindingGroupItem.IsSelected = True
                    Else
                        If FindingGroupItem.IsSelected Then
                            parameter.Fixcommand.Execute(Me)
                        Else
                            FindingGroupItem.IsSelected = True
                        End If
                    End If


                ElseIf parameter?.GetType.FullName = GetType(FindingSubCategory).FullName Then
                    FindingSubCategory = parameter
                    If f Then
                        parameter.Fixcommand.Execute(Me)
                        FindingSubCategory.IsSelected = True
                    Else
                        If FindingSubCategory.IsSelected Then
                            parameter.Fixcommand.Execute(Me)
                        Else
                            FindingSubCategory.IsSelected = True
                        End If
                    End If


                ElseIf parameter?.GetType.FullName = GetType(FindingCategory).FullName Then
                    FindingCategory = parameter
                    If f Then
                        parameter.Fixcommand.Execute(Me)
                        FindingCategory.IsSelected = True
                    Else
                        If FindingCategory.IsSelected Then
                            parameter.Fixcommand.Execute(Me)
                        Else
                            FindingCategory.IsSelected = True
                        End If
                    End If


                    'Command button
                Else
                    ' Anything else, including Nothing, goes to the action delegate when one
                    ' exists; without a delegate the call does nothing.
                    If _action IsNot Nothing Then
                        _action(parameter)

                    End If
                End If


            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, $"ActionCommand {ex.ToString}", False)

        End Try
    End Sub

#Region "Events"

    ''' <summary>
    ''' Subscriptions are forwarded to CommandManager.RequerySuggested, so WPF re-evaluates
    ''' CanExecute whenever it requeries commands; no handler list is kept here.
    ''' </summary>
    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(ByVal value As EventHandler)
            AddHandler System.Windows.Input.CommandManager.RequerySuggested, value
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler System.Windows.Input.CommandManager.RequerySuggested, value
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Raising the event just evaluates CanExecute; listeners are reached through
            ' RaiseCanExecuteChanged, which asks CommandManager to requery.
            CanExecute(sender)
        End RaiseEvent
    End Event

    Public Sub RaiseCanExecuteChanged()
        System.Windows.Input.CommandManager.InvalidateRequerySuggested()
    End Sub
#End Region
End Class
End Namespace
