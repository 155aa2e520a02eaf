Imports System.IO
Imports System.Runtime.Serialization
Imports System.Xml
Imports QuaveVan.BL

''' <summary>
''' Hidden from COM so the add-in's COM clients do not see this helper.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public NotInheritable Class XmlSerializationExtension
    'Wrapper method to serialize given obj with in given file on disk.
    Public Shared Sub Serialize(obj As Object, sFilePath As String)
        ' The serializer uses the runtime type of obj, so a derived object is written as its own
        ' type; a Nothing obj throws here.
        Dim dataContractSer As New DataContractSerializer(obj.GetType())
        ' XmlWriter.Create creates the file or overwrites an existing one.
        Using writer As XmlWriter = XmlWriter.Create(sFilePath)
            dataContractSer.WriteObject(writer, obj)
        End Using
    End Sub

    'Method to serialize the given obj to XML
    Public Shared Function [Serialize](obj As Object) As String
        ' The runtime type of obj decides the XML root, so the reader must expect that same type.
        Dim dataContractSer As New DataContractSerializer(obj.GetType())
        Dim textWriter As New StringWriter()
        Using writer As XmlWriter = XmlWriter.Create(textWriter)
            dataContractSer.WriteObject(writer, obj)
            ' Flush pushes the buffered XML into the StringWriter; without it ToString can return
            ' truncated or empty text.
            writer.Flush()
            Return textWriter.ToString()
        End Using
    End Function

    ''' <summary>
    ''' Reads StringDictioary from the given settings file path.
    ''' If file path is not valid then it returns new StringDictionary.
    ''' </summary>
    Public Shared Function DeserializeStringDictionary(sFilePath As String) As Specialized.StringDictionary
        Dim strDicSettings As Specialized.StringDictionary

        ' A missing file gives an empty dictionary, but unlike the shortcut and stamp loaders,
        ' read or parse errors here reach the caller.
        If My.Computer.FileSystem.FileExists(sFilePath) Then
            'Deserialize XML to StringDictionary object 
            'and return back to save the app settings into Settings table.
            Dim strDicSerializer = New DataContractSerializer(GetType(Specialized.StringDictionary))
            Using fs = New FileStream(sFilePath, FileMode.Open)
                Using reader As XmlDictionaryReader = XmlDictionaryReader.CreateTextReader(fs, New XmlDictionaryReaderQuotas())
                    strDicSettings = CType(strDicSerializer.ReadObject(reader), Specialized.StringDictionary)
                End Using
            End Using
        Else
            'If file path is not valid then initialize this object.
            strDicSettings = New Specialized.StringDictionary()
        End If
        Return strDicSettings
    End Function

    ''' <summary>
    ''' Reads StringDictioary from the given string xml.
    ''' </summary>
    ''' <param name="xmlString">The serialized StringDictionary.</param>
    Public Shared Function DeserializeStringDictionaryFromString(xmlString As String) As Specialized.StringDictionary
        Dim strDicSerializer = New DataContractSerializer(GetType(Specialized.StringDictionary))
        Using strReader = New StringReader(xmlString)
            Using stream_Renamed = XmlReader.Create(strReader)
                Return CType(strDicSerializer.ReadObject(stream_Renamed), Specialized.StringDictionary)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads Shortcuts from the given string xml
    ''' </summary>
    ''' <param name="xmlString">The serialized Shortcuts.</param>
    Public Shared Function DeserializeShortcutsFromString(xmlString As String) As Shortcuts
        Dim shortcutsSerializer = New DataContractSerializer(GetType(Shortcuts))
        Using strReader = New StringReader(xmlString)
            Using stream_Renamed = XmlReader.Create(strReader)
                Return CType(shortcutsSerializer.ReadObject(stream_Renamed), Shortcuts)
            End Using
        End Using
    End Function
    Public Shared Function DeserializeShortcuts(sFilePath As String) As Shortcuts
        Try
            If My.Computer.FileSystem.FileExists(sFilePath) Then
                'Deserialize XML to Shortcuts object.
                Dim shortcutsSerializer = New DataContractSerializer(GetType(Shortcuts))
                ' FileShare.ReadWrite lets the shortcuts file be read while another handle has it
                ' open for writing.
                Using fs = New FileStream(sFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    Dim reader As XmlDictionaryReader = XmlDictionaryReader.CreateTextReader(fs, New XmlDictionaryReaderQuotas())
                    Dim shortcuts As Shortcuts = CType(shortcutsSerializer.ReadObject(reader), Shortcuts)
                    reader.Close()
                    Return shortcuts
                End Using
            Else
                'If file path is not valid then initialize this object.
                Return New Shortcuts()
            End If
        Catch ex As Exception
            ' Any failure, such as unreadable, malformed or mismatched XML, gives empty Shortcuts,
            ' so callers never get an exception from this method.
            Return New Shortcuts()
        End Try
    End Function

    ''' <summary>
    ''' The dictionary is keyed by ribbon icon, so each icon maps to at most one stamp.
    ''' </summary>
    Public Shared Function DeserializeStamps(ByVal sFilePath As String) As Dictionary(Of RibbonIcon.Icon, Stamp)
        Try
            If My.Computer.FileSystem.FileExists(sFilePath) Then
                'Deserialize XML to the stamps dictionary.
                Dim stampsSerializer = New DataContractSerializer(GetType(Dictionary(Of RibbonIcon.Icon, Stamp)))
                Using fs = New FileStream(sFilePath, FileMode.Open, FileAccess.Read)
                    Dim reader As XmlDictionaryReader = XmlDictionaryReader.CreateTextReader(fs, New XmlDictionaryReaderQuotas())
                    Dim stamps As Dictionary(Of RibbonIcon.Icon, Stamp) = CType(stampsSerializer.ReadObject(reader), Dictionary(Of RibbonIcon.Icon, Stamp))
                    reader.Close()
                    Return stamps
                End Using
            Else
                'If file path is not valid then initialize this object.
                Return New Dictionary(Of RibbonIcon.Icon, Stamp)()
            End If
        Catch ex As Exception
            ' As with shortcuts, a failed read gives an empty dictionary instead of an exception.
            Return New Dictionary(Of RibbonIcon.Icon, Stamp)()
        End Try
    End Function
End Class
