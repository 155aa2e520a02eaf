' Checks slides for lines, arrowheads, shape corners, shape borders, table borders and bullet
' sizes that differ from configured values, and applies or reverts the fixes for them. Each Find_
' routine reads its configuration once and walks every slide's top-level shapes, and for most
' rules also the items of each group one level deep, passing each shape to a Check routine. A
' Check routine that sees a mismatch records a FindingItem through AddFinding, with a FixCommand
' that points at a Fix_ routine. Each Fix_ routine first calls CheckShapeSlideExists and then uses
' finding.Fixed to choose between applying the target values and restoring the stored originals,
' so the same command both applies a fix and undoes it. Option Compare Text makes string
' comparisons in this file, such as the "0" and "" tests, case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports QuaveVan.Features.Painter
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other
Imports QuaveVan.SlideRelated
Imports Shapes = NetOffice.PowerPointApi.Shapes


Namespace ProofingLib.ViewModels
    Partial Public Class vmProofing
        Inherits BaseModel
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Reads properties of the finding's slide and shape only so that a deleted slide or shape
        ''' throws. When that happens the finding is marked deleted, fixed and not undoable, and
        ''' False is returned so the caller stops.
        ''' </summary>
        Function CheckShapeSlideExists(finding As FindingItem) As Boolean
            Dim bOK As Boolean = True

            Try
                If finding IsNot Nothing Then
                    If finding.Slide IsNot Nothing Then
                        ' The value is never used; reading SlideIndex is just the probe that
                        ' throws once the slide has been deleted.
                        Dim slideIndex = finding.Slide.SlideIndex
                    End If
                    If finding.Shape IsNot Nothing Then
                        ' The shape gets the same treatment: a stale reference fails when its
                        ' unique name is read.
                        Dim hasName = finding.Shape.UniqueNameLocationId <> ""
                    End If
                End If
            Catch ex As Exception
                ' Setting Fixed with CanUndo False leaves the finding in a state the UI reads as
                ' done and not undoable, so it is not fixed again.
                bOK = False
                finding.CanUndo = False
                finding.Deleted = True
                finding.Fixed = True

            End Try

            ' Messages appear only for interactive fixes. A finding that was already fixed with no
            ' undo still returns True, so the caller goes on after the message.
            If Not finding.IsBatchMode Then 'Not in Batch mode
                If finding.Deleted Then
                    CommonBL.MyMsgBox(msgDeletedText, MsgBoxStyle.Information, "", False, False)
                ElseIf finding.Fixed AndAlso Not finding.CanUndo Then
                    CommonBL.MyMsgBox(msgAlreadyFixed, MsgBoxStyle.Information, "", False, False)
                End If
            End If

            Return bOK
        End Function
#Region "Line Weight and Dash"
        ''' <summary>
        ''' Applies or reverts a line weight and dash fix. Before holds "currentWeight,
        ''' targetWeight, currentDash, targetDash" separated by tabs, as built in CheckShapeLine.
        ''' Example: "0.75\t1\t4\t1" with Fixed False sets weight 1 and dash 1. With Fixed True it
        ''' restores weight 0.75 and dash 4. The text fields become numbers through implicit
        ''' conversion when they are assigned.
        ''' </summary>
        Private Sub Fix_Border(actionCmd As ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                'Check Shape and Slide still exists?
                If Not CheckShapeSlideExists(finding) Then Return

                ' These are index positions into the tab-split Before string, not line values.
                Const beforeWeight As Integer = 0
                Const afterWeight As Integer = 1
                Const beforeDash As Integer = 2
                Const afterDash As Integer = 3

                ' Splitting the string again on every call is what lets the same stored data serve
                ' both apply and undo.
                Dim beforeAfterArr = finding.Before.ToString.Split(vbTab).ToList
                If finding.Fixed Then
                    finding.Shape.Line.Weight = beforeAfterArr(beforeWeight)
                    ' A dash of "0" means no line, so the line is hidden instead of being given
                    ' dash style 0.
                    If beforeAfterArr(beforeDash) = "0" Then
                        finding.Shape.Line.Visible = False
                    Else
                        finding.Shape.Line.Visible = True
                        finding.Shape.Line.DashStyle = beforeAfterArr(beforeDash)
                    End If
                Else
                    ' A target weight of 0 or less leaves the current weight unchanged. The
                    ' comparison converts the text field to a number.
                    If beforeAfterArr(afterWeight) > 0 Then
                        finding.Shape.Line.Weight = beforeAfterArr(afterWeight)
                    End If
                    If beforeAfterArr(afterDash) = "0" Then
                        finding.Shape.Line.Visible = False
                    Else
                        finding.Shape.Line.Visible = True
                        finding.Shape.Line.DashStyle = beforeAfterArr(afterDash)
                    End If
                End If

                ' Fixed flips only when every step above succeeded. On an exception the state
                ' stays unchanged and the error is logged.
                finding.Fixed = Not finding.Fixed
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing Fix_Border {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Applies or reverts a table border fix. Before holds TableBorderAttributes items, each
        ''' giving a cell, one of its borders, and that border's original weight and dash. Metadata
        ''' holds the tab-separated target weight and dash shared by every item.
        ''' </summary>
        Private Sub Fix_TableBorder(actionCmd As ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                'Check Shape and Slide still exists?
                If Not CheckShapeSlideExists(finding) Then Return

                If finding.Fixed Then
                    ' Undo path: a border that was hidden through Transparency 1 is made opaque
                    ' again before its original weight and dash are restored.
                    For Each oCell As TableBorderAttributes In finding.Before
                        If oCell.Cell.Borders(oCell.Border).Transparency = 1 Then
                            oCell.Cell.Borders(oCell.Border).Transparency = 0
                        End If
                        oCell.Cell.Borders(oCell.Border).Weight = oCell.Weight
                        oCell.Cell.Borders(oCell.Border).DashStyle = oCell.DashType
                    Next
                Else

                    ' Despite the names, these indexes read the target values from Metadata:
                    ' position 0 is the weight and position 1 is the dash.
                    Const beforeWeight As Integer = 0
                    Const beforeDash As Integer = 1
                    Dim beforeAfterArr = finding.Metadata.ToString.Split(vbTab).ToList

                    ' The items are bound late as Object here, so Cell, Border and Borders.Item
                    ' are resolved at run time.
                    For Each tbrCell As Object In finding.Before
                        ' A target dash of "0" hides the border by making it fully transparent;
                        ' weight and dash are left as they are, so undo can restore them.
                        If beforeAfterArr(beforeDash) = "0" Then
                            tbrCell.Cell.Borders.Item(tbrCell.Border).Transparency = 1
                        Else
                            ' A border hidden earlier must be made opaque first, otherwise the new
                            ' weight and dash would not show.
                            If tbrCell.Cell.Borders.Item(tbrCell.Border).Transparency = 1 Then
                                tbrCell.Cell.Borders.Item(tbrCell.Border).Transparency = 0
                            End If
                            tbrCell.Cell.Borders.Item(tbrCell.Border).Weight = beforeAfterArr(beforeWeight)
                            tbrCell.Cell.Borders.Item(tbrCell.Border).DashStyle = beforeAfterArr(beforeDash)
                        End If
                    Next
                End If

                finding.Fixed = Not finding.Fixed
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing Fix_TableBorder {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Finds lines whose weight or dash differs from the configured Id_LineWeight and
        ''' Id_LineDash. The configured dash name becomes a numeric id through LineDash.ToId.
        ''' </summary>
        Private Sub Find_ShapeLine(rs As RuleSlides)
            Try
                Dim watch = Stopwatch.StartNew
                Dim lineWeight As Single = Me.FindConfigItemByKey(Id_LineWeight).Value
                Dim dash As Integer = LineDash.ToId(Me.FindConfigItemByKey(Id_LineDash).Value)
                ' Enumerable.All stops at the first slide whose lambda returns False, so when
                ' rs.Continue turns False the remaining slides are skipped.
                rs.SlideCollection.Slides.All(Function(slideItem As SlideWithMetadata) As Boolean
                                                  For Each shp As Shape In slideItem.Slide.Shapes
                                                      CheckShapeLine(rs, shp, slideItem.Slide, lineWeight, dash)
                                                      'Try check shape in group
                                                      If ShapeAlternativeExtensions.Type(shp) = 6 Then
                                                          If Not ShapeExtensions.IsLine(shp) Then
                                                              Dim groupShapes As GroupShapes = ShapeExtensions.GroupItems(shp)
                                                              For Each sh As Shape In groupShapes
                                                                  CheckShapeLine(rs, sh, slideItem.Slide, lineWeight, dash)
                                                              Next
                                                          End If
                                                      End If
                                                  Next
                                                  Return rs.Continue
                                              End Function)
                ' The timing is recorded only when the scan finishes without an exception.
                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, watch.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub
        ''' <summary>
        ''' Records a finding for a visible line whose weight or dash differs from the target.
        ''' Example: a 0.75pt line with dash 4 checked against 1pt and dash 1 gives a Before of
        ''' "0.75\t1\t4\t1" and a Name that starts "0.75pt". Any exception is swallowed, so one
        ''' unreadable shape does not stop the scan of the others.
        ''' </summary>
        Private Sub CheckShapeLine(rs As RuleSlides, shp As Shape, pptSlide As Slide, weight As Single, dash As Integer)
            Try
                If Not ShapeExtensions.IsLine(shp) Then Return
                Dim shpLine As LineFormat = shp.Line 'Closed line cannot attach to line begin/end
                ' The line counts only if it is visible and is either not fully transparent or has
                ' some weight.
                If shpLine.Visible = MsoTriState.msoTrue AndAlso ((shpLine.Transparency >= 0.0! AndAlso shpLine.Transparency < 1.0!) OrElse shpLine.Weight > 0) Then
                    If shpLine.Weight <> weight OrElse shpLine.DashStyle <> dash Then
                        ' Groups and the stamp, sticky note, status indicator, Harvey ball and
                        ' agenda item shapes are excluded even when their line differs.
                        If shp.Type = MsoShapeType.msoGroup OrElse shp.IsStamp OrElse shp.IsStickyNote OrElse shp.IsStatusIndicator OrElse shp.IsHarveyBall OrElse shp.IsAgendaItem Then Return

                        With rs
                            ' GroupName collects findings that share the same from-dash, to-dash
                            ' and target weight. Before carries all four values that Fix_Border
                            ' needs for both directions.
                            Dim finding As New FindingItem With {
                                .GroupName = $"Line: {LineDash.ToName(shpLine.DashStyle)} → {LineDash.ToName(dash)} {weight}pt",
                                .Name = $"{shpLine.Weight}pt {shp.Name.TruncateMiddle(21, "...", True)}",
                                .Tooltip = "",
                                .Slide = pptSlide,
                                .Shape = shp,
                                .Before = $"{shpLine.Weight}{vbTab}{weight}{vbTab}{CInt(shpLine.DashStyle)}{vbTab}{dash}",
                                .ObjectToChange = shp,
                                .FixCommand = New ActionCommand(AddressOf Fix_Border),
                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                .CanUndo = True
                            }
                            AddFinding(rs, finding)
                        End With
                    End If
                End If
            Catch ex As Exception

            End Try
        End Sub
#End Region
#Region "Line Arrow"
        ''' <summary>
        ''' Finds arrowheads that differ from the configured type and size. The same configured
        ''' style applies to both ends, and the same size applies to both ends.
        ''' </summary>
        Private Sub Find_ShapeLineArrow(rs As RuleSlides)
            Try
                Dim watch = Stopwatch.StartNew
                Dim beginEndSz As String = Me.FindConfigItemByKey(Id_ArrowType).Value
                Dim beginEndLg As String = Me.FindConfigItemByKey(Id_ArrowSize).Value
                ' Both ends of arrowConfig get identical strings, so its Begin and End values
                ' always match each other.
                Dim arrowConfig As New ArrowType With {.BeginStyleString = beginEndSz, .EndStyleString = beginEndSz, .BeginSizeString = beginEndLg, .EndSizeString = beginEndLg}

                rs.SlideCollection.Slides.All(Function(slideItem As SlideWithMetadata) As Boolean
                                                  For Each shp As Shape In slideItem.Slide.Shapes
                                                      CheckShapeLineArrow(rs, shp, slideItem.Slide, arrowConfig)
                                                      'Try check shape in group
                                                      If ShapeAlternativeExtensions.Type(shp) = 6 Then
                                                          If Not ShapeExtensions.IsLine(shp) Then
                                                              Dim groupShapes As GroupShapes = ShapeExtensions.GroupItems(shp)
                                                              For Each sh As Shape In groupShapes
                                                                  CheckShapeLineArrow(rs, sh, slideItem.Slide, arrowConfig)
                                                              Next
                                                          End If
                                                      End If
                                                  Next
                                                  Return rs.Continue
                                              End Function)

                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, watch.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub
        ''' <summary>
        ''' Compares each arrowhead end that exists with arrowConfig. An end with no arrowhead
        ''' counts as matching, so plain lines are never flagged. Any exception is swallowed.
        ''' </summary>
        Private Sub CheckShapeLineArrow(rs As RuleSlides, shp As Shape, pptSlide As Slide, arrowConfig As ArrowType)
            Try
                Dim shpLine As NetOffice.PowerPointApi.LineFormat = shp.Line 'Closed line cannot attach to line begin/end

                If shpLine.Visible = MsoTriState.msoTrue AndAlso ((shpLine.Transparency >= 0.0! AndAlso shpLine.Transparency < 1.0!) OrElse shpLine.Weight > 0) Then 'remove dark line, fine line but keep white line
                    Dim beginStyle As Boolean = True
                    Dim beginSize As Boolean = True
                    Dim endStyle As Boolean = True
                    Dim endSize As Boolean = True
                    Dim endID = ""

                    ' lineArrow describes the shape's current arrowheads. It is stored as Before
                    ' and used by Fix_Arrow when undoing.
                    Dim lineArrow As New ArrowType(shp.Line)

                    If lineArrow.BeginStyle <> MsoArrowheadStyle.msoArrowheadNone Then
                        beginStyle = arrowConfig.BeginStyle = lineArrow.BeginStyle
                        beginSize = arrowConfig.BeginSize = lineArrow.BeginSize
                        ' endID holds the target label for the finding. It is taken from the begin
                        ' configuration when the begin end has an arrowhead, and otherwise from
                        ' the end configuration.
                        endID = arrowConfig.BeginString
                    End If
                    If lineArrow.EndStyle <> MsoArrowheadStyle.msoArrowheadNone Then
                        endStyle = arrowConfig.EndStyle = lineArrow.EndStyle
                        endSize = arrowConfig.EndSize = lineArrow.EndSize
                        If endID = "" Then endID = arrowConfig.EndString
                    End If

                    ' Example: the begin end has no arrowhead and the end style differs. beginID
                    ' is then "", endSpace is "", endID1 is the current end label, and the group
                    ' reads "Arrow: <current end> → <configured end>".
                    If Not (beginStyle AndAlso beginSize AndAlso endStyle AndAlso endSize) Then
                        Dim beginID = If(beginStyle AndAlso beginSize, "", lineArrow.BeginString)
                        ' The comma separator appears only when both ends are reported as
                        ' differing.
                        Dim endSpace As String = If(beginID <> "", ", ", "")
                        Dim endID1 As String = If(endStyle AndAlso endSize, "", String.Concat(endSpace, lineArrow.EndString))

                        With rs
                            Dim finding As New FindingItem With {
                                .GroupName = $"Arrow: {beginID}{endID1} → {endID} ",
                                .Name = $"{beginID}{endID1} - {shp.Name.TruncateMiddle(21, "...", True)}",
                                .Tooltip = "",
                                .Slide = pptSlide,
                                .Shape = shp,
                                .ObjectToChange = shp,
                                .Before = lineArrow,
                                .After = arrowConfig,
                                .FixCommand = New ActionCommand(AddressOf Fix_Arrow),
                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                .CanUndo = True
                            }
                            AddFinding(rs, finding)
                        End With
                    End If
                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Applies arrowConfig (the After value) when not yet fixed, or restores the original
        ''' Before value when undoing. Exceptions are swallowed without logging, and Fixed stays
        ''' unchanged in that case.
        ''' </summary>
        Private Sub Fix_Arrow(actionCmd As ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                'Check Shape and Slide still exists?
                If Not CheckShapeSlideExists(finding) Then Return

                ' TryCast gives Nothing when the stored value is not an ArrowType. The property
                ' reads below then throw and the catch swallows the error.
                Dim arrowConfig As ArrowType = TryCast(If(finding.Fixed, finding.Before, finding.After), ArrowType)

                ' An end whose arrowhead is currently none is left untouched, both when applying
                ' and when undoing.
                If finding.Shape.Line.BeginArrowheadStyle <> MsoArrowheadStyle.msoArrowheadNone Then
                    finding.Shape.Line.BeginArrowheadStyle = arrowConfig.BeginStyle
                    finding.Shape.Line.BeginArrowheadLength = arrowConfig.BeginLength
                    finding.Shape.Line.BeginArrowheadWidth = arrowConfig.BeginWidth
                End If
                If finding.Shape.Line.EndArrowheadStyle <> MsoArrowheadStyle.msoArrowheadNone Then
                    finding.Shape.Line.EndArrowheadStyle = arrowConfig.EndStyle
                    finding.Shape.Line.EndArrowheadLength = arrowConfig.EndLength
                    finding.Shape.Line.EndArrowheadWidth = arrowConfig.EndWidth
                End If

                finding.Fixed = Not finding.Fixed
            Catch ex As Exception

            End Try
        End Sub
#End Region
#Region "Corner radius"
        ''' <summary>
        ''' Reads the configured corner value and passes it, together with CommonBL.IsMetric, to
        ''' CheckShapeCorner for each top-level shape and for the direct items of each group.
        ''' </summary>
        Private Sub Find_ShapeCornerRadius(rs As RuleSlides)
            Try
                Dim watch = Stopwatch.StartNew
                Dim corner As Single = Me.FindConfigItemByKey(Id_ShapeCorners).Value
                Dim allow As Boolean = Me.FindConfigItemByKey(Id_ShapeCorners).Value

                rs.SlideCollection.Slides.All(Function(slideItem As SlideWithMetadata) As Boolean
                                                  For Each shp As Shape In slideItem.Slide.Shapes
                                                      CheckShapeCorner(rs, shp, slideItem.Slide, corner, CommonBL.IsMetric)
                                                      'Try check shape in group
                                                      If ShapeAlternativeExtensions.Type(shp) = 6 Then
                                                          If Not ShapeExtensions.IsLine(shp) Then
                                                              Dim groupShapes As GroupShapes = ShapeExtensions.GroupItems(shp)
                                                              For Each sh As Shape In groupShapes
                                                                  CheckShapeCorner(rs, sh, slideItem.Slide, corner, CommonBL.IsMetric)
                                                              Next
                                                          End If
                                                      End If
                                                  Next
                                                  Return rs.Continue
                                              End Function)

                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, watch.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub
#End Region
#Region "Border"
        ''' <summary>
        ''' Finds shape borders that differ from Id_BorderWeight and Id_BorderDash. The dash name
        ''' goes through ShapeDash.ToId here, not the LineDash.ToId used for lines.
        ''' </summary>
        Private Sub Find_ShapeBorder(rs As RuleSlides)
            Try
                Dim watch = Stopwatch.StartNew
                Dim borderWeight As Single = Me.FindConfigItemByKey(Id_BorderWeight).Value
                Dim borderDash As Integer = ShapeDash.ToId(Me.FindConfigItemByKey(Id_BorderDash).Value)
                rs.SlideCollection.Slides.All(Function(slideItem As SlideWithMetadata) As Boolean
                                                  For Each shp As Shape In slideItem.Slide.Shapes
                                                      CheckShapeBorder(rs, shp, slideItem.Slide, borderWeight, borderDash)
                                                      'Try check shape in group
                                                      If ShapeAlternativeExtensions.Type(shp) = 6 Then
                                                          If Not ShapeExtensions.IsLine(shp) Then
                                                              Dim groupShapes As GroupShapes = ShapeExtensions.GroupItems(shp)
                                                              For Each sh As Shape In groupShapes
                                                                  CheckShapeBorder(rs, sh, slideItem.Slide, borderWeight, borderDash)
                                                              Next
                                                          End If
                                                      End If
                                                  Next
                                                  Return rs.Continue
                                              End Function)

                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, watch.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Checks only shapes that contain a table, whether they sit at top level or directly
        ''' inside a group, against the configured table border weight and dash.
        ''' </summary>
        Private Sub Find_TableBorder(rs As RuleSlides)
            Try
                Dim watch = Stopwatch.StartNew
                Dim weight As Single = Me.FindConfigItemByKey(Id_TableBorderWeight).Value
                Dim dash As Integer = ShapeDash.ToId(Me.FindConfigItemByKey(Id_TableBorderDash).Value)
                rs.SlideCollection.Slides.All(Function(slideItem As SlideWithMetadata) As Boolean
                                                  For Each shp As Shape In slideItem.Slide.Shapes
                                                      If shp.HasTable Then CheckTableBorder(rs, shp, slideItem.Slide, weight, dash)
                                                      'Try check shape in group
                                                      If ShapeAlternativeExtensions.Type(shp) = 6 Then
                                                          If Not ShapeExtensions.IsLine(shp) Then
                                                              Dim groupShapes As GroupShapes = ShapeExtensions.GroupItems(shp)
                                                              For Each sh As Shape In groupShapes
                                                                  If sh.HasTable Then CheckTableBorder(rs, sh, slideItem.Slide, weight, dash)
                                                              Next
                                                          End If
                                                      End If
                                                  Next
                                                  Return rs.Continue
                                              End Function)

                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, watch.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub
#End Region
#Region "Bullet Size"

        ''' <summary>
        ''' Checks bullet sizes in top-level shapes that have text; items inside groups are not
        ''' visited. The configured limits are percentages divided by 100, so a configured 80
        ''' becomes 0.8.
        ''' </summary>
        Private Sub Find_ShapeBulletSize(rs As RuleSlides)
            Try
                Dim watch = Stopwatch.StartNew
                Dim minSize As Single = Me.FindConfigItemByKey(Id_MinBulletSize).Value / 100
                Dim maxSize As Single = Me.FindConfigItemByKey(Id_MaxBulletSize).Value / 100
                rs.SlideCollection.Slides.All(Function(slideItem As SlideWithMetadata) As Boolean
                                                  For Each shp As Shape In slideItem.Slide.Shapes
                                                      ' Both the text-frame test and the HasText test must
                                                      ' pass before CheckShapeBulletSize is called, so
                                                      ' shapes with no text frame or empty text are
                                                      ' skipped.
                                                      If shp.HasTextFrame AndAlso shp.TextFrame.HasText Then CheckShapeBulletSize(rs, shp, slideItem.Slide, minSize, maxSize)
                                                  Next
                                                  Return rs.Continue
                                              End Function)
                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, watch.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub
#End Region


    End Class
End Namespace
