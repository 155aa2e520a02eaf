' Ribbon actions that work on the slides selected in the active PowerPoint window: save them to a
' new file, print them, email them, or build a summary slide from their titles. Saving and
' emailing share one route: SaveCopyAs writes the whole presentation to a target file,
' GetSelectedSlideIndex records the chosen slide indexes, and then
' GalleryControl.FastRemoveAllButSelectedSlides or SaveSelectedNonOpenXML strips the other slides
' from that file. SaveSelectedNonOpenXML is used when the presentation has sections, and as the
' fallback when the fast route throws. Each action first checks for an open window and a
' selection, and writes its action log entry in a Finally block, so the entry is logged even on
' failure.
Option Compare Text
Option Explicit On
Imports System.IO
Imports Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices
Imports System.Linq
Imports System.ComponentModel
Imports QuaveVan.ThemeManager
Imports System.Windows.Forms

Partial Public Class PTRibbon
    Implements IDisposable

#Region "Functionality Routines"
    ''' <summary>
    ''' Builds an Outlook draft through NetOffice and leaves it open for the user. Empty strings
    ''' mean "leave unset", so an empty filename adds no attachment and an empty body keeps
    ''' Outlook's default body.
    ''' </summary>
    Private Sub SendMailOutlook(ByVal filename As String, ByVal subject As String, Optional ByVal toName As String = "", Optional ByVal body As String = "")
        Using outlookapp As New NetOffice.OutlookApi.Application
            Dim mailItem2 As NetOffice.OutlookApi.MailItem = DirectCast(outlookapp.CreateItem(NetOffice.OutlookApi.Enums.OlItemType.olMailItem), NetOffice.OutlookApi.MailItem)

            mailItem2.Subject = subject
            ' Each field is assigned only when its argument is non-empty, so callers can pass ""
            ' for anything they don't have.
            If filename <> "" Then mailItem2.Attachments.Add(filename)
            If toName <> "" Then mailItem2.To = toName
            If body <> "" Then
                mailItem2.BodyFormat = NetOffice.OutlookApi.Enums.OlBodyFormat.olFormatHTML
                ' Double line breaks become paragraphs before single ones become <BR>. For
                ' example, "Hi" CRLF CRLF "See" CRLF "attached" becomes "Hi<P>See<BR>attached".
                ' Reversing the order would turn every CRLF into <BR> and no <P> would ever
                ' appear.
                Dim bodyMailHTML As String = body.Replace(vbCrLf & vbCrLf, "<P>")
                bodyMailHTML = bodyMailHTML.Replace(vbCrLf, "<BR>")
                mailItem2.HTMLBody = "<font face=""Calibri"">" & bodyMailHTML & "</font>"
            End If
            ' Display shows the draft without sending it, so the user still controls the send.
            mailItem2.Display()

            mailItem2 = Nothing
        End Using
    End Sub

    ''' <summary>
    ''' Keeps this method out of inlining and JIT optimization, so it always runs as its own stack
    ''' frame.
    ''' </summary>
    <MethodImpl(MethodImplOptions.NoInlining Or MethodImplOptions.NoOptimization)> _
    Protected Friend Sub SaveSelected()
        ' Set only for single-slide presentations. The Finally block deletes it, so it is removed
        ' even when a later step throws.
        Dim dummyShape As NetOffice.PowerPointApi.Shape = Nothing
        Try
            Dim arrSlideIndex As Integer()
            Dim strResultFilename As String = ""
            Dim hasSections As Boolean

            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Return
            If app.ActivePresentation.Slides.Count = 0 Then
                CommonBL.MyMsgBox("There are no slides to save, please reselect slides...", MsgBoxStyle.Exclamation, "Save Selected", False, False)
                Exit Sub
            End If

            If Not CheckForSelected() Then
                CommonBL.MyMsgBox("There are no slides selected to save, please reselect slide...", MsgBoxStyle.Exclamation, "Save Selected", False, False)
                Return
            End If

            ' A read-only presentation is rejected before any dialog opens or any file is written.
            If app.ActivePresentation.ReadOnly = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
                CommonBL.MyMsgBox("Cannot save selected slides from a read-only presentation. " & vbCrLf &
                                     "Please save as an editable presentation and try again...", MsgBoxStyle.Exclamation, "Send Selected", False, False)
                Exit Sub
            End If

            QuaveVan.Features.NoFlyZone.Disable(False, False, QuaveVan.Features.NoFlyZone.DisablePrompt.Save)

            ' A 1×1 oval is placed just off the slide's top-left corner at (-1,-1). This only
            ' happens when the presentation holds exactly one slide.
            If app.ActivePresentation.Slides.Count = 1 Then
                dummyShape = app.ActiveWindow.Selection.SlideRange.Shapes.AddShape(NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeOval, -1, -1, 1, 1)
            End If


            ' Section state is read from the open presentation before the copy exists, and it
            ' decides below which pruning route runs.
            hasSections = (AddinCore.Appl.ActiveWindow.Presentation.SectionProperties.Count > 0)
            Dim deleteAllSections As Boolean = False

            Using fd As SaveFileDialog = New SaveFileDialog

                With fd
                    .Title = "Save Selected Slides As..."
                    .Filter = "PowerPoint Presentation (*.pptx)|*.pptx"
                    .DefaultExt = ".pptx"
                    Try
                        ' The dialog is first parented to the wrapped ribbon window handle. If
                        ' that call throws, it is shown again with the application window as
                        ' owner.
                        If fd.ShowDialog(New Common.Hwnd.WindowWrapper(_Hwnd)) = Windows.Forms.DialogResult.OK Then
                            strResultFilename = .FileName
                        End If
                    Catch ex As Exception
                        If fd.ShowDialog(AddinCore.coreColorTools.ApplicationWindow) = Windows.Forms.DialogResult.OK Then
                            strResultFilename = .FileName
                        Else
                            Exit Try
                        End If
                    End Try
                End With
            End Using

            ' An empty name means the dialog was cancelled or failed both times, and nothing is
            ' written.
            If strResultFilename <> "" Then
                ' The selection is captured before SaveCopyAs, and its indexes match the copy
                ' because the copy has the same slide order.
                arrSlideIndex = GetSelectedSlideIndex()

                app.ActivePresentation.SaveCopyAs(strResultFilename)

                ' Resets the new file's attributes to normal, for example clearing read-only,
                ' before the later steps open and rewrite it.
                Microsoft.VisualBasic.FileSystem.SetAttr(strResultFilename, vbNormal)

                ' Pruning is skipped only when every slide is selected and there are no sections.
                ' For example, with 10 slides, all 10 selected and no sections, the copy is kept
                ' as saved. Selecting 3 of the 10 sends it through pruning.
                If arrSlideIndex.Length <> AddinCore.Appl.ActiveWindow.Presentation.Slides.Count OrElse hasSections Then
                    Try
                        ' deleteAllSections is never set to True here, so only hasSections decides
                        ' the route. The copy keeps its sections, less those left empty.
                        If deleteAllSections OrElse hasSections Then
                            ' A False result means the helper has already logged or shown its
                            ' failure, so the action just stops.
                            If Not SaveSelectedNonOpenXML(strResultFilename, arrSlideIndex, False, deleteAllSections, True) Then
                                Exit Sub
                            End If
                        Else
                            GalleryControl.FastRemoveAllButSelectedSlides(strResultFilename, arrSlideIndex)
                        End If
                    Catch ex As Exception
                        ' If the fast route fails, the error is logged and the PowerPoint-based
                        ' route retries pruning on the same file.
                        CommonBL.SaveLog("ERROR", LogType.LogError, "Save selected slides:" & ex.ToString, False)
                        If Not SaveSelectedNonOpenXML(strResultFilename, arrSlideIndex, False, deleteAllSections, True) Then
                            Exit Sub
                        End If
                    End Try
                End If

            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            If Not IsNothing(dummyShape) Then
                dummyShape.Delete()
            End If
            CommonBL.SaveLog("Save Selected Slides", LogType.Action, "", False)

        End Try


    End Sub

    ''' <summary>
    ''' Prints through PowerPoint's own print options rather than building a copy, so no file is
    ''' written.
    ''' </summary>
    Protected Friend Sub PrintSelected()
        Try
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            If app.ActivePresentation.Slides.Count = 0 Then
                CommonBL.MyMsgBox("There are no slides to print, please reselect slides...", MsgBoxStyle.Exclamation, "Print Selected", False, False)
                Exit Sub
            End If

            If Not CheckForSelected() Then
                CommonBL.MyMsgBox("There are no slides selected to print, please reselect slide...", MsgBoxStyle.Exclamation, "Print Selected", False, False)
                Exit Sub
            End If

            QuaveVan.Features.NoFlyZone.Disable(False, False, QuaveVan.Features.NoFlyZone.DisablePrompt.Print)

            Dim tempPresObj As NetOffice.PowerPointApi.Presentation = app.ActivePresentation

            ' Shape, text or empty selections print only the current slide, while a slide
            ' selection prints the selected slides. Any other selection type leaves RangeType as
            ' it was.
            Select Case app.ActiveWindow.Selection.Type
                Case NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionNone, NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes, NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionText
                    tempPresObj.PrintOptions.RangeType = NetOffice.PowerPointApi.Enums.PpPrintRangeType.ppPrintCurrent
                Case NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionSlides
                    tempPresObj.PrintOptions.RangeType = NetOffice.PowerPointApi.Enums.PpPrintRangeType.ppPrintSelection
            End Select

            ' Explicit page ranges are cleared so they cannot override the range type chosen
            ' above.
            tempPresObj.PrintOptions.Ranges.ClearAll()
            tempPresObj.PrintOut()

            tempPresObj = Nothing
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Print Selected Slides", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Sends a temporary copy holding only the selected slides, using the same copy-then-prune
    ''' sequence as SaveSelected. The copy is deleted after mailing.
    ''' </summary>
    Protected Friend Sub EmailSelected()
        Dim dummyShape As NetOffice.PowerPointApi.Shape = Nothing
        Try
            Dim arrSlideIndex As Integer()
            Dim tempFile As String
            Dim subject As String
            Dim strFilePath As String = ""

            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Return
            If app.ActivePresentation.Slides.Count = 0 Then
                CommonBL.MyMsgBox("There is no slides to send mail, please verify...", MsgBoxStyle.Exclamation, "Email selected slides", False, False)
                Exit Sub
            End If

            If Not CheckForSelected() Then
                CommonBL.MyMsgBox("There are no slides selected to send mail, please verify...", MsgBoxStyle.Exclamation, "Email selected slides", False, False)
                Exit Sub
            End If

            If app.ActivePresentation.ReadOnly = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
                CommonBL.MyMsgBox("Cannot email slides from read-only presentations. " & vbCrLf &
                                  "Please save as an editable presentation and try again...", MsgBoxStyle.Exclamation, "Email selected slides", False, False)
                Exit Sub
            End If

            QuaveVan.Features.NoFlyZone.Disable(False, False, QuaveVan.Features.NoFlyZone.DisablePrompt.Email)

            ' Same single-slide oval as in SaveSelected, removed in Finally.
            If app.ActivePresentation.Slides.Count = 1 Then
                dummyShape = app.ActiveWindow.Selection.SlideRange.Shapes.AddShape(NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeOval, -1, -1, 1, 1)
            End If

            strFilePath = AddinCore.Appl.ActiveWindow.Presentation.FullName
            ' The temp name reuses the presentation's base name and forces .pptx, so "Deck.pptm"
            ' becomes "Deck.pptx" in the user's temp folder.
            tempFile = IO.Path.Combine(IO.Path.GetTempPath, IO.Path.GetFileNameWithoutExtension(strFilePath) & ".pptx")
            arrSlideIndex = GetSelectedSlideIndex()

            ' The subject pairs the selected-slide text with the quoted file name without its
            ' extension.
            subject = CStr(CommonBL.GetSelectedSlideNumberText("Slide")) & " from " & Chr(34) & IO.Path.GetFileNameWithoutExtension(strFilePath) & Chr(34)
            Dim hasSections As Boolean = (AddinCore.Appl.ActiveWindow.Presentation.SectionProperties.Count > 0)
            Dim deleteAllSections As Boolean = False

            app.ActivePresentation.SaveCopyAs(tempFile)

            Dim attributes As FileAttributes = IO.File.GetAttributes(tempFile)

            ' Unlike SaveSelected, hasSections is passed as the deleteAllSections argument. This
            ' strips every section from the mailed copy whenever the presentation has any.
            If arrSlideIndex.Length <> AddinCore.Appl.ActiveWindow.Presentation.Slides.Count OrElse hasSections Then
                Try
                    If deleteAllSections OrElse hasSections Then
                        If Not SaveSelectedNonOpenXML(tempFile, arrSlideIndex, False, hasSections, False) Then
                            Exit Sub
                        End If
                    Else
                        GalleryControl.FastRemoveAllButSelectedSlides(tempFile, arrSlideIndex)
                    End If
                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", LogType.LogError, "Email selected slides:" & ex.ToString, False)
                    If Not SaveSelectedNonOpenXML(tempFile, arrSlideIndex, False, hasSections, False) Then
                        Exit Sub
                    End If
                End Try
            End If

            ' The pruned temp file is mailed and then removed through deleteIt. An early Exit Sub
            ' above skips both steps.
            SendMail(tempFile, subject, "", "")

            deleteIt(tempFile, 1)

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            If Not IsNothing(dummyShape) Then
                dummyShape.Delete()
            End If
            CommonBL.SaveLog("Send selected slides (with subject)", LogType.Action, "", False)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the slides from last to first and compares each slide's index with every selected
    ''' index. A match that also carries an advanced shape ends the function with its default value,
    ''' False. Any exception is swallowed, and the function then falls through to True.
    ''' </summary>
    Private Function UseOpenXML(ByVal iarrSlideIndex As Integer()) As Boolean
        Dim result As Boolean

        Try
            For intSlide As Integer = app.ActivePresentation.Slides.Count To 1 Step -1

                For intLoop As Integer = 0 To UBound(iarrSlideIndex)
                    If app.ActivePresentation.Slides(intSlide).SlideIndex = iarrSlideIndex(intLoop) AndAlso IsAdvancedShapeOnSlide(app.ActivePresentation.Slides(intSlide)) Then
                        result = False
                        Exit Function
                    End If
                Next
            Next

        Catch ex As Exception
        End Try

        result = True
        Return result
    End Function

    ''' <summary>
    ''' Returns a Boolean boxed as Object. The result is True as soon as a shape on the slide, or on
    ''' its design's slide master, has a Type value above 26.
    ''' </summary>
    Protected Friend Function IsAdvancedShapeOnSlide(ByVal sld As NetOffice.PowerPointApi.Slide) As Object
        Try
            For iShape As Integer = 1 To sld.Shapes.Count
                ' Slide shapes are checked first, so the master is read only when no slide shape
                ' matches.
                If sld.Shapes(iShape).Type > 26 Then Return True
            Next
            For iShape As Integer = 1 To sld.Design.SlideMaster.Shapes.Count
                If sld.Design.SlideMaster.Shapes(iShape).Type > 26 Then Return True
            Next
        Catch ex As Exception

        End Try
        ' An error while reading shapes also ends up here, so an unreadable slide counts as having
        ' no advanced shape.
        Return False
    End Function


    ''' <summary>
    ''' Opens the file at strFilePath in PowerPoint, deletes every slide whose index is not in
    ''' arrSlideIndex, and optionally removes sections. It then saves and closes the file. It
    ''' returns False after logging or showing a message on any failure, and True otherwise.
    ''' </summary>
    Protected Friend Function SaveSelectedNonOpenXML(ByVal strFilePath As String, ByVal arrSlideIndex As Integer(), Optional ByVal doSaveAs As Boolean = False,
                                           Optional ByVal deleteAllSections As Boolean = False, Optional ByVal deleteEmptySections As Boolean = False) As Boolean

        Dim intSelectedSlideIndex As Boolean
        Dim dummyShape As NetOffice.PowerPointApi.Shape = Nothing
        Try
            Dim viewType As NetOffice.PowerPointApi.Enums.PpViewType = app.ActiveWindow.ViewType
            Dim subject As String
            Dim tempPres As NetOffice.PowerPointApi.Presentation

            ' With doSaveAs the method first writes the active presentation to the path itself.
            ' Otherwise the caller must already have put a full copy there.
            If doSaveAs Then
                app.ActivePresentation.SaveCopyAs(strFilePath)

                Dim attributes As FileAttributes = IO.File.GetAttributes(strFilePath)
            End If

            subject = CStr(CommonBL.GetSelectedSlideNumberText("Slide")) & " from " & Chr(34) & IO.Path.GetFileNameWithoutExtension(strFilePath) & Chr(34)


            ' The second argument opens the file with ReadOnly set to false, because the pruned
            ' result must be saved back to the same path.
            tempPres = app.Presentations.Open(strFilePath, NetOffice.OfficeApi.Enums.MsoTriState.msoFalse)

            ' A read-only open is only logged here. The save below then fails and takes the error
            ' path.
            If tempPres.ReadOnly = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue Then
                CommonBL.SaveLog("DEBUG", LogType.Ribbon, "sendMailWithSubject file is readonly", False)
            End If

            ' Deleting from the end keeps the lower indexes stable while the loop runs. For
            ' example, with 5 slides and selection {2,4}, slides 5, 3 and 1 are deleted in that
            ' order and slides 2 and 4 remain.
            For intSlide As Integer = tempPres.Slides.Count To 1 Step -1

                For intLoop As Integer = 0 To UBound(arrSlideIndex)
                    If tempPres.Slides(intSlide).SlideIndex = arrSlideIndex(intLoop) Then
                        intSelectedSlideIndex = True
                        Exit For
                    End If
                Next

                ' The flag is reset after each kept slide so the next slide starts unmatched.
                If intSelectedSlideIndex Then
                    intSelectedSlideIndex = False
                Else
                    tempPres.Slides(intSlide).Delete()
                End If
            Next


            ' deleteAllSections wins over deleteEmptySections. Sections are walked from last to
            ' first so the remaining section numbers stay valid.
            If deleteAllSections Then
                For sect As Integer = tempPres.SectionProperties.Count To 1 Step -1
                    ' The False argument removes only the section marker and keeps its slides.
                    tempPres.SectionProperties.Delete(sect, False)
                Next
            ElseIf deleteEmptySections Then
                For sect As Integer = tempPres.SectionProperties.Count To 1 Step -1
                    ' After pruning, a section whose slides were all deleted has zero slides and
                    ' is removed.
                    If tempPres.SectionProperties.SlidesCount(sect) = 0 Then
                        tempPres.SectionProperties.Delete(sect, False)
                    End If
                Next
            End If

            Try
                tempPres.Save()
                tempPres.Close()
            Catch ex As Exception
                Try
                    app.ActiveWindow.Selection.ShapeRange.Copy()
                Catch copyEx As Exception
                    CommonBL.SaveLog("ERROR", LogType.LogError, copyEx.ToString, False)
                End Try
                ' Marking the presentation as saved lets Close discard the changes without a save
                ' prompt.
                tempPres.Saved = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
                tempPres.Close()
                CommonBL.MyMsgBox("Cannot email slides as the temporary presentation is read-only. Please save as an editable presentation and try again...", MsgBoxStyle.Exclamation, "Email selected slides", False, False)
                Return False
            End Try
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False
        Finally
            If Not IsNothing(dummyShape) Then
                dummyShape.Delete()
            End If
            CommonBL.SaveLog("Send selected slides (with subject)", LogType.Action, "", False)
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Inserts a text-layout slide in front of the selection, listing the title of each selected
    ''' slide. A slide without a title gets a placeholder line that gives its slide number.
    ''' </summary>
    Protected Friend Sub CreateSummarySlidesFromSelectedLeadins()
        Try
            Dim leadin As String = ""
            If Not CommonBL.CheckWindowIsOpen(False, True, False) Then Return

            Try
                ' Reading SlideRange can throw when the selection holds no slides, so the empty
                ' case and the error case show the same prompt.
                If app.ActiveWindow.Selection.SlideRange.Count = 0 Then
                    CommonBL.MyMsgBox("Please first select a range of slides to create a summary", MsgBoxStyle.Information, "", False, False)
                    Exit Sub
                End If
            Catch ex As Exception
                CommonBL.MyMsgBox("Please first select a range of slides to create a summary", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End Try

            Dim arrValues As Object
            Dim pos As Integer
            Dim iValue As Integer
            Dim sorted As Object

            ' The selection's index values are heap-sorted, and the nested loop below reads titles
            ' in that sorted order.
            arrValues = SortHelper.GetSlideIndexValues(app.ActiveWindow.Selection.SlideRange)
            sorted = SortHelper.HeapSort(arrValues)

            For iValue = 0 To UBound(sorted)
                For pos = 0 To UBound(arrValues)
                    ' At most one title is appended per iValue, because Exit For leaves the inner
                    ' loop after the first match. The value sorted(iValue)+1 is used as a 1-based
                    ' position within the selected range.
                    If iValue = sorted(pos) Then
                        If leadin <> "" Then leadin = leadin & vbCrLf
                        Try
                            leadin = leadin & app.ActiveWindow.Selection.SlideRange(CInt(sorted(iValue) + 1)).Shapes.Title.TextFrame.TextRange.Text
                            Exit For
                        Catch ex As Exception
                            ' The Catch also covers a slide with no title placeholder, and records
                            ' which slide was skipped instead of failing the whole summary.
                            leadin = leadin & String.Format("<Slide {0} ignored - no title shape found>", app.ActiveWindow.Selection.SlideRange(CInt(sorted(iValue) + 1)).SlideNumber)
                            Exit For
                        End Try

                    End If
                Next
            Next

            ' The new slide takes the index of the selection's first item, so it lands directly
            ' before that slide and pushes it down by one.
            Dim smallestSlide As NetOffice.PowerPointApi.Slide = app.ActivePresentation.Slides.Add(
                app.ActiveWindow.Selection.SlideRange(1).SlideIndex,
                NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutText)
            smallestSlide.Shapes.Title.TextFrame.TextRange.Text = "Summary of selected slides"
            ' Shapes(2) is the body placeholder of the text layout. Indent level 2 places every
            ' title line one level below the top level.
            smallestSlide.Shapes(2).TextFrame.TextRange.Text = leadin
            smallestSlide.Shapes(2).TextFrame.TextRange.IndentLevel = 2

            ' The new summary slide becomes the current selection.
            app.ActivePresentation.Slides.Range(smallestSlide.SlideIndex).Select()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("Create Summary slide", LogType.Action, "", False)
        End Try
    End Sub
#End Region


End Class
