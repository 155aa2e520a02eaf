' Holds one paragraph's text with its alignment, indent, spacing and font settings as
' auto-properties, typed with NetOffice Office and PowerPoint enums, plus an optional Bullet. The
' class has no logic, so values set on it are stored as given, without checks.
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace ShapeJson

    Public Class ParagraphData
        Public Property Text As String
        Public Property Alignment As PpParagraphAlignment
        Public Property BaselineAlignment As MsoBaselineAlignment
        Public Property TextDirection As MsoTextDirection
        Public Property IndentLevel As Integer
        Public Property FirstLineIndent As Single
        Public Property LeftIndent As Single
        Public Property RightIndent As Single
        Public Property SpaceBefore As Single
        Public Property SpaceAfter As Single
        Public Property SpaceWithin As Single
        ''' <summary>
        ''' Each tri-state pairs by name with one of the Single spacing values above, but the class
        ''' does not link the two.
        ''' </summary>
        Public Property LineRuleBefore As MsoTriState
        Public Property LineRuleAfter As MsoTriState
        Public Property LineRuleWithin As MsoTriState
        Public Property HangingPunctuation As MsoTriState
        Public Property WordWrap As MsoTriState
        Public Property FarEastLineBreakLevel As MsoTriState

        ''' <summary>
        ''' FontName and Text are strings, so they stay Nothing until assigned.
        ''' </summary>
        Public Property FontName As String
        Public Property FontSize As Single
        Public Property FontBold As MsoTriState
        Public Property FontItalic As MsoTriState
        Public Property FontUnderline As MsoTriState
        Public Property FontColor As ColorT
        Public Property FontTR2Allcaps As MsoTriState
        Public Property FontTR2AutorotateNumbers As MsoTriState
        Public Property FontTR2BaselineOffset As Single
        Public Property FontTR2DoubleStrikeThrough As MsoTriState
        Public Property FontTR2Equalize As MsoTriState
        ''' <summary>
        ''' FontTR2Italic overlaps FontItalic above, and the class does not keep the two in step.
        ''' </summary>
        Public Property FontTR2Italic As MsoTriState
        Public Property FontTR2Kerning As Single
        Public Property FontTR2Smallcaps As MsoTriState
        Public Property FontTR2SoftEdgeFormat As MsoTriState
        Public Property FontTR2Spacing As Single
        Public Property FontTR2Strike As MsoTextStrike
        Public Property FontTR2StrikeThrough As MsoTriState
        Public Property FontTR2Subscript As MsoTriState
        Public Property FontTR2Superscript As MsoTriState
        Public Property FontTR2UnderlineStyle As MsoTextUnderlineType

        ''' <summary>
        ''' Bullet stays Nothing until assigned, so code that reads it must allow for a paragraph
        ''' without one.
        ''' </summary>
        Public Property Bullet As Bullet

    End Class

End Namespace
