Option Compare Text

''' <summary>
''' One item (a slide of a library .pptx) of the Library pane: where it is, what kind of item it is
''' (GalleryControl.wholeSlideTxt or one of the shape image types), its name and its thumbnail.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class GalleryShape
    Public Filename As String
    ''' <summary>1-based slide number in Filename.</summary>
    Public SlideNumber As Integer
    ''' <summary>The QUAVEVAN_GALLERY_TYPE tag.</summary>
    Public ShapeType As String
    ''' <summary>The QUAVEVAN_GALLERY_NAME tag as stored (encrypted).</summary>
    Public Description As String
    Public DescriptionPlain As String
    ''' <summary>The QUAVEVAN_GALLERY_IMAGE tag: the thumbnail as a base64 PNG.</summary>
    Public Base64Image As String

    ''' <summary>
    ''' A library counts as an icon library when its name (for a library file, the name of its
    ''' folder) contains "icon".
    ''' </summary>
    Public Shared Function IsIconLibraryName(name As String) As Boolean
        If String.IsNullOrEmpty(name) Then Return False
        If name.IndexOf(IO.Path.DirectorySeparatorChar) >= 0 OrElse name.IndexOf("\"c) >= 0 Then
            name = IO.Path.GetFileName(IO.Path.GetDirectoryName(name))
        End If
        Return InStr(name, "icon", CompareMethod.Text) > 0
    End Function
End Class
