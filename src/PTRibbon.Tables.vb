Partial Public Class PTRibbon
    ''' <summary>
    ''' The block of selected cells of table, from the first to the last selected row and column;
    ''' with no cell selected (the table shape itself is selected), the whole table.
    ''' </summary>
    Protected Friend Shared Sub GetSelectedTableArea(table As NetOffice.PowerPointApi.Table, ByRef firstCol As Integer, ByRef lastCol As Integer, ByRef firstRow As Integer, ByRef lastRow As Integer)
        Dim rows As List(Of Integer) = table.GetSelectedRows()
        Dim cols As List(Of Integer) = table.GetSelectedColumns()
        If rows.Count = 0 OrElse cols.Count = 0 Then
            firstRow = 1 : lastRow = table.Rows.Count
            firstCol = 1 : lastCol = table.Columns.Count
        Else
            firstRow = rows.Min() : lastRow = rows.Max()
            firstCol = cols.Min() : lastCol = cols.Max()
        End If
    End Sub
End Class
