Option Compare Text

Imports Newtonsoft.Json
Imports System.Collections.Concurrent
Imports System.Collections.ObjectModel
Imports System.Drawing.Imaging
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Presentation
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports Path = System.IO.Path
Imports NetOffice.PowerPointApi.Enums
Imports DocumentFormat.OpenXml
Imports OpenXmlPowerTools
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Security.Claims
Imports System.Text.RegularExpressions

Partial Public Class GalleryControl
    Inherits UserControl

    ''' <summary>
    ''' Pending slide deletions, drained by FastDelete().
    ''' </summary>
    Private Shared addSlideUpdateQueue As New ConcurrentQueue(Of SlideData)

#Region "Declarations"

    ' the user interface has been enhanced to allow user to select the current slide
    ' to compare with a custom layout to be added to the top. But, we only add shapes
    ' that aren't already in the custom layout and we then re-layout those shapes so they
    ' can be immediately added to the slide, BUT, we layout the new shapes to the right of
    ' the new slide so they don't overlap any existing shapes. Once added, the user can move
    ' them as required.

#End Region


#Region "Filter"

    ''' <summary>
    ''' Every needle must be found for a True result. An empty needle list returns True and a
    ''' Nothing haystack returns False. Only the haystack is cleaned, keeping letters, marks,
    ''' digits, whitespace, '#' and '_', so a needle containing any other character can never match.
    ''' </summary>
    Private Function SearchText(haystack As String, needles As List(Of String)) As Boolean
        If IsNothing(haystack) Then Return False

        'trim out characters we don't want
        haystack = Regex.Replace(haystack, "[^\p{L}\p{Mn}\p{Nd}\s#_]+", String.Empty)
        'replace multiple spaces with a single space
        haystack = Regex.Replace(haystack, " {2,}", " ")

        'create the text without spaces
        Dim compactText As String = haystack.Replace(" ", "")

        For Each needle As String In needles
            ' A needle with a space is matched against the spaced text, so word boundaries count.
            ' Any other needle is matched against the text with spaces removed, so "ab" also
            ' matches "a b". Option Compare Text makes InStr ignore case.
            If InStr(needle, " ") > 0 Then
                'search for hashtwordP followed by space
                If InStr(haystack, needle) Then
                    Continue For
                Else
                    Return False
                End If
            Else
                If InStr(compactText, needle) = 0 Then
                    Return False
                End If
            End If
        Next

        Return True
    End Function

#End Region

#Region "Add Slides and Shapes"

    Private Function GetListView(filename As String, ShapeType As String) As ListViewGroup
        Dim Lv As ListViewGroup
        ' Indexes 2 and 3 belong to the Shapes gallery and 4 and 5 to the corporate gallery,
        ' shapes first and then slides. These groups must already exist in that order. Under
        ' Option Compare Text the file name comparison ignores case.
        If ShapeType = wholeSlideTxt Then
            If filename = shapesGalleryPathPPTFile Then
                Lv = ShapeGallery.Groups(3)
            ElseIf filename = corporateGalleryPathPPTFile Then
                Lv = ShapeGallery.Groups(5)
            Else
                Dim groupId As Integer = GetGroupId(filename, ShapeType)
                Lv = ShapeGallery.Groups(groupId)
            End If
        Else
            If filename = shapesGalleryPathPPTFile Then
                Lv = ShapeGallery.Groups(2)
            ElseIf filename = corporateGalleryPathPPTFile Then
                Lv = ShapeGallery.Groups(4)
            Else
                Dim groupId As Integer = GetGroupId(filename, ShapeType)
                Lv = ShapeGallery.Groups(groupId)
            End If
        End If
        Return Lv
    End Function

    Private Function GetGroupId(fileName As String, Optional shapeType As String = "_closeup") As Integer
        'Get the shape category for group selection.
        Dim shapeGroup As String = GetShapeCategory(fileName)

        Dim groupName As String
        If shapeType = wholeSlideTxt Then
            groupName = shapeGroup & " Slides"
        Else
            groupName = shapeGroup & " Shapes"
        End If
        For i = 0 To ShapeGallery.Groups.Count - 1
            ' Group names compare without regard to case under Option Compare Text.
            If ShapeGallery.Groups(i).Name = groupName Then
                Return i
            End If
        Next

        'If group (shape type) hasn't already been added...add it here.

        If shapeType = wholeSlideTxt Then
            ' AddGroup returns the index of the Shapes group. The Slides group is always added
            ' right after it, so it sits at that index plus one.
            Return AddGroup(shapeGroup) + 1
        Else
            Return AddGroup(shapeGroup)
        End If
    End Function

    Protected Friend Shared Function GetGalleryName(filename As String) As String
        Dim PathArr() As String
        PathArr = filename.Split(Path.DirectorySeparatorChar)
        ' Returns the parent folder name; for "C:\Galleries\Icons\shapes.pptx" this is "Icons". A
        ' name with no directory separator gives index -1 and throws.
        Return PathArr(PathArr.Count - 2)
    End Function

    Private Function AddGroup(ByVal groupName As String) As Integer
        Dim lvGroup1 As New ListViewGroup(groupName, HorizontalAlignment.Left)
        lvGroup1.Header = groupName & " Shapes"
        lvGroup1.Name = groupName & " Shapes"

        Dim lvGroup2 As New ListViewGroup(groupName, HorizontalAlignment.Left)
        lvGroup2.Header = groupName & " Slides"
        lvGroup2.Name = groupName & " Slides"

        If ShapeGallery.InvokeRequired Then
            ShapeGallery.Invoke(Sub() AddGroups(lvGroup1, lvGroup2))
        Else
            AddGroups(lvGroup1, lvGroup2)
        End If

        ' Count - 2 is right only because AddGroups appends both groups at the end and Invoke
        ' waits for it to finish. For example, with 6 groups before the call, the new Shapes group
        ' is 6 and Slides is 7.
        Return ShapeGallery.Groups.Count - 2
    End Function

    Private Sub AddGroups(ListViewGroup1 As ListViewGroup, ListViewGroup2 As ListViewGroup)
        If ShapeGallery.VirtualMode Then
            'VirtualMode must be set to false BEFORE populating the ListView - otherwise 
            'you get a Sytem.AccesViolationException error.
            ShapeGallery.VirtualMode = False
            ShapeGallery.Groups.Add(ListViewGroup1)
            ShapeGallery.Groups.Add(ListViewGroup2)
            ShapeGallery.VirtualMode = True
        Else
            ShapeGallery.Groups.Add(ListViewGroup1)
            ShapeGallery.Groups.Add(ListViewGroup2)
        End If
    End Sub

    Private Sub AddItem_Click(sender As Object, e As EventArgs) Handles BtnSaveShape.Click
        If _application.Presentations.Count = 0 Then
            MyMsgBox("You must have a presentation open to use this function", vbOKOnly + vbInformation, "", False, False)
            Exit Sub
        ElseIf CType(_application.ActiveWindow.Presentation, _Presentation).FullName = shapesGalleryPathPPTFile Then
            'the presentation already contains the Shapes gallery, so we can't add to it. It might not have been updated with the new glass 
            'yet - Yes, even though the file might be open, it won't update on-the-fly.
            MyMsgBox("The Shapes Library is already open. Please close it to add selected shapes.", vbOKOnly + vbInformation, "", False, False)
            Exit Sub
        End If

        FastSaveShapes(True, False)

        If Not (IsNothing(myRibbon)) Then
            InvalidateControlWrapper("GalleryPaneToggle")
        End If
    End Sub


#End Region

#Region "Fast Add Shapes and Slides"

    Shared Function ConvertImageToBase64String(fileName As String) As String
        Try
            Using imgStream As New IO.MemoryStream()
                Using bitmap As New Bitmap(fileName)
                    ' The image is re-encoded as PNG whatever its file format. Any failure returns
                    ' "".
                    bitmap.Save(imgStream, ImageFormat.Png)
                    Return Convert.ToBase64String(imgStream.ToArray())
                End Using
            End Using

        Catch ex As Exception
            Return ""
        End Try

    End Function

    Shared Function ConvertBase64ToImage(base64 As String) As Image
        Dim imageBytes() As Byte = Convert.FromBase64String(base64)
        ' The stream is left open because GDI+ needs it for the lifetime of the returned Image.
        ' Invalid base64 throws FormatException.
        Return Image.FromStream(New IO.MemoryStream(imageBytes))
    End Function

    Shared Function ConvertBase64ToImageForImageList(base64 As String, targetSize As Size) As Image
        Using ms As New IO.MemoryStream(Convert.FromBase64String(base64))
            Using sourceImage As Image = Image.FromStream(ms)
                ' This guards the scale divisions below against zero.
                If sourceImage.Width = 0 OrElse sourceImage.Height = 0 Then
                    Return Nothing
                End If
                Dim newBitmap As New Bitmap(targetSize.Width, targetSize.Height)
                newBitmap.SetResolution(sourceImage.HorizontalResolution, sourceImage.VerticalResolution)
                Using g As Graphics = Graphics.FromImage(newBitmap)
                    g.Clear(Color.White) ' Fill background with white color
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.SmoothingMode = SmoothingMode.HighQuality
                    g.PixelOffsetMode = PixelOffsetMode.HighQuality
                    g.CompositingQuality = CompositingQuality.HighQuality
                    ' Calculate the scale factors for width and height to preserve aspect ratio. Need this to allow for shape images with difference forms
                    Dim widthScaleFactor As Single = CSng(targetSize.Width) / CSng(sourceImage.Width)
                    Dim heightScaleFactor As Single = CSng(targetSize.Height) / CSng(sourceImage.Height)
                    ' The smaller factor fits the whole image inside the target and leaves white
                    ' bands on the other axis. For a 200x100 image into 64x64 the factors are 0.32
                    ' and 0.64, so the image is drawn at 64x32 starting at (0, 16).
                    Dim scaleFactor As Single = System.Math.Min(widthScaleFactor, heightScaleFactor)
                    ' Calculate the dimensions of the scaled image
                    Dim scaledWidth As Integer = CInt(sourceImage.Width * scaleFactor)
                    Dim scaledHeight As Integer = CInt(sourceImage.Height * scaleFactor)
                    ' Determine the starting point to place the scaled image, needed to accommodate the aspect ratio
                    Dim startX As Integer = (targetSize.Width - scaledWidth) \ 2
                    Dim startY As Integer = (targetSize.Height - scaledHeight) \ 2
                    Dim destRect As Rectangle = New Rectangle(startX, startY, scaledWidth, scaledHeight)
                    g.DrawImage(sourceImage, destRect)
                End Using
                ' The returned bitmap does not depend on the disposed stream. The caller owns it
                ' and must dispose it.
                Return newBitmap
            End Using
        End Using
    End Function


    ''' <summary>
    ''' Saves shapes to gallery. Also works for slides if that function is set in the GUI. If shapes is selected, then 
    ''' each is resaved separately in the gallery. Otherwise, an entire slide is saved. Provides comprehensive Add-slide 
    ''' monitoring and feedback.
    ''' </summary>
    ''' <param name="selectionType">Shape or slide selection</param>
    ''' <param name="fileToAppend">Source .pptx</param>
    ''' <param name="iconType">Exact name of shape. Used extensively to create galleries.</param>
    ''' <param name="imgFile">Temporary image location on hard disk.</param>
    ''' <param name="pName">Search term provided by user in popup textbox. Used to tag shapes for later searching.</param>
    ''' <remarks></remarks>
    Public Sub SaveSelectionToGallery(selectionType As PpSelectionType, fileToAppend As String, iconType As String,
                                        imgFile As String, pName As String, Optional base64String As String = "")
        Dim tempPresentation As NetOffice.PowerPointApi.Presentation = Nothing
        Try
            Dim currentPresentation As NetOffice.PowerPointApi.Presentation

            currentPresentation = _application.ActivePresentation
            Dim newSlide As NetOffice.PowerPointApi.Slide
            Dim tmp = "shapesgallerytmp.pptx"

            ' we carefully use temp to get around potential file in use error.
            Dim temp = My.Computer.FileSystem.CombinePath(Path.GetTempPath(), tmp)

            Select Case selectionType
                Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText    ' 2, 3
                    ' A hidden presentation (no window) that will hold one slide, so the copied
                    ' slide is always at zero-based position 0 when passed to FastCopySlide.
                    tempPresentation = _application.Presentations.Add(MsoTriState.msoFalse)
                    ApplyNewTemplate(tempPresentation, currentPresentation)

                    Dim numberOfSlides = tempPresentation.Designs(1).SlideMaster.CustomLayouts.Count
                    ' Add a new slide then copy the shape to the slide
                    newSlide = tempPresentation.Slides.Add(tempPresentation.Slides.Count + 1, PpSlideLayout.ppLayoutBlank)
                    Dim newNumberOfSlides = tempPresentation.Designs(1).SlideMaster.CustomLayouts.Count

                    If numberOfSlides <> newNumberOfSlides Then
                        'This will happen when a new slide layout is added. A new slide layout is always added just under the Title layout and shifts the custom layouts upwards. 
                        'So your blank slide is the new slide layout. All we have to do is change the slide to use the renumbered blank slide before deleting the (new) slide layout.
                        newSlide.CustomLayout = tempPresentation.Designs(1).SlideMaster.CustomLayouts(1)
                        ' Shapes are deleted from the last index down because each deletion
                        ' renumbers the shapes after it.
                        For i = newSlide.Shapes.Count To 1 Step -1
                            newSlide.Shapes(i).Delete()
                        Next
                        tempPresentation.Designs(1).SlideMaster.CustomLayouts(newNumberOfSlides).Delete()
                    End If

                    newSlide.Select()

                    Try
                        newSlide.Shapes.Paste()
                        DeleteOurSlideNumberShape(newSlide)

                    Catch ex As Exception
                        SaveLog("DEBUG", LogType.LogError, "[newSlide.Shapes.Paste()] " & ex.ToString, False)
                        tempPresentation.Application.CommandBars.ExecuteMso("PasteDestinationTheme")

                    End Try

                    ' currentSlideIndexForAddShapes is a 1-based index into the active
                    ' presentation's slides. An out-of-range value ends this call in the outer
                    ' handler.
                    newSlide.Design = _application.ActivePresentation.Slides(currentSlideIndexForAddShapes).Design

                    ' Encrypt the slide file name, color, description & cloud pic meta so they can't tag my clipart.
                    Dim sc As String

                    newSlide.Tags.Add("QUAVEVAN_GALLERY_TYPE", iconType)
                    ' The name tag holds the cc.Encrypt output, not the plain search term.
                    newSlide.Tags.Add("QUAVEVAN_GALLERY_NAME", cc.Encrypt(pName, False, 0))
                    sc = ""
                    ' A supplied base64String takes precedence over reading imgFile. If imgFile
                    ' cannot be read, ConvertImageToBase64String returns "", and that empty value
                    ' is still stored as the tag.
                    If Not (base64String = "") Then
                        sc = base64String
                    Else
                        sc = ConvertImageToBase64String(imgFile)
                    End If
                    newSlide.Tags.Add("QUAVEVAN_GALLERY_IMAGE", sc)
                    tempPresentation.SaveAs(temp)
                    tempPresentation.Close()
                    tempPresentation = Nothing
                    FastCopySlide(temp, fileToAppend, 0, True)

                Case Else
                    Dim oSlide As NetOffice.PowerPointApi.Slide = _application.ActiveWindow.Selection.GetSelectedSlide(False)

                    ' Duplicate places the copy directly after the selected slide in the user's
                    ' presentation. Tags go on the copy only, so the original stays untagged.
                    newSlide = oSlide.Duplicate()(1)

                    newSlide.Tags.Add("QUAVEVAN_GALLERY_TYPE", iconType)
                    newSlide.Tags.Add("QUAVEVAN_GALLERY_NAME", cc.Encrypt(pName, False, 0))

                    Dim newsc = ConvertImageToBase64String(imgFile)
                    newSlide.Tags.Add("QUAVEVAN_GALLERY_IMAGE", newsc)

                    DeleteOurSlideNumberShape(newSlide)
                    ' SaveCopyAs writes the whole presentation, so SlideIndex - 1 turns the
                    ' duplicate's 1-based index into the zero-based position FastCopySlide
                    ' expects. This branch always takes its preview from imgFile and ignores
                    ' base64String.
                    _application.ActivePresentation.SaveCopyAs(temp)
                    FastCopySlide(temp, fileToAppend, newSlide.SlideIndex - 1, True)

                    ' Removing the duplicate returns the user's presentation to its previous slide
                    ' set.
                    newSlide.Delete()

            End Select

            If (My.Computer.FileSystem.FileExists(temp)) Then
                My.Computer.FileSystem.DeleteFile(temp)
            End If
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            If tempPresentation IsNot Nothing Then
                Try
                    tempPresentation.Close()
                Catch closeEx As Exception
                    SaveLog("ERROR", LogType.LogError, closeEx.ToString, False)
                End Try
                tempPresentation = Nothing
            End If
        End Try
    End Sub

    ' copies a slide or shape to the TOP of a pptx gallery file; True once the gallery file is built
    Private Shared Function FastCopySlide(sourcePresentation As String, destPresentation As String,
                                          slidePosition As Integer, append As Boolean) As Boolean

        Try
            Dim sources As List(Of SlideSource)

            ' Sources are joined in list order, so the existing gallery slides come first and the
            ' copied slide follows them. Without append, or when the gallery file does not exist
            ' yet, the destination is replaced by a file holding only the one slide taken from
            ' zero-based slidePosition.
            If (append AndAlso My.Computer.FileSystem.FileExists(destPresentation)) Then
                ' we "append" but PPT copy is "insert at top" so, make destPresentation the first file and then we insert at position 0
                sources = New List(Of SlideSource) From {
                    New SlideSource(New PmlDocument(destPresentation), True),
                    New SlideSource(New PmlDocument(sourcePresentation), slidePosition, 1, True)
                }
            Else
                ' just copy the single slide to the gallery
                sources = New List(Of SlideSource) From {
                    New SlideSource(New PmlDocument(sourcePresentation), slidePosition, 1, True)
                }
            End If

            ' A failed build is logged and returns False. The timestamp below is still updated.
            Try
                PresentationBuilder.BuildPresentation(sources, destPresentation)
                FastCopySlide = True
            Catch ex As Exception
                SaveLog("ERROR", LogType.LogError, "CopySlide " & ex.ToString, False)
            End Try

            UpdateFileTimestamp(destPresentation)

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Function

    ''' <summary>
    ''' Any failure here is only logged and leaves the file as it was last written.
    ''' </summary>
    Private Shared Sub UpdateFileTimestamp(filename As String)
        '  https://docs.microsoft.com/en-us/office/open-xml/how-to-change-file-timestamps-when-working-with-open-xml-sdk-files
        Try
            ' Update the timestamp on the Gallery file
            Using myDoc As PresentationDocument = PresentationDocument.Open(filename, True)
                ' get pres part. If it doesn't load, it throws an exception and we skip updating the timestamp. Need this:
                Dim presentationPart = myDoc.PresentationPart
                ChangeCoreFileModifiedDate(myDoc.CoreFilePropertiesPart)
                myDoc.Save()
            End Using
        Catch ex As Exception
            ' if updating the timestamp errors, we just won't update the users modified stamp on the gallery.
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    Private Shared Sub FastCopyAllSlides(sourcePresentation As String, destPresentation As String, append As Boolean)
        Try
            Dim sources As List(Of SlideSource)

            ' Unlike FastCopySlide, this does not check that the destination exists. With append
            ' set, a missing destination ends in the logged exception and nothing is written.
            If (append) Then
                ' we "append" but PPT copy is "insert at top" so, make destPresentation the first file and then we insert at position 0
                sources = New List(Of SlideSource) From {
                    New SlideSource(New PmlDocument(destPresentation), True),
                    New SlideSource(New PmlDocument(sourcePresentation), True)
                }
            Else
                sources = New List(Of SlideSource) From {
                    New SlideSource(New PmlDocument(sourcePresentation), True)
                }
            End If
            PresentationBuilder.BuildPresentation(sources, destPresentation)

            ' update the timestamp on the shape/slide file so it refreshes in the gallery (which watches the file timestamp on disk)
            UpdateFileTimestamp(destPresentation)

        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    Private Sub FastDelete()

        Dim data As SlideData = New SlideData
        ' Drains every queued deletion before rebuilding the galleries once.
        While (addSlideUpdateQueue.TryDequeue(data))
            FastDelete(data.Filename, data.SlideNumber)
        End While

        AddinCore.coreGalleryTools.SetRefreshFlagForAllShapeGalleries(False)
        AddinCore.coreGalleryTools.SetupShapeGallery(True, False, Nothing)
    End Sub

    Private Shared Sub FastDelete(sourcePresentation As String, slideNumber As Integer)
        ' Keeps slides 1 to slideNumber - 1 (zero-based start 0, count slideNumber - 1) and
        ' everything from zero-based slideNumber onwards, which drops slide slideNumber. For
        ' slideNumber 3 in a five-slide file this keeps slides 1, 2, 4 and 5. For slideNumber 1
        ' the first source is empty.
        Try
            Dim sources = New List(Of SlideSource) From {
                    New SlideSource(New PmlDocument(sourcePresentation), 0, slideNumber - 1, True),
                    New SlideSource(New PmlDocument(sourcePresentation), slideNumber, True)
                }
            ' Both sources were loaded into memory as PmlDocument objects, so the rebuilt
            ' presentation can be written back over the same path.
            PresentationBuilder.BuildPresentation(sources, sourcePresentation)
            UpdateFileTimestamp(sourcePresentation)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub

    ''' <param name="slideNumbers">Removes all slides except these from your Gallery file.</param>
    ''' <remarks>very fast</remarks>
    Protected Friend Shared Function FastRemoveAllButSelectedSlides(sourcePresentation As String, slideNumbers As Integer()) As Boolean

        ' Rewrites the file in place with only the listed slides. The list must hold at least one
        ' number, because the final range is always added. No exception is caught here, so the
        ' result is True whenever the function returns.
        Dim sources = New List(Of SlideSource)
        Dim first As Integer = 0
        Dim last As Integer = 1
        Dim success As Boolean = True

        ' Consecutive slide numbers are merged into one range. For example, {2,3,4,7} becomes two
        ' sources: zero-based start 1 with count 3, and start 6 with count 1. The numbers are
        ' 1-based and must be ascending. first = 0 marks that no range is open, so slide number 0
        ' cannot be kept.
        For i As Integer = 0 To slideNumbers.Length - 1
            ' Below is a state machine. Basically combining slide id's that are sequential so we can keep as many slides as possible together
            ' rather than naively adding each slide id to the build list
            If (first = 0) Then
                first = slideNumbers(i)
                last = slideNumbers(i)
            Else
                If (slideNumbers(i) = slideNumbers(i - 1) + 1) Then
                    last = slideNumbers(i)
                Else
                    sources.Add(
                        New SlideSource(New PmlDocument(sourcePresentation), first - 1, last - first + 1, True)
                    )
                    first = slideNumbers(i)
                    last = slideNumbers(i)
                End If
            End If
        Next
        sources.Add(
            New SlideSource(New PmlDocument(sourcePresentation), first - 1, last - first + 1, True)
        )
        PresentationBuilder.BuildPresentation(sources, sourcePresentation)

        UpdateFileTimestamp(sourcePresentation)
        Return success
    End Function

    Private Sub FastRename(sourcePresentation As String, slideNumber As Integer, newNoteText As String)
        Try
            Using myDoc As PresentationDocument = PresentationDocument.Open(sourcePresentation, True)

                Dim presentationPart = myDoc.PresentationPart

                ' Get the relationship ID of the slide
                Dim SlideRelationshipID As String = TryCast(presentationPart.Presentation.SlideIdList.ChildElements(slideNumber - 1),
                                         SlideId).RelationshipId
                ' Get the slide part.
                Dim currentSlide As SlidePart = CType(presentationPart.GetPartById(SlideRelationshipID), SlidePart)

                ' The tag receives newNoteText exactly as passed, whereas SaveSelectionToGallery
                ' stores cc.Encrypt output under the same tag.
                FastSlideTagUpdate(currentSlide, "QUAVEVAN_GALLERY_NAME", newNoteText)

                Dim objSlideTags As Dictionary(Of String, String)
                objSlideTags = GetPPTXSlideTags(currentSlide, "")

                If (objSlideTags.Count > 0) Then
                    Try
                        If Not IsNothing(objSlideTags.Item("QUAVEVAN_GALLERY_NAME")) Then
                        End If
                    Catch ex As Exception
                        SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                    End Try
                End If

                ChangeCoreFileModifiedDate(myDoc.CoreFilePropertiesPart)
                myDoc.Save()
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub


#End Region

#Region "CleanTagsFolder CleanTagsFile"

    Private Sub CleanTagsFile()
        Dim OpenFileDialog As SaveFileDialog

        OpenFileDialog = New SaveFileDialog()
        OpenFileDialog.Title = "Select a file"
        OpenFileDialog.Filter = "Presentation|*.pptx"
        OpenFileDialog.FileName = ""
        If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
            CleanSlideTags(OpenFileDialog.FileName)
        End If
        OpenFileDialog.Dispose()
    End Sub

    Private Sub CreateSlideListing()
        Dim OpenFileDialog As SaveFileDialog

        OpenFileDialog = New SaveFileDialog()
        OpenFileDialog.FileName = "Navigate into required folder and click Save"
        OpenFileDialog.InitialDirectory = My.Settings.corpGalleryServerLocation
        OpenFileDialog.Title = "Navigate into required folder and click Save"
        OpenFileDialog.Filter = "Select Directory|Folder name"
        ' The SaveFileDialog serves as a folder picker. The placeholder file name lets the user
        ' click Save inside a folder, and only the folder of the returned path is used. Each
        ' direct subfolder is expected to hold corporateGalleryPPTFile.
        If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
            Dim folder As String
            folder = Path.GetDirectoryName(OpenFileDialog.FileName)
            Dim directories As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetDirectories(folder)

            For i = 0 To directories.Count - 1
                Dim fullPresFilename As String = My.Computer.FileSystem.CombinePath(directories(i), corporateGalleryPPTFile)

                ' A subfolder without that file fails inside ExtractSlideTags, which logs the
                ' failure so the loop goes on.
                ExtractSlideTags(GetShapeCategory(fullPresFilename), fullPresFilename)
            Next

        End If
        OpenFileDialog.Dispose()
    End Sub


    Private Sub CleanTagsFolder()
        Dim OpenFileDialog As SaveFileDialog

        OpenFileDialog = New SaveFileDialog()
        OpenFileDialog.FileName = "Navigate into required folder and click Save"
        OpenFileDialog.InitialDirectory = My.Settings.corpGalleryServerLocation
        OpenFileDialog.Title = "Navigate into required folder and click Save"
        OpenFileDialog.Filter = "Select Directory|Folder name"
        ' Same folder-picker approach as CreateSlideListing. The corporate gallery file of every
        ' direct subfolder is processed.
        If (OpenFileDialog.ShowDialog() = DialogResult.OK) Then
            Dim folder As String
            folder = Path.GetDirectoryName(OpenFileDialog.FileName)
            Dim directories As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetDirectories(folder)

            For i = 0 To directories.Count - 1
                Dim fullPresFilename As String = My.Computer.FileSystem.CombinePath(directories(i), corporateGalleryPPTFile)

                CleanSlideTags(fullPresFilename)
            Next

        End If
        OpenFileDialog.Dispose()
    End Sub


    Private Sub ExtractSlideTags(galleryName As String, sourcePresentation As String)
        Try
            Using presDoc As PresentationDocument = PresentationDocument.Open(sourcePresentation, True)
                ' Get a PresentationPart object from the PresentationDocument object.
                Dim presentationPart = presDoc.PresentationPart

                Dim Slides = presentationPart.Presentation.SlideIdList.ChildElements

                If (Not IsNothing(presentationPart)) Then
                    For i = 0 To presentationPart.SlideParts.Count - 1
                        Try
                            ' Get the relationship ID of the slide
                            Dim SlideRelationshipID As String = TryCast(Slides(i), SlideId).RelationshipId
                            Dim currentSlide As SlidePart = CType(presentationPart.GetPartById(SlideRelationshipID), SlidePart)

                            ' The label pairs the quoted gallery name with the 1-based slide
                            ' number, for example "Icons","4".
                            CapturePPTXSlideTagsDescriptionOnly(currentSlide, $"""{galleryName}"",""{i + 1}""")
                        Catch ex As Exception
                            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                        End Try
                    Next
                End If
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

#End Region

End Class
