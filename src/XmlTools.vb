' Serialises objects to XML with XmlSerializer for the declared type T. ToXmlString serialises
' into a StringWriter, then re-parses the result to return it on one line.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Xml.Linq

<Runtime.InteropServices.ComVisible(False)> _
Public Module XmlTools

   Public Function ToXmlString(Of T)(ByVal input As T) As String
      Using writer = New StringWriter()
         ToXml(Of T)(input, writer)
         ' XDocument.ToString drops the XML declaration, and DisableFormatting removes
         ' indentation.
         Return XDocument.Parse(writer.ToString()).ToString(SaveOptions.DisableFormatting)
      End Using
   End Function

   Public Sub ToXml(Of T)(ByVal objectToSerialize As T, ByVal stream As Stream)
      Dim xmlSerializer = New XmlSerializer(GetType(T))
      xmlSerializer.Serialize(stream, objectToSerialize)
   End Sub

   Public Sub ToXml(Of T)(ByVal objectToSerialize As T, ByVal writer As StringWriter)
      Dim xmlSerializer = New XmlSerializer(GetType(T))
      xmlSerializer.Serialize(writer, objectToSerialize)
   End Sub

End Module
