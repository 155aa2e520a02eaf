' Extension methods on slides that read speaker-note text and flatten a slide's shapes, table cell
' shapes or table cells into lists. GetSlideNoteText depends on GetSlideNoteShape, which picks the
' first notes-page body placeholder with non-blank text. Errors are absorbed rather than raised:
' the note lookups log them and fall back to an empty string or Nothing, while the shape and cell
' walkers skip a shape whose access throws and carry on with the next one.
Option Compare Text
Imports NetOffice
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports System.Runtime.CompilerServices
Imports System.Linq

Module SlideExtensions
    <Extension()>
    Public Function GetSlideNoteText(newslide As PowerPointApi.Slide) As String
        Try
            Dim sldNotesShp As PowerPointApi.Shape = GetSlideNoteShape(newslide)
            ' When no note shape is found, the null-conditional stops the whole chain and Nothing
            ' is returned, not the empty string below; that empty string comes only after a logged
            ' error.
            Return sldNotesShp?.TextFrame.TextRange.Text.CleanText
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
        End Try
        Return ""
    End Function

    <Extension()>
    Public Function GetSlideNoteShape(newslide As PowerPointApi.Slide) As NetOffice.PowerPointApi.Shape
        Try
            If newslide.NotesPage.Shapes.Count > 0 Then
                For Each notesShape As PowerPointApi.Shape In newslide.NotesPage.Shapes
                    If notesShape.IsPlaceholder(PpPlaceholderType.ppPlaceholderBody) Then
                        ' A body placeholder holding only spaces fails this test, so the search
                        ' moves on to any later body placeholder on the notes page.
                        If Trim(notesShape.TextFrame.TextRange.Text) <> "" Then
                            'Note shape found so return it
                            Return notesShape
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
        End Try
        'just not to throw an exception we will return nothing meaning no Note shape found
        Return Nothing
    End Function
#Region "Slide Object Manipulation"
    <Extension()>
    Public Function AllShapes(sld As PowerPointApi.Slide, includeGroupItems As Boolean, includeGroupParent As Boolean, includePPP As Boolean, Optional includeHidden As Boolean = False, Optional applyProofingCriteria As Boolean = False) As List(Of PowerPointApi.Shape)
        Dim returnShapes As New List(Of PowerPointApi.Shape)
        For i = 1 To sld.Shapes.Count
            ' Only a COMException on one shape is absorbed, skipping that shape alone; any other
            ' exception type leaves the method.
            Try
            ' With applyProofingCriteria off every shape passes; with it on, a shape is dropped
            ' only when IsThinkCellObject is true and HasTable is not msoFalse.
            If Not applyProofingCriteria OrElse Not sld.Shapes(i).IsThinkCellObject OrElse sld.Shapes(i).HasTable = MsoTriState.msoFalse Then
                ' With includeHidden False visibility is ignored; with True only shapes whose
                ' Visible is msoFalse are kept, so visible shapes are excluded.
                If Not includeHidden OrElse (includeHidden AndAlso sld.Shapes(i).Visible = MsoTriState.msoFalse) Then
                    If sld.Shapes(i).Type = MsoShapeType.msoGroup Then 'is shape a group of objects
                        If includeGroupParent Then returnShapes.Add(sld.Shapes(i))
                        ' Group children are added as they are, without the hidden or
                        ' stamp/sticky-note/agenda/status filters applied to ungrouped shapes.
                        If includeGroupItems Then returnShapes.AddRange(sld.Shapes(i).GroupItems.ToList)
                    Else
                        'skip stamp and ppp shapes
                        If includePPP OrElse (Not sld.Shapes(i).IsStamp AndAlso Not sld.Shapes(i).IsStickyNote AndAlso Not sld.Shapes(i).IsAgendaItem AndAlso Not sld.Shapes(i).IsStatusIndicator) Then returnShapes.Add(sld.Shapes(i))
                    End If
                End If
            End If
            Catch ex As System.Runtime.InteropServices.COMException

            End Try
        Next

        Return returnShapes
    End Function
    <Extension()>
    Public Function AllCellShapes(sld As PowerPointApi.Slide) As List(Of PowerPointApi.Shape)
        Dim returnCellShapes As New List(Of PowerPointApi.Shape)
        For i = 1 To sld.Shapes.Count
            ' An exception inside a table keeps the cells already added and abandons the rest of
            ' that table, then continues with the next shape.
            Try
                If sld.Shapes(i).IsShapeType(MsoShapeType.msoTable) Then
                    For j = 1 To sld.Shapes(i).Table.Rows.Count
                        For k = 1 To sld.Shapes(i).Table.Columns.Count
                            If sld.Shapes(i).Table.IsMergedCell(j, k) = False Then
                                ' Cells are added row by row, so a 2×3 table yields (1,1), (1,2),
                                ' (1,3), (2,1), (2,2), (2,3), minus any for which IsMergedCell is
                                ' True.
                                returnCellShapes.Add(sld.Shapes(i).Table.Cell(j, k).Shape)
                            End If
                        Next
                    Next

                End If
            Catch ex As Exception

            End Try
        Next

        Return returnCellShapes
    End Function
    <Extension()>
    Public Function AllCells(sld As PowerPointApi.Slide) As List(Of PowerPointApi.Cell)
        Dim returnCellShapes As New List(Of PowerPointApi.Cell)
        For i = 1 To sld.Shapes.Count
            Try
                If sld.Shapes(i).IsShapeType(MsoShapeType.msoTable) Then
                    For j = 1 To sld.Shapes(i).Table.Rows.Count
                        For k = 1 To sld.Shapes(i).Table.Columns.Count
                            If sld.Shapes(i).Table.IsMergedCell(j, k) = False Then
                                ' Same walk and skipping as AllCellShapes, but collects the Cell
                                ' objects themselves instead of their shapes.
                                returnCellShapes.Add(sld.Shapes(i).Table.Cell(j, k))
                            End If
                        Next
                    Next

                End If
            Catch ex As Exception

            End Try
        Next

        Return returnCellShapes
    End Function
#End Region

End Module
