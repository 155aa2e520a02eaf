' Stand-in for NetOffice 1.7.3 ExcelApi (chart data sheets): the indexed members of Range and Sheets.

Namespace NetOffice.ExcelApi

    Partial Public Class Range
        Private ReadOnly _cells As New Dictionary(Of String, Range)

        Default Public ReadOnly Property Item(rowIndex As Object, columnIndex As Object) As NetOffice.ExcelApi.Range
            Get
                Dim key = CStr(rowIndex) & "," & CStr(columnIndex)
                Dim r As Range = Nothing
                If Not _cells.TryGetValue(key, r) Then
                    r = NewChild(Of Range)()
                    _cells(key) = r
                End If
                Return r
            End Get
        End Property
    End Class

    Partial Public Class Sheets
        Friend ReadOnly Items As New List(Of Object)

        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                If Items.Count = 0 Then Items.Add(NewChild(Of Worksheet)())
                Return PickItem(Items, index)
            End Get
        End Property
    End Class

End Namespace
