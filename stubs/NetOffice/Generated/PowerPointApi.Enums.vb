' Stand-in for NetOffice 1.7.3 (PowerPointApi.Enums): the members the add-in calls, holding their state in memory.
' Generated from the add-in's use of NetOffice; hand-written behaviour is in the Partial classes beside this folder.
Namespace NetOffice.PowerPointApi.Enums

    ''' <summary>
    ''' These enumerations declare only the members the add-in refers to, while the PowerPoint and
    ''' Office type libraries define many more in most of them; any other value still passes through
    ''' as a plain number of the enum type.
    ''' </summary>
    Public Enum MsoAnimAdditive
        msoAnimAdditiveAddBase = 1
        msoAnimAdditiveAddSum = 2
    End Enum

    Public Enum MsoAnimCommandType
        msoAnimCommandTypeEvent = 0
        msoAnimCommandTypeCall = 1
        msoAnimCommandTypeVerb = 2
    End Enum

    Public Enum MsoAnimDirection
        msoAnimDirectionNone = 0
        msoAnimDirectionUp = 1
        msoAnimDirectionRight = 2
        msoAnimDirectionDown = 3
        msoAnimDirectionLeft = 4
    End Enum

    Public Enum MsoAnimEffect
        msoAnimEffectCustom = 0
        msoAnimEffectAppear = 1
        msoAnimEffectFly = 2
        msoAnimEffectBlinds = 3
        msoAnimEffectBox = 4
        msoAnimEffectFade = 10
    End Enum

    Public Enum MsoAnimEffectRestart
        msoAnimEffectRestartAlways = 1
        msoAnimEffectRestartWhenOff = 2
        msoAnimEffectRestartNever = 3
    End Enum

    Public Enum MsoAnimFilterEffectSubtype
        msoAnimFilterEffectSubtypeNone = 0
        msoAnimFilterEffectSubtypeInVertical = 1
        msoAnimFilterEffectSubtypeOutVertical = 2
    End Enum

    Public Enum MsoAnimFilterEffectType
        msoAnimFilterEffectTypeNone = 0
        msoAnimFilterEffectTypeBarn = 1
        msoAnimFilterEffectTypeBlinds = 2
        msoAnimFilterEffectTypeFade = 7
    End Enum

    Public Enum MsoAnimProperty
        msoAnimNone = 0
        msoAnimX = 1
        msoAnimY = 2
        msoAnimWidth = 3
        msoAnimHeight = 4
        msoAnimOpacity = 5
        msoAnimRotation = 6
        msoAnimColor = 7
        msoAnimVisibility = 8
    End Enum

    Public Enum MsoAnimTriggerType
        msoAnimTriggerOnPageClick = 1
        msoAnimTriggerAfterPrevious = 3
        msoAnimTriggerOnMediaBookmark = 5
    End Enum

    Public Enum MsoAnimType
        msoAnimTypeCommand = 6
        msoAnimTypeFilter = 7
        msoAnimTypeMixed = -2
        msoAnimTypeMotion = 1
        msoAnimTypeProperty = 5
        msoAnimTypeRotation = 4
        msoAnimTypeScale = 3
        msoAnimTypeSet = 8
    End Enum

    Public Enum MsoAnimateByLevel
        msoAnimateLevelMixed = -1
        msoAnimateLevelNone = 0
        msoAnimateTextByAllLevels = 1
        msoAnimateTextByFirstLevel = 2
    End Enum

    ''' <summary>
    ''' PowerPoint defines further action types besides this one, such as none and next slide; they
    ''' have no names here.
    ''' </summary>
    Public Enum PpActionType
        ppActionHyperlink = 7
    End Enum

    Public Enum PpAutoSize
        ppAutoSizeNone = 0
        ppAutoSizeShapeToFitText = 1
    End Enum

    Public Enum PpBaselineAlignment
        ppBaselineAlignMixed = -2
        ppBaselineAlignBaseline = 1
        ppBaselineAlignTop = 2
        ppBaselineAlignCenter = 3
        ppBaselineAlignFarEast50 = 4
    End Enum

    Public Enum PpBorderType
        ppBorderBottom = 3
        ppBorderDiagonalDown = 5
        ppBorderDiagonalUp = 6
        ppBorderLeft = 2
        ppBorderRight = 4
        ppBorderTop = 1
    End Enum

    Public Enum PpBulletType
        ppBulletNone = 0
        ppBulletPicture = 3
        ppBulletUnnumbered = 1
    End Enum

    Public Enum PpChangeCase
        ppCaseSentence = 1
    End Enum

    Public Enum PpColorSchemeIndex
        ppAccent1 = 6
        ppBackground = 1
        ppForeground = 2
    End Enum

    Public Enum PpDirection
        ppDirectionRightToLeft = 2
    End Enum

    Public Enum PpFixedFormatIntent
        ppFixedFormatIntentPrint = 2
        ppFixedFormatIntentScreen = 1
    End Enum

    Public Enum PpFixedFormatType
        ppFixedFormatTypePDF = 2
    End Enum

    Public Enum PpGuideOrientation
        ppGuideVertical = 2
        ppGuideHorizontal = 1
    End Enum

    Public Enum PpMouseActivation
        ppMouseClick = 1
        ppMouseOver = 2
    End Enum

    Public Enum PpNumberedBulletStyle
        ppBulletStyleMixed = -2
        ppBulletAlphaLCPeriod = 0
        ppBulletAlphaUCPeriod = 1
        ppBulletArabicParenRight = 2
        ppBulletArabicPeriod = 3
    End Enum

    Public Enum PpParagraphAlignment
        ppAlignCenter = 2
        ppAlignLeft = 1
        ppAlignRight = 3
    End Enum

    Public Enum PpPlaceholderType
        ppPlaceholderBitmap = 9
        ppPlaceholderBody = 2
        ppPlaceholderCenterTitle = 3
        ppPlaceholderChart = 8
        ppPlaceholderDate = 16
        ppPlaceholderFooter = 15
        ppPlaceholderHeader = 14
        ppPlaceholderMediaClip = 10
        ppPlaceholderMixed = -2
        ppPlaceholderObject = 7
        ppPlaceholderOrgChart = 11
        ppPlaceholderPicture = 18
        ppPlaceholderSlideNumber = 13
        ppPlaceholderSubtitle = 4
        ppPlaceholderTable = 12
        ppPlaceholderTitle = 1
        ppPlaceholderVerticalBody = 6
        ppPlaceholderVerticalObject = 17
        ppPlaceholderVerticalTitle = 5
    End Enum

    Public Enum PpPrintHandoutOrder
        ppPrintHandoutVerticalFirst = 1
    End Enum

    Public Enum PpPrintOutputType
        ppPrintOutputSlides = 1
    End Enum

    Public Enum PpPrintRangeType
        ppPrintCurrent = 3
        ppPrintSelection = 2
    End Enum

    Public Enum PpSelectionType
        ppSelectionNone = 0
        ppSelectionShapes = 2
        ppSelectionSlides = 1
        ppSelectionText = 3
    End Enum

    Public Enum PpShapeFormat
        ppShapeFormatPNG = 2
    End Enum

    Public Enum PpSlideLayout
        ppLayoutBlank = 12
        ppLayoutText = 2
        ppLayoutTitleOnly = 11
        ppLayoutTitle = 1
        ppLayoutTwoObjects = 29
        ppLayoutCustom = 32
    End Enum

    Public Enum PpSlideSizeType
        ppSlideSizeA4Paper = 3
    End Enum

    Public Enum PpTabStopType
        ppTabStopMixed = -2
        ppTabStopLeft = 1
        ppTabStopCenter = 2
        ppTabStopRight = 3
        ppTabStopDecimal = 4
    End Enum

    Public Enum PpTextStyleType
        ppBodyStyle = 3
        ppTitleStyle = 2
    End Enum

    Public Enum PpViewType
        ppViewHandoutMaster = 4
        ppViewMasterThumbnails = 12
        ppViewNormal = 9
        ppViewNotesMaster = 5
        ppViewNotesPage = 3
        ppViewOutline = 6
        ppViewPrintPreview = 10
        ppViewSlide = 1
        ppViewSlideMaster = 2
        ppViewSlideSorter = 7
        ppViewThumbnails = 11
        ppViewTitleMaster = 8
    End Enum

    Public Enum PpWindowState
        ppWindowNormal = 1
    End Enum

    Public Enum XlAxisGroup
        xlPrimary = 1
        xlSecondary = 2
    End Enum

    Public Enum XlAxisType
        xlCategory = 1
        xlSeriesAxis = 3
        xlValue = 2
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
    End Enum

    ''' <summary>
    ''' In the library XlConstants names a long list of constants, but this stub keeps a single one.
    ''' </summary>
    Public Enum XlConstants
        xlNone = -4142
    End Enum

    Public Enum XlDataLabelPosition
        xlLabelPositionInsideBase = 4
    End Enum

    Public Enum XlDataLabelsType
        xlDataLabelsShowValue = 2
    End Enum

    Public Enum XlLegendPosition
        xlLegendPositionBottom = -4107
        xlLegendPositionCorner = 2
        xlLegendPositionCustom = -4161
        xlLegendPositionLeft = -4131
        xlLegendPositionRight = -4152
        xlLegendPositionTop = -4160
    End Enum

    Public Enum XlRowCol
        xlColumns = 2
    End Enum

    Public Enum XlTickLabelPosition
        xlTickLabelPositionHigh = -4127
        xlTickLabelPositionLow = -4134
        xlTickLabelPositionNextToAxis = 4
        xlTickLabelPositionNone = -4142
    End Enum

    Public Enum XlTickMark
        xlTickMarkNone = -4142
    End Enum

End Namespace
