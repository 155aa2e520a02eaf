' Copies animation effects, position and line formatting from a source PowerPoint shape onto a
' destination shape through NetOffice interop, as one part of the shared Painter class. The shared
' fields carry the paint settings: SourceSelection supplies the slide whose main sequence is read
' and written, AttributesToApply gates each formatting group and AlignmentToApply picks the anchor
' edge for position. PaintAnimations walks the slide's main sequence and clears or locates the
' destination's effects through DeleteAnimations and GetLastDestShapeAnimation. For each effect it
' adds, it hands the details to PaintEffectBehaviours. Most failures are swallowed or sent to
' CaptureException so one unsupported property does not stop the rest, and most methods add their
' elapsed time to PerfMonitor. Option Compare Text makes string comparisons here case-insensitive.
Option Compare Text

Imports QuaveVan.Feedback
Imports QuaveVan.ShapeExtensions
Imports QuaveVan.TextExtensions

Imports NetOffice
Imports PPex = NetOffice.PowerPointApi.Shape
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Namespace Features
Partial Public Class Painter

    ''' <summary>
    ''' Its Slide is the timeline used both to read the source shape's effects and to delete and add
    ''' the destination's, so animation painting works within that one slide's main sequence.
    ''' </summary>
    Protected Friend Shared SourceSelection As SelectionExtensions.CurrentSelection

#Region "Properties to Paste"
    ''' <summary>
    ''' Flag set tested with HasFlag in PaintPosition and PaintLine; each PasteItem flag enables one
    ''' attribute group, and groups whose flag is clear are left untouched on the destination.
    ''' </summary>
    Protected Friend Shared AttributesToApply As PaintFormat.PasteItem
    ''' <summary>
    ''' PaintPosition reads it as two independent choices: the first of Left, Center, Right that is
    ''' set for the horizontal axis, and the first of Top, Middle, Bottom for the vertical axis.
    ''' </summary>
    Protected Friend Shared AlignmentToApply As PaintFormat.Alignment
    ''' <summary>
    ''' Whether PaintAnimations replaces the destination's own effects (True) or adds to them.
    ''' </summary>
    Protected Friend Shared AnimationReplaceToApply As Boolean
#End Region


    ''' <summary>
    ''' Paint animations from a source shape to a destination shape.
    ''' </summary>
    ''' <param name="replaceAnimations">If True this method first deletes any existing destination shape animation. If false old animations are preserved.</param>
    Private Shared Sub PaintAnimations(sourceShp As PPex, destShp As PPex, Optional replaceAnimations As Boolean = True)
        ' The outer Try catches everything, so the elapsed time is still added to PerfMonitor at
        ' the end even when painting fails part way.
        Dim t = Stopwatch.StartNew
        Try

            If replaceAnimations Then
                ' Clearing happens before the sequence is walked, so with replacement the
                ' destination keeps none of its old effects and every copied effect is appended
                ' after the current last effect.
                DeleteAnimations(SourceSelection.Slide, destShp)
            End If

            'Get destination shape position in animation list for each animation in sourceShp
            'Order the list of animations
            For Each ae As NetOffice.PowerPointApi.Effect In CType(SourceSelection.Slide, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence
                ' Effects are matched by shape Id, so only the source shape's effects are copied,
                ' in the order they appear in the main sequence.
                If ae.Shape.Id = sourceShp.Id Then

                    ' Per-effect Try: a failure on one effect is logged with the " Effect" suffix
                    ' and the loop moves on to the next source effect.
                    Try
                        With CType(SourceSelection.Slide, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence
                            Dim aePos As Integer
                            Dim lastAnimation As Integer

                            'Find target shape's animations sequence position
                            If Not replaceAnimations Then
                                ' Example: with 10 effects in the sequence and the destination's
                                ' last one at index 4, aePos is 5, so the copy lands right after
                                ' the destination's own effects; with none, the function returns 0
                                ' and the copy goes to Count + 1, here 11.
                                lastAnimation = GetLastDestShapeAnimation(SourceSelection.Slide, destShp)
                                aePos = If(lastAnimation = 0, .Count + 1, lastAnimation + 1)
                            Else
                                ' Replacing means the destination's effects were already deleted,
                                ' so the copy is simply appended at the end.
                                aePos = .Count + 1
                            End If

                            ' AddEffect below creates the destination effect with the source's
                            ' effect type, build-by-level setting and trigger type at position
                            ' aePos, and its return value replaces the instance created here.
                            Dim newEffect As New NetOffice.PowerPointApi.Effect

                            'Add effect with each animation information to be painted

                            newEffect = .AddEffect(destShp, ae.EffectType, ae.EffectInformation.BuildByLevelEffect, ae.Timing.TriggerType, aePos)


                            ' Only the exit state is carried over here, set after the effect is
                            ' created; a source Exit of 0 leaves the new effect as AddEffect made
                            ' it.
                            If ae.Exit <> 0 Then newEffect.Exit = MsoTriState.msoTrue


                            ' Paragraph targeting is copied only when the source effect is bound
                            ' to a paragraph (above 0) and the destination has text. Each branch
                            ' assigns the source paragraph number unchanged, and any failure is
                            ' ignored.
                            Try
                                If ae.Paragraph > 0 AndAlso destShp.HasTextFrame AndAlso destShp.TextFrame.HasText Then
                                    If ae.Paragraph > destShp.TextFrame.TextRange.Paragraphs.Count Then
                                        newEffect.Paragraph = ae.Paragraph
                                    ElseIf destShp.TextFrame.TextRange.Paragraphs.Count = ae.Paragraph Then
                                        newEffect.Paragraph = ae.Paragraph
                                    Else
                                        newEffect.Paragraph = ae.Paragraph
                                        'TRIED TO PASTE ON PARTIAL PARAGRAPH!
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                            Try

                                ' Behaviors are copied before parameters and timing; an exception
                                ' from PaintEffectBehaviours ends its behavior loop and is
                                ' discarded here.
                                PaintEffectBehaviours(ae, newEffect)

                            Catch ex As Exception
                            End Try


                            'Paint New Effect Parameters from source effect to new effect
                            With newEffect.EffectParameters
                                ' Each parameter sits in its own Try so a property the effect
                                ' rejects does not prevent the remaining parameters from being
                                ' copied.
                                Try
                                    .Relative = ae.EffectParameters.Relative
                                Catch ex As Exception
                                End Try
                                Try
                                    .Size = ae.EffectParameters.Size
                                Catch ex As Exception
                                End Try
                                Try
                                    .Amount = ae.EffectParameters.Amount
                                Catch ex As Exception
                                End Try
                                Try
                                    .Direction = ae.EffectParameters.Direction
                                Catch ex As Exception
                                End Try
                                Try
                                    .FontName = ae.EffectParameters.FontName
                                Catch ex As Exception
                                End Try
                            End With

                            'Paint New Effect Timing Attributes from source effect to new effect
                            With newEffect.Timing

                                ' The timing properties below share this Try, so the first one
                                ' that throws skips every later one and is logged with the " A2"
                                ' suffix; only bookmark, trigger shape and bounce have their own
                                ' guards.
                                Try

                                    Try
                                        ' A trigger bookmark is copied only when the source is
                                        ' triggered by a media bookmark.
                                        If ae.Timing.TriggerType = MsoAnimTriggerType.msoAnimTriggerOnMediaBookmark Then .TriggerBookmark = ae.Timing.TriggerBookmark
                                    Catch ex As Exception

                                    End Try
                                    .TriggerDelayTime = ae.Timing.TriggerDelayTime
                                    Try
                                        If ae.Timing.TriggerShape IsNot Nothing Then .TriggerShape = ae.Timing.TriggerShape
                                    Catch ex As Exception

                                    End Try
                                    .TriggerType = ae.Timing.TriggerType
                                    .Duration = ae.Timing.Duration
                                    .Speed = ae.Timing.Speed
                                    ' Bounce settings get their own Try and " Bounce" log tag so a
                                    ' failure there still lets the smooth, accelerate, repeat and
                                    ' restart values be copied.
                                    Try
                                        .BounceEnd = ae.Timing.BounceEnd
                                        .BounceEndIntensity = ae.Timing.BounceEndIntensity
                                    Catch ex As Exception
                                        CaptureException(MethodBase.GetCurrentMethod.Name & " Bounce", ex)
                                    End Try
                                    .SmoothEnd = ae.Timing.SmoothEnd
                                    .SmoothStart = ae.Timing.SmoothStart
                                    .Accelerate = ae.Timing.Accelerate
                                    .Decelerate = ae.Timing.Decelerate
                                    .AutoReverse = ae.Timing.AutoReverse
                                    .RepeatCount = ae.Timing.RepeatCount
                                    .RepeatDuration = ae.Timing.RepeatDuration
                                    .Restart = ae.Timing.Restart
                                    .RewindAtEnd = ae.Timing.RewindAtEnd
                                Catch ex As Exception
                                    CaptureException(MethodBase.GetCurrentMethod.Name & " A2", ex)
                                End Try

                            End With
                        End With
                    Catch ex As Exception
                        CaptureException(MethodBase.GetCurrentMethod.Name & " Effect", ex)
                    End Try

                End If

            Next


        Catch ex As Exception
            CaptureException(MethodBase.GetCurrentMethod.Name, ex)
        End Try
        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, t.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Copies each animation behavior of sourceEffect onto targetEffect, pairing them by position:
    ''' source behavior i is written into target behavior i, so the target is expected to hold
    ''' behaviors at the same indexes.
    ''' </summary>
    Private Shared Sub PaintEffectBehaviours(sourceEffect As Effect, targetEffect As Effect)
        Dim t = Stopwatch.StartNew
        ' The count comes from the source only; the target's behaviors are indexed with the same
        ' i.
        Dim count = sourceEffect.Behaviors.Count
        Dim srcBeh As AnimationBehavior
        Dim trgBeh As AnimationBehavior
        For i = 1 To count


            srcBeh = sourceEffect.Behaviors(i)
            trgBeh = targetEffect.Behaviors(i)

            ' These two assignments have no Try, and the method has no outer one, so an exception
            ' here ends the loop and skips the PerfMonitor call; PaintAnimations discards it.
            trgBeh.Additive = srcBeh.Additive
            trgBeh.Type = srcBeh.Type


            'Paint New Behavior Timing Attributes from source effect to new effect
            With trgBeh.Timing
                ' Timing is copied in small guarded groups so a property the behavior rejects
                ' skips only its own group.
                Try
                    .Accelerate = srcBeh.Timing.Accelerate
                    .AutoReverse = srcBeh.Timing.AutoReverse
                Catch ex As Exception
                End Try
                Try
                    .BounceEnd = srcBeh.Timing.BounceEnd
                    .BounceEndIntensity = srcBeh.Timing.BounceEndIntensity
                Catch ex As Exception
                End Try
                Try
                    .Decelerate = srcBeh.Timing.Decelerate
                Catch ex As Exception
                End Try
                Try
                    .Duration = srcBeh.Timing.Duration
                    .RepeatCount = srcBeh.Timing.RepeatCount
                    .RepeatDuration = srcBeh.Timing.RepeatDuration
                    .Restart = srcBeh.Timing.Restart
                    .RewindAtEnd = srcBeh.Timing.RewindAtEnd
                Catch ex As Exception
                End Try
                Try
                    .SmoothEnd = srcBeh.Timing.SmoothEnd
                    .SmoothStart = srcBeh.Timing.SmoothStart
                Catch ex As Exception
                End Try
                Try
                    ' A negative source speed is not copied, only printed to debug output, so the
                    ' target behavior keeps its own speed.
                    If srcBeh.Timing.Speed < 0 Then
                        Debug.Print(srcBeh.Timing.Speed)
                    Else
                        .Speed = srcBeh.Timing.Speed
                    End If
                Catch ex As Exception
                End Try
                Try
                    If .TriggerType = MsoAnimTriggerType.msoAnimTriggerOnMediaBookmark Then .TriggerBookmark = srcBeh.Timing.TriggerBookmark
                Catch ex As Exception
                End Try
                ' The delay is taken from the parent effect's timing, while the trigger shape
                ' comes from the behavior's own timing.
                Try
                    .TriggerDelayTime = sourceEffect.Timing.TriggerDelayTime
                    If srcBeh.Timing.TriggerShape IsNot Nothing Then .TriggerShape = srcBeh.Timing.TriggerShape
                Catch ex As Exception
                End Try


            End With

            ' Dispatches on the source behavior type to copy the matching type-specific
            ' sub-object; an unexpected failure in any branch is discarded and the loop continues
            ' with the next behavior.
            Try
                Select Case srcBeh.Type
                    Case MsoAnimType.msoAnimTypeCommand
                        Try
                            trgBeh.CommandEffect.Type = srcBeh.CommandEffect.Type
                        Catch ex As Exception
                        End Try
                        Try
                            trgBeh.CommandEffect.bookmark = srcBeh.CommandEffect.bookmark
                        Catch ex As Exception
                        End Try
                        Try
                            trgBeh.CommandEffect.Command = srcBeh.CommandEffect.Command
                        Catch ex As Exception
                        End Try
                    Case MsoAnimType.msoAnimTypeFilter
                        Try
                            trgBeh.FilterEffect.Type = srcBeh.FilterEffect.Type
                        Catch ex As Exception
                        End Try
                        Try
                            trgBeh.FilterEffect.Reveal = srcBeh.FilterEffect.Reveal
                        Catch ex As Exception
                        End Try
                        Try
                            trgBeh.FilterEffect.Subtype = srcBeh.FilterEffect.Subtype
                        Catch ex As Exception
                        End Try
                    Case MsoAnimType.msoAnimTypeMotion
                        ' When the source motion has a path string, only the path is copied;
                        ' otherwise the From, To and By coordinates are copied instead. This
                        ' branch has no inner Try, so a failure skips the remaining coordinates.
                        If srcBeh.MotionEffect.Path <> "" Then
                            trgBeh.MotionEffect.Path = srcBeh.MotionEffect.Path
                        Else
                            trgBeh.MotionEffect.FromX = srcBeh.MotionEffect.FromX
                            trgBeh.MotionEffect.FromY = srcBeh.MotionEffect.FromY
                            trgBeh.MotionEffect.ToX = srcBeh.MotionEffect.ToX
                            trgBeh.MotionEffect.ToY = srcBeh.MotionEffect.ToY
                            trgBeh.MotionEffect.ByX = srcBeh.MotionEffect.ByX
                            trgBeh.MotionEffect.ByY = srcBeh.MotionEffect.ByY
                        End If
                    Case MsoAnimType.msoAnimTypeProperty
                        Try
                            trgBeh.PropertyEffect.Property = srcBeh.PropertyEffect.Property
                            trgBeh.PropertyEffect.From = srcBeh.PropertyEffect.From
                            trgBeh.PropertyEffect.To = srcBeh.PropertyEffect.To
                            With trgBeh.PropertyEffect.Points
                                ' Each source point is added at index j of the target's Points
                                ' collection, then its formula, time and value are copied; Smooth
                                ' is set once after all points are added.
                                For j = 1 To srcBeh.PropertyEffect.Points.Count
                                    With .Add(j)
                                        .Formula = srcBeh.PropertyEffect.Points(j).Formula
                                        .Time = srcBeh.PropertyEffect.Points(j).Time
                                        .Value = srcBeh.PropertyEffect.Points(j).Value
                                    End With
                                Next
                                .Smooth = srcBeh.PropertyEffect.Points.Smooth
                            End With
                        Catch ex As Exception
                        End Try
                    Case MsoAnimType.msoAnimTypeRotation
                        Try
                            trgBeh.RotationEffect.From = srcBeh.RotationEffect.From
                            trgBeh.RotationEffect.To = srcBeh.RotationEffect.To
                        Catch ex As Exception
                        End Try
                        Try
                            trgBeh.RotationEffect.By = srcBeh.RotationEffect.By
                        Catch ex As Exception
                        End Try
                    Case MsoAnimType.msoAnimTypeScale
                        Try
                            trgBeh.ScaleEffect.FromX = srcBeh.ScaleEffect.FromX
                            trgBeh.ScaleEffect.FromY = srcBeh.ScaleEffect.FromY
                            trgBeh.ScaleEffect.ToX = srcBeh.ScaleEffect.ToX
                            trgBeh.ScaleEffect.ToY = srcBeh.ScaleEffect.ToY
                        Catch ex As Exception
                        End Try
                        Try
                            trgBeh.ScaleEffect.ByX = srcBeh.ScaleEffect.ByX
                            trgBeh.ScaleEffect.ByY = srcBeh.ScaleEffect.ByY
                        Catch ex As Exception
                        End Try
                    Case MsoAnimType.msoAnimTypeSet
                        Try
                            trgBeh.SetEffect.Property = srcBeh.SetEffect.Property
                            trgBeh.SetEffect.To = srcBeh.SetEffect.To
                        Catch ex As Exception
                        End Try
                    ' Mixed behaviors have no single sub-object to copy, so nothing beyond
                    ' Additive, Type and timing is painted.
                    Case MsoAnimType.msoAnimTypeMixed
                End Select


            Catch ex As Exception

            End Try


        Next


        ' Reached only when every behavior completed its Additive and Type assignments without an
        ' exception.
        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, t.ElapsedMilliseconds)
    End Sub
    ''' <summary>
    ''' Get last position in main sequence animations of a shape. Returns 0 if no animations for targetShape.
    ''' </summary>
    Private Shared Function GetLastDestShapeAnimation(sld As Slide, shp As PPex) As Integer
        ' The whole sequence is scanned and the result is overwritten on each match, so it ends as
        ' the highest index among shp's effects; for effects at 2 and 5 it returns 5. With no
        ' match the function returns its default 0.
        Dim t = Stopwatch.StartNew

        For Each ae As NetOffice.PowerPointApi.Effect In CType(sld, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence
            If ae.Shape.Id = shp.Id Then
                GetLastDestShapeAnimation = ae.Index
            End If
        Next

        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, t.ElapsedMilliseconds)

    End Function
    ''' <summary>
    ''' Scans the main sequence from the end and returns True at the first effect whose shape Id
    ''' matches shp, False if none does.
    ''' </summary>
    Private Shared Function HasAnimations(sld As Slide, shp As PPex) As Boolean
        Dim t = Stopwatch.StartNew
        Dim n = CType(sld, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence.Count
        For i = n To 1 Step -1
            If CType(sld, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence(i).Shape.Id = shp.Id Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Deletes all animations applied to a shape in a selected slide.
    ''' </summary>
    ''' <param name="sld">Specifies the slide where to remove animations</param>
    ''' <param name="shp">Specifies the destination shape of which remove animations.</param>
    Private Shared Sub DeleteAnimations(sld As Slide, shp As PPex)
        ' Deletes every main-sequence effect on shp; the shape is matched by Id, as in the other
        ' animation helpers.
        Dim t = Stopwatch.StartNew
        ' Iterates backwards so each deletion only shifts effects already visited; with matches at
        ' 3 and 4, deleting 4 then 3 works, whereas a forward loop would skip the effect that
        ' moves into slot 3.
        For i = CType(sld, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence.Count To 1 Step -1
            If CType(sld, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence(i).Shape.Id = shp.Id Then
                CType(sld, NetOffice.PowerPointApi._Slide).TimeLine.MainSequence(i).Delete()
            End If
        Next
        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, t.ElapsedMilliseconds)

    End Sub

    ''' <summary>
    ''' Moves the destination so its rotated bounding box lines up with the source's box on the
    ''' chosen edge or centre, per axis, when that axis's PasteItem flag is set.
    ''' </summary>
    Private Shared Sub PaintPosition(sourceShape As PPex, destShp As PPex)
        Dim t = Stopwatch.StartNew
        Try


            Dim al = AlignmentToApply
            Dim x, y As Single

            ' Both boxes come from RotatedCoords, so alignment uses the boxes it returns rather
            ' than the raw Left, Top, Width and Height.
            Dim sourceCoords As RectangleSingle = RotatedCoords(sourceShape)
            Dim dstCoords = RotatedCoords(destShp)


            ' Example for Center: source box Left 100 Width 200 and destination box Width 50 give
            ' x = 100 + 100 - 25 = 175. If none of Left, Center or Right is set, x keeps its
            ' default 0.
            If AttributesToApply.HasFlag(PaintFormat.PasteItem.PositionHorizontal) Then
                If al.HasFlag(PaintFormat.Alignment.Left) Then
                    x = sourceCoords.Left
                ElseIf al.HasFlag(PaintFormat.Alignment.Center) Then
                    x = sourceCoords.Left + sourceCoords.Width / 2 - dstCoords.Width / 2
                ElseIf al.HasFlag(PaintFormat.Alignment.Right) Then
                    x = sourceCoords.Left + sourceCoords.Width - dstCoords.Width
                End If

                ' The box position is converted back to the shape's Left by subtracting the
                ' destination's deltaX from RotatedCoords.
                destShp.Left = x - dstCoords.deltaX
            End If

            ' Example for Bottom: source box Top 50 Height 100 and destination box Height 40 give
            ' y = 50 + 100 - 40 = 110. With no vertical flag set, y stays 0.
            If AttributesToApply.HasFlag(PaintFormat.PasteItem.PositionVertical) Then
                If al.HasFlag(PaintFormat.Alignment.Top) Then
                    y = sourceCoords.Top
                ElseIf al.HasFlag(PaintFormat.Alignment.Middle) Then
                    y = sourceCoords.Top + sourceCoords.Height / 2 - dstCoords.Height / 2
                ElseIf al.HasFlag(PaintFormat.Alignment.Bottom) Then
                    y = sourceCoords.Top + sourceCoords.Height - dstCoords.Height
                End If

                destShp.Top = y - dstCoords.deltaY
            End If



        Catch ex As Exception

            ' Errors from either axis are logged and the remaining axis is skipped.
            CaptureException(MethodBase.GetCurrentMethod.Name, ex)

        End Try
        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, t.ElapsedMilliseconds)
    End Sub


    ''' <summary>
    ''' Copies line formatting; visibility is always copied, and the other attributes only for flags
    ''' set in AttributesToApply.
    ''' </summary>
    Private Shared Sub PaintLine(sourceShape As PPex, destShp As PPex)
        Dim t = Stopwatch.StartNew

        ' Size and position are saved before changing visibility and written back afterwards if
        ' the change altered any of them, so toggling the outline leaves the shape's geometry as
        ' it was.
        If destShp.Line.Visible <> sourceShape.Line.Visible Then
            Dim h As Single = destShp.Height
            Dim w As Single = destShp.Width
            Dim tp As Single = destShp.Top
            Dim l As Single = destShp.Left
            destShp.Line.Visible = sourceShape.Line.Visible
            If h <> destShp.Height Then destShp.Height = h
            If w <> destShp.Width Then destShp.Width = w
            If tp <> destShp.Top Then destShp.Top = tp
            If l <> destShp.Left Then destShp.Left = l
        End If
        ' All further attributes are painted only when the destination line is visible after the
        ' step above.
        If destShp.Line.Visible Then
            Try

                ' Line style is gated by the LineWidth flag and skipped when the source reports a
                ' mixed style or the styles already match.
                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineWidth) Then
                    Try
                        If sourceShape.Line.Style <> MsoLineStyle.msoLineStyleMixed AndAlso destShp.Line.Style <> sourceShape.Line.Style Then
                            destShp.Line.Style = sourceShape.Line.Style
                        End If
                    Catch ex As Exception
                        CaptureException(MethodBase.GetCurrentMethod.Name & " Style", ex)

                    End Try
                End If

                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineDashType) Then
                    If sourceShape.Line.DashStyle <> MsoLineDashStyle.msoLineDashStyleMixed Then destShp.Line.DashStyle = sourceShape.Line.DashStyle
                End If

                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineColor) Then
                    With sourceShape.Line
                        ' Both the back and fore line colors are delegated to PaintColorFormat.
                        PaintColorFormat(.BackColor, destShp.Line.BackColor, True)
                        PaintColorFormat(sourceShape.Line.ForeColor, destShp.Line.ForeColor, True)
                    End With

                End If

                ' Copies formatting through PowerPoint's pick-up and apply, only when both
                ' LineSolidPattern and Style are requested, the source selection is neither a
                ' cursor nor a text selection, and the PickUpStyle command is enabled. It runs
                ' before the transparency, weight and arrow assignments below, so those explicit
                ' values are written after it.
                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineSolidPattern) AndAlso AttributesToApply.HasFlag(PaintFormat.PasteItem.Style) Then
                    Try
                        If Not {SelectionExtensions.SelectionType.Cursor, SelectionExtensions.SelectionType.Text}.Contains(SourceSelection.Type) Then
                            If AddinCore.Appl.CommandBars.GetEnabledMso("PickUpStyle") Then
                                sourceShape.PickUp()
                                destShp.Apply()
                            End If
                        End If
                    Catch ex As Exception
                        'command not supported. Try Catch to prevent interface bug
                    End Try

                End If

                ' Each attribute is written only when it differs, avoiding redundant interop
                ' writes.
                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineTransparency) AndAlso destShp.Line.Transparency <> sourceShape.Line.Transparency Then destShp.Line.Transparency = sourceShape.Line.Transparency

                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineWidth) AndAlso destShp.Line.Weight <> sourceShape.Line.Weight Then destShp.Line.Weight = sourceShape.Line.Weight

                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineBeginArrow) AndAlso destShp.Line.BeginArrowheadStyle <> sourceShape.Line.BeginArrowheadStyle Then destShp.Line.BeginArrowheadStyle = sourceShape.Line.BeginArrowheadStyle
                ' Arrowhead length and width are copied only when the source actually has a begin
                ' arrowhead; otherwise the destination keeps its own.
                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineBeginArrow) AndAlso sourceShape.Line.BeginArrowheadStyle <> MsoArrowheadStyle.msoArrowheadNone Then
                    destShp.Line.BeginArrowheadLength = sourceShape.Line.BeginArrowheadLength
                    destShp.Line.BeginArrowheadWidth = sourceShape.Line.BeginArrowheadWidth
                End If

                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineEndArrow) AndAlso destShp.Line.EndArrowheadStyle <> sourceShape.Line.EndArrowheadStyle Then destShp.Line.EndArrowheadStyle = sourceShape.Line.EndArrowheadStyle
                ' Same rule for the end arrowhead: size is copied only when the source has one.
                If AttributesToApply.HasFlag(PaintFormat.PasteItem.LineEndArrow) AndAlso sourceShape.Line.EndArrowheadStyle <> MsoArrowheadStyle.msoArrowheadNone Then
                    destShp.Line.EndArrowheadLength = sourceShape.Line.EndArrowheadLength
                    destShp.Line.EndArrowheadWidth = sourceShape.Line.EndArrowheadWidth
                End If


            Catch ex As Exception
                ' A failure here skips the remaining line attributes but not the PerfMonitor call
                ' below.
                CaptureException(MethodBase.GetCurrentMethod.Name, ex)
            End Try
        End If
        ' Reached even after errors, since the attribute block catches its own exceptions; only
        ' the visibility step above is unguarded.
        PerfMonitor.AddTime(MethodBase.GetCurrentMethod.Name, t.ElapsedMilliseconds)
    End Sub

End Class
End Namespace
