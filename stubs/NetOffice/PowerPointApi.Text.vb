' Stand-in for PowerPoint's text model behind NetOffice 1.7.3 PowerPointApi.TextFrame/TextRange/Font/
' ParagraphFormat/BulletFormat: one text store per text frame (characters, each with its font, and one
' paragraph format per paragraph); a TextRange is a (start, length) view on it, cut into units
' (paragraphs, runs, characters, words, lines) when asked. Paragraphs end with vbCr, as in PowerPoint.
' Lines are the paragraph's line breaks (vbVerticalTab); there is no layout engine. A ruler's five levels set and read the
' indents of their paragraphs; the built-in font size steps change the selected text's size. A paragraph's tab stops are
' (position, type) pairs; the ruler's TabStops are those of the frame's paragraphs, ParagraphFormat2's those of the range's.

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    ''' <summary>The font of one character.</summary>
    Friend Class CharFormat
        Public Name As String = "Calibri"
        Public Size As Single = 18
        Public Bold As Boolean
        Public Italic As Boolean
        Public Underline As Boolean
        Public Color As New ColorData
        ''' <summary>The less used font settings, by property name.</summary>
        Public Extra As New Dictionary(Of String, Object)

        Public Function Clone() As CharFormat
            Dim c = DirectCast(MemberwiseClone(), CharFormat)
            c.Color = Color.Clone()
            c.Extra = New Dictionary(Of String, Object)(Extra)
            Return c
        End Function

        Public Function SameAs(o As CharFormat) As Boolean
            Return Name = o.Name AndAlso Size = o.Size AndAlso Bold = o.Bold AndAlso Italic = o.Italic AndAlso
                Underline = o.Underline AndAlso Color.SameAs(o.Color) AndAlso Extra.Count = o.Extra.Count AndAlso
                Extra.All(Function(kv) o.Extra.ContainsKey(kv.Key) AndAlso Object.Equals(o.Extra(kv.Key), kv.Value))
        End Function
    End Class

    ''' <summary>The format of one paragraph.</summary>
    Friend Class ParaFormat
        Public Alignment As Integer = 1
        Public IndentLevel As Integer = 1
        Public BulletVisible As Boolean
        Public BulletType As Integer
        Public BulletChar As Integer = 8226
        Public BulletFont As New CharFormat With {.Name = "Arial"}
        ''' <summary>Tab stops, (position, type) pairs; replaced as a whole, never changed in place.</summary>
        Public Tabs As Single()() = {}
        Public Extra As New Dictionary(Of String, Object)

        Public Function Clone() As ParaFormat
            Dim c = DirectCast(MemberwiseClone(), ParaFormat)
            c.BulletFont = BulletFont.Clone()
            c.Extra = New Dictionary(Of String, Object)(Extra)
            Return c
        End Function
    End Class

    Friend Enum TextUnit
        Whole = 0
        Paragraph
        Run
        Character
        Word
        Line
    End Enum

    ''' <summary>The text of one text frame.</summary>
    Friend Class TextStore
        Public Text As String = ""
        Public ReadOnly Formats As New List(Of CharFormat)
        Public ReadOnly Paras As New List(Of ParaFormat) From {New ParaFormat}
        ''' <summary>The font of text typed where there is no character to take it from.</summary>
        Public EndFormat As New CharFormat

        Public Function Clone() As TextStore
            Dim c As New TextStore With {.Text = Text, .EndFormat = EndFormat.Clone()}
            c.Formats.AddRange(Formats.Select(Function(f) f.Clone()))
            c.Paras.Clear()
            c.Paras.AddRange(Paras.Select(Function(p) p.Clone()))
            Return c
        End Function

        Public Shared Function Normalize(s As String) As String
            Return If(s, "").Replace(vbCrLf, vbCr).Replace(vbLf, vbCr)
        End Function

        ''' <summary>The font for new text put at position pos (0-based).</summary>
        Public Function FormatAt(pos As Integer) As CharFormat
            If Formats.Count = 0 Then Return EndFormat
            If pos > 0 AndAlso pos <= Formats.Count Then Return Formats(pos - 1)
            Return Formats(Math.Min(Math.Max(pos, 0), Formats.Count - 1))
        End Function

        ''' <summary>Index (0-based) of the paragraph holding position pos.</summary>
        Public Function ParaIndexAt(pos As Integer) As Integer
            Dim n = 0
            For i = 0 To Math.Min(pos, Text.Length) - 1
                If Text(i) = vbCr Then n += 1
            Next
            Return Math.Min(n, Paras.Count - 1)
        End Function

        ''' <summary>Replaces length characters at start (0-based) with newText, in the font given (or the one there).</summary>
        Public Sub Splice(start As Integer, length As Integer, newText As String, Optional fmt As CharFormat = Nothing)
            newText = Normalize(newText)
            start = Math.Max(0, Math.Min(start, Text.Length))
            length = Math.Max(0, Math.Min(length, Text.Length - start))
            If fmt Is Nothing Then fmt = If(length > 0, Formats(start), FormatAt(start))
            If Text.Length = 0 AndAlso newText.Length = 0 Then Return
            Dim p = ParaIndexAt(start)
            Dim removedCr = Text.Substring(start, length).Count(Function(ch) ch = vbCr)
            Dim addedCr = newText.Count(Function(ch) ch = vbCr)
            If Formats.Count = 0 AndAlso newText.Length > 0 Then fmt = EndFormat
            If Text.Length - length = 0 AndAlso newText.Length = 0 AndAlso length > 0 Then EndFormat = Formats(start).Clone()
            Text = Text.Substring(0, start) & newText & Text.Substring(start + length)
            Formats.RemoveRange(start, length)
            Formats.InsertRange(start, Enumerable.Range(0, newText.Length).Select(Function(i) fmt.Clone()))
            Paras.RemoveRange(p + 1, Math.Min(removedCr, Paras.Count - p - 1))
            For i = 1 To addedCr
                Paras.Insert(p + 1, Paras(p).Clone())
            Next
        End Sub

        ''' <summary>The (start, length) pieces of [start, start+length) cut by unit.</summary>
        Public Function Units(unit As TextUnit, start As Integer, length As Integer) As List(Of Integer())
            Dim res As New List(Of Integer())
            Dim stop_ = start + length
            Select Case unit
                Case TextUnit.Whole
                    res.Add({start, length})
                Case TextUnit.Character
                    For i = start To stop_ - 1
                        res.Add({i, 1})
                    Next
                Case TextUnit.Paragraph, TextUnit.Line
                    Dim sep = If(unit = TextUnit.Line, {vbCr(0), Chr(11)}, {vbCr(0)})
                    Dim b = 0
                    For i = 0 To Text.Length
                        If i = Text.Length OrElse sep.Contains(Text(i)) Then
                            Dim e = If(i = Text.Length, i, i + 1)
                            If e > b AndAlso b < stop_ AndAlso e > start Then res.Add({b, e - b})
                            b = e
                        End If
                    Next
                Case TextUnit.Run
                    Dim b = start
                    For i = start + 1 To stop_
                        If i = stop_ OrElse Text(i - 1) = vbCr OrElse Not Formats(i).SameAs(Formats(b)) Then
                            If i > b Then res.Add({b, i - b})
                            b = i
                        End If
                    Next
                Case TextUnit.Word
                    For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(Text.Substring(start, length), "[^\s]+[ \t]*")
                        res.Add({start + m.Index, m.Length})
                    Next
            End Select
            Return res
        End Function
    End Class

    ''' <summary>A piece of the text of a text frame.</summary>
    Partial Public Class TextRange
        Inherits NetOffice.PowerPointApi.Collection

        Friend Store As TextStore
        Friend StartPos As Integer
        Friend Len As Integer
        Friend Unit As TextUnit

        Friend Shared Function Create(parent As Object, store As TextStore, start As Integer, length As Integer, Optional unit As TextUnit = TextUnit.Whole) As TextRange
            Return New TextRange With {.ParentObject = parent, .Store = store, .StartPos = start, .Len = length, .Unit = unit}
        End Function

        Private Function Piece(unit As TextUnit, start As Object, length As Object) As TextRange
            Dim parts = Store.Units(unit, StartPos, Len)
            Dim s = If(start Is Nothing OrElse CInt(start) < 0, 1, CInt(start))
            Dim n = If(length Is Nothing OrElse CInt(length) < 0, If(start Is Nothing OrElse CInt(start) < 0, parts.Count, 1), CInt(length))
            If s = 0 Then s = 1
            If s > parts.Count Then Return Create(ParentObject, Store, StartPos + Len, 0, unit)
            ' No length: the insertion point before piece s.
            If n = 0 Then Return Create(ParentObject, Store, parts(s - 1)(0), 0, unit)
            Dim last = Math.Min(parts.Count, s + n - 1)
            Dim b = parts(s - 1)(0)
            Return Create(ParentObject, Store, b, parts(last - 1)(0) + parts(last - 1)(1) - b, unit)
        End Function

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return If(Unit = TextUnit.Whole, 1, Store.Units(Unit, StartPos, Len).Count)
            End Get
        End Property

        Protected Friend Overrides Function EnumItems() As List(Of Object)
            Return Store.Units(Unit, StartPos, Len).Select(Function(p) CObj(Create(ParentObject, Store, p(0), p(1)))).ToList()
        End Function

        Public Function Item(index As Integer) As TextRange
            Return Piece(If(Unit = TextUnit.Whole, TextUnit.Character, Unit), index, 1)
        End Function

        Public Property Text As String
            Get
                Return Store.Text.Substring(StartPos, Len)
            End Get
            Set(value As String)
                Dim fmt = If(Len > 0, Store.Formats(StartPos), Nothing)
                Store.Splice(StartPos, Len, value, fmt)
                Len = TextStore.Normalize(value).Length
            End Set
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return Len
            End Get
        End Property

        Public ReadOnly Property Start As Integer
            Get
                Return StartPos + 1
            End Get
        End Property

        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property

        Public Function Paragraphs() As TextRange
            Return Piece(TextUnit.Paragraph, Nothing, Nothing)
        End Function
        Public Function Paragraphs(start As Object) As TextRange
            Return Piece(TextUnit.Paragraph, start, 1)
        End Function
        Public Function Paragraphs(start As Object, length As Object) As TextRange
            Return Piece(TextUnit.Paragraph, start, length)
        End Function
        Public Function Runs() As TextRange
            Return Piece(TextUnit.Run, Nothing, Nothing)
        End Function
        Public Function Runs(start As Object) As TextRange
            Return Piece(TextUnit.Run, start, 1)
        End Function
        Public Function Runs(start As Object, length As Object) As TextRange
            Return Piece(TextUnit.Run, start, length)
        End Function
        Public Function Characters() As TextRange
            Return Piece(TextUnit.Character, Nothing, Nothing)
        End Function
        Public Function Characters(start As Object) As TextRange
            Return Piece(TextUnit.Character, start, 1)
        End Function
        Public Function Characters(start As Object, length As Object) As TextRange
            Return Piece(TextUnit.Character, start, length)
        End Function
        Public Function Words() As TextRange
            Return Piece(TextUnit.Word, Nothing, Nothing)
        End Function
        Public Function Words(start As Object) As TextRange
            Return Piece(TextUnit.Word, start, 1)
        End Function
        Public Function Words(start As Object, length As Object) As TextRange
            Return Piece(TextUnit.Word, start, length)
        End Function
        ''' <summary>
        ''' Lines end only at paragraph marks and at vbVerticalTab line breaks, so a long paragraph
        ''' counts as one line however narrow its frame is. This stub does no wrapping, unlike
        ''' PowerPoint, whose Lines gives the lines as they wrap on the slide.
        ''' </summary>
        Public Function Lines() As TextRange
            Return Piece(TextUnit.Line, Nothing, Nothing)
        End Function
        Public Function Lines(start As Object) As TextRange
            Return Piece(TextUnit.Line, start, 1)
        End Function
        Public Function Lines(start As Object, length As Object) As TextRange
            Return Piece(TextUnit.Line, start, length)
        End Function

        ''' <summary>The fonts of the characters of the range (or of the insertion point when empty).</summary>
        Friend Function CharFormats() As List(Of CharFormat)
            If Len = 0 Then Return New List(Of CharFormat) From {Store.FormatAt(StartPos)}
            Return Store.Formats.GetRange(StartPos, Len)
        End Function

        Friend Function ParaFormats() As List(Of ParaFormat)
            Dim a = Store.ParaIndexAt(StartPos)
            Dim b = Store.ParaIndexAt(StartPos + Math.Max(Len - 1, 0))
            Return Store.Paras.GetRange(a, b - a + 1)
        End Function

        Public ReadOnly Property Font As Font
            Get
                Return New Font With {.ParentObject = Me, .Targets = AddressOf CharFormats}
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat
            Get
                Return New ParagraphFormat With {.ParentObject = Me, .Targets = AddressOf ParaFormats}
            End Get
        End Property

        Public Property IndentLevel As Integer
            Get
                Return ParaFormats()(0).IndentLevel
            End Get
            Set(value As Integer)
                For Each p In ParaFormats()
                    p.IndentLevel = value
                Next
            End Set
        End Property

        ''' <summary>The proofing language of the characters: mixed when they differ.</summary>
        Public Property LanguageID As MsoLanguageID
            Get
                ' A character with no language set reads as English (US) in this stub. In
                ' PowerPoint, text without an explicit language takes the editing language it was
                ' typed in, so this fixed default can differ from what PowerPoint reports.
                Dim vals = CharFormats().Select(Function(f) If(f.Extra.ContainsKey("LanguageID"), CInt(f.Extra("LanguageID")), CInt(MsoLanguageID.msoLanguageIDEnglishUS))).Distinct().ToList()
                Return If(vals.Count > 1, MsoLanguageID.msoLanguageIDMixed, CType(vals(0), MsoLanguageID))
            End Get
            Set(value As MsoLanguageID)
                For Each f In CharFormats()
                    f.Extra("LanguageID") = CInt(value)
                Next
            End Set
        End Property

        Public Function InsertAfter(newText As Object) As TextRange
            Dim s = TextStore.Normalize(CStr(newText))
            Store.Splice(StartPos + Len, 0, s)
            Return Create(ParentObject, Store, StartPos + Len, s.Length)
        End Function

        Public Function InsertBefore(newText As Object) As TextRange
            Dim s = TextStore.Normalize(CStr(newText))
            Store.Splice(StartPos, 0, s, Store.FormatAt(StartPos + 1))
            Return Create(ParentObject, Store, StartPos, s.Length)
        End Function

        Public Function Find(findWhat As String, after As Object, matchCase As Object) As TextRange
            Dim from = If(after Is Nothing, 0, CInt(after))
            Dim cmp = If(matchCase IsNot Nothing AndAlso CBool(matchCase), StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase)
            Dim i = If(from >= Len, -1, Text.IndexOf(findWhat, from, cmp))
            If i < 0 Then Return Nothing
            Return Create(ParentObject, Store, StartPos + i, findWhat.Length)
        End Function

        Public Function Find(findWhat As String) As TextRange
            Return Find(findWhat, 0, False)
        End Function

        Public Function Replace(findWhat As String, replaceWhat As String, after As Object, matchCase As Object) As TextRange
            Dim r = Find(findWhat, after, matchCase)
            If r Is Nothing Then Return Nothing
            r.Text = replaceWhat
            Len += r.Len - findWhat.Length
            Return r
        End Function

        Public Function Replace(findWhat As String, replaceWhat As String) As TextRange
            Return Replace(findWhat, replaceWhat, 0, False)
        End Function

        Public Sub Delete()
            Store.Splice(StartPos, Len, "")
            Len = 0
        End Sub

        Public Function TrimText() As TextRange
            Dim t = Text
            Dim lead = t.Length - t.TrimStart().Length
            Return Create(ParentObject, Store, StartPos + lead, t.Trim().Length)
        End Function

        Public Sub ChangeCase(type As PpChangeCase)
            Dim t = Text
            Select Case CInt(type)
                Case 1 : t = System.Text.RegularExpressions.Regex.Replace(t.ToLower(), "(^|[.!?]\s+|\r)(\w)", Function(m) m.Groups(1).Value & m.Groups(2).Value.ToUpper())
                Case 2 : t = t.ToLower()
                Case 3 : t = t.ToUpper()
                Case 4 : t = StrConv(t, VbStrConv.ProperCase)
                Case 5 : t = New String(t.Select(Function(ch) If(Char.IsUpper(ch), Char.ToLower(ch), Char.ToUpper(ch))).ToArray())
            End Select
            For i = 0 To t.Length - 1
                Store.Text = Store.Text.Substring(0, StartPos + i) & t(i) & Store.Text.Substring(StartPos + i + 1)
            Next
        End Sub

        ''' <summary>
        ''' This width is an estimate, not a measurement. It takes the longest line's character
        ''' count times half the first character's font size, so a 10-character line at 18 points
        ''' gives 90. PowerPoint instead measures the laid-out text with real font metrics and
        ''' wrapping.
        ''' </summary>
        Public ReadOnly Property BoundWidth As Single
            Get
                Dim f = CharFormats()(0)
                Return Store.Units(TextUnit.Line, StartPos, Len).Select(Function(p) p(1)).DefaultIfEmpty(0).Max() * f.Size * 0.5F
            End Get
        End Property

        ''' <summary>
        ''' The height is the line count times the first character's size times 1.2, with an empty
        ''' range still counted as one line, so two lines at 18 points give 43.2. Line spacing,
        ''' paragraph spacing and the sizes of the other characters are ignored here, unlike
        ''' PowerPoint, which measures the laid-out text.
        ''' </summary>
        Public ReadOnly Property BoundHeight As Single
            Get
                Return Math.Max(1, Store.Units(TextUnit.Line, StartPos, Len).Count) * CharFormats()(0).Size * 1.2F
            End Get
        End Property

        Private m_ActionSettings As ActionSettings
        Public ReadOnly Property ActionSettings As ActionSettings
            Get
                If m_ActionSettings Is Nothing Then m_ActionSettings = NewChild(Of ActionSettings)()
                Return m_ActionSettings
            End Get
        End Property

        ''' <summary>
        ''' Only the plain text goes to the stub application's clipboard. PowerPoint's Copy also
        ''' carries the text's formatting, so pasting there keeps fonts and paragraph settings that
        ''' are lost here.
        ''' </summary>
        Public Sub Copy()
            Dim app = FindParent(Of _Application)()
            If app IsNot Nothing Then app.Clipboard.SetText(Text)
        End Sub

        ''' <summary>Selects the text: the window's selection becomes this text.</summary>
        Public Sub [Select]()
            Dim shp = FindParent(Of Shape)()
            Dim win = If(shp Is Nothing, Nothing, shp.Window())
            If win IsNot Nothing Then win.Selection.SetText(Me, shp)
        End Sub
    End Class

    ''' <summary>The font of a text range (or of a bullet): reads the first character, sets them all.</summary>
    Partial Public Class Font
        Inherits NetOffice.COMObject

        Friend Targets As Func(Of List(Of CharFormat))

        Friend Function All() As List(Of CharFormat)
            If Targets Is Nothing Then
                Dim own As New CharFormat
                Dim l As New List(Of CharFormat) From {own}
                Targets = Function() l
            End If
            Return Targets()
        End Function

        Private Function Tri(get_ As Func(Of CharFormat, Boolean)) As MsoTriState
            Dim vals = All().Select(get_).Distinct().ToList()
            Return If(vals.Count > 1, MsoTriState.msoTriStateMixed, If(vals(0), MsoTriState.msoTrue, MsoTriState.msoFalse))
        End Function

        Friend Shared Function IsTrue(v As Object) As Boolean
            Return CInt(v) = -1 OrElse CInt(v) = 1
        End Function

        Private Function GetExtra(name As String, dflt As Object) As Object
            Dim v As Object = Nothing
            Return If(All()(0).Extra.TryGetValue(name, v), v, dflt)
        End Function

        Private Sub SetExtra(name As String, value As Object)
            For Each f In All()
                f.Extra(name) = value
            Next
        End Sub

        Public Property Name As String
            Get
                Dim n = All().Select(Function(f) f.Name).Distinct().ToList()
                Return If(n.Count > 1, "", n(0))
            End Get
            Set(value As String)
                For Each f In All()
                    f.Name = value
                Next
            End Set
        End Property

        Public Property NameAscii As String
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        Public Property NameOther As String
            Get
                Return Name
            End Get
            Set(value As String)
                Name = value
            End Set
        End Property

        Public Property NameFarEast As String
            Get
                Return CStr(GetExtra("NameFarEast", Name))
            End Get
            Set(value As String)
                SetExtra("NameFarEast", value)
            End Set
        End Property

        Public Property NameComplexScript As String
            Get
                Return CStr(GetExtra("NameComplexScript", Name))
            End Get
            Set(value As String)
                SetExtra("NameComplexScript", value)
            End Set
        End Property

        Public Property Size As Single
            Get
                Return All()(0).Size
            End Get
            Set(value As Single)
                For Each f In All()
                    f.Size = value
                Next
            End Set
        End Property

        Public Property Bold As MsoTriState
            Get
                Return Tri(Function(f) f.Bold)
            End Get
            Set(value As MsoTriState)
                For Each f In All()
                    f.Bold = IsTrue(value)
                Next
            End Set
        End Property

        Public Property Italic As MsoTriState
            Get
                Return Tri(Function(f) f.Italic)
            End Get
            Set(value As MsoTriState)
                For Each f In All()
                    f.Italic = IsTrue(value)
                Next
            End Set
        End Property

        Public Property Underline As MsoTriState
            Get
                Return Tri(Function(f) f.Underline)
            End Get
            Set(value As MsoTriState)
                For Each f In All()
                    f.Underline = IsTrue(value)
                Next
            End Set
        End Property

        Public ReadOnly Property Color As ColorFormat
            Get
                Return New ColorFormat With {.ParentObject = Me, .Targets = Function() All().Select(Function(f) f.Color).ToList()}
            End Get
        End Property

        Public Property BaselineOffset As Single
            Get
                Return CSng(GetExtra("BaselineOffset", 0.0F))
            End Get
            Set(value As Single)
                SetExtra("BaselineOffset", value)
            End Set
        End Property

        Public Property Superscript As MsoTriState
            Get
                Return If(BaselineOffset > 0, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                BaselineOffset = If(IsTrue(value), 0.3F, 0)
            End Set
        End Property

        Public Property Subscript As MsoTriState
            Get
                Return If(BaselineOffset < 0, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                BaselineOffset = If(IsTrue(value), -0.25F, 0)
            End Set
        End Property

        Public Property Shadow As MsoTriState
            Get
                Return CType(GetExtra("Shadow", MsoTriState.msoFalse), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("Shadow", value)
            End Set
        End Property

        Public Property Emboss As MsoTriState
            Get
                Return CType(GetExtra("Emboss", MsoTriState.msoFalse), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("Emboss", value)
            End Set
        End Property

        Public Property AutoRotateNumbers As MsoTriState
            Get
                Return CType(GetExtra("AutoRotateNumbers", MsoTriState.msoFalse), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("AutoRotateNumbers", value)
            End Set
        End Property

        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
    End Class

    ''' <summary>The paragraph format of a text range: reads the first paragraph, sets them all.</summary>
    Partial Public Class ParagraphFormat
        Inherits NetOffice.COMObject

        Friend Targets As Func(Of List(Of ParaFormat))

        Friend Function All() As List(Of ParaFormat)
            If Targets Is Nothing Then
                Dim l As New List(Of ParaFormat) From {New ParaFormat}
                Targets = Function() l
            End If
            Return Targets()
        End Function

        Friend Function GetExtra(name As String, dflt As Object) As Object
            Dim v As Object = Nothing
            Return If(All()(0).Extra.TryGetValue(name, v), v, dflt)
        End Function

        Friend Sub SetExtra(name As String, value As Object)
            For Each p In All()
                p.Extra(name) = value
            Next
        End Sub

        Public Property Alignment As PpParagraphAlignment
            Get
                Dim v = All().Select(Function(p) p.Alignment).Distinct().ToList()
                Return CType(If(v.Count > 1, -2, v(0)), PpParagraphAlignment)
            End Get
            Set(value As PpParagraphAlignment)
                For Each p In All()
                    p.Alignment = value
                Next
            End Set
        End Property

        Public ReadOnly Property Bullet As BulletFormat
            Get
                Return New BulletFormat With {.ParentObject = Me, .Targets = AddressOf All}
            End Get
        End Property

        Public Property SpaceBefore As Single
            Get
                Return CSng(GetExtra("SpaceBefore", 0.0F))
            End Get
            Set(value As Single)
                SetExtra("SpaceBefore", value)
            End Set
        End Property

        Public Property SpaceAfter As Single
            Get
                Return CSng(GetExtra("SpaceAfter", 0.0F))
            End Get
            Set(value As Single)
                SetExtra("SpaceAfter", value)
            End Set
        End Property

        Public Property SpaceWithin As Single
            Get
                Return CSng(GetExtra("SpaceWithin", 1.0F))
            End Get
            Set(value As Single)
                SetExtra("SpaceWithin", value)
            End Set
        End Property

        Public Property LineRuleBefore As MsoTriState
            Get
                Return CType(GetExtra("LineRuleBefore", MsoTriState.msoFalse), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("LineRuleBefore", value)
            End Set
        End Property

        Public Property LineRuleAfter As MsoTriState
            Get
                Return CType(GetExtra("LineRuleAfter", MsoTriState.msoFalse), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("LineRuleAfter", value)
            End Set
        End Property

        Public Property LineRuleWithin As MsoTriState
            Get
                Return CType(GetExtra("LineRuleWithin", MsoTriState.msoTrue), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("LineRuleWithin", value)
            End Set
        End Property

        Public Property BaseLineAlignment As PpBaselineAlignment
            Get
                Return CType(GetExtra("BaseLineAlignment", PpBaselineAlignment.ppBaselineAlignBaseline), PpBaselineAlignment)
            End Get
            Set(value As PpBaselineAlignment)
                SetExtra("BaseLineAlignment", value)
            End Set
        End Property

        Public Property FarEastLineBreakControl As MsoTriState
            Get
                Return CType(GetExtra("FarEastLineBreakControl", MsoTriState.msoTrue), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("FarEastLineBreakControl", value)
            End Set
        End Property

        Public Property HangingPunctuation As MsoTriState
            Get
                Return CType(GetExtra("HangingPunctuation", MsoTriState.msoTrue), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("HangingPunctuation", value)
            End Set
        End Property

        Public Property WordWrap As MsoTriState
            Get
                Return CType(GetExtra("WordWrap", MsoTriState.msoTrue), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("WordWrap", value)
            End Set
        End Property

        Public Property TextDirection As PpDirection
            Get
                Return CType(GetExtra("TextDirection", 1), PpDirection)
            End Get
            Set(value As PpDirection)
                SetExtra("TextDirection", value)
            End Set
        End Property

        ''' <summary>The first paragraph's tab stops, a copy; set, they go to every paragraph.</summary>
        Friend Property Tabs As List(Of Single())
            Get
                Return All()(0).Tabs.Select(Function(t) DirectCast(t.Clone(), Single())).ToList()
            End Get
            Set(value As List(Of Single()))
                Dim a = value.ToArray()
                For Each p In All()
                    p.Tabs = a
                Next
            End Set
        End Property

        Friend Sub EditTabs(change As Action(Of List(Of Single())))
            Dim l = Tabs
            change(l)
            Tabs = l
        End Sub
    End Class

    ''' <summary>The bullet of the paragraphs of a text range.</summary>
    Partial Public Class BulletFormat
        Inherits NetOffice.COMObject

        Friend Targets As Func(Of List(Of ParaFormat))

        Public Property Visible As MsoTriState
            Get
                Return If(Targets()(0).BulletVisible, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                For Each p In Targets()
                    p.BulletVisible = Font.IsTrue(value)
                    If p.BulletVisible AndAlso p.BulletType = 0 Then p.BulletType = 1
                Next
            End Set
        End Property

        Public Property Type As PpBulletType
            Get
                Return CType(If(Targets()(0).BulletVisible, Targets()(0).BulletType, 0), PpBulletType)
            End Get
            Set(value As PpBulletType)
                For Each p In Targets()
                    p.BulletType = value
                    p.BulletVisible = CInt(value) <> 0
                Next
            End Set
        End Property

        Public Property Character As Integer
            Get
                Return Targets()(0).BulletChar
            End Get
            Set(value As Integer)
                For Each p In Targets()
                    p.BulletChar = value
                Next
            End Set
        End Property

        Public ReadOnly Property Font As Font
            Get
                Return New Font With {.ParentObject = Me, .Targets = Function() Targets().Select(Function(p) p.BulletFont).ToList()}
            End Get
        End Property

        Private Function Fmt() As ParagraphFormat
            Return New ParagraphFormat With {.Targets = Targets}
        End Function

        Public Property RelativeSize As Single
            Get
                Return CSng(Fmt().GetExtra("BulletRelativeSize", 1.0F))
            End Get
            Set(value As Single)
                Fmt().SetExtra("BulletRelativeSize", value)
            End Set
        End Property

        Public Property StartValue As Integer
            Get
                Return CInt(Fmt().GetExtra("BulletStartValue", 1))
            End Get
            Set(value As Integer)
                Fmt().SetExtra("BulletStartValue", value)
            End Set
        End Property

        Public Property Style As PpNumberedBulletStyle
            Get
                Return CType(Fmt().GetExtra("BulletStyle", PpNumberedBulletStyle.ppBulletArabicPeriod), PpNumberedBulletStyle)
            End Get
            Set(value As PpNumberedBulletStyle)
                Fmt().SetExtra("BulletStyle", value)
            End Set
        End Property

        Public Property UseTextColor As MsoTriState
            Get
                Return CType(Fmt().GetExtra("BulletUseTextColor", MsoTriState.msoTrue), MsoTriState)
            End Get
            Set(value As MsoTriState)
                Fmt().SetExtra("BulletUseTextColor", value)
            End Set
        End Property

        Public Property UseTextFont As MsoTriState
            Get
                Return CType(Fmt().GetExtra("BulletUseTextFont", MsoTriState.msoTrue), MsoTriState)
            End Get
            Set(value As MsoTriState)
                Fmt().SetExtra("BulletUseTextFont", value)
            End Set
        End Property
    End Class

    Partial Public Class TextFrame
        Private _store As TextStore

        ''' <summary>PowerPoint's default insets: 0.1" left and right, 0.05" top and bottom.</summary>
        Public Sub New()
            MarginLeft = 7.2F : MarginRight = 7.2F : MarginTop = 3.6F : MarginBottom = 3.6F
        End Sub

        ''' <summary>The shape the frame belongs to.</summary>
        Public ReadOnly Property Parent As Object
            Get
                Return ParentObject
            End Get
        End Property

        ''' <summary>The text of the frame: the shape's text when the frame belongs to a shape.</summary>
        Friend ReadOnly Property Store As TextStore
            Get
                Dim shp = TryCast(ParentObject, Shape)
                If shp IsNot Nothing Then Return shp.TextStore
                If _store Is Nothing Then _store = New TextStore
                Return _store
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange
            Get
                Return TextRange.Create(Me, Store, 0, Store.Text.Length)
            End Get
        End Property

        Public ReadOnly Property HasText As MsoTriState
            Get
                Return If(Store.Text.Length > 0, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public Sub DeleteText()
            Store.Splice(0, Store.Text.Length, "")
        End Sub
    End Class

    Partial Public Class TextFrame2
        Private _store As TextStore

        ''' <summary>The same text as the shape's TextFrame.</summary>
        Friend ReadOnly Property Store As TextStore
            Get
                Dim shp = TryCast(ParentObject, Shape)
                If shp IsNot Nothing Then Return shp.TextStore
                If _store Is Nothing Then _store = New TextStore
                Return _store
            End Get
        End Property

        Public ReadOnly Property TextRange As NetOffice.OfficeApi.TextRange2
            Get
                Return NetOffice.OfficeApi.TextRange2.Create(Me, Store, 0, Store.Text.Length)
            End Get
        End Property

        Public ReadOnly Property HasText As MsoTriState
            Get
                Return If(Store.Text.Length > 0, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public Sub DeleteText()
            Store.Splice(0, Store.Text.Length, "")
        End Sub
    End Class

    ''' <summary>PowerPoint's FontSizeIncrease / FontSizeDecrease: the selected text (or all the text of the selected shapes and
    ''' tables) a step along the font size list (a point at a time below 8).</summary>
    Friend Module FontSizeSteps
        Private ReadOnly Sizes As Single() = {8, 9, 10, 10.5F, 11, 12, 14, 16, 18, 20, 24, 28, 32, 36, 40, 44, 48, 54, 60, 66, 72, 80, 88, 96}

        Friend Sub StepSelection(app As _Application, up As Boolean)
            Dim sel = app.ActiveWindow.Selection
            Dim ranges As New List(Of TextRange)
            If sel.Type = PpSelectionType.ppSelectionText Then
                ranges.Add(sel.TextRange)
            ElseIf sel.Type = PpSelectionType.ppSelectionShapes Then
                For Each shp As Shape In sel.ShapeRange
                    If shp.TableValue IsNot Nothing Then
                        ranges.AddRange(shp.TableValue.Grid.SelectMany(Function(row) row).Select(Function(c) c.Shape.TextFrame.TextRange))
                    ElseIf shp.HasTextFrame = MsoTriState.msoTrue Then
                        ranges.Add(shp.TextFrame.TextRange)
                    End If
                Next
            End If
            For Each f In ranges.SelectMany(Function(r) r.CharFormats()).Distinct()
                f.Size = If(up, If(f.Size < 8, f.Size + 1, Sizes.Where(Function(x) x > f.Size).DefaultIfEmpty(f.Size + 12).First()),
                                If(f.Size <= 8, Math.Max(1, f.Size - 1), Sizes.Where(Function(x) x < f.Size).Last()))
            Next
        End Sub
    End Module

    ''' <summary>The ruler's five indent levels, as PowerPoint's.</summary>
    Partial Public Class RulerLevels
        Public Sub New()
            For i = 1 To 5
                Dim l = NewChild(Of RulerLevel)()
                l.Level = i
                InnerList.Add(l)
            Next
        End Sub
    End Class

    ''' <summary>One indent level of a text frame's ruler: its margins (points) are the indents of the frame's paragraphs at that level.</summary>
    Partial Public Class RulerLevel
        Friend Level As Integer
        Private _first, _left As Single

        Private Sub Apply()
            Dim tf = FindParent(Of TextFrame)()
            If tf Is Nothing Then Return
            For Each p In tf.Store.Paras.Where(Function(x) x.IndentLevel = Level)
                p.Extra("LeftIndent") = _left
                p.Extra("FirstLineIndent") = _first - _left
            Next
        End Sub

        ' An indent of the frame's first paragraph at this level; with none there, what the ruler was given.
        Private Function Indent(name As String, given As Single) As Single
            Dim tf = FindParent(Of TextFrame)()
            Dim p = If(tf Is Nothing, Nothing, tf.Store.Paras.FirstOrDefault(Function(x) x.IndentLevel = Level))
            Dim v As Object = Nothing
            Return If(p Is Nothing, given, If(p.Extra.TryGetValue(name, v), CSng(v), 0F))
        End Function

        ''' <summary>Where the paragraphs' first line begins.</summary>
        Public Property FirstMargin As Single
            Get
                Return Indent("LeftIndent", _left) + Indent("FirstLineIndent", _first - _left)
            End Get
            Set(value As Single)
                _first = value
                Apply()
            End Set
        End Property

        ''' <summary>Where the paragraphs' other lines begin.</summary>
        Public Property LeftMargin As Single
            Get
                Return Indent("LeftIndent", _left)
            End Get
            Set(value As Single)
                _left = value
                Apply()
            End Set
        End Property
    End Class

    ''' <summary>The tab stops of a text frame's paragraphs (its ruler's), or of those given: read from the first, set on them all.</summary>
    Partial Public Class TabStops
        Friend Paras As ParagraphFormat

        Friend Function Format() As ParagraphFormat
            Return If(Paras, FindParent(Of TextFrame)().TextRange.ParagraphFormat)
        End Function

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return Format().Tabs.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As TabStop
            Get
                PickItem(Format().Tabs, index)
                Return New TabStop With {.ParentObject = Me, .Index = index}
            End Get
        End Property

        ''' <summary>A new stop, put among the others in the order of their positions.</summary>
        Public Function Add(type As PpTabStopType, position As Single) As TabStop
            Dim i = Format().Tabs.Where(Function(t) t(0) <= position).Count()
            Format().EditTabs(Sub(l) l.Insert(i, {position, type}))
            Return Item(i + 1)
        End Function
    End Class

    Partial Public Class TabStop
        Friend Index As Integer

        Private Function Format() As ParagraphFormat
            Return DirectCast(ParentObject, TabStops).Format()
        End Function

        Public Sub Clear()
            Format().EditTabs(Sub(l) l.RemoveAt(Index - 1))
        End Sub

        Public Property Position As Single
            Get
                Return Format().Tabs(Index - 1)(0)
            End Get
            Set(value As Single)
                Format().EditTabs(Sub(l) l(Index - 1)(0) = value)
            End Set
        End Property

        Public Property Type As PpTabStopType
            Get
                Return CType(CInt(Format().Tabs(Index - 1)(1)), PpTabStopType)
            End Get
            Set(value As PpTabStopType)
                Format().EditTabs(Sub(l) l(Index - 1)(1) = value)
            End Set
        End Property
    End Class

End Namespace

Namespace NetOffice.OfficeApi

    ''' <summary>Office's view of the same text store (TextFrame2.TextRange).</summary>
    Partial Public Class TextRange2
        Inherits NetOffice.COMObject
        Implements IEnumerable(Of TextRange2)

        Private ReadOnly _r As NetOffice.PowerPointApi.TextRange

        Public Sub New()
            _r = New NetOffice.PowerPointApi.TextRange With {.Store = New NetOffice.PowerPointApi.TextStore}
        End Sub

        Private Sub New(r As NetOffice.PowerPointApi.TextRange)
            _r = r
            ParentObject = r.ParentObject
        End Sub

        Friend Shared Function Create(parent As Object, store As NetOffice.PowerPointApi.TextStore, start As Integer, length As Integer) As TextRange2
            Return New TextRange2(NetOffice.PowerPointApi.TextRange.Create(parent, store, start, length))
        End Function

        Private Shared Function Wrap(r As NetOffice.PowerPointApi.TextRange) As TextRange2
            Return If(r Is Nothing, Nothing, New TextRange2(r))
        End Function

        Public Property Text As String
            Get
                Return _r.Text
            End Get
            Set(value As String)
                _r.Text = value
            End Set
        End Property

        Public ReadOnly Property Length As Integer
            Get
                Return _r.Length
            End Get
        End Property

        Public ReadOnly Property Start As Integer
            Get
                Return _r.Start
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _r.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As TextRange2
            Get
                Return Wrap(_r.Item(CInt(index)))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of TextRange2) Implements IEnumerable(Of TextRange2).GetEnumerator
            Return _r.EnumItems().Select(Function(o) Wrap(DirectCast(o, NetOffice.PowerPointApi.TextRange))).ToList().GetEnumerator()
        End Function

        Private Function GetEnumeratorUntyped() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

        Public ReadOnly Property Paragraphs(Optional start As Integer = -1, Optional length As Integer = -1) As TextRange2
            Get
                Return Wrap(If(start < 0, _r.Paragraphs(), _r.Paragraphs(start, If(length < 0, 1, length))))
            End Get
        End Property

        Public ReadOnly Property Runs(Optional start As Integer = -1, Optional length As Integer = -1) As TextRange2
            Get
                Return Wrap(If(start < 0, _r.Runs(), _r.Runs(start, If(length < 0, 1, length))))
            End Get
        End Property

        Public ReadOnly Property Characters(Optional start As Integer = -1, Optional length As Integer = -1) As TextRange2
            Get
                Return Wrap(If(start < 0, _r.Characters(), _r.Characters(start, If(length < 0, 1, length))))
            End Get
        End Property

        Public ReadOnly Property Words(Optional start As Integer = -1, Optional length As Integer = -1) As TextRange2
            Get
                Return Wrap(If(start < 0, _r.Words(), _r.Words(start, If(length < 0, 1, length))))
            End Get
        End Property

        Public ReadOnly Property Lines(Optional start As Integer = -1, Optional length As Integer = -1) As TextRange2
            Get
                Return Wrap(If(start < 0, _r.Lines(), _r.Lines(start, If(length < 0, 1, length))))
            End Get
        End Property

        Public ReadOnly Property Font As Font2
            Get
                Return New Font2 With {.ParentObject = Me, .Inner = _r.Font}
            End Get
        End Property

        Public ReadOnly Property ParagraphFormat As ParagraphFormat2
            Get
                Return New ParagraphFormat2 With {.ParentObject = Me, .Inner = _r.ParagraphFormat}
            End Get
        End Property

        Public Function TrimText() As TextRange2
            Return Wrap(_r.TrimText())
        End Function

        Public Function InsertAfter(newText As String) As TextRange2
            Return Wrap(_r.InsertAfter(newText))
        End Function

        Public Function InsertBefore(newText As String) As TextRange2
            Return Wrap(_r.InsertBefore(newText))
        End Function

        Public Function Find(findWhat As String) As TextRange2
            Return Wrap(_r.Find(findWhat))
        End Function

        Public Function Replace(findWhat As String, replaceWhat As String) As TextRange2
            Return Wrap(_r.Replace(findWhat, replaceWhat))
        End Function

        Public Sub Delete()
            _r.Delete()
        End Sub

        Public Sub [Select]()
            _r.Select()
        End Sub

        Public Property Parent As Object
            Get
                Return ParentObject
            End Get
            Set(value As Object)
                ParentObject = value
            End Set
        End Property
    End Class

    ''' <summary>Office's font of a text range: the same characters' fonts as PowerPoint's Font.</summary>
    Partial Public Class Font2
        Inherits NetOffice.COMObject

        Friend Inner As NetOffice.PowerPointApi.Font = New NetOffice.PowerPointApi.Font

        Public Property Name As String
            Get
                Return Inner.Name
            End Get
            Set(value As String)
                Inner.Name = value
            End Set
        End Property

        Public Property NameAscii As String
            Get
                Return Inner.Name
            End Get
            Set(value As String)
                Inner.Name = value
            End Set
        End Property

        Public Property NameFarEast As String
            Get
                Return Inner.NameFarEast
            End Get
            Set(value As String)
                Inner.NameFarEast = value
            End Set
        End Property

        Public Property NameComplexScript As String
            Get
                Return Inner.NameComplexScript
            End Get
            Set(value As String)
                Inner.NameComplexScript = value
            End Set
        End Property

        Public Property Size As Single
            Get
                Return Inner.Size
            End Get
            Set(value As Single)
                Inner.Size = value
            End Set
        End Property

        Public Property Bold As MsoTriState
            Get
                Return Inner.Bold
            End Get
            Set(value As MsoTriState)
                Inner.Bold = value
            End Set
        End Property

        Public Property Italic As MsoTriState
            Get
                Return Inner.Italic
            End Get
            Set(value As MsoTriState)
                Inner.Italic = value
            End Set
        End Property

        ''' <summary>
        ''' Any underline reads back as a single line, and any positive style is stored as a plain
        ''' underline. Office keeps the chosen style (double, wavy, dotted and so on), so a style
        ''' set here is not returned as set.
        ''' </summary>
        Public Property UnderlineStyle As MsoTextUnderlineType
            Get
                Return If(Inner.Underline = MsoTriState.msoTrue, MsoTextUnderlineType.msoUnderlineSingleLine, MsoTextUnderlineType.msoNoUnderline)
            End Get
            Set(value As MsoTextUnderlineType)
                Inner.Underline = If(CInt(value) > 0, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Set
        End Property

        Public Property BaselineOffset As Single
            Get
                Return Inner.BaselineOffset
            End Get
            Set(value As Single)
                Inner.BaselineOffset = value
            End Set
        End Property

        Public Property Superscript As MsoTriState
            Get
                Return Inner.Superscript
            End Get
            Set(value As MsoTriState)
                Inner.Superscript = value
            End Set
        End Property

        Public Property Subscript As MsoTriState
            Get
                Return Inner.Subscript
            End Get
            Set(value As MsoTriState)
                Inner.Subscript = value
            End Set
        End Property

        Public ReadOnly Property Fill As FillFormat
            Get
                Return New FillFormat With {.ParentObject = Me, .TextColor = Inner.Color}
            End Get
        End Property

        Private Function GetExtra(name As String, dflt As Object) As Object
            Dim v As Object = Nothing
            Return If(Inner.All()(0).Extra.TryGetValue(name, v), v, dflt)
        End Function

        Private Sub SetExtra(name As String, value As Object)
            For Each f In Inner.All()
                f.Extra(name) = value
            Next
        End Sub

        Public Property Kerning As Single
            Get
                Return CSng(GetExtra("Kerning", 0.0F))
            End Get
            Set(value As Single)
                SetExtra("Kerning", value)
            End Set
        End Property

        Public Property Spacing As Single
            Get
                Return CSng(GetExtra("Spacing", 0.0F))
            End Get
            Set(value As Single)
                SetExtra("Spacing", value)
            End Set
        End Property

        Public Property Caps As MsoTextCaps
            Get
                Return CType(GetExtra("Caps", MsoTextCaps.msoNoCaps), MsoTextCaps)
            End Get
            Set(value As MsoTextCaps)
                SetExtra("Caps", value)
            End Set
        End Property

        Public Property Allcaps As MsoTriState
            Get
                Return If(Caps = MsoTextCaps.msoAllCaps, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                Caps = If(NetOffice.PowerPointApi.Font.IsTrue(value), MsoTextCaps.msoAllCaps, MsoTextCaps.msoNoCaps)
            End Set
        End Property

        Public Property Smallcaps As MsoTriState
            Get
                Return If(Caps = MsoTextCaps.msoSmallCaps, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                Caps = If(NetOffice.PowerPointApi.Font.IsTrue(value), MsoTextCaps.msoSmallCaps, MsoTextCaps.msoNoCaps)
            End Set
        End Property

        Public Property Strike As MsoTextStrike
            Get
                Return CType(GetExtra("Strike", MsoTextStrike.msoNoStrike), MsoTextStrike)
            End Get
            Set(value As MsoTextStrike)
                SetExtra("Strike", value)
            End Set
        End Property

        Public Property StrikeThrough As MsoTriState
            Get
                Return If(Strike = MsoTextStrike.msoSingleStrike, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                Strike = If(NetOffice.PowerPointApi.Font.IsTrue(value), MsoTextStrike.msoSingleStrike, MsoTextStrike.msoNoStrike)
            End Set
        End Property

        Public Property DoubleStrikeThrough As MsoTriState
            Get
                Return If(Strike = MsoTextStrike.msoDoubleStrike, MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
            Set(value As MsoTriState)
                Strike = If(NetOffice.PowerPointApi.Font.IsTrue(value), MsoTextStrike.msoDoubleStrike, MsoTextStrike.msoNoStrike)
            End Set
        End Property

        Public Property Equalize As MsoTriState
            Get
                Return CType(GetExtra("Equalize", MsoTriState.msoFalse), MsoTriState)
            End Get
            Set(value As MsoTriState)
                SetExtra("Equalize", value)
            End Set
        End Property

        Public Property AutorotateNumbers As MsoTriState
            Get
                Return Inner.AutoRotateNumbers
            End Get
            Set(value As MsoTriState)
                Inner.AutoRotateNumbers = value
            End Set
        End Property

        Public Property SoftEdgeFormat As MsoSoftEdgeType
            Get
                Return CType(GetExtra("SoftEdgeFormat", 0), MsoSoftEdgeType)
            End Get
            Set(value As MsoSoftEdgeType)
                SetExtra("SoftEdgeFormat", value)
            End Set
        End Property
    End Class

    ''' <summary>Office's paragraph format of a text range: the same paragraphs as PowerPoint's ParagraphFormat.</summary>
    Partial Public Class ParagraphFormat2
        Inherits NetOffice.COMObject

        Friend Inner As NetOffice.PowerPointApi.ParagraphFormat = New NetOffice.PowerPointApi.ParagraphFormat

        Public Property Alignment As MsoParagraphAlignment
            Get
                Return CType(CInt(Inner.Alignment), MsoParagraphAlignment)
            End Get
            Set(value As MsoParagraphAlignment)
                Inner.Alignment = CType(CInt(value), NetOffice.PowerPointApi.Enums.PpParagraphAlignment)
            End Set
        End Property

        Public Property IndentLevel As Integer
            Get
                Return Inner.All()(0).IndentLevel
            End Get
            Set(value As Integer)
                For Each p In Inner.All()
                    p.IndentLevel = value
                Next
            End Set
        End Property

        Public ReadOnly Property Bullet As BulletFormat2
            Get
                Return New BulletFormat2 With {.ParentObject = Me, .Inner = Inner.Bullet}
            End Get
        End Property

        Public Property SpaceBefore As Single
            Get
                Return Inner.SpaceBefore
            End Get
            Set(value As Single)
                Inner.SpaceBefore = value
            End Set
        End Property

        Public Property SpaceAfter As Single
            Get
                Return Inner.SpaceAfter
            End Get
            Set(value As Single)
                Inner.SpaceAfter = value
            End Set
        End Property

        Public Property SpaceWithin As Single
            Get
                Return Inner.SpaceWithin
            End Get
            Set(value As Single)
                Inner.SpaceWithin = value
            End Set
        End Property

        Public Property LineRuleBefore As MsoTriState
            Get
                Return Inner.LineRuleBefore
            End Get
            Set(value As MsoTriState)
                Inner.LineRuleBefore = value
            End Set
        End Property

        Public Property LineRuleAfter As MsoTriState
            Get
                Return Inner.LineRuleAfter
            End Get
            Set(value As MsoTriState)
                Inner.LineRuleAfter = value
            End Set
        End Property

        Public Property LineRuleWithin As MsoTriState
            Get
                Return Inner.LineRuleWithin
            End Get
            Set(value As MsoTriState)
                Inner.LineRuleWithin = value
            End Set
        End Property

        Public Property FirstLineIndent As Single
            Get
                Return CSng(Inner.GetExtra("FirstLineIndent", 0.0F))
            End Get
            Set(value As Single)
                Inner.SetExtra("FirstLineIndent", value)
            End Set
        End Property

        Public Property LeftIndent As Single
            Get
                Return CSng(Inner.GetExtra("LeftIndent", 0.0F))
            End Get
            Set(value As Single)
                Inner.SetExtra("LeftIndent", value)
            End Set
        End Property

        Public Property RightIndent As Single
            Get
                Return CSng(Inner.GetExtra("RightIndent", 0.0F))
            End Get
            Set(value As Single)
                Inner.SetExtra("RightIndent", value)
            End Set
        End Property

        Public Property BaselineAlignment As MsoBaselineAlignment
            Get
                Return CType(CInt(Inner.BaseLineAlignment), MsoBaselineAlignment)
            End Get
            Set(value As MsoBaselineAlignment)
                Inner.BaseLineAlignment = CType(CInt(value), NetOffice.PowerPointApi.Enums.PpBaselineAlignment)
            End Set
        End Property

        Public Property WordWrap As MsoTriState
            Get
                Return Inner.WordWrap
            End Get
            Set(value As MsoTriState)
                Inner.WordWrap = value
            End Set
        End Property

        Public Property TextDirection As MsoTextDirection
            Get
                Return CType(CInt(Inner.TextDirection), MsoTextDirection)
            End Get
            Set(value As MsoTextDirection)
                Inner.TextDirection = CType(CInt(value), NetOffice.PowerPointApi.Enums.PpDirection)
            End Set
        End Property

        Private m_TabStops As TabStops2
        Public ReadOnly Property TabStops As TabStops2
            Get
                If m_TabStops Is Nothing Then m_TabStops = New TabStops2 With {.ParentObject = Me, .Inner = New NetOffice.PowerPointApi.TabStops With {.Paras = Inner}}
                Return m_TabStops
            End Get
        End Property
    End Class

    ''' <summary>Office's tab stops of the paragraphs: the same as PowerPoint's TabStops.</summary>
    Partial Public Class TabStops2
        Friend Inner As NetOffice.PowerPointApi.TabStops

        Public ReadOnly Property Count As Integer
            Get
                Return Inner.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Object) As TabStop2
            Get
                Return New TabStop2 With {.ParentObject = Me, .Inner = Inner(CInt(index))}
            End Get
        End Property

        Public Function Add(type As MsoTabStopType, position As Single) As TabStop2
            Return New TabStop2 With {.ParentObject = Me, .Inner = Inner.Add(CType(CInt(type), NetOffice.PowerPointApi.Enums.PpTabStopType), position)}
        End Function
    End Class

    Partial Public Class TabStop2
        Friend Inner As NetOffice.PowerPointApi.TabStop

        Public Sub Clear()
            Inner.Clear()
        End Sub

        Public Property Position As Single
            Get
                Return Inner.Position
            End Get
            Set(value As Single)
                Inner.Position = value
            End Set
        End Property

        Public Property Type As MsoTabStopType
            Get
                Return CType(CInt(Inner.Type), MsoTabStopType)
            End Get
            Set(value As MsoTabStopType)
                Inner.Type = CType(CInt(value), NetOffice.PowerPointApi.Enums.PpTabStopType)
            End Set
        End Property
    End Class

    Partial Public Class BulletFormat2
        Inherits NetOffice.COMObject

        Friend Inner As NetOffice.PowerPointApi.BulletFormat

        Public Property Visible As MsoTriState
            Get
                Return Inner.Visible
            End Get
            Set(value As MsoTriState)
                Inner.Visible = value
            End Set
        End Property

        Public Property Type As MsoBulletType
            Get
                Return CType(CInt(Inner.Type), MsoBulletType)
            End Get
            Set(value As MsoBulletType)
                Inner.Type = CType(CInt(value), NetOffice.PowerPointApi.Enums.PpBulletType)
            End Set
        End Property

        Public Property Character As Integer
            Get
                Return Inner.Character
            End Get
            Set(value As Integer)
                Inner.Character = value
            End Set
        End Property
    End Class

End Namespace
