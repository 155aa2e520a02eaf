' Splits the selected slides so that each chosen shape lands on its own copy of its source slide,
' with a caption placed in that copy's speaker notes. ToNewSlides drives the work:
' GetShapesWithIndex collects shapes with their 1-based slide positions, IntersectsBoundsExtension
' groups them into rows, and FindDescriptorIndex picks a nearby text shape to use as the caption.
' AddNoteToSlide writes the note, and Centre positions the kept shape. Shape positions from the
' source slide are reused on each duplicate, so the duplicate must keep the same shape order.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Web
Imports System.Security
Imports System.Xml.XPath
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Presentation
Imports DocumentFormat.OpenXml
Imports A = DocumentFormat.OpenXml.Drawing
Imports P = DocumentFormat.OpenXml.Presentation
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.PPT_constants

Namespace Features

    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class ShapeMove

#Region "Constants"
        Private Shared ReadOnly allowedGap As Single = 10 ' allowed gap between shapes when collecting them to a row in order to descriptor detecting

#End Region

#Region "Extensions"

        ''' <summary>
        ''' Shape types FindDescriptorIndex accepts as captions; every other type, including
        ''' placeholders and pictures, is skipped as a caption candidate.
        ''' </summary>
        Private Shared ReadOnly allowedList As List(Of MsoShapeType) = New List(Of MsoShapeType) From {MsoShapeType.msoTextBox, MsoShapeType.msoAutoShape}

#End Region

        ''' <summary>
        ''' Duplicates the slide once per kept shape, deletes every other shape on the copy, centres
        ''' the kept shape and fills the notes, counting copies, source slides and note failures for
        ''' the summary box.
        ''' </summary>
        Protected Friend Shared Sub ToNewSlides()
            Dim startShCount As Integer
            Dim noTextNoteNum As Integer
            Dim noEmptyTextboxNoteNum As Integer
            Dim errorsNum As Integer
            Dim slidesCnt As Integer
            ' These options are fixed locals, so every run behaves the same way: placeholders and
            ' the title are dropped, captions are deleted from the copies, notes are prepended and
            ' cleaned, and the source slide is kept with scale 1, which leaves sizes unchanged.
            Dim convertTitleFl As Boolean = False
            Dim scaleCoeff As Single = 1
            Dim addNote As Boolean = True
            Dim noteTextSeparator As String = " - "
            Dim showInfo As Boolean = True
            Dim delPictureDescr As Boolean = True
            Dim delOriginalSlide As Boolean = False
            Dim delTitle As Boolean = True
            Dim delPlaceholders As Boolean = True
            Dim cleanText = True

            Try
                Try

                    If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub

                    ' collect all shapes from selected slides with coords
                    For selslInd As Integer = AddinCore.Appl.ActiveWindow.Selection.SlideRange.Count To 1 Step -1

                        ' The slide is looked up by SlideID rather than by position, so the copies
                        ' inserted while earlier selected slides were processed cannot shift which
                        ' slide is fetched.
                        Dim sld = AddinCore.Appl.ActivePresentation.Slides.FindBySlideID(AddinCore.Appl.ActiveWindow.Selection.SlideRange(selslInd).SlideID)

                        ' Indices are positions on the source slide; the copies hold the same
                        ' shapes in the same order, so the same numbers are later used to address
                        ' shapes on each copy.
                        Dim shapes = GetShapesWithIndex(sld)

                        Dim insInd As Integer = 0

                        If delPlaceholders Then
                            shapes.RemoveAll(Function(swi) swi.Shape.Type = MsoShapeType.msoPlaceholder)
                        End If
                        If delTitle AndAlso sld.Shapes.HasTitle Then
                            shapes.RemoveAll(Function(swi) swi.Shape = sld.Shapes.Title)
                        End If

                        ' Shapes starting left of or above the slide edge are never given their
                        ' own slide.
                        shapes.RemoveAll(Function(swi) swi.Shape.Left < 0 OrElse swi.Shape.Top < 0)

                        Dim totItemsWoTitle = shapes.Where(Function(item) item.Shape.Type = MsoShapeType.msoTextBox OrElse item.Shape.Type = MsoShapeType.msoAutoShape).Count
                        ' When exactly half of the remaining shapes are text boxes or autoshapes,
                        ' they are treated as captions and removed as candidates; they stay on the
                        ' slide, so FindDescriptorIndex can still pick them. For example, 6 shapes
                        ' with 3 text shapes gives 3 = 3 and removes them, while 5 shapes gives
                        ' 2.5, which can never match.
                        If shapes.Count / 2 = totItemsWoTitle Then
                            shapes.RemoveAll(Function(swi) swi.Shape.Type = MsoShapeType.msoTextBox OrElse swi.Shape.Type = MsoShapeType.msoAutoShape)
                        End If

                        Dim txt As String = GalleryControl.GetTextFromShapes(sld)
                        ' ToTitleCase leaves words written fully in capitals unchanged, so the
                        ' text is lower-cased first.
                        If convertTitleFl Then txt = CultureInfo.CurrentCulture.TextInfo.ToTitleCase(txt.ToLower)

                        ' Holds source-slide indices already given a slide or claimed as a
                        ' caption, so each shape is used at most once.
                        Dim usedInds As New List(Of Integer)

                        ' Orders shapes by how far their top-left corner is from the slide origin.
                        ' For example, a shape at Left 30, Top 30 (about 42.4) comes before one at
                        ' Left 50, Top 0 (50).
                        Dim orderedShapes = shapes.Select(Function(obj) obj).OrderBy(Function(obj) System.Math.Sqrt(System.Math.Pow(obj.Shape.Top, 2) + System.Math.Pow(obj.Shape.Left, 2))).ToList

                        For Each swi In orderedShapes

                            ' The row found for the current shape includes the shape itself,
                            ' because its own vertical range always overlaps; rows are then sorted
                            ' left to right, with Top breaking ties.
                            If usedInds.Contains(swi.Index) Then Continue For

                            ' find shapes in the same row
                            Dim row = IntersectsBoundsExtension(swi, orderedShapes, True).Select(Function(obj) obj).OrderBy(Function(obj) obj.Shape.Left).ThenBy(Function(obj) obj.Shape.Top).ToList
                            For shNum As Integer = 0 To row.Count - 1 Step 1
                                Dim sh = row(shNum)
                                If usedInds.Contains(sh.Index) Then Continue For

                                ' copy base slide 
                                Dim newsld = sld.Duplicate
                                ' Duplicate inserts the copy directly after the source slide, so
                                ' each later copy is pushed down by the number already made. The
                                ' first copy stays at source+1 and the second moves to source+2,
                                ' which keeps copies in row order.
                                newsld.MoveTo(newsld.SlideIndex + insInd)
                                slidesCnt += 1
                                insInd += 1
                                Dim descriptorShapeInd = -1
                                ' Only non-text shapes such as pictures look for a caption; it
                                ' runs before the shape is marked used and searches the source
                                ' slide, whose indices match the copy.
                                If Not {MsoShapeType.msoTextBox, MsoShapeType.msoAutoShape}.Contains(sh.Shape.Type) Then descriptorShapeInd = FindDescriptorIndex(sld, sh.Coords, usedInds)
                                usedInds.Add(sh.Index)

                                ' Lists every index on the source slide except the kept shape, so
                                ' all other shapes are removed from the copy in one call.
                                Dim indsToDelete = Enumerable.Range(1, sld.Shapes.Count).Reverse.ToList()
                                indsToDelete.Remove(sh.Index)

                                ' A claimed caption is added to usedInds so that it never becomes
                                ' its own slide, even when delPictureDescr keeps it on the copy.
                                If descriptorShapeInd >= 0 Then
                                    If Not delPictureDescr Then indsToDelete.Remove(descriptorShapeInd)
                                    usedInds.Add(descriptorShapeInd)
                                    If newsld.Shapes.Item(descriptorShapeInd).HasTextFrame AndAlso newsld.Shapes.Item(descriptorShapeInd).TextFrame.HasText Then
                                        Dim newtext = newsld.Shapes.Item(descriptorShapeInd).TextFrame.TextRange.Text
                                        If addNote Then
                                            ' A non-blank title is appended after the separator;
                                            ' otherwise all the slide text is appended directly,
                                            ' with no separator.
                                            If sld.Shapes.HasTitle AndAlso Trim(sld.Shapes.Title.TextFrame.TextRange.Text) <> "" Then
                                                newtext = newtext & String.Format("{0}{1}", noteTextSeparator, sld.Shapes.Title.TextFrame.TextRange.Text)
                                            Else
                                                newtext = newtext & GalleryControl.GetTextFromShapes(sld)
                                            End If
                                        End If
                                        If cleanText Then
                                            newtext = StringExtensions.CleanText(newtext)
                                        End If
                                        ' AddNoteToSlide returns 1 when the copy has no notes
                                        ' page, which is counted as a slide where no note was
                                        ' added.
                                        Dim res = AddNoteToSlide(newsld, newtext, True)

                                        If res > 0 Then
                                            errorsNum += res
                                        End If
                                    Else
                                        ' A caption was found but holds no text, so no note is
                                        ' written for this copy.
                                        noEmptyTextboxNoteNum += 1
                                    End If
                                Else
                                    ' Shapes without a caption get the whole source-slide text as
                                    ' their note; if that text is empty, the copy is counted under
                                    ' noTextNoteNum.
                                    If txt <> "" Then
                                        Dim res = AddNoteToSlide(newsld, txt, True)
                                        If res > 0 Then
                                            errorsNum += res
                                        End If
                                    Else
                                        noTextNoteNum += 1
                                    End If
                                End If

                                newsld.Shapes.Item(sh.Index).Height *= scaleCoeff
                                newsld.Shapes.Item(sh.Index).Width *= scaleCoeff
                                ' Scaling is applied before centring, so the centre position is
                                ' computed from the final size.
                                Centre(newsld.Shapes.Item(sh.Index))
                                ' delete other shapes
                                If indsToDelete.Count > 0 Then newsld.Shapes.Range(indsToDelete.ToArray).Delete()
                                ' Duplicate returns a range, and Item(1) is the single new copy.
                                GalleryControl.RemoveGalleryTagFromSlide(newsld.Item(1))
                            Next
                        Next

                        ' delete the original slide
                        If delOriginalSlide Then
                            ' Deleting the source slide only after all its copies are made keeps
                            ' the source indices valid while it is being read.
                            sld.Delete()
                        End If

                        ' Counts source slides, shown as "Slides processed"; slidesCnt counts
                        ' copies, shown as "Shapes processed".
                        startShCount += 1

                    Next

                Catch ex As Exception
#If DEBUG Then
                    ' Outside DEBUG, only the exception message is shown before the summary.
                    Call MsgBox(ex.ToString)
#Else
                    ' A failure stops the loop, but the Finally block still reports whatever
                    ' counts were reached.
                    Call MsgBox(ex.Message, vbExclamation)
#End If
                Finally
                    ' The errors section is added only when at least one counter is above zero;
                    ' with all zeros it is an empty string.
                    Dim errsStr As String = If((noTextNoteNum + noEmptyTextboxNoteNum + errorsNum) > 0, String.Format("{0}{1}--- Errors ---{2}{3}Items without nearby description textbox: {4}{5}Items without empty nearby textbox: {6}{7}Slides where note wasn't added: {8}",
                                    vbCrLf, vbCrLf, vbCrLf, vbCrLf, noTextNoteNum, vbCrLf, noEmptyTextboxNoteNum, vbCrLf, errorsNum), "")

                    If showInfo Then
                        CommonBL.MyMsgBox(String.Format("Processing is complete{0}{1}--- Summary ---{2}{3}Slides processed: {4}{5}Shapes processed: {6}{7}",
                                               vbCrLf, vbCrLf, vbCrLf, vbCrLf, startShCount, vbCrLf, slidesCnt, errsStr),
                             vbOKOnly + If((noTextNoteNum + noEmptyTextboxNoteNum + errorsNum) > 0, vbExclamation, vbInformation),
                              "Processing complete", False, False)
                    End If
                End Try

            Catch ex As Exception
            Finally
                ' Any exception from the summary step is swallowed by the outer Catch, and the
                ' action is logged in every case.
                Call CommonBL.SaveLog("Move Shapes To Multiple Slides", LogType.Action, "", False)
            End Try
        End Sub
        ''' <summary>
        ''' Function checks whether any points between bounds is inside another shape; starting comparing from specified shape
        ''' </summary>
        ''' <param name="swi">Shape with index from which search starts</param>
        ''' <param name="shData">Second shape with its coordinates</param>
        ''' <returns>Boolean value</returns>
        Protected Friend Shared Function IntersectsBoundsExtension(ByVal swi As ShapeWithIndex, ByVal shData As ShapeWithIndex, ByVal byRow As Boolean) As Boolean
            ' Edges are inclusive, so shapes that only touch count as overlapping. With byRow, Top
            ' 100 to Bottom 200 against Top 200 to Bottom 300 gives 100 <= 300 and not 200 < 200,
            ' which is True.
            Dim shBounds As Rectangle = shData.Coords
            If Not byRow Then Return swi.Coords.Left <= shBounds.Right AndAlso Not swi.Coords.Right < shBounds.Left
            Return swi.Coords.Top <= shBounds.Bottom AndAlso Not swi.Coords.Bottom < shBounds.Top
        End Function

        ''' <summary>
        ''' Function checks whether any points between bounds is inside another shapes
        ''' </summary>
        ''' <param name="swi">Bounds of first shape</param>
        ''' <param name="shs">Collection of other shapes bounds</param>
        ''' <returns>Collection of shapes that intersect by bounds with specified</returns>
        Protected Friend Shared Function IntersectsBoundsExtension(ByVal swi As ShapeWithIndex, ByVal shs As IEnumerable(Of ShapeWithIndex), ByVal byRow As Boolean) As List(Of ShapeWithIndex)
            ' Filters with the single-shape overload, keeping the input order; the reference shape
            ' is returned too when it is in the input.
            Dim res As New List(Of ShapeWithIndex)

            For Each sh In shs
                If IntersectsBoundsExtension(swi, sh, byRow) Then
                    res.Add(sh)
                End If
            Next

            Return res
        End Function

        ''' <summary>
        ''' Returns 0 on success and also when no text-bearing body placeholder exists; it returns 1
        ''' only when there is no notes page.
        ''' </summary>
        Private Shared Function AddNoteToSlide(ByVal newsld As NetOffice.PowerPointApi.SlideRange, ByVal newtext As String, Optional ByVal prepend As Boolean = True) As Object
            ' Notes-page shapes are enumerated before HasNotesPage is checked, and any exception
            ' from doing so is ignored.
            Try
                If Not newsld.HasNotesPage Then
                    For Each shnt In newsld.NotesPage.Shapes

                    Next shnt
                End If
            Catch ex As Exception

            End Try

            If newsld.HasNotesPage Then
                ' Only the first body placeholder that has a text frame is written; the function
                ' returns right after it.
                For Each shnt In newsld.NotesPage.Shapes
                    If shnt.Type = MsoShapeType.msoPlaceholder Then
                        If shnt.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody Then
                            If shnt.HasTextFrame Then
                                If prepend Then
                                    ' When prepending, the new text goes on its own line above any
                                    ' existing notes text.
                                    shnt.TextFrame.TextRange.Text = newtext & vbCrLf & shnt.TextFrame.TextRange.Text
                                Else
                                    shnt.TextFrame.TextRange.Text = newtext
                                End If
                                Return 0
                            End If
                        End If
                    End If
                Next
            Else
                Return 1
            End If
            Return 0
        End Function

        Private Shared Sub Centre(ByVal shp As NetOffice.PowerPointApi.Shape)
            ' Centres using the presentation page size. For example, a slide width of 960 and a
            ' shape width of 200 give Left = 380.
            shp.Left = (AddinCore.Appl.ActivePresentation.PageSetup.SlideWidth - shp.Width) / 2
            shp.Top = (AddinCore.Appl.ActivePresentation.PageSetup.SlideHeight - shp.Height) / 2
        End Sub

        ''' <summary>
        ''' Function finds compound and detached shapes usually used for description
        ''' </summary>
        ''' <param name="newSld">Slide to search</param>
        ''' <param name="referenceRect">Main shape coordinates</param>
        ''' <returns>Index of appropriate descriptor shape or -1 if not found</returns>
        ''' <remarks>Method is unable to find picture description (shape that shoul be separately deleted)</remarks>
        Protected Friend Shared Function FindDescriptorIndex(ByVal newSld As NetOffice.PowerPointApi.Slide, ByVal referenceRect As Rectangle, ByVal usedShapes As List(Of Integer)) As Integer
            ' Maps each candidate shape index to its vertical gap from the reference shape.
            Dim suitableShapes As New Dictionary(Of Integer, Integer)
            For shInd As Integer = 1 To newSld.Shapes.Count
                ' Shapes already used are skipped, and so is any shape whose bounds equal the
                ' reference exactly.
                If Not usedShapes.Contains(shInd) Then
                    Dim trect As Rectangle = ShapeFunctions.ShapeList.GetRotationCoords(newSld.Shapes.Item(shInd))
                    If allowedList.Contains(newSld.Shapes.Item(shInd).Type) AndAlso Not trect.Equals(referenceRect) Then
                        ' The candidate must overlap the reference horizontally, with touching
                        ' edges counting as overlap.
                        If trect.Right >= referenceRect.Left AndAlso trect.Left <= referenceRect.Right Then
                            ' A shape below or lower-overlapping is measured from the reference
                            ' bottom to its top; a shape above is measured from its bottom to the
                            ' reference top. For a reference spanning 100 to 200, a box starting
                            ' at 210 scores 10, and a box ending at 90 scores 10.
                            If trect.Bottom >= referenceRect.Bottom AndAlso trect.Top >= referenceRect.Top Then
                                Call suitableShapes.Add(shInd, System.Math.Abs(referenceRect.Bottom - trect.Top))
                            ElseIf trect.Top <= referenceRect.Top AndAlso trect.Bottom <= referenceRect.Bottom Then
                                Call suitableShapes.Add(shInd, System.Math.Abs(referenceRect.Top - trect.Bottom))
                            End If
                        End If
                    End If
                End If
            Next

            Select Case suitableShapes.Count
                Case 0
                    Return -1
                Case 1
                    Return suitableShapes.First.Key
                Case Else
                    ' Returns the first entry whose gap equals the smallest gap.
                    Return suitableShapes.First(Function(e) e.Value = suitableShapes.Min(Function(e2) e2.Value)).Key
            End Select
        End Function

        ''' <summary>
        ''' With shapes selected, only the selected shapes are returned, each paired with its
        ''' position on sld by matching Id; otherwise every shape on sld is returned in slide order.
        ''' </summary>
        Protected Friend Shared Function GetShapesWithIndex(sld As NetOffice.PowerPointApi.Slide) As List(Of ShapeWithIndex)
            Dim shapes As New List(Of ShapeWithIndex)
            If AddinCore.Appl.ActiveWindow.Selection.Type = PpSelectionType.ppSelectionShapes Then
                For shInd = 1 To AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count
                    For slsHInd = 1 To sld.Shapes.Count
                        If sld.Shapes(slsHInd).Id = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(shInd).Id Then
                            Dim swi As New ShapeWithIndex
                            swi.Shape = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(shInd)
                            swi.Index = slsHInd
                            ' Coords are rotation-aware bounds from GetRotationCoords, used by the
                            ' row and caption tests, while sorting and the edge filter read
                            ' Shape.Left and Shape.Top.
                            swi.Coords = ShapeFunctions.ShapeList.GetRotationCoords(AddinCore.Appl.ActiveWindow.Selection.ShapeRange(shInd))
                            shapes.Add(swi)
                        End If
                    Next
                Next
            Else
                For shInd As Integer = 1 To sld.Shapes.Count
                    Dim swi As New ShapeWithIndex
                    swi.Shape = sld.Shapes(shInd)
                    swi.Index = shInd
                    swi.Coords = ShapeFunctions.ShapeList.GetRotationCoords(sld.Shapes(shInd))
                    shapes.Add(swi)
                Next
            End If

            Return shapes
        End Function
#Region "Structures"

        ''' <summary>
        ''' Pairs a shape with its 1-based position on the source slide and its rotation-aware
        ''' bounds, so positions can be mapped onto the duplicated slides.
        ''' </summary>
        <System.Runtime.InteropServices.ComVisible(False)>
        Public Structure ShapeWithIndex
            Public Shape As NetOffice.PowerPointApi.Shape
            Public Index As Integer
            Public Coords As Rectangle
        End Structure

#End Region

    End Class

End Namespace
