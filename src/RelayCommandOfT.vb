' Generic ICommand that casts the command parameter to T before it calls the action or the
' predicate. Nothing here raises CanExecuteChanged, and exceptions from the action reach the
' caller.
Imports System.Windows.Input

Public Class RelayCommand(Of T)
    Implements ICommand

    Private ReadOnly _execute As Action(Of T)
    Private ReadOnly _canExecute As Func(Of T, Boolean)

    Public Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged

    Public Sub New(executeAction As Action(Of T), Optional canExecuteFunc As Func(Of T, Boolean) = Nothing)
        _execute = executeAction
        _canExecute = canExecuteFunc
    End Sub

    Public Function CanExecute(parameter As Object) As Boolean Implements ICommand.CanExecute
        ' DirectCast throws InvalidCastException if the parameter is not a T, and the same applies
        ' in Execute.
        Return _canExecute Is Nothing OrElse _canExecute(DirectCast(parameter, T))
    End Function

    Public Sub Execute(parameter As Object) Implements ICommand.Execute
        _execute(DirectCast(parameter, T))
    End Sub
End Class
