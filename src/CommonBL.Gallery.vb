Partial Public Class CommonBL

    ''' <summary>
    ''' The items of the Library pane in list order (pinned items first), shared by the pane and
    ''' the ribbon's Library gallery. gallerySize is its upper bound (-1 when empty).
    ''' </summary>
    Friend Shared taskShapes As GalleryShape() = {}
    Friend Shared gallerySize As Integer = -1

End Class
