' Stand-in for PowerPoint's SlideShowTransition (the add-in reaches it late-bound, as PowerPoint offers it): a
' slide's transition effect and whether the slide is hidden in the slide show, held in memory (not kept in the .pptx).

Imports NetOffice.OfficeApi.Enums

Namespace NetOffice.PowerPointApi

    Partial Public Class _Slide
        Private m_SlideShowTransition As SlideShowTransition
        Public ReadOnly Property SlideShowTransition As SlideShowTransition
            Get
                If m_SlideShowTransition Is Nothing Then m_SlideShowTransition = NewChild(Of SlideShowTransition)()
                Return m_SlideShowTransition
            End Get
        End Property
    End Class

    Public Class SlideShowTransition
        Inherits NetOffice.COMObject
        ''' <summary>The PpEntryEffect value: 0 (ppEffectNone) when the slide has no transition.</summary>
        Public Property EntryEffect As Integer
        Public Property Hidden As MsoTriState = MsoTriState.msoFalse
    End Class
End Namespace
