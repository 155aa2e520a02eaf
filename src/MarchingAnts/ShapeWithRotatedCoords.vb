Imports NetOffice.PowerPointApi

Namespace MarchingAnts
    ''' <summary>
    ''' A shape with the bounds it covers once rotated.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Class ShapeWithRotatedCoords
        Public Property Shape As Shape
        Public Property Coords As ShapeExtensions.RectangleSingle

        Public Sub New(shp As Shape)
            Shape = shp
            Coords = shp.RotatedCoords()
        End Sub

        ''' <summary>
        ''' True when other's bounds lie wholly inside these bounds.
        ''' </summary>
        Public Function Covers(other As ShapeWithRotatedCoords) As Boolean
            Return Coords.Left <= other.Coords.Left AndAlso Coords.Top <= other.Coords.Top AndAlso
                Coords.Left + Coords.Width >= other.Coords.Left + other.Coords.Width AndAlso
                Coords.Top + Coords.Height >= other.Coords.Top + other.Coords.Height
        End Function
    End Class
End Namespace
