Partial Friend Class SlideData
    ''' <summary>A library slide queued for deletion: its file and 1-based slide number.</summary>
    Public Filename As String
    Public SlideNumber As Integer
End Class
