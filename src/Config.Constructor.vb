' Sets up the options dialog and copies its controls back into settings. The constructor lays out
' controls and snapshots the settings. It loads them into the controls with the initialising flag
' raised, then previews, selects the requested page and prepares the colour picker. UpdatePalette
' pushes colour toolbar choices into the shared palette and My.Settings, and refreshes the palette
' once if anything changed. SaveColorSettings writes margin, fill and guide choices to NoFlyZone.
' Two shared properties keep the two shortcut schemes exclusive in settings.
Option Compare Text

Imports QuaveVan.CustomControls
Imports QuaveVan.Features

Partial Class Config
    Inherits Common.DefaultDialog

    Public Sub New(Optional selectedItem As Integer = 0)
        Try
            InitializeComponent()
            InitialiseProductName()
            ' Stretches the overview so it ends 10 pixels above the label; with the label's Top at
            ' 200 and the overview's Top at 50, the height becomes 140.
            NotificationsOverview.Height = LblShowPopupNotifications.Top - 10 - NotificationsOverview.Top
            oldGB = gbDisplay
            ' Snapshot of the settings as they were when the dialog opened, taken before any
            ' control edits them.
            ConfigAtOpen.Settings.Populate()
            ' Replaces each border width item's text with its Single value in place, so the combo
            ' box holds numbers rather than strings.
            For i As Integer = 0 To cbStickyNoteBorderWidth.Items.Count - 1
                cbStickyNoteBorderWidth.Items(i) = CommonBL.GetTextNumberAsSingle(CStr(cbStickyNoteBorderWidth.Items(i)))
            Next
            ' The flag is raised only around GetConfigSettings and lowered before UpdatePreview,
            ' so the preview and later events run with it False.
            bInitialise = True
            GetConfigSettings()
            bInitialise = False
            UpdatePreview()
            ' selectedItem defaults to 0 and must be a valid index in ListOfSettings.
            ListOfSettings.SetSelected(selectedItem, True)
            bNoFLyZoneChange = False
            SetShortcutDisplay()
            dlgColour.AnyColor = True
            dlgColour.FullOpen = True
            ' Sixteen entries fill the colour dialog's custom colour slots.
            Dim customColours As Integer() = {16777215, 16761024, 16769216, 16777152, 12648384, 12648447, 12632319, 16761087, 14737632, 16744576, 16760960, 16777088, 8454016, 8454143, 8421631, 16744703}
            dlgColour.CustomColors = customColours
            ' Records whether NoFlyZone was enabled at open, for comparison later.
            nfzOnAtOpen = NoFlyZone.Enabled()
        Catch ex As Exception
            ' Any failure is logged without rethrowing, so the dialog may be only partly
            ' initialised.
            CommonBL.SaveLog("Error", LogType.LogError, ex.ToString, False)
        End Try
    End Sub

    ''' <summary>
    ''' Reads True when shortcutKeysConfiguration is 1. Setting it also zeroes the other scheme's
    ''' setting, so both can never be on, and setting False turns both off. Both ribbon shortcut
    ''' controls are then invalidated.
    ''' </summary>
    Protected Friend Shared Property McKinseyKeys As Boolean
        Get
            Return My.Settings.shortcutKeysConfiguration = 1
        End Get

        Set(ByVal value As Boolean)
            My.Settings.shortcutKeysConfiguration = If(value, 1, 0)
            My.Settings.shortcutKeysConfigurationCydafen = 0
            PTRibbon.InvalidateControlWrapper("EnableBainShortcuts")
            PTRibbon.InvalidateControlWrapper("EnableMcKShortcuts")
        End Set
    End Property
    ''' <summary>
    ''' Mirror of the property above on shortcutKeysConfigurationCydafen; setting it always zeroes
    ''' shortcutKeysConfiguration.
    ''' </summary>
    Protected Friend Shared Property BainKeys As Boolean
        Get
            Return My.Settings.shortcutKeysConfigurationCydafen = 1
        End Get

        Set(ByVal value As Boolean)
            My.Settings.shortcutKeysConfigurationCydafen = If(value, 1, 0)
            My.Settings.shortcutKeysConfiguration = 0
            PTRibbon.InvalidateControlWrapper("EnableBainShortcuts")
            PTRibbon.InvalidateControlWrapper("EnableMcKShortcuts")
        End Set
    End Property

    ''' <summary>
    ''' Starts True, so anything that runs before the constructor lowers it sees the dialog as
    ''' initialising.
    ''' </summary>
    Private bInitialise As Boolean = True
    Private bFooterChange As Boolean = False
    Private bNoFLyZoneChange As Boolean = False
    Protected Friend alreadySelectedIndexChange As Boolean = False
    Private oldGB As New GroupBox
    Private nfz As New NoFlyZone

    ''' <summary>
    ''' One licensing check shows or hides all five shortcut controls together; the constructor
    ''' calls it after selecting the first page.
    ''' </summary>
    Public Sub SetShortcutDisplay()
        Dim visibility As Boolean = Hotkeys.IsUserLicensedForHotkeys
        cbShortcutEnabled.Visible = visibility
        cbShowHowToUseAtStartup.Visible = visibility
        chkRedoRepeatShortcut.Visible = visibility
        chkRedoRepeatShortcut2.Visible = visibility
        btnEditShortcuts.Visible = visibility

    End Sub
    ''' <summary>
    ''' Filled from the six sticky note colour settings when the instance is created, before the
    ''' constructor body runs.
    ''' </summary>
    Private stickyNoteBackColors As System.Drawing.Color() = {My.Settings.stickyNoteBackgroundColor1, My.Settings.stickyNoteBackgroundColor2, My.Settings.stickyNoteBackgroundColor3, My.Settings.stickyNoteBackgroundColor4, My.Settings.stickyNoteBackgroundColor5, My.Settings.stickyNoteBackgroundColor6}

    Private stickyNoteLineWidth As Single = 1

    Friend galleryDictionary As New Dictionary(Of String, String)

    Private tempTextBoxFont As New Dictionary(Of Integer, Drawing.Font)

    Private tmpStamps As New Dictionary(Of BL.RibbonIcon.Icon, BL.Stamp)
    Private ConfigAtOpen As New ConfigReader

    Private initialised As Boolean = False

    Private stickyNoteToPreview As Integer = 0

    ''' <summary>
    ''' Returns a Boolean boxed as Object: False when update checks are on but the location box is
    ''' empty. In that case it first switches to the slide gallery page and shows a message. Any
    ''' exception also yields False, and all other cases yield True. And does not short-circuit, so
    ''' both sides are evaluated.
    ''' </summary>
    Public Function ValidateCorpGallery() As Object
        Dim bReturn As Object
        Try
            If (cbCheckCorpGalleryUpdates.Checked And tbCorpGalleryLocation.Text = "") Then
                SelectIndex(Tabs.SlideGallery, False)
                CommonBL.MyMsgBox("To check for Library updates please enter a Corporate Library location, " & vbCrLf & "Or uncheck 'Automatically download Library Updates'",
                                  vbInformation, "", False, False)
                Return False
            End If
            bReturn = True
        Catch ex As Exception
            bReturn = False
        End Try
        Return bReturn
    End Function

    Private _livePreviewColorPalette As Boolean = False
    ''' <summary>
    ''' This should be called from the OK button of Options
    ''' </summary>
    Public Function UpdatePalette() As Boolean
        ' bChanged only decides whether the palette is refreshed; the caller receives
        ' bColorsChanged, which becomes True only when the icon size changes.
        Dim bChanged As Boolean = False
        Dim bColorsChanged As Boolean = False
        Try

            ' Saved directly without setting bChanged, so this choice alone does not refresh the
            ' palette.
            If My.Settings.FillAndOutlineTogether <> chkSetLineWithFill.Checked Then
                My.Settings.FillAndOutlineTogether = chkSetLineWithFill.Checked
                Dim b As Object = True
            End If

            If AddinCore.coreColorTools._palette.ShowThemeColors <> cbShowThemeColors.Checked Then
                AddinCore.coreColorTools._palette.ShowThemeColors = cbShowThemeColors.Checked
                bChanged = True
            End If
            If AddinCore.coreColorTools._palette.ShowStandardColors <> cbShowStandardColors.Checked Then
                AddinCore.coreColorTools._palette.ShowStandardColors = cbShowStandardColors.Checked
                bChanged = True
            End If
            ' When the lock choice differs, the palette is refreshed before IsLocked takes the new
            ' value, and the ribbon's lock control is then invalidated.
            If RbLockColorScheme.Checked <> AddinCore.coreColorTools._palette.IsLocked Then
                AddinCore.coreColorTools.RefreshPalette(True, False, False)
                AddinCore.coreColorTools._palette.IsLocked = RbLockColorScheme.Checked
                PTRibbon.InvalidateControlWrapper("LockPalette")
                bChanged = True
            End If
            If My.Settings.ColorToolbarUsePresentationTheme <> RbPresColorTheme.Checked Then
                My.Settings.ColorToolbarUsePresentationTheme = RbPresColorTheme.Checked

                bChanged = True
            End If
            If My.Settings.ColorToolbarExpandThemeSmall <> chkVariationSmall.Checked Then
                My.Settings.ColorToolbarExpandThemeSmall = chkVariationSmall.Checked

                bChanged = True
            End If
            If My.Settings.ColorToolbarExpandThemeGaps <> chkVariationPadding.Checked Then
                My.Settings.ColorToolbarExpandThemeGaps = chkVariationPadding.Checked

                bChanged = True

            End If
            If My.Settings.ColorToolbarExpandThemeShowAccent1to6 <> chkVariationAccent1to6.Checked Then
                My.Settings.ColorToolbarExpandThemeShowAccent1to6 = chkVariationAccent1to6.Checked

                bChanged = True

            End If
            If My.Settings.ColorToolbarExpandThemeShowTextBackground <> chkVariationTextBackground.Checked Then
                My.Settings.ColorToolbarExpandThemeShowTextBackground = chkVariationTextBackground.Checked

                bChanged = True

            End If
            If My.Settings.ColorToolbarExpandThemeShowAccentShades <> chkVariationShadesAccent.Checked Then
                My.Settings.ColorToolbarExpandThemeShowAccentShades = chkVariationShadesAccent.Checked

                bChanged = True

            End If
            If My.Settings.ColorToolbarExpandThemeShowAccentTints <> chkVariationTintsAccent.Checked Then
                My.Settings.ColorToolbarExpandThemeShowAccentTints = chkVariationTintsAccent.Checked
                bChanged = True
            End If
            If My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades <> chkVariationShadesTextBackround.Checked Then
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades = chkVariationShadesTextBackround.Checked

                bChanged = True
            End If
            If My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints <> chkVariationTintsTextBackround.Checked Then
                My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints = chkVariationTintsTextBackround.Checked
                bChanged = True
            End If

            ' Saved without marking a change, so reordering alone triggers no refresh.
            If My.Settings.ColorToolbarAllowReordering <> ColorToolbarAllowRearrange.Checked Then
                My.Settings.ColorToolbarAllowReordering = ColorToolbarAllowRearrange.Checked

            End If
            ' ppi keeps the previous size for the comparison below. The radio buttons are tested
            ' in order and the first checked one wins. If none is checked, the setting is left as
            ' it was.
            Dim ppi As GUI.PanelIconsSizes = My.Settings.PanelIconsSize
            If (rbColourIconSmall.Checked) Then
                My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Small

            ElseIf rbColourIconMedium.Checked Then
                My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Medium

            ElseIf rbColourIconLarge.Checked Then
                My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Large

            ElseIf rbColourIconAuto.Checked Then
                My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Auto

            End If

            ' For example, previous Medium with rbColourIconSmall checked gives Small, which
            ' differs, so both flags become True.
            If ppi <> My.Settings.PanelIconsSize Then
                bChanged = True
                bColorsChanged = True

            End If

            If bChanged Then

                ' One refresh covers every change gathered above; bChanged is always True on this
                ' path.
                AddinCore.coreColorTools.RefreshPalette(True, False, bChanged)
            End If

            If RbLockColorScheme.Checked Then

                If RbLockColorScheme.Checked <> AddinCore.coreColorTools._palette.IsLocked Then
                    AddinCore.coreColorTools._palette.IsLocked = RbLockColorScheme.Checked
                    PTRibbon.InvalidateControlWrapper("LockPalette")
                    bChanged = True
                End If

            End If

        Catch ex As Exception
            ' After a logged error the function still returns whatever bColorsChanged held when
            ' the exception occurred.
            CommonBL.SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Color " & ex.ToString, False)

        End Try

        Return bColorsChanged
    End Function

    Public Sub SaveColorSettings()
        ' Each offset text box gives centimetres, which are converted to points and passed to
        ' MarginsNew in the order top, bottom, left, right.
        NoFlyZone.StaticMargin = New Margins.BL.MarginsNew(
        CustomControls.Length.FromCentimetres(tbTopOffset.ValueInCm).Points,
        CustomControls.Length.FromCentimetres(tbBottomOffset.ValueInCm).Points,
        CustomControls.Length.FromCentimetres(tbLeftOffset.ValueInCm).Points,
        CustomControls.Length.FromCentimetres(tbRightOffset.ValueInCm).Points)
        ' A picker with no colour definition leaves the existing background colour unchanged.
        If ColorFillNoFlyZone.ColorDef IsNot Nothing Then
            NoFlyZone.BackgroundColorDef = ColorFillNoFlyZone.ColorDef
        End If

        NoFlyZone.AutoLocation = RbNFZAuto.Checked

        NoFlyZone.GuidesAddNFZ = ChkGuidesAdd.Checked
        ' The NFZ-only choice turns PowerPoint guides off, show-always turns NFZ-only off, and any
        ' other choice clears both, so the two flags are never True together.
        If RbGuidesNFZOnly.Checked Then
            NoFlyZone.GuidesDisplayOnlyNFZ = RbGuidesNFZOnly.Checked
            NoFlyZone.GuidesDisplayPowerPoint = False
        ElseIf RbGuidesShowAlways.Checked Then
            NoFlyZone.GuidesDisplayOnlyNFZ = False
            NoFlyZone.GuidesDisplayPowerPoint = RbGuidesShowAlways.Checked
        Else
            NoFlyZone.GuidesDisplayOnlyNFZ = False
            NoFlyZone.GuidesDisplayPowerPoint = False
        End If
    End Sub

End Class
