' Applies one-off migrations to the add-in's saved user settings when the add-in starts after an
' upgrade. Each step is guarded by IsUpgradePoint with a build string, and runs only when that
' call returns True or the local runOnce flag is set. Most steps rewrite or seed My.Settings
' values. Others call into the guides, palette, hotkey, margin and shape-tool code. A background
' task also disconnects an older add-in registration. Option Compare Text makes every string
' comparison here case-insensitive, including the checks against "" and the stored colour strings.
Option Compare Text

Imports System.Drawing

Partial Public Class AddinCore

#Region "onetime updates to settings"

    ''' <summary>
    ''' Runs the version-gated steps from top to bottom. The steps are independent, so a new
    ''' migration can be added as another guarded block. Steps from the background task onward sit
    ''' inside a Try. There, the first exception skips every later step, while an exception in an
    ''' earlier step goes to the caller.
    ''' </summary>
    Private Sub OneTimeUpdates()

        ' Setting this to True forces the guarded blocks to run whatever IsUpgradePoint returns.
        ' It is reset to False again before the later blocks, so it only reaches the blocks that
        ' come before that reset.
        Dim runOnce As Boolean = False

        CommonBL.SaveLog("DEBUG", LogType.Connect, "OnetimeUpdates Top", False)

        ' The swap only happens when the tick colour holds one of the two listed strings and the
        ' cross colour is 5060. Any other combination of stored values is left alone.
        If runOnce OrElse IsUpgradePoint("3.1.0.562") Then
            ' In 3.1.0.0 build 552 in the exe test package seemed to change the color to a longer string value and this has caused errors
            If (My.Settings.TickColor = "4571654" Or My.Settings.TickColor = "-65536") And My.Settings.CrossColor = 5060 Then
                'run when tick color = crosscolor = red
                My.Settings.TickColor = "-12205562" 'light green
                My.Settings.CrossColor = "-65536" 'red
            End If

        End If

        'temp fix standard in start up to turn of the stickynote default settings. Remove after a few versions
        If runOnce OrElse IsUpgradePoint("3.1.0.562") Then
            With My.Settings
                ' System.Drawing compares colours by how they were created as well as by value. So
                ' this matches only a colour stored as the named Yellow, not an ARGB colour with
                ' the same channels.
                If .stickyNoteBackgroundColor = Color.FromName("Yellow") Then
                    ' Alpha 255 keeps the note fully opaque. Red 255, green 255 and blue 137
                    ' replace the named colour.
                    .stickyNoteBackgroundColor = Color.FromArgb(255, 255, 255, 137)
                End If

                ' Each sticky-note default below is changed only if it still holds the old default
                ' value, so a value the user picked themselves is kept.
                If .stickyNoteBold = True Then
                    .stickyNoteBold = False
                End If

                If .stickyNoteLineWidth = 0.75 Then
                    .stickyNoteLineWidth = 0
                End If

                If .stickyNoteShadow = True Then
                    .stickyNoteShadow = 0 'false
                End If

                If .stickyNoteShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRectangle Then
                    .stickyNoteShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeFoldedCorner
                End If
            End With
        End If

        If runOnce OrElse IsUpgradePoint("3.1.0.1690") Then
            ' Copies the single background colour into the first numbered slot. The naming step
            ' further down then reads it from that slot.
            My.Settings.stickyNoteBackgroundColor1 = My.Settings.stickyNoteBackgroundColor
        End If

        If runOnce OrElse IsUpgradePoint("3.1.0.1900") Then
            My.Settings.contextSensitiveButtonEnabled = False
        End If

        runOnce = False
        CommonBL.SaveLog("DEBUG", LogType.Connect, "One Time Update - IsUpgradePoint(""3.1.0.5272"") = " & IsUpgradePoint("3.1.0.5272"), False)
        If runOnce = False AndAlso IsUpgradePoint("3.1.0.5272") = False Then
            If My.Settings.ShapeFormatUpgradePopupNeedsToDisplay Then
            End If
        End If

        runOnce = False
        If runOnce OrElse IsUpgradePoint("3.1.0.5272") Then
            ' The pane size below is stored in scaled units. For example, a scale of 1.5 gives 173
            ' * 1.5 = 259.5 and 85 * 1.5 = 127.5. CInt rounds half to even, which gives a 260 by
            ' 128 rectangle.
            My.Settings.PanelIconsSize = GUI.PanelIconsSizes.Auto
            ' GetScaledSize(1) returns the factor for one unit, and that factor is multiplied into
            ' both pane dimensions.
            Dim scale As Single = CommonBL.GetScaledSize(1)
            CommonBL.SaveLog("DEBUG", LogType.Connect, "One Time Update - Appl.Width = " & Appl.Width, False)
            CommonBL.SaveLog("DEBUG", LogType.Connect, "One Time Update - scale = " & scale, False)
            My.Settings.shapeToolsPaneSize = New Rectangle(0, 0, CInt(173 * scale), CInt(85 * scale))
        End If

        ' Turns the three tool panes back on. The 3.1.0.19680 step further down hides the gallery
        ' pane again for users crossing that later build.
        If runOnce OrElse IsUpgradePoint("3.1.0.6962") Then
            My.Settings.colorToolsPaneShow = True
            My.Settings.galleryToolsPaneShow = True
            My.Settings.shapeToolsPaneShow = True
        End If

        Try

            ' The lambda is started and not awaited, so the settings steps below run at the same
            ' time as it. An exception thrown inside it stays on the task and does not reach the
            ' Catch at the end of this method.
            Task.Run(Sub()

                         'remove the old COM tookit QuaveVan.Addin from the registry as some users may keep getting periodic messages
                         'to find this add-in on startup and we do not want them to ever see this after upgrade on next start up

                         If IsThisAddinConnected("QuaveVan.Connect", "{25743283-8219-4EA3-80E7-6256237BCC00}", True) Then
                             ' The second registration is disconnected only when the first one
                             ' also reports as connected. The True passed to each check is
                             ' forwarded to IsThisAddinConnected unchanged.
                             If IsThisAddinConnected("QuaveVan.Addin", "{25743283-8219-4EA3-80E7-6256237BCDA5}", True) Then
                                 DisconnectAddin("QuaveVan.Addin", "{25743283-8219-4EA3-80E7-6256237BCDA5}")
                             End If
                         End If

                     End Sub)

            If runOnce OrElse IsUpgradePoint("3.1.0.8419") Then
                ' Logs the group-layout value before any change, and the "Enabled on upgrade" line
                ' below marks when it was forced on.
                CommonBL.SaveLog(("Group Layout: " & My.Settings.ShapeFormatGroupLayout), LogType.Action, "", False)
                If My.Settings.ShapeFormatGroupLayout = False Then
                    'Fix for group layout.
                    'This option was added in version 3.1.0.0, prior to release, when testing, and was not working at that time.
                    'This has since been fixed, but when upgrading from a pre-release build the config is carried over, but
                    'the feature does not work as expected. This change aims to fix that, ideally without affecting existing
                    'release users, who are already familiar with this option, and if the user has manually disabled it.
                    My.Settings.ShapeFormatGroupLayout = True 'Force enabled, in case User had it disabled
                    ' Setting the icon size to Auto together with the group layout means both
                    ' settings change on the same upgrade.
                    My.Settings.ShapeToolsIconsSize = GUI.PanelIconsSizes.Auto 'Auto resize in case folks do not start/restart PPT
                    CommonBL.SaveLog("Group Layout: Enabled on upgrade", LogType.Action, "", False)
                End If
                ' Records the four no-fly-zone offsets. The 3.1.0.8893 and 3.1.0.19799 steps below
                ' derive other settings from these same values.
                CommonBL.SaveLog(String.Format("NFZ: {0} {1} {2} {3}", My.Settings.noFlyZoneTopOffset, My.Settings.noFlyZoneRightOffset, My.Settings.noFlyZoneBottomOffset, My.Settings.noFlyZoneLeftOffset), LogType.Action, "", False)
                LogStartup("One time upgrade complete")
            End If

            ' Besides the upgrade check, an empty name for the first colour also triggers this
            ' block. That means missing names are rebuilt on any start, not only on the upgrade.
            If runOnce OrElse IsUpgradePoint("3.1.0.8606") OrElse My.Settings.stickyNoteBackgroundColor1Name = "" Then
                ' Each sticky-note colour gets the name of its closest known colour, with True
                ' passed through to GetClosestColorName.
                My.Settings.stickyNoteBackgroundColor1Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor1, True)
                My.Settings.stickyNoteBackgroundColor2Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor2, True)
                My.Settings.stickyNoteBackgroundColor3Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor3, True)
                My.Settings.stickyNoteBackgroundColor4Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor4, True)
            End If

            If runOnce OrElse IsUpgradePoint("3.1.0.8801") Then
                CommonBL.WriteDebug("GetPalette 3.1.0.8801")
                ' Loads the palette named by My.Settings.Palette, adds theme colour indexes to it,
                ' and writes it back with Save(True). A failure here is caught by the surrounding
                ' Try.
                Dim palette As GUI.Palette = ColorTaskpane.BL.CoreColorTools.GetPalette(My.Settings.Palette)
                palette.UpgradePaletteWithThemeColorIndexes()
                palette.Save(True)
            End If

            If runOnce OrElse IsUpgradePoint("3.1.0.8893") Then
                With My.Settings
                    ' AutoNoFlyZone becomes True only when all four offsets exactly equal 125, 35,
                    ' 20 and 35. Any other combination, such as a top offset of 120, turns it off.
                    If .noFlyZoneTopOffset = 125 AndAlso
                        .noFlyZoneRightOffset = 35 AndAlso
                        .noFlyZoneBottomOffset = 20 AndAlso
                        .noFlyZoneLeftOffset = 35 Then

                        .AutoNoFlyZone = True
                    Else
                        .AutoNoFlyZone = False
                    End If
                End With

            End If

            CommonBL.WriteDebug("One time updates 3.1.0.9040")
            If runOnce OrElse IsUpgradePoint("3.1.0.9040") Then
                ' This step only records the version string in Hotkeys.OneOffUpgrade and changes
                ' no hotkey here. The later hotkey steps follow the same pattern.
                Hotkeys.OneOffUpgrade.Add("3.1.0.9040")
            End If

            If runOnce OrElse IsUpgradePoint("3.1.0.9091") Then
                ' Only an empty email method is filled in, so a method the user already chose is
                ' kept.
                If My.Settings.emailMethod = "" Then
                    My.Settings.emailMethod = "auto"
                End If
            End If

            CommonBL.WriteDebug("One time updates 3.1.0.9091")
            If runOnce OrElse IsUpgradePoint("3.1.0.9103") Then
            End If

            If runOnce OrElse IsUpgradePoint("3.1.0.9114") Then
            End If

            ' As with the sticky notes, an empty first name also triggers this block, which
            ' rebuilds all four circle colour names from their default colours.
            If runOnce OrElse IsUpgradePoint("3.1.0.9131") OrElse My.Settings.HandDrawnCircleColorName1 = "" Then
                My.Settings.HandDrawnCircleColorName1 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleRedColor, True)
                My.Settings.HandDrawnCircleColorName2 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleAmberColor, True)
                My.Settings.HandDrawnCircleColorName3 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleYellowColor, True)
                My.Settings.HandDrawnCircleColorName4 = BL.ColorFinder.GetClosestColorName(My.Settings.DefaultHanddrawnCircleGreenColor, True)
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.9131")
            If runOnce OrElse IsUpgradePoint("3.1.0.9252") Then

                ' Each preset is copied from the old Margins values only while its new counterpart
                ' reports IsEmpty, so values already present in MarginsNew are never overwritten.
                If My.Settings.MarginsNew.Narrow.IsEmpty Then
                    My.Settings.MarginsNew.Narrow.Top = My.Settings.Margins.Narrow.Top
                    My.Settings.MarginsNew.Narrow.Right = My.Settings.Margins.Narrow.Right
                    My.Settings.MarginsNew.Narrow.Bottom = My.Settings.Margins.Narrow.Bottom
                    My.Settings.MarginsNew.Narrow.Left = My.Settings.Margins.Narrow.Left
                End If


                If My.Settings.MarginsNew.Normal.IsEmpty Then
                    My.Settings.MarginsNew.Normal.Top = My.Settings.Margins.Normal.Top
                    My.Settings.MarginsNew.Normal.Right = My.Settings.Margins.Normal.Right
                    My.Settings.MarginsNew.Normal.Bottom = My.Settings.Margins.Normal.Bottom
                    My.Settings.MarginsNew.Normal.Left = My.Settings.Margins.Normal.Left
                End If


                If My.Settings.MarginsNew.Wide.IsEmpty Then
                    My.Settings.MarginsNew.Wide.Top = My.Settings.Margins.Wide.Top
                    My.Settings.MarginsNew.Wide.Right = My.Settings.Margins.Wide.Right
                    My.Settings.MarginsNew.Wide.Bottom = My.Settings.Margins.Wide.Bottom
                    My.Settings.MarginsNew.Wide.Left = My.Settings.Margins.Wide.Left
                End If

                ' The custom preset comes from the separate CustomMargins setting rather than from
                ' Margins.
                If My.Settings.MarginsNew.Custom.IsEmpty Then
                    My.Settings.MarginsNew.Custom.Top = My.Settings.CustomMargins.Top
                    My.Settings.MarginsNew.Custom.Right = My.Settings.CustomMargins.Right
                    My.Settings.MarginsNew.Custom.Bottom = My.Settings.CustomMargins.Bottom
                    My.Settings.MarginsNew.Custom.Left = My.Settings.CustomMargins.Left
                End If

                ' If all four presets still report IsEmpty after the copies,
                ' SetDefaultSettings(True) is used to seed them instead.
                If My.Settings.MarginsNew.Normal.IsEmpty AndAlso
                    My.Settings.MarginsNew.Narrow.IsEmpty AndAlso
                    My.Settings.MarginsNew.Wide.IsEmpty AndAlso
                    My.Settings.MarginsNew.Custom.IsEmpty Then

                    Margins.BL.MarginsLogic.SetDefaultSettings(True)

                End If
            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.9532") Then
                Hotkeys.OneOffUpgrade.Add("3.1.0.9532")
            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.9742") Then
                Hotkeys.OneOffUpgrade.Add("3.1.0.9742")

            End If

            ' Resets the agenda row option to off for users crossing this build.
            If runOnce OrElse IsUpgradePoint("3.1.0.9803") Then
                My.Settings.AgendaCollapseRows = False
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.9803")


            If runOnce OrElse IsUpgradePoint("3.1.0.11345") Then
                ' Both flags are set so the swap-shapes message is shown again after this upgrade.
                My.Settings.SwapShapesCenterShowMessage = True
                My.Settings.SwapShapesCenterMessageRemindLater = True
            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.11501") Then
                Hotkeys.OneOffUpgrade.Add("3.1.0.11501")
            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.12401") Then
                Hotkeys.OneOffUpgrade.Add("3.1.0.12401")
            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.12410") Then
                ' The old Boolean setting is mapped to the on/off enum: True selects OptionOn and
                ' anything else selects OptionOff. Align-to-slide is set to NoFlyZone for
                ' everyone.
                ShapeTaskpane.BL.CoreShapeTools.AlignToShape = If(CBool(My.Settings.AlignShapesOverrideToFirstSelected), ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.OptionOn, ShapeTaskpane.BL.CoreShapeTools.AlignToShapeOptions.OptionOff)
                ShapeTaskpane.BL.CoreShapeTools.AlignToSlide = ShapeTaskpane.BL.CoreShapeTools.AlignToSlideOptions.NoFlyZone
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.12410")
            If runOnce OrElse IsUpgradePoint("3.1.0.12622") Then

                ConvertOldColorPaletteToNew(True)
            End If

            If runOnce OrElse IsUpgradePoint("3.1.0.13026") Then
                ' When footer file names auto-update, the position becomes AutoUpdateBefore.
                ' Otherwise it becomes StaticBefore.
                My.Settings.FooterPosition = If(FooterFileName.AutoUpdate, FooterFileName.AutoUpdateBefore, FooterFileName.StaticBefore)
            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.13036") Then 'sticky note
                ' Names the two colour slots that the earlier sticky-note naming step does not
                ' cover.
                My.Settings.stickyNoteBackgroundColor5Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor5, True)
                My.Settings.stickyNoteBackgroundColor6Name = BL.ColorFinder.GetClosestColorName(My.Settings.stickyNoteBackgroundColor6, True)
            End If

            ' The flag raised here is read elsewhere to show the message at the next start.
            If runOnce OrElse IsUpgradePoint("3.1.0.13053") Then 'do an announcement of a new version on next start up
                My.Settings.stickyNoteUpgradeMsg = True
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.13053")
            If runOnce OrElse IsUpgradePoint("3.1.0.14083") Then
                My.Settings.doValvaRenShortcutKeysRemappingCheck = True
            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.17146") Then
                Hotkeys.OneOffUpgrade.Add("3.1.0.17146")
            End If


            ' Each guard is checked on its own, so this block still runs even though it is placed
            ' after a higher build number.
            If runOnce OrElse IsUpgradePoint("3.1.0.16995") Then

                ' Stores whatever CheckForRightToLeftLanguage returns as the detection setting.
                My.Settings.doRightToLeftLanguageDetection = SlideFlip.CheckForRightToLeftLanguage()

            End If
            CommonBL.WriteDebug("One time updates 3.1.0.16995")

            If runOnce OrElse IsUpgradePoint("3.1.0.17432") Then
                ' The single old bullet-font flag is fanned out to five per-attribute flags. A
                ' user who had it on gets all five on, and a user who had it off gets all five
                ' off.
                My.Settings.changeFontNameWhenSettingBullets = My.Settings.changeFontWhenSettingBullets
                My.Settings.changeFontColorWhenSettingBullets = My.Settings.changeFontWhenSettingBullets
                My.Settings.changeFontSizeWhenSettingBullets = My.Settings.changeFontWhenSettingBullets
                My.Settings.changeFontBoldWhenSettingBullets = My.Settings.changeFontWhenSettingBullets
                My.Settings.changeFontItalicWhenSettingBullets = My.Settings.changeFontWhenSettingBullets
            End If

            If runOnce OrElse IsUpgradePoint("3.1.0.17453") Then

                ' The old Boolean becomes the new mode: True keeps the gap by resizing the last
                ' object, False keeps it by moving the objects after it.
                If My.Settings.SetGapLastGapResize Then
                    My.Settings.SetGapLastGapMode = SetGapLastGapModes.ResizeLastObjectToMaintainGap
                Else
                    My.Settings.SetGapLastGapMode = SetGapLastGapModes.MoveAllObjectsAfterLastObjectToMaintainGap
                End If

            End If


            If runOnce OrElse IsUpgradePoint("3.1.0.17980") Then
                Hotkeys.OneOffUpgrade.Add("3.1.0.17980")
            End If

            Dim connectedVersion As Version
            ' An empty stored version is treated as 0.0.0.0. A malformed one makes the Version
            ' constructor throw, which jumps to the Catch and skips every later step.
            If My.Settings.versionUploadedOnInstall = "" Then
                connectedVersion = New Version("0.0.0.0")
            Else
                connectedVersion = New Version(My.Settings.versionUploadedOnInstall)
            End If
            Dim currentVersion As New Version(CommonBL.ProductVersion)


            If IsUpgradePoint("3.1.0.19680") OrElse runOnce Then
                My.Settings.ProofingToolsShow = False
                My.Settings.galleryToolsPaneShow = False
                My.Settings.GuidesShow = True

                ' Resetting the guide factory defaults goes with the visibility changes above and
                ' also rebuilds the toolkit shape settings that the final check below inspects.
                Toolbox.Guides.ResetFactoryDefaults()
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.19680")
            ' The no-fly-zone offsets are passed in left, top, right, bottom order with a trailing
            ' 0. The gutter becomes 10 by 10.
            If runOnce OrElse IsUpgradePoint("3.1.0.19799") Then
                'migrate the no fly zone to an individual guides custom margin
                My.Settings.GuidesCustomMargin = New ShapeExtensions.RectangleSingle(My.Settings.noFlyZoneLeftOffset, My.Settings.noFlyZoneTopOffset,
                                                                                        My.Settings.noFlyZoneRightOffset, My.Settings.noFlyZoneBottomOffset, 0)
                My.Settings.GuidesFixedGutterSize = New ShapeExtensions.RectanglePoint(10, 10)
            Else
                ' Outside the upgrade, a missing or blank margin or gutter is rebuilt the same way
                ' on any start, so a lost value is restored.
                If My.Settings.GuidesCustomMargin Is Nothing OrElse My.Settings.GuidesCustomMargin.ToString = "" Then
                    'migrate the no fly zone to an individual guides custom margin
                    My.Settings.GuidesCustomMargin = New ShapeExtensions.RectangleSingle(My.Settings.noFlyZoneLeftOffset, My.Settings.noFlyZoneTopOffset,
                                                                                            My.Settings.noFlyZoneRightOffset, My.Settings.noFlyZoneBottomOffset, 0)
                End If
                If My.Settings.GuidesFixedGutterSize Is Nothing OrElse My.Settings.GuidesFixedGutterSize.ToString = "" Then
                    My.Settings.GuidesFixedGutterSize = New ShapeExtensions.RectanglePoint(10, 10)
                End If
            End If
            ' On this upgrade the stored guide sets are always replaced by the embedded default
            ' JSON. On other starts they are only seeded when empty.
            If runOnce OrElse IsUpgradePoint("3.1.0.20050") Then
                'migrate from default on disk file to the embedded resources, so that they remain up to date
                My.Settings.GuidesSetsJson = My.Resources.GuidesDefaultConfig
            Else
                If My.Settings.GuidesSetsJson = "" Then
                    'have not created a json yet, set it to the embedded resource
                    My.Settings.GuidesSetsJson = My.Resources.GuidesDefaultConfig
                End If
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.20050")
            ' The listed identifiers are handed to MergeNewShapesIntoShapeElements as given.
            If IsUpgradePoint("3.1.0.20073") OrElse runOnce Then
                'merge the new shape icons into the shape settings
                Toolbox.Guides.MergeNewShapesIntoShapeElements(New List(Of String) From {"4163c0f9-e9c2-4cbb-924c-3cf0e5c54df9", "ae3257e4-e1b1-4eb7-b553-cb65f0f6eec6", "4854a5f0-3a71-40ff-9345-f2b81110dbc4"})
            End If

            If IsUpgradePoint("3.1.0.20864") OrElse runOnce Then
                'merge the new shape icons into the shape settings
                Toolbox.Guides.MergeNewShapesIntoShapeElements(New List(Of String) From {"3af800e7-1f4b-4273-a4c6-6a1fb248106d", "70af1b5d-6da6-49a6-aed5-8b64694310b0", "c379c8a4-5220-4610-a019-d29c9c0413f8", "3503ad72-98e5-4875-9814-7e4bb2696253", "2aad4418-4cc6-48c9-a90b-5f536a2613c1", "4f5884a6-ed54-4a32-8799-4620ec8a4f11"})

                Hotkeys.OneOffUpgrade.Add("3.1.0.20864")
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.20864")
            If IsUpgradePoint("3.1.0.20935") OrElse runOnce Then
                ' Stored indexes 10 to 20 move up by one, so 12 becomes 13, while 9 or 21 stay as
                ' they are.
                If My.Settings.SettingsSelectedIndex > 9 AndAlso My.Settings.SettingsSelectedIndex < 21 Then
                    My.Settings.SettingsSelectedIndex += 1
                End If
                'don't setup anything for the new button, it gets done after the 'new' shortcut key is added
            End If

            If IsUpgradePoint("3.1.0.21122") OrElse runOnce Then
                ' Only the exact value 5 is reset. Any other count the user set is kept.
                If My.Settings.TipsStopShortcutTipsAfter = 5 Then
                    'first time out after the first release version of the tips was reset back to off
                    'change the setting back to the default setting of 0 = off
                    My.Settings.TipsStopShortcutTipsAfter = 0
                End If
            End If
            CommonBL.WriteDebug("One time updates 3.1.0.21122")

            CommonBL.WriteDebug("One time updates 3.1.0.23004" & IsUpgradePoint("3.1.0.23004"))
            ' These debug lines show the stored shape JSON next to the embedded default before the
            ' repair check below.
            CommonBL.WriteDebug("My.Settings.ToolkitShapes before " & My.Settings.ToolkitShapes)
            CommonBL.WriteDebug("My.Settings.ToolkitShapes before " & My.Resources.DefaultShapesJson.ToString)

            'reset to defaults if there was an error or part of the process above failed
            If My.Settings.ToolkitShapes = "[]" OrElse My.Settings.ToolkitShapes = "" Then
                ' Runs on every start, not just upgrades, whenever the stored shape list is "[]"
                ' or empty.
                Toolbox.Guides.ResetFactoryDefaults()
            End If
            CommonBL.WriteDebug("My.Settings.ToolkitShapes after " & My.Settings.ToolkitShapes)

        Catch ex As Exception
            ' The full exception text is logged and nothing is rethrown, so the caller carries on
            ' with any remaining steps left unapplied.
            CommonBL.SaveLog("ERROR", LogType.Action, "OnetimeUpdates ERROR:" & ex.ToString(), False)


        End Try


    End Sub
#End Region
End Class
