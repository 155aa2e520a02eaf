Imports System.Runtime.InteropServices
Imports NetOffice.PowerPointApi

''' <summary>
''' Orders slides or shapes: the Get…Values functions list one value per item (0-based, in the
''' items' order) and HeapSort gives the 0-based positions of those values from smallest to largest.
''' </summary>
<ComVisible(False)>
Public NotInheritable Class SortHelper

    Public Shared Function GetSlideIndexValues(slides As SlideRange) As Object()
        Dim values(slides.Count - 1) As Object
        For i As Integer = 1 To slides.Count
            values(i - 1) = slides(i).SlideIndex
        Next
        Return values
    End Function

    ''' <summary>The Top of each item of a ShapeRange or a list of shapes or rectangles.</summary>
    Public Shared Function GetTopPositionValues(shapes As IEnumerable) As Object()
        Return (From s As Object In shapes Select CObj(CSng(s.Top))).ToArray()
    End Function

    Public Shared Function GetLeftPositionValues(shapes As IEnumerable) As Object()
        Return (From s As Object In shapes Select CObj(CSng(s.Left))).ToArray()
    End Function

    ''' <summary>Heap sort of the positions 0 to n-1 by their values.</summary>
    Public Shared Function HeapSort(values As IList) As Object()
        Dim order(values.Count - 1) As Object
        For i As Integer = 0 To order.Length - 1
            order(i) = i
        Next
        For start As Integer = order.Length \ 2 - 1 To 0 Step -1
            SiftDown(values, order, start, order.Length)
        Next
        For last As Integer = order.Length - 1 To 1 Step -1
            Dim top = order(0) : order(0) = order(last) : order(last) = top
            SiftDown(values, order, 0, last)
        Next
        Return order
    End Function

    Private Shared Sub SiftDown(values As IList, order As Object(), root As Integer, count As Integer)
        Do
            Dim child = root * 2 + 1
            If child >= count Then Exit Do
            If child + 1 < count AndAlso values(order(child + 1)) > values(order(child)) Then child += 1
            If values(order(root)) >= values(order(child)) Then Exit Do
            Dim swap = order(root) : order(root) = order(child) : order(child) = swap
            root = child
        Loop
    End Sub

End Class
