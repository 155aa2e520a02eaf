''' <summary>
''' Serves slides through ProofingLib's slide strategy interface, creating one SlideCollection
''' lazily and rebuilding it from PowerPoint on each GetSlides call, with OnlySelection choosing
''' selection or whole presentation.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class SlideStrategy
    Implements ProofingLib.Other.ISlideStrategy(Of SlideRelated.SlideCollection)
    Protected Friend OnlySelection As Boolean = False
    Private _Slides As SlideRelated.SlideCollection

    Protected Friend ReadOnly Property Slides As SlideRelated.SlideCollection
        Get
            Return _Slides
        End Get
    End Property

    Public Function GetSlides() As SlideRelated.SlideCollection Implements ProofingLib.Other.ISlideStrategy(Of SlideRelated.SlideCollection).GetSlides
        Try
            If Slides Is Nothing Then _Slides = New SlideRelated.SlideCollection
            _Slides.Repopulate(OnlySelection)

            Return _Slides
        Catch ex As Exception

        End Try
        ' Any exception while creating or repopulating yields Nothing, so callers must handle a
        ' Nothing result.
        Return Nothing

    End Function

End Class
