' Option Compare Text makes every "=" and "<>" string test in this class ignore case. The class is
' a dialog for browsing commands and assigning or removing their keyboard shortcuts through the
' Hotkeys module. Changing the search box, the key filter or either check box calls RunSearch.
' RunSearch starts DoFilterWork on a background task, which marshals back to the UI thread,
' rebuilds the list through FilterList and GetList, and then fills the details panel through
' ShowFormData. While a key box has focus, Hotkeys reports each key combination to
' UpdateKeysPressed, which builds the Shortcut used by the assign button or the list filter.
' Shared fields hold the single-command mode, the filter switch and the last captured shortcuts,
' and ShowSearch switches between the full search layout and a details-only view for one command.
Option Compare Text

''' <summary>
''' The close buttons hide the form rather than dispose it, so the instance and the shared fields
''' below keep their state between showings.
''' </summary>
Public Class ShortcutManager
    Inherits Common.DefaultDialog

    'this is track the current shortcut[s] filters processed by BL
    Private Shared lastFilterSC As Hotkeys.Shortcut
    ''' <summary>
    ''' Shortcut built from the last complete combination typed into tbNewShortcutKeys.
    ''' BtnAssignShortcut_Click passes it to Hotkeys.Add, and UpdateKeysPressed sets it back to
    ''' Nothing when the box is cleared or the combination is incomplete.
    ''' </summary>
    Private Shared lastAssignSC As Hotkeys.Shortcut

    ''' <summary>
    ''' Set when either key capture box gets focus and cleared when it loses focus.
    ''' UpdateKeysPressed ignores key reports while this is Nothing, and uses it to tell assignment
    ''' input from filter input.
    ''' </summary>
    Private Shared currentTextBox As TextBox

    ''' <summary>
    ''' Id lists are loaded on first use by RefreshListSources. An empty list counts as not yet
    ''' loaded, so it is fetched again on the next call.
    ''' </summary>
    Private Shared idMsoList As List(Of String) = New List(Of String)
    Private Shared idPPPList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Scratch list that GetList clears and refills on every call; because it is shared, every
    ''' instance of the form uses the same list.
    ''' </summary>
    Private Shared idCombinedList As List(Of String) = New List(Of String)
    ''' <summary>
    ''' Set by ShowSingleCommand when a tag is supplied, passed into each Shortcut built in
    ''' UpdateKeysPressed, and cleared when the dialog is closed.
    ''' </summary>
    Private Shared colorTag As GUI.ChangeColorInfo
    ''' <summary>
    ''' Set after any assignment or removal; when it is true, closing the dialog runs
    ''' Hotkeys.UpdateAllHelpText. No code in this class sets it back to False.
    ''' </summary>
    Private Shared updateText As Boolean = False
    ''' <summary>
    ''' When not empty, SelectedAction returns this value instead of the list selection, and
    ''' DoFilterWork skips rebuilding the list. GetList clears it in its Finally block.
    ''' </summary>
    Friend Shared singleCommand As String = ""
    ''' <summary>
    ''' Backing field of ShowSearch. The close and clear handlers hold it False while they reset the
    ''' filter controls, so the change events those resets raise skip the background search; then
    ''' they set it True again.
    ''' </summary>
    Friend Shared allowFilter As Boolean = False
    ''' <summary>
    ''' Stored by ShowSingleCommand and attached to every Shortcut that UpdateKeysPressed builds
    ''' afterwards.
    ''' </summary>
    Private Shared Guid As Guid

    ''' <summary>
    ''' A new source is created for each background search, and FilterList and GetList check its
    ''' token with ThrowIfCancellationRequested.
    ''' </summary>
    Private _cts As System.Threading.CancellationTokenSource
    Private _token As System.Threading.CancellationToken

    Public Sub New()
        InitializeComponent()
        InitialiseProductName()
    End Sub

    ''' <summary>
    ''' In search mode, fills the list once on a background task when the form loads, in the same
    ''' way RunSearch does.
    ''' </summary>
    Private Sub ShortcutEdit_Load(sender As Object, e As EventArgs) Handles Me.Load
        SaveLog("DEBUG", LogType.Ribbon, "ShortcutEdit_Load ShowSearch: " & ShowSearch, False)
        If ShowSearch Then
            _cts = New System.Threading.CancellationTokenSource
            _token = _cts.Token
            Try
                ' Task.Run returns at once, so this Try only sees exceptions raised while starting
                ' the task. DoFilterWork catches its own errors on the worker thread.
                Task.Run(Sub() DoFilterWork())
                _cts.Dispose()
            Catch ex As OperationCanceledException
                _cts.Dispose()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Centres the form on the screen under the mouse pointer, after first widening it to fit
    ''' PanelDetails. Example: on a 1920 by 1080 screen at origin 0,0 with a 610 by 400 form, Left
    ''' is 960 - 305 = 655 and Top is 540 - 200 = 340.
    ''' </summary>
    Public Shared Sub CenterForm(ByRef frm As ShortcutManager, Optional parent As Form = Nothing)
        Dim targetScreen As Screen = Screen.FromPoint(Cursor.Position)
        frm.StartPosition = FormStartPosition.Manual
        frm.Width = frm.PanelDetails.Width + 10
        ' Width is set first so the centring uses the new width. The "/" operator gives a Double,
        ' which is rounded back to Integer on assignment.
        frm.Left = targetScreen.Bounds.Left + (targetScreen.Bounds.Width / 2) - (frm.Width / 2)
        frm.Top = targetScreen.Bounds.Top + (targetScreen.Bounds.Height / 2) - (frm.Height / 2)
    End Sub
    ''' <summary>
    ''' Writes diagnostic log lines that cross-check the two shortcut dictionaries against
    ''' FunctionNames.Controls. It then logs each listed command id whose resolved action has no
    ''' entry in shortcutsByAction.
    ''' </summary>
    Private Sub ShowMappings()
        For Each o In Hotkeys.shortcutsByKeyCode
            SaveLog("DEBUG", LogType.Ribbon, "SBKC has control mapped: " & FunctionNames.Controls.ContainsKey(o.Value.Action) & " " & o.Value.Action, False)
        Next

        For Each o In Hotkeys.shortcutsByAction
            SaveLog("DEBUG", LogType.Ribbon, "SBA has control mapped: " & FunctionNames.Controls.ContainsKey(o.Value.Action) & " " & o.Value.Action, False)
        Next
        For Each o In FunctionNames.Controls
            SaveLog("DEBUG", LogType.Ribbon, "Control has control mapped to SBA: " & Hotkeys.shortcutsByAction.ContainsKey(o.Value.IdMso) & " " & o.Value.IdMso, False)
        Next
        Try
            ' Each entry is used as a property name on FunctionNames, and the value of that
            ' property is the action key looked up in shortcutsByAction.
            Dim commandIds() As String = {"IdTabProductivityTools",
"IdSameHeight",
"IdSameWidth",
"IdSameHeightWidth",
"IdScale",
"IdScaleSmaller",
"IdScaleLarger",
"IdAlignObjectsTop",
"IdAlignObjectsMiddle",
"IdAlignObjectsBottom",
"IdAlignObjectsLeft",
"IdAlignObjectsCentre",
"IdAlignObjectsRight",
"IdAlignTextTop",
"IdAlignTextMiddle",
"IdAlignTextBottom",
"IdSwapVertically",
"IdSwapHorizontally",
"IdSwap",
"IdSameColor",
"IdSameSize",
"IdExpandHorizontally",
"IdSqueezeHorizontally",
"IdExpandVertically",
"IdSqueezeVertically",
"IdShapeRectangle",
"IdShapeOval",
"IdShapeLineArrow",
"IdShapeLine",
"IdShapeRightArrow",
"IdShapeTextBox",
"IdShapeStar",
"IdShapeRightBrace",
"IdSendToBack",
"IdBringToFront",
"IdFlipHorizontal",
"IdFlipVertical",
"IdRotateClockwise",
"IdRotateAntiClockwise",
"IdGroup",
"IdUngroup",
"IdRememberPosition",
"IdSetPosition",
"IdMakeSameAngle",
"IdSetGreyscale",
"IdSetLineFormatDash",
"IdRegroupShapes",
"IdLockObjectsTop",
"IdLockObjectsMiddle",
"IdLockObjectsBottom",
"IdLockObjectsLeft",
"IdLockObjectsCentre",
"IdLockObjectsRight",
"IdSendToAppendix",
"IdLineWidthInc",
"IdLineWidthDec",
"IdCustomMargins",
"IdToggleMargins",
"IdMergeText",
"IdDeleteText",
"IdSetSuperscript",
"IdVerticalSpacingEqual",
"IdHorizontalSpacingEqual",
"IdStackHorizontal",
"IdStackVertical",
"IdSetArrows",
"IdVerticalLock",
"IdHorizontalLock",
"IdFooterUpdate",
"IdSetFilename",
"IdSelectFilenameTaggedSlides",
"IdGetHelp",
"IdGetStarted",
"IdOpenWhatsNew",
"IdUpgrade",
"IdPurchaseFull",
"IdOverrideAutoActivateExceeded",
"IdForgetMe",
"IdSetTick",
"IdSetCross",
"IdChangeCase",
"IdMargins",
"IdHarveyBallMenu",
"IdInsertColumn",
"IdInsertColumnRight",
"IdCentreTable",
"IdAddStickyNote",
"IdFindNextStickyNote",
"IdDeleteStickyNote",
"IdConfigureStickyNotes",
"IdMailPdf",
"IdExportPdf",
"IdCreateMiniSlide",
"IdStartFreeTrial",
"IdActivateByUsername",
"IdActivateProduct",
"IdShapes",
"IdGroupColors",
"IdLockPalette",
"IdExportPalette",
"IdImportPalette",
"IdToggleIconsSize",
"IdforgetMeGroup",
"IdPanes",
"IdShapesPaneToggle",
"IdGalleryPaneToggle",
"IdColorPaneToggle",
"IdChartPaneToggle",
"IdBullets",
"IdSetBullets0",
"IdSetBullets1",
"IdSetBullets2",
"IdSetBullets3",
"IdSetBulletsa1",
"IdSetBulletsa2",
"IdSetBulletsa3",
"IdSetBullets4",
"IdSetBullets5",
"IdSetBullets6",
"IdSetBullets7",
"IdSetBullets8",
"IdSetBullets9",
"IdRememberBullets",
"IdIndentOverride",
"IdText",
"IdFontSizeIncrease",
"IdFontSizeDecrease",
"IdSetWrapButton",
"IdSetFootnotesButton",
"IdOpenSettings",
"IdObjectsLockMiddleVertical",
"IdObjectsLockTop",
"IdObjectsLockBottom",
"IdObjectsLockCenterHorizontal",
"IdObjectsLockLeft",
"IdObjectsLockRight",
"IdBlackAndWhiteGrayscale",
"IdsetHarveyBall00",
"IdsetHarveyBall25",
"IdsetHarveyBall50",
"IdsetHarveyBall75",
"IdsetHarveyBall100",
"IdsetHarveyBallCustom",
"IdgenerateAllHarveyBalls",
"IdMarginsToggle",
"IdGridlinesWidthGalleryInc",
"IdGridlinesWidthGalleryDec",
"IdGridlinesStyleGallery",
"IdCellHeightWidth",
"IdCharts",
"IdTable",
"IdconvertTextBoxToTable",
"IdequallyDistribute",
"IdoptimiseTableLayout",
"IdSplitButton2",
"IdcustomFormat",
"IdSplitButton2__mnu",
"IddefaultFormat",
"IdcustomFormat2",
"IdColGaps",
"IdRowGaps",
"IdStripes",
"IdNotes",
"IdImage",
"IdSlides",
"IdSendMailWithSubject",
"IdSaveSelected",
"IdPrintSelected",
"IdCreateSummarySlidesFromSelectedLeadins",
"IdFormatTitle",
"IdCamouflage",
"IdNoflyzone",
"IdhelpGroup",
"IdHelp",
"IdsendFeedback",
"IdshowConfigForm",
"IdcheckVersion",
"IdcheckLicense",
"IdcheckCorpGallery",
"IdclearLicense",
"IdshowLicenceWindow",
"IdPurchase",
"IdopenAbout",
"IdshowConfigForm2",
"IdCharts2",
"Idmarimekko2",
"Idwaterfall2",
"IdCharts3",
"Idmarimekko3",
"Idwaterfall3",
"IdCharts5",
"IdChartPaneToggle2",
"IdColorFill",
"IdColorOutline",
"IdColorFont",
"IdTextAlignLeft",
"IdTextAlignCenter",
"IdTextAlignRight",
"IdShortcutsMenu",
"IdShowShortcutOutput",
"IdShowShortcutConfig",
"IdEditShortcuts",
"IdShowShortcutConfig2",
"IdShortcutHelp",
"IdSelectionPane",
"IdShowClipboard",
"IdBulletsAndNumberingBulletsDialog",
"IdFont",
"IdFontSize",
"IdFontDialog",
"IdShapeChangeShapeGallery",
"IdShapesInsertGallery",
"IdObjectEditShapeMenu",
"IdOutlineWeightGallery",
"IdFormatPainter",
"IdObjectFormatDialog",
"IdChartInsert",
"IdTableInsertGallery",
"IdPictureCrop",
"IdPicturesCompress",
"IdSlideLayoutGallery",
"IdRegisterGroup",
"IdArrow1",
"IdArrow2",
"IdArrow3",
"IdArrow4",
"IdArrow5",
"IdsetHarveyBall75mirror",
"IdsetHarveyBall50mirror",
"IdsetHarveyBall25mirror",
"IdsetHarveyBall50top",
"IdsetHarveyBall50bottom",
"IdObjectBringForward",
"IdObjectSendBackward",
"IdShapeLeftBrace",
"IdShapeLineCallout1",
"IdShapeLineCallout2",
"IdShapeLineCallout3",
"IdShapeLineCallout4",
"IdShapeCloudCallout",
"IdShapeOvalCallout",
"IdShapeRectangularCallout",
"IdInsertRoundedRectangularCallout",
"IdHandDrawnCircleRed",
"IdHandDrawnCircleOrange",
"IdHandDrawnCircleYellow",
"IdHandDrawnCircleGreen",
"IdShapeRightTriangle",
"IdShapeChevron",
"IdShapePentagon",
"IdAlignTopAndGroup",
"IdAddStamp1",
"IdAddStamp2",
"IdAddStamp3",
"IdAddStamp4",
"IdAddStamp5",
"IdAddStamp6",
"IdAddStamp7",
"IdAddStamp8",
"IdBoldToColour"}
            Dim F As New FunctionNames
            For Each n As String In commandIds
                ' GetProperty returns Nothing for a name that matches no property. Calling
                ' GetValue on that throws, the Catch below logs it, and the loop ends, so the
                ' remaining ids are not checked.
                Dim r As String = F.GetType.GetProperty(n).GetValue(F, Nothing)
                If Not Hotkeys.shortcutsByAction.ContainsKey(r) Then
                    SaveLog("DEBUG", LogType.Ribbon, n, False)
                End If
            Next
        Catch ex As Exception
            SaveLog("DEBUG", LogType.Ribbon, ex.ToString(), False)
        End Try

    End Sub

    ''' <summary>
    ''' Reads every public field of the given type through reflection and returns their values as
    ''' strings, in the order GetFields reports them. Each field is read with a Nothing target, so
    ''' only shared fields and constants can be read; an instance field throws.
    ''' </summary>
    Public Function GetStringsFromClassConstants(ByVal type As Type) As String()

        Dim constants As New ArrayList()
        SaveLog("DEBUG", LogType.Ribbon, "GetStringsFromClassConstants: " & type.ToString, False)

        Dim fieldInfos() As System.Reflection.FieldInfo = type.GetFields
        SaveLog("DEBUG", LogType.Ribbon, "GetStringsFromClassConstants fieldInfos.Length: " & fieldInfos.Length, False)

        For Each fi In fieldInfos
            constants.Add(fi)
        Next
        SaveLog("DEBUG", LogType.Ribbon, "GetStringsFromClassConstants constants.Count: " & constants.Count, False)

        ' Return the fields as a collection of strings
        Dim collection = New Specialized.StringCollection()
        ' Converting the ArrayList to a typed FieldInfo array lets the loop read each field
        ' directly.
        For Each fi As System.Reflection.FieldInfo In constants.ToArray(GetType(System.Reflection.FieldInfo))
            collection.Add(CType(fi.GetValue(Nothing), String))
            SaveLog("DEBUG", LogType.Ribbon, "Constant value: " & fi.GetValue(Nothing), False)
        Next

        ' Copy the collection to an array of strings
        Dim strings(collection.Count - 1) As String
        ' The array above has upper bound Count - 1 because VB array bounds are inclusive; with
        ' zero fields this gives an empty array.
        collection.CopyTo(strings, 0)
        Return strings

    End Function

    ''' <summary>
    ''' Gives the command being edited: the pinned singleCommand if there is one, otherwise the name
    ''' parsed from the selected list entry, or an empty string when nothing is selected. Background
    ''' filter work reads this property, so off the UI thread the list box is read through Invoke.
    ''' Invoke blocks until the lambda has run on the UI thread and written result.
    ''' </summary>
    Private ReadOnly Property SelectedAction As String
        Get
            If singleCommand <> "" Then
                Return singleCommand
            Else
                If lbFilteredList.InvokeRequired Then
                    Dim result As String = ""
                    Dim SelectedActionListBoxItem = Function() As String
                                                        If lbFilteredList.SelectedIndex >= 0 Then
                                                            ' GetFunctionName takes the text between square
                                                            ' brackets in the entry, or the whole entry if it
                                                            ' has no brackets.
                                                            result = GetFunctionName(lbFilteredList.Items(lbFilteredList.SelectedIndex).ToString)
                                                            Return result
                                                        Else
                                                            Return ""
                                                        End If
                                                    End Function
                    lbFilteredList.Invoke(SelectedActionListBoxItem)
                    Return result
                Else
                    If lbFilteredList.SelectedIndex >= 0 Then
                        Return GetFunctionName(lbFilteredList.Items(lbFilteredList.SelectedIndex).ToString)
                    Else
                        Return ""
                    End If
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between two layouts. The search layout shows the search and results panels and
    ''' docks the details panel at the bottom. The single-command layout shows only the details
    ''' panel, docked at the top. Both layouts add a scaled margin of 50 below the panels.
    ''' </summary>
    Protected Friend Property ShowSearch As Boolean
        Get
            Return allowFilter
        End Get
        Set(value As Boolean)
            allowFilter = value
            If PanelSearch.Visible <> value Then
                PanelSearch.Visible = value
            End If
            btnResetShortcuts.Visible = value
            If value Then
                ' The height is the sum of the three panel heights plus the margin. The same sum
                ' becomes the minimum height, so the user cannot shrink the results list below its
                ' minimum.
                Me.Height = PanelSearch.Height + PanelResults.MinimumSize.Height + PanelDetails.Height + GetScaledSize(50)
                PanelSearch.Visible = True
                PanelResults.Visible = True
                ' The list fills the minimum height of the results panel, less a scaled 6 at both
                ' top and bottom.
                lbFilteredList.Height = PanelResults.MinimumSize.Height - (GetScaledSize(6) * 2)
                PanelDetails.Dock = DockStyle.Bottom
                MinimumSize = New Size(MinimumSize.Width, PanelSearch.Height + PanelResults.MinimumSize.Height + PanelDetails.Height + GetScaledSize(50))

            Else
                'reset command
                singleCommand = ""
                PanelSearch.Visible = False
                PanelResults.Visible = False
                PanelDetails.Dock = DockStyle.Top
                ' MinimumSize is lowered before Height is set, because WinForms would otherwise
                ' clamp the smaller height to the old minimum.
                MinimumSize = New Size(MinimumSize.Width, PanelDetails.Top + PanelDetails.Height + GetScaledSize(50))
                Me.Height = PanelDetails.Top + PanelDetails.Height + GetScaledSize(50)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this raises tbSearch.TextChanged, which starts a new search when ShowSearch is true.
    ''' </summary>
    Protected Friend Property Command As String
        Get
            Return tbSearch.Text
        End Get
        Set(value As String)
            tbSearch.Text = value
        End Set
    End Property

    ''' <summary>
    ''' Every selection change refreshes the details panel for the newly selected entry.
    ''' </summary>
    Private Sub LbFilteredList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lbFilteredList.SelectedIndexChanged
        ShowFormData()
    End Sub

    ''' <summary>
    ''' All four filter inputs share this handler, so any change reruns the search with the current
    ''' values of every filter.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles tbSearch.TextChanged, chkbAssignedShortcutsOnly.CheckedChanged, tbFilterShortcut.TextChanged, chkbOnlyPPP.CheckedChanged
        RunSearch()
    End Sub

    ''' <summary>
    ''' Starts DoFilterWork on a thread-pool task and returns without waiting; it does nothing
    ''' outside search mode. Each call replaces _cts and _token, so a task that is already running
    ''' reads whichever token is current when it checks.
    ''' </summary>
    Private Sub RunSearch()
        Try
            SaveLog("DEBUG", LogType.Ribbon, "TextBox1_TextChanged ShowSearch: " & ShowSearch, False)
            If ShowSearch Then
                _cts = New System.Threading.CancellationTokenSource
                _token = _cts.Token
                Try
                    Task.Run(Sub() DoFilterWork())
                    _cts.Dispose()
                Catch ex As OperationCanceledException
                    _cts.Dispose()
                End Try
            End If
        Catch ex As Threading.ThreadAbortException
            SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
        Catch ex As Exception
            SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Handles both Cancel and Close. It hides the form and clears every filter while allowFilter
    ''' is held False, so the resulting change events do not start searches. It also drops the
    ''' single-command and colour state before the next showing.
    ''' </summary>
    Private Sub BtnOK_Click(sender As Object, e As EventArgs) Handles btnCancel.Click, btnClose.Click
        Hide()
        'reset all controls
        allowFilter = False
        tbFilterShortcut.Text = ""
        chkbAssignedShortcutsOnly.Checked = False
        chkbOnlyPPP.Checked = False
        tbSearch.Text = ""
        allowFilter = True
        singleCommand = ""
        colorTag = Nothing
        ' The help text is refreshed only if a shortcut has been assigned or removed.
        If updateText Then
            Hotkeys.UpdateAllHelpText()
        End If
    End Sub

    ''' <summary>
    ''' After confirmation, restores the default shortcuts, reloads both id lists with force so they
    ''' reflect the reset, and filters the list again on the UI thread.
    ''' </summary>
    Private Sub BtnResetShortcuts_Click(sender As Object, e As EventArgs) Handles btnResetShortcuts.Click
        Dim msgButton As MsgBoxResult
        msgButton = MyMsgBox("About to delete your custom shortcuts and revert to default " & vbCrLf &
                             "PowerPoint shortcuts plus the ~100 " & CommonBL.ProductName & vbCrLf &
                             "shortcuts at installation. " & vbCrLf & vbCrLf &
                             "Do you wish to continue?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.DefaultButton2, "", False, False)

        ' DefaultButton2 makes No the default answer, and both No and Cancel leave the shortcuts
        ' unchanged.
        If msgButton = MsgBoxResult.Yes Then
            WriteDebugSettingsIssue("Resetting shortcuts from BtnResetShortcuts")
            Hotkeys.Reset(True)
            RefreshListSources(True)
            ' ShowSearch shows this button only in search mode, so this call to DoFilterWork
            ' always rebuilds the list.
            DoFilterWork()
        End If
    End Sub
    ''' <summary>
    ''' After confirmation, removes the selected action's shortcut by its key code, then refreshes
    ''' either the list or the single-command details.
    ''' </summary>
    Private Sub CbRemoveShortcut_Click(sender As Object, e As EventArgs) Handles btnRemoveShortcut.Click
        If SelectedAction <> "" Then
            ' Indexes shortcutsByAction directly; ShowFormData enables the Remove button only when
            ' it found a shortcut for this action.
            Dim msgButton As MsgBoxResult = MyMsgBox("Remove the mapping of " & Hotkeys.shortcutsByAction(SelectedAction).KeyComboDescription & " to """ & Hotkeys.shortcutsByAction(SelectedAction).FunctionalDescription & """", MsgBoxStyle.YesNo, "", False, False)
            If msgButton = MsgBoxResult.Yes Then
                Hotkeys.RemoveShortcut(Hotkeys.shortcutsByAction(SelectedAction).KeyCode)
                If ShowSearch Then
                    ' The action is saved first because GetList clears singleCommand and
                    ' rebuilding the list changes the selection. DoFilterWork ends by selecting
                    ' the first entry, so SelectListItem selects the edited action again.
                    Dim action As String = SelectedAction
                    DoFilterWork()
                    SelectListItem(action)
                Else
                    singleCommand = SelectedAction
                    ShowFormData()
                End If
                ' The change is saved in the background, and updateText marks the help text for a
                ' refresh on close.
                Hotkeys.ExportAsync()
                updateText = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Assigns the combination held in lastAssignSC to the current action. It skips confirmation
    ''' only when the action has no shortcut and the new keys are not in use; otherwise it builds
    ''' the prompt from what would change.
    ''' </summary>
    Private Sub BtnAssignShortcut_Click(sender As Object, e As EventArgs) Handles btnAssignShortcut.Click
        Dim action As String = SelectedAction
        Dim msg As String = ""
        Dim confirmed As Boolean = False
        Dim FilterAction As String = ""

        If tbShortcutDescription.Text = "" AndAlso tbCurrentUsedBy.Text = "" Then
            confirmed = True
        Else
            If tbShortcutDescription.Text <> "" Then
                ' FilterAction prefixes the prompt title: the description when there is one, else
                ' the command id.
                If tbDescription.Text <> "" Then
                    FilterAction = tbDescription.Text & " "
                Else
                    FilterAction = tbCommand.Text & " "
                End If
                msg &= "Change shortcut from " & tbShortcutDescription.Text & " to " & tbNewShortcutKeys.Text
            Else
                If tbDescription.Text <> "" Then
                    msg &= "Set shortcut to " & tbNewShortcutKeys.Text
                End If
            End If
            ' Example: with current shortcut Ctrl+K, new keys Ctrl+J and used-by Foo, the prompt
            ' reads: Change shortcut from Ctrl+K to Ctrl+J, and reassign from "Foo"? With only
            ' used-by set, it reads: Reassign from "Foo"?
            If tbCurrentUsedBy.Text <> "" Then
                If msg <> "" Then
                    msg &= ", and r"
                Else
                    msg = "R"
                End If
                msg &= "eassign from """ & tbCurrentUsedBy.Text & """"
            End If
            msg &= "?"

            Dim msgButton As MsgBoxResult = MyMsgBox(msg, MsgBoxStyle.YesNo, FilterAction & "shortcut", False, False)
            If msgButton = MsgBoxResult.Yes Then
                confirmed = True
            End If
        End If
        If confirmed Then
            SaveLog("DEBUG", LogType.Ribbon, "Assign adding " & action & " to " & lastAssignSC.KeyComboDescription & " " & lastAssignSC.Action, False)
            ' Uses the shortcut stored by UpdateKeysPressed, which enables this button in the same
            ' step that sets lastAssignSC.
            Hotkeys.Add(lastAssignSC, action, True, True, False)
            If ShowSearch Then
                DoFilterWork()
                SelectListItem(action)
            Else
                singleCommand = action
                ShowFormData()
                ' In single-command mode, an open notification that has at least one argument gets
                ' the new shortcut and is shown again. If Args is Nothing, the null-conditional
                ' comparison yields Nothing, which AndAlso treats as False.
                If LastNotification IsNot Nothing AndAlso LastNotification.Args?.Count >= 1 Then
                    LastNotification.Args(0) = lastAssignSC
                    RepopLastNotification()
                End If
            End If
            Hotkeys.ExportAsync()
            updateText = True
        End If
    End Sub

    ''' <summary>
    ''' Turns on key capture in Hotkeys while either key box has focus, and records in
    ''' currentTextBox which box UpdateKeysPressed should fill.
    ''' </summary>
    Private Sub TbNewShortcutKeys_GotFocus(sender As Object, e As EventArgs) Handles tbNewShortcutKeys.GotFocus, tbFilterShortcut.GotFocus
        Hotkeys.CaptureNewKeys = True
        Hotkeys.CaptureBackToPopupWindow = False
        currentTextBox = sender

    End Sub
    ''' <summary>
    ''' Turns off capture, and clearing currentTextBox makes UpdateKeysPressed ignore any later key
    ''' report.
    ''' </summary>
    Private Sub TbNewShortcutKeys_LostFocus(sender As Object, e As EventArgs) Handles tbNewShortcutKeys.LostFocus, tbFilterShortcut.LostFocus
        Hotkeys.CaptureNewKeys = False
        currentTextBox = Nothing
    End Sub

    ''' <summary>
    ''' Splits on either bracket and returns the second piece. Example: "Align Left [IdAlignLeft]"
    ''' splits into "Align Left ", "IdAlignLeft" and "", so the result is "IdAlignLeft". Text with
    ''' no brackets is returned unchanged.
    ''' </summary>
    Private Function GetFunctionName(str As String) As String
        Dim strarry As String() = str.Split(New [Char]() {"["c, "]"c})
        If strarry.Count >= 2 Then
            Return strarry(1)
        Else : Return str
        End If

    End Function

    ''' <summary>
    ''' Fills the details panel for SelectedAction. The shortcut and description come from
    ''' shortcutsByAction when it has the action, else the label comes from FunctionNames.Controls,
    ''' else both are blank. The new-key fields are always reset and Assign is disabled, so a fresh
    ''' combination must be typed after every selection change.
    ''' </summary>
    Private Sub ShowFormData()
        tbCommand.Text = SelectedAction
        If Hotkeys.shortcutsByAction.ContainsKey(SelectedAction) Then
            tbShortcutDescription.Text = Hotkeys.shortcutsByAction(SelectedAction).KeyComboDescription
            SaveLog("DEBUG", LogType.Ribbon, "SBA SelectedAction: " & SelectedAction & " LabelName: " & Hotkeys.shortcutsByAction(SelectedAction).FunctionalDescription, False)
            tbDescription.Text = Hotkeys.shortcutsByAction(SelectedAction).FunctionalDescription
        ElseIf FunctionNames.Controls.ContainsKey(SelectedAction) Then
            SaveLog("DEBUG", LogType.Ribbon, "FN SelectedAction: " & SelectedAction & " LabelName: " & FunctionNames.Controls.Item(SelectedAction).Labelname, False)
            tbDescription.Text = FunctionNames.Controls.Item(SelectedAction).Labelname
            tbShortcutDescription.Text = ""
        Else
            tbDescription.Text = ""
            tbShortcutDescription.Text = ""
        End If

        If tbShortcutDescription.Text <> "" Then
            btnRemoveShortcut.Enabled = True
        Else
            btnRemoveShortcut.Enabled = False
        End If
        If tbCommand.Text <> "" Then
            tbNewShortcutKeys.Enabled = True
        Else
            tbNewShortcutKeys.Enabled = False
        End If
        btnAssignShortcut.Enabled = False
        tbNewShortcutKeys.Text = ""
        tbCurrentUsedBy.Text = ""
        ' In single-command mode, focus goes straight to the key box, and its GotFocus handler
        ' turns on key capture.
        If Not ShowSearch Then
            tbNewShortcutKeys.Select()
        End If
    End Sub

    ''' <summary>
    ''' Runs the filter and refresh on the UI thread. When called from the background task, it
    ''' passes the same steps to Invoke, which waits for them to finish. The list is rebuilt only
    ''' when no command is pinned, and the first entry is then selected.
    ''' </summary>
    Protected Friend Sub DoFilterWork()
        Try
            If ShowSearch Then
                If Me.InvokeRequired Then
                    Dim FormData = Sub()
                                       If singleCommand = "" Then FilterList(tbSearch.Text, chkbAssignedShortcutsOnly.Checked, tbFilterShortcut.Text, chkbOnlyPPP.Checked)
                                       ShowFormData()
                                       SelectIndex(0)
                                   End Sub
                    Me.Invoke(FormData)
                Else
                    If singleCommand = "" Then FilterList(tbSearch.Text, chkbAssignedShortcutsOnly.Checked, tbFilterShortcut.Text, chkbOnlyPPP.Checked)
                    ShowFormData()
                    SelectIndex(0)
                End If

            End If
        Catch ex As Threading.ThreadAbortException
            SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
        Catch ex As Exception
            SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the list contents with the result of GetList and selects the previous action again
    ''' if it is still present. The key filter applies only while tbFilterShortcut has text, using
    ''' the shortcut last captured there.
    ''' </summary>
    Public Sub FilterList(filter As String, onlyAssignedShortcuts As Boolean, keyFilter As String, onlyPPP As Boolean)
        Try
            _token.ThrowIfCancellationRequested()
            ' Read before Clear, because clearing the items drops the selection.
            Dim action As String = SelectedAction
            Dim sc As Hotkeys.Shortcut = Nothing
            If keyFilter <> "" Then
                sc = lastFilterSC
            End If

            With lbFilteredList.Items
                .Clear()
                .AddRange(GetList(filter, onlyAssignedShortcuts, sc, onlyPPP))
            End With
            If action <> "" Then
                SelectListItem(action)
            End If
        Catch ex As OperationCanceledException
            SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
        Catch ex As Exception
            SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the visible entries. It combines idPPPList with idMsoList (unless PPPonly is set) and
    ''' sorts them. Each id must contain every space-separated search word, ignoring case. When a
    ''' key filter is set, the id's shortcut must have every modifier the filter has. With
    ''' onlyAssignedShortcuts, ids with no key description are dropped.
    ''' </summary>
    Private Function GetList(filter As String, onlyAssignedShortcuts As Boolean, Optional sc As Hotkeys.Shortcut = Nothing, Optional PPPonly As Boolean = False) As String()
        Dim list As List(Of String) = New List(Of String)
        Try
            _token.ThrowIfCancellationRequested()
            RefreshListSources(False)

            idCombinedList.Clear()
            idCombinedList.AddRange(idPPPList)
            If Not PPPonly Then
                idCombinedList.AddRange(idMsoList)
            End If
            idCombinedList.Sort()
            Dim thisFunctionname As String = ""

            _token.ThrowIfCancellationRequested()
            ' Example: the filter "align left" gives the words "align" and "left", so "Align
            ' Objects Left" passes and "Align Text Top" fails. Repeated spaces give empty words,
            ' which match every id because IndexOf of an empty string returns 0.
            Dim filters As String() = filter.Trim.Split(" "c)
            For Each id As String In idCombinedList
                Try
                    Dim msg As String = GetFunctionName(id)
                    ' Compares only with the previous id's name. thisFunctionname is updated
                    ' before any filter test, so an id that directly follows a rejected id with
                    ' the same name is dropped as well.
                    If thisFunctionname = msg Then
                        'dont display the same key like Sharpen.Pen vs Sharpen
                    Else
                        thisFunctionname = msg
                        If filter.Length > 0 Then
                            If Not filters.All(Function(s) id.IndexOf(s, StringComparison.OrdinalIgnoreCase) >= 0) Then
                                Continue For
                            End If
                        End If
                        ' Ids with no shortcut at all are skipped when a key is set in the filter.
                        ' Only the filter's own modifiers are required, so a Ctrl+S filter also
                        ' matches Ctrl+Shift+S.
                        If Not IsNothing(sc) AndAlso sc.IndividualKey <> 0 Then
                            If Hotkeys.shortcutsByAction.ContainsKey(GetFunctionName(msg)) Then
                                If sc.Shift AndAlso Not Hotkeys.shortcutsByAction(msg).Shift Then
                                    Continue For
                                End If
                                If sc.Ctrl AndAlso Not Hotkeys.shortcutsByAction(msg).Ctrl Then
                                    Continue For
                                End If
                                If sc.Alt AndAlso Not Hotkeys.shortcutsByAction(msg).Alt Then
                                    Continue For
                                End If
                                ' Keys.Menu is the Alt key. When the filter key is only a
                                ' modifier, the main key is not compared, so pressing Ctrl alone
                                ' lists every shortcut that uses Ctrl.
                                If sc.IndividualKey <> Keys.ControlKey And sc.IndividualKey <> Keys.ShiftKey And sc.IndividualKey <> Keys.Menu Then
                                    If Hotkeys.shortcutsByAction(GetFunctionName(msg)).IndividualKey <> sc.IndividualKey Then
                                        Continue For
                                    End If
                                End If
                            Else
                                Continue For
                            End If
                        End If
                        If onlyAssignedShortcuts = True Then
                            If Not Hotkeys.shortcutsByAction.ContainsKey(msg) Then
                                Continue For
                            ElseIf Hotkeys.shortcutsByAction(msg).KeyComboDescription = "" Then
                                Continue For
                            End If
                        End If
                        list.Add(id)
                        _token.ThrowIfCancellationRequested()
                    End If

                Catch ex As OperationCanceledException
                    SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
                Catch ex As Threading.ThreadAbortException
                    SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
                Catch ex As Exception
                    SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
                End Try
            Next
        Catch ex As OperationCanceledException
            SaveLog("DEBUG", LogType.LogError, ex.ToString, False)
        Catch ex As Threading.ThreadAbortException
            SaveLog("DEBUG", LogType.Ribbon, ex.ToString, False)
        Catch ex As Exception
            SaveLog("ERROR", LogType.Ribbon, ex.ToString, False)
        Finally
            ' Every rebuild clears the pinned command, so SelectedAction goes back to reading the
            ' list selection.
            singleCommand = ""
        End Try
        ' If an exception occurs, the entries gathered so far are still returned.
        Return list.ToArray
    End Function

    ''' <summary>
    ''' An index past the end, including 0 on an empty list, is ignored; -1 clears the selection.
    ''' </summary>
    Protected Friend Sub SelectIndex(index As Integer)
        If lbFilteredList.Items.Count > index Then
            lbFilteredList.SelectedIndex = index
        End If
    End Sub
    ''' <summary>
    ''' Pins the dialog to one command and shows its details. When a colour tag is given, it
    ''' replaces the description with the supplied text and keeps the tag for shortcuts built later.
    ''' The guid is stored as given for every captured shortcut that follows.
    ''' </summary>
    Protected Friend Sub ShowSingleCommand(newCmd As String, Description As String, Optional Tag As GUI.ChangeColorInfo = Nothing, Optional guidid As Guid = Nothing)
        singleCommand = newCmd
        Guid = guidid
        ShowFormData()
        If Not IsNothing(Tag) Then
            tbDescription.Text = Description
            colorTag = Tag
        End If

        SaveLog("DEBUG", LogType.Ribbon, "tbSearch.Text after:" & tbSearch.Text, False)
    End Sub

    ''' <summary>
    ''' The lists persist across searches and showings of the dialog, so only the reset handler
    ''' forces a reload.
    ''' </summary>
    Private Sub RefreshListSources(Optional force As Boolean = False)
        If idMsoList.Count = 0 Or force Then
            idMsoList = Hotkeys.GetIdMsoList()
        End If
        If idPPPList.Count = 0 Or force Then
            idPPPList = Hotkeys.GetPPPList(False)
        End If
    End Sub

    ''' <summary>
    ''' Selects the first entry whose whole text equals action (ignoring case under Option Compare
    ''' Text), through Invoke when called off the UI thread. If nothing matches, the selection stays
    ''' as it is.
    ''' </summary>
    Private Sub SelectListItem(action As String)
        Dim lbci = lbFilteredList.Items
        For x As Integer = 0 To lbci.Count - 1
            If lbci(x).ToString = action Then
                If lbFilteredList.InvokeRequired Then
                    lbFilteredList.Invoke(Sub() lbFilteredList.SetSelected(x, True))
                Else
                    lbFilteredList.SetSelected(x, True)
                End If
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handles each combination that Hotkeys reports while a key box has focus, and builds a
    ''' Shortcut for SelectedAction from it. In the new-keys box, it enables Assign only for a
    ''' complete combination and shows any action already using it. In the filter box, it stores the
    ''' shortcut for GetList. Plain Delete or Backspace clears the box instead.
    ''' </summary>
    Protected Friend Sub UpdateKeysPressed(Alt As Boolean, Ctrl As Boolean, Shift As Boolean, Key As Integer)
        If Not IsNothing(currentTextBox) Then
            Dim KeyComboDescription As String = Hotkeys.GetKeyComboDescription(Alt, Ctrl, Shift, Key)
            Dim sc As Hotkeys.Shortcut = New Hotkeys.Shortcut(Ctrl, Alt, Shift, Key, SelectedAction, False, colorTag, "", True, Guid)
            If currentTextBox.Equals(tbNewShortcutKeys) Then
                currentTextBox.Text = KeyComboDescription
                Dim keyComboCode As Integer = Hotkeys.GetKeyComboCodeAltCtrlShift(Alt, Ctrl, Shift, Key)
                'reset if i.e. delete/backspace
                If (Not Alt And Not Shift And Not Ctrl) AndAlso (Key = Keys.Delete Or Key = Keys.Back) Then
                    btnAssignShortcut.Enabled = False
                    lastAssignSC = Nothing
                    tbNewShortcutKeys.Text = ""
                ElseIf KeyComboDescription = "" OrElse KeyComboDescription(KeyComboDescription.Length - 1) = "+" OrElse (KeyComboDescription.Length > 1 AndAlso KeyComboDescription(1) = "+") Then
                    btnAssignShortcut.Enabled = False
                    lastAssignSC = Nothing
                Else
                    btnAssignShortcut.Enabled = True
                    lastAssignSC = sc
                End If
                ' The clash lookup uses the combined key code, so tbCurrentUsedBy is filled even
                ' for an incomplete combination. BtnAssignShortcut_Click then asks before
                ' reassigning.
                If Hotkeys.shortcutsByKeyCode.ContainsKey(keyComboCode) Then
                    tbCurrentUsedBy.Text = Hotkeys.shortcutsByKeyCode(keyComboCode).Action
                Else
                    tbCurrentUsedBy.Text = ""
                End If
            ElseIf currentTextBox.Equals(tbFilterShortcut) Then
                If (Not Alt And Not Shift And Not Ctrl) AndAlso (Key = Keys.Delete Or Key = Keys.Back) Then
                    lastFilterSC = Nothing
                    currentTextBox.Text = ""
                Else
                    ' The filter box accepts any combination, even a lone modifier, which GetList
                    ' then matches on modifiers only. Setting the text raises TextChanged, which
                    ' reruns the search.
                    currentTextBox.Text = KeyComboDescription
                    lastFilterSC = sc
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens the configuration form on its keyboard shortcuts tab.
    ''' </summary>
    Private Sub BtnSettings_Click(sender As Object, e As EventArgs) Handles btnSettings.Click
        AddinCore.PTR.ShowConfigForm(Config.Tabs.KeyboardShortcuts, False)
    End Sub
    ''' <summary>
    ''' Resets every filter while allowFilter is held False, so the four change events do not each
    ''' start a search, then runs one search with the cleared values.
    ''' </summary>
    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        allowFilter = False
        tbFilterShortcut.Text = ""
        chkbAssignedShortcutsOnly.Checked = False
        chkbOnlyPPP.Checked = False
        tbSearch.Text = ""
        allowFilter = True
        RunSearch()
    End Sub

    ''' <summary>
    ''' Hides the dialog before Hotkeys.DisplayKeyMappingsSlide builds its listing.
    ''' </summary>
    Private Sub BtnGenerateListing_Click(sender As Object, e As EventArgs) Handles btnGenerateListing.Click
        Hide()
        Hotkeys.DisplayKeyMappingsSlide(True)
    End Sub

    Private Sub PanelButtons_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    ''' <summary>
    ''' Centres the form on the screen under the pointer each time the hidden form is shown again.
    ''' </summary>
    Private Sub ShortcutManager_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            CenterForm(Me)
        End If
    End Sub

    Private Sub PanelDetails_Paint(sender As Object, e As PaintEventArgs) Handles PanelDetails.Paint

    End Sub

    ''' <summary>
    ''' Resizing only writes a log line; the layout is set by ShowSearch and CenterForm.
    ''' </summary>
    Private Sub ShortcutManager_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        SaveLog("DEBUG", LogType.Ribbon, "Resize", False)

    End Sub
End Class
