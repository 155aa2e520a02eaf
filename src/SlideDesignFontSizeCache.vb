Option Compare Text
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.OfficeApi.Enums
Imports System.Runtime.InteropServices
''' <summary>
''' Might be worthwhile to cache slide design font size properties as getting them takes any appreciable amount of time.
''' </summary>
''' <remarks></remarks>
<ComVisible(False)>
Public Class SlideDesignFontSizeCache

#Region "Inner Class"
    ''' <summary>
    ''' Smallest starts at Single.MaxValue so the first size read always replaces it.
    ''' </summary>
    <ComVisible(False)>
    Public Class FontSizeInfo
        Public Largest As Single = 0
        Public Smallest As Single = Single.MaxValue

        Public Sub CheckSmallest()
            ' A Smallest still at MaxValue means no size was read; it becomes 0, so 0 stands for
            ' "no font found".
            If Smallest = Single.MaxValue Then Smallest = 0
        End Sub
    End Class
#End Region

    'Dictionary for caching sld design font sizes.
    'Key is the design name, value is an entire FontSizeInfo class
    Public slideDesignFontSizeCache As New Dictionary(Of String, FontSizeInfo)
    ''' <summary>
    ''' Name plus index, so two designs sharing a name get separate entries.
    ''' </summary>
    Private Function GetDesignCacheKey(design As NetOffice.PowerPointApi.Design) As String
        Return $"{design.Name}_{design.Index}"
    End Function
    ''' <summary>
    ''' Find largest sld design font size.
    ''' </summary>
    ''' <param name="slide"></param>
    ''' <returns></returns>
    Public Function FindLargestFontSizeInSlideDesign(slide As Slide) As Single
        Dim key = GetDesignCacheKey(slide.Design)
        ' Entries are never refreshed; a design changed after its first lookup keeps returning the
        ' cached sizes.
        If slideDesignFontSizeCache.ContainsKey(key) Then
            Return slideDesignFontSizeCache(key).Largest
        Else
            ' Both finders fill the same entry with title, body and footer all included, so
            ' whichever runs first caches the same values.
            Dim designFonts = CalculateSlideDesignFontSizes(slide, True, True, True)
            slideDesignFontSizeCache(key) = designFonts
            Return designFonts.Largest
        End If
    End Function
    ''' <summary>
    ''' Find smallest design font size of sld design
    ''' </summary>
    ''' <param name="slide"></param>
    ''' <returns></returns>

    Public Function FindSmallestFontSizeInSlideDesign(slide As Slide) As Single
        Dim key = GetDesignCacheKey(slide.Design)
        If slideDesignFontSizeCache.ContainsKey(key) Then
            Return slideDesignFontSizeCache(key).Smallest
        Else
            Dim designFonts = CalculateSlideDesignFontSizes(slide)
            slideDesignFontSizeCache(key) = designFonts
            Return designFonts.Smallest
        End If
    End Function
    ''' <summary>
    ''' Find smallest and largest fonts in slide.
    ''' </summary>
    ''' <param name="slide"></param>
    ''' <param name="title"></param>
    ''' <returns></returns>
    Protected Friend Function CalculateSlideDesignFontSizes(slide As Slide, Optional title As Boolean = True,
                                          Optional body As Boolean = True, Optional footer As Boolean = True) As FontSizeInfo
        Dim fontSizeInfo As New FontSizeInfo
        ' Reads the slide's layout placeholders, not the shapes on the slide itself.
        For Each shape As Shape In slide.CustomLayout.Shapes
            Dim isTitle = shape.IsTitle(slide) AndAlso title
            Dim isFooter = shape.IsFooter AndAlso footer
            ' isTitle already includes the title flag, so with title=False a title shape is
            ' counted as body when body is True.
            Dim isBody = Not (isTitle OrElse isFooter) AndAlso Not isTitle AndAlso body
            If isTitle OrElse isBody OrElse isFooter Then
                GetFontSizeInfoFromShape(shape, fontSizeInfo)
            End If
        Next
        fontSizeInfo.CheckSmallest()
        Return fontSizeInfo
    End Function
    ''' <summary>
    ''' Find smallest and largest fonts ACROSS ALL DESIGNS/SLIDE MASTERS.
    ''' </summary>
    ''' <param name="title"></param>
    ''' <param name="body"></param>
    ''' <param name="footer"></param>
    Protected Friend Sub CalculateAllSlideMasterDesignsFontSizes(ByRef title As FontSizeInfo, ByRef body As FontSizeInfo, ByRef footer As FontSizeInfo)
        ' Always the active presentation's SlideMaster, whatever slide is being checked; sizes
        ' accumulate over the master and every layout.
        Dim slideMaster As Master = AddinCore.Appl.ActivePresentation.SlideMaster
        For Each shape As Shape In slideMaster.Shapes
            If shape.IsPlaceholder(PpPlaceholderType.ppPlaceholderTitle) AndAlso
                                title IsNot Nothing Then
                GetFontSizeInfoFromShape(shape, title)
            ElseIf (shape.IsFooter OrElse shape.IsPlaceholder(PpPlaceholderType.ppPlaceholderFooter)) AndAlso footer IsNot Nothing Then
                GetFontSizeInfoFromShape(shape, footer)
            ElseIf body IsNot Nothing Then
                GetFontSizeInfoFromShape(shape, body)
            End If
        Next
        For i = 1 To slideMaster.CustomLayouts.Count
            For Each shape As Shape In slideMaster.CustomLayouts(i).Shapes
                If shape.IsPlaceholder(PpPlaceholderType.ppPlaceholderTitle) AndAlso
                                    title IsNot Nothing Then
                    GetFontSizeInfoFromShape(shape, title)
                ElseIf (shape.IsFooter OrElse shape.IsPlaceholder(PpPlaceholderType.ppPlaceholderFooter)) AndAlso footer IsNot Nothing Then
                    GetFontSizeInfoFromShape(shape, footer)
                ElseIf body IsNot Nothing Then
                    GetFontSizeInfoFromShape(shape, body)
                End If
            Next
        Next
        title?.CheckSmallest()
        body?.CheckSmallest()
        footer?.CheckSmallest()
    End Sub
    ''' <summary>
    ''' Widens Largest/Smallest in place, so calls over many shapes build one range.
    ''' </summary>
    Private Sub GetFontSizeInfoFromShape(shape As Shape, ByRef fontSizeInfo As FontSizeInfo)
        If shape.HasTextFrame = MsoTriState.msoTrue Then
            Dim shapeTextRange As TextRange = shape.TextFrame.TextRange
            ' Anything other than msoFalse counts as having text. Each run is read so every size
            ' in mixed-size text is seen.
            If shape.TextFrame.HasText <> MsoTriState.msoFalse Then
                For Each para As TextRange In shapeTextRange.Paragraphs
                    For Each run As TextRange In para.Runs
                        If run.Font.Size > fontSizeInfo.Largest Then fontSizeInfo.Largest = run.Font.Size
                        If run.Font.Size < fontSizeInfo.Smallest Then fontSizeInfo.Smallest = run.Font.Size
                    Next
                Next
            Else
                ' An empty placeholder still contributes its formatted size, e.g. an empty 28 pt
                ' title sets Largest to at least 28.
                If shapeTextRange.Font.Size > fontSizeInfo.Largest Then fontSizeInfo.Largest = shapeTextRange.Font.Size
                If shapeTextRange.Font.Size < fontSizeInfo.Smallest Then fontSizeInfo.Smallest = shapeTextRange.Font.Size
            End If
        End If
    End Sub

    ''' <summary>
    ''' Look for the first title shape instance in layout and masters and return the first found font name
    ''' </summary>
    ''' <param name="primaryType">The Primary Title Placeholder type looing for font name and size</param>
    ''' <param name="secondaryType">The Secondary Title Placeholder type looing for font name and size</param>
    ''' <returns>String having the name of the font</returns>
    ''' <remarks>i.e. some old style themes have two title placeholders on the Layout designs.
    ''' the Primary shape should be the first title else any other should be helpful to evaluate some checks</remarks>
    Protected Friend Function DefaultFont(primaryType As PpPlaceholderType, secondaryType As PpPlaceholderType) As String
        Dim masterDesign As Master = AddinCore.Appl.ActivePresentation.SlideMaster
        Dim primaryShapeFont = ""
        Dim secondaryShapeFont = ""
        For Each shape As Shape In masterDesign.Shapes
            ' Shapes that throw, such as those without a text frame, are passed over.
            Try
                'PP is sanity error checking this out of the Master. Assume if Title exists
                If shape.IsPlaceholder(primaryType) Then

                    primaryShapeFont = shape.TextFrame.TextRange.Characters(0).Font.Name
                    'shape found so break out
                    GoTo FoundFont
                ElseIf shape.IsPlaceholder(secondaryType) Then
                    secondaryShapeFont = shape.TextFrame.TextRange.Characters(0).Font.Name
                End If
            Catch ex As Exception
                'catch error if shape != Title on Master and ignore
            End Try
        Next
FoundFont:

        ' Order of preference: primary placeholder on the master, then primary on the layouts,
        ' then the secondary placeholder, then the fixed fallback.
        If primaryShapeFont <> "" Then Return primaryShapeFont

        'found.. if not then check the layouts until found or we have checked all
        If primaryShapeFont = "" Then
            For n = 1 To masterDesign.CustomLayouts.Count
                For Each shape As NetOffice.PowerPointApi.Shape In masterDesign.CustomLayouts(n).Shapes
                    Try
                        If shape.IsPlaceholder(primaryType) Then
                            primaryShapeFont = shape.TextFrame.TextRange.Characters(0).Font.Name
                            'layout shape found so break out
                            GoTo FoundFontLayout
                        ElseIf shape.IsPlaceholder(secondaryType) Then
                            secondaryShapeFont = shape.TextFrame.TextRange.Characters(0).Font.Name
                        End If
                    Catch ex As Exception
                        'ignore any shape not the type..catch doesn't bubble
                    End Try
                Next
            Next
FoundFontLayout:
        End If

        If primaryShapeFont <> "" Then
            Return primaryShapeFont
        ElseIf secondaryShapeFont <> "" Then
            Return secondaryShapeFont
        Else
            ' Fallback when no placeholder yields a font name.
            Return "Aptos"
        End If
    End Function

#Region "Design intended (default) indentation options"
    ''' <summary>
    ''' Buckets used to add a bullet directly in TEXT vs CHARACTER.
    ''' </summary>
    ''' <returns></returns>
    Protected Friend Shared Function DefaultIndents(bulletType As MsoBulletType, Optional slide As Slide = Nothing) As List(Of Single)

        ' Uses the given slide's design master, or the active presentation's master when slide is
        ' Nothing.
        Dim slideMaster As Master = If(slide Is Nothing, AddinCore.Appl.ActivePresentation.SlideMaster, slide.Design.SlideMaster)
        Dim textRange As NetOffice.OfficeApi.TextRange2
        ' indents(0) holds the hanging indent; the following entries are the left indents of the
        ' body placeholder's paragraphs in order.
        Dim indents As New List(Of Single) From {0}

        For Each shape As Shape In slideMaster.Shapes
            Dim masterChanged = False
            Try
                If shape.IsPlaceholder(PpPlaceholderType.ppPlaceholderBody) Then
                    textRange = shape.TextFrame2.TextRange
                    Dim removeBullet = False
                    Dim removedType As MsoBulletType = 0

                    ' The leading 0 lines index n up with 1-based paragraph n.
                    Dim leftIndentList As New List(Of Single) From {0}
                    Dim bulletTypeList As New List(Of MsoBulletType) From {0}
                    For n = 1 To textRange.Paragraphs.Count
                        leftIndentList.Add(textRange.Paragraphs(n).ParagraphFormat.LeftIndent)
                        bulletTypeList.Add(textRange.Paragraphs(n).ParagraphFormat.Bullet.Type)
                    Next
                    masterChanged = True
                    Try

                    ' The master's body placeholder is changed to the requested bullet type to
                    ' read its indents; bullets and left indents are set back further down.
                    If textRange.ParagraphFormat.Bullet.Type <> bulletType Then
                        removedType = textRange.ParagraphFormat.Bullet.Type
                        textRange.ParagraphFormat.Bullet.Type = bulletType
                        removeBullet = True
                    End If

                    For n = 1 To textRange.Paragraphs.Count
                        Dim Para As NetOffice.OfficeApi.TextRange2 = textRange.Paragraphs(n)

                        If Para.ParagraphFormat.Bullet.Type <> bulletType Then
                            removeBullet = True
                            removedType = Para.ParagraphFormat.Bullet.Type
                            Para.ParagraphFormat.Bullet.Type = bulletType
                        End If
                        Dim ind = Para.ParagraphFormat.IndentLevel
                        'if the firstline indent doesnt match the body/sub-body indent then get the first one to add...
                        If indents(0) = 0 AndAlso Para.ParagraphFormat.FirstLineIndent <> 0 Then indents(0) = -1 * Para.ParagraphFormat.FirstLineIndent
                        indents.Add(Para.ParagraphFormat.LeftIndent)
                    Next
                    Finally
                    ' Each paragraph gets its own original type back.
                    If removeBullet Then
                        For n = 1 To textRange.Paragraphs.Count
                            textRange.Paragraphs(n).ParagraphFormat.Bullet.Type = bulletTypeList(n)
                        Next
                    End If

                    'set back the indent values
                    For n = 1 To textRange.Paragraphs.Count
                        ' Writes back the left indents saved before any bullet change.
                        textRange.Paragraphs(n).ParagraphFormat.LeftIndent = leftIndentList(n)
                    Next
                    End Try

                    'add buckets to maintain same consistency if PP does not define a 9th or acceptable bucket to check.
                    Dim increment = 36
                    ' increment is an Integer, so the step is rounded to whole points: 54 - 36.5 =
                    ' 17.5 becomes 18. With only indents(0), the step stays 36.
                    If indents.Count > 1 Then
                        increment = Math.Round(indents(indents.Count - 1) - indents(indents.Count - 2), 2)
                    End If

                    ' Pads to ten entries (0 to 9). Example: {18, 36, 72} with step 36 adds 108,
                    ' 144 and so on up to 324.
                    For n = indents.Count To 9
                        indents.Add(Math.Round(indents(indents.Count - 1) + increment, 2))
                    Next
                    ' Only the first body placeholder on the master is used.
                    GoTo FoundBODYShape
                End If
            Catch ex As Exception When Not masterChanged
                'ignore if the shape is not the correct type
            End Try
        Next


' With no body placeholder on the master, the list is just {0}.
FoundBODYShape:


        Return indents
    End Function

#End Region


End Class
