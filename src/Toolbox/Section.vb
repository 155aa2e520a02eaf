' Carries a slide's section marker over to a newly inserted replacement group. SaveSectionData
' finds the marker on a slide and records its text, its text direction and the freeform that
' supplies position and fill; ReplaceSection then applies that record to the new group and deletes
' the marker. The two calls share state only through the class fields, so SaveSectionData must run
' first on the same instance. Both methods swallow every exception, so a failing step silently
' skips the rest of its method.
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi

Namespace Toolbox
''' <summary>
''' Holds the marker found by SaveSectionData until ReplaceSection consumes it, so one instance
''' should handle one slide at a time.
''' </summary>
Public Class Section
    ''' <summary>
    ''' True only when SaveSectionData found a tagged marker shape on the slide it was last given.
    ''' </summary>
    Public Property HasSection As Boolean
    ''' <summary>
    ''' Set by SaveSectionData and cleared by ReplaceSection after deleting it, so a second
    ''' ReplaceSection without a new save fails at its first access to the marker.
    ''' </summary>
    Dim sourceSectionShape As NetOffice.PowerPointApi.Shape = Nothing
    Dim sourceTextShape As NetOffice.PowerPointApi.Shape = Nothing
    Dim sourceSectionText As String = ""
    Dim sourceBackgroundShape As NetOffice.PowerPointApi.Shape = Nothing
    ''' <summary>
    ''' Written by both the text box and the freeform branches, so the last qualifying item in group
    ''' order decides it.
    ''' </summary>
    Dim sourceTextDirection As NetOffice.OfficeApi.Enums.MsoTextDirection
    Dim destinationTextShape As NetOffice.PowerPointApi.Shape = Nothing
    Dim destinationBackgroundShape As NetOffice.PowerPointApi.Shape = Nothing
    Dim destinationSubSectionShape As NetOffice.PowerPointApi.Shape = Nothing


    Sub SaveSectionData(sld As NetOffice.PowerPointApi.Slide)
        Try
            ' Clears the previous slide's results so a slide without a marker does not reuse them.
            HasSection = False
            sourceSectionShape = Nothing
            sourceTextShape = Nothing
            sourceSectionText = ""
            sourceBackgroundShape = Nothing

            ' Shapes is 1-based, so the loop runs from 1 to Count inclusive.
            For j As Integer = 1 To sld.Shapes.Count
                ' Only the first shape that IsTagged accepts for the PP_GUID key with either value
                ' is used.
                If sld.Shapes(j).IsTagged({"PP_GUID"}, {"{6d3671c0-4bb8-40a7-b1eb-7e053de6d6dc}", "{b0e64b3b-f642-4324-9059-3ab0fdc99ae5}"}) Then
                    sourceSectionShape = sld.Shapes(j)
                    HasSection = True
                    Exit For
                End If
            Next


            ' A marker that is not a group leaves the text and background empty; ReplaceSection
            ' then positions by the marker itself.
            If sourceSectionShape IsNot Nothing AndAlso sourceSectionShape.IsShapeType(MsoShapeType.msoGroup) Then
                Try
                    For i As Integer = 1 To sourceSectionShape.GroupItems.Count
                        ' A per-item Try lets one unreadable item be skipped while the remaining
                        ' items are still examined.
                        Try
                            If sourceSectionShape.GroupItems(i).IsShapeType(MsoShapeType.msoTextBox) Then

                                ' The first text box is taken; a later one replaces it only if it
                                ' is left-to-right and further left, or right-to-left and further
                                ' right. For example, left-to-right boxes at Left 300 then 120 end
                                ' with the 120 one.
                                If sourceTextShape Is Nothing Then
                                    sourceTextShape = sourceSectionShape.GroupItems(i)
                                    sourceSectionText = sourceTextShape.TextFrame.TextRange.Text
                                    sourceTextDirection = sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection
                                Else
                                    If sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionLeftToRight _
                               AndAlso sourceSectionShape.GroupItems(i).Left < sourceTextShape.Left Then
                                        sourceTextShape = sourceSectionShape.GroupItems(i)
                                        sourceSectionText = sourceTextShape.TextFrame.TextRange.Text
                                        sourceTextDirection = sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection
                                    ElseIf sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionRightToLeft _
                                    AndAlso sourceSectionShape.GroupItems(i).Left > sourceTextShape.Left Then
                                        sourceTextShape = sourceSectionShape.GroupItems(i)
                                        sourceSectionText = sourceTextShape.TextFrame.TextRange.Text
                                        sourceTextDirection = sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection
                                    End If
                                End If

                            ElseIf sourceSectionShape.GroupItems(i).IsShapeType(MsoShapeType.msoFreeform) Then
                                ' The same leftmost or rightmost rule picks the background among
                                ' freeforms.
                                If sourceBackgroundShape Is Nothing Then
                                    sourceBackgroundShape = sourceSectionShape.GroupItems(i)
                                    sourceTextDirection = sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection
                                Else
                                    If sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionLeftToRight _
                               AndAlso sourceSectionShape.GroupItems(i).Left < sourceBackgroundShape.Left Then
                                        sourceBackgroundShape = sourceSectionShape.GroupItems(i)
                                        sourceTextDirection = sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection
                                    ElseIf sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionRightToLeft _
                                    AndAlso sourceSectionShape.GroupItems(i).Left > sourceBackgroundShape.Left Then
                                        sourceBackgroundShape = sourceSectionShape.GroupItems(i)
                                        sourceTextDirection = sourceSectionShape.GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try

                    Next
                Catch ex As Exception

                End Try
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only newShapes(0) is used, and it must be a group; an empty list throws and is caught,
    ''' leaving the slide unchanged.
    ''' </summary>
    Friend Sub ReplaceSection(newShapes As List(Of NetOffice.PowerPointApi.Shape))
        Try
            If newShapes(0).IsShapeType(MsoShapeType.msoGroup) Then
                destinationTextShape = Nothing
                destinationBackgroundShape = Nothing
                destinationSubSectionShape = Nothing
                ' Uses the same selection rules as SaveSectionData, so the chosen text box and
                ' background line up with the ones picked from the marker.
                For i As Integer = 1 To newShapes(0).GroupItems.Count
                    Try
                        If newShapes(0).GroupItems(i).IsShapeType(MsoShapeType.msoTextBox) Then
                            If destinationTextShape Is Nothing Then
                                destinationTextShape = newShapes(0).GroupItems(i)
                            Else
                                If newShapes(0).GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionLeftToRight AndAlso newShapes(0).GroupItems(i).Left < destinationTextShape.Left Then
                                    destinationTextShape = newShapes(0).GroupItems(i)
                                ElseIf newShapes(0).GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionRightToLeft AndAlso newShapes(0).GroupItems(i).Left > destinationTextShape.Left Then
                                    destinationTextShape = newShapes(0).GroupItems(i)
                                End If
                            End If

                            ' Every text box in the group gets the saved direction, not only the
                            ' chosen one.
                            newShapes(0).GroupItems(i).TextFrame.TextRange.ParagraphFormat.TextDirection = sourceTextDirection

                        ElseIf newShapes(0).GroupItems(i).IsShapeType(MsoShapeType.msoFreeform) Then
                            If destinationBackgroundShape Is Nothing Then
                                destinationBackgroundShape = newShapes(0).GroupItems(i)
                            Else
                                If newShapes(0).GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionLeftToRight AndAlso newShapes(0).GroupItems(i).Left < destinationBackgroundShape.Left Then
                                    destinationBackgroundShape = newShapes(0).GroupItems(i)
                                ElseIf newShapes(0).GroupItems(i).TextFrame2.TextRange.ParagraphFormat.TextDirection = MsoTextDirection.msoTextDirectionRightToLeft AndAlso newShapes(0).GroupItems(i).Left > destinationBackgroundShape.Left Then
                                    destinationBackgroundShape = newShapes(0).GroupItems(i)
                                End If
                            End If
                        ElseIf newShapes(0).GroupItems(i).IsShapeType(MsoShapeType.msoAutoShape) Then
                            ' With several autoshapes, the last one in group order wins.
                            destinationSubSectionShape = newShapes(0).GroupItems(i)
                        End If
                    Catch ex As Exception

                    End Try
                Next

                ' With no text box in the group, destinationTextShape is Nothing and this throws,
                ' so nothing is moved and the marker stays.
                destinationTextShape.TextFrame.TextRange.Text = sourceSectionText
                Dim sourceShape As NetOffice.PowerPointApi.Shape = sourceSectionShape
                ' The saved background's position is used when there is one; otherwise the whole
                ' marker's position is used.
                If sourceSectionShape.IsShapeType(MsoShapeType.msoGroup) Then

                    ' The background chosen in SaveSectionData gives the position. With no
                    ' freeform, the whole marker shape is used.
                    If sourceBackgroundShape IsNot Nothing Then sourceShape = sourceBackgroundShape

                End If
                ' The new group takes the chosen text box's height, then its top-left corner goes
                ' where the position shape sat.
                newShapes(0).Height = destinationTextShape.Height
                newShapes(0).Top = sourceShape.Top
                newShapes(0).Left = sourceShape.Left

                If sourceBackgroundShape IsNot Nothing Then
                    ' In right-to-left text, the sub-section autoshape is flipped vertically
                    ' unless LineInspector.IsTopCornerOfFreeForm reports true for it.
                    If destinationTextShape.TextFrame.TextRange.ParagraphFormat.TextDirection = PpDirection.ppDirectionRightToLeft AndAlso destinationSubSectionShape IsNot Nothing Then
                        If Not LineInspector.IsTopCornerOfFreeForm(destinationSubSectionShape) Then destinationSubSectionShape.Flip(MsoFlipCmd.msoFlipVertical)
                    End If

                    ' ObjectThemeColor 0 means no theme colour, so the literal RGB is copied;
                    ' otherwise the theme index with its brightness and tint is copied, keeping
                    ' the colour tied to the theme.
                    If sourceBackgroundShape?.Fill.BackColor.ObjectThemeColor > 0 Then
                        destinationBackgroundShape.Fill.BackColor.ObjectThemeColor = sourceBackgroundShape.Fill.BackColor.ObjectThemeColor
                        destinationBackgroundShape.Fill.BackColor.Brightness = sourceBackgroundShape.Fill.BackColor.Brightness
                        destinationBackgroundShape.Fill.BackColor.TintAndShade = sourceBackgroundShape.Fill.BackColor.TintAndShade
                    Else
                        destinationBackgroundShape.Fill.BackColor.RGB = sourceBackgroundShape.Fill.BackColor.RGB
                    End If
                    If sourceBackgroundShape?.Fill.ForeColor.ObjectThemeColor > 0 Then
                        destinationBackgroundShape.Fill.ForeColor.ObjectThemeColor = sourceBackgroundShape.Fill.ForeColor.ObjectThemeColor
                        destinationBackgroundShape.Fill.ForeColor.Brightness = sourceBackgroundShape.Fill.ForeColor.Brightness
                        destinationBackgroundShape.Fill.ForeColor.TintAndShade = sourceBackgroundShape.Fill.ForeColor.TintAndShade
                    Else
                        destinationBackgroundShape.Fill.ForeColor.RGB = sourceBackgroundShape.Fill.ForeColor.RGB
                    End If
                    ' Transparency and visibility are copied as well, so a hidden or see-through
                    ' fill stays that way.
                    destinationBackgroundShape.Fill.Transparency = sourceBackgroundShape.Fill.Transparency
                    destinationBackgroundShape.Fill.Visible = sourceBackgroundShape.Fill.Visible
                End If

                ' The marker is deleted only after every step above succeeded; any earlier
                ' exception leaves it on the slide.
                sourceSectionShape.Delete()
                sourceSectionShape = Nothing

            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
