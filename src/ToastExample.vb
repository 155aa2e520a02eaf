''' <summary>
''' Exposes a shared ShowExampleToasts routine whose body performs no work.
''' </summary>
Public Class ToastExample
    Public Shared Sub ShowExampleToasts()

    End Sub
End Class
