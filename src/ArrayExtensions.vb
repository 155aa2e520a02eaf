''' <summary>
''' Extension methods for arrays
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Module ArrayExtensions
    <System.Diagnostics.DebuggerStepThrough()>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub AddToA_notused(Of T)(ByRef arr As T(), item As T)
        ' A Nothing array becomes a one-element array. Because arr is ByRef, the caller's variable
        ' receives the new array. Every call copies the whole array.
        If arr Is Nothing Then
            System.Array.Resize(arr, 1)
        Else
            System.Array.Resize(arr, arr.Length + 1)
        End If
        arr(arr.Length - 1) = item
    End Sub

    ''' <summary>
    ''' Removes one element and downsizes if after index (null based)
    ''' Needs extra variable since otherwise array size can not be reduced (instance variable)
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Function RemoveAAt_notused(Of T)(arr As T(), index As Integer) As T()

        Dim upperBound As Integer = arr.GetUpperBound(0)

        Dim lowerBound As Integer = arr.GetLowerBound(0)
        Dim n As Integer = upperBound - lowerBound
        ' An empty array has upper bound -1, so every index throws here.
        If index < lowerBound OrElse index > upperBound Then
            Throw New ArgumentOutOfRangeException(String.Format("Index must be from {0} to {1}.", lowerBound, upperBound))
        End If

        'Array.Copy Method (Array, Int32, Array, Int32, Int32)
        Dim result As T() = New T(n - 1) {}
        ' The elements before index are copied first, then the ones after it shift down by one.
        ' Example: length 5, index 2 copies 2 elements, then 2 more, giving length 4.
        Array.Copy(arr, 0, result, 0, index)
        Array.Copy(arr, index + 1, result, index, upperBound - index)

        Return result
    End Function

End Module
