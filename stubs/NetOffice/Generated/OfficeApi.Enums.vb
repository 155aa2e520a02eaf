' Stand-in for NetOffice 1.7.3 (OfficeApi.Enums): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.OfficeApi.Enums

    Public Enum MsoAlignCmd
        msoAlignBottoms = 5
        msoAlignCenters = 1
        msoAlignLefts = 0
        msoAlignMiddles = 4
        msoAlignRights = 2
        msoAlignTops = 3
    End Enum

    ''' <summary>
    ''' Only msoLanguageIDUI is defined, whereas Office's enum has many more members; many enums
    ''' below likewise list only a few of Office's members.
    ''' </summary>
    Public Enum MsoAppLanguageID
        msoLanguageIDUI = 2
    End Enum

    Public Enum MsoArrowheadLength
        msoArrowheadLengthMedium = 2
        msoArrowheadLengthMixed = -2
        msoArrowheadLong = 3
        msoArrowheadShort = 1
    End Enum

    Public Enum MsoArrowheadStyle
        msoArrowheadDiamond = 5
        msoArrowheadNone = 1
        msoArrowheadOpen = 3
        msoArrowheadOval = 6
        msoArrowheadStealth = 4
        msoArrowheadTriangle = 2
    End Enum

    Public Enum MsoArrowheadWidth
        msoArrowheadNarrow = 1
        msoArrowheadWide = 3
        msoArrowheadWidthMedium = 2
        msoArrowheadWidthMixed = -2
    End Enum

    Public Enum MsoAutoShapeType
        msoShapeArc = 25
        msoShapeBlockArc = 20
        msoShapeChevron = 52
        msoShapeCloudCallout = 108
        msoShapeDownArrow = 36
        msoShapeFoldedCorner = 16
        msoShapeLeftArrow = 34
        msoShapeLeftRightArrow = 37
        msoShapeLineCallout1 = 109
        msoShapeLineCallout2 = 110
        msoShapeLineCallout3 = 111
        msoShapeLineCallout4 = 112
        msoShapeMixed = -2
        msoShapeNotchedRightArrow = 50
        msoShapeNotPrimitive = 138
        msoShapeOval = 9
        msoShapeOvalCallout = 107
        msoShapeParallelogram = 2
        msoShapePentagon = 51
        msoShapePie = 142
        msoShapeRectangle = 1
        msoShapeRectangularCallout = 105
        msoShapeRightArrow = 33
        msoShapeRightTriangle = 8
        msoShapeRound1Rectangle = 151
        msoShapeRound2DiagRectangle = 153
        msoShapeRound2SameRectangle = 152
        msoShapeRoundedRectangle = 5
        msoShapeRoundedRectangularCallout = 106
        msoShapeSnip1Rectangle = 155
        msoShapeSnip2DiagRectangle = 157
        msoShapeSnip2SameRectangle = 156
        msoShapeSnipRoundRectangle = 154
        msoShapeStripedRightArrow = 49
        msoShapeUpArrow = 35
        msoShapeUpDownArrow = 38
    End Enum

    Public Enum MsoAutoSize
        msoAutoSizeNone = 0
        msoAutoSizeShapeToFitText = 1
        msoAutoSizeTextToFitShape = 2
    End Enum

    Public Enum MsoBaselineAlignment
        msoBaselineAlignMixed = -2
        msoBaselineAlignBaseline = 1
        msoBaselineAlignTop = 2
        msoBaselineAlignCenter = 3
        msoBaselineAlignFarEast50 = 4
        msoBaselineAlignAuto = 5
    End Enum

    Public Enum MsoBevelType
        msoBevelTypeMixed = -2
        msoBevelNone = 1
        msoBevelRelaxedInset = 2
        msoBevelCircle = 3
        msoBevelSlope = 4
        msoBevelCross = 5
        msoBevelAngle = 6
        msoBevelSoftRound = 7
        msoBevelConvex = 8
        msoBevelCoolSlant = 9
        msoBevelDivot = 10
        msoBevelRiblet = 11
        msoBevelHardEdge = 12
        msoBevelArtDeco = 13
    End Enum

    Public Enum MsoBlackWhiteMode
        msoBlackWhiteDontShow = 10
        msoBlackWhiteGrayScale = 2
    End Enum

    Public Enum MsoBulletType
        msoBulletMixed = -2
        msoBulletNone = 0
        msoBulletNumbered = 2
        msoBulletPicture = 3
        msoBulletUnnumbered = 1
    End Enum

    Public Enum MsoCTPDockPosition
        msoCTPDockPositionBottom = 3
        msoCTPDockPositionFloating = 4
        msoCTPDockPositionLeft = 0
        msoCTPDockPositionRight = 2
        msoCTPDockPositionTop = 1
    End Enum

    Public Enum MsoCTPDockPositionRestrict
        msoCTPDockPositionRestrictNone = 0
    End Enum

    Public Enum MsoColorType
        msoColorTypeScheme = 2
    End Enum

    Public Enum MsoConnectorType
        msoConnectorElbow = 2
        msoConnectorStraight = 1
    End Enum

    Public Enum MsoControlType
        msoControlSplitDropdown = 6
    End Enum

    Public Enum MsoEditingType
        msoEditingAuto = 0
        msoEditingCorner = 1
        msoEditingSmooth = 2
        msoEditingSymmetric = 3
    End Enum

    Public Enum MsoExtrusionColorType
        msoExtrusionColorTypeMixed = -2
        msoExtrusionColorAutomatic = 1
        msoExtrusionColorCustom = 2
    End Enum

    Public Enum MsoFillType
        msoFillBackground = 5
        msoFillGradient = 3
        msoFillPatterned = 2
        msoFillPicture = 6
        msoFillSolid = 1
        msoFillTextured = 4
    End Enum

    Public Enum MsoFlipCmd
        msoFlipHorizontal = 0
        msoFlipVertical = 1
    End Enum

    Public Enum MsoFontLanguageIndex
        msoThemeComplexScript = 2
        msoThemeEastAsian = 3
        msoThemeLatin = 1
    End Enum

    Public Enum MsoGradientColorType
        msoGradientColorMixed = -2
        msoGradientMultiColor = 4
        msoGradientOneColor = 1
        msoGradientPresetColors = 3
        msoGradientTwoColors = 2
    End Enum

    Public Enum MsoGradientStyle
        msoGradientVertical = 2
    End Enum

    Public Enum MsoHorizontalAnchor
        msoAnchorCenter = 2
    End Enum

    Public Enum MsoLanguageID
        msoLanguageIDMixed = -2
        msoLanguageIDNone = 0
        msoLanguageIDNoProofing = 1024
        msoLanguageIDEnglishUK = 2057
        msoLanguageIDEnglishUS = 1033
        msoLanguageIDFrench = 1036
        msoLanguageIDGerman = 1031
    End Enum

    Public Enum MsoLightRigType
        msoLightRigMixed = -2
    End Enum

    Public Enum MsoLineDashStyle
        msoLineDash = 4
        msoLineDashDot = 5
        msoLineDashStyleMixed = -2
        msoLineLongDash = 7
        msoLineRoundDot = 3
        msoLineSolid = 1
        msoLineSquareDot = 2
    End Enum

    Public Enum MsoLineStyle
        msoLineSingle = 1
        msoLineStyleMixed = -2
    End Enum

    Public Enum MsoNumberedBulletStyle
        msoBulletStyleMixed = -2
        msoBulletAlphaLCPeriod = 0
        msoBulletAlphaUCPeriod = 1
        msoBulletArabicParenRight = 2
        msoBulletArabicPeriod = 3
    End Enum

    Public Enum MsoOrientation
        msoOrientationHorizontal = 1
        msoOrientationVertical = 2
    End Enum

    Public Enum MsoParagraphAlignment
        msoAlignCenter = 2
    End Enum

    Public Enum MsoPatternType
        msoPattern20Percent = 3
        msoPatternMixed = -2
    End Enum

    Public Enum MsoPresetGradientType
        msoPresetGradientMixed = -2
        msoGradientEarlySunset = 1
        msoGradientLateSunset = 2
        msoGradientNightfall = 3
        msoGradientDaybreak = 4
        msoGradientHorizon = 5
    End Enum

    Public Enum MsoPresetLightingDirection
        msoPresetLightingDirectionMixed = -2
    End Enum

    Public Enum MsoPresetLightingSoftness
        msoPresetLightingSoftnessMixed = -2
    End Enum

    Public Enum MsoPresetMaterial
        msoMaterialMixed = -2
    End Enum

    Public Enum MsoPresetTexture
        msoPresetTextureMixed = -2
        msoTexturePapyrus = 1
        msoTextureCanvas = 2
        msoTextureDenim = 3
    End Enum

    Public Enum MsoReflectionType
        msoReflectionTypeMixed = -2
        msoReflectionTypeNone = 0
    End Enum

    Public Enum MsoSegmentType
        msoSegmentLine = 0
        msoSegmentCurve = 1
    End Enum

    Public Enum MsoShadowStyle
        msoShadowStyleMixed = -2
        msoShadowStyleInnerShadow = 1
        msoShadowStyleOuterShadow = 2
    End Enum

    Public Enum MsoShadowType
        msoShadowMixed = -2
        msoShadow1 = 1
        msoShadow2 = 2
        msoShadow21 = 21
    End Enum

    Public Enum MsoShapeType
        msoAutoShape = 1
        msoChart = 3
        msoFreeform = 5
        msoGroup = 6
        msoLine = 9
        msoMedia = 16
        msoPicture = 13
        msoPlaceholder = 14
        msoTable = 19
        msoTextBox = 17
        msoTextEffect = 15
        msoGraphic = 28
    End Enum

    Public Enum MsoSoftEdgeType
        msoSoftEdgeTypeNone = 0
    End Enum

    Public Enum MsoSyncEventType
        msoSyncEventDownloadInitiated = 0
        msoSyncEventDownloadSucceeded = 1
        msoSyncEventDownloadFailed = 2
        msoSyncEventUploadInitiated = 3
        msoSyncEventUploadSucceeded = 4
        msoSyncEventUploadFailed = 5
        msoSyncEventDownloadNoChange = 6
        msoSyncEventOffline = 7
    End Enum

    Public Enum MsoTabStopType
        msoTabStopMixed = -2
        msoTabStopLeft = 1
        msoTabStopCenter = 2
        msoTabStopRight = 3
        msoTabStopDecimal = 4
    End Enum

    Public Enum MsoTextCaps
        msoCapsMixed = -2
        msoNoCaps = 0
        msoSmallCaps = 1
        msoAllCaps = 2
    End Enum

    Public Enum MsoTextDirection
        msoTextDirectionLeftToRight = 1
        msoTextDirectionRightToLeft = 2
    End Enum

    Public Enum MsoTextOrientation
        msoTextOrientationHorizontal = 1
    End Enum

    Public Enum MsoTextStrike
        msoStrikeMixed = -2
        msoNoStrike = 0
        msoSingleStrike = 1
        msoDoubleStrike = 2
    End Enum

    Public Enum MsoTextUnderlineType
        msoUnderlineMixed = -2
        msoNoUnderline = 0
        msoUnderlineWords = 1
        msoUnderlineSingleLine = 2
        msoUnderlineDoubleLine = 3
    End Enum

    Public Enum MsoTextureAlignment
        msoTextureAlignmentMixed = -2
        msoTextureTopLeft = 0
        msoTextureTop = 1
        msoTextureTopRight = 2
        msoTextureLeft = 3
        msoTextureCenter = 4
        msoTextureRight = 5
        msoTextureBottomLeft = 6
        msoTextureBottom = 7
        msoTextureBottomRight = 8
    End Enum

    Public Enum MsoThemeColorIndex
        msoNotThemeColor = 0
        msoThemeColorAccent1 = 5
        msoThemeColorAccent2 = 6
        msoThemeColorAccent3 = 7
        msoThemeColorAccent4 = 8
        msoThemeColorAccent5 = 9
        msoThemeColorAccent6 = 10
        msoThemeColorBackground1 = 14
        msoThemeColorBackground2 = 16
        msoThemeColorDark1 = 1
        msoThemeColorDark2 = 3
        msoThemeColorLight1 = 2
        msoThemeColorLight2 = 4
        msoThemeColorText1 = 13
        msoThemeColorText2 = 15
    End Enum

    Public Enum MsoThemeColorSchemeIndex
        msoThemeAccent1 = 5
        msoThemeAccent2 = 6
        msoThemeAccent3 = 7
        msoThemeAccent4 = 8
        msoThemeAccent5 = 9
        msoThemeAccent6 = 10
        msoThemeDark1 = 1
        msoThemeDark2 = 3
        msoThemeFollowedHyperlink = 12
        msoThemeHyperlink = 11
        msoThemeLight1 = 2
        msoThemeLight2 = 4
        ''' <summary>
        ''' These msoThemeColor names are not members of Office's MsoThemeColorSchemeIndex, which
        ''' has only the msoTheme names above; here they repeat the values 1 to 10.
        ''' </summary>
        msoThemeColorDark1 = 1
        msoThemeColorDark2 = 3
        msoThemeColorLight1 = 2
        msoThemeColorLight2 = 4
        msoThemeColorAccent1 = 5
        msoThemeColorAccent2 = 6
        msoThemeColorAccent3 = 7
        msoThemeColorAccent4 = 8
        msoThemeColorAccent5 = 9
        msoThemeColorAccent6 = 10
    End Enum

    Public Enum MsoTriState
        msoCTrue = 1
        msoFalse = 0
        msoTriStateMixed = -2
        msoTriStateToggle = -3
        msoTrue = -1
    End Enum

    Public Enum MsoVerticalAnchor
        msoAnchorBottom = 4
        msoAnchorMiddle = 3
        msoAnchorTop = 1
    End Enum

    Public Enum MsoZOrderCmd
        msoBringForward = 2
        msoBringToFront = 0
        msoSendBackward = 3
        msoSendBehindText = 5
        msoSendToBack = 1
    End Enum

    Public Enum RibbonControlSize
        RibbonControlSizeLarge = 1
        RibbonControlSizeRegular = 0
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
    End Enum

    Public Enum XlChartItem
        xlAxis = 21
        xlAxisTitle = 17
        xlChartArea = 2
        xlChartTitle = 4
        xlCorners = 6
        xlDataLabel = 0
        xlDataTable = 7
        xlDownBars = 20
        xlDropLines = 26
        xlErrorBars = 9
        xlFloor = 23
        xlHiLoLines = 25
        xlLeaderLines = 29
        xlLegend = 24
        xlLegendEntry = 12
        xlLegendKey = 13
        xlMajorGridlines = 15
        xlMinorGridlines = 16
        xlNothing = 28
        xlPlotArea = 19
        xlRadarAxisLabels = 27
        xlSeries = 3
        xlSeriesLines = 22
        xlShape = 14
        xlTrendline = 8
        xlUpBars = 18
        xlWalls = 5
        xlXErrorBars = 10
        xlYErrorBars = 11
    End Enum

    Public Enum XlChartType
        xl3DArea = -4098
        xl3DAreaStacked100 = 79
        xl3DBarClustered = 60
        xl3DBarStacked = 61
        xl3DBarStacked100 = 62
        xl3DColumn = -4100
        xl3DColumnClustered = 54
        xl3DColumnStacked = 55
        xl3DColumnStacked100 = 56
        xl3DLine = -4101
        xlArea = 1
        xlAreaStacked = 76
        xlBarClustered = 57
        xlBarOfPie = 71
        xlBarStacked = 58
        xlBarStacked100 = 59
        xlColumnClustered = 51
        xlColumnStacked = 52
        xlColumnStacked100 = 53
        xlLine = 4
        xlLineStacked100 = 64
    End Enum

    Public Enum XlConstants
        xlNone = -4142
    End Enum

    Public Enum XlTickLabelPosition
        xlTickLabelPositionNone = -4142
    End Enum

End Namespace
