Imports System.IO

' The margins are logged at startup through XmlTools; this keeps that serialisation working.
Public Class XmlToolsTests
    <Fact>
    Public Sub ToXmlStringSerialisesTheValue()
        Dim xml = QuaveVan.XmlTools.ToXmlString("margins")
        Assert.Contains("<string>margins</string>", xml)
    End Sub
End Class
