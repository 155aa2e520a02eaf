Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi
Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices

''' <summary>
''' Conversions between the two text object models.
''' </summary>
<ComVisible(False)>
Public Module TextExtensions

    ''' <summary>
    ''' The same characters seen through the PowerPoint TextRange of the shape the range belongs to.
    ''' Nothing when no shape is found above it.
    ''' </summary>
    <Extension> Public Function ToTextRange(tr2 As TextRange2) As NetOffice.PowerPointApi.TextRange
        Try
            Dim o As Object = CType(tr2, Object).Parent
            While o IsNot Nothing AndAlso Not TypeOf o Is NetOffice.PowerPointApi.Shape
                o = o.Parent
            End While
            If o Is Nothing Then Return Nothing
            Return CType(o, NetOffice.PowerPointApi.Shape).TextFrame.TextRange.Characters(tr2.Start, tr2.Length)
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' True when value equals one of values.
    ''' </summary>
    <Extension> Public Function IsContainedIn(Of T)(value As T, ParamArray values As T()) As Boolean
        Return values IsNot Nothing AndAlso values.Contains(value)
    End Function

End Module
