' Stand-in for what a PowerPoint user sees of the deck: writes the active presentation as readable text (slides,
' shapes with name, position, size, text, fill and line colours, tables, tags; the notes), the active window's selection and
' the built-in commands run through CommandBars.ExecuteMso.

Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums

''' <summary>
''' Prints the active presentation to the console as indented text: its page size and tags, then
''' each slide with its id, tags, every shape and its notes, then the window's selection and the
''' command list that CommandBars.ExecutedMso returns. WriteShape recurses into group items and
''' prints a table's cells row by row. Most property reads go through Value, so a read that throws
''' shows as "?(ExceptionType)" and the dump goes on, and numbers print with at most two decimals.
''' </summary>
Public Module DeckDump

    Public Sub Write(app As NetOffice.PowerPointApi.Application)
        Dim pres = app.ActivePresentation
        Console.WriteLine("presentation " & Program.DeckName(pres) & ", page " & Value(Function() pres.PageSetup.SlideWidth) & " x " & Value(Function() pres.PageSetup.SlideHeight))
        WriteTags("  ", Function() pres.Tags)
        For Each sld As Slide In pres.Slides
            Console.WriteLine("  slide " & sld.SlideIndex & " (id " & Value(Function() sld.SlideID) & ")")
            WriteTags("    ", Function() sld.Tags)
            For Each shp As Shape In sld.Shapes
                WriteShape("    ", shp)
            Next
            Dim notes = If(sld.HasNotesPage = MsoTriState.msoTrue, Value(Function() sld.NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text), "")
            If notes <> "" Then Console.WriteLine("    notes """ & Printable(notes) & """")
        Next
        WriteSelection(app.ActiveWindow.Selection)
        Dim ran = app.CommandBars.ExecutedMso
        Console.WriteLine("built-in commands run: " & If(ran.Count = 0, "(none)", String.Join(", ", ran)))
    End Sub

    Private Sub WriteShape(indent As String, shp As Shape)
        Console.WriteLine(indent & "shape """ & shp.Name & """ id " & Value(Function() shp.Id) & " type " & Value(Function() shp.Type) &
                          " at " & Value(Function() shp.Left) & "," & Value(Function() shp.Top) &
                          " size " & Value(Function() shp.Width) & " x " & Value(Function() shp.Height) &
                          If(Value(Function() shp.Rotation) = "0", "", " rotation " & Value(Function() shp.Rotation)))
        Dim inner = indent & "  "
        Dim fill = Value(Function() If(shp.Fill.Visible = MsoTriState.msoTrue, Colour(shp.Fill.ForeColor.RGB), "none"))
        Dim line = Value(Function() If(shp.Line.Visible = MsoTriState.msoTrue, Colour(shp.Line.ForeColor.RGB) & " " & shp.Line.Weight & "pt", "none"))
        Console.WriteLine(inner & "fill " & fill & ", line " & line)
        If Value(Function() shp.HasTextFrame = MsoTriState.msoTrue) = "True" Then
            Dim text = Value(Function() shp.TextFrame.TextRange.Text)
            If text <> "" Then Console.WriteLine(inner & "text """ & Printable(text) & """")
        End If
        If Value(Function() shp.HasTable = MsoTriState.msoTrue) = "True" Then
            Dim tbl = shp.Table
            Console.WriteLine(inner & "table " & tbl.Rows.Count & " x " & tbl.Columns.Count)
            For r = 1 To tbl.Rows.Count
                Dim cells As New List(Of String)
                For c = 1 To tbl.Columns.Count
                    Dim rr = r, cc = c
                    cells.Add(Printable(Value(Function() tbl.Cell(rr, cc).Shape.TextFrame.TextRange.Text)))
                Next
                Console.WriteLine(inner & "  | " & String.Join(" | ", cells) & " |")
            Next
        End If
        WriteTags(inner, Function() shp.Tags)
        If Value(Function() shp.Type = MsoShapeType.msoGroup) = "True" Then
            For Each item As Shape In shp.GroupItems
                WriteShape(inner, item)
            Next
        End If
    End Sub

    Public Sub WriteSelection(sel As Selection)
        Dim text = "selection " & Value(Function() sel.Type)
        Select Case sel.Type
            Case Enums.PpSelectionType.ppSelectionSlides
                text &= ": slides " & Value(Function() String.Join(",", sel.SlideRange.Cast(Of Object)().Select(Function(s) CStr(s.SlideIndex))))
            Case Enums.PpSelectionType.ppSelectionShapes, Enums.PpSelectionType.ppSelectionText
                text &= ": shapes " & Value(Function() String.Join(", ", sel.ShapeRange.Cast(Of Object)().Select(Function(s) """" & CStr(s.Name) & """"))) &
                    " on slide " & Value(Function() sel.SlideRange(1).SlideIndex)
        End Select
        Console.WriteLine(text)
    End Sub

    Private Sub WriteTags(indent As String, getTags As Func(Of Tags))
        Try
            Dim tags = getTags()
            For i = 1 To tags.Count
                Console.WriteLine(indent & "tag " & tags.Name(i) & " = """ & Printable(tags.Value(i)) & """")
            Next
        Catch ex As Exception
            Console.Write(indent & "tags: ")
            Program.Report(ex)
        End Try
    End Sub

    ''' <summary>An Office RGB value (red in the low byte) as #RRGGBB.</summary>
    Private Function Colour(rgb As Integer) As String
        Return "#" & (rgb And &HFF).ToString("X2") & ((rgb >> 8) And &HFF).ToString("X2") & ((rgb >> 16) And &HFF).ToString("X2")
    End Function

    Private Function Printable(text As String) As String
        Return text.Replace(vbCr, "\r").Replace(vbLf, "\n").Replace(vbVerticalTab, "\v")
    End Function

    ''' <summary>A property read as text; what the model can't answer shows as "?" (and its error).</summary>
    Private Function Value(getter As Func(Of Object)) As String
        Try
            Dim v = getter()
            If TypeOf v Is Single OrElse TypeOf v Is Double Then Return CDbl(v).ToString("0.##", Globalization.CultureInfo.InvariantCulture)
            Return If(v Is Nothing, "", v.ToString())
        Catch ex As Exception
            Return "?(" & ex.GetType().Name & ")"
        End Try
    End Function

End Module
