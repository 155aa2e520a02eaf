' Holds one template entry's enabled flag, folder and short name, which XML serialization writes
' as attributes of its element.
Imports System.Xml.Serialization

<Serializable()>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class TemplateData
    <XmlAttribute("enabled")>
    Public Enabled As Boolean

    <XmlAttribute("folder")>
    Public Folder As String

    <XmlAttribute("shortname")>
    Public ShortName As String

    Sub New(_enabled As Boolean, _folder As String, _shortName As String)
        Enabled = _enabled
        Folder = _folder
        ShortName = _shortName
    End Sub

    ''' <summary>
    ''' XmlSerializer needs this parameterless constructor to create instances when it reads XML
    ''' back.
    ''' </summary>
    Sub New()
    End Sub

End Class
