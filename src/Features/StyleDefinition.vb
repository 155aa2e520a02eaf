' Builds and caches the catalogue of agenda styles, keyed by name, and resolves a chosen style
' into concrete sizes, colours and bounds for the current presentation. ResetStyles fills the
' shared dictionary first from gallery templates for covers and dividers, and only when none load
' does it fall back to the built-in styles. Each built-in style captures the shared accent colour
' properties at the moment it is built, so SetupStyleDefaults sets those accents first and then
' rebuilds the catalogue before it reads the style back. It then measures the target custom layout
' through the placeholder-search and margin helpers to fix the agenda bounds and font size. Option
' Compare Text makes every string = comparison here ignore case, including the style, design and
' layout name matches.
Option Compare Text

Imports QuaveVan.Features.Colors
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports PowerPoint = NetOffice.PowerPointApi

Namespace Features

    <Runtime.InteropServices.ComVisible(False)> Public Class StyleDefinition

        Private Shared ReadOnly Black As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorDark1)
        Private Shared ReadOnly Black2 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorDark2)
        Private Shared ReadOnly White As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorLight1)
        Private Shared ReadOnly Grey As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorLight2)
        Private Shared ReadOnly CelticGrey As New ColorExtensions.ColorDef(Drawing.Color.FromArgb(178, 178, 178))
        ''' <summary>
        ''' The first of these three entries is built from an OLE colour value with an extra flag,
        ''' while the other two are built from the same RGB triple directly.
        ''' </summary>
        Private Shared ReadOnly BostonUniRedWorksForSlideOutput As New ColorExtensions.ColorDef(Drawing.ColorTranslator.ToOle(System.Drawing.Color.FromArgb(192, 0, 0)), True)
        Private Shared ReadOnly BostonUniRedWorksForScreen As New ColorExtensions.ColorDef(Drawing.Color.FromArgb(192, 0, 0))
        Private Shared ReadOnly BostonUniRed As New ColorExtensions.ColorDef(Drawing.Color.FromArgb(192, 0, 0))
        Private Shared ReadOnly red2 As Long = Drawing.ColorTranslator.ToOle(Drawing.Color.Red)
        Private Shared Accent1 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorAccent1)
        ''' <summary>
        ''' The same accent slot as Accent1, built with an extra argument of 2; built-in styles use
        ''' it as their default secondary font or fill colour.
        ''' </summary>
        Private Shared Accent1Light As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorAccent1, 2)
        Private Shared Accent2 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorAccent2)
        Private Shared Accent3 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorAccent3)
        Private Shared Accent4 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorAccent4)
        Private Shared Accent5 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorAccent5)
        Private Shared Accent6 As New ColorExtensions.ColorDef(MsoThemeColorSchemeIndex.msoThemeColorAccent6)
        Private Shared _accent As MsoThemeColorSchemeIndex = MsoThemeColorSchemeIndex.msoThemeColorAccent1

        ''' <summary>
        ''' Base point size for a slide 540 points high; SetupStyleDefaults scales it by SlideHeight
        ''' / 540, so a 1080-point-high slide gets 40.
        ''' </summary>
        Private Shared defaultFontSize As Single = 20

        ''' <summary>
        ''' These four accents are shared state: built-in styles and gallery styles pass their
        ''' current values to the Style constructor, so they must be set before ResetStyles runs for
        ''' a style to pick up new colours.
        ''' </summary>
        Public Shared Property PrimaryFontColorAccent As New ColorExtensions.ColorDef
        Public Shared Property HighlightFontColorAccent As New ColorExtensions.ColorDef
        Public Shared Property PrimaryFillColorAccent As New ColorExtensions.ColorDef
        Public Shared Property HighlightFillColorAccent As New ColorExtensions.ColorDef
        Public Shared Property Transparent As New ColorExtensions.ColorDef(Drawing.Color.Transparent)

        ''' <summary>
        ''' Backing store for Styles; it is cleared and refilled only by ResetStyles.
        ''' </summary>
        Private Shared Property _styles As New Dictionary(Of String, Style)
        Public Shared ReadOnly Property Styles As Dictionary(Of String, Style)
            Get
                ' Loads lazily: the first read, or any read after a reset left the dictionary
                ' empty, triggers a full ResetStyles.
                If _styles.Count = 0 Then
                    ResetStyles()
                End If
                Return _styles
            End Get
        End Property

        ''' <summary>
        ''' These two are written only at the end of the built-in branch of ResetStyles; they record
        ''' the font accents that the built-in styles were last built with.
        ''' </summary>
        Private Shared previousPrimaryAccent As ColorExtensions.ColorDef
        Private Shared previousSecondaryAccent As ColorExtensions.ColorDef
        ''' <summary>
        ''' Turns each shape in a gallery file into a style keyed by its plain description. It
        ''' reuses the active window's task-pane gallery control, so nothing is added when no such
        ''' control exists. Every new entry is built from the current font accents with transparent
        ''' fills.
        ''' </summary>
        Private Shared Sub LoadTemplates(path As String, cover As Boolean)
            Dim retRes As GalleryShape() = Nothing
            ' Any failure while loading the gallery is swallowed, so the dictionary keeps whatever
            ' entries were added before the error and the caller sees no exception.
            Try
                Dim m_group As GalleryControl = AddinCore.coreGalleryTools.GetActiveWindowTaskPaneControl
                If m_group IsNot Nothing Then
                    m_group.FastLoadGallery(path, 0, retRes)
                    If retRes IsNot Nothing Then
                        For Each galShape As GalleryShape In retRes
                            ' The first shape with a given description wins. Because the cover
                            ' file is loaded before the divider file, a cover template shadows a
                            ' divider template of the same name.
                            If Not _styles.ContainsKey(galShape.DescriptionPlain) Then
                                ' Gallery styles always use single-item dividers. Their cover mode
                                ' depends on which file they came from: SingleItem for the cover
                                ' file, RepeatAgenda for the divider file.
                                _styles.Add(galShape.DescriptionPlain, New Style(StyleDefinition.PrimaryFontColorAccent, StyleDefinition.Transparent, HighlightFontColorAccent, Transparent, PrimaryFontColorAccent, HighlightFontColorAccent) With {.GalleryShape = galShape, .StyleName = galShape.DescriptionPlain, .DividerStyle = DividerType.SingleItem, .CoverStyle = If(cover, DividerType.SingleItem, DividerType.RepeatAgenda), .ImageCover = GalleryControl.ConvertBase64ToImage(galShape.Base64Image)})
                            End If
                        Next
                    End If
                End If
            Catch ex As Exception
            End Try
        End Sub
        ''' <summary>
        ''' Rebuilds the catalogue from scratch: gallery templates first, then the built-in set only
        ''' if no template loaded. The built-in styles read the shared accent properties as they are
        ''' constructed, so callers set those accents before calling this method.
        ''' </summary>
        Protected Friend Shared Sub ResetStyles(Optional path As String = "")

            _styles.Clear()

            ' The path argument is filled in here, but both loads below read their paths from
            ' CommonBL instead.
            If path = "" Then
                path = "C:\Users\Public\Documents\QuaveVan\AgendaNew\corporategallery.pptx"
            End If

            LoadTemplates(CommonBL.agendaCoverPathPPTFile, True)
            LoadTemplates(CommonBL.agendaDividerPathPPTFile, False)

            ' The built-in styles are added only when neither gallery file produced an entry, so
            ' gallery styles and built-in styles never mix in one catalogue.
            If _styles.Count = 0 Then
                _styles.Add("Text agenda", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                   .ShortDescription = "Text agenda in single color",
                   .DefaultPrimaryFontColor = Accent1,
                   .DefaultSecondaryFontColor = Accent1Light,
                   .DefaultPrimaryFillColor = Transparent,
                   .DefaultSecondaryFillColor = Transparent,
                   .ImageCover = My.Resources.StyleTextAgenda,
                   .DefaultSlideIndexChecked = MsoTriState.msoTrue,
                   .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                   .DefaultPresenterChecked = MsoTriState.msoFalse,
                   .DefaultTimeslotChecked = MsoTriState.msoFalse,
                   .DividerStyle = DividerType.RepeatAgenda,
                   .CoverStyle = DividerType.RepeatAgenda,
               .TOCLayout = True,
                   .AgendaLayout = True
               })
                ' This style and the following ones set size fields such as
                ' SelectedSlideNumberFontSize to values of 2 or less. SetupStyleDefaults treats
                ' such values as multiples of the resolved font size, so a value of 1 here means
                ' the same size as the agenda text.
                _styles.Add("Vertical separator", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                   .ShortDescription = "Agenda list with vertical separator before agenda item",
                   .ImageCover = My.Resources.StyleVerticalSeparator,
                   .DefaultPrimaryFontColor = Accent1,
                   .DefaultPrimaryFillColor = Transparent,
                   .DefaultSecondaryFontColor = Accent1Light,
                   .DefaultSecondaryFillColor = Transparent,
                   .DefaultSlideIndexChecked = MsoTriState.msoFalse,
                   .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                    .DefaultPresenterChecked = MsoTriState.msoFalse,
                    .DefaultTimeslotChecked = MsoTriState.msoFalse,
                   .SlideNumberFirst = True,
                   .FontUpperCase = MsoTriState.msoTrue,
                   .SelectedSlideNumberFontSize = 1,
                   .SlideNumberWidth = 60,
                   .SelectedSlideNumberFontBold = MsoTriState.msoTrue,
                   .SelectedIndexFontName = "Georgia",
                   .SlideNumberLeadingZeros = False,
                    .VerticalLine = True,
                    .VerticalLineColor = CelticGrey,
                    .SpacingBetweenLines = 20,
                    .DividerStyle = DividerType.RepeatAgenda,
                    .CoverStyle = DividerType.RepeatAgenda,
                .TOCLayout = True,
                       .AgendaLayout = False
                })
                ' The separator line takes the primary font accent as it is at rebuild time, so it
                ' follows any accent change only after ResetStyles runs again.
                _styles.Add("Horizontal lines", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                   .ShortDescription = "Horizontal line above and below selection",
                   .ImageCover = My.Resources.StyleHorizontalHightlightLines,
                   .DefaultPrimaryFontColor = Accent1,
                   .DefaultSecondaryFontColor = Accent1Light,
                   .DefaultPrimaryFillColor = Transparent,
                   .DefaultSecondaryFillColor = Transparent,
                   .DefaultSlideIndexChecked = MsoTriState.msoTrue,
                   .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                    .DefaultPresenterChecked = MsoTriState.msoFalse,
                    .DefaultTimeslotChecked = MsoTriState.msoFalse,
                    .SeparatorLineColor = PrimaryFontColorAccent,
                    .GapToAgendaText = 10,
                    .LineBetweenItems = True,
                    .DividerStyle = DividerType.RepeatAgenda,
                    .CoverStyle = DividerType.RepeatAgenda,
                .TOCLayout = True,
                       .AgendaLayout = True
                })

                _styles.Add("Block horizontal lines", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                   .ShortDescription = "Horizontal line for selected item, block background",
                   .ImageCover = My.Resources.StyleBlockHorizontalLines,
                   .DefaultPrimaryFontColor = Accent1,
                   .DefaultPrimaryFillColor = Transparent,
                   .DefaultSecondaryFontColor = Accent1Light,
                   .DefaultSecondaryFillColor = Transparent,
                   .DefaultSlideIndexChecked = MsoTriState.msoTrue,
                   .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                    .DefaultPresenterChecked = MsoTriState.msoFalse,
                    .DefaultTimeslotChecked = MsoTriState.msoFalse,
                    .SlideBoundsVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle,
                    .SelectedSlideNumberFontColor = New ColorExtensions.ColorDef(BL.RibbonIcon.ContrastColor(PrimaryFontColorAccent.Colour)),
                    .SelectedSlideNumberFillColor = PrimaryFontColorAccent,
                    .SelectedIndexFontColor = PrimaryFontColorAccent,
                    .NonSelectedSlideNumberFillColor = Transparent,
                    .SlideNumberAutoShapeType = MsoAutoShapeType.msoShapeRectangle,
                    .LineBetweenItems = True,
                    .SeparatorLineColor = PrimaryFontColorAccent,
                    .SlideNumberWidth = 30,
                    .AgendaIndexWidth = 0,
                    .SlideNumberAlignment = PpParagraphAlignment.ppAlignCenter,
                    .SpacingBetweenLines = 30,
                    .DividerStyle = DividerType.RepeatAgenda,
                    .CoverStyle = DividerType.RepeatAgenda,
                       .TOCLayout = True,
                       .AgendaLayout = False
               })

                _styles.Add("Solid highlight", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                  .ShortDescription = "Solid highlight behind selected item in list",
                  .ImageCover = My.Resources.StyleHighlight,
                  .DefaultPrimaryFontColor = White,
                  .DefaultPrimaryFillColor = Accent1,
                   .DefaultSecondaryFontColor = Accent1Light,
                   .DefaultSecondaryFillColor = Transparent,
                   .DefaultSlideIndexChecked = MsoTriState.msoTrue,
                    .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                    .DefaultPresenterChecked = MsoTriState.msoFalse,
                    .DefaultTimeslotChecked = MsoTriState.msoFalse,
                    .FontUpperCase = MsoTriState.msoFalse,
                  .SlideBoundsVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle,
                  .DividerStyle = DividerType.RepeatAgenda,
                    .CoverStyle = DividerType.RepeatAgenda,
                     .TOCLayout = True,
                       .AgendaLayout = False
                  })

                ' This style sets no DividerStyle, CoverStyle, TOCLayout or AgendaLayout, so those
                ' fields keep whatever values the Style constructor gives them.
                _styles.Add("Solid blocks", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                 .ShortDescription = "Solid highlights, grey for nonselected items in list, square agenda numbers",
                 .ImageCover = My.Resources.StyleSolidBlocksSquareNumbersGrey,
                   .DefaultPrimaryFillColor = Accent1,
                    .DefaultPrimaryFontColor = White,
                     .DefaultSecondaryFillColor = Accent1Light,
                      .DefaultSecondaryFontColor = White,
                  .DefaultSlideIndexChecked = MsoTriState.msoTrue,
                    .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                  .GapToAgendaText = 10,
                  .AgendaIndexWidth = 0,
                  .SlideNumberAlignment = PpParagraphAlignment.ppAlignCenter,
                  .IndexAlignment = PpParagraphAlignment.ppAlignCenter,
                  .SlideBoundsVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle
                 })

                _styles.Add("Two columns", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                  .ShortDescription = "Two column, filled background",
                  .ImageCover = My.Resources.StyleTwoColumn,
                   .DefaultPrimaryFontColor = Accent1,
                   .DefaultPrimaryFillColor = Transparent,
                   .DefaultSecondaryFontColor = Accent1Light,
                   .DefaultSecondaryFillColor = Transparent,
                    .DefaultSlideIndexChecked = MsoTriState.msoFalse,
                    .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                    .DefaultPresenterChecked = MsoTriState.msoFalse,
                    .DefaultTimeslotChecked = MsoTriState.msoFalse,
                    .Columns = 2,
                  .ColumnGap = 40,
                    .SlideBoundsVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle,
                    .FontUpperCase = MsoTriState.msoFalse,
                    .FontBold = MsoTriState.msoTrue,
                    .SlideNumberLeadingZeros = False,
                    .SlideNumberWidth = 70,
                  .DividerStyle = DividerType.RepeatAgenda,
                    .CoverStyle = DividerType.RepeatAgenda,
                   .TOCLayout = True,
                       .AgendaLayout = False
                  })

                _styles.Add("Four columns horizontal", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                  .ShortDescription = "Horizontal flow, four columns",
                  .ImageCover = My.Resources.StyleHorizontalFlowFourColumns,
                    .DefaultPrimaryFontColor = Accent1,
                    .DefaultPrimaryFillColor = Transparent,
                    .DefaultSecondaryFontColor = Accent1Light,
                   .DefaultSecondaryFillColor = Transparent,
                    .DefaultSlideIndexChecked = MsoTriState.msoFalse,
                    .DefaultSlideNumbersChecked = MsoTriState.msoTrue,
                    .DefaultPresenterChecked = MsoTriState.msoFalse,
                    .DefaultTimeslotChecked = MsoTriState.msoFalse,
                    .Columns = 4,
                  .HorizontalFlow = True,
                  .ColumnGap = 30,
                  .SelectedSlideNumberFontBold = MsoTriState.msoTrue,
                  .SelectedSlideNumberFontSize = 1.3333334,
                  .SlideNumberAlignment = PpParagraphAlignment.ppAlignLeft,
                  .SlideNumberLeadingZeros = False,
                  .SlideNumberFirst = False,
                    .LeftMargin = 10,
                   .LineBetweenItems = True,
                   .SeparatorLineColor = PrimaryFontColorAccent,
                    .SeparatorLineWeight = 3,
                   .SpacingBetweenLines = 30,
                    .SpacingBetweenLinesMinimum = 10,
                    .DividerStyle = DividerType.RepeatAgenda,
                    .CoverStyle = DividerType.RepeatAgenda,
                   .TOCLayout = True,
                       .AgendaLayout = False
                  })

                ' DividerStyle SingleItem makes SetupStyleDefaults size the font for a single row
                ' when it builds a divider, rather than for the full agenda list.
                _styles.Add("Single item divider", New Style(PrimaryFontColorAccent, PrimaryFillColorAccent, HighlightFontColorAccent, HighlightFillColorAccent, PrimaryFontColorAccent, HighlightFontColorAccent) With {
                  .ShortDescription = "Current agenda item only as divider slide",
                  .ImageCover = My.Resources.StyleDividerSlides,
                   .DefaultPrimaryFontColor = White,
                    .DefaultPrimaryFillColor = Accent1,
                    .DefaultSecondaryFontColor = White,
                    .DefaultSecondaryFillColor = Accent1,
                     .DefaultSlideIndexChecked = MsoTriState.msoTrue,
                    .DefaultSlideNumbersChecked = MsoTriState.msoFalse,
                    .DefaultPresenterChecked = MsoTriState.msoFalse,
                    .DefaultTimeslotChecked = MsoTriState.msoFalse,
                     .FontBold = MsoTriState.msoTrue,
                    .LineHeight = 57,
                    .LeftMargin = 10,
                   .AgendaIndexWidth = 20,
                   .SlideNumberWidth = 70,
                  .SlideNumberAlignment = PpParagraphAlignment.ppAlignLeft,
                  .SpacingBetweenLines = 0,
                  .SpacingBetweenLinesMinimum = 0,
                  .IndexAlignment = PpParagraphAlignment.ppAlignRight,
                  .TextFrameVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle,
                     .SlideBoundsVerticalAnchor = MsoVerticalAnchor.msoAnchorMiddle,
                     .DividerStyle = DividerType.SingleItem,
                    .CoverStyle = DividerType.RepeatAgenda,
                    .TOCLayout = True,
                       .AgendaLayout = False
                  })

                ' Built-in entries get their StyleName from their dictionary key. Gallery entries
                ' already set StyleName when they were created.
                For Each sty As KeyValuePair(Of String, Style) In _styles
                    sty.Value.StyleName = sty.Key
                Next

                previousPrimaryAccent = PrimaryFontColorAccent
                previousSecondaryAccent = HighlightFontColorAccent
            End If
        End Sub

        ''' <summary>
        ''' When titleShape is False, this returns the body or object placeholder with the largest
        ''' area; other shapes and placeholder types are ignored. When titleShape is True, area is
        ''' not compared, and the result is the layout's title shape if it has one. Nothing is
        ''' returned when nothing qualifies.
        ''' </summary>
        Friend Shared Function FindLargestShapeOnCustomLayout(cl As PowerPoint.CustomLayout, titleShape As Boolean) As PowerPoint.Shape
            Dim largestShape As PowerPoint.Shape = Nothing
            ' largestArea starts at 0, so a zero-area placeholder is never chosen. Ties keep the
            ' earlier shape, because the test is strictly greater.
            Dim largestArea As Single
            For i As Integer = 1 To cl.Shapes.Count
                If Not titleShape AndAlso cl.Shapes(i).Type = MsoShapeType.msoPlaceholder Then
                    If cl.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody OrElse cl.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderObject Then
                        If cl.Shapes(i).Height * cl.Shapes(i).Width > largestArea Then
                            largestArea = cl.Shapes(i).Height * cl.Shapes(i).Width
                            largestShape = cl.Shapes(i)
                            ' Skips the title check below for a placeholder that just became the
                            ' largest one. That check can only match when titleShape is True, a
                            ' case that never enters this branch.
                            Continue For
                        End If
                    End If
                End If
                If titleShape AndAlso CBool(cl.Shapes.HasTitle) AndAlso cl.Shapes.Title = cl.Shapes(i) Then
                    largestArea = cl.Shapes(i).Height * cl.Shapes(i).Width
                    largestShape = cl.Shapes(i)
                End If
            Next
            Return largestShape
        End Function

        ''' <summary>
        ''' Same body-or-object placeholder search as the overload above, without the title option;
        ''' GetSlideMargin uses it to find a layout's content area.
        ''' </summary>
        Friend Shared Function FindLargestShapeOnCustomLayout(cl As PowerPoint.CustomLayout) As PowerPoint.Shape
            Dim largestShape As PowerPoint.Shape = Nothing
            Dim largestArea As Single
            For i As Integer = 1 To cl.Shapes.Count
                If cl.Shapes(i).Type = MsoShapeType.msoPlaceholder Then
                    If cl.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody OrElse cl.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderObject Then
                        If cl.Shapes(i).Height * cl.Shapes(i).Width > largestArea Then
                            largestArea = cl.Shapes(i).Height * cl.Shapes(i).Width
                            largestShape = cl.Shapes(i)
                        End If
                    End If
                End If
            Next
            Return largestShape
        End Function

        ''' <summary>
        ''' Searches a slide master for its largest body or object placeholder. The master comes
        ''' from the given slide's design, or from the first design of the active presentation when
        ''' no slide is passed. It returns Nothing if the master has no such placeholder.
        ''' </summary>
        Friend Shared Function FindLargestShapeOnMaster(Optional sl As Slide = Nothing) As PowerPoint.Shape
            Dim largestShape As PowerPoint.Shape = Nothing
            Dim largestArea As Single
            Dim master As _Master = Nothing
            If sl IsNot Nothing Then
                master = sl.Design.SlideMaster
            ElseIf master Is Nothing Then
                master = AddinCore.Appl.ActivePresentation.Designs(1).SlideMaster
            End If
            For i As Integer = 1 To master.Shapes.Count
                If master.Shapes(i).Type = MsoShapeType.msoPlaceholder Then
                    If master.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody OrElse master.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderObject Then
                        If master.Shapes(i).Height * master.Shapes(i).Width > largestArea Then
                            largestArea = master.Shapes(i).Height * master.Shapes(i).Width
                            largestShape = master.Shapes(i)
                        End If
                    End If
                End If
            Next
            Return largestShape
        End Function

        ''' <summary>
        ''' Largest body or object placeholder placed directly on a slide; title, picture and other
        ''' placeholder types are skipped.
        ''' </summary>
        Friend Shared Function FindLargestPlaceholderOnSlide(sl As Slide) As PowerPoint.Shape
            Dim largestShape As PowerPoint.Shape = Nothing
            Dim largestArea As Single
            For i As Integer = 1 To sl.Shapes.Count
                If sl.Shapes(i).Type = MsoShapeType.msoPlaceholder Then
                    If sl.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderBody OrElse sl.Shapes(i).PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderObject Then
                        If sl.Shapes(i).Height * sl.Shapes(i).Width > largestArea Then
                            largestArea = sl.Shapes(i).Height * sl.Shapes(i).Width
                            largestShape = sl.Shapes(i)
                        End If
                    End If
                End If
            Next
            Return largestShape
        End Function

        ''' <summary>
        ''' Unlike the placeholder searches, this one considers every shape on the slide. A shape
        ''' must also be larger than minPercentArea times the slide area. For example, on a 960 by
        ''' 540 slide with 0.25, a 400 by 300 shape (120000) fails the 129600 threshold.
        ''' </summary>
        Friend Shared Function FindLargestShapeOnSlide(sl As Slide, Optional minPercentArea As Single = 0) As PowerPoint.Shape
            Dim largestShape As PowerPoint.Shape = Nothing
            Dim largestArea As Single
            Dim minArea As Single = AddinCore.Appl.ActivePresentation.PageSetup.SlideHeight * AddinCore.Appl.ActivePresentation.PageSetup.SlideWidth * minPercentArea
            For i As Integer = 1 To sl.Shapes.Count
                Dim shapeArea As Single = sl.Shapes(i).Height * sl.Shapes(i).Width
                If shapeArea > largestArea AndAlso shapeArea > minArea Then
                    largestArea = shapeArea
                    largestShape = sl.Shapes(i)
                End If
            Next
            Return largestShape
        End Function

        ''' <summary>
        ''' Resolves a named style into concrete values for a cover (toc True) or a divider slide.
        ''' When resetStyle is True, it first chooses the accent colours and rebuilds the catalogue
        ''' so the style is built from them. It then derives the agenda bounds, a reference
        ''' placeholder and the font size from the target layout. Finally it fills every unset
        ''' selected or non-selected attribute from its base value. styleName must be a key of
        ''' Styles, or the dictionary lookup throws.
        ''' </summary>
        Protected Friend Shared Function SetupStyleDefaults(styleName As String, rowCount As Integer, m_pane As IAgenda, resetStyle As Boolean, toc As Boolean) As Style
            If resetStyle Then
                ' The style's own defaults are read here from the current catalogue, before
                ' ResetStyles replaces it with new Style instances.
                If m_pane.StyleGenerateAll Then
                    PrimaryFontColorAccent = StyleDefinition.Styles(styleName).DefaultPrimaryFontColor
                    PrimaryFillColorAccent = StyleDefinition.Styles(styleName).DefaultPrimaryFillColor
                    HighlightFontColorAccent = StyleDefinition.Styles(styleName).DefaultSecondaryFontColor
                    HighlightFillColorAccent = StyleDefinition.Styles(styleName).DefaultSecondaryFillColor
                Else
                    ' The cover (toc) takes the cover's colours, a divider the divider's.
                    PrimaryFontColorAccent = If(toc, m_pane.PrimaryFontColorCover, m_pane.PrimaryFontColorDivider)
                    PrimaryFillColorAccent = If(toc, m_pane.PrimaryFillColorCover, m_pane.PrimaryFillColorDivider)
                    HighlightFontColorAccent = If(toc, m_pane.SecondaryFontColorCover, m_pane.SecondaryFontColorDivider)
                    HighlightFillColorAccent = If(toc, m_pane.SecondaryFillColorCover, m_pane.SecondaryFillColorDivider)
                End If
                ' The rebuild is what applies the accents set above: each built-in style copies
                ' the accent values in its constructor.
                StyleDefinition.ResetStyles()
            End If
            Dim returnStyle As Style = StyleDefinition.Styles(styleName)
            ' When the named master or layout is not found, FindSlideDesign falls back to the
            ' first layout of the first design, or returns Nothing if there is none.
            Dim cl As CustomLayout = If(toc, StyleDefinition.FindSlideDesign(m_pane.CoverSlideMasterName, m_pane.CoverCustomLayoutName), StyleDefinition.FindSlideDesign(m_pane.DividerSlideMasterName, m_pane.DividerCustomLayoutName))
            ' The bottom-offset argument lets GetSlideMargin keep the bottom margin clear of the
            ' no-fly zone whenever it falls back to the master or the default margins.
            returnStyle.AgendaBounds = GetSlideMargin(cl, returnStyle, 0, CInt(NoFlyZone.Bottom))
            returnStyle.ReferenceShape = FindLargestShapeOnCustomLayout(cl, False)
            ' The meeting agenda is a single column.
            If TryCast(m_pane, AgendaControl)?.AgendaMeetingLayout Then returnStyle.Columns = 1
            ' A fixed font size below 6 is treated like autofit.
            If m_pane.FontSizeAutofit OrElse m_pane.FontSize < 6 Then
                ' The 540-point slide height is the reference; a 1080-point-high slide doubles
                ' both the default size and the accepted 6 to 20 point range.
                Dim defaultFontScale As Single = AddinCore.Appl.ActivePresentation.PageSetup.SlideHeight / 540
                ' The reference placeholder's own font size is used only when it lies in the
                ' scaled range. For example, on a 540-point slide, a 28-point placeholder falls
                ' back to the default of 20.
                If returnStyle.ReferenceShape IsNot Nothing AndAlso returnStyle.ReferenceShape.HasTextFrame AndAlso returnStyle.ReferenceShape.TextFrame.TextRange.Font.Size >= 6 * defaultFontScale AndAlso returnStyle.ReferenceShape.TextFrame.TextRange.Font.Size <= defaultFontSize * defaultFontScale Then
                    returnStyle.FontSize = returnStyle.ReferenceShape.TextFrame.TextRange.Font.Size
                Else
                    returnStyle.FontSize = defaultFontSize * defaultFontScale
                End If
                ' Autofit also shrinks the font until the rows fit the agenda's height: the rows the slide shows (rowCount,
                ' one on a single-item divider) in the style's columns, a row 1.8 times the font's size.
                Dim rowsPerColumn As Integer = CInt(Math.Ceiling(If(Not toc AndAlso returnStyle.DividerStyle = DividerType.SingleItem, 1, rowCount) / Math.Max(1, returnStyle.Columns)))
                ' AgendaBounds.Top and AgendaBounds.Bottom are the gaps to the slide edges, so
                ' subtracting both from the slide height leaves the usable height.
                Dim agendaHeight As Single = AddinCore.Appl.ActivePresentation.PageSetup.SlideHeight - returnStyle.AgendaBounds.Top - returnStyle.AgendaBounds.Bottom
                returnStyle.FontSize = Math.Min(returnStyle.FontSize, agendaHeight / rowsPerColumn / 1.8F)
            Else
                returnStyle.FontSize = m_pane.FontSize
            End If


            ' Each step from here fills an unset attribute from a broader one. An empty colour, an
            ' empty font name or a bold value of -2 (the tri-state mixed value) counts as unset.
            If returnStyle.SelectedIndexFontColor.IsEmpty Then
                returnStyle.SelectedIndexFontColor = returnStyle.FontColor
            End If

            If returnStyle.SelectedIndexFillColor.IsEmpty Then
                returnStyle.SelectedIndexFillColor = returnStyle.FillColor
            End If

            ' Sizes of 2 or less are scale factors of the resolved font size, for example
            ' 1.3333334 × 18 = 24. Larger values are kept as absolute point sizes.
            If returnStyle.SelectedIndexFontSize <= 2 Then
                returnStyle.SelectedIndexFontSize *= returnStyle.FontSize
            End If

            If returnStyle.SelectedIndexFontBold = -2 Then
                returnStyle.SelectedIndexFontBold = returnStyle.FontBold
            End If

            If returnStyle.SelectedSlideNumberFontColor.IsEmpty Then
                returnStyle.SelectedSlideNumberFontColor = returnStyle.FontColor
            End If

            If returnStyle.SelectedSlideNumberFontName = "" Then
                returnStyle.SelectedSlideNumberFontName = returnStyle.FontName
            End If

            If returnStyle.SelectedSlideNumberFontSize <= 2 Then
                returnStyle.SelectedSlideNumberFontSize *= returnStyle.FontSize
            End If

            If returnStyle.SelectedSlideNumberFillColor.IsEmpty Then
                returnStyle.SelectedSlideNumberFillColor = returnStyle.FillColor
            End If

            If returnStyle.SelectedSlideNumberFontBold = -2 Then
                returnStyle.SelectedSlideNumberFontBold = returnStyle.FontBold
            End If

            If returnStyle.NonSelectedFontName = "" Then
                returnStyle.NonSelectedFontName = returnStyle.FontName
            End If

            If returnStyle.NonSelectedFontSize <= 2 Then
                returnStyle.NonSelectedFontSize *= returnStyle.FontSize
            End If

            If returnStyle.NonSelectedFontBold = -2 Then
                returnStyle.NonSelectedFontBold = returnStyle.FontBold
            End If

            If returnStyle.NonSelectedIndexFontName = "" Then
                returnStyle.NonSelectedIndexFontName = returnStyle.SelectedIndexFontName
            End If

            ' The non-selected index and slide-number sizes copy the selected sizes after those
            ' were scaled above. This order makes them absolute points, so they must not be scaled
            ' again.
            If returnStyle.NonSelectedIndexFontSize <= 0 Then
                returnStyle.NonSelectedIndexFontSize = returnStyle.SelectedIndexFontSize
            End If

            If returnStyle.NonSelectedIndexFontColor.IsEmpty Then
                returnStyle.NonSelectedIndexFontColor = returnStyle.NonSelectedFontColor
            End If

            If returnStyle.NonSelectedIndexFillColor.IsEmpty Then
                returnStyle.NonSelectedIndexFillColor = returnStyle.NonSelectedFillColor
            End If

            If returnStyle.NonSelectedIndexFontBold = -2 Then
                returnStyle.NonSelectedIndexFontBold = returnStyle.NonSelectedFontBold
            End If

            If returnStyle.NonSelectedSlideNumberFontName = "" Then
                returnStyle.NonSelectedSlideNumberFontName = returnStyle.SelectedSlideNumberFontName
            End If

            If returnStyle.NonSelectedSlideNumberFontSize <= 0 Then
                returnStyle.NonSelectedSlideNumberFontSize = returnStyle.SelectedSlideNumberFontSize
            End If

            If returnStyle.NonSelectedSlideNumberFillColor.IsEmpty Then
                returnStyle.NonSelectedSlideNumberFillColor = returnStyle.NonSelectedFillColor
            End If
            If returnStyle.NonSelectedSlideNumberTextColor.IsEmpty Then
                returnStyle.NonSelectedSlideNumberTextColor = returnStyle.NonSelectedFontColor
            End If

            ' The non-selected slide-number bold value follows the selected slide-number bold
            ' value, not the non-selected text bold value.
            If returnStyle.NonSelectedSlideNumberFontBold = -2 Then
                returnStyle.NonSelectedSlideNumberFontBold = returnStyle.SelectedSlideNumberFontBold
            End If
            If returnStyle.NonSelectedPointerFillColor.IsEmpty Then
                returnStyle.NonSelectedPointerFillColor = Transparent
            End If
            Return returnStyle

        End Function

        ''' <summary>
        ''' Returns the first custom layout whose name matches layoutName, searching only designs
        ''' whose name matches designName. A layout whose Name read throws is skipped.
        ''' </summary>
        Protected Friend Shared Function FindSlideDesign(designName As String, layoutName As String) As CustomLayout

            For i As Integer = 1 To AddinCore.Appl.ActivePresentation.Designs.Count

                If AddinCore.Appl.ActivePresentation.Designs(i).Name = designName Then
                    For Each ds As CustomLayout In AddinCore.Appl.ActivePresentation.Designs(i).SlideMaster.CustomLayouts
                        Try
                            If ds.Name = layoutName Then

                                Return ds
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                End If

            Next

            ' Fallback when no name matches: the first layout of the first design. Nothing is
            ' returned only when the presentation has no designs, or its first master has no
            ' layouts.
            If AddinCore.Appl.ActivePresentation.Designs.Count > 0 AndAlso AddinCore.Appl.ActivePresentation.Designs(1).SlideMaster.CustomLayouts.Count > 0 Then
                Return AddinCore.Appl.ActivePresentation.Designs(1).SlideMaster.CustomLayouts(1)
            End If

            Return Nothing
        End Function


        ''' <summary>
        ''' Finds a placeholder on a layout of the active presentation's primary slide master. With
        ''' title False, it returns the first body or object placeholder, horizontal or vertical;
        ''' with title True, it returns the ordinary title placeholder. Center titles, subtitles and
        ''' vertical titles are always skipped.
        ''' </summary>
        Private Shared Function GetContentPlaceholder(Optional slide As Slide = Nothing, Optional title As Boolean = False) As PowerPoint.Shape

            'find padding
            Dim index As Integer = 2
            If slide IsNot Nothing Then
                Dim tSlideLayoutName = slide.CustomLayout.Name
                For i = 1 To AddinCore.Appl.ActivePresentation.SlideMaster.CustomLayouts.Count
                    If AddinCore.Appl.ActivePresentation.SlideMaster.CustomLayouts(i).Name = tSlideLayoutName Then
                        index = i
                        Exit For
                    End If
                Next
            End If

            Dim shps As Shapes = AddinCore.Appl.ActivePresentation.SlideMaster.CustomLayouts(index).Shapes
            For j% = 1 To shps.Count
                If shps(j).Type = MsoShapeType.msoPlaceholder Then
                    Select Case shps(j).PlaceholderFormat.Type
                        Case PpPlaceholderType.ppPlaceholderCenterTitle, PpPlaceholderType.ppPlaceholderSubtitle, PpPlaceholderType.ppPlaceholderVerticalTitle
                            Continue For
                        Case PpPlaceholderType.ppPlaceholderBody, PpPlaceholderType.ppPlaceholderVerticalBody, PpPlaceholderType.ppPlaceholderObject, PpPlaceholderType.ppPlaceholderVerticalObject
                            If Not title Then
                                Return shps(j)
                            End If
                        Case PpPlaceholderType.ppPlaceholderTitle
                            If title Then
                                Return shps(j)
                            End If
                    End Select


                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the gaps between the content area and the slide edges, built from top, bottom,
        ''' left and right. It tries three sources in order: the layout's largest content
        ''' placeholder, then the master's, then the fixed NoFlyZone edges. For example, on a 960 by
        ''' 540 slide, a placeholder at top 120 and left 60, 840 wide and 300 high, gives 120, 120,
        ''' 60, 60.
        ''' </summary>
        Friend Shared Function GetSlideMargin(cl As PowerPoint.CustomLayout, Optional _style As Style = Nothing, Optional checkAreaMin As Single = 0, Optional bottomOffsetMin As Integer = 0) As Margins.BL.MarginsNew
            If cl IsNot Nothing Then
                Dim m_sh As PowerPoint.Shape = StyleDefinition.FindLargestShapeOnCustomLayout(cl)
                Dim pageSetup As PowerPoint.PageSetup = AddinCore.Appl.ActivePresentation.PageSetup
                Dim slideArea As Long = CLng(pageSetup.SlideHeight * pageSetup.SlideWidth)
                Dim shapeArea As Long = CLng(If(m_sh IsNot Nothing, m_sh.Height * m_sh.Width, 0.0F))
                ' checkAreaMin is a fraction of the slide area, so 0 accepts any placeholder that
                ' exists. A placeholder below the fraction falls through to the master.
                If m_sh IsNot Nothing AndAlso shapeArea / slideArea >= checkAreaMin Then
                    ' Styles whose HasDivider is True get zero side margins, so only the vertical
                    ' gaps come from the placeholder.
                    Return New Margins.BL.MarginsNew(m_sh.Top, pageSetup.SlideHeight - m_sh.Top - m_sh.Height, If(If(_style IsNot Nothing, _style.HasDivider, False), 0, m_sh.Left), If(If(_style IsNot Nothing, _style.HasDivider, False), 0, pageSetup.SlideWidth - m_sh.Left - m_sh.Width))
                End If
                pageSetup = Nothing
            End If

            Dim btmThreshold As Single = 0
            ' A positive bottomOffsetMin is raised to at least NoFlyZone.Bottom. Zero or a
            ' negative value leaves the threshold at 0.
            If bottomOffsetMin > 0 Then
                btmThreshold = Math.Max(CSng(bottomOffsetMin), NoFlyZone.Bottom)
            End If

            Dim m_shm As PowerPoint.Shape = StyleDefinition.FindLargestShapeOnMaster()
            Dim pagesetupm As PowerPoint.PageSetup = AddinCore.Appl.ActivePresentation.PageSetup
            If m_shm IsNot Nothing Then
                Dim shmBottom = pagesetupm.SlideHeight - m_shm.Top - m_shm.Height
                ' The master placeholder's own bottom gap is kept only when it does not auto-size,
                ' or when the caller passes -1. Otherwise the bottom becomes the threshold
                ' computed above.
                Return New Margins.BL.MarginsNew(m_shm.Top, If(m_shm.TextFrame.AutoSize = PpAutoSize.ppAutoSizeNone OrElse bottomOffsetMin = -1, shmBottom, btmThreshold), _
                                                 m_shm.Left, pagesetupm.SlideWidth - m_shm.Left - m_shm.Width)
            End If
            pagesetupm = Nothing

            ' Last resort when the master has no body or object placeholder: the no-fly-zone
            ' edges, with the same bottom threshold.
            Return New Margins.BL.MarginsNew(NoFlyZone.Top _
                   , btmThreshold _
                   , NoFlyZone.Left _
                   , NoFlyZone.Right _
                   )
        End Function
    End Class

End Namespace
