Option Compare Text

Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

''' <summary>
''' Text commands: superscript, split and merge, delete or replace text.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Public Class TextLogic

    Private Shared ReadOnly Property Sel As Selection
        Get
            Return AddinCore.Appl.ActiveWindow.Selection
        End Get
    End Property

#Region "Superscript"

    ''' <summary>
    ''' Toggles the selected text between superscript and normal. With only a cursor in the text,
    ''' asks for the superscript text and inserts it at the cursor.
    ''' </summary>
    Protected Friend Shared Sub SetSuperscript()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            If Sel.Type <> PpSelectionType.ppSelectionText Then
                CommonBL.MyMsgBox("Please select the text to superscript, or click in the text where the superscript should go.", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End If

            Dim tr As TextRange = Sel.TextRange
            If tr.Length > 0 Then
                tr.Font.Superscript = If(tr.Font.Superscript = MsoTriState.msoTrue, MsoTriState.msoFalse, MsoTriState.msoTrue)
            Else
                Dim text = PromptSuperscript()
                If Not String.IsNullOrEmpty(text) Then
                    Dim added = tr.InsertAfter(text)
                    added.Font.Superscript = MsoTriState.msoTrue
                End If
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Set Superscript", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the superscript text (a WPF window, kept apart so the toggle above runs without
    ''' it). Nothing when cancelled.
    ''' </summary>
    Private Shared Function PromptSuperscript() As String
        Dim prompt As New GUI.InsertSuperscriptWindow
        If prompt.ShowDialog() = True Then Return prompt.Text
        Return Nothing
    End Function

#End Region

#Region "Split and merge"

    ''' <summary>
    ''' With a cursor in a shape's text, splits the shape there into two shapes. With one shape
    ''' selected, splits it into one shape per paragraph. With several shapes selected, merges their
    ''' text, in selection order and with its formatting, into the first shape and deletes the
    ''' others.
    ''' </summary>
    Protected Friend Shared Sub SplitJoin()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Select Case Sel.Type
                Case PpSelectionType.ppSelectionText
                    Dim shp As Shape = Sel.ShapeRange(1)
                    If shp.HasTable = MsoTriState.msoTrue Then Exit Sub
                    SplitAt(shp, Sel.TextRange.Start)
                Case PpSelectionType.ppSelectionShapes
                    Dim shapes As New List(Of Shape)
                    For i As Integer = 1 To Sel.ShapeRange.Count
                        Dim s As Shape = Sel.ShapeRange(i)
                        If s.HasTextFrame = MsoTriState.msoTrue AndAlso s.HasTable <> MsoTriState.msoTrue Then shapes.Add(s)
                    Next
                    If shapes.Count = 1 Then
                        SplitParagraphs(shapes(0))
                    ElseIf shapes.Count > 1 Then
                        Merge(shapes)
                    End If
                Case Else
                    CommonBL.MyMsgBox("Please select the text box(es) to split or merge.", MsgBoxStyle.Information, "", False, False)
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Split Join Text", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The text from position start (1-based) moves to a copy of the shape placed just below it.
    ''' </summary>
    Private Shared Sub SplitAt(shp As Shape, start As Integer)
        Dim all = shp.TextFrame.TextRange
        If start <= 1 OrElse start > all.Length Then Exit Sub
        Dim copy As Shape = shp.Duplicate()(1)
        copy.Left = shp.Left
        copy.Top = shp.Top + shp.Height
        ' The copy keeps what follows the cursor, the shape what comes before it; a paragraph
        ' break at the cut goes.
        copy.TextFrame.TextRange.Characters(1, start - 1).Delete()
        shp.TextFrame.TextRange.Characters(start, all.Length - start + 1).Delete()
        TrimEndBreak(shp.TextFrame.TextRange)
        TrimStartBreak(copy.TextFrame.TextRange)
        copy.Select()
    End Sub

    ''' <summary>
    ''' Each paragraph becomes a copy of the shape holding only that paragraph, the copies stacked
    ''' from the shape's top.
    ''' </summary>
    Private Shared Sub SplitParagraphs(shp As Shape)
        Dim count = shp.TextFrame.TextRange.Paragraphs.Count
        If count < 2 Then Exit Sub
        Dim top = shp.Top
        Dim partHeight = shp.Height / count
        Dim parts As New List(Of Shape)
        For p As Integer = count To 2 Step -1
            Dim copy As Shape = shp.Duplicate()(1)
            Dim tr = copy.TextFrame.TextRange
            ' Keep paragraph p only: delete what follows it, then what precedes it.
            Dim para = tr.Paragraphs(p)
            Dim afterStart = para.Start + para.Length
            If afterStart <= tr.Length Then tr.Characters(afterStart, tr.Length - afterStart + 1).Delete()
            tr.Characters(1, para.Start - 1).Delete()
            TrimEndBreak(copy.TextFrame.TextRange)
            copy.Left = shp.Left
            copy.Height = partHeight
            copy.Top = top + (p - 1) * partHeight
            parts.Insert(0, copy)
        Next
        Dim firstPara = shp.TextFrame.TextRange.Paragraphs(1)
        Dim rest = firstPara.Start + firstPara.Length
        shp.TextFrame.TextRange.Characters(rest, shp.TextFrame.TextRange.Length - rest + 1).Delete()
        TrimEndBreak(shp.TextFrame.TextRange)
        shp.Height = partHeight
        shp.Top = top
    End Sub

    ''' <summary>
    ''' Appends the text of the other shapes, paragraph by paragraph with each paragraph's format
    ''' (indent level, bullet, alignment) and each run's font, to the first shape, and deletes the
    ''' others.
    ''' </summary>
    Private Shared Sub Merge(shapes As List(Of Shape))
        ' The first shape's whole text is read afresh for each insert, since a range keeps the
        ' extent it had when it was taken.
        Dim targetFrame = shapes(0).TextFrame
        For i As Integer = 1 To shapes.Count - 1
            Dim source = shapes(i).TextFrame.TextRange
            If source.Length = 0 Then Continue For
            If targetFrame.TextRange.Length > 0 Then targetFrame.TextRange.InsertAfter(vbCr)
            For Each run As TextRange In source.Runs
                Dim added = targetFrame.TextRange.InsertAfter(run.Text)
                added.IndentLevel = run.IndentLevel
                Features.Painter.PaintParagraphFormat(run.ParagraphFormat, added.ParagraphFormat)
                With added.Font
                    .Name = run.Font.Name
                    .Size = run.Font.Size
                    .Bold = run.Font.Bold
                    .Italic = run.Font.Italic
                    .Underline = run.Font.Underline
                End With
                Features.Painter.PaintColorFormat(run.Font.Color, added.Font.Color, False)
            Next
        Next
        For i As Integer = shapes.Count - 1 To 1 Step -1
            shapes(i).Delete()
        Next
        shapes(0).Select()
    End Sub

    Private Shared Sub TrimEndBreak(tr As TextRange)
        If tr.Length > 0 AndAlso (tr.Text.EndsWith(vbCr) OrElse tr.Text.EndsWith(vbLf)) Then tr.Characters(tr.Length, 1).Delete()
    End Sub

    Private Shared Sub TrimStartBreak(tr As TextRange)
        If tr.Length > 0 AndAlso (tr.Text.StartsWith(vbCr) OrElse tr.Text.StartsWith(vbLf)) Then tr.Characters(1, 1).Delete()
    End Sub

#End Region

#Region "Delete text"

    ''' <summary>
    ''' Deletes or replaces (blanks, dots, custom text, or redacted letter by letter) the text of the
    ''' selected text, shapes, table cells, or of every shape on the selected slides, as chosen in the
    ''' ReplaceTextRenamed dialog.
    ''' </summary>
    Protected Friend Shared Sub DeleteText()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            Using dlg As New ReplaceTextRenamed
                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub

                Dim ranges As New List(Of Tuple(Of Shape, TextRange))
                Select Case Sel.Type
                    Case PpSelectionType.ppSelectionText
                        ranges.Add(Tuple.Create(CType(Sel.ShapeRange(1), Shape), Sel.TextRange))
                    Case PpSelectionType.ppSelectionShapes
                        For i As Integer = 1 To Sel.ShapeRange.Count
                            AddShapeText(Sel.ShapeRange(i), ranges)
                        Next
                    Case Else
                        For Each idx In PTRibbon.GetSelectedSlideIndex()
                            Dim sld = AddinCore.Appl.ActivePresentation.Slides(idx)
                            For i As Integer = 1 To sld.Shapes.Count
                                AddShapeText(sld.Shapes(i), ranges)
                            Next
                        Next
                End Select

                For Each item In ranges
                    Dim tr = item.Item2
                    If dlg.OnlyShapesWithSomeText AndAlso tr.Text.Trim() = "" Then Continue For
                    Dim shp = item.Item1
                    Dim w = shp.Width, h = shp.Height
                    If dlg.RedactMode Then
                        Dim mask = If(dlg.ReplacementText = "", "x", dlg.ReplacementText.Substring(0, 1))
                        For Each run As TextRange In tr.Runs
                            Dim chars = run.Text.ToCharArray()
                            For c As Integer = 0 To chars.Length - 1
                                If Not Char.IsWhiteSpace(chars(c)) Then chars(c) = mask(0)
                            Next
                            run.Text = New String(chars)
                        Next
                    Else
                        tr.Text = dlg.ReplacementText
                    End If
                    If dlg.KeepShapesSameSize AndAlso shp.HasTable <> MsoTriState.msoTrue Then
                        shp.TextFrame.AutoSize = PpAutoSize.ppAutoSizeNone
                        shp.Width = w
                        shp.Height = h
                    End If
                Next
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Delete Text", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' The text of a shape, of each cell of a table (the selected cells where some are), or of the
    ''' items of a group.
    ''' </summary>
    Private Shared Sub AddShapeText(shp As Shape, ranges As List(Of Tuple(Of Shape, TextRange)))
        If shp.Type = MsoShapeType.msoGroup Then
            For i As Integer = 1 To shp.GroupItems.Count
                AddShapeText(shp.GroupItems(i), ranges)
            Next
        ElseIf shp.HasTable = MsoTriState.msoTrue Then
            Dim cells = TableExtensions.GetSelectedCellsAndPosition(shp.Table, True, False)
            If cells.Count = 0 Then cells = TableExtensions.GetSelectedCellsAndPosition(shp.Table, False, True)
            For Each c In cells
                ranges.Add(Tuple.Create(shp, c.Cell.Shape.TextFrame.TextRange))
            Next
        ElseIf shp.HasTextFrame = MsoTriState.msoTrue Then
            ranges.Add(Tuple.Create(shp, shp.TextFrame.TextRange))
        End If
    End Sub

#End Region

End Class
