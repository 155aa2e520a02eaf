' Proofing checks for paragraph indents, bullet full stops and slide transitions, the fix handlers
' they attach, and the confidentiality rule category, all as members of the vmProofing view model.
' Each finder walks the slides and shapes of a RuleSlides and compares text formatting with values
' read through FindConfigItemByKey. It reports each mismatch through AddFinding as a FindingItem
' that carries captured data in Metadata or Before/After, plus a FixCommand. Fix_Indents and
' Fix_SlideTitleSize read FindingItem.Fixed to choose between applying the target and restoring
' the captured original, then flip Fixed, so a second call undoes the first. Rules_Confidentiality
' only wires rule ids to finder methods, and finders time themselves with PerfMonitor.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports NetOffice
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Features.Painter
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other

Namespace ProofingLib.ViewModels
    Partial Public Class vmProofing
        Inherits BaseModel
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Reports paragraphs whose left or first-line indent strays from the per-level targets in
        ''' configuration. It first scans every slide and shape into a dictionary of
        ''' ParagraphIndents, then turns each entry into a FindingItem. Each finding is grouped by
        ''' bullet type, level and target indent, and has Fix_Indents as its fix.
        ''' </summary>
        Private Sub Find_ShapeIndents(rs As RuleSlides)
            Try
                Dim sw = Stopwatch.StartNew()

                ' Every configured indent and gap is multiplied by this factor, chosen by
                ' CommonBL.IsMetric, before it is compared with ParagraphFormat values. The report
                ' divides by it again to show the target in the user's unit.
                Dim sizeConverter As Single = If(CommonBL.IsMetric, CustomControls.Length.PointsToCm, CustomControls.Length.PointsToInch)

                ' Target left indents for bulleted paragraphs, keyed by indent level 1 to 9. A
                ' paragraph level outside that range makes the lookup throw KeyNotFoundException,
                ' which the outer Catch logs, ending the whole scan.
                Dim indentBullets As New Dictionary(Of Integer, Single) From {
                   {1, CSng(FindConfigItemByKey(Id_BulletListIndentL1).Value) * sizeConverter},
                   {2, CSng(FindConfigItemByKey(Id_BulletListIndentL2).Value) * sizeConverter},
                   {3, CSng(FindConfigItemByKey(Id_BulletListIndentL3).Value) * sizeConverter},
                   {4, CSng(FindConfigItemByKey(Id_BulletListIndentL4).Value) * sizeConverter},
                   {5, CSng(FindConfigItemByKey(Id_BulletListIndentL5).Value) * sizeConverter},
                   {6, CSng(FindConfigItemByKey(Id_BulletListIndentL6).Value) * sizeConverter},
                   {7, CSng(FindConfigItemByKey(Id_BulletListIndentL7).Value) * sizeConverter},
                   {8, CSng(FindConfigItemByKey(Id_BulletListIndentL8).Value) * sizeConverter},
                   {9, CSng(FindConfigItemByKey(Id_BulletListIndentL9).Value) * sizeConverter}
                   }

                ' Same per-level table for numbered lists. A paragraph uses it only when its
                ' bullet type is msoBulletNumbered, and uses the bullet table above otherwise.
                Dim indentNumbers As New Dictionary(Of Integer, Single) From {
                   {1, CSng(FindConfigItemByKey(Id_NumberListIndentL1).Value) * sizeConverter},
                   {2, CSng(FindConfigItemByKey(Id_NumberListIndentL2).Value) * sizeConverter},
                   {3, CSng(FindConfigItemByKey(Id_NumberListIndentL3).Value) * sizeConverter},
                   {4, CSng(FindConfigItemByKey(Id_NumberListIndentL4).Value) * sizeConverter},
                   {5, CSng(FindConfigItemByKey(Id_NumberListIndentL5).Value) * sizeConverter},
                   {6, CSng(FindConfigItemByKey(Id_NumberListIndentL6).Value) * sizeConverter},
                   {7, CSng(FindConfigItemByKey(Id_NumberListIndentL7).Value) * sizeConverter},
                   {8, CSng(FindConfigItemByKey(Id_NumberListIndentL8).Value) * sizeConverter},
                   {9, CSng(FindConfigItemByKey(Id_NumberListIndentL9).Value) * sizeConverter}
                   }

                Dim indentBulletGap = FindConfigItemByKey(Id_BulletGap).Value * sizeConverter
                Dim indentNumberGap = FindConfigItemByKey(Id_NumberListGap).Value * sizeConverter
                Dim noBulletListIndent = CBool(FindConfigItemByKey(Id_NoBulletListIndent).Value)

                ' Labels that open each group name in the report, one per MsoBulletType case
                ' handled further down.
                Const bulletTypeMixed = "Mixed"
                Const bulletTypeNone = "No Bullet"
                Const bulletTypeBullet = "Bullet"
                Const bulletTypeNumbered = "Numbered"
                Const bulletTypePicture = "Picture Bullet"

                ' Gap per bullet type; the expected first-line indent is the negative of this
                ' value, stored as TargetFirstLineIndent below. Only these four types are keys, so
                ' a paragraph of any other bullet type, such as msoBulletMixed, throws on lookup
                ' and the outer Catch logs it.
                Dim bulletGap As New Dictionary(Of Integer, Single) From {
                   {MsoBulletType.msoBulletNone, CSng(FindConfigItemByKey(Id_BulletGap).Value) * sizeConverter},
                   {MsoBulletType.msoBulletUnnumbered, CSng(FindConfigItemByKey(Id_BulletGap).Value) * sizeConverter},
                   {MsoBulletType.msoBulletNumbered, CSng(FindConfigItemByKey(Id_NumberListGap).Value) * sizeConverter},
                   {MsoBulletType.msoBulletPicture, CSng(FindConfigItemByKey(Id_BulletGap).Value) * sizeConverter}
                   }

                ' One entry per bullet type, slide number, indent level, shape and paragraph, for
                ' example "msoBulletUnnumbered~3~2~5~4". Each paragraph keeps its own captured
                ' indents.
                Dim results As New Dictionary(Of String, ParagraphIndents)

                ' Enumerable.All stops at the first False, so both lambdas return True to visit
                ' every slide and every shape; All is used here only for its iteration.
                rs.SlideCollection.Slides.All(
                    Function(s)
                        Return s.Shapes _
                        .All(
                            Function(shape)
                                Dim finding As String = ""
                                If CheckShapeValid(finding, shape) Then
                                    ' Shapes without a text frame and footer placeholders are
                                    ' skipped; a shape whose PlaceholderFormat is Nothing counts
                                    ' as not a footer and is checked.
                                    If shape.HasTextFrame AndAlso (shape.PlaceholderFormat Is Nothing OrElse
                                        Not shape.PlaceholderFormat.ContainedType = PpPlaceholderType.ppPlaceholderFooter) Then
                                        If shape.TextFrame.HasText = True Then
                                            ' Single-paragraph shapes are never checked. The
                                            ' paragraph count comes from TextFrame, while the
                                            ' paragraphs themselves are read through TextFrame2
                                            ' below, both indexed from 1.
                                            If shape.TextFrame.TextRange.Paragraphs.Count > 1 Then
                                                Dim slide As Slide = shape.Parent
                                                Dim bulletsCount As Integer = 0
                                                Dim bulletsUnique As Integer = 0
                                                Dim currentBullet As String = ""
                                                Dim p As Integer
                                                For p = 1 To shape.TextFrame.TextRange.Paragraphs.Count
                                                    Dim para As TextRange2 = shape.TextFrame2.TextRange.Paragraphs(p)

                                                    ' Only paragraphs more than .15pt from their target indents are recorded.
                                                    If Math.Abs(para.ParagraphFormat.LeftIndent - If(para.ParagraphFormat.Bullet.Type = MsoBulletType.msoBulletNumbered, indentNumbers(para.IndentLevel), indentBullets(para.IndentLevel))) > .15 OrElse Math.Abs(para.ParagraphFormat.FirstLineIndent + bulletGap(para.ParagraphFormat.Bullet.Type)) > .15 Then
                                                        ' Worked case: with a level-2 bullet target of 36
                                                        ' and a gap of 18, LeftIndent 36.1 with
                                                        ' FirstLineIndent -18 differs by 0.1 and 0, so it is
                                                        ' skipped. LeftIndent 40 differs by 4 and reaches
                                                        ' this branch.
                                                        Dim indentLevel As Integer = para.IndentLevel
                                                        ' When the NoBulletListIndent setting is on, nothing
                                                        ' is recorded and the rule reports no findings.
                                                        ' Otherwise only paragraphs with a visible bullet
                                                        ' are kept.
                                                        If Not noBulletListIndent Then
                                                            If para.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue Then
                                                                bulletsCount = bulletsCount + 1
                                                                ' NB: This may not be the final bullet type for this indent level, depending on other slides, etc
                                                                Dim bulletKey As String = para.ParagraphFormat.Bullet.Type.ToString & "~" & slide.SlideNumber & "~" & indentLevel & "~" & shape.Id & "~" & p
                                                                ' The key ends with shape Id and paragraph index, so
                                                                ' each paragraph in one scan has its own key. The
                                                                ' update branch runs only if the same shape and
                                                                ' paragraph are met again, and then refreshes the
                                                                ' range and raises Count.
                                                                If results.ContainsKey(bulletKey) Then
                                                                    results(bulletKey).TextRange = para.ToTextRange
                                                                    results(bulletKey).Count = results(bulletKey).Count + 1
                                                                    results(bulletKey).Paragraph = p
                                                                Else
                                                                    ' Captures both the current indents, which
                                                                    ' Fix_Indents restores on undo, and the targets it
                                                                    ' applies. TargetFirstLineIndent is the negated gap,
                                                                    ' e.g. -18 for a gap of 18.
                                                                    Dim indents As New ParagraphIndents With {
                                                                .Slide = slide,
                                                                .Shapes = New List(Of PowerPointApi.Shape) From {shape},
                                                                .BulletType = para.ParagraphFormat.Bullet.Type,
                                                                .IndentLevel = indentLevel,
                                                                .CurrentLeftIndent = para.ParagraphFormat.LeftIndent,
                                                                .CurrentFirstLineIndent = para.ParagraphFormat.FirstLineIndent,
                                                                .TargetLeftIndent = If(para.ParagraphFormat.Bullet.Type = MsoBulletType.msoBulletNumbered, indentNumbers(indentLevel), indentBullets(indentLevel)),
                                                                .TargetFirstLineIndent = -bulletGap(para.ParagraphFormat.Bullet.Type),
                                                                .TextRange = para.ToTextRange,
                                                                .Count = 1,
                                                                .Paragraph = p
                                                                }
                                                                    results.Add(bulletKey, indents)
                                                                    bulletsUnique = bulletsUnique + 1
                                                                End If
                                                            End If
                                                        End If
                                                    Else
                                                        Debug.Print(p)
                                                    End If

                                                Next

                                            End If

                                        End If

                                    End If
                                End If

                                Return True
                            End Function)

                    End Function)

                ' Errors while building findings are logged with an "-A" suffix on the rule id,
                ' separating them from scan errors. PerfMonitor time is recorded only when this
                ' loop completes.
                Try
                    ' Keys are unique, so the key text alone decides the order and the Count term
                    ' never changes it. The bullet type name comes first, then the slide number
                    ' compared as text, so slide 10 precedes slide 2 here.
                    For Each entry As KeyValuePair(Of String, ParagraphIndents) In _
                        (From e In results Order By e.Key Ascending, e.Value.Count Descending Select e)

                        Dim typeDesc As String = "Bullet"
                        ' The shown target is the level's configured indent, the same value the
                        ' paragraph was compared with.
                        Dim value As Single = If(entry.Value.BulletType = MsoBulletType.msoBulletNumbered, indentNumbers(entry.Value.IndentLevel), indentBullets(entry.Value.IndentLevel))
                        Dim slide = entry.Value.Slide
                        Select Case entry.Value.BulletType
                            Case MsoBulletType.msoBulletMixed
                                typeDesc = bulletTypeMixed
                            ' For paragraphs without a bullet, the gap is subtracted from the
                            ' label value: a target of 36 and a gap of 18 give 36 - 18 = 18 before
                            ' unit conversion.
                            Case MsoBulletType.msoBulletNone
                                typeDesc = bulletTypeNone
                                value -= bulletGap(entry.Value.BulletType)
                            Case MsoBulletType.msoBulletUnnumbered
                                typeDesc = bulletTypeBullet
                            Case MsoBulletType.msoBulletNumbered
                                typeDesc = bulletTypeNumbered
                            Case MsoBulletType.msoBulletPicture
                                typeDesc = bulletTypePicture
                        End Select
                        ' Converts back with the factor from the top and rounds to two decimals,
                        ' so for example 36 becomes Math.Round(36 / sizeConverter, 2) in the group
                        ' label.
                        value = Math.Round(value / sizeConverter, 2)

                        ' The instance-count suffix applies only when Count exceeds 1 and Slide is
                        ' Nothing. Entries built above always carry a Slide, so these findings
                        ' name the paragraph's quoted text.
                        Dim copies As String = If(entry.Value.Count > 1 AndAlso slide Is Nothing, $" x {entry.Value.Count} instance{If(entry.Value.Count > 1, "s", "")}", $" - ""{entry.Value.TextRange2.Text}""")

                        ' GroupName and GroupSort combine type, level and converted target, so
                        ' paragraphs sharing a target indent fall under one heading. Name shows
                        ' the paragraph's current left indent. SortName pads the slide number to
                        ' five digits and the paragraph index to four, e.g. slide 3, paragraph 12
                        ' gives "00003 … (0012) ", so text order follows number order. Metadata
                        ' carries the ParagraphIndents that Fix_Indents reads.
                        AddFinding(rs,
                            New FindingItem With {
                                .GroupName = $"{typeDesc} level {entry.Value.IndentLevel} → indent {value}{CommonBL.MeasurementString}",
                                .GroupSort = $"{typeDesc} Indent level {entry.Value.IndentLevel} → {value}{CommonBL.MeasurementString}",
                                .Name = $"{CustomControls.Length.FromPoints(entry.Value.CurrentLeftIndent).GetTextString(2, True)}{copies}",
                                .SortName = $"{CStr(CType(entry.Value.Slide, PowerPointApi.Slide).SlideNumber).PadLeft(5, "0"c)} {ShapeExtensions.UniqueNameLocationId(entry.Value.Shapes(0))} ({ entry.Value.Paragraph.ToString.PadLeft(4, "0"c) }) ",
                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                .SlideShapes = entry.Value.Shapes,
                                .Slide = slide,
                                .TextRange = entry.Value.TextRange,
                                .Metadata = entry.Value,
                                .CanUndo = True,
                                .FixCommand = New ActionCommand(AddressOf Fix_Indents)
                            })

                    Next

                    PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)

                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id}-A {ex.ToString}", False)
                End Try

            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Toggles one paragraph's indents. An unfixed finding gets the target left and first-line
        ''' indents captured by Find_ShapeIndents, and a fixed one gets its captured current indents
        ''' back, which acts as undo.
        ''' </summary>
        Private Sub Fix_Indents(actionCmd As Other.ActionCommand)
            Try
                With actionCmd.FindingItem
                    If CheckShapeSlideExists(actionCmd.FindingItem) Then

                        Try
                            ' Metadata must be the ParagraphIndents stored by Find_ShapeIndents; a
                            ' failed conversion falls into the inner Catch and the method returns
                            ' silently.
                            Dim itmData As ParagraphIndents = .Metadata


                            ' The two indents are written one after the other, left indent first.
                            ' If the first write succeeds and the second throws, the paragraph
                            ' keeps the new left indent while Fixed stays as it was.
                            If actionCmd.FindingItem.Fixed Then
                                itmData.TextRange2.ParagraphFormat.LeftIndent = itmData.CurrentLeftIndent
                                itmData.TextRange2.ParagraphFormat.FirstLineIndent = itmData.CurrentFirstLineIndent
                            Else
                                itmData.TextRange2.ParagraphFormat.LeftIndent = itmData.TargetLeftIndent
                                itmData.TextRange2.ParagraphFormat.FirstLineIndent = itmData.TargetFirstLineIndent
                            End If

                        Catch ex As Exception
                            Return
                        End Try

                        ' Fixed flips only when the check above passes and the indents were set
                        ' without error.
                        .Fixed = Not .Fixed
                    End If
                End With

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Builds the Confidentiality rule category. Each RuleItem pairs an id and label with the
        ''' finder method its FindingCommand runs, and points Parent back at the category. With no
        ''' As clause, the function returns Object to callers.
        ''' </summary>
        Public Function Rules_Confidentiality(categoryName As String, sortName As String)

            Dim newRuleCategory As New RuleCategory With {
                .Id = "Confidentiality",
                .SortName = sortName,
                .Name = categoryName
                                   }

            ' All SortName values in this category are three-digit strings, so sorting them as
            ' text gives the same order as sorting numerically: notes 100, comments 200, stamps
            ' 300, up to hidden shapes at 990.
            newRuleCategory.Items.Add(
                    New RuleItem With {
                        .Id = "HiddenEmptyShapes",
                        .Name = "Empty/invisible shapes",
                        .ResultGroupName = quickFixNoUndo,
                        .SortName = "500",
                        .Tooltip = "Finds any textbox/table that is not visible or has hidden border/fill and no text",
                        .Priority = Priority.Level1,
                        .AutoFix = False,
                        .RunRule = True,
                        .FindingCommand = New ActionCommand(AddressOf Find_ShapeEmpty),
                        .Parent = newRuleCategory
                    })

            newRuleCategory.Items.Add(
                    New RuleItem With {
                        .Id = "HiddenShapes",
                        .Name = "Hidden shapes",
                        .ResultGroupName = quickFixNoUndo,
                        .SortName = "990",
                        .Tooltip = "Finds any textbox/table that is not hidden behind another shape/image/etc",
                        .Priority = Priority.Level1,
                        .AutoFix = False,
                        .RunRule = True,
                        .FindingCommand = New ActionCommand(AddressOf Find_ShapeHidden),
                        .Parent = newRuleCategory
                    })

            newRuleCategory.Items.Add(
                    New RuleItem With {
                        .Id = "HiddenSlides",
                        .Name = "Hidden slides",
                        .ResultGroupName = quickFixNoUndo,
                        .SortName = "950",
                        .Tooltip = "Finds all instances of slides that are marked as Hidden",
                        .Priority = Priority.Level1,
                        .AutoFix = False,
                        .RunRule = True,
                        .FindingCommand = New ActionCommand(AddressOf Find_SlidesHidden),
                        .Parent = newRuleCategory
                    })

            newRuleCategory.Items.Add(
                    New RuleItem With {
                        .Id = "SlideNotes",
                        .Name = "Slide notes",
                        .ResultGroupName = quickFixNoUndo,
                        .SortName = "100",
                        .Tooltip = "Find notes from each slide's Slide Notes section",
                        .Priority = Priority.Level1,
                        .AutoFix = False,
                        .RunRule = True,
                        .FindingCommand = New ActionCommand(AddressOf Find_SlideNotes),
                        .Parent = newRuleCategory
                    })

            newRuleCategory.Items.Add(
                   New RuleItem With {
                       .Id = "Comments",
                       .Name = "Comments",
                       .ResultGroupName = quickFixNoUndo,
                       .SortName = "200",
                       .Tooltip = "Find all PowerPoint comments",
                       .Priority = Priority.Level1,
                       .AutoFix = False,
                       .RunRule = True,
                       .FindingCommand = New ActionCommand(AddressOf Find_SlideComments),
                       .Parent = newRuleCategory
                   })

            newRuleCategory.Items.Add(
                    New RuleItem With {
                        .Id = "Stamps",
                        .Name = "Stamps",
                        .ResultGroupName = quickFixNoUndo,
                        .SortName = "300",
                        .Tooltip = "Find all QuaveVan stamps",
                        .Priority = Priority.Level1,
                        .AutoFix = False,
                        .RunRule = True,
                        .FindingCommand = New ActionCommand(AddressOf Find_ShapeStamps),
                        .Parent = newRuleCategory
                    })

            newRuleCategory.Items.Add(
                   New RuleItem With {
                       .Id = "StickyNotes",
                       .Name = "Sticky notes",
                       .ResultGroupName = quickFixNoUndo,
                       .SortName = "400",
                       .Tooltip = "Find all QuaveVan sticky notes",
                       .Priority = Priority.Level1,
                       .AutoFix = False,
                       .RunRule = True,
                       .FindingCommand = New ActionCommand(AddressOf Find_ShapeStickyNotes),
                       .Parent = newRuleCategory
                   })

            ' The two hidden-tag rules are added only when CommonBL.IsSuperAdminEmail returns True
            ' for this call.
            If CommonBL.IsSuperAdminEmail("") Then
                newRuleCategory.Items.Add(
                    New RuleItem With {
                    .Id = "HiddenTags",
                    .Name = "Hidden tags",
                    .ResultGroupName = quickFixNoUndo,
                    .SortName = "700",
                    .Tooltip = "Find all hidden tags on shapes - some are application specific and will impact functionality when removed",
                    .Priority = Priority.Level1,
                    .AutoFix = False,
                   .RunRule = True,
                    .FindingCommand = New ActionCommand(AddressOf Find_ShapeHiddenTags),
                    .Parent = newRuleCategory
                })
                newRuleCategory.Items.Add(
                    New RuleItem With {
                    .Id = "HiddenTagsQuaveVan",
                    .Name = "Hidden tags - QuaveVan",
                    .SortName = "701",
                    .Tooltip = "Find all hidden tags on shapes - some are application specific and will impact functionality when removed",
                    .Priority = Priority.Level1,
                    .AutoFix = False,
                    .RunRule = True,
                    .FindingCommand = New ActionCommand(AddressOf Find_ShapeHiddenTagsQuaveVan),
                    .Parent = newRuleCategory
                })
            End If

            newRuleCategory.Items.Add(
                   New RuleItem With {
                       .Id = "Hyperlinks",
                       .Name = "Hyperlink text and destinations",
                       .ResultGroupName = quickFixNoUndo,
                       .SortName = "800",
                       .Tooltip = "Find and review all text and shape hyperlinks",
                       .Priority = Priority.Level1,
                       .AutoFix = False,
                       .RunRule = True,
                       .FindingCommand = New ActionCommand(AddressOf Find_ShapeHyperlinks),
                       .Parent = newRuleCategory
                   })

            newRuleCategory.Items.Add(
                   New RuleItem With {
                       .Id = "AltText",
                       .Name = "Alt text",
                       .ResultGroupName = quickFixNoUndo,
                       .SortName = "900",
                       .Tooltip = "Alt text helps people with a visual impairment understand pictures and other graphical content using a screen reader. Alt Text is used to describe the picture, but may contain confidential or irrelevant information so should be reviewed.",
                       .Priority = Priority.Level1,
                       .AutoFix = False,
                       .RunRule = True,
                       .FindingCommand = New ActionCommand(AddressOf Find_ShapeAlternativeText),
                       .Parent = newRuleCategory
                   })
            Return newRuleCategory
        End Function

        ''' <summary>
        ''' Deletes the finding's shape and marks the finding fixed; nothing here can undo it. Fixed
        ''' is set only after Delete returns, so a delete that throws, swallowed by the Catch,
        ''' leaves the finding unfixed.
        ''' </summary>
        Private Sub DeleteShape(finding As FindingItem)
            Try
                If finding IsNot Nothing AndAlso finding.Shape IsNot Nothing Then
                    finding.Shape.Delete()
                    finding.Fixed = True
                End If

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Clears the text of the finding's shape when it has any. Fixed is left unchanged and
        ''' exceptions are swallowed.
        ''' </summary>
        Private Sub DeleteShapeText(finding As FindingItem)
            Try
                If finding IsNot Nothing AndAlso
                    finding.Shape IsNot Nothing AndAlso
                    finding.Shape.HasTextFrame AndAlso
                    finding.Shape.TextFrame.HasText Then

                    finding.Shape.TextFrame.TextRange.Text = ""


                End If
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Flags bulleted paragraphs whose final full stop disagrees with the FullStopBullet
        ''' setting, and attaches Fix_BulletFullStop with the paragraph index as Metadata.
        ''' </summary>
        Private Sub Find_BulletsFullStop(rs As RuleSlides)
            ' This is read before the Try, so a failure to read or convert the setting escapes the
            ' method instead of being logged.
            Dim includeFullStop = CBool(FindConfigItemByKey(Id_FullStopBullet).Value)

            Try

                Dim sw = Stopwatch.StartNew()

                rs.SlideCollection.Slides.All(
                    Function(s)
                        Return s.Shapes _
                        .All(
                            Function(shape)
                                Dim finding As String = ""
                                If CheckShapeValid(finding, shape) AndAlso shape.HasTextFrame Then
                                    ' As in Find_ShapeIndents, only shapes with more than one
                                    ' paragraph of text that are not footer placeholders are
                                    ' examined.
                                    If shape.TextFrame.TextRange.Paragraphs.Count > 1 AndAlso
                                        shape.TextFrame.HasText = True AndAlso
                                        (shape.PlaceholderFormat Is Nothing OrElse
                                         Not shape.PlaceholderFormat.ContainedType = PpPlaceholderType.ppPlaceholderFooter) Then

                                        Dim slide As Slide = shape.Parent
                                        For p = 1 To shape.TextFrame.TextRange.Paragraphs.Count
                                            ' Trimming first means trailing spaces do not hide a
                                            ' final period, and the finding's TextRange covers
                                            ' only the trimmed text.
                                            Dim para = shape.TextFrame.TextRange.Paragraphs(p).TrimText()
                                            ' A finding is raised when EndsWith(".") differs from
                                            ' the setting. With the setting on, "Revenue grew"
                                            ' gives False against True and is listed under "add".
                                            ' With it off, "Done." gives True against False and is
                                            ' listed under "remove". Empty paragraphs and
                                            ' paragraphs without a visible bullet are ignored.
                                            If para.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue AndAlso para.Text <> "" AndAlso para.Text.EndsWith(".") <> includeFullStop Then
                                                ' SortName pads slide number and paragraph index so
                                                ' findings sort by slide, shape and paragraph.
                                                ' Metadata holds p, the paragraph's index within the
                                                ' shape, counted from 1.
                                                AddFinding(rs, New FindingItem With {
                                                    .GroupName = If(includeFullStop, "Bullet point without full stop → add", "Bullet point with full stop → remove"),
                                                    .Name = $"""{para.Text.Truncate(MaxTruncateText, True)}""",
                                                    .SortName = $"{CStr(slide.SlideNumber).PadLeft(5, "0"c)} {shape.UniqueNameLocationId} ({p.ToString.PadLeft(4, "0"c)})",
                                                    .Slide = slide,
                                                    .Shape = shape,
                                                    .TextRange = para,
                                                    .Metadata = p,
                                                    .FixCommand = New ActionCommand(AddressOf Fix_BulletFullStop),
                                                    .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                                    .CanUndo = True})
                                            End If
                                        Next
                                    End If
                                End If

                                Return True
                            End Function)

                    End Function)

                PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)

            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        Private Sub Find_SlideTitles(rs As RuleSlides)
            Try
                Dim sw = Stopwatch.StartNew()

                Dim minTitleLines = CSng(FindConfigItemByKey(Id_MinSlideTitleLines).Value)
                Dim strMinTitleLines = CStr(FindConfigItemByKey(Id_MinSlideTitleLines).Value)

                rs.SlideCollection.Slides.All(
                    Function(slide)
                        Dim slideTitleText = slide.SlideTitle

                        Return True
                    End Function)

                PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)

            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString}", False)
            End Try
        End Sub

        ''' <summary>
        ''' Toggles the text size between the finding's Before and After values: an unfixed finding
        ''' gets After and a fixed one gets Before back. With Before 28 and After 32, the first call
        ''' sets 32 and the next restores 28.
        ''' </summary>
        Private Sub Fix_SlideTitleSize(actionCmd As Other.ActionCommand)
            Try
                With actionCmd.FindingItem
                    If CheckShapeSlideExists(actionCmd.FindingItem) Then

                        Dim size As Single = If(.Fixed, .Before, .After)

                        .TextRange.Font.Size = size

                        .Fixed = Not .Fixed
                    End If
                End With

            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Sets the finding's text bold from My.Settings.restTitleBold and flips Fixed. Both steps
        ''' happen only when the shape check passes and the finding has a TextRange.
        ''' </summary>
        Private Sub Fix_SlideTitleBold(actionCmd As Other.ActionCommand)
            Try
                With actionCmd.FindingItem
                    If CheckShapeSlideExists(actionCmd.FindingItem) Then

                        If actionCmd.FindingItem IsNot Nothing AndAlso actionCmd.FindingItem.TextRange IsNot Nothing Then
                            actionCmd.FindingItem.TextRange.Font.Bold = My.Settings.restTitleBold
                            actionCmd.FindingItem.Fixed = Not actionCmd.FindingItem.Fixed
                        End If
                    End If
                End With
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Reports each slide whose entry transition effect is nonzero and attaches
        ''' Fix_SlideTransition. Each finding stores the current effect in Before and 0 in After.
        ''' Its Catch logs nothing, unlike the other finders in this file.
        ''' </summary>
        Private Sub Find_SlideTransition(rs As RuleSlides)
            Try
                Dim sw = Stopwatch.StartNew()

                rs.SlideCollection.Slides.All(
                    Function(slide)
                        ' Read late-bound, as PowerPoint offers it; 0 is ppEffectNone.
                        Dim effect As Integer = CObj(slide.Slide).SlideShowTransition.EntryEffect
                        If effect <> 0 Then
                            ' Name joins the slide number with the title shortened in the middle
                            ' to MaxTruncateMid. SortName pads the slide number to five digits,
                            ' e.g. slide 7 becomes "00007", so slides sort in number order.
                            AddFinding(rs, New FindingItem With {
                                .GroupName = "Slide transition → none",
                                .Name = $"Slide {slide.Slide.SlideNumber} {slide.SlideTitle.TruncateMiddle(MaxTruncateMid)}",
                                .SortName = CStr(slide.Slide.SlideNumber).PadLeft(5, "0"c),
                                .Slide = slide.Slide,
                                .Before = effect,
                                .After = 0,
                                .FixCommand = New ActionCommand(AddressOf Fix_SlideTransition),
                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                .CanUndo = True})
                        End If
                        Return True
                    End Function)

                PerfMonitor.AddTime(Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)

            Catch ex As Exception

            End Try
        End Sub

    End Class
End Namespace
