' Takes a snapshot of the current PowerPoint selection and answers simple questions about it.
' GetCurrentSelection fills a CurrentSelection from the shared AddinCore.CurrentSelection and the
' passed Selection, sorts it into a SelectionType, and adds table cell positions and text ranges.
' HasCurrentSelectionChanged builds a fresh snapshot and compares it with an earlier one through
' EqualTo. GetSelectedSlide, SelectNearestSlide and SelectView work together: when nothing is
' selected, or only slide thumbnails are, they activate the slide pane so a slide can be found.
Option Explicit On
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi
Imports stdole
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Module SelectionExtensions
    ''' <summary>
    ''' Snapshot of one selection. Shapes is Nothing unless shapes or text are selected, and Cells
    ''' and CellCount are set only when exactly one table shape is selected.
    ''' </summary>
    <ComVisible(False)>
    Public Class CurrentSelection
        Public Presentation As Presentation
        Public Slide As Slide
        Public ShapeCount As Integer
        Public Shapes As List(Of Shape)
        Public Shape As Shape
        Public TableShape As Shape
        Public Cells As List(Of TableExtensions.CellPosition)
        Public CellCount As Integer
        Public TextRange As TextRange
        Public TextRange2 As TextRange2
        Public Type As SelectionType

        ''' <summary>
        ''' Returns False at the first field that differs, so it needs no full pass on a mismatch.
        ''' </summary>
        Public Function EqualTo(prevSelection As CurrentSelection) As Boolean
            ' A Nothing presentation here matches any previous presentation.
            If Presentation IsNot Nothing Then
                If Presentation <> prevSelection.Presentation Then Return False
            End If
            If Slide IsNot Nothing Then
                ' Slides are matched by SlideID, so the same slide still matches after it moves in
                ' the slide order.
                If prevSelection.Slide Is Nothing OrElse CType(Slide, _Slide).SlideID <> CType(prevSelection.Slide, _Slide).SlideID Then Return False
            End If
            ' Equal counts here keep the indexed loops below inside the previous snapshot's lists.
            If (ShapeCount <> prevSelection.ShapeCount) OrElse (CellCount <> prevSelection.CellCount) Then Return False
            ' Only the start of the text range is compared, so extending a text selection without
            ' moving its start counts as unchanged.
            If TextRange IsNot Nothing AndAlso prevSelection.TextRange IsNot Nothing Then
                If TextRange.Start <> prevSelection.TextRange.Start Then Return False
            End If
            If ShapeCount > 0 Then
                ' Ids are compared by position: shapes with Ids 5 and 7 do not match a previous
                ' list of 7 and 5.
                For i As Integer = 0 To Shapes.Count - 1
                    If (Shapes(i).Id <> prevSelection.Shapes(i).Id) Then Return False
                Next i
                If CellCount > 0 AndAlso prevSelection.CellCount > 0 Then
                    For i As Integer = 0 To Cells.Count - 1
                        If Cells(i).Row <> prevSelection.Cells(i).Row Then Return False
                        If Cells(i).Col <> prevSelection.Cells(i).Col Then Return False
                    Next i
                End If
            End If
            Return True
        End Function
    End Class

    ''' <summary>
    ''' Cursor is a text selection of length zero. Table means the whole table or no cell is
    ''' selected, and Cells means more than one cell but not all of them.
    ''' </summary>
    <ComVisible(False)>
    Public Enum SelectionType
        [None]
        Cursor
        Text
        Shape
        Cells
        Table
        Group
        MultiShape
        Slide
    End Enum
    
    <Runtime.CompilerServices.Extension()>
    Public Function GetCurrentSelection(sel As Selection, Optional getFirstShapeOnly As Boolean = False, Optional getAllButFirstShape As Boolean = False) As CurrentSelection
        Dim cs As CurrentSelection = Nothing
        Try
            cs = New CurrentSelection With {
                .Presentation = CType(AddinCore.Appl, _Application).ActivePresentation,
                .Slide = GetSelectedSlide(AddinCore.CurrentSelection, False)
            }

            If getAllButFirstShape Then
                cs.Shapes = AddinCore.CurrentSelection.ShapeRange.ToList
                ' With an empty shape range this throws, and the catch below returns whatever was
                ' filled so far.
                cs.Shapes.RemoveAt(0)
            ElseIf getFirstShapeOnly Then
                cs.Shapes = {AddinCore.CurrentSelection.ShapeRange(1)}.ToList
            Else
                cs.Shapes = If(IsShapeOrText(AddinCore.CurrentSelection), AddinCore.CurrentSelection.ShapeRange.ToList, Nothing)
            End If
            cs.ShapeCount = If(cs.Shapes Is Nothing, 0, cs.Shapes.Count)

            ' Picks the one shape that later steps use. Text inside a group child uses that child,
            ' and a selected group uses its top-left member. Otherwise it uses cs.Shapes(0), which
            ' is the second selected shape when getAllButFirstShape is set.
            Select Case AddinCore.CurrentSelection.Type
                Case PpSelectionType.ppSelectionShapes
                    cs.Shape = sel.ShapeRange(1)
                Case PpSelectionType.ppSelectionText
                    If sel.HasChildShapeRange Then
                        cs.Shape = sel.ChildShapeRange(1)
                    ElseIf sel.ShapeRange.Count > 0 AndAlso sel.ShapeRange(1).Type = MsoShapeType.msoGroup AndAlso sel.ShapeRange(1).GroupItems.Count > 0 Then
                        cs.Shape = ShapeExtensions.GetTopLeftShape(cs.Shapes(0).GroupItems)
                    Else
                        cs.Shape = cs.Shapes(0)
                    End If
            End Select

            If AddinCore.CurrentSelection.Type = PpSelectionType.ppSelectionText Then
                cs.TextRange = ShapeExtensions.GetSelectedTextRange(cs.Shape, ShapeExtensions.TextRangeType.SelectedText)
                cs.TextRange2 = ShapeExtensions.GetSelectedTextRange2(cs.Shape, ShapeExtensions.TextRangeType.SelectedText)

                ' A text selection with length zero is a bare caret, reported as Cursor.
                cs.Type = If(cs.TextRange.Length = 0, SelectionType.Cursor, SelectionType.Text)
            ElseIf AddinCore.CurrentSelection.Type = PpSelectionType.ppSelectionNone Then
                cs.Type = SelectionType.None
            ElseIf AddinCore.CurrentSelection.Type = PpSelectionType.ppSelectionSlides Then
                cs.Type = SelectionType.Slide
            ElseIf cs.ShapeCount > 1 Then
                cs.Type = SelectionType.MultiShape
            ElseIf cs.ShapeCount = 1 AndAlso cs.Shapes(0).Type = MsoShapeType.msoGroup Then
                cs.Type = SelectionType.Group
            Else
                cs.Type = SelectionType.Shape
            End If

            ' Slide and empty selections have no Shape, so they return without table or text data.
            If cs.Shape Is Nothing Then Return cs

            ' Only a single selected table shape gets cell data.
            If cs.Shapes.Count = 1 AndAlso cs.Shape.HasTable Then
                cs.TableShape = cs.Shape

                cs.Cells = cs.TableShape.Table.GetSelectedCellsAndPosition(True, False)
                cs.CellCount = cs.Cells.Count
                ' For a 3x4 table, 12 or 0 selected cells give Table and 5 give Cells. A single
                ' cell keeps the type set above.
                If cs.CellCount = 0 OrElse cs.CellCount = CType(cs.TableShape.Table.Rows, NetOffice.PowerPointApi.Collection).Count * CType(cs.TableShape.Table.Columns, NetOffice.PowerPointApi.Collection).Count Then
                    cs.Type = SelectionType.Table
                ElseIf cs.CellCount > 1 Then
                    cs.Type = SelectionType.Cells
                End If

                If cs.CellCount > 1 Then
                    cs.TextRange = cs.Shape.GetSelectedTextRange(ShapeExtensions.TextRangeType.Character)
                    cs.TextRange2 = cs.Shape.GetSelectedTextRange2(ShapeExtensions.TextRangeType.Character)
                End If
            ElseIf AddinCore.CurrentSelection.Type = PpSelectionType.ppSelectionShapes Then
                cs.TextRange = cs.Shape.GetSelectedTextRange(ShapeExtensions.TextRangeType.FullRange)
                cs.TextRange2 = cs.Shape.GetSelectedTextRange2(ShapeExtensions.TextRangeType.FullRange)
            End If

        Catch ex As Exception
        End Try
        Return cs
    End Function

    Public Function HasCurrentSelectionChanged(sel As Selection, prevSelection As CurrentSelection) As Boolean
        ' The fresh snapshot is the receiver, so its own Nothing fields decide which comparisons
        ' EqualTo skips.
        Return Not GetCurrentSelection(sel, False, False).EqualTo(prevSelection)
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function GetSelectedSlide(sel As Selection, Optional forceSelectionToNearestSlide As Boolean = False) As Slide
        Try
            If PTRibbon.IsMasterSlideView() Then Return Nothing
            Dim slideIndex As Integer
            ' Forcing a slide only makes sense when the window's presentation has at least one
            ' slide.
            If forceSelectionToNearestSlide AndAlso CType(CType(AddinCore.Appl, _Application).ActiveWindow.Presentation, _Presentation).Slides.Count > 0 Then
                Try
                    If sel.Type = PpSelectionType.ppSelectionNone Then
                        SelectView(sel)
                    Else
                        ' Reading the count only tests whether a slide range is available. A
                        ' failure falls through to the catch, which switches to the slide pane.
                        Dim n As Integer = sel.SlideRange.Count
                    End If
                Catch ex As Exception
                    SelectView(sel)
                End Try
            End If

            If sel.Type = PpSelectionType.ppSelectionNone AndAlso CType(CType(AddinCore.Appl, _Application).ActiveWindow.Presentation, _Presentation).Slides.Count = 0 Then Return Nothing

            Try
                If sel.SlideRange.Count = 0 Then Return Nothing
                slideIndex = (CType(sel.SlideRange.Item(1), _Slide).SlideIndex)
            Catch ex As Exception
                Return Nothing
            End Try
            ' The index is resolved in the active presentation, while the counts above use the
            ' active window's presentation.
            Return CType(CType(AddinCore.Appl, _Application).ActivePresentation, _Presentation).Slides(slideIndex)

        Catch ex As Exception
            ' Failures are logged and the function returns Nothing.
            CommonBL.SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
        End Try
        Return Nothing
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Sub SelectNearestSlide(sel As Selection, Optional exitSlideMasterView As Boolean = True)
        Try
            ' With the default True, nothing happens while master view is showing. Passing False
            ' lets the method run in master view too.
            If exitSlideMasterView AndAlso PTRibbon.IsMasterSlideView() Then Exit Sub

            If CType(CType(AddinCore.Appl, _Application).ActiveWindow.Presentation, _Presentation).Slides.Count > 0 Then
                Try
                    If sel.Type = PpSelectionType.ppSelectionNone Then
                        SelectView(sel)
                    ElseIf sel.Type = PpSelectionType.ppSelectionSlides AndAlso sel.SlideRange.Count = 0 Then
                        SelectView(sel)
                    Else
                        ' As in GetSelectedSlide, this read is only a probe. If it throws, the
                        ' slide pane is activated.
                        Dim n As Integer = sel.SlideRange.Count
                    End If
                Catch ex As Exception
                    SelectView(sel)
                End Try
            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Sub SelectView(s As Selection)
        ' Only slide and empty selections trigger a switch to the slide pane, and shape or text
        ' selections are left alone.
        If s.Type = PpSelectionType.ppSelectionSlides Or s.Type = PpSelectionType.ppSelectionNone Then
            Dim w As DocumentWindow = CType(AddinCore.Appl, _Application).ActiveWindow
            CommonBL.ActivatePane(AddinCore.Appl, PpViewType.ppViewSlide)
        End If
    End Sub

    <Runtime.CompilerServices.Extension()>
    Public Function ShapeCount(sel As Selection) As Integer
        ' ShapeRange is read only for shape and text selections, and every other type counts as
        ' zero shapes.
        Select Case sel.Type
            Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText
                Return sel.ShapeRange.Count
            Case Else
                Return 0
        End Select
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function IsShapeOrText(sel As Selection) As Boolean
        Select Case sel.Type
            Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public Function IsShape(sel As Selection) As Boolean
        Return sel.Type = PpSelectionType.ppSelectionShapes
    End Function

    <Runtime.CompilerServices.Extension()>
    Public Function IsText(sel As Selection) As Boolean
        Return sel.Type = PpSelectionType.ppSelectionText
    End Function

    Public Function HasTable(sel As Selection) As Boolean
        ' Loops over the passed selection's count but reads shapes from the shared
        ' AddinCore.CurrentSelection, returning True at the first table found.
        Select Case sel.Type
            Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText
                For i As Integer = 1 To sel.ShapeRange.Count
                    If AddinCore.CurrentSelection.ShapeRange(i).HasTable Then Return True
                Next
                Return False
            Case Else
                Return False
        End Select
    End Function
End Module
