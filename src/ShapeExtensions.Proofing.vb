Imports System.Runtime.CompilerServices
Imports NetOffice.PowerPointApi

Partial Public Module ShapeExtensions
    ''' <summary>
    ''' The members of a group shape.
    ''' </summary>
    <Extension> Public Function GroupItems(shp As Shape) As GroupShapes
        Return shp.GroupItems
    End Function

    ''' <summary>
    ''' The shapes of a slide's shape collection, groups as one shape (ShapeExtensions.AllShapes
    ''' of a shape reaches a group's members).
    ''' </summary>
    <Extension> Public Function AllShapes(shapes As Shapes) As List(Of Shape)
        Dim result As New List(Of Shape)
        For i As Integer = 1 To shapes.Count
            result.Add(shapes(i))
        Next
        Return result
    End Function
End Module
