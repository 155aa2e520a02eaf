''' <summary>
''' The templated toast: placed and slid in by ToastNotification once its size is known, and taken
''' off the stack when it closes.
''' </summary>
Public Class ToastWindow

    Protected Overrides Sub OnContentRendered(e As EventArgs)
        MyBase.OnContentRendered(e)
        Dim vm = TryCast(DataContext, ToastViewModel)
        If vm IsNot Nothing Then ToastNotification.PositionToast(Me, vm.Position, vm.Stack)
    End Sub

    Protected Overrides Sub OnClosed(e As EventArgs)
        ToastNotification.RemoveToast(Me)
        MyBase.OnClosed(e)
    End Sub

End Class
