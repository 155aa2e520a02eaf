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
Imports QuaveVan.Margins.BL
Imports System.Text.RegularExpressions
Imports DocumentFormat.OpenXml.Packaging

Namespace ProofingLib.ViewModels
    Partial Public Class vmProofing

#Region "Confidentiality"
        ''' <summary>
        ''' Shapes that are set invisible, and text shapes with no text, no visible fill and no
        ''' visible outline.
        ''' </summary>
        Private Sub Find_ShapeEmpty(rs As RuleSlides)
            Try
                ' Time is measured only for a scan that finishes: the PerfMonitor entry below sits
                ' inside the same Try, so a scan that ends in the outer Catch records no time.
                Dim sw = Stopwatch.StartNew()
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    ' Cancellation is checked once per slide, so a stop request lets the current
                    ' slide finish before the loop exits.
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.Shapes
                        ' Each shape has its own Try, so a COM error on one shape is logged and
                        ' the scan goes on with the next shape.
                        Try
                            Dim kind As String = ""
                            ' Invisibility is tested first, so a hidden shape that is also empty
                            ' is reported once, as "Invisible shape". Only shapes that are not
                            ' placeholders can be reported as empty. Such a shape needs a text
                            ' frame without text, a fill that is hidden or fully transparent, and
                            ' an outline that is hidden, zero-weight or fully transparent.
                            If shp.Visible = MsoTriState.msoFalse Then
                                kind = "Invisible shape"
                            ElseIf shp.Type <> MsoShapeType.msoPlaceholder AndAlso shp.HasTextFrame AndAlso Not shp.TextFrame.HasText AndAlso
                                (shp.Fill.Visible = MsoTriState.msoFalse OrElse shp.Fill.Transparency = 1.0F) AndAlso
                                (shp.Line.Visible = MsoTriState.msoFalse OrElse shp.Line.Weight = 0 OrElse shp.Line.Transparency = 1.0F) Then
                                kind = "Empty shape"
                            End If
                            ' kind stays empty when neither test matches, and then no finding is
                            ' added for the shape.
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
                    ' The list is built once per slide. Shapes set invisible are left out, so they
                    ' can neither be reported nor hide anything. Each shape is wrapped with its
                    ' rotated coordinates so Covers compares the bounds as drawn. The same list
                    ' gives both the shapes below and the shapes that may cover them.
                    Dim visibleShapes = slideItem.SlideShapes.Where(Function(s) s.Visible <> MsoTriState.msoFalse).Select(Function(s) New ShapeWithRotatedCoords(s)).ToList()
                    For Each below As ShapeWithRotatedCoords In visibleShapes
                        Try
                            Dim reason As String = ""
                            ' CheckShapeValid fills reason, but only its result is used here;
                            ' shapes it rejects are skipped quietly.
                            If Not CheckShapeValid(reason, below.Shape) Then Continue For
                            ' Only shapes that carry visible content go on to the cover test: text
                            ' frames holding text, and tables.
                            If Not ((below.Shape.HasTextFrame AndAlso below.Shape.TextFrame.HasText) OrElse below.Shape.HasTable) Then Continue For
                            ' A cover must sit higher in the z-order (greater ZOrderPosition) and
                            ' be either a picture or a shape with a visible, fully opaque fill,
                            ' and it must take in the whole rotated bounds. Example: a text box at
                            ' z-position 3 lying wholly under a picture at 5 is reported; under a
                            ' shape with 20% fill transparency it is not. FirstOrDefault names the
                            ' first match in list order, which need not be the topmost cover.
                            Dim cover = visibleShapes.FirstOrDefault(Function(above) above.Shape.ZOrderPosition > below.Shape.ZOrderPosition AndAlso
                                                                         (above.Shape.IsPicture OrElse (above.Shape.Fill.Visible = MsoTriState.msoTrue AndAlso above.Shape.Fill.Transparency = 0)) AndAlso
                                                                         above.Covers(below))
                            If cover IsNot Nothing Then
                                ' ShapeRotated is kept alongside Shape so the rotated bounds found
                                ' here stay with the finding. Deletion cannot be undone, hence
                                ' CanUndo False.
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
            ' IsStamp decides which shapes count; the label becomes the finding's group name
            ' through AddDeleteShapeFinding.
            FindAddinShapes(rs, Function(s) s.IsStamp, "Stamp")
        End Sub

        Private Sub Find_ShapeStickyNotes(rs As RuleSlides)
            ' Same scan as for stamps, with IsStickyNote as the test and its own label.
            FindAddinShapes(rs, Function(s) s.IsStickyNote, "Sticky note")
        End Sub

        ''' <summary>
        ''' Shared scan for shapes found by a test function. Every shape in SlideShapes that passes
        ''' isKind gets a delete finding labelled with kind.
        ''' </summary>
        Private Sub FindAddinShapes(rs As RuleSlides, isKind As Func(Of Shape, Boolean), kind As String)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.SlideShapes
                        Try
                            ' An error on one shape is dropped without logging and the scan goes
                            ' on; only a failure of the whole loop reaches the log.
                            If isKind(shp) Then AddDeleteShapeFinding(rs, slideItem.Slide, shp, kind)
                        Catch ex As Exception
                        End Try
                    Next
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Builds the delete finding shared by the empty, invisible, stamp and sticky-note scans.
        ''' The shape's text is added to the display name only when it has any.
        ''' </summary>
        Private Sub AddDeleteShapeFinding(rs As RuleSlides, slide As Slide, shp As Shape, kind As String)
            Dim text As String = ""
            ' Example: a box named "Note" holding "Draft" is shown as Note: "Draft" (names and
            ' texts longer than the set widths are shortened in the middle).
            If shp.HasTextFrame AndAlso shp.TextFrame.HasText Then text = $": ""{shp.TextFrame.TextRange.Text.TruncateMiddle(MaxTruncateMid)}"""
            ' SortName pads the slide number to five digits so a text sort follows slide order:
            ' slide 7 gives "00007", which sorts before slide 12's "00012". It is not "7" after
            ' "12". UniqueNameLocationId then orders shapes within the slide.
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
            ' The fix may run long after the scan, so it first checks through
            ' CheckShapeSlideExists that the slide and shape of the finding still exist.
            If Not CheckShapeSlideExists(actionCmd.FindingItem) Then Return
            DeleteShape(actionCmd.FindingItem)
        End Sub

        ''' <summary>
        ''' Tags on shapes other than the add-in's own (QUAVEVAN*, PP_*).
        ''' </summary>
        Private Sub Find_ShapeHiddenTags(rs As RuleSlides)
            ' False selects every tag that does not match the add-in's own name patterns.
            FindShapeTags(rs, False)
        End Sub

        ''' <summary>
        ''' The add-in's own tags on shapes (QUAVEVAN*, PP_*).
        ''' </summary>
        Private Sub Find_ShapeHiddenTagsQuaveVan(rs As RuleSlides)
            ' True selects only the tags that match the add-in's own name patterns.
            FindShapeTags(rs, True)
        End Sub

        Private Shared Function IsQuaveVanTag(name As String) As Boolean
            ' Under Option Compare Text, Like ignores case, so "quavevan_id" and "pp_Layout" match
            ' as well as their upper-case forms.
            Return name Like "QUAVEVAN*" OrElse name Like "PP_*"
        End Function

        ''' <summary>
        ''' ownTags picks which side of IsQuaveVanTag is collected: a tag is kept when its test
        ''' result equals the flag. Each shape with at least one kept tag gives a single finding
        ''' that lists all of them. The names go in Before so the fix deletes exactly those tags.
        ''' </summary>
        Private Sub FindShapeTags(rs As RuleSlides, ownTags As Boolean)
            Try
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.SlideShapes
                        Try
                            Dim names As New List(Of String)
                            ' The Tags collection is indexed from 1 to Count.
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
            ' Only the tag names recorded at scan time are deleted; tags added since then stay.
            ' Their values are not kept, so the fix cannot be undone.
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
                            ' VB string comparison treats Nothing as equal to "", so a shape with
                            ' no alternative text at all is skipped just like one with an empty
                            ' text.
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
            ' The same late-bound property is written with an empty string to remove the text.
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
                        ' Only the notes page's body placeholder holds the speaker notes text. Its
                        ' other placeholders are skipped by the test below, and so is a body
                        ' placeholder without text.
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
            ' The text is emptied but the placeholder itself stays on the notes page.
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
                        ' Comments are indexed from 1; each comment becomes its own finding, with
                        ' the comment object kept in ObjectToChange for the fix.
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
            ' The comment object stored at scan time is deleted through a late-bound call.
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
                        ' Hidden is read late-bound from the slide's transition settings; only
                        ' msoTrue counts as hidden.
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
            ' Deleting the slide removes all its content; there is no undo (CanUndo False).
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
                ' ObjectToChange is a shape or a text run, reached late-bound. Both expose
                ' ActionSettings, which PowerPoint holds per trigger (mouse click and mouse over).
                ' Each trigger is handled in the loop.
                Dim settings As ActionSettings = f.ObjectToChange.ActionSettings
                For i As Integer = 1 To settings.Count
                    ' Only triggers whose action is a hyperlink are changed; other actions, such
                    ' as running a macro or going to a slide, stay as they are.
                    If settings(i).Action = PpActionType.ppActionHyperlink Then
                        ' Address and SubAddress are cleared before the action is switched off.
                        ' The 0 cast stands for the "no action" member, as the line's own comment
                        ' says.
                        settings(i).Hyperlink.Address = ""
                        settings(i).Hyperlink.SubAddress = ""
                        settings(i).Action = CType(0, PpActionType) ' ppActionNone
                    End If
                Next
                f.Fixed = True
            Catch ex As Exception
                ' No RuleSlides is at hand in a fix, so the log entry names the fix instead of a
                ' rule id.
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
                ' The six bounds are read again on every scan into class fields, so changes to the
                ' settings apply to the next scan. A value CSng cannot convert throws, and the
                ' outer Catch then logs it with no findings for the rule.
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
                            ' Each text shape starts with the body bounds. A title takes the title
                            ' bounds, which win over the footer test. Footer, slide-number and
                            ' date placeholders take the footer bounds.
                            Dim place = "Body", min As Single = MinBodyFontSize, max As Single = MaxBodyFontSize
                            If shp.IsTitle(slideItem.Slide) Then
                                place = "Title" : min = MinTitleFontSize : max = MaxTitleFontSize
                            ElseIf shp.Type = MsoShapeType.msoPlaceholder AndAlso {PpPlaceholderType.ppPlaceholderFooter, PpPlaceholderType.ppPlaceholderSlideNumber, PpPlaceholderType.ppPlaceholderDate}.Contains(shp.PlaceholderFormat.Type) Then
                                place = "Footer" : min = MinFooterFontSize : max = MaxFooterFontSize
                            End If

                            ' runIndex counts every run, blank ones included, so the four-digit
                            ' number in SortName follows the run's position in the shape. Example:
                            ' run 3 gives "(0003)".
                            Dim runIndex As Integer = 0
                            For Each run As TextRange In shp.TextFrame.TextRange.Runs
                                runIndex += 1
                                ' Runs made only of whitespace are skipped, since their size shows
                                ' nothing.
                                If run.Text.Trim = "" Then Continue For
                                Dim size As Single = run.Font.Size
                                ' A run is reported only when its size is strictly outside the
                                ' range; the fix value is the bound it crossed. Example with body
                                ' bounds 12 to 28: a 10pt run gives fixTo 12, a 32pt run gives 28,
                                ' and a run of exactly 12 or 28pt is not reported. Each run gives
                                ' its own finding, with the old size in Before for undo.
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

#Region "Layout, punctuation, language and file size"
        ''' <summary>
        ''' A shape's left or top edge lying within the settings' maximum variation of the same edge
        ''' of a shape before it on the slide, without matching it. The fix lines it up with that edge.
        ''' </summary>
        Private Sub Find_ShapeAlignment(rs As RuleSlides)
            Try
                ' maxAlign is the largest gap, in points, that still counts as a near-miss to be
                ' aligned.
                Dim maxAlign = CSng(FindConfigItemByKey(Id_MaxShapeAlign).Value)
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    Dim shapes = slideItem.Shapes
                    ' Shapes are compared only with those before them in the collection, so the
                    ' first one serves only as a reference. Example: the third shape (index 2) is
                    ' compared with indexes 0 and 1.
                    For i = 1 To shapes.Count - 1
                        ' Left and Top are checked separately, so one shape can give two findings.
                        ' The edge name is later used as a property name.
                        For Each edge In {"Left", "Top"}
                            ' CallByName reads the property named by edge late-bound, so one code
                            ' path serves both edges.
                            Dim value As Single = CallByName(shapes(i), edge, CallType.Get)
                            ' An earlier shape counts when its edge differs by more than 0.01pt
                            ' (not already aligned) and by no more than maxAlign. Example with
                            ' maxAlign 5: left 100 beside an earlier 103 gives a finding with
                            ' target 103; beside 100.005 it is treated as aligned. Beside 110
                            ' there is no finding. The first such shape in order is used, even if
                            ' a later one is closer. A shape already matching one shape is still
                            ' reported when another lies within range.
                            Dim other = shapes.Take(i).FirstOrDefault(Function(o) Math.Abs(CallByName(o, edge, CallType.Get) - value) > 0.01 AndAlso Math.Abs(CallByName(o, edge, CallType.Get) - value) <= maxAlign)
                            If other Is Nothing Then Continue For
                            Dim target As Single = CallByName(other, edge, CallType.Get)
                            AddFinding(rs, New FindingItem With {
                                .GroupName = $"{edge} edge within {FormatNumberAsString(maxAlign)}pt of another → align",
                                .Name = $"{shapes(i).Name.TruncateMiddle(21)}: {FormatNumberAsString(value)}pt → {FormatNumberAsString(target)}pt ({other.Name.TruncateMiddle(21)})",
                                .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {shapes(i).UniqueNameLocationId}",
                                .Slide = slideItem.Slide,
                                .Shape = shapes(i),
                                .Metadata = edge,
                                .Before = value,
                                .After = target,
                                .FixCommand = New ActionCommand(AddressOf Fix_ShapeEdge),
                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                .CanUndo = True})
                        Next
                    Next
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_ShapeEdge(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            ' The same command fixes and undoes: when not yet fixed it writes After (the other
            ' shape's edge), when fixed it writes Before (the edge found). Fixed then flips.
            CallByName(f.Shape, f.Metadata, CallType.Let, If(f.Fixed, f.Before, f.After))
            f.Fixed = Not f.Fixed
        End Sub

        Private Sub Fix_SlideTransition(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            ' Same toggle as the other undoable fixes, here on the slide's entry effect, set
            ' late-bound.
            CObj(f.Slide).SlideShowTransition.EntryEffect = If(f.Fixed, f.Before, f.After)
            f.Fixed = Not f.Fixed
        End Sub

        ''' <summary>
        ''' Adds the full stop a bullet point lacks, or removes the one it should not have (again
        ''' when undone). The paragraph is found by its number, as earlier fixes may have moved it.
        ''' </summary>
        Private Sub Fix_BulletFullStop(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            ' Metadata holds the paragraph number. TrimText drops trailing spaces and line ends,
            ' so the test looks at the last visible character.
            Dim para = f.Shape.TextFrame.TextRange.Paragraphs(f.Metadata).TrimText()
            ' The change depends on the text as it is now, not on Before or After. A paragraph
            ' ending in "." loses it, and any other gains one, so running the command again undoes
            ' it.
            If para.Text.EndsWith(".") Then para.Characters(para.Length, 1).Delete() Else para.InsertAfter(".")
            f.Fixed = Not f.Fixed
        End Sub

        ''' <summary>
        ''' Text runs whose proofing language is not the presentation text language of the settings.
        ''' </summary>
        Private Sub Find_SlideProofingLanguage(rs As RuleSlides)
            Try
                Dim wanted As String = FindConfigItemByKey(Id_DefaultLanguageOverride).Value
                ' The setting holds a language name, so every MsoLanguageID is turned into its
                ' name and the first match is taken. If none matches, FirstOrDefault leaves the
                ' enum's default value.
                Dim wantedId = [Enum].GetValues(GetType(MsoLanguageID)).Cast(Of MsoLanguageID)().FirstOrDefault(Function(id) CommonBL.LanguageAsString(id) = wanted)
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.SlideShapesCellsExclPPP
                        If Not (shp.HasTextFrame AndAlso shp.TextFrame.HasText) Then Continue For
                        For Each run As TextRange In shp.TextFrame.TextRange.Runs
                            ' Names, not ids, are compared, and under Option Compare Text case is
                            ' ignored. Runs whose names are the same are not reported even when
                            ' their ids differ.
                            Dim language = CommonBL.LanguageAsString(run.LanguageID)
                            If run.Text.Trim = "" OrElse language = wanted Then Continue For
                            AddFinding(rs, New FindingItem With {
                                .GroupName = $"Language {language} → {wanted}",
                                .Name = $"""{run.Text.Truncate(MaxTruncateText, True)}""",
                                .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId} ({run.Start.ToString.PadLeft(4, "0"c)})",
                                .Slide = slideItem.Slide,
                                .Shape = shp,
                                .TextRange = run,
                                .Before = run.LanguageID,
                                .After = wantedId,
                                .FixCommand = New ActionCommand(AddressOf Fix_Language),
                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                .CanUndo = True})
                        Next
                    Next
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_Language(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            ' The run kept at scan time gets After when not yet fixed and Before on undo; Fixed
            ' then flips.
            f.TextRange.LanguageID = If(f.Fixed, f.Before, f.After)
            f.Fixed = Not f.Fixed
        End Sub

        ''' <summary>
        ''' Spacing around a slash between words, between sentences, or around a colon between
        ''' numbers, that is not what the settings say: SlashSpacing and ColonSpacing hold the spaces
        ''' wanted on each side, SentenceSpacing those after a sentence. One finding per paragraph;
        ''' Before holds the pattern the fix rewrites.
        ''' </summary>
        Private Sub Find_TextSpacing(rs As RuleSlides)
            Try
                ' All three settings are read on every call, whichever rule runs. Each becomes a
                ' count of spaces that Space() below turns into the wanted text.
                SlashSpacing = If(FindConfigItemByKey(Id_SlashSpacing).Value = "One space", 1, 0)
                SentenceSpacing = If(FindConfigItemByKey(Id_SentenceSpacing).Value = "Two spaces", 2, 1)
                ColonSpacing = If(FindConfigItemByKey(Id_ColonSpacing).Value = "One space", 1, 0)
                Dim pattern As String, spacing As String
                ' The rule id picks the pattern and the wanted text; any rule other than the slash
                ' and sentence ones takes the colon pattern.
                Select Case rs.RuleItem.Id
                    Case Id_SlashSpacing
                        ' The pattern takes the slash with any spaces around it, between word
                        ' characters. Example with SlashSpacing 0: in "and / or" the match " / "
                        ' differs from "/" and is reported.
                        pattern = "(?<=\w) */ *(?=\w)" : spacing = Space(SlashSpacing) & "/" & Space(SlashSpacing)
                    Case Id_SentenceSpacing
                        ' The pattern takes the spaces after a word character and ., ! or ?,
                        ' before a capital letter. Example with one space wanted: "Done.  Next"
                        ' matches two spaces and is reported; "e.g. this" is not matched, as no
                        ' capital follows.
                        pattern = "(?<=\w[.!?]) +(?=[A-Z])" : spacing = Space(SentenceSpacing)
                    Case Else
                        ' The pattern takes a colon with its spaces between digits. Example with
                        ' ColonSpacing 0: "10 : 30" matches " : ", which is reported; "10:30"
                        ' already equals ":".
                        pattern = "(?<=\d) *: *(?=\d)" : spacing = Space(ColonSpacing) & ":" & Space(ColonSpacing)
                End Select
                For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                    If Not rs.Continue Then Exit For
                    For Each shp As Shape In slideItem.SlideShapesCellsExclPPP
                        If Not (shp.HasTextFrame AndAlso shp.TextFrame.HasText) Then Continue For
                        For p = 1 To shp.TextFrame.TextRange.Paragraphs.Count
                            Dim para = shp.TextFrame.TextRange.Paragraphs(p)
                            ' Only the first wrong match is shown, giving one finding per
                            ' paragraph. The fix later rewrites every wrong match in it.
                            Dim wrong = Regex.Matches(para.Text, pattern).Cast(Of Match)().FirstOrDefault(Function(m) m.Value <> spacing)
                            If wrong Is Nothing Then Continue For
                            AddFinding(rs, New FindingItem With {
                                .GroupName = $"{rs.RuleItem.Name} → ""{spacing}""",
                                .Name = $"""{wrong.Value}"" in ""{para.Text.Trim.Truncate(MaxTruncateText, True)}""",
                                .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId} ({p.ToString.PadLeft(4, "0"c)})",
                                .Slide = slideItem.Slide,
                                .Shape = shp,
                                .TextRange = para,
                                .Metadata = p,
                                .Before = pattern,
                                .After = spacing,
                                .FixCommand = New ActionCommand(AddressOf Fix_TextSpacing),
                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                .CanUndo = False})
                        Next
                    Next
                Next
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Rewrites every wrong spacing of the paragraph, last first, so the earlier places keep their
        ''' positions.
        ''' </summary>
        Private Sub Fix_TextSpacing(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            ' Already fixed findings return early, so the fix runs once and has no undo.
            If Not CheckShapeSlideExists(f) OrElse f.Fixed Then Return
            Dim para = f.Shape.TextFrame.TextRange.Paragraphs(f.Metadata)
            Dim spacing As String = f.After
            ' Matches are replaced from last to first, so a replacement of another length cannot
            ' shift the places still to come. Characters counts from 1, hence Index + 1. Example:
            ' with no spaces wanted, in "a / b / c" the match at index 5 becomes "/" first, and
            ' the one at index 1 still starts where it was found.
            For Each m In Regex.Matches(para.Text, CStr(f.Before)).Cast(Of Match)().Reverse()
                If m.Value <> spacing Then para.Characters(m.Index + 1, m.Length).Text = spacing
            Next
            f.Fixed = True
        End Sub

        ''' <summary>
        ''' Pictures whose image, as saved in the file, is larger than the settings' size. A copy of
        ''' the presentation is saved to read the images from; a picture is matched to its shape by id.
        ''' </summary>
        Private Sub Find_LargeImages(rs As RuleSlides)
            ' A GUID file name in the temp folder keeps the copy from clashing with other files or
            ' runs.
            Dim copy = System.IO.Path.Combine(System.IO.Path.GetTempPath(), $"{Guid.NewGuid}.pptx")
            Try
                Dim minSize = CInt(FindConfigItemByKey(Id_MinImageSize).Value)
                ' SaveCopyAs writes the presentation as it is now, unsaved edits included, while
                ' the open document stays as it is. The copy is then opened read-only.
                AddinCore.Appl.ActivePresentation.SaveCopyAs(copy)
                Using doc = PresentationDocument.Open(copy, False)
                    ' SlideIdList is in slide order, so SlideIndex - 1 finds the slide's
                    ' relationship id and, from it, its part.
                    Dim slideIds = doc.PresentationPart.Presentation.SlideIdList.Elements(Of DocumentFormat.OpenXml.Presentation.SlideId)().ToList()
                    For Each slideItem As SlideWithMetadata In rs.SlideCollection.Slides
                        If Not rs.Continue Then Exit For
                        Dim part As SlidePart = doc.PresentationPart.GetPartById(slideIds(slideItem.Slide.SlideIndex - 1).RelationshipId)
                        For Each pic In part.Slide.Descendants(Of DocumentFormat.OpenXml.Presentation.Picture)()
                            ' The size is the byte length of the embedded image part,
                            ' whole-divided by 1024. Example: 1,535 bytes gives 1 KB.
                            Dim size = part.GetPartById(pic.BlipFill.Blip.Embed).GetStream().Length \ 1024
                            ' The picture is tied to its live shape by the drawing id, which
                            ' matches Shape.Id.
                            Dim shp = slideItem.Shapes.FirstOrDefault(Function(s) s.Id = pic.NonVisualPictureProperties.NonVisualDrawingProperties.Id.Value)
                            ' Only sizes strictly above the setting count. Example with 500: a 500
                            ' KB image is not reported, a 501 KB one is. Pictures with no matching
                            ' shape in slideItem.Shapes are skipped.
                            If size <= minSize OrElse shp Is Nothing Then Continue For
                            AddFinding(rs, New FindingItem With {
                                .GroupName = $"Images over {minSize} KB → compress",
                                .Name = $"{size} KB {shp.Name.TruncateMiddle(21)}",
                                .SortName = $"{CStr(slideItem.Slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId}",
                                .Slide = slideItem.Slide,
                                .Shape = shp,
                                .Before = size,
                                .FixCommand = New ActionCommand(AddressOf Fix_CompressImage),
                                .ShowMenuOptions = FindingItem.MenuOptions.Compress,
                                .CanUndo = False})
                        Next
                    Next
                End Using
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            Finally
                ' The temp copy is deleted whether the scan succeeds or fails. File.Delete raises
                ' no error when the copy was never written.
                System.IO.File.Delete(copy)
            End Try
        End Sub

        ''' <summary>
        ''' Selects the picture and opens PowerPoint's own Compress Pictures on it.
        ''' </summary>
        Private Sub Fix_CompressImage(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            ' The picture is selected first, since Compress Pictures works on the current
            ' selection.
            f.Shape.Select()
            ' Fixed is not set here: the outcome is left to the choices made in PowerPoint's
            ' dialog.
            AddinCore.ButtonActions("PicturesCompress", Nothing, False, False, Guid.Empty, False)
        End Sub
#End Region

#Region "Colour rule helpers"
        ''' <summary>
        ''' Text and outline colours of one shape for the colour rules. For the layout style rule it
        ''' collects the text runs of a placeholder whose font (name or size) is not the one of the
        ''' matching placeholder on the slide's layout: 1 for the title, 2 for the body.
        ''' </summary>
        Private Sub HighlightText(rs As RuleSlides, shp As Shape, slide As Slide, txtOfSld As ConcurrentDictionary(Of TextRange, Integer))
            Try
                ' The rule id decides what is checked. The three colour rules check text and
                ' outline colour, and the layout style rule compares fonts with the layout. Other
                ' rules do nothing here, and any error is dropped.
                Select Case rs.RuleItem.Id
                    Case Id_RuleColorNonTheme, Id_RuleColorBW, Id_RuleColorThemeRGB
                        CheckShapeColorText(rs, shp, slide)
                        CheckShapeColorLine(rs, shp, slide)
                    Case Id_RuleLayoutStyles
                        Dim layoutShape = LayoutPlaceholder(shp, slide)
                        ' Shapes with no matching layout placeholder, or no text, are left out of
                        ' the layout comparison.
                        If layoutShape Is Nothing OrElse Not shp.TextFrame.HasText Then Return
                        ' The layout placeholder's first character stands for its font, so a
                        ' layout placeholder with mixed fonts is judged by its opening text.
                        Dim layoutFont = layoutShape.TextFrame.TextRange.Characters(1).Font
                        For Each run As TextRange In shp.TextFrame.TextRange.Runs
                            ' A run is recorded when its font name (compared without case, under
                            ' Option Compare Text) or its size differs. The dictionary indexer
                            ' overwrites, so a run met twice keeps one entry.
                            If run.Font.Name <> layoutFont.Name OrElse run.Font.Size <> layoutFont.Size Then txtOfSld(run) = If(shp.IsTitle(slide), 1, 2)
                        Next
                End Select
            Catch ex As Exception
            End Try
        End Sub

        ''' <summary>
        ''' The placeholder of the same type on the slide's layout, or Nothing when shp is not a
        ''' placeholder or the layout has none of its type.
        ''' </summary>
        Private Function LayoutPlaceholder(shp As Shape, slide As Slide) As Shape
            ' Shapes that are not placeholders have no layout counterpart.
            If shp.Type <> MsoShapeType.msoPlaceholder Then Return Nothing
            For Each layoutShape As Shape In slide.CustomLayout.Shapes
                ' The first layout placeholder of the same type is returned. With two body
                ' placeholders on the layout, both slide bodies are matched to the first.
                If layoutShape.Type = MsoShapeType.msoPlaceholder AndAlso layoutShape.PlaceholderFormat.Type = shp.PlaceholderFormat.Type Then Return layoutShape
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Text margins that are not the preset the settings name (Shape Margins presets): shapes
        ''' other than titles for the shape margin rule, titles for the title margin rule, and table
        ''' cells (handed on by CheckShape) for the cell margin rule. Other rules pass through.
        ''' </summary>
        Private Sub CheckMarginsShape(rs As RuleSlides, shp As Shape, slide As Slide, Optional isCell As Boolean = False)
            Try
                Dim key As String = Nothing
                ' Each margin rule claims its own kind of shape: non-title shapes, titles, or
                ' cells. A key left as Nothing means the shape is not checked for this rule.
                Select Case rs.RuleItem.Id
                    Case Id_RuleShapeMargins
                        If Not isCell AndAlso Not shp.IsTitle(slide) Then key = Id_ShapeMargins
                    Case Id_RuleShapeTitleMargins
                        If Not isCell AndAlso shp.IsTitle(slide) Then key = Id_TitleMargins
                    Case Id_RuleCellMargins
                        If isCell Then key = Id_TableMargins
                End Select
                If key Is Nothing Then Return
                Dim preset As String = ConfigDictionary(key)
                ' The preset name in the settings must be a MarginTypes member; if not, Enum.Parse
                ' throws and the error is logged.
                Dim wanted = My.Settings.MarginsNew.GetMargins([Enum].Parse(GetType(MarginTypes), preset))
                Dim tf = shp.TextFrame
                ' PowerPoint gives margins in points; dividing by UnitsCm turns them into the
                ' centimetres the presets use.
                Dim found As New MarginsNew(tf.MarginTop / MarginsLogic.UnitsCm, tf.MarginBottom / MarginsLogic.UnitsCm, tf.MarginLeft / MarginsLogic.UnitsCm, tf.MarginRight / MarginsLogic.UnitsCm)
                ' Within 0.01cm, so PowerPoint's own insets (0.254cm and 0.127cm) count as Normal.
                Dim same = Function(m As MarginsNew) Math.Abs(found.Top - m.Top) < 0.01 AndAlso Math.Abs(found.Bottom - m.Bottom) < 0.01 AndAlso
                                                     Math.Abs(found.Left - m.Left) < 0.01 AndAlso Math.Abs(found.Right - m.Right) < 0.01
                If same(wanted) Then Return
                ' The margins found are labelled by the first member, in declaration order, that
                ' is Mixed or whose preset matches them. Mixed thus labels margins that match no
                ' preset declared before it. The label only names the group.
                Dim foundType = [Enum].GetValues(GetType(MarginTypes)).Cast(Of MarginTypes)().Where(Function(t) t = MarginTypes.Mixed OrElse same(My.Settings.MarginsNew.GetMargins(t))).First()
                AddFinding(rs, New FindingItem With {
                    .GroupName = $"Margins {foundType} → {preset}",
                    .Name = $"{If(isCell, "Table cell", shp.Name.TruncateMiddle(21))}{If(tf.HasText, $": ""{tf.TextRange.Text.TruncateMiddle(MaxTruncateMid)}""", "")}",
                    .SortName = $"{CStr(slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId}",
                    .Slide = slide,
                    .Shape = shp,
                    .Before = found,
                    .After = wanted,
                    .FixCommand = New ActionCommand(AddressOf Fix_Margins),
                    .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                    .CanUndo = True})
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Fix_Margins(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            ' Same toggle as the other undoable fixes: the wanted preset when not yet fixed, the
            ' margins found on undo.
            MarginsLogic.SetMargin(f.Shape, If(f.Fixed, f.Before, f.After))
            f.Fixed = Not f.Fixed
        End Sub

        ''' <summary>
        ''' A shape whose rotated bounds reach past the boundary the settings name: the slide or its
        ''' No Fly Zone. The fix moves it inside; with squeeze set, a shape larger than the boundary
        ''' is also made to fit, and without it such a shape is moved to the boundary's left or top.
        ''' </summary>
        Private Sub CheckShapeOutsideBoundary(rs As RuleSlides, shp As Shape, slide As Slide)
            Try
                Dim boundary As String = ConfigDictionary(Id_ShapeOutsideBoundary)
                ' True asks for the No Fly Zone area instead of the whole slide; any other setting
                ' text means the slide.
                Dim area = Features.ShapeFunctions.SlideArea(boundary = "No Fly Zone")
                Dim r = shp.RotatedCoords()
                ' A shape whose rotated bounds lie wholly inside, touching the edges included, is
                ' not reported.
                If r.Left >= area.Left AndAlso r.Top >= area.Top AndAlso r.Right <= area.Right AndAlso r.Bottom <= area.Bottom Then Return
                Dim squeeze = CBool(ConfigDictionary(Id_ShapeOutsideBoundarySqueeze))
                ' With squeeze set, the size is cut down to the area; without it, the size found
                ' is kept.
                Dim width = If(squeeze, Math.Min(r.Width, area.Width), r.Width)
                Dim height = If(squeeze, Math.Min(r.Height, area.Height), r.Height)
                ' Each axis is clamped to the area: the left edge is max(area.Left, min(r.Left,
                ' area.Right - width)). Example on a slide 0 to 960 wide: left 900, width 100
                ' gives 860. With width 1000 and no squeeze, area.Right - width is -40, so the
                ' left edge becomes 0.
                Dim target As New RectangleSingle(Math.Max(area.Left, Math.Min(r.Left, area.Right - width)), Math.Max(area.Top, Math.Min(r.Top, area.Bottom - height)), width, height)
                AddFinding(rs, New FindingItem With {
                    .GroupName = $"Shape outside {boundary} → {If(target.SameSize(r, 0.01), "move", "squeeze")} inside",
                    .Name = shp.Name.TruncateMiddle(21),
                    .SortName = $"{CStr(slide.SlideNumber).PadLeft(5, "0"c)} {shp.UniqueNameLocationId}",
                    .Slide = slide,
                    .Shape = shp,
                    .Before = r,
                    .After = target,
                    .FixCommand = New ActionCommand(AddressOf Fix_ShapeOutsideBoundary),
                    .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                    .CanUndo = True})
            Catch ex As Exception
            End Try
        End Sub

        Private Sub Fix_ShapeOutsideBoundary(actionCmd As ActionCommand)
            Dim f = actionCmd.FindingItem
            If Not CheckShapeSlideExists(f) Then Return
            ' After is the target when not yet fixed; Before, the rotated bounds found, puts the
            ' shape back on undo.
            Dim rc As RectangleSingle = If(f.Fixed, f.Before, f.After)
            ' The rectangle is in rotated coordinates, so MoveRotatedShape is used to place the
            ' shape as drawn.
            f.Shape.MoveRotatedShape(rc.Left, rc.Top, rc.Width, rc.Height)
            f.Fixed = Not f.Fixed
        End Sub

        ''' <summary>
        ''' Gives text the font of the matching placeholder on the slide's layout.
        ''' </summary>
        Private Sub Fix_RedefineTextFontFromLayout(actionCmd As ActionCommand)
            Try
                Dim f = actionCmd.FindingItem
                If Not CheckShapeSlideExists(f) Then Return
                ' A run's Parent is its text frame and that frame's Parent is the shape, so the
                ' run leads back to the shape whose layout placeholder is wanted.
                Dim layoutShape = LayoutPlaceholder(f.TextRange.Parent.Parent, f.Slide)
                ' With no matching layout placeholder nothing changes, and the finding stays
                ' unfixed.
                If layoutShape Is Nothing Then Return
                Dim layoutFont = layoutShape.TextFrame.TextRange.Characters(1).Font
                f.TextRange.Font.Name = layoutFont.Name
                f.TextRange.Font.Size = layoutFont.Size
                ' Only name and size are taken from the layout, as in the check. The old font is
                ' not restored on undo.
                f.Fixed = True
            Catch ex As Exception
            End Try
        End Sub

        Private Sub Fix_ConvertNumbers(actionCmd As ActionCommand)
            ' Number findings are fixed the same way, by giving their text the layout
            ' placeholder's font name and size.
            Fix_RedefineTextFontFromLayout(actionCmd)
        End Sub
#End Region

    End Class
End Namespace
