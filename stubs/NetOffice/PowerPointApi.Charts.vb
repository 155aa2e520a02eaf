' Stand-in for NetOffice 1.7.3 PowerPoint chart objects: the members that NetOffice returns As Object
' (Chart.Axes, ChartGroups, SeriesCollection, Series.DataLabels/Points/Trendlines, Legend.LegendEntries,
' ChartData.Workbook), which the add-in then uses late-bound, and the collections behind them.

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
            If Not _axes.TryGetValue(key, ax) Then
                ax = NewChild(Of Axis)()
                ax.Type = CType(CInt(type), NetOffice.PowerPointApi.Enums.XlAxisType)
                ax.AxisGroup = CType(CInt(axisGroup), NetOffice.PowerPointApi.Enums.XlAxisGroup)
                _axes(key) = ax
            End If
            Return ax
        End Function

        Public Function ChartGroups(index As Object) As Object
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

    Public Class ChartGroup
        Inherits NetOffice.COMObject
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
        Private _labels As DataLabels
        Private _trendlines As Trendlines
        Private ReadOnly _points As New List(Of Point)

        Public Function DataLabels() As Object
            If _labels Is Nothing Then _labels = NewChild(Of DataLabels)()
            Return _labels
        End Function

        Public Function DataLabels(index As Object) As Object
            Return CType(DataLabels(), DataLabels).Item(index)
        End Function

        Public Function Points(index As Object) As Object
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

        Public ReadOnly Property Workbook As Object
            Get
                If _workbook Is Nothing Then _workbook = NewChild(Of NetOffice.ExcelApi.Workbook)()
                Return _workbook
            End Get
        End Property
    End Class

End Namespace
