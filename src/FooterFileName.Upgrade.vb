Partial Public Class FooterFileName

    ''' <summary>
    ''' The positions the two footer modes used before FooterPosition was a setting of its own: the
    ''' silently updated footer sat at the automatic place, the static one where the user set it.
    ''' </summary>
    Friend Const AutoUpdateBefore As Integer = Location.Auto
    Friend Const StaticBefore As Integer = Location.Manual

End Class
