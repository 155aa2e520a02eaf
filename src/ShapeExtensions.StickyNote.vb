Imports NetOffice.PowerPointApi
Imports System.Runtime.CompilerServices

Partial Public Module ShapeExtensions

    ''' <summary>
    ''' A sticky note is known by the names StickyNote.Add gives the note (and its callout line).
    ''' </summary>
    <Extension> Public Function IsStickyNote(shp As Shape) As Boolean
        Try
            Return {Features.StickyNote.myComment, Features.StickyNote.NamedComment, Features.StickyNote.NamedConnector}.Contains(shp.Name)
        Catch ex As Exception
        End Try
        Return False
    End Function

End Module
