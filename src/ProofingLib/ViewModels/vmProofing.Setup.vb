' Builds the settings rows for the proofing configuration screen. Each ConfigItem pairs a key in
' ConfigDictionary with a label, tooltip, value type, limits or options, and the rule it belongs
' to. SetupConfig starts a font-list load it does not wait for, then builds every row in display
' order. Next it swaps theme-font markers in ConfigDictionary for real font names, and finally
' wires and fills each row from ConfigDictionary. ConfigDictionary is read while the rows are
' built, rewritten for the two font keys, then copied into the rows, so that order matters. Option
' Compare Text makes the = and <> string operators in this file case-insensitive.
Option Compare Text
Imports System.Collections.ObjectModel
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other
Namespace ProofingLib.ViewModels
  Partial Public Class vmProofing
    Inherits BaseModel
    Implements ComponentModel.INotifyPropertyChanged
    ''' <summary>
    ''' Gives one row a transparent solid brush through RGBColorExtensions.ToSolidColorBrush; the
    ''' meaning of the True and 0 arguments lives in that method. SetupConfig calls it inside its
    ''' own Try for each row, so a failure here costs that row its brush and nothing else.
    ''' </summary>
    Private Sub SetTransparentBackground(c As ConfigItem)
      ' Overwrites any BackgroundBrush the row already had, so every row SetupConfig returns
      ' starts without a visible background colour unless this call throws.
      c.BackgroundBrush = RGBColorExtensions.ToSolidColorBrush(Drawing.Color.Transparent, True, 0)
    End Sub

    ''' <summary>
    ''' Returns the rows to bind to the settings view, or Nothing when setup fails before the
    ''' collection exists. Each call builds new ConfigItem objects and attaches fresh handlers, so
    ''' rows from an earlier call are not reused.
    ''' </summary>
    Private Function SetupConfig() As ObservableCollection(Of ConfigItem)
      ' Starts as Nothing so that an exception thrown before the collection initializer finishes
      ' makes the Catch fall through to return Nothing.
      Dim items As ObservableCollection(Of ConfigItem) = Nothing
      ' One Try covers all the setup below, so a failure is written to the log rather than passed
      ' to the caller. This includes a failed ConfigDictionary lookup or a missing synchronization
      ' context.
      Try
        'get font list on background thread then we have font list when someone wants to change font
        CommonBL.FontListAllAsync(True).ContinueWith(Sub(task)
                                                       ' The continuation runs later on the synchronization
                                                       ' context captured here.
                                                       ' TaskScheduler.FromCurrentSynchronizationContext
                                                       ' throws InvalidOperationException when the calling
                                                       ' thread has no context, and that lands in the outer
                                                       ' Catch with items still Nothing. Reading
                                                       ' task.Result rethrows any fault from the font load
                                                       ' inside the continuation, where SetupConfig's Try
                                                       ' no longer applies.
                                                       Dim fl = task.Result
                                                     End Sub, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext)
        ' Suffix shown on the length rows whose size depends on the unit system: corner radius,
        ' indent levels and the two gaps. Font sizes, line weights and alignment always show "pt".
        ' The metric string is trimmed of surrounding spaces, while the imperial word is used
        ' exactly as stored.
        Dim units = If(CommonBL.IsMetric = False, CommonBL.ImperialStringWord, Trim(CommonBL.MetricString))
        ' Row order here is display order. A GroupTitle starts a new section, and GapBefore and
        ' GapAfter add spacing around a row. Several rows share one RuleName, so one rule reads
        ' many settings. String rows offer choices through Options, and numeric rows are bounded
        ' by Minimum, Maximum and, where set, Increment. Only the two font rows, the boundary row
        ' and the three margin rows get a ConfigCommand. The two outline-weight rows take
        ' IsEnabled once, at build time, from the current dash entry. For example, a stored table
        ' dash of "no line" disables table outline weight, because the <> test ignores case. This
        ' method does not recompute IsEnabled afterwards.
        items = New ObservableCollection(Of ConfigItem) From {
          New ConfigItem With {.GroupTitle = "Presentation Font", .GapBefore = True, .Label = "Body font", .Key = Id_DefaultFont, .Tooltip = "The default font for the presentation." & vbCrLf & "Any other fonts found will be placed in the proofing results for review", .ValueType = GetType(String), .StringType = "Font", .RuleName = Id_RuleNonTemplateFonts, .Options = AllFontList, .ConfigCommand = New ActionCommand(Sub(x) ConfigCommand(x))},
          New ConfigItem With {.GapBefore = True, .Label = "Minimum font size", .Key = Id_MinFontSize, .Tooltip = "The minimum font size for shapes in the main area (no below the No Fly Zone and not the slide title)" & vbCrLf & "Any smaller font sizes found will be placed in the proofing results for review", .RuleName = Id_MinFontSize, .ValueType = GetType(Int32), .Suffix = "pt", .Minimum = 0, .Maximum = 200},
          New ConfigItem With {.Label = "Maximum font size", .Key = Id_MaxFontSize, .Tooltip = "The maximum font size for shapes in the main area (no below the No Fly Zone and not the slide title)" & vbCrLf & "Any larger font sizes found will be placed in the proofing results for review", .RuleName = Id_MinFontSize, .ValueType = GetType(Int32), .Suffix = "pt", .Minimum = 0, .Maximum = 200, .GapAfter = True},
          New ConfigItem With {.GapBefore = True, .Label = "Footer - minimum font size", .Key = Id_MinFooterFontSize, .Tooltip = "The minimum font size for shapes in the footer area (below the No Fly Zone)" & vbCrLf & "Any smaller font sizes found will be placed in the proofing results for review", .RuleName = Id_MinFontSize, .ValueType = GetType(Int32), .Suffix = "pt", .Minimum = 0, .Maximum = 200},
          New ConfigItem With {.Label = "Footer - maximum font size", .Key = Id_MaxFooterFontSize, .Tooltip = "The maximum font size for shapes in the footer area (below the No Fly Zone)" & vbCrLf & "Any larger font sizes found will be placed in the proofing results for review", .RuleName = Id_MinFontSize, .ValueType = GetType(Int32), .Suffix = "pt", .Minimum = 0, .Maximum = 200, .GapAfter = True},
          New ConfigItem With {.GroupTitle = "Slide Titles", .Label = "Slide title font", .Key = Id_SlideTitleFont, .Tooltip = "The default font for the slide titles." & vbCrLf & "Any other fonts found will be placed in the proofing results for review", .ValueType = GetType(String), .StringType = "Font", .GapAfter = True, .RuleName = Id_RuleNonTemplateFonts, .Options = AllFontList, .ConfigCommand = New ActionCommand(Sub(x) ConfigCommand(x))},
          New ConfigItem With {.GapBefore = True, .Label = "Slide title - minimum font size", .Key = Id_MinTitleFontSize, .Tooltip = "The minimum font size for slide title" & vbCrLf & "Any smaller font sizes found will be placed in the proofing results for review", .RuleName = Id_MinFontSize, .ValueType = GetType(Int32), .Suffix = "pt", .Minimum = 0, .Maximum = 200},
          New ConfigItem With {.Label = "Slide title - maximum font size", .Key = Id_MaxTitleFontSize, .Tooltip = "The maximum font size for slide title" & vbCrLf & "Any larger font sizes found will be placed in the proofing results for review", .RuleName = Id_MinFontSize, .ValueType = GetType(Int32), .Suffix = "pt", .Minimum = 0, .Maximum = 200, .GapAfter = True},
          New ConfigItem With {.GapBefore = True, .Label = "Slide title line count - min", .Key = Id_MinSlideTitleLines, .Tooltip = "Minimum lines that can appear in the slide title" & vbCrLf & "0 = slide titles can be blank" & vbCrLf & "1 = slide titles cannot be blank", .RuleName = Id_RuleSlideTitle, .ValueType = GetType(Int32), .Suffix = "", .Minimum = 0, .Maximum = 5},
          New ConfigItem With {.Label = "Slide title line count- max", .Key = Id_MaxSlideTitleLines, .Tooltip = "Maximum lines that can appear in the slide title", .RuleName = Id_RuleSlideTitle, .GapAfter = True, .ValueType = GetType(Int32), .Suffix = "", .Minimum = 0, .Maximum = 5},
          New ConfigItem With {.GroupTitle = "Lines & Outlines", .GapBefore = True, .Label = "Line dash Style", .Key = Id_LineDash, .Tooltip = "Dash style for any shapes that are a line/connector", .RuleName = Id_RuleLines, .ValueType = GetType(String), .Options = LineDash.List, .GapAfter = False},
          New ConfigItem With {.GapBefore = False, .Label = "Line weight", .Key = Id_LineWeight, .Tooltip = "Line width for line or connector shapes", .RuleName = Id_RuleLines, .GapAfter = True, .ValueType = GetType(Single), .Increment = 0.25, .Minimum = 0, .Maximum = 10, .Suffix = "pt"},
          New ConfigItem With {.GapBefore = True, .Label = "Arrow type", .Key = Id_ArrowType, .Tooltip = "Type of arrow allowed on a line", .RuleName = Id_RuleLineArrows, .ValueType = GetType(String), .StringType = "Image", .ImagePrefix = "Arrows", .Options = New List(Of String) From {"Triangle", "Open", "Stealth", "Diamond", "Oval"}},
          New ConfigItem With {.Label = "Arrow size", .Key = Id_ArrowSize, .Tooltip = "Size of arrow allowed on a line", .RuleName = Id_RuleLineArrows, .GapAfter = True, .ValueType = GetType(String), .StringType = "Image", .ImagePrefix = "Arrows", .Options = New List(Of String) From {"Size 1", "Size 2", "Size 3", "Size 4", "Size 5", "Size 6", "Size 7", "Size 8", "Size 9"}},
          New ConfigItem With {.GapBefore = True, .Label = "Shape outline border style", .Key = Id_BorderDash, .Tooltip = "Dash style for any shapes that are not a line/connector", .RuleName = Id_RuleBorders, .ValueType = GetType(String), .Options = ShapeDash.List},
          New ConfigItem With {.Label = "Shape outline weight", .Key = Id_BorderWeight, .Tooltip = "Line width for shapes that are not a line or connector", .RuleName = Id_RuleBorders, .IsEnabled = ConfigDictionary.Item(Id_BorderDash) <> "No Line", .GapAfter = True, .ValueType = GetType(Single), .Increment = 0.25, .Minimum = 0, .Maximum = 10, .Suffix = "pt"},
          New ConfigItem With {.GapBefore = True, .Label = "Table outline border style", .Key = Id_TableBorderDash, .Tooltip = "Border dash style for any table cells", .RuleName = Id_RuleTableBorders, .ValueType = GetType(String), .Options = ShapeDash.List},
          New ConfigItem With {.Label = "Table outline weight", .Key = Id_TableBorderWeight, .Tooltip = "Border weight for table cells", .RuleName = Id_RuleTableBorders, .IsEnabled = ConfigDictionary.Item(Id_TableBorderDash) <> "No Line", .GapAfter = True, .ValueType = GetType(Single), .Increment = 0.25, .Minimum = 0, .Maximum = 10, .Suffix = "pt"},
          New ConfigItem With {.GapBefore = True, .GroupTitle = "Layout, Transitions & Animations", .Label = "Shape outside - boundary to use", .Key = Id_ShapeOutsideBoundary, .ValueType = GetType(String), .Tooltip = "Whether shape should appear within the boundary of the slide or No Fly Zone", .RuleName = Id_RuleShapesOutsideBoundary, .Options = New List(Of String) From {"Slide", "No Fly Zone"}, .ConfigCommand = New ActionCommand(Sub(x) ConfigCommand(x))},
          New ConfigItem With {.Label = "Shape outside - squeeze within boundary", .Key = Id_ShapeOutsideBoundarySqueeze, .ValueType = GetType(Boolean), .RuleName = Id_RuleShapesOutsideBoundary, .Tooltip = "Shape size can be squeezed to also fit within all boundaries of the slide or No Fly Zone." & vbCrLf & "Without squeeze, some same may be moved from one side of the slide to the other, and then fail for being outside" & vbCrLf & "the other slide/NFZ boundary."},
          New ConfigItem With {.Label = "Shape misalignment - max variation", .Key = Id_MaxShapeAlign, .Tooltip = "Distance (in points) that shapes are considered to be close enough to be aligned. Default is 10.", .RuleName = Id_ShapeAlignment, .GapAfter = True, .ValueType = GetType(Int32), .Suffix = "pt", .Minimum = 0, .Maximum = 20},
          New ConfigItem With {.GapBefore = True, .Label = "Rounded corner radius", .Key = Id_ShapeCorners, .Tooltip = "Radius of rounded corners in rectangles", .RuleName = Id_RuleShapeCorners, .GapAfter = True, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 20, .Increment = 0.1},
          New ConfigItem With {.GapBefore = True, .GroupTitle = "Punctuation & Language", .Label = "Presentation text language", .Key = Id_DefaultLanguageOverride, .Tooltip = "The default language for all shapes in the presentation" & vbCrLf & "Any other languages found will be placed in the proofing results for review", .RuleName = Id_RuleSlideProofingLanguage, .ValueType = GetType(String), .Options = Languages.List, .Minimum = 130, .GapAfter = True},
          New ConfigItem With {.Label = "Slash spacing", .Key = Id_SlashSpacing, .ValueType = GetType(String), .Tooltip = "Whether a space should be on either side of the slash, or not" & vbCrLf & "Any other spacing will be placed in the proofing results for review", .RuleName = Id_SlashSpacing, .Options = New List(Of String) From {"No space", "One space"}},
          New ConfigItem With {.Label = "Sentence spacing", .Key = Id_SentenceSpacing, .ValueType = GetType(String), .Tooltip = "Whether one or two spaces should separate a new sentence" & vbCrLf & "Any other spacing will be placed in the proofing results for review", .RuleName = Id_SentenceSpacing, .Options = New List(Of String) From {"One space", "Two spaces"}},
          New ConfigItem With {.Label = "Colon spacing between numbers", .Key = Id_ColonSpacing, .ValueType = GetType(String), .Tooltip = "Whether a space should be on either side of the colon between two numbers, or not" & vbCrLf & "Any other spacing will be placed in the proofing results for review", .RuleName = Id_ColonSpacing, .Options = New List(Of String) From {"No space", "One space"}},
          New ConfigItem With {.Label = "Period (full stop) at end of bullet points", .Key = Id_FullStopBullet, .Tooltip = "Whether there is a full stop/period at the end of bullet list items, or not", .RuleName = Id_FullStopBullet, .GapAfter = True, .ValueType = GetType(Boolean)},
          New ConfigItem With {.GapBefore = True, .GroupTitle = "Margins, Bullets & Indents", .Label = "Shape/textbox margins", .Key = Id_ShapeMargins, .Tooltip = "Select the default margins for shapes. " & vbCrLf & "Set specific margins values from the QuaveVan ribbon > Settings > Shape Margins", .RuleName = Id_RuleShapeMargins, .ValueType = GetType(String), .Options = New List(Of String) From {"None", "Narrow", "Normal", "Wide", "Custom"}, .ConfigCommand = New ActionCommand(Sub(x) ConfigCommand(x))},
          New ConfigItem With {.Label = "Shape title margins", .Key = Id_TitleMargins, .Tooltip = "Select the default margins for title shapes. " & vbCrLf & "Set specific margins values from the QuaveVan ribbon > Settings > Shape Margins", .RuleName = Id_RuleShapeTitleMargins, .ValueType = GetType(String), .Options = New List(Of String) From {"None", "Narrow", "Normal", "Wide", "Custom"}, .GapAfter = False, .ConfigCommand = New ActionCommand(Sub(x) ConfigCommand(x))},
          New ConfigItem With {.Label = "Table cell margins", .Key = Id_TableMargins, .Tooltip = "Select the default margins for table cells. " & vbCrLf & "Set specific margins values from the QuaveVan ribbon > Settings > Shape Margins", .RuleName = Id_RuleCellMargins, .ValueType = GetType(String), .Options = New List(Of String) From {"None", "Narrow", "Normal", "Wide", "Custom"}, .GapAfter = True, .ConfigCommand = New ActionCommand(Sub(x) ConfigCommand(x))},
          New ConfigItem With {.GapBefore = True, .Label = "Bullet size - min", .Key = Id_MinBulletSize, .Tooltip = "Minimum bullet size as a percent of the text font size", .RuleName = Id_RuleBulletSize, .ValueType = GetType(Int32), .Suffix = "%", .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet size - max", .Key = Id_MaxBulletSize, .Tooltip = "Maximum bullet size as a percent of the text font size", .RuleName = Id_RuleBulletSize, .ValueType = GetType(Int32), .Suffix = "%", .Minimum = 0, .Maximum = 1000, .GapAfter = True},
          New ConfigItem With {.GapBefore = True, .Label = "Check indent locations without bullets/numbers", .Key = Id_NoBulletListIndent, .Tooltip = "Check for indented text where there is no bullet/number?", .RuleName = Id_RuleIndents, .ValueType = GetType(Boolean), .GapAfter = True},
          New ConfigItem With {.GapBefore = True, .Label = "Bullet Level 1", .Key = Id_BulletListIndentL1, .Tooltip = "Distance from the left of the shape to the text for level 1 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 2", .Key = Id_BulletListIndentL2, .Tooltip = "Distance from the left of the shape to the text for level 2 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 3", .Key = Id_BulletListIndentL3, .Tooltip = "Distance from the left of the shape to the text for level 3 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 4", .Key = Id_BulletListIndentL4, .Tooltip = "Distance from the left of the shape to the text for level 4 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 5", .Key = Id_BulletListIndentL5, .Tooltip = "Distance from the left of the shape to the text for level 5 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 6", .Key = Id_BulletListIndentL6, .Tooltip = "Distance from the left of the shape to the text for level 6 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 7", .Key = Id_BulletListIndentL7, .Tooltip = "Distance from the left of the shape to the text for level 7 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 8", .Key = Id_BulletListIndentL8, .Tooltip = "Distance from the left of the shape to the text for level 8 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Bullet Level 9", .Key = Id_BulletListIndentL9, .Tooltip = "Distance from the left of the shape to the text for level 9 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Gap between bullet point and text", .Key = Id_BulletGap, .Tooltip = "Distance the bullet point comes before the indented text", .RuleName = Id_RuleIndents, .GapAfter = True, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.GapBefore = True, .Label = "Number Level 1", .Key = Id_NumberListIndentL1, .Tooltip = "Distance from the left of the shape to the text for level 1 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 2", .Key = Id_NumberListIndentL2, .Tooltip = "Distance from the left of the shape to the text for level 2 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 3", .Key = Id_NumberListIndentL3, .Tooltip = "Distance from the left of the shape to the text for level 3 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 4", .Key = Id_NumberListIndentL4, .Tooltip = "Distance from the left of the shape to the text for level 4 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 5", .Key = Id_NumberListIndentL5, .Tooltip = "Distance from the left of the shape to the text for level 5 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 6", .Key = Id_NumberListIndentL6, .Tooltip = "Distance from the left of the shape to the text for level 6 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 7", .Key = Id_NumberListIndentL7, .Tooltip = "Distance from the left of the shape to the text for level 7 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 8", .Key = Id_NumberListIndentL8, .Tooltip = "Distance from the left of the shape to the text for level 8 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Number Level 9", .Key = Id_NumberListIndentL9, .Tooltip = "Distance from the left of the shape to the text for level 9 indent", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000},
          New ConfigItem With {.Label = "Gap between number and text", .Key = Id_NumberListGap, .Tooltip = "Distance the number comes before the indented text", .RuleName = Id_RuleIndents, .ValueType = GetType(Single), .Suffix = units, .Minimum = 0, .Maximum = 1000, .GapAfter = True},
          New ConfigItem With {.GroupTitle = "File size", .GapBefore = True, .Label = "Large images - images larger than", .Key = Id_MinImageSize, .Tooltip = "Specify the minimum size of images to appear in the findings", .RuleName = Id_RuleLargeImages, .ValueType = GetType(Int32), .Suffix = "KB", .Minimum = 0, .Maximum = 2000, .GapAfter = True}
         }
        ' Theme fonts are read once and shared by both font fixes below. When this is Nothing,
        ' both fall back to SlideSizeCache.DefaultFont.
        Dim tf = CommonBL.FontListTheme
        'set default font to major or minor font in theme if required
        If ConfigDictionary.Item(Id_DefaultFont).Contains(CommonBL.bodyTextIdentifier) Then
          ' String.Contains is ordinal, so Option Compare Text does not apply and the marker must
          ' match case exactly. For example, a stored body font holding bodyTextIdentifier becomes
          ' the theme's minor Latin font name with that identifier appended again. This keeps the
          ' marker, so the entry resolves afresh on the next call. When there is no theme, the
          ' value comes from SlideSizeCache.DefaultFont for the body and title placeholder types,
          ' and this line adds no marker. This must run before the loop below so the font rows
          ' receive the resolved name.
          ConfigDictionary.Item(Id_DefaultFont) = If(tf Is Nothing, SlideSizeCache.DefaultFont(PpPlaceholderType.ppPlaceholderBody, PpPlaceholderType.ppPlaceholderTitle), tf.MinorFont.Item(NetOffice.OfficeApi.Enums.MsoFontLanguageIndex.msoThemeLatin).Name + CommonBL.bodyTextIdentifier)
        End If
        ' Same marker check as for the body font, but against headingTextIdentifier and the
        ' slide-title entry. Again the match is ordinal and case-sensitive.
        If ConfigDictionary.Item(Id_SlideTitleFont).Contains(CommonBL.headingTextIdentifier) Then
          ' Resolves the slide-title font from the theme's major Latin font, keeping
          ' headingTextIdentifier on the end. Without a theme it falls back to the title and
          ' centre-title placeholder types, and this line adds no marker.
          ConfigDictionary.Item(Id_SlideTitleFont) = If(tf Is Nothing, SlideSizeCache.DefaultFont(PpPlaceholderType.ppPlaceholderTitle, PpPlaceholderType.ppPlaceholderCenterTitle), tf.MajorFont.Item(NetOffice.OfficeApi.Enums.MsoFontLanguageIndex.msoThemeLatin).Name + CommonBL.headingTextIdentifier)
        End If
        ' Every row built above passes through this loop, in display order. An exception on one
        ' row ends the loop and leaves the later rows without a value or margin.
        For Each c In items
          ' The handler is attached before Value is set. If ConfigItem raises PropertyChanged when
          ' Value changes, the loading assignment below already reaches
          ' OnFirstItemPropertyChanged.
          AddHandler c.PropertyChanged, AddressOf OnFirstItemPropertyChanged
          ' The brush is WPF; where WPF is missing the row has none.
          Try
            ' The inner Try swallows any exception from creating the brush, so the row still goes
            ' on to get its value and margin.
            SetTransparentBackground(c)
          Catch ex As Exception
          End Try
          ' Copies the stored setting into the row by its Key. The two font keys hold the names
          ' resolved above, not the raw markers, and a lookup failure here is handled by the outer
          ' Catch.
          c.Value = ConfigDictionary(c.Key)
          ' If this string is bound to a WPF Thickness, it reads as left, top, right, bottom: a
          ' 10-unit left inset and no other margin.
          c.Margins = "10,0,0,0"
        Next
      Catch ex As Exception
        ' The full exception text goes to the log under LogType.Ribbon, tagged with the method
        ' name. The exception is not rethrown, so callers learn of the failure only through the
        ' returned value.
        CommonBL.SaveLog("ERROR", LogType.Ribbon, $"Setupconfig {ex.ToString}", False)
      End Try
      ' Returns Nothing if the failure came before the collection was assigned, such as from the
      ' font task setup, the unit lookup or a ConfigDictionary read in the initializer. If the
      ' failure came inside the loop, it returns every row, but the later rows have no handler,
      ' value or margin.
      Return items
    End Function
  End Class
End Namespace
