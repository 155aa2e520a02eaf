' Stand-in for Excel's calculation on a chart's data sheet: a cell's formula is worked out when the cell is read.
' Just what the add-in writes: numbers, "text", TRUE/FALSE, cell references and ranges (with $ anchors), + and -,
' comparisons, IF, SUM, ABS, NOT and COUNTIF, by Excel's rules: an empty cell counts as 0 in arithmetic (and as
' FALSE in a condition), SUM skips text and logical values in ranges, an error value spreads, and a formula that
' comes back to its own cell gives #REF! instead of calculating forever.

Imports System.Globalization
Imports System.Text.RegularExpressions

Namespace NetOffice.ExcelApi

    ''' <summary>An Excel error value; a cell's Value gives its code, as Excel does through COM.</summary>
    Friend Class CalcError
        Public ReadOnly Code As Integer, Text As String

        Private Sub New(code As Integer, text As String)
            Me.Code = code
            Me.Text = text
        End Sub

        Public Shared ReadOnly Value As New CalcError(-2146826273, "#VALUE!"), Ref As New CalcError(-2146826265, "#REF!"), Name As New CalcError(-2146826259, "#NAME?")

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Partial Public Class _Worksheet
        Private ReadOnly _calculating As New HashSet(Of Long)

        ''' <summary>The cell's value, its formula worked out (Nothing for an empty cell, a CalcError for an error).</summary>
        Friend Function Calculated(row As Integer, col As Integer) As Object
            Dim cd = GetCell(row, col, False)
            If cd?.Formula Is Nothing Then Return cd?.Value
            If Not _calculating.Add(Key(row, col)) Then Return CalcError.Ref
            Try
                Return If(New Calc(Me, cd.Formula).Result(), 0.0)
            Finally
                _calculating.Remove(Key(row, col))
            End Try
        End Function

        ''' <summary>The cell's value as Excel gives it: an error as its code.</summary>
        Friend Function ValueAt(row As Integer, col As Integer) As Object
            Dim v = Calculated(row, col)
            Return If(TypeOf v Is CalcError, DirectCast(v, CalcError).Code, v)
        End Function
    End Class

    ''' <summary>One formula, read left to right; a reference is kept as {row1, col1, row2, col2} until its value is needed.</summary>
    Friend Class Calc
        Private ReadOnly _sheet As _Worksheet, _f As String
        Private _p As Integer

        Public Sub New(sheet As _Worksheet, formula As String)
            _sheet = sheet
            _f = formula.Substring(1)
        End Sub

        Public Function Result() As Object
            Dim v = Scalar(Comparison())
            If Not Take("$") Then Throw New System.Runtime.InteropServices.COMException("Formula : '=" & _f & "' cannot be read at " & (_p + 1) & ".")
            Return v
        End Function

        ''' <summary>Moves past the pattern (and spaces before it) where it stands next; "$" is the end.</summary>
        Private Function Take(pattern As String, Optional ByRef m As Match = Nothing) As Boolean
            m = Regex.Match(_f.Substring(_p), "^\s*(?:" & pattern & ")", RegexOptions.IgnoreCase)
            If m.Success Then _p += m.Length
            Return m.Success
        End Function

        Private Function Comparison() As Object
            Dim a = Additive(), m As Match = Nothing
            While Take("<>|<=|>=|<|>|=", m)
                Dim x = Scalar(a), y = Scalar(Additive())
                If TypeOf x Is CalcError Then Return x
                If TypeOf y Is CalcError Then Return y
                Dim c = Order(x, y)
                Select Case m.Value.Trim()
                    Case "<" : a = c < 0
                    Case ">" : a = c > 0
                    Case "<=" : a = c <= 0
                    Case ">=" : a = c >= 0
                    Case "=" : a = c = 0
                    Case Else : a = c <> 0
                End Select
            End While
            Return a
        End Function

        Private Function Additive() As Object
            Dim a = Unary(), m As Match = Nothing
            While Take("[+-]", m)
                Dim x = Num(a), y = Num(Unary())
                a = If(TypeOf x Is CalcError, x, If(TypeOf y Is CalcError, y, If(m.Value.Trim() = "+", CDbl(x) + CDbl(y), CDbl(x) - CDbl(y))))
            End While
            Return a
        End Function

        Private Function Unary() As Object
            If Take("\+") Then Return Unary()
            If Not Take("-") Then Return Primary()
            Dim x = Num(Unary())
            Return If(TypeOf x Is CalcError, x, -CDbl(x))
        End Function

        Private Function Primary() As Object
            Dim m As Match = Nothing
            If Take("\(") Then
                Dim v = Comparison()
                If Not Take("\)") Then Throw New System.Runtime.InteropServices.COMException("Formula : ')' missing in '=" & _f & "'.")
                Return v
            End If
            If Take("""((?:[^""]|"""")*)""", m) Then Return m.Groups(1).Value.Replace("""""", """")
            If Take("\d+(?:\.\d+)?(?:E[+-]?\d+)?", m) Then Return Double.Parse(m.Value, CultureInfo.InvariantCulture)
            If Take("([A-Z]+)\s*\(", m) Then Return Call_(m.Groups(1).Value.ToUpperInvariant())
            If Take("(TRUE|FALSE)\b", m) Then Return m.Groups(1).Value.ToUpperInvariant() = "TRUE"
            If Take("\$?([A-Z]+\$?\d+)(?::\$?([A-Z]+\$?\d+))?", m) Then
                Dim a = _Worksheet.ParseCell(m.Groups(1).Value.Replace("$", ""))
                Dim b = If(m.Groups(2).Success, _Worksheet.ParseCell(m.Groups(2).Value.Replace("$", "")), a)
                Return {Math.Min(a(0), b(0)), Math.Min(a(1), b(1)), Math.Max(a(0), b(0)), Math.Max(a(1), b(1))}
            End If
            Throw New System.Runtime.InteropServices.COMException("Formula : '=" & _f & "' cannot be read at " & (_p + 1) & ".")
        End Function

        Private Function Call_(name As String) As Object
            Dim args As New List(Of Object)
            If Not Take("\)") Then
                Do
                    args.Add(Comparison())
                Loop While Take(",")
                If Not Take("\)") Then Throw New System.Runtime.InteropServices.COMException("Formula : ')' missing in '=" & _f & "'.")
            End If
            Select Case name
                Case "IF"
                    Dim c = Logical(args(0))
                    If TypeOf c Is CalcError Then Return c
                    Return If(CBool(c), Scalar(args(1)), If(args.Count > 2, Scalar(args(2)), False))
                Case "NOT"
                    Dim c = Logical(args(0))
                    Return If(TypeOf c Is CalcError, c, Not CBool(c))
                Case "ABS"
                    Dim x = Num(args(0))
                    Return If(TypeOf x Is CalcError, x, Math.Abs(CDbl(x)))
                Case "SUM"
                    Dim total = 0.0
                    For Each a In args
                        For Each v In If(TypeOf a Is Integer(), Cells(DirectCast(a, Integer())).Where(Function(x) x IsNot Nothing AndAlso Not TypeOf x Is String AndAlso Not TypeOf x Is Boolean), {Num(a)})
                            If TypeOf v Is CalcError Then Return v
                            total += CDbl(v)
                        Next
                    Next
                    Return total
                Case "COUNTIF"
                    Dim crit = Scalar(args(1))
                    If TypeOf crit Is CalcError Then Return crit
                    Return CDbl(Cells(DirectCast(args(0), Integer())).Count(Function(v) If(v Is Nothing, Equals(crit, ""), Order(v, crit) = 0)))
            End Select
            Return CalcError.Name
        End Function

        ''' <summary>The values of a reference's cells, by rows.</summary>
        Private Function Cells(ref As Integer()) As IEnumerable(Of Object)
            Dim l As New List(Of Object)
            For r = ref(0) To ref(2)
                For c = ref(1) To ref(3)
                    l.Add(_sheet.Calculated(r, c))
                Next
            Next
            Return l
        End Function

        ''' <summary>A value: a one-cell reference gives the cell's value, a larger one #VALUE!.</summary>
        Private Function Scalar(x As Object) As Object
            Dim ref = TryCast(x, Integer())
            If ref Is Nothing Then Return x
            If ref(0) <> ref(2) OrElse ref(1) <> ref(3) Then Return CalcError.Value
            Return _sheet.Calculated(ref(0), ref(1))
        End Function

        ''' <summary>A number for arithmetic: empty is 0, TRUE 1, text that reads as a number that number.</summary>
        Private Function Num(x As Object) As Object
            x = Scalar(x)
            If x Is Nothing Then Return 0.0
            If TypeOf x Is CalcError Then Return x
            If TypeOf x Is Boolean Then Return If(CBool(x), 1.0, 0.0)
            Dim d As Double
            If TypeOf x Is String Then Return If(Double.TryParse(CStr(x), NumberStyles.Float, CultureInfo.InvariantCulture, d), CObj(d), CalcError.Value)
            Return Convert.ToDouble(x)
        End Function

        ''' <summary>A condition: empty is FALSE, a number TRUE unless 0, "TRUE"/"FALSE" as written.</summary>
        Private Function Logical(x As Object) As Object
            x = Scalar(x)
            If x Is Nothing Then Return False
            If TypeOf x Is Boolean OrElse TypeOf x Is CalcError Then Return x
            If TypeOf x Is String Then Return If(CStr(x).ToUpperInvariant() = "TRUE", True, If(CStr(x).ToUpperInvariant() = "FALSE", CObj(False), CalcError.Value))
            Return Convert.ToDouble(x) <> 0
        End Function

        ''' <summary>Excel's order: numbers before text before FALSE before TRUE, text without case; empty as 0, "" or FALSE.</summary>
        Private Shared Function Order(a As Object, b As Object) As Integer
            If a Is Nothing Then a = If(TypeOf b Is String, "", If(TypeOf b Is Boolean, CObj(False), 0.0))
            If b Is Nothing Then b = If(TypeOf a Is String, "", If(TypeOf a Is Boolean, CObj(False), 0.0))
            Dim rank = Function(x As Object) If(TypeOf x Is CalcError, 3, If(TypeOf x Is Boolean, 2, If(TypeOf x Is String, 1, 0)))
            If rank(a) <> rank(b) Then Return rank(a).CompareTo(rank(b))
            If TypeOf a Is String Then Return String.Compare(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
            If TypeOf a Is CalcError Then Return If(a Is b, 0, 1)
            Return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b))
        End Function
    End Class

End Namespace
