Namespace SlideRelated
    ''' <summary>
    ''' Represents all the slides in the PPT.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Class AllSlidesStrategy

        Private ReadOnly _slides As SlideCollection

        Public Sub New(slides As SlideCollection)
            _slides = slides
        End Sub

        ''' <summary>
        ''' Returns the collection that was passed in, unfiltered; no new collection is built.
        ''' </summary>
        Public Function GetSlides() As SlideCollection
            Return _slides
        End Function
    End Class
End Namespace
