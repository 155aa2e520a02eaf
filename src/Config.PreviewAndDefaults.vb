' Loads saved settings into the controls of the configuration dialog, resets chosen groups of
' settings to defaults, and redraws the previews that depend on those controls. Option Compare
' Text makes every string comparison and Select Case here case-insensitive, so a stored "FR-fr"
' still matches "fr-FR". ResetDefaults writes default values into controls, and in a few places
' straight into My.Settings or the color palette, once for each group whose filter entry is True.
' It then calls SaveConfigChanges. The margins reset calls LoadMargins so the controls show the
' regenerated values. UpdatePreview reads the tick, cross, sticky note, stamp and footer fields
' that ResetDefaults and the dialog fill in, and does nothing while bInitialise is True.
Option Compare Text

Imports System.IO
Imports QuaveVan.Features.Colors
Imports QuaveVan.Common

Partial Friend Class Config
    Inherits Common.DefaultDialog

    ''' <summary>
    ''' Copies the color toolbar state from the palette object and My.Settings into the color tools
    ''' page. Nothing happens when coreColorTools is Nothing. Any exception is swallowed silently,
    ''' so a failure part way through leaves the page partly filled.
    ''' </summary>
    Private Sub UpdateColorToolsPage()
        Try
            If Not AddinCore.coreColorTools Is Nothing Then
                chkSetLineWithFill.Checked = My.Settings.FillAndOutlineTogether

                cbShowThemeColors.Checked = AddinCore.coreColorTools._palette.ShowThemeColors
                cbShowStandardColors.Checked = AddinCore.coreColorTools._palette.ShowStandardColors

                ' The lock state comes from the palette, not from My.Settings. When the scheme is
                ' locked, the presentation and slide theme radios keep whatever state they already
                ' had.
                RbLockColorScheme.Checked = AddinCore.coreColorTools._palette.IsLocked

                If Not RbLockColorScheme.Checked Then
                    RbPresColorTheme.Checked = My.Settings.ColorToolbarUsePresentationTheme
                    RbSlideColorTheme.Checked = Not My.Settings.ColorToolbarUsePresentationTheme
                End If
                chkVariationSmall.Checked = My.Settings.ColorToolbarExpandThemeSmall
                chkVariationPadding.Checked = My.Settings.ColorToolbarExpandThemeGaps

                chkVariationAccent1to6.Checked = My.Settings.ColorToolbarExpandThemeShowAccent1to6
                chkVariationShadesAccent.Checked = My.Settings.ColorToolbarExpandThemeShowAccentShades
                chkVariationTintsAccent.Checked = My.Settings.ColorToolbarExpandThemeShowAccentTints
                chkVariationTextBackground.Checked = My.Settings.ColorToolbarExpandThemeShowTextBackground
                chkVariationShadesTextBackround.Checked = My.Settings.ColorToolbarExpandThemeShowTextBackgroundShades
                chkVariationTintsTextBackround.Checked = My.Settings.ColorToolbarExpandThemeShowTextBackgroundTints
                ColorToolbarAllowRearrange.Checked = My.Settings.ColorToolbarAllowReordering

                ' The Default preset means accent 1 to 6, accent shades, accent tints and
                ' text/background are on, while text/background shades and tints are off. For
                ' example, turning on text/background tints as well makes this False.
                RbColorThemeVariantDefault.Checked = chkVariationAccent1to6.Checked AndAlso
                                                         chkVariationShadesAccent.Checked AndAlso
                                                         chkVariationTintsAccent.Checked AndAlso
                                                         chkVariationTextBackground.Checked AndAlso
                                                         Not chkVariationShadesTextBackround.Checked AndAlso
                                                         Not chkVariationTintsTextBackround.Checked

                ' The None preset means only accent 1 to 6 and text/background are on. Default
                ' needs accent shades on and None needs them off, so both can never be True
                ' together.
                RbColorThemeVariantNone.Checked = chkVariationAccent1to6.Checked AndAlso
                                                      Not chkVariationShadesAccent.Checked AndAlso
                                                      Not chkVariationTintsAccent.Checked AndAlso
                                                      chkVariationTextBackground.Checked AndAlso
                                                      Not chkVariationShadesTextBackround.Checked AndAlso
                                                      Not chkVariationTintsTextBackround.Checked

                ' Custom is chosen whenever the checkboxes match neither preset, so exactly one of
                ' the three variant radios ends up checked. For example, with all six checkboxes
                ' on, neither preset matches and Custom is checked.
                RbColorThemeVariantsCustom.Checked = Not RbColorThemeVariantDefault.Checked AndAlso
                                                         Not RbColorThemeVariantNone.Checked

                ' UpdateColorThemeCheckboxes is called only after every checkbox and radio above
                ' has been loaded, so it works from the final values.
                LivePreviewColorToolbar.Checked = True
                UpdateColorThemeCheckboxes()

            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Load the margin settings from the my.settings file into the controls.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadMargins()
        'load from settings

        'Margins
        If My.Settings.MarginsNew Is Nothing Then
            ' Default margins are created first when none are stored, because every line below
            ' reads a member of MarginsNew.
            Margins.BL.MarginsLogic.SetDefaultSettings(False)
        End If

        ' Each of the four presets (Normal, Wide, Narrow, Custom) stores four sides, and each side
        ' goes into a control that takes centimetres.
        NormalTop.ValueInCm = My.Settings.MarginsNew.Normal.Top
        NormalBottom.ValueInCm = My.Settings.MarginsNew.Normal.Bottom
        NormalLeft.ValueInCm = My.Settings.MarginsNew.Normal.Left
        NormalRight.ValueInCm = My.Settings.MarginsNew.Normal.Right

        WideTop.ValueInCm = My.Settings.MarginsNew.Wide.Top
        WideBottom.ValueInCm = My.Settings.MarginsNew.Wide.Bottom
        WideLeft.ValueInCm = My.Settings.MarginsNew.Wide.Left
        WideRight.ValueInCm = My.Settings.MarginsNew.Wide.Right

        NarrowTop.ValueInCm = My.Settings.MarginsNew.Narrow.Top
        NarrowBottom.ValueInCm = My.Settings.MarginsNew.Narrow.Bottom
        NarrowLeft.ValueInCm = My.Settings.MarginsNew.Narrow.Left
        NarrowRight.ValueInCm = My.Settings.MarginsNew.Narrow.Right

        CustomTop.ValueInCm = My.Settings.MarginsNew.Custom.Top
        CustomBottom.ValueInCm = My.Settings.MarginsNew.Custom.Bottom
        CustomLeft.ValueInCm = My.Settings.MarginsNew.Custom.Left
        CustomRight.ValueInCm = My.Settings.MarginsNew.Custom.Right


        ' The popup notification settings are loaded here too, alongside the margins.
        ChkNotificationShortcutKey.Checked = My.Settings.TipsShowShortcutKeyTips
        NudNotificationShortcutRepeat.Value = My.Settings.TipsShowShortcutTipsAfter
        NudNotificationStopShowingAfter.Value = My.Settings.TipsStopShortcutTipsAfter
        ChkNotificationHintsTips.Checked = My.Settings.TipsShowHintsTips
        NudNotificationMaxPerDay.Value = My.Settings.TipsMaxPerDay
        NudNotificationMinMinsBetweenTips.Value = My.Settings.TipsMaxMinsShownSinceLast
        NudNotificationAutoCloseSecs.Value = My.Settings.TipsTimeToAutoClose

        ' Maps the stored culture code to the display name shown in the language combo. Both
        ' "de-DE" and "ge-GE" give German, and any other value, including an empty string, falls
        ' back to English.
        Dim lang As String = ""
        Select Case My.Settings.LanguageNotifications
            Case "fr-FR"
                lang = "French"
            Case "de-DE", "ge-GE"
                lang = "German"
            Case "ja-JP"
                lang = "Japanese"
            Case "es-ES"
                lang = "Spanish"
            Case Else
                lang = "English"
        End Select
        CbNotificationLanguage.Text = lang
    End Sub

    ''' <summary>
    ''' Resets only the groups whose filter entry is True. The dictionary indexer throws if a key is
    ''' missing. That exception is caught and logged below, and the remaining groups and
    ''' SaveConfigChanges are then skipped.
    ''' </summary>
    Protected Friend Sub ResetDefaults(filters As Dictionary(Of ConfigReader.ItemFilter, Boolean))
        Try

            ' Layout is suspended on these containers while many controls change. The matching
            ' ResumeLayout calls sit after the Try block, so they run even when an exception is
            ' logged.
            Me.FlowLayoutPanel1.SuspendLayout()
            Me.ActiveGB.SuspendLayout()
            Me.ColorPickerGreen.SuspendLayout()
            Me.ColorPickerAmber.SuspendLayout()
            Me.ColorPickerRed.SuspendLayout()

            If filters(ConfigReader.ItemFilter.GeneralSettings) Then
                chkMakeDefaultTab.Checked = True
                chkRedoRepeatShortcut.Checked = True
                chkEnableContextMenus.Checked = True

                chkPromptNewVersions.Checked = True
                chkContextSensitiveButtons.Checked = False
                ' This default goes straight into My.Settings rather than through a control on the
                ' page.
                My.Settings.ShapeFormatPromptSameLocation = True

            End If
            If filters(ConfigReader.ItemFilter.AutoFooter) Then
                'Auto footer settings
                txtFooterFont.Text = "Arial"
                ' The Integer 7 is converted implicitly to the text "7".
                txtFooterSize.Text = 7
                footerColor = cFooterColor
                Me.txtFooterOffsetX.Text = cFooterOffsetX
                Me.txtFooterOffsetY.Text = cFooterOffsetY
                Me.chkFilenameAutoUpdate.Checked = False 'does not reset location setting
                Me.chkSlideNumbersAutoUpdate.Checked = False 'does not reset type of slide number
                RbFooterPositionAuto.Checked = True
            End If
            If filters(ConfigReader.ItemFilter.ColoredShapes) Then
                'Colors reset
                ColorPickerGreen.ColorDef = New ColorExtensions.ColorDef("255,0,176,80")
                ColorPickerAmber.ColorDef = New ColorExtensions.ColorDef("255,255,192,0")
                ColorPickerRed.ColorDef = New ColorExtensions.ColorDef("255,255,0,0")

                HandDrawnColorRed.ColorDef = New ColorExtensions.ColorDef("255,255,0,0")
                HandDrawnColorAmber.ColorDef = New ColorExtensions.ColorDef("255,255,192,0")
                HandDrawnColorGreen.ColorDef = New ColorExtensions.ColorDef("255,0,176,80")
                HandDrawnColorYellow.ColorDef = New ColorExtensions.ColorDef("255,255,255,0")

                HarveyBallColorPicker.ColorDef = New ColorExtensions.ColorDef("Accent1")
                ColorBoldText.ColorDef = New ColorExtensions.ColorDef("Accent1")
            End If


            ' When both palette filters are on, a single full reset runs. When only one is on,
            ' only that part of the palette is reset, and when neither is on, the palette is left
            ' alone. Each branch saves the palette with Save(True).
            If filters(ConfigReader.ItemFilter.ColorToolbarCustom) AndAlso
                    filters(ConfigReader.ItemFilter.ColorToolbarThemeAndStandard) Then
                AddinCore.ButtonActions("ResetPalette#fullreset", Nothing, False, False, Nothing, False)
                AddinCore.coreColorTools._palette.Save(True)
            ElseIf filters(ConfigReader.ItemFilter.ColorToolbarCustom) Then
                'reset just custom colors
                AddinCore.ButtonActions("ResetPalette#custom", Nothing, False, False, Nothing, False)
                AddinCore.coreColorTools._palette.Save(True)
            ElseIf filters(ConfigReader.ItemFilter.ColorToolbarThemeAndStandard) Then
                'reset just theme and standard sections
                AddinCore.ButtonActions("ResetPalette#themeStandard", Nothing, False, False, Nothing, False)
                AddinCore.coreColorTools._palette.Save(True)
            End If

            ' The variant checkboxes set below match the Default preset as UpdateColorToolsPage
            ' derives it, so the radio and the checkboxes stay consistent.
            If filters(ConfigReader.ItemFilter.ColorToolbar) Then

                rbColourIconMedium.Checked = True 'small, medium, large color icons
                chkSetLineWithFill.Checked = False 'linked line/fill changes

                'custom colors / theme colors / standard colors
                ColorToolbarAllowRearrange.Checked = True 'allow rearrange colors
                cbShowStandardColors.Checked = True
                cbShowThemeColors.Checked = True

                'variations
                RbColorThemeVariantDefault.Checked = True
                RbColorThemeVariantsCustom.Checked = False
                chkVariationAccent1to6.Checked = True
                chkVariationTintsAccent.Checked = True
                chkVariationShadesAccent.Checked = True
                chkVariationTextBackground.Checked = True
                chkVariationTintsTextBackround.Checked = False
                chkVariationShadesTextBackround.Checked = False

                'color templates
                RbLockColorScheme.Checked = False
                RbPresColorTheme.Checked = True
                RbSlideColorTheme.Checked = False

                chkVariationSmall.Checked = True
                chkVariationPadding.Checked = False

                ' This setting has no control on the page and is written directly.
                My.Settings.ColorToolbarChangeMouseCursorWhenDragDropOff = True

            End If

            If filters(ConfigReader.ItemFilter.Email) Then
                'Email template reset
                rbAutomatic.Checked = True
            End If

            If filters(ConfigReader.ItemFilter.FormatTitle) Then
                'Title format reset
                txtFirstFontSize.Value = 24
                txtRestFontSize.Value = 16
                chkFirstBold.Checked = True
                chkRestBold.Checked = False
            End If

            If filters(ConfigReader.ItemFilter.SlideLibrary) Then
                'scheduled update
                numCorpGalleryMinPeriod.Value = 7
                tbCorpGalleryLocation.Text = ""
                cbCorpGalleryShowMsg.Checked = True
                cbCheckCorpGalleryUpdates.Checked = False
                cbPPPGalleryNotify.Checked = True
                numPPPGalleryMinCheckDays.Value = 7

                ' The gallery icon size setting is reset to Auto, and applied, only when the
                ' active window has a gallery task pane control. Otherwise the stored icon size
                ' stays unchanged.
                Dim gallery As GalleryControl = AddinCore.coreGalleryTools.GetActiveWindowTaskPaneControl()
                If gallery IsNot Nothing Then
                    My.Settings.galleryIconsSize = GUI.PanelIconsSizes.Auto
                    gallery.SetIconsSize(True)
                End If
            End If

            If filters(ConfigReader.ItemFilter.KeyboardShortcutSettings) Then
                'keyboard settings
                cbShowHowToUseAtStartup.Checked = True
                cbShortcutEnabled.Checked = True
                chkRedoRepeatShortcut2.Checked = True

                'keyboard mappings
                showMsg = False
                ' cbShortcutEnabled was just checked, so these buttons stay enabled and their
                ' Checked state comes from ixratraKeys and cydafenKeys.
                RbValvarenShortcuts.Checked = ixratraKeys
                RbValvarenShortcuts.Enabled = cbShortcutEnabled.Checked
                If RbValvarenShortcuts.Enabled = False Then RbValvarenShortcuts.Checked = False
                RbCydafenShortcuts.Checked = cydafenKeys
                RbCydafenShortcuts.Enabled = cbShortcutEnabled.Checked
                If RbCydafenShortcuts.Enabled = False Then RbCydafenShortcuts.Checked = False
                ' None is checked only when neither flag is set. For example, with ixratraKeys
                ' True and cydafenKeys False, RbValvarenShortcuts is checked and None is not.
                RbNoAdditionalShortcuts.Checked = Not (ixratraKeys Or cydafenKeys)
                RbNoAdditionalShortcuts.Enabled = cbShortcutEnabled.Checked
                If RbNoAdditionalShortcuts.Enabled = False Then RbNoAdditionalShortcuts.Checked = False

                showMsg = True

            End If

            If filters(ConfigReader.ItemFilter.KeyboardShortcutMapping) Then
                'keyboard shortcuts
                CommonBL.WriteDebugSettingsIssue("Reseting shortcuts - from Settings > Reset shortcut mapping")
                ' The log entry is written before the mapping reset so the reset can be traced in
                ' the settings debug log.
                Hotkeys.Reset(False)

            End If

            ' The no-fly zone offsets are defined in points (125 top, 35 left and right, 20
            ' bottom) and converted to centimetres for the controls.
            If filters(ConfigReader.ItemFilter.NoFlyZone) Then
                'NFZ
                tbTopOffset.ValueInCm = CustomControls.Length.FromPoints(125).Centimeters
                tbLeftOffset.ValueInCm = CustomControls.Length.FromPoints(35).Centimeters
                tbBottomOffset.ValueInCm = CustomControls.Length.FromPoints(20).Centimeters
                tbRightOffset.ValueInCm = CustomControls.Length.FromPoints(35).Centimeters
                ColorFillNoFlyZone.ColorDef = New ColorExtensions.ColorDef(cNoFlyColor)

                ' The guide radio follows the application's current DisplayGuides value, so a
                ' reset keeps the guide visibility the user already has instead of forcing one.
                If AddinCore.Appl.DisplayGuides Then
                    RbGuidesShowAlways.Checked = True
                Else
                    RbGuidesHide.Checked = True
                End If
                RbNFZAuto.Checked = True
                ChkGuidesAdd.Checked = False

            End If

            ' The notification defaults are applied on every call, whatever the filters say. The
            ' inner Try swallows failures, for example a NumericUpDown rejecting a value outside
            ' its Minimum and Maximum, so the later groups still run.
            Try
                'Popup notification settings
                ChkNotificationShortcutKey.Checked = True
                NudNotificationShortcutRepeat.Value = 5
                NudNotificationStopShowingAfter.Value = 5
                ChkNotificationHintsTips.Checked = True
                NudNotificationMaxPerDay.Value = 5
                NudNotificationMinMinsBetweenTips.Value = 10
                NudNotificationAutoCloseSecs.Value = 8
                CbNotificationLanguage.Text = "English"
            Catch ex As Exception

            End Try

            If filters(ConfigReader.ItemFilter.ShapeAlignment) Then
                'Selection/Alignment

                rbAlignFirstSelectedOverride.Checked = False
                rbAlignOutermostSelected.Checked = True
                cbAlignSlide.Checked = True

            End If

            If filters(ConfigReader.ItemFilter.StickyNotes) Then
                'sticky notes
                stickyNoteBackColors(0) = Drawing.Color.FromArgb(cNoFlyColorRed, cNoFlyColorRed, 137)
                stickyNoteBackColors(1) = Drawing.Color.FromArgb(cNoFlyColorRed, 192, cNoFlyColorRed)
                stickyNoteBackColors(2) = Drawing.Color.FromArgb(192, cNoFlyColorRed, 192)
                stickyNoteBackColors(3) = Drawing.Color.FromArgb(192, cNoFlyColorRed, cNoFlyColorRed)
                stickyNoteBackColors(4) = Drawing.Color.FromArgb(cNoFlyColorRed, 192, 192)
                stickyNoteBackColors(5) = Drawing.Color.FromArgb(192, 192, cNoFlyColorRed)

                btnStickyNoteColor1.BackColor = stickyNoteBackColors(0)
                btnStickyNoteColor2.BackColor = stickyNoteBackColors(1)
                btnStickyNoteColor3.BackColor = stickyNoteBackColors(2)
                btnStickyNoteColor4.BackColor = stickyNoteBackColors(3)
                btnStickyNoteColor5.BackColor = stickyNoteBackColors(4)
                btnStickyNoteColor6.BackColor = stickyNoteBackColors(5)

                chkScaleStickyNotes.Checked = True

                RbStickyRight.Checked = True
                stickyNoteFontColor = Drawing.Color.Black
                numFontSize.Value = 12
                NumStickyWidth.Value = 216
                chkStickyNoteBold.Checked = False
                chkStickyNoteShadow.Checked = False
                tbUserInitials.Text = CommonBL.GetUserInitials()
                cbDateFormat.Text = cStickyNoteDateFormat
                cbStickyNoteBorderWidth.Text = CStr(0)

                ' The enum and the combo text are set as a pair. UpdatePreview maps the combo text
                ' back to the enum, so this text must match one of its Case labels.
                stickyNoteShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeFoldedCorner
                cbStickyNoteShapeType.Text = "Folded Corner"

                stickyNoteLineColor = Drawing.Color.Black
                btnStickyNoteBorderColor.BackColor = stickyNoteLineColor
                ' This takes the current no-fly zone fill color. That color was reset earlier only
                ' if the NoFlyZone filter was also on.
                Panel1.BackColor = ColorFillNoFlyZone.ColorDef.FromOle()

                chkStickyCallout.Checked = False
            End If

            If filters(ConfigReader.ItemFilter.StampStyles) Then
                'Stamp icons
                tmpStamps = BL.RibbonIcon.GetDefaultStamps()
                BL.RibbonIcon.Stamps = tmpStamps
                UpdateStampPreview(Me.StampText1, 1)
                UpdateStampPreview(Me.StampText2, 2)
                UpdateStampPreview(Me.StampText3, 3)
                UpdateStampPreview(Me.StampText4, 4)
                UpdateStampPreview(Me.StampText5, 5)
                UpdateStampPreview(Me.StampText6, 6)
                UpdateStampPreview(Me.StampText7, 7)
                UpdateStampPreview(Me.StampText8, 8)

                BL.RibbonIcon.SaveIconSettings(tmpStamps)
            End If

            If filters(ConfigReader.ItemFilter.TickCross) Then
                'reset tick & cross

                tickFont = "Wingdings"
                ' Sizes are stored in the units that UpdatePreview multiplies by 10, so 1.5 gives
                ' a 15-point preview font.
                numTickSize.Value = 1.5
                tickColor = cTickColor
                tickSymbol = cTickCharacter
                ' The color constants are text holding an integer, which FromArgb reads as a
                ' packed ARGB value.
                btnTickColor.Image = BL.RibbonIcon.GenerateFontIcon(Drawing.Color.FromArgb(Convert.ToInt32(cTickColor)), True)

                crossFont = "Wingdings"
                numCrossSize.Value = 1.5
                crossColor = cCrossColor
                crossSymbol = cCrossCharacter
                btnCrossColor.Image = BL.RibbonIcon.GenerateFontIcon(Drawing.Color.FromArgb(Convert.ToInt32(cCrossColor)), True)

            End If

            If filters(ConfigReader.ItemFilter.TemplateLocations) Then
                'template locations
                TemplateLocations.ResetLocations()
            End If

            If filters(ConfigReader.ItemFilter.Margins) Then
                ' The stored margins are regenerated first, and LoadMargins then refreshes all
                ' sixteen margin controls from them.
                Margins.BL.MarginsLogic.SetDefaultSettings(True)
                LoadMargins()
            End If

            If filters(ConfigReader.ItemFilter.ParagraphStyles) Then
                'bullet conversion setting
                ParagraphChangeFontName.Checked = True
                ParagraphChangeFontColor.Checked = True
                ParagraphChangeFontSize.Checked = True
                ParagraphChangeFontBold.Checked = True
                ParagraphChangeFontItalics.Checked = True
                chkRemindBulletShortcuts.Checked = True
                chkApplyBulletsToIndents.Checked = False
                ' The saved bullets are cleared at once, not when the dialog is saved.
                AddinCore.PTR.savedBullets.Reset()
            End If

            If filters(ConfigReader.ItemFilter.FormatToolbar) Then
                'Shape sub menu
                rbShapeIconAuto.Checked = True
            End If

            ' These four checkboxes are reset on every call, whatever the filters say.
            chkCreateLogs.Checked = True
            chkDebug.Checked = False
            chkNewVersions.Checked = True
            chkEnableSlideGallery.Checked = True


            If filters(ConfigReader.ItemFilter.ProofingSettings) Then
                'Proofing settings
                My.Settings.ProofingConfigSettings = "{}"
                AddinCore.coreColorTools.RefreshProofingSettingsUI(True, False)
            End If

            ' Persists everything changed above. It is reached only if no exception was thrown
            ' earlier.
            SaveConfigChanges()


        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

        Me.ColorPickerGreen.ResumeLayout()
        Me.ColorPickerAmber.ResumeLayout()
        Me.ColorPickerRed.ResumeLayout()
        Me.ActiveGB.ResumeLayout()
        Me.FlowLayoutPanel1.ResumeLayout()

    End Sub


    ''' <summary>
    ''' Updates the previews for the tick, cross, sticky note, stamp and footer settings.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdatePreview()
        ' Skipped entirely while bInitialise is True. Any exception is logged and stops the
        ' preview updates that follow it.
        Try
            If bInitialise = False Then
                ' An empty color string leaves the preview color and button icon as they were.
                If tickColor <> "" Then
                    txtTickPreview.ForeColor = Drawing.Color.FromArgb(Convert.ToInt32(tickColor))
                    btnTickColor.Image = BL.RibbonIcon.GenerateFontIcon(Drawing.Color.FromArgb(Convert.ToInt32(tickColor)), True)
                End If
                If tickSymbol <> "" Then
                    ' The symbol is stored as text holding a character code. For example, "65"
                    ' shows "A" in the preview font.
                    txtTickPreview.Text = Chr(CInt(tickSymbol))
                Else
                    txtTickPreview.Text = ""
                End If

                If crossColor <> "" Then
                    txtCrossPreview.ForeColor = Drawing.Color.FromArgb(Convert.ToInt32(crossColor))
                    btnCrossColor.Image = BL.RibbonIcon.GenerateFontIcon(Drawing.Color.FromArgb(Convert.ToInt32(crossColor)), True)
                End If
                If crossSymbol <> "" Then
                    txtCrossPreview.Text = Chr(CInt(crossSymbol))
                Else
                    txtCrossPreview.Text = ""
                End If

                btnStickyNoteColor1.BackColor = stickyNoteBackColors(0)
                btnStickyNoteColor2.BackColor = stickyNoteBackColors(1)
                btnStickyNoteColor3.BackColor = stickyNoteBackColors(2)
                btnStickyNoteColor4.BackColor = stickyNoteBackColors(3)
                btnStickyNoteColor5.BackColor = stickyNoteBackColors(4)
                btnStickyNoteColor6.BackColor = stickyNoteBackColors(5)

                ' stickyNoteToPreview selects one of the six back colors. The text color is chosen
                ' by ContrastColor from that background.
                tbStickyNotePreview.BackColor = stickyNoteBackColors(stickyNoteToPreview)
                tbStickyNotePreview.ForeColor = BL.RibbonIcon.ContrastColor(stickyNoteBackColors(stickyNoteToPreview))
                ' Any combo text other than these three labels leaves stickyNoteShapeType
                ' unchanged.
                Select Case cbStickyNoteShapeType.Text
                    Case "Rectangle"
                        stickyNoteShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRectangle
                    Case "Folded Corner"
                        stickyNoteShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeFoldedCorner
                    Case "Rounded Corners"
                        stickyNoteShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRoundedRectangle
                End Select
                btnStickyNoteBorderColor.BackColor = stickyNoteLineColor
                ' AndAlso keeps CDbl from running on an empty string. A border is shown only for
                ' widths above 0, so the default "0" gives no border.
                If cbStickyNoteBorderWidth.Text <> "" AndAlso CDbl(cbStickyNoteBorderWidth.Text) > 0 Then
                    tbStickyNotePreview.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                Else
                    tbStickyNotePreview.BorderStyle = Windows.Forms.BorderStyle.None
                End If
                If chkStickyNoteBold.Checked Then
                    ' numFontSize is used as a size in points, and only the bold flag differs
                    ' between the two branches.
                    tbStickyNotePreview.Font = New Drawing.Font("Calibri", numFontSize.Value, Drawing.FontStyle.Bold, Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    tbStickyNotePreview.Font = New Drawing.Font("Calibri", numFontSize.Value, Drawing.FontStyle.Regular, Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If
                If chkStickyNoteShadow.Checked Then
                    tbStickyNoteShadow.Visible = True
                Else
                    tbStickyNoteShadow.Visible = False
                End If
                ' The preview is built as initials, a space, the formatted date, a colon and a
                ' line break, then the sample text. For example, initials "AB" with an empty date
                ' format give "AB:" followed by "Example note format". With neither, only the
                ' sample text remains.
                Dim msg As String = ""
                If tbUserInitials.Text <> "" Then
                    msg = tbUserInitials.Text
                End If
                If cbDateFormat.Text <> "" Then
                    If msg <> "" Then
                        msg = msg & " "
                    End If
                    ' The combo text is used directly as the format pattern for the current date
                    ' and time.
                    msg = msg & Format(Now, cbDateFormat.Text)
                End If
                If msg <> "" Then
                    msg = msg & ":" & vbCrLf & "Example note format"
                Else
                    msg = "Example note format"
                End If
                tbStickyNotePreview.Text = msg

                ' tempTextBoxFont is cleared before all eight stamp previews are redrawn.
                tempTextBoxFont.Clear()
                UpdateStampPreview(Me.StampText1, 1)
                UpdateStampPreview(Me.StampText2, 2)
                UpdateStampPreview(Me.StampText3, 3)
                UpdateStampPreview(Me.StampText4, 4)
                UpdateStampPreview(Me.StampText5, 5)
                UpdateStampPreview(Me.StampText6, 6)
                UpdateStampPreview(Me.StampText7, 7)
                UpdateStampPreview(Me.StampText8, 8)
                ' Sizes of 0 are skipped because the Font constructor rejects an emSize of 0 or
                ' less. Otherwise 1.5 times 10 gives a 15-point font.
                If numTickSize.Value > 0 Then
                    Dim f As System.Drawing.Font
                    f = New Drawing.Font(tickFont, CSng(numTickSize.Value * 10))
                    txtTickPreview.Font = f
                End If
                If numCrossSize.Value > 0 Then
                    Dim f As System.Drawing.Font
                    f = New Drawing.Font(crossFont, CSng(numCrossSize.Value * 10))
                    txtCrossPreview.Font = f
                End If

                ' The stored footer color text is turned into a ColorDef to draw the button icon,
                ' and the footer fields are then refreshed.
                btnFooterColor.Image = BL.RibbonIcon.GenerateFontIcon(New ColorExtensions.ColorDef(footerColor).Colour, True)
                UpdateAutoFooterFields()

                ' These three controls are reset from the palette on every preview refresh, so
                ' they always show the palette's current values.
                cbShowThemeColors.Checked = AddinCore.coreColorTools._palette.ShowThemeColors
                cbShowStandardColors.Checked = AddinCore.coreColorTools._palette.ShowStandardColors

                RbLockColorScheme.Checked = AddinCore.coreColorTools._palette.IsLocked

            End If

        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, ex.ToString, False)
        End Try

    End Sub

End Class
