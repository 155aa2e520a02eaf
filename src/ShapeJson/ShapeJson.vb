' These classes hold a JSON-serializable snapshot of a PowerPoint shape, including position, size,
' autoshape, connector and table details, formatting objects, text, tags, nested child shapes and
' freeform nodes. Connector ends are stored as ConnectorSite pairs of integers. Table cells live
' in a dictionary keyed by (row, column) tuples, which TupleKeyDictionaryConverter writes as
' string property names such as "(2, 3)" and parses back on read. Cell.SetBorders passes borders
' from a PowerPoint Borders collection to the cell's own Borders entries, which must already exist
' for each border type it touches.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi

Namespace ShapeJson

Public Class ShapeData
    ''''''''''''''''''
    '   Location and Size
    ''''''''''''''''''
    Public Property Name As String
    Public Property Left As Single
    Public Property Top As Single
    Public Property Width As Single
    Public Property Height As Single
    Public Property Rotation As Single
    Public Property Flip As LineInspector.FlipDirection
    Public Property LockAspectRatio As MsoTriState

    ''''''''''''''''''
    ' Autoshape
    ''''''''''''''''''
    Public Property AutoShapeType As MsoAutoShapeType

    ''''''''''''''''''
    '   Connector
    ''''''''''''''''''
    Public Property ConnectorType As MsoConnectorType
    <JsonProperty>
    Public Property ConnectorStart As ConnectorSite
    <JsonProperty>
    Public Property ConnectorEnd As ConnectorSite

    ''''''''''''''''''
    '    Table
    ''''''''''''''''''
    Public Property ShapeType As MsoShapeType
    <JsonProperty>
    Public Property Table As Table

    ''''''''''''''''''
    '  Formatting
    ''''''''''''''''''
    Public Property Line As Line
    Public Property Fill As Fill
    Public Property Adjustments As Adjustments
    Public Property Shadow As Shadow
    Public Property Reflection As Reflection
    Public Property Glow As Glow
    Public Property SoftEdge As SoftEdges
    Public Property ThreeDFormat As ThreeDFormat

    Public Property TextFrame As TextFrameData
    Public Property Tags As List(Of TagData)

    <JsonProperty>
    Public Property ChildShapes As List(Of ShapeData)
    Public Property Nodes As List(Of FreeformNode)
    Public Property IsOpen As Boolean
End Class

''' <summary>
''' Pairs an integer named Shape with a site number for one end of a connector.
''' </summary>
Public Class ConnectorSite
    Public Property Shape As Integer
    Public Property Site As Integer
    Public Sub New(sh As Integer, si As Integer)
        Shape = sh
        Site = si
    End Sub
End Class

Public Class Cell
    Public Property Left As Single
    Public Property Top As Single
    Public Property Width As Single
    Public Property Height As Single
    Public Property MergeLeft As Boolean
    Public Property MergeUp As Boolean
    Public Property Fill As Fill
    Public Property Borders As Dictionary(Of Integer, Line)
    Public Property TextFrame As TextFrameData

    ''' <summary>
    ''' Right and bottom borders are always set, while top and left are set only when their flags
    ''' are true. Any exception, including a border type missing from the dictionary, is swallowed,
    ''' so borders set before the failure stay set and later ones are skipped.
    ''' </summary>
    Friend Sub SetBorders(ByRef cellBorders As Borders, setTop As Boolean, setLeft As Boolean)
        Try
            Me.Borders(PpBorderType.ppBorderRight).SetLine(cellBorders(PpBorderType.ppBorderRight), Nothing)
            Me.Borders(PpBorderType.ppBorderBottom).SetLine(cellBorders(PpBorderType.ppBorderBottom), Nothing)
            If setTop Then Me.Borders(PpBorderType.ppBorderTop).SetLine(cellBorders(PpBorderType.ppBorderTop), Nothing)
            If setLeft Then Me.Borders(PpBorderType.ppBorderLeft).SetLine(cellBorders(PpBorderType.ppBorderLeft), Nothing)

        Catch ex As Exception
            ' A blank can occur here when the properties of a ShapeInfo item are being
            ' rapidly cycled through, e.g. when switching directly from one shape to
            ' another by clicking, or when cycling shapes using tab/shift+tab (but not cycling with the mouse).
        End Try
    End Sub
End Class

Public Class Table
    Public Property RowCount As Integer
    Public Property ColCount As Integer
    Public Property Style As String
    Public Property FirstCol As Boolean
    Public Property LastCol As Boolean
    Public Property FirstRow As Boolean
    Public Property LastRow As Boolean
    Public Property HorizBanding As Boolean
    Public Property VertBanding As Boolean

    ''' <summary>
    ''' JSON property names must be strings, so this converter turns each tuple key into text that
    ''' it can parse back into a tuple.
    ''' </summary>
    <JsonConverter(GetType(TupleKeyDictionaryConverter))>
    Public Property Cells As Dictionary(Of (Row As Integer, Col As Integer), Cell)
End Class

Public Class TupleKeyDictionaryConverter
    Inherits JsonConverter(Of Dictionary(Of (Row As Integer, Col As Integer), Cell))

    Public Overrides Sub WriteJson(writer As JsonWriter, value As Dictionary(Of (Row As Integer, Col As Integer), Cell), serializer As JsonSerializer)
        writer.WriteStartObject()

        ' Each cell becomes one property of a single JSON object, and each value is written
        ' through the same serializer, so its settings and converters apply to the cell.
        For Each entry In value
            Dim tupleKey = entry.Key
            Dim cellData = entry.Value

            ' Key (2, 3) is written as the property name "(2, 3)".
            Dim keyString = $"({tupleKey.Row}, {tupleKey.Col})"
            writer.WritePropertyName(keyString)
            serializer.Serialize(writer, cellData)
        Next

        writer.WriteEndObject()
    End Sub

    ''' <summary>
    ''' The existing value is ignored, and a new dictionary is built from the JSON object on each
    ''' read.
    ''' </summary>
    Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As Dictionary(Of (Row As Integer, Col As Integer), Cell), hasExistingValue As Boolean, serializer As JsonSerializer) As Dictionary(Of (Row As Integer, Col As Integer), Cell)
        ' Load JSON into a JObject for easier manipulation
        Dim jsonObject As JObject = JObject.Load(reader)
        Dim result As New Dictionary(Of (Row As Integer, Col As Integer), Cell)

        For Each prop As JProperty In jsonObject.Properties()
            ' Parse the key string to recreate the tuple
            Dim keyParts = prop.Name.Trim("("c, ")"c).Split(","c)
            Dim row As Integer = Integer.Parse(keyParts(0).Trim())
            Dim col As Integer = Integer.Parse(keyParts(1).Trim())

            ' Deserialize the cell value
            Dim cellValue As Cell = prop.Value.ToObject(Of Cell)(serializer)

            ' Add to dictionary
            result.Add((row, col), cellValue)
        Next

        Return result
    End Function
End Class

End Namespace
