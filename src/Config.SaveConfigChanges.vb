' Copies the state of the configuration dialog's controls and fields into My.Settings and pushes
' the changes into live add-in objects: footer, ribbon stamps and icons, toolbars, hotkeys,
' margins and notification culture. The work is split into separate Try blocks, each logging its
' own failure, so one failing section does not stop the others. Flags gathered on the way
' (allToolbarUpdated, stickyNotesUpdated, slideBuilderChanged, debugColorChanged,
' ShapeAlignmentChanged) decide whether colors are reloaded, ribbon controls invalidated, toolbars
' rebuilt and hotkey help refreshed. Option Compare Text makes every string comparison and Select
' Case here case-insensitive.
Option Compare Text

Imports System.Drawing.Text
Imports System.Net.Http
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.BL
Imports QuaveVan.ShapeTaskpane.BL
Imports stdole

Imports IO = System.IO

Partial Class Config
    Inherits Common.DefaultDialog

#Region " Public Methods "

	''' <summary>
	''' Returns True whenever it returns, even after logged errors, so callers cannot learn from the
	''' result whether anything failed. SaveMySettings(False) runs in the outer Finally, so whatever
	''' was assigned before an error is still persisted.
	''' </summary>
	Public Function SaveConfigChanges() As Boolean
		Try

			' Set by the shortcut block whenever alignment, slide alignment or the hotkey switch
			' changes; it then triggers Hotkeys.UpdateAllHelpText.
			Dim ShapeAlignmentChanged As Boolean = False
			' Receives the result of UpdatePalette, which runs outside any inner Try: an exception
			' there jumps to the outer Catch and skips every later block, though the Finally still
			' saves settings.
			Dim allToolbarUpdated As Boolean
			' Becomes True only when at least one of the six sticky note background colors differs
			' from its stored value; it is one of the triggers for rebuilding the toolbars.
			Dim stickyNotesUpdated As Boolean

			Try
				' Each block assigns in order, so when one line throws, the settings written above
				' it in the same block stay changed and the ones below keep their old values.
				My.Settings.defaultPPPTab = chkMakeDefaultTab.Checked
				My.Settings.contextSensitiveButtonEnabled = chkContextSensitiveButtons.Checked
				My.Settings.promptForUpdates = chkPromptNewVersions.Checked
				My.Settings.msgBoxIndentInterceptShowAgain = chkRemindBulletShortcuts.Checked
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges general " + ex.ToString, False)
			End Try

			Try
				' Set the settings
				My.Settings.firstTitleBold = chkFirstBold.Checked
				My.Settings.restTitleBold = chkRestBold.Checked

				' If parsing the first size throws, the rest size is not written, but both bold
				' flags above it have already been saved.
				My.Settings.firstTitleFontSize = CommonBL.GetTextNumberAsSingle(txtFirstFontSize.Text)
				My.Settings.restTitleFontSize = CommonBL.GetTextNumberAsSingle(txtRestFontSize.Text)
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Title " + ex.ToString, False)
			End Try

			Try
				' Ticks and Crosses
				My.Settings.TickFont = tickFont
				My.Settings.TickSize = numTickSize.Text
				My.Settings.TickColor = tickColor
				My.Settings.TickCharacter = tickSymbol
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Tick " + ex.ToString, False)
			End Try

			Try
				' Kept in its own Try so a failure while saving the tick settings does not prevent
				' the cross settings from being saved.
				My.Settings.CrossFont = crossFont
				My.Settings.CrossSize = numCrossSize.Text
				My.Settings.CrossColor = crossColor
				My.Settings.CrossCharacter = crossSymbol
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Cross " + ex.ToString, False)
			End Try

			Try
				My.Settings.changeFontNameWhenSettingBullets = ParagraphChangeFontName.Checked
				My.Settings.changeFontColorWhenSettingBullets = ParagraphChangeFontColor.Checked
				My.Settings.changeFontSizeWhenSettingBullets = ParagraphChangeFontSize.Checked
				My.Settings.changeFontBoldWhenSettingBullets = ParagraphChangeFontBold.Checked
				My.Settings.changeFontItalicWhenSettingBullets = ParagraphChangeFontItalics.Checked
				My.Settings.changeBulletLevelsWhenSettingIndents = chkApplyBulletsToIndents.Checked
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Bullet " + ex.ToString, False)
			End Try

			' Footer Settings
			Try
				' A blank font box falls back to Arial. Non-numeric size text falls back to 7;
				' numeric text is rounded to one decimal, so "8.36" is stored as 8.4.
				My.Settings.FooterFont = If(txtFooterFont.Text = "", "Arial", txtFooterFont.Text)
				My.Settings.FooterSize = If(IsNumeric(txtFooterSize.Text), Math.Round(CommonBL.GetTextNumberAsSingle(txtFooterSize.Text), 1), 7)
				My.Settings.FooterColor = footerColor
				' CInt rounds fractional input to the nearest integer with ties to even, so "2.5"
				' gives 2. Numeric text outside the Integer range throws, and the Catch logs it and then
				' skips the rest of the footer block.
				My.Settings.FooterOffsetX = If(IsNumeric(txtFooterOffsetX.Text), CInt(txtFooterOffsetX.Text), cFooterOffsetX)
				' Non-numeric offset text falls back to the class constants cFooterOffsetX and
				' cFooterOffsetY rather than zero.
				My.Settings.FooterOffsetY = If(IsNumeric(txtFooterOffsetY.Text), CInt(txtFooterOffsetY.Text), cFooterOffsetY)
				My.Settings.slideNumberAutoUpdate = chkSlideNumbersAutoUpdate.Checked
				' AutoUpdate and Position are set before the optional Update call below, so that
				' refresh already sees the new choices.
				FooterFileName.AutoUpdate = chkFilenameAutoUpdate.Checked
				' If neither position radio is checked, FooterFileName.Position keeps its current
				' value.
				If RbFooterPositionAuto.Checked Then FooterFileName.Position = FooterFileName.Location.Auto
				If RbFooterPositionManual.Checked Then FooterFileName.Position = FooterFileName.Location.Manual
				' The footer is refreshed only when runUpdateFooter is set. Any earlier failure in
				' this block skips the refresh and is logged.
				If runUpdateFooter Then FooterFileName.Update(True)
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Footer " + ex.ToString, False)
			End Try

			' Debug Settings
			Try
				My.Settings.CreateLogs = chkCreateLogs.Checked
				My.Settings.CheckNewVersions = chkNewVersions.Checked
				My.Settings.enableGallery = chkEnableSlideGallery.Checked
				My.Settings.logAll = chkDebug.Checked
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Logs " + ex.ToString, False)
			End Try

			Try
				' The dialog shows days but the setting stores hours: 7 days becomes 168.
				My.Settings.checkCorpGalleryServerHours = numCorpGalleryMinPeriod.Value * 24
				My.Settings.corpGalleryServerLocation = tbCorpGalleryLocation.Text
				My.Settings.showCorpGalleryMsg = cbCorpGalleryShowMsg.Checked
				My.Settings.checkCorpGalleryServer = cbCheckCorpGalleryUpdates.Checked
				My.Settings.galleryPPPAlertMinCheckPeriod = numPPPGalleryMinCheckDays.Value * 24
				My.Settings.galleryPPPAlert = cbPPPGalleryNotify.Checked
				' Turning alerts off clears both alert sub-flags here; the debug block further
				' down assigns both again from ShowGalleryBell, so when that block runs, its
				' values are the ones saved.
				If (My.Settings.galleryPPPAlert = False) Then
					My.Settings.galleryPPPAlertChanges = False
					My.Settings.galleryPPPAlertNew = False
				End If
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Library " + ex.ToString, False)
			End Try

			Try
				' save the colors for sticky notes, shapetools, NFZ
				SaveColorSettings()
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges NFZ " + ex.ToString, False)
			End Try

			'update the color values at the alignment toolstrip and colorpicker
			allToolbarUpdated = UpdatePalette()

			'Shapes
			Try
				Dim currentIconSize = My.Settings.ShapeToolsIconsSize
				' The radios are tested in order and the first checked one wins; when none of the
				' five is checked, the size falls back to Auto.
				If rbShapeIconSmall.Checked Then
					My.Settings.ShapeToolsIconsSize = GUI.PanelIconsSizes.Small
				ElseIf rbShapeIconMedium.Checked Then
					My.Settings.ShapeToolsIconsSize = GUI.PanelIconsSizes.Medium
				ElseIf rbShapeIconLarge.Checked Then
					My.Settings.ShapeToolsIconsSize = GUI.PanelIconsSizes.Large
				ElseIf rbShapeIconExtraLarge.Checked Then
					My.Settings.ShapeToolsIconsSize = GUI.PanelIconsSizes.ExtraLarge
				ElseIf rbShapeIconJumbo.Checked Then
					My.Settings.ShapeToolsIconsSize = GUI.PanelIconsSizes.Jumbo
				Else
					My.Settings.ShapeToolsIconsSize = GUI.PanelIconsSizes.Auto
				End If

			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Shapes " + ex.ToString, False)
			End Try

			stickyNotesUpdated = False
			Try
				My.Settings.stickyNoteInitials = tbUserInitials.Text
				My.Settings.stickyNoteDateFormat = cbDateFormat.Text

				' The comparison must run before the assignments below, because it checks the
				' dialog's colors against the values still stored; once they are copied over, no
				' change could be detected.
				If (My.Settings.stickyNoteBackgroundColor1 <> stickyNoteBackColors(0)) OrElse (My.Settings.stickyNoteBackgroundColor2 <> stickyNoteBackColors(1)) OrElse (My.Settings.stickyNoteBackgroundColor3 <> stickyNoteBackColors(2)) OrElse (My.Settings.stickyNoteBackgroundColor4 <> stickyNoteBackColors(3)) OrElse (My.Settings.stickyNoteBackgroundColor5 <> stickyNoteBackColors(4)) OrElse (My.Settings.stickyNoteBackgroundColor6 <> stickyNoteBackColors(5)) Then
					stickyNotesUpdated = True
				End If

				My.Settings.stickyNoteBackgroundColor1 = stickyNoteBackColors(0)
				My.Settings.stickyNoteBackgroundColor2 = stickyNoteBackColors(1)
				My.Settings.stickyNoteBackgroundColor3 = stickyNoteBackColors(2)
				My.Settings.stickyNoteBackgroundColor4 = stickyNoteBackColors(3)
				My.Settings.stickyNoteBackgroundColor5 = stickyNoteBackColors(4)
				My.Settings.stickyNoteBackgroundColor6 = stickyNoteBackColors(5)

				' Each color name is worked out from the color just saved, so the names always
				' match the stored colors.
				My.Settings.stickyNoteBackgroundColor1Name = ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor1, True)
				My.Settings.stickyNoteBackgroundColor2Name = ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor2, True)
				My.Settings.stickyNoteBackgroundColor3Name = ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor3, True)
				My.Settings.stickyNoteBackgroundColor4Name = ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor4, True)
				My.Settings.stickyNoteBackgroundColor5Name = ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor5, True)
				My.Settings.stickyNoteBackgroundColor6Name = ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor6, True)

				My.Settings.StickyNotePositionLeft = RbStickyLeft.Checked

				My.Settings.stickyNoteFontColor = stickyNoteFontColor
				My.Settings.stickyNoteFontSize = CSng(numFontSize.Value)
				' CInt rounds the control's decimal value to the nearest integer, with ties to
				' even.
				My.Settings.stickyNoteWidth = CInt(NumStickyWidth.Value)
				My.Settings.stickyNoteAddCallout = ChkStickyCallout.Checked
				If chkStickyNoteBold.Checked Then
					My.Settings.stickyNoteBold = True
				Else
					My.Settings.stickyNoteBold = False
				End If
				My.Settings.StickyNoteScaleWidth = chkScaleStickyNotes.Checked

				If chkStickyNoteShadow.Checked Then
					My.Settings.stickyNoteShadow = True
				Else
					My.Settings.stickyNoteShadow = False
				End If

				My.Settings.stickyNoteLineColor = stickyNoteLineColor
				My.Settings.stickyNoteLineWidth = cbStickyNoteBorderWidth.SelectedItem
				' Matching ignores case under Option Compare Text; any other text, including an
				' empty box, stores a plain rectangle.
				Select Case cbStickyNoteShapeType.Text
					Case "Rectangle"
						My.Settings.stickyNoteShapeType = MsoAutoShapeType.msoShapeRectangle
					Case "Folded Corner"
						My.Settings.stickyNoteShapeType = MsoAutoShapeType.msoShapeFoldedCorner
					Case "Rounded Corners"
						My.Settings.stickyNoteShapeType = MsoAutoShapeType.msoShapeRoundedRectangle
					Case Else
						My.Settings.stickyNoteShapeType = MsoAutoShapeType.msoShapeRectangle
				End Select
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Sticky " + ex.ToString, False)
			End Try

			Try
				' The same pattern repeats for each of the eight stamp keys: when the dialog's
				' working copy holds the key, a clone replaces or adds the entry in
				' RibbonIcon.Stamps. Keys missing from tmpStamps leave the existing stamp
				' untouched, and storing a clone keeps later edits to tmpStamps out of the saved
				' stamps.
				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp1) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp1) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp1) = CType(tmpStamps(RibbonIcon.Icon.Stamp1).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp1, CType(tmpStamps(RibbonIcon.Icon.Stamp1).Clone(), Stamp))
					End If
				End If

				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp2) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp2) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp2) = CType(tmpStamps(RibbonIcon.Icon.Stamp2).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp2, CType(tmpStamps(RibbonIcon.Icon.Stamp2).Clone(), Stamp))
					End If
				End If

				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp3) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp3) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp3) = CType(tmpStamps(RibbonIcon.Icon.Stamp3).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp3, CType(tmpStamps(RibbonIcon.Icon.Stamp3).Clone(), Stamp))
					End If
				End If

				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp4) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp4) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp4) = CType(tmpStamps(RibbonIcon.Icon.Stamp4).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp4, CType(tmpStamps(RibbonIcon.Icon.Stamp4).Clone(), Stamp))
					End If
				End If

				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp5) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp5) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp5) = CType(tmpStamps(RibbonIcon.Icon.Stamp5).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp5, CType(tmpStamps(RibbonIcon.Icon.Stamp5).Clone(), Stamp))
					End If
				End If

				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp6) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp6) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp6) = CType(tmpStamps(RibbonIcon.Icon.Stamp6).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp6, CType(tmpStamps(RibbonIcon.Icon.Stamp6).Clone(), Stamp))
					End If
				End If

				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp7) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp7) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp7) = CType(tmpStamps(RibbonIcon.Icon.Stamp7).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp7, CType(tmpStamps(RibbonIcon.Icon.Stamp7).Clone(), Stamp))
					End If
				End If

				If tmpStamps.ContainsKey(RibbonIcon.Icon.Stamp8) Then
					If RibbonIcon.Stamps.ContainsKey(RibbonIcon.Icon.Stamp8) Then
						RibbonIcon.Stamps(RibbonIcon.Icon.Stamp8) = CType(tmpStamps(RibbonIcon.Icon.Stamp8).Clone(), Stamp)
					Else
						RibbonIcon.Stamps.Add(RibbonIcon.Icon.Stamp8, CType(tmpStamps(RibbonIcon.Icon.Stamp8).Clone(), Stamp))
					End If
				End If

				' Icon images are regenerated from the updated stamps before the icon settings are
				' saved.
				RibbonIcon.GenerateIconImages()
				RibbonIcon.SaveIconSettings(Nothing)
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Stamps " + ex.ToString, False)
			End Try

			Try
				' Set when the Harvey ball fill color changes; it triggers ColorMapper.Reload and
				' the toolbar refresh below.
				Dim slideBuilderChanged As Boolean = False

				Try
					' Invalidate the config screen slide builder color if it has changed
					If Not HarveyBallColorPicker.ColorDef Is Nothing Then
						' The color is compared in its ToText form, and under Option Compare Text
						' a difference only in letter case counts as equal, so nothing is written
						' in that case.
						If My.Settings.HarveyBallFillColour <> HarveyBallColorPicker.ColorDef.ToText(False, False, True) Then
							My.Settings.HarveyBallFillColour = HarveyBallColorPicker.ColorDef.ToText(False, False, True)
							slideBuilderChanged = True
						End If
					End If
				Catch ex As Exception
					SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Config(HB) " + ex.ToString, False)
				End Try

				' Shared by the three sub-blocks that follow; any changed default, hand-drawn or
				' bold-text color sets it.
				Dim debugColorChanged As Boolean = False
				Try

					' A picker whose ColorDef is Nothing is skipped, so the stored color for that
					' slot stays as it was.
					If Not ColorPickerRed.ColorDef Is Nothing Then
						If My.Settings.DefaultColorRed <> ColorPickerRed.ColorDef.ARGBString Then
							My.Settings.DefaultColorRed = ColorPickerRed.ColorDef.ARGBString
							debugColorChanged = True
						End If
					End If
					If Not ColorPickerAmber.ColorDef Is Nothing Then
						If My.Settings.DefaultColorAmber <> ColorPickerAmber.ColorDef.ARGBString Then
							My.Settings.DefaultColorAmber = ColorPickerAmber.ColorDef.ARGBString
							debugColorChanged = True
						End If
					End If
					If Not ColorPickerGreen.ColorDef Is Nothing Then
						If My.Settings.DefaultColorGreen <> ColorPickerGreen.ColorDef.ARGBString Then
							My.Settings.DefaultColorGreen = ColorPickerGreen.ColorDef.ARGBString
							debugColorChanged = True
						End If
					End If
				Catch ex As Exception
					SaveLog("ERROR", LogType.LogError, "SaveConfigPickerChanges Debugs " + ex.ToString, False)
				End Try

				Try

					' Handdrawn circles
					If Not HandDrawnColorRed.ColorDef Is Nothing Then
						' The color name is recomputed only when the color itself changes, so an
						' unchanged color keeps its stored name.
						If My.Settings.DefaultHanddrawnCircleRedColor <> HandDrawnColorRed.ColorDef.ARGBString Then
							My.Settings.DefaultHanddrawnCircleRedColor = HandDrawnColorRed.ColorDef.ARGBString
							My.Settings.HandDrawnCircleColorName1 = ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleRedColor, True)
							debugColorChanged = True
						End If
					End If
					If Not HandDrawnColorAmber.ColorDef Is Nothing Then
						If My.Settings.DefaultHanddrawnCircleAmberColor <> HandDrawnColorAmber.ColorDef.ARGBString Then
							My.Settings.DefaultHanddrawnCircleAmberColor = HandDrawnColorAmber.ColorDef.ARGBString
							My.Settings.HandDrawnCircleColorName2 = ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleAmberColor, True)
							debugColorChanged = True
						End If
					End If
					If Not HandDrawnColorYellow.ColorDef Is Nothing Then
						If My.Settings.DefaultHanddrawnCircleYellowColor <> HandDrawnColorYellow.ColorDef.ARGBString Then
							My.Settings.DefaultHanddrawnCircleYellowColor = HandDrawnColorYellow.ColorDef.ARGBString
							My.Settings.HandDrawnCircleColorName3 = ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleYellowColor, True)
							debugColorChanged = True
						End If
					End If
					If Not HandDrawnColorGreen.ColorDef Is Nothing Then
						If My.Settings.DefaultHanddrawnCircleGreenColor <> HandDrawnColorGreen.ColorDef.ARGBString Then
							My.Settings.DefaultHanddrawnCircleGreenColor = HandDrawnColorGreen.ColorDef.ARGBString
							My.Settings.HandDrawnCircleColorName4 = ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleGreenColor, True)
							debugColorChanged = True
						End If
					End If

				Catch ex As Exception
					SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Debugs " + ex.ToString, False)
				End Try

				Try
					' ColourBoldTextLast is kept equal to the new bold-text color whenever that
					' color changes.
					If Not My.Settings.ColourBoldText = ColorBoldText.ColorDef.ToText(False, False, True) Then
						My.Settings.ColourBoldText = ColorBoldText.ColorDef.ToText(False, False, True)
						My.Settings.ColourBoldTextLast = My.Settings.ColourBoldText
						debugColorChanged = True
					End If
				Catch ex As Exception
					SaveLog("ERROR", LogType.LogError, "SaveColorConfigChanges Debugs " + ex.ToString, False)
				End Try

				' Runs once for all color changes and before the ribbon controls below are
				' invalidated.
				If debugColorChanged OrElse slideBuilderChanged Then ColorMapper.Reload()

				If debugColorChanged Then
					' Invalidates each listed ribbon control by its id. This happens only for
					' changes to the default, hand-drawn or bold-text colors, not for a Harvey
					' ball change alone.
					PTRibbon.InvalidateControlWrapper("ArrowReapply")
					PTRibbon.InvalidateControlWrapper("Arrow1")
					PTRibbon.InvalidateControlWrapper("Arrow2")
					PTRibbon.InvalidateControlWrapper("Arrow3")
					PTRibbon.InvalidateControlWrapper("Arrow4")
					PTRibbon.InvalidateControlWrapper("Arrow5")
					PTRibbon.InvalidateControlWrapper("Tick")
					PTRibbon.InvalidateControlWrapper("Cross")
					PTRibbon.InvalidateControlWrapper("Plus")
					PTRibbon.InvalidateControlWrapper("Minus")
					PTRibbon.InvalidateControlWrapper("CircleAmber")
					PTRibbon.InvalidateControlWrapper("CircleGreen")
					PTRibbon.InvalidateControlWrapper("CircleRed")
					PTRibbon.InvalidateControlWrapper("ColorBoldText")
					PTRibbon.InvalidateControlWrapper("ColorBoldTextDefault")

					PTRibbon.InvalidateControlWrapper("HandDrawnCircleRed")
					PTRibbon.InvalidateControlWrapper("HandDrawnCircleGreen")
					PTRibbon.InvalidateControlWrapper("HandDrawnCircleOrange")
					PTRibbon.InvalidateControlWrapper("HandDrawnCircleYellow")
				End If

				' Force the change to be processed on the open ribbon and toolstrip objects
				If debugColorChanged OrElse slideBuilderChanged OrElse allToolbarUpdated OrElse stickyNotesUpdated Then
					' Force updates to the toolbars
					AddinCore.coreShapeTools.UpdateSettingsAllToolbars(allToolbarUpdated, Nothing, False, False, False, debugColorChanged)
					' Runs after UpdateSettingsAllToolbars, under the same condition, so the
					' toolstrip layout is rebuilt once the toolbar settings are updated.
					AddinCore.coreShapeTools.SetupToolStripAspectLayout(False)
				End If
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges colorchange " + ex.ToString, False)
			End Try

			Try


				' Clears all four stored proxy settings and turns off the flag stored with them.
				If cbForgetProxyXXX.Checked = True Then
					My.Settings.proxyr = False
					My.Settings.proxyu = ""
					My.Settings.proxyp = ""
					My.Settings.proxyd = ""
				End If

				' When none of the four radios is checked, emailMethod keeps its stored value.
				If rbAutomatic.Checked Then
					My.Settings.emailMethod = "auto"
				ElseIf rbMAPI.Checked Then
					My.Settings.emailMethod = "mapi"
				ElseIf rbMailtoBrowser.Checked Then
					My.Settings.emailMethod = "mailto"
				ElseIf rbOutlook.Checked Then
					My.Settings.emailMethod = "outlook"
				End If
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Mail " + ex.ToString, False)
			End Try

			'Shortcut Keys
			Try
				' Set shortcut keys
				If IxraTraKeys <> RbMckShortcuts.Checked Then
					' The Hotkeys call runs only when the choice actually differs from the current
					' field, so saving without changes does not re-register shortcuts.
					IxraTraKeys = RbMckShortcuts.Checked
					Hotkeys.SetShortcuts(RbMckShortcuts.Checked)
				End If

				If CydafenKeys <> RbCydafenShortcuts.Checked Then
					CydafenKeys = RbCydafenShortcuts.Checked
					Hotkeys.SetCydafenShortcuts(RbCydafenShortcuts.Checked)
				End If

				' Select Case True takes the first case that is true. Each case also requires the
				' stored AlignToShape to differ, so picking the option already in force calls
				' nothing and sets no flag.
				Select Case True
					Case rbAlignFirstSelectedOverride.Checked AndAlso My.Settings.AlignToShape <> CoreShapeTools.AlignToShapeOptions.FirstSelected
						CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.FirstSelected)
						ShapeAlignmentChanged = True
					Case rbAlignLastSelectedOverride.Checked AndAlso My.Settings.AlignToShape <> CoreShapeTools.AlignToShapeOptions.LastSelected
						CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.LastSelected)
						ShapeAlignmentChanged = True
					Case rbAlignOutermostSelected.Checked AndAlso My.Settings.AlignToShape <> CoreShapeTools.AlignToShapeOptions.Outermost
						CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.Outermost)
						ShapeAlignmentChanged = True
					Case rbAlignNFZSelectedOverride.Checked AndAlso My.Settings.AlignToShape <> CoreShapeTools.AlignToShapeOptions.NoFlyZone
						CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.NoFlyZone)
						ShapeAlignmentChanged = True
					Case rbAlignSlideSelectedOverride.Checked AndAlso My.Settings.AlignToShape <> CoreShapeTools.AlignToShapeOptions.Slide
						CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.Slide)
						ShapeAlignmentChanged = True
					Case rbAlignTableCellBorderSelectedOverride.Checked AndAlso My.Settings.AlignToShape <> CoreShapeTools.AlignToShapeOptions.OverTableCellBorders
						CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.OverTableCellBorders)
						ShapeAlignmentChanged = True
					Case rbAlignTableCellMarginSelectedOverride.Checked AndAlso My.Settings.AlignToShape <> CoreShapeTools.AlignToShapeOptions.OverTableCellMargins
						CoreShapeTools.SetShapeAlignment(CoreShapeTools.AlignToShapeOptions.OverTableCellMargins)
						ShapeAlignmentChanged = True
				End Select

				' No-fly-zone slide alignment takes precedence over slide alignment; if neither
				' box is checked, or the chosen option is already set, nothing changes.
				If cbAlignNFZ.Checked AndAlso (CoreShapeTools.AlignToSlide <> CoreShapeTools.AlignToSlideOptions.NoFlyZone) Then
					CoreShapeTools.SetSlideAlignment(CoreShapeTools.AlignToSlideOptions.NoFlyZone)
					ShapeAlignmentChanged = True

				Else
					If cbAlignSlide.Checked AndAlso (CoreShapeTools.AlignToSlide <> CoreShapeTools.AlignToSlideOptions.Slide) Then
						CoreShapeTools.SetSlideAlignment(CoreShapeTools.AlignToSlideOptions.Slide)
						ShapeAlignmentChanged = True
					End If

				End If

				' Switching hotkeys on or off also sets ShapeAlignmentChanged so the help text is
				' refreshed below.
				If Hotkeys.Enabled <> cbShortcutEnabled.Checked Then
					Hotkeys.Enabled = cbShortcutEnabled.Checked
					ShapeAlignmentChanged = True
				End If
				My.Settings.ShowValviLorContextMenus = chkEnableContextMenus.Checked

				My.Settings.redoRepeatShortcutEnabled = chkRedoRepeatShortcut.Checked
				' The non-short-circuit And evaluates both sides; the shortcuts are hooked when
				' the redo-repeat shortcut is on while hotkeys are off.
				If My.Settings.redoRepeatShortcutEnabled And Not Hotkeys.Enabled Then
					Hotkeys.HookShortCuts()
				End If

				' Help text is rebuilt once, after every alignment and hotkey change above has
				' been applied.
				If ShapeAlignmentChanged Then Hotkeys.UpdateAllHelpText()

				If cbShowHowToUseAtStartup.Checked <> My.Settings.shortcutFormShowAtStartup Then
					' Reset the count so the form shows up next time we have turned it off
					If My.Settings.shortcutFormShowAtStartup = False Then My.Settings.shortcutOboardTotalTimesPresoOpened = 0

					' When the startup form is switched back on, the opened-presentation counter
					' is reset to 0 first, so the count starts again.
					My.Settings.shortcutFormShowAtStartup = cbShowHowToUseAtStartup.Checked
				End If

			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Shortcuts " + ex.ToString, False)
			End Try

			Try
				' Any exception from the guide update is discarded without being logged.
				Features.NoFlyZone.UpdateGuides()
			Catch
			End Try

			Try
				' Save the debug checkboxes
				My.Settings.bugCatchBB = CheckBoxB.Checked
				My.Settings.bugCatchCC = CheckBoxC.Checked
				My.Settings.bugCatchFF = CheckBoxF.Checked
				My.Settings.bugCatchHH = CheckBoxH.Checked
				My.Settings.ConfigBlockConnectivity = cbBlockInternet.Checked
				' Both alert flags take the same checkbox value, which replaces anything set by
				' the library block above.
				My.Settings.galleryPPPAlertChanges = ShowGalleryBell.Checked
				My.Settings.galleryPPPAlertNew = ShowGalleryBell.Checked
				AddinCore.coreGalleryTools.UpdateNotificationIcon()
			Catch ex As Exception
				SaveLog("ERROR", LogType.LogError, "SaveConfigChanges Debugs " + ex.ToString, False)
			End Try

			Try
				Try
					' MarginsNew is created through SetDefaultSettings when it is Nothing, so the
					' sixteen assignments below have an object to write into.
					If My.Settings.MarginsNew Is Nothing Then Margins.BL.MarginsLogic.SetDefaultSettings(False)
					My.Settings.MarginsNew.Normal.Top = NormalTop.ValueInCm
					My.Settings.MarginsNew.Normal.Bottom = NormalBottom.ValueInCm
					My.Settings.MarginsNew.Normal.Left = NormalLeft.ValueInCm
					My.Settings.MarginsNew.Normal.Right = NormalRight.ValueInCm

					My.Settings.MarginsNew.Wide.Top = WideTop.ValueInCm
					My.Settings.MarginsNew.Wide.Bottom = WideBottom.ValueInCm
					My.Settings.MarginsNew.Wide.Left = WideLeft.ValueInCm
					My.Settings.MarginsNew.Wide.Right = WideRight.ValueInCm

					My.Settings.MarginsNew.Narrow.Top = NarrowTop.ValueInCm
					My.Settings.MarginsNew.Narrow.Bottom = NarrowBottom.ValueInCm
					My.Settings.MarginsNew.Narrow.Left = NarrowLeft.ValueInCm
					My.Settings.MarginsNew.Narrow.Right = NarrowRight.ValueInCm

					My.Settings.MarginsNew.Custom.Top = CustomTop.ValueInCm
					My.Settings.MarginsNew.Custom.Bottom = CustomBottom.ValueInCm
					My.Settings.MarginsNew.Custom.Left = CustomLeft.ValueInCm
					My.Settings.MarginsNew.Custom.Right = CustomRight.ValueInCm

				Catch ex As Exception
					SaveLog("ERROR", LogType.LogError, "SaveConfigChanges margin " + ex.ToString, False)
				End Try
			Finally
				' MarginsReapply is invalidated even when the margin writes fail, because it sits
				' in the Finally.
				PTRibbon.InvalidateControlWrapper("MarginsReapply")

			End Try


			Try
				My.Settings.TipsShowShortcutKeyTips = ChkNotificationShortcutKey.Checked
				' Each NumericUpDown value is converted with CInt, which rounds to the nearest
				' integer with ties to even.
				My.Settings.TipsShowShortcutTipsAfter = CInt(NudNotificationShortcutRepeat.Value)
				My.Settings.TipsStopShortcutTipsAfter = CInt(NudNotificationStopShowingAfter.Value)

				My.Settings.TipsShowHintsTips = ChkNotificationHintsTips.Checked
				My.Settings.TipsMaxPerDay = CInt(NudNotificationMaxPerDay.Value)
				My.Settings.TipsMaxMinsShownSinceLast = CInt(NudNotificationMinMinsBetweenTips.Value)
				My.Settings.TipsTimeToAutoClose = CInt(NudNotificationAutoCloseSecs.Value)

				Dim tmpLanguage As String = ""
				' Any language name not listed, including an empty selection, maps to en-US; the
				' match ignores case.
				Select Case CbNotificationLanguage.Text
					Case "French"
						tmpLanguage = "fr-FR"
					Case "German"
						tmpLanguage = "de-DE"
					Case "Japanese"
						tmpLanguage = "ja-JP"
					Case "Spanish"
						tmpLanguage = "es-ES"
					Case Else
						tmpLanguage = "en-US"
				End Select
				My.Settings.LanguageNotifications = tmpLanguage
				' Setting the resource culture makes later lookups through My.Strings use the
				' chosen language; an invalid culture or any other error in this block is
				' discarded without logging.
				My.Strings.Culture = New Globalization.CultureInfo(tmpLanguage)

			Catch
			End Try

			' This step is outside any inner Try, so an exception here goes to the outer Catch.
			' When neither radio is checked, the value stored is 0.
			If RbMeasurementMetric.Checked Then
				My.Settings.MeasurementSystem = 1
			ElseIf RbMeasurementUS.Checked Then
				My.Settings.MeasurementSystem = 2
			Else
				My.Settings.MeasurementSystem = 0
			End If

		Catch ex As Exception
			' Catches only what escapes the inner blocks, such as a failure in UpdatePalette, and
			' logs it under a plain "ERROR" tag.
			SaveLog("ERROR", LogType.LogError, ex.ToString, False)
		Finally
			' Persists every setting assigned so far, whether or not an error was caught.
			SaveMySettings(False)
		End Try
		Return True
	End Function

#End Region

End Class
