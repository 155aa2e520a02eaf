' Copies saved settings and related runtime state into the configuration dialog's controls and
' backing fields. Because of Option Compare Text, string tests with = and <> here, including
' Select Case, ignore case. Layout of the flow panel, the active group box and three colour
' pickers is suspended for the whole load and resumed afterwards in reverse order. One outer Try
' wraps every step, so the first unhandled exception is logged and the remaining controls keep
' their previous state. Inner Try blocks give individual numeric fields a fallback value instead.
Option Compare Text

Imports Microsoft.Office.Core

Imports System.Windows
Imports System.Windows.Controls

Imports Microsoft.Win32

Imports DocumentFormat.OpenXml
Imports DocumentFormat.OpenXml.Drawing
Imports NetOffice
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums

Imports QuaveVan.Common

Imports NetOffice.OfficeApi.Constants
Imports QuaveVan.Features.Colors
Imports QuaveVan.Features
Imports QuaveVan.MarginEstimator.Reporting
Imports QuaveVan.ShapeTaskpane.BL
Imports QuaveVan.CustomControls

Partial Friend Class Config
    Inherits DefaultDialog

    ''' <summary>
    ''' Fills controls in a fixed order, so a later step can override an earlier one. One example is
    ''' the admin reset-shortcuts button, which is hidden again when the shortcut feature is off.
    ''' </summary>
    Private Sub GetConfigSettings()
        Dim DefaultFontSizeForPoint As Single
        FlowLayoutPanel1.SuspendLayout()
        If Not ActiveGB Is Nothing Then ActiveGB.SuspendLayout()
        ColorPickerGreen.SuspendLayout()
        ColorPickerAmber.SuspendLayout()
        ColorPickerRed.SuspendLayout()

        ' Cleared while controls are being filled and restored in the Finally block, so it is True
        ' again even after a failed load.
        initialised = False

        Try
            chkFirstBold.Checked = My.Settings.firstTitleBold
            chkRestBold.Checked = My.Settings.restTitleBold

            ' If the control rejects the stored size as out of range, the value is retried divided
            ' by ten. For example, a stored 240 becomes 24. Any other exception falls back to 24.
            Try
                txtFirstFontSize.Value = GetTextNumberAsSingle(My.Settings.firstTitleFontSize)
            Catch o_ArgOutOfRange As ArgumentOutOfRangeException
                txtFirstFontSize.Value = GetTextNumberAsSingle(My.Settings.firstTitleFontSize) / 10
            Catch ex As Exception
                txtFirstFontSize.Value = 24
            End Try

            ' Same recovery as the first-title size, with a fallback of 16.
            Try
                txtRestFontSize.Value = GetTextNumberAsSingle(My.Settings.restTitleFontSize)
            Catch o_ArgOutOfRange As ArgumentOutOfRangeException
                txtRestFontSize.Value = GetTextNumberAsSingle(My.Settings.restTitleFontSize) / 10
            Catch ex As Exception
                txtRestFontSize.Value = 16
            End Try

            ' An empty setting means unset and falls back to a fixed font name. The same pattern
            ' is used for the other tick and cross text settings.
            tickFont = If(My.Settings.TickFont <> "", My.Settings.TickFont, "Wingdings")
            Try
                ' The stored text goes through GetTextNumberAsSingle, back to a string, and is
                ' parsed again. A parse failure, or a size below the control's Minimum or above
                ' its Maximum, sets 1 rather than letting the setter throw.
                If Not Single.TryParse(CStr(GetTextNumberAsSingle(My.Settings.TickSize)), DefaultFontSizeForPoint _
                 ) OrElse
                   (DefaultFontSizeForPoint < numTickSize.Minimum OrElse
                    DefaultFontSizeForPoint > numTickSize.Maximum) Then
                    numTickSize.Value = 1
                Else
                    numTickSize.Value = CDec(DefaultFontSizeForPoint)
                End If
            Catch ex As Exception
                numTickSize.Value = 1
            End Try

            tickColor = If(My.Settings.TickColor <> "", My.Settings.TickColor, cTickColor)
            tickSymbol = If(My.Settings.TickCharacter <> "", My.Settings.TickCharacter, cTickCharacter)

            crossFont = If(My.Settings.CrossFont <> "", My.Settings.CrossFont, "Wingdings")
            Try
                ' Same range check as the tick size, applied against the cross-size control's own
                ' limits.
                If Not Single.TryParse(CStr(GetTextNumberAsSingle(My.Settings.CrossSize)), DefaultFontSizeForPoint _
                 ) OrElse
                   (DefaultFontSizeForPoint < numCrossSize.Minimum OrElse
                    DefaultFontSizeForPoint > numCrossSize.Maximum) Then
                    numCrossSize.Value = 1
                Else
                    numCrossSize.Value = CDec(DefaultFontSizeForPoint)
                End If
            Catch ex As Exception
                numCrossSize.Value = 1
            End Try
            ' CrossColor is numeric, unlike TickColor, so zero rather than an empty string counts
            ' as unset. The chosen value is stored as text.
            crossColor = CStr(If(My.Settings.CrossColor <> 0, My.Settings.CrossColor, cCrossColor))
            crossSymbol = If(My.Settings.CrossCharacter <> "", My.Settings.CrossCharacter, cCrossCharacter)

            ParagraphChangeFontName.Checked = My.Settings.changeFontNameWhenSettingBullets
            ParagraphChangeFontColor.Checked = My.Settings.changeFontColorWhenSettingBullets
            ParagraphChangeFontSize.Checked = My.Settings.changeFontSizeWhenSettingBullets
            ParagraphChangeFontBold.Checked = My.Settings.changeFontBoldWhenSettingBullets
            ParagraphChangeFontItalics.Checked = My.Settings.changeFontItalicWhenSettingBullets

            chkApplyBulletsToIndents.Checked = My.Settings.changeBulletLevelsWhenSettingIndents

            txtFooterFont.Text = My.Settings.FooterFont
            txtFooterSize.Text = CStr(GetTextNumberAsSingle(My.Settings.FooterSize))
            footerColor = My.Settings.FooterColor
            ' The footer position radios and the filename auto-update box read FooterFileName's
            ' current state rather than My.Settings.
            RbFooterPositionAuto.Checked = FooterFileName.Position = FooterFileName.Location.Auto
            RbFooterPositionManual.Checked = FooterFileName.Position = FooterFileName.Location.Manual
            chkSlideNumbersAutoUpdate.Checked = My.Settings.slideNumberAutoUpdate
            chkFilenameAutoUpdate.Checked = FooterFileName.AutoUpdate
            txtFooterOffsetX.Text = CStr(My.Settings.FooterOffsetX)
            txtFooterOffsetY.Text = CStr(My.Settings.FooterOffsetY)

            chkCreateLogs.Checked = My.Settings.CreateLogs

            ' The two alignment modes are read once. Each radio is checked only when the mode
            ' equals its option, so a value matching none of the seven options leaves every radio
            ' unchecked.
            Dim alignToShapeEn = CoreShapeTools.AlignToShape
            Dim alignToSlideEn = CoreShapeTools.AlignToSlide

            rbAlignFirstSelectedOverride.Checked = CoreShapeTools.AlignToShapeOptions.FirstSelected = alignToShapeEn
            rbAlignLastSelectedOverride.Checked = CoreShapeTools.AlignToShapeOptions.LastSelected = alignToShapeEn
            rbAlignOutermostSelected.Checked = CoreShapeTools.AlignToShapeOptions.Outermost = alignToShapeEn
            rbAlignSlideSelectedOverride.Checked = CoreShapeTools.AlignToShapeOptions.Slide = alignToShapeEn
            rbAlignNFZSelectedOverride.Checked = CoreShapeTools.AlignToShapeOptions.NoFlyZone = alignToShapeEn
            rbAlignTableCellBorderSelectedOverride.Checked = CoreShapeTools.AlignToShapeOptions.OverTableCellBorders =
                                                             alignToShapeEn
            rbAlignTableCellMarginSelectedOverride.Checked = CoreShapeTools.AlignToShapeOptions.OverTableCellMargins =
                                                             alignToShapeEn

            ' Both checkboxes compare against the same value, so at most one of them is checked.
            cbAlignNFZ.Checked = CoreShapeTools.AlignToSlideOptions.NoFlyZone = alignToSlideEn
            cbAlignSlide.Checked = CoreShapeTools.AlignToSlideOptions.Slide = alignToSlideEn

            chkNewVersions.Checked = My.Settings.CheckNewVersions

            chkEnableSlideGallery.Checked = My.Settings.enableGallery
            chkDebug.Checked = My.Settings.logAll
            txtLogPath.Text = CommonDataFolder
            chkMakeDefaultTab.Checked = My.Settings.defaultPPPTab
            chkRedoRepeatShortcut.Checked = My.Settings.redoRepeatShortcutEnabled
            chkEnableContextMenus.Checked = My.Settings.ShowValviLorContextMenus
            chkContextSensitiveButtons.Checked = My.Settings.contextSensitiveButtonEnabled
            chkPromptNewVersions.Checked = My.Settings.promptForUpdates
            SetBetaVisibility()

            txtConfigFolder.Text = CommonDataFolder
            Dim m_SettingsPath As String = CStr(ReadRegistryCUthenLM("SettingsPath", "SOFTWARE\QuaveVan"))

            ' Enabled when the registry-folder setting is empty or differs from the machine-wide
            ' SettingsPath value. It is disabled only when the setting is non-empty and equals
            ' that LocalMachine value, and the comparison ignores case.
            btnRelocate.Enabled =
                CBool((My.Settings.CommonDataFolderRegistry = "" OrElse
                       Not (My.Settings.CommonDataFolderRegistry <> "" AndAlso
                            My.Settings.CommonDataFolderRegistry =
                            ReadRegistry("SettingsPath", "SOFTWARE\QuaveVan", RegistryHive.LocalMachine))))

            ' Shown only when both the user-level and the system-level upgrade-check flags allow
            ' it.
            chkPromptNewVersions.Visible = AllowUserUpgradeChecks AndAlso AllowSystemUpgradeChecks

            chkRemindBulletShortcuts.Checked = My.Settings.msgBoxIndentInterceptShowAgain

            Try
                ' Half the slide height after subtracting 10 points, in centimetres. A 540 pt
                ' slide gives (540 - 10) / 2 = 265 pt, which is about 9.35 cm.
                Dim halfH As Double =
                        Length.FromPoints(((AddinCore.Appl.ActivePresentation.PageSetup.SlideHeight - 10) / 2)).
                        Centimeters
                Dim halfW As Double =
                        Length.FromPoints(((AddinCore.Appl.ActivePresentation.PageSetup.SlideWidth - 10) / 2)).
                        Centimeters

                ' The maximum is expressed in display units, centimetres when metric and inches
                ' otherwise, rounded to one decimal. From 9.35 cm that gives 9.3, or 9.35 / 2.54 ≈
                ' 3.68, which rounds to 3.7 inches.
                tbTopOffset.Maximum = CDec(System.Math.Round(halfH / If(IsMetric, 1.0F, 2.54F), 1))
                tbBottomOffset.Maximum = tbTopOffset.Maximum

                tbLeftOffset.Maximum = CDec(System.Math.Round(halfW / If(IsMetric, 1.0F, 2.54F), 1))
                tbRightOffset.Maximum = tbLeftOffset.Maximum

                ' Stored offsets are clamped to the half-slide size so they cannot exceed the
                ' maximums set just above. Any exception in this block, such as from reading the
                ' active presentation's page setup, is swallowed so the rest of the dialog still
                ' loads.
                tbTopOffset.ValueInCm = CSng(System.Math.Min(Length.FromPoints(NoFlyZone.Top).Centimeters, halfH))
                tbBottomOffset.ValueInCm = CSng(System.Math.Min(Length.FromPoints(NoFlyZone.Bottom).Centimeters, halfH))
                tbLeftOffset.ValueInCm = CSng(System.Math.Min(Length.FromPoints(NoFlyZone.Left).Centimeters, halfW))
                tbRightOffset.ValueInCm = CSng(System.Math.Min(Length.FromPoints(NoFlyZone.Right).Centimeters, halfW))
            Catch ex As Exception
            End Try

            ColorFillNoFlyZone.ColorDef = NoFlyZone.BackgroundColorDef

            ' The preview box mirrors NoFlyZone.Enabled(). The auto/manual radios come from the
            ' AutoNoFlyZone setting.
            ChkPreview.Checked = NoFlyZone.Enabled()
            If My.Settings.AutoNoFlyZone Then
                RbNFZAuto.Checked = True
            Else
                RbNFZManual.Checked = True
            End If

            ' The display-only-NFZ flag takes priority over the PowerPoint-guides flag. When
            ' neither is set, guides are hidden.
            If NoFlyZone.GuidesDisplayOnlyNFZ Then
                RbGuidesNFZOnly.Checked = True
            ElseIf NoFlyZone.GuidesDisplayPowerPoint Then
                RbGuidesShowAlways.Checked = True
            Else
                RbGuidesHide.Checked = True
            End If
            ChkGuidesAdd.Checked = NoFlyZone.GuidesAddNFZ

            ' Called only after every no-fly-zone control above has been filled, so the refreshed
            ' display reflects the loaded values.
            UpdateConfigNFZDisplay()
            UpdateColorToolsPage()


            ' ExtraLarge and Jumbo have no case here, so a panel size stored as either, or as any
            ' unknown value, leaves all four colour-icon radios unchanged.
            Select Case My.Settings.PanelIconsSize
                Case GUI.PanelIconsSizes.Small
                    rbColourIconSmall.Checked = True
                Case GUI.PanelIconsSizes.Medium
                    rbColourIconMedium.Checked = True
                Case GUI.PanelIconsSizes.Large
                    rbColourIconLarge.Checked = True
                Case GUI.PanelIconsSizes.Auto
                    rbColourIconAuto.Checked = True
            End Select

            ' The shape-tools list has six sizes. The extra-large radio may be hidden further down
            ' on older Office versions.
            Select Case My.Settings.ShapeToolsIconsSize
                Case GUI.PanelIconsSizes.Small
                    rbShapeIconSmall.Checked = True
                Case GUI.PanelIconsSizes.Medium
                    rbShapeIconMedium.Checked = True
                Case GUI.PanelIconsSizes.Large
                    rbShapeIconLarge.Checked = True
                Case GUI.PanelIconsSizes.ExtraLarge
                    rbShapeIconExtraLarge.Checked = True
                Case GUI.PanelIconsSizes.Auto
                    rbShapeIconAuto.Checked = True
                Case GUI.PanelIconsSizes.Jumbo
                    rbShapeIconJumbo.Checked = True
            End Select

            tbUserInitials.Text = My.Settings.stickyNoteInitials
            cbDateFormat.Text = My.Settings.stickyNoteDateFormat
            cbDateFormat.SelectedValue = My.Settings.stickyNoteDateFormat
            stickyNoteFontColor = My.Settings.stickyNoteFontColor
            NumStickyWidth.Value = My.Settings.stickyNoteWidth
            ChkStickyCallout.Checked = My.Settings.stickyNoteAddCallout
            ' The numeric setting is turned to text and re-parsed with GetTextNumberAsSingle
            ' before being given to the control.
            numFontSize.Value = GetTextNumberAsSingle(CStr(My.Settings.stickyNoteFontSize))
            stickyNoteLineWidth = My.Settings.stickyNoteLineWidth
            stickyNoteLineColor = My.Settings.stickyNoteLineColor
            stickyNoteShapeType = My.Settings.stickyNoteShapeType
            ' Only three shape types map to combo labels. Any other stored type leaves the combo
            ' text as it was.
            Select Case stickyNoteShapeType
                Case NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRectangle
                    cbStickyNoteShapeType.Text = "Rectangle"
                Case NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRoundedRectangle
                    cbStickyNoteShapeType.Text = "Rounded Corners"
                Case NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeFoldedCorner
                    cbStickyNoteShapeType.Text = "Folded Corner"
            End Select

            ' The six background colours are kept in order 1 to 6 in a new array that replaces any
            ' previous one.
            stickyNoteBackColors = {My.Settings.stickyNoteBackgroundColor1,
             My.Settings.stickyNoteBackgroundColor2,
             My.Settings.stickyNoteBackgroundColor3,
             My.Settings.stickyNoteBackgroundColor4,
             My.Settings.stickyNoteBackgroundColor5,
             My.Settings.stickyNoteBackgroundColor6}

            cbStickyNoteBorderWidth.Text = CStr(stickyNoteLineWidth)

            chkScaleStickyNotes.Checked = My.Settings.StickyNoteScaleWidth
            stickyLeft = My.Settings.StickyNotePositionLeft
            ' The two radios are set as opposites from the single StickyNotePositionLeft flag.
            RbStickyLeft.Checked = stickyLeft
            RbStickyRight.Checked = Not stickyLeft

            ' These settings are integers compared with CInt(True), which is -1 in Visual Basic. A
            ' stored -1 checks the box, while 1 or any other value leaves it clear.
            If My.Settings.stickyNoteBold = CInt(True) Then
                chkStickyNoteBold.Checked = True
            Else
                chkStickyNoteBold.Checked = False
            End If
            If My.Settings.stickyNoteShadow = CInt(True) Then
                chkStickyNoteShadow.Checked = True
            Else
                chkStickyNoteShadow.Checked = False
            End If

            If Not My.Settings.checkCorpGalleryServer Then
                cbCheckCorpGalleryUpdates.Checked = False
            Else
                cbCheckCorpGalleryUpdates.Checked = True
            End If
            cbPPPGalleryNotify.Checked = My.Settings.galleryPPPAlert
            tbCorpGalleryLocation.Text = My.Settings.corpGalleryServerLocation
            ' Check periods are stored in hours and shown in days. For example, 168 hours shows 7
            ' and 36 hours shows 1.5.
            numCorpGalleryMinPeriod.Value = CDec(My.Settings.checkCorpGalleryServerHours / 24)
            cbCorpGalleryShowMsg.Checked = My.Settings.showCorpGalleryMsg
            ' Runs after the checkbox and location are filled so the enabled state of the related
            ' controls follows the loaded values.
            setCorpGalleryEnabled()
            numPPPGalleryMinCheckDays.Value = CDec(My.Settings.galleryPPPAlertMinCheckPeriod / 24)

            ' The forget-proxy option appears only when proxyr is set and proxyu is non-empty.
            If My.Settings.proxyr And My.Settings.proxyu.Length > 0 Then
                cbForgetProxyXXX.Visible = True
            Else
                cbForgetProxyXXX.Visible = False
            End If

            ' The stored method is lower-cased first, and an empty value is treated as automatic.
            ' An unrecognised value leaves all four radios as they were.
            Select Case My.Settings.emailMethod.ToLower
                Case "", "auto"
                    rbAutomatic.Checked = True
                Case "mapi"
                    rbMAPI.Checked = True
                Case "mailto"
                    rbMailtoBrowser.Checked = True
                Case "outlook"
                    rbOutlook.Checked = True
            End Select

            cbShortcutEnabled.Checked = My.Settings.enableShortcuts
            cbShowHowToUseAtStartup.Checked = My.Settings.shortcutFormShowAtStartup
            ' Each scheme radio is first checked from its flag, then disabled and unchecked when
            ' shortcuts are off. With shortcuts disabled, none of the three stays checked.
            RbMckShortcuts.Checked = McKinseyKeys
            RbMckShortcuts.Enabled = cbShortcutEnabled.Checked
            If Not RbMckShortcuts.Enabled Then RbMckShortcuts.Checked = False
            RbBainShortcuts.Checked = BainKeys
            RbBainShortcuts.Enabled = cbShortcutEnabled.Checked
            If Not RbBainShortcuts.Enabled Then RbBainShortcuts.Checked = False
            RbNoAdditionalShortcuts.Checked = Not (McKinseyKeys Or BainKeys)
            RbNoAdditionalShortcuts.Enabled = cbShortcutEnabled.Checked
            If Not RbNoAdditionalShortcuts.Enabled Then RbNoAdditionalShortcuts.Checked = False

            ' These admin-only controls are shown or hidden together according to IsAdminEmail.
            If Not IsAdminEmail("") Then
                btnAdminResetShortcuts.Visible = False
                btnResetSettings.Visible = False
                btnRemoveLicense.Visible = False
                btnChangeVersion.Visible = False
                ShowGalleryBell.Visible = False
                cbBlockInternet.Visible = False
            Else
                btnAdminResetShortcuts.Visible = True
                btnResetSettings.Visible = True
                btnRemoveLicense.Visible = True
                btnChangeVersion.Visible = True
                ShowGalleryBell.Visible = True
                cbBlockInternet.Visible = True
            End If
            ' The entry is appended only when absent, so reloading does not add a duplicate.
            If Not ListOfSettings.Items.Contains("Admin") Then
                ListOfSettings.Items.Insert(ListOfSettings.Items.Count, "Admin")
            End If

            ' Each stored colour value is wrapped in a new ColorDef for its picker.
            HarveyBallColorPicker.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.HarveyBallFillColour)
            ColorPickerRed.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.DefaultColorRed)
            ColorPickerAmber.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.DefaultColorAmber)
            ColorPickerGreen.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.DefaultColorGreen)

            HandDrawnColorRed.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.DefaultHanddrawnCircleRedColor)
            HandDrawnColorAmber.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.DefaultHanddrawnCircleAmberColor)
            HandDrawnColorGreen.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.DefaultHanddrawnCircleGreenColor)
            HandDrawnColorYellow.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.DefaultHanddrawnCircleYellowColor)

            ColorBoldText.ColorDef = New Colors.ColorExtensions.ColorDef(My.Settings.ColourBoldText)

            ' When the shortcut feature is off, the list entry is removed and later entries move
            ' up one place, which the offset of -1 records. When the feature is on, the entry is
            ' inserted at the Tabs.KeyboardShortcuts index if missing and the offset is 0. This
            ' step also hides the admin reset button even if the admin check above showed it.
            If Not Hotkeys.FeatureToggle Then
                ListOfSettings.Items.Remove("Keyboard Shortcuts")
                btnAdminResetShortcuts.Visible = False
                keyboardShortcutsItemOffset = -1
            Else
                If Not ListOfSettings.Items.Contains("Keyboard Shortcuts") Then _
                    ListOfSettings.Items.Insert(Tabs.KeyboardShortcuts, "Keyboard Shortcuts")
                keyboardShortcutsItemOffset = 0
            End If

            ' The extra-large shape icon option is offered only on Office 2013 or later.
            If IsVersion2013orLater Then
                rbShapeIconExtraLarge.Visible = True
            Else
                rbShapeIconExtraLarge.Visible = False
            End If

            CheckBoxB.Checked = My.Settings.bugCatchBB
            CheckBoxC.Checked = My.Settings.bugCatchCC
            CheckBoxF.Checked = My.Settings.bugCatchFF
            CheckBoxH.Checked = My.Settings.bugCatchHH

            cbBlockInternet.Checked = My.Settings.ConfigBlockConnectivity
            ' Shows the stored date of the next admin upgrade alert in its default string form.
            tbNextUpgradeCheck.Text = "Next upgrade alert: " & CStr(My.Settings.UpgradeNextAdminAlert)
            ResetTempStampsToLastSaved()

            LoadMargins()

            ' Maps 0 to the Windows setting, 1 to metric and 2 to US. Any other stored value
            ' leaves all three radios unchecked.
            RbMeasurementMetric.Checked = My.Settings.MeasurementSystem = 1
            RbMeasurementUS.Checked = My.Settings.MeasurementSystem = 2
            RbMeasurementWindows.Checked = My.Settings.MeasurementSystem = 0

            UpdateNotificationShortcut()
            UpdateNotificationTips()

        Catch ex As Exception
            ' Logs the full exception and skips every step after the one that failed. Layout is
            ' still resumed below.
            SaveLog("ERROR", LogType.LogError, ex.ToString(), False)
        Finally
            initialised = True
        End Try

        ' Resumes layout in the reverse order of suspension. The active group box is resumed only
        ' if it was present.
        ColorPickerGreen.ResumeLayout()
        ColorPickerAmber.ResumeLayout()
        ColorPickerRed.ResumeLayout()
        If Not ActiveGB Is Nothing Then ActiveGB.ResumeLayout()
        FlowLayoutPanel1.ResumeLayout()
    End Sub

End Class
