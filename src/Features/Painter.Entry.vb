Option Compare Text

Imports System.Reflection
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features.PaintFormat
Imports QuaveVan.SelectionExtensions

Namespace Features
Partial Public Class Painter

    ''' <summary>
    ''' True from the pick-up of a source until the format has been painted (single painter) or the
    ''' painter is reset (multi painter): each new selection is then painted.
    ''' </summary>
    Protected Friend Shared StickyPainter As Boolean
    ''' <summary>
    ''' Keeps the sticky painter on after a paint, so one source paints any number of targets.
    ''' </summary>
    Protected Friend Shared MultiPainter As Boolean
    ''' <summary>
    ''' The table painter maps whole tables rather than the selected cells.
    ''' </summary>
    Protected Friend Shared TablePainter As Boolean
    ''' <summary>
    ''' The number of targets painted since the last pick-up.
    ''' </summary>
    Protected Friend Shared ActionsApplied As Integer
    ''' <summary>
    ''' Watches the mouse while the sticky painter waits, so a target is painted only once the
    ''' button is released.
    ''' </summary>
    Protected Friend Shared WithEvents MouseMon As New MouseMonitor

    ''' <summary>
    ''' The last selection painted, so one selection is not painted twice (by the selection change
    ''' and by the mouse release).
    ''' </summary>
    Private Shared LastPainted As CurrentSelection

    ''' <summary>
    ''' Ends any waiting or repeating painter.
    ''' </summary>
    Protected Friend Shared Sub ResetMultiPainter()
        StickyPainter = False
        MultiPainter = False
        TablePainter = False
        ActionsApplied = 0
        LastPainted = Nothing
        ChartTemplate = ""
        Try
            If MouseMon.Started OrElse MouseMon.SelectionAtStart IsNot Nothing Then MouseMon.Finish()
        Catch ex As Exception
        End Try
        Try
            CursorHelper.Pause = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The attributes each painter command copies.
    ''' </summary>
    Private Shared Function AttributesFor(command As String) As PasteItem
        Select Case command
            Case "PaintStyle"
                Return PasteItem.Style Or PasteItem.AdjustmentsShapeStyles
            Case "PaintTextFormat"
                Return PasteItem.Textbox
            Case "PaintFormatSizeLocation"
                Return PasteItem.SizeLocation
            Case "PaintFormatShapeType"
                Return PasteItem.AdjustmentsShapeType
            Case "PaintChart"
                Return PasteItem.AdjustmentsChart
            Case "PaintAnglesCorners"
                Return PasteItem.AdjustmentsSameAngles
            Case "PaintAnimations"
                Return PasteItem.Animations
            Case "PaintTableFormat"
                Return PasteItem.Table Or PasteItem.Style
            Case Else
                Return CType(My.Settings.ShapeFormatPainterDefaults, PasteItem)
        End Select
    End Function

    ''' <summary>
    ''' The format painter. A painter command (pickUp) takes the selected shape, text or table as
    ''' the source: with several shapes selected from the keyboard the first one is painted onto the
    ''' others at once; otherwise the painter waits and paints the next selection
    ''' ("SelectionChange", called from the selection-change event), and keeps painting while
    ''' MultiPainter is set. With advanced, the attribute dialog chooses what is copied.
    ''' </summary>
    Protected Friend Shared Sub PaintSelectedFormat(command As String, items As PasteItem, Optional advanced As Boolean = False, Optional keyboard As Boolean = False, Optional pickUp As Boolean = False)
        Dim sw = Stopwatch.StartNew
        Try
            Dim sel = AddinCore.Appl.ActiveWindow.Selection

            If Not pickUp Then
                ' A new selection while the painter waits: paint it.
                If Not StickyPainter OrElse SourceSelection Is Nothing Then Exit Sub
                Dim dest = sel.GetCurrentSelection()
                If dest Is Nothing OrElse dest.ShapeCount = 0 Then Exit Sub
                If dest.EqualTo(SourceSelection) Then Exit Sub
                If LastPainted IsNot Nothing AndAlso dest.EqualTo(LastPainted) Then Exit Sub
                If items <> PasteItem.None Then AttributesToApply = items
                PaintSelection(dest)
                LastPainted = dest
                ActionsApplied += 1
                If Not MultiPainter Then ResetMultiPainter()
                Exit Sub
            End If

            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Exit Sub
            ResetMultiPainter()
            SenderId = command
            If Not sel.IsShapeOrText Then
                CommonBL.MyMsgBox("Please first select the shape, text or table to copy the format from.", MsgBoxStyle.Information, "Format Painter", False, False)
                Exit Sub
            End If

            AttributesToApply = If(items <> PasteItem.None, items, AttributesFor(command))
            AlignmentToApply = CType(My.Settings.ShapeFormatPainterDefaultsAlignment, Alignment)
            AnimationReplaceToApply = My.Settings.ShapeFormatPainterDefaultsAnimationReplace
            MultiPainter = False
            If advanced AndAlso Not (keyboard AndAlso My.Settings.ShapeFormatPasteShortcut) Then
                Using dlg As New PaintFormat
                    Dim first As Shape = sel.ShapeRange(1)
                    dlg.ShowTableFields = first.HasTable = MsoTriState.msoTrue
                    dlg.ShowTextboxFields = first.HasTextFrame = MsoTriState.msoTrue
                    dlg.ShowArrowFields = first.Connector = MsoTriState.msoTrue OrElse first.Type = MsoShapeType.msoLine
                    If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                    AttributesToApply = dlg.FinalAttributes
                    AlignmentToApply = dlg.FinalAlignment
                    AnimationReplaceToApply = dlg.FinalAnimationReplace
                    MultiPainter = dlg.MultiPainter
                End Using
            ElseIf advanced Then
                MultiPainter = Not My.Settings.ShapeFormatPainterDefaultsSingleSelect
            End If
            TablePainter = command = "PaintTableFormat"

            If keyboard AndAlso SelectionExtensions.ShapeCount(sel) > 1 Then
                ' First selected shape onto the others.
                SourceSelection = sel.GetCurrentSelection(True, False)
                Dim dest = sel.GetCurrentSelection(False, True)
                PaintSelection(dest)
                ActionsApplied = 1
                TablePainter = False
                Exit Sub
            End If

            SourceSelection = sel.GetCurrentSelection()
            StickyPainter = True
            Try
                MouseMon.Start(command)
            Catch ex As Exception
                CaptureException(MethodBase.GetCurrentMethod.Name & " MouseMonitor", ex)
            End Try
        Catch ex As Exception
            CaptureException(MethodBase.GetCurrentMethod.Name, ex)
        Finally
            If pickUp Then CommonBL.SaveLog("Format Painter " & command, LogType.Action, "", False)
            PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Try
    End Sub

    ''' <summary>
    ''' A target chosen with the mouse held down (a drag selection) is painted on release.
    ''' </summary>
    Private Shared Sub MouseMon_MouseReleased(sender As Object, e As EventArgs) Handles MouseMon.MouseReleased
        If StickyPainter Then PaintSelectedFormat("SelectionChange", AttributesToApply)
    End Sub

    ''' <summary>
    ''' Paints SourceSelection onto each shape of dest, attribute group by attribute group.
    ''' </summary>
    Private Shared Sub PaintSelection(dest As CurrentSelection)
        DestinationSelection = dest
        Dim src As Shape = If(SourceSelection.Shape, SourceSelection.Shapes(0))
        Dim a = AttributesToApply
        Dim n As Integer = 0
        For Each destShp In dest.Shapes
            n += 1
            If destShp.Id = src.Id AndAlso SourceSelection.CellCount = 0 Then Continue For
            Try
                ' Tables take the table painter; a shape painted onto a table formats its cells.
                If destShp.HasTable = MsoTriState.msoTrue Then
                    If src.HasTable = MsoTriState.msoTrue Then
                        PaintTableFormat(destShp, n)
                        If (a And PasteItem.TableColumnWidth) <> 0 Then
                            For c As Integer = 1 To Math.Min(src.Table.Columns.Count, destShp.Table.Columns.Count)
                                destShp.Table.Columns(c).Width = src.Table.Columns(c).Width
                            Next
                        End If
                        If (a And PasteItem.TableRowHeight) <> 0 Then
                            For r As Integer = 1 To Math.Min(src.Table.Rows.Count, destShp.Table.Rows.Count)
                                destShp.Table.Rows(r).Height = src.Table.Rows(r).Height
                            Next
                        End If
                    Else
                        PaintShapeToTableFormat(src, destShp)
                    End If
                    If (a And PasteItem.Position) <> 0 Then PaintPosition(src, destShp)
                    Continue For
                End If

                If (a And PasteItem.AdjustmentsShapeType) <> 0 Then PaintAutoShapeType(src, destShp)
                If (a And PasteItem.Fill) <> 0 Then PaintFill(src, destShp, True)
                If (a And PasteItem.Line) <> 0 Then PaintLine(src, destShp)
                If (a And PasteItem.Textbox) <> 0 Then
                    If {SelectionType.Text, SelectionType.Cursor}.Contains(SourceSelection.Type) Then
                        PaintTextRangeBasedOnSelection(src, destShp)
                    Else
                        PaintTextFrame(src, destShp, False)
                    End If
                End If
                If (a And PasteItem.AdjustmentsShapeStyles) <> 0 Then
                    PaintShadow(src, destShp)
                    PaintGlow(src, destShp)
                    PaintSoftEdges(src, destShp)
                    PaintReflection(src, destShp)
                    Paint3DFormat(src, destShp)
                End If
                If (a And PasteItem.AdjustmentsSameAngles) <> 0 Then AdjustShapeCorner(destShp, Nothing, src)
                If (a And PasteItem.AdjustmentsChart) <> 0 Then PaintChart(src, destShp)
                If (a And PasteItem.SizeRotation) <> 0 AndAlso destShp.Rotation <> src.Rotation Then destShp.Rotation = src.Rotation
                If (a And PasteItem.SizeWidth) <> 0 AndAlso destShp.Width <> src.Width Then destShp.Width = src.Width
                If (a And PasteItem.SizeHeight) <> 0 AndAlso destShp.Height <> src.Height Then destShp.Height = src.Height
                If (a And PasteItem.Position) <> 0 Then PaintPosition(src, destShp)
                If (a And PasteItem.Animations) <> 0 Then PaintAnimations(src, destShp, AnimationReplaceToApply)
            Catch ex As Exception
                CaptureException(MethodBase.GetCurrentMethod.Name, ex)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Sets a shape's corners or angle. Without a source shape, value is the first adjustment
    ''' (the corner as a fraction of the shorter side). With a source shape, the source's
    ''' adjustments are carried over through the adjustment mapping: mapped corners keep their size
    ''' in points, and chevrons and arrows keep the angle of their point.
    ''' </summary>
    Protected Friend Shared Sub AdjustShapeCorner(destShp As Shape, value As Object, sourceShp As Shape)
        Try
            If sourceShp Is Nothing Then
                If destShp.Adjustments.Count > 0 AndAlso value IsNot Nothing Then destShp.Adjustments(1) = CSng(value)
                Exit Sub
            End If
            If sourceShp.Adjustments.Count = 0 OrElse destShp.Adjustments.Count = 0 Then Exit Sub

            Dim srcType = sourceShp.AutoShapeType
            Dim dstType = destShp.AutoShapeType
            Dim maps As New Mapping
            Dim map = maps(srcType, dstType)
            Dim srcMin = Math.Min(sourceShp.Width, sourceShp.Height)
            Dim dstMin = Math.Min(destShp.Width, destShp.Height)

            If map IsNot Nothing AndAlso map.Action = Mapping.CustomAction.Map Then
                ' Reversed entries map the other way round.
                Dim forward = map.SourceAutoShapeType = srcType AndAlso map.DestinationAutoShapeType = dstType
                For k As Integer = 1 To map.Map.Count - 1
                    Dim fromIdx = map.Map(k)
                    If fromIdx = 0 Then Continue For
                    Dim sIdx = If(forward, fromIdx, k)
                    Dim dIdx = If(forward, k, fromIdx)
                    If sIdx > sourceShp.Adjustments.Count OrElse dIdx > destShp.Adjustments.Count Then Continue For
                    destShp.Adjustments(dIdx) = Math.Min(0.5F, CSng(sourceShp.Adjustments(sIdx) * srcMin / dstMin))
                Next
            ElseIf maps.GetGroupAction(srcType, dstType) = Mapping.CustomAction.ChevronTrigonometry Then
                ' The point's depth relative to the height gives its angle.
                Dim sIdx = PointAdjustment(srcType)
                Dim dIdx = PointAdjustment(dstType)
                If sIdx > sourceShp.Adjustments.Count OrElse dIdx > destShp.Adjustments.Count Then Exit Sub
                Dim depth = sourceShp.Adjustments(sIdx) * srcMin / sourceShp.Height * destShp.Height
                destShp.Adjustments(dIdx) = CSng(depth / dstMin)
            ElseIf srcType = dstType Then
                For k As Integer = 1 To destShp.Adjustments.Count
                    destShp.Adjustments(k) = sourceShp.Adjustments(k)
                Next
            End If
        Catch ex As Exception
            CaptureException(MethodBase.GetCurrentMethod.Name, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Which adjustment sets the depth of the point: the first for chevrons and pentagons, the
    ''' second (head length) for arrows.
    ''' </summary>
    Private Shared Function PointAdjustment(t As MsoAutoShapeType) As Integer
        Select Case t
            Case MsoAutoShapeType.msoShapeChevron, MsoAutoShapeType.msoShapePentagon
                Return 1
            Case Else
                Return 2
        End Select
    End Function

End Class
End Namespace
