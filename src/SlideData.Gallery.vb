''' <summary>
''' The slide of a gallery file that a queued update works on.
''' </summary>
Partial Friend Class SlideData
    Public Filename As String
    Public SlideNumber As Integer
End Class
