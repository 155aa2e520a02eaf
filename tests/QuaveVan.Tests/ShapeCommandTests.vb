Imports System.IO
Imports System.Windows.Forms
Imports DocumentFormat.OpenXml.Packaging
Imports NetOffice.PowerPointApi.Enums

' Views, aligning, distributing, sizing, swapping, grouping, slicing, selecting,
' flipping, moving and locking shapes; then the rules they rest on.
Public Class ShapeCommandTests
    Implements IDisposable

    ''' <summary>The settings these commands read; each test sets its own and they are put back after it.</summary>
    Private Shared ReadOnly Touched As String() = {"AlignToShape", "AlignToSlide", "VerticalMode", "HorizontalMode",
        "AutoNoFlyZone", "noFlyZoneTopOffset", "noFlyZoneBottomOffset", "noFlyZoneLeftOffset", "noFlyZoneRightOffset",
        "SliceRows", "SliceColumns", "SliceGap", "SetGapLastGapValue", "SetGapLastGapMode", "promptForShapeLocking", "NoFlyZoneGuidesAdd"}
    ''' <summary>
    ''' Holds each setting in Touched as it was before the constructor changed anything, keyed by
    ''' name, so Dispose can write it back when the test ends.
    ''' </summary>
    Private ReadOnly _saved As New Dictionary(Of String, Object)

    ''' <summary>
    ''' Every read and write in these tests goes through this one shared default instance, so a
    ''' value one test sets would stay for the next test if Dispose did not restore it.
    ''' </summary>
    Private Shared ReadOnly Property Settings As Global.QuaveVan.My.MySettings
        Get
            Return Global.QuaveVan.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' xUnit builds a fresh instance for each test and disposes it afterwards, so the snapshot and
    ''' the zone written here bracket exactly one test. The snapshot has to come before the
    ''' assignments, or Dispose would restore the test's own values.
    ''' </summary>
    Public Sub New()
        Licensed()
        For Each name In Touched
            _saved(name) = Settings(name)
        Next
        ' The no-fly zone from the settings: 35 left and right, 125 top, 20 bottom of the 960 x 540 slide.
        Settings.AutoNoFlyZone = False
        Settings.noFlyZoneLeftOffset = 35
        Settings.noFlyZoneRightOffset = 35
        Settings.noFlyZoneTopOffset = 125
        Settings.noFlyZoneBottomOffset = 20
    End Sub

    ''' <summary>
    ''' Writes back every setting in Touched, including any a test changed without saying so.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each name In Touched
            Settings(name) = _saved(name)
        Next
    End Sub

    ''' <summary>Three boxes on a new deck: (10,10,50,40), (100,100,30,60), (200,150,80,40).</summary>
    Private Shared Function ThreeBoxes() As Shape()
        ' Several tests rely on the names R1 to R3 and on the returned order, which is also the
        ' order SelectShapes receives the boxes in.
        Dim sld = NewDeck().Slides(1)
        Return {Box(sld, 10, 10, 50, 40, "R1"), Box(sld, 100, 100, 30, 60, "R2"), Box(sld, 200, 150, 80, 40, "R3")}
    End Function

    Private Shared Function Frame(s As Shape) As Single()
        ' The four numbers are left, top, width, height, the order every frame assertion below
        ' lists them in.
        Return {s.Left, s.Top, s.Width, s.Height}
    End Function

    ''' <summary>The frames of the slide's shapes, top to bottom and left to right.</summary>
    Private Shared Function Frames(sld As Slide) As IEnumerable(Of String)
        ' Sorting by top and then by left makes the list independent of creation order. A Single
        ' prints without trailing zeros, so a sliced cell reads "62.5 10 47.5 27.5".
        Return sld.Shapes.Cast(Of Shape).OrderBy(Function(s) s.Top).ThenBy(Function(s) s.Left).Select(Function(s) String.Join(" ", Frame(s)))
    End Function

    Private Shared Function Selected() As List(Of String)
        ' The names keep the order of the selection's shape range, which is the order the equality
        ' assertions compare against.
        Return App.ActiveWindow.Selection.ShapeRange.Cast(Of Shape).Select(Function(s) s.Name).ToList()
    End Function

    ''' <summary>
    ''' Runs the action; each modal window it opens is filled in and closed with the button of that text
    ''' in one step. Returns the texts of those windows.
    ''' </summary>
    Private Shared Function Filling(fill As Action(Of Form), button As String, action As Action) As List(Of String)
        ' Holds one text per modal window handled, taken before fill runs, so it shows the window
        ' as it opened; it stays empty if the action opens none.
        Dim seen As New List(Of String)
        Ticking(100, Sub()
                        ' The open forms are copied into a list first, because clicking a button
                        ' closes a form and would change Application.OpenForms while it is being
                        ' walked; hidden or modeless forms are skipped.
                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                            seen.Add(String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
                            fill(f)
                            ' Dropping "&" lets a caption with an access key such as "&OK" still
                            ' match. First throws when no button has the text, which fails the
                            ' test instead of leaving the window open.
                            AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = button).PerformClick()
                        Next
                    End Sub, action)
        Return seen
    End Function

    ''' <summary>Types the text into the InputBox (and OKs any message) the action opens.</summary>
    Private Shared Function Typing(text As String, action As Action) As List(Of String)
        Return Filling(Sub(f)
                           ' Only the first text box gets the text. A plain message has no text
                           ' box, so it is just closed with OK, and its text still goes into the
                           ' returned list.
                           For Each tb In AllControls(f).OfType(Of TextBox)().Take(1)
                               tb.Text = text
                           Next
                       End Sub, "OK", action)
    End Function

    <Fact>
    Public Sub ViewCommandsSwitchTheViewAndRunTheBuiltInPane()
        NewDeck()
        Click("ViewSlideSorterView")
        Assert.Equal(PpViewType.ppViewSlideSorter, App.ActiveWindow.ViewType)
        ' FitToWindow also leaves the slide sorter: the view must be back to normal, zoomed to
        ' fit.
        Click("FitToWindow")
        Assert.Equal(PpViewType.ppViewNormal, App.ActiveWindow.ViewType)
        Assert.Equal(MsoTriState.msoTrue, App.ActiveWindow.View.ZoomToFit)
        Click("SelectionPaneToggle")
        ' The pane is checked only through the name of the last built-in command run.
        Assert.Equal("SelectionPane", App.CommandBars.ExecutedMso.Last())
    End Sub

    ' Each alignment option, and the commands that name their reference.
    <Theory>
    <InlineData(0, "ObjectsAlignRight", 0, 230.0F, 10.0F)>
    <InlineData(1, "ObjectsAlignTop", 2, 200.0F, 10.0F)>
    <InlineData(3, "ObjectsAlignCenterHorizontal", 0, 215.0F, 10.0F)>
    <InlineData(4, "ObjectsAlignMiddleVertical", 0, 10.0F, 250.0F)>
    <InlineData(2, "ObjectsAlignBottom", 0, 10.0F, 480.0F)>
    <InlineData(0, "ObjectsAlignBottomOfFirstSelected", 2, 200.0F, 10.0F)>
    <InlineData(0, "ObjectsAlignTopOfLastSelected", 0, 10.0F, 150.0F)>
    <InlineData(1, "ObjectsAlignLeftOfSlide", 0, 0.0F, 10.0F)>
    Public Sub AlignMovesTheShapesToTheReferenceTheOptionNames(alignOption As Integer, id As String, shape As Integer, left As Single, top As Single)
        ' R1 spans 10..60 by 10..50, R2 100..130 by 100..160, R3 200..280 by 150..190. Option 0
        ' right: 280 − 50 = 230, the selection's outer edge. Option 3 centres R1 on R3: 240 − 25 =
        ' 215. Option 4 middle: 270 − 20 = 250, mid-slide. Option 2 bottom: 520 − 40 = 480, the
        ' zone's bottom.
        Dim boxes = ThreeBoxes()
        Settings.AlignToShape = alignOption
        SelectShapes(boxes)
        ' Commands that name their own reference follow it even under option 0: R3's bottom goes
        ' to R1's bottom 50, so its top becomes 10, and R1's top goes to R3's 150.
        Click(id)
        Assert.Equal({left, top}, {boxes(shape).Left, boxes(shape).Top})
    End Sub

    ' PowerPoint's own align buttons are taken over.
    <Fact>
    Public Sub TheBuiltInAlignButtonAlignsAsTheAddinDoes()
        Dim boxes = ThreeBoxes()
        Settings.AlignToShape = 3
        SelectShapes(boxes)
        ' What PowerPoint calls for its own button, which the add-in's ribbon repurposes (a command idMso).
        Dim cancelDefault As Boolean
        ' The host hands the add-in a control for PowerPoint's own ObjectsAlignTopSmart button.
        ' With option 3 every top goes to the last selected R3's 150, and cancelDefault set to
        ' True stops PowerPoint's own action from running as well.
        CType(PowerPointHost.Program.Addin, Global.QuaveVan.Addin).captureShortcutAssignment_button(New PowerPointHost.HostRibbonControl(<command idMso="ObjectsAlignTopSmart"/>), cancelDefault)
        Assert.True(cancelDefault)
        Assert.Equal({150.0F, 150.0F, 150.0F}, boxes.Select(Function(b) b.Top))
    End Sub

    <Fact>
    Public Sub AlignmentOptionsAreStoredAndAnOppositeChoiceOffersToChangeTheOther()
        NewDeck()
        Click("AlignOptionShapeLastSelected")
        ' Choosing the option stores its number: 3 for the last selected shape.
        Assert.Equal(3, Settings.AlignToShape)
        Settings.AlignToShape = 2
        Settings.AlignToSlide = 1
        ' With shapes on 2 and slide on 1, picking the slide edge for a lone shape asks whether
        ' multi-shape alignment should follow. Yes sets slide to 0 and shapes to 4.
        Dim asked = Answering("Yes", Sub() Click("AlignOptionSlideEdge"))
        Assert.Contains(asked, Function(a) a.Contains("multi shape alignment to 'Slide'"))
        Assert.Equal({0, 4}, {Settings.AlignToSlide, Settings.AlignToShape})
    End Sub

    <Fact>
    Public Sub TheNoFlyZoneIsDrawnOnTheMasterAlignedToAndRemoved()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 100, 200, 50, 40)
        SelectShapes(r1)
        Click("Noflyzone")
        ' Single fails the test if the frame is missing or drawn twice. It should run from
        ' (35,125) to (925,520).
        Dim inside = pres.SlideMaster.Shapes.Cast(Of Shape).Single(Function(s) s.Name = "NoFlyZoneInsideFrame")
        Assert.Equal({35.0F, 125.0F, 890.0F, 395.0F}, Frame(inside))
        Assert.Equal("Y", pres.Tags("NOFLYZONE"))
        Click("ObjectsAlignLeftOfNFZ")
        ' The zone's left edge is 35, whatever the alignment option.
        Assert.Equal(35.0F, r1.Left)
        Click("Noflyzone")
        ' Every master shape whose name starts with NoFlyZone must be gone, not only the inside
        ' frame.
        Assert.DoesNotContain(pres.SlideMaster.Shapes.Cast(Of Shape), Function(s) s.Name.StartsWith("NoFlyZone"))
        ' Turning the zone off leaves the tag reading as empty.
        Assert.Equal("", pres.Tags("NOFLYZONE"))
    End Sub

    ' With the guides option on, the zone's four guides come with it and go with it.
    <Fact>
    Public Sub TheNoFlyZonesGuidesGoWhenItIsTurnedOff()
        Settings.NoFlyZoneGuidesAdd = True
        Dim pres = NewDeck()
        Click("Noflyzone")
        ' The guides go on the slide master, not on a slide.
        Assert.Equal(4, pres.SlideMaster.Guides.Count)
        Click("Noflyzone")
        Assert.Equal(0, pres.SlideMaster.Guides.Count)
    End Sub

    <Fact>
    Public Sub AShapeIsPlacedOverTheTableCellItLiesOn()
        Dim sld = NewDeck().Slides(1)
        ' A 300 x 80 table with 2 rows and 3 columns has cells 100 wide and 40 high. Box r1 at
        ' (220,150) lies in row 2, column 2, which spans 200..300 by 140..180.
        Dim table = sld.Shapes.AddTable(2, 3, 100, 100, 300, 80)
        Dim r1 = Box(sld, 220, 150, 20, 20)
        SelectShapes(table, r1)
        Click("AlignShapesToTable")
        Assert.Equal({200.0F, 140.0F, 100.0F, 40.0F}, Frame(r1))
    End Sub

    <Fact>
    Public Sub DistributeSharesTheSpaceStackPutsShapesEdgeToEdgeAndGapsSetTheGap()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40), r2 = Box(sld, 100, 20, 30, 40), r3 = Box(sld, 300, 30, 80, 40)
        SelectShapes(r1, r2, r3)
        ' The span 10..380 holds 160 of width, leaving 210 for two gaps of 105. r2 moves to 60 +
        ' 105 = 165, and the outer shapes stay put.
        Click("HorizontalSpacingEqual")
        Assert.Equal({10.0F, 165.0F, 300.0F}, {r1.Left, r2.Left, r3.Left})
        ' r1 stays and each next shape butts against the previous right edge: 60, then 60 + 30 =
        ' 90.
        Click("StackHorizontal")
        Assert.Equal({10.0F, 60.0F, 90.0F}, {r1.Left, r2.Left, r3.Left})
        Settings.SetGapLastGapValue = 10
        Settings.SetGapLastGapMode = 2
        ' The gap window opens with the stored value and mode and is closed with OK. Tops go 10,
        ' then 10 + 40 + 10 = 60, then 60 + 40 + 10 = 110.
        Answering("OK", Sub() Click("VerticalGaps"))
        Assert.Equal({10.0F, 60.0F, 110.0F}, {r1.Top, r2.Top, r3.Top})
    End Sub

    ' Chevrons turned to point down, gapped side by side, keep the gap (their heads point across the row).
    <Fact>
    Public Sub HorizontalGapsKeepTheGapBetweenChevronsPointingDown()
        Dim sld = NewDeck().Slides(1)
        ' Each chevron is 100 x 40. Turned 90 degrees it shows 40 wide, its outline starting 30 to
        ' the right of Left.
        Dim c = {10, 100, 200}.Select(Function(x) sld.Shapes.AddShape(MsoAutoShapeType.msoShapeChevron, x, 100, 100, 40)).ToArray()
        For Each s In c
            s.Rotation = 90
        Next
        SelectShapes(c)
        Settings.SetGapLastGapValue = 10
        Settings.SetGapLastGapMode = 2
        Answering("OK", Sub() Click("HorizontalGaps"))
        ' The outlines at 40..80, 90..130 and 140..180 keep gaps of 10, which is Left 10, 60, 110.
        ' Measuring the unturned 100 width would space them much wider.
        Assert.Equal({10.0F, 60.0F, 110.0F}, c.Select(Function(s) s.Left).ToArray())
    End Sub

    <Fact>
    Public Sub TheAnchorLockStepsAndExpandKeepsTheMiddleInPlace()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40), r2 = Box(sld, 100, 20, 30, 40), r3 = Box(sld, 300, 30, 80, 40)
        Settings.VerticalMode = "Top"
        ' The lock button steps the anchor mode, from Top to Center.
        Click("btnVertLock")
        Assert.Equal("Center", Settings.VerticalMode)
        SelectShapes(r1, r2, r3)
        Click("VerticalSpacingIncrease")
        ' Centred, the middle shape stays at 20 and the top-to-top step grows from 10 to 12 on
        ' each side, so the outer shapes move out by 2.
        Assert.Equal({8.0F, 20.0F, 32.0F}, {r1.Top, r2.Top, r3.Top})
    End Sub

    <Fact>
    Public Sub SameHeightWidthTakesTheFirstSelectedShapesSize()
        Dim boxes = ThreeBoxes()
        Settings.AlignToShape = 1
        SelectShapes(boxes)
        Click("SameHeightWidth")
        ' Option 1 gives every shape the first selected R1's 50 x 40.
        Assert.All(boxes, Sub(b) Assert.Equal({50.0F, 40.0F}, {b.Width, b.Height}))
    End Sub

    <Fact>
    Public Sub StretchAndFillMoveOneEdgeAndKeepTheOther()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40), r2 = Box(sld, 100, 100, 30, 60), r3 = Box(sld, 200, 150, 30, 60)
        Settings.AlignToShape = 1
        SelectShapes(r1, r2, r3)
        ' Fill takes each top up to R1's bottom 50 and keeps the bottoms: r2 spans 50..160 (height
        ' 110), r3 50..210 (height 160).
        Click("FillTop")
        Assert.Equal({50.0F, 110.0F, 50.0F, 160.0F}, {r2.Top, r2.Height, r3.Top, r3.Height})
        ' Stretch takes the tops to R1's top 10 instead, giving heights 150 and 200.
        Click("StretchTop")
        Assert.Equal({10.0F, 150.0F, 10.0F, 200.0F}, {r2.Top, r2.Height, r3.Top, r3.Height})
        Settings.AlignToSlide = 0
        SelectShapes(r1)
        ' A lone shape with slide option 0 stretches to the slide's right edge 960, so its width
        ' is 950.
        Click("StretchRight")
        Assert.Equal({10.0F, 950.0F}, {r1.Left, r1.Width})
    End Sub

    <Fact>
    Public Sub SwapExchangesThePlacesOfTwoShapes()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40), r2 = Box(sld, 200, 100, 30, 60)
        SelectShapes(r1, r2)
        Click("SwapHorizontal")
        ' The outer edges 10 and 230 are kept: r2 moves to 10 and r1 to 230 − 50 = 180, while the
        ' tops stay.
        Assert.Equal({180.0F, 10.0F, 10.0F, 100.0F}, {r1.Left, r1.Top, r2.Left, r2.Top})
        Click("SwapUsingCenters")
        ' The centres (205,30) and (25,130) are exchanged. r1 lands at (25 − 25, 130 − 20) =
        ' (0,110) and r2 at (205 − 15, 30 − 30) = (190,0).
        Assert.Equal({0.0F, 110.0F, 190.0F, 0.0F}, {r1.Left, r1.Top, r2.Left, r2.Top})
    End Sub

    <Fact>
    Public Sub APlaceholdersAutoShapeTypeIsItsOwnOrMixedForAChartPlaceholder()
        Dim sld = NewDeck(0).Slides.Add(1, PpSlideLayout.ppLayoutText)
        Dim title = sld.Shapes(1), chart = sld.Shapes(2)
        title.AutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle
        chart.PlaceholderFormat.Type = PpPlaceholderType.ppPlaceholderChart ' as a deck's chart placeholder reads
        ' The title reports the type set on it, while the chart placeholder reports msoShapeMixed.
        Assert.Equal({MsoAutoShapeType.msoShapeRoundedRectangle, MsoAutoShapeType.msoShapeMixed}, {title.GetAutoShapeType(), chart.GetAutoShapeType()})
    End Sub

    <Fact>
    Public Sub ZOrderFlipAndRotateChangeTheSelectedShape()
        Dim boxes = ThreeBoxes()
        SelectShapes(boxes(0))
        Click("ObjectBringToFront")
        ' The front of three shapes is position 3. Rotating left 90 from 0 wraps round to 270.
        Assert.Equal(3, boxes(0).ZOrderPosition)
        Click("ObjectFlipHorizontal")
        Assert.Equal(MsoTriState.msoTrue, boxes(0).HorizontalFlip)
        Click("ObjectRotateLeft90")
        Assert.Equal(270.0F, boxes(0).Rotation)
    End Sub

    <Fact>
    Public Sub GroupRowsThenUngroupAndRegroup()
        Dim sld = NewDeck().Slides(1)
        SelectShapes(Box(sld, 10, 10, 40, 40), Box(sld, 100, 20, 40, 40), Box(sld, 10, 100, 40, 40), Box(sld, 100, 110, 40, 40))
        ' The tops 10 and 20, then 100 and 110, make two rows, so the result is two groups of two.
        Click("GroupRows")
        Dim groups = sld.Shapes.Cast(Of Shape).Where(Function(s) s.Type = MsoShapeType.msoGroup).ToList()
        Assert.Equal({2, 2}, groups.Select(Function(g) g.GroupItems.Count))
        Dim name = groups(0).Name
        SelectShapes(groups(0))
        Click("ObjectsUngroup")
        Assert.Equal(3, sld.Shapes.Count)
        ' Ungrouping tags each former member with the group's name under TagConstants.MyGroup.
        ' Regroup uses that tag to find the others from one member.
        Dim members = sld.Shapes.Cast(Of Shape).Where(Function(s) s.Tags(TagConstants.MyGroup) = name).ToList()
        Assert.Equal(2, members.Count)
        SelectShapes(members(0))
        Click("ObjectsRegroup")
        ' The group comes back under its old name, so the slide is back to two shapes.
        Assert.Equal(2, sld.Shapes.Count)
        Assert.Contains(sld.Shapes.Cast(Of Shape), Function(s) s.Name = name AndAlso s.Type = MsoShapeType.msoGroup)
        SelectShapes(sld.Shapes.Cast(Of Shape).ToArray())
        Click("ObjectsGroup")
        ' Grouping the two groups nests them into one shape with two group items.
        Assert.Equal({1, 2}, {sld.Shapes.Count, sld.Shapes(1).GroupItems.Count})
    End Sub

    <Fact>
    Public Sub SliceCutsAShapeIntoAGridAndMultiplyCopiesIt()
        Dim sld = NewDeck().Slides(1)
        SelectShapes(Box(sld, 10, 10, 100, 60))
        ' The input is rows, columns, gap. Two columns in 100 with a gap of 5 are (100 − 5) / 2 =
        ' 47.5 wide, and two rows in 60 are 27.5 high. The second column starts at 10 + 47.5 + 5 =
        ' 62.5 and the second row at 42.5.
        Typing("2,2,5", Sub() Click("ShapeSlice"))
        Assert.Equal({"10 10 47.5 27.5", "62.5 10 47.5 27.5", "10 42.5 47.5 27.5", "62.5 42.5 47.5 27.5"}, Frames(sld))

        Dim sld2 = NewDeck().Slides(1)
        SelectShapes(Box(sld2, 10, 10, 100, 60))
        ' The original stays and each copy steps right by width plus gap, 100 + 10 = 110.
        Typing("1,3,10", Sub() Click("ShapeMultiply"))
        Assert.Equal({"10 10 100 60", "120 10 100 60", "230 10 100 60"}, Frames(sld2))
    End Sub

    <Fact>
    Public Sub SelectShapesOfTheSameSizeColourOrChosenAttributes()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40, "R1"), r2 = Box(sld, 300, 20, 50, 40, "R2"), r3 = Box(sld, 100, 200, 80, 40, "R3")
        r3.Fill.ForeColor.RGB = RGB(255, 0, 0)
        Box(sld, 400, 300, 20, 20, "R4").Fill.ForeColor.RGB = RGB(255, 0, 0)
        SelectShapes(r1)
        ' R2 matches R1's 50 x 40, while R3 is 80 wide.
        Click("SameSize")
        Assert.Equal({"R1", "R2"}, Selected())
        SelectShapes(r3)
        ' R4 matches on red alone, although its size differs.
        Click("SameColor")
        Assert.Equal({"R3", "R4"}, Selected())
        SelectShapes(r1)
        ' With only Height ticked, R3 also matches at 40 high; R4 at 20 does not.
        Filling(Sub(f) AllControls(f).OfType(Of CheckBox)().First(Function(c) c.Text = "Height").Checked = True, "OK", Sub() Click("SameAttributes"))
        Assert.Equal({"R1", "R2", "R3"}, Selected())
    End Sub

    <Fact>
    Public Sub SelectSameAttributesWithCtrlAddsToTheSelection()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40, "R1"), r2 = Box(sld, 100, 10, 50, 60, "R2")
        Box(sld, 200, 10, 80, 60, "R3")
        SelectShapes(r1, r2)
        ' Ctrl is released in Finally, so a failing assertion cannot leave it held for the next
        ' test.
        PowerPointHost.Program.HoldCtrl(True)
        Try
            Filling(Sub(f) AllControls(f).OfType(Of CheckBox)().First(Function(c) c.Text = "Height").Checked = True, "OK", Sub() Click("SameAttributes"))
        Finally
            PowerPointHost.Program.HoldCtrl(False)
        End Try
        ' r2's height of 60 brings in R3, which joins R1 and R2 instead of replacing them.
        Assert.Equal({"R1", "R2", "R3"}, Selected())
    End Sub

    <Fact>
    Public Sub SelectTheNeighbourCountingTheOffsetAcrossTwice()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 100, 40, 40, "R1")
        Box(sld, 300, 110, 40, 40, "Along")
        Box(sld, 150, 200, 40, 40, "Across")
        SelectShapes(r1)
        ' Along is farther to the right (290 against 140) yet is chosen. Counting the across
        ' offset twice gives 290 + 2 × 10 = 310 against 140 + 2 × 100 = 340, whereas plain
        ' distance would pick Across.
        Click("SelectShapeRight")
        Assert.Equal({"Along"}, Selected())
        Click("SelectShapeDownBelow")
        ' From Along, R1 lies above, so Across is the only shape below.
        Assert.Equal({"Across"}, Selected())
    End Sub

    <Fact>
    Public Sub SlideFlipMirrorsTheSelectedShapesOrTheWholeSlideAndTurnsText()
        Dim boxes = ThreeBoxes()
        SelectShapes(boxes(1))
        ' Only the selected R2 is mirrored across the slide: 960 − 100 − 30 = 830.
        Click("SlideFlipShapeLocation")
        Assert.Equal({10.0F, 830.0F, 200.0F}, boxes.Select(Function(b) b.Left))
        ' With the slide selected instead of shapes, every shape is mirrored: 960 − 10 − 50 = 900,
        ' 960 − 830 − 30 = 100, 960 − 200 − 80 = 680.
        App.ActivePresentation.Slides(1).Select()
        Click("SlideFlipShapeLocation")
        Assert.Equal({900.0F, 100.0F, 680.0F}, boxes.Select(Function(b) b.Left))
        With boxes(0).TextFrame.TextRange
            .Text = "Text"
            .ParagraphFormat.Alignment = PpParagraphAlignment.ppAlignLeft
            SelectShapes(boxes(0))
            ' The flip right-aligns the paragraph and makes it right-to-left, but leaves the box
            ' where it is, as the last assertion shows.
            Click("SlideFlipTextDirection")
            Assert.Equal(PpParagraphAlignment.ppAlignRight, .Paragraphs(1).ParagraphFormat.Alignment)
            Assert.Equal(PpDirection.ppDirectionRightToLeft, .Paragraphs(1).ParagraphFormat.TextDirection)
        End With
        Assert.Equal(900.0F, boxes(0).Left)
    End Sub

    <Fact>
    Public Sub EachShapeOfASlideGoesToASlideOfItsOwn()
        Dim pres = NewDeck()
        Dim sld = pres.Slides(1)
        Box(sld, 10, 10, 100, 40).TextFrame.TextRange.Text = "Alpha"
        Box(sld, 300, 20, 200, 40).TextFrame.TextRange.Text = "Beta"
        sld.Select()
        ' The first slide keeps both shapes, and each shape also gets a new slide of its own after
        ' it, in left-to-right order.
        Dim said = Answering("OK", Sub() Click("MoveShapesToMultipleSlides"))
        Assert.Contains(said, Function(s) s.Contains("Processing is complete"))
        Assert.Equal({3, 2, 1, 1}, {pres.Slides.Count, pres.Slides(1).Shapes.Count, pres.Slides(2).Shapes.Count, pres.Slides(3).Shapes.Count})
        Dim moved = pres.Slides(2).Shapes(1)
        Assert.Equal("Alpha", moved.TextFrame.TextRange.Text)
        ' Alpha, 100 x 40, is centred on the 960 x 540 slide: 480 − 50 = 430 and 270 − 20 = 250.
        Assert.Equal({430.0F, 250.0F}, {moved.Left, moved.Top})
        Assert.Equal("Beta", pres.Slides(3).Shapes(1).TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub LockingRewritesTheFileWithShapeLocksAndUnlockingRemovesThem()
        Dim pres = NewDeck()
        Box(pres.Slides(1), 10, 10, 50, 40, "R1")
        Box(pres.Slides(1), 100, 10, 50, 40, "R2")
        ' The unique name keeps tests from sharing a file. The locks are counted in the saved file
        ' on disk, not in the open deck.
        Dim file = Path.Combine(Path.GetTempPath(), "lock" & Guid.NewGuid().ToString("N") & ".pptx")
        pres.SaveAs(file)
        ' Turned off so no prompt stops the command.
        Settings.promptForShapeLocking = False
        For Each name In {"R1", "R2"}
            App.ActivePresentation.Slides(1).Shapes(name).Select()
            Click("LockShapes")
        Next
        ' Both locks are there after two separate clicks, so locking the second shape kept the
        ' first shape's lock.
        Assert.Equal(2, CountLocks(file))
        ' After the file is rewritten, the open deck is still the one at that path.
        Assert.Equal(file, App.ActivePresentation.FullName)
        Click("LockShapesRemove")
        Assert.Equal(0, CountLocks(file))
    End Sub

    <Fact>
    Public Sub LockingInSlideMasterViewLocksTheLayoutShapeInTheLayoutsPart()
        Dim pres = NewDeck()
        Dim shp = pres.SlideMaster.CustomLayouts(6).Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 100, 100, 50, 50)
        Dim file = Path.Combine(Path.GetTempPath(), "lock" & Guid.NewGuid().ToString("N") & ".pptx")
        pres.SaveAs(file)
        Settings.promptForShapeLocking = False
        ' Opens master view on layout 6, the layout named Title Only, with the new shape selected.
        ' The lock then lands only in that layout's part, none on the slide.
        PowerPointHost.Program.SlideMasterView(6, {shp.Name})
        Click("LockShapesSM")
        Assert.Equal({0, 1}, {CountLocks(file), CountLocks(file, "Title Only")})
        ' Nothing is selected this time, yet the layout's lock is still removed.
        PowerPointHost.Program.SlideMasterView(6, {})
        Click("LockShapesRemoveSM")
        Assert.Equal(0, CountLocks(file, "Title Only"))
    End Sub

    ''' <summary>The shape locks on the file's slide, or on its layout of the given name.</summary>
    Private Shared Function CountLocks(file As String, Optional layout As String = Nothing) As Integer
        ' The file is opened read-only, so counting cannot change what the commands wrote. Single
        ' throws unless the file has exactly one slide and one master.
        Using doc = PresentationDocument.Open(file, False)
            Dim part As OpenXmlPart = doc.PresentationPart.SlideParts.Single()
            If layout IsNot Nothing Then part = doc.PresentationPart.SlideMasterParts.Single().SlideLayoutParts.Single(Function(p) p.SlideLayout.CommonSlideData.Name = layout)
            ' Counts every spLocks element anywhere in the part, whichever shape it belongs to.
            Return part.RootElement.Descendants(Of DocumentFormat.OpenXml.Drawing.ShapeLocks)().Count()
        End Using
    End Function

    ' Rules the commands rest on.

    <Fact>
    Public Sub TheLastSelectedOptionMakesTheLastShapeTheReference()
        Dim boxes = ThreeBoxes()
        Settings.AlignToShape = 3
        SelectShapes(boxes)
        ' Option 3 makes every width R3's 80.
        Click("SameWidth")
        Assert.Equal({80.0F, 80.0F, 80.0F}, boxes.Select(Function(b) b.Width))
    End Sub

    <Fact>
    Public Sub AligningAndStackingMeasureTheRotatedOutline()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40), r2 = Box(sld, 200, 200, 100, 50)
        r2.Rotation = 90 ' seen as 50 wide and 100 high, its left edge at 225
        Settings.AlignToShape = 1
        SelectShapes(r1, r2)
        ' r2's visible left edge goes to r1's right edge 60, so its Left becomes 60 − 25 = 35.
        Click("StackHorizontal")
        Assert.Equal(35.0F, r2.Left)
        Click("ObjectsAlignLeft")
        ' The visible edge goes to the first selected r1's 10, so Left becomes 10 − 25 = −15.
        Assert.Equal(-15.0F, r2.Left)
    End Sub

    <Theory>
    <InlineData(0, 910.0F, 530.0F)>
    <InlineData(1, 875.0F, 510.0F)>
    Public Sub AShapeAloneGoesToTheSlideEdgeOrTheNoFlyZone(slideOption As Integer, left As Single, height As Single)
        Dim r1 = Box(NewDeck().Slides(1), 10, 10, 50, 40)
        Settings.AlignToSlide = slideOption
        SelectShapes(r1)
        Click("ObjectsAlignRight")
        Click("StretchBottom")
        ' Option 0 gives 960 − 50 = 910 and a bottom of 540, so height 530. Option 1 stops at the
        ' zone: 925 − 50 = 875 and 520 − 10 = 510.
        Assert.Equal({left, height}, {r1.Left, r1.Height})
    End Sub

    <Fact>
    Public Sub FillingAloneStopsAtTheNearestShapeOnThatSide()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40)
        ' This box spans 0..100 vertically, so it overlaps r1's rows 10..50. The box at 500 lies
        ' farther along the same side, and the one at (100,200) lies below.
        Box(sld, 300, 0, 20, 100)
        Box(sld, 500, 20, 20, 20)
        Box(sld, 100, 200, 20, 20)
        Settings.AlignToSlide = 0
        SelectShapes(r1)
        Click("FillRight")
        Click("FillBottom")
        ' The right edge stops at 300, the nearest box, giving width 290. r1 now spans 10..300, so
        ' the bottom stops at the box at 200, giving height 190.
        Assert.Equal({10.0F, 10.0F, 290.0F, 190.0F}, Frame(r1))
    End Sub

    <Fact>
    Public Sub SwapKeepsTheOuterEdgesWhicheverShapeIsFirstAndSwapMovesTopLeftCorners()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 200, 100, 30, 60), r2 = Box(sld, 10, 10, 50, 40)
        SelectShapes(r1, r2)
        Click("SwapHorizontal")
        ' Here the first selected shape is on the right. The outer edges 10..230 are still kept:
        ' r1 goes to 10 and r2 to 230 − 50 = 180.
        Assert.Equal({10.0F, 180.0F}, {r1.Left, r2.Left})
        Click("Swap")
        ' Swap exchanges only the top-left corners, (10,100) and (180,10).
        Assert.Equal({180.0F, 10.0F, 10.0F, 100.0F}, {r1.Left, r1.Top, r2.Left, r2.Top})
    End Sub

    <Theory>
    <InlineData("Top", 10.0F, 18.0F, 26.0F)>
    <InlineData("Bottom", 14.0F, 22.0F, 30.0F)>
    Public Sub SqueezeKeepsTheAnchoredEndInPlace(mode As String, top1 As Single, top2 As Single, top3 As Single)
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 50, 40), r2 = Box(sld, 100, 20, 30, 40), r3 = Box(sld, 300, 30, 80, 40)
        Settings.VerticalMode = mode
        ' Selected out of order, yet the anchor follows position: r1 is the top shape and r3 the
        ' bottom one.
        SelectShapes(r3, r1, r2)
        Click("VerticalSpacingDecrease")
        ' The step of 10 shrinks to 8. Top keeps r1 at 10, giving 10, 18, 26; Bottom keeps r3 at
        ' 30, giving 14, 22, 30.
        Assert.Equal({top1, top2, top3}, {r1.Top, r2.Top, r3.Top})
    End Sub

    <Fact>
    Public Sub TableAlignmentGoesToTheCellBorderOrInsideItsTextMargin()
        Dim sld = NewDeck().Slides(1)
        Dim table = sld.Shapes.AddTable(2, 3, 100, 100, 300, 80)
        ' The margin is set on the cell r1 lies in, row 2, column 2, spanning 200..300.
        table.Table.Cell(2, 2).Shape.TextFrame.MarginRight = 10
        Dim r1 = Box(sld, 220, 150, 20, 20)
        Settings.AlignToShape = 6
        SelectShapes(table, r1)
        Click("ObjectsAlignRight")
        ' Option 6 aligns to that cell: its right edge 300 gives 300 − 20 = 280. Inside the
        ' margin, the edge is 290, so Left becomes 270.
        Assert.Equal(280.0F, r1.Left)
        Click("ObjectsAlignRightOfTableCellMargin")
        Assert.Equal(270.0F, r1.Left)
    End Sub

    <Fact>
    Public Sub GroupColumnsJoinsOverlappingShapesAndLeavesALoneOne()
        Dim sld = NewDeck().Slides(1)
        ' The first three overlap in a chain, 10..50, 40..80, 70..110. The first and third do not
        ' touch but are joined through the middle; the box at 300 stays alone.
        SelectShapes(Box(sld, 10, 10, 40, 40), Box(sld, 40, 100, 40, 40), Box(sld, 70, 200, 40, 40), Box(sld, 300, 10, 40, 40))
        Click("GroupColumns")
        Assert.Equal({1, 3}, sld.Shapes.Cast(Of Shape).Select(Function(s) If(s.Type = MsoShapeType.msoGroup, s.GroupItems.Count, 1)).OrderBy(Function(n) n))
    End Sub

    <Theory>
    <InlineData("HorizontalSpacingEqual", "at least two shapes")>
    <InlineData("SwapHorizontal", "two shapes to swap")>
    <InlineData("AlignShapesToTable", "select a table")>
    <InlineData("ObjectsUngroup", "select a group")>
    <InlineData("ObjectsRegroup", "No ungrouped group")>
    Public Sub ACommandWithoutWhatItNeedsSaysSoAndLeavesTheShape(id As String, message As String)
        Dim r1 = Box(NewDeck().Slides(1), 10, 10, 50, 40)
        SelectShapes(r1)
        ' A single shape lacks what each command needs. The message is shown and closed, and the
        ' frame must not change.
        Dim said = Answering("OK", Sub() Click(id))
        Assert.Contains(said, Function(s) s.Contains(message))
        Assert.Equal({10.0F, 10.0F, 50.0F, 40.0F}, Frame(r1))
    End Sub

    <Fact>
    Public Sub SlicingWithAGapTooLargeSaysSoAndLeavesTheShape()
        Dim sld = NewDeck().Slides(1)
        Dim r1 = Box(sld, 10, 10, 100, 60)
        SelectShapes(r1)
        ' Two rows with a gap of 60 in a shape 60 high would leave (60 − 60) / 2 = 0 for each row.
        Dim said = Typing("2,2,60", Sub() Click("ShapeSlice"))
        Assert.Contains(said, Function(s) s.Contains("gap is too large"))
        Assert.Equal(1, sld.Shapes.Count)
        Assert.Equal({10.0F, 10.0F, 100.0F, 60.0F}, Frame(r1))
    End Sub
    ' Each picture goes to a slide of its own with the caption under it in the slide's notes.
    <Fact>
    Public Sub APicturesCaptionGoesToTheNotesOfItsSlide()
        Dim pres = NewDeck()
        ' The name is fixed, so each run overwrites the same file in the temp folder.
        Dim file = Path.Combine(Path.GetTempPath(), "QuaveVanCaption.png")
        Using bmp As New Drawing.Bitmap(40, 30)
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        For Each x In {10, 300}
            pres.Slides(1).Shapes.AddPicture(file, MsoTriState.msoFalse, MsoTriState.msoTrue, x, 10, 100, 80)
            ' Each 100 x 80 picture gets a box at top 100 with the same left, holding its caption.
            Box(pres.Slides(1), x, 100, 100, 30).TextFrame.TextRange.Text = "Caption" & x
        Next
        pres.Slides(1).Select()
        Licensed()
        Dim said = Answering("OK", Sub() Click("MoveShapesToMultipleSlides"))
        Assert.DoesNotContain(said, Function(s) s.Contains("note wasn't added"))
        Assert.Equal(3, pres.Slides.Count)
        ' The caption is read from the second placeholder on the new slide's notes page.
        ' StartsWith allows further text after the caption.
        Assert.StartsWith("Caption10", pres.Slides(2).NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text)
        Assert.StartsWith("Caption300", pres.Slides(3).NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text)
    End Sub

End Class
