' Stand-in for NetOffice 1.7.3 ExcelApi as a PowerPoint chart's data sheet (ChartData.Workbook): an in-memory
' workbook of worksheets holding cells (value or formula); a Range is a rectangle of one sheet. A formula is
' stored as written and worked out when its cell is read (ExcelApi.Calc.vb); a constant written as Formula is a value.

Imports System.Runtime.InteropServices

Namespace NetOffice.ExcelApi

    ''' <summary>The content of one cell.</summary>
    Friend Class CellData
        Public Value As Object
        Public Formula As String

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Formula Is Nothing AndAlso (Value Is Nothing OrElse (TypeOf Value Is String AndAlso CStr(Value) = ""))
            End Get
        End Property
    End Class

    Partial Public Class Sheets
        Friend ReadOnly Items As New List(Of Object)

        Default Public ReadOnly Property Item(index As Object) As Object
            Get
                If Items.Count = 0 Then Add()
                Return PickItem(Items, index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                If Items.Count = 0 Then Add()
                Return Items.Count
            End Get
        End Property

        ''' <summary>
        ''' New sheets are appended at the end here, whereas Excel's Sheets.Add with no arguments
        ''' inserts the new sheet before the active sheet.
        ''' </summary>
        Public Function Add() As Object
            Dim ws = NewChild(Of Worksheet)()
            ws.SheetName = "Sheet" & (Items.Count + 1)
            Items.Add(ws)
            Return ws
        End Function
    End Class

    Partial Public Class _Worksheet
        Friend ReadOnly Cells_ As New Dictionary(Of Long, CellData)
        Friend SheetName As String = "Sheet1"

        Friend Shared Function Key(row As Integer, col As Integer) As Long
            Return CLng(row) * 100000L + col
        End Function

        Friend Function GetCell(row As Integer, col As Integer, create As Boolean) As CellData
            Dim c As CellData = Nothing
            If Not Cells_.TryGetValue(Key(row, col), c) AndAlso create Then
                c = New CellData
                Cells_(Key(row, col)) = c
            End If
            Return c
        End Function

        Public Property Name As String
            Get
                Return SheetName
            End Get
            Set(value As String)
                ' Any string is accepted here, whereas Excel raises an error for a duplicate,
                ' over-long or otherwise invalid sheet name.
                SheetName = value
            End Set
        End Property

        Friend Function Rect(r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer) As Range
            Return New Range With {.ParentObject = Me, .R1 = Math.Min(r1, r2), .C1 = Math.Min(c1, c2), .R2 = Math.Max(r1, r2), .C2 = Math.Max(c1, c2)}
        End Function

        ''' <summary>All cells of the sheet.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return Rect(1, 1, 1048576, 16384)
            End Get
        End Property

        ''' <summary>A range by A1 address ("B8", "A1:C5", "$A$1") or between two ranges or addresses.</summary>
        Public Function Range(cell1 As Object, cell2 As Object) As Range
            Dim a = ToRange(cell1), b = ToRange(cell2)
            Return Rect(Math.Min(a.R1, b.R1), Math.Min(a.C1, b.C1), Math.Max(a.R2, b.R2), Math.Max(a.C2, b.C2))
        End Function

        Public Function Range(cell1 As Object) As Range
            Return ToRange(cell1)
        End Function

        Private Function ToRange(cell As Object) As Range
            If TypeOf cell Is Range Then Return DirectCast(cell, Range)
            Dim addr = CStr(cell).Replace("$", "")
            If addr.Contains("!") Then addr = addr.Substring(addr.IndexOf("!"c) + 1)
            Dim parts = addr.Split(":"c)
            Dim a = ParseCell(parts(0)), b = ParseCell(parts(parts.Length - 1))
            Return Rect(a(0), a(1), b(0), b(1))
        End Function

        Friend Shared Function ParseCell(a1 As String) As Integer()
            Dim m = System.Text.RegularExpressions.Regex.Match(a1.Trim().ToUpperInvariant(), "^([A-Z]+)(\d+)$")
            ' Whole-column or whole-row addresses such as "A:C" or "1:3" fail here with this
            ' exception, though Excel accepts them.
            If Not m.Success Then Throw New COMException("Range : '" & a1 & "' is not a cell address.")
            Dim col = 0
            For Each ch In m.Groups(1).Value
                col = col * 26 + (AscW(ch) - 64)
            Next
            Return {CInt(m.Groups(2).Value), col}
        End Function

        ''' <summary>From the first to the last row and column holding anything.</summary>
        Public ReadOnly Property UsedRange As Range
            Get
                ' Only content counts here; Excel also stretches UsedRange over cells that carry
                ' formatting alone.
                Dim used = Cells_.Where(Function(kv) Not kv.Value.IsEmpty).Select(Function(kv) kv.Key).ToList()
                If used.Count = 0 Then Return Rect(1, 1, 1, 1)
                Return Rect(CInt(used.Min(Function(k) k \ 100000L)), CInt(used.Min(Function(k) k Mod 100000L)),
                            CInt(used.Max(Function(k) k \ 100000L)), CInt(used.Max(Function(k) k Mod 100000L)))
            End Get
        End Property
    End Class

    ''' <summary>A rectangle of cells of one worksheet (R1..R2, C1..C2, 1-based); Rows and Columns count by row or column.</summary>
    Partial Public Class Range
        Inherits NetOffice.COMObject
        Implements IEnumerable

        Friend R1, C1, R2, C2 As Integer
        ''' <summary>0: cells, 1: rows, 2: columns.</summary>
        Friend Unit As Integer

        Private ReadOnly Property Sheet As _Worksheet
            Get
                Return DirectCast(ParentObject, _Worksheet)
            End Get
        End Property

        Private Function Sub_(r1_ As Integer, c1_ As Integer, r2_ As Integer, c2_ As Integer, Optional unit_ As Integer = 0) As Range
            Dim r = Sheet.Rect(r1_, c1_, r2_, c2_)
            r.Unit = unit_
            Return r
        End Function

        Public ReadOnly Property Row As Integer
            Get
                Return R1
            End Get
        End Property

        Public ReadOnly Property Column As Integer
            Get
                Return C1
            End Get
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Sub_(R1, C1, R2, C2)
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Sub_(R1, C1, R2, C2, 1)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return Sub_(R1, C1, R2, C2, 2)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Select Case Unit
                    Case 1 : Return R2 - R1 + 1
                    Case 2 : Return C2 - C1 + 1
                    Case Else : Return (R2 - R1 + 1) * (C2 - C1 + 1)
                End Select
            End Get
        End Property

        ''' <summary>The cell at (row, column) counted from the range's top-left corner.</summary>
        Default Public ReadOnly Property Item(rowIndex As Object, columnIndex As Object) As Range
            Get
                Dim r = R1 + CInt(rowIndex) - 1, c = C1 + CInt(columnIndex) - 1
                Return Sub_(r, c, r, c)
            End Get
        End Property

        ''' <summary>The index-th row, column or cell (by rows) of the range.</summary>
        Default Public ReadOnly Property Item(index As Object) As Range
            Get
                Dim i = CInt(index) - 1
                Select Case Unit
                    Case 1 : Return Sub_(R1 + i, C1, R1 + i, C2)
                    Case 2 : Return Sub_(R1, C1 + i, R2, C1 + i)
                    Case Else
                        Dim w = C2 - C1 + 1
                        Return Sub_(R1 + i \ w, C1 + i Mod w, R1 + i \ w, C1 + i Mod w)
                End Select
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Enumerable.Range(1, Count).Select(Function(i) Item(i)).ToList().GetEnumerator()
        End Function

        Private Function Cell(r As Integer, c As Integer) As CellData
            Return Sheet.GetCell(r, c, False)
        End Function

        ''' <summary>One cell: its value; several: a 1-based two-dimensional array, as Excel gives it.</summary>
        Public Property Value As Object
            Get
                If R1 = R2 AndAlso C1 = C2 Then Return Sheet.ValueAt(R1, C1)
                Dim a = Array.CreateInstance(GetType(Object), {R2 - R1 + 1, C2 - C1 + 1}, {1, 1})
                For r = R1 To R2
                    For c = C1 To C2
                        a.SetValue(Sheet.ValueAt(r, c), r - R1 + 1, c - C1 + 1)
                    Next
                Next
                Return a
            End Get
            Set(value As Object)
                For r = R1 To R2
                    For c = C1 To C2
                        Dim v = value
                        ' A one-dimensional array is stored whole in each cell here, whereas Excel
                        ' spreads it across the columns.
                        If TypeOf value Is Array AndAlso DirectCast(value, Array).Rank = 2 Then
                            Dim arr = DirectCast(value, Array)
                            v = arr.GetValue(arr.GetLowerBound(0) + r - R1, arr.GetLowerBound(1) + c - C1)
                        End If
                        Dim cd = Sheet.GetCell(r, c, True)
                        cd.Value = v
                        cd.Formula = Nothing
                    Next
                Next
            End Set
        End Property

        ''' <summary>
        ''' This is the same as Value here, whereas Excel's Value2 gives dates and currency as plain
        ''' numbers.
        ''' </summary>
        Public Property Value2 As Object
            Get
                Return Value
            End Get
            Set(value As Object)
                Me.Value = value
            End Set
        End Property

        ''' <summary>The formula as written (or the constant); setting a constant stores it as the value.</summary>
        Public Property Formula As Object
            Get
                ' Only the top-left cell is read, though Excel returns an array of formulas for a
                ' range of several cells.
                Dim cd = Cell(R1, C1)
                If cd Is Nothing Then Return ""
                Return If(cd.Formula, If(cd.Value Is Nothing, "", CStr(cd.Value)))
            End Get
            Set(value As Object)
                Dim s = If(value Is Nothing, "", CStr(value))
                For r = R1 To R2
                    For c = C1 To C2
                        Dim cd = Sheet.GetCell(r, c, True)
                        If s.StartsWith("=") Then
                            cd.Formula = s
                            cd.Value = Nothing
                        Else
                            cd.Formula = Nothing
                            ' Only numeric text becomes a Double; text such as TRUE or a date
                            ' stays a string, which Excel would convert.
                            cd.Value = If(IsNumeric(s) AndAlso s.Trim() <> "", CObj(CDbl(s)), s)
                        End If
                    Next
                Next
            End Set
        End Property

        Public ReadOnly Property Text As Object
            Get
                ' NumberFormat is ignored and only the top-left cell is read, unlike Excel's Text.
                Dim v = Sheet.Calculated(R1, C1)
                Return If(v Is Nothing, "", If(TypeOf v Is CalcError, v.ToString(), CStr(v)))
            End Get
        End Property

        ''' <summary>
        ''' This is kept per Range object, not per cell, so a later Range over the same cells sees
        ''' General again.
        ''' </summary>
        Public Property NumberFormat As Object = "General"

        Public ReadOnly Property Address As String
            Get
                Dim a = "$" & ColumnName(C1) & "$" & R1
                Return If(R1 = R2 AndAlso C1 = C2, a, a & ":$" & ColumnName(C2) & "$" & R2)
            End Get
        End Property

        Friend Shared Function ColumnName(col As Integer) As String
            Dim s = ""
            While col > 0
                Dim m = (col - 1) Mod 26
                s = ChrW(65 + m) & s
                col = (col - m) \ 26
            End While
            Return s
        End Function

        Public Function ClearFormats() As Object
            ' This does nothing here.
            Return True
        End Function

        Public Function ClearContents() As Object
            For r = R1 To R2
                For c = C1 To C2
                    Sheet.Cells_.Remove(_Worksheet.Key(r, c))
                Next
            Next
            Return True
        End Function

        Public Function Delete() As Object
            Return Delete(If(C2 - C1 >= R2 - R1, -4162, -4159))
        End Function

        ''' <summary>Removes the cells; the cells to the right (xlShiftToLeft) or below (xlShiftUp) move in.</summary>
        Public Function Delete(shift As Object) As Object
            Dim toLeft = shift IsNot Nothing AndAlso CInt(shift) = -4159
            Dim moved As New Dictionary(Of Long, CellData)
            For Each kv In Sheet.Cells_
                Dim r = CInt(kv.Key \ 100000L), c = CInt(kv.Key Mod 100000L)
                If r >= R1 AndAlso r <= R2 AndAlso c >= C1 AndAlso c <= C2 Then Continue For
                If toLeft AndAlso r >= R1 AndAlso r <= R2 AndAlso c > C2 Then
                    c -= C2 - C1 + 1
                ElseIf Not toLeft AndAlso c >= C1 AndAlso c <= C2 AndAlso r > R2 Then
                    r -= R2 - R1 + 1
                End If
                ' Moved formulas keep their text, whereas Excel rewrites references to the shifted
                ' cells.
                moved(_Worksheet.Key(r, c)) = kv.Value
            Next
            Sheet.Cells_.Clear()
            For Each kv In moved
                Sheet.Cells_(kv.Key) = kv.Value
            Next
            Return True
        End Function

        Public Property Worksheet As Worksheet
            Get
                Return TryCast(ParentObject, Worksheet)
            End Get
            Set(value As Worksheet)
                ParentObject = value
            End Set
        End Property
    End Class

End Namespace
