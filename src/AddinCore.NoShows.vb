Partial Public Class AddinCore

    ''' <summary>
    ''' The hidden hints and notifications; Settings > Notifications resets them.
    ''' </summary>
    Protected Friend Shared NoShows As New Global.QuaveVan.NoShows

End Class
