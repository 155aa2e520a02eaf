Option Compare Text

Imports System.Collections.Concurrent
Imports System.Reflection
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features.Painter
Imports QuaveVan.MarchingAnts
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other
Imports QuaveVan.SlideRelated

Namespace ProofingLib.ViewModels
    Partial Public Class vmProofing

#Region "Confidentiality"
        ''' <summary>
        ''' Shapes that are set invisible, and text shapes with no text, no visible fill and no
        ''' visible outline.
        ''' </summary>
        Private Sub Find_ShapeEmpty(rs As RuleSlides)
            Try
                Dim sw = Stopwatch.StartNew()
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.Shapes
                        Try
                            Dim kind As String = ""
                            If shp.Visible = MsoTriState.msoFalse Then
                                kind = "Invisible shape"
                            ElseIf shp.Type <> MsoShapeType.msoPlaceholder AndAlso shp.HasTextFrame AndAlso Not shp.TextFrame.HasText AndAlso
                                (shp.Fill.Visible = MsoTriState.msoFalse OrElse shp.Fill.Transparency = 1.0F) AndAlso
                                (shp.Line.Visible = MsoTriState.msoFalse OrElse shp.Line.Weight = 0 OrElse shp.Line.Transparency = 1.0F) Then
                                kind = "Empty shape"
                            End If
                            If kind <> "" Then AddDeleteShapeFinding(rs, slideItem.Slide, shp, kind)
                        Catch ex As Exception
                            CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
                        End Try
                    Next
                Next
                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Text shapes and tables lying wholly behind an opaque shape or picture higher in the
        ''' z-order.
        ''' </summary>
        Private Sub Find_ShapeHidden(rs As RuleSlides)
            Try
                Dim sw = Stopwatch.StartNew()
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    Dim visibleShapes = slideItem.SlideShapes.Where(Function(s) s.Visible <> MsoTriState.msoFalse).Select(Function(s) New ShapeWithRotatedCoords(s)).ToList()
                    For Each below As ShapeWithRotatedCoords In visibleShapes
                        Try
                            Dim reason As String = ""
                            If Not CheckShapeValid(reason, below.Shape) Then Continue For
                            If Not ((below.Shape.HasTextFrame AndAlso below.Shape.TextFrame.HasText) OrElse below.Shape.HasTable) Then Continue For
                            Dim cover = visibleShapes.FirstOrDefault(Function(above) above.Shape.ZOrderPosition > below.Shape.ZOrderPosition AndAlso
                                                                         (above.Shape.IsPicture OrElse (above.Shape.Fill.Visible = MsoTriState.msoTrue AndAlso above.Shape.Fill.Transparency = 0)) AndAlso
                                                                         above.Covers(below))
                            If cover IsNot Nothing Then
                                AddFinding(rs, New FindingItem With {
                                    .GroupName = "Hidden shape → delete",
                                    .Name = $"{below.Shape.Name.TruncateMiddle(21)} behind {cover.Shape.Name.TruncateMiddle(21)}",
                                    .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {below.Shape.UniqueNameLocationId}",
                                    .Slide = slideItem.Slide,
                                    .Shape = below.Shape,
                                    .ShapeRotated = below,
                                    .ObjectToChange = below.Shape,
                                    .FixCommand = New ActionCommand(AddressOf Fix_DeleteShape),
                                    .ShowMenuOptions = FindingItem.MenuOptions.Delete,
                                    .CanUndo = False})
                            End If
                        Catch ex As Exception
                            CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
                        End Try
                    Next
                Next
                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Find_ShapeStamps(rs As RuleSlides)
            FindAddinShapes(rs, Function(s) s.IsStamp, "Stamp")
        End Sub

        Private Sub Find_ShapeStickyNotes(rs As RuleSlides)
            FindAddinShapes(rs, Function(s) s.IsStickyNote, "Sticky note")
        End Sub

        Private Sub FindAddinShapes(rs As RuleSlides, isKind As Func(Of Shape, Boolean), kind As String)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.SlideShapes
                        Try
                            If isKind(shp) Then AddDeleteShapeFinding(rs, slideItem.Slide, shp, kind)
                        Catch ex As Exception
                        End Try
                    Next
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub AddDeleteShapeFinding(rs As RuleSlides, slide As Slide, shp As Shape, kind As String)
            Dim text As String = ""
            If shp.HasTextFrame AndAlso shp.TextFrame.HasText Then text = $": ""{shp.TextFrame.TextRange.Text.TruncateMiddle(MaxTruncateMid)}"""
            AddFinding(rs, New FindingItem With {
                .GroupName = $"{kind} → delete",
                .Name = $"{shp.Name.TruncateMiddle(21)}{text}",
                .SortName = $"{CStr(slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId}",
                .Slide = slide,
                .Shape = shp,
                .ObjectToChange = shp,
                .FixCommand = New ActionCommand(AddressOf Fix_DeleteShape),
                .ShowMenuOptions = FindingItem.MenuOptions.Delete,
                .CanUndo = False})
        End Sub

        Private Sub Fix_DeleteShape(actionCmd As ActionCommand)
            If Not CheckShapeSlideExists(actionCmd.FindingItem) Then Return
            DeleteShape(actionCmd.FindingItem)
        End Sub

        ''' <summary>
        ''' Tags on shapes other than the add-in's own (QUAVEVAN*, PP_*).
        ''' </summary>
        Private Sub Find_ShapeHiddenTags(rs As RuleSlides)
            FindShapeTags(rs, False)
        End Sub

        ''' <summary>
        ''' The add-in's own tags on shapes (QUAVEVAN*, PP_*).
        ''' </summary>
        Private Sub Find_ShapeHiddenTagsQuaveVan(rs As RuleSlides)
            FindShapeTags(rs, True)
        End Sub

        Private Shared Function IsQuaveVanTag(name As String) As Boolean
            Return name Like "QUAVEVAN*" OrElse name Like "PP_*"
        End Function

        Private Sub FindShapeTags(rs As RuleSlides, ownTags As Boolean)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.SlideShapes
                        Try
                            Dim names As New List(Of String)
                            For i As Integer = 1 To shp.Tags.Count
                                If IsQuaveVanTag(shp.Tags.Name(i)) = ownTags Then names.Add(shp.Tags.Name(i))
                            Next
                            If names.Count > 0 Then
                                AddFinding(rs, New FindingItem With {
                                    .GroupName = $"{If(ownTags, "QuaveVan tags", "Hidden tags")} → delete",
                                    .Name = $"{shp.Name.TruncateMiddle(21)}: {String.Join(", ", names).TruncateMiddle(MaxTruncateMid)}",
                                    .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId}",
                                    .Slide = slideItem.Slide,
                                    .Shape = shp,
                                    .Before = names,
                                    .FixCommand = New ActionCommand(AddressOf Fix_DeleteTags),
                                    .ShowMenuOptions = FindingItem.MenuOptions.Delete,
                                    .CanUndo = False})
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_DeleteTags(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            For Each name As String In f.Before
                f.Shape.Tags.Delete(name)
            Next
            f.Fixed = True
        End Sub

        ''' <summary>
        ''' Shapes carrying alternative text, for review.
        ''' </summary>
        Private Sub Find_ShapeAlternativeText(rs As RuleSlides)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.Shapes
                        Try
                            ' Read late-bound: not every wrapper version declares it on Shape.
                            Dim altText As String = CObj(shp).AlternativeText
                            If altText <> "" Then
                                AddFinding(rs, New FindingItem With {
                                    .GroupName = "Alt text → delete",
                                    .Name = $"{shp.Name.TruncateMiddle(21)}: ""{altText.TruncateMiddle(MaxTruncateMid)}""",
                                    .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId}",
                                    .Slide = slideItem.Slide,
                                    .Shape = shp,
                                    .Before = altText,
                                    .FixCommand = New ActionCommand(AddressOf Fix_DeleteAltText),
                                    .ShowMenuOptions = FindingItem.MenuOptions.Delete,
                                    .CanUndo = False})
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_DeleteAltText(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            CObj(f.Shape).AlternativeText = ""
            f.Fixed = True
        End Sub

        ''' <summary>
        ''' Text in the slides' speaker notes.
        ''' </summary>
        Private Sub Find_SlideNotes(rs As RuleSlides)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    Try
                        For Each shp As Shape In slideItem.Slide.NotesPage.Shapes
                            If shp.Type = MsoShapeType.msoPlaceholder AndAlso shp.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody AndAlso
                                shp.HasTextFrame AndAlso shp.TextFrame.HasText Then
                                AddFinding(rs, New FindingItem With {
                                    .GroupName = "Slide notes → delete",
                                    .Name = $"""{shp.TextFrame.TextRange.Text.Truncate(MaxTruncateText, True)}""",
                                    .SortName = CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c),
                                    .Slide = slideItem.Slide,
                                    .ObjectToChange = shp,
                                    .FixCommand = New ActionCommand(AddressOf Fix_DeleteNotes),
                                    .ShowMenuOptions = FindingItem.MenuOptions.Delete,
                                    .CanUndo = False})
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_DeleteNotes(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            CType(f.ObjectToChange, Shape).TextFrame.TextRange.Text = ""
            f.Fixed = True
        End Sub

        ''' <summary>
        ''' Review comments on the slides.
        ''' </summary>
        Private Sub Find_SlideComments(rs As RuleSlides)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    Try
                        ' Late-bound: comments are reached through the slide object as PowerPoint
                        ' offers them.
                        Dim comments As Object = CObj(slideItem.Slide).Comments
                        For i As Integer = 1 To comments.Count
                            Dim comment As Object = comments(i)
                            AddFinding(rs, New FindingItem With {
                                .GroupName = "Comments → delete",
                                .Name = $"{comment.Author}: ""{CStr(comment.Text).Truncate(MaxTruncateText, True)}""",
                                .SortName = CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c),
                                .Slide = slideItem.Slide,
                                .ObjectToChange = comment,
                                .FixCommand = New ActionCommand(AddressOf Fix_DeleteComment),
                                .ShowMenuOptions = FindingItem.MenuOptions.Delete,
                                .CanUndo = False})
                        Next
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_DeleteComment(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            f.ObjectToChange.Delete()
            f.Fixed = True
        End Sub

        ''' <summary>
        ''' Slides marked hidden in the slide show.
        ''' </summary>
        Private Sub Find_SlidesHidden(rs As RuleSlides)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    Try
                        If CObj(slideItem.Slide).SlideShowTransition.Hidden = MsoTriState.msoTrue Then
                            AddFinding(rs, New FindingItem With {
                                .GroupName = "Hidden slide → delete",
                                .Name = $"Slide {slideItem.Slide.SlideNumber} {slideItem.SlideTitle.TruncateMiddle(MaxTruncateMid)}",
                                .SortName = CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c),
                                .Slide = slideItem.Slide,
                                .ObjectToChange = slideItem.Slide,
                                .FixCommand = New ActionCommand(AddressOf Fix_DeleteSlide),
                                .ShowMenuOptions = FindingItem.MenuOptions.Delete,
                                .CanUndo = False})
                        End If
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_DeleteSlide(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            f.Slide.Delete()
            f.Fixed = True
        End Sub

        ''' <summary>
        ''' Removes the hyperlink of a shape or text run found by Find_ShapeHyperlinks.
        ''' </summary>
        Private Sub Fix_Hyperlink(actionCmd As ActionCommand)
            Try
                Dim f = actionCmd.FindingItem
                If Not CheckShapeSlideExists(f) Then Return
                Dim settings As ActionSettings = f.ObjectToChange.ActionSettings
                For i As Integer = 1 To settings.Count
                    If settings(i).Action = PpActionType.ppActionHyperlink Then
                        settings(i).Hyperlink.Address = ""
                        settings(i).Hyperlink.SubAddress = ""
                        settings(i).Action = CType(0, PpActionType) ' ppActionNone
                    End If
                Next
                f.Fixed = True
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing Fix_Hyperlink {ex.ToString}", False)
            End Try
        End Sub
#End Region

#Region "Font size"
        ''' <summary>
        ''' Text whose size lies outside the configured range for its place: slide title, footer
        ''' placeholders (footer, slide number, date) or body. The fix sets the nearest bound.
        ''' </summary>
        Private Sub Find_TextRangeFontSize(rs As RuleSlides)
            Try
                Dim sw = Stopwatch.StartNew()
                MinBodyFontSize = CSng(ConfigDictionary(Id_MinFontSize))
                MaxBodyFontSize = CSng(ConfigDictionary(Id_MaxFontSize))
                MinTitleFontSize = CSng(ConfigDictionary(Id_MinTitleFontSize))
                MaxTitleFontSize = CSng(ConfigDictionary(Id_MaxTitleFontSize))
                MinFooterFontSize = CSng(ConfigDictionary(Id_MinFooterFontSize))
                MaxFooterFontSize = CSng(ConfigDictionary(Id_MaxFooterFontSize))

                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.SlideShapesCellsExclPPP
                        Try
                            If Not (shp.HasTextFrame AndAlso shp.TextFrame.HasText) Then Continue For
                            Dim place = "Body", min As Single = MinBodyFontSize, max As Single = MaxBodyFontSize
                            If shp.IsTitle(slideItem.Slide) Then
                                place = "Title" : min = MinTitleFontSize : max = MaxTitleFontSize
                            ElseIf shp.Type = MsoShapeType.msoPlaceholder AndAlso {PpPlaceholderType.ppPlaceholderFooter, PpPlaceholderType.ppPlaceholderSlideNumber, PpPlaceholderType.ppPlaceholderDate}.Contains(shp.PlaceholderFormat.Type) Then
                                place = "Footer" : min = MinFooterFontSize : max = MaxFooterFontSize
                            End If

                            Dim runIndex As Integer = 0
                            For Each run As TextRange In shp.TextFrame.TextRange.Runs
                                runIndex += 1
                                If run.Text.Trim = "" Then Continue For
                                Dim size As Single = run.Font.Size
                                If size < min OrElse size > max Then
                                    Dim fixTo As Single = If(size < min, min, max)
                                    AddFinding(rs, New FindingItem With {
                                        .GroupName = $"{place} font size {FormatNumberAsString(size)}pt → {FormatNumberAsString(fixTo)}pt",
                                        .Name = $"""{run.Text.Truncate(MaxTruncateText, True)}""",
                                        .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId} ({runIndex.ToString.PadLeft(4, "0"c)})",
                                        .Slide = slideItem.Slide,
                                        .Shape = shp,
                                        .TextRange = run,
                                        .Before = size,
                                        .After = fixTo,
                                        .FixCommand = New ActionCommand(AddressOf Fix_SlideTitleSize),
                                        .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                        .CanUndo = True})
                                End If
                            Next
                        Catch ex As Exception
                            CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
                        End Try
                    Next
                Next
                PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub
#End Region

#Region "Colour rule helpers"
        ''' <summary>
        ''' Text and outline colours of one shape for the colour rules. No text range is collected
        ''' for the layout style check.
        ''' </summary>
        Private Sub HighlightText(rs As RuleSlides, shp As Shape, slide As Slide, txtOfSld As ConcurrentDictionary(Of TextRange, Integer))
            Try
                Select Case rs.RuleItem.Id
                    Case Id_RuleColorNonTheme, Id_RuleColorBW, Id_RuleColorThemeRGB
                        CheckShapeColorText(rs, shp, slide)
                        CheckShapeColorLine(rs, shp, slide)
                End Select
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Margin checks belong to the margin rules only; other rules pass through.
        ''' </summary>
        Private Sub CheckMarginsShape(rs As RuleSlides, shp As Shape, slide As Slide)
            If rs.RuleItem.Id <> Id_RuleShapeMargins AndAlso rs.RuleItem.Id <> Id_RuleShapeTitleMargins Then Return
        End Sub

        ''' <summary>
        ''' A shape whose rotated bounds reach past the slide's edges.
        ''' </summary>
        Private Sub CheckShapeOutsideBoundary(rs As RuleSlides, shp As Shape, slide As Slide)
            Try
                Dim pageSetup = AddinCore.Appl.ActivePresentation.PageSetup
                Dim r = shp.RotatedCoords()
                If r.Left < 0 OrElse r.Top < 0 OrElse r.Left + r.Width > pageSetup.SlideWidth OrElse r.Top + r.Height > pageSetup.SlideHeight Then
                    AddFinding(rs, New FindingItem With {
                        .GroupName = "Shape outside slide",
                        .Name = shp.Name.TruncateMiddle(21),
                        .SortName = $"{CStr(slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId}",
                        .Slide = slide,
                        .Shape = shp,
                        .FixCommand = New ActionCommand(AddressOf Fix_DoNothing),
                        .ShowMenuOptions = FindingItem.MenuOptions.Navigate})
                End If
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' Gives text the font of the matching placeholder on the slide's layout.
        ''' </summary>
        Private Sub Fix_RedefineTextFontFromLayout(actionCmd As ActionCommand)
            Try
                Dim f = actionCmd.FindingItem
                If Not CheckShapeSlideExists(f) Then Return
                Dim shp As Shape = f.TextRange.Parent.Parent
                If shp.Type <> MsoShapeType.msoPlaceholder Then Return
                For Each layoutShape As Shape In f.Slide.CustomLayout.Shapes
                    If layoutShape.Type = MsoShapeType.msoPlaceholder AndAlso layoutShape.PlaceholderFormat.Type = shp.PlaceholderFormat.Type Then
                        Dim layoutFont = layoutShape.TextFrame.TextRange.Characters(1).Font
                        f.TextRange.Font.Name = layoutFont.Name
                        f.TextRange.Font.Size = layoutFont.Size
                        f.Fixed = True
                        Exit For
                    End If
                Next
            Catch ex As Exception
            End Try
        End Sub

        Private Sub Fix_ConvertNumbers(actionCmd As ActionCommand)
            Fix_RedefineTextFontFromLayout(actionCmd)
        End Sub
#End Region

    End Class
End Namespace
