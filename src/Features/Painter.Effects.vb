' Copies effect and formatting settings from a source PowerPoint shape onto a destination shape.
' It covers text formatting chosen by the current selection, 3-D format, soft edges, glow,
' reflection, chart styling through a saved chart template, autoshape geometry, shadow, and
' formatting of selected table cells. Most routines compare each property and write it only when
' it differs, then log or swallow failures and record elapsed time in PerfMonitor under the method
' name. Three shared fields set outside these routines steer them: DestinationSelection picks the
' target cells or text range, ChartTemplate keeps the template path between calls, and SenderId
' decides whether a shape-type mismatch is reported. SameBorder and SameFont compare two rows of a
' table and report a match when fewer than half of the compared items differ. Option Compare Text
' makes every string "=" here case-insensitive, including the SenderId, ChartTemplate and font
' name checks.
Option Compare Text

Imports System.IO
Imports NetOffice
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace Features

    Partial Public Class Painter

        ''' <summary>
        ''' Describes where text formatting should land. When Type is Cells, text painting loops
        ''' over its Cells. When Type is Cursor or Text, it decides which part of the destination
        ''' text receives the formatting.
        ''' </summary>
        Protected Friend Shared DestinationSelection As CurrentSelection
        ''' <summary>
        ''' Full path of the .crtx chart template file; an empty value means no template has been
        ''' chosen yet. While this path is kept and the file exists, later chart paints reuse the
        ''' file instead of saving the source chart again.
        ''' </summary>
        Protected Friend Shared ChartTemplate As String
        ''' <summary>
        ''' Compared with "PaintFormatShapeType" in PaintAutoShapeType to decide whether an
        ''' incompatible shape pair is reported to the user or skipped silently.
        ''' </summary>
        Protected Friend Shared SenderId As String

        ''' <summary>
        ''' Branches on the live PowerPoint selection type rather than on its parameters, and always
        ''' reads the source text from SourceSelection. With whole shapes selected, it paints
        ''' paragraph and then character formatting through both the TextRange and TextRange2 APIs.
        ''' With text selected, it paints only character formatting onto a part of the first
        ''' selected shape. Exceptions are captured, and timing is recorded in Finally.
        ''' </summary>
        Protected Friend Shared Sub PaintTextRangeBasedOnSelection(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                Select Case AddinCore.CurrentSelection.Type
                    Case PpSelectionType.ppSelectionShapes
                        If DestinationSelection.Type = SelectionType.Cells Then
                            ' The loop runs from 0 to Count - 1, so DestinationSelection.Cells is
                            ' indexed from zero. Each cell receives the same four calls as a
                            ' single shape, reached through Cell.Shape.
                            For i As Integer = 0 To DestinationSelection.Cells.Count - 1
                                PaintTextRangeParagraph(SourceSelection.TextRange, DestinationSelection.Cells(i).Cell.Shape.TextFrame.TextRange)
                                PaintTextRange(SourceSelection.TextRange, DestinationSelection.Cells(i).Cell.Shape.TextFrame.TextRange)
                                PaintTextRange2Paragraph(SourceSelection.TextRange2, DestinationSelection.Cells(i).Cell.Shape.TextFrame2.TextRange)
                                PaintTextRange2(SourceSelection.TextRange2, DestinationSelection.Cells(i).Cell.Shape.TextFrame2.TextRange)
                            Next
                        Else
                            ' The same four calls are made, with paragraph formatting first and
                            ' then characters, using the legacy TextRange before TextRange2, which
                            ' carries properties the legacy range lacks.
                            PaintTextRangeParagraph(SourceSelection.TextRange, destShp.TextFrame.TextRange)
                            PaintTextRange(SourceSelection.TextRange, destShp.TextFrame.TextRange)
                            PaintTextRange2Paragraph(SourceSelection.TextRange2, destShp.TextFrame2.TextRange)
                            PaintTextRange2(SourceSelection.TextRange2, destShp.TextFrame2.TextRange)
                        End If

                    Case PpSelectionType.ppSelectionText
                        Select Case SourceSelection.Type
                            ' Source selection types 0 and 6 to 8 are matched by number and paint
                            ' nothing; the Finally block still records the time.
                            Case 0, 6 To 8
                                Return

                            Case Else
                                ' Maps the source selection type to the destination text portion.
                                ' A Shape source paints all the text and a Text source paints the
                                ' selected text. Cursor, Cells or Table sources depend on the
                                ' destination: a caret gets the word under it and a text selection
                                ' gets the selection. Any other destination leaves the value
                                ' Unassigned, so nothing is painted.
                                Dim destRange As TextRangeType = TextRangeType.Unassigned
                                Select Case SourceSelection.Type
                                    Case SelectionType.Shape
                                        destRange = TextRangeType.FullRange
                                    Case SelectionType.Text
                                        destRange = TextRangeType.SelectedText
                                    Case SelectionType.Cursor, SelectionType.Cells, SelectionType.Table
                                        If DestinationSelection.Type = SelectionType.Cursor Then
                                            destRange = TextRangeType.Word
                                        ElseIf DestinationSelection.Type = SelectionType.Text Then
                                            destRange = TextRangeType.SelectedText
                                        End If
                                End Select

                                ' In text mode only character-level formatting is copied;
                                ' paragraph formatting is not painted here.
                                If destRange <> TextRangeType.Unassigned Then
                                    ' Font underline is missing via normal textrange, so Office.TextFrame2.TextRange.Characters().Font.Underline
                                    Dim destTR As PowerPointApi.TextRange = GetSelectedTextRange(AddinCore.CurrentSelection.ShapeRange(1), destRange)
                                    ' Only the first shape of the current selection
                                    ' (ShapeRange(1)) is painted, even if several shapes are
                                    ' selected.
                                    PaintTextRange(SourceSelection.TextRange, destTR)

                                    Dim destTR2 As OfficeApi.TextRange2 = GetSelectedTextRange2(AddinCore.CurrentSelection.ShapeRange(1), destRange)
                                    PaintTextRange2(SourceSelection.TextRange2, destTR2)
                                End If
                        End Select
                End Select
            Catch ex As Exception
                ' Errors are logged under this method's name instead of being rethrown, so the
                ' caller continues with its next paint step.
                CaptureException(Reflection.MethodBase.GetCurrentMethod.Name, ex)
            Finally
                ' Because this runs in Finally, time is recorded even after the early Return or a
                ' caught exception.
                PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
            End Try
        End Sub

        ''' <summary>
        ''' Copies Visible first and copies the rest only when the source 3-D effect is not off;
        ''' msoTrue and mixed both pass. The empty Catch means a failing property silently stops the
        ''' remaining ones, so the order of assignments decides what still gets copied.
        ''' </summary>
        Protected Friend Shared Sub Paint3DFormat(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                destShp.ThreeD.Visible = sourceShp.ThreeD.Visible
                If sourceShp.ThreeD.Visible <> MsoTriState.msoFalse Then
                    If destShp.ThreeD.RotationX <> sourceShp.ThreeD.RotationX Then
                        destShp.ThreeD.RotationX = sourceShp.ThreeD.RotationX
                    End If
                    If destShp.ThreeD.RotationY <> sourceShp.ThreeD.RotationY Then
                        destShp.ThreeD.RotationY = sourceShp.ThreeD.RotationY
                    End If
                    ' PresetLighting, PresetMaterial, PresetLightingDirection and
                    ' PresetLightingSoftness are written without comparing to the destination, but
                    ' are skipped when the source reports the Mixed value.
                    If sourceShp.ThreeD.PresetLighting <> MsoLightRigType.msoLightRigMixed Then
                        destShp.ThreeD.PresetLighting = sourceShp.ThreeD.PresetLighting
                    End If
                    If destShp.ThreeD.Z <> sourceShp.ThreeD.Z Then
                        destShp.ThreeD.Z = sourceShp.ThreeD.Z
                    End If
                    If destShp.ThreeD.BevelBottomDepth <> sourceShp.ThreeD.BevelBottomDepth Then
                        destShp.ThreeD.BevelBottomDepth = sourceShp.ThreeD.BevelBottomDepth
                    End If
                    If destShp.ThreeD.BevelBottomInset <> sourceShp.ThreeD.BevelBottomInset Then
                        destShp.ThreeD.BevelBottomInset = sourceShp.ThreeD.BevelBottomInset
                    End If
                    If destShp.ThreeD.BevelBottomType <> sourceShp.ThreeD.BevelBottomType Then
                        destShp.ThreeD.BevelBottomType = sourceShp.ThreeD.BevelBottomType
                    End If
                    If destShp.ThreeD.BevelTopInset <> sourceShp.ThreeD.BevelTopInset Then
                        destShp.ThreeD.BevelTopInset = sourceShp.ThreeD.BevelTopInset
                    End If
                    If destShp.ThreeD.BevelTopType <> sourceShp.ThreeD.BevelTopType Then
                        destShp.ThreeD.BevelTopType = sourceShp.ThreeD.BevelTopType
                    End If
                    If destShp.ThreeD.RotationZ <> sourceShp.ThreeD.RotationZ Then
                        destShp.ThreeD.RotationZ = sourceShp.ThreeD.RotationZ
                    End If
                    If destShp.ThreeD.ContourWidth <> sourceShp.ThreeD.ContourWidth Then
                        destShp.ThreeD.ContourWidth = sourceShp.ThreeD.ContourWidth
                    End If
                    ' Contour and extrusion colours go through PaintColorFormat instead of a
                    ' direct assignment.
                    PaintColorFormat(sourceShp.ThreeD.ContourColor, destShp.ThreeD.ContourColor, True)
                    If destShp.ThreeD.FieldOfView <> sourceShp.ThreeD.FieldOfView Then
                        destShp.ThreeD.FieldOfView = sourceShp.ThreeD.FieldOfView
                    End If
                    If destShp.ThreeD.BevelTopDepth <> sourceShp.ThreeD.BevelTopDepth Then
                        destShp.ThreeD.BevelTopDepth = sourceShp.ThreeD.BevelTopDepth
                    End If
                    If sourceShp.ThreeD.PresetMaterial <> MsoPresetMaterial.msoMaterialMixed Then
                        destShp.ThreeD.PresetMaterial = sourceShp.ThreeD.PresetMaterial
                    End If
                    If destShp.ThreeD.Perspective <> sourceShp.ThreeD.Perspective Then
                        destShp.ThreeD.Perspective = sourceShp.ThreeD.Perspective
                    End If
                    If sourceShp.ThreeD.PresetLightingDirection <> MsoPresetLightingDirection.msoPresetLightingDirectionMixed Then
                        destShp.ThreeD.PresetLightingDirection = sourceShp.ThreeD.PresetLightingDirection
                    End If
                    If sourceShp.ThreeD.PresetLightingSoftness <> MsoPresetLightingSoftness.msoPresetLightingSoftnessMixed Then
                        destShp.ThreeD.PresetLightingSoftness = sourceShp.ThreeD.PresetLightingSoftness
                    End If
                    If destShp.ThreeD.LightAngle <> sourceShp.ThreeD.LightAngle Then
                        destShp.ThreeD.LightAngle = sourceShp.ThreeD.LightAngle
                    End If
                    If destShp.ThreeD.ExtrusionColorType <> sourceShp.ThreeD.ExtrusionColorType Then
                        destShp.ThreeD.ExtrusionColorType = sourceShp.ThreeD.ExtrusionColorType
                    End If
                    PaintColorFormat(sourceShp.ThreeD.ExtrusionColor, destShp.ThreeD.ExtrusionColor, True)
                    ' Depth is assigned last, so any earlier failure leaves it unchanged.
                    If destShp.ThreeD.Depth <> sourceShp.ThreeD.Depth Then
                        destShp.ThreeD.Depth = sourceShp.ThreeD.Depth
                    End If
                End If
            Catch ex As Exception

            End Try
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Copies the soft edge radius and then the type, each only when it differs. Errors are
        ''' swallowed, so a failure on Radius skips Type.
        ''' </summary>
        Protected Friend Shared Sub PaintSoftEdges(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                If destShp.SoftEdge.Radius <> sourceShp.SoftEdge.Radius Then
                    destShp.SoftEdge.Radius = sourceShp.SoftEdge.Radius
                End If
                If destShp.SoftEdge.Type <> sourceShp.SoftEdge.Type Then
                    destShp.SoftEdge.Type = sourceShp.SoftEdge.Type
                End If
            Catch ex As Exception

            End Try
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Radius is always synchronised first, so a source with no glow clears the destination
        ''' glow.
        ''' </summary>
        Protected Friend Shared Sub PaintGlow(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                If destShp.Glow.Radius <> sourceShp.Glow.Radius Then
                    destShp.Glow.Radius = sourceShp.Glow.Radius
                End If
                ' The numeric radius is converted to Boolean, so any non-zero radius counts as
                ' true. For example, radius 0 copies nothing further, and radius 5 also copies
                ' colour and transparency.
                If sourceShp.Glow.Radius Then
                    PaintGradientStopColor(sourceShp.Glow.Color, destShp.Glow.Color)
                    If destShp.Glow.Transparency <> sourceShp.Glow.Transparency Then
                        destShp.Glow.Transparency = sourceShp.Glow.Transparency
                    End If
                End If
            Catch ex As Exception

            End Try
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Copies the reflection type unless it is mixed. The other reflection settings are copied
        ''' only when the type is not None. Each step is timed under its own key, such as
        ''' "PaintReflection Blur", so slow properties can be found in PerfMonitor.
        ''' </summary>
        Protected Friend Shared Sub PaintReflection(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                If sourceShp.Reflection.Type <> MsoReflectionType.msoReflectionTypeMixed Then
                    Dim swt As Stopwatch = Stopwatch.StartNew()
                    If destShp.Reflection.Type <> sourceShp.Reflection.Type Then
                        destShp.Reflection.Type = sourceShp.Reflection.Type
                    End If
                    PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name & " Type", swt.ElapsedMilliseconds)

                    If sourceShp.Reflection.Type <> MsoReflectionType.msoReflectionTypeNone Then
                        swt = Stopwatch.StartNew()
                        If destShp.Reflection.Blur <> sourceShp.Reflection.Blur Then
                            destShp.Reflection.Blur = sourceShp.Reflection.Blur
                        End If
                        PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name & " Blur", swt.ElapsedMilliseconds)

                        swt = Stopwatch.StartNew()
                        If destShp.Reflection.Size <> sourceShp.Reflection.Size Then
                            destShp.Reflection.Size = sourceShp.Reflection.Size
                        End If
                        PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name & " Size", swt.ElapsedMilliseconds)

                        ' Offset and Transparency are written without a comparison, each inside
                        ' its own Try, so a failure on one does not skip the other or the final
                        ' timing.
                        Dim swt2 As Stopwatch = Stopwatch.StartNew()
                        Try
                            destShp.Reflection.Offset = sourceShp.Reflection.Offset
                        Catch exx As Exception
                        End Try
                        PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name & " Offset", swt2.ElapsedMilliseconds)

                        swt = Stopwatch.StartNew()
                        Try
                            destShp.Reflection.Transparency = sourceShp.Reflection.Transparency
                        Catch ex As Exception
                        End Try
                        PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name & " Transparency", swt.ElapsedMilliseconds)

                    End If
                End If
            Catch ex As Exception
                ' Errors from Type, Blur or Size reach this handler and stop the remaining steps.
                CaptureException(Reflection.MethodBase.GetCurrentMethod.Name, ex)
            End Try
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Acts only when both shapes contain a chart; otherwise it just records timing. It
        ''' transfers chart styling by saving the source chart as a template and applying that
        ''' template to the destination. There is no Try around the outer checks, so errors there
        ''' propagate to the caller.
        ''' </summary>
        Protected Friend Shared Sub PaintChart(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Select Case True
                Case sourceShp.HasChart <> MsoTriState.msoFalse AndAlso destShp.HasChart <> MsoTriState.msoFalse
                    ' Transfer is attempted when the "ChartSaveTemplates" command is enabled, or
                    ' when more than one shape is selected; otherwise the user is told the chart
                    ' type cannot be transferred.
                    If CBool(CType(AddinCore.Appl.CommandBars, OfficeApi._CommandBars).GetEnabledMso("ChartSaveTemplates")) OrElse
                                SelectionExtensions.ShapeCount(AddinCore.CurrentSelection) > 1 Then

                        Try
                            ' The template goes under the user's roaming Templates\Charts folder.
                            ' Path.GetRandomFileName already contains a dot, so the name ends up
                            ' shaped like "abcdefgh.ijk.crtx".
                            If ChartTemplate = "" Then ChartTemplate = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Microsoft\Templates\Charts\" & Path.GetRandomFileName & ".crtx"
                            ' Painting three charts from one source saves the template on the
                            ' first call and only applies the existing file on the second and
                            ' third.
                            If My.Computer.FileSystem.FileExists(ChartTemplate) Then
                                destShp.Chart.ApplyChartTemplate(ChartTemplate)
                            Else
                                sourceShp.Chart.SaveChartTemplate(ChartTemplate)
                                destShp.Chart.ApplyChartTemplate(ChartTemplate)
                            End If
                        Catch ex As Exception
                            ' Any save or apply failure is reported as an unsupported chart type.
                            ' Enum.GetName returns Nothing for values outside XlChartType, which
                            ' leaves the type name blank in the message.
                            Dim sourceChartType As String = [Enum].GetName(GetType(XlChartType), (sourceShp.Chart.ChartType))
                            CaptureMessage("Charts", $"Chart Type {sourceChartType} is not a supported format that PowerPoint allows to transfer")
                        End Try
                    Else
                        Dim sourceChartType As String = [Enum].GetName(GetType(XlChartType), (sourceShp.Chart.ChartType))
                        CaptureMessage("Charts", $"Chart Type {sourceChartType} is not a supported format that PowerPoint allows to transfer")
                    End If
            End Select
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Replaces the destination's autoshape geometry only when both shapes are autoshapes and
        ''' the source type is not mixed. Other errors are logged and do not propagate.
        ''' </summary>
        Protected Friend Shared Sub PaintAutoShapeType(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                If sourceShp.Type = MsoShapeType.msoAutoShape AndAlso destShp.Type = MsoShapeType.msoAutoShape Then
                    If sourceShp.AutoShapeType <> MsoAutoShapeType.msoShapeMixed Then
                        destShp.AutoShapeType = sourceShp.AutoShapeType
                    End If
                Else
                    ' The mismatch is reported only for the dedicated shape-type command; during
                    ' other paints an incompatible pair is skipped silently.
                    If SenderId = "PaintFormatShapeType" Then
                        ' Remove(0, 3) drops the first three characters of each enum name, so
                        ' msoPicture is shown as "Picture".
                        CaptureMessage("Change Shape Painter",
                                       String.Format("Source ({0}) and destination shape ({1}) must be Shapes (from Insert > Shapes)",
                                                     sourceShp.Type.ToString().Remove(0, 3),
                                                     destShp.Type.ToString().Remove(0, 3)))
                    End If
                End If
            Catch ex As Exception
                CaptureException(Reflection.MethodBase.GetCurrentMethod.Name, ex)
            End Try
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Synchronises Shadow.Visible and copies the remaining shadow settings only when the
        ''' source shadow is not off. Obscured is skipped when the source reports mixed. Blur,
        ''' Style, Type, Transparency, offsets, Size and RotateWithShape are written only when they
        ''' differ.
        ''' </summary>
        Protected Friend Shared Sub PaintShadow(sourceShp As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                If destShp.Shadow.Visible <> sourceShp.Shadow.Visible Then
                    destShp.Shadow.Visible = sourceShp.Shadow.Visible
                End If
                If sourceShp.Shadow.Visible <> MsoTriState.msoFalse Then
                    If destShp.Shadow.Blur <> sourceShp.Shadow.Blur Then
                        destShp.Shadow.Blur = sourceShp.Shadow.Blur
                    End If
                    If destShp.Shadow.Style <> sourceShp.Shadow.Style Then
                        destShp.Shadow.Style = sourceShp.Shadow.Style
                    End If
                    If destShp.Shadow.Type <> sourceShp.Shadow.Type Then
                        destShp.Shadow.Type = sourceShp.Shadow.Type
                    End If
                    If destShp.Shadow.Transparency <> sourceShp.Shadow.Transparency Then
                        destShp.Shadow.Transparency = sourceShp.Shadow.Transparency
                    End If
                    If destShp.Shadow.OffsetY <> sourceShp.Shadow.OffsetY Then
                        destShp.Shadow.OffsetY = sourceShp.Shadow.OffsetY
                    End If
                    If destShp.Shadow.OffsetX <> sourceShp.Shadow.OffsetX Then
                        destShp.Shadow.OffsetX = sourceShp.Shadow.OffsetX
                    End If
                    With sourceShp.Shadow
                        ' The shadow colour is copied through PaintColorFormat rather than by
                        ' direct assignment.
                        PaintColorFormat(.ForeColor, destShp.Shadow.ForeColor, True)
                    End With
                    If destShp.Shadow.Size <> sourceShp.Shadow.Size Then
                        destShp.Shadow.Size = sourceShp.Shadow.Size
                    End If
                    If sourceShp.Shadow.Obscured <> MsoTriState.msoTriStateMixed Then
                        destShp.Shadow.Obscured = sourceShp.Shadow.Obscured
                    End If
                    If destShp.Shadow.RotateWithShape <> sourceShp.Shadow.RotateWithShape Then
                        destShp.Shadow.RotateWithShape = sourceShp.Shadow.RotateWithShape
                    End If
                End If
            Catch ex As Exception
                CaptureException(Reflection.MethodBase.GetCurrentMethod.Name, ex)
            End Try
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Applies a source shape's formatting to the destination table's selected cells, gathered
        ''' with their positions. A text or shape source selection paints only text formatting into
        ''' each cell. Any other source selection paints text frame, fill and the shape outline as
        ''' cell borders. Nothing here catches exceptions, so a helper failure reaches the caller
        ''' and skips the timing.
        ''' </summary>
        Protected Friend Shared Sub PaintShapeToTableFormat(srcShape As Shape, destShp As Shape)
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Dim destCellList As List(Of CellPosition) = GetSelectedCellsAndPosition(destShp.Table, True, False)
            Select Case SourceSelection.Type
                Case SelectionType.Text, SelectionType.Shape
                    ' Paint text on cell
                    For Each cel As CellPosition In destCellList
                        ' PaintTextRangeBasedOnSelection still decides from the live selection and
                        ' DestinationSelection, so the cell passed here is used only when
                        ' DestinationSelection is not of type Cells.
                        PaintTextRangeBasedOnSelection(srcShape, cel.Cell.Shape)
                    Next
                Case Else
                    For Each destCell As CellPosition In destCellList
                        PaintTextFrame(srcShape, destCell.Cell.Shape, True)
                        PaintFill(srcShape, destCell.Cell.Shape, False)
                        PaintLineToBorder(srcShape, destCell)
                    Next
            End Select
            PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
        End Sub

        ''' <summary>
        ''' Decides whether two rows of the selected block look alike by comparing the chosen
        ''' borders column by column. Rows are given as offsets from the first selected cell's row,
        ''' and the columns run from cells.First.Col to cells.Last.Col, so the list is expected in
        ''' table order. The function has no declared return type, so the result is returned as
        ''' Object.
        ''' </summary>
        Protected Friend Shared Function SameBorder(shp As Shape, cells As List(Of CellPosition), rowA As Integer, rowB As Integer, Optional borders As Microsoft.VisualBasic.Collection = Nothing)
            Dim diffValue As Integer = 0
            Dim count As Integer = 0
            Try
                Dim destTable As Table = shp.Table
                Dim rowPointA As Integer = cells.First.Row + rowA
                Dim rowPointB As Integer = cells.First.Row + rowB
                ' Only the upper bound is checked; an offset past the last row returns False
                ' before any comparison.
                If rowPointA > destTable.Rows.Count OrElse rowPointB > destTable.Rows.Count Then
                    Return False
                End If
                If borders Is Nothing Then borders = New Microsoft.VisualBasic.Collection
                ' With no borders given, only the bottom border is compared; an empty collection
                ' passed in by the caller also gains this entry.
                If borders.Count = 0 Then borders.Add(PpBorderType.ppBorderBottom)
                ' There is one comparison per border type per column. For example, two border
                ' types over columns 2 to 4 give a count of 6.
                count = borders.Count * (cells.Last.Col - cells.First.Col + 1)
                For col As Integer = cells.First.Col To cells.Last.Col
                    Dim cellA As Cell = destTable.Cell(rowPointA, col)
                    Dim cellB As Cell = destTable.Cell(rowPointB, col)
                    For Each bType As PpBorderType In borders
                        ' Two invisible borders count as equal without comparing their styles. A
                        ' visibility mismatch, any differing line property, or a differing colour
                        ' each adds one difference.
                        If cellA.Borders(bType).Visible = cellB.Borders(bType).Visible Then
                            If cellA.Borders(bType).Visible <> MsoTriState.msoFalse Then
                                If cellA.Borders(bType).Transparency = cellB.Borders(bType).Transparency AndAlso
                                    cellA.Borders(bType).Weight = cellB.Borders(bType).Weight AndAlso
                                    cellA.Borders(bType).Style = cellB.Borders(bType).Style AndAlso
                                    cellA.Borders(bType).Pattern = cellB.Borders(bType).Pattern AndAlso
                                    cellA.Borders(bType).DashStyle = cellB.Borders(bType).DashStyle Then
                                    If Not SameColor(cellA.Borders(bType).ForeColor, cellB.Borders(bType).ForeColor) Then
                                        diffValue += 1 ' due to different colors
                                    End If
                                Else
                                    diffValue += 1 ' due to different lines
                                End If
                            End If
                        Else
                            diffValue += 1 ' due to different visibility status
                        End If
                    Next
                Next
            Catch ex As Exception

            End Try
            ' With 4 columns and the bottom border only, 1 difference gives 25% and True, while 2
            ' differences give 50% and False. If an error leaves count at 0, the division gives
            ' NaN or infinity and the result is False.
            Return CDbl(diffValue / count * 100) < 50
        End Function

        ''' <summary>
        ''' Compares the font of two rows of the selected block, one comparison per column, with
        ''' rows given as offsets from the first selected row. A cell differs when font name, bold
        ''' or size differ, or when those match but the colour differs; the name comparison ignores
        ''' case because of Option Compare Text.
        ''' </summary>
        Protected Friend Shared Function SameFont(shp As Shape, cells As List(Of CellPosition), rowA As Integer, rowB As Integer)
            Dim diffValue As Integer = 0
            Dim count As Integer = 0
            Try
                Dim destTable As Table = shp.Table
                Dim rowPointA As Integer = cells.First.Row + rowA
                Dim rowPointB As Integer = cells.First.Row + rowB
                If rowPointA > destTable.Rows.Count OrElse rowPointB > destTable.Rows.Count Then
                    Return False
                End If
                count = cells.Last.Col - cells.First.Col + 1
                For col As Integer = cells.First.Col To cells.Last.Col
                    ' A cell with text uses its first character's font, while an empty cell falls
                    ' back to the font of its whole empty range.
                    Dim fontA As PowerPointApi.Font = If(destTable.Cell(rowPointA, col).Shape.TextFrame.TextRange.Length > 0,
                                           destTable.Cell(rowPointA, col).Shape.TextFrame.TextRange.Characters(1).Font,
                                           destTable.Cell(rowPointA, col).Shape.TextFrame.TextRange.Characters.Font)

                    Dim fontB As PowerPointApi.Font = If(destTable.Cell(rowPointB, col).Shape.TextFrame.TextRange.Length > 0,
                                           destTable.Cell(rowPointB, col).Shape.TextFrame.TextRange.Characters(1).Font,
                                           destTable.Cell(rowPointB, col).Shape.TextFrame.TextRange.Characters.Font)
                    If fontA.Name = fontB.Name AndAlso
                        fontA.Bold = fontB.Bold AndAlso
                        fontA.Size = fontB.Size Then
                        If Not SameColor(fontA.Color, fontB.Color) Then
                            diffValue += 1 ' due to different colors
                        End If
                    Else
                        diffValue += 1 ' due to different font
                    End If
                Next
            Catch ex As Exception

            End Try
            ' For example, 3 columns with 1 differing cell give 33% and True, while 2 of 3 give
            ' 67% and False. An error before count is set makes the ratio NaN or infinity, which
            ' returns False.
            Return CDbl(diffValue / count * 100) < 50
        End Function

    End Class

End Namespace
