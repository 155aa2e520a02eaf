''' <summary>
''' Modeless progress window used with Using: the caller sets Text and ProgressBar.Maximum, shows it
''' and steps it as work proceeds. Every step repaints at once, because the work runs on the same
''' thread as the window. CloseOnThread may be called from a worker thread.
''' </summary>
Public Class MyProgressBar

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The status line above the bar.
    ''' </summary>
    Public Property Label As String
        Get
            Return LblStatus.Text
        End Get
        Set(value As String)
            If InvokeRequired Then
                Invoke(Sub() Label = value)
                Exit Property
            End If
            LblStatus.Text = value
            LblStatus.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Shows the text as the status and advances the bar by one step.
    ''' </summary>
    Public Sub PerformStep(text As String)
        If InvokeRequired Then
            Invoke(Sub() PerformStep(text))
            Exit Sub
        End If
        Label = text
        ProgressBar.PerformStep()
        Refresh()
    End Sub

    ''' <summary>
    ''' Closes the window on its own thread, whichever thread asks.
    ''' </summary>
    Public Sub CloseOnThread(reason As CloseReason)
        If IsDisposed Then Exit Sub
        If InvokeRequired Then
            BeginInvoke(Sub() CloseOnThread(reason))
            Exit Sub
        End If
        Close()
    End Sub

End Class
