' Loads, seeds and saves the proofing rule settings of the view model. The settings are held as
' string values in ConfigDictionary, keyed by the Id_ constants, and persisted as JSON in
' My.Settings.ProofingConfigSettings. LoadDefaultConfigValues builds hard-coded defaults, lets
' ImportSlideMasterDefaults replace them with values read from the active presentation when
' nothing is saved yet, merges any saved JSON over them, converts lengths if the measurement
' system changed, and then rebuilds Configurations. SaveSettings writes the Key and Value of each
' Configurations item back to JSON, and SaveRuleSelection adds the chosen rules and slide scope
' before persisting. Option Compare Text makes the = and <> string tests here case-insensitive,
' including Select Case on keys.
Option Compare Text
Imports System.ComponentModel
Imports NetOffice.OfficeApi
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports Microsoft.VisualBasic.FileIO
Imports Newtonsoft.Json
Imports QuaveVan.ProofingLib.Models
Imports System.Windows

Namespace ProofingLib.ViewModels
Partial Public Class vmProofing
    Inherits BaseModel
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Handles the extra button shown beside a config item, choosing the action from the item's
    ''' key. A parameter that is not a ConfigItem is ignored, and so is any key not listed in the
    ''' Select Case.
    ''' </summary>
    Public Sub ConfigCommand(parameter As Object)
        Dim itm = TryCast(parameter, ConfigItem)
        If itm IsNot Nothing Then
            Select Case itm.Key
                Case Id_ShapeOutsideBoundary
                    ' The boundary item and the three margin items pass the same flag arguments to
                    ' AddinCore.ButtonActions and differ only in the action name.
                    AddinCore.ButtonActions("ConfigureNFZ", Nothing, False, False, Guid.Empty, False)
                Case Id_ShapeMargins, Id_TableMargins, Id_TitleMargins
                    AddinCore.ButtonActions("OpenSettings", Nothing, False, False, Guid.Empty, False)
                Case Id_SlideTitleFont
                    ' The two font items open no dialog. They only explain the "(Heading)" and
                    ' "(Body)" suffixes, which ImportSlideMasterDefaults appends to theme font
                    ' names.
                    CommonBL.MyMsgBox("Choose the target font for all title shapes." & vbCrLf & vbCrLf & _
                                "Select the top font with ""(Heading)"" to inherit the Slide Master's title Theme Font. " & vbCrLf & vbCrLf & _
                                "(Heading) fonts automatically update throughout the presentation when the Theme Font in" & vbCrLf & _
                                "the Slide Master is changed, unlike fonts without the suffix, which remain static" & vbCrLf & _
                                "when the Theme Font changes.", 64, "", False, False)
                Case Id_DefaultFont
                    CommonBL.MyMsgBox("Choose the target font for all Body shapes, which are all shapes on a slides except the Title shape." & vbCrLf & vbCrLf & _
                                "Select the font from the top of the list with ""(Body)"" to inherit the Slide Master's body Theme Font. " & vbCrLf & vbCrLf & _
                                "(Body) fonts automatically update throughout the presentation when the Theme Font in" & vbCrLf & _
                                "the Slide Master is changed, unlike any other font without the suffix, which remain static" & vbCrLf & _
                                "when the Theme Font changes.", 64, "", False, False)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ConfigDictionary only when it does not exist yet, or when the caller asks for a
    ''' reset (factoryDefaults) or a reload (loadSettings). Otherwise the call changes nothing.
    ''' </summary>
    Protected Friend Sub LoadDefaultConfigValues(Optional factoryDefaults As Boolean = False, Optional loadSettings As Boolean = False)
        Try
            If ConfigDictionary Is Nothing OrElse factoryDefaults OrElse loadSettings Then
                Dim ismet = CommonBL.IsMetric
                ' On the very first run the current measurement system becomes the baseline, so
                ' the unit conversion further down does not fire against an uninitialised
                ' LastSessionMeasurementMetric.
                If Not CBool(My.Settings.LastSessionMeasurementMetricSet) Then
                    My.Settings.LastSessionMeasurementMetric = ismet
                    My.Settings.LastSessionMeasurementMetricSet = True
                End If

                ' Picks the points-to-unit divisor for the current system. The list indents below
                ' are written in points and stored in the user's unit.
                Dim metFactor As Single = If(CommonBL.IsMetric, CustomControls.Length.PointsToCm, CustomControls.Length.PointsToInch)

                Dim default_IdTitleMaxFont As Integer = 44
                Dim default_IdMinFont As Integer = 10
                Dim default_IdFooterMaxFont As Integer = 44
                Dim default_IdTitleMinFont As Integer = 18
                Dim default_IdFooterMinFont As Integer = 12
                Dim default_IdMinFooterFont As Integer = 7
                Dim default_IdMaxBullet As Integer = 150
                Dim default_IdMinBullet As Integer = 100
                Dim default_IdMaxShapeAlign As Integer = 10
                ' Corner default depends on the unit: 0.25 when metric and 0.1 otherwise, because
                ' the value is stored in the user's unit rather than in points.
                Dim default_IdShapeCorners As Single = If(ismet, 0.25, 0.1)
                Dim default_IdMinimageSize As Integer = 500
                Dim default_Id_DefaultFont As String = "Aptos"
                Dim default_Id_SlideTitleFont As String = "Aptos"
                Dim default_Id_DefaultLanguageOverride As String = ""
                Dim default_Id_LineWeight As Single = 0.5
                Dim default_Id_LineDash As String = "Solid"
                Dim default_Id_BorderWeight As Single = 0.5
                Dim default_Id_BorderDash As String = "Solid"
                Dim default_Id_TableBorderWeight As Single = 1
                Dim default_Id_TableBorderDash As String = "Solid"
                Dim default_Id_MinSlideTitleLines As Integer = 1
                Dim default_Id_MaxSlideTitleLines As Integer = 2
                Dim default_Id_FullStopBullet As Boolean = False

                ' Bullet indents step by 36 points per level, starting at 18. Each is divided by
                ' metFactor and rounded to two decimals.
                Dim default_Id_BulletListIndentL1 As Single = Math.Round(18.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL2 As Single = Math.Round(54.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL3 As Single = Math.Round(90.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL4 As Single = Math.Round(126.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL5 As Single = Math.Round(162.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL6 As Single = Math.Round(198.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL7 As Single = Math.Round(234.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL8 As Single = Math.Round(270.0F / metFactor, 2)
                Dim default_Id_BulletListIndentL9 As Single = Math.Round(306.0F / metFactor, 2)
                Dim default_Id_BulletGap As Single = Math.Round(18.0F / metFactor, 2)

                ' Numbered-list indents follow the same 36-point step, starting at 40.5 so there
                ' is room for the number text.
                Dim default_Id_NumberListIndentL1 As Single = Math.Round(40.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL2 As Single = Math.Round(76.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL3 As Single = Math.Round(112.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL4 As Single = Math.Round(148.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL5 As Single = Math.Round(184.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL6 As Single = Math.Round(220.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL7 As Single = Math.Round(256.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL8 As Single = Math.Round(292.5 / metFactor, 2)
                Dim default_Id_NumberListIndentL9 As Single = Math.Round(328.5 / metFactor, 2)
                Dim default_Id_NumberListGap As Single = Math.Round(40.5 / metFactor, 2)

                Dim default_Id_ShapeMargins As String = "Normal"
                Dim default_Id_TableMargins As String = "Narrow"
                Dim default_Id_TitleMargins As String = "Normal"

                Dim def_Id_ShapeOutsideBoundary As String = "Slide"
                Dim def_Id_ShapeOutsideBoundarySqueeze As Boolean = False
                Dim def_Id_NoBulletListIndent As Boolean = False
                Dim default_Id_ArrowType = "Triangle"
                Dim default_Id_ArrowSize = "Size 1"
                ' A new font size cache is created on every rebuild, so ImportSlideMasterDefaults
                ' reads the current slide masters rather than stale sizes.
                SlideSizeCache = New SlideDesignFontSizeCache
                ' Values of every type are stored as strings in this dictionary. Readers convert
                ' them back, as the Math.Round call in the unit conversion does.
                ConfigDictionary = New Dictionary(Of String, String) From {
                    {Id_MinFontSize, default_IdMinFont},
                    {Id_MaxFontSize, default_IdTitleMaxFont},
                    {Id_MinTitleFontSize, default_IdTitleMinFont},
                    {Id_MaxTitleFontSize, default_IdFooterMaxFont},
                    {Id_MinFooterFontSize, default_IdMinFooterFont},
                    {Id_MaxFooterFontSize, default_IdFooterMinFont},
                    {Id_MinBulletSize, default_IdMinBullet},
                    {Id_MaxBulletSize, default_IdMaxBullet},
                    {Id_MaxShapeAlign, default_IdMaxShapeAlign},
                    {Id_ShapeCorners, default_IdShapeCorners},
                    {Id_MinImageSize, default_IdMinimageSize},
                    {Id_DefaultFont, default_Id_DefaultFont},
                    {Id_SlideTitleFont, default_Id_SlideTitleFont},
                    {Id_SentenceSpacing, "One space"},
                    {Id_ColonSpacing, "No space"},
                    {Id_SlashSpacing, "No space"},
                    {Id_DefaultLanguageOverride, default_Id_DefaultLanguageOverride},
                    {Id_LineWeight, default_Id_LineWeight}, {Id_LineDash, default_Id_LineDash},
                    {Id_BorderWeight, default_Id_BorderWeight}, {Id_BorderDash, default_Id_BorderDash},
                    {Id_TableBorderWeight, default_Id_TableBorderWeight}, {Id_TableBorderDash, default_Id_TableBorderDash},
                    {Id_MinSlideTitleLines, default_Id_MinSlideTitleLines}, {Id_MaxSlideTitleLines, default_Id_MaxSlideTitleLines},
                    {Id_BulletListIndentL1, default_Id_BulletListIndentL1}, {Id_BulletListIndentL2, default_Id_BulletListIndentL2}, {Id_BulletListIndentL3, default_Id_BulletListIndentL3},
                    {Id_BulletListIndentL4, default_Id_BulletListIndentL4}, {Id_BulletListIndentL5, default_Id_BulletListIndentL5}, {Id_BulletListIndentL6, default_Id_BulletListIndentL6},
                    {Id_BulletListIndentL7, default_Id_BulletListIndentL7}, {Id_BulletListIndentL8, default_Id_BulletListIndentL8}, {Id_BulletListIndentL9, default_Id_BulletListIndentL9},
                    {Id_BulletGap, default_Id_BulletGap},
                    {Id_NumberListIndentL1, default_Id_NumberListIndentL1}, {Id_NumberListIndentL2, default_Id_NumberListIndentL2}, {Id_NumberListIndentL3, default_Id_NumberListIndentL3},
                    {Id_NumberListIndentL4, default_Id_NumberListIndentL4}, {Id_NumberListIndentL5, default_Id_NumberListIndentL5}, {Id_NumberListIndentL6, default_Id_NumberListIndentL6},
                    {Id_NumberListIndentL7, default_Id_NumberListIndentL7}, {Id_NumberListIndentL8, default_Id_NumberListIndentL8}, {Id_NumberListIndentL9, default_Id_NumberListIndentL9},
                    {Id_NumberListGap, default_Id_NumberListGap},
                    {Id_FullStopBullet, default_Id_FullStopBullet},
                    {Id_ShapeMargins, default_Id_ShapeMargins}, {Id_TableMargins, default_Id_TableMargins}, {Id_TitleMargins, default_Id_TitleMargins},
                    {Id_ShapeOutsideBoundary, def_Id_ShapeOutsideBoundary},
                    {Id_ShapeOutsideBoundarySqueeze, def_Id_ShapeOutsideBoundarySqueeze},
                    {Id_NoBulletListIndent, def_Id_NoBulletListIndent},
                    {Id_ArrowType, default_Id_ArrowType},
                    {Id_ArrowSize, default_Id_ArrowSize}
                    }
                ' Acts only when no settings are saved, because the call passes no override. A
                ' factory reset with existing saved settings therefore keeps the hard-coded
                ' defaults above instead of the slide master values.
                ImportSlideMasterDefaults()

                ' Saved JSON of "" or "{}" counts as no saved settings. In that case, or on a
                ' factory reset, the defaults are written out and the current unit is recorded so
                ' no conversion follows.
                If (New String() {"", "{}"}).Contains(My.Settings.ProofingConfigSettings) OrElse factoryDefaults Then
                    My.Settings.ProofingConfigSettings = AddinCore.SerializeToJson(ConfigDictionary, Formatting.None)
                    My.Settings.LastSessionMeasurementMetric = ismet
                Else
                    ' Merges the saved values over the defaults. Saved keys that no longer exist
                    ' are dropped, and keys added since the last save keep their defaults.
                    Dim savesettings = GetSavedSettings()
                    For Each setitem As KeyValuePair(Of String, String) In savesettings
                        If ConfigDictionary.ContainsKey(setitem.Key) Then
                            ConfigDictionary(setitem.Key) = savesettings.Item(setitem.Key)
                        End If
                    Next

                    ' If the measurement system changed since the last session, every length
                    ' setting is converted. For example, a 0.5 inch indent becomes 0.5 × 2.54 =
                    ' 1.27 cm, and switching back gives Math.Round(1.27 × 0.39370078, 2) = 0.5.
                    If ismet <> My.Settings.LastSessionMeasurementMetric Then
                        Dim metricKeys = New List(Of String) From {Id_ShapeCorners, Id_BulletListIndentL1, Id_BulletListIndentL2, Id_BulletListIndentL3, Id_BulletListIndentL4, Id_BulletListIndentL5, Id_BulletListIndentL6, Id_BulletListIndentL7, Id_BulletListIndentL8, Id_BulletListIndentL9, Id_BulletGap,
                        Id_NumberListIndentL1, Id_NumberListIndentL2, Id_NumberListIndentL3, Id_NumberListIndentL4, Id_NumberListIndentL5, Id_NumberListIndentL6, Id_NumberListIndentL7, Id_NumberListIndentL8, Id_NumberListIndentL9, Id_NumberListGap}

                        Dim metricFactor As Double = If(ismet, 2.54F, 0.39370078F)
                        For Each k In metricKeys
                            ' The stored string is converted implicitly to a number for the
                            ' multiplication, and the rounded result is stored back as a string.
                            ConfigDictionary(k) = Math.Round(ConfigDictionary(k) * metricFactor, 2)
                        Next
                        ' Records the new unit so the same values are not converted again on the
                        ' next load.
                        My.Settings.LastSessionMeasurementMetric = ismet
                    End If
                End If

                ' Runs only after every default, import, merge and conversion above has been
                ' applied to ConfigDictionary.
                Configurations = SetupConfig()
            End If
        Catch ex As Exception
            ' Errors are only logged. ConfigDictionary may already have been replaced while
            ' Configurations still reflects the previous state.
            CommonBL.SaveLog("ERROR", LogType.Ribbon, $"LoadDefaultConfigValues {ex.ToString}", False)
        End Try
    End Sub

    ''' <summary>
    ''' Seeds settings from the active presentation: font sizes, language, theme fonts, default line
    ''' and border styles, and list indents. It runs only when nothing is saved yet or when override
    ''' is True.
    ''' </summary>
    Public Sub ImportSlideMasterDefaults(Optional ByVal override As Boolean = False)
        Try
            If (New String() {"", "{}"}).Contains(My.Settings.ProofingConfigSettings) OrElse override Then
                Dim sizecache = New SlideDesignFontSizeCache.FontSizeInfo
                Dim titlecache = New SlideDesignFontSizeCache.FontSizeInfo
                Dim footercache = New SlideDesignFontSizeCache.FontSizeInfo
                ' Fills the three FontSizeInfo objects with the largest and smallest sizes found
                ' in the slide master designs for body, title and footer text.
                SlideSizeCache.CalculateAllSlideMasterDesignsFontSizes(titlecache, sizecache, footercache)
                ' A size of zero or less means none was found, so the hard-coded default stays in
                ' place for that key.
                If sizecache.Largest > 0 Then ConfigDictionary(Id_MaxFontSize) = sizecache.Largest
                If sizecache.Smallest > 0 Then ConfigDictionary(Id_MinFontSize) = sizecache.Smallest
                If footercache.Largest > 0 Then ConfigDictionary(Id_MaxFooterFontSize) = footercache.Largest
                If footercache.Smallest > 0 Then ConfigDictionary(Id_MinFooterFontSize) = footercache.Smallest
                If titlecache.Largest > 0 Then ConfigDictionary(Id_MaxTitleFontSize) = titlecache.Largest
                If titlecache.Smallest > 0 Then ConfigDictionary(Id_MinTitleFontSize) = titlecache.Smallest
                ' Uses the active presentation's default language when a presentation is open.
                ' Otherwise it starts from an empty string.
                ConfigDictionary(Id_DefaultLanguageOverride) = If(AddinCore.Appl.Presentations.Count > 0, CommonBL.LanguageAsString(AddinCore.Appl.ActivePresentation.DefaultLanguageID), "")

                If ConfigDictionary(Id_DefaultLanguageOverride) = "" Then
                    ' If that gave an empty string, the numeric language ID is read instead, from
                    ' the presentation or else from the Office user interface language.
                    Dim deflangid = If(AddinCore.Appl.Presentations.Count > 0, CInt(AddinCore.Appl.ActivePresentation.DefaultLanguageID), CInt(AddinCore.Appl.LanguageSettings.LanguageID(MsoAppLanguageID.msoLanguageIDUI)))
                    ConfigDictionary(Id_DefaultLanguageOverride) = CommonBL.LanguageAsString(deflangid)
                End If

                Dim ftheme = CommonBL.FontListTheme()

                ' Refreshes AllFontList when it is missing or lacks either theme font with its
                ' suffix, so the values set just below can be found in the font list.
                If AllFontList Is Nothing OrElse (ftheme IsNot Nothing AndAlso (Not AllFontList.Contains(ftheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name & CommonBL.bodyTextIdentifier) OrElse Not AllFontList.Contains(ftheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name & CommonBL.headingTextIdentifier))) Then
                    AllFontList = CommonBL.FontListAll(True)
                End If

                ' With a theme, the default fonts are the theme's minor (body) and major (heading)
                ' Latin fonts with their suffixes. Without a theme, they come from the placeholder
                ' fonts in the slide cache.
                ConfigDictionary(Id_DefaultFont) = If(ftheme IsNot Nothing, ftheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name & CommonBL.bodyTextIdentifier, SlideSizeCache.DefaultFont(PpPlaceholderType.ppPlaceholderBody, PpPlaceholderType.ppPlaceholderTitle))
                ConfigDictionary(Id_SlideTitleFont) = If(ftheme IsNot Nothing, ftheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name & CommonBL.headingTextIdentifier, SlideSizeCache.DefaultFont(PpPlaceholderType.ppPlaceholderTitle, PpPlaceholderType.ppPlaceholderCenterTitle))

                Dim shp As NetOffice.PowerPointApi.Shape = Nothing
                Dim slidecreated As Boolean = False
                ' Defaults for new shapes can only be read by adding one to a slide, so an empty
                ' presentation gets a temporary slide using its first custom layout.
                If AddinCore.Appl.ActivePresentation.Slides.Count = 0 Then
                    Dim blankSlideLayout As CustomLayout = AddinCore.Appl.ActivePresentation.SlideMaster.CustomLayouts(1)
                    AddinCore.Appl.ActivePresentation.Slides.AddSlide(1, blankSlideLayout)
                    slidecreated = True
                End If

                Try
                    If AddinCore.Appl.ActivePresentation.Slides.Count > 0 Then
                        ' A throwaway 1×1 line reveals the presentation's default line dash and
                        ' weight.
                        shp = AddinCore.Appl.ActivePresentation.Slides(1).Shapes.AddLine(0, 0, 1, 1)
                        ConfigDictionary(Id_LineDash) = LineDash.ToName(shp.Line.DashStyle)
                        ConfigDictionary(Id_LineWeight) = shp.Line.Weight
                    End If
                Catch exa As Exception
                    CommonBL.SaveLog("ERROR", LogType.Ribbon, $"ImportSlideMasterDefaultsA {exa.ToString}", False)
                Finally
                    shp?.Delete()
                    ' Clearing the reference keeps the next Finally block from deleting this line
                    ' a second time if AddShape fails.
                    shp = Nothing
                End Try

                Try
                    If AddinCore.Appl.ActivePresentation.Slides.Count > 0 Then
                        shp = AddinCore.Appl.ActivePresentation.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 0, 0, 1, 1)
                        ' A border with zero weight or an invisible line is recorded as dash style
                        ' 0 rather than the dash it reports.
                        ConfigDictionary(Id_BorderDash) = LineDash.ToName(If(shp.Line.Weight = 0 OrElse shp.Line.Visible = MsoTriState.msoFalse, 0, CInt(shp.Line.DashStyle)))
                        ConfigDictionary(Id_BorderWeight) = shp.Line.Weight
                    End If
                Catch exa As Exception
                    CommonBL.SaveLog("ERROR", LogType.Ribbon, $"ImportSlideMasterDefaultsB {exa.ToString}", False)
                Finally
                    shp?.Delete()
                End Try
                Try
                    ' The temporary slide is removed only if this method created it. Its own Try
                    ' keeps a failure here from skipping the indent import.
                    If slidecreated Then AddinCore.Appl.ActivePresentation.Slides(1).Delete()
                Catch exa As Exception
                    CommonBL.SaveLog("ERROR", LogType.Ribbon, $"ImportSlideMasterDefaultsC {exa.ToString}", False)
                End Try

                LoadSlideMasterIndents()
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, $"ImportSlideMasterDefaults {ex.ToString}", False)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the list indent settings with the slide master's default indents for bullet and
    ''' numbered lists, converted from points to the user's unit.
    ''' </summary>
    Private Sub LoadSlideMasterIndents()
        Try
            Dim metFactor As Single = If(CommonBL.IsMetric, CustomControls.Length.PointsToCm, CustomControls.Length.PointsToInch)
            ' Entries 1 through 9 are read as levels 1 to 9. The Count > 1 test below guards both
            ' blocks.
            Dim ldefPptListIndents = SlideDesignFontSizeCache.DefaultIndents(MsoBulletType.msoBulletNumbered, Nothing)
            Dim ldefPptBulletIndents = SlideDesignFontSizeCache.DefaultIndents(MsoBulletType.msoBulletUnnumbered, Nothing)
            If ldefPptListIndents.Count > 1 Then
                ConfigDictionary(Id_BulletListIndentL1) = Math.Round(ldefPptBulletIndents(1) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL2) = Math.Round(ldefPptBulletIndents(2) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL3) = Math.Round(ldefPptBulletIndents(3) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL4) = Math.Round(ldefPptBulletIndents(4) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL5) = Math.Round(ldefPptBulletIndents(5) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL6) = Math.Round(ldefPptBulletIndents(6) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL7) = Math.Round(ldefPptBulletIndents(7) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL8) = Math.Round(ldefPptBulletIndents(8) / metFactor, 2)
                ConfigDictionary(Id_BulletListIndentL9) = Math.Round(ldefPptBulletIndents(9) / metFactor, 2)
                ' The bullet gap takes the level 1 indent value.
                ConfigDictionary(Id_BulletGap) = Math.Round(ldefPptBulletIndents(1) / metFactor, 2)
            End If
            If ldefPptListIndents.Count > 1 Then
                ConfigDictionary(Id_NumberListIndentL1) = Math.Round(ldefPptListIndents(1) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL2) = Math.Round(ldefPptListIndents(2) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL3) = Math.Round(ldefPptListIndents(3) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL4) = Math.Round(ldefPptListIndents(4) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL5) = Math.Round(ldefPptListIndents(5) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL6) = Math.Round(ldefPptListIndents(6) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL7) = Math.Round(ldefPptListIndents(7) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL8) = Math.Round(ldefPptListIndents(8) / metFactor, 2)
                ConfigDictionary(Id_NumberListIndentL9) = Math.Round(ldefPptListIndents(9) / metFactor, 2)
                ' The numbered-list gap likewise takes the level 1 indent value.
                ConfigDictionary(Id_NumberListGap) = Math.Round(ldefPptListIndents(1) / metFactor, 2)
            End If
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.Ribbon, $"ImportSlideMasterIndents {ex.ToString}", False)
        End Try
    End Sub

    ''' <summary>
    ''' Serialises the current Key and Value of each Configurations item into indented JSON. Nothing
    ''' happens when Configurations has not been built.
    ''' </summary>
    Private Sub SaveSettings()
        Dim savedsettings = New Dictionary(Of String, Object)
        If Configurations IsNot Nothing Then
            For index = 0 To Configurations.Count - 1
                Dim item = Configurations(index)
                ' Dictionary.Add throws on a repeated key, so each item key in Configurations must
                ' be unique for the save to succeed.
                savedsettings.Add(item.Key, item.Value)
            Next

            Dim json As String = AddinCore.SerializeToJson(savedsettings, Formatting.Indented)
            ' Assigns only when the text differs (compared case-insensitively), so an unchanged
            ' configuration is not rewritten.
            If json <> My.Settings.ProofingConfigSettings Then My.Settings.ProofingConfigSettings = json
        End If
    End Sub

    ''' <summary>
    ''' Reads the saved JSON as key/value strings. Numeric and boolean JSON values therefore come
    ''' back as strings, matching how ConfigDictionary stores them.
    ''' </summary>
    Protected Friend Shared Function GetSavedSettings() As Dictionary(Of String, String)
        GetSavedSettings = JsonConvert.DeserializeObject(Of Dictionary(Of String, String))(My.Settings.ProofingConfigSettings)
    End Function

    ''' <summary>
    ''' Linear search over Configurations, matching keys case-insensitively under Option Compare
    ''' Text. Returns Nothing when no item matches.
    ''' </summary>
    Private Function FindConfigItemByKey(ByVal key As String) As ConfigItem
        For Each itm In Configurations
            If itm.Key = key Then Return itm
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Persists in a fixed order: config values, the selected rules as JSON, the all-slides option,
    ''' and finally CommonBL.SaveMySettings, which follows all three assignments.
    ''' </summary>
    Public Sub SaveRuleSelection()
        Try
            SaveSettings()
            My.Settings.ProofingConfigRulesToRun = ConfigRules.ToJson(Me.Rules)
            My.Settings.ProofingAllSlides = Me.AllSlidesOption
            CommonBL.SaveMySettings(False)
        Catch ex As Exception
        End Try
    End Sub

End Class
End Namespace
