Imports System.Windows.Forms
Imports NetOffice.OfficeApi
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.ViewModels
Imports Shape = NetOffice.PowerPointApi.Shape

' The task panes, the colour commands and picker, the charts and their pane,
' the proofing run and the slide-elements toolbox with its guides.
Public Class PaneColourChartTests
    Implements IDisposable

    ' The chart pane's licence setting is stored: each test leaves it as it found it.
    Private ReadOnly _licenceSetting As Integer = Global.QuaveVan.My.MySettings.Default.Licencetype

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test and disposes it afterwards. The
    ''' licence type read when this instance was built is therefore written back after every test.
    ''' Only the licence type is restored here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Settings.Licencetype = _licenceSetting
    End Sub

    ''' <summary>
    ''' Every settings read and write in these tests goes through this one shared default instance.
    ''' A value changed in one test is what the next test sees unless something puts it back.
    ''' </summary>
    Private Shared ReadOnly Property Settings As Global.QuaveVan.My.MySettings
        Get
            Return Global.QuaveVan.My.MySettings.Default
        End Get
    End Property

    ''' <summary>The chart pane needs a licence whose mode is Power (58).</summary>
    Private Shared Sub LicensedForCharts()
        ' Licencetype is written after Licensed(58) returns, so 2 is the value in place whatever
        ' that call left there. Dispose later writes the original value back.
        Licensed(58)
        Settings.Licencetype = 2
    End Sub

    ''' <summary>A clustered column chart of two series (Sales, Costs) over four quarters.</summary>
    Private Shared Function ChartShape(slide As Slide, Optional costs As Double() = Nothing) As Shape
        ' The box is always named "Chart 1" and is 400 by 300 points at (50, 50). Setting HasChart
        ' gives it a chart whose data workbook the next lines fill.
        Dim shp = Box(slide, 50, 50, 400, 300, "Chart 1")
        shp.HasChart = MsoTriState.msoTrue
        shp.Chart.ChartType = XlChartType.xlColumnClustered
        ' Data layout on the first worksheet: row 1 holds the series names in B and C, A2:A5 the
        ' quarters, and B2:C5 the values.
        Dim sheet As NetOffice.ExcelApi.Worksheet = shp.Chart.ChartData.Workbook.Worksheets(1)
        sheet.Range("B1").Value = "Sales"
        sheet.Range("C1").Value = "Costs"
        Dim sales = {10.0, 20.0, 15.0, 5.0}
        ' The default costs give quarter totals of 15, 24, 18 and 7 (10+5, 20+4, 15+3, 5+2).
        ' Callers pass negative costs to build data the converters must refuse or must draw as
        ' falls.
        costs = If(costs, {5.0, 4.0, 3.0, 2.0})
        For i = 0 To 3
            ' For i = 0, row 2 gets "Q1", 10 and the first cost; for i = 3, row 5 gets "Q4", 5 and
            ' the last cost. Together they fill exactly the range A1:C5 named next.
            sheet.Range("A" & (i + 2)).Value = "Q" & (i + 1)
            sheet.Range("B" & (i + 2)).Value = sales(i)
            sheet.Range("C" & (i + 2)).Value = costs(i)
        Next
        ' By columns, B and C become the two series named by row 1, and column A gives the
        ' categories. The marimekko test expects this exact range string back in the
        ' ORIGINALSOURCE tag.
        shp.Chart.SetSourceData("='Sheet1'!$A$1:$C$5", XlRowCol.xlColumns)
        Return shp
    End Function

    Private Shared Function AllSeries(shp As Shape) As List(Of Series)
        ' SeriesCollection is cast to IEnumerable so LINQ can copy it into a list. Index 0 is the
        ' first series in the collection's order, which the assertions on base, step and total
        ' series rely on.
        Return CType(shp.Chart.SeriesCollection, IEnumerable).Cast(Of Series).ToList()
    End Function

    Private Shared Function Labels(ser As Series) As List(Of String)
        Dim dl As DataLabels = ser.DataLabels()
        ' Data labels are numbered from 1, so Range(1, Count) covers each point once, and list
        ' index 0 belongs to point 1.
        Return Enumerable.Range(1, dl.Count).Select(Function(i) dl(i).Text).ToList()
    End Function


    ''' <summary>Pumps the program's own timers until the condition holds (or the time is up).</summary>
    Private Shared Function WaitFor(condition As Func(Of Boolean), Optional ms As Integer = 3000) As Boolean
        ' Application.DoEvents runs the queued window messages, Windows Forms timer ticks among
        ' them, on the test's own thread. Without it, a timer-driven change could never happen
        ' while this loop sleeps.
        Dim sw = Stopwatch.StartNew()
        While Not condition() AndAlso sw.ElapsedMilliseconds < ms
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        ' The condition is checked once more after the loop, so a change that lands during the
        ' last sleep still counts. Tests that expect nothing to happen assert False after the full
        ' wait, e.g. 1500 ms in about 75 polls of 20 ms.
        Return condition()
    End Function

#Region "Panes"
    <Fact>
    Public Sub ThePaneTogglesShowAndHideTheirPanes()
        NewDeck()
        LicensedForCharts()
        ' Each toggle id is paired with a function rather than a pane. The active window's pane is
        ' looked up again after every click and may only exist once a click has made it; ?.Visible
        ' gives Nothing while there is no pane.
        For Each t In {("ShapesPaneToggle", New Func(Of _CustomTaskPane)(Function() AddinCore.coreShapeTools.GetActiveWindowTaskPane())),
                       ("GalleryPaneToggle", New Func(Of _CustomTaskPane)(Function() AddinCore.coreGalleryTools.GetActiveWindowTaskPane())),
                       ("ChartPaneToggle", New Func(Of _CustomTaskPane)(Function() AddinCore.coreChartTools.GetActiveWindowTaskPane()))}
            ' Three clicks, with no assumption about the starting state. The first click leaves
            ' some visibility, the second must flip it, and the third must flip it back. HasValue
            ' checks that a pane exists after the first click.
            Click(t.Item1)
            Dim first = t.Item2()?.Visible
            Click(t.Item1)
            Dim second = t.Item2()?.Visible
            Click(t.Item1)
            Assert.True(first.HasValue, t.Item1)
            Assert.NotEqual(first, second)
            Assert.Equal(first, t.Item2()?.Visible)
        Next
    End Sub

    <Fact>
    Public Sub ASlideShowHidesThePanesAndTheEndOfTheShowBringsThemBack()
        Dim pres = NewDeck()
        LicensedForCharts()
        Dim shapesPane = Function() AddinCore.coreShapeTools.GetActiveWindowTaskPane()
        ' The pane was made before the licence was set: the first click may only line it up.
        For i = 1 To 2
            ' The loop clicks at most twice, and only while the pane is not shown, so a pane that
            ' is already visible is never hidden by it.
            If Not If(shapesPane()?.Visible, False) Then Click("ShapesPaneToggle")
        Next
        Assert.True(shapesPane().Visible)

        ' No messages are pumped between these calls and the assertions. The panes must therefore
        ' be hidden by the time the begin call returns and shown again by the time the end call
        ' returns.
        App.HostSlideShowBegin(pres)
        Assert.False(shapesPane().Visible)

        App.HostSlideShowEnd()
        Assert.True(shapesPane().Visible)
    End Sub
#End Region

#Region "Colour commands and the colour picker"
    <Fact>
    Public Sub CycleAccentColorGivesTheFillTheNextAccent()
        Dim pres = NewDeck()
        ' The fill is set to a theme slot, not an RGB value, so the command has an accent to step
        ' from: Accent 3 becomes Accent 4.
        Dim r = Box(pres.Slides(1), 10, 10, 50, 40)
        r.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent3
        ' The selection is made before the click, because the command acts on the shapes selected
        ' at that moment.
        SelectShapes(r)
        Licensed()
        Click("CycleAccentColor")
        Assert.Equal(MsoThemeColorIndex.msoThemeColorAccent4, r.Fill.ForeColor.ObjectThemeColor)
    End Sub

    <Fact>
    Public Sub CycleAccentColorStartsAgainAfterTheSixthAccentAndFromAnyOtherColour()
        Dim pres = NewDeck()
        Dim last = Box(pres.Slides(1), 10, 10, 50, 40)
        last.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent6
        Dim plain = Box(pres.Slides(1), 100, 10, 50, 40)
        ' plain carries an RGB fill with no theme slot, yet one click gives both selected shapes
        ' Accent 1. Accent 6 wraps round to the first accent, and a non-accent colour starts there
        ' too.
        plain.Fill.ForeColor.RGB = &H123456
        SelectShapes(last, plain)
        Licensed()
        Click("CycleAccentColor")
        Assert.Equal(MsoThemeColorIndex.msoThemeColorAccent1, last.Fill.ForeColor.ObjectThemeColor)
        Assert.Equal(MsoThemeColorIndex.msoThemeColorAccent1, plain.Fill.ForeColor.ObjectThemeColor)
    End Sub

    <Fact>
    Public Sub AddShapesWithAllColorTintsAndShadesDrawsAComputedAndAThemeBoundGrid()
        Dim pres = NewDeck()
        Licensed()
        ' The 144 shapes are twelve columns by twelve rows. Six rows form the computed grid at
        ' tops 100 to 250 and six the theme-bound grid at tops 300 to 450, each step 30 points.
        Click("AddShapesWithAllColorTintsAndShades")
        Dim shapes = pres.Slides(1).Shapes.Cast(Of Shape).ToList()
        Assert.Equal(144, shapes.Count)
        ' Column 0 is Dark 1: at the top its untinted colour, at y=300 bound to the theme slot.
        Dim dark1 = pres.SlideMaster.Theme.ThemeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeDark1).RGB
        ' Single fails unless exactly one shape sits at each position, so the two grids must not
        ' overlap. With twelve columns the lefts run 100, 130 and so on up to 430.
        Dim computed = shapes.Single(Function(s) s.Left = 100 AndAlso s.Top = 100)
        Dim bound = shapes.Single(Function(s) s.Left = 100 AndAlso s.Top = 300)
        ' The top-left computed shape carries the plain Dark 1 RGB of the master's theme. Its
        ' counterpart 200 points lower is bound to the theme slot itself.
        Assert.Equal(dark1, computed.Fill.ForeColor.RGB)
        Assert.Equal(MsoThemeColorIndex.msoThemeColorDark1, bound.Fill.ForeColor.ObjectThemeColor)
        ' Twelve columns 30pt apart, six rows in each grid.
        Assert.Equal(Enumerable.Range(0, 12).Select(Function(i) 100.0F + 30 * i), shapes.Select(Function(s) s.Left).Distinct().OrderBy(Function(v) v))
        Assert.Equal(Enumerable.Range(0, 6).Select(Function(i) 100.0F + 30 * i).Concat(Enumerable.Range(0, 6).Select(Function(i) 300.0F + 30 * i)),
                     shapes.Select(Function(s) s.Top).Distinct().OrderBy(Function(v) v))
    End Sub

    <Fact>
    Public Sub LockPaletteLocksThePaletteAndToggleIconsSizeStepsThroughTheSizes()
        NewDeck()
        Licensed()
        ' _palette is read directly and compared with its own starting value, so the check holds
        ' whether the palette started locked or not. Two clicks return it to that value.
        Dim locked = AddinCore.coreColorTools._palette.IsLocked
        Click("LockPalette")
        Assert.Equal(Not locked, AddinCore.coreColorTools._palette.IsLocked)
        Click("LockPalette")
        Assert.Equal(locked, AddinCore.coreColorTools._palette.IsLocked)

        ' Starting from Small, three clicks visit Large, Medium and Small. The sizes step
        ' downwards, wrap from Small to Large, and end where they began.
        Settings.PanelIconsSize = Global.QuaveVan.GUI.PanelIconsSizes.Small
        Dim sizes As New List(Of Global.QuaveVan.GUI.PanelIconsSizes)
        For i = 1 To 3
            Click("ToggleIconsSize")
            sizes.Add(Settings.PanelIconsSize)
        Next
        Assert.Equal({Global.QuaveVan.GUI.PanelIconsSizes.Large, Global.QuaveVan.GUI.PanelIconsSizes.Medium, Global.QuaveVan.GUI.PanelIconsSizes.Small}, sizes.ToArray())
    End Sub

    <Fact>
    Public Sub TheColourPickerDropDownPicksTheColourOfItsButton()
        Dim pres = NewDeck()
        Dim tshp = pres.Slides(1).Shapes.AddTable(3, 3, 50, 50, 300, 120)
        SelectShapes(tshp)
        Licensed()
        Dim changed As New List(Of String)
        Dim picked As Boolean
        ' The start leaves a quit message behind that would close the next modal window at once.
        Application.DoEvents()
        ' Each call of the first lambda does one step, chosen by which windows are visible at that
        ' moment. It opens the drop-down, then clicks the swatch, then accepts the dialog. The
        ' second lambda opens the table format dialog through ExpressFormat.
        Ticking(150, Sub()
                        Dim dlg = Application.OpenForms.OfType(Of TableFormatOptions)().FirstOrDefault(Function(f) f.Visible)
                        If dlg Is Nothing Then Return
                        ' Single insists that the dialog has exactly one picker button with this
                        ' name.
                        Dim btn = AllControls(dlg).OfType(Of ColorPickerButton)().Single(Function(b) b.Name = "ColorHeaderUnderline")
                        Dim dd = Application.OpenForms.OfType(Of ColorPickerDropDown)().FirstOrDefault(Function(f) f.Visible)
                        If picked Then
                            dlg.AcceptButton.PerformClick()
                        ElseIf dd Is Nothing Then
                            ' The handler records the colour's text whenever the button reports a
                            ' change. The assertion after the run expects exactly one entry,
                            ' "Accent2".
                            AddHandler btn.ColorChanged, Sub() changed.Add(btn.ColorDef.ToText(False, False, True))
                            btn.PerformClick()
                        Else
                            ' A click on the Accent 2 swatch, as the user makes it.
                            Dim swatch = AllControls(dd).OfType(Of ColorPickerColorIcon)().First(Function(i) i.Value = "Accent2,0")
                            ' OnClick is protected on Control, so it is reached through
                            ' reflection. Calling it raises the swatch's Click event the way a
                            ' mouse click does.
                            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(swatch, {EventArgs.Empty})
                            ' Setting picked makes the next step accept the dialog instead of
                            ' opening the drop-down again.
                            picked = True
                        End If
                    End Sub, Sub() Click("ExpressFormat"))
        Assert.Equal({"Accent2"}, changed)
        ' By this point the drop-down must have closed itself after the pick.
        Assert.False(Application.OpenForms.OfType(Of ColorPickerDropDown)().Any(Function(f) f.Visible))
        Dim accent2 = pres.SlideMaster.Theme.ThemeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent2).RGB
        ' Accepting the dialog writes the chosen colour to the table. The bottom border of cell
        ' (1, 2) must carry the RGB of the master theme's Accent 2.
        Assert.Equal(accent2, tshp.Table.Cell(1, 2).Borders(PpBorderType.ppBorderBottom).ForeColor.RGB)
    End Sub

    ' "Add more colors" keeps the colour with the presentation, where the drop-down finds it again.
    <Fact>
    Public Sub ACustomPresentationColourIsThereWhenTheDeckIsOpenedAgain()
        Dim pres = NewDeck()
        SelectShapes(pres.Slides(1).Shapes.AddTable(3, 3, 50, 50, 300, 120))
        Licensed()
        Dim colour = Drawing.Color.FromArgb(255, 10, 120, 200)
        Dim seen As New List(Of String)
        Application.DoEvents()
        Ticking(150, Sub()
                         ' The last visible open form is taken as the window on top. The steps
                         ' are: the format dialog with nothing seen yet, the drop-down, the colour
                         ' dialog, then the format dialog again, which is cancelled.
                         Dim top = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Visible)
                         If TypeOf top Is TableFormatOptions AndAlso seen.Count = 0 Then
                             Dim btn = AllControls(top).OfType(Of ColorPickerButton)().First()
                             ' The first picker button gets the custom colour before it is
                             ' clicked, so the drop-down has it when it opens.
                             btn.ColorDef = New Global.QuaveVan.Features.Colors.ColorExtensions.ColorDef(colour)
                             btn.PerformClick()
                         ElseIf TypeOf top Is TableFormatOptions Then
                             ' On the second visit the dialog is cancelled, so no table formatting
                             ' is applied. The custom colour must still have been kept with the
                             ' presentation.
                             DirectCast(top, TableFormatOptions).CancelButton.PerformClick()
                         ElseIf TypeOf top Is ColorPickerDropDown Then
                             ' All texts of the drop-down on its first showing are joined, so the
                             ' assertion can look for the colour section heading among them.
                             seen.Add(String.Join("|", AllTexts(top)))
                             ' Posted, so this tick ends before the colour dialog's loop begins.
                             top.BeginInvoke(Sub() GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(DirectCast(top, ColorPickerDropDown).MenuAddCustomColors, {EventArgs.Empty}))
                         ElseIf top IsNot Nothing Then
                             ' Any other visible form is the colour dialog. Its OK button is found
                             ' by its text with the mnemonic ampersand removed, so "&OK" matches
                             ' too.
                             AllControls(top).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                         End If
                     End Sub, Sub() Click("ExpressFormat"))
        Assert.Contains("QuaveVan Colors", seen(0))
        ' The deck is saved and opened again, so the colour has to survive the file and not just
        ' live in memory.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "qv-custom-colours.pptx")
        pres.SaveAs(file)
        pres.Close()
        Dim again = App.Presentations.Open(file)
        ' ExtraColors holds OLE colours with red in the low byte. For RGB (10, 120, 200) that is
        ' 10 + 120×256 + 200×65536 = 13137930.
        Assert.Equal(Drawing.ColorTranslator.ToOle(colour), again.ExtraColors(1))
        ' A new drop-down for an unrelated button is shown while the reopened deck is open. It
        ' must offer the colour as its first recent colour and show the recent panel.
        Using dd As New ColorPickerDropDown(New ColorPickerButton)
            dd.Show()
            Assert.Equal(colour.ToArgb(), dd.Recent1.ColorDef.Colour.ToArgb())
            Assert.True(dd.RecentColorPanel.Visible)
        End Using
    End Sub
#End Region

#Region "Charts"
    <Fact>
    Public Sub TheWaterfallButtonTurnsTheSelectedChartIntoAWaterfall()
        Dim pres = NewDeck()
        Dim shp = ChartShape(pres.Slides(1))
        LicensedForCharts()
        SelectShapes(shp)
        Click("waterfall_4")
        ' The conversion leaves three marks on the shape: a CHARTTYPE tag, stacked columns as the
        ' chart type, and a single custom XML part whose ChartType node says Waterfall.
        Assert.Equal("Waterfall", shp.Tags("CHARTTYPE"))
        Assert.Equal(XlChartType.xlColumnStacked, shp.Chart.ChartType)
        Dim part As CustomXMLPart = shp.CustomerData.Cast(Of CustomXMLPart).Single()
        Assert.Equal("Waterfall", part.SelectSingleNode("//ChartType").Text)
        ' Three stacked columns per series (base, bar, total) and the rest leader lines.
        Dim series = AllSeries(shp)
        Assert.Equal(6, series.Where(Function(s) s.ChartType = XlChartType.xlColumnStacked).Count())
        Assert.True(series.Skip(6).All(Function(s) s.ChartType = XlChartType.xlLine))
        Assert.Equal(MsoTriState.msoFalse, series(0).Format.Fill.Visible)
        ' The pane's waterfall defaults: tick marks on the value axis.
        Assert.Equal(CType(3, XlTickMark), CType(shp.Chart.Axes(XlAxisType.xlValue), Axis).MajorTickMark) ' xlTickMarkOutside
    End Sub

    <Fact>
    Public Sub TheMarimekkoButtonTurnsTheSelectedChartIntoAMarimekkoWithLabels()
        Dim pres = NewDeck()
        Dim shp = ChartShape(pres.Slides(1))
        LicensedForCharts()
        SelectShapes(shp)
        Click("marimekko_4")
        ' The marimekko keeps the range it started from, the exact string ChartShape passed to
        ' SetSourceData.
        Assert.Equal("Marimekko", shp.Tags("CHARTTYPE"))
        Assert.Equal("='Sheet1'!$A$1:$C$5", shp.Tags("ORIGINALSOURCE"))
        Assert.Equal(CType(77, XlChartType), shp.Chart.ChartType)
        Dim series = AllSeries(shp)
        ' The series keep their names. The x-values then come in pairs, the start and end of each
        ' column (0–15, 15–39, 39–57, 57–64), so eight points carry four categories.
        Assert.Equal({"Sales", "Costs"}, series.Select(Function(s) s.Name))
        ' Each category spans its running total: Q1 15, Q2 24, Q3 18, Q4 7.
        Assert.Equal({0.0, 15.0, 15.0, 39.0, 39.0, 57.0, 57.0, 64.0}, CType(series(0).XValues, Object()).Select(Function(v) CDbl(v)))
        ' The pane's "Abs.0 (%)" labels, the category total heading the last series.
        Assert.Equal("10.0 (67%)", Labels(series(0))(0))
        ' Sales' first point reads 10.0 (67%), since 10 of Q1's 15 is 66.7%. The second point, the
        ' far end of Q1's span, has an empty label. The last series puts the category total 15 on
        ' a line above 5.0 (33%).
        Assert.Equal("", Labels(series(0))(1))
        Assert.Equal("15.0" & vbCr & "5.0 (33%)", Labels(series(1))(0))
    End Sub

    <Fact>
    Public Sub ResetChartPointsAConvertedChartBackAtItsOriginalData()
        Dim pres = NewDeck()
        Dim shp = ChartShape(pres.Slides(1))
        LicensedForCharts()
        SelectShapes(shp)
        Click("marimekko_4")
        ' resetChart, run right after the conversion, must bring back both named series and the
        ' quarter texts as categories, in place of the numeric span ends.
        Click("resetChart")
        Dim series = AllSeries(shp)
        Assert.Equal({"Sales", "Costs"}, series.Select(Function(s) s.Name))
        Assert.Equal({"Q1", "Q2", "Q3", "Q4"}, CType(series(0).XValues, Object()).Select(Function(v) CStr(v)))
    End Sub

    <Fact>
    Public Sub TheChartPaneControlsFormatTheSelectedChart()
        Dim pres = NewDeck()
        Dim shp = ChartShape(pres.Slides(1))
        LicensedForCharts()
        SelectShapes(shp)
        Click("waterfall_4")
        ' The pane control is reached directly and its controls are set in code. The chart changes
        ' must then come from the controls' own change handlers.
        Dim cc = AddinCore.coreChartTools.GetActiveWindowTaskPaneControl()
        cc.GridlinesY.Checked = Not cc.GridlinesY.Checked
        cc.AxisLabelY.Text = "EUR m"
        cc.cbLegend.Text = "Top"
        cc.trckBarGap.Value = 3
        ' Setting Value does not raise Scroll, so the Scroll handler is invoked through
        ' reflection, as a drag would invoke it. Position 3 must come out as a gap width of 150,
        ' both on the chart group and in the BarGap node of the shape's XML part.
        cc.GetType().GetMethod("trckBarGap_Scroll", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cc, {cc.trckBarGap, EventArgs.Empty})
        Dim y As Axis = shp.Chart.Axes(XlAxisType.xlValue)
        ' The gridline check compares with the box after it was flipped, so it holds whichever
        ' state the pane started in.
        Assert.Equal(cc.GridlinesY.Checked, y.HasMajorGridlines)
        Assert.True(y.HasTitle)
        Assert.Equal("EUR m", y.AxisTitle.Caption)
        Assert.Equal(XlLegendPosition.xlLegendPositionTop, shp.Chart.Legend.Position)
        Assert.Equal(150, CType(shp.Chart.ChartGroups(1), ChartGroup).GapWidth)
        Assert.Equal("150", shp.CustomerData.Cast(Of CustomXMLPart).Single().SelectSingleNode("//BarGap").Text)
    End Sub

    ''' <summary>The chart pane shown for a chart with axis borders and tick marks, then for a chart with neither and no axis labels.</summary>
    Private Shared Function PaneAfterAPlainChart() As ChartControl
        ' Both charts come from ChartShape. marked gets hairline borders and outside tick marks on
        ' both axes, while plain only loses its tick labels.
        Dim pres = NewDeck()
        Dim marked = ChartShape(pres.Slides(1)), plain = ChartShape(pres.Slides(1))
        For Each t In {XlAxisType.xlCategory, XlAxisType.xlValue}
            Dim ax As Axis = marked.Chart.Axes(t)
            ax.Border.LineStyle = XlBorderWeight.xlHairline
            ax.MajorTickMark = CType(3, XlTickMark) ' xlTickMarkOutside
            CType(plain.Chart.Axes(t), Axis).TickLabelPosition = XlTickLabelPosition.xlTickLabelPositionNone
        Next
        LicensedForCharts()
        ' The pane is shown for marked first and then for plain. Its boxes must be refreshed from
        ' plain rather than keep marked's checked state.
        For Each shp In {marked, plain}
            SelectShapes(shp)
            AddinCore.coreChartTools.Show()
        Next
        Return AddinCore.coreChartTools.GetActiveWindowTaskPaneControl()
    End Function

    <Fact>
    Public Sub TheCategoryAxisBoxesClearForAChartWithoutBorderLabelsOrTicks()
        Dim cc = PaneAfterAPlainChart()
        ' Or over the three boxes is False only when all three are clear.
        Assert.False(cc.BorderX.Checked Or cc.LabelsX.Checked Or cc.TicksX.Checked)
    End Sub

    <Fact>
    Public Sub TheValueAxisBoxesClearForAChartWithoutBorderLabelsOrTicks()
        Dim cc = PaneAfterAPlainChart()
        Assert.False(cc.BorderY.Checked Or cc.LabelsY.Checked Or cc.TicksY.Checked)
    End Sub

    <Fact>
    Public Sub TheFontSpinButtonWithAnEmptyFontSizeDoesNothingAndIsReadyAgain()
        Dim pres = NewDeck()
        SelectShapes(ChartShape(pres.Slides(1)))
        LicensedForCharts()
        AddinCore.coreChartTools.Show()
        Dim cc = AddinCore.coreChartTools.GetActiveWindowTaskPaneControl()
        cc.FontSize.Text = ""
        ' Setting the spin value to 1 fires its handler with no font size to change. The handler
        ' must put the value back to 0, since ValueChanged only fires on a change and the next
        ' press must register again. The size text stays empty.
        cc.NumericUpDown1.Value = 1
        Assert.Equal(0D, cc.NumericUpDown1.Value)
        Assert.Equal("", cc.FontSize.Text)
    End Sub

    ''' <summary>The texts of the message boxes the click shows.</summary>
    Private Shared Function Said(id As String) As List(Of String)
        ' The start leaves a quit message behind that would close the next modal window at once.
        Application.DoEvents()
        Return Answering("OK", Sub() Click(id))
    End Function

    <Fact>
    Public Sub ChartConversionsRefuseDataTheyCannotDrawAndSaySo()
        Dim pres = NewDeck()
        ' Costs as negative steps that take the running total below zero.
        Dim shp = ChartShape(pres.Slides(1), {-15.0, -30.0, -20.0, -10.0})
        LicensedForCharts()
        SelectShapes(shp)
        ' The quarter sums are -5, -10, -5 and -5 (10-15, 20-30, 15-20, 5-10), so the running
        ' total is below zero from Q1 on. The marimekko refuses the negative costs outright.
        Assert.Contains(Said("waterfall_4"), Function(s) s.Contains("sum goes below zero"))
        Assert.Contains(Said("marimekko_4"), Function(s) s.Contains("negative values"))
        ' Both refusals leave the chart untouched: it has no type tag and is still clustered
        ' columns.
        Assert.Equal("", shp.Tags("CHARTTYPE"))
        Assert.Equal(XlChartType.xlColumnClustered, shp.Chart.ChartType)

        ' A second deck holds only a plain box and no chart. The waterfall button's message still
        ' names the chart type.
        Dim other = NewDeck()
        Box(other.Slides(1), 10, 10, 50, 40)
        Assert.Contains(Said("waterfall_4"), Function(s) s.Contains("Waterfall"))
    End Sub

    <Fact>
    Public Sub AChartThatCannotBeAWaterfallIsReportedThoughTheNextOneInTheSelectionCan()
        Dim pres = NewDeck()
        Dim falling = ChartShape(pres.Slides(1), {-15.0, -30.0, -20.0, -10.0})
        Dim fine = ChartShape(pres.Slides(1))
        ' The selection order puts the falling chart first. The converter must report it and still
        ' go on to convert the chart after it.
        SelectShapes(falling, fine)
        ' Straight through the converter: the chart pane, one for all decks here, is left as it was.
        Assert.Contains("sum goes below zero", New WaterfallHelperClass(App).convertToWaterFall())
        Assert.Equal("Waterfall", fine.Tags("CHARTTYPE"))
    End Sub

    ' Seven quarters: row 8 of the data sheet is the user's seventh quarter and stays as it was.
    <Fact>
    Public Sub AWaterfallOfSevenCategoriesLeavesTheirDataAsItWas()
        Dim pres = NewDeck()
        Dim shp = ChartShape(pres.Slides(1))
        Dim sheet As NetOffice.ExcelApi.Worksheet = shp.Chart.ChartData.Workbook.Worksheets(1)
        ' Rows 6 to 8 add Q5 to Q7; for r = 8 that is A8 "Q7", B8 16 and C8 1.
        For r = 6 To 8
            sheet.Range("A" & r).Value = "Q" & (r - 1)
            sheet.Range("B" & r).Value = r * 2.0
            sheet.Range("C" & r).Value = 1.0
        Next
        shp.Chart.SetSourceData("='Sheet1'!$A$1:$C$8", XlRowCol.xlColumns)
        SelectShapes(shp)
        ' An empty return string means no message. Afterwards B8 and C8 must still hold 16 and 1,
        ' so whatever the converter writes to the sheet stays clear of row 8.
        Assert.Equal("", New WaterfallHelperClass(App).convertToWaterFall())
        Assert.Equal({16.0, 1.0}, {CDbl(sheet.Range("B8").Value), CDbl(sheet.Range("C8").Value)})
    End Sub
#End Region

#Region "Proofing"
    ''' <summary>An empty shape and an invisible one on slide 1; a 6pt run and a sticky note on slide 2.</summary>
    Private Shared Function DeckWithFaults(ByRef small As Shape) As Presentation
        ' Mono's settings store loses unchanged values over repeated saves (see the report).
        If Settings.LastSessionMeasurementMetricSet = "" Then Settings.LastSessionMeasurementMetricSet = "False"
        ' The deck has two slides. Slide 1 gets the empty and hidden boxes, and slide 2 the small
        ' text and the note.
        Dim pres = NewDeck(2)
        Dim empty = Box(pres.Slides(1), 10, 10, 50, 40, "Empty box")
        ' With no fill, no line and no text, the box has nothing to show, which makes it the
        ' empty-shape case.
        empty.Fill.Visible = MsoTriState.msoFalse
        empty.Line.Visible = MsoTriState.msoFalse
        Dim hidden = Box(pres.Slides(1), 100, 10, 50, 40, "Hidden box")
        ' The hidden box has text, so it is found as invisible and not also as empty. The Single
        ' over the empty-shape group below relies on that.
        hidden.TextFrame.TextRange.Text = "secret"
        hidden.Visible = MsoTriState.msoFalse
        small = Box(pres.Slides(2), 10, 100, 200, 40, "Small text")
        small.TextFrame.TextRange.Text = "Tiny words"
        small.TextFrame.TextRange.Font.Size = 6
        ' The small shape is selected before the sticky note is added, and the tests expect the
        ' note on slide 2.
        SelectShapes(small)
        Licensed()
        Click("AddStickyNote")
        Return pres
    End Function

    ''' <summary>
    ''' The view model as the proofing view makes it, run by the view's Run button; options (key, value, ...)
    ''' are set in the Options tab for this run only (the saved settings get their values back).
    ''' </summary>
    Private Shared Function Run(ParamArray options As String()) As vmProofing
        ' The options are key and value pairs: Run(Id_FullStopBullet, "True") sets one row.
        ' Integer division drops a trailing key that has no value, and Single throws for a key
        ' that no configuration row has.
        Dim vm As New vmProofing With {.ShowFindingsBySlide = True}
        vm.AllSlidesOption = True
        vm.LoadRules()
        Dim rows = Enumerable.Range(0, options.Length \ 2).Select(Function(i) vm.Configurations.Single(Function(c) c.Key = options(2 * i))).ToList()
        Dim saved = rows.Select(Function(c) c.Value).ToList()
        For i = 0 To rows.Count - 1
            rows(i).Value = options(2 * i + 1)
        Next
        ' The run goes through the same command the Run button uses. The old values are written
        ' back before SaveRuleSelection, while the findings stay in the returned view model.
        vm.RunProofFindings.Execute(Nothing)
        For i = 0 To rows.Count - 1
            rows(i).Value = saved(i)
        Next
        vm.SaveRuleSelection()
        Return vm
    End Function

    Private Shared Function Found(vm As vmProofing, ruleId As String) As List(Of FindingItem)
        ' The rules are grouped by category. The flattened list is searched by Id, and Single
        ' throws if the id is missing or appears twice.
        Return vm.Rules.SelectMany(Function(c) c.Items).Single(Function(r) r.Id = ruleId).FindingsItems
    End Function

    Private Shared Function Groups(cat As FindingCategory) As IEnumerable(Of FindingGroupItem)
        ' Each category holds sub-items, and their items are the finding groups. The two levels
        ' are flattened into one sequence of groups.
        Return cat.Items.SelectMany(Function(s) s.Items)
    End Function

    <Fact>
    Public Sub TheProofingRunListsTheFindingsBySlideAndByRule()
        Dim small As Shape = Nothing
        DeckWithFaults(small)
        Dim vm = Run()

        ' By slide, there is one category per slide, named "Slide n". The groups are named after
        ' the finding and its action, and their items after the shape.
        Assert.Equal({"Slide 1", "Slide 2"}, vm.FindingsBySlides.Select(Function(c) c.Name))
        Dim slide1 = Groups(vm.FindingsBySlides(0)).ToList()
        Dim slide2 = Groups(vm.FindingsBySlides(1)).ToList()
        Assert.Equal("Empty box", slide1.Single(Function(g) g.Name = "Empty shape → delete").Items.Single().Name)
        Assert.StartsWith("Hidden box", slide1.Single(Function(g) g.Name = "Invisible shape → delete").Items.Single().Name)
        Assert.Contains(slide2, Function(g) g.Name.StartsWith("Body font size 6pt → "))
        Assert.Contains(slide2, Function(g) g.Name = "Sticky note → delete")

        ' By rule, the same groups fall under category names: the empty, invisible and sticky-note
        ' findings under Confidentiality, and the small size under Fonts & Titles.
        Dim byRule = vm.FindingsByRules.ToDictionary(Function(c) c.Name, Function(c) Groups(c).Select(Function(g) g.Name).ToList())
        Assert.Contains("Empty shape → delete", byRule("Confidentiality"))
        Assert.Contains("Invisible shape → delete", byRule("Confidentiality"))
        Assert.Contains("Sticky note → delete", byRule("Confidentiality"))
        Assert.Contains(byRule("Fonts & Titles"), Function(n) n.StartsWith("Body font size 6pt → "))
    End Sub

    <Fact>
    Public Sub AProofingFixSetsTheSmallTextToTheMinimumSizeAndAgainUndoesIt()
        Dim small As Shape = Nothing
        DeckWithFaults(small)
        Dim vm = Run()
        Dim finding = Groups(vm.FindingsBySlides.Single(Function(c) c.Name = "Slide 2")).
            Single(Function(g) g.Name.StartsWith("Body font size 6pt")).Items.Single()

        ' The Fix button: the finding's command with the finding as parameter.
        finding.FixCommand.Execute(finding)
        ' After the first Execute, Fixed is True and After holds the size applied, at least 10
        ' points, which the text must now have.
        Assert.True(finding.Fixed)
        Assert.True(CSng(finding.After) >= 10)
        Assert.Equal(CSng(finding.After), small.TextFrame.TextRange.Font.Size)

        ' The same command on an applied finding reverts it: Fixed goes back to False and the text
        ' back to 6 points.
        finding.FixCommand.Execute(finding)
        Assert.False(finding.Fixed)
        Assert.Equal(6.0F, small.TextFrame.TextRange.Font.Size)
    End Sub

    <Fact>
    Public Sub AThemeColourSetAsRGBIsFoundOnASlideOfTheSecondDesign()
        Dim pres = NewDeck(2)
        ' A second design with its own Accent 1 for slide 2 (the stand-in adds a design only from within).
        Dim friendCall = Function(o As Object, name As String) o.GetType().GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(o, {"Blank"})
        Dim second = DirectCast(friendCall(pres.Designs, "NewDesign"), NetOffice.PowerPointApi.Design)
        friendCall(second.SlideMaster.CustomLayouts, "AddLayout")
        pres.Slides(2).Design = second
        ' Only the second design gets this Accent 1 value. The picture's fill below uses the same
        ' RGB as a plain colour, which is the case ColorThemeRGB looks for.
        second.SlideMaster.Theme.ThemeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent1).RGB = &H563412
        ' A picture with a background fill: the colour rules check the fills of shapes without text.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "dot.png")
        ' A 2×2 bitmap is saved only so that there is a picture file to insert.
        Using bmp As New Drawing.Bitmap(2, 2)
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim pic = pres.Slides(2).Shapes.AddPicture(file, MsoTriState.msoFalse, MsoTriState.msoTrue, 10, 10, 100, 60)
        pic.Fill.Visible = MsoTriState.msoTrue
        pic.Fill.ForeColor.RGB = &H563412
        Licensed()

        Dim vm As New vmProofing With {.ShowFindingsBySlide = True}
        vm.AllSlidesOption = True
        vm.LoadRules()
        Dim rule = vm.Rules.SelectMany(Function(c) c.Items).Single(Function(r) r.Id = "ColorThemeRGB")
        ' Only this rule is switched on for these runs. Finally switches it off and saves the
        ' selection, so later runs do not include it.
        rule.RunRule = True
        Try
            vm.RunProofFindings.Execute(Nothing)
            Assert.Contains(rule.FindingsItems, Function(f) f.Shape Is pic)
            ' The master colours of slide 2 must show the second design's Accent 1, not the first
            ' design's.
            Assert.Equal(&H563412, CInt(ProofingLib.Other.FixList.GetDesignMasterColors(pres.Slides(2))(4).Value.RGB))
            ' The theme changed since: the next inspection reads the new colour.
            second.SlideMaster.Theme.ThemeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent1).RGB = &H123456
            ' The theme and the fill change together to a new value, and the second run must still
            ' find the picture. The colours are therefore read again on each run rather than kept
            ' from the first.
            pic.Fill.ForeColor.RGB = &H123456
            vm.RunProofFindings.Execute(Nothing)
            Assert.Contains(rule.FindingsItems, Function(f) f.Shape Is pic)
        Finally
            rule.RunRule = False
            vm.SaveRuleSelection()
        End Try
    End Sub

    ''' <summary>A fault for each rule the Inspect categories added hold, on three slides.</summary>
    Private Shared Sub DeckForEveryRule()
        If Settings.LastSessionMeasurementMetricSet = "" Then Settings.LastSessionMeasurementMetricSet = "False"
        ' NewDeck(0) starts with no slides, and three text-layout slides are inserted at positions
        ' 1 to 3.
        Dim pres = NewDeck(0)
        For i = 1 To 3
            pres.Slides.Add(i, PpSlideLayout.ppLayoutText)
        Next
        Dim s1 = pres.Slides(1), s2 = pres.Slides(2), s3 = pres.Slides(3)
        ' Slide 1 carries one case per shape: a 0.1pt line, an oval arrowhead, rounded corners, a
        ' 4pt outline, a 4pt table border, a box starting at 900 points, and a box at left 305.
        ' That last box sits five points off the rounded box at 300 and has spaces around a slash.
        s1.Shapes.AddLine(10, 300, 200, 300).Line.Weight = 0.1F
        s1.Shapes.AddLine(10, 320, 200, 320).Line.EndArrowheadStyle = MsoArrowheadStyle.msoArrowheadOval
        Box(s1, 300, 300, 100, 60, "Rounded").AutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle
        Box(s1, 450, 300, 100, 60, "Bordered").Line.Weight = 4
        s1.Shapes.AddTable(2, 2, 600, 300, 200, 80).Table.Cell(1, 1).Borders(PpBorderType.ppBorderTop).Weight = 4
        Box(s1, 900, 10, 100, 60, "Past the edge")
        Box(s1, 305, 380, 100, 60, "Misaligned").TextFrame.TextRange.Text = "Salt and / or pepper"
        ' On a text layout, Shapes(2) is the body placeholder. Paragraph 1 gets a half-size bullet
        ' and a 100pt left indent, and paragraph 2 German as its language.
        Dim body = s2.Shapes(2)
        body.TextFrame.TextRange.Text = "First point" & vbCr & "Second point"
        body.TextFrame.TextRange.Paragraphs(1).ParagraphFormat.Bullet.RelativeSize = 0.5F
        body.TextFrame2.TextRange.Paragraphs(1).ParagraphFormat.LeftIndent = 100
        body.TextFrame.TextRange.Paragraphs(2).LanguageID = MsoLanguageID.msoLanguageIDGerman
        CObj(s2).SlideShowTransition.EntryEffect = 1793 ' ppEffectFade
        ' Slide 3's title is set in Arial, away from its layout's font.
        s3.Shapes(1).TextFrame.TextRange.Text = "Title in Arial"
        s3.Shapes(1).TextFrame.TextRange.Font.Name = "Arial"
        ' A picture of noise, which no compression makes small: over 1 MB in the file.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "noise.png")
        ' A fixed seed makes the same picture on every run. 600 × 600 pixels of three random bytes
        ' each come to 1,080,000 bytes that PNG cannot shrink much.
        Dim rnd As New Random(1)
        Using bmp As New Drawing.Bitmap(600, 600)
            For x = 0 To 599
                For y = 0 To 599
                    bmp.SetPixel(x, y, Drawing.Color.FromArgb(rnd.Next(256), rnd.Next(256), rnd.Next(256)))
                Next
            Next
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        s3.Shapes.AddPicture(file, MsoTriState.msoFalse, MsoTriState.msoTrue, 10, 300, 100, 100)
        Licensed()
    End Sub

    <Fact>
    Public Sub EachAddedRuleFindsItsFaultAndEveryOptionBelongsToARule()
        DeckForEveryRule()
        ' FullStopBullet is only checked when its option is True, so this run sets it.
        Dim vm = Run(vmProofing.Id_FullStopBullet, "True")

        Assert.Equal({"Colors", "Fonts & Titles", "Lines & Outlines", "Layout, Transitions & Animations", "Punctuation & Language",
                      "Margins, Bullets & Indents", "File size", "Confidentiality"}, vm.Rules.Select(Function(c) c.Name))
        ' Every configuration row must name the Id of an existing rule.
        Dim rules = vm.Rules.SelectMany(Function(c) c.Items).ToList()
        Assert.All(vm.Configurations, Sub(c) Assert.Contains(c.RuleName, rules.Select(Function(r) r.Id)))
        ' Assert.Subset takes the larger set first. Each listed id must be among the rules that
        ' found something; rules that find more than the list are allowed.
        Assert.Subset(New HashSet(Of String)(rules.Where(Function(r) r.FindingsItems.Count > 0).Select(Function(r) r.Id)),
                      New HashSet(Of String) From {"Lines", "LineArrows", "Borders", "TableBorders", "ShapesOutsideBoundary", "ShapeAlignment",
                      "ShapeCorners", "SlideTransitions", "SlideProofingLanguage", "SlashSpacing", "FullStopBullet", "BulletSize", "Indents",
                      "LargeImages", "LayoutStyles"})

        ' Fixes that rewrite text find their paragraph again: the full stop goes after "First point", and back off.
        Dim stop1 = Found(vm, "FullStopBullet").Single(Function(f) f.Name = """First point""")
        ' The finding is named after its paragraph in quotes. Its command adds the full stop to
        ' that paragraph only, and running it again removes the stop.
        stop1.FixCommand.Execute(stop1)
        Assert.Equal("First point." & vbCr & "Second point", stop1.Shape.TextFrame.TextRange.Text)
        stop1.FixCommand.Execute(stop1)
        Assert.Equal("First point" & vbCr & "Second point", stop1.Shape.TextFrame.TextRange.Text)
        Dim slash = Found(vm, "SlashSpacing").Single()
        ' The slash command removes the spaces on both sides of the slash.
        slash.FixCommand.Execute(slash)
        Assert.Equal("Salt and/or pepper", slash.Shape.TextFrame.TextRange.Text)
        Dim fade = Found(vm, "SlideTransitions").Single()
        ' The transition command sets the entry effect of the finding's slide to 0.
        fade.FixCommand.Execute(fade)
        Assert.Equal(0, CObj(fade.Slide).SlideShowTransition.EntryEffect)
    End Sub

    <Fact>
    Public Sub TheMarginAndBoundaryOptionsChangeWhatIsFoundAndHowItIsFixed()
        ' These five settings are read and written by name through the settings indexer and
        ' restored in Finally, so the 50pt no-fly zone stays within this test.
        Dim nfz = {"AutoNoFlyZone", "noFlyZoneLeftOffset", "noFlyZoneRightOffset", "noFlyZoneTopOffset", "noFlyZoneBottomOffset"}
        Dim saved = nfz.Select(Function(n) Settings(n)).ToList()
        Try
            ' With the automatic zone off, each offset puts the zone edge 50 points in from the
            ' slide edge.
            Settings.AutoNoFlyZone = False
            For Each n In nfz.Skip(1)
                Settings(n) = 50.0F
            Next
            Dim sld = NewDeck().Slides(1)
            Dim narrow = Box(sld, 100, 100, 200, 100, "Narrow")
            ' The margin presets as the add-in's start sets them (a settings reset of another test may have cleared them).
            Global.QuaveVan.Margins.BL.MarginsLogic.SetDefaultSettings()
            Global.QuaveVan.Margins.BL.MarginsLogic.SetMargin(narrow, Settings.MarginsNew.Narrow)
            ' nearEdge starts at 20, on the slide but inside the 50pt zone. wide runs from -10 to
            ' 990, past the slide's left edge.
            Dim nearEdge = Box(sld, 20, 200, 100, 50, "Near the edge")
            Dim wide = Box(sld, -10, 300, 1000, 50, "Too wide")
            Licensed()

            ' In the first run, margins are checked against Normal, so narrow is listed as Narrow
            ' → Normal. Boundaries are checked against the slide, without squeezing.
            Dim vm = Run(vmProofing.Id_ShapeMargins, "Normal", vmProofing.Id_ShapeOutsideBoundary, "Slide", vmProofing.Id_ShapeOutsideBoundarySqueeze, "False")
            Assert.Equal("Margins Narrow → Normal", Found(vm, "ShapeMargins").Single(Function(f) f.Shape Is narrow).GroupName)
            Dim outside = Found(vm, "ShapesOutsideBoundary").Single()
            Assert.Equal({"Shape outside Slide → move inside", "Too wide"}, {outside.GroupName, outside.Name})
            ' Moving inside without squeezing keeps the width at 1000 and sets Left to 0. The
            ' second Execute puts Left back at -10.
            outside.FixCommand.Execute(outside)
            Assert.Equal({0.0F, 1000.0F}, {wide.Left, wide.Width})
            outside.FixCommand.Execute(outside)
            Assert.Equal(-10.0F, wide.Left)

            ' In the second run the margin option is Narrow, so narrow is no longer found. Against
            ' the no-fly zone, nearEdge only needs a move, while wide is squeezed.
            vm = Run(vmProofing.Id_ShapeMargins, "Narrow", vmProofing.Id_ShapeOutsideBoundary, "No Fly Zone", vmProofing.Id_ShapeOutsideBoundarySqueeze, "True")
            Assert.DoesNotContain(Found(vm, "ShapeMargins"), Function(f) f.Shape Is narrow)
            Dim groups = Found(vm, "ShapesOutsideBoundary").ToDictionary(Function(f) f.Name, Function(f) f.GroupName)
            Assert.Equal("Shape outside No Fly Zone → move inside", groups("Near the edge"))
            Assert.Equal("Shape outside No Fly Zone → squeeze inside", groups("Too wide"))
            Dim squeeze = Found(vm, "ShapesOutsideBoundary").Single(Function(f) f.Shape Is wide)
            squeeze.FixCommand.Execute(squeeze)
            ' Squeezing puts wide at the left offset, 50, with width 860, so its right edge is at
            ' 50 + 860 = 910.
            Assert.Equal({50.0F, 860.0F}, {wide.Left, wide.Width})
        Finally
            For i = 0 To nfz.Length - 1
                Settings(nfz(i)) = saved(i)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub TextInAnotherFontThanItsLayoutIsFoundAndGetsTheLayoutsFont()
        ' One text-layout slide: Shapes(1) is its title and Shapes(2) its body.
        Dim sld = NewDeck(0).Slides.Add(1, PpSlideLayout.ppLayoutText)
        Dim title = sld.Shapes(1).TextFrame.TextRange, body = sld.Shapes(2).TextFrame.TextRange
        title.Text = "Title in Arial"
        title.Font.Name = "Arial"
        ' The body holds a number at 40 points, away from its layout's size.
        body.Text = "2024"
        body.Font.Size = 40
        Licensed()

        ' Ordering by group name makes the order predictable for the assertion. The number finding
        ' and the title style finding are the only two.
        Dim styles = Found(Run(), "LayoutStyles").OrderBy(Function(f) f.GroupName).ToList()
        Assert.Equal({"Numbers found", "Styles removed for linked master layout from Slide Title"}, styles.Select(Function(f) f.GroupName))
        ' Running both commands gives the title the layout's Calibri Light and the body 28 points.
        styles.ForEach(Sub(f) f.FixCommand.Execute(f))
        Assert.Equal("Calibri Light", title.Font.Name)
        Assert.Equal(28.0F, body.Font.Size)
    End Sub

    <Fact>
    Public Sub TheFirstLoadTakesTheDecksLineAndOutlineDefaultsAndGivesTheFontRowsTheirList()
        Dim stored = Settings.ProofingConfigSettings
        Try
            If Settings.LastSessionMeasurementMetricSet = "" Then Settings.LastSessionMeasurementMetricSet = "False"
            ' Clearing the stored configuration makes the next LoadRules a first load, which takes
            ' its line and outline defaults from the deck.
            Settings.ProofingConfigSettings = ""
            Dim sld = NewDeck().Slides(1)
            Box(sld, 10, 10, 100, 60, "Default outline")
            Box(sld, 200, 10, 100, 60, "Thick outline").Line.Weight = 4
            Licensed()
            Dim vm = Run()

            ' The stand-in draws a line 0.75pt and a shape outline 1pt wide (the fixed defaults are 0.5pt).
            Dim row = Function(key As String) vm.Configurations.Single(Function(c) c.Key = key)
            Assert.Equal({0.75F, 1.0F}, {CSng(row(vmProofing.Id_LineWeight).Value), CSng(row(vmProofing.Id_BorderWeight).Value)})
            ' Against the 1pt default taken from the deck, only the 4pt outline is found, not the
            ' default-outline box.
            Assert.Equal({"Thick outline"}, Found(vm, "Borders").Select(Function(f) f.Shape.Name))
            ' Both font rows must hold the very same list object as AllFontList for their choices,
            ' not a copy.
            For Each key In {vmProofing.Id_DefaultFont, vmProofing.Id_SlideTitleFont}
                Assert.NotNull(row(key).Options)
                Assert.Same(vm.AllFontList, row(key).Options)
            Next
        Finally
            Settings.ProofingConfigSettings = stored
        End Try
    End Sub

    <Fact>
    Public Sub EachMisIndentedParagraphIsFoundAndFixedToItsListsIndent()
        If Settings.LastSessionMeasurementMetricSet = "" Then Settings.LastSessionMeasurementMetricSet = "False"
        ' The body placeholder gets three paragraphs.
        Dim body = NewDeck(0).Slides.Add(1, PpSlideLayout.ppLayoutText).Shapes(2)
        body.TextFrame.TextRange.Text = "One" & vbCr & "Two" & vbCr & "Three"
        Dim paras = Enumerable.Range(1, 3).Select(Function(p) body.TextFrame2.TextRange.Paragraphs(p).ParagraphFormat).ToList()
        ' paras(2) is the third paragraph and becomes a numbered list. The first two keep the
        ' body's own list type.
        paras(2).Bullet.Type = MsoBulletType.msoBulletNumbered
        ' All three paragraphs get 100 points, which matches neither option set below.
        paras.ForEach(Sub(f) f.LeftIndent = 100)
        Licensed()

        ' Bullet level 1 is set to 0.5 and numbered level 1 to 1, and all three paragraphs are
        ' found. Afterwards the numbered one must sit at twice the bullet indent, compared to two
        ' decimal places.
        Dim indents = Found(Run(vmProofing.Id_BulletListIndentL1, "0.5", vmProofing.Id_NumberListIndentL1, "1"), "Indents")
        Assert.Equal(3, indents.Count)
        indents.ForEach(Sub(f) f.FixCommand.Execute(f))
        Assert.Equal(paras(0).LeftIndent, paras(1).LeftIndent)
        Assert.Equal(2 * paras(0).LeftIndent, paras(2).LeftIndent, 2)
    End Sub
#End Region

#Region "Slide elements toolbox and guides"
    <Fact>
    Public Sub GuidesToggleSwitchesTheToolboxAndItsSwitchTurnsTheGuidesOnAndOff()
        Dim pres = NewDeck()
        Licensed()
        ' The proofing tools are shown first, so the test can see the guides toolbox take their
        ' place.
        Settings.ProofingToolsShow = True
        Dim before = Settings.GuidesShow
        Click("GuidesToggle")
        Assert.NotEqual(before, Settings.GuidesShow)
        ' If the first click turned the guides toolbox off, a second click turns it on. Showing it
        ' must hide the proofing tools.
        If Not Settings.GuidesShow Then Click("GuidesToggle")
        Assert.True(Settings.GuidesShow)
        Assert.False(Settings.ProofingToolsShow)

        ' The toolbox view's guides switch (its view model as the view makes it).
        Dim vm As New Global.QuaveVan.Guides.GuidesViewModel()
        ' Turning the view model's switch on shows the host's guides and gives the deck four
        ' guides. Turning it off hides them again.
        vm.IsGuidesOn = True
        Assert.Equal(MsoTriState.msoTrue, App.DisplayGuides)
        Assert.Equal(4, pres.Guides.Count)
        vm.IsGuidesOn = False
        Assert.Equal(MsoTriState.msoFalse, App.DisplayGuides)
        ' The last click turns the guides toolbox setting off again.
        Click("GuidesToggle")
        Assert.False(Settings.GuidesShow)
    End Sub

    <Fact>
    Public Sub ASavedSlideElementIsRebuiltOnAnotherSlide()
        Dim pres = NewDeck(2)
        Dim a = Box(pres.Slides(1), 40, 60, 120, 50, "Callout")
        a.TextFrame.TextRange.Text = "Key point"
        ' a gets text and an RGB fill, so the rebuilt copy can be compared on both.
        a.Fill.ForeColor.RGB = &H3366CC
        Dim b = Box(pres.Slides(1), 200, 60, 80, 50, "Side")
        SelectShapes(a, b)
        Licensed()
        ' An empty element slot; the ribbon button is only on for an element's own shapes, the
        ' shortcut saves the selection into the slot.
        Settings.ToolkitShapes = "[null]"
        ' With no element shapes selected, the ribbon click changes nothing and the setting stays
        ' "[null]". The direct ButtonActions call then stores the selection.
        Click("UpdateShapeElement")
        Assert.Equal("[null]", Settings.ToolkitShapes)
        AddinCore.ButtonActions("UpdateShapeElement")

        pres.Slides(2).Select()
        ' The element is inserted by the name of its first shape onto slide 2, which is now
        ' selected.
        AddinCore.ButtonActions("InsertShape#Callout")
        Dim made = pres.Slides(2).Shapes.Cast(Of Shape).ToList()
        ' Exactly the two saved shapes come back, in their saved order, with the names, positions,
        ' sizes, fill and text of the originals.
        Assert.Equal(2, made.Count)
        For Each pair In {(a, made(0)), (b, made(1))}
            Assert.Equal(pair.Item1.Name, pair.Item2.Name)
            Assert.Equal({pair.Item1.Left, pair.Item1.Top, pair.Item1.Width, pair.Item1.Height},
                         {pair.Item2.Left, pair.Item2.Top, pair.Item2.Width, pair.Item2.Height})
            Assert.Equal(pair.Item1.Fill.ForeColor.RGB, pair.Item2.Fill.ForeColor.RGB)
            Assert.Equal(pair.Item1.TextFrame.TextRange.Text, pair.Item2.TextFrame.TextRange.Text)
        Next
        ' The first rebuilt shape carries a non-empty PP_GUID tag, the tag the snapping tests
        ' below also give their shapes.
        Assert.NotEqual("", made(0).Tags("PP_GUID"))
    End Sub

    <Fact>
    Public Sub AnElementKeepsFreeformNodesConnectionsEffectsAndTableStyleAndMerge()
        Dim pres = NewDeck(2)
        Dim sl = pres.Slides(1)
        ' The freeform starts with a corner at (20, 20), then gets a straight line, a curve with
        ' two control points, and a line back to the start.
        Dim ff = sl.Shapes.BuildFreeform(MsoEditingType.msoEditingCorner, 20, 20)
        ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 120, 20)
        ff.AddNodes(MsoSegmentType.msoSegmentCurve, MsoEditingType.msoEditingCorner, 140, 60, 100, 100, 60, 90)
        ff.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, 20, 20)
        Dim free = ff.ConvertToShape()
        Dim a = Box(sl, 200, 40, 80, 40, "A"), b = sl.Shapes.AddShape(MsoAutoShapeType.msoShapeOval, 400, 140, 80, 40)
        b.Name = "B"
        ' The connector's own end points are replaced once it is connected to site 4 of A and site
        ' 6 of B.
        Dim cx = sl.Shapes.AddConnector(MsoConnectorType.msoConnectorElbow, 0, 0, 10, 10)
        cx.ConnectorFormat.BeginConnect(a, 4)
        cx.ConnectorFormat.EndConnect(b, 6)
        With a.Reflection
            .Type = CType(1, MsoReflectionType) : .Size = 50 : .Offset = 4 : .Blur = 0.5F : .Transparency = 0.5F
        End With
        a.ThreeD.BevelTopType = MsoBevelType.msoBevelCircle
        a.Glow.Color.RGB = &HFF00
        Dim tbl = sl.Shapes.AddTable(2, 3, 40, 250, 300, 80)
        tbl.Table.ApplyStyle("{5C22544A-7EE6-4342-B048-85BDC9FD1C3A}", False)
        ' Row 1's first two cells are merged and row 2 stays split; the check below compares the
        ' lefts of the cell shapes.
        tbl.Table.Cell(1, 1).Merge(tbl.Table.Cell(1, 2))
        ' The selection order sets the element's order: freeform, A, B, connector, table, which
        ' indexes 0 to 4 below follow.
        SelectShapes(free, a, b, cx, tbl)
        Licensed()
        Settings.ToolkitShapes = "[null]"
        AddinCore.ButtonActions("UpdateShapeElement")
        pres.Slides(2).Select()
        ' The element is inserted by the freeform's generated name, since it is the first selected
        ' shape.
        AddinCore.ButtonActions("InsertShape#" & free.Name)
        ' A unique temp name keeps separate runs apart. The deck is reopened so the copy has to
        ' survive the file.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pptx")
        pres.SaveAs(file)
        Dim back = App.Presentations.Open(file)
        ' Nodes are compared by segment type and first point, rounded to one decimal, so slight
        ' float differences between copies do not matter.
        Dim nodes = Function(s As Shape) Enumerable.Range(1, s.Nodes.Count).Select(Function(i) $"{s.Nodes(i).SegmentType} {Math.Round(CSng(s.Nodes(i).Points(0, 0)), 1)},{Math.Round(CSng(s.Nodes(i).Points(0, 1)), 1)}").ToList()
        Dim madeHere = pres.Slides(2).Shapes.Cast(Of Shape).ToList()
        ' The reflection type and glow colour are checked on the in-memory copy only. The loop
        ' checks everything else on both that copy and the reopened deck.
        Assert.Equal(CType(1, MsoReflectionType), madeHere(1).Reflection.Type)
        Assert.Equal(&HFF00, madeHere(1).Glow.Color.RGB)
        For Each made In {madeHere, back.Slides(2).Shapes.Cast(Of Shape).ToList()}
            Assert.Equal(MsoShapeType.msoFreeform, made(0).Type)
            Assert.Equal(nodes(free), nodes(made(0)))
            Dim c = made(3).ConnectorFormat
            ' A's right middle is (200 + 80, 40 + 20) = (280, 60). The oval's centre is (440, 160)
            ' with half-axes of 40 and 20, so 45° below the right gives (440 + 28.3, 160 + 14.1) =
            ' (468.3, 174.1) as the connector's far corner.
            Assert.Equal({"A", "4", "B", "6"}, {c.BeginConnectedShape.Name, CStr(c.BeginConnectionSite), c.EndConnectedShape.Name, CStr(c.EndConnectionSite)})
            ' From A's right middle to the oval's sixth site: its outline at 45 degrees below the right.
            Assert.Equal({280, 60, Math.Round(440 + 40 * Math.Sqrt(0.5), 1), Math.Round(160 + 20 * Math.Sqrt(0.5), 1)},
                         {Math.Round(made(3).Left, 1), Math.Round(made(3).Top, 1), Math.Round(made(3).Left + made(3).Width, 1), Math.Round(made(3).Top + made(3).Height, 1)})
            Assert.Equal(MsoConnectorType.msoConnectorElbow, c.Type)
            Assert.Equal({50.0F, 4, 0.5F, 0.5F}, {made(1).Reflection.Size, made(1).Reflection.Offset, made(1).Reflection.Blur, made(1).Reflection.Transparency})
            Assert.Equal(MsoBevelType.msoBevelCircle, made(1).ThreeD.BevelTopType)
            Dim t = made(4).Table
            Assert.Equal("{5C22544A-7EE6-4342-B048-85BDC9FD1C3A}", t.Style.Id)
            ' After the merge, row 1's first two cells report the same left, while row 2's cells
            ' keep separate positions.
            Assert.Equal(t.Cell(1, 1).Shape.Left, t.Cell(1, 2).Shape.Left)
            Assert.NotEqual(t.Cell(2, 1).Shape.Left, t.Cell(2, 2).Shape.Left)
        Next
        ' The reopened copy is closed and its file deleted; the first deck stays open.
        back.Close()
        IO.File.Delete(file)
    End Sub

    ' The new section marker goes where the old one's background (its first freeform from the left) was.
    <Fact>
    Public Sub ANewSectionMarkerTakesThePlaceOfTheOldMarkersBackground()
        Dim sl = NewDeck().Slides(1)
        ' Each marker is two freeforms, at left and at left + 150, plus a text box at left + 10,
        ' all grouped. The group's Left is the first freeform's, e.g. 300 for the old marker.
        Dim marker = Function(left As Single)
                         Dim parts As New List(Of String)
                         For Each x In {left, left + 150}
                             Dim b = sl.Shapes.BuildFreeform(MsoEditingType.msoEditingCorner, x, 200)
                             b.AddNodes(MsoSegmentType.msoSegmentLine, MsoEditingType.msoEditingCorner, x + 100, 220)
                             parts.Add(b.ConvertToShape().Name)
                         Next
                         parts.Add(sl.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, left + 10, 200, 80, 20).Name)
                         Return sl.Shapes.Range(parts.ToArray()).Group()
                     End Function
        ' Only the old marker is tagged; the new one, made at 20, has no tag.
        marker(300).Tags.Add("PP_GUID", "{b0e64b3b-f642-4324-9059-3ab0fdc99ae5}")
        Dim made = marker(20)
        Dim sec As New Global.QuaveVan.Toolbox.Section
        ' The slide's section data is saved while the old marker is still on it. ReplaceSection
        ' then moves the new group to where the old background started, 300.
        sec.SaveSectionData(sl)
        sec.ReplaceSection(New List(Of Shape) From {made})
        Assert.Equal(300.0F, made.Left)
    End Sub

    <Fact>
    Public Sub AShapeLeftNearAGuideSnapsOntoIt()
        Dim pres = NewDeck()
        Settings.GuidesSnap = True
        ' A vertical guide is placed at 100 points.
        pres.Guides.Add(PpGuideOrientation.ppGuideVertical, 100)
        Dim s = Box(pres.Slides(1), 300, 200, 120, 50, "Element")
        ' The shape gets a PP_GUID tag in braces, as the rebuilt elements above carry.
        s.Tags.Add("PP_GUID", Guid.NewGuid().ToString("B"))
        Licensed()
        SelectShapes(s)
        ' The shape is moved to 94, six points short of the guide. The snap comes later from a
        ' timer, so WaitFor pumps messages until Left reads 100.
        s.Left = 94
        Assert.True(WaitFor(Function() s.Left = 100))
    End Sub

    <Fact>
    Public Sub SnappingLeavesShapesFarFromGuidesAndAllShapesWhileSnapIsOff()
        Dim pres = NewDeck()
        pres.Guides.Add(PpGuideOrientation.ppGuideVertical, 100)
        Dim s = Box(pres.Slides(1), 300, 200, 120, 50, "Element")
        s.Tags.Add("PP_GUID", Guid.NewGuid().ToString("B"))
        Licensed()
        Settings.GuidesSnap = True
        SelectShapes(s)
        ' At 80 the shape is 20 points from the guide and must not snap. WaitFor then runs its
        ' full 1500 ms and reports no change.
        s.Left = 80
        Assert.False(WaitFor(Function() s.Left <> 80, 1500))

        ' With snapping off, even 95, five points away, must stay put. The setting is turned back
        ' on at the end.
        Settings.GuidesSnap = False
        SelectShapes(s)
        s.Left = 95
        Assert.False(WaitFor(Function() s.Left <> 95, 1500))
        Settings.GuidesSnap = True
    End Sub

    <Fact>
    Public Sub TheWaterfallStandsEachStepOnTheRunningTotalAFallOnTheTotalAfterIt()
        Dim pres = NewDeck()
        ' Quarter sums 15, -10 (a fall), 18, 7: running totals 15, 5, 23, 30.
        Dim shp = ChartShape(pres.Slides(1), {5.0, -30.0, 3.0, 2.0})
        LicensedForCharts()
        SelectShapes(shp)
        Click("waterfall_4")
        Dim series = AllSeries(shp)
        ' Series 0 is the base. It is 0 under Q1, and 5 under Q2 because the fall of 10 stands on
        ' the total after it (15 - 10). Q3 rises from 5, so its base is 5; Q4's is 23, and the
        ' total bar's is 0.
        Dim values = Function(i As Integer) CType(series(i).Values, Object()).Select(Function(v) CDbl(v))
        ' The transparent base, the Sales steps and the quarter's size (the Total bar: the sum).
        Assert.Equal({0.0, 5.0, 5.0, 23.0, 0.0}, values(0))
        ' Series 1 holds the Sales steps with their sum, 50, in the total slot. Series 5 holds
        ' each quarter's size, the fall shown as 10, and the final total of 30.
        Assert.Equal({10.0, 20.0, 15.0, 5.0, 50.0}, values(1))
        Assert.Equal({15.0, 10.0, 18.0, 7.0, 30.0}, values(5))
    End Sub
#End Region

    ' The chart painter goes through a chart template of the source chart.
    <Fact>
    Public Sub PaintChartGivesTheNextSelectedChartTheSourceChartsFormatButNotItsData()
        Dim pres = NewDeck()
        Dim src = ChartShape(pres.Slides(1))
        ' dst gets costs 1 to 4, so its data differs from src's.
        Dim dst = ChartShape(pres.Slides(1), {1.0, 2.0, 3.0, 4.0})
        src.Chart.ChartType = XlChartType.xlLine
        src.Chart.Legend.Position = XlLegendPosition.xlLegendPositionBottom
        ' The second series of src gets its own fill colour, which the painter must carry over.
        AllSeries(src)(1).Format.Fill.ForeColor.RGB = RGB(200, 10, 10)
        LicensedForCharts()
        ' The template goes to the user's Office templates folder: it is left as it was found.
        Dim templates = CommonBL.defaultOfficeTemplatesPath
        ' Whether the templates folder existed is recorded first. Finally deletes the folder only
        ' when it was not there before.
        Dim existed = IO.Directory.Exists(templates)
        Try
            SelectShapes(src)
            ' The painter is armed on src, and selecting dst applies it. The painting therefore
            ' has to be done by the time SelectShapes returns, before Finally runs.
            Click("PaintChart")
            SelectShapes(dst)
        Finally
            If Not existed AndAlso IO.Directory.Exists(templates) Then IO.Directory.Delete(templates, True)
        End Try
        Assert.Equal(XlChartType.xlLine, dst.Chart.ChartType)
        Assert.Equal(XlLegendPosition.xlLegendPositionBottom, dst.Chart.Legend.Position)
        Assert.Equal(RGB(200, 10, 10), AllSeries(dst)(1).Format.Fill.ForeColor.RGB)
        ' Values(3) is the fourth point of dst's Costs series: 4 from dst's own data, not src's 2.
        Assert.Equal(4.0, AllSeries(dst)(1).Values(3))
    End Sub
End Class
