Imports System.Runtime.Serialization

''' <summary>
''' The saved set of keyboard shortcuts: the same Hotkeys.Shortcut objects under both lookups,
''' by key combination code and by action. Written to and read from XML with the
''' DataContractSerializer (XmlSerializationExtension).
''' </summary>
<DataContract>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class Shortcuts

    <DataMember>
    Public Property KeyCode As Dictionary(Of Integer, Hotkeys.Shortcut)

    <DataMember>
    Public Property Action As Dictionary(Of String, Hotkeys.Shortcut)

    Public Sub New()
        KeyCode = New Dictionary(Of Integer, Hotkeys.Shortcut)
        Action = New Dictionary(Of String, Hotkeys.Shortcut)
    End Sub

    ''' <summary>
    ''' Writes the set to the file, replacing it.
    ''' </summary>
    Public Sub Serialize(path As String)
        XmlSerializationExtension.Serialize(Me, path)
    End Sub

    ''' <summary>
    ''' The set as XML text.
    ''' </summary>
    Public Function Serialize() As String
        Return XmlSerializationExtension.Serialize(Me)
    End Function

End Class
