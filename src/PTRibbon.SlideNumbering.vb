' Collects ribbon glue for PowerPoint: applying a pending one-shot font colour to the character
' just typed, reacting to slide selection changes, checking the window's view before a feature
' runs, driving slide numbering on tagged presentations, stepping line weight and dash style, and
' handling an update-check response. A slide selection change fans out to page numbering, agenda
' numbers, navigation history, palette refresh and the footnotes button, and each step logs or
' swallows its own errors. Slide numbering starts lazily: StartSlideNumbers sets the target
' presentation and creates the shared SlideNumbers instance only when a tagged presentation is
' active, so the numbering entry points call it before they touch SlideNumbers. Option Compare
' Text makes every string = in the file ignore case. Settings changed by the line-format and
' update paths are written through SaveMySettings.
Option Compare Text

Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Imports QuaveVan.CommonBL

Imports System.Xml
Imports System.Web


Partial Public Class PTRibbon
    Implements IDisposable

    ''' <summary>
    ''' Applies a colour captured earlier by the colour tools to the single character typed after
    ''' the recorded start position. The Finally block then clears every pending field, so the
    ''' colour applies at most once whether it was applied, skipped or failed.
    ''' </summary>
    Private Sub SetFontColorNextCharacterTyped()
        Try
            If Not coreColorTools.SetFontColorForNextCharacterTyped Then
                Exit Sub
            End If
            Try
                Dim sel As Selection = Appl.ActiveWindow.Selection
                Dim txtRange As TextRange
                Dim cell As Cell = Nothing
                Dim validCheck As Boolean = False
                Try
                    If sel.ShapeRange.Count = 1 Then
                        ' For a table, the pending cell must equal the currently selected cell.
                        ' Otherwise the pending shape must equal the selected shape. Either match
                        ' sets validCheck.
                        If Appl.ActiveWindow.Selection.ShapeRange.HasTable AndAlso Not coreColorTools.SetFontColorForNextCharacterTypedCell Is Nothing Then
                            cell = PTR.GetSelectedCell(Appl.ActiveWindow.Selection.ShapeRange.Table)
                            If coreColorTools.SetFontColorForNextCharacterTypedCell = cell Then
                                validCheck = True
                            End If
                        ElseIf Not coreColorTools.SetFontColorForNextCharacterTypedShape Is Nothing AndAlso coreColorTools.SetFontColorForNextCharacterTypedShape = sel.ShapeRange(1) Then
                            validCheck = True
                        End If
                        If validCheck Then
                            ' Acts only when the caret sits exactly one position past the recorded
                            ' start, meaning one character was typed. Example: with start pos 10
                            ' and the caret at 11, character 10 gets the colour. Any other caret
                            ' position leaves the text alone, but the pending state is still
                            ' cleared.
                            If sel.TextRange.Start = coreColorTools.SetFontColorForNextCharacterTypedStartPos + 1 Then
                                If Appl.ActiveWindow.Selection.ShapeRange.HasTable Then
                                    cell = PTR.GetSelectedCell(Appl.ActiveWindow.Selection.ShapeRange.Table)
                                    ' A table cell's text is reached through the cell's own shape,
                                    ' so the range comes from the cell and not from the
                                    ' selection's shape range.
                                    txtRange = cell.Shape.TextFrame.TextRange
                                Else
                                    txtRange = Appl.ActiveWindow.Selection.ShapeRange.TextFrame.TextRange
                                End If
                                ' Characters is 1-based. A caret Start of 11 minus 1 gives
                                ' character 10, the one just typed, with length 1.
                                Dim CharRange = txtRange.Characters(sel.TextRange.Start - 1, 1)
                                ' A positive theme colour index takes precedence, and zero falls
                                ' back to the stored RGB value. Both are zeroed in Finally, so
                                ' each new request must set one of them again.
                                If coreColorTools.SetFontColorForNextCharacterTypedColorIndex > 0 Then
                                    CharRange.Font.Color.ObjectThemeColor = coreColorTools.SetFontColorForNextCharacterTypedColorIndex
                                Else
                                    CharRange.Font.Color.RGB = coreColorTools.SetFontColorForNextCharacterTypedColor
                                End If

                            End If
                        End If
                    End If
                Catch ex As Exception
                    SaveLog("ERROR", LogType.LogError, ex.ToString, False)
                End Try

            Catch ex As Exception
            Finally
                'revert back to original color settings
                coreColorTools.SetFontColorForNextCharacterTypedColor = 0
                coreColorTools.SetFontColorForNextCharacterTypedColorIndex = 0
                coreColorTools.SetFontColorForNextCharacterTyped = False
                coreColorTools.SetFontColorForNextCharacterTypedStartPos = 0
                coreColorTools.SetFontColorForNextCharacterTypedShape = Nothing
                coreColorTools.SetFontColorForNextCharacterTypedCell = Nothing
            End Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records back navigation only when the range holds exactly one slide. Empty, null or
    ''' multi-slide ranges leave the history unchanged.
    ''' </summary>
    Private Sub CaptureNavigationHistory(SlideRange As SlideRange)
        If SlideRange IsNot Nothing AndAlso SlideRange.Count = 1 AndAlso coreShapeTools IsNot Nothing AndAlso coreShapeTools IsNot Nothing Then
            coreShapeTools.UpdateBackNavigation(SlideRange.Item(1))
        End If
    End Sub
    ''' <summary>
    ''' Runs the selection-change fan-out and adds the elapsed milliseconds to the performance
    ''' monitor under this method's name. Timing is still recorded when the outer catch logs an
    ''' error, but not when the inner catch exits the sub early.
    ''' </summary>
    Private Sub App_SlideSelectionChanged(SldRange As SlideRange) Handles app.SlideSelectionChangedEvent
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Passes OnChangeEvent as the source so Apply can tell that this call came from the
            ' selection event.
            UpdatePageNumbering(UpdateMode.OnChangeEvent)
            Features.AgendaBuilder.UpdateSlideNumbers()
            CaptureNavigationHistory(SldRange)
            coreColorTools.RefreshPalette(False, False, False)
            coreColorTools.OnboardPaletteVariations(False)
            ' Highlights are cleared on navigation unless the highlighter is set to keep them
            ' across slides.
            If Not MarchingAnts.ShapeHighlighter.AllowHighlightNavigate Then
                MarchingAnts.ShapeHighlighter.RemoveAll()
            End If

            Dim SelShape As Selection = app.ActiveWindow.Selection
            Try
                ' In master view, the footnotes button refresh below is skipped entirely.
                If Not IsMasterSlideView() Then
                    If SelShape.Type = PpSelectionType.ppSelectionSlides Then
                        If Not (IsError(SelShape.SlideRange) OrElse IsNothing(SelShape.SlideRange) OrElse SelShape.SlideRange.Count <> 0) Then
                            Exit Try
                        End If
                    ElseIf SelShape.Type = PpSelectionType.ppSelectionNone Then
                        Exit Try
                    End If

                    ' lastSlide holds the index of the first selected slide. The footnotes button
                    ' is invalidated only when that index changes, not on every selection event on
                    ' the same slide.
                    If SelShape.SlideRange.Count > 0 Then
                        If lastSlide <> SelShape.SlideRange.Item(1).SlideIndex Then
                            InvalidateControlWrapper("SetFootnotesButton")
                            lastSlide = SelShape.SlideRange.Item(1).SlideIndex
                        End If

                    End If
                End If
            Catch ex As Exception
                ' Any failure while reading the selection ends the handler without logging and
                ' also skips the timing call at the end.
                Exit Sub
            End Try
            SelShape = Nothing
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
        QuaveVan.Features.Painter.PerfMonitor.AddTime(System.Reflection.MethodInfo.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
    End Sub
    ''' <summary>
    ''' Must run before the dialogs below, because they pass app and myRibbon on to their forms.
    ''' savedBullets is given the same references.
    ''' </summary>
    Protected Friend Sub SetContext(ByRef application As Application, ribbon As IRibbonUI)
        app = application
        myRibbon = ribbon
        savedBullets.SetContext(app, myRibbon)
    End Sub

    ''' <summary>
    ''' Shows the form modally, and Using disposes it once the dialog closes. Errors are logged, not
    ''' raised.
    ''' </summary>
    Public Sub showEmailCheck()
        Try
            Using checkEmailForm = New CheckEmail
                checkEmailForm.setContext(app, myRibbon)
                checkEmailForm.ShowDialog()
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same form with the same context as showEmailCheck.
    ''' </summary>
    Public Sub showNewUser()
        Try
            Using checkEmailForm = New CheckEmail
                checkEmailForm.setContext(app, myRibbon)
                checkEmailForm.ShowDialog()
            End Using
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub
    ''' <summary>
    ''' Requires an open window and a usable view. The shared SlideNumbers dialog is created only
    ''' once and kept for later calls and for the numbering methods below.
    ''' </summary>
    Public Sub ShowPageNumbering()
        Try

            If Not CheckWindowIsOpen(False, False, False) Then Exit Sub

            If Not CheckViewToProceed("Slide Numbers") Then Exit Sub

            If SlideNumbers Is Nothing Then
                SlideNumbers = New SlideNumbering
            End If

            SlideNumbers.ShowDialog()
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the view is usable. Normal view showing a master is refused outright with
    ''' a message. Other master-like views get a Yes/No/Cancel prompt, where Yes switches to normal
    ''' view, selects slide 1 and returns True. Any exception returns False.
    ''' </summary>
    Public Function CheckViewToProceed(feature As String) As Boolean
        'Checks that the user is in Slide View, else prompts and if agrees automatically switches to Slide View

        CheckViewToProceed = True
        Try

            Dim IsMaster As Boolean = False

            ' Checked first so that master editing inside normal view gets the plain information
            ' message instead of the switch prompt. Because of this, the Normal case below
            ' normally yields False.
            If Appl.ActiveWindow.ViewType = PpViewType.ppViewNormal _
                AndAlso IsMasterSlideView() Then
                MyMsgBox(feature & " requires either Slide, Outline or Sorter View." & vbCrLf & vbCrLf &
                         "Please change slide views to proceed.", vbInformation, "", False, False)
                Return False
            End If

            Select Case Appl.ActiveWindow.ViewType
                Case PpViewType.ppViewSlide, PpViewType.ppViewOutline, PpViewType.ppViewSlideSorter
                    IsMaster = False
                Case PpViewType.ppViewNormal
                    IsMaster = IsMasterSlideView()
                ' Any view type not listed above counts as master and leads to the prompt.
                Case Else
                    IsMaster = True
            End Select
            If IsMaster Then
                Select Case MyMsgBox(feature & " requires either Slide, Outline or Sorter View." & vbCrLf & vbCrLf &
                         "Change to Slide View and proceed?", vbYesNoCancel, "", False, False)
                    Case vbYes
                        ' Both the active window and the first window are set to normal view, then
                        ' slide 1 is selected, so the feature starts with a real slide selected.
                        Appl.ActiveWindow.ViewType = PpViewType.ppViewNormal
                        'BUG: Selecting slide from outline view (and then doing much else)
                        'will cause a crash while exiting.
                        'May need to reboot Windows if in this situation
                        Appl.Windows(1).ViewType = PpViewType.ppViewNormal
                        Appl.ActiveWindow.Presentation.Slides(1).Select()
                    Case Else
                        Return False
                End Select

            End If
        Catch ex As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Detects master editing in three ways: the window's view type, whether the built-in
    ''' close-master command is enabled, and whether the view's current slide is a Master object.
    ''' Any exception counts as not master.
    ''' </summary>
    Protected Friend Shared Function IsMasterSlideView() As Boolean

        Try
            If Appl.ActiveWindow.ViewType = PpViewType.ppViewSlideMaster Then
                Return True
            End If

            ' Covers master views whose ViewType is not ppViewSlideMaster, since that command is
            ' enabled only while a master view is open.
            If Appl.CommandBars.GetEnabledMso("MasterViewClose") Then Return True
            If Appl.ActiveWindow.Selection.Type <> PpSelectionType.ppSelectionNone Then
                If Appl.ActiveWindow.Selection.SlideRange.Count > 0 Then
                    ' Compares types exactly, so only an object whose runtime type is Master
                    ' matches.
                    If Appl.ActiveWindow.View.Slide.GetType = GetType(Master) Then
                        Return True
                    End If
                End If
            End If

        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Sets the target presentation and returns whether a tagged presentation is active.
    ''' SlideNumbers is created only in that case, so callers must check the result before they use
    ''' it.
    ''' </summary>
    Function StartSlideNumbers(Optional targetPres As Presentation = Nothing) As Boolean
        SlideNumbering.CurrentPresentation = targetPres

        If SlideNumbering.ActiveTaggedPres Then
            If SlideNumbers Is Nothing Then
                SlideNumbers = New SlideNumbering
            End If
            Return True
        End If
        Return False
    End Function

    Public Sub UpdatePageNumbering(source As UpdateMode)
        'Called when user changes slide order or deletes/adds a slide to update page numbering
        'for any tagged presentations
        Try
            ' Exceptions are swallowed so a numbering failure never interrupts the event that
            ' triggered it.
            If StartSlideNumbers(Nothing) Then
                SlideNumbers.Apply(source, Nothing)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AddSlideNumberNewSlide(targetPres As Presentation)
        'Called when user adds a slide to the active presentation
        Try
            ' Uses the same lazy start as UpdatePageNumbering, but is scoped to the given
            ' presentation and only numbers the new slide.
            If StartSlideNumbers(targetPres) Then
                SlideNumbers.ApplySlideNumber(targetPres)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads False and ignores writes until SlideNumbers exists, so setting it before
    ''' StartSlideNumbers succeeds has no effect.
    ''' </summary>
    Public Property UpdatePageNumberingDuringSlideInsert As Boolean
        Get
            If Not SlideNumbers Is Nothing Then
                Return SlideNumbers.UpdateDuringEvents
            End If
            Return False
        End Get
        Set(value As Boolean)
            If Not SlideNumbers Is Nothing Then SlideNumbers.UpdateDuringEvents = value
        End Set
    End Property

    ''' <summary>
    ''' Managed cleanup, which logs and disposes frmConfig, runs only when called with disposing
    ''' True. disposedValue turns repeat calls into no-ops.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not disposedValue Then
            If disposing Then
                SaveLog("DEBUG", LogType.Events, "Disposing PTRibbon", False)
                frmConfig.Dispose()
            End If
        End If
        disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in 'Dispose(disposing As Boolean)' method
        Dispose(True)
        System.GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Steps a line's weight up or down through a fixed ladder, or cycles its dash style. The
    ''' result is stored in settings so a later call with useSavedSetting copies it to another line.
    ''' forceVisible first makes a hidden or fully transparent line visible. Without it, such lines
    ''' are left untouched.
    ''' </summary>
    Private Sub SetLineFormat(ByRef lineFormat As LineFormat, forceVisible As Boolean, useSavedSetting As Boolean, mode As LineType)
        Try
            If forceVisible Then
                If lineFormat.Visible = MsoTriState.msoFalse Then
                    lineFormat.Visible = MsoTriState.msoTrue
                End If
                If lineFormat.Transparency = 1 Then lineFormat.Transparency = 0
                If mode = LineType.WeightInc Then
                    ' A forced line with zero weight gets 0.5 first, so the ladder below moves it
                    ' to 0.75.
                    If lineFormat.Weight <= 0 Then lineFormat.Weight = 0.5
                End If
            Else
                If lineFormat.Visible = MsoTriState.msoFalse Then
                    Exit Sub
                End If
                If lineFormat.Transparency = 1 Then
                    Exit Sub
                End If
            End If

            Select Case mode
                Case LineType.WeightInc
                    If useSavedSetting Then
                        lineFormat.Weight = My.Settings.lastLineWeight
                    Else
                        ' Each case picks the next rung strictly above the current weight.
                        ' Example: 1.0 is not < 1 but is < 1.5, so it becomes 1.5, and 0.3 becomes
                        ' 0.5. Weights of 6 or more match no case and stay as they are.
                        Select Case lineFormat.Weight
                            Case Is < 0.25
                                lineFormat.Weight = 0.25
                            Case Is < 0.5
                                lineFormat.Weight = 0.5
                            Case Is < 0.75
                                lineFormat.Weight = 0.75
                            Case Is < 1
                                lineFormat.Weight = 1
                            Case Is < 1.5
                                lineFormat.Weight = 1.5
                            Case Is < 2
                                lineFormat.Weight = 2
                            Case Is < 2.5
                                lineFormat.Weight = 2.5
                            Case Is < 3
                                lineFormat.Weight = 3
                            Case Is < 4
                                lineFormat.Weight = 4
                            Case Is < 5
                                lineFormat.Weight = 5
                            Case Is < 6
                                lineFormat.Weight = 6
                        End Select
                        ' The stepped weight is saved so that a later useSavedSetting call can
                        ' copy it.
                        My.Settings.lastLineWeight = lineFormat.Weight
                        CommonBL.SaveMySettings(False)
                    End If

                Case LineType.WeightDec
                    If useSavedSetting Then
                        lineFormat.Weight = My.Settings.lastLineWeight
                        ' A saved weight of 0 means the line was stepped off, so it is hidden. Any
                        ' other saved weight makes it visible.
                        If lineFormat.Weight = 0 Then
                            If Not lineFormat.Visible = MsoTriState.msoFalse Then
                                lineFormat.Visible = MsoTriState.msoFalse
                            End If
                        Else
                            If Not lineFormat.Visible = MsoTriState.msoTrue Then
                                lineFormat.Visible = MsoTriState.msoTrue
                            End If
                        End If
                    Else
                        ' Mirrors the increase ladder and picks the next rung strictly below.
                        ' Example: 1.5 is not > 1.5 but is > 1, so it becomes 1. Any weight of
                        ' 0.25 or less drops to 0, and the line is hidden.
                        Select Case lineFormat.Weight
                            Case Is > 6
                                lineFormat.Weight = 6
                            Case Is > 5
                                lineFormat.Weight = 5
                            Case Is > 4
                                lineFormat.Weight = 4
                            Case Is > 3
                                lineFormat.Weight = 3
                            Case Is > 2.5
                                lineFormat.Weight = 2.5
                            Case Is > 2
                                lineFormat.Weight = 2
                            Case Is > 1.5
                                lineFormat.Weight = 1.5
                            Case Is > 1
                                lineFormat.Weight = 1
                            Case Is > 0.75
                                lineFormat.Weight = 0.75
                            Case Is > 0.5
                                lineFormat.Weight = 0.5
                            Case Is > 0.25
                                lineFormat.Weight = 0.25
                            Case Else
                                lineFormat.Weight = 0
                                lineFormat.Visible = MsoTriState.msoFalse
                        End Select
                        My.Settings.lastLineWeight = lineFormat.Weight
                        CommonBL.SaveMySettings(False)
                    End If

                Case LineType.ToggleDash
                    ' The saved dash style wins when one is stored and the line differs from it,
                    ' or when useSavedSetting asks for it. Otherwise the current style moves one
                    ' step through the cycle below.
                    If (My.Settings.lastDashStyle > 0 AndAlso lineFormat.DashStyle <> My.Settings.lastDashStyle) Or
                            useSavedSetting Then
                        lineFormat.DashStyle = My.Settings.lastDashStyle
                    Else
                        ' The cycle runs solid, long dash, dash, dash-dot, square dot, round dot.
                        ' Any other style, round dot included, goes back to solid.
                        Select Case lineFormat.DashStyle
                            Case MsoLineDashStyle.msoLineSolid
                                lineFormat.DashStyle = MsoLineDashStyle.msoLineLongDash
                            Case MsoLineDashStyle.msoLineLongDash
                                lineFormat.DashStyle = MsoLineDashStyle.msoLineDash
                            Case MsoLineDashStyle.msoLineDash
                                lineFormat.DashStyle = MsoLineDashStyle.msoLineDashDot
                            Case MsoLineDashStyle.msoLineDashDot
                                lineFormat.DashStyle = MsoLineDashStyle.msoLineSquareDot
                            Case MsoLineDashStyle.msoLineSquareDot
                                lineFormat.DashStyle = MsoLineDashStyle.msoLineRoundDot
                            Case Else
                                lineFormat.DashStyle = MsoLineDashStyle.msoLineSolid
                        End Select
                        My.Settings.lastDashStyle = lineFormat.DashStyle
                        CommonBL.SaveMySettings(False)
                    End If
            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Activates the add-in's ribbon tab when the user setting asks for it, only for the licence
    ''' modes listed, and only after the core authorisation check runs. Errors are ignored.
    ''' </summary>
    Protected Friend Sub SelectPPPrAsDefaultTab()
        Try
            If Not My.Settings.defaultPPPTab Then Exit Sub
            Select Case LicenceMgt.GetLicenceMode()
                Case 10, 26, 58, 250, 512 'not for limitedAccess or textonly
                    Addin.CheckCoreAuthorised(Nothing)
                    If myRibbon IsNot Nothing Then
                        myRibbon.ActivateTab("TabQuaveVan")
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Handles an update-check XML response and returns True when a newversion response was
    ''' processed. With a file list, it downloads inline; on success it records upgrade state in
    ''' settings and then shows the release window or defers a popup. If no inline upgrade
    ''' completed, it shows the installer page or an admin message. Any exception is logged and
    ''' returns False.
    ''' </summary>
    Private Function checkAndShowVersionUpdate(responseXML As String, showMsg As Boolean, foregroundProcess As Boolean) As Boolean
        Try
            Dim Xml As New XmlDocument
            Dim installFromInternet As Boolean = True
            ' Any other licence type returns False without reading the response.
            If LicenceMgt.licenceType = 2 Then 'bypass for corporate
                Xml.LoadXml(responseXML)

                Dim root As XmlNode = Xml.DocumentElement
                Dim location As String
                Dim fileList As New Dictionary(Of String, String)
                Dim sha1 = New Dictionary(Of String, String)
                ' Under Option Compare Text this name test and the attribute tests below ignore
                ' case, but the file dictionary keys still use their default comparer. An empty
                ' root, or a root with any other name, is treated as up to date.
                If root.HasChildNodes AndAlso root.Name = "newversion" Then
                    For Each childNode As XmlNode In root.ChildNodes
                        Select Case childNode.Name
                            Case "location"
                                location = childNode.Attributes("href").InnerText
                            Case "files"
                                For Each fileItem As XmlNode In childNode.ChildNodes
                                    ' Dictionary.Add throws on a duplicate file name. That reaches
                                    ' the outer catch, which logs the error and returns False.
                                    fileList.Add(fileItem.Attributes("name").InnerText, fileItem.Attributes("url").InnerText)
                                Next
                            Case "newmsi"
                                Dim installPathway As String = childNode.Attributes("download").InnerText
                                ' Any value other than "0" or "1" keeps the default of installing
                                ' from the internet.
                                If installPathway = "0" Then
                                    installFromInternet = False
                                ElseIf installPathway = "1" Then
                                    installFromInternet = True
                                End If
                        End Select
                    Next

                    Dim processCompleted As Boolean = False
                    If fileList.Count > 0 Then
                        If InlineDownloadAndUpgrade(fileList, showMsg, foregroundProcess) Then
                            My.Settings.upgradePending = True
                            My.Settings.UpgradeLast = Date.Now
                            ' A successful download also pushes the next admin alert
                            ' MinAdminAlertMonths ahead of now.
                            My.Settings.UpgradeNextAdminAlert = Date.Now.AddMonths(MinAdminAlertMonths)
                            My.Settings.VersionBeforeUpgrade = ProductVersion
                            ' GetNewVersion returns Nothing when the list has no main dll entry or
                            ' its url carries no version query.
                            My.Settings.VersionAfterUpgrade = GetNewVersion(fileList)
                            ' Foreground checks show the release window at once. Background checks
                            ' set a flag so the popup appears later.
                            If foregroundProcess Then
                                ShowReleaseWindow("upgrade", True, True)
                            Else
                                My.Settings.displayUpgradePopup = True
                            End If
                            processCompleted = True
                            My.Settings.upgradePendingDownloadRetries = 0
                            Try
                                If myRibbon IsNot Nothing Then InvalidateControlWrapper("RelaunchRequired")
                            Catch ex As Exception
                                SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
                            End Try
                        Else
                            SaveLog("DEBUG", LogType.Config, "checkAndShowVersionUpdate download returned false", False)
                        End If
                    End If
                    ' Reached when there was no file list or the inline download returned false.
                    If Not processCompleted Then
                        If installFromInternet Then
                            ShowReleaseWindow("upgrademsi", False, True)
                        ElseIf showMsg Then
                            ' Background checks, and checks with showMsg off, stay silent in this
                            ' branch and leave upgradePending unchanged.
                            If foregroundProcess Then
                                MyMsgBox("A new software release of QuaveVan add-in is available, but may need IT admin permissions to install." & vbCrLf & vbCrLf &
                          "Contact your IT support team for an upgrade.  Highlight and copy the following text create a helpdesk ticket:" & vbCrLf & vbCrLf &
                          "-------------------------------------------------" & vbCrLf &
                          "The QuaveVan software installed on my local computer " & vbCrLf &
                          "is out of date and the vendor has requested support to upgrade." & vbCrLf & vbCrLf &
                          "This is either because I don't have permission to install," & vbCrLf &
                          "or the website is not accessible due to corporate firewall for automatic upgrades." & vbCrLf & vbCrLf &
                          "For further information, the vendor support email is support@vendor.example" & vbCrLf &
                          "-------------------------------------------------", vbInformation, "", False, False)
                                My.Settings.upgradePending = True
                                ShowReleaseWindow("admin-blocked", False, True)
                            End If
                        End If
                    End If

                    Return True
                Else
                    SaveLog("DEBUG", LogType.Upgrade, "Check for updates - software is up to date", False)
                    ' An up-to-date result also postpones the next admin alert and records the
                    ' check time.
                    My.Settings.UpgradeNextAdminAlert = Date.Now.AddMonths(MinAdminAlertMonths)
                    If showMsg Then
                        If foregroundProcess Then
                            MyMsgBox("Your software is up to date. When a new version " & vbCrLf &
                      "is released, you will be advised when PowerPoint starts.", vbInformation, "", False, False)
                        End If
                    End If
                    My.Settings.lastCheck = Date.Now
                    SaveMySettings(False)
                    SaveLog("Check for updates", LogType.Action, "Up to date", False)
                    Return False
                End If
            End If


            Return False
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
            Return False

        End Try
    End Function
    ''' <summary>
    ''' Reads the version value from the main dll's url in the file list. It returns Nothing when
    ''' the key is missing or the query has no version.
    ''' </summary>
    Private Function GetNewVersion(filelist As Dictionary(Of String, String)) As String
        If filelist.ContainsKey("QuaveVan.dll") Then
            ' 通过解析query获取信息
            Dim url = filelist("QuaveVan.dll")
            ' The version comes from the query string of the QuaveVan.dll url; a query of
            ' ?version=5.1.2 yields "5.1.2". A relative url makes New Uri throw into the caller's
            ' catch.
            Dim query = HttpUtility.ParseQueryString(New Uri(url).Query)
            Dim version = query.Get("version")

            If Not String.IsNullOrEmpty(version) Then
                Console.WriteLine("Version Number: " & version)
                Return version
            Else
                Console.WriteLine("Version number not found in the URL.")
            End If
        End If
        Return Nothing
    End Function

End Class
