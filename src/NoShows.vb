''' <summary>
''' The hints and notifications the user chose not to see again ("don't show again"), kept one key
''' a line in My.Settings.NotificationsDoNotShow. Reset shows them all again.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class NoShows

    Public ReadOnly Property Hidden As New List(Of String)

    Public Sub New()
        Dim stored As String = My.Settings.NotificationsDoNotShow
        If Not String.IsNullOrEmpty(stored) Then
            Hidden.AddRange(stored.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries))
        End If
    End Sub

    Public Sub Reset()
        Hidden.Clear()
        My.Settings.NotificationsDoNotShow = ""
        CommonBL.SaveMySettings(False)
    End Sub

End Class
