' Captures the user's selected shapes or slide into a shape library: it copies the selection to
' the clipboard, renders thumbnail images of it in several framings, saves it with those
' thumbnails, and then closes the library presentations. FastSaveShapes drives the flow: it checks
' preconditions, records the current slide and presentation, calls CopySelectionToClipboard, bumps
' the gallery counters, then runs CreateThumbnails and SaveSlideWithThumbNail, and when appending
' finishes with CloseGallery and CleanupImages. PasteCopiedSlidesToPresentation pastes clipboard
' slides into a presentation with retries, while GetDefaultTextForShapeFromSlide and
' GetTextFromShapes gather candidate description text from a stored slide. Option Compare Text
' makes every string = and <> comparison here case-insensitive, which affects the path, file-name
' and suffix matches below.
Option Compare Text

Imports PPTNetwork
Imports System.Net.Http.Headers
Imports System.IO
Imports Newtonsoft.Json
Imports System.Collections.Generic
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums
Imports OfficeApi = NetOffice.OfficeApi
Imports PowerPointApi = NetOffice.PowerPointApi
Imports OpenXmlPowerTools
Imports OpenXmlPowerToolsExtensions

Partial Public Class GalleryControl
    Inherits UserControl

    ''' <summary>
    ''' Shared, so every GalleryControl instance uses the same Gallery object; FastSaveShapes uses
    ''' it to register the shape library file with the gallery filter after an append.
    ''' </summary>
    Protected Friend Shared galleryHelper As New Gallery
    ''' <summary>
    ''' FastSaveShapes only tests this for Nothing; when it is set, it scans the open presentations
    ''' for the shape library file before adding anything.
    ''' </summary>
    Friend shapesPres As PowerPointApi.Presentation
    ''' <summary>
    ''' Incremented once per successful clipboard copy in FastSaveShapes and passed as the image
    ''' number to CreateThumbnails and SaveSlideWithThumbNail, so each item saved through this
    ''' instance gets a new number.
    ''' </summary>
    Friend personalGallerySize As Integer
    ''' <summary>
    ''' File-name suffixes for the thumbnail framings; CreateThumbnails compares specificType
    ''' against them, case-insensitively under Option Compare Text, to choose which images to
    ''' render.
    ''' </summary>
    Friend Const shapeOnlyTxt As String = "_closeup"
    Friend Const fullPageTxt As String = "_fullpage"
    Friend Const quarterTxt As String = "_quarter"

    ''' <summary>
    ''' Filled by FastSaveShapes before the selection is copied, so they hold the slide and
    ''' presentation the user was on when the add began.
    ''' </summary>
    Private currentSlideIdForAddShapes As Integer
    Private currentSlideIndexForAddShapes As Integer
    Private currentUserPresForAddShapes As PowerPointApi.Presentation


    ''' <summary>
    ''' Shared decryptor; GetDefaultTextForShapeFromSlide uses it to read the encrypted gallery-name
    ''' tag.
    ''' </summary>
    Friend Shared cc As CommsCrypto = New CommsCrypto

    ''' <summary>
    ''' Activates the target presentation's first window and, for each index, goes to that slide and
    ''' pastes the clipboard there. A failure at one index is logged and the loop moves on. newSlide
    ''' is ByRef and receives the first slide of the active window's selection once all pastes
    ''' finish.
    ''' </summary>
    Private Sub PasteCopiedSlidesToPresentation(ByRef newSlide As PowerPointApi.Slide, currentPres As PowerPointApi.Presentation, selSlideIndexes() As Integer, keepSourceFormatting As Boolean)
        Try
            With _application
                'now paste each copied slide
                currentPres.Windows(1).Activate()
                ' The same clipboard content is pasted once per entry in selSlideIndexes, and
                ' GotoSlide sets where each paste lands.
                For spp = 0 To selSlideIndexes.Count - 1
                    Try
                        .ActiveWindow.View.GotoSlide(selSlideIndexes(spp))
                        CommonBL.ActivatePane(_application, PpViewType.ppViewSlide)
                        ' Source formatting is only kept when exactly one index is given; with two
                        ' or more indexes the plain paste branch is used.
                        If keepSourceFormatting AndAlso (selSlideIndexes.Count = 1) Then
                            Dim counter As Integer = 0
                            ' Two-attempt retry: success resets counter to 0 and ends the loop,
                            ' and each failure waits 500 ms and adds one. For example, fail then
                            ' fail gives counter 2, which ends the loop and leads to the fallback
                            ' paste below.
                            Do
                                Try
                                    PasteFormatting()
                                    counter = 0
                                Catch ex As Exception
                                    Threading.Thread.Sleep(500)
                                    counter += 1
                                End Try
                            Loop Until counter <= 0 Or counter >= 2

                            '  if that failed, try to paste from clipboard
                            If counter > 0 Then
                                .ActiveWindow.View.Paste()
                            End If
                        Else
                            Dim counter As Integer = 0
                            ' Same two-attempt loop for a plain paste. On each failure it logs
                            ' whether the ribbon's PasteSourceFormatting and PasteTextOnly
                            ' commands are enabled, and each query sits in its own Try so a
                            ' failing lookup does not stop the retry.
                            Do
                                Try
                                    .ActiveWindow.View.Paste()
                                    counter = 0
                                Catch excCopySlide As Exception
                                    counter += 1
                                    Try
                                        Dim enabledVal As Boolean = AddinCore.Appl.CommandBars.GetEnabledMso("PasteSourceFormatting")
                                        CommonBL.SaveLog("ERROR", LogType.LogError, $"no keepsourceformatting attempt #{counter} {enabledVal} " & excCopySlide.ToString, False)
                                    Catch ex As Exception

                                    End Try

                                    Try
                                        CommonBL.SaveLog("ERROR", LogType.LogError, $"no keepsourceformatting PasteSourceFormatting:{AddinCore.Appl.CommandBars.GetEnabledMso("PasteSourceFormatting")}", False)
                                    Catch ex As Exception

                                    End Try

                                    Try
                                        CommonBL.SaveLog("ERROR", LogType.LogError, $"no keepsourceformatting PasteTextOnly:{AddinCore.Appl.CommandBars.GetEnabledMso("PasteTextOnly")}", False)
                                    Catch ex As Exception

                                    End Try

                                    Threading.Thread.Sleep(500)
                                End Try
                            Loop Until counter <= 0 Or counter >= 2

                            ' Runs after the retry loop whatever its outcome, setting the proofing
                            ' language of the selected slide and its notes to the presentation's
                            ' default language.
                            AddinCore.coreShapeTools.ChangeSlideAndNotesProofingLanguage(.ActiveWindow.Selection.SlideRange(1), .ActivePresentation.DefaultLanguageID, True, CType(-1, MsoLanguageID))
                        End If
                    Catch ex As Exception
                        CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                    End Try
                Next
                newSlide = .ActiveWindow.Selection.SlideRange(1)
            End With

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Has two modes. Given a filename, it closes the presentation whose FullName matches it
    ''' case-insensitively. Given none, it closes every presentation under CommonDataFolder whose
    ''' name is the shapes or corporate gallery file. Failures are logged per presentation and never
    ''' propagate.
    ''' </summary>
    Public Sub CloseGallery(Optional galleryFilename As String = "")
        Try
            ' Walks backwards because closing a presentation removes it from the collection; with
            ' three open, closing number 3 leaves 1 and 2 still valid for the next passes.
            For h As Integer = _application.Presentations.Count To 1 Step -1
                Try
                    Dim pres As PowerPointApi.Presentation = _application.Presentations(h)
                    With pres
                        Dim fname As String = .FullName
                        If galleryFilename <> "" Then
                            If galleryFilename = fname Then
                                '  close this gallery.   
                                Try
                                    ' A presentation with a window is closed through that window;
                                    ' one without a window is marked saved first so Close does not
                                    ' prompt to save changes.
                                    If .Windows.Count > 0 Then
                                        Using win As PowerPointApi.DocumentWindow = .Windows(1)
                                            win.Activate()
                                            win.Close()
                                        End Using
                                    Else
                                        If pres IsNot Nothing Then
                                            .Saved = MsoTriState.msoTrue
                                            .Close()
                                        End If
                                    End If
                                Catch excActivate As Exception
                                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "closeGallery - activation failed " & h & ": " & fname & excActivate.ToString, False)
                                End Try
                            End If
                        Else
                            ' The length check keeps the Substring call below from throwing; with
                            ' a 20-character folder and a 15-character path, the presentation is
                            ' skipped.
                            If fname.Length > CommonBL.CommonDataFolder.Length Or galleryFilename <> "" Then
                                ' Prefix test is case-insensitive under Option Compare Text, so
                                ' folder paths that differ only in letter case still match.
                                If fname.Substring(0, Len(CommonBL.CommonDataFolder)) = CommonBL.CommonDataFolder Then
                                    Dim nm As String = .Name
                                    If nm = CommonBL.shapesGalleryPPTFile Or nm = CommonBL.corporateGalleryPPTFile Then
                                        Try
                                            ' If the presentation has no window, Windows(1) throws
                                            ' and the presentation is logged and left open.
                                            Dim win As PowerPointApi.DocumentWindow = .Windows(1)
                                            win.Activate()
                                            .Close()
                                            win.Dispose()
                                        Catch excActivate As Exception
                                            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "closeGallery - activation failed " & h & ": " & fname, False)
                                        End Try
                                    End If
                                End If
                            End If
                        End If
                    End With
                Catch ex As Exception
                    ' A presentation whose FullName cannot be read is logged and skipped, and the
                    ' loop continues with the next one.
                    CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "closeGallery - skipping presentation " & h & " exception raised when accessing filename: " & ex.ToString, False)
                End Try
            Next
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the GalleryShape produced by SaveSlideWithThumbNail, or Nothing after any early exit
    ''' or failure. With append, a successful save refreshes the shape galleries, and Finally closes
    ''' the library and cleans images. Without append, lastSlide is passed through and images are
    ''' cleaned straight after saving.
    ''' </summary>
    Protected Friend Function FastSaveShapes(append As Boolean, Optional lastSlide As Boolean = False) As GalleryShape
        Dim fastSaveShape As GalleryShape = Nothing
        Try
            ' The flag stays set for the whole operation and is cleared in Finally, which also
            ' runs on every Exit Function path below.
            Hotkeys.BackgroundActionUnderway = True
            Dim selType As PowerPointApi.Enums.PpSelectionType
            Dim sel As PowerPointApi.Selection
            Dim fastSave As Boolean
            ' With no window open it shows a message and returns Nothing; Finally still runs,
            ' including CloseGallery when append is set.
            If _application.Windows.Count = 0 Then
                CommonBL.MyMsgBox("You must have a presentation open to use this function", MsgBoxStyle.Information, "", False, False)
                Exit Function
            Else
                ' Adding is refused while the shape library file is open (path compared
                ' case-insensitively); errors during the scan are swallowed and the save carries
                ' on.
                If Not IsNothing(shapesPres) Then
                    Try
                        For presIndex = 1 To _application.Presentations.Count
                            If _application.Presentations(presIndex).FullName = CommonBL.shapesGalleryPathPPTFile Then
                                CommonBL.MyMsgBox("The Shape Library presentation is open. " & vbCrLf & "It must be closed before you add new items.", MsgBoxStyle.Information, "", False, False)
                                Exit Function
                            End If
                        Next
                    Catch
                    End Try
                End If
            End If
            ' With nothing selected, reading SlideRange.Count tests whether a slide is reachable;
            ' if it throws, the slide pane is activated so the selection read below has a slide
            ' range.
            If _application.ActiveWindow.Selection.Type = PowerPointApi.Enums.PpSelectionType.ppSelectionNone Then
                Try
                    Dim slideRangeCount As Integer = _application.ActiveWindow.Selection.SlideRange.Count
                Catch
                    Try
                        CommonBL.ActivatePane(_application, PpViewType.ppViewSlide)
                    Catch
                    End Try
                End Try
            End If
            '  check the active window
            selType = _application.ActiveWindow.Selection.Type
            sel = _application.ActiveWindow.Selection
            ' Recorded before the clipboard copy, from the first slide of the selection.
            currentSlideIndexForAddShapes = sel.SlideRange(1).SlideIndex
            currentSlideIdForAddShapes = sel.SlideRange(1).SlideID
            currentUserPresForAddShapes = _application.ActivePresentation

            '  copy the selection to the clipboard
            If Not CopySelectionToClipboard(sel) Then Exit Function
            ' Counters are bumped only after a successful copy, and they stay incremented even if
            ' thumbnail creation or saving fails later.
            CommonBL.gallerySize = CommonBL.gallerySize + 1
            personalGallerySize += 1

            ' Grows taskShapes to the new upper bound and keeps existing entries; a gallerySize
            ' moving from 4 to 5 gives indexes 0 to 5.
            ReDim Preserve CommonBL.taskShapes(CommonBL.gallerySize)

            ' True when shape thumbnails were rendered; false for slide selections, failed
            ' grouping or errors, and that drives the slide fallback below.
            fastSave = CreateThumbnails(sel, personalGallerySize, CommonBL.filePrefix, False)

            ' Falls back to saving the whole slide: the slide range replaces the shapes on the
            ' clipboard and the item is treated as a slide selection.
            If Not fastSave AndAlso selType <> PpSelectionType.ppSelectionSlides Then
                sel.SlideRange.Copy()
                selType = PpSelectionType.ppSelectionSlides
            End If
            If append Then
                fastSaveShape = SaveSlideWithThumbNail(sel, personalGallerySize, CommonBL.filePrefix, append, fastSave, selType, False)
                ' The galleries are only refreshed when the save produced a shape.
                If fastSaveShape IsNot Nothing Then
                    Dim nm As String = fastSaveShape.DescriptionPlain
                    galleryHelper.AddGalleryToFilter(CommonBL.shapesGalleryPathPPTFile, False)
                    AddinCore.coreGalleryTools.SetRefreshFlagForAllShapeGalleries(True)
                    AddinCore.coreGalleryTools.SetupShapeGallery(True, False, Nothing)
                End If
            Else
                fastSaveShape = SaveSlideWithThumbNail(sel, personalGallerySize, CommonBL.filePrefix, append, fastSave, selType, lastSlide)
                CleanupImages()
            End If
            Return fastSaveShape

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return fastSaveShape
        Finally
            Hotkeys.BackgroundActionUnderway = False
            CommonBL.SaveLog("Shape Library - Remember Shape", LogType.Action, "", False)
            ' Only the append path closes the library presentations; both paths end with
            ' CleanupImages.
            If append Then
                CloseGallery()
                CleanupImages()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Picks what to copy from the selection type. Returns False for a multi-slide selection or
    ''' when any exception escapes. It returns True even when an inner slide copy fails and is only
    ''' logged.
    ''' </summary>
    Private Function CopySelectionToClipboard(Optional selection As PowerPointApi.Selection = Nothing) As Boolean
        Try
            If selection Is Nothing Then selection = _application.ActiveWindow.Selection
            Select Case selection.Type
                ' Text inside a table copies the table shape itself; other text copies
                ' TextRange.Parent.Parent, the shape that owns the text frame.
                Case PpSelectionType.ppSelectionText
                    '  check for a table
                    If selection.ShapeRange.HasTable = MsoTriState.msoTrue Then
                        '  need the parent cell
                        selection.ShapeRange(1).Copy()
                    Else
                        selection.TextRange.Parent.Parent.Copy()
                    End If
                Case PpSelectionType.ppSelectionShapes
                    ' An empty shape range falls back to copying the first selected slide.
                    If selection.ShapeRange.Count > 0 Then
                        selection.ShapeRange.Copy()
                    Else
                        Try
                            selection.SlideRange(1).Copy()
                        Catch excVbaSelectNone As Exception
                            CommonBL.SaveLog("ERROR", LogType.LogError, excVbaSelectNone.ToString, False)

                        End Try
                    End If
                Case PpSelectionType.ppSelectionSlides
                    ' Only a single slide may be added; more than one slide shows a message and
                    ' returns False.
                    If selection.SlideRange.Count = 1 Then
                        selection.SlideRange.Copy()
                    Else
                        CommonBL.MyMsgBox("To copy a slide, please select a single slide then add to the Library", MsgBoxStyle.Information, "", False, False)
                        Return False
                    End If
                Case PpSelectionType.ppSelectionNone
                    '  copy the current slide
                    Try
                        selection.SlideRange(1).Copy()
                    Catch excVbaSelectNone As Exception
                        CommonBL.SaveLog("ERROR", LogType.LogError, excVbaSelectNone.ToString, False)

                    End Try
            End Select
        Catch ex As Exception
            'nothing is selected (in normal view) or there's a cursor in text (in outline view)
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' For shape or text selections it takes the single selected shape, or groups two or more
    ''' shapes, and renders the full-page, close-up and quarter images via CreateBackgroundShape
    ''' kinds 2, 3 and 4. It then renders the whole-slide image (kind 1) for any selection type and
    ''' restores the user's selection. An empty specificType renders every framing; otherwise only
    ''' the framing with that suffix is rendered. Returns the result of the last shape framing
    ''' attempted, so if full-page fails but quarter succeeds it returns True. Slide selections,
    ''' failed grouping and exceptions return False, and the whole-slide result is ignored.
    ''' </summary>
    Public Shared Function CreateThumbnails(sel As PowerPointApi.Selection, imageNumber As Integer, prefixPath As String, quiet As Boolean, Optional specificType As String = "") As Boolean
        Dim groupedCount As Integer
        Try
            Dim thumbShape As PowerPointApi.Shape = Nothing
            Dim savedRange As PowerPointApi.ShapeRange = Nothing
            Dim wasGrouped As Boolean = False
            Dim success As Boolean = False
            Dim shapeSelected As Boolean = False
            Select Case sel.Type
                Case PpSelectionType.ppSelectionShapes, PpSelectionType.ppSelectionText
                    ' GroupWithoutPlaceholders fills wasGrouped and groupedCount, and success
                    ' requires at least one shape to have been grouped.
                    If sel.ShapeRange.Count >= 2 Then
                        Try
                            Try
                                ' Kept so the original multi-shape selection can be reselected
                                ' after the temporary group is undone.
                                savedRange = sel.ShapeRange
                            Catch ex As Exception
                                CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "createThumbnails save shaperange exception:" & ex.ToString, False)
                            End Try
                            thumbShape = GroupWithoutPlaceholders(sel.ShapeRange, wasGrouped, groupedCount)
                            shapeSelected = True
                            If groupedCount >= 1 Then
                                success = True
                            End If
                        Catch excAccess As UnauthorizedAccessException
                            ' Both failure handlers show the same notice unless quiet is set, and
                            ' leave success False so the caller saves the whole slide instead.
                            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "createThumbnails UnauthorizedAccessException:" & excAccess.ToString, False)
                            If Not quiet Then
                                CommonBL.MyMsgBox("PowerPoint cannot 'Group' placeholder shapes. " & vbCrLf & "This happens when one of the shapes is a Title, " & vbCrLf & "Subtitle or Text placeholder. " & vbCrLf & vbCrLf & "The item can still be added to the Library, " & vbCrLf & "but only saved as an entire Slide", MsgBoxStyle.Information, "Shape Grouping prohibited by PowerPoint", False, False)
                            End If
                            success = False
                        Catch ex As Exception
                            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "createThumbnails Exception:" & ex.ToString, False)
                            If Not quiet Then
                                CommonBL.MyMsgBox("PowerPoint cannot 'Group' placeholder shapes. " & vbCrLf & "This happens when one of the shapes is a Title, " & vbCrLf & "Subtitle or Text placeholder. " & vbCrLf & vbCrLf & "The item can still be added to the Library, " & vbCrLf & "but only saved as an entire Slide", MsgBoxStyle.Information, "Shape Grouping issue", False, False)
                            End If
                            success = False
                        End Try
                    Else
                        ' A single shape is used as it is, so there is no grouping to undo
                        ' afterwards.
                        thumbShape = sel.ShapeRange(1)
                        wasGrouped = False
                        shapeSelected = True
                        success = True
                    End If
                    If success Then
                        If specificType = "" OrElse specificType = fullPageTxt Then
                            success = CreateBackgroundShape(imageNumber, 2, fullPageTxt, prefixPath, thumbShape)
                        End If
                        If specificType = "" OrElse specificType = shapeOnlyTxt Then
                            success = CreateBackgroundShape(imageNumber, 3, shapeOnlyTxt, prefixPath, thumbShape)
                        End If
                        If specificType = "" OrElse specificType = quarterTxt Then
                            success = CreateBackgroundShape(imageNumber, 4, quarterTxt, prefixPath, thumbShape)
                        End If
                    End If
            End Select
            ' Runs for every selection type; for slide selections thumbShape is still Nothing
            ' here.
            If specificType = "" OrElse specificType = wholeSlideTxt Then
                CreateBackgroundShape(imageNumber, 1, wholeSlideTxt, prefixPath, thumbShape)
            End If
            If shapeSelected Then
                ' Ungrouping restores the slide's shapes to their state before the call, and
                ' reselecting savedRange gives the user back the original selection.
                If wasGrouped Then
                    thumbShape.Ungroup()
                    Try
                        savedRange.Select(MsoTriState.msoTrue)
                    Catch ex As Exception
                        CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "createThumbnails select shaperange exception:" & ex.ToString, False)
                    End Try
                ElseIf thumbShape IsNot Nothing Then
                    thumbShape.Select(MsoTriState.msoTrue)
                End If
            End If
            thumbShape = Nothing
            Return success
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Returns text keyed by fixed slot numbers that record its source: 1 the decrypted
    ''' gallery-name tag, 2 the selected shape's text, 3 the notes body, 4 the title, 5 the first
    ''' shape with text, 6 the trimmed title after an unguarded failure. A missing slot means no
    ''' text came from that source. slideid is passed to preso.Slides as given. Each source has its
    ''' own Try, so one failing source does not block the others.
    ''' </summary>
    Public Function GetDefaultTextForShapeFromSlide(preso As PowerPointApi.Presentation, slideid As Integer, Optional getSelectedShapeTextFirst As Boolean = False) As Dictionary(Of Integer, String)
        '  This function uses the original _wholeslide gallery slide that was copied to the Shape Library to extract useful information like the name of the gallery, default text on a shape, 
        '  and the text in the notes for a named shape on that copied slide.
        Dim copySld As PowerPointApi.Slide = Nothing
        Dim defaultTextItems As New Dictionary(Of Integer, String)
        Dim tmp As String
        Try
            Dim wholeSld As PowerPointApi.Slide = preso.Slides(slideid)
            '  The 1st item in the list is the Gallery name.
            If wholeSld.Tags.Count >= 1 Then
                ' The tag is only read when the slide has at least one tag, and a non-blank value
                ' is decrypted with cc.
                If wholeSld.Tags("QUAVEVAN_GALLERY_NAME") <> "" Then defaultTextItems.Add(1, (cc.Decrypt(preso.Slides(slideid).Tags("QUAVEVAN_GALLERY_NAME"), False, 0, False)).CleanText)
            End If

            wholeSld = Nothing

            Try
                ' Slots 2 and 5 exclude each other: this flag allows slot 2 and suppresses slot 5,
                ' and clearing it does the reverse.
                If getSelectedShapeTextFirst Then
                    tmp = GetTextFromSelectedShape.CleanText
                    If tmp <> "" Then defaultTextItems.Add(2, tmp)
                End If
            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
            End Try
            copySld = preso.Slides(slideid)
            Try
                If copySld.NotesPage.Shapes.Count > 0 Then
                    ' Takes the first body placeholder on the notes page with non-blank text; Exit
                    ' For keeps key 3 from being added twice, which would throw.
                    For Each shp In copySld.NotesPage.Shapes
                        If shp.Type = MsoShapeType.msoPlaceholder AndAlso shp.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody Then
                            If Trim(shp.TextFrame.TextRange.Text) <> "" Then
                                defaultTextItems.Add(3, shp.TextFrame.TextRange.Text.CleanText)
                                Exit For
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
            End Try
            '  look for the first Title placeholder on the slide.

            Try
                ' HasTitle is checked first so Title is only read when the slide has one.
                If copySld.Shapes.HasTitle <> MsoTriState.msoFalse AndAlso Trim(copySld.Shapes.Title.TextFrame.TextRange.Text) <> "" Then
                    defaultTextItems.Add(4, copySld.Shapes.Title.TextFrame.TextRange.Text.CleanText)
                End If
            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
            End Try

            '  if there was text in a selected shape first, don't add the 1st Shape that contains text
            Try
                If Not getSelectedShapeTextFirst Then
                    tmp = GetTextFromShapes(copySld).CleanText
                    If tmp <> "" Then defaultTextItems.Add(5, tmp)
                End If
            Catch ex As Exception
                CommonBL.SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
            End Try

        Catch ex As Exception
            ' Only reached when an unguarded step throws, such as preso.Slides(slideid); copySld
            ' may still be Nothing, and the inner Try swallows that. Slot 6 is trimmed but not
            ' passed through CleanText.
            Try
                If Trim(copySld.Shapes.Title.TextFrame.TextRange.Text) <> "" Then
                    defaultTextItems.Add(6, Trim(copySld.Shapes.Title.TextFrame.TextRange.Text))
                End If
            Catch

            End Try
        End Try

        Return defaultTextItems

    End Function

    ''' <summary>
    ''' Walks the slide's shapes in order, passing the title shape's text into title and every other
    ''' shape's text into addedText. It returns addedText at the first non-title shape for which
    ''' GetTextFromShape returns True. If no such shape exists, or an exception stops the walk, it
    ''' returns whatever title holds at that point.
    ''' </summary>
    Friend Shared Function GetTextFromShapes(sld As PowerPointApi.Slide) As String
        Dim title As String = ""
        Try
            Dim addedText As String = ""
            Dim depth As Integer = 0
            For Each shp In sld.Shapes
                If sld.Shapes.HasTitle <> MsoTriState.msoFalse AndAlso shp = sld.Shapes.Title Then
                    GetTextFromShape(shp, depth, title)
                ElseIf GetTextFromShape(shp, depth, addedText) = True Then
                    '  just find the first shape with text on the PPT File slide
                    Return addedText
                End If
            Next
        Catch

        End Try
        Return title
    End Function

End Class
