' Adapts an action and an optional predicate to WPF's ICommand. Whether the command is available
' is re-queried through CommandManager's global requery mechanism. Failures in the action are
' written to the log rather than reaching the caller.
Imports System
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading

''' <summary>
''' ComVisible(False) keeps the type out of the assembly's COM type library.
''' </summary>
<ComVisible(False)> _
Public Class RelayCommand
    Implements ICommand

#Region "Fields"

    Private ReadOnly _execute As Action(Of Object)
    Private ReadOnly _canExecute As Predicate(Of Object)

#End Region

#Region "Constructors"

    Public Sub New(ByVal execute As Action(Of Object), Optional ByVal canExecute As Predicate(Of Object) = Nothing)
        ' Checking here makes a missing action fail when the command is built rather than on first
        ' use.
        If execute Is Nothing Then
            Throw New ArgumentNullException("execute")
        End If
        Me._execute = execute
        Me._canExecute = canExecute
    End Sub

#End Region

#Region "ICommand Members"

    <DebuggerStepThrough()> _
    Public Function CanExecute(ByVal parameter As Object) As Boolean Implements System.Windows.Input.ICommand.CanExecute
        ' With no predicate the command is always enabled.
        Return Me._canExecute Is Nothing OrElse Me._canExecute.Invoke(parameter)
    End Function

    Public Custom Event CanExecuteChanged As EventHandler Implements ICommand.CanExecuteChanged
        AddHandler(ByVal value As EventHandler)
            ' Subscribers join CommandManager.RequerySuggested, which WPF raises after focus and
            ' input changes. That event holds handlers weakly, so a subscriber must keep its own
            ' reference to its delegate.
            AddHandler CommandManager.RequerySuggested, value
        End AddHandler

        RemoveHandler(ByVal value As EventHandler)
            RemoveHandler CommandManager.RequerySuggested, value
        End RemoveHandler

        RaiseEvent(ByVal sender As Object, ByVal e As EventArgs)
            ' Raising the event re-queries every command in the application, not just this one.
            System.Windows.Input.CommandManager.InvalidateRequerySuggested()
        End RaiseEvent
    End Event

    ''' <summary>
    ''' Any exception from the action is caught and logged here, and is not rethrown.
    ''' </summary>
    Public Sub Execute(ByVal parameter As Object) Implements System.Windows.Input.ICommand.Execute
        Try
            _execute(parameter)
        Catch ex As Exception
            ' ex.ToString includes the stack trace, and the prefix marks this class as the source
            ' in the log.
            SaveLog("ERROR", LogType.LogError, "RelayCommand.Execute: " & ex.ToString, False)
        End Try
    End Sub

#End Region

End Class
