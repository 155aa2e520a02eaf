' Builds part of the proofing view model that checks PowerPoint slides through NetOffice.
' Rule-factory functions create RuleCategory objects, and each RuleItem's FindingCommand points at
' a checker method that walks slides and shapes and reports problems through AddFinding. The three
' color rules share Find_ColorPaletteConformity, which calls CheckShape for each shape. CheckShape
' branches on the running rule's Id, and the color checkers then branch on its RuleVariant, so one
' walk serves several rules. HighlightConfiguration opens the options tab, scrolls to the settings
' rows for given rule names and briefly highlights them.
Option Compare Text
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.SlideRelated
Imports QuaveVan.RangeTracker
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other
Imports System.Threading
Imports System.Windows.Input
Imports QuaveVan.Features.Colors
Imports QuaveVan.Features.Colors.ColorExtensions
Imports QuaveVan.Features.Painter
Imports System.Web
Imports System.Collections.ObjectModel
Imports System.Drawing
Imports System.Windows.Media.Animation
Imports System.Collections.Concurrent
Imports QuaveVan.ProofingLib.ViewModels

Namespace ProofingLib.ViewModels

    <Global.System.Runtime.InteropServices.ComVisible(False)>
    Partial Public Class vmProofing
        Inherits BaseModel
        Implements INotifyPropertyChanged

#Region " -- Variables and Declarations -- "
        ''' <summary>
        ''' RGB values treated as theme accents. The NonThemeRGB variants accept a non-theme color
        ''' found here, while the line and text ThemeAsRGB checks flag it. The color checkers call
        ''' Contains on it, so it must be assigned before a color rule runs.
        ''' </summary>
        Private _AccentList As List(Of Long)
        Private borderList As Dictionary(Of Long, List(Of NetOffice.PowerPointApi.LineFormat))
        Private _officeThemeColor As Object
        Private InvalidColonSpacing As List(Of String)

        Public SlideSizeCache As SlideDesignFontSizeCache

        ''' <summary>
        ''' String identifiers. Id_MinFontSize is also the Id of the Font size rule in
        ''' Rules_FontsTitle, so changing a value changes what matches that rule. Several values are
        ''' not the same text as their constant names, for example Id_DefaultLanguage holds
        ''' "UseDefaultLanguage".
        ''' </summary>
        Public Const Id_MinFontSize As String = "MinFontSize"
        Public Const Id_MaxFontSize As String = "MaxFontSize"
        Public Const Id_MinTitleFontSize As String = "MinTitleFontSize"
        Public Const Id_MaxTitleFontSize As String = "MaxTitleFontSize"
        Public Const Id_MinFooterFontSize As String = "MinFooterFontSize"
        Public Const Id_MaxFooterFontSize As String = "MaxFooterFontSize"
        Public Const Id_NoBulletListIndent As String = "NoBulletListIndent"
        Public Const Id_BulletListIndentL1 As String = "BulletListIndentL1"
        Public Const Id_BulletListIndentL2 As String = "BulletListIndentL2"
        Public Const Id_BulletListIndentL3 As String = "BulletListIndentL3"
        Public Const Id_BulletListIndentL4 As String = "BulletListIndentL4"
        Public Const Id_BulletListIndentL5 As String = "BulletListIndentL5"
        Public Const Id_BulletListIndentL6 As String = "BulletListIndentL6"
        Public Const Id_BulletListIndentL7 As String = "BulletListIndentL7"
        Public Const Id_BulletListIndentL8 As String = "BulletListIndentL8"
        Public Const Id_BulletListIndentL9 As String = "BulletListIndentL9"
        Public Const Id_BulletGap As String = "BulletGap"
        Public Const Id_NumberListIndentL1 As String = "NumberIndentL1"
        Public Const Id_NumberListIndentL2 As String = "NumberIndentL2"
        Public Const Id_NumberListIndentL3 As String = "NumberIndentL3"
        Public Const Id_NumberListIndentL4 As String = "NumberIndentL4"
        Public Const Id_NumberListIndentL5 As String = "NumberIndentL5"
        Public Const Id_NumberListIndentL6 As String = "NumberIndentL6"
        Public Const Id_NumberListIndentL7 As String = "NumberIndentL7"
        Public Const Id_NumberListIndentL8 As String = "NumberIndentL8"
        Public Const Id_NumberListIndentL9 As String = "NumberIndentL9"
        Public Const Id_NumberListGap As String = "NumberListGap"
        Public Const Id_MinBulletSize As String = "MinBulletSize"
        Public Const Id_MaxBulletSize As String = "MaxBulletSize"
        Public Const Id_MinSlideTitleLines As String = "MinSlideTitleLines"
        Public Const Id_MaxSlideTitleLines As String = "MaxSlideTitleLines"
        Public Const Id_MinImageSize As String = "MinImageSize"
        Public Const Id_ShapeOutsideBoundary As String = "ShapeOutsideBoundary"
        Public Const Id_ShapeOutsideBoundarySqueeze As String = "ShapeOutsideBoundarySqueeze"
        Public Const Id_MaxShapeAlign As String = "MaxShapeAlign"
        Public Const Id_ShapeCorners As String = "ShapeCorners"
        Public Const Id_DefaultFont As String = "DefaultFont"
        Public Const Id_SlideTitleFont As String = "SlideTitleFont"
        Public Const Id_TableMargins As String = "TableMargins"
        Public Const Id_ShapeMargins As String = "ShapeMargins"
        Public Const Id_TitleMargins As String = "TitleMargins"
        Public Const Id_IgnoreValviLorTags As String = "IgnoreValviLorTags"
        Public Const Id_DefaultLanguage As String = "UseDefaultLanguage"
        Public Const Id_DefaultLanguageOverride As String = "DefaultLanguageOverride"
        Public Const Id_SlashSpacing As String = "SlashSpacing"
        Public Const Id_SentenceSpacing As String = "SentenceSpacing"
        Public Const Id_ColonSpacing As String = "ColonSpacing"
        Public Const Id_FullStopBullet As String = "FullStopBullet"
        Public Const Id_ShapeAlignment As String = "ShapeAlignment"
        Public Const Id_BorderWeight As String = "BorderWeight"
        Public Const Id_BorderDash As String = "BorderDash"
        Public Const Id_TableBorderWeight As String = "TableBorderWeight"
        Public Const Id_TableBorderDash As String = "TableBorderDash"
        Public Const Id_LineWeight As String = "LineWeight"
        Public Const Id_LineDash As String = "LineDash"
        Public Const Id_ArrowType As String = "ArrowType"
        Public Const Id_ArrowSize As String = "ArrowSize"


        Public MinBodyFontSize As Integer
        Public MinTitleFontSize As Integer
        Public MinFooterFontSize As Integer
        Public MaxBodyFontSize As Integer
        Public MaxTitleFontSize As Integer
        Public MaxFooterFontSize As Integer
        Public SentenceSpacing As Integer
        Public ColonSpacing As Integer
        Public SlashSpacing As Integer
        ' Objects for running Proofing functionality on secondary threads
        Public Event ScrollToItemRequested As EventHandler(Of ScrollToItemEventArgs)
        Public Event ChangeWindowVisibility(ByVal visibility As Boolean)
        Private _visible As Boolean
        Private _progressValue As Integer
        Private _isProgressVisible As Boolean
        Private _AllFontList As List(Of String)
        Private _filterText As String
        Private _HighlightCommand As System.Windows.Input.ICommand
        Private _findingsByRule As Boolean
        Private _inspectionStarted As Boolean
        Private _inspected As Boolean
        Private _inspectedCount As Integer
        Private _allSlidesStrategyActive As Boolean
        Private _openTab As Integer
        Private _AllSlidesOption As Boolean
        Private _selectAllRules As Boolean
        Private _findings As ConcurrentObservableCollection(Of FindingCategory)
        Private _configurations As ObservableCollection(Of ConfigItem)
#End Region

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _isVerticalScrollBarVisible As Boolean
        Private _isHorizontalScrollBarVisible As Boolean
        Private _updateScrollBarVisibilityCommand As ICommand

        ' Fields holding the collection of findings and rules to be displayed by the application
        Private _findingsBySlides As ConcurrentObservableCollection(Of FindingCategory)
        Private _findingsByRules As ConcurrentObservableCollection(Of FindingCategory)
        Private _rules As ConcurrentObservableCollection(Of RuleCategory)
        Private _selectedMessage As ConfirmationMessage
        Private _ConfirmationMessages As ConfirmationViewModel
        Private _Languages As Language
        Private _LineDash As LineDash
        Private _ShapeDash As LineDash
        Private _slidesToCheck As String
        Private _findingsPriorityFilter As Priority
        Private _SlideStrategy As SlideStrategy
        Private _CloseControl As System.Windows.Input.ICommand
        Private _HelpControl As System.Windows.Input.ICommand
        Private _FeedbackControl As System.Windows.Input.ICommand
        Private _ImportControl As System.Windows.Input.ICommand
        Private _performSlideCheckCommand As System.Windows.Input.ICommand
        Private _RunProofFindings As ICommand
        Private _RunExpandAll As ICommand
        Private _RunCollapseAll As ICommand
        Private ConfigRules As RuleManagement
        Private ConfigPriorityRules As RuleManagement

        Protected Friend ConfigDictionary As Dictionary(Of String, String)

        ''' <summary>
        ''' Shared, so one selected item is held for every vmProofing instance rather than one per
        ''' view model.
        ''' </summary>
        Private Shared _selectedItem As Object = Nothing

        ''' <summary>
        ''' Builds the Colors category with three rules that all use Find_ColorPaletteConformity as
        ''' their finder. They differ only by RuleVariant, which CheckShapeColorFill,
        ''' CheckShapeColorLine and CheckTextrange switch on. Each is created with RunRule, AutoFix
        ''' and AllowFixAll set to False. The SortName strings all have three digits, so text order
        ''' matches numeric order (100, 200, 300).
        ''' </summary>
        Public Function Rules_Colors(categoryName As String, sortName As String) As Object
            Dim category As New RuleCategory() With {.Id = "Colors", .SortName = sortName, .Name = categoryName}
            category.Items.Add(New RuleItem With {.Id = Id_RuleColorNonTheme, .Name = "Non-theme colors", .SortName = "100",
                                                  .AllowFixAll = False,
                                                  .Tooltip = "Finds all colors that are not from the theme's color palette", .Priority = Priority.Level1, .AutoFix = False, .RunRule = False,
                                                  .RuleVariant = RuleVariant.ColorConfirmityNonThemeRGB,
                                                  .FindingCommand = New ActionCommand(AddressOf Find_ColorPaletteConformity),
                                                  .Parent = category})
            category.Items.Add(New RuleItem With {.Id = Id_RuleColorThemeRGB, .Name = "Theme color used as RGB", .SortName = "200", .AllowFixAll = False, .Tooltip = "Finds all colors that are the same as the theme color palette, but instead set to the RGB equivalent",
                                                    .Priority = Priority.Level1, .AutoFix = False, .RunRule = False,
                                                    .RuleVariant = RuleVariant.ColorConfirmityThemeAsRGB,
                                                    .FindingCommand = New ActionCommand(AddressOf Find_ColorPaletteConformity),
                                                    .Parent = category})
            category.Items.Add(New RuleItem With {.Id = Id_RuleColorBW, .Name = "Black or white", .SortName = "300", .AllowFixAll = False,
                                                    .Priority = Priority.Level1, .AutoFix = False, .RunRule = False,
                                                    .RuleVariant = RuleVariant.ColorConfirmityBW,
                                                    .FindingCommand = New ActionCommand(AddressOf Find_ColorPaletteConformity),
                                                    .Parent = category})
            Return category
        End Function

        ''' <summary>
        ''' Builds the fonts and titles category: three rules spelled out with RunRule True and
        ''' HasConfig True, then two added through AddRule. ResultGroupName puts their results under
        ''' either the quickFix or the investigate group. The three-digit SortName values 200, 250,
        ''' 300, 400 and 850 set the display order.
        ''' </summary>
        Public Function Rules_FontsTitle(categoryName As String, sortName As String) As Object
            Dim category As New RuleCategory() With {.Id = "FontsTitles", .SortName = sortName, .Name = categoryName}
            ' The rule Id is Id_MinFontSize, so this rule and the minimum body font size constant
            ' share the same text key.
            category.Items.Add(New RuleItem With {.Id = Id_MinFontSize, .Name = "Font size", .ResultGroupName = Me.quickFix, .SortName = "200", .Tooltip = "Finds all instances of text outside the min/max font size",
                                                    .Priority = Priority.Level1, .AutoFix = False, .RunRule = True,
                                                    .FindingCommand = New ActionCommand(AddressOf Find_TextRangeFontSize),
                                                    .HasConfig = True, .Parent = category})
            category.Items.Add(New RuleItem With {.Id = Id_RuleNonTemplateFonts, .Name = "Presentation fonts", .ResultGroupName = Me.quickFix, .SortName = "250", .Tooltip = "Finds all instances of fonts that is not the configured font", .Priority = Priority.Level1, .AutoFix = False, .RunRule = True,
                                                    .FindingCommand = New ActionCommand(AddressOf Find_PresentationFontFamiliesNotTemplate),
                                                    .HasConfig = True, .Parent = category})
            category.Items.Add(New RuleItem With {.Id = Id_RuleSlideTitle, .Name = "Slide titles", .ResultGroupName = Me.investigate, .SortName = "850", .Tooltip = "Checks for missing Slide Titles and Slide Title length (Settings)",
                                                    .Priority = Priority.Level1, .AutoFix = False, .AllowFixAll = False,
                                                    .RunRule = True,
                                                    .FindingCommand = New ActionCommand(AddressOf Find_SlideTitles),
                                                    .HasConfig = True, .Parent = category})
            AddRule(category, Id_RuleSlideTitleFonts, "Slide title fonts", "300", "Finds slide titles whose font is not the slide master's title font", AddressOf Find_PresentationFontFamilies)
            ' Its finder is Find_ColorPaletteConformity, so it shares the slide walk that reports
            ' text ranges with no style mapping for their linked master layout.
            AddRule(category, Id_RuleLayoutStyles, "Layout styles", "400", "Finds text whose font is not the one of its placeholder on the slide layout", AddressOf Find_ColorPaletteConformity)
            Return category
        End Function

        ''' <summary>
        ''' Switches to the options tab, scrolls the configuration list to the rows whose RuleName
        ''' is in parameter, and paints those rows with a brush that then fades to transparent.
        ''' parameter may be a single String or an IEnumerable(Of String); any other type fails the
        ''' DirectCast and is logged by the Catch. The default brush, Nothing, is Color.Empty, which
        ''' selects the theme's highlighter color.
        ''' </summary>
        Private Sub HighlightConfiguration(parameter As Object, Optional startFadeTime As Integer = 3,
                                           Optional endFadeTime As Integer = 7,
                                           Optional brush As Color = Nothing, Optional doScroll As Boolean = True)
            Try
                OpenTab = 2 ' switch to the Options tab

                If Not Configurations Is Nothing Then
                    Dim filterItems As New List(Of String)
                    ' If parameter is Nothing, filterItems stays empty: every row is still reset
                    ' to transparent, and nothing is highlighted.
                    If Not parameter Is Nothing Then
                        If TypeOf parameter Is String Then
                            filterItems.Add(CStr(parameter))
                        Else
                            ' assume it is an array of strings
                            filterItems.AddRange(DirectCast(parameter, IEnumerable(Of String)))
                        End If
                    End If

                    ' List.Contains uses default string equality, so RuleName must match exactly,
                    ' including case; Option Compare Text does not reach this call.
                    Dim lstHighlight() As ConfigItem = Configurations.Where(
                        Function(ItemSelector)
                            Return filterItems.Contains(ItemSelector.RuleName)
                        End Function).ToArray()

                    Dim firstParameterPos As Integer = 0
                    Dim firstIndex As Integer = firstParameterPos
                    Dim firstFound As Boolean = False
                    Dim lastIndex As Integer
                    Dim index As Integer = 0

                    ' Clears every row's background first, so rows highlighted by an earlier call
                    ' lose their color, and records the first and last matching positions.
                    ' Example: RuleNames A, B, C, D with filter {B, D} give firstIndex 1 and
                    ' lastIndex 3. With no match both stay 0, so the scroll goes to the top.
                    For Each ci As ConfigItem In Configurations
                        ci.BackgroundBrush = RGBColorExtensions.ToSolidColorBrush(Color.Transparent, True, 0)

                        If filterItems.Contains(ci.RuleName) Then
                            If Not firstFound Then
                                firstIndex = index
                                firstFound = True
                            End If
                            lastIndex = index
                        End If
                        index += 1
                    Next

                    If doScroll Then
                        ScrollToItem(firstIndex, lastIndex)
                    End If

                    If lstHighlight.Count > 0 Then
                        If brush.IsEmpty Then
                            brush = OfficeThemeColor.BackgroundHighlighter
                        End If

                        ' Alpha 255 makes the highlight fully opaque; it replaces the transparent
                        ' brush set in the loop above, and the animation below runs on this brush.
                        For Each ci As ConfigItem In lstHighlight
                            ci.BackgroundBrush = RGBColorExtensions.ToSolidColorBrush(brush, True, 255)
                        Next

                        For Each ci As ConfigItem In lstHighlight

                            ' Keeps the full highlight color for startFadeTime seconds, then fades
                            ' to transparent over endFadeTime seconds. With the defaults 3 and 7,
                            ' a row is clear 10 seconds after the call.
                            Dim animation As New ColorAnimation() With {
                                .From = RGBColorExtensions.ToWMColor(brush),
                                .To = System.Windows.Media.Colors.Transparent,
                                .BeginTime = TimeSpan.FromSeconds(startFadeTime),
                                .Duration = New System.Windows.Duration(System.TimeSpan.FromSeconds(endFadeTime))}

                            ' Animates the brush's Color property, so the row keeps the same
                            ' BackgroundBrush object while its color changes.
                            ci.BackgroundBrush.BeginAnimation(System.Windows.Media.SolidColorBrush.ColorProperty, animation)

                        Next

                    End If
                End If

            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, String.Format("HighlightConfiguration {0}", ex.ToString), False)
            End Try
        End Sub

        ''' <summary>
        ''' Walks every slide in the rule's collection. For each shape it calls HighlightText with
        ''' txtOfSld, then CheckShape for the rule-specific shape checks, then CheckMarginsShape if
        ''' the shape has a text frame. After the shapes, each non-blank range collected in txtOfSld
        ''' becomes a finding. Elapsed time is sent to PerfMonitor under this method's name. Any
        ''' exception stops the whole walk and is logged with the rule Id.
        ''' </summary>
        Private Sub Find_ColorPaletteConformity(rs As RuleSlides)
            Try
                Dim sw As Stopwatch = Stopwatch.StartNew()
                ' All is used as a loop here: the lambda always returns True, so it never stops
                ' early and every slide is visited.
                rs.SlideCollection.Slides.All(
                    Function(swslide)
                        Dim slide As Slide = swslide.Slide
                        Dim gotTitle As Boolean = False

                        ' Entries whose Slide is Nothing are passed over but still return True, so
                        ' the walk goes on to the next slide.
                        If Not IsNothing(slide) Then
                            Dim lock As New Object()
                            Dim rangePairs As New List(Of Tuple(Of TextRange, Integer))()
                            ' Keyed by TextRange, with an Integer region code read below: 1 means
                            ' slide title, 2 means slide body, and any other value adds no region
                            ' text. A ConcurrentDictionary accepts adds from more than one thread.
                            Dim txtOfSld As New ConcurrentDictionary(Of TextRange, Integer)

                            slide.Shapes.AllShapes.All(
                            Function(shp)
                                HighlightText(rs, shp, slide, txtOfSld)
                                CheckShape(rs, shp, slide)
                                ' Shapes without a text frame still get HighlightText and
                                ' CheckShape, but they skip the margin check.
                                If Not shp.HasTextFrame Then Return True
                                CheckMarginsShape(rs, shp, slide)
                                Return True
                            End Function)

                            ' Add all the ranges into the findings results
                            For Each kv As KeyValuePair(Of TextRange, Integer) In txtOfSld
                                ' Ranges that are empty or contain only whitespace produce no
                                ' finding; Option Compare Text governs this <> comparison.
                                If kv.Key.Text.Trim <> "" Then
                                    ' Only numbers
                                    If Regex.IsMatch(kv.Key.Text, "^[0-9]*$") Then
                                        ' The pattern allows no spaces or separators, so "42"
                                        ' matches but "1,000" or "42 " does not. Matching ranges
                                        ' get Fix_ConvertNumbers instead of the layout-font fix.
                                        AddFinding(rs, New FindingItem() With {
                                                .Name = String.Format("[{0}] There are no style mappings for the linked master slide layout.", MyResources.NumbersfoundinTaskpane), .GroupName = MyResources.NumbersfoundinTaskpane,
                                                .CanUndo = True, .HideSelection = True, .Slide = slide, .TextRange = kv.Key, .FixCommand = New ActionCommand(AddressOf Fix_ConvertNumbers)})
                                    Else
                                        Dim txt As String = kv.Key.Text
                                        ' Texts longer than 30 characters are shortened in the
                                        ' middle before going into the finding name.
                                        If txt.Length > 30 Then txt = txt.TruncateMiddle()
                                        Dim region As String = Nothing
                                        Select Case kv.Value
                                            Case 1
                                                region = " from Slide Title"
                                            Case 2
                                                region = " from Slide Body"
                                            Case Else
                                        End Select

                                        ' For codes other than 1 and 2, region stays Nothing, and
                                        ' String.Format renders it as empty, so those findings
                                        ' fall under the plain group name.
                                        AddFinding(rs, New FindingItem() With {
                                                .Name = String.Format("[{0}] There are no style mappings for linked master layout {1}", CommonBL.GetActualLayout(slide.CustomLayout).DisplayName, txt), .GroupName = String.Format("Styles removed for linked master layout{0}", region),
                                                .CanUndo = True, .HideSelection = True, .Slide = slide, .TextRange = kv.Key, .FixCommand = New ActionCommand(AddressOf Fix_RedefineTextFontFromLayout)})
                                    End If
                                End If
                            Next
                        End If
                        Return True
                    End Function)
                PerfMonitor.AddTime(System.Reflection.MethodBase.GetCurrentMethod.Name, sw.ElapsedMilliseconds)
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, String.Format("Proofing {0} {1}", rs.RuleItem.Id, ex.ToString), False)
            End Try
        End Sub

        Private Property AccentList As List(Of Long)
            Get
                Return _AccentList
            End Get
            Set(value As List(Of Long))
                _AccentList = value
            End Set
        End Property


        ''' <summary>
        ''' Runs the rule-specific shape checks on shp and on each shape that
        ''' ShapeExtensions.AllShapes yields from it, choosing by rule Id. The three color rules
        ''' check the fill of shapes without a text frame. The boundary rule checks placement. The
        ''' cell-margin rule checks every cell of a table, passing the trailing True flag. Other Ids
        ''' do nothing here. This string Select Case follows Option Compare Text. An exception ends
        ''' the walk for shp without any log entry.
        ''' </summary>
        Private Sub CheckShape(rs As RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide)


            Try
                ShapeExtensions.AllShapes(shp).All(Function(s)
                                                       Select Case rs.RuleItem.Id
                                                           Case Id_RuleColorNonTheme, Id_RuleColorBW, Id_RuleColorThemeRGB
                                                               If Not s.HasTextFrame Then CheckShapeColorFill(rs, s, slide)
                                                           Case Id_RuleShapesOutsideBoundary
                                                               CheckShapeOutsideBoundary(rs, s, slide)
                                                           Case Id_RuleCellMargins
                                                               If s.HasTable Then s.Table.Cells().ForEach(Sub(c) CheckMarginsShape(rs, c.Shape, slide, True))
                                                       End Select
                                                       Return True
                                                   End Function)
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Reports a shape's fill color when the running rule's variant flags it. Fills that are
        ''' hidden (Visible msoFalse) or fully transparent (Transparency 1.0) are skipped. Only the
        ''' ThemeAsRGB variant suggests a replacement, setting ColorAfter to the matching theme
        ''' scheme slot and tint; the other variants leave ColorAfter as Nothing.
        ''' </summary>
        Private Sub CheckShapeColorFill(rs As RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide)
            Try
                If Not shp.Fill.Visible = MsoTriState.msoFalse Then
                    If shp.Fill.Transparency = 1.0F Then Exit Sub
                    Dim flaggedColor As Boolean = False
                    Dim schemeColor As ColorDef = Nothing
                    Dim tint As Integer = -1

                    Select Case rs.RuleItem.RuleVariant
                        Case RuleVariant.ColorConfirmityThemeAsRGB
                            If shp.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor Then
                                Dim schemeCol As MsoThemeColorSchemeIndex
                                ' schemeCol and tint are filled in by this call for the raw RGB on
                                ' this slide; only a positive schemeCol counts as a theme match
                                ' below.
                                FixList.GetSchemeTintFromRGB(shp.Fill.ForeColor.RGB, slide, schemeCol, tint)
                                If schemeCol > 0 Then
                                    If Not ExcludeColorsList.Contains(shp.Fill.ForeColor.RGB) Then
                                        flaggedColor = True
                                        ' The suggested color is tied to the slide's own Design,
                                        ' together with the tint found above.
                                        schemeColor = New ColorDef(schemeCol, DirectCast(slide, _Slide).Design, tint)
                                    End If
                                End If
                            End If
                        Case RuleVariant.ColorConfirmityBW
                            ' The black-or-white variant flags exactly the colors in
                            ' ExcludeColorsList, the list the other variants use to exempt colors,
                            ' so those colors are reported only by this rule.
                            flaggedColor = ExcludeColorsList.Contains(shp.Fill.ForeColor.RGB)
                        Case RuleVariant.ColorConfirmityNonThemeRGB
                            'Themes can have colors that are not in the Accents - and they can be used as unnamed theme colors
                            flaggedColor = (shp.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor) AndAlso (Not AccentList.Contains(shp.Fill.ForeColor.RGB)) AndAlso (Not ExcludeColorsList.Contains(shp.Fill.ForeColor.RGB))
                    End Select

                    If flaggedColor Then
                        Dim funcColor As New ColorDef(shp.Fill.ForeColor.RGB, False)
                        Dim colorName As String = QuaveVan.BL.ColorFinder.GetClosestColorName(funcColor.Colour, True)
                        Dim name As String = shp.Name

                        ' Findings are grouped by RGB text and nearest color name, so shapes with
                        ' the same fill gather under one heading. SortName pads the Office RGB
                        ' integer to ten digits so that text order equals numeric order: pure red,
                        ' 255, becomes 0000000255, and pure green, 65280, becomes 0000065280. The
                        ' fix command is Fix_DoNothing, and the menu offers Navigate only.
                        AddFinding(rs, New FindingItem() With {
                                   .Name = String.Format("Fill - {0}", name),
                                   .GroupName = String.Format("{0} ({1})", funcColor.Item(RGBSeparator), colorName),
                                   .SortName = shp.Fill.ForeColor.RGB.ToString("D10"),
                                   .CanUndo = True, .Slide = slide, .Shape = shp, .IsColor = True, .ColorBefore = funcColor, .ColorAfter = schemeColor, .ColorType = "Fill",
                                   .FixCommand = New ActionCommand(AddressOf Fix_DoNothing),
                                   .ShowMenuOptions = FindingItem.MenuOptions.Navigate})
                    End If
                End If
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, String.Format("Proofing CheckShapeColorFill {0}", ex.ToString), False)
            End Try

        End Sub

        ''' <summary>
        ''' Works like the fill check but on the outline. Here the ThemeAsRGB variant flags a
        ''' non-theme line color whose RGB is in AccentList; it does no scheme lookup and sets no
        ''' ColorAfter. The shape name in the finding is cut to 21 characters, with an ellipsis in
        ''' the middle.
        ''' </summary>
        Private Sub CheckShapeColorLine(rs As RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide)
            Try
                If Not shp.Line.Visible = MsoTriState.msoFalse Then
                    If shp.Line.Transparency = 1.0F Then Exit Sub
                    Dim flaggedColor As Boolean = False

                    Select Case rs.RuleItem.RuleVariant
                        Case RuleVariant.ColorConfirmityThemeAsRGB
                            flaggedColor = (shp.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor) AndAlso (AccentList.Contains(shp.Line.ForeColor.RGB)) AndAlso (Not ExcludeColorsList.Contains(shp.Line.ForeColor.RGB))
                        Case RuleVariant.ColorConfirmityBW
                            flaggedColor = ExcludeColorsList.Contains(shp.Line.ForeColor.RGB)
                        Case RuleVariant.ColorConfirmityNonThemeRGB
                            'Themes can have colors that are not in the Accents - and they can be used as unnamed theme colors
                            flaggedColor = (shp.Line.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor) AndAlso (Not AccentList.Contains(shp.Line.ForeColor.RGB)) AndAlso (Not ExcludeColorsList.Contains(shp.Line.ForeColor.RGB))
                    End Select

                    If flaggedColor Then
                        Dim funcColor As New ColorDef(shp.Line.ForeColor.RGB, False)
                        Dim colorName As String = QuaveVan.BL.ColorFinder.GetClosestColorName(funcColor.Colour, True)

                        AddFinding(rs, New FindingItem() With {
                                   .Name = String.Format("Line - {0}", StringExtensions.TruncateMiddle(shp.Name, 21, "...", True)),
                                   .GroupName = String.Format("{0} ({1})", funcColor.Item(RGBSeparator), colorName),
                                   .SortName = shp.Line.ForeColor.RGB.ToString("D10"),
                                   .Slide = slide, .Shape = shp, .IsColor = True,
                                   .CanUndo = True,
                                   .ColorBefore = funcColor,
                                   .ColorType = "Line",
                                   .FixCommand = New ActionCommand(AddressOf Fix_DoNothing),
                                   .ShowMenuOptions = FindingItem.MenuOptions.Navigate})
                    End If
                End If
            Catch ex As Exception
                CommonBL.SaveLog("ERROR", LogType.Proofing, String.Format("Proofing CheckShapeColorLine {0}", ex.ToString), False)
            End Try

        End Sub

        ''' <summary>
        ''' Applies the same variant tests to the font color of one text run and reports it under
        ''' the run's text. There is no Try here, so an exception from reading the run's font or
        ''' color goes to the caller. Empty text is labelled [Empty text] so the finding still has a
        ''' readable name.
        ''' </summary>
        Private Sub CheckTextrange(rs As RuleSlides, shp As NetOffice.PowerPointApi.Shape, slide As NetOffice.PowerPointApi.Slide, run As NetOffice.PowerPointApi.TextRange)
            Dim flaggedColor As Boolean = False

            Select Case rs.RuleItem.RuleVariant
                Case RuleVariant.ColorConfirmityThemeAsRGB
                    flaggedColor = (run.Font.Color.ObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor) AndAlso (AccentList.Contains(run.Font.Color.RGB)) AndAlso (Not ExcludeColorsList.Contains(run.Font.Color.RGB))
                Case RuleVariant.ColorConfirmityBW
                    flaggedColor = ExcludeColorsList.Contains(run.Font.Color.RGB)
                Case RuleVariant.ColorConfirmityNonThemeRGB
                    'Themes can have colors that are not in the Accents - and they can be used as unnamed theme colors
                    flaggedColor = (run.Font.Color.ObjectThemeColor = MsoThemeColorIndex.msoNotThemeColor) AndAlso (Not AccentList.Contains(run.Font.Color.RGB)) AndAlso (Not ExcludeColorsList.Contains(run.Font.Color.RGB))
            End Select

            If flaggedColor Then
                Dim funcColor As New ColorDef(run.Font.Color.RGB, False)
                Dim colorName As String = QuaveVan.BL.ColorFinder.GetClosestColorName(funcColor.Colour, True)
                Dim rangeText As String = If(run.Text = "", "[Empty text]",
                                        String.Format("{0}", StringExtensions.TruncateMiddle(run.Text, 21, "...", True)))

                AddFinding(rs, New FindingItem() With {
                           .Name = String.Format("Font - {0}", rangeText),
                           .GroupName = String.Format("{0} ({1})", funcColor.Item(RGBSeparator), colorName),
                           .SortName = run.Font.Color.RGB.ToString("D10"),
                           .Slide = slide, .Shape = shp,
                           .CanUndo = True, .IsColor = True,
                           .ColorBefore = funcColor,
                           .ColorType = String.Format("Text [{0}]", StringExtensions.TruncateMiddle(run.Text, 21, "...", True)),
                           .TextRange = run,
                           .FixCommand = New ActionCommand(AddressOf Fix_DoNothing),
                           .ShowMenuOptions = FindingItem.MenuOptions.Navigate})
            End If
        End Sub

    End Class

End Namespace
