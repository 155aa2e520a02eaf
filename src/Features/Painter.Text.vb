' Copies text formatting from a source PowerPoint shape onto a destination shape through the
' NetOffice wrappers, as one part of the Painter class. PaintTextFrame drives the others: it
' copies frame-level settings, then passes paragraph and font work to the remaining methods. Each
' of those steps runs through both the classic TextRange/ParagraphFormat model and the
' TextRange2/ParagraphFormat2 model, which is read from the shared SourceSelection. The shared
' AttributesToApply flags decide which groups run, and each method compares every destination
' property with the source before writing it. Failures are logged through CaptureException instead
' of being thrown, and each method reports its elapsed milliseconds to PerfMonitor under its own
' name. Option Compare Text makes string comparisons such as font names case-insensitive, so
' "arial" against "Arial" counts as equal and is not rewritten.
Option Compare Text
Imports System.Runtime.InteropServices
Imports QuaveVan.Features.PaintFormat
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi

Namespace Features
Partial Public Class Painter

    ' Holds the attributes taken from the source shape. These will be applied to the destination shape

    ''' <summary>
    ''' Paints the source textrage on the destination textrage:
    ''' <para>- Font attributes</para>
    ''' </summary>
    Private Shared Sub PaintTextRange(ByVal sourceTR As TextRange, ByVal destTR As TextRange)
        ' Copies the font of sourceTR onto the whole of destTR. Callers pass a single source
        ' character, so for source text "Hello" whose "H" is bold 24 pt, every destination
        ' character becomes bold 24 pt. The timer starts first so the recorded time also covers
        ' attempts that failed, and those failures are logged and swallowed rather than raised.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            With destTR
                ' Paste font
                If AttributesToApply.HasFlag(PasteItem.TextboxFont) Then
                    ' The TextboxFont flag is tested here as well as in the caller, so this method
                    ' copies no font unless the flag is set. All properties share one Try: if any
                    ' read or write throws, the remaining properties and the color below are
                    ' skipped and the failure is logged with the suffix Font.
                    Try
                        ' Each property is written only when it differs, so unchanged values are
                        ' left untouched; for example, a destination already at Size 18 that
                        ' receives Size 18 gets no write.
                        If .Font.Bold <> sourceTR.Font.Bold Then .Font.Bold = sourceTR.Font.Bold
                        If .Font.Name <> sourceTR.Font.Name Then .Font.Name = sourceTR.Font.Name
                        If .Font.NameAscii <> sourceTR.Font.NameAscii Then .Font.NameAscii = sourceTR.Font.NameAscii
                        If .Font.NameComplexScript <> sourceTR.Font.NameComplexScript Then .Font.NameComplexScript = sourceTR.Font.NameComplexScript
                        If .Font.NameFarEast <> sourceTR.Font.NameFarEast Then .Font.NameFarEast = sourceTR.Font.NameFarEast
                        If .Font.NameOther <> sourceTR.Font.NameOther Then .Font.NameOther = sourceTR.Font.NameOther
                        If .Font.Size <> sourceTR.Font.Size Then .Font.Size = sourceTR.Font.Size
                        If .Font.Italic <> sourceTR.Font.Italic Then .Font.Italic = sourceTR.Font.Italic
                        If .Font.Underline <> sourceTR.Font.Underline Then .Font.Underline = sourceTR.Font.Underline
                        If .Font.Shadow <> sourceTR.Font.Shadow Then .Font.Shadow = sourceTR.Font.Shadow
                        If .Font.Superscript <> sourceTR.Font.Superscript Then .Font.Superscript = sourceTR.Font.Superscript
                        If .Font.Subscript <> sourceTR.Font.Subscript Then .Font.Subscript = sourceTR.Font.Subscript
                        If .Font.AutoRotateNumbers <> sourceTR.Font.AutoRotateNumbers Then .Font.AutoRotateNumbers = sourceTR.Font.AutoRotateNumbers
                        If .Font.BaselineOffset <> sourceTR.Font.BaselineOffset Then .Font.BaselineOffset = sourceTR.Font.BaselineOffset
                        If .Font.Emboss <> sourceTR.Font.Emboss Then .Font.Emboss = sourceTR.Font.Emboss

                        ' Color is copied last, after all scalar font properties, through
                        ' PaintColorFormat; here the third argument is False, whereas
                        ' PaintBulletFormat passes True for bullet colors.
                        PaintColorFormat(sourceTR.Font.Color, .Font.Color, False)
                    Catch ex As Exception
                        ' The log key joins the method name and a section, e.g. "PaintTextRange
                        ' Font", which tells this inner failure apart from the outer one below.
                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Font", ex)
                    End Try
                End If
            End With
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        ' Runs after the Try, so the elapsed time is recorded whether painting succeeded or an
        ' exception was captured.
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub


    ''' <summary>
    ''' Transfers the ParagraphFormat
    ''' </summary>
    Protected Friend Shared Sub PaintParagraphFormat(ByVal sourceParagraphFormat As ParagraphFormat, ByVal destParagraphFormat As ParagraphFormat)
        ' Copies the classic ParagraphFormat settings in this order: alignment, baseline
        ' alignment, text direction, the six spacing values, hanging punctuation, word wrap, Far
        ' East line breaking and finally the bullet. A throw outside the spacing block jumps to
        ' the outer Catch and skips every later step, including the bullet.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            With destParagraphFormat
                ' Alignment
                If .Alignment <> sourceParagraphFormat.Alignment Then .Alignment = sourceParagraphFormat.Alignment

                ' Baseline Alignment
                If .BaseLineAlignment <> sourceParagraphFormat.BaseLineAlignment Then .BaseLineAlignment = sourceParagraphFormat.BaseLineAlignment

                ' Write direction
                If .TextDirection <> sourceParagraphFormat.TextDirection Then .TextDirection = sourceParagraphFormat.TextDirection

                ' Line spacing rules
                ' An error occurs here if text is selected. The properties have no value.
                Try
                    ' The six spacing properties share one silent Try, so the first failure skips
                    ' the rest of them, but the method then continues with punctuation. For
                    ' example, if LineRuleBefore fails, SpaceAfter through SpaceWithin are left as
                    ' they were, and HangingPunctuation is still copied.
                    If .LineRuleAfter <> sourceParagraphFormat.LineRuleAfter Then .LineRuleAfter = sourceParagraphFormat.LineRuleAfter
                    If .LineRuleBefore <> sourceParagraphFormat.LineRuleBefore Then .LineRuleBefore = sourceParagraphFormat.LineRuleBefore
                    If .LineRuleWithin <> sourceParagraphFormat.LineRuleWithin Then .LineRuleWithin = sourceParagraphFormat.LineRuleWithin
                    If .SpaceAfter <> sourceParagraphFormat.SpaceAfter Then .SpaceAfter = sourceParagraphFormat.SpaceAfter
                    If .SpaceBefore <> sourceParagraphFormat.SpaceBefore Then .SpaceBefore = sourceParagraphFormat.SpaceBefore
                    If .SpaceWithin <> sourceParagraphFormat.SpaceWithin Then .SpaceWithin = sourceParagraphFormat.SpaceWithin
                Catch ex As Exception
                    ' nothing. Error occurs if text is selected.
                End Try

                ' Punctuation
                If .HangingPunctuation <> sourceParagraphFormat.HangingPunctuation Then .HangingPunctuation = sourceParagraphFormat.HangingPunctuation

                ' Word break and concatenation control
                If .WordWrap <> sourceParagraphFormat.WordWrap Then .WordWrap = sourceParagraphFormat.WordWrap

                ' Word break and concatenation control
                If .FarEastLineBreakControl <> sourceParagraphFormat.FarEastLineBreakControl Then _
                    .FarEastLineBreakControl = sourceParagraphFormat.FarEastLineBreakControl

                ' ************** Information about the bullet ***********
                PaintBulletFormat(sourceParagraphFormat.Bullet, .Bullet)

            End With
        Catch ex As Exception
            ' Failures are logged under the bare method name; any setting not yet reached at that
            ' point stays as it was on the destination.
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Transfers the ParagraphFormat to the destination textrange2 object
    ''' </summary>
    Protected Friend Shared Sub PaintParagraphFormat2(ByVal sourceParagraphFormat As ParagraphFormat2, ByVal destParagraphFormat As ParagraphFormat2)
        ' Copies the ParagraphFormat2 settings used by the TextRange2 path: alignment, baseline
        ' alignment, text direction, spacing, the three indents, word wrap and tab stops. Unlike
        ' PaintParagraphFormat, it copies indents and tab stops but no bullet or punctuation.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            With destParagraphFormat

                ' Alignment
                If .Alignment <> sourceParagraphFormat.Alignment Then .Alignment = sourceParagraphFormat.Alignment

                ' Baseline Alignment
                If .BaselineAlignment <> sourceParagraphFormat.BaselineAlignment Then .BaselineAlignment = sourceParagraphFormat.BaselineAlignment

                ' Write direction
                If .TextDirection <> sourceParagraphFormat.TextDirection Then .TextDirection = sourceParagraphFormat.TextDirection

                ' Line spacing rules. An error occurs here if text is selected. The properties have no value.
                Try
                    ' Same rule as in PaintParagraphFormat: a failure here is swallowed without
                    ' logging and stops only the remaining spacing properties, so indents, word
                    ' wrap and tab stops are still painted.
                    If .LineRuleAfter <> sourceParagraphFormat.LineRuleAfter Then .LineRuleAfter = sourceParagraphFormat.LineRuleAfter
                    If .LineRuleBefore <> sourceParagraphFormat.LineRuleBefore Then .LineRuleBefore = sourceParagraphFormat.LineRuleBefore
                    If .LineRuleWithin <> sourceParagraphFormat.LineRuleWithin Then .LineRuleWithin = sourceParagraphFormat.LineRuleWithin
                    If .SpaceAfter <> sourceParagraphFormat.SpaceAfter Then .SpaceAfter = sourceParagraphFormat.SpaceAfter
                    If .SpaceBefore <> sourceParagraphFormat.SpaceBefore Then .SpaceBefore = sourceParagraphFormat.SpaceBefore
                    If .SpaceWithin <> sourceParagraphFormat.SpaceWithin Then .SpaceWithin = sourceParagraphFormat.SpaceWithin
                Catch ex2 As Exception
                End Try

                ' **************** INDENTS ****************
                ' First line indent
                If .FirstLineIndent <> sourceParagraphFormat.FirstLineIndent Then .FirstLineIndent = sourceParagraphFormat.FirstLineIndent

                ' Left-Hand Indent
                If .LeftIndent <> sourceParagraphFormat.LeftIndent Then .LeftIndent = sourceParagraphFormat.LeftIndent

                ' Right Hand Identation
                If .RightIndent <> sourceParagraphFormat.RightIndent Then .RightIndent = sourceParagraphFormat.RightIndent

                ' Punctuation
                ' not supported in PPT, only MSWord and OneNote.

                ' Word break and concatenation control
                If .WordWrap <> sourceParagraphFormat.WordWrap Then .WordWrap = sourceParagraphFormat.WordWrap

                ' Set tabstops
                PaintTabStops2(sourceParagraphFormat.TabStops, .TabStops)

            End With
        Catch ex As Exception
            ' A throw that reaches here from the indents, word wrap or the tab-stop call ends the
            ' method, so the steps after it in the With block are not attempted.
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Paints the Bullet-formatting of the source bullet object onto the destination bullet object.
    ''' </summary>
    Private Shared Sub PaintBulletFormat(ByRef sourceBullet As BulletFormat, ByRef destinationBullet As BulletFormat)
        ' Copies bullet settings only when neither bullet is a visible picture bullet; otherwise
        ' the method does nothing at all, not even visibility. Visible is converted with CBool, so
        ' any nonzero value counts as visible and zero as hidden.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Sometimes, numbered bullets throw a COMException if the style of an existing shape is changed.
            If CBool(sourceBullet.Visible) = False OrElse sourceBullet.Type <> PpBulletType.ppBulletPicture Then
                ' The destination is checked too: a visible picture bullet on the destination
                ' blocks painting even when the source bullet is plain or hidden.
                If CBool(destinationBullet.Visible) = False OrElse destinationBullet.Type <> PpBulletType.ppBulletPicture Then

                    ' Visibility
                    destinationBullet.Visible = sourceBullet.Visible

                    ' Visibility has just been copied; when the source bullet is hidden, copying
                    ' stops there, so a hidden source only hides the destination bullet and leaves
                    ' its style, font and character as they were.
                    If CBool(sourceBullet.Visible) = True Then
                        With destinationBullet
                            ' Style
                            .Style = sourceBullet.Style

                            ' Starting value
                            .StartValue = sourceBullet.StartValue

                            ' Type
                            If .Type <> sourceBullet.Type Then .Type = sourceBullet.Type

                            ' UseTextFont and UseTextColor are set before the bullet font is
                            ' touched, because the next block reads UseTextColor back from the
                            ' destination to decide whether to copy the color.
                            .UseTextFont = sourceBullet.UseTextFont
                            .UseTextColor = sourceBullet.UseTextColor

                            With .Font
                                ' Reads UseTextColor through the font's Parent, the destination
                                ' bullet just updated above, so the bullet color is copied only
                                ' when the bullet does not follow the text color.
                                If Not .Parent.UseTextColor Then
                                    PaintColorFormat(sourceBullet.Font.Color, .Color, True)
                                End If
                                ' The bullet font names are written unconditionally, unlike the
                                ' compare-then-write pattern used for text fonts. After them, the
                                ' bullet character is copied only for unnumbered bullets; this is
                                ' tested after Type was copied, so a destination switched to
                                ' unnumbered also takes the source character.
                                .Name = sourceBullet.Font.Name
                                .NameAscii = sourceBullet.Font.NameAscii
                                .NameComplexScript = sourceBullet.Font.NameComplexScript
                                .NameFarEast = sourceBullet.Font.NameFarEast
                                .NameOther = sourceBullet.Font.NameOther
                            End With

                            ' Character
                            If .Type = PpBulletType.ppBulletUnnumbered Then .Character = sourceBullet.Character

                            ' Relative size
                            .RelativeSize = sourceBullet.RelativeSize
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure, such as the COMException noted above for numbered bullets, ends bullet
            ' painting at that step and is logged; earlier writes such as Visible stay applied.
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Paints the paragraph formatting of a textrange element onto the destination textelement
    ''' </summary>
    Private Shared Sub PaintTextRange2Paragraph(ByRef sourceTR2 As TextRange2, ByRef destTR2 As TextRange2)
        ' Applies the TextboxParagraphFormat flag and delegates to PaintParagraphFormat2 for the
        ' two ParagraphFormat2 objects. The inner Try logs with the suffix CopyParagraphFormat2 so
        ' it can be told apart from the outer catch.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            With destTR2

                ' Paste paragraphformat
                If AttributesToApply.HasFlag(PasteItem.TextboxParagraphFormat) Then
                    Try
                        PaintParagraphFormat2(sourceTR2.ParagraphFormat, .ParagraphFormat)
                    Catch ex As Exception
                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " CopyParagraphFormat2", ex)
                    End Try
                End If
            End With
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Paints the source textrage on the destination textrage:
    ''' <para>- Font attributes</para>
    ''' </summary>
    Private Shared Sub PaintTextRange2(ByRef sourceTR2 As TextRange2, ByRef destTR2 As TextRange2)
        ' Copies Font2 properties from sourceTR2 onto destTR2 when the TextboxFont flag is set,
        ' covering attributes the classic Font lacks, such as caps, strike styles, kerning,
        ' spacing and underline style. Like PaintTextRange, it is fed a single source character,
        ' so that character's formatting spreads over the whole destination range.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            With destTR2
                If AttributesToApply.HasFlag(PasteItem.TextboxFont) Then
                    Try
                        With .Font
                            ' Every property in this With block shares the Fonta Try, so the first
                            ' one that throws ends the block and later properties are not copied.
                            ' The font names are the exception, because they have their own Try
                            ' below.
                            If .Allcaps <> sourceTR2.Font.Allcaps Then .Allcaps = sourceTR2.Font.Allcaps
                            If .AutorotateNumbers <> sourceTR2.Font.AutorotateNumbers Then .AutorotateNumbers = sourceTR2.Font.AutorotateNumbers
                            If .BaselineOffset <> sourceTR2.Font.BaselineOffset Then .BaselineOffset = sourceTR2.Font.BaselineOffset
                            If .Bold <> sourceTR2.Font.Bold Then .Bold = sourceTR2.Font.Bold
                            If .Caps <> sourceTR2.Font.Caps Then .Caps = sourceTR2.Font.Caps
                            If .DoubleStrikeThrough <> sourceTR2.Font.DoubleStrikeThrough Then .DoubleStrikeThrough = sourceTR2.Font.DoubleStrikeThrough
                            If .Equalize <> sourceTR2.Font.Equalize Then .Equalize = sourceTR2.Font.Equalize
                            If .Italic <> sourceTR2.Font.Italic Then .Italic = sourceTR2.Font.Italic
                            If .Kerning <> sourceTR2.Font.Kerning Then .Kerning = sourceTR2.Font.Kerning
                            ' The four names get a separate Try, so a failure on one name, logged
                            ' with the suffix Fontb, does not block Size and the properties after
                            ' it; it does skip the names listed after the failing one.
                            Try
                                If .Name <> sourceTR2.Font.Name Then .Name = sourceTR2.Font.Name
                                If .NameAscii <> sourceTR2.Font.NameAscii Then .NameAscii = sourceTR2.Font.NameAscii
                                If .NameFarEast <> sourceTR2.Font.NameFarEast Then .NameFarEast = sourceTR2.Font.NameFarEast
                                If .NameComplexScript <> sourceTR2.Font.NameComplexScript Then .NameComplexScript = sourceTR2.Font.NameComplexScript
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Fontb", ex)
                            End Try

                            If .Size <> sourceTR2.Font.Size Then .Size = sourceTR2.Font.Size
                            If .Smallcaps <> sourceTR2.Font.Smallcaps Then .Smallcaps = sourceTR2.Font.Smallcaps
                            If .SoftEdgeFormat <> sourceTR2.Font.SoftEdgeFormat Then .SoftEdgeFormat = sourceTR2.Font.SoftEdgeFormat
                            If .Spacing <> sourceTR2.Font.Spacing Then .Spacing = sourceTR2.Font.Spacing
                            If .Strike <> sourceTR2.Font.Strike Then .Strike = sourceTR2.Font.Strike
                            If .StrikeThrough <> sourceTR2.Font.StrikeThrough Then .StrikeThrough = sourceTR2.Font.StrikeThrough
                            If .Subscript <> sourceTR2.Font.Subscript Then .Subscript = sourceTR2.Font.Subscript
                            If .Superscript <> sourceTR2.Font.Superscript Then .Superscript = sourceTR2.Font.Superscript
                            If .UnderlineStyle <> sourceTR2.Font.UnderlineStyle Then .UnderlineStyle = sourceTR2.Font.UnderlineStyle
                        End With ' Font
                    Catch ex As Exception
                        CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Fonta", ex)
                    End Try
                End If

            End With 'destTR
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Paints the textframe
    ''' </summary>
    Private Shared Sub PaintTextFrame(ByRef sourceShp As NetOffice.PowerPointApi.Shape, ByRef destShp As NetOffice.PowerPointApi.Shape, table As Boolean)
        ' Entry point for text painting. It requires both shapes to carry text, then copies
        ' frame-level settings (anchors, orientation, margins, autosize and word wrap) followed by
        ' paragraph and font formatting. Each group is gated by its AttributesToApply flag and
        ' wrapped in its own Try, so one failing group does not stop the next.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ' A source without a text frame ends the method with nothing painted.
            If CBool(sourceShp.HasTextFrame) = True Then

                With destShp

                    ' The destination qualifies when it has a text frame itself or is a group with
                    ' more than one item; because of OrElse, GroupItems is read only when
                    ' HasTextFrame is false.
                    If CBool(.HasTextFrame) = True OrElse .GroupItems.Count > 1 Then

                        ' Vertical anchor
                        If AttributesToApply.HasFlag(PasteItem.TextboxVertAlign) Then
                            Try
                                ' Both anchors share one flag and one Try, so a failure on the
                                ' vertical anchor also skips the horizontal one.
                                If .TextFrame.VerticalAnchor <> sourceShp.TextFrame.VerticalAnchor Then _
                                    .TextFrame.VerticalAnchor = sourceShp.TextFrame.VerticalAnchor
                                ' Horizontal anchor
                                If .TextFrame.HorizontalAnchor <> sourceShp.TextFrame.HorizontalAnchor Then _
                                    .TextFrame.HorizontalAnchor = sourceShp.TextFrame.HorizontalAnchor
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " TextboxVertAlign", ex)
                            End Try
                        End If

                        ' Write direction
                        If AttributesToApply.HasFlag(PasteItem.TextboxTextDirection) Then
                            Try
                                If .TextFrame.Orientation <> sourceShp.TextFrame.Orientation Then .TextFrame.Orientation = sourceShp.TextFrame.Orientation
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " TextboxTextDirection", ex)
                            End Try
                        End If

                        ' Margins
                        If AttributesToApply.HasFlag(PasteItem.TextboxMargins) Then
                            Try
                                ' Margins are copied one side at a time, and only sides that
                                ' differ are written. For example, a source left margin of 7.2 pt
                                ' against a destination of 10 pt sets the destination to 7.2,
                                ' while equal sides are left alone. The first failing side skips
                                ' the rest.
                                If .TextFrame.MarginTop <> sourceShp.TextFrame.MarginTop Then .TextFrame.MarginTop = sourceShp.TextFrame.MarginTop
                                If .TextFrame.MarginLeft <> sourceShp.TextFrame.MarginLeft Then .TextFrame.MarginLeft = sourceShp.TextFrame.MarginLeft
                                If .TextFrame.MarginBottom <> sourceShp.TextFrame.MarginBottom Then .TextFrame.MarginBottom = sourceShp.TextFrame.MarginBottom
                                If .TextFrame.MarginRight <> sourceShp.TextFrame.MarginRight Then .TextFrame.MarginRight = sourceShp.TextFrame.MarginRight
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " TextboxMargins", ex)
                            End Try
                        End If

                        ' Wrappings
                        If AttributesToApply.HasFlag(PasteItem.TextboxWrappings) AndAlso Not .HasTable Then
                            ' AutoSize and WordWrap sit in separate Try blocks, so a failing
                            ' AutoSize does not stop word wrap; the whole group is skipped for
                            ' shapes that hold a table.
                            Try
                                ' PowerPoint specific options here come first
                                If .TextFrame2.AutoSize <> sourceShp.TextFrame2.AutoSize Then .TextFrame2.AutoSize = sourceShp.TextFrame2.AutoSize
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " Autosize", ex)
                            End Try
                            Try
                                If .TextFrame.WordWrap <> sourceShp.TextFrame.WordWrap Then .TextFrame.WordWrap = sourceShp.TextFrame.WordWrap
                            Catch ex As Exception
                                CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name & " WordWrap", ex)
                            End Try
                        End If

                        ' Paragraph attributes
                        If AttributesToApply.HasFlag(PasteItem.TextboxParagraphFormat) Then

                            ' Set rulers
                            PaintRuler(sourceShp.TextFrame.Ruler, .TextFrame.Ruler)

                            ' Set internal API paragraph attributes
                            PaintTextRangeParagraph(sourceShp.TextFrame.TextRange.Characters(1), .TextFrame.TextRange)

                            ' Paste Paragraph-formatting-object model
                            Try
                                ' Before this point, the ruler and the classic paragraph format
                                ' are copied from the source shape's first character onto the
                                ' whole destination text. The TextRange2 pass instead takes its
                                ' source from SourceSelection, and only when that selection is a
                                ' text cursor or a text selection; for any other selection type
                                ' nothing is painted here, and errors are dropped without logging.
                                If {SelectionExtensions.SelectionType.Cursor, SelectionExtensions.SelectionType.Text}.Contains(SourceSelection.Type) = True Then
                                    ' A non-empty selection contributes only its first character;
                                    ' for example, a 5-character selection paints from character
                                    ' 1. An empty cursor has no first character, so its Characters
                                    ' range is passed as it is.
                                    If SourceSelection.TextRange2.Length > 0 Then
                                        PaintTextRange2Paragraph(SourceSelection.TextRange2.Characters(1), .TextFrame2.TextRange)
                                    Else
                                        PaintTextRange2Paragraph(SourceSelection.TextRange2.Characters, .TextFrame2.TextRange)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try

                            ' WARNING: Note it's important to paint the paragraph attributes first. Otherwise, if a paragraph that contains an autobulletpoint is painted
                            ' with the font afterwards, then the bullet gets numbered automatically. Even though the bullet has already been painted.
                            ' because of this reason do NOT paint the bullet format here.
                        End If

                        ' Paste font
                        If AttributesToApply.HasFlag(PasteItem.TextboxFont) Then
                            ' Font painting follows the paragraph pass, as the warning above
                            ' requires. It repeats the same two-model scheme: the classic font
                            ' from the shape's first character, then the Font2 attributes from the
                            ' selection.
                            PaintTextRange(sourceShp.TextFrame.TextRange.Characters(1), .TextFrame.TextRange)
                            ' Paint the textrange2 attributes
                            Try
                                ' Same selection rule as the paragraph pass: only cursor or text
                                ' selections feed PaintTextRange2, a non-empty one through its
                                ' first character, and any error is dropped silently.
                                If {SelectionExtensions.SelectionType.Cursor, SelectionExtensions.SelectionType.Text}.Contains(SourceSelection.Type) = True Then
                                    If SourceSelection.TextRange2.Length > 0 Then
                                        PaintTextRange2(SourceSelection.TextRange2.Characters(1), .TextFrame2.TextRange)
                                    Else
                                        PaintTextRange2(SourceSelection.TextRange2.Characters, .TextFrame2.TextRange)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        End If

                    End If
                End With
            End If
        Catch ex As Exception
            CaptureException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex)
        End Try
        ' Elapsed time for the whole method, nested calls included, is recorded even when the
        ' source had no text or an exception was captured.
        PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
    End Sub

End Class
End Namespace
