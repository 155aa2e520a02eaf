Option Compare Text

Imports System.IO
Imports DocumentFormat.OpenXml.Packaging
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports P = DocumentFormat.OpenXml.Presentation
Imports PowerPointApi = NetOffice.PowerPointApi

Partial Public Class GalleryControl

    Private components As System.ComponentModel.IContainer
    Friend Const maxGallerySearchHistoryInMemory As Integer = 200
    ''' <summary>The corporate library check (ribbon CheckCorpGallery, Settings Sync now).</summary>
    Friend Shared cg As New CorporateGallery
    ''' <summary>
    ''' TagExtract splits into at most three parts, so the file name, which comes last, may itself
    ''' contain this character, but the index and number may not.
    ''' </summary>
    Private Const tagSeparator As String = "|"
    ''' <summary>
    ''' Tags whose names start with this prefix, in any case, are kept by
    ''' StripNonPPProdPPTXSlideTags; the QUAVEVAN_GALLERY_* tags fall under it.
    ''' </summary>
    Private Const ourTagPrefix As String = "QUAVEVAN_"

    ''' <summary>
    ''' The Finally makes sure the base control is disposed even if disposing the container throws.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#Region "Item tags"

    ''' <summary>The tag of a pane or ribbon gallery item: its index in CommonBL.taskShapes, a number and its library file.</summary>
    Friend Shared Function TagGenerate(index As Integer, filename As String, shapeTypeOfTag As Integer) As String
        ' The number goes before the file name, not in parameter order: index 7, number 3 and file
        ' C:\lib.pptx give "7|3|C:\lib.pptx".
        Return index & tagSeparator & shapeTypeOfTag & tagSeparator & filename
    End Function

    ''' <summary>
    ''' Inverse of TagGenerate. A tag whose first two parts are not numbers makes CInt throw, and a
    ''' tag with fewer than two separators makes the array index throw, so only tags built by
    ''' TagGenerate may be passed.
    ''' </summary>
    Friend Shared Sub TagExtract(tag As String, ByRef index As Integer, ByRef filename As String, ByRef shapeTypeOfTag As Integer)
        Dim parts As String() = tag.Split({tagSeparator}, 3, StringSplitOptions.None)
        index = CInt(parts(0))
        shapeTypeOfTag = CInt(parts(1))
        filename = parts(2)
    End Sub

#End Region

#Region "Library files (Open XML)"

    ''' <summary>
    ''' Reads the items of a library file (one per slide, with the QUAVEVAN_GALLERY_* tags) into
    ''' shapes from startIndex on; shapes grows as needed. Returns the number of items read.
    ''' </summary>
    Protected Friend Function FastLoadGallery(filename As String, startIndex As Integer, ByRef shapes As GalleryShape()) As Integer
        ' Counts the items written so far; it is returned even after an exception, so a partly
        ' read file still reports what it placed.
        Dim count As Integer = 0
        Try
            ' Opened read-only, so loading never changes the library file.
            Using doc As PresentationDocument = PresentationDocument.Open(filename, False)
                Dim presentationPart As PresentationPart = doc.PresentationPart
                ' A file with no slide list yields no items and leaves shapes as it was.
                If presentationPart.Presentation.SlideIdList Is Nothing Then Return 0
                Dim ids = presentationPart.Presentation.SlideIdList.Elements(Of P.SlideId)().ToList()
                If shapes Is Nothing Then shapes = {}
                ' Grows the array to exactly fit: startIndex 10, 4 slides and length 10 give upper
                ' bound 13. Existing entries are kept, and slots a failed load leaves unfilled
                ' stay Nothing.
                If shapes.Length < startIndex + ids.Count Then ReDim Preserve shapes(startIndex + ids.Count - 1)
                For i As Integer = 0 To ids.Count - 1
                    ' Slides are walked in SlideIdList order, so SlideNumber i + 1 is the slide's
                    ' position in the presentation.
                    Dim slidePart = CType(presentationPart.GetPartById(ids(i).RelationshipId.Value), SlidePart)
                    Dim tags As Dictionary(Of String, String) = GetPPTXSlideTags(slidePart, "QUAVEVAN_GALLERY_")
                    ' Defaults make an untagged slide a whole-slide item with no name and no
                    ' picture.
                    Dim item As New GalleryShape With {.Filename = filename, .SlideNumber = i + 1, .ShapeType = wholeSlideTxt, .Description = "", .Base64Image = ""}
                    If tags.ContainsKey("QUAVEVAN_GALLERY_TYPE") Then item.ShapeType = tags("QUAVEVAN_GALLERY_TYPE")
                    If tags.ContainsKey("QUAVEVAN_GALLERY_NAME") Then item.Description = tags("QUAVEVAN_GALLERY_NAME")
                    If tags.ContainsKey("QUAVEVAN_GALLERY_IMAGE") Then item.Base64Image = tags("QUAVEVAN_GALLERY_IMAGE")
                    ' With no name tag, the plain description is all of the slide's text runs
                    ' joined by spaces; otherwise it is the name tag passed through cc.Decrypt.
                    item.DescriptionPlain = If(item.Description = "", String.Join(" ", slidePart.Slide.Descendants(Of DocumentFormat.OpenXml.Drawing.Text)().Select(Function(t) t.Text)).Trim(), cc.Decrypt(item.Description, False, 0, False))
                    ' Writing at startIndex + count lets several files be loaded one after another
                    ' into the same array.
                    shapes(startIndex + count) = item
                    count += 1
                Next
            End Using
        Catch ex As Exception
            ' Errors are logged, not rethrown; the caller only sees the count returned.
            CommonBL.SaveLog("ERROR", LogType.GalleryTools, "FastLoadGallery " & filename & " " & ex.ToString, False)
        End Try
        Return count
    End Function

    ''' <summary>The user-tags part that the slide's own tag list (p:cSld/p:custDataLst/p:tags) points to.</summary>
    Private Shared Function SlideTagsPart(slidePart As SlidePart) As UserDefinedTagsPart
        ' The null-conditional gives Nothing for a slide without common slide data.
        Dim custData = slidePart.Slide.CommonSlideData?.CustomerDataList
        If custData Is Nothing Then Return Nothing
        ' The loop returns on its first pass, so only the first tags reference counts; TryCast
        ' gives Nothing when that part is of another type.
        For Each tagsRef In custData.Elements(Of P.CustomerDataTags)()
            Return TryCast(slidePart.GetPartById(tagsRef.Id.Value), UserDefinedTagsPart)
        Next
        Return Nothing
    End Function

    ''' <summary>The slide's tags whose names start with prefix ("" for all).</summary>
    Protected Friend Shared Function GetPPTXSlideTags(slidePart As SlidePart, prefix As String) As Dictionary(Of String, String)
        ' Keys compare case-insensitively, so lookups such as "QUAVEVAN_GALLERY_TYPE" match
        ' whatever case the file uses.
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim tagsPart = SlideTagsPart(slidePart)
        If tagsPart Is Nothing OrElse tagsPart.TagList Is Nothing Then Return result
        For Each t In tagsPart.TagList.Elements(Of P.Tag)()
            ' An empty prefix matches every named tag. With duplicate names the last one wins, and
            ' a tag without a value is stored as "".
            If t.Name IsNot Nothing AndAlso t.Name.Value.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then result(t.Name.Value) = If(t.Val?.Value, "")
        Next
        Return result
    End Function

    ''' <summary>Sets (or adds) one slide tag; the caller saves the slide part.</summary>
    Protected Friend Shared Sub FastSlideTagUpdate(slidePart As SlidePart, tagName As String, value As String)
        Dim tagsPart = SlideTagsPart(slidePart)
        ' A slide with no tags part gets a new one with an empty tag list, linked from
        ' p:custDataLst, which is created first if absent.
        If tagsPart Is Nothing Then
            tagsPart = slidePart.AddNewPart(Of UserDefinedTagsPart)()
            tagsPart.TagList = New P.TagList()
            Dim csd = slidePart.Slide.CommonSlideData
            If csd.CustomerDataList Is Nothing Then csd.CustomerDataList = New P.CustomerDataList()
            csd.CustomerDataList.Append(New P.CustomerDataTags() With {.Id = slidePart.GetIdOfPart(tagsPart)})
        End If
        ' The name is matched case-insensitively, so an existing tag is overwritten instead of a
        ' second one being added.
        Dim tag = tagsPart.TagList.Elements(Of P.Tag)().FirstOrDefault(Function(t) String.Equals(t.Name?.Value, tagName, StringComparison.OrdinalIgnoreCase))
        If tag Is Nothing Then
            tagsPart.TagList.Append(New P.Tag() With {.Name = tagName, .Val = value})
        Else
            tag.Val = value
        End If
        ' Both parts are saved here, since the slide may have gained a new tags reference.
        tagsPart.TagList.Save()
        slidePart.Slide.Save()
    End Sub

    ''' <summary>Removes the slide tags that are not the add-in's own. True when any was removed.</summary>
    Protected Friend Shared Function StripNonPPProdPPTXSlideTags(slidePart As SlidePart) As Boolean
        Dim tagsPart = SlideTagsPart(slidePart)
        If tagsPart Is Nothing OrElse tagsPart.TagList Is Nothing Then Return False
        ' The list is materialised before removal so that removing elements does not disturb the
        ' enumeration; tags with no name are removed as well.
        Dim others = tagsPart.TagList.Elements(Of P.Tag)().Where(Function(t) t.Name Is Nothing OrElse Not t.Name.Value.StartsWith(ourTagPrefix, StringComparison.OrdinalIgnoreCase)).ToList()
        For Each t In others
            t.Remove()
        Next
        ' The tag list is saved only when something was removed; the returned flag lets callers
        ' decide whether the package needs saving.
        If others.Count > 0 Then tagsPart.TagList.Save()
        Return others.Count > 0
    End Function

    ''' <summary>Appends "label","description" for the slide to the slide listing in the data folder.</summary>
    Private Shared Sub CapturePPTXSlideTagsDescriptionOnly(slidePart As SlidePart, label As String)
        ' The full tag name is used as the prefix, so the first tag whose name starts with it is
        ' taken as the description.
        Dim tags = GetPPTXSlideTags(slidePart, "QUAVEVAN_GALLERY_NAME")
        Dim description As String = If(tags.Count > 0, cc.Decrypt(tags.Values.First, False, 0, False), "")
        ' The description is quoted CSV-style with inner quotes doubled: He said "hi" becomes "He
        ' said ""hi""". The label is written unquoted, and each call appends one CRLF-ended line.
        File.AppendAllText(Path.Combine(CommonBL.CommonDataFolder, "slidelisting.csv"), $"{label},""{description.Replace("""", """""")}""" & vbCrLf)
    End Sub

    ''' <summary>The group name of a library: Personal, Corporate, or its folder's name.</summary>
    Private Shared Function GetShapeCategory(filename As String) As String
        ' Option Compare Text makes these path comparisons case-insensitive; the pinned library
        ' file gives "Pinned", and any other file falls through to its gallery name.
        If filename = CommonBL.shapesGalleryPathPPTFile Then Return "Personal"
        If filename = CommonBL.corporateGalleryPathPPTFile Then Return "Corporate"
        If filename = CommonBL.favoriteGalleryPathPPTFile Then Return "Pinned"
        Return GetGalleryName(filename)
    End Function

    Friend Function OpenGallery([readOnly] As Boolean, filename As String, withWindow As MsoTriState) As PowerPointApi.Presentation
        ' The third argument (Untitled) is false, so the presentation keeps its file name;
        ' withWindow decides whether it gets a visible window.
        Return _application.Presentations.Open(filename, If([readOnly], MsoTriState.msoTrue, MsoTriState.msoFalse), MsoTriState.msoFalse, withWindow)
    End Function

#End Region

#Region "Saving an item"

    ''' <summary>
    ''' Asks for the item's name and picture type (ImageChooser) and appends the selection to the
    ''' personal library. Returns the new item, also kept as the last of CommonBL.taskShapes, or
    ''' Nothing when cancelled.
    ''' </summary>
    Private Function SaveSlideWithThumbNail(sel As PowerPointApi.Selection, imageNumber As Integer, prefixPath As String, append As Boolean, shapesImaged As Boolean, selType As PpSelectionType, lastSlide As Boolean) As GalleryShape
        Dim iconType As String
        Dim description As String
        ' The chooser is disposed at End Using, so the chosen type and text are copied out before
        ' then.
        Using chooser As New ImageChooser()
            chooser.showShapes = shapesImaged
            chooser.BulkEnabled = Not append
            chooser.BulkProcessing = bulkProcessing
            ' The last argument is true whenever the selection is not whole slides.
            chooser.DescriptionSource = GetDefaultTextForShapeFromSlide(currentUserPresForAddShapes, currentSlideIndexForAddShapes, selType <> PpSelectionType.ppSelectionSlides)
            Dim pictures As PictureBox() = {chooser.Image1, chooser.Image2, chooser.Image3, chooser.Image4}
            ' The pictures and suffixes are paired by position; ItemSelected runs 1 to 4, so
            ' ItemSelected 2 picks suffixes(1).
            Dim suffixes As String() = {fullPageTxt, shapeOnlyTxt, quarterTxt, wholeSlideTxt}
            For i As Integer = 0 To 3
                Dim img As String = prefixPath & imageNumber & suffixes(i) & ".png"
                ' Reading the bytes into memory keeps the PNG file unlocked, so CleanupImages can
                ' delete it later.
                If File.Exists(img) Then pictures(i).Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(img)))
            Next
            ' Preselects the close-up type when shapes were imaged, otherwise the whole-slide
            ' type.
            If shapesImaged Then chooser.buttonShapeOnly.PerformClick() Else chooser.buttonWhole.PerformClick()
            chooser.ShowDialog()
            ' Cancelling or choosing no picture returns Nothing before anything is written to the
            ' library.
            If chooser.Cancelled OrElse chooser.ItemSelected = 0 Then Return Nothing
            ' Bulk processing carries on to the next slide only if this was not the last one.
            bulkProcessing = chooser.BulkProcessing AndAlso Not lastSlide
            iconType = suffixes(chooser.ItemSelected - 1)
            description = chooser.DescriptionText
        End Using
        ' Choosing the whole-slide picture saves the whole slide whatever was selected.
        If iconType = wholeSlideTxt Then selType = PpSelectionType.ppSelectionSlides
        Dim imgFile As String = prefixPath & imageNumber & iconType & ".png"
        SaveSelectionToGallery(selType, CommonBL.shapesGalleryPathPPTFile, iconType, imgFile, description)

        ' The stored name is the cc.Encrypt result while DescriptionPlain keeps the typed text,
        ' the same pair FastLoadGallery builds when it reads the file.
        Dim item As New GalleryShape With {.Filename = CommonBL.shapesGalleryPathPPTFile, .ShapeType = iconType, .Description = cc.Encrypt(description, False, 0),
            .DescriptionPlain = description, .Base64Image = ConvertImageToBase64String(imgFile)}
        Try
            Using doc As PresentationDocument = PresentationDocument.Open(item.Filename, False)
                ' The item's slide number is taken as the library's slide count, i.e. the appended
                ' slide is the last one; on failure it keeps its default and the error is logged.
                item.SlideNumber = doc.PresentationPart.Presentation.SlideIdList.Count()
            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.GalleryTools, ex.ToString, False)
        End Try
        ' The item is stored at index gallerySize only when that index is inside taskShapes;
        ' gallerySize itself is not changed here.
        If CommonBL.gallerySize >= 0 AndAlso CommonBL.gallerySize <= CommonBL.taskShapes.GetUpperBound(0) Then CommonBL.taskShapes(CommonBL.gallerySize) = item
        Return item
    End Function

    ''' <summary>Groups the shapes of the range that are not placeholders; one such shape is returned as it is.</summary>
    Private Shared Function GroupWithoutPlaceholders(range As PowerPointApi.ShapeRange, ByRef wasGrouped As Boolean, ByRef groupedCount As Integer) As PowerPointApi.Shape
        Dim names As New List(Of String)
        Dim sld As PowerPointApi.Slide = Nothing
        For i As Integer = 1 To range.Count
            If range(i).Type <> MsoShapeType.msoPlaceholder Then
                names.Add(range(i).Name)
                ' All shapes of a range lie on one slide, so the slide of the last non-placeholder
                ' shape is used to look shapes up by name.
                sld = range(i).Parent
            End If
        Next
        groupedCount = names.Count
        ' Example: three shapes of which one is a placeholder give groupedCount 2, wasGrouped True
        ' and a new group; a range of only placeholders returns Nothing.
        wasGrouped = names.Count >= 2
        If names.Count = 0 Then Return Nothing
        If names.Count = 1 Then Return sld.Shapes(names(0))
        Return sld.Shapes.Range(names.ToArray()).Group()
    End Function

    ''' <summary>
    ''' Writes the picture of one item type (1 whole slide, 2 full page, 3 close-up, 4 quarter) to
    ''' prefixPath &amp; imageNumber &amp; suffix &amp; ".png": the shape (or, for the whole slide,
    ''' every shape) grouped with a white background rectangle of the type's size, exported as PNG,
    ''' then taken apart again.
    ''' </summary>
    Friend Shared Function CreateBackgroundShape(imageNumber As Integer, imageType As Integer, suffix As String, prefixPath As String, thumbShape As PowerPointApi.Shape) As Boolean
        ' Declared outside the Try so the Finally can delete the background whatever happens.
        Dim bg As PowerPointApi.Shape = Nothing
        Try
            ' Without a shape, the first slide of the active window's selection is used.
            Dim sld As PowerPointApi.Slide = If(thumbShape IsNot Nothing, CType(thumbShape.Parent, PowerPointApi.Slide), AddinCore.Appl.ActiveWindow.Selection.SlideRange(1))
            Dim pageSetup = CType(sld.Parent, PowerPointApi.Presentation).PageSetup
            ' By default the background covers the whole slide from 0,0; this stays so for types 1
            ' and 2, and for 3 and 4 when there is no shape.
            Dim w As Single = pageSetup.SlideWidth, h As Single = pageSetup.SlideHeight
            Dim l As Single = 0, t As Single = 0
            If thumbShape IsNot Nothing AndAlso imageType = 3 Then
                ' Close-up adds a 5-point margin on each side: a shape at 100,50 sized 200x80
                ' gives a background at 95,45 sized 210x90.
                l = thumbShape.Left - 5 : t = thumbShape.Top - 5 : w = thumbShape.Width + 10 : h = thumbShape.Height + 10
            ElseIf thumbShape IsNot Nothing AndAlso imageType = 4 Then
                ' Quarter is half the slide's width and height, centred on the shape: on a 960x540
                ' slide that is 480x270, and a shape centred at 300,200 gives left 60, top 65.
                w /= 2 : h /= 2
                l = thumbShape.Left + thumbShape.Width / 2 - w / 2 : t = thumbShape.Top + thumbShape.Height / 2 - h / 2
            End If
            bg = sld.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, l, t, w, h)
            ' White, with no outline and sent to the back, so it shows as a plain backdrop behind
            ' the item in the picture.
            bg.Fill.ForeColor.RGB = RGB(255, 255, 255)
            bg.Line.Visible = MsoTriState.msoFalse
            bg.ZOrder(MsoZOrderCmd.msoSendToBack)
            Dim names As New List(Of String)
            If imageType = 1 Then
                ' For the whole-slide type, every non-placeholder shape on the slide is collected,
                ' the background among them.
                For i As Integer = 1 To sld.Shapes.Count
                    If sld.Shapes(i).Type <> MsoShapeType.msoPlaceholder OrElse sld.Shapes(i).Name = bg.Name Then names.Add(sld.Shapes(i).Name)
                Next
            Else
                names.Add(bg.Name)
                If thumbShape IsNot Nothing Then names.Add(thumbShape.Name)
            End If
            Dim imageFile As String = prefixPath & imageNumber & suffix & ".png"
            ' Grouping needs at least two shapes; when only the background was collected, it is
            ' exported on its own.
            If names.Count > 1 Then
                Dim grp As PowerPointApi.Shape = sld.Shapes.Range(names.ToArray()).Group()
                grp.Export(imageFile, PpShapeFormat.ppShapeFormatPNG)
                ' Ungrouping restores the user's shapes; the background is then deleted in the
                ' Finally.
                grp.Ungroup()
            Else
                bg.Export(imageFile, PpShapeFormat.ppShapeFormatPNG)
            End If
            Return True
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "CreateBackgroundShape " & ex.ToString, False)
            ' Failures are logged at debug level and reported to the caller as False.
            Return False
        Finally
            Try
                ' Errors while deleting the background are swallowed so they cannot replace the
                ' result already chosen.
                If bg IsNot Nothing Then bg.Delete()
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>Deletes the item pictures written for the last save.</summary>
    Private Shared Sub CleanupImages()
        Try
            ' CommonBL.filePrefix is taken as a folder plus the start of a file name; with a
            ' prefix C:\t\img, the pattern for the whole-slide type is img*_whole.png in C:\t.
            Dim folder As String = Path.GetDirectoryName(CommonBL.filePrefix)
            For Each suffix In {wholeSlideTxt, fullPageTxt, shapeOnlyTxt, quarterTxt}
                For Each f In Directory.GetFiles(folder, Path.GetFileName(CommonBL.filePrefix) & "*" & suffix & ".png")
                    File.Delete(f)
                Next
            Next
        Catch ex As Exception
            ' A failure is logged and stops the cleanup, leaving any files not yet deleted.
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "CleanupImages " & ex.ToString, False)
        End Try
    End Sub

    ''' <summary>The text of the shape (or the first shape of a group with text) into text. True when there was text.</summary>
    Friend Shared Function GetTextFromShape(shp As PowerPointApi.Shape, ByRef depth As Integer, ByRef text As String) As Boolean
        ' depth is ByRef, so it counts every group entered during one search, not just the nesting
        ' level; once it reaches 10, further groups are checked like single shapes.
        If shp.Type = MsoShapeType.msoGroup AndAlso depth < 10 Then
            depth += 1
            For i As Integer = 1 To shp.GroupItems.Count
                If GetTextFromShape(shp.GroupItems(i), depth, text) Then Return True
            Next
            Return False
        End If
        ' Text made only of spaces counts as no text.
        If shp.HasTextFrame = MsoTriState.msoTrue AndAlso Trim(shp.TextFrame.TextRange.Text) <> "" Then
            text = Trim(shp.TextFrame.TextRange.Text)
            Return True
        End If
        Return False
    End Function

    Private Function GetTextFromSelectedShape() As String
        Dim text As String = ""
        Dim sel = _application.ActiveWindow.Selection
        If sel.Type = PpSelectionType.ppSelectionShapes OrElse sel.Type = PpSelectionType.ppSelectionText Then
            For i As Integer = 1 To sel.ShapeRange.Count
                ' The literal 0 is passed ByRef through a temporary, so each selected shape starts
                ' at depth 0; the first shape in selection order with text wins.
                If GetTextFromShape(sel.ShapeRange(i), 0, text) Then Exit For
            Next
        End If
        Return text
    End Function

    ''' <summary>Gives the new (work) presentation the slide size of the user's presentation.</summary>
    Private Shared Sub ApplyNewTemplate(newPresentation As PowerPointApi.Presentation, currentPresentation As PowerPointApi.Presentation)
        ' Only the slide size is copied.
        newPresentation.PageSetup.SlideWidth = currentPresentation.PageSetup.SlideWidth
        newPresentation.PageSetup.SlideHeight = currentPresentation.PageSetup.SlideHeight
    End Sub

    ''' <summary>Removes the slide number shapes the add-in put on the slide.</summary>
    Private Shared Sub DeleteOurSlideNumberShape(sld As PowerPointApi.Slide)
        ' Runs backwards because deleting a shape shifts the indices of those after it; any shape
        ' with a non-empty value in that tag is removed.
        For i As Integer = sld.Shapes.Count To 1 Step -1
            If sld.Shapes(i).Tags(TagConstants.SlideNumbering_TagPrefix) <> "" Then sld.Shapes(i).Delete()
        Next
    End Sub

#End Region

#Region "Pane"

    ''' <summary>Reloads the items of the libraries in the filter (pinned items first) and shows them.</summary>
    Protected Friend Sub LoadGallery()
        ' Guards against re-entry; the flag is reset in the Finally even if loading fails.
        If dataReloadInProgress Then Exit Sub
        dataReloadInProgress = True
        Try
            Dim items As GalleryShape() = {}
            Dim files As New List(Of String)
            ' The pinned library is listed first so its items come first; later files already in
            ' the list (same string) are skipped.
            If File.Exists(CommonBL.favoriteGalleryPathPPTFile) Then files.Add(CommonBL.favoriteGalleryPathPPTFile)
            For Each f In galleryHelper.CurrentFilteredGalleries(False).Keys
                If Not files.Contains(f) AndAlso File.Exists(f) Then files.Add(f)
            Next
            For Each f In files
                ' Passing the current length as the start index appends each file's items after
                ' the previous file's.
                FastLoadGallery(f, items.Length, items)
            Next
            ' Drops the Nothing slots that a partly failed load leaves behind.
            items = items.Where(Function(s) s IsNot Nothing).ToArray()
            CommonBL.taskShapes = items
            ' gallerySize is the last valid index, so an empty gallery gives -1 and ShowItems'
            ' loop does not run.
            CommonBL.gallerySize = items.Length - 1
            personalGallerySize = items.Count(Function(s) s.Filename = CommonBL.shapesGalleryPathPPTFile)
            galleryPaneInitiated = True
            ShowItems()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.GalleryTools, "LoadGallery " & ex.ToString, False)
        Finally
            dataReloadInProgress = False
        End Try
    End Sub

    ''' <summary>Reloading the pane's control reloads its items.</summary>
    Public Overrides Sub Refresh()
        ' The items are reloaded before the base control repaints.
        LoadGallery()
        MyBase.Refresh()
    End Sub

    ''' <summary>Lists the items that pass the search text and the icons-only box.</summary>
    Private Sub ShowItems()
        ' Guards against re-entry while the list is being rebuilt.
        If sortAndFilterInProgress Then Exit Sub
        sortAndFilterInProgress = True
        Try
            ' The search text is split on spaces, with empty words dropped, and the words are
            ' passed together to SearchText.
            Dim needles As List(Of String) = tbSearch.Text.Split({" "c}, StringSplitOptions.RemoveEmptyEntries).ToList()
            lastFilterText = tbSearch.Text
            ListViewItemsFiltered.Clear()
            ' The pictures are rebuilt from scratch, so each item's image index is its position in
            ' this fresh list.
            ImageList1.Images.Clear()
            For i As Integer = 0 To CommonBL.gallerySize
                Dim s As GalleryShape = CommonBL.taskShapes(i)
                If s Is Nothing Then Continue For
                ' Icons only hides whole-slide items and any item whose file is not an icon
                ' library.
                If ChkIconsOnly.Checked AndAlso (s.ShapeType = wholeSlideTxt OrElse Not GalleryShape.IsIconLibraryName(s.Filename)) Then Continue For
                If needles.Count > 0 AndAlso Not SearchText(s.DescriptionPlain, needles) Then Continue For
                Dim imageIndex As Integer = -1
                If s.Base64Image <> "" Then
                    Try
                        ' A picture that fails to convert is left out, and the item is shown with
                        ' image index -1.
                        ImageList1.Images.Add(ConvertBase64ToImageForImageList(s.Base64Image, ImageList1.ImageSize))
                        imageIndex = ImageList1.Images.Count - 1
                    Catch ex As Exception
                    End Try
                End If
                Dim lvi As New ListViewItem(s.DescriptionPlain, imageIndex) With {
                    .Tag = TagGenerate(i, s.Filename, s.SlideNumber),
                    .ToolTipText = s.DescriptionPlain & vbCrLf & GetShapeCategory(s.Filename) & If(s.ShapeType = wholeSlideTxt, " slide", " shape")}
                ' Groups are set only outside virtual mode, since a ListView does not show groups
                ' in virtual mode.
                If Not ShapeGallery.VirtualMode Then lvi.Group = GetListView(s.Filename, s.ShapeType)
                ListViewItemsFiltered.Add(lvi)
            Next
            If ShapeGallery.VirtualMode Then
                ' In virtual mode only the count is set; the items themselves are served from
                ' ListViewItemsFiltered.
                ShapeGallery.VirtualListSize = ListViewItemsFiltered.Count
            Else
                ShapeGallery.Items.Clear()
                ShapeGallery.Items.AddRange(ListViewItemsFiltered.ToArray())
            End If
            ShapeGallery.Invalidate()
        Finally
            sortAndFilterInProgress = False
        End Try
    End Sub

    ''' <summary>The library item of the selected list entry, or Nothing.</summary>
    Private Function SelectedGalleryShape(ByRef tag As String) As GalleryShape
        ' Only the first selected entry is used.
        If ShapeGallery.SelectedIndices.Count = 0 Then Return Nothing
        Dim listIndex As Integer = ShapeGallery.SelectedIndices(0)
        ' The filtered list may have been rebuilt since the selection was made, so the index is
        ' checked against it.
        If listIndex < 0 OrElse listIndex >= ListViewItemsFiltered.Count Then Return Nothing
        tag = CStr(ListViewItemsFiltered(listIndex).Tag)
        Dim index As Integer, file As String = "", number As Integer
        TagExtract(tag, index, file, number)
        ' The tag is also handed back to the caller through the ByRef parameter.
        Return CommonBL.taskShapes(index)
    End Function

    Protected Friend Sub SetFilterLabelText()
        Dim text As String = "Filter"
        Hotkeys.UpdateToolTip("GalleryPaneSearch", text)
        lblFilter.Text = text
    End Sub

    ''' <summary>Sizes the item pictures from My.Settings.galleryIconsSize (Auto: two columns across the pane).</summary>
    Protected Friend Sub SetIconsSize(force As Boolean)
        Dim width As Integer
        Select Case My.Settings.galleryIconsSize
            Case GUI.PanelIconsSizes.Small : width = 60
            Case GUI.PanelIconsSizes.Medium : width = 90
            Case GUI.PanelIconsSizes.Large : width = 120
            Case GUI.PanelIconsSizes.ExtraLarge : width = 160
            Case GUI.PanelIconsSizes.Jumbo : width = 240
            ' Auto fits two columns: client width 300 gives (300 - 40) \ 2 = 130, clamped to
            ' 60..240, so a width of 100 gives 60.
            Case Else : width = Math.Max(60, Math.Min(240, (ShapeGallery.ClientSize.Width - 40) \ 2))
        End Select
        AutoToolStripMenuItem.Checked = My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Auto
        SmallToolStripMenuItem.Checked = My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Small
        MediumToolStripMenuItem.Checked = My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Medium
        LargeToolStripMenuItem.Checked = My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Large
        ExtraLargeToolStripMenuItem.Checked = My.Settings.galleryIconsSize = GUI.PanelIconsSizes.ExtraLarge
        ' Pictures are 4:3: width 120 gives height 90.
        Dim newSize As New Size(width, width * 3 \ 4)
        ' Without force, an unchanged size skips the rebuild in ShowItems.
        If Not force AndAlso ImageList1.ImageSize = newSize Then Exit Sub
        ImageList1.ImageSize = newSize
        ' Before the first load there are no items to redraw.
        If galleryPaneInitiated Then ShowItems()
    End Sub

    ''' <summary>Copy/move to a corporate library is offered to library administrators while corporate libraries are synchronised.</summary>
    Private Sub SetCorporateGalleryMode()
        ' All three settings must hold: administrator, corporate sync switched on, and a server
        ' location set.
        Dim corporate As Boolean = My.Settings.galleryAdministrator AndAlso My.Settings.checkCorpGalleryServer AndAlso My.Settings.corpGalleryServerLocation <> ""
        ddCorpShapes.Visible = corporate
        Separator1.Visible = corporate
        copyToCorporate.Visible = corporate
        moveToCorporate.Visible = corporate
    End Sub

    Private Sub InitialiseAndFixToolTipsBug()
        ' The list's own item tips stop showing after the first one, so the pane shows them itself.
        ShapeGallery.ShowItemToolTips = False
        ' The tooltip belongs to components, so it is disposed with the control.
        ToolTip1 = New ToolTip(components) With {.ShowAlways = True, .AutomaticDelay = 500}
    End Sub

    Private Sub LoadSearchHistory()
        ' Both lists are cleared and refilled in stored order, most recent first.
        tbSearch.Items.Clear()
        tbSearch.AutoCompleteCustomSource.Clear()
        If My.Settings.gallerySearchHistory Is Nothing Then Exit Sub
        For Each s As String In My.Settings.gallerySearchHistory
            tbSearch.Items.Add(s)
            tbSearch.AutoCompleteCustomSource.Add(s)
        Next
    End Sub

    ''' <summary>Puts the search text first in the search history. True when the history changed.</summary>
    Private Function SaveSearchHistory(text As String) As Boolean
        text = Trim(text)
        If text = "" Then Return False
        If My.Settings.gallerySearchHistory Is Nothing Then My.Settings.gallerySearchHistory = New Specialized.StringCollection
        Dim history = My.Settings.gallerySearchHistory
        ' Text that is already first leaves the history and settings untouched.
        If history.Count > 0 AndAlso history(0) = text Then Return False
        ' Removing before inserting moves an existing entry to the front instead of duplicating
        ' it.
        history.Remove(text)
        history.Insert(0, text)
        ' Drops the oldest entries beyond maxGallerySearchHistoryInMemory.
        While history.Count > maxGallerySearchHistoryInMemory
            history.RemoveAt(history.Count - 1)
        End While
        CommonBL.SaveMySettings(False)
        Return True
    End Function

    ''' <summary>
    ''' The vendor libraries: with checkOnly, finds whether new or changed ones are offered since
    ''' the last check (My.Settings.galleryPPPAlertNew); otherwise lets the user pick them
    ''' (GalleryDownloadSelector) and downloads them, raising AllDownloadsCompleted at the end.
    ''' </summary>
    Protected Friend Shared Function DownloadValviLorGalleries(showMsg As Boolean, checkOnly As Boolean) As Boolean
        Try
            If checkOnly Then
                Using check As New DownloadGallery(showMsg, My.Settings.galleryPPPAlertLastCheckedUTC)
                    ' The alert is set only when the check returned a list and it has new or
                    ' changed libraries.
                    My.Settings.galleryPPPAlertNew = check.galItems IsNot Nothing AndAlso (check.AvailableNew OrElse check.AvailableChange)
                    My.Settings.galleryPPPAlertChanges = check.AvailableChange
                End Using
                ' The check time is recorded whether or not anything was found.
                My.Settings.galleryPPPAlertLastCheckedUTC = Date.UtcNow
                CommonBL.SaveMySettings(False)
                Return My.Settings.galleryPPPAlertNew
            End If
            Dim selector As New GalleryDownloadSelector()
            ' With nothing on offer, returns False without showing the selector.
            If selector.DownloadGallery.galItems Is Nothing Then Return False
            selector.Mode = 3
            If selector.ShowDialog() <> DialogResult.OK Then Return False
            ' The handler is attached before Download starts so completion is not missed; it
            ' records the time, refreshes every gallery and then raises AllDownloadsCompleted.
            AddHandler selector.AllDownloadsCompleted, Sub(sender, e)
                                                           My.Settings.galleryPPPAlertLastDownloadCompleteUTC = Date.UtcNow
                                                           CommonBL.SaveMySettings(False)
                                                           If AddinCore.coreGalleryTools IsNot Nothing Then
                                                               AddinCore.coreGalleryTools.SetRefreshFlagForAllShapeGalleries(True)
                                                               AddinCore.coreGalleryTools.SetupShapeGallery(True, True, Nothing)
                                                           End If
                                                           RaiseEvent AllDownloadsCompleted(sender, e)
                                                       End Sub
            selector.Download()
            ' The alert is cleared as soon as the download starts, before it completes.
            My.Settings.galleryPPPAlertNew = False
            My.Settings.galleryPPPAlertLastNotificationActionedUTC = Date.UtcNow
            CommonBL.SaveMySettings(False)
            If AddinCore.coreGalleryTools IsNot Nothing Then AddinCore.coreGalleryTools.UpdateNotificationIcon()
            ' True means the user confirmed the selection and the download was started.
            Return True
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.GalleryTools, "DownloadValviLorGalleries " & ex.ToString, False)
            Return False
        End Try
    End Function

#End Region

End Class
