' Stand-in for OpenXmlPowerTools.PmlDocument: a presentation file read into memory when it is created.
Namespace OpenXmlPowerTools
    Public Class PmlDocument
        Public ReadOnly Property FileName As String
        Public ReadOnly Property DocumentByteArray As Byte()

        Public Sub New(fileName As String)
            Me.FileName = fileName
            DocumentByteArray = File.ReadAllBytes(fileName)
        End Sub
    End Class
End Namespace
