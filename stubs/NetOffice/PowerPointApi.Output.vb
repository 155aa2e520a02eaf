' Stand-in for PowerPoint's output of a presentation: Presentation.PrintOut (there is no printer here: the job,
' the slides the print options name, is recorded and printed to the console, after PowerPoint's
' PresentationPrint event) and Presentation.ExportAsFixedFormat (a PDF file with a page per slide of the range,
' each holding the text of the slide's shapes at their places).

Imports System.IO
Imports System.Text
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    Partial Public Class _Presentation
        ''' <summary>The print jobs sent, each as the slide numbers it printed.</summary>
        Public ReadOnly Property PrintedSlides As New List(Of Integer())

        ''' <summary>
        ''' PowerPoint's PrintOut takes From, To, PrintToFile, Copies and Collate arguments; this
        ''' one takes none and always prints the range PrintOptions.RangeType names.
        ''' </summary>
        Public Sub PrintOut()
            Application?.RaisePresentationPrintEvent(Me)
            Dim slides = SlidesInRange(PrintOptions.RangeType)
            PrintedSlides.Add(slides.Select(Function(s) s.SlideIndex).ToArray())
            Console.WriteLine("Printed " & Name & ": slide(s) " & String.Join(", ", PrintedSlides.Last()))
        End Sub

        ''' <summary>
        ''' PowerPoint also writes XPS and honours the intent, frames, handouts, hidden slides,
        ''' print range and show name. This stub throws a COMException for any type but PDF, uses
        ''' only the path, type and range type, and exports every slide for a slide range or a named
        ''' show.
        ''' </summary>
        Public Sub ExportAsFixedFormat(path As String, fixedFormatType As NetOffice.PowerPointApi.Enums.PpFixedFormatType, intent As Object, frameSlides As Object, handoutOrder As Object, outputType As Object, printHiddenSlides As Object, printRange As Object, rangeType As Object, slideShowName As Object, includeDocProperties As Object, keepIRMSettings As Object, docStructureTags As Object, bitmapMissingFonts As Object, useISO19005_1 As Object)
            If fixedFormatType <> PpFixedFormatType.ppFixedFormatTypePDF Then Throw New System.Runtime.InteropServices.COMException("Presentation.ExportAsFixedFormat : only PDF is written here.")
            Dim kind = If(rangeType Is Nothing, CType(0, PpPrintRangeType), CType(CInt(rangeType), PpPrintRangeType))
            WritePdf(System.IO.Path.GetFullPath(path), SlidesInRange(kind))
        End Sub

        ''' <summary>The current slide, the selected slides, or (any other range) all slides.</summary>
        Private Function SlidesInRange(kind As PpPrintRangeType) As List(Of Slide)
            Dim win = If(Windows.Count > 0, Windows(1), Nothing)
            If win IsNot Nothing AndAlso kind = PpPrintRangeType.ppPrintCurrent Then Return New List(Of Slide) From {DirectCast(win.View.Slide, Slide)}
            If win IsNot Nothing AndAlso kind = PpPrintRangeType.ppPrintSelection Then Return win.Selection.SlideRange.Cast(Of Slide)().ToList()
            Return Slides.Cast(Of Slide)().ToList()
        End Function

        Private Sub WritePdf(file As String, slides As List(Of Slide))
            Dim objects As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"}
            Dim kids As New List(Of String)
            For Each sld In slides
                Dim text As New StringBuilder
                For Each shp As Shape In sld.Shapes
                    If shp.HasTextFrame <> MsoTriState.msoTrue Then Continue For
                    Dim y = PageSetup.SlideHeight - shp.Top - 12
                    For Each line In shp.TextFrame.TextRange.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
                        text.AppendFormat(Globalization.CultureInfo.InvariantCulture, "BT /F1 12 Tf {0:0.##} {1:0.##} Td ({2}) Tj ET{3}", shp.Left, y, line.Replace("\", "\\").Replace("(", "\(").Replace(")", "\)"), vbLf)
                        y -= 14
                    Next
                Next
                objects.Add("<< /Length " & Encoding.GetEncoding(28591).GetByteCount(text.ToString()) & " >>" & vbLf & "stream" & vbLf & text.ToString() & "endstream")
                objects.Add(String.Format(Globalization.CultureInfo.InvariantCulture, "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {0:0.##} {1:0.##}] /Resources << /Font << /F1 3 0 R >> >> /Contents {2} 0 R >>", PageSetup.SlideWidth, PageSetup.SlideHeight, objects.Count))
                kids.Add(objects.Count & " 0 R")
            Next
            objects(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & kids.Count & " >>"
            Using ms As New MemoryStream()
                Dim latin = Encoding.GetEncoding(28591)
                Dim put = Sub(s As String)
                              Dim b = latin.GetBytes(s)
                              ms.Write(b, 0, b.Length)
                          End Sub
                put("%PDF-1.4" & vbLf)
                Dim offsets As New List(Of Long)
                For i = 0 To objects.Count - 1
                    offsets.Add(ms.Position)
                    put((i + 1) & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
                Next
                Dim xref = ms.Position
                put("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
                For Each o In offsets
                    put(o.ToString("0000000000") & " 00000 n " & vbLf)
                Next
                put("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
                IO.File.WriteAllBytes(file, ms.ToArray())
            End Using
            Console.WriteLine("Exported " & Name & " as PDF (" & slides.Count & " page(s)) to " & file)
        End Sub
    End Class

End Namespace
