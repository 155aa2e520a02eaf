''' <summary>
''' Groups five public integer arrays and one start number, and is kept hidden from COM.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Friend Class SlideData
    Public SlideIDs As Integer()
    Public HiddenIDs As Integer()
    Public HiddenTaggedIDs As Integer()
    Public TitlesIDs As Integer()
    Public TitlesWithNumbersIDs As Integer()
    Public StartNumber As Integer
End Class
