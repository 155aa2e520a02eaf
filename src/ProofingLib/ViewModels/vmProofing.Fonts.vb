' Scans a rule's slides for hyperlinks on shapes and text runs, and for text whose font differs
' from the expected title or body font, and turns each hit into a FindingItem through AddFinding
' with a fix command attached. FontManager does the shared work for the font checks. It splits
' each slide shape's text into ranges of one font, records them as FontItems, counts them per
' font, and also gathers the fonts on every design's slide master and the first master's title
' font. Both font finders call FontManager and compare each FontItem's name with a target font.
' The template variant renames the theme's Latin major and minor fonts before that call and sets
' them back afterwards. Option Compare Text makes the = and <> font-name checks case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Reflection
Imports NetOffice
Imports NetOffice.OfficeApi
Imports NetOffice.PowerPointApi
Imports NetOffice.PowerPointApi.Enums
Imports NetOffice.OfficeApi.Enums
Imports QuaveVan.Features
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.Other
Imports QuaveVan.SlideRelated
Imports Shape = NetOffice.PowerPointApi.Shape


Namespace ProofingLib.ViewModels

    Partial Public Class vmProofing
        Inherits BaseModel
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' For each slide, reports the click hyperlink of every non-group shape and every hyperlink
        ''' action on each text run. Each finding offers only Delete, routed to Fix_Hyperlink, with
        ''' undo off. A failure on one shape is logged and the scan moves to the next shape; a
        ''' failure outside the shape loop is logged once and ends the scan.
        ''' </summary>
        Private Sub Find_ShapeHyperlinks(rs As RuleSlides)
            Try
                ' The elapsed time is sent to Painter.PerfMonitor under the method name only when
                ' no exception escapes the outer Try.
                Dim sw As Stopwatch = Stopwatch.StartNew
                Dim pptSlide As Slide
                Dim s = ""

                For i As Integer = 0 To rs.SlideCollection.Slides.Count - 1
                    Dim ppSlide = rs.SlideCollection.Slides(i)
                    ' Progress moves once per slide, before its shapes are read, so slides without
                    ' shapes still count.
                    IncrementProgress()

                    pptSlide = ppSlide.PPTSlide
                    For a As Integer = 0 To ppSlide.SlideShapes.Count - 1
                        Dim spShape As Shape = ppSlide.SlideShapes(a)
                        Try
                            ' Group shapes are skipped whole, so links on shapes inside a group
                            ' are not reported here.
                            If spShape.Type <> MsoShapeType.msoGroup Then

                                'HyperLink at shape level   
                                If ppSlide.SlideShapes(a).ActionSettings(1).Action = PpActionType.ppActionHyperlink Then
                                    ' Index 1 of ActionSettings is the mouse-click setting, so a
                                    ' hyperlink set only on mouse-over is not reported at shape
                                    ' level.
                                    Dim hl = ppSlide.SlideShapes(a).ActionSettings(1).Hyperlink

                                    ' The Address is shown in full and only the SubAddress is
                                    ' shortened in the middle. s is reused for every finding and
                                    ' overwritten each time.
                                    s = $"{hl.Address} {hl.SubAddress.TruncateMiddle(MaxTruncateMid, "...", True)}"
                                    AddFinding(rs, New FindingItem With
                                                        {
                                                        .GroupName = $"Shape link → delete",
                                                        .Name = $"{s }",
                                                        .Slide = pptSlide,
                                                        .Shape = ppSlide.SlideShapes(a),
                                                        .ObjectToChange = ppSlide.SlideShapes(a),
                                                        .FixCommand = New ActionCommand(AddressOf Fix_Hyperlink),
                                                        .CanUndo = False,
                                                        .ShowMenuOptions = FindingItem.MenuOptions.Delete
                                                        })
                                End If

                                'HyperLink at text level 
                                If ppSlide.SlideShapes(a).HasTextFrame Then
                                    Dim act As ActionSetting = Nothing
                                    ' Runs split text wherever formatting changes, so one link
                                    ' spanning several differently formatted runs gives one
                                    ' finding per run.
                                    For Each run As TextRange In ppSlide.SlideShapes(a).TextFrame.TextRange.Runs
                                        Dim cnt = run.ActionSettings.Count
                                        If cnt > 0 Then
                                            ' ActionSettings is 1-based and every entry is
                                            ' checked, so a run with both a click and a mouse-over
                                            ' hyperlink gives two findings.
                                            For i1 As Integer = 1 To cnt
                                                act = run.ActionSettings(i1)
                                                If act.Action = PpActionType.ppActionHyperlink Then
                                                    s = $"{act.Hyperlink.Address} {act.Hyperlink.SubAddress.TruncateMiddle(MaxTruncateMid, "...", True)}"

                                                    AddFinding(rs, New FindingItem With
                                                                        {
                                                                        .GroupName = $"Text link → delete",
                                                                        .Name = $"{s}",
                                                                        .Slide = pptSlide,
                                                                        .Shape = ppSlide.SlideShapes(a),
                                                                        .TextRange = run,
                                                                        .ObjectToChange = run,
                                                                        .CanUndo = False, 'No need, Undo by removing this link. To undo, the user sets it via context menu at the text
                                                                        .FixCommand = New ActionCommand(AddressOf Fix_Hyperlink),
                                                                        .ShowMenuOptions = FindingItem.MenuOptions.Delete
                                                                        })
                                                End If
                                            Next
                                        End If
                                    Next
                                End If
                            End If
                        Catch ex As System.Exception
                            ' Logged per shape with the rule Id, so one bad shape does not stop
                            ' the rest of the slide.
                            Call CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString()}", False)
                        End Try
                    Next a
                Next i
                Painter.PerfMonitor.AddTime(MethodBase.GetCurrentMethod().Name, sw.ElapsedMilliseconds)
            Catch ex As System.Exception
                Call CommonBL.SaveLog("ERROR", LogType.Proofing, $"Proofing {rs.RuleItem.Id} {ex.ToString()}", False)
            End Try
        End Sub

        ''' <summary>
        ''' The setter always raises PropertyChanged with the property's name, even when the new
        ''' value equals the old one, so bound views refresh.
        ''' </summary>
        Public Property OfficeThemeColor As ThemeChange
            Get
                Return _officeThemeColor
            End Get
            Set(value As ThemeChange)
                _officeThemeColor = value
                OnPropertyChanged("OfficeThemeColor")
            End Set
        End Property

        ''' <summary>
        ''' Builds RunsStatistics in three passes: body fonts from every design's master shapes,
        ''' then font ranges per slide shape with per-slide counts, then those counts merged across
        ''' slides. It logs the error and returns Nothing on any failure outside the per-slide and
        ''' per-master-shape handlers.
        ''' </summary>
        Public Function FontManager(rs As RuleSlides) As RunsStatistics
            Try
                Dim res As New List(Of RunsStatistics)
                Dim ppSlideList = rs.SlideCollection.Slides

                Dim FontsUsedViaFix As New List(Of String)
                Dim ListOfFonts As New List(Of FontItem)
                Dim FontSlideBody As New List(Of String)

                Dim slideFontsStatistic As Dictionary(Of String, Integer)
                Dim slideFontsList As New Dictionary(Of String, Integer) 'Font List

                ' The title font comes only from the first design's slide master. Without a title
                ' placeholder, font stays Nothing and so does FontSlideTitle, which
                ' Find_PresentationFontFamilies treats as nothing to check.
                Dim masterSlide = AddinCore.Appl.ActivePresentation.Designs(1).SlideMaster
                Dim titleShape = If(masterSlide.Shapes.HasTitle, masterSlide.Shapes.Title, Nothing)

                'Titles: Get Font from SlideMaster 
                'Body text: Get Font that is the most used when comparing "All slides" for Minor
                Dim font = titleShape?.TextFrame.TextRange.Font

                'BODY!!! Get Minor Font (body text) used, can be many. 
                For Each d As Design In AddinCore.Appl.ActivePresentation.Designs.ToList
                    ' Stamps, sticky notes, agenda items and status indicators are left out.
                    ' Errors on a master shape are swallowed so the other shapes are still read.
                    For Each sh As Shape In d.SlideMaster.Shapes.ToList
                        Try
                            If Not (sh.IsStamp OrElse sh.IsStickyNote OrElse sh.IsAgendaItem OrElse sh.IsStatusIndicator) Then
                                If sh.HasTextFrame Then
                                    Dim shFonts = (From run As TextRange In sh.TextFrame.TextRange.Runs
                                                          Select run.Font.Name).Distinct.ToList
                                    ' Union drops duplicates and keeps first-seen order, so
                                    ' FontSlideBody lists each master font name once.
                                    FontSlideBody = FontSlideBody.Union(shFonts).ToList
                                ElseIf sh.HasTable Then
                                Else
                                    'Done by checking 'empty shape'
                                    'No Font, skip
                                End If
                            End If
                        Catch ex As System.Exception
                        End Try
                    Next
                Next

                For Each ppSlide In ppSlideList.ToList

                    Dim s As Slide = ppSlide.PPTSlide
                    Try
                        ' Reset for every slide, so each slide's counts are merged into
                        ' slideFontsList exactly once below.
                        slideFontsStatistic = New Dictionary(Of String, Integer)
                        '1) Goes through shapes on each slide and collect 'font properties' taking 'shape' as 'source' (SHAPE-by-SHAPE loop)
                        For Each sh As Shape In ppSlide.SlideShapesCellsExclPPP
                            Dim shapeRunList As New List(Of TextRange)
                            ' lastRunEnd is the 1-based start of the range not yet added.
                            ' lastRunStart holds the previous run's font name.
                            Dim lastRunEnd As Integer = 1
                            Dim lastRunStart As String = Nothing

                            If sh.HasTextFrame Then
                                If sh.TextFrame.TextRange.Runs.Count() = 0 Then
                                    shapeRunList.Add(sh.TextFrame.TextRange)
                                Else
                                    For Each Run As TextRange In sh.TextFrame.TextRange.Runs.ToList
                                        If lastRunStart IsNot Nothing Then
                                            ' Adjacent runs with the same font merge into one
                                            ' range. Example: runs at 1 (Arial, 5 chars), 6
                                            ' (Arial, 3) and 9 (Calibri, 4). Run 9 differs, so
                                            ' Characters(1, 8) is added and lastRunEnd becomes 9.
                                            ' After the loop, Length 12 gives Characters(9, 4) for
                                            ' the Calibri range.
                                            If Run.Font.Name <> lastRunStart AndAlso lastRunEnd < Run.Start Then
                                                Dim r = sh.TextFrame.TextRange.Characters(lastRunEnd, Run.Start - lastRunEnd)
                                                shapeRunList.Add(r)
                                                lastRunEnd = Run.Start
                                            Else
                                                'Ignore Run (no need to overwrite)
                                            End If
                                        End If
                                        lastRunStart = Run.Font.Name
                                    Next
                                End If
                                'lastRunEnd <= Length (last run wasn't included and must be now by getting Characters)
                                If lastRunEnd <= sh.TextFrame.TextRange.Length Then  'Bug for Shapes with 1 Run: Length is 0 it seems but shape name is returned
                                    ' Adds the range from lastRunEnd to the end of the text, which
                                    ' the loop never adds because a range is only closed when the
                                    ' next font starts.
                                    Dim r2 = sh.TextFrame.TextRange.Characters(lastRunEnd, sh.TextFrame.TextRange.Length - lastRunEnd + 1)
                                    shapeRunList.Add(r2)
                                End If

                                For Each rc In shapeRunList.ToList
                                    ' Each range is named by its first character's font.
                                    ' IsTitleShape is decided here and is used later to choose
                                    ' between the title and body targets.
                                    ListOfFonts.Add(New FontItem With
                                                        {
                                                        .Name = rc.Characters(1).Font.Name,
                                                        .Run = rc,
                                                        .SlideId = s.SlideID,
                                                        .Slide = s,
                                                        .Shape = sh,
                                                        .IsTitleShape = sh.IsTitle(s)
                                                        })
                                Next

                                'CREATING DICTIONARY FOR EACH SHAPE 'G
                                Dim slideFontsList0 As Dictionary(Of String, Integer) = ListOfFonts.Skip(ListOfFonts.Count - shapeRunList.Count).GroupBy(Function(x) x.Name).Where(Function(g) g.Count() > 0).ToDictionary(Function(x) x.Key, Function(y) y.Count())
                                ' When any font is already counted for the slide, counts are
                                ' summed key by key. Otherwise all entries are added directly,
                                ' which cannot hit a duplicate key. Example: slide {Arial:2} plus
                                ' shape {Arial:1, Calibri:1} gives {Arial:3, Calibri:1}.
                                Dim matchFontItem = slideFontsStatistic.Keys.Intersect(slideFontsList0.Keys).ToList

                                'MERGE slideFontsStatistic (for each shape) and slideFontList (dic for each slide)
                                If Not IsNothing(matchFontItem) AndAlso matchFontItem.Count > 0 Then
                                    For Each mfi In slideFontsList0.Keys.ToList
                                        If slideFontsStatistic.ContainsKey(mfi) Then
                                            slideFontsStatistic(mfi) += slideFontsList0(mfi)
                                        Else
                                            slideFontsStatistic.Add(mfi, slideFontsList0(mfi))
                                        End If
                                    Next
                                Else
                                    For Each kv In slideFontsList0.ToList
                                        slideFontsStatistic.Add(kv.Key, kv.Value)
                                    Next
                                End If

                                'HERE FILL DICTIONARY TO GET UNIQUE FONTS - NO MATTER COUNTS!!!!
                                Dim FontsUsed As List(Of String) = (From x In ListOfFonts
                                                                    Select x.Name).Distinct.ToList
                                ' Distinct and Except use the default case-sensitive comparer,
                                ' unlike = here. Names differing only by case are therefore listed
                                ' separately, in first-seen order.
                                Dim matchFont = FontsUsed.Except(FontsUsedViaFix).ToList

                                For Each t As String In matchFont.ToList
                                    FontsUsedViaFix.Add(t)
                                Next
                            End If


                        Next

                        'MERGE slideFontsStatistic and fontsStatisticGlobal over all Slides 
                        For Each sfs In slideFontsStatistic.ToList
                            ' Adds the slide's counts to the presentation totals. If a slide
                            ' throws partway through, this merge is skipped, but ranges already
                            ' added to ListOfFonts and FontsUsedViaFix remain.
                            If slideFontsList.ContainsKey(sfs.Key) Then
                                slideFontsList(sfs.Key) += slideFontsStatistic(sfs.Key)
                            Else
                                slideFontsList.Add(sfs.Key, sfs.Value)
                            End If
                        Next
                    Catch ex As System.Exception
                    End Try

                Next

                ' FontSlideTitle is Nothing when the first master has no title placeholder.
                Dim RunsStatistics = New RunsStatistics With {
                    .FontsNamesUsing = FontsUsedViaFix,
                    .RunsItems = ListOfFonts,
                    .FontsStatisticDictionary = slideFontsList,
                    .FontSlideBody = FontSlideBody,
                    .FontSlideTitle = font?.Name
                }

                Return RunsStatistics
            Catch ex As System.Exception
                Call CommonBL.SaveLog("ERROR", LogType.Proofing, "FontManager " & ex.ToString, False)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Slide title text whose font is not the slide master's title font (FontManager's
        ''' FontSlideTitle).
        ''' </summary>
        Private Sub Find_PresentationFontFamilies(rs As RuleSlides)
            Try
                ' FontManager rescans the whole presentation on every call. Without statistics or
                ' a master title font there is nothing to compare, so the check ends quietly.
                Dim rfs As RunsStatistics = FontManager(rs)
                If rfs?.FontSlideTitle Is Nothing Then Exit Sub
                ' Only title-shape ranges are compared. Under Option Compare Text, "arial" against
                ' "Arial" is not flagged.
                For Each pItem As FontItem In rfs.RunsItems.Where(Function(i) i.IsTitleShape AndAlso i.Name <> rfs.FontSlideTitle)
                    AddFinding(rs, New FindingItem With
                                        {
                                        .GroupName = $"Title font name: {pItem.Name} → {rfs.FontSlideTitle}",
                                        .Name = $"""{StringExtensions.Truncate(pItem.Run.Text, MaxTruncateText, True)}""",
                                        .Slide = pItem.Slide,
                                        .Shape = pItem.Shape,
                                        .SortName = $" {CStr(pItem.Slide.SlideNumber).PadLeft(5, "0"c)} {pItem.Shape.UniqueNameLocationId} ",
                                        .TextRange = pItem.Run,
                                        .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                        .CanUndo = True,
                                        .Before = pItem.Name,
                                        .After = rfs.FontSlideTitle,
                                        .FixCommand = New ActionCommand(AddressOf Fix_PresentationFontFamilies)
                                        })
                Next
            Catch ex As System.Exception
                Call CommonBL.SaveLog("ERROR", LogType.Proofing, "Find_PresentationFontFamilies " & ex.ToString, False)
            End Try
        End Sub

        Private Sub Fix_PresentationFontFamilies(actionCmd As ActionCommand)
            ' Shares Fix_FontReplace, which swaps between Before and After, so the same command
            ' applies and undoes.
            Fix_FontReplace(actionCmd)
        End Sub

        ''' <summary>
        '''     Finds Font mistakes
        ''' </summary>
        Private Sub Find_PresentationFontFamiliesNotTemplate(rs As RuleSlides)
            Try
                ' Progress moves once for the whole rule, not per slide.
                IncrementProgress()

                Dim defaultFont As String = ""
                Dim MinorFont As String = FindConfigItemByKey(Id_DefaultFont).Value
                Dim MajorFont As String = FindConfigItemByKey(Id_SlideTitleFont).Value

                ' A configured font ending with bodyTextIdentifier or headingTextIdentifier marks
                ' that slot for theme handling. The suffix is stripped to get the plain font name,
                ' and without it the value is used unchanged.
                Dim bodyReplaceFontTo = MinorFont.EndsWith(CommonBL.bodyTextIdentifier)
                Dim MinorFontWithout = If(bodyReplaceFontTo, MinorFont.Substring(0, MinorFont.Length - CommonBL.bodyTextIdentifier.Length), MinorFont)
                Dim titleReplaceFontTo = MajorFont.EndsWith(CommonBL.headingTextIdentifier)
                Dim MajorFontWithout = If(titleReplaceFontTo, MajorFont.Substring(0, MajorFont.Length - CommonBL.headingTextIdentifier.Length), MajorFont)

                ' Only the presentation's main slide master theme is changed below.
                Dim ThemeFontScheme = AddinCore.Appl.ActivePresentation.SlideMaster.Theme.ThemeFontScheme

                Dim rfs As RunsStatistics = Nothing

                Try
                    'China Themes, etc.
                    If bodyReplaceFontTo Then
                        'Fix couldn't work to undo
                        If defaultFont = "" Then defaultFont = CommonBL.FontListUnused(True).First
                        ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name = defaultFont
                    End If
                    If titleReplaceFontTo Then
                        If defaultFont = "" Then defaultFont = CommonBL.FontListUnused(True).First
                        ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name = defaultFont
                    End If
                    'Must be placed here
                    rfs = FontManager(rs) 'Get statistics about fonts
                Catch ex As System.Exception
                Finally
                    ' Runs even when FontManager throws, and sets the slots to the stripped
                    ' configured names rather than to what they held before. An exception in the
                    ' Try is swallowed and rfs stays Nothing.
                    If titleReplaceFontTo Then
                        ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name = MajorFontWithout
                    End If
                    If bodyReplaceFontTo Then
                        ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name = MinorFontWithout
                    End If
                End Try

                For Each pItem As FontItem In rfs.RunsItems
                    Dim bMistake = False

                    Dim bIsTitleShape = pItem.IsTitleShape
                    Dim replaceFontTo As String = ""

                    If pItem.Name = defaultFont Then
                    End If
                    ' Flagged slots: any name other than defaultFont is a mistake, and the target
                    ' is the theme's body or heading font name. Other cases compare with the
                    ' configured font, and replaceFontTo stays "". Example: no flags, MajorFont
                    ' "Georgia", a title range in Arial is flagged with After "", so the fix later
                    ' falls back to the Id_SlideTitleFont value.
                    If Not bIsTitleShape AndAlso bodyReplaceFontTo Then
                        If pItem.Name <> defaultFont Then
                            bMistake = True
                            replaceFontTo = ReplaceFont.ThemeFontName(ReplaceFont.FontType.Body, MsoFontLanguageIndex.msoThemeLatin)
                        End If
                    ElseIf bIsTitleShape AndAlso titleReplaceFontTo Then
                        If pItem.Name <> defaultFont Then
                            bMistake = True
                            replaceFontTo = ReplaceFont.ThemeFontName(ReplaceFont.FontType.Headings, MsoFontLanguageIndex.msoThemeLatin)
                        End If
                    ElseIf pItem.Name <> If(bIsTitleShape, MajorFont, MinorFontWithout) Then
                        bMistake = True
                    End If

                    If bMistake Then
                        Try
                            ' The size is shown rounded, for example 10.56 becomes "10.6".
                            Dim s = FormatNumberAsString(pItem.Run.Characters(0).Font.Size)
                            AddFinding(rs, New FindingItem With
                                                {
                                                .GroupName = $"{If(pItem.IsTitleShape, "Title", "Pres")} font name: {pItem.Name} {s}pt → {If(pItem.IsTitleShape, MajorFont, MinorFont)}",
                                                .GroupSort = $"{If(pItem.IsTitleShape, "Title", "Pres")} {pItem.Name} {s}pt", 'to sort differently
                                                .Name = $"""{StringExtensions.Truncate(pItem.Run.Text, MaxTruncateText, True)}""",
                                                .Slide = pItem.Slide,
                                                .Shape = pItem.Shape,
                                                .SortName = $" {CStr(pItem.Slide.SlideNumber).PadLeft(5, "0"c)} {pItem.Shape.UniqueNameLocationId} ",
                                                .TextRange = pItem.Run,
                                                .ShowMenuOptions = FindingItem.MenuOptions.Fix,
                                                .CanUndo = True,
                                                .Before = pItem.Run.Characters(0).Font.Name,
                                                .After = replaceFontTo,
                                                .FixCommand = New ActionCommand(AddressOf Fix_FontReplace)
                                                })
                        Catch ex As System.Exception
                            ' A failure on one range is logged and the remaining ranges are still
                            ' checked.
                            Call CommonBL.SaveLog("ERROR", LogType.Proofing, "Find_PFFNT " & ex.ToString, False)
                        End Try
                    End If
                Next

            Catch ex As System.Exception
                Call CommonBL.SaveLog("ERROR", LogType.Proofing, "Find_PresentationFontFamiliesNotTemplate " & ex.ToString, False)
            End Try
        End Sub

        ''' <summary>
        ''' Math.Round uses banker's rounding here, so 10.25 gives "10.2". The format drops a
        ''' trailing zero, so 12.0 gives "12".
        ''' </summary>
        Private Function FormatNumberAsString(number As Double) As String
            Dim roundedValue = Math.Round(number, 1)
            Return roundedValue.ToString("0.#")
        End Function

        ''' <summary>
        ''' Toggles a finding. When Fixed, Before is restored; otherwise After is applied, or the
        ''' configured title or body font when After is empty. Whether the shape is a title is
        ''' checked again at fix time.
        ''' </summary>
        Private Sub Fix_FontReplace(actionCmd As ActionCommand)
            Try
                Dim fi = actionCmd.FindingItem
                ' Exits without toggling when the finding's shape or slide no longer exists.
                If Not CheckShapeSlideExists(fi) Then Exit Sub

                If fi.Fixed Then
                    fi.TextRange.Font.Name = fi.Before
                Else
                    If fi.Shape.IsTitle(fi.Slide) Then
                        fi.TextRange.Font.Name = If(fi.After <> "", fi.After, FindConfigItemByKey(Id_SlideTitleFont).Value)
                    Else
                        fi.TextRange.Font.Name = If(fi.After <> "", fi.After, FindConfigItemByKey(Id_DefaultFont).Value)
                    End If
                End If
                ' Flipped only after the font change succeeds. An exception leaves Fixed unchanged
                ' because errors are swallowed before this line.
                fi.Fixed = Not fi.Fixed
            Catch ex As System.Exception
            End Try
        End Sub


        Private Sub Fix_TODO(actionCmd As ActionCommand)
        End Sub

        Private Sub Fix_DoNothing(actionCmd As ActionCommand)

        End Sub


        ''' <summary>
        ''' Empties both finding collections and resets the inspected count before a new run.
        ''' </summary>
        Friend Sub ClearResults()
            FindingsByRules.Clear()
            FindingsBySlides.Clear()
            InspectedCount = 0
        End Sub

    End Class

End Namespace
