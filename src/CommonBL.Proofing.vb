Imports NetOffice.PowerPointApi

Partial Public Class CommonBL
    ''' <summary>
    ''' The layout a slide uses, with the name shown for it in proofing findings.
    ''' </summary>
    Friend Shared Function GetActualLayout(layout As CustomLayout) As Object
        Return New With {.Layout = layout, .DisplayName = layout.Name}
    End Function
End Class
