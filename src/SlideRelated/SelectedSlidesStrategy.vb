' Wraps a slide collection and hands out only the entries flagged as selected, building a new
' filtered collection on each request.
Namespace SlideRelated
    ''' <summary>
    ''' Represents the slides selected in the PPT.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Class SelectedSlidesStrategy

        Private ReadOnly _slides As SlideCollection

        Public Sub New(slides As SlideCollection)
            _slides = slides
        End Sub

        Public Function GetSlides() As SlideCollection
            ' Depends on the IsSelected flags set by SlideCollection.Repopulate and leaves the
            ' stored collection unchanged.
            Return _slides.Where(Function(s) s.IsSelected)
        End Function
    End Class
End Namespace
