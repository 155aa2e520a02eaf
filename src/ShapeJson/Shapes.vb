' Plain property classes hold a shape's effect settings (shadow, reflection, glow, soft edges, 3D)
' and its text-frame layout, typed with the Office enums from NetOffice and the ColorT type for
' colors. TextFrameData keeps its paragraphs in a list, and FindMatchingPara picks one of them
' either by 1-based position or by the nearest indent level.
Imports DocumentFormat.OpenXml.Drawing
Imports DocumentFormat.OpenXml.Wordprocessing
Imports NetOffice.OfficeApi.Enums

Namespace ShapeJson

    Public Class Shadow
        Public Property Visible As MsoTriState
        Public Property Blur As Single
        Public Property Style As MsoShadowStyle
        Public Property Type As MsoShadowType
        Public Property Transparency As Single
        Public Property OffsetY As Single
        Public Property OffsetX As Single
        Public Property ForeColor As ColorT
        Public Property Obscured As MsoTriState
        Public Property RotateWithShape As MsoTriState
    End Class

    Public Class Reflection
        Public Property Type As MsoReflectionType
        Public Property Transparency As Single
        Public Property Size As Single
        Public Property Offset As Single
        Public Property Blur As Single
    End Class

    Public Class Glow
        Public Property Radius As Single
        Public Property Transparency As Single
        Public Property Color As ColorT
    End Class

    Public Class SoftEdges
        Public Property Radius As Single
    End Class

    Public Class ThreeDFormat
        Public Property ExtrusionHeight As Single
        Public Property ExtrusionColor As ColorT
        Public Property BevelType As MsoBevelType
        Public Property RotationX As Single
        Public Property RotationY As Single
    End Class


    Public Class TextFrameData
        Public Property VerticalAnchor As MsoVerticalAnchor
        Public Property HorizontalAnchor As MsoHorizontalAnchor
        Public Property Orientation As MsoTextOrientation
        Public Property MarginLeft As Single
        Public Property MarginRight As Single
        Public Property MarginTop As Single
        Public Property MarginBottom As Single
        Public Property WordWrap As Microsoft.VisualBasic.TriState
        Public Property AutoSize As MsoAutoSize
        Public Property Paragraphs As List(Of ParagraphData)


        ''' <summary>
        ''' Paragraphs must be non-empty, because Paragraphs(0) is read first and throws on an empty
        ''' list. With useLevels False, indentLevel is treated as a 1-based position. Otherwise the
        ''' first paragraph whose IndentLevel equals it wins. Failing that, lookBefore True picks
        ''' the highest level below it and False picks the lowest level above it. Paragraphs(0) is
        ''' returned when nothing qualifies.
        ''' </summary>
        Protected Friend Function FindMatchingPara(indentLevel As Integer, lookBefore As Boolean, useLevels As Boolean) As ParagraphData
            'preset before and after values to work up/down from
            Dim candidateBefore As Integer = 0
            Dim beforeParagraph As ParagraphData = Paragraphs(0)
            ' The bounds start at 0 and 9 and the comparisons are strict, so a level-0 paragraph
            ' is never chosen as the lower neighbour and a level of 9 or more never as the upper
            ' one. Earlier paragraphs win ties.
            Dim candidateAfter As Integer = 9
            'in case paragraphs aren't in order, keep track of index
            Dim iteration As Integer = 0

            'contains can't see properties on complex objects
            Dim levels As List(Of Integer) = New List(Of Integer)
            For Each paragraph As ParagraphData In Paragraphs
                If Not levels.Contains(paragraph.IndentLevel) Then
                    levels.Add(paragraph.IndentLevel)
                End If
            Next
            levels.Sort()

            If Not useLevels Then
                ' Position 1 maps to Paragraphs(0), while 0 or a value above Count throws.
                beforeParagraph = Paragraphs.Item(indentLevel - 1)
            Else
                'loop through candidate paragraphs and
                'update before and after values based on lookBefore
                For Each candidate As ParagraphData In Paragraphs
                    'exact match should be returned if it exists
                    If candidate.IndentLevel = indentLevel Then
                        ' iteration equals the current index, so this returns the candidate
                        ' itself.
                        Return Paragraphs(iteration)
                    End If

                    ' With levels 1, 3, 5 and target 4, lookBefore True moves candidateBefore from
                    ' 0 to 1 to 3 and returns the level-3 paragraph. lookBefore False takes level
                    ' 5, since 5 is below 9.
                    If lookBefore AndAlso candidate.IndentLevel < indentLevel AndAlso candidate.IndentLevel > candidateBefore Then
                        candidateBefore = candidate.IndentLevel
                        beforeParagraph = candidate
                    ElseIf Not lookBefore AndAlso candidate.IndentLevel > indentLevel AndAlso candidate.IndentLevel < candidateAfter Then
                        candidateAfter = candidate.IndentLevel
                        beforeParagraph = candidate
                    End If
                    iteration += 1
                Next
            End If

            Return beforeParagraph
        End Function
    End Class
End Namespace
