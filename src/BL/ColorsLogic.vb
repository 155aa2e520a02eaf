' Applies palette colors from the color taskpane to whatever is selected in PowerPoint: plain
' shapes, table cells, chart elements, selected text and composite shapes recognized by their
' tags. ChangeColor is the entry point and routes each selected shape to a branch. Nearly every
' branch ends in SetColorFormat, which shows or hides the owning fill or line and then calls
' ApplyRGBOrColorIndex. That call writes the RGB and, when it equals the active slide's theme
' color for the palette item, switches the format to the theme color with a brightness; the
' ThemeApplied that comes back lets callers repeat the theme index and brightness on sibling
' formats. CycleAccentColor and UpdateShapeColor instead step shapes through a fixed accent and
' background sequence with no palette involved. Option Compare Text makes every string comparison
' below, including tag values and shape names, case-insensitive.
Option Compare Text

Imports System.Drawing
Imports System.IO

Imports NetOffice
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Imports System.Xml.Serialization
Imports QuaveVan.GUI
Imports QuaveVan.Features.Colors

Namespace BL
''' <summary>
''' Extensions for colors to interop with PowerPoint
''' </summary>
''' <remarks>Contains methods to upgrade palettes, set colors, and other base color functions</remarks>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class ColorsLogic


    ''' <summary>
    ''' Records a theme match: the theme index written to a ColorFormat and the brightness applied
    ''' with it, so callers can copy both onto formats they colored separately. SetColorFormat
    ''' returns Nothing instead when the color was cleared or the RGB did not match a slide theme
    ''' color.
    ''' </summary>
    Protected Friend Class ThemeApplied
        ''' <summary>
        ''' Defaults to msoNotThemeColor, whose value is 0. Callers test "If applied?.ThemeColor",
        ''' and both a Nothing result and this default convert to False, so only a real theme index
        ''' passes that test.
        ''' </summary>
        Protected Friend ThemeColor As MsoThemeColorIndex = MsoThemeColorIndex.msoNotThemeColor
        ''' <summary>
        ''' A brightness of 0 leaves the theme color unmodified.
        ''' </summary>
        Protected Friend Brightness As Single = 0
    End Class

    ''' <summary>
    ''' Colors one chart element's ChartFormat. Fill requests go to the fill's foreground color and
    ''' Outline requests to its line. Font requests change nothing here; ChangeColor colors chart
    ''' text through other methods such as ChangeTextShape. Every error is swallowed, and the
    ''' ThemeApplied from SetColorFormat is discarded, so no brightness is copied afterwards.
    ''' </summary>
    Private Shared Sub Set_ChartFormat(ByRef cf As ChartFormat, info As ChangeColorInfo)
        Try
            Select Case info.Type
                Case ChangeColorInfoType.Fill
                    Dim fill As FillFormat = cf.Fill
                    ' Solid() turns a gradient, pattern or picture fill into a solid one, so the
                    ' ForeColor written next becomes the whole visible fill.
                    If fill.Type <> MsoFillType.msoFillSolid Then 'this should be the case
                        fill.Solid()
                    End If
                    SetColorFormat(fill.ForeColor, info)

                Case ChangeColorInfoType.Outline
                    Try
                        Dim outline = cf.Line
                        ' A negative dash style or weight is taken as a mixed value. In that case
                        ' the line is reset to solid 0.75 pt so the new color has a definite line
                        ' to appear on.
                        If outline.DashStyle < 0 OrElse outline.Weight < 0 Then
                            outline.DashStyle = MsoLineDashStyle.msoLineSolid
                            outline.Weight = 0.75
                        End If
                        SetColorFormat(outline.ForeColor, info)
                    Catch ex As Exception

                    End Try

                ' Font requests change nothing on a ChartFormat.
                Case ChangeColorInfoType.Font
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' PowerPoint ColorFormat version of the core coloring step, used for shape fills and lines,
    ''' table cells and text. A palette item without a color clears: text falls back to the scheme
    ''' foreground, while fills and lines are set to white, hidden and made fully transparent. Any
    ''' other color first makes the owning fill or line visible again and then delegates to
    ''' ApplyRGBOrColorIndex, whose ThemeApplied is returned. The result is Nothing on the clear
    ''' path, when no theme color matched, or after an exception, which is logged rather than
    ''' rethrown.
    ''' </summary>
    Private Shared Function SetColorFormat(ByRef clrFormat As NetOffice.PowerPointApi.ColorFormat, info As ChangeColorInfo) As ColorsLogic.ThemeApplied
        Dim applied As ColorsLogic.ThemeApplied = Nothing

        Try
            ' A color equal to Nothing marks the no-color choice; everything in this branch clears
            ' rather than colors.
            If info.PaletteItem.Color = Nothing Then


                If info.Type = ChangeColorInfoType.Font Then
                    ' Text is not hidden; clearing a font color resets it to the slide scheme's
                    ' foreground color.
                    clrFormat.SchemeColor = PpColorSchemeIndex.ppForeground
                Else
                    ' White is written before hiding, so the stored RGB is a fixed value while the
                    ' element is invisible. At most one of the two casts below yields an object,
                    ' and only that owner is hidden; when the parent is neither a fill nor a line,
                    ' nothing is hidden.
                    clrFormat.RGB = ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(System.Windows.Media.Color.FromRgb(255, 255, 255))
                    Dim fillparent As FillFormat = TryCast(clrFormat.Parent, FillFormat)
                    Dim lineparent As LineFormat = TryCast(clrFormat.Parent, LineFormat)
                    Try
                        If Not fillparent Is Nothing Then
                            fillparent.Visible = MsoTriState.msoFalse
                            ' Transparency 1 is the marker the visible branch looks for: a later
                            ' recolor resets exactly 1 to 0, so a hidden element comes back
                            ' opaque.
                            fillparent.Transparency = 1
                        End If
                    Catch ex As Exception
                        ' Each hide is logged and skipped on its own, so a failure on the fill
                        ' does not stop the line from being hidden.
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                    Try
                        If Not lineparent Is Nothing Then
                            lineparent.Visible = MsoTriState.msoFalse
                            lineparent.Transparency = 1

                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                End If

            Else
                ' Visible path: the owner is shown again before the color is written, then
                ' ApplyRGBOrColorIndex supplies the RGB and any theme match.
                Try

                    Dim fillparent As FillFormat = TryCast(clrFormat.Parent, FillFormat)
                    Dim lineparent As LineFormat = TryCast(clrFormat.Parent, LineFormat)
                    Try
                        If Not fillparent Is Nothing Then

                            fillparent.Visible = MsoTriState.msoTrue
                            ' Only a transparency of exactly 1 is reset. A partial value the user
                            ' chose, such as 0.5, survives the recolor, while an element hidden by
                            ' the clear branch becomes opaque.
                            If fillparent.Transparency = 1 Then
                                fillparent.Transparency = 0
                            End If


                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                    Try
                        If Not lineparent Is Nothing Then
                            ' The line is touched only when it is hidden or fully transparent, so
                            ' a visible line keeps its current visibility and transparency.
                            If lineparent.Visible <> MsoTriState.msoTrue OrElse lineparent.Transparency = 1 Then
                                lineparent.Visible = MsoTriState.msoTrue
                                If lineparent.Transparency = 1 Then
                                    lineparent.Transparency = 0
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                    Try
                        If Not lineparent Is Nothing AndAlso lineparent.Visible <> MsoTriState.msoTrue AndAlso lineparent.Transparency = 1 AndAlso lineparent.Visible = MsoTriState.msoTrue Then
                            lineparent.Transparency = 0
                        End If
                    Catch ex As Exception

                    End Try

                    ' RGBused only receives the written value here; what this method returns is
                    ' the ThemeApplied.
                    Dim RGBused As Long = 0
                    applied = ApplyRGBOrColorIndex(clrFormat, info, RGBused)
                Catch ex As Exception
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                End Try
            End If
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
        End Try
        ' Nothing unless ApplyRGBOrColorIndex matched a theme color.
        Return applied

    End Function

    ''' <summary>
    ''' Office ColorFormat version, reached for Office-side color formats such as the TextFrame2
    ''' font fill of a chart axis title. Clearing works as in the PowerPoint version, except that a
    ''' line is only hidden and its transparency is left alone. For a color, the RGB and any theme
    ''' match are written first and the owner is made visible afterwards. The owning line's
    ''' transparency is not reset, and the theme result is discarded, so callers get nothing back.
    ''' </summary>
    Private Shared Sub SetColorFormat(ByRef clrFormat As NetOffice.OfficeApi.ColorFormat, info As ChangeColorInfo)

        Try
            If info.PaletteItem.Color = Nothing Then


                If info.Type = ChangeColorInfoType.Font Then
                    clrFormat.SchemeColor = PpColorSchemeIndex.ppForeground
                Else
                    clrFormat.RGB = ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(System.Windows.Media.Color.FromRgb(255, 255, 255))

                    Dim fillparent As FillFormat = TryCast(clrFormat.Parent, FillFormat)
                    Dim lineparent As LineFormat = TryCast(clrFormat.Parent, LineFormat)
                    Try
                        If Not fillparent Is Nothing Then
                            fillparent.Visible = MsoTriState.msoFalse
                            fillparent.Transparency = 1
                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                    Try
                        If Not lineparent Is Nothing Then
                            lineparent.Visible = MsoTriState.msoFalse

                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                End If

            Else
                Try
                    Dim RGBused As Long = 0
                    ' Resolves to the Office overload of ApplyRGBOrColorIndex, which returns a
                    ' theme index rather than a ThemeApplied; the value is not kept.
                    ApplyRGBOrColorIndex(clrFormat, info, RGBused)

                    Dim fillparent As FillFormat = TryCast(clrFormat.Parent, FillFormat)
                    Dim lineparent As LineFormat = TryCast(clrFormat.Parent, LineFormat)
                    Try
                        If Not fillparent Is Nothing Then
                            fillparent.Visible = MsoTriState.msoTrue
                            If fillparent.Transparency = 1 Then
                                fillparent.Transparency = 0
                            End If

                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                    Try
                        If Not lineparent Is Nothing Then
                            lineparent.Visible = MsoTriState.msoTrue

                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                    End Try
                Catch ex As Exception
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                End Try
            End If
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
        End Try

    End Sub
    ''' <summary>
    ''' Writes the palette color as a BGR integer, then for theme palette items tries to express it
    ''' as a theme color. The active slide's theme RGB for the palette's theme index and tint is
    ''' compared with the RGB just written. On a match the format's ObjectThemeColor is set, a
    ''' brightness is derived from the untinted theme RGB and the tint, and both are returned. With
    ''' no match, a non-theme item or any exception, the plain RGB stays and Nothing is returned.
    ''' </summary>
    Protected Friend Shared Function ApplyRGBOrColorIndex(ByRef colorformat As PowerPointApi.ColorFormat, info As GUI.ChangeColorInfo, Optional ByRef RGBused As Long = 0) As ThemeApplied

        Try
            colorformat.RGB = ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(info.PaletteItem.Color)
            ' RGBused is read back from the format rather than taken from the conversion, so it
            ' holds whatever value Office stored.
            RGBused = colorformat.RGB
            ' Only palette items of type Theme with a real theme index can switch to a theme
            ' color; all others end with the plain RGB.
            If info.PaletteItem.Type = GUI.PaletteItemType.Theme AndAlso info.PaletteItem.ThemeColorIndex <> MsoThemeColorIndex.msoNotThemeColor Then
                ' Reading the slide index needs a selection with a slide range. If that access
                ' raises, the Catch below leaves the plain RGB in place and the method returns
                ' Nothing.
                Dim slideindex = AddinCore.Appl.ActiveWindow.Selection.SlideRange.SlideIndex


                Dim tint As Object = info.PaletteItem.TintIndex
                ' The test compares colors, not indices: the RGB of the slide's theme color at the
                ' palette's tint must equal the RGB just written. On a match, 12 is added to the
                ' mapped index when the palette index lies strictly between msoNotThemeColor and
                ' msoThemeColorAccent1, the MsoThemeColorIndex values 1 to 4. For example, if
                ' MapSchemeIndex returned 3 for such an index, 15 would be written; accents and
                ' later indices get no offset.
                If ColorHelper.GetSlideThemeRGB(AddinCore.Appl.ActivePresentation.Slides(slideindex), info.PaletteItem.ThemeColorIndex, info.PaletteItem.TintIndex) = colorformat.RGB Then

                    '' Else Brightness matches and color matches
                    colorformat.ObjectThemeColor = ColorHelper.MapSchemeIndex(info.PaletteItem.ThemeColorIndex) + If(info.PaletteItem.ThemeColorIndex > MsoThemeColorIndex.msoNotThemeColor AndAlso info.PaletteItem.ThemeColorIndex < MsoThemeColorIndex.msoThemeColorAccent1, 12, 0)
                    ' Brightness is computed from the theme color at tint 0 together with the
                    ' palette's tint index, not read from the palette item, so it follows this
                    ' slide's theme.
                    Dim newBrightness = ColorHelper.NewBrightness(ColorHelper.GetSlideThemeRGB(AddinCore.Appl.ActivePresentation.Slides(slideindex), info.PaletteItem.ThemeColorIndex, 0), tint)
                    Dim brightness = newBrightness
                    brightness = info.PaletteItem.Brightness
                    ' A failing brightness write is ignored, but the returned ThemeApplied still
                    ' carries the computed value, so callers that copy it try the same brightness
                    ' again.
                    Try
                        colorformat.Brightness = newBrightness
                    Catch ex As Exception
                    End Try

                    ' ThemeColor is read back from the format after writing, so it holds the index
                    ' Office actually stored.
                    Return New ThemeApplied With {.ThemeColor = colorformat.ObjectThemeColor, .Brightness = newBrightness}
                End If
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Writes the palette color straight into a chart font's Color as a BGR integer, with no theme
    ''' matching. RGBused is set before the write, so it holds the intended value even when the
    ''' write fails; the result is always msoNotThemeColor.
    ''' </summary>
    Protected Friend Shared Function Set_ChartFont_Color(ByRef font As NetOffice.PowerPointApi.ChartFont, info As ChangeColorInfo, Optional ByRef RGBused As Long = 0) As MsoThemeColorIndex
        Try
            RGBused = ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(info.PaletteItem.Color)
            font.Color = RGBused
        Catch ex As Exception

        End Try
        Return MsoThemeColorIndex.msoNotThemeColor
    End Function
    ''' <summary>
    ''' Font requests color each data label of the series in turn, from index 1, and only when the
    ''' series shows labels. Fill and Outline requests color the series itself through
    ''' Set_ChartFormat. Errors are swallowed, so one failing label silently ends the loop.
    ''' </summary>
    Protected Friend Shared Sub Set_SeriesLabel(ByRef series As PowerPointApi.Series, info As ChangeColorInfo)
        Try
            If info.Type = ChangeColorInfoType.Font Then
                If series.HasDataLabels Then
                    For ii = 1 To series.DataLabels().Count

                        Dim label = CType(series.DataLabels(ii), DataLabel)
                        If label IsNot Nothing Then
                            With label.Font
                                ' Passing the property .Color to the ByRef parameter makes Visual
                                ' Basic copy the assigned value back into label.Font.Color when
                                ' Set_Color returns.
                                Set_Color(.Color, info)
                            End With

                        End If
                    Next
                End If
            Else
                ' Set_ChartFormat picks the fill or the line from info.Type.
                Set_ChartFormat(series.Format, info)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the converted palette color into clr. Callers pass a color property such as
    ''' LegendKey.Interior.Color; because the parameter is ByRef, Visual Basic assigns the new value
    ''' back to that property after the call, which is how the chart changes. Always returns
    ''' msoNotThemeColor.
    ''' </summary>
    Protected Friend Shared Function Set_Color(ByRef clr As Object, info As ChangeColorInfo, Optional ByRef RGBused As Long = 0) As MsoThemeColorIndex
        Try
            RGBused = ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(info.PaletteItem.Color)
            clr = RGBused
        Catch ex As Exception

        End Try
        Return MsoThemeColorIndex.msoNotThemeColor
    End Function
    ''' <summary>
    ''' Overload for Office ColorFormat. It also skips theme index -2, and it uses the palette
    ''' tint index as the tint argument. Returns the applied theme index, or
    ''' msoNotThemeColor when the RGB stays plain.
    ''' </summary>
    Protected Friend Shared Function ApplyRGBOrColorIndex(ByRef colorformat As NetOffice.OfficeApi.ColorFormat, info As GUI.ChangeColorInfo, Optional ByRef RGBused As Long = 0) As MsoThemeColorIndex

        Try
            ' Unlike the PowerPoint overload, RGBused is the converted palette value itself, set
            ' before writing, not the value read back.
            RGBused = ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(info.PaletteItem.Color)
            colorformat.RGB = RGBused
            If info.PaletteItem.Type = GUI.PaletteItemType.Theme AndAlso info.PaletteItem.ThemeColorIndex <> MsoThemeColorIndex.msoNotThemeColor AndAlso info.PaletteItem.ThemeColorIndex <> -2 Then
                Dim slideindex = AddinCore.Appl.ActiveWindow.Selection.SlideRange.SlideIndex

                If ColorHelper.GetSlideThemeRGB(AddinCore.Appl.ActivePresentation.Slides(slideindex), info.PaletteItem.ThemeColorIndex, info.PaletteItem.TintIndex) = colorformat.RGB Then
                    ' No offset is added to the mapped index here. The brightness comes from the
                    ' palette item's stored Brightness rather than being derived from the slide
                    ' theme.
                    colorformat.ObjectThemeColor = ColorHelper.MapSchemeIndex(info.PaletteItem.ThemeColorIndex)
                    colorformat.Brightness = info.PaletteItem.Brightness
                    Return colorformat.ObjectThemeColor
                End If
            End If
        Catch ex As Exception

        End Try
        Return MsoThemeColorIndex.msoNotThemeColor
    End Function

    ''' <summary>
    ''' Each call advances every selected shape one step in a fixed style cycle, chosen by what the
    ''' shape is. Shapes reporting a mixed AutoShapeType that are not tagged PP_HARVEYBALL cycle
    ''' their line style. Shapes tagged PP_HARVEYBALL cycle the line color of their oval or arc. All
    ''' other shapes cycle their fill, and their line too when FillAndOutlineTogether is set.
    ''' Position and size are recorded per shape and put back if an edit changed them, and the
    ''' action is always logged.
    ''' </summary>
    Friend Shared Sub CycleAccentColor()
        '&n http://msdn.microsoft.com/en-us/library/aa432579(office.12).aspx
        '&p Edits the color of selected shapes
        '&c Colors
        '&h Color_Cyle_Accents.htm


        Try

            ' Nothing happens unless CheckWindowIsOpen succeeds; the Finally still logs the
            ' action.
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Exit Sub

            Dim selectedshapesloc As ShapeExtensions.RectangleSingle = Nothing

            Dim sel = AddinCore.Appl.ActiveWindow.Selection
            ' With no shapes selected, the jump goes to the label at the end of the Try, skipping
            ' the loop while the Finally still runs.
            If sel.ShapeCount = 0 Then GoTo ContinueNoSelection


            For i = 1 To AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Count
                Dim item = AddinCore.Appl.ActiveWindow.Selection.ShapeRange(i)
                Try

                    ' Taken before any edit; the Finally of this shape's Try compares against it.
                    selectedshapesloc = ShapeExtensions.Location(item)

                    If item.AutoShapeType = MsoAutoShapeType.msoShapeMixed AndAlso item.Tags("PP_HARVEYBALL") <> "1" Then


                        ' Line cycle, one step per call. Solid Text1 0.75 pt becomes dashed;
                        ' dashed Text1 0.75 pt turns Accent6; dashed Accent6 0.75 pt becomes solid
                        ' Text1 2.25 pt; solid Text1 2.25 pt drops back to 0.75 pt, the start of
                        ' the cycle. A line of any other color, style or weight matches no branch
                        ' and is not changed.
                        If item.Line.DashStyle = MsoLineDashStyle.msoLineSolid AndAlso item.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorText1 AndAlso item.Line.Weight = 0.75 Then
                            item.Line.DashStyle = MsoLineDashStyle.msoLineDash
                        ElseIf item.Line.DashStyle = MsoLineDashStyle.msoLineDash AndAlso item.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorText1 AndAlso item.Line.Weight = 0.75 Then
                            item.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent6
                        ElseIf item.Line.DashStyle = MsoLineDashStyle.msoLineDash AndAlso item.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent6 AndAlso item.Line.Weight = 0.75 Then
                            item.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorText1
                            item.Line.Weight = 2.25
                            item.Line.DashStyle = MsoLineDashStyle.msoLineSolid
                        ElseIf item.Line.DashStyle = MsoLineDashStyle.msoLineSolid AndAlso item.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorText1 AndAlso item.Line.Weight = 2.25 Then
                            item.Line.DashStyle = MsoLineDashStyle.msoLineSolid
                            item.Line.Weight = 0.75
                        End If



                    Else
                        ' The current fill brightness is kept so that a newly assigned theme color
                        ' keeps the same lightness or darkness.
                        Dim brightness = item.Fill.ForeColor.Brightness

                        If item.Tags("PP_HARVEYBALL") = "1" Then
                            ' A two-item group of one oval and one arc, in either order: the arc
                            ' has its fill and line cycled together. The oval's line then copies
                            ' the arc's line theme color and brightness so both parts stay
                            ' matched.
                            If item.Type = MsoShapeType.msoGroup AndAlso item.GroupItems.Count = 2 Then
                                If item.GroupItems.Item(1).AutoShapeType = MsoAutoShapeType.msoShapeOval AndAlso item.GroupItems.Item(2).AutoShapeType = MsoAutoShapeType.msoShapeArc Then
                                    UpdateShapeColor(item.GroupItems.Item(2), True, True, False)
                                    item.GroupItems.Item(1).Line.ForeColor.ObjectThemeColor = item.GroupItems.Item(2).Line.ForeColor.ObjectThemeColor
                                    item.GroupItems.Item(1).Line.ForeColor.Brightness = item.GroupItems.Item(2).Line.ForeColor.Brightness
                                ElseIf item.GroupItems.Item(2).AutoShapeType = MsoAutoShapeType.msoShapeOval AndAlso item.GroupItems.Item(1).AutoShapeType = MsoAutoShapeType.msoShapeArc Then
                                    UpdateShapeColor(item.GroupItems.Item(1), True, True, False)
                                    item.GroupItems.Item(2).Line.ForeColor.ObjectThemeColor = item.GroupItems.Item(1).Line.ForeColor.ObjectThemeColor
                                    item.GroupItems.Item(2).Line.ForeColor.Brightness = item.GroupItems.Item(1).Line.ForeColor.Brightness

                                End If
                            ElseIf item.Type = MsoShapeType.msoAutoShape And item.AutoShapeType = MsoAutoShapeType.msoShapeOval Then
                                ' A lone oval: when its fill is hidden or fully transparent, only
                                ' the line is shown and cycled. When fill and line share the same
                                ' RGB, both are cycled together; otherwise only the line moves.
                                If item.Fill.Visible = MsoTriState.msoFalse OrElse item.Fill.Transparency = 1 Then
                                    item.Line.Visible = MsoTriState.msoTrue
                                    UpdateShapeColor(item, False, True, False)
                                ElseIf item.Fill.ForeColor.RGB = item.Line.ForeColor.RGB Then
                                    UpdateShapeColor(item, True, True, False)
                                Else
                                    UpdateShapeColor(item, False, True, False)
                                End If


                            End If
                        Else
                            ' A hidden or fully transparent fill restarts the cycle at Accent1
                            ' with the saved brightness. With FillAndOutlineTogether set, the line
                            ' follows unless it was explicitly hidden.
                            If item.Fill.Visible = MsoTriState.msoFalse OrElse item.Fill.Transparency = 1 Then
                                item.Fill.Visible = MsoTriState.msoTrue
                                item.Fill.Transparency = 0
                                item.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                                item.Fill.ForeColor.Brightness = brightness

                                If My.Settings.FillAndOutlineTogether Then
                                    If item.Line.Visible <> MsoTriState.msoFalse Then
                                        item.Line.Visible = MsoTriState.msoTrue
                                        item.Line.Transparency = 0
                                        item.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                                        item.Line.ForeColor.Brightness = brightness
                                    End If
                                End If
                            Else
                                ' A visible fill moves one step through UpdateShapeColor. Hiding
                                ' after Background2 is allowed only for shapes whose name starts
                                ' with HanddrawnCircle, or when FillAndOutlineTogether is on;
                                ' other shapes wrap back to Accent1.
                                item.Fill.Visible = MsoTriState.msoTrue
                                Dim allowInvisibleOnSingleUpdate = item.Name.ToLower.StartsWith("HanddrawnCircle".ToLower) OrElse My.Settings.FillAndOutlineTogether
                                UpdateShapeColor(item, True, My.Settings.FillAndOutlineTogether, allowInvisibleOnSingleUpdate)

                            End If
                        End If
                    End If
                Catch ex As Exception

                Finally
                    ' Runs even after a failed edit: the shape's location after the edits is
                    ' compared with the one taken before, and the original is restored when they
                    ' differ.
                    Dim selectedshapesloc2 = ShapeExtensions.Location(item)
                    If selectedshapesloc IsNot Nothing AndAlso selectedshapesloc.Top <> selectedshapesloc2.Top OrElse selectedshapesloc.Left <> selectedshapesloc2.Left OrElse selectedshapesloc.Height <> selectedshapesloc2.Height OrElse selectedshapesloc.Width <> selectedshapesloc2.Width Then
                        ShapeExtensions.SetLocation(item, selectedshapesloc)
                    End If
                End Try


            Next


ContinueNoSelection:
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
        Finally
            ' Logged on every call, including no window, no selection and errors.
            CommonBL.SaveLog("Cycle Accent Colors", LogType.Action, "", False)
        End Try
    End Sub
    ''' <summary>
    ''' Advances a shape one step through the theme cycle Accent1, Accent2 and so on to Accent6,
    ''' then Background1, Background2, then either hidden (when allowInvisible) or Accent1 again. A
    ''' hidden or fully transparent fill, or any color outside the cycle, restarts at Accent1.
    ''' Brightness is kept at each step. When both flags are set the line copies the fill's
    ''' resulting state; when only updateLine is set the line runs the same cycle on its own color.
    ''' </summary>
    Friend Shared Sub UpdateShapeColor(shape As PowerPointApi.Shape, updateFill As Boolean, updateLine As Boolean, allowInvisible As Boolean)
        ' Fill brightness is read up front and reused for every fill step; the line-only branch
        ' rereads its own brightness.
        Dim brightness = shape.Fill.ForeColor.Brightness
        If updateFill Then
            If shape.Fill.Visible = MsoTriState.msoFalse OrElse shape.Fill.Transparency = 1 Then
                shape.Fill.Visible = MsoTriState.msoTrue
                shape.Fill.Transparency = 0
                shape.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                shape.Fill.ForeColor.Brightness = brightness
            Else
                Select Case shape.Fill.ForeColor.ObjectThemeColor
                    Case MsoThemeColorIndex.msoThemeColorAccent1, MsoThemeColorIndex.msoThemeColorAccent2, MsoThemeColorIndex.msoThemeColorAccent3, MsoThemeColorIndex.msoThemeColorAccent4, MsoThemeColorIndex.msoThemeColorAccent5
                        ' Accent1 to Accent6 are consecutive enum values, 5 to 10, so adding 1
                        ' moves to the next accent: Accent3 (7) becomes Accent4 (8).
                        shape.Fill.ForeColor.ObjectThemeColor += 1
                        shape.Fill.ForeColor.Brightness = brightness

                    Case MsoThemeColorIndex.msoThemeColorAccent6
                        shape.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
                        shape.Fill.ForeColor.Brightness = brightness
                    Case MsoThemeColorIndex.msoThemeColorBackground1
                        shape.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground2
                        shape.Fill.ForeColor.Brightness = brightness
                    Case MsoThemeColorIndex.msoThemeColorBackground2
                        ' Hiding leaves the theme color at Background2, so the next call finds the
                        ' fill hidden and restarts at Accent1.
                        If allowInvisible Then
                            shape.Fill.Visible = MsoTriState.msoFalse
                        Else
                            shape.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                            shape.Fill.ForeColor.Brightness = brightness
                        End If
                    Case Else
                        shape.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                        shape.Fill.ForeColor.Brightness = brightness
                End Select
            End If
        End If

        If updateLine Then
            If updateFill Then
                ' The line mirrors the fill completely, so a fill hidden at the end of the cycle
                ' hides the line too.
                shape.Line.Visible = shape.Fill.Visible
                shape.Line.Transparency = shape.Fill.Transparency
                shape.Line.ForeColor.ObjectThemeColor = shape.Fill.ForeColor.ObjectThemeColor
                shape.Line.ForeColor.Brightness = shape.Fill.ForeColor.Brightness
            Else
                brightness = shape.Line.ForeColor.Brightness
                Select Case shape.Line.ForeColor.ObjectThemeColor
                    Case MsoThemeColorIndex.msoThemeColorAccent1, MsoThemeColorIndex.msoThemeColorAccent2, MsoThemeColorIndex.msoThemeColorAccent3, MsoThemeColorIndex.msoThemeColorAccent4, MsoThemeColorIndex.msoThemeColorAccent5
                        shape.Line.ForeColor.ObjectThemeColor += 1
                        shape.Line.ForeColor.Brightness = brightness

                    Case MsoThemeColorIndex.msoThemeColorAccent6
                        shape.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
                        shape.Line.ForeColor.Brightness = brightness
                    Case MsoThemeColorIndex.msoThemeColorBackground1
                        shape.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground2
                        shape.Line.ForeColor.Brightness = brightness
                    Case MsoThemeColorIndex.msoThemeColorBackground2
                        ' Same hide-or-wrap rule as the fill, applied to the line alone.
                        If allowInvisible Then
                            shape.Line.Visible = MsoTriState.msoFalse
                        Else
                            shape.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                            shape.Line.ForeColor.Brightness = brightness
                        End If
                    Case Else
                        shape.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent1
                        shape.Line.ForeColor.Brightness = brightness
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Applies one palette choice to the current selection. The modifier flag inverts the
    ''' FillAndOutlineTogether setting for this call only. Each selected shape is handled by the
    ''' first matching case: table cells, a chart when it is the only selected shape, shapes
    ''' recognized by tags, then plain fill and outline. Font changes apply to whole shapes unless
    ''' text is being edited; then the selected text is colored after the loop, and an empty text
    ''' selection whose color did not take is stored in coreColorTools. A failure on one shape is
    ''' logged and the loop continues.
    ''' </summary>
    Friend Shared Sub ChangeColor(core As ColorTaskpane.BL.CoreColorTools, info As ChangeColorInfo, modifier As Boolean)
        Dim addinfotext As String = ""
        Try
            ' When CheckWindowIsOpen fails, the jump to Final2 skips all work, but the action is
            ' still logged at the end.
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then GoTo Final2




            Dim FillAndOutlineTogether As Boolean = My.Settings.FillAndOutlineTogether
            ' Example: with the setting on, a modified Fill call colors only the fill; with it
            ' off, a modified Fill call colors both fill and outline.
            If modifier Then 'reverse fill and outline
                FillAndOutlineTogether = Not FillAndOutlineTogether
            End If

            Dim sel = AddinCore.Appl.ActiveWindow.Selection
            ' A selection of nothing or of slides has no shapes to color.
            If sel.Type = PpSelectionType.ppSelectionNone Or sel.Type = PpSelectionType.ppSelectionSlides Then GoTo Final2
            Dim range As PowerPointApi.ShapeRange
            ' When shapes inside a group are selected, only those children are colored, not the
            ' whole group.
            If sel.HasChildShapeRange Then
                range = sel.ChildShapeRange
            Else
                range = sel.ShapeRange
            End If

            For Each shp As Shape In range
                Try
                    Dim celllist As New List(Of TableExtensions.CellPosition)
                    If shp.HasTable Then
                        ' All four borders of each listed cell get both ForeColor and BackColor.
                        ' Only the left ForeColor's ThemeApplied is kept, and its brightness is
                        ' then copied to every border ForeColor.
                        celllist = TableExtensions.GetSelectedCellsAndPosition(shp.Table, True, False)
                        For Each cellPos In celllist
                            With cellPos.Cell
                                ' And binds tighter than Or, so this reads Outline Or
                                ' (FillAndOutlineTogether And Fill).
                                If info.Type = ChangeColorInfoType.Outline Or FillAndOutlineTogether And info.Type = ChangeColorInfoType.Fill Then
                                    Dim applied = SetColorFormat(.Borders(PpBorderType.ppBorderLeft).ForeColor, info)
                                    SetColorFormat(.Borders(PpBorderType.ppBorderLeft).BackColor, info)
                                    SetColorFormat(.Borders(PpBorderType.ppBorderRight).ForeColor, info)
                                    SetColorFormat(.Borders(PpBorderType.ppBorderRight).BackColor, info)
                                    SetColorFormat(.Borders(PpBorderType.ppBorderTop).ForeColor, info)
                                    SetColorFormat(.Borders(PpBorderType.ppBorderTop).BackColor, info)
                                    SetColorFormat(.Borders(PpBorderType.ppBorderBottom).ForeColor, info)
                                    SetColorFormat(.Borders(PpBorderType.ppBorderBottom).BackColor, info)
                                    ' When applied is Nothing, applied?.Brightness is Nothing and
                                    ' the comparison yields Nothing, which If treats as False, so
                                    ' brightness is copied only after a theme match.
                                    If cellPos.Cell.Borders(PpBorderType.ppBorderLeft).ForeColor.Brightness <> applied?.Brightness Then
                                        cellPos.Cell.Borders(PpBorderType.ppBorderLeft).ForeColor.Brightness = applied?.Brightness
                                    End If
                                    If cellPos.Cell.Borders(PpBorderType.ppBorderRight).ForeColor.Brightness <> applied?.Brightness Then
                                        cellPos.Cell.Borders(PpBorderType.ppBorderRight).ForeColor.Brightness = applied?.Brightness
                                    End If
                                    If cellPos.Cell.Borders(PpBorderType.ppBorderTop).ForeColor.Brightness <> applied?.Brightness Then
                                        cellPos.Cell.Borders(PpBorderType.ppBorderTop).ForeColor.Brightness = applied?.Brightness
                                    End If
                                    If cellPos.Cell.Borders(PpBorderType.ppBorderBottom).ForeColor.Brightness <> applied?.Brightness Then
                                        cellPos.Cell.Borders(PpBorderType.ppBorderBottom).ForeColor.Brightness = applied?.Brightness
                                    End If
                                End If
                                If info.Type = ChangeColorInfoType.Fill Then
                                    Dim applied = SetColorFormat(.Shape.Fill.ForeColor, info)
                                    Try
                                        ' Same nullable test; applied is non-Nothing whenever the
                                        ' assignment runs. The BackColor is colored and copied in
                                        ' its own Try, so a failure there leaves the ForeColor
                                        ' result in place.
                                        If cellPos.Cell.Shape.Fill.ForeColor.Brightness <> applied?.Brightness Then
                                            cellPos.Cell.Shape.Fill.ForeColor.Brightness = applied.Brightness
                                        End If
                                    Catch ex As Exception
                                    End Try
                                    Try
                                        SetColorFormat(.Shape.Fill.BackColor, info)
                                        If cellPos.Cell.Shape.Fill.BackColor.Brightness <> applied?.Brightness Then
                                            cellPos.Cell.Shape.Fill.BackColor.Brightness = applied.Brightness
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If

                                ' Whole-cell text is colored only outside text editing; while text
                                ' is being edited, the selection itself is handled after the loop.
                                ' And does not short-circuit, so TextFrame is read even for
                                ' requests other than Font.
                                If info.Type = ChangeColorInfoType.Font And Not .Shape.TextFrame Is Nothing And sel.Type <> PpSelectionType.ppSelectionText Then
                                    Dim fontColor = .Shape.TextFrame.TextRange.Font.Color
                                    SetColorFormat(fontColor, info)
                                End If
                            End With
                        Next
                        ' A table shape is finished here; Exit Try leaves the block without
                        ' running the chart or plain-shape code.
                        Exit Try
                    End If

                    ' Charts get element-level handling only as a single selection; a chart among
                    ' several shapes falls through and is colored as a plain shape.
                    If shp.HasChart AndAlso range.Count = 1 Then
                        addinfotext = " Chart"
                        ' The element type returned here picks the branch, and each branch reads
                        ' the ChartSelection member that matches it, such as Series, Datalabel,
                        ' Axis or Trendlines.
                        Dim chartelem = ChartSelection.GetChartElement(info)

                        Select Case chartelem
                            Case OfficeApi.Enums.XlChartItem.xlDataLabel
                                ' A selected series colors all its data labels, each in its own
                                ' Try; otherwise a single selected label is colored.
                                If ChartSelection.Series IsNot Nothing Then

                                    For ii = 1 To ChartSelection.Series.DataLabels().Count
                                        Try
                                            ChangeTextShape(CType(ChartSelection.Series.DataLabels(ii), DataLabel), info)
                                        Catch ex As Exception

                                        End Try
                                    Next
                                ElseIf ChartSelection.Datalabel IsNot Nothing Then
                                    ChangeTextShape(ChartSelection.Datalabel, info)
                                End If

                            Case OfficeApi.Enums.XlChartItem.xlChartArea
                                Set_ChartFormat(ChartSelection.Chart.PlotArea.Format, info)  '' appears not to be working correctly for all versions when it was 2 white lines in chart area
                            Case OfficeApi.Enums.XlChartItem.xlSeries
                                Set_SeriesLabel(ChartSelection.Series, info)

                            Case OfficeApi.Enums.XlChartItem.xlChartTitle
                                ChangeTextShape(ChartSelection.Chart.ChartTitle, info)
                            Case OfficeApi.Enums.XlChartItem.xlWalls
                                ' Each wall is colored only when ChartSelection holds it.
                                If Not ChartSelection.BackWall Is Nothing Then Set_ChartFormat(ChartSelection.BackWall.Format, info)
                                If Not ChartSelection.SideWall Is Nothing Then Set_ChartFormat(ChartSelection.SideWall.Format, info)
                            ' Element types with an empty case leave the chart unchanged.
                            Case OfficeApi.Enums.XlChartItem.xlCorners

                            Case OfficeApi.Enums.XlChartItem.xlDataTable
                                ChangeTextShape(ChartSelection.Chart.DataTable, info)

                            Case OfficeApi.Enums.XlChartItem.xlTrendline
                                ' Every trendline in ChartSelection.Trendlines is colored, indexed
                                ' from 1.
                                Dim trendlinecount = ChartSelection.Trendlines.Count
                                For iii = 1 To trendlinecount
                                    Set_ChartFormat(ChartSelection.Trendlines(iii).Format, info)
                                Next

                            Case OfficeApi.Enums.XlChartItem.xlErrorBars
                                ChangeTextShape(ChartSelection.ErrorBars, info)


                            Case OfficeApi.Enums.XlChartItem.xlXErrorBars

                            Case OfficeApi.Enums.XlChartItem.xlYErrorBars

                            Case OfficeApi.Enums.XlChartItem.xlLegendEntry

                            Case OfficeApi.Enums.XlChartItem.xlLegendKey
                                ' Legend key: Font colors the legend entry's text, Fill the key's
                                ' interior, anything else the key's border. Both Set_Color calls
                                ' write back through the ByRef property argument.
                                If info.Type = ChangeColorInfoType.Font Then
                                    Set_ChartFont_Color(ChartSelection.LegendEntry.Font, info)
                                ElseIf info.Type = ChangeColorInfoType.Fill Then
                                    Set_Color(ChartSelection.LegendEntry.LegendKey.Interior.Color, info)
                                Else

                                    Set_Color(ChartSelection.LegendEntry.LegendKey.Border.Color, info)
                                End If
                            Case OfficeApi.Enums.XlChartItem.xlShape
                                ' A single data point, addressed by ChartSelection.SeriesIndex and
                                ' SeriesPointIndex, has its format colored.
                                Set_ChartFormat(CType(ChartSelection.Chart.SeriesCollection(ChartSelection.SeriesIndex).Points(ChartSelection.SeriesPointIndex), PowerPointApi.Point).Format, info)
                            Case OfficeApi.Enums.XlChartItem.xlMajorGridlines
                                ChangeTextShape(ChartSelection.Gridline, info)
                            Case OfficeApi.Enums.XlChartItem.xlMinorGridlines
                                ChangeTextShape(ChartSelection.Gridline, info)
                            Case OfficeApi.Enums.XlChartItem.xlAxisTitle
                                ChangeTextShape(ChartSelection.AxisTitle, info)

                            Case OfficeApi.Enums.XlChartItem.xlUpBars
                                Set_ChartFormat(ChartSelection.UpBars.Format, info)
                            Case OfficeApi.Enums.XlChartItem.xlPlotArea

                            Case OfficeApi.Enums.XlChartItem.xlDownBars
                                Set_ChartFormat(ChartSelection.DownBars.Format, info)


                            ' Axis: Font colors the tick labels, Fill goes to
                            ' ChartSelection.Format, and Outline works on the axis border
                            ' directly. Clearing sets the border line style to xlNone. Any other
                            ' color first gives a border at xlNone a line style and a 0.75 weight.
                            Case OfficeApi.Enums.XlChartItem.xlAxis
                                Try
                                    If info.Type = ChangeColorInfoType.Font Then
                                        Set_ChartFont_Color(ChartSelection.TickLabels.Font, info)
                                    ElseIf info.Type = ChangeColorInfoType.Outline Then
                                        Dim chartAxis = ChartSelection.Axis

                                        If info.PaletteItem.Color = Nothing Then 'func color nothing

                                            chartAxis.Border.LineStyle = OfficeApi.Enums.XlConstants.xlNone
                                        ElseIf chartAxis.Border.LineStyle = OfficeApi.Enums.XlConstants.xlNone Then

                                            Try
                                                chartAxis.Border.LineStyle = OfficeApi.Enums.XlBorderWeight.xlHairline
                                                chartAxis.Border.Weight = 0.75
                                            Catch ex As Exception
                                            End Try
                                        End If


                                        ' The color is written only when the border is not xlNone,
                                        ' so a cleared border, or one whose style could not be
                                        ' restored, is never given a color.
                                        If chartAxis.Border.LineStyle <> OfficeApi.Enums.XlConstants.xlNone Then
                                            Try
                                                chartAxis.Border.Color = ColorTaskpane.BL.Toolkit.GetBgrIntegerFromColor(info.PaletteItem.Color)
                                            Catch ex As Exception

                                            End Try

                                        End If
                                    Else
                                        Set_ChartFormat(ChartSelection.Format, info)
                                    End If

                                Catch ex As Exception
                                End Try
                            Case OfficeApi.Enums.XlChartItem.xlSeriesLines

                            Case OfficeApi.Enums.XlChartItem.xlFloor
                                Set_ChartFormat(ChartSelection.Chart.Floor.Format, info)
                            Case OfficeApi.Enums.XlChartItem.xlLegend
                                ChangeTextShape(ChartSelection.Chart.Legend, info)

                            Case OfficeApi.Enums.XlChartItem.xlHiLoLines

                            Case OfficeApi.Enums.XlChartItem.xlDropLines

                            Case OfficeApi.Enums.XlChartItem.xlRadarAxisLabels

                            ' xlNothing means the chart is selected as a whole. Fill colors the
                            ' shape's fill. Outline shows or hides the chart's border line and
                            ' colors the shape's line. Font colors every text part: title, legend,
                            ' all series' data labels, tick labels and axis titles, and the data
                            ' table.
                            Case OfficeApi.Enums.XlChartItem.xlNothing
                                If info.Type = ChangeColorInfoType.Fill Then
                                    SetColorFormat(shp.Fill.ForeColor, info)
                                Else
                                    If info.Type = ChangeColorInfoType.Outline Then
                                        Try
                                            If info.PaletteItem.Color = Nothing Then 'func color nothing

                                                ChartSelection.Chart.Format.Line.Visible = MsoTriState.msoFalse
                                            Else
                                                ChartSelection.Chart.Format.Line.Visible = MsoTriState.msoTrue
                                                ' A negative dash style or weight is treated as
                                                ' mixed and reset to solid 0.75 pt before coloring,
                                                ' as in Set_ChartFormat.
                                                If shp.Line.DashStyle < 0 Or shp.Line.Weight < 0 Then
                                                    shp.Line.DashStyle = MsoLineDashStyle.msoLineSolid
                                                    shp.Line.Weight = 0.75
                                                End If
                                                SetColorFormat(shp.Line.ForeColor, info)

                                            End If
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        If ChartSelection.Chart.HasTitle Then
                                            ChangeTextShape(ChartSelection.Chart.ChartTitle, info)
                                        End If
                                        If ChartSelection.Chart.HasLegend Then
                                            ChangeTextShape(ChartSelection.Chart.Legend, info)
                                        End If
                                        For ii = 1 To ChartSelection.Chart.SeriesCollection.Count
                                            Set_SeriesLabel(TryCast(ChartSelection.Chart.SeriesCollection(ii), PowerPointApi.Series), info)

                                        Next

                                        ' Two axis groups times three axis types make six
                                        ' combinations. Each has its own Try, so a combination the
                                        ' chart lacks is skipped without stopping the others.
                                        For Each axisType As PowerPointApi.Enums.XlAxisGroup In {PowerPointApi.Enums.XlAxisGroup.xlPrimary, PowerPointApi.Enums.XlAxisGroup.xlSecondary}
                                            For Each AxisIndex As PowerPointApi.Enums.XlAxisType In {PowerPointApi.Enums.XlAxisType.xlCategory, PowerPointApi.Enums.XlAxisType.xlValue, PowerPointApi.Enums.XlAxisType.xlSeriesAxis}
                                                Try
                                                    Dim chartAxis = TryCast(ChartSelection.Chart.Axes(AxisIndex, axisType), Axis)
                                                    Set_ChartFont_Color(chartAxis.TickLabels.Font, info)
                                                    If chartAxis.HasTitle Then
                                                        ' TextFrame2 yields an Office ColorFormat, so this
                                                        ' call uses the Office overload of SetColorFormat.
                                                        SetColorFormat(chartAxis.AxisTitle.Format.TextFrame2.TextRange.Font.Fill.ForeColor, info)
                                                    End If
                                                Catch ex As Exception

                                                End Try
                                            Next
                                        Next
                                        If ChartSelection.Chart.HasDataTable Then
                                            ChangeTextShape(ChartSelection.Chart.DataTable, info)
                                        End If
                                        ' Change color of all text, lines, and fills in the chart
                                    End If
                                End If

                            Case OfficeApi.Enums.XlChartItem.xlLeaderLines
                                ChangeTextShape(ChartSelection.LeaderLines, info)

                        End Select
                        ' A chart shape ends here whatever element was chosen; tags and the plain
                        ' fill and outline code are skipped.
                        Exit Try
                    End If

                    ' Set when a special handler below took care of the shape, which then skips
                    ' the generic fill and outline code; the font step further down runs
                    ' regardless.
                    Dim harveyballupdate As Boolean = False

                    ' Shapes tagged PP_HARVEYBALL take Outline and Fill through
                    ' ChangeHarveyBallColor. The first list of PP_GUID values is special only for
                    ' Outline and Font, the second for every request type. A Fill request on a
                    ' shape from the first list falls through to the next checks.
                    If shp.Tags("PP_HARVEYBALL") = "1" AndAlso {ChangeColorInfoType.Outline, ChangeColorInfoType.Fill}.Contains(info.Type) Then
                        harveyballupdate = ChangeHarveyBallColor(shp, info)
                    ElseIf ShapeExtensions.IsTagged(shp, {"PP_GUID"}, {"{0c9d4da0-3fb4-4cef-b90c-a5edda932025}", "{a9636614-4db6-4c02-93e6-215fc024dce3}", "{afc1878e-8600-4cdd-9088-e4091d9a765e}"}) AndAlso {ChangeColorInfoType.Outline, ChangeColorInfoType.Font}.Contains(info.Type) Then
                        harveyballupdate = ChangeFeatureShapeColor(shp, info)
                    ElseIf ShapeExtensions.IsTagged(shp, {"PP_GUID"}, {"{74163654-2245-4f3e-983e-3d1943d19262}", "{b0e64b3b-f642-4324-9059-3ab0fdc99ae5}", "{6d3671c0-4bb8-40a7-b1eb-7e053de6d6dc}", "{3dbc8ef0-eeab-4bdb-b23b-af8881c9883a}"}) Then
                        harveyballupdate = ChangeFeatureShapeColor(shp, info)
                    ElseIf shp.Tags.Count > 1 AndAlso shp.Tags("PP_SHAPEIMAGE") = "1" AndAlso shp.Tags("PP_SHAPEIMAGETYPE") = "HanddrawnCircle" Then

                        ' A shape image tagged HanddrawnCircle, checked only when it has more than
                        ' one tag, gets both fill and line colored with the same info, whatever
                        ' the request type. The theme index and brightness from each call are
                        ' written again when the read-back differs.
                        Dim applied = SetColorFormat(shp.Fill.ForeColor, info)
                        ' applied?.ThemeColor converts to Boolean: Nothing (no theme match) and
                        ' msoNotThemeColor (0) both give False, and any theme index gives True.
                        If applied?.ThemeColor Then
                            If shp.Fill.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                                shp.Fill.ForeColor.ObjectThemeColor = applied.ThemeColor
                            End If
                        End If
                        If applied?.ThemeColor Then
                            If shp.Fill.ForeColor.Brightness <> applied.Brightness Then

                                shp.Fill.ForeColor.Brightness = applied.Brightness
                            End If
                        End If
                        applied = SetColorFormat(shp.Line.ForeColor, info)

                        If applied?.ThemeColor Then
                            If shp.Line.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                                shp.Line.ForeColor.ObjectThemeColor = applied.ThemeColor
                            End If
                        End If
                        If applied?.ThemeColor Then
                            If shp.Line.ForeColor.Brightness <> applied.Brightness Then

                                shp.Line.ForeColor.Brightness = applied.Brightness
                            End If
                        End If
                        ' The shape counts as handled even when no theme color matched.
                        harveyballupdate = True
                    End If

                    If harveyballupdate = False Then


                        If info.Type = ChangeColorInfoType.Fill Then

                            ' Fill request on a shape no special handler took.
                            If shp.Fill.Type <> MsoFillType.msoFillSolid Then 'this should be the case
                                shp.Fill.Solid()
                            End If

                            Dim applied = SetColorFormat(shp.Fill.ForeColor, info)
                            If applied?.ThemeColor Then
                                If shp.Fill.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                                    ' The value written here is recomputed from the palette's
                                    ' theme index through MapSchemeIndex rather than taken from
                                    ' applied.
                                    shp.Fill.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(info.PaletteItem.ThemeColorIndex)
                                End If
                            End If

                            If applied?.ThemeColor Then

                                If shp.Fill.ForeColor.Brightness <> applied.Brightness Then

                                    Try
                                        ' For a group, each child's fill gets the applied theme
                                        ' color and brightness in its own Try, so one child that
                                        ' rejects the change does not stop the rest.
                                        If shp.Type = MsoShapeType.msoGroup Then

                                            For ii = 1 To shp.GroupItems.Count
                                                Try
                                                    Dim colorFrmt = shp.GroupItems(ii).Fill.ForeColor
                                                    colorFrmt.ObjectThemeColor = applied.ThemeColor
                                                    colorFrmt.Brightness = applied.Brightness
                                                Catch ex As Exception
                                                End Try

                                            Next
                                        Else
                                            Try
                                                shp.Fill.ForeColor.Brightness = applied.Brightness

                                            Catch ex As Exception
                                            End Try
                                        End If
                                    Catch ex As Exception
                                        ' If reading the shape type fails, the brightness is
                                        ' written to the shape's own fill instead.
                                        shp.Fill.ForeColor.Brightness = applied.Brightness
                                    End Try
                                End If

                            End If
                        End If
                        ' Outline requests, or Fill requests while fill and outline move together
                        ' (And binds tighter than Or). A negative dash style or weight is reset to
                        ' a solid 0.75 pt line first.
                        If info.Type = ChangeColorInfoType.Outline Or FillAndOutlineTogether And info.Type = ChangeColorInfoType.Fill Then
                            If shp.Line.DashStyle < 0 Or shp.Line.Weight < 0 Then
                                shp.Line.DashStyle = MsoLineDashStyle.msoLineSolid
                                shp.Line.Weight = 0.75
                            End If

                            Dim applied = SetColorFormat(shp.Line.ForeColor, info)

                            If applied?.ThemeColor Then
                                If shp.Line.ForeColor.ObjectThemeColor <> applied.ThemeColor Then

                                    shp.Line.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(applied.ThemeColor)
                                End If

                            End If
                            If applied?.ThemeColor Then
                                If shp.Line.ForeColor.Brightness <> applied?.Brightness Then


                                    shp.Line.ForeColor.Brightness = applied.Brightness
                                End If
                            End If


                        End If
                    End If
                    ' Font request outside text editing: the whole shape's text takes the color.
                    ' While text is being edited, the selected range is handled after the loop
                    ' instead.
                    If info.Type = ChangeColorInfoType.Font And Not shp.TextFrame Is Nothing And sel.Type <> PpSelectionType.ppSelectionText Then
                            Try

                                Dim fontColor = shp.TextFrame.TextRange.Font.Color

                                SetColorFormat(fontColor, info)

                            Catch ex As Exception
                                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                            End Try
                        End If
                Catch ex As Exception
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
                End Try
            Next


            ' Text-editing selection: the color goes to the selected text range through the
            ' PowerPoint overload of ApplyRGBOrColorIndex.
            If info.Type = ChangeColorInfoType.Font And sel.Type = PpSelectionType.ppSelectionText Then
                Dim rgbUsed As Long = 0

                Dim applied = ApplyRGBOrColorIndex(sel.TextRange.Font.Color, info, rgbUsed)
                ' An empty range whose color did not take is recorded in coreColorTools: the flag,
                ' the RGB, the theme index when one matched, the start position, and either the
                ' table cell from GetSelectedCell or the first selected shape. The target not in
                ' use is set to Nothing, so only one of the two is stored.
                If sel.TextRange.Font.Color.RGB <> rgbUsed AndAlso sel.TextRange.Length = 0 Then
                    AddinCore.coreColorTools.SetFontColorForNextCharacterTyped = True
                    AddinCore.coreColorTools.SetFontColorForNextCharacterTypedColor = rgbUsed
                    If applied IsNot Nothing Then AddinCore.coreColorTools.SetFontColorForNextCharacterTypedColorIndex = applied.ThemeColor
                    AddinCore.coreColorTools.SetFontColorForNextCharacterTypedStartPos = sel.TextRange.Start
                    If AddinCore.Appl.ActiveWindow.Selection.ShapeRange.HasTable Then
                        AddinCore.coreColorTools.SetFontColorForNextCharacterTypedCell = AddinCore.PTR.GetSelectedCell(AddinCore.Appl.ActiveWindow.Selection.ShapeRange.Table)
                        AddinCore.coreColorTools.SetFontColorForNextCharacterTypedShape = Nothing
                    Else
                        AddinCore.coreColorTools.SetFontColorForNextCharacterTypedShape = sel.ShapeRange.Item(1)
                        AddinCore.coreColorTools.SetFontColorForNextCharacterTypedCell = Nothing
                    End If

                End If
            End If

Final2:
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, ex.ToString, False)
        End Try
        ' Logged after the Try, so it runs even after an error. The detail names the request type,
        ' adds " Chart" when the chart branch ran, and carries the palette item type name.
        CommonBL.SaveLog("Change Color " & info.Type.ToString & addinfotext, LogType.Action, System.Enum.GetName(GetType(PaletteItemType), info.PaletteItem.Type), False)
    End Sub

    ''' <summary>
    ''' Batch pass over the palette XML files in the folder held by FilePath. Each file is
    ''' deserialized into a Palette, UpgradePaletteWithTintsAndFixBrightness is run on it, and the
    ''' file is moved into a subfolder named after the outcome: True goes to Issues and False to
    ''' Processed. If reading or moving fails, the file is read again as UTF-8 and moved to "Issues
    ''' - one" or "Issues - brightness", and if that fails too it goes to Exceptions. The subfolders
    ''' must already exist, because File.Move does not create directories.
    ''' </summary>
    Private Sub ReviewPaletteFiles()
        Try
            Dim FilePath As String = ""
            Dim files As String() = Directory.GetFiles(FilePath, "*.xml")
            Dim currentPalette As New Palette
            ' One serializer serves every file. currentPalette is recreated per file, so a failed
            ' read never carries the previous palette over.
            Dim mySerializer As XmlSerializer = New XmlSerializer(currentPalette.GetType())
            For Each fileName In files
                currentPalette = New Palette
                Try


                    ' The first attempt hands the raw file stream to the serializer, which takes
                    ' the encoding from the file itself.
                    Using myFileStream As New FileStream(fileName, FileMode.Open)
                        ' Call the Deserialize method and cast to the object type.
                        currentPalette = CType(mySerializer.Deserialize(myFileStream), Palette)

                    End Using
                    ' Any exception in this Try, including a failing File.Move after a successful
                    ' upgrade, sends the file down the UTF-8 retry path.
                    If currentPalette.UpgradePaletteWithTintsAndFixBrightness() Then
                        File.Move(fileName, Path.Combine(Path.Combine(FilePath, "Issues"), Path.GetFileName(fileName)))
                    Else
                        File.Move(fileName, Path.Combine(Path.Combine(FilePath, "Processed"), Path.GetFileName(fileName)))
                    End If
                Catch ex As Exception
                    Try
                        ' The retry decodes the file as UTF-8 through a StreamReader before the
                        ' serializer reads it.
                        Using reader = New StreamReader(fileName, System.Text.Encoding.UTF8)

                            currentPalette = CType(mySerializer.Deserialize(reader), Palette)

                        End Using

                        If currentPalette.UpgradePaletteWithTintsAndFixBrightness() Then
                            File.Move(fileName, Path.Combine(Path.Combine(FilePath, "Issues - one"), Path.GetFileName(fileName)))
                        Else
                            File.Move(fileName, Path.Combine(Path.Combine(FilePath, "Issues - brightness"), Path.GetFileName(fileName)))
                        End If
                    Catch ex3 As Exception
                        ' Files that cannot be read either way go to Exceptions. If that move
                        ' fails as well, the exception reaches the outer Catch and ends the whole
                        ' pass.
                        File.Move(fileName, Path.Combine(Path.Combine(FilePath, "Exceptions"), Path.GetFileName(fileName)))
                    End Try

                End Try

            Next
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Reads a PP_HARVEYBALL shape's color back as a PaletteItem holding only ThemeColorIndex and
    ''' Brightness. For an oval-and-arc group, in either order, the oval's line is read; for a lone
    ''' oval, its own line. Any other shape returns a new PaletteItem with its default values.
    ''' </summary>
    Friend Shared Function GetHarveyBallColor(item As Shape) As PaletteItem
        Dim info As New PaletteItem
        If item.Type = MsoShapeType.msoGroup AndAlso item.GroupItems.Count = 2 Then
            If item.GroupItems.Item(1).AutoShapeType = MsoAutoShapeType.msoShapeOval AndAlso item.GroupItems.Item(2).AutoShapeType = MsoAutoShapeType.msoShapeArc Then
                ' The oval's line is read, not the arc's.
                info.ThemeColorIndex = item.GroupItems.Item(1).Line.ForeColor.ObjectThemeColor
                info.Brightness = item.GroupItems.Item(1).Line.ForeColor.Brightness
            ElseIf item.GroupItems.Item(2).AutoShapeType = MsoAutoShapeType.msoShapeOval AndAlso item.GroupItems.Item(1).AutoShapeType = MsoAutoShapeType.msoShapeArc Then
                info.ThemeColorIndex = item.GroupItems.Item(2).Line.ForeColor.ObjectThemeColor
                info.Brightness = item.GroupItems.Item(2).Line.ForeColor.Brightness
            End If
        ElseIf item.Type = MsoShapeType.msoAutoShape And item.AutoShapeType = MsoAutoShapeType.msoShapeOval Then
            info.ThemeColorIndex = item.Line.ForeColor.ObjectThemeColor
            info.Brightness = item.Line.ForeColor.Brightness
        End If
        Return info
    End Function
    ''' <summary>
    ''' Colors composite shapes recognized by PP_GUID tags. Their parts are sorted into role lists:
    ''' arrowList parts get line color, fontList parts text color and fillList parts fill color, and
    ''' parts also in lineList get their brightness shifted by GetNewBrightness after coloring. The
    ''' request is expanded into per-role infos, and a role whose info stays Nothing is skipped.
    ''' Returns True when at least one part was colored, which tells ChangeColor to skip its generic
    ''' handling.
    ''' </summary>
    Protected Friend Shared Function ChangeFeatureShapeColor(item As Shape, info As ChangeColorInfo) As Boolean
        Dim changed As Boolean = False
        Try
            Dim fontList As New List(Of Shape)
            Dim arrowList As New List(Of Shape)
            Dim fillList As New List(Of Shape)
            Dim lineList As New List(Of Shape)

            Dim fontinfo As ChangeColorInfo? = Nothing
            Dim lineinfo As ChangeColorInfo? = Nothing
            Dim fillInfo As ChangeColorInfo? = Nothing

            ' Role infos by request: Font colors text and lines; Outline colors text, lines and
            ' fills; Fill colors fills and lines. For example, a Font request leaves fillInfo
            ' Nothing, so the fill list is ignored even when it has parts.
            If info.Type = ChangeColorInfoType.Font Then
                fontinfo = info
                lineinfo = New ChangeColorInfo(ChangeColorInfoType.Outline, info.PaletteItem)
            ElseIf info.Type = ChangeColorInfoType.Outline Then
                fontinfo = New ChangeColorInfo(ChangeColorInfoType.Font, info.PaletteItem)
                lineinfo = info
                fillInfo = New ChangeColorInfo(ChangeColorInfoType.Fill, info.PaletteItem)
            Else
                fillInfo = info
                lineinfo = New ChangeColorInfo(ChangeColorInfoType.Outline, info.PaletteItem)

            End If

            Try
                ' A selected part of a group: on an Outline request, an oval that itself carries
                ' the 74163654 PP_GUID value is colored alone. Any other part is replaced by its
                ' parent group, so the whole composite is classified below.
                If Not item.IsShapeType(MsoShapeType.msoGroup) AndAlso Not item.ParentGroup Is Nothing Then
                    If info.Type = ChangeColorInfoType.Outline AndAlso item.IsAutoShapeType(MsoAutoShapeType.msoShapeOval) AndAlso ShapeExtensions.IsTagged(item, "PP_GUID", "{74163654-2245-4f3e-983e-3d1943d19262}") Then
                        arrowList.Add(item)
                    Else
                        item = item.ParentGroup
                    End If
                End If
            Catch ex As Exception
            End Try
            ' A Fill request on a group tagged 74163654 colors only its ovals.
            If info.Type = ChangeColorInfoType.Fill AndAlso ShapeExtensions.IsTagged(item, "PP_GUID", "{74163654-2245-4f3e-983e-3d1943d19262}") Then
                For iii = 1 To item.GroupItems.Count
                    If item.GroupItems.Item(iii).IsAutoShapeType(MsoAutoShapeType.msoShapeOval) Then
                        fillList.Add(item.GroupItems.Item(iii))
                    End If
                Next
            ElseIf ShapeExtensions.IsTagged(item, {"PP_GUID"}, {"{b0e64b3b-f642-4324-9059-3ab0fdc99ae5}", "{6d3671c0-4bb8-40a7-b1eb-7e053de6d6dc}"}) Then
                For iii = 1 To item.GroupItems.Count
                    ' For the b0e64b3b and 6d3671c0 tags, freeform parts take fill and line on
                    ' Fill and Outline requests, and text boxes take Font requests. Parallelograms
                    ' take fill and line, plus a brightness shift through lineList.
                    If item.GroupItems.Item(iii).IsShapeType(MsoShapeType.msoFreeform) AndAlso {ChangeColorInfoType.Fill, ChangeColorInfoType.Outline}.Contains(info.Type) Then

                        fillList.Add(item.GroupItems.Item(iii))
                        arrowList.Add(item.GroupItems.Item(iii))
                    ElseIf item.GroupItems.Item(iii).IsShapeType(MsoShapeType.msoTextBox) AndAlso info.Type = ChangeColorInfoType.Font Then
                        fontList.Add(item.GroupItems.Item(iii))
                    ElseIf item.GroupItems.Item(iii).IsAutoShapeType(MsoAutoShapeType.msoShapeParallelogram) AndAlso {ChangeColorInfoType.Fill, ChangeColorInfoType.Outline}.Contains(info.Type) Then
                        fillList.Add(item.GroupItems.Item(iii))
                        lineList.Add(item.GroupItems.Item(iii))

                        arrowList.Add(item.GroupItems.Item(iii))
                    End If
                Next
            ElseIf ShapeExtensions.IsTagged(item, "PP_GUID", "{3dbc8ef0-eeab-4bdb-b23b-af8881c9883a}") Then
                ' The 3dbc8ef0 shape itself takes fill and line color.
                fillList.Add(item)
                arrowList.Add(item)
            ElseIf ShapeExtensions.IsTagged(item, "PP_GUID", "{afc1878e-8600-4cdd-9088-e4091d9a765e}") Then
                ' The afc1878e shape itself takes line and text color.
                arrowList.Add(item)
                fontList.Add(item)
            Else
                ' Any other group: text boxes take text color. In a group tagged 74163654, ovals
                ' take line color on Outline and text color on Font, and arcs take line color on
                ' Font. Every other part takes line color, plus text color when it has text. A
                ' non-group shape adds nothing here.
                If item.Type = MsoShapeType.msoGroup Then
                    For iii = 1 To item.GroupItems.Count
                        If item.GroupItems.Item(iii).IsShapeType(MsoShapeType.msoTextBox) Then
                            fontList.Add(item.GroupItems.Item(iii))


                        ElseIf ShapeExtensions.IsTagged(item, "PP_GUID", "{74163654-2245-4f3e-983e-3d1943d19262}") Then

                            If info.Type = ChangeColorInfoType.Outline AndAlso item.GroupItems.Item(iii).IsAutoShapeType(MsoAutoShapeType.msoShapeOval) Then
                                arrowList.Add(item.GroupItems.Item(iii))

                            ElseIf info.Type = ChangeColorInfoType.Font AndAlso item.GroupItems.Item(iii).IsAutoShapeType(MsoAutoShapeType.msoShapeOval) Then
                                fontList.Add(item.GroupItems.Item(iii))
                            ElseIf info.Type = ChangeColorInfoType.Font AndAlso item.GroupItems.Item(iii).IsAutoShapeType(MsoAutoShapeType.msoShapeArc) Then

                                arrowList.Add(item.GroupItems.Item(iii))
                            End If

                        Else
                            arrowList.Add(item.GroupItems.Item(iii))
                            If item.GroupItems.Item(iii).HasTextFrame AndAlso item.GroupItems.Item(iii).TextFrame.HasText Then
                                fontList.Add(item.GroupItems.Item(iii))
                            End If
                        End If

                    Next
                End If
            End If
            ' Each line part is colored with lineinfo, and the applied theme index and brightness
            ' are written again when the read-back differs; parts also in lineList then get their
            ' brightness shifted.
            If arrowList.Count > 0 AndAlso lineinfo IsNot Nothing Then

                For iii = 0 To arrowList.Count - 1
                    Dim applied = SetColorFormat(arrowList(iii).Line.ForeColor, lineinfo)
                    If applied?.ThemeColor Then
                        If arrowList(iii).Line.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then

                            arrowList(iii).Line.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(applied.ThemeColor)

                        End If
                    End If
                    If applied?.ThemeColor Then
                        If arrowList(iii).Line.ForeColor.Brightness <> applied.Brightness Then

                            arrowList(iii).Line.ForeColor.Brightness = applied.Brightness
                        End If
                    End If
                    For ii = 0 To lineList.Count - 1
                        If lineList(ii) = arrowList(iii) Then
                            ' For example, a line brightness of 0 becomes 0.6 here, so this part
                            ' shows lighter than the others that share the color.
                            arrowList(iii).Line.ForeColor.Brightness = GetNewBrightness(arrowList(iii).Line.ForeColor.Brightness)
                        End If
                    Next

                    changed = True
                Next
            End If
            If fontList.Count > 0 AndAlso fontinfo IsNot Nothing Then
                For iii = 0 To fontList.Count - 1


                    ' Text parts use the whole text range's font color; the returned theme result
                    ' is not used.
                    SetColorFormat(fontList(iii).TextFrame.TextRange.Font.Color, fontinfo)

                    changed = True
                Next

            End If
            ' Fill parts follow the same steps; a part also in lineList gets the same brightness
            ' shift on its fill.
            If fillList.Count > 0 AndAlso fillInfo IsNot Nothing Then

                For iii = 0 To fillList.Count - 1
                    Dim fillShape = fillList(iii)
                    Dim applied = SetColorFormat(fillShape.Fill.ForeColor, fillInfo)

                    Try
                        ' With no theme match, applied is Nothing, the access throws and the
                        ' brightness is left as set.
                        If fillShape.Fill.ForeColor.Brightness <> applied.Brightness Then
                            fillShape.Fill.ForeColor.Brightness = applied.Brightness
                        End If
                    Catch ex As Exception
                    End Try

                    For ii = 0 To lineList.Count - 1
                        If lineList(ii) = fillShape Then
                            fillShape.Fill.ForeColor.Brightness = GetNewBrightness(fillShape.Fill.ForeColor.Brightness)
                        End If
                    Next


                    changed = True

                Next

            End If
        Catch ex As Exception
        End Try
        Return changed
    End Function

    ''' <summary>
    ''' Shifts a brightness for the parts listed in lineList. 0 becomes 0.6; a negative value rises
    ''' by 0.25 (-0.5 becomes -0.25); 0.6 and above drops by 0.2 (0.8 becomes 0.6); anything between
    ''' 0 and 0.6 drops by 0.4 (0.3 becomes -0.1). The parameter has no declared type, so the
    ''' comparisons run late-bound on whatever is passed.
    ''' </summary>
    Private Shared Function GetNewBrightness(prevBrightness) As Single
        Dim newBrightness As Single = 0
        If prevBrightness = 0 Then
            newBrightness = 0.6
        ElseIf prevBrightness < 0 Then
            newBrightness = prevBrightness + 0.25
        ElseIf prevBrightness >= 0.6 Then
            newBrightness = prevBrightness - 0.2
        Else
            newBrightness = prevBrightness - 0.4
        End If

        Return newBrightness
    End Function

    ''' <summary>
    ''' Colors a shape tagged PP_HARVEYBALL for Outline and Fill requests. In a group of an oval and
    ''' an arc, in either order, the arc gets the color on its line and fill, and the oval's line
    ''' follows only when its fill and line RGB differ. A lone oval gets the color on its line, and
    ''' on its fill too when a theme color matched and the fill does not use the background scheme
    ''' color. Returns True for those two layouts; any other shape returns False, so ChangeColor's
    ''' generic code takes over.
    ''' </summary>
    Protected Friend Shared Function ChangeHarveyBallColor(item As Shape, info As ChangeColorInfo) As Boolean
        Dim teardrop As Shape = Nothing
        Dim harveyballfill As Shape = Nothing
        Dim completed As Boolean = False

        Dim applied As ThemeApplied
        If item.Type = MsoShapeType.msoGroup AndAlso item.GroupItems.Count = 2 Then
            If item.GroupItems.Item(1).AutoShapeType = MsoAutoShapeType.msoShapeOval AndAlso item.GroupItems.Item(2).AutoShapeType = MsoAutoShapeType.msoShapeArc Then
                harveyballfill = item.GroupItems.Item(1)
                teardrop = item.GroupItems.Item(2)
            ElseIf item.GroupItems.Item(2).AutoShapeType = MsoAutoShapeType.msoShapeOval AndAlso item.GroupItems.Item(1).AutoShapeType = MsoAutoShapeType.msoShapeArc Then
                harveyballfill = item.GroupItems.Item(2)
                teardrop = item.GroupItems.Item(1)
            End If
            If Not teardrop Is Nothing Then

                ' An oval whose fill and line share one RGB keeps its line unchanged; otherwise
                ' its line takes the new color.
                If harveyballfill.Fill.ForeColor.RGB <> harveyballfill.Line.ForeColor.RGB Then
                    applied = SetColorFormat(harveyballfill.Line.ForeColor, info)
                    ' Each part follows the same pattern: SetColorFormat colors it, then the
                    ' applied theme index, passed through MapSchemeIndex again, and the brightness
                    ' are written when the read-back differs.
                    If applied?.ThemeColor Then
                        If harveyballfill.Line.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                            harveyballfill.Line.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(applied.ThemeColor)


                        End If
                    End If
                    If Not applied Is Nothing Then
                        If harveyballfill.Line.ForeColor.Brightness <> applied.Brightness Then
                            harveyballfill.Line.ForeColor.Brightness = applied.Brightness
                        End If
                    End If
                End If

                ' The arc's line and then its fill are colored, each call returning its own
                ' ThemeApplied.
                applied = SetColorFormat(teardrop.Line.ForeColor, info)
                If applied?.ThemeColor Then
                    If teardrop.Line.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                        teardrop.Line.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(applied.ThemeColor)

                    End If
                End If
                If Not applied Is Nothing Then
                    If teardrop.Line.ForeColor.Brightness <> applied.Brightness Then
                        teardrop.Line.ForeColor.Brightness = applied.Brightness
                    End If
                End If

                applied = SetColorFormat(teardrop.Fill.ForeColor, info)
                If applied?.ThemeColor Then
                    If teardrop.Fill.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                        teardrop.Fill.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(applied.ThemeColor)

                    End If
                End If
                If Not applied Is Nothing Then
                    If teardrop.Fill.ForeColor.Brightness <> applied.Brightness Then
                        teardrop.Fill.ForeColor.Brightness = applied.Brightness
                    End If
                End If

                completed = True




            End If

        ElseIf item.Type = MsoShapeType.msoAutoShape And item.AutoShapeType = MsoAutoShapeType.msoShapeOval Then
            ' The lone oval's line is colored first, and its ThemeApplied decides whether the fill
            ' is touched.
            applied = SetColorFormat(item.Line.ForeColor, info)
            If applied?.ThemeColor Then
                If item.Line.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                    item.Line.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(applied.ThemeColor)
                End If
            End If
            If Not applied Is Nothing Then
                If item.Line.ForeColor.Brightness <> applied.Brightness Then
                    item.Line.ForeColor.Brightness = applied.Brightness
                End If
            End If

            ' The fill is colored only after the line matched a theme color, and never when its
            ' fill uses ppBackground. The line's ThemeApplied is reused for the fill's theme index
            ' and brightness.
            If applied?.ThemeColor Then
                If item.Fill.ForeColor.SchemeColor <> PpColorSchemeIndex.ppBackground Then
                    SetColorFormat(item.Fill.ForeColor, info)
                    If applied?.ThemeColor Then
                        If item.Fill.ForeColor.ObjectThemeColor <> applied?.ThemeColor Then
                            item.Fill.ForeColor.ObjectThemeColor = ColorHelper.MapSchemeIndex(applied.ThemeColor)
                        End If
                    End If
                    If Not applied Is Nothing Then
                        If item.Fill.ForeColor.Brightness <> applied.Brightness Then
                            item.Fill.ForeColor.Brightness = applied.Brightness
                        End If
                    End If
                End If
            End If
            ' A lone oval counts as handled whether or not anything was written.
            completed = True


        End If
        Return completed


    End Function
    ''' <summary>
    ''' Colors a chart element reached late-bound through Object, so any element exposing the
    ''' members a request needs works: titles, legends, data tables, gridlines, error bars, leader
    ''' lines, data labels and axis titles. Fill colors Format.Fill.ForeColor, Outline sets the
    ''' border's style, weight and color, and Font colors the font. A member the element lacks
    ''' raises at run time and is swallowed.
    ''' </summary>
    Private Shared Sub ChangeTextShape(item As Object, info As GUI.ChangeColorInfo)
        Try
            If info.Type = ChangeColorInfoType.Fill Then
                ' Assigning to a typed PowerPoint ColorFormat variable picks that overload of
                ' SetColorFormat, so theme matching applies to the fill.
                Dim cf As NetOffice.PowerPointApi.ColorFormat = item.Format.Fill.ForeColor
                SetColorFormat(cf, info)
            ElseIf info.Type = ChangeColorInfoType.Outline Then
                Try
                    If info.PaletteItem.Color = Nothing Then 'func color nothing
                        ' Clearing removes the border line instead of coloring it.
                        item.Border.LineStyle = OfficeApi.Enums.XlConstants.xlNone
                    Else
                        ' A negative style or weight is treated as mixed and replaced with a
                        ' single line of 0.75 pt before the color is written.
                        If item.Border.LineStyle < 0 Then
                            item.Border.LineStyle = MsoLineStyle.msoLineSingle
                        End If
                        If item.Border.Weight < 0 Then
                            item.Border.Weight = 0.75
                        End If
                        Set_Color(item.Border.Color, info)
                    End If

                Catch ex As Exception

                End Try

            ElseIf info.Type = ChangeColorInfoType.Font Then
                Set_ChartFont_Color(item.Font, info)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
