' Holds the settings for one visual style as public, mutable fields: fonts, colors, alignments,
' widths, spacing, pointer shapes, and divider and cover choices. Callers read and write the
' fields directly. The constructor fixes only six colors, and every other field keeps its
' initializer until it is assigned. Three read-only properties derive values from the fields.
' ThumbnailCover copies StyleName and ImageCover on its first read only, so those two should be
' set before it is first read.
Imports System.Runtime.InteropServices
Imports QuaveVan.Features.Colors.ColorExtensions

Namespace Features
<ComVisible(False)>
Public Class Style

    Public GalleryShape As GalleryShape
    Public ShortDescription As String
    ''' <summary>
    ''' Each of these four defaults starts as msoTriStateMixed, which is neither msoTrue nor
    ''' msoFalse, so a third state exists alongside on and off.
    ''' </summary>
    Public DefaultSlideIndexChecked As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    Public DefaultSlideNumbersChecked As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    Public DefaultPresenterChecked As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    Public DefaultTimeslotChecked As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    ''' <summary>
    ''' ColorDef fields are created with New so none starts as Nothing. The constructor then
    ''' replaces six of them with the values passed in.
    ''' </summary>
    Public DefaultPrimaryFontColor As New ColorDef
    Public DefaultSecondaryFontColor As New ColorDef
    Public DefaultPrimaryFillColor As New ColorDef
    Public DefaultSecondaryFillColor As New ColorDef
    ''' <summary>
    ''' The two color roles default to PrimaryFont and SecondaryFont respectively.
    ''' </summary>
    Public PrimaryColorItem As DefaultItem = DefaultItem.PrimaryFont
    Public SecondaryColorItem As DefaultItem = DefaultItem.SecondaryFont
    Public PrimaryColor As New ColorDef
    Public SecondaryColor As New ColorDef
    Public ImageCover As Image
    Public StyleName As String
    ''' <summary>
    ''' One column is the default, and ColumnGap starts at 0. Flow direction is read through
    ''' VerticalFlow, which is the negation of HorizontalFlow.
    ''' </summary>
    Public Columns As Integer = 1
    Public ColumnGap As Single
    Public HorizontalFlow As Boolean
    Public VerticalLine As Boolean
    Public VerticalLineColor As New ColorDef
    Public TextFrameVerticalAnchor As NetOffice.OfficeApi.Enums.MsoVerticalAnchor = NetOffice.OfficeApi.Enums.MsoVerticalAnchor.msoAnchorTop
    Public FontBold As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoFalse
    Public FontSize As Single
    Public LeftMargin As Single = 0
    Public SlideNumberFirst As Boolean = False
    ''' <summary>
    ''' _ScaleFont starts at 1 and _conversionfactor starts at 0.
    ''' </summary>
    Public _ScaleFont As Single = 1
    Public _conversionfactor As Single = 0
    Public FontName As String
    Public FontUpperCase As NetOffice.OfficeApi.Enums.MsoTriState
    ''' <summary>
    ''' Both margin objects are created here, whereas AgendaBounds further down is declared without
    ''' New and stays Nothing until assigned.
    ''' </summary>
    Public BackgroundShape As New Margins.BL.MarginsNew
    Public BackgroundShapeMargins As New Margins.BL.MarginsNew
    Public BackgroundShapeIsPercent As Boolean
    Public BackgroundFillColor As New ColorDef
    Public TitleShape As New Rectangle
    Public TitleFontName As String
    Public TitleFontColor As New ColorDef
    ''' <summary>
    ''' Title text defaults to 36 points, horizontal orientation and centered alignment.
    ''' </summary>
    Public TitleFontSize As Single = 36
    Public TitleFontBold As NetOffice.OfficeApi.Enums.MsoTriState
    Public TitleTextOrientation As NetOffice.OfficeApi.Enums.MsoTextOrientation = NetOffice.OfficeApi.Enums.MsoTextOrientation.msoTextOrientationHorizontal
    Public TitleAlignment As NetOffice.PowerPointApi.Enums.PpParagraphAlignment = NetOffice.PowerPointApi.Enums.PpParagraphAlignment.ppAlignCenter
    Public NonSelectedFontBold As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    ''' <summary>
    ''' Selected-state sizes default to 1, but NonSelectedIndexFontSize and
    ''' NonSelectedSlideNumberFontSize are plain Single fields and start at 0.
    ''' </summary>
    Public NonSelectedFontSize As Single = 1
    Public NonSelectedFontName As String
    Public SelectedIndexFontBold As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    Public SelectedIndexFontSize As Single = 1
    Public SelectedIndexFontName As String
    Public NonSelectedIndexFontBold As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    Public NonSelectedIndexFontSize As Single
    Public NonSelectedIndexFontName As String
    Public SelectedSlideNumberFontBold As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    Public SelectedSlideNumberFontSize As Single = 1
    Public SelectedSlideNumberFontName As String
    Public SlideNumberAlignment As NetOffice.PowerPointApi.Enums.PpParagraphAlignment = NetOffice.PowerPointApi.Enums.PpParagraphAlignment.ppAlignRight
    Public IndexAlignment As NetOffice.PowerPointApi.Enums.PpParagraphAlignment = NetOffice.PowerPointApi.Enums.PpParagraphAlignment.ppAlignLeft
    Public NonSelectedSlideNumberFontBold As NetOffice.OfficeApi.Enums.MsoTriState = NetOffice.OfficeApi.Enums.MsoTriState.msoTriStateMixed
    Public NonSelectedSlideNumberFontSize As Single
    Public NonSelectedSlideNumberFontName As String
    ''' <summary>
    ''' SelectedPointer and NonSelectedPointer have no initializer, so both hold the enum's zero
    ''' value until set.
    ''' </summary>
    Public SelectedPointer As NetOffice.OfficeApi.Enums.MsoAutoShapeType
    Public SelectedPointerFillColor As New ColorDef
    Public SelectedPointerWidthPercent As Single = 1
    Public SelectedPointerRotation As Single = 0
    Public NonSelectedPointer As NetOffice.OfficeApi.Enums.MsoAutoShapeType
    Public NonSelectedPointerFillColor As New ColorDef
    Public DisplayRows As Integer
    Public FillColor As New ColorDef
    Public SeparatorLineColor As New ColorDef
    Public SeparatorLineWeight As Single = 1
    Public FontColor As New ColorDef
    Public SelectedIndexFillColor As New ColorDef
    Public SelectedIndexFontColor As New ColorDef
    Public NonSelectedFillColor As New ColorDef
    Public NonSelectedFontColor As New ColorDef
    Public NonSelectedIndexFillColor As New ColorDef
    Public NonSelectedIndexFontColor As New ColorDef
    Public SelectedSlideNumberFillColor As New ColorDef
    Public SelectedSlideNumberFontColor As New ColorDef
    Public NonSelectedSlideNumberFillColor As New ColorDef
    Public NonSelectedSlideNumberTextColor As New ColorDef
    Public IndexShapeType As NetOffice.OfficeApi.Enums.MsoAutoShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRectangle
    Public SlideNumberAutoShapeType As NetOffice.OfficeApi.Enums.MsoAutoShapeType = NetOffice.OfficeApi.Enums.MsoAutoShapeType.msoShapeRectangle
    Public GapToAgendaText As Single
    Public SlideIndexLeadingZeros As Boolean
    Public SlideNumberLeadingZeros As Boolean
    ''' <summary>
    ''' SpacingBetweenLinesMinimum starts at 1.5 and SpacingBetweenLines at 10, and a separator line
    ''' between items is off by default.
    ''' </summary>
    Public SpacingBetweenLinesMinimum As Single = 1.5
    Public SpacingBetweenLines As Single = 10
    Public LineBetweenItems As Boolean = False
    ''' <summary>
    ''' Both default to DividerType.None, so HasDivider is False until DividerStyle is set to
    ''' SingleItem.
    ''' </summary>
    Public DividerStyle As Features.DividerType = DividerType.None
    Public CoverStyle As Features.DividerType = DividerType.None
    Public TOCLayout As Boolean
    Public AgendaLayout As Boolean
    ''' <summary>
    ''' Default widths are 50 for the slide number, 150 for the time slot and 200 for the presenter,
    ''' with the index width at 0 and the line height at 38.
    ''' </summary>
    Public LineHeight As Single = 38
    Public AgendaIndexWidth As Single = 0
    Public SlideNumberWidth As Single = 50
    Public TimeSlotWidth As Single = 150
    Public PresenterWidth As Single = 200
    ''' <summary>
    ''' ReferenceShape is Nothing until a caller assigns it.
    ''' </summary>
    Public ReferenceShape As NetOffice.PowerPointApi.Shape
    Public AgendaBounds As Margins.BL.MarginsNew
    Public SlideBoundsVerticalAnchor As NetOffice.OfficeApi.Enums.MsoVerticalAnchor = NetOffice.OfficeApi.Enums.MsoVerticalAnchor.msoAnchorMiddle
    ''' <summary>
    ''' These are cache slots for the thumbnail properties. Only _thumbnailCover is filled by code
    ''' in this class.
    ''' </summary>
    Private _thumbnailCover As AgendaStyleThumbnail
    Private _thumbnailDividerRepeat As AgendaStyleThumbnail
    Private _thumbnailDividerSingle As AgendaStyleThumbnail

    ''' <summary>
    ''' Assigns the six passed colors over the instances created by the field initializers. All
    ''' other settings keep their declared defaults.
    ''' </summary>
    Public Sub New(fontColor As ColorDef, fillColor As ColorDef, nonSelectedfontColor As ColorDef, nonSelectedfillColor As ColorDef, primaryColor As ColorDef, secondaryColor As ColorDef)


        Me.FontColor = fontColor
        Me.FillColor = fillColor
        Me.NonSelectedFontColor = nonSelectedfontColor
        Me.NonSelectedFillColor = nonSelectedfillColor
        Me.PrimaryColor = primaryColor
        Me.SecondaryColor = secondaryColor


    End Sub

    Public ReadOnly Property VerticalFlow As Boolean
        Get
            Return Not HorizontalFlow
        End Get
    End Property

    ''' <summary>
    ''' Only the SingleItem divider type counts, so None and any other DividerType value give False.
    ''' </summary>
    Public ReadOnly Property HasDivider As Boolean
        Get
            Return DividerStyle = DividerType.SingleItem
        End Get
    End Property

    ''' <summary>
    ''' Builds the thumbnail on first access and returns the same object afterwards. For example, if
    ''' StyleName is changed after the first read, the cached thumbnail still carries the old name.
    ''' </summary>
    Public ReadOnly Property ThumbnailCover As AgendaStyleThumbnail
        Get

            ' The Nothing check is the only guard, and it has no locking, so two threads reading
            ' at once could each create a thumbnail.
            If _thumbnailCover Is Nothing Then
                _thumbnailCover = New AgendaStyleThumbnail
                _thumbnailCover.StyleName = Me.StyleName
                _thumbnailCover.ImageCover = Me.ImageCover
            End If

            Return _thumbnailCover
        End Get
    End Property

End Class

End Namespace
