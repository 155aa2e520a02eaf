' Contract for snapping a NetOffice PowerPoint shape and sizing its text.
Imports NetOffice.PowerPointApi

Public Interface ISnapStrategy
    Sub Snap(ByVal shape As Shape)
    Sub SizeText(ByVal shape As Shape, Optional ByVal setPosition As Boolean = False, Optional ByVal sld As NetOffice.PowerPointApi.Slide = Nothing)
End Interface
