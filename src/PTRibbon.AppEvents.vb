' Handles PowerPoint application events for the ribbon add-in and also provides a title-formatting
' command and keyboard modifier checks. Most event handlers follow the same pattern. They log
' through CommonBL, invalidate the ribbon through InvalidateWrapper, refresh page numbering or
' footers depending on the licence mode, and record elapsed time in Features.Painter.PerfMonitor.
' The selection-change handler does the most work: it returns early for outline view and for notes
' body selections, then clears shape highlights, restores task panes and, when the sticky painter
' is on, reapplies stored formatting. Option Compare Text makes the = and <> string comparisons
' below case-insensitive.
Option Compare Text

Imports System.Windows.Forms
Imports Microsoft.VisualBasic.ApplicationServices
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.CoreShapeTools.PowerPointAPI


Partial Public Class PTRibbon
    Implements IDisposable



    ''' <summary>
    ''' Formats the first paragraph of the title placeholder on each selected slide. Lines up to the
    ''' first line that ends in one of the listed control characters get the "first title" size and
    ''' bold, and the remaining lines get the "rest title" values. Holding Ctrl when the command
    ''' runs also applies sentence case and sets italic and underline. An error on one slide is
    ''' swallowed so the other slides are still processed, and any other error is logged.
    ''' </summary>
    Protected Friend Sub FormatTitle()
        Try
            ' Returns silently when CommonBL.CheckWindowIsOpen, called with these three False
            ' flags, reports no usable window.
            If Not CommonBL.CheckWindowIsOpen(False, False, False) Then Exit Sub

            Dim x As Integer
            Dim y As Integer
            Dim zindex As Integer
            Dim lastLine As Integer
            Dim firstTitleFontSize As Single
            Dim RestTitleFontSize As Single
            Dim firstTitleBoldValue As NetOffice.OfficeApi.Enums.MsoTriState
            Dim restTitleBoldValue As NetOffice.OfficeApi.Enums.MsoTriState
            ' Italic and underline are fixed at msoFalse rather than read from settings, and they
            ' are only applied when Ctrl is held, so that mode removes italic and underline from
            ' the title.
            Dim firstTitleItalicValue As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
            Dim restTitleItalicValue As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
            Dim firstTitleUnderlineValue As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
            Dim restTitleUnderlineValue As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
            Dim applyCaps As Boolean
            Dim indexArray
            Dim sortedArray


            ' Font sizes are stored as text in settings and are converted with
            ' GetTextNumberAsSingle, while the bold settings are assigned directly as MsoTriState
            ' values.
            firstTitleFontSize = CommonBL.GetTextNumberAsSingle(My.Settings.firstTitleFontSize)
            RestTitleFontSize = CommonBL.GetTextNumberAsSingle(My.Settings.restTitleFontSize)
            firstTitleBoldValue = My.Settings.firstTitleBold
            restTitleBoldValue = My.Settings.restTitleBold

            'parkeren op deze slide nadat weer alles klaar is
            Try
                ' An empty slide range and an exception while reading the selection (for example
                ' when no slide selection exists) both show the same message and stop the command.
                If app.ActiveWindow.Selection.SlideRange.Count = 0 Then 'laat een foutmelding zien en stop
                    CommonBL.MyMsgBox("Please first select a slide to format the title", MsgBoxStyle.Information, "", False, False)
                    Exit Sub
                End If
            Catch ex As Exception
                CommonBL.MyMsgBox("Please first select a slide to format the title", MsgBoxStyle.Information, "", False, False)
                Exit Sub
            End Try

            ' Control.ModifierKeys reads the live keyboard state when the command runs, so Ctrl
            ' must be held at the moment the button is clicked.
            applyCaps = (Control.ModifierKeys And Keys.Control) <> 0

            ' movecursor
            'next line gives exception if multipe slides are selected zonder reden
            zindex = app.ActiveWindow.Selection.SlideRange.Item(1).SlideIndex

            ' The helpers return untyped arrays, so the loop bounds use UBound and the values are
            ' compared as plain numbers.
            indexArray = SortHelper.GetSlideIndexValues(app.ActiveWindow.Selection.SlideRange)
            sortedArray = SortHelper.HeapSort(indexArray)

            ' For each position y, the inner loop searches for an x where sortedArray(x) equals y.
            ' When it finds one, it formats SlideRange item sortedArray(y)+1 (SlideRange is
            ' 1-based) and then stops the inner search.
            For y = 0 To UBound(sortedArray)
                For x = 0 To UBound(indexArray)
                    If y = sortedArray(x) Then
                        Try
                            ' Only the first paragraph of the title text is touched. A slide
                            ' without a title placeholder throws here, and the empty Catch below
                            ' skips that slide.
                            With app.ActiveWindow.Selection.SlideRange.Item(CInt(sortedArray(y) + 1)).Shapes.Title.TextFrame.TextRange.Paragraphs(1)
                                ' lastLine starts at the line count, so when no line ends in a
                                ' listed control character, the whole paragraph is treated as the
                                ' first-title block.
                                lastLine = .Lines.Count ' lastline now is first line of paragraph
                                For z = 1 To .Lines.Count
                                    Select Case Asc(.Lines(z, z + 1).Characters(.Lines(z).Text.Length, 1).Text)
                                        Case 9, 10, 11, 12 'tab, linefeed, vertical tab, form feed
                                            lastLine = z
                                            Exit For
                                    End Select
                                Next
                                ' Lines(1, 2) spans the first two lines, so a length of zero means
                                ' the paragraph is empty and nothing is changed.
                                If .Lines(1, 2).Length > 0 Then
                                    ' Characters(0, length) over Lines(1, lastLine) covers the
                                    ' whole first-title block, from its first line through
                                    ' lastLine.
                                    .Lines(1, lastline).Characters(0, .Lines(1, lastline).Text.Length).Font.Size = firstTitleFontSize
                                    .Lines(1, lastline).Characters(0, .Lines(1, lastline).Text.Length).Font.Bold = firstTitleBoldValue
                                    If applyCaps Then
                                        ' Sentence case is applied before italic and underline are
                                        ' set. All three steps run only in the Ctrl mode.
                                        .Lines(1, lastline).Characters(0, .Lines(1, lastline).Text.Length).ChangeCase(PpChangeCase.ppCaseSentence)
                                        .Lines(1, lastline).Characters(0, .Lines(1, lastline).Text.Length).Font.Italic = firstTitleItalicValue
                                        .Lines(1, lastline).Characters(0, .Lines(1, lastline).Text.Length).Font.Underline = firstTitleUnderlineValue
                                    End If
                                    ' The rest-of-title styling runs only when text remains after
                                    ' line lastLine.
                                    If .Lines(lastline + 1, .Lines.Count - 1).Length > 0 Then
                                        ' The single character at the end of line lastLine, which
                                        ' is the break character that ended the first-title block,
                                        ' also gets the rest-of-title size and bold.
                                        .Lines(lastline, 2).Characters(.Lines(lastline, 1).Text.Length, 1).Font.Size = RestTitleFontSize
                                        .Lines(lastline, 2).Characters(.Lines(lastline, 1).Text.Length, 1).Font.Bold = restTitleBoldValue
                                        'line1 might be empty if the value of the first char is 10
                                        .Lines(lastline + 1, .Lines.Count - 1).Font.Size = RestTitleFontSize
                                        .Lines(lastline + 1, .Lines.Count - 1).Font.Bold = restTitleBoldValue
                                        If applyCaps Then
                                            .Lines(lastline + 1, .Lines.Count - 1).ChangeCase(PpChangeCase.ppCaseSentence)
                                            .Lines(lastline + 1, .Lines.Count - 1).Font.Italic = restTitleItalicValue
                                            .Lines(lastline + 1, .Lines.Count - 1).Font.Underline = restTitleUnderlineValue
                                        End If
                                    End If
                                End If
                            End With
                        Catch

                        End Try
                        ' Stops the inner search after the first match, so each outer position
                        ' formats at most one slide.
                        Exit For 'one exit perhaps
                    End If
                Next
            Next
            ' zindex was captured before the loop, so the view returns to the first slide of the
            ' original selection and its title shape is selected. If that slide has no title,
            ' Shapes.Title throws and the outer Catch logs the error.
            app.ActivePresentation.Slides.Range(zindex).Select() 'better this than the next line, but it jumps
            app.ActivePresentation.Slides.Range(zindex).Shapes.Title.Select()
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)

        Finally
            ' Finally also runs after the Exit Sub statements above, so the "Format title" action
            ' is logged even when the command stops early.
            CommonBL.SaveLog("Format title", LogType.Action, "", False)
        End Try
    End Sub
    ''' <summary>
    ''' Masks the GetKeyState result with KEY_MASK and returns True when any masked bit is set. In
    ''' the "either" case, the states of both keys are combined with Or before masking.
    ''' </summary>
    Public Function IsShiftKeyDown(Optional ByVal LeftOrRightKey As Int64 = 3) As Boolean
        ' Returns True if either SHIFT key is pressed on keyboard.
        ' Optionally identify if we are want to verify a specific SHIFT key.
        '   1 = Left SHIFT key
        '   2 = Right SHIFT key
        '   3 = Either SHIFT key
        ' Used as Boolean function:
        '   IsShiftKeyDown()          = True if either SHIFT key down
        '   IsShiftKeyDown(1)         = True if Left SHIFT key down
        '   IsShiftKeyDown(2)         = True if Right SHIFT key down
        '   IsShiftKeyDown(3)         = True if either SHIFT key down
        '
        Dim Result_AsLong As Int64
        ' Perform check on selected SHIFT key(s)
        Select Case LeftOrRightKey
            Case 1
                ' Left SHIFT key check
                Result_AsLong = CommonBL.NativeMethods.GetKeyState(&HA0) And KEY_MASK
            Case 2
                ' Right SHIFT key check
                Result_AsLong = CommonBL.NativeMethods.GetKeyState(&HA1) And KEY_MASK
            Case 3
                ' Either SHIFT key check
                Result_AsLong = (CommonBL.NativeMethods.GetKeyState(&HA0) Or CommonBL.NativeMethods.GetKeyState(&HA1)) And KEY_MASK
            ' Any value other than 1 to 3 leaves the result at zero, so the function returns
            ' False.
            Case Else
        End Select

        Return Result_AsLong <> 0
    End Function


    ''' <summary>
    ''' Works the same way as the Shift check, except that an unsupported argument falls back to
    ''' checking the left Control key instead of returning False.
    ''' </summary>
    Public Function IsControlKeyDown(Optional ByVal LeftOrRightKey As Int64 = 3) As Boolean
        '' =============================================================================================
        '' = Returns True if either CONTROL key is pressed on keyboard.                              =
        ' Optionally identify if we are want to verify a specific CONTROL key.                       =
        '   1 = Left CONTROL key                                                                      =
        '   2 = Right CONTROL key                                                                     =
        '   3 = Either CONTROL key                                                                    =
        '                                                                                             =
        ' Used as Boolean function:                                                                   =
        '   IsControlKeyDown()          = True if either CONTROL key down                             =
        '   IsControlKeyDown(1)         = True if Left CONTROL key down                               =
        '   IsControlKeyDown(2)         = True if Right CONTROL key down                              =
        '   IsControlKeyDown(3)         = True if either CONTROL key down                             =
        '                                                                                             =
        '' =============================================================================================
        '
        Dim Result_AsLong As Int64
        Try
            ' =============================================================================================
            ' = Perform check on selected CONTROL key(s)                                                  =
            ' =============================================================================================
            Select Case LeftOrRightKey
                Case 1
                    ' Left CONTROL key check                                                              ====================
                    Result_AsLong = CommonBL.NativeMethods.GetKeyState(&HA2) And KEY_MASK
                Case 2
                    ' Right CONTROL key check                                                             ====================
                    Result_AsLong = CommonBL.NativeMethods.GetKeyState(&HA3) And KEY_MASK
                Case 3
                    ' Either CONTROL key check                                                            ====================
                    Result_AsLong = (CommonBL.NativeMethods.GetKeyState(&HA2) Or CommonBL.NativeMethods.GetKeyState(&HA3)) And KEY_MASK
                Case Else
                    ' Falls back to the left Control key when the argument is outside 1 to 3.
                    Result_AsLong = CommonBL.NativeMethods.GetKeyState(&HA2) And KEY_MASK
            End Select
        Catch ex As Exception
            IsControlKeyDown = Result_AsLong <> 0
        Finally
            ' Finally assigns the return value, so it is set on both the normal path and the
            ' exception path, and it overrides the assignment made in Catch.
            IsControlKeyDown = Result_AsLong <> 0
        End Try

    End Function
    ''' <summary>
    ''' Follows the same pattern as IsShiftKeyDown: it masks GetKeyState with KEY_MASK, and for the
    ''' "either" case it combines both key states with Or.
    ''' </summary>
    Public Function IsAltKeyDown(Optional ByVal LeftOrRightKey As Int64 = 3) As Boolean
        '' =============================================================================================
        '' = Returns True if either ALT key is pressed on keyboard.                                 =
        ' Optionally identify if we are want to verify a specific ALT key.                          =
        '   1 = Left ALT key                                                                         =
        '   2 = Right ALT key                                                                        =
        '   3 = Either ALT key                                                                       =
        '                                                                                            =
        ' Used as Boolean function:                                                                  =
        '   IsAltKeyDown()          = True if either ALT key down                                       =
        '   IsAltKeyDown(1)         = True if Left ALT key down                                         =
        '   IsAltKeyDown(2)         = True if Right ALT key down                                        =
        '   IsAltKeyDown(3)         = True if either ALT key down                                       =
        '                                                                                            =
        '' =============================================================================================
        '
        Dim Result_AsLong As Int64
        ' =============================================================================================
        ' = Perform check on selected ALT key(s)                                                       =
        ' =============================================================================================
        Select Case LeftOrRightKey
            Case 1
                ' Left ALT key check                                                              ====================
                Result_AsLong = CommonBL.NativeMethods.GetKeyState(&HA4) And KEY_MASK
            Case 2
                ' Right ALT key check                                                             ====================
                Result_AsLong = CommonBL.NativeMethods.GetKeyState(&HA5) And KEY_MASK
            Case 3

                ' Either ALT key check                                                            ====================
                Result_AsLong = (CommonBL.NativeMethods.GetKeyState(&HA4) Or CommonBL.NativeMethods.GetKeyState(&HA5)) And KEY_MASK
            ' Unsupported argument values leave the result at zero and return False.
            Case Else
        End Select
        Return Result_AsLong <> 0
    End Function

    ''' <summary>
    ''' Only logs the new presentation's name. If reading Pres.Name fails, the error is logged and
    ''' the end marker is still written.
    ''' </summary>
    Private Sub App_AfterNewPresentation(Pres As NetOffice.PowerPointApi.Presentation) Handles app.AfterNewPresentationEvent
        Try
            CommonBL.WriteDebug("App_AfterNewPresentation - start")
            CommonBL.SaveLog("DEBUG", LogType.GalleryTools, "App_AfterNewPresentation " & Pres.Name, False)

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        CommonBL.WriteDebug("App_AfterNewPresentation - end")
    End Sub


    ''' <summary>
    ''' After a presentation finishes opening, this selects the default ribbon tab and, for normal
    ''' files, shows the hot-keys form and refreshes page numbers. It then may remove guides, and
    ''' the elapsed time is always recorded.
    ''' </summary>
    Private Sub App_AfterPresentationOpen(Pres As NetOffice.PowerPointApi.Presentation) Handles app.AfterPresentationOpenEvent
        CommonBL.WriteDebug("App_AfterPresentationOpen - start")
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            SelectPPPrAsDefaultTab()
            CommonBL.WriteDebug("App_AfterPresentationOpen - default tab selected")

            ' String.StartsWith uses .NET's culture-sensitive, case-sensitive comparison, which
            ' Option Compare Text does not change. Files with the gallery temp prefix skip the
            ' hot-keys form and the renumbering.
            If Not Pres.Name.StartsWith(CommonBL.shapesGalleryTempFilePrefix) Then
                ShowHotKeysForm(True)
                CommonBL.WriteDebug("App_AfterPresentationOpen - hotkeysform shown")

                UpdatePageNumbering(UpdateMode.OnOpenEvent)
                CommonBL.WriteDebug("App_AfterPresentationOpen - page numbers updated")
            End If

            ' Checks the application's active presentation, not Pres. Guide removal also requires
            ' the add-in version to compare equal to a fixed version string and the current time
            ' to be no later than a fixed cutoff date.
            If AddinCore.Appl.ActivePresentation.Guides.Count > 0 Then
                If AddinCore.VersionCompare("3.1.0.21270") = 0 Then
                    If DateTime.Now <= New DateTime(2025, 11, 15) Then
                        RemovePresGuidesForBetaUsers()
                        CommonBL.WriteDebug("App_AfterPresentationOpen - removed guides")
                    End If
                End If
            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        CommonBL.WriteDebug("App_AfterPresentationOpen - end")
        Features.Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Reads the GuideRows, GuideColumns and GuideId tags of the active presentation. It deletes
    ''' every guide only when GuideId is set and the existing guides exactly match the layout the
    ''' tags describe. Any exception is swallowed, so a failure leaves the guides as they are.
    ''' </summary>
    Private Sub RemovePresGuidesForBetaUsers()
        'I accidentally added the ability to change the amount of guides
        'this removes them so no mess is left after the update
        Try
            Dim GuideRows As Integer
            Dim GuideColumns As Integer
            Dim Guide = ""
            Dim pres As NetOffice.PowerPointApi.Presentation = AddinCore.Appl.ActivePresentation

            ' When no presentation is open, Guide keeps its initial value and the deletion block
            ' below is skipped.
            If AddinCore.Appl.Presentations.Count > 0 AndAlso Not IsNothing(pres) Then
                Dim foundTags As Boolean = False

                If pres.Tags.Item("GuideRows") <> "" Then
                    ' If the tag text is not numeric, TryParse leaves the count at 0.
                    Int32.TryParse(pres.Tags("GuideRows"), GuideRows)
                End If
                If pres.Tags.Item("GuideColumns") <> "" Then
                    Int32.TryParse(pres.Tags("GuideColumns"), GuideColumns)
                End If
                If pres.Tags.Item("GuideId") <> "" Then
                    Guide = pres.Tags("GuideId")
                End If
            End If

            If Guide <> "" Then
                If GuideRows > 0 OrElse GuideColumns > 0 Then
                    ' Each row accounts for two guides with Orientation 1 and each column for two
                    ' other guides. For example, rows=3 and columns=2 expect 6 plus 4, so 10
                    ' guides in total.
                    Dim verticalGuideCount As Integer = GuideRows * 2
                    Dim horizontalGuideCount As Integer = GuideColumns * 2
                    Dim verticalGuideActualCount As Integer = 0
                    Dim horizontalGuideActualCount As Integer = 0

                    ' The total count is compared first. A presentation with any other number of
                    ' guides is left untouched without checking orientations.
                    If pres.Guides.Count() = verticalGuideCount + horizontalGuideCount Then
                        'check if the right amount of guides is present
                        For Each g As NetOffice.PowerPointApi.Guide In pres.Guides
                            If g.Orientation = 1 Then
                                verticalGuideActualCount += 1
                            Else
                                horizontalGuideActualCount += 1
                            End If
                        Next

                        If verticalGuideCount = verticalGuideActualCount AndAlso horizontalGuideCount = horizontalGuideActualCount Then
                            ' Deletes from the highest index down so that the remaining indexes
                            ' stay valid while items are removed.
                            For i = pres.Guides.Count To 1 Step -1
                                pres.Guides(i).Delete()
                            Next
                            ' The notification is shown only after the guides were actually
                            ' deleted.
                            CommonBL.PopupNotification("GuideChangesTemp", ToastMessageType.Info, 40)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs when a presentation is created. It checks licence expiry first, then sets up the
    ''' default tab and the hot-keys form, invalidates the ribbon, adds task panes when this is the
    ''' only presentation, and clears the shape-tools navigation history.
    ''' </summary>
    Private Sub App_NewPresentation(Pres As NetOffice.PowerPointApi.Presentation) Handles app.NewPresentationEvent
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            CommonBL.SaveLog("DEBUG", LogType.Events, "App_NewPres - Start", False)
            CommonBL.SaveLog("DEBUG", LogType.Events, "App_NewPres - getLicenceType", False)
            ' Runs before any UI setup, with the extra False flag that the open-event handler does
            ' not pass.
            LicenceMgt.TerminateAccessIfOverdue(My.Settings.Username,
                          My.Settings.Enddate, False)


            SelectPPPrAsDefaultTab()
            ShowHotKeysForm(True)
            CommonBL.SaveLog("DEBUG", LogType.Events, "App_NewPres - Begin", False)


            ' Ribbon invalidation is skipped while myRibbon is still Nothing.
            If Not IsNothing(myRibbon) Then
                CommonBL.SaveLog("DEBUG", LogType.Events, "App_NewPres - Invalidate Ribbon", False)
                InvalidateWrapper()
            End If

            'since we are now after a new preso is open, open the alignment taskpanes 
            'when detecting if a preso was opened or closed
            AddTaskPanesIfWasNoPresoOpen()

            ' Passes False here, whereas the open-event handler uses the method's default
            ' argument.
            If AddinCore.coreShapeTools IsNot Nothing Then AddinCore.coreShapeTools.ClearNavigationHistory(False)

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            CommonBL.SaveLog("DEBUG", LogType.Events, "App_NewPres - End", False)
        End Try
        Features.Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' After a save, licences at Power level or above refresh the footer file name. Finally
    ''' invalidates the ribbon even if the update throws.
    ''' </summary>
    Private Sub App_PresentationSave(Pres As NetOffice.PowerPointApi.Presentation) Handles app.PresentationSaveEvent
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'Update footers because the footer file name needs to change
            If LicenceMgt.IsPowerOrAbove Then
                Call FooterFileName.Update(False)
            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)

        Finally
            InvalidateWrapper()
        End Try
        Features.Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Before a save, only the FreePlus, FreePro and FullTrial modes refresh page numbering, and
    ''' the other listed modes do nothing. Cancel is never set, so the save always continues.
    ''' Finally invalidates the ribbon in every case.
    ''' </summary>
    Private Sub App_PresentationBeforeSave(Pres As NetOffice.PowerPointApi.Presentation, ByRef Cancel As Boolean) Handles app.PresentationBeforeSaveEvent
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            'Update footers because the footer file name needs to change
            If app.Windows.Count > 0 Then
                Select Case LicenceMgt.GetLicenceMode
                    Case LicenceMgt.LicenceMode.FreePlus
                        Call UpdatePageNumbering(UpdateMode.OnChangeEvent)
                    Case LicenceMgt.LicenceMode.FreePro
                        Call UpdatePageNumbering(UpdateMode.OnChangeEvent)

                    Case LicenceMgt.LicenceMode.FullTrial
                        Call UpdatePageNumbering(UpdateMode.OnChangeEvent)

                    Case LicenceMgt.LicenceMode.Free

                    Case LicenceMgt.LicenceMode.Personal

                    Case LicenceMgt.LicenceMode.BaseLevel

                    Case LicenceMgt.LicenceMode.Power

                    Case LicenceMgt.LicenceMode.Advanced

                    Case LicenceMgt.LicenceMode.Specialized

                    Case LicenceMgt.LicenceMode.Basic
                End Select
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        Finally
            InvalidateWrapper()
        End Try
        Features.Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

    ''' <summary>
    ''' Invalidates the ribbon when a presentation closes. Failures of the invalidation itself are
    ''' swallowed by the inner Catch without being logged.
    ''' </summary>
    Private Sub App_PresentationClose(Pres As NetOffice.PowerPointApi.Presentation) Handles app.PresentationCloseEvent
        CommonBL.WriteDebug("App_PresentationClose - start")

        Try

            Try
                If myRibbon IsNot Nothing Then
                    InvalidateWrapper()
                End If
            Catch ex As Exception

            End Try

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        CommonBL.WriteDebug("App_PresentationClose - end")
    End Sub

    ''' <summary>
    ''' Treats exactly one open presentation as the first one after none were open. Only then does
    ''' it invalidate the ribbon and build the task panes through AddinCore.SetupTaskPanes.
    ''' </summary>
    Private Sub AddTaskPanesIfWasNoPresoOpen()
        'since we are now after a new preso is open, open the alignment taskpanes 
        Try
            If app.Presentations.Count = 1 Then 'new backstage view with blank preso
                If Not IsNothing(myRibbon) Then
                    InvalidateWrapper()
                End If

                AddinCore.SetupTaskPanes(AddinCore.myTaskPaneFactory, False)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Order on open: task panes, licence expiry check, theme-dependent ribbon icons, navigation
    ''' history reset, then guide sync. Any error is logged under "ERRORLOG" with named arguments.
    ''' </summary>
    Private Sub App_PresentationOpen(Pres As NetOffice.PowerPointApi.Presentation) Handles app.PresentationOpenEvent
        CommonBL.WriteDebug("App_PresentationOpen - start")
        Try
            CommonBL.WriteDebug($"App_PresentationOpen - {Pres?.Name}")

            AddTaskPanesIfWasNoPresoOpen()
            CommonBL.WriteDebug("App_PresentationOpen - taskpanes added")

            LicenceMgt.TerminateAccessIfOverdue(My.Settings.Username, My.Settings.Enddate)
            UpdateThemeSpecificRibbonIcons()
            CommonBL.WriteDebug("App_PresentationOpen - update theme icons")

            If AddinCore.coreShapeTools IsNot Nothing Then AddinCore.coreShapeTools.ClearNavigationHistory()
            CommonBL.WriteDebug("App_PresentationOpen - clear navigation")

            ' The guide sync depends on the UpdatePageNumberingDuringSlideInsert flag of
            ' AddinCore.PTR, not on a guide setting.
            If AddinCore.PTR.UpdatePageNumberingDuringSlideInsert = True Then AddinCore.coreColorTools.SyncGuides()
            CommonBL.WriteDebug("App_PresentationOpen - sync guides")

        Catch ex As Exception
            CommonBL.SaveLog("ERRORLOG", functiontype:=LogType.LogError, pValue:=ex.ToString)
        End Try
        CommonBL.WriteDebug("App_PresentationOpen - end")
    End Sub

    ''' <summary>
    ''' Invalidating each named control makes Office call that control's ribbon callbacks again, so
    ''' all eight ColorBoldText controls are refreshed for the newly opened presentation.
    ''' </summary>
    Private Sub UpdateThemeSpecificRibbonIcons()
        If myRibbon IsNot Nothing Then
            InvalidateControlWrapper("ColorBoldText")
            InvalidateControlWrapper("ColorBoldTextDefault")
            InvalidateControlWrapper("ColorBoldTextAccent1")
            InvalidateControlWrapper("ColorBoldTextAccent2")
            InvalidateControlWrapper("ColorBoldTextAccent3")
            InvalidateControlWrapper("ColorBoldTextAccent4")
            InvalidateControlWrapper("ColorBoldTextAccent5")
            InvalidateControlWrapper("ColorBoldTextAccent6")
        End If
    End Sub


    ''' <summary>
    ''' When printing, FreePlus, FreePro and FullTrial refresh page numbering and disable the no-fly
    ''' zone with the Print prompt, and FullTrial also refreshes the footer file name. Other modes
    ''' do nothing, and errors are logged.
    ''' </summary>
    Private Sub App_PresentationPrint(Pres As NetOffice.PowerPointApi.Presentation) Handles app.PresentationPrintEvent
        Try
            Select Case LicenceMgt.GetLicenceMode
                Case LicenceMgt.LicenceMode.FreePlus
                    Call UpdatePageNumbering(UpdateMode.OnChangeEvent)
                    Call Features.NoFlyZone.Disable(False, False, Features.NoFlyZone.DisablePrompt.Print)
                Case LicenceMgt.LicenceMode.FreePro
                    Call UpdatePageNumbering(UpdateMode.OnChangeEvent)
                    Call Features.NoFlyZone.Disable(False, False, Features.NoFlyZone.DisablePrompt.Print)


                Case LicenceMgt.LicenceMode.FullTrial
                    Call UpdatePageNumbering(UpdateMode.OnChangeEvent)
                    Call Features.NoFlyZone.Disable(False, False, Features.NoFlyZone.DisablePrompt.Print)
                    FooterFileName.Update(False)

                Case LicenceMgt.LicenceMode.Free

                Case LicenceMgt.LicenceMode.Personal

                Case LicenceMgt.LicenceMode.BaseLevel

                Case LicenceMgt.LicenceMode.Power

                Case LicenceMgt.LicenceMode.Advanced

                Case LicenceMgt.LicenceMode.Specialized

                Case LicenceMgt.LicenceMode.Basic
            End Select
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    Private Sub App_WindowActivate(Pres As NetOffice.PowerPointApi.Presentation, Wn As NetOffice.PowerPointApi.DocumentWindow) Handles app.WindowActivateEvent
    End Sub

    ''' <summary>
    ''' Clears all shape highlights when a window loses focus. Errors are ignored.
    ''' </summary>
    Private Sub app_WindowDeactivateEvent(Pres As NetOffice.PowerPointApi.Presentation, Wn As NetOffice.PowerPointApi.DocumentWindow) Handles app.WindowDeactivateEvent
        Try
            'remove shape highlight if window is deactivated
            MarchingAnts.ShapeHighlighter.RemoveAll()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on every selection change. Returns early in outline view and in notes editing.
    ''' Otherwise it handles the percentage-circle check, the highlights, the optional font-color
    ''' workaround, task-pane restoration, the default tab after a shape insert, and sticky-painter
    ''' reapplication.
    ''' </summary>
    Private Sub App_WindowSelectionChange(Sel As NetOffice.PowerPointApi.Selection) Handles app.WindowSelectionChangeEvent
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim wn As NetOffice.PowerPointApi.DocumentWindow = AddinCore.Appl.ActiveWindow
        If wn IsNot Nothing Then
            Try
                ' In outline view the handler returns immediately. Like the returns below, this
                ' skips the elapsed-time recording at the end.
                If wn IsNot Nothing AndAlso wn.ViewType = PpViewType.ppViewOutline Then Return

            Catch ex As Exception

            End Try

            ' check for note handling
            Try
                ' In notes page view, selecting the body placeholder that belongs to the current
                ' slide's notes page returns early, so editing notes does not trigger the rest of
                ' this handler. Any failure in this check also returns.
                If wn.ViewType = PpViewType.ppViewNotesPage AndAlso
                Sel.Type = PpSelectionType.ppSelectionShapes Then

                    Dim tShape As NetOffice.PowerPointApi.Shape = Sel.ShapeRange.Item(1)

                    If tShape.IsShapeType(NetOffice.OfficeApi.Enums.MsoShapeType.msoPlaceholder) _
                    AndAlso tShape.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody _
                    AndAlso tShape.Parent.UnderlyingObject Is wn.View.Slide.NotesPage.Item(1).UnderlyingObject Then

                        Return
                    End If
                End If
            Catch ex As Exception
                Return
            End Try

            Toolbox.Guides.CheckPercentageCircleSelectionChange()

            ' AllowHighlightNavigate is a one-shot flag. When it is set, the highlights survive
            ' this selection change and the flag is cleared, so the next change removes them.
            If Not MarchingAnts.ShapeHighlighter.AllowHighlightNavigate Then
                MarchingAnts.ShapeHighlighter.RemoveAll()
            Else
                MarchingAnts.ShapeHighlighter.AllowHighlightNavigate = False
            End If

            ' Runs only when the bugCatchFF setting is on. Because of Option Compare Text, the
            ' name comparison below ignores case.
            If My.Settings.bugCatchFF Then

                Try
                    If previousWindowName <> previousPresName Then
                        previousWindowName = previousPresName
                    End If
                    SetFontColorNextCharacterTyped()

                Catch ex As Exception
                    CommonBL.SaveLog("ERROR", functiontype:=LogType.LogError, pValue:=ex.ToString)

                End Try

            End If

            ' Task panes are restored on every selection change that gets past the early returns.
            AddinCore.RestoreAllTaskPanes()

            ' justRanInsertShapeCommand is consumed here. The first selection change after a shape
            ' insert reselects the default tab and then clears the flag.
            If AddinCore.justRanInsertShapeCommand Then
                SelectPPPrAsDefaultTab()
                AddinCore.justRanInsertShapeCommand = False
            End If

            ' The sticky painter reacts only to text or shape selections.
            If (Features.Painter.StickyPainter = True AndAlso
                Sel.Type.IsContainedIn(NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionText,
                                       NetOffice.PowerPointApi.Enums.PpSelectionType.ppSelectionShapes)) Then

                ' An attribute mask of zero means nothing is left to paint, so the multi-painter
                ' is reset instead.
                If Features.Painter.AttributesToApply <> 0 Then
                    Dim isMouseDown As Boolean = Features.Painter.MouseMon.IsMouseDown()

                    ' If the mouse monitor is tracking a different presentation, this change only
                    ' rebinds it to the active one and paints nothing. Otherwise painting happens
                    ' only when the mouse button is not held down.
                    If Features.Painter.MouseMon.CurrentPresentation IsNot Nothing AndAlso Features.Painter.MouseMon.CurrentPresentation IsNot AddinCore.Appl.ActivePresentation Then
                        Features.Painter.MouseMon.CurrentPresentation = AddinCore.Appl.ActivePresentation
                    ElseIf Not isMouseDown Then
                        Features.Painter.PaintSelectedFormat("SelectionChange", Features.Painter.AttributesToApply)
                    End If
                Else
                    Call Features.Painter.ResetMultiPainter()
                End If

            End If
        End If
        ' Elapsed time is recorded here, including when there is no active window, but not after
        ' the early returns above.
        Features.Painter.PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub

End Class
