Imports System.Threading

''' <summary>
''' For Sync calls to UI thread from bg thread
''' </summary>
Public Module UiThread

    Private _ctx As SynchronizationContext
    Private _dispatcher As Windows.Threading.Dispatcher

    ''' <summary>
    ''' Call on the UI thread. On a thread with no synchronization context _ctx stays Nothing, and
    ''' Run then uses the dispatcher.
    ''' </summary>
    Public Sub Init(Optional dispatcher As Windows.Threading.Dispatcher = Nothing)
        _ctx = SynchronizationContext.Current
        _dispatcher = dispatcher
    End Sub

    Public Sub Run(action As Action)
        If action Is Nothing Then
            Return
        End If

        ' Post queues the action and returns at once, even when already on the UI thread.
        ' Exceptions from queued actions are logged; a synchronous run passes them to the caller.
        If _ctx IsNot Nothing Then
            ' WinForms / WPF detected OK.
            _ctx.Post(Sub(state)
                          Try
                              action.Invoke()
                          Catch ex As Exception
                              CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                          End Try

                      End Sub, Nothing)
        ElseIf _dispatcher IsNot Nothing Then
            ' On the dispatcher's own thread the action runs inline; otherwise it is queued.
            If _dispatcher.CheckAccess() Then
                action.Invoke()
            Else
                _dispatcher.BeginInvoke(Sub()
                                            Try
                                                action.Invoke()
                                            Catch ex As Exception
                                                CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                                            End Try

                                        End Sub)
            End If
        Else
            ' Fallback - not UI thread.
            Try
                ' With neither a context nor a dispatcher, the action runs on the caller's thread.
                action.Invoke()
            Catch ex As Exception
                Throw
            End Try

        End If
    End Sub

End Module
