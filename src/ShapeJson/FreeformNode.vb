' Holds one node of a freeform path: its point, its segment and editing types, and a flag for
' curve control points.
Imports NetOffice.OfficeApi.Enums

Namespace ShapeJson

    Public Class FreeformNode

        Public Property X As Single
        Public Property Y As Single
        Public Property SegmentType As MsoSegmentType
        Public Property EditingType As MsoEditingType
        Public Property HasCurveControlPoints As Boolean

        ''' <summary>
        ''' Nothing in the class ties these two points to HasCurveControlPoints, and they stay 0
        ''' when unset.
        ''' </summary>
        Public Property X2 As Single
        Public Property Y2 As Single
        Public Property X3 As Single
        Public Property Y3 As Single

    End Class

End Namespace
