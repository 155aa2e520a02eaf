' Copies line, fill, color, tab-stop, ruler and paragraph formatting from a source PowerPoint
' object onto a destination object, working through the NetOffice wrappers. PaintFill is the main
' entry for shapes. It reads the shared AttributesToApply flags to decide which groups to copy,
' and calls PaintFillPattern, which in turn calls PaintGradientStopColor for each gradient stop.
' Each method starts a Stopwatch and reports its elapsed time to PerfMonitor under its own method
' name. Exceptions are passed to CaptureException instead of being rethrown, so a property that
' fails to copy does not stop the caller from copying the rest.
Imports System.Drawing
Imports System.Windows.Controls
Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.BL
Imports QuaveVan.Features.PaintFormat
Imports QuaveVan.PPT
Imports OfficeCore = NetOffice.OfficeApi
Imports PPT = NetOffice.PowerPointApi
Imports PPTNS = NetOffice.PowerPointApi.Application

Namespace Features
Partial Public Class Painter

#Region "Line Painters"
    ''' <summary>
    ''' Returns True only when the line pattern was copied. It returns False when the source Pattern
    ''' reads -2 or when reading or writing the pattern throws. The ByRef parameters are never
    ''' reassigned; only properties of the destination object change.
    ''' </summary>
    Private Shared Function PaintLinePattern(ByRef sourceLine As LineFormat, ByRef destinationLine As LineFormat) As Boolean
        Dim sw = Stopwatch.StartNew()
        Try
            ' When the source reports -2, the destination line keeps its current pattern.
            If sourceLine.Pattern = -2 Then
                ' The time is recorded on each return path. An exception falls through to the
                ' final record and the False result at the end.
                PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
                Return False
            Else
                destinationLine.Pattern = sourceLine.Pattern
                PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
                Return True
            End If
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try

        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
        Return False
    End Function
#End Region

    ''' <summary>
    ''' Rebuilds the destination fill by switching on the source fill type and calling the matching
    ''' fill method on the destination. Picture fills and any type not listed here leave the
    ''' destination unchanged. The whole switch sits in one Try, so an unexpected failure ends the
    ''' copy but still records the time.
    ''' </summary>
    Private Shared Sub PaintFillPattern(ByRef sourceFill As FillFormat, ByRef destinationFill As FillFormat)
        Dim sw = Stopwatch.StartNew()
        Try
            'Perform Fill Pasting
            Select Case sourceFill.Type
                Case MsoFillType.msoFillSolid
                    destinationFill.Solid()

                Case MsoFillType.msoFillPatterned
                    destinationFill.Patterned(sourceFill.Pattern)

                Case MsoFillType.msoFillGradient
                    ' This branch covers multi-color gradients and sources whose style or color
                    ' type reads -2. It lays down a one-color gradient as a base and then copies
                    ' every gradient stop. All other gradients go to the type-specific calls in
                    ' the Else branch.
                    If sourceFill.GradientStyle = -2 OrElse sourceFill.GradientColorType = MsoGradientColorType.msoGradientMultiColor OrElse sourceFill.GradientColorType = -2 Then
                        If sourceFill.GradientStyle = -2 Then
                            ' With no usable source style, the base is a vertical gradient with
                            ' variant 1 and degree 0.
                            destinationFill.OneColorGradient(MsoGradientStyle.msoGradientVertical, 1, 0)
                        Else
                            ' If reading or applying the source degree fails, the call is retried
                            ' with degree 0 so that the base gradient still gets created.
                            Try
                                destinationFill.OneColorGradient(sourceFill.GradientStyle, sourceFill.GradientVariant, sourceFill.GradientDegree)
                            Catch ex As Exception
                                destinationFill.OneColorGradient(sourceFill.GradientStyle, sourceFill.GradientVariant, 0)
                            End Try
                        End If
                        ' Gradient stops are 1-based. For example, with three source stops and two
                        ' destination stops, i=1 and i=2 are updated in place and i=3 is inserted.
                        For i As Integer = 1 To sourceFill.GradientStops.Count
                            Try
                                If destinationFill.GradientStops.Count < i Then
                                    ' Insert receives only the RGB value, the position and the
                                    ' transparency. The next line then repaints the color at index
                                    ' i so that the theme color, brightness and tint match as
                                    ' well.
                                    destinationFill.GradientStops.Insert(sourceFill.GradientStops(i).Color.RGB, sourceFill.GradientStops(i).Position,
                                                                         (CObj(sourceFill.GradientStops(i).Transparency)))
                                    PaintGradientStopColor(sourceFill.GradientStops(i).Color, destinationFill.GradientStops(i).Color)
                                Else
                                    PaintGradientStopColor(sourceFill.GradientStops(i).Color, destinationFill.GradientStops(i).Color)
                                    destinationFill.GradientStops(i).Position = sourceFill.GradientStops(i).Position
                                    destinationFill.GradientStops(i).Transparency = sourceFill.GradientStops(i).Transparency
                                End If
                            Catch ex As Exception
                                ' A failing stop is logged with a " Gradient" suffix, and the loop
                                ' moves on to the next stop.
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Gradient", ex)
                            End Try
                        Next
                        Try
                            ' The angle is copied for every variant except 4.
                            If sourceFill.GradientVariant <> 4 Then destinationFill.GradientAngle = sourceFill.GradientAngle
                        Catch ex As Exception
                            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " GradientAngle", ex)
                        End Try
                    Else

                        ' For the mixed color type, -1, 0 and multi-color, this switch leaves the
                        ' destination unchanged.
                        Select Case sourceFill.GradientColorType

                            Case MsoGradientColorType.msoGradientColorMixed

                            Case -1

                            Case 0

                            Case MsoGradientColorType.msoGradientMultiColor

                            Case MsoGradientColorType.msoGradientOneColor
                                ' A one-color gradient carries the source style, variant and
                                ' degree across.
                                destinationFill.OneColorGradient(sourceFill.GradientStyle, sourceFill.GradientVariant, sourceFill.GradientDegree)

                            Case MsoGradientColorType.msoGradientTwoColors
                                ' No colors are passed here. A two-color gradient takes them from
                                ' the fill's fore and back colors, which PaintFill copies under
                                ' the FillColor flag.
                                destinationFill.TwoColorGradient(sourceFill.GradientStyle, sourceFill.GradientVariant)

                            Case MsoGradientColorType.msoGradientPresetColors
                                ' The preset is applied only when the style and preset type are
                                ' not -2 and the variant is not 0.
                                If sourceFill.GradientStyle <> -2 AndAlso sourceFill.GradientVariant <> 0 And sourceFill.PresetGradientType <> -2 Then
                                    destinationFill.PresetGradient(sourceFill.GradientStyle, sourceFill.GradientVariant, sourceFill.PresetGradientType)
                                End If
                        End Select
                    End If

                Case MsoFillType.msoFillTextured
                    ' A preset texture is applied by its identifier. Otherwise only the texture's
                    ' alignment, scale, offsets and tiling are copied onto whatever texture the
                    ' destination already has.
                    If sourceFill.PresetTexture <> -2 Then
                        destinationFill.PresetTextured(sourceFill.PresetTexture)
                    Else
                        destinationFill.TextureAlignment = sourceFill.TextureAlignment
                        destinationFill.TextureHorizontalScale = sourceFill.TextureHorizontalScale
                        destinationFill.TextureOffsetX = sourceFill.TextureOffsetX
                        destinationFill.TextureOffsetY = sourceFill.TextureOffsetY
                        destinationFill.TextureTile = sourceFill.TextureTile
                        destinationFill.TextureVerticalScale = sourceFill.TextureVerticalScale
                    End If

                Case MsoFillType.msoFillBackground
                    ' Background makes the destination fill use the slide background.
                    destinationFill.Background()

                Case MsoFillType.msoFillPicture
                    'Dont do anything
            End Select
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

#Region "Color Painters"
    ''' <summary>
    ''' Copies one PowerPoint ColorFormat. A scheme-type source copies the theme color, and any
    ''' other type copies the RGB value. Brightness and TintAndShade are copied after that. Nothing
    ''' is written when the source ObjectThemeColor reads -2. Each property has its own Try, so one
    ''' failure does not block the others, and each value is compared first so that it is written
    ''' only when it differs. The checkColorScheme argument is accepted but not read.
    ''' </summary>
    Protected Friend Shared Sub PaintColorFormat(ByRef sourceColor As NetOffice.PowerPointApi.ColorFormat, ByRef destinationColor As NetOffice.PowerPointApi.ColorFormat, Optional checkColorScheme As Boolean = True)
        Dim sw = Stopwatch.StartNew()
        Try
            If sourceColor.ObjectThemeColor <> -2 Then
                Select Case sourceColor.Type
                    Case MsoColorType.msoColorTypeScheme
                        Try
                            If destinationColor.ObjectThemeColor <> sourceColor.ObjectThemeColor Then
                                destinationColor.ObjectThemeColor = sourceColor.ObjectThemeColor
                            End If
                        Catch ex As Exception
                            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " ObjectThemeColor", ex)
                        End Try
                    Case Else
                        Try
                            ' Failures while copying the RGB value are swallowed without logging,
                            ' unlike the other properties.
                            If destinationColor.RGB <> sourceColor.RGB Then
                                destinationColor.RGB = sourceColor.RGB
                            End If
                        Catch ex As Exception
                        End Try
                End Select
                Try
                    If destinationColor.Brightness <> sourceColor.Brightness Then
                        destinationColor.Brightness = sourceColor.Brightness
                    End If
                Catch ex As Exception
                    CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Brightness", ex)
                End Try
                Try
                    If destinationColor.TintAndShade <> sourceColor.TintAndShade Then
                        destinationColor.TintAndShade = sourceColor.TintAndShade
                    End If
                Catch ex As Exception
                    CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " TintAndShade", ex)
                End Try
            End If
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Gradient-stop variant of the color copy. It works on Office core ColorFormat objects and has
    ''' no -2 guard. Brightness and TintAndShade are written every time, without a comparison.
    ''' Everything is inside a single Try, so a failure on the theme color or RGB skips brightness
    ''' and tint.
    ''' </summary>
    Private Shared Sub PaintGradientStopColor(ByRef sourceColor As OfficeCore.ColorFormat, ByRef destinationColor As OfficeCore.ColorFormat)
        Dim sw = Stopwatch.StartNew()
        Try
            Select Case sourceColor.Type
                Case MsoColorType.msoColorTypeScheme
                    If destinationColor.ObjectThemeColor <> sourceColor.ObjectThemeColor Then
                        destinationColor.ObjectThemeColor = sourceColor.ObjectThemeColor
                    End If
                Case Else
                    If destinationColor.RGB <> sourceColor.RGB Then
                        destinationColor.RGB = sourceColor.RGB
                    End If
            End Select

            destinationColor.Brightness = sourceColor.Brightness
            destinationColor.TintAndShade = sourceColor.TintAndShade

        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub
#End Region

    ''' <summary>
    ''' Applies up to three independent groups, each gated by its own flag in AttributesToApply:
    ''' fore and back colors, fill type or pattern, and transparency. The groups run in that order
    ''' and none depends on another having run. The checkColorScheme argument is not read.
    ''' </summary>
    Private Shared Sub PaintFill(ByRef sourceShp As Shape, ByRef destShp As Shape, checkColorScheme As Boolean)
        Dim sw = Stopwatch.StartNew()
        Try
            If AttributesToApply.HasFlag(PasteItem.FillColor) Then    '"Fill Color"

                Dim innerSw = Stopwatch.StartNew()
                Dim innerSw2 = Stopwatch.StartNew()
                Dim sourceBrightness As Single = sourceShp.Fill.ForeColor.Brightness
                Dim sourceTintAndShade As Single = sourceShp.Fill.ForeColor.TintAndShade

                Dim swtime = Stopwatch.StartNew()

                Try
                    Try
                        ' The same steps as PaintColorFormat, written inline against the fill's
                        ' ForeColor. The source theme color decides whether anything is copied,
                        ' and the type chooses between theme color and RGB.
                        If sourceShp.Fill.ForeColor.ObjectThemeColor <> -2 Then
                            Select Case sourceShp.Fill.ForeColor.Type
                                Case MsoColorType.msoColorTypeScheme
                                    Try
                                        If destShp.Fill.ForeColor.ObjectThemeColor <> sourceShp.Fill.ForeColor.ObjectThemeColor Then
                                            destShp.Fill.ForeColor.ObjectThemeColor = sourceShp.Fill.ForeColor.ObjectThemeColor
                                        End If
                                    Catch ex As Exception
                                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " ObjectThemeColor", ex)
                                    End Try

                                Case Else
                                    Try
                                        ' As in PaintColorFormat, RGB failures are ignored
                                        ' silently.
                                        If destShp.Fill.ForeColor.RGB <> sourceShp.Fill.ForeColor.RGB Then
                                            destShp.Fill.ForeColor.RGB = sourceShp.Fill.ForeColor.RGB
                                        End If
                                    Catch ex As Exception
                                    End Try
                            End Select
                            Try
                                If destShp.Fill.ForeColor.Brightness <> sourceShp.Fill.ForeColor.Brightness Then
                                    destShp.Fill.ForeColor.Brightness = sourceShp.Fill.ForeColor.Brightness
                                End If
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Brightness", ex)
                            End Try

                            Try
                                If destShp.Fill.ForeColor.TintAndShade <> sourceShp.Fill.ForeColor.TintAndShade Then
                                    destShp.Fill.ForeColor.TintAndShade = sourceShp.Fill.ForeColor.TintAndShade
                                End If
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " TintAndShade", ex)
                            End Try
                        End If
                    Catch ex As Exception
                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                    End Try
                Catch ex As Exception
                End Try
                ' The fore-color copy is timed under its own label so that it can be told apart
                ' from the whole method.
                PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name & "- Fill Color ForeColor CopyColorFormat", swtime.ElapsedMilliseconds)

                Dim innerSw3 = Stopwatch.StartNew()
                sourceBrightness = sourceShp.Fill.BackColor.Brightness
                sourceTintAndShade = sourceShp.Fill.ForeColor.TintAndShade
                Try
                    Try
                        ' The BackColor is handled with the same sequence: the -2 guard, theme
                        ' color or RGB by type, then brightness and tint, each compared before it
                        ' is written.
                        If sourceShp.Fill.BackColor.ObjectThemeColor <> -2 Then
                            Select Case sourceShp.Fill.BackColor.Type
                                Case MsoColorType.msoColorTypeScheme
                                    Try
                                        If destShp.Fill.BackColor.ObjectThemeColor <> sourceShp.Fill.BackColor.ObjectThemeColor Then
                                            destShp.Fill.BackColor.ObjectThemeColor = sourceShp.Fill.BackColor.ObjectThemeColor
                                        End If
                                    Catch ex As Exception
                                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " ObjectThemeColor", ex)
                                    End Try

                                Case Else
                                    Try
                                        If destShp.Fill.BackColor.RGB <> sourceShp.Fill.BackColor.RGB Then
                                            destShp.Fill.BackColor.RGB = sourceShp.Fill.BackColor.RGB
                                        End If
                                    Catch ex As Exception
                                    End Try
                            End Select
                            Try
                                If destShp.Fill.BackColor.Brightness <> sourceShp.Fill.BackColor.Brightness Then
                                    destShp.Fill.BackColor.Brightness = sourceShp.Fill.BackColor.Brightness
                                End If
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Brightness", ex)
                            End Try

                            Try
                                If destShp.Fill.BackColor.TintAndShade <> sourceShp.Fill.BackColor.TintAndShade Then
                                    destShp.Fill.BackColor.TintAndShade = sourceShp.Fill.BackColor.TintAndShade
                                End If
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " TintAndShade", ex)
                            End Try
                        End If
                    Catch ex As Exception
                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                    End Try
                Catch ex As Exception
                End Try
            End If

            If AttributesToApply.HasFlag(PasteItem.FillSolidPattern) Then   '"Fill Solid Pattern"
                Dim innerSw As Stopwatch = Stopwatch.StartNew
                Try
                    ' RotateWithObject is copied only when the source fill is a texture or a
                    ' picture, and this happens before the fill itself is rebuilt.
                    Select Case sourceShp.Fill.Type
                        Case MsoFillType.msoFillTextured, MsoFillType.msoFillPicture
                            If destShp.Fill.RotateWithObject <> sourceShp.Fill.RotateWithObject Then
                                destShp.Fill.RotateWithObject = sourceShp.Fill.RotateWithObject
                            End If
                    End Select
                Catch ex As Exception
                    CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " RotateWithObject", ex)
                End Try

                ' Rebuilds the fill type, pattern, gradient or texture on the destination.
                PaintFillPattern(sourceShp.Fill, destShp.Fill)
                PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name & " - Fill Solid Pattern", innerSw.ElapsedMilliseconds)
            End If

            If AttributesToApply.HasFlag(PasteItem.FillTransparency) Then   ' Fill Transparency
                Dim innerSw As Stopwatch = Stopwatch.StartNew
                Try
                    ' Transparency is copied as a single value and written only when it differs
                    ' from the destination.
                    If destShp.Fill.Transparency <> sourceShp.Fill.Transparency Then
                        destShp.Fill.Transparency = sourceShp.Fill.Transparency
                    End If
                Catch ex As Exception
                    CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Transparency", ex)
                End Try
                PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name & " - Fill Transparency", innerSw.ElapsedMilliseconds)
            End If

            If AttributesToApply.HasFlag(PasteItem.AdjustmentsShapeStyles) Then
            End If

        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Makes the destination tab stops match the source. First it trims or extends the destination
    ''' so the counts agree. Then it copies the default spacing. Finally it aligns type and position
    ''' at each index both lists shared.
    ''' </summary>
    Private Shared Sub PaintTabStops2(ByVal sourceTabStops As OfficeCore.TabStops2, ByVal destTabStops As OfficeCore.TabStops2)
        Dim sw = Stopwatch.StartNew()

        Try

            ' The limit is taken before any stops are added or cleared, so the last loop touches
            ' only the indices both lists had at the start. Stops added below already carry the
            ' source type and position.
            Dim tabLimit As Integer = Math.Min(sourceTabStops.Count, destTabStops.Count)

            If sourceTabStops.Count < destTabStops.Count Then
                ' Extra destination stops are cleared from the highest index downward, so lower
                ' indices do not shift while the loop runs. For example, with source 2 and
                ' destination 4, stop 4 is cleared, then stop 3, and then stops 1 and 2 are
                ' aligned.
                For i As Integer = destTabStops.Count To sourceTabStops.Count + 1 Step -1
                    destTabStops(i).Clear()
                Next
            ElseIf sourceTabStops.Count > destTabStops.Count Then
                ' Missing stops are added with the source type and position. For example, with
                ' source 4 and destination 1, stops 2 to 4 are added and only stop 1 is aligned
                ' afterwards. A failed Add is logged and the loop continues.
                For i As Integer = destTabStops.Count + 1 To sourceTabStops.Count
                    Try
                        destTabStops.Add(sourceTabStops(i).Type, sourceTabStops(i).Position)
                    Catch ex As Exception
                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
                    End Try
                Next
            End If

            If destTabStops.DefaultSpacing <> sourceTabStops.DefaultSpacing Then
                destTabStops.DefaultSpacing = sourceTabStops.DefaultSpacing
            End If

            For i As Integer = 1 To tabLimit
                Try
                    ' Type and position are compared and written separately, so a failure on one
                    ' stop is logged and the remaining stops are still processed.
                    If sourceTabStops(i).Type <> destTabStops(i).Type Then
                        destTabStops(i).Type = sourceTabStops(i).Type
                    End If
                    If sourceTabStops(i).Position <> destTabStops(i).Position Then
                        destTabStops(i).Position = sourceTabStops(i).Position
                    End If
                Catch ex As Exception
                    CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Tabstops", ex)
                End Try
            Next
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub


    ''' <summary>
    ''' Copies ruler settings in one of two ways, depending on CommonBL.IsVersion2007. When it is
    ''' set, only the indent margins of each level are copied. Otherwise the ruler's tab stops are
    ''' reconciled the same way PaintTabStops2 does it.
    ''' </summary>
    Private Shared Sub PaintRuler(ByVal sourceRuler As PowerPointApi.Ruler, ByVal destRuler As PowerPointApi.Ruler)
        Dim sw = Stopwatch.StartNew()
        Try
            If CommonBL.IsVersion2007 Then
                ' Every destination level is first reset to 0, so any level the source does not
                ' have ends up with zero first and left margins.
                For lvl = destRuler.Levels.Count To 1 Step -1
                    destRuler.Levels(lvl).FirstMargin = 0
                    destRuler.Levels(lvl).LeftMargin = 0
                Next

                ' Margins are copied level by level starting at 1. Errors are ignored silently, so
                ' a level that does not exist on the destination is skipped.
                For i As Integer = 1 To sourceRuler.Levels.Count

                    Try
                        destRuler.Levels(i).FirstMargin = sourceRuler.Levels(i).FirstMargin
                        destRuler.Levels(i).LeftMargin = sourceRuler.Levels(i).LeftMargin
                    Catch ex As Exception
                    End Try
                Next

            Else

                ' The limit is captured before trimming or adding, so only indices present in both
                ' rulers at the start are aligned in the last loop.
                Dim tabLimit As Integer = Math.Min(sourceRuler.TabStops.Count, destRuler.TabStops.Count)

                If sourceRuler.TabStops.Count < destRuler.TabStops.Count Then
                    ' Clearing starts at the highest index so that removing a stop does not change
                    ' the indices still to be cleared.
                    For i As Integer = destRuler.TabStops.Count To sourceRuler.TabStops.Count + 1 Step -1
                        destRuler.TabStops(i).Clear()
                    Next
                ElseIf sourceRuler.TabStops.Count > destRuler.TabStops.Count Then
                    ' Each added stop takes its type and position from the source. A failed Add is
                    ' logged with a " Tabstops" suffix and the loop continues.
                    For i As Integer = destRuler.TabStops.Count + 1 To sourceRuler.TabStops.Count
                        Try
                            destRuler.TabStops.Add(sourceRuler.TabStops(i).Type, sourceRuler.TabStops(i).Position)
                        Catch ex As Exception
                            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Tabstops", ex)
                        End Try
                    Next
                End If

                ' The default spacing is copied whether or not any tab stops changed.
                If destRuler.TabStops.DefaultSpacing <> sourceRuler.TabStops.DefaultSpacing Then
                    destRuler.TabStops.DefaultSpacing = sourceRuler.TabStops.DefaultSpacing
                End If

                ' Only type and position are aligned, and each value is written only when it
                ' differs from the destination.
                For i As Integer = 1 To tabLimit
                    Try
                        If sourceRuler.TabStops.Item(i).Type <> destRuler.TabStops.Item(i).Type Then
                            destRuler.TabStops.Item(i).Type = sourceRuler.TabStops.Item(i).Type
                        End If
                        If sourceRuler.TabStops.Item(i).Position <> destRuler.TabStops.Item(i).Position Then
                            destRuler.TabStops.Item(i).Position = sourceRuler.TabStops.Item(i).Position
                        End If
                    Catch ex As Exception
                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Tabstops", ex)
                    End Try
                Next
            End If
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Copies paragraph formatting from one text range to another. This happens only when the
    ''' TextboxParagraphFormat flag is set, and the work is passed to PaintParagraphFormat.
    ''' </summary>
    Private Shared Sub PaintTextRangeParagraph(ByVal sourceTR As TextRange, ByVal destTR As TextRange)
        Dim sw = Stopwatch.StartNew()

        Try
            If AttributesToApply.HasFlag(PasteItem.TextboxParagraphFormat) Then 'Paragraph Format 
                Try
                    ' A failure inside PaintParagraphFormat is logged under this method's name
                    ' with a suffix, and timing is still recorded afterwards.
                    PaintParagraphFormat(sourceTR.ParagraphFormat, destTR.ParagraphFormat)
                Catch ex As Exception
                    CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " PaintParagraphFormat", ex)
                End Try
            End If


        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

End Class
End Namespace
