' Maintains gallery tags inside .pptx files and pastes Shape Library items into the active
' PowerPoint presentation. The Open XML routines open a file for editing and walk its slides in
' slide-list order. They rewrite tags through helpers defined elsewhere in the class, and only
' when a slide changed do they stamp the package's modified date and save. FastPaste drives
' PowerPoint itself: it checks the view, records the destination slide indexes and copies the
' chosen library slide into a temporary file. It then inserts that slide whole, or copies its
' shapes through SelectAndCopy and PasteCopiedSlidesToPresentation, and clears the gallery tags
' afterwards. Option Compare Text makes every string comparison here case-insensitive, including
' the checks against wholeSlideTxt and the presentation path.
Option Compare Text

Imports NetOffice
Imports NetOffice.Tools

Imports DocumentFormat
Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Packaging
Imports DocumentFormat.OpenXml.Presentation
Imports System.Xml
Imports System.IO
Imports System.IO.Path
Imports System.Security.AccessControl
Imports A = DocumentFormat.OpenXml.Drawing
Imports D = DocumentFormat.OpenXml.Presentation


Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports Microsoft.VisualBasic.Devices

Partial Public Class GalleryControl
    Inherits UserControl

    ''' <summary>
    ''' ShapeType value that marks a library item as a whole slide rather than a set of shapes;
    ''' FastPaste and SelectAndCopy branch on it, and under Option Compare Text "_WHOLE" matches as
    ''' well.
    ''' </summary>
    Public Const wholeSlideTxt As String = "_whole"

    ''' <summary>
    ''' Errors on one slide are logged and the loop moves on to the next slide, so one bad slide
    ''' does not stop the others. The file is saved only when at least one slide was changed, so
    ''' untouched files keep their modified date.
    ''' </summary>
    Private Sub CleanSlideTags(ByVal sourcePresentation As String)

        Try
            Dim pIsChanged As Boolean = False

            ' Opening with True requests edit access, so the file must be writable and not locked;
            ' a failure there is caught by the outer handler and logged.
            Using presentationDoc As PresentationDocument = PresentationDocument.Open(sourcePresentation, True)

                ' Get the Presentation Part of the presentation document.
                Dim presentationPart As PresentationPart = presentationDoc.PresentationPart

                ' Get the list of slide IDs in the presentation.
                Dim slideIdList As OpenXmlElementList = presentationDoc.PresentationPart.Presentation.SlideIdList.ChildElements


                If Not presentationPart Is Nothing Then
                    ' The loop runs SlideParts.Count times and indexes slideIdList by position, so
                    ' the i-th slide id's relationship id picks the part; for three slides the
                    ' indexes are 0, 1 and 2, in presentation order.
                    For slidecount As Integer = 0 To presentationPart.SlideParts.Count - 1
                        Try
                            ' Get the relationship ID of the slide.
                            Dim relId As String = TryCast(slideIdList(slidecount), SlideId).RelationshipId

                            ' Get the slide part of the relationship ID.
                            Dim slidePart As SlidePart = presentationPart.GetPartById(relId)

                            ' The helper returns True only when it removed something, and only
                            ' then is the slide XML written back to its part.
                            Dim removedNonPPProd As Boolean = StripNonPPProdPPTXSlideTags(slidePart)
                            If removedNonPPProd Then
                                ' Save the slide part.
                                slidePart.Slide.Save()
                                pIsChanged = True
                            End If
                        Catch ex As Exception
                            ' The failure is logged and the loop continues with the next slide.
                            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                        End Try

                    Next


                End If

                ' The modified date is set before Save so that it is written into the package
                ' together with the slide changes.
                If pIsChanged Then
                    ChangeCoreFileModifiedDate(presentationDoc.CoreFilePropertiesPart)
                    presentationDoc.Save()
                End If

            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub

    ''' <summary>
    ''' Uses a SaveFileDialog as a file picker and passes the chosen path to
    ''' EncryptDescriptionConversion; the dialog is disposed afterwards.
    ''' </summary>
    Private Sub ConvertFileDescription()
        Dim oSaveFileDialog As New SaveFileDialog
        With oSaveFileDialog
            .Title = "Select a file"
            ' Limits the listing to .pptx files, the only format the Open XML routine handles.
            .Filter = "Presentation|*.pptx"
            .FileName = ""
        End With
        If oSaveFileDialog.ShowDialog() = DialogResult.OK Then
            EncryptDescriptionConversion(oSaveFileDialog.FileName)
        End If


        oSaveFileDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Uses a SaveFileDialog to pick a folder: the user navigates into it and clicks Save with the
    ''' placeholder file name, and only the directory part of the returned path is kept.
    ''' </summary>
    Private Sub ConvertFolderDescription()
        Dim corporateGalleryPath As String
        Dim oSaveFileDialog As New SaveFileDialog
        With oSaveFileDialog
            .FileName = "Navigate into required folder and click Save"
            .InitialDirectory = My.Settings.corpGalleryServerLocation
            .Title = "Navigate into required folder and click Save"
            .Filter = "Select Directory|Folder name"
        End With
        If oSaveFileDialog.ShowDialog() = DialogResult.OK Then
            ' For example, ...\Gallery\Navigate into required folder and click Save becomes
            ' ...\Gallery.
            corporateGalleryPath = Path.GetDirectoryName(oSaveFileDialog.FileName)
            ' Only the immediate subfolders are visited, and each is expected to hold
            ' CommonBL.corporateGalleryPPTFile. If that file is missing, the open fails inside
            ' EncryptDescriptionConversion, is logged there, and the loop continues.
            Dim folders As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetDirectories(corporateGalleryPath)
            Dim fileName As String
            For i As Integer = 0 To folders.Count - 1
                fileName = My.Computer.FileSystem.CombinePath(folders(i), CommonBL.corporateGalleryPPTFile)
                EncryptDescriptionConversion(fileName)
            Next
        End If


        oSaveFileDialog.Dispose()
    End Sub

    ''' <summary>
    ''' Reads each slide's tags with GetPPTXSlideTags and rewrites QUAVEVAN_GALLERY_NAME through
    ''' FastSlideTagUpdate, passing the tag's current value. Unlike CleanSlideTags, the loop has no
    ''' per-slide handler, so any exception inside it abandons the whole file before the save.
    ''' </summary>
    Private Sub EncryptDescriptionConversion(ByVal sourcePresentation As String)

        Try
            Dim pIsChanged As Boolean = False

            Using presentationDoc As PresentationDocument = PresentationDocument.Open(sourcePresentation, True)

                ' Get the Presentation Part of the presentation document.
                Dim presentationPart As PresentationPart = presentationDoc.PresentationPart

                ' Get the list of slide IDs in the presentation.
                Dim slideIdList As OpenXmlElementList = presentationDoc.PresentationPart.Presentation.SlideIdList.ChildElements


                If Not presentationPart Is Nothing Then
                    For slidecount As Integer = 0 To presentationPart.SlideParts.Count - 1

                        ' Get the relationship ID of the slide.
                        Dim relId As String = TryCast(slideIdList(slidecount), SlideId).RelationshipId

                        ' Get the slide part of the relationship ID.
                        Dim slidePart As SlidePart = presentationPart.GetPartById(relId)


                        Dim slide_Tags As Dictionary(Of String, String) = GetPPTXSlideTags(slidePart, "")
                        ' A name ending in "=" counts as already converted, so running this again
                        ' leaves it unchanged. A slide that has tags but no QUAVEVAN_GALLERY_NAME
                        ' raises KeyNotFoundException, and none of this file's changes are saved.
                        If slide_Tags.Count > 0 AndAlso Not Strings.Right(slide_Tags("QUAVEVAN_GALLERY_NAME"), 1) = "=" Then
                            FastSlideTagUpdate(slidePart, "QUAVEVAN_GALLERY_NAME", slide_Tags("QUAVEVAN_GALLERY_NAME"))
                            ' Setting this flag means the modified date is stamped and the file
                            ' saved once after the loop, rather than once per slide.
                            pIsChanged = True
                        End If


                    Next


                End If

                If pIsChanged Then
                    ChangeCoreFileModifiedDate(presentationDoc.CoreFilePropertiesPart)
                    presentationDoc.Save()
                End If

            End Using
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub


    ''' <summary>
    ''' Formats UTC now as a round-trip "O" string and parses it back with RoundtripKind, so the
    ''' stored DateTime keeps Kind Utc. Errors are logged here and do not stop the caller's Save.
    ''' </summary>
    Private Shared Sub ChangeCoreFileModifiedDate(ByVal coreFilePropertiesPart1 As DocumentFormat.OpenXml.Packaging.CoreFilePropertiesPart)
        Try
            coreFilePropertiesPart1.OpenXmlPackage.PackageProperties.Modified = XmlConvert.ToDateTime(System.DateTime.UtcNow.ToString("O"), XmlDateTimeSerializationMode.RoundtripKind)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    '''<summary>Fast inserts the selected slide from the shape library template into the target at the same index</summary>
    ''' <param name="tag">Tag of Selected item</param>
    ''' <remarks>Optimised code to make loading a long gallery faster by only loading the selected item</remarks>
    Public Sub FastPaste(ByVal tag As String, ByVal keepSourceFormatting As Boolean)
        Dim selectedIndex As Integer
        Dim pptFile As String
        Dim shapeTypeOfTag As Integer
        ' The "u" format contains colons, which Windows file names cannot hold, so a time such as
        ' 12:30:05 becomes 12_30_05; the name is therefore unique only to the second.
        Dim pTempFilename As String = Now.ToString("u").Replace(":", "_") & CommonBL.shapesGalleryTempFileExt
        Dim pTempFilePath As String = CommonBL.shapesGalleryTempFilePathPrefix & pTempFilename
        Dim startSlideCount As Integer
        Dim startLocation As Integer
        Dim currentDisplayedSlideIndex As Integer
        Dim iIndexCount As Integer
        Dim RngcopyDestinationSlIdxArr() As Integer
        Dim newShape As PowerPointApi.Shape = Nothing
        Dim newSlide As PowerPointApi.Slide = Nothing
        Try

            ' This flag stays set for the whole paste and is cleared in the Finally block, which
            ' also runs on every Exit Sub inside this Try.
            Hotkeys.BackgroundActionUnderway = True


            ' Takes the undo snapshot before anything in the presentation changes.
            Call CommonBL.SaveUndo()


            Dim presentationCount As Integer
            With _application
                presentationCount = .Presentations.Count
                ' With no open presentation there is nothing to paste into; the Finally block
                ' still runs.
                If presentationCount = 0 Then Exit Sub
                ' Pasting into the library file itself is refused, because the path check compares
                ' full names.
                If CommonBL.shapesGalleryPathPPTFile = .ActivePresentation.FullName Then
                    CommonBL.MyMsgBox("You can't add Shape Library items while the Shape Library is open." & vbNewLine & "Save the presentation to see the updated Library.", MsgBoxStyle.Information, "", False, False)
                    Exit Sub
                End If

                ' With nothing selected, reading SlideRange throws when no slide pane has focus.
                ' That exception switches to the slide pane, and if that also fails the paste is
                ' abandoned. pCount is only a probe.
                If .ActiveWindow.Selection.Type = PpSelectionType.ppSelectionNone Then
                    Try
                        Dim pCount As Integer = .ActiveWindow.Selection.SlideRange.Count
                    Catch ex As Exception
                        Try
                            Call CommonBL.ActivatePane(_application, PpViewType.ppViewSlide)
                        Catch exInner As Exception


                            Exit Sub
                        End Try
                    End Try
                End If
                ' The selection type is captured before the paste changes the selection; it is
                ' used at the end to restore a multi-slide selection.
                Dim selType As PowerPointApi.Enums.PpSelectionType = .ActiveWindow.Selection.Type

                'get the info from the tag of the nth object in selection - used to find corresponding location in shape gallery
                pptFile = ""
                ' selectedIndex is read after this call and picks the entry in CommonBL.taskShapes
                ' that supplies the file, slide number and shape type.
                TagExtract(tag, selectedIndex, pptFile, shapeTypeOfTag)

                ' In Normal view the window only reports ppViewNormal, so the active pane's type
                ' is needed to tell slide, thumbnails and notes apart.
                Dim pViewType As PpViewType = .ActiveWindow.ViewType
                If pViewType = PpViewType.ppViewNormal Then
                    pViewType = .ActiveWindow.ActivePane.ViewType
                End If

                ' Lets check the active selection to check we are able to insert a slide/shape there
                Select Case pViewType

                    Case PpViewType.ppViewSlide, PpViewType.ppViewThumbnails
                        'can insert selected shape at any Normal view location

                    Case PpViewType.ppViewNotesPage
                        CommonBL.MyMsgBox("Library items can't be added to this area, change to Normal View and click on the slide and try again", MsgBoxStyle.OkOnly, "", False, False)
                        Exit Sub

                    ' Outline and slide sorter accept only whole slides. In slide sorter, reading
                    ' SlideRange(1) throws when the caret sits between slides, which leads to the
                    ' message. A successful check jumps past the remaining cases to the insert.
                    Case PpViewType.ppViewOutline, PpViewType.ppViewSlideSorter
                        If CommonBL.taskShapes(selectedIndex).ShapeType = wholeSlideTxt Then
                            Try
                                Dim slideStart As Integer
                                If pViewType = PpViewType.ppViewSlideSorter Then
                                    slideStart = .ActiveWindow.Selection.SlideRange(1).SlideIndex
                                End If
                                GoTo 111
                            Catch ex As Exception
                                CommonBL.MyMsgBox("To add this Slide from the Library, please select a full Slide, rather than between two slides, and try again.", MsgBoxStyle.OkOnly, "", False, False)
                                Exit Sub
                            End Try
                        End If
                        CommonBL.MyMsgBox("PowerPoint only allows Shapes to be pasted in Normal View." & vbNewLine & _
                                "To add this Shape from the Library, change on the slide in Normal View to try again.", MsgBoxStyle.OkOnly, "", False, False)
                        Exit Sub

                    ' Any other view refuses both slides and shapes, with a message matching the
                    ' item type.
                    Case Else

                        If CommonBL.taskShapes(selectedIndex).ShapeType = wholeSlideTxt Then

                            CommonBL.MyMsgBox("PowerPoint doesn't allow Slides to be added via this View." & vbNewLine & _
                                        "To add this slide, change to Normal or Slidesorter View to try again.", MsgBoxStyle.OkOnly, "", False, False)

                        Else
                            CommonBL.MyMsgBox("PowerPoint doesn't allow Shapes to be added outside of Normal View." & vbNewLine & _
                                        "To add this shape, change to Normal View to try again.", MsgBoxStyle.OkOnly, "", False, False)
                        End If
                        Exit Sub

                End Select
111:
                Using ActivePresentation As PowerPointApi.Presentation = .ActivePresentation

                    startSlideCount = .ActivePresentation.Slides.Count
                    ' startLocation is the index of the last slide, which equals the slide count;
                    ' it is used to append a temporary slide at the end. A whole slide gets one
                    ' destination, the current slide, and is inserted after it. Shapes get one
                    ' entry per selected slide, so selecting slides 2, 4 and 5 gives {2, 4, 5}.
                    If startSlideCount > 0 Then
                        startLocation = .ActivePresentation.Slides(.ActivePresentation.Slides.Count).SlideIndex
                        currentDisplayedSlideIndex = .ActiveWindow.Selection.SlideRange(1).SlideIndex
                        If CommonBL.taskShapes(selectedIndex).ShapeType = wholeSlideTxt Then
                            ReDim RngcopyDestinationSlIdxArr(0)
                            RngcopyDestinationSlIdxArr(0) = currentDisplayedSlideIndex
                        Else
                            ReDim RngcopyDestinationSlIdxArr(.ActiveWindow.Selection.SlideRange.Count - 1)
                            For iIndexCount = 0 To .ActiveWindow.Selection.SlideRange.Count - 1
                                RngcopyDestinationSlIdxArr(iIndexCount) = .ActiveWindow.Selection.SlideRange(iIndexCount + 1).SlideIndex
                            Next iIndexCount
                        End If

                        ' Outside 2007, a 1x1 white textbox holding one space is added to the
                        ' first selected slide. It is deleted after the paste, and on the early
                        ' exits below.
                        If Not CommonBL.IsVersion2007 Then

                            newShape = .ActiveWindow.Selection.SlideRange(1).Shapes.AddTextbox(OfficeApi.Enums.MsoTextOrientation.msoTextOrientationHorizontal, 0, 0, 1, 1)

                            With newShape
                                .TextFrame.TextRange.Text = " "
                                .Fill.Solid()
                                .Fill.ForeColor.RGB = RGB(255, 255, 255)
                                .BlackWhiteMode = OfficeApi.Enums.MsoBlackWhiteMode.msoBlackWhiteDontShow
                            End With
                        End If
                    Else
                        ' In an empty presentation a whole slide is inserted after index 0, which
                        ' puts it first. Shapes need a blank slide 1 as their target, so one is
                        ' added.
                        startLocation = 1
                        currentDisplayedSlideIndex = 1
                        ReDim RngcopyDestinationSlIdxArr(0)
                        If CommonBL.taskShapes(selectedIndex).ShapeType = wholeSlideTxt Then
                            RngcopyDestinationSlIdxArr(0) = 0
                        Else
                            .ActivePresentation.Slides.Add(1, PpSlideLayout.ppLayoutBlank)
                            RngcopyDestinationSlIdxArr(0) = 1
                        End If
                    End If


                    Dim appPresentationName As String = .ActivePresentation.FullName


                    ' Pasting onto several slides with source formatting needs the user to answer
                    ' Yes. Any other answer removes the placeholder textbox and ends the paste.
                    If keepSourceFormatting AndAlso RngcopyDestinationSlIdxArr.Count() > 1 Then
                        Const boxMessage = "Due to a PowerPoint bug you can only paste shapes onto multiple " & vbNewLine & "slides in Destination Format rather than Source Format. " & vbNewLine & vbNewLine & "Do you wish to continue and paste in Destination format?"
                        Const boxTitle = ""
                        If CommonBL.MyMsgBox(boxMessage, MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Information, boxTitle, False, False) <> vbYes Then
                            If newShape IsNot Nothing Then newShape.Delete()
                            Exit Sub
                        End If
                    End If


                    ' The library file can move or become unreachable after the gallery was
                    ' loaded. In that case the placeholder is removed, the user is told, and every
                    ' shape gallery is flagged and rebuilt with the progress window shown.
                    Dim fileExists As Boolean = My.Computer.FileSystem.FileExists(CommonBL.taskShapes(selectedIndex).Filename)

                    If Not fileExists Then
                        If newShape IsNot Nothing Then newShape.Delete()
                        CommonBL.MyMsgBox("Library file is no longer available from " & vbNewLine &
                          CommonBL.taskShapes(selectedIndex).Filename & vbNewLine & vbNewLine &
                           "Check if the file moved after the Library was opened, or if the drive is still accessible.", MsgBoxStyle.Exclamation, "Library no longer available", False, False)
                        'Forces a refresh
                        AddinCore.coreGalleryTools.ShowProgressWindow = True
                        AddinCore.coreGalleryTools.SetRefreshFlagForAllShapeGalleries(True)
                        AddinCore.coreGalleryTools.SetupShapeGallery(False, False, Nothing)
                        AddinCore.coreGalleryTools.ShowProgressWindow = False
                        Exit Sub
                    End If


                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "FastPaste - selShape " & selectedIndex, False)

                    ' SlideNumber is passed minus one, so a library item on slide 3 copies the
                    ' slide at zero-based index 2 into the temporary file.
                    FastCopySlide(CommonBL.taskShapes(selectedIndex).Filename, pTempFilePath, CommonBL.taskShapes(selectedIndex).SlideNumber - 1, False)

                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "FastPaste - Library FastCopy done", False)


                    Dim pSlide2Exists As Boolean = False
                    ' Source formatting opens the temporary file, which holds only the copied
                    ' slide, copies from its slide 1, and closes it before pasting.
                    If keepSourceFormatting Then

                        Using slideExtractPres As PowerPointApi.Presentation = OpenGallery(True, pTempFilePath, OfficeApi.Enums.MsoTriState.msoTrue)

                            'do in slide one for now
                            pSlide2Exists = SelectAndCopy(slideExtractPres, CommonBL.taskShapes(selectedIndex).ShapeType, 1)
                            CloseGallery(pTempFilePath)

                        End Using

                        ' True means the clipboard now holds the slide or its shapes.
                        If pSlide2Exists Then

                            PasteCopiedSlidesToPresentation(newSlide, ActivePresentation, RngcopyDestinationSlIdxArr, keepSourceFormatting)

                            RemoveGalleryTagFromSlide(newSlide)


                        Else
                            CommonBL.MyMsgBox("No shapes found in source library slide", MsgBoxStyle.Information, "", False, False)
                        End If
                    Else '( Destination Formatting )
                        ' InsertFromFile places the temporary slide after index
                        ' RngcopyDestinationSlIdxArr(0), so the new slide sits at that index plus
                        ' one: current slide 4 gives slide 5, and the empty-presentation case 0
                        ' gives slide 1. It then gets the presentation's default proofing
                        ' language, a slide number and its gallery tags removed, and is selected.
                        If CommonBL.taskShapes(selectedIndex).ShapeType = wholeSlideTxt Then
                            .ActivePresentation.Slides.InsertFromFile(pTempFilePath, RngcopyDestinationSlIdxArr(0), 1, 1)
                            AddinCore.coreShapeTools.ChangeSlideAndNotesProofingLanguage(.ActiveWindow.Presentation.Slides(RngcopyDestinationSlIdxArr(0) + 1), .ActivePresentation.DefaultLanguageID, True, CType(-1, OfficeApi.Enums.MsoLanguageID))
                            AddinCore.PTR.AddSlideNumberNewSlide(.ActiveWindow.Presentation)
                            RemoveGalleryTagFromSlide(.ActiveWindow.Presentation.Slides(RngcopyDestinationSlIdxArr(0) + 1))
                            .ActiveWindow.Presentation.Slides(RngcopyDestinationSlIdxArr(0) + 1).Select()
                        Else
                            Try
                                Try
                                    ' Page numbering is paused while a temporary slide is appended
                                    ' after the last slide, at startLocation + 1, and restored in
                                    ' the Finally block. Its shapes are copied and pasted onto
                                    ' each destination slide, and the temporary slide is deleted
                                    ' whether or not shapes were found.
                                    AddinCore.PTR.UpdatePageNumberingDuringSlideInsert = False
                                    .ActivePresentation.Slides.InsertFromFile(pTempFilePath, startLocation, 1, 1)
                                    pSlide2Exists = SelectAndCopy(.ActivePresentation, CommonBL.taskShapes(selectedIndex).ShapeType, startLocation + 1)

                                    Using insertedSlide As PowerPointApi.Slide = .ActivePresentation.Slides(startLocation + 1)
                                        If pSlide2Exists Then

                                            'copy to the target slide
                                            insertedSlide.Select()

                                            PasteCopiedSlidesToPresentation(insertedSlide, ActivePresentation, RngcopyDestinationSlIdxArr, keepSourceFormatting)
                                            DeleteSlide(insertedSlide)
                                        Else
                                            DeleteSlide(insertedSlide)

                                            CommonBL.MyMsgBox("No shapes found in source library slide.", MsgBoxStyle.Information, "", False, False)
                                        End If
                                    End Using


                                Catch ex As Exception
                                    CommonBL.SaveLog("ERROR", LogType.LogError, "FastPaste Insert:" & ex.ToString, False)
                                End Try

                            Finally

                                AddinCore.PTR.UpdatePageNumberingDuringSlideInsert = True
                            End Try
                        End If
                    End If

                    ' The placeholder textbox exists only outside 2007 when the presentation had
                    ' slides, so it is removed under the same condition; a failure is logged at
                    ' debug level.
                    If Not CommonBL.IsVersion2007 And startSlideCount > 0 Then
                        Try
                            newShape.Delete()

                        Catch ex As Exception
                            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "FastPaste - " & ex.ToString, False)

                        End Try
                    End If

                    ' After shapes are pasted onto several selected slides, those slides are
                    ' selected again in the thumbnails pane.
                    If Not CommonBL.taskShapes(selectedIndex).ShapeType = wholeSlideTxt AndAlso selType = PpSelectionType.ppSelectionSlides AndAlso RngcopyDestinationSlIdxArr.Count() > 1 Then
                        CommonBL.ActivatePane(_application, PpViewType.ppViewThumbnails)
                        .ActivePresentation.Slides.Range(RngcopyDestinationSlIdxArr).Select()
                    End If
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "FastPaste - shape pres closed", False)
                End Using
            End With
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "FastPaste:" & ex.ToString, False)
        Finally

            ' Whichever path was taken, the temporary file is closed, the action is logged and the
            ' background flag is cleared. The search text is saved to history, and the list is
            ' reloaded when SaveSearchHistory returns True.
            CloseGallery(pTempFilePath)
            CommonBL.SaveLog("Shape Library - Paste Shape", LogType.Action, "", False)
            Hotkeys.BackgroundActionUnderway = False
            If SaveSearchHistory(tbSearch.Text) Then
                LoadSearchHistory()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Swallows a failed delete and logs it at debug level so that the paste can continue.
    ''' </summary>
    Private Sub DeleteSlide(ByVal slide As PowerPointApi.Slide)
        Try
            slide.Delete()
        Catch ex As Exception
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "FastPaste - pasting source formatting start slides ", False)
        End Try
    End Sub
    ''' <summary>
    ''' Activates the first window of the given presentation, looked up by full name. If that fails,
    ''' an outline or sorter view is switched to Normal. It then focuses the slide pane and selects
    ''' the slide. For shapes it selects all and copies the selection; for a whole slide it copies
    ''' the slide. It returns True after a copy, and False if the copy or anything else fails.
    ''' </summary>
    Private Function SelectAndCopy(ByVal slideExtractPres As PowerPointApi.Presentation, ByVal shapeType As String, ByVal slideIndex As Integer) As Object
        Try
            With AddinCore.Appl
                Dim pSlideRng As PowerPointApi.Slide
                Try
                    .Presentations(slideExtractPres.FullName).Windows(1).Activate()
                    'work around potential bug whereif you close an open presentation, then reopen - at first re-opening it, the window can't be selected - so set the active view to the presentation window to be safe (if call worked OK, set view to Normal view anyway)
                Catch ex As Exception
                    CommonBL.SaveLog("DEBUG", LogType.LogError, "SelectAndCopy Window B count exception? :" & ex.ToString, False)
                    Select Case .ActiveWindow.ViewType

                        Case PpViewType.ppViewNormal
                            'continue on same view
                        Case PpViewType.ppViewOutline, PpViewType.ppViewSlideSorter
                            .ActiveWindow.ViewType = PpViewType.ppViewNormal
                        ' The title master view is left unchanged.
                        Case PpViewType.ppViewTitleMaster
                    End Select

                End Try

                CommonBL.ActivatePane(AddinCore.Appl, PpViewType.ppViewSlide)
                pSlideRng = slideExtractPres.Slides(slideIndex)
                pSlideRng.Select()

                ' A SelectAll failure, for example on a slide with no shapes, is only logged. The
                ' following Copy then has nothing to copy, throws and returns False, which callers
                ' report as no shapes found.
                If shapeType <> wholeSlideTxt Then
                    Try
                        pSlideRng.Shapes.SelectAll()
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.LogError, "SelectAndCopy No shapes available on slide? :" & ex.ToString, False)
                    End Try

                    Try
                        'shape gallery items are now groups, so need to be selected before copied
                        .ActiveWindow.Selection.Copy()

                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.LogError, "SelectAndCopy No shapes available on slide? :" & ex.ToString, False)
                        Return False
                    End Try
                Else
                    pSlideRng.Copy()
                End If

            End With
            Return True
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "SelectAndCopy:" & ex.ToString, False)
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Runs the ribbon command PasteSourceFormatting when PowerPoint reports it as enabled, and
    ''' otherwise falls back to a plain View.Paste.
    ''' </summary>
    Private Sub PasteFormatting()

        If _application.CommandBars.GetEnabledMso("PasteSourceFormatting") Then

            _application.CommandBars.ExecuteMso("PasteSourceFormatting")
        Else

            _application.ActiveWindow.View.Paste()
        End If
    End Sub
    ''' <summary>
    ''' Deletes each of the three gallery tags only when present; Tags.Item returns an empty string
    ''' for a missing tag, so a slide without them is left unchanged.
    ''' </summary>
    Protected Friend Shared Sub RemoveGalleryTagFromSlide(sld As PowerPointApi.Slide)

        If sld.Tags.Item("QUAVEVAN_GALLERY_IMAGE") <> "" Then
            sld.Tags.Delete("QUAVEVAN_GALLERY_IMAGE")
        End If
        If sld.Tags.Item("QUAVEVAN_GALLERY_TYPE") <> "" Then
            sld.Tags.Delete("QUAVEVAN_GALLERY_TYPE")
        End If
        If sld.Tags.Item("QUAVEVAN_GALLERY_NAME") <> "" Then
            sld.Tags.Delete("QUAVEVAN_GALLERY_NAME")
        End If
    End Sub


End Class
