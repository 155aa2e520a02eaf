' Stand-in for NetOffice 1.7.3 PowerPoint chart objects: the members that NetOffice returns As Object
' (Chart.Axes, ChartGroups, SeriesCollection, Series.DataLabels/Points/Trendlines, Legend.LegendEntries,
' ChartData.Workbook), which the add-in then uses late-bound, and the collections behind them; and a chart
' shape's CustomerData: Office's CustomXMLPart/CustomXMLNode over an XML document.

Namespace NetOffice.PowerPointApi

    Partial Public Class Chart
        Private ReadOnly _axes As New Dictionary(Of String, Axis)
        Private ReadOnly _groups As New List(Of ChartGroup)
        Private _series As SeriesCollection

        Public Function Axes(type As Object) As Object
            Return Axes(type, NetOffice.PowerPointApi.Enums.XlAxisGroup.xlPrimary)
        End Function

        Public Function Axes(type As Object, axisGroup As Object) As Object
            Dim key = CInt(type) & "/" & CInt(axisGroup)
            Dim ax As Axis = Nothing
            ' Any type and group gives an axis here: it is made on the first request and kept
            ' under that pair. PowerPoint instead gives an error when the chart has no such axis,
            ' for example a secondary value axis on a chart without one.
            If Not _axes.TryGetValue(key, ax) Then
                ax = NewChild(Of Axis)()
                ax.Type = CType(CInt(type), NetOffice.PowerPointApi.Enums.XlAxisType)
                ax.AxisGroup = CType(CInt(axisGroup), NetOffice.PowerPointApi.Enums.XlAxisGroup)
                _axes(key) = ax
            End If
            Return ax
        End Function

        Public Function ChartGroups(index As Object) As Object
            ' An index past the end makes empty groups up to that index, so ChartGroups(3) on a
            ' new chart leaves three groups. PowerPoint gives an error for a group the chart does
            ' not have.
            While _groups.Count < CInt(index)
                _groups.Add(NewChild(Of ChartGroup)())
            End While
            Return _groups(CInt(index) - 1)
        End Function

        Public Function SeriesCollection() As Object
            If _series Is Nothing Then _series = NewChild(Of SeriesCollection)()
            Return _series
        End Function

        Public Function SeriesCollection(index As Object) As Object
            Return CType(SeriesCollection(), SeriesCollection).Item(index)
        End Function
    End Class

    Partial Public Class Axis
        ''' <summary>A new chart's axes show no tick marks.</summary>
        Public Property MajorTickMark As NetOffice.PowerPointApi.Enums.XlTickMark = NetOffice.PowerPointApi.Enums.XlTickMark.xlTickMarkNone
    End Class

    Partial Public Class AxisTitle
        Public Property Caption As String = ""
    End Class

    ''' <summary>
    ''' Has no members of its own here, unlike PowerPoint's ChartGroup, which has properties such as
    ''' GapWidth and Overlap.
    ''' </summary>
    Public Class ChartGroup
        Inherits NetOffice.COMObject
    End Class

    Partial Public Class Chart
        ''' <summary>
        ''' Makes the series from a range of the data sheet ("='Sheet1'!$A$1:$C$5"): one series per column
        ''' (xlColumns) or row (xlRows). A first row (column) of text gives the series names, a first column
        ''' (row) of text the categories; formulas count as numbers (the values read are worked out). A blank
        ''' top-left cell makes the first row and column the names and categories whatever they hold (as Excel
        ''' reads such a block).
        ''' </summary>
        Public Sub SetSourceData(source As String, plotBy As Object)
            Dim sheet = DirectCast(DirectCast(ChartData.Workbook, NetOffice.ExcelApi.Workbook).Worksheets(1), NetOffice.ExcelApi.Worksheet)
            Dim rng = sheet.Range(source.TrimStart("="c))
            Dim byCols = plotBy Is Nothing OrElse CInt(plotBy) <> 1
            Dim isText = Function(r As Integer, c As Integer)
                             Dim cd = sheet.GetCell(r, c, False)
                             Return cd IsNot Nothing AndAlso cd.Formula Is Nothing AndAlso cd.Value IsNot Nothing AndAlso Not IsNumeric(cd.Value)
                         End Function
            Dim isEmpty = Function(r As Integer, c As Integer) sheet.GetCell(r, c, False) Is Nothing OrElse sheet.GetCell(r, c, False).IsEmpty
            ' lines: the series direction; heads: the name row/column, cats: the category column/row
            Dim nLines = If(byCols, rng.C2 - rng.C1 + 1, rng.R2 - rng.R1 + 1)
            Dim nPoints = If(byCols, rng.R2 - rng.R1 + 1, rng.C2 - rng.C1 + 1)
            Dim at = Function(line As Integer, point As Integer) If(byCols, {rng.R1 + point, rng.C1 + line}, {rng.R1 + line, rng.C1 + point})
            Dim hasNames = Enumerable.Range(1, nLines - 1).Any(Function(l) isText(at(l, 0)(0), at(l, 0)(1))) AndAlso
                           Enumerable.Range(1, nLines - 1).All(Function(l) isText(at(l, 0)(0), at(l, 0)(1)) OrElse isEmpty(at(l, 0)(0), at(l, 0)(1)))
            Dim hasCats = Enumerable.Range(1, nPoints - 1).Any(Function(p) isText(at(0, p)(0), at(0, p)(1))) AndAlso
                          Enumerable.Range(1, nPoints - 1).All(Function(p) isText(at(0, p)(0), at(0, p)(1)) OrElse isEmpty(at(0, p)(0), at(0, p)(1)))
            If nLines > 1 AndAlso nPoints > 1 AndAlso isEmpty(rng.R1, rng.C1) Then
                hasNames = True
                hasCats = True
            End If
            Dim firstLine = If(hasCats, 1, 0), firstPoint = If(hasNames, 1, 0)
            Dim sc = DirectCast(SeriesCollection(), SeriesCollection)
            sc.Items.Clear()
            Dim entries = DirectCast(Legend.LegendEntries(), LegendEntries)
            entries.Items.Clear()
            Dim cats = Enumerable.Range(firstPoint, nPoints - firstPoint).Select(Function(p) If(hasCats, sheet.ValueAt(at(0, p)(0), at(0, p)(1)), CObj(p - firstPoint + 1))).ToArray()
            For l = firstLine To nLines - 1
                Dim ser = sc.NewSeries()
                Dim a = at(l, 0)
                ser.Name = If(hasNames, CStr(sheet.ValueAt(a(0), a(1))), "Series" & (l - firstLine + 1))
                ser.XValues = cats
                ser.Values = Enumerable.Range(firstPoint, nPoints - firstPoint).Select(Function(p) sheet.ValueAt(at(l, p)(0), at(l, p)(1))).ToArray()
                Dim v1 = at(l, firstPoint), v2 = at(l, nPoints - 1)
                Dim ref = Function(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) "'" & sheet.Name & "'!" & sheet.Rect(r1, c1, r2, c2).Address
                ser.Formula = "=SERIES(" & If(hasNames, ref(a(0), a(1), a(0), a(1)), "") & "," &
                    If(hasCats, ref(at(0, firstPoint)(0), at(0, firstPoint)(1), at(0, nPoints - 1)(0), at(0, nPoints - 1)(1)), "") & "," &
                    ref(v1(0), v1(1), v2(0), v2(1)) & "," & (l - firstLine + 1) & ")"
                ser.ChartType = ChartType
                entries.Items.Add(entries.NewChild(Of LegendEntry)())
            Next
        End Sub
    End Class

    ''' <summary>The series of a chart (1-based).</summary>
    Public Class SeriesCollection
        Inherits NetOffice.COMObject
        Implements IEnumerable(Of Series)

        Friend ReadOnly Items As New List(Of Series)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Series
            Get
                Return PickItem(Items, index)
            End Get
        End Property

        Public Function NewSeries() As Series
            Dim s = NewChild(Of Series)()
            Items.Add(s)
            Return s
        End Function

        Public Function GetEnumerator() As IEnumerator(Of Series) Implements IEnumerable(Of Series).GetEnumerator
            Return Items.ToList().GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Partial Public Class Series
        ''' <summary>The values of the series' points (from the data sheet).</summary>
        Public Property Values As Object

        Private _labels As DataLabels
        Private _trendlines As Trendlines
        Private ReadOnly _points As New List(Of Point)

        ''' <summary>One label per point of the series.</summary>
        Public Function DataLabels() As Object
            If _labels Is Nothing Then _labels = NewChild(Of DataLabels)()
            Dim n = If(TypeOf Values Is Array, DirectCast(Values, Array).Length, 0)
            While _labels.Items.Count < n
                _labels.Items.Add(_labels.NewChild(Of DataLabel)())
            End While
            Return _labels
        End Function

        ''' <summary>Shows the series' data labels.</summary>
        Public Function ApplyDataLabels(type As Object, legendKey As Object, autoText As Object, hasLeaderLines As Object, showSeriesName As Object, showCategoryName As Object, showValue As Object, showPercentage As Object, showBubbleSize As Object, separator As Object) As Object
            ' Every argument is ignored and the labels are only switched on. PowerPoint's
            ' ApplyDataLabels also applies the label type and the show flags passed to it.
            HasDataLabels = True
            Return Nothing
        End Function

        Public Function DataLabels(index As Object) As Object
            Return CType(DataLabels(), DataLabels).Item(index)
        End Function

        Public Function Points(index As Object) As Object
            ' Points past the end are made on demand, whatever Values holds. PowerPoint has one
            ' point per value and gives an error for an index beyond the last.
            While _points.Count < CInt(index)
                _points.Add(NewChild(Of Point)())
            End While
            Return _points(CInt(index) - 1)
        End Function

        Public Function Trendlines() As Object
            If _trendlines Is Nothing Then _trendlines = NewChild(Of Trendlines)()
            Return _trendlines
        End Function

        Public Function Trendlines(index As Object) As Object
            Return CType(Trendlines(), Trendlines).Item(index)
        End Function

        ''' <summary>Removes the series from its chart.</summary>
        Public Function Delete() As Object
            Dim sc = TryCast(ParentObject, SeriesCollection)
            If sc IsNot Nothing Then sc.Items.Remove(Me)
            Return Nothing
        End Function
    End Class

    Partial Public Class DataLabels
        Friend ReadOnly Items As New List(Of DataLabel)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As DataLabel
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Has no Add here, unlike PowerPoint's Trendlines, so no trendline can be created through it;
    ''' the list gets entries only through Items.
    ''' </summary>
    Public Class Trendlines
        Inherits NetOffice.COMObject
        Friend ReadOnly Items As New List(Of Trendline)

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As Trendline
            Get
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

    Partial Public Class DataLabel
        Public Property Text As String = ""
    End Class

    ''' <summary>The custom XML parts stored with a shape.</summary>
    Partial Public Class CustomerData
        Public Function Add() As NetOffice.OfficeApi.CustomXMLPart
            Dim part = NewChild(Of NetOffice.OfficeApi.CustomXMLPart)()
            InnerList.Add(part)
            Return part
        End Function
    End Class

    Partial Public Class LegendEntry
        ''' <summary>Removes the entry from its legend.</summary>
        Public Function Delete() As Object
            Dim le = TryCast(ParentObject, LegendEntries)
            If le IsNot Nothing Then le.Items.Remove(Me)
            Return Nothing
        End Function
    End Class

    Partial Public Class Legend
        Private _entries As LegendEntries

        Public Function LegendEntries() As Object
            If _entries Is Nothing Then _entries = NewChild(Of LegendEntries)()
            Return _entries
        End Function

        Public Function LegendEntries(index As Object) As Object
            Return CType(LegendEntries(), LegendEntries).Item(index)
        End Function
    End Class

    Partial Public Class ChartData
        Private _workbook As NetOffice.ExcelApi.Workbook

        ''' <summary>Opens the chart's data sheet (here: makes sure the workbook exists).</summary>
        Public Sub Activate()
            Dim wb = Workbook
        End Sub

        Public ReadOnly Property Workbook As Object
            Get
                ' Made on first use, even without Activate. In PowerPoint the data workbook can be
                ' reached only after ChartData.Activate has opened it.
                If _workbook Is Nothing Then _workbook = NewChild(Of NetOffice.ExcelApi.Workbook)()
                Return _workbook
            End Get
        End Property
    End Class

End Namespace

Namespace NetOffice.OfficeApi

    ''' <summary>A custom XML part: an XML document; nodes are found by XPath.</summary>
    Partial Public Class _CustomXMLPart
        Private ReadOnly _doc As New System.Xml.XmlDocument

        Public Function LoadXML(xML As String) As Boolean
            Try
                _doc.LoadXml(xML)
                Return True
            Catch ex As System.Xml.XmlException
                Return False
            End Try
        End Function

        Public ReadOnly Property XML As String
            Get
                Return _doc.OuterXml
            End Get
        End Property

        Public Function SelectSingleNode(xPath As String) As NetOffice.OfficeApi.CustomXMLNode
            Dim n = _doc.SelectSingleNode(xPath)
            If n Is Nothing Then Return Nothing
            Dim node = NewChild(Of CustomXMLNode)()
            node.Node = n
            Return node
        End Function
    End Class

    Partial Public Class CustomXMLNode
        Friend Node As System.Xml.XmlNode

        ''' <summary>The node's text, as stored in its part.</summary>
        Public Property Text As String
            Get
                Return Node.InnerText
            End Get
            Set(value As String)
                Node.InnerText = value
            End Set
        End Property
    End Class

End Namespace
