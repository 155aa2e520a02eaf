' Proofing checks for PowerPoint shapes, driven through the NetOffice wrappers. The checks test
' bullet and cell-border colours, rounded-corner radii, outline and table-border weight and dash,
' and bullet sizes against the values a rule supplies. Each check routine reads one rule (rs) and
' one shape, then reports mismatches through AddFinding as a FindingItem whose FixCommand points
' at a Fix_ routine. The user later runs that routine through the ActionCommand, which carries the
' FindingItem back. Most Fix_ routines toggle: the first call applies the new value, the next
' restores the stored original, with finding.Fixed tracking which state the slide is in. Colour
' checks share AccentList and ExcludeColorsList with the rest of the class, and cell borders are
' gathered into the shared borderList keyed by RGB.
Option Compare Text

Imports Newtonsoft.Json
Imports QuaveVan.Features

Namespace ProofingLib.ViewModels
    Partial Public Class vmProofing
        Inherits Models.BaseModel
        Implements System.ComponentModel.INotifyPropertyChanged

        ''' <summary>
        ''' Only visible bullets are examined, and the rule's RuleVariant picks one of three colour
        ''' tests. ThemeAsRGB flags a bullet colour that is not linked to the theme
        ''' (msoNotThemeColor) but whose RGB is in AccentList and not in ExcludeColorsList. BW flags
        ''' any colour in ExcludeColorsList, theme-linked or not. NonThemeRGB flags an unlinked
        ''' colour that is in neither list. Any other variant leaves finding False. The finding only
        ''' offers navigation, because its FixCommand is Fix_DoNothing.
        ''' </summary>
        Private Sub CheckBullet(ByVal rs As Models.RuleSlides, ByVal shp As NetOffice.PowerPointApi.Shape, ByVal slide As NetOffice.PowerPointApi.Slide, ByVal run As NetOffice.PowerPointApi.TextRange)
            Dim finding As Boolean = False
            If run.ParagraphFormat.Bullet.Visible Then
                Dim color = run.ParagraphFormat.Bullet.Font.Color
                ' The colour is read once from the bullet font, so all three tests and the
                ' ColorDef below use the same RGB value.
                Select Case rs.RuleItem.RuleVariant
                    Case Models.RuleVariant.ColorConfirmityThemeAsRGB
                        finding = (color.ObjectThemeColor = NetOffice.OfficeApi.Enums.MsoThemeColorIndex.msoNotThemeColor AndAlso AccentList.Contains(color.RGB) AndAlso Not ExcludeColorsList.Contains(color.RGB))
                    Case Models.RuleVariant.ColorConfirmityBW
                        finding = (ExcludeColorsList.Contains(color.RGB))
                    Case Models.RuleVariant.ColorConfirmityNonThemeRGB
                        finding = (color.ObjectThemeColor = NetOffice.OfficeApi.Enums.MsoThemeColorIndex.msoNotThemeColor AndAlso Not AccentList.Contains(color.RGB) AndAlso Not ExcludeColorsList.Contains(color.RGB))
                End Select
                If finding Then
                    ' The GroupName joins the ColorDef formatted with RGBSeparator and the nearest
                    ' named colour from ColorFinder, so bullets of the same RGB land in one group.
                    Dim colorClass = New Colors.ColorExtensions.ColorDef(color.RGB)
                    Dim closestColorName = BL.ColorFinder.GetClosestColorName(colorClass.Colour)

                    ' SortName pads the RGB integer to ten digits so that a string sort matches
                    ' numeric order; for example 255 becomes "0000000255" and sorts before 65280,
                    ' which becomes "0000065280". The run text is cut to 21 characters in the
                    ' middle for both Name and ColorType.
                    AddFinding(rs, New Models.FindingItem With {
                                .Name = $"Bullet - {StringExtensions.TruncateMiddle(run.Text, 21)}",
                                .GroupName = $"{colorClass(RGBSeparator)} ({closestColorName})",
                                .SortName = color.RGB.ToString("D10"),
                                .Slide = slide,
                                .Shape = shp,
                                .IsColor = True,
                                .ColorBefore = colorClass,
                                .ColorType = $"Bullet [{StringExtensions.TruncateMiddle(run.Text, 21)}]",
                                .TextRange = run,
                                .FixCommand = New Other.ActionCommand(AddressOf Fix_DoNothing),
                                .ShowMenuOptions = Models.FindingItem.MenuOptions.Navigate
                            })
                End If
            End If
        End Sub

        ''' <summary>
        ''' Font colour is checked per run, because runs are where colour changes within text.
        ''' Bullet colour is checked per paragraph, because bullet formatting belongs to the
        ''' paragraph. Shapes without a text frame are skipped entirely.
        ''' </summary>
        Private Sub CheckShapeColorText(rs As Models.RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide)
            If shp.HasTextFrame Then
                If shp.TextFrame.HasText Then
                    For Each trun As NetOffice.PowerPointApi.TextRange In shp.TextFrame.TextRange.Runs
                        CheckTextrange(rs, shp, slide, trun)
                    Next

                    For Each tparagraph As NetOffice.PowerPointApi.TextRange In shp.TextFrame.TextRange.Paragraphs
                        'Not Text but BUllet
                        CheckBullet(rs, shp, slide, tparagraph)
                    Next
                Else
                    ' A frame without text still gets exactly one pass of both checks, using its
                    ' whole (empty) TextRange instead of iterating runs and paragraphs.
                    CheckTextrange(rs, shp, slide, shp.TextFrame.TextRange)
                    CheckBullet(rs, shp, slide, shp.TextFrame.TextRange)
                End If
            End If
        End Sub

        ''' <summary>
        ''' This overload works on one table cell and the border types listed in the borders
        ''' Collection. It applies the same three RuleVariant colour tests as CheckBullet to each
        ''' visible border that is not fully transparent (Transparency 1.0). It adds no finding
        ''' itself. Instead, matching LineFormat objects are collected in borderList, one list per
        ''' ForeColor RGB, across all cells that call it.
        ''' </summary>
        Private Sub CheckShapeBorder(rs As Models.RuleSlides, cell As NetOffice.PowerPointApi.Cell, borders As Collection, slide As NetOffice.PowerPointApi.Slide)
            ' finding is declared once outside the loop, so it is reset to False for every border
            ' before the variant test runs.
            Dim finding
            Dim borderType As NetOffice.PowerPointApi.Enums.PpBorderType
            For Each borderType In borders
                Dim border As NetOffice.PowerPointApi.LineFormat = cell.Borders(borderType)
                If border.Visible AndAlso border.Transparency <> 1.0F Then
                    finding = False
                    Select Case rs.RuleItem.RuleVariant
                        Case Models.RuleVariant.ColorConfirmityThemeAsRGB
                            finding = (border.ForeColor.ObjectThemeColor = NetOffice.OfficeApi.Enums.MsoThemeColorIndex.msoNotThemeColor AndAlso AccentList.Contains(border.ForeColor.RGB) AndAlso Not ExcludeColorsList.Contains(border.ForeColor.RGB))
                        Case Models.RuleVariant.ColorConfirmityBW
                            finding = (ExcludeColorsList.Contains(border.ForeColor.RGB))
                        Case Models.RuleVariant.ColorConfirmityNonThemeRGB
                            finding = (border.ForeColor.ObjectThemeColor = NetOffice.OfficeApi.Enums.MsoThemeColorIndex.msoNotThemeColor AndAlso Not AccentList.Contains(border.ForeColor.RGB) AndAlso Not ExcludeColorsList.Contains(border.ForeColor.RGB))
                    End Select
                    If finding Then
                        Dim colorClass = New Colors.ColorExtensions.ColorDef(border.ForeColor.RGB)
                        Dim closestColorName = BL.ColorFinder.GetClosestColorName(colorClass.Colour)
                        ' The list for a colour is created only the first time that RGB appears.
                        ' Later borders of the same colour, from this or any other cell, are
                        ' appended to the existing list.
                        Dim _hasColor As Boolean = borderList.ContainsKey(border.ForeColor.RGB)
                        If Not _hasColor Then
                            borderList.Add(border.ForeColor.RGB, New List(Of NetOffice.PowerPointApi.LineFormat))
                        End If
                        borderList(border.ForeColor.RGB).Add(border)
                    End If
                End If
            Next
        End Sub


        ''' <summary>
        ''' Recolours every LineFormat in finding.Borders in one pass. If ColorDef is Nothing, the
        ''' null-conditional comparison yields Nothing, which If treats as False, so the plain RGB
        ''' from actionCmd.ColorRGB is used. Unlike the line, fill and text fixes, this neither
        ''' toggles Fixed nor keeps a colour to restore.
        ''' </summary>
        Private Sub Fix_ShapeBorder(actionCmd As Other.ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                If Not CheckShapeSlideExists(finding) Then Return

                For Each border As NetOffice.PowerPointApi.LineFormat In finding.Borders
                    If actionCmd.ColorDef?.ThemeColorSchemeIndex > 0 Then
                        border.ForeColor.ObjectThemeColor = actionCmd.ColorDef.ThemeColorSchemeIndex
                    Else
                        border.ForeColor.RGB = actionCmd.ColorRGB
                    End If
                Next

            Catch ex As Exception
            End Try
        End Sub


        ''' <summary>
        ''' This fix is a toggle on the shape outline colour. When the finding is not yet fixed, the
        ''' target is the command's ColorDef, else the finding's ColorAfter, else a fresh ColorDef.
        ''' When it is already fixed, ColorBefore is written back. For example, the first call
        ''' applies ColorAfter and sets Fixed True, and a second call restores ColorBefore and sets
        ''' Fixed False.
        ''' </summary>
        Private Sub Fix_ShapeLine(actionCmd As Other.ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                If Not CheckShapeSlideExists(finding) Then Return

                Dim colorToApply As New Colors.ColorExtensions.ColorDef
                If Not finding.Fixed Then
                    If actionCmd.ColorDef IsNot Nothing Then
                        colorToApply = actionCmd.ColorDef
                    ElseIf finding?.ColorAfter IsNot Nothing Then
                        colorToApply = finding.ColorAfter
                    End If
                Else
                    colorToApply = finding.ColorBefore
                End If

                ' A positive ThemeColorSchemeIndex means the colour is theme-linked, so the index
                ' and its Brightness are written; otherwise only the RGB value is set.
                If colorToApply.ThemeColorSchemeIndex > 0 Then
                    finding.Shape.Line.ForeColor.ObjectThemeColor = colorToApply.ThemeColorSchemeIndex
                    finding.Shape.Line.ForeColor.Brightness = colorToApply.Brightness
                Else
                    finding.Shape.Line.ForeColor.RGB = colorToApply.RGB
                End If

                ' The Selected* properties mirror the state just applied, so the finding reports
                ' which colour is now on the slide and whether it is fixed. Any exception before
                ' this point leaves Fixed unchanged.
                finding.Fixed = Not finding.Fixed
                finding.SelectedAction = "Fixed"
                finding.SelectedColorAfter = colorToApply
                finding.SelectedFixed = finding.Fixed
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' This follows the same toggle and colour-source order as Fix_ShapeLine, but targets the
        ''' shape's fill foreground colour instead of its outline.
        ''' </summary>
        Private Sub Fix_ShapeFill(actionCmd As Other.ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                If Not CheckShapeSlideExists(finding) Then Return

                Dim colorToApply As New Colors.ColorExtensions.ColorDef
                If Not finding.Fixed Then
                    If actionCmd.ColorDef IsNot Nothing Then
                        colorToApply = actionCmd.ColorDef
                    ElseIf finding?.ColorAfter IsNot Nothing Then
                        colorToApply = finding.ColorAfter
                    End If
                Else
                    colorToApply = finding.ColorBefore
                End If

                If colorToApply.ThemeColorSchemeIndex > 0 Then
                    finding.Shape.Fill.ForeColor.ObjectThemeColor = colorToApply.ThemeColorSchemeIndex
                    finding.Shape.Fill.ForeColor.Brightness = colorToApply.Brightness
                Else
                    finding.Shape.Fill.ForeColor.RGB = colorToApply.RGB
                End If

                finding.Fixed = Not finding.Fixed
                finding.SelectedColorAfter = colorToApply
                finding.SelectedFixed = finding.Fixed
                finding.SelectedAction = "Fixed"
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' This follows the same toggle and colour-source order as Fix_ShapeLine, but targets the
        ''' font colour of the TextRange stored on the finding, i.e. the run or paragraph that was
        ''' checked.
        ''' </summary>
        Private Sub Fix_ShapeText(actionCmd As Other.ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                If Not CheckShapeSlideExists(finding) Then Return

                ' colorToApply starts as Nothing, unlike in the line and fill fixes; it is only
                ' set by one of the branches below.
                Dim colorToApply As Colors.ColorExtensions.ColorDef = Nothing
                If Not finding.Fixed Then
                    If actionCmd.ColorDef IsNot Nothing Then
                        colorToApply = actionCmd.ColorDef
                    ElseIf finding?.ColorAfter IsNot Nothing Then
                        colorToApply = finding.ColorAfter
                    End If
                Else
                    colorToApply = finding.ColorBefore
                End If

                If colorToApply.ThemeColorSchemeIndex > 0 Then
                    finding.TextRange.Font.Color.ObjectThemeColor = colorToApply.ThemeColorSchemeIndex
                    finding.TextRange.Font.Color.Brightness = colorToApply.Brightness
                Else
                    finding.TextRange.Font.Color.RGB = colorToApply.RGB
                End If

                finding.Fixed = Not finding.Fixed
                finding.SelectedColorAfter = colorToApply
                finding.SelectedFixed = finding.Fixed
                finding.SelectedAction = "Fixed"
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' This is a one-way recolour of the bullet of the finding's TextRange, without a Fixed
        ''' toggle. When ColorDef is Nothing, the RGB branch runs with actionCmd.ColorRGB, as in
        ''' Fix_ShapeBorder.
        ''' </summary>
        Private Sub Fix_ShapeBullet(actionCmd As Other.ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                If Not CheckShapeSlideExists(finding) Then Return
                If actionCmd.ColorDef?.ThemeColorSchemeIndex > 0 Then
                    finding.TextRange.ParagraphFormat.Bullet.Font.Color.ObjectThemeColor = actionCmd.ColorDef.ThemeColorSchemeIndex
                Else
                    finding.TextRange.ParagraphFormat.Bullet.Font.Color.RGB = actionCmd.ColorRGB
                End If

            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Only shapes that have adjustments and are one of the five rounded-rectangle types are
        ''' measured; any other type exits. Adjustments.Item(1) is treated as a fraction of the
        ''' shorter side, as the multiplication by Math.Min(Height, Width) shows. shapeRadiusCmInch
        ''' is the actual radius in cm or inches (by isMetric), rounded to 2 places for display.
        ''' shapeRadiusCm is the target radius converted into that same fraction. Example: a 100 x
        ''' 200 pt shape has a shorter side of 3.5278 cm; adjustment 0.1 displays as 0.35 cm, and a
        ''' 0.5 cm target gives 0.5 / 3.5278 ≈ 0.1417.
        ''' </summary>
        Private Sub CheckShapeCorner(rs As Models.RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide, radius As Single, isMetric As Boolean)
            Try

                Dim line As NetOffice.PowerPointApi.LineFormat = shp.Line
                Dim shapeRadius As Single = 0.0F
                Dim shapeRadiusCm As Single = 0.0F
                Dim shapeRadiusCmInch As Double = 0.0
                If shp.Adjustments.Count > 0 Then
                    Select Case shp.AutoShapeType
                        Case NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRoundedRectangle,
                             NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRound1Rectangle,
                             NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRound2SameRectangle,
                             NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRound2DiagRectangle,
                             NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeSnipRoundRectangle
                            shapeRadius = shp.Adjustments.Item(1)

                            If isMetric Then
                                shapeRadiusCmInch = Math.Round(shapeRadius * QuaveVan.CustomControls.Length.FromPoints(Math.Min(shp.Height, shp.Width)).Centimeters, 2)
                                shapeRadiusCm = radius / QuaveVan.CustomControls.Length.FromPoints(Math.Min(shp.Height, shp.Width)).Centimeters
                            Else
                                shapeRadiusCmInch = Math.Round(shapeRadius * QuaveVan.CustomControls.Length.FromPoints(Math.Min(shp.Height, shp.Width)).Inch, 2)
                                shapeRadiusCm = radius / QuaveVan.CustomControls.Length.FromPoints(Math.Min(shp.Height, shp.Width)).Inch
                            End If
                        Case Else
                            Exit Sub
                    End Select
                    ' Both fractions are rounded to 4 places before comparing, so only a
                    ' difference of at least 0.0001 is reported. Before and After hold these
                    ' rounded fractions as strings for Fix_ShapeCorner, e.g. "0.1" and "0.1417".
                    If Math.Abs(Math.Round(shapeRadius, 4) - Math.Round(shapeRadiusCm, 4)) > 0.0001 Then
                        ' SortName pads the slide number to five digits so that string order
                        ' follows slide order, e.g. slide 7 becomes "00007" and sorts before slide
                        ' 12 ("00012").
                        AddFinding(rs, New Models.FindingItem() With {
                                                 .GroupName = $"Corner radius → {radius}{CommonBL.MeasurementString}",
                                                 .SortName = $"{CStr(slide.SlideNumber).PadLeft(5, "0")} {shp.UniqueNameLocationId()}",
                                                .Name = $"{shapeRadiusCmInch}{CommonBL.MeasurementString} {shp.Name.TruncateMiddle(21)}",
                                                .Tooltip = "",
                                                 .Slide = slide,
                                                .Shape = shp,
                                                .Before = $"{Math.Round(shapeRadius, 4)}",
                                                .After = $"{Math.Round(shapeRadiusCm, 4)}",
                                                .ObjectToChange = shp,
                                                .FixCommand = New Other.ActionCommand(AddressOf Fix_ShapeCorner),
                                                .ShowMenuOptions = Models.FindingItem.MenuOptions.Fix,
                                                .CanUndo = True
                                                 })
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' This overload checks a shape's outline against a target weight and dash. Line shapes and
        ''' invisible outlines are skipped. Because AndAlso binds tighter than OrElse, the outline
        ''' qualifies if its transparency is strictly between 0 and 1, or if its weight is above
        ''' zero. It must then differ from the target in weight or dash. Groups, stamps, sticky
        ''' notes, status indicators, Harvey balls and agenda items are never reported.
        ''' </summary>
        Private Sub CheckShapeBorder(rs As Models.RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide, weight As Single, dash As Integer)
            Try
                Dim line As NetOffice.PowerPointApi.LineFormat = shp.Line
                If Not shp.IsLine() AndAlso line.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
                    If line.Transparency > 0.0F AndAlso line.Transparency < 1.0F OrElse line.Weight > 0.0F Then
                        If line.Weight <> weight OrElse line.DashStyle <> dash Then
                            If shp.Type = NetOffice.OfficeApi.Enums.MsoShapeType.msoGroup OrElse shp.IsStamp OrElse shp.IsStickyNote OrElse shp.IsStatusIndicator OrElse shp.IsHarveyBall OrElse shp.IsAgendaItem Then
                                ' An outline whose back colour, fore colour and transparency all
                                ' equal the fill's is left out, via the empty branch, since it
                                ' adds no visible edge.
                                Exit Sub
                            ElseIf shp.Line.BackColor.RGB = shp.Fill.BackColor.RGB AndAlso
                             shp.Line.ForeColor.RGB = shp.Fill.ForeColor.RGB AndAlso
                             shp.Line.Transparency = shp.Fill.Transparency Then

                            Else
                                Dim prefix = ""
                                If shp.IsPicture Then
                                    prefix = "Picture, "
                                End If
                                ' Before packs four tab-separated values for Fix_Border: current
                                ' weight, target weight, current dash as an integer, target dash.
                                ' For example, a 0.75 pt outline against a 1 pt target with the
                                ' same dash d gives "0.75<tab>1<tab>d<tab>d". When dash is 0, the
                                ' weight is left out of the GroupName.
                                AddFinding(rs, New Models.FindingItem() With {
                                                 .GroupName = $"Shape Border: {prefix}{Models.LineDash.ToName(line.DashStyle)} → {Models.LineDash.ToName(dash)} {If(dash = 0, "", weight & "pt")}",
                                                 .Name = $"{line.Weight}pt - {shp.Name.TruncateMiddle(21)}",
                                                 .Tooltip = "",
                                                 .Slide = slide,
                                                 .Shape = shp,
                                                .Before = $"{line.Weight}{vbTab}{weight}{vbTab}{CInt(line.DashStyle)}{vbTab}{dash}",
                                                .ObjectToChange = shp,
                                                .FixCommand = New Other.ActionCommand(AddressOf Fix_Border),
                                                .ShowMenuOptions = Models.FindingItem.MenuOptions.Fix,
                                                .CanUndo = True
                                                 })
                            End If
                        End If
                    End If

                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Each cell for which IsMergedCell returns False is checked. Its bottom, right and both
        ''' diagonal borders are always tested; the top border is added only in row 1 and the left
        ''' border only in column 1. An inner edge is therefore tested once, as the bottom or right
        ''' border of the cell before it, rather than twice. Mismatches are collected first, then
        ''' reported as one finding per distinct dash and weight pair.
        ''' </summary>
        Private Sub CheckTableBorder(rs As Models.RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide, weight As Single, dash As Integer)
            Try
                Dim shpTableBorders As New List(Of TableBorderAttributes)

                For r = 1 To shp.Table.Rows.Count
                    For c = 1 To shp.Table.Columns.Count
                        If Not shp.Table.IsMergedCell(r, c) Then
                            Dim cl = shp.Table.Cell(r, c)
                            Dim cellBordersForCheck As New List(Of Integer) From {NetOffice.PowerPointApi.Enums.PpBorderType.ppBorderBottom,
                                                                                  NetOffice.PowerPointApi.Enums.PpBorderType.ppBorderRight,
                                                                                  NetOffice.PowerPointApi.Enums.PpBorderType.ppBorderDiagonalUp,
                                                                                  NetOffice.PowerPointApi.Enums.PpBorderType.ppBorderDiagonalDown}
                            If r = 1 Then cellBordersForCheck.Add(NetOffice.PowerPointApi.Enums.PpBorderType.ppBorderTop)
                            If c = 1 Then cellBordersForCheck.Add(NetOffice.PowerPointApi.Enums.PpBorderType.ppBorderLeft)

                            ' A failure on one cell is logged and the loop moves on to the next
                            ' cell. A failure outside this block is swallowed by the outer Catch,
                            ' which also ends the whole check.
                            Try
                                For Each b In cellBordersForCheck
                                    Dim line As NetOffice.PowerPointApi.LineFormat = cl.Borders(b)
                                    ' This uses the same qualifying test as the shape outline:
                                    ' transparency strictly between 0 and 1, or a weight above
                                    ' zero. The border must then differ from the target weight or
                                    ' dash.
                                    If line.Transparency > 0.0F AndAlso line.Transparency < 1.0F OrElse line.Weight > 0.0F Then
                                        If line.Weight <> weight OrElse line.DashStyle <> dash Then
                                            'Ignore borders same as background and with no line
                                            If line.BackColor.RGB = cl.Shape.Fill.BackColor.RGB AndAlso
                                             line.ForeColor.RGB = cl.Shape.Fill.ForeColor.RGB AndAlso
                                             line.Transparency = cl.Shape.Fill.Transparency Then
                                            Else
                                                shpTableBorders.Add(New TableBorderAttributes With {.cell = cl, .border = CType(b, NetOffice.PowerPointApi.Enums.PpBorderType), .Weight = line.Weight, .DashType = line.DashStyle})
                                            End If
                                        End If
                                    End If
                                Next
                            Catch ex As Exception
                                SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
                            End Try
                        End If
                    Next c
                Next r

                If shpTableBorders.Count > 0 Then
                    ' Collected edges are grouped by the key built from dash type and weight. For
                    ' example, three 0.5 pt edges and two 1 pt edges of one dash yield two
                    ' findings, "... 0.5pt x 3 edges" and "... 1pt x 2 edges". Each finding keeps
                    ' its group as Before and the target as "weight<tab>dash" in Metadata for
                    ' Fix_TableBorder.
                    For Each f In shpTableBorders.GroupBy(Function(b) New DashTypeWeightKey(b.DashType, b.Weight))
                        AddFinding(rs, New Models.FindingItem() With {
                                     .GroupName = $"Table Borders → {Models.LineDash.ToName(dash)} {If(dash = 0, "", weight & "pt")}",
                                     .Name = $"{Models.LineDash.ToName(f.Key.DashType)} {f.Key.Weight}pt x {f.Count} edges",
                                        .Tooltip = "",
                                        .Slide = slide,
                                    .Shape = shp,
                                    .Before = f,
                                    .Metadata = $"{weight}{vbTab}{dash}",
                                    .ShowMenuOptions = Models.FindingItem.MenuOptions.Fix,
                                    .FixCommand = New Other.ActionCommand(AddressOf Fix_TableBorder),
                                    .CanUndo = True
                                         })
                    Next
                End If
            Catch ex As Exception
            End Try
        End Sub

#Region "Proofing checks shapes / texts"
        ''' <summary>
        ''' Paragraphs are numbered from 1 by itemCounter so that findings within one shape sort in
        ''' text order. A visible bullet whose RelativeSize lies outside min..max is reported, with
        ''' fixTo clamped to the bound it crossed.
        ''' </summary>
        Private Sub CheckShapeBulletSize(rs As Models.RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide, min As Single, max As Single)
            Dim itemCounter As Integer
            For Each tparagraph As NetOffice.PowerPointApi.TextRange In shp.TextFrame.TextRange.Paragraphs
                itemCounter += 1
                If tparagraph.ParagraphFormat.Bullet.Visible = True Then 'returns -2147483647 or 0
                    If tparagraph.ParagraphFormat.Bullet.RelativeSize < min OrElse tparagraph.ParagraphFormat.Bullet.RelativeSize > max Then
                        Dim Text As String = tparagraph.Text
                        Dim colorClass = New Colors.ColorExtensions.ColorDef(tparagraph.ParagraphFormat.Bullet.Font.Color.RGB, True)
                        Dim isStandardColor = AccentList.Contains(tparagraph.ParagraphFormat.Bullet.Font.Color.RGB)
                        ' Example: with min 0.8 and max 1.2, a size of 0.5 gives fixTo 0.8 and the
                        ' group "Bullet 50% → 80%", while a size of 1.5 gives fixTo 1.2.
                        Dim fixTo As Single = If(tparagraph.ParagraphFormat.Bullet.RelativeSize < min, min, max)
                        ' Before and After keep the raw fractions rather than the percentages,
                        ' because Fix_BulletSize writes them straight back into RelativeSize.
                        AddFinding(rs, New Models.FindingItem() With {
                                     .GroupName = $"Bullet {tparagraph.ParagraphFormat.Bullet.RelativeSize * 100}% → {fixTo * 100}%",
                                     .Name = $"{tparagraph.ParagraphFormat.Bullet.RelativeSize * 100}%{If(tparagraph.Text.Trim <> "", $": {tparagraph.Text}", "")}",
                                .SortName = $"{CStr(slide.SlideNumber).PadLeft(5, "0")} {shp.UniqueNameLocationId()} ({itemCounter.ToString.PadLeft(4, "0")}) ",
                                        .Tooltip = $"""{tparagraph.Text}""",
                                        .Slide = slide,
                                    .Shape = shp,
                                    .ObjectToChange = tparagraph,
                                    .Before = tparagraph.ParagraphFormat.Bullet.RelativeSize,
                                    .After = fixTo,
                                    .TextRange = tparagraph,
                                    .FixCommand = New Other.ActionCommand(AddressOf Fix_BulletSize),
                                    .ShowMenuOptions = Models.FindingItem.MenuOptions.Fix,
                                    .CanUndo = True
                                         })
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' This fix is a toggle. An unfixed finding gets After, the clamped size; a fixed one gets
        ''' Before, the original size. ObjectToChange is the paragraph TextRange stored by
        ''' CheckShapeBulletSize.
        ''' </summary>
        Private Sub Fix_BulletSize(actionCmd As Other.ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                If Not CheckShapeSlideExists(finding) Then Return

                finding.ObjectToChange.ParagraphFormat.Bullet.RelativeSize = If(finding.Fixed, finding.Before, finding.After)
                finding.Fixed = Not finding.Fixed
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' This fix is a toggle. It passes the target fraction (After) or the original fraction
        ''' (Before), both strings built by CheckShapeCorner, to Painter.AdjustShapeCorner, then
        ''' flips Fixed so the next call reverses it.
        ''' </summary>
        Private Sub Fix_ShapeCorner(actionCmd As Other.ActionCommand)
            Try
                Dim finding = actionCmd.FindingItem
                If Not CheckShapeSlideExists(finding) Then Return

                If finding.Fixed Then
                    Features.Painter.AdjustShapeCorner(finding.Shape, finding.Before, Nothing)
                Else
                    Features.Painter.AdjustShapeCorner(finding.Shape, finding.After, Nothing)
                End If
                finding.Fixed = Not finding.Fixed
            Catch ex As Exception
            End Try
        End Sub

#End Region
    End Class
End Namespace
