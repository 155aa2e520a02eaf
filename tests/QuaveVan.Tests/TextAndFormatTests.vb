Imports NetOffice.PowerPointApi.Enums

' Formatting, inserted shapes and text commands, each clicked as the ribbon does.
Public Class TextAndFormatTests
    Implements IDisposable

    ''' <summary>The text settings these commands read; they are put back after each test, which starts from
    ''' the declared defaults of the text ones.</summary>
    Private Shared ReadOnly Touched As String() = {"firstTitleFontSize", "restTitleFontSize", "TickCharacter", "TickFont", "TickSize",
        "TickColor", "CrossCharacter", "CrossFont", "CrossSize", "ReplaceTextMode", "ReplaceTextRedactChar",
        "DefaultColorGreen", "DefaultColorAmber", "DefaultColorRed", "HarveyBallFillColour", "stickyNoteAddCallout"}
    ''' <summary>
    ''' Each Touched setting's value from before the test, by name; Dispose writes them back. xUnit
    ''' makes a new instance for each test, so each test has its own copy.
    ''' </summary>
    Private ReadOnly _saved As New Dictionary(Of String, Object)

    ''' <summary>
    ''' The add-in's settings object; its indexer reads and writes a setting by name, which is how
    ''' Touched is walked.
    ''' </summary>
    Private Shared ReadOnly Property Settings As Global.QuaveVan.My.MySettings
        Get
            Return Global.QuaveVan.My.MySettings.Default
        End Get
    End Property

    ''' <summary>
    ''' Saves every Touched setting, then resets only the String-typed ones; settings of other types
    ''' keep their current value during the test and are only restored afterwards.
    ''' </summary>
    Public Sub New()
        For Each name In Touched
            _saved(name) = Settings(name)
            ' DefaultValue holds the declared default as a string, so it is only assigned where
            ' the setting's type is String.
            If Settings.Properties(name).PropertyType Is GetType(String) Then Settings(name) = Settings.Properties(name).DefaultValue
        Next
    End Sub

    ''' <summary>
    ''' Runs after each test: writes every saved value back, then reloads ColorMapper so the colours
    ''' it maps are taken again from the restored settings.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each name In Touched
            Settings(name) = _saved(name)
        Next
        ColorMapper.Reload()
    End Sub

    ''' <summary>
    ''' A 200 x 50 horizontal text box holding value, at 50, 50 unless placed elsewhere.
    ''' </summary>
    Private Shared Function Text(slide As Slide, value As String, Optional left As Single = 50, Optional top As Single = 50) As Shape
        Dim s = slide.Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, left, top, 200, 50)
        s.TextFrame.TextRange.Text = value
        Return s
    End Function

    ''' <summary>Runs the action; a file dialog it opens is given the file, other modal windows are closed (their texts are returned).</summary>
    Private Shared Function ChoosingFile(file As String, action As Action) As List(Of String)
        ' Texts of the other modal windows, in the order they were closed.
        Dim seen As New List(Of String)
        Ticking(200, Sub()
                        ' ToList snapshots the forms before any Close, since closing a form
                        ' changes OpenForms while it is being walked.
                        For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                            Dim all = AllControls(f).ToList()
                            ' A file dialog is told apart by a plain ComboBox (exact type, not a
                            ' subclass) in the editable DropDown style, its file name box; a form
                            ' without one is recorded by all its controls' texts and closed.
                            Dim name = all.OfType(Of Windows.Forms.ComboBox)().FirstOrDefault(Function(c) c.GetType() Is GetType(Windows.Forms.ComboBox) AndAlso c.DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown)
                            If name Is Nothing Then seen.Add(String.Join(" ", all.Select(Function(c) c.Text))) : f.Close() : Continue For
                            name.Text = file
                            ' The Open button is found by its text with the & mnemonic marker
                            ' removed; First throws if the dialog has none.
                            all.OfType(Of Windows.Forms.Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
                        Next
                    End Sub, action)
        Return seen
    End Function


    ''' <summary>The stamps load in the background at the start; waits until they are there.</summary>
    Private Shared Sub StampsLoaded()
        ' SpinUntil gives up after 5000 ms and its False result is ignored, so a stamp test that
        ' times out fails at its own assertions.
        Threading.SpinWait.SpinUntil(Function() BL.RibbonIcon.Stamps.Count > 0, 5000)
    End Sub

    Private Shared Function Tagged(slide As Slide, tag As String) As List(Of Shape)
        ' A missing tag reads as an empty string, so only shapes that carry the tag with some
        ' value are returned.
        Return slide.Shapes.Cast(Of Shape)().Where(Function(s) s.Tags(tag) <> "").ToList()
    End Function

    <Fact>
    Public Sub SetArrowsPutsAnArrowheadOnTheLineEnd()
        Dim pres = NewDeck()
        Dim ln = pres.Slides(1).Shapes.AddLine(10, 10, 200, 10)
        ln.Select()
        Licensed()
        Click("SetArrows")
        ' The first press puts an arrowhead at the end only; SetArrowsCyclesEndBeginBothNone
        ' follows the later presses.
        Assert.Equal(MsoArrowheadStyle.msoArrowheadTriangle, ln.Line.EndArrowheadStyle)
        Assert.Equal(MsoArrowheadStyle.msoArrowheadNone, ln.Line.BeginArrowheadStyle)
    End Sub

    <Fact>
    Public Sub SameAngleGivesTheSecondChevronTheFirstOnesAngle()
        Dim pres = NewDeck()
        Dim a = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeChevron, 10, 10, 100, 50)
        Dim b = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeChevron, 200, 10, 100, 50)
        ' Adjustments(1) is each chevron's point; a, the model, has 0.3 and b differs at 0.5.
        a.Adjustments(1) = 0.3F
        b.Adjustments(1) = 0.5F
        SelectShapes(a, b)
        Licensed()
        Click("SameAngle")
        ' b, selected second, takes the first selected shape's 0.3, within three decimals.
        Assert.Equal(0.3F, b.Adjustments(1), 3)
    End Sub

    ' Freshly drawn shapes have their default adjustments; the chevron's point (25 pt) goes to the rounded rectangle.
    <Fact>
    Public Sub SetAnglesCornersWorksOnFreshlyDrawnShapes()
        Dim pres = NewDeck()
        Dim chevron = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeChevron, 10, 10, 100, 50)
        Dim rounded = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeRoundedRectangle, 200, 10, 80, 50)
        SelectShapes(chevron, rounded)
        Licensed()
        ' A message shown while the angles are set is answered OK.
        Answering("OK", Sub() Click("SetAnglesCorners"))
        ' The fresh 100 x 50 chevron's point, 0.5 of its 50 pt height, is 25 pt; on the 80 x 50
        ' rounded rectangle a 25 pt corner is 0.5 of its shorter 50 pt side.
        Assert.Equal(0.5F, rounded.Adjustments(1), 3)
    End Sub

    <Fact>
    Public Sub RememberPositionThenSetPositionMovesSizesAndFormatsTheTarget()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 20, 50, 40)
        Dim b = Box(pres.Slides(1), 200, 200, 80, 90)
        ' The fill and the shadow show SetPosition carries format as well as place and size.
        a.Fill.ForeColor.RGB = RGB(200, 10, 10)
        a.Shadow.Visible = MsoTriState.msoTrue
        a.Select()
        Licensed()
        Click("RememberPosition")
        b.Select()
        Click("SetPosition")
        ' b ends at exactly a's left 10, top 20, width 50, height 40.
        Assert.Equal({10.0F, 20.0F, 50.0F, 40.0F}, {b.Left, b.Top, b.Width, b.Height})
        Assert.Equal(RGB(200, 10, 10), b.Fill.ForeColor.RGB)
        Assert.Equal(MsoTriState.msoTrue, b.Shadow.Visible)
    End Sub

    ' A fresh chevron's default point goes to a fresh rounded rectangle as its corner.
    <Fact>
    Public Sub SetPositionGivesAFreshShapeTheRememberedDefaultCorner()
        Dim pres = NewDeck()
        ' A 50 x 40 chevron: its default point is 0.5 of its 40 pt height, 20 pt.
        Dim chevron = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeChevron, 10, 20, 50, 40)
        Dim rounded = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeRoundedRectangle, 200, 200, 80, 90)
        chevron.Select()
        Licensed()
        Click("RememberPosition")
        rounded.Select()
        Click("SetPosition")
        ' SetPosition also makes the rectangle 50 x 40, so the remembered 20 pt corner is 0.5 of
        ' its shorter 40 pt side.
        Assert.Equal(0.5F, rounded.Adjustments(1))
    End Sub

    <Fact>
    Public Sub PaintStylePaintsTheNextSelectedShape()
        Dim pres = NewDeck()
        Dim src = Box(pres.Slides(1), 10, 10, 50, 50)
        Dim dst = Box(pres.Slides(1), 100, 10, 50, 50)
        src.Fill.ForeColor.RGB = RGB(200, 10, 10)
        src.Line.Weight = 4
        src.Select()
        Licensed()
        ' The click only arms the painter; the style is applied when the next shape is selected.
        Click("PaintStyle")
        dst.Select()
        ' The fill colour and the 4 pt line reached dst through its selection alone.
        Assert.Equal(RGB(200, 10, 10), dst.Fill.ForeColor.RGB)
        Assert.Equal(4.0F, dst.Line.Weight)
    End Sub

    ''' <summary>The deck as saved and opened again.</summary>
    Private Shared Function Reopened(pres As Presentation) As Presentation
        ' A GUID in N format, 32 hex digits, keeps each saved file's name unique in the temp
        ' folder.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pptx")
        pres.SaveAs(file)
        ' The returned deck is the one opened from disk, so its shapes are read back from the
        ' saved file.
        Return App.Presentations.Open(file)
    End Function

    ''' <summary>Opens the deck again, paints shape "Source" with the painter onto shape "Target" and gives back "Target" as saved.</summary>
    Private Shared Function PaintedAfterOpening(pres As Presentation, painter As String) As Shape
        ' Opening first means the painter reads Source from a saved and loaded file.
        Dim opened = Reopened(pres)
        opened.Slides(1).Shapes("Source").Select()
        Licensed()
        ' The painter is armed on Source; selecting Target applies it.
        Click(painter)
        opened.Slides(1).Shapes("Target").Select()
        ' A second save and open returns Target as the file stores it, so the check is on what was
        ' written.
        Return Reopened(opened).Slides(1).Shapes("Target")
    End Function

    ''' <summary>Box "Source" with red fore and blue back colours, beside a plain box "Target".</summary>
    Private Shared Function TwoColouredSource(pres As Presentation) As Shape
        ' Target is added first, so it is the slide's first shape; both boxes are 50 x 50, Target
        ' at left 100.
        Box(pres.Slides(1), 100, 10, 50, 50, "Target")
        Dim src = Box(pres.Slides(1), 10, 10, 50, 50, "Source")
        ' Distinct fore and back colours let each gradient stop and each pattern colour be matched
        ' to its source.
        src.Fill.ForeColor.RGB = RGB(200, 10, 10)
        src.Fill.BackColor.RGB = RGB(10, 10, 200)
        Return src
    End Function

    ' A deck's gradient (stops' colour, position and transparency, angle) goes onto a plain shape.
    <Fact>
    Public Sub PaintStyleGivesAPlainShapeTheGradient()
        Dim pres = NewDeck()
        Dim src = TwoColouredSource(pres)
        ' A vertical two-colour gradient, variant 1; stop 2 is then moved to 0.8 with 50 %
        ' transparency and the angle set to 30.
        src.Fill.TwoColorGradient(MsoGradientStyle.msoGradientVertical, 1)
        src.Fill.GradientStops(2).Position = 0.8F
        src.Fill.GradientStops(2).Transparency = 0.5F
        src.Fill.GradientAngle = 30
        Dim fill = PaintedAfterOpening(pres, "PaintStyle").Fill
        Dim stops = {fill.GradientStops(1), fill.GradientStops(2)}
        Assert.Equal(MsoFillType.msoFillGradient, fill.Type)
        ' Stop count and angle are compared together as Singles: 2 stops and 30 degrees.
        Assert.Equal({2.0F, 30.0F}, {fill.GradientStops.Count, fill.GradientAngle})
        Assert.Equal({RGB(200, 10, 10), RGB(10, 10, 200)}, stops.Select(Function(g) g.Color.RGB))
        ' Positions 0 and 0.8 followed by transparencies 0 and 0.5, so stop 1 carries no
        ' transparency.
        Assert.Equal({0F, 0.8F, 0F, 0.5F}, stops.Select(Function(g) g.Position).Concat(stops.Select(Function(g) g.Transparency)))
    End Sub

    ' A deck's pattern, in its fore and back colours, goes onto a plain shape.
    <Fact>
    Public Sub PaintStyleGivesAPlainShapeThePattern()
        Dim pres = NewDeck()
        Dim src = TwoColouredSource(pres)
        ' A 20 % pattern drawn in the red fore and blue back colours.
        src.Fill.Patterned(MsoPatternType.msoPattern20Percent)
        Dim fill = PaintedAfterOpening(pres, "PaintStyle").Fill
        Assert.Equal({MsoFillType.msoFillPatterned, MsoPatternType.msoPattern20Percent}, {fill.Type, fill.Pattern})
        Assert.Equal({RGB(200, 10, 10), RGB(10, 10, 200)}, {fill.ForeColor.RGB, fill.BackColor.RGB})
    End Sub

    ' A deck's tab stops go onto plain text, from the source shape (the ruler) and from its selected text (ParagraphFormat2).
    <Fact>
    Public Sub PaintTextFormatGivesPlainTextTheTabStops()
        Dim pres = NewDeck()
        Dim src = Text(pres.Slides(1), "a" & vbTab & "b")
        src.Name = "Source"
        Text(pres.Slides(1), "plain", 50, 150).Name = "Target"
        ' The right stop at 144 is added before the left stop at 72; the painted ruler lists them
        ' by position.
        src.TextFrame.Ruler.TabStops.Add(PpTabStopType.ppTabStopRight, 144)
        src.TextFrame.Ruler.TabStops.Add(PpTabStopType.ppTabStopLeft, 72)
        Dim stops = PaintedAfterOpening(pres, "PaintTextFormat").TextFrame.Ruler.TabStops
        ' Two stops, 72 first and 144 second, each keeping its own type.
        Assert.Equal({2.0F, 72.0F, 144.0F}, {stops.Count, stops(1).Position, stops(2).Position})
        Assert.Equal({PpTabStopType.ppTabStopLeft, PpTabStopType.ppTabStopRight}, {stops(1).Type, stops(2).Type})
        ' After PaintedAfterOpening the active deck is the last one opened, whose Target now has
        ' the tabs.
        Dim opened = App.ActivePresentation
        Dim plain = Text(opened.Slides(1), "plain")
        ' Selecting two characters of Target makes the painter read from selected text, the
        ' ParagraphFormat2 path.
        opened.Slides(1).Shapes("Target").TextFrame.TextRange.Characters(1, 2).Select()
        Click("PaintTextFormat")
        plain.Select()
        ' plain got both stops through TextFrame2, at 72 and 144.
        Assert.Equal({72.0F, 144.0F}, {plain.TextFrame2.TextRange.ParagraphFormat.TabStops(1).Position, plain.TextFrame2.TextRange.ParagraphFormat.TabStops(2).Position})
    End Sub

    ' PowerPoint 2007's ruler painter: the levels read the source's paragraph indents.
    <Fact>
    Public Sub TheRulerPainterCopiesTheParagraphIndents()
        Dim pres = NewDeck()
        Dim src = Text(pres.Slides(1), "Source")
        Dim dst = Text(pres.Slides(1), "Target", 50, 150)
        src.TextFrame2.TextRange.ParagraphFormat.LeftIndent = 18
        src.TextFrame2.TextRange.ParagraphFormat.FirstLineIndent = -18
        ' The private static _version on CommonBL is reached by reflection and set to 12; it is a
        ' Decimal, hence 12D.
        Dim version = GetType(CommonBL).GetProperty("_version", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim was = version.GetValue(Nothing)
        version.SetValue(Nothing, 12D)
        ' Finally puts the real version back even if a step throws, so later tests run on their
        ' own path.
        Try
            src.Select()
            Licensed()
            Click("PaintTextFormat")
            ' Selecting dst applies the painter while version 12 is still set.
            dst.Select()
        Finally
            version.SetValue(Nothing, was)
        End Try
        ' An 18 pt left indent with a -18 pt first line is a hanging indent; both values reached
        ' dst.
        Assert.Equal({18.0F, -18.0F}, {dst.TextFrame2.TextRange.ParagraphFormat.LeftIndent, dst.TextFrame2.TextRange.ParagraphFormat.FirstLineIndent})
    End Sub

    ' An animation added in PowerPoint is painted onto the next selected shape, in place of that shape's own effect.
    <Fact>
    Public Sub PaintAnimationsCopiesTheSourceShapesEffectOntoTheNextSelectedShape()
        Dim pres = NewDeck()
        Dim src = Box(pres.Slides(1), 10, 10, 50, 50)
        Dim dst = Box(pres.Slides(1), 100, 10, 50, 50)
        Dim effects = pres.Slides(1).TimeLine.MainSequence
        ' Fly on src, after the previous effect, made an exit, with the effect and its second
        ' behaviour both lasting 2 s.
        Dim fly = effects.AddEffect(src, MsoAnimEffect.msoAnimEffectFly, MsoAnimateByLevel.msoAnimateLevelNone, MsoAnimTriggerType.msoAnimTriggerAfterPrevious, -1)
        fly.Exit = MsoTriState.msoTrue
        fly.Timing.Duration = 2
        fly.Behaviors(2).Timing.Duration = 2
        ' dst starts with its own Fade on click, the effect the painting replaces.
        effects.AddEffect(dst, MsoAnimEffect.msoAnimEffectFade, MsoAnimateByLevel.msoAnimateLevelNone, MsoAnimTriggerType.msoAnimTriggerOnPageClick, -1)
        src.Select()
        Licensed()
        Click("PaintAnimations")
        dst.Select()
        ' Still two effects, src's Fly and one on dst, so dst's Fade was taken out rather than
        ' added to.
        Assert.Equal(2, effects.Count)
        Dim copy = effects(2)
        Assert.Equal(dst.Id, copy.Shape.Id)
        ' The copy keeps the effect type, the after-previous trigger and the exit flag.
        Assert.Equal({MsoAnimEffect.msoAnimEffectFly, MsoAnimTriggerType.msoAnimTriggerAfterPrevious, MsoTriState.msoTrue}, {copy.EffectType, copy.Timing.TriggerType, copy.Exit})
        ' Both durations, the effect's and its second behaviour's, came across as 2 s.
        Assert.Equal({2.0F, 2.0F}, {copy.Timing.Duration, copy.Behaviors(2).Timing.Duration})
    End Sub

    ' Paint Format Advanced with Append chosen in its dialog keeps the target's own effect and adds the source's.
    <Fact>
    Public Sub PaintFormatAdvancedWithAppendKeepsTheTargetsEffect()
        Dim pres = NewDeck()
        Dim src = Box(pres.Slides(1), 10, 10, 50, 50)
        Dim dst = Box(pres.Slides(1), 100, 10, 50, 50)
        Dim effects = pres.Slides(1).TimeLine.MainSequence
        effects.AddEffect(src, MsoAnimEffect.msoAnimEffectFly, MsoAnimateByLevel.msoAnimateLevelNone, MsoAnimTriggerType.msoAnimTriggerOnPageClick, -1)
        effects.AddEffect(dst, MsoAnimEffect.msoAnimEffectFade, MsoAnimateByLevel.msoAnimateLevelNone, MsoAnimTriggerType.msoAnimTriggerOnPageClick, -1)
        src.Select()
        Licensed()
        ' DoEvents handles the quit message left from the start before the modal dialog opens.
        Windows.Forms.Application.DoEvents()
        ' The callback returns until a visible PaintFormat dialog exists, then chooses Append and
        ' presses the dialog's accept button.
        Ticking(150, Sub()
                         Dim dlg = Windows.Forms.Application.OpenForms.OfType(Of Features.PaintFormat)().FirstOrDefault(Function(f) f.Visible)
                         If dlg Is Nothing Then Return
                         dlg.RbAppend.Checked = True
                         dlg.AcceptButton.PerformClick()
                     End Sub, Sub() Click("PaintFormatAdvanced"))
        dst.Select()
        ' dst's effects in sequence order: its own Fade kept first, the appended Fly after it.
        Assert.Equal({MsoAnimEffect.msoAnimEffectFade, MsoAnimEffect.msoAnimEffectFly}, effects.Cast(Of Effect)().Where(Function(e) e.Shape.Id = dst.Id).Select(Function(e) e.EffectType).ToArray())
    End Sub

    <Fact>
    Public Sub ResizeShapeLargerScalesBy110Percent()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 10, 100, 50)
        a.Select()
        Licensed()
        Click("ResizeShapeLarger")
        ' 110 % of 100 x 50 is 110 x 55, compared within 1 pt.
        Assert.Equal(110.0F, a.Width, 1)
        Assert.Equal(55.0F, a.Height, 1)
    End Sub

    <Fact>
    Public Sub ResizeWithNothingSelectedLeavesTheLastScaledSlideAlone()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 10, 100, 50)
        ' Selecting the slide, not a shape, makes the command scale the slide's shapes: 100
        ' becomes 110.
        pres.Slides(1).Select()
        Licensed()
        Click("ResizeShapeLarger")
        Assert.Equal(110.0F, a.Width, 1)
        App.ActiveWindow.Selection.Unselect()
        ' With nothing selected the second press changes nothing: the width stays 110 instead of
        ' going to 121.
        Click("ResizeShapeLarger")
        Assert.Equal(110.0F, a.Width, 1)
    End Sub

    <Fact>
    Public Sub LineWeightStepsUpAndBackDown()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 10, 100, 50)
        ' A 1 pt line steps up to 1.5 and back down to 1.
        a.Line.Weight = 1
        a.Select()
        Licensed()
        Click("LineWeightIncrease")
        Assert.Equal(1.5F, a.Line.Weight)
        Click("LineWeightDecrease")
        Assert.Equal(1.0F, a.Line.Weight)
    End Sub

    <Fact>
    Public Sub ToggleDashedBordersDashesTheLine()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 10, 100, 50)
        a.Select()
        Licensed()
        Click("ToggleDashedBorders")
        ' Only the change from solid is asserted, whichever dash is chosen.
        Assert.NotEqual(MsoLineDashStyle.msoLineSolid, a.Line.DashStyle)
    End Sub

    <Fact>
    Public Sub GreyscaleSetsTheBlackAndWhiteModeOfTheSlidesShapes()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 10, 100, 50)
        ' Nothing is selected; the box on the slide still takes the grayscale mode.
        Licensed()
        Click("BlackAndWhiteGrayscale")
        Assert.Equal(MsoBlackWhiteMode.msoBlackWhiteGrayScale, a.BlackWhiteMode)
    End Sub

    <Fact>
    Public Sub ShapeChevronInsertsAChevron()
        Dim pres = NewDeck()
        Licensed()
        Click("ShapeChevron")
        ' On the empty slide the new chevron is shape 1.
        Assert.Equal(MsoAutoShapeType.msoShapeChevron, pres.Slides(1).Shapes(1).AutoShapeType)
    End Sub

    ' First group: PowerPoint's own insert command
    <Fact>
    Public Sub ShapeRectangleRunsPowerPointsInsertCommand()
        Dim pres = NewDeck()
        Licensed()
        ' ExecutedMso records the built-in commands run; clearing it first leaves only this
        ' click's.
        App.CommandBars.ExecutedMso.Clear()
        Click("ShapeRectangle")
        ' Exactly one built-in command ran, ShapeRectangle.
        Assert.Equal({"ShapeRectangle"}, App.CommandBars.ExecutedMso)
    End Sub

    <Fact>
    Public Sub HarveyBallInsertsAndToggleStepsIt()
        Dim pres = NewDeck()
        Licensed()
        Click("HarveyBall50")
        ' The ball is found by its PP_HARVEYBALL tag; PP_HARVEYBALLTYPE names its fill step.
        Dim balls = Tagged(pres.Slides(1), "PP_HARVEYBALL")
        Assert.Single(balls)
        Assert.Equal("HarveyBall50", balls(0).Tags("PP_HARVEYBALLTYPE"))
        ' Toggle steps 50 to 75 and replaces the ball: there is still one tagged shape.
        Click("HarveyBallToggle")
        balls = Tagged(pres.Slides(1), "PP_HARVEYBALL")
        Assert.Single(balls)
        Assert.Equal("HarveyBall75", balls(0).Tags("PP_HARVEYBALLTYPE"))
    End Sub

    <Fact>
    Public Sub StatusArrowInsertsAndToggleTurnsIt()
        Dim pres = NewDeck()
        Licensed()
        Click("Arrow4")
        Dim arrows = Tagged(pres.Slides(1), "PP_SHAPEIMAGETYPE")
        ' Arrow4 is drawn rotated 45 degrees; the type tag names the arrow.
        Assert.Equal("Arrow4", arrows.Single().Tags("PP_SHAPEIMAGETYPE"))
        Assert.Equal(45.0F, arrows(0).Rotation)
        ' Toggle moves Arrow4 on to Arrow5, still a single indicator.
        Click("ToggleShape")
        Assert.Equal("Arrow5", Tagged(pres.Slides(1), "PP_SHAPEIMAGETYPE").Single().Tags("PP_SHAPEIMAGETYPE"))
    End Sub

    <Fact>
    Public Sub StatusIndicatorsTakeTheStatusColourSettings()
        Dim pres = NewDeck()
        Licensed()
        ' Each colour is four numbers; the expected RGB values are the last three, so the leading
        ' 255 does not show in the RGB.
        Settings.DefaultColorGreen = "255,10,200,20"
        Settings.DefaultColorAmber = "255,250,150,5"
        Settings.DefaultColorRed = "255,200,10,10"
        ColorMapper.Reload() ' as saving the Settings dialog does
        ' Arrow1 and Plus take green, Arrow3 amber, Arrow5 and CircleRed red; selecting the slide
        ' before each click means no earlier indicator is selected.
        For Each id In {"Arrow1", "Arrow3", "Arrow5", "CircleRed", "Plus"}
            pres.Slides(1).Select()
            Click(id)
        Next
        ' Text box indicators are coloured through their font, the others through their fill;
        ' Tagged keeps the slide's shape order, which is the insert order.
        Dim colours = Tagged(pres.Slides(1), "PP_SHAPEIMAGE").Select(Function(s) If(s.Type = MsoShapeType.msoTextBox, s.TextFrame.TextRange.Font.Color.RGB, s.Fill.ForeColor.RGB))
        Assert.Equal({RGB(10, 200, 20), RGB(250, 150, 5), RGB(200, 10, 10), RGB(200, 10, 10), RGB(10, 200, 20)}, colours)
    End Sub

    <Fact>
    Public Sub ToggledIndicatorKeepsItsSizeThroughTheDiagonalArrows()
        Dim pres = NewDeck()
        Licensed()
        Click("Arrow1")
        ' Five toggles from Arrow1 run through Arrow2 to Arrow5 and back to Arrow1.
        For i = 1 To 5
            Click("ToggleShape")
        Next
        Dim arrow = Tagged(pres.Slides(1), "PP_SHAPEIMAGE").Single()
        Assert.Equal("Arrow1", arrow.Tags("PP_SHAPEIMAGETYPE"))
        ' The height is still 20 pt after the rotated diagonal arrows, within three decimals.
        Assert.Equal(20.0F, arrow.Height, 3)
    End Sub

    <Fact>
    Public Sub HarveyBallTakesTheColourSettingAndItsEmptyPartTheBackground()
        Dim pres = NewDeck()
        Licensed()
        ' A three-number colour: red 10, green 20, blue 30.
        Settings.HarveyBallFillColour = "10,20,30"
        Click("HarveyBall50")
        Dim ball = Tagged(pres.Slides(1), "PP_HARVEYBALL").Single()
        ' GroupItems(1) takes the colour as its outline and GroupItems(2) as its fill.
        Assert.Equal({RGB(10, 20, 30), RGB(10, 20, 30)}, {ball.GroupItems(1).Line.ForeColor.RGB, ball.GroupItems(2).Fill.ForeColor.RGB})
        ' ChangeHarveyBallColor recolours only a fill that is not the background.
        Assert.Equal(PpColorSchemeIndex.ppBackground, ball.GroupItems(1).Fill.ForeColor.SchemeColor)
    End Sub

    <Fact>
    Public Sub StickyNoteIsAddedAndDeleted()
        Dim pres = NewDeck()
        Licensed()
        Click("AddStickyNote")
        ' IsStickyNote picks the note out of the slide's shapes.
        Assert.Contains(pres.Slides(1).Shapes.Cast(Of Shape)(), Function(s) s.IsStickyNote)
        Click("DeleteStickyNote")
        Assert.DoesNotContain(pres.Slides(1).Shapes.Cast(Of Shape)(), Function(s) s.IsStickyNote)
    End Sub

    ' With the callout on, each selected slide gets a note and its callout.
    <Fact>
    Public Sub EachSelectedSlideGetsANoteWithItsCallout()
        ' stickyNoteAddCallout is in Touched, so Dispose sets it back.
        Settings.stickyNoteAddCallout = True
        Dim pres = NewDeck(2)
        pres.Slides.Range({1, 2}).Select()
        Licensed()
        Click("AddStickyNote")
        ' Each of the two selected slides has two shapes: its note and the callout.
        Assert.Equal({2, 2}, {pres.Slides(1).Shapes.Count, pres.Slides(2).Shapes.Count})
    End Sub

    <Fact>
    Public Sub StampTogglesAndDeleteRemovesIt()
        Dim pres = NewDeck()
        Licensed()
        ' The stamp list fills in the background, so it must be there before AddStamp1.
        StampsLoaded()
        Click("AddStamp1")
        Assert.Single(pres.Slides(1).Shapes.Cast(Of Shape)().Where(Function(s) s.IsStamp))
        ' A second AddStamp1 on the stamped slide removes the stamp.
        Click("AddStamp1")
        Assert.Empty(pres.Slides(1).Shapes.Cast(Of Shape)().Where(Function(s) s.IsStamp))
        Click("AddStamp1")
        ' The stamp is added again, then DeleteStamp takes it away.
        Click("DeleteStamp")
        Assert.Empty(pres.Slides(1).Shapes.Cast(Of Shape)().Where(Function(s) s.IsStamp))
    End Sub

    <Fact>
    Public Sub AStampsFileWithoutSomeStampsTakesTheOthersFromTheDefaults()
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "qv-stamps-" & Guid.NewGuid().ToString("N") & ".json")
        ' JSON giving only Stamp1, with its text and an X and Y offset of 5.
        IO.File.WriteAllText(file, "{""Stamp1"":{""Text"":""Mine"",""Offset"":{""X"":5,""Y"":5}}}")
        Dim stamps As New Dictionary(Of BL.RibbonIcon.Icon, BL.Stamp)
        Dim imported As Boolean
        ' Imported into an empty dictionary; no message is expected.
        Assert.Empty(Answering("OK", Sub() imported = BL.RibbonIcon.ImportStampsFromFile(file, stamps)))
        Assert.True(imported)
        ' Eight stamps: Stamp1 from the file, the other seven from the defaults.
        Assert.Equal(8, stamps.Count)
        Assert.Equal("Mine", stamps(BL.RibbonIcon.Icon.Stamp1).Text)
    End Sub

    <Fact>
    Public Sub FootnoteMagnifierEnlargesTheFootnoteAndRestoresIt()
        Dim pres = NewDeck()
        ' A footnote near the bottom, its top at slide height less 30.
        Dim note = Text(pres.Slides(1), "Source: a study", 20, pres.PageSetup.SlideHeight - 30)
        note.Height = 20
        note.TextFrame.TextRange.Font.Size = 10
        Licensed()
        Click("SetFootnotesButton")
        ' The 10 pt text is enlarged to 30, three times over.
        Assert.Equal(30.0F, note.TextFrame.TextRange.Font.Size)
        Assert.Equal("ON", pres.Slides(1).Tags("ENLARGED_FOOTNOTE"))
        Click("SetFootnotesButton")
        ' The second press restores 10 pt and the 20 pt height set before.
        Assert.Equal(10.0F, note.TextFrame.TextRange.Font.Size)
        Assert.Equal(20.0F, note.Height)
    End Sub

    ' With the first selected slide plain and the second enlarged, the press enlarges the one and
    ' restores the other, and says nothing of a missing footnote.
    <Fact>
    Public Sub FootnoteMagnifierOverAnEnlargedAndAPlainSlideAsksNothing()
        Dim pres = NewDeck(2)
        For i = 1 To 2
            Text(pres.Slides(i), "Source: a study", 20, pres.PageSetup.SlideHeight - 30)
        Next
        Licensed()
        pres.Slides(2).Select()
        ' Slide 2 alone is enlarged first.
        Click("SetFootnotesButton")
        pres.Slides.Range({1, 2}).Select()
        ' With both slides selected one press enlarges slide 1 and restores slide 2; no message is
        ' collected.
        Dim seen = Answering("OK", Sub() Click("SetFootnotesButton"))
        Assert.Empty(seen)
        Assert.Equal("ON", pres.Slides(1).Tags("ENLARGED_FOOTNOTE"))
        ' Slide 2's tag reads empty after the restore.
        Assert.Equal("", pres.Slides(2).Tags("ENLARGED_FOOTNOTE"))
    End Sub

    <Fact>
    Public Sub CamouflageCoversTheFirstSlideAndIsRemovedAgain()
        Dim pres = NewDeck()
        Licensed()
        ' The first press adds one tagged shape on slide 1 and tags the deck Y; the second removes
        ' the shape.
        Click("Camouflage")
        Assert.Single(Tagged(pres.Slides(1), "CAMOUFLAGE"))
        Assert.Equal("Y", pres.Tags("CAMOUFLAGE"))
        Click("Camouflage")
        Assert.Empty(Tagged(pres.Slides(1), "CAMOUFLAGE"))
    End Sub

    <Fact>
    Public Sub ImportImagesAddsASlideTitledWithEachImage()
        Dim pres = NewDeck()
        ' A 40 x 30 PNG in the temp folder; its name without extension is what the new slide and
        ' its notes are checked for.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "QuaveVanPicture.png")
        Using bmp As New Drawing.Bitmap(40, 30)
            bmp.Save(file, Drawing.Imaging.ImageFormat.Png)
        End Using
        Licensed()
        ' The file dialog is given the path and other windows' texts are collected.
        Dim said = ChoosingFile(file, Sub() Click("ImportImagesToSlides"))
        Assert.Contains(said, Function(s) s.Contains("1 images imported"))
        ' Placeholder 2 of a notes page is the notes body.
        Assert.Equal("QuaveVanPicture", pres.Slides(2).NotesPage.Shapes.Placeholders(2).TextFrame.TextRange.Text)
        ' One slide was added after the deck's own.
        Assert.Equal(2, pres.Slides.Count)
        Assert.Equal("QuaveVanPicture", pres.Slides(2).Shapes.Title.TextFrame.TextRange.Text)
        Assert.Single(pres.Slides(2).Shapes.Cast(Of Shape)().Where(Function(s) s.Type = MsoShapeType.msoPicture))
    End Sub

    <Fact>
    Public Sub CreateMiniSlideTilesTheCopiedSlidesAsPictures()
        Dim pres = NewDeck(3)
        ' Slides 2 and 3 are copied to the clipboard; slide 1 is selected as the target.
        pres.Slides.Range({2, 3}).Copy()
        pres.Slides(1).Select()
        Licensed()
        Click("CreateMiniSlide")
        Dim pics = pres.Slides(1).Shapes.Cast(Of Shape)().Where(Function(s) s.Type = MsoShapeType.msoPicture).ToList()
        Assert.Equal(2, pics.Count)
        ' The second picture starts at or beyond the first's right edge, so they sit side by side.
        Assert.True(pics(1).Left >= pics(0).Left + pics(0).Width)
    End Sub

    <Fact>
    Public Sub WrapAndResizeButtonsSetTheTextFrame()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Hello")
        t.Select()
        Licensed()
        ' AutosizeToggle sets shrink-text-on-overflow through TextFrame2; NoResize and Resize set
        ' the TextFrame AutoSize.
        Click("AutosizeToggle")
        Assert.Equal(MsoAutoSize.msoAutoSizeTextToFitShape, t.TextFrame2.AutoSize)
        Click("NoWordWrap")
        Assert.Equal(MsoTriState.msoFalse, t.TextFrame.WordWrap)
        Click("WordWrap")
        Assert.Equal(MsoTriState.msoTrue, t.TextFrame.WordWrap)
        Click("NoResize")
        Assert.Equal(PpAutoSize.ppAutoSizeNone, t.TextFrame.AutoSize)
        Click("Resize")
        Assert.Equal(PpAutoSize.ppAutoSizeShapeToFitText, t.TextFrame.AutoSize)
    End Sub

    <Fact>
    Public Sub TextAlignBottomAnchorsTheTextOrTheTablesCellsAndAlignRightRunsPowerPointsOwn()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Hello")
        ' A 2 x 2 table, 200 x 80, at 10, 200.
        Dim tbl = pres.Slides(1).Shapes.AddTable(2, 2, 10, 200, 200, 80)
        t.Select()
        Licensed()
        Click("TextAlignBottom")
        Assert.Equal(MsoVerticalAnchor.msoAnchorBottom, t.TextFrame.VerticalAnchor)
        ' AlignRight right-aligns the paragraph of the text still selected.
        Click("AlignRight")
        Assert.Equal(PpParagraphAlignment.ppAlignRight, t.TextFrame.TextRange.ParagraphFormat.Alignment)
        tbl.Select()
        Click("TextAlignBottom")
        ' With the table selected every cell is anchored; the bottom-right cell (2, 2) is checked.
        Assert.Equal(MsoVerticalAnchor.msoAnchorBottom, tbl.Table.Cell(2, 2).Shape.TextFrame.VerticalAnchor)
    End Sub

    <Fact>
    Public Sub SetBullets2AppliesTheSecondSavedStyle()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Point")
        Licensed()
        ' savedBullets(1) is the second saved style; it is swapped for the test and put back in
        ' Finally before the asserts.
        Dim kept = AddinCore.PTR.savedBullets(1)
        ' Level 2, bullet character 8211, a 54 pt left indent with a -18 pt first line.
        AddinCore.PTR.savedBullets(1) = New BulletItem With {.IndentLevel = 2, .Character = 8211, .LeftIndent = 54, .FirstLineIndent = -18}
        Try
            t.Select()
            Click("SetBullets2")
        Finally
            AddinCore.PTR.savedBullets(1) = kept
        End Try
        Dim para = t.TextFrame.TextRange.Paragraphs(1)
        Assert.Equal(2, para.IndentLevel)
        Assert.Equal(8211, para.ParagraphFormat.Bullet.Character)
        ' LeftIndent is read through TextFrame2, where each paragraph's indent is exposed.
        Assert.Equal(54.0F, t.TextFrame2.TextRange.Paragraphs(1).ParagraphFormat.LeftIndent)
    End Sub

    <Fact>
    Public Sub SetTickPutsATickBulletAndSetCrossACross()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Done")
        t.Select()
        Licensed()
        Click("SetTick")
        Dim bullet = t.TextFrame.TextRange.Paragraphs(1).ParagraphFormat.Bullet
        Assert.Equal(MsoTriState.msoTrue, bullet.Visible)
        ' TickCharacter is a string setting holding the character code; the constructor reset it
        ' to its declared default.
        Assert.Equal(CInt(Settings.TickCharacter), bullet.Character)
        Click("SetCross")
        ' SetCross puts the cross character in place of the tick on the same paragraph.
        Assert.Equal(CInt(Settings.CrossCharacter), t.TextFrame.TextRange.Paragraphs(1).ParagraphFormat.Bullet.Character)
    End Sub

    ' With the whole table selected, every cell gets the tick.
    <Fact>
    Public Sub SetTickOnAWholeTableTicksEveryCell()
        Dim pres = NewDeck()
        Dim table = pres.Slides(1).Shapes.AddTable(2, 2)
        table.Select()
        Licensed()
        Click("SetTick")
        ' Opposite corners (1, 1) and (2, 2) both carry the tick.
        Assert.All({table.Table.Cell(1, 1), table.Table.Cell(2, 2)}, Sub(c) Assert.Equal(CInt(Settings.TickCharacter), c.Shape.TextFrame.TextRange.ParagraphFormat.Bullet.Character))
    End Sub

    <Fact>
    Public Sub ChangeCaseChangesTheText()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "hello world")
        t.Select()
        Licensed()
        Click("ChangeCase")
        ' Only that the case changed is asserted, and that the letters match when lowered; which
        ' case is chosen is left open.
        Assert.NotEqual("hello world", t.TextFrame.TextRange.Text)
        Assert.Equal("hello world", t.TextFrame.TextRange.Text.ToLower())
    End Sub

    <Fact>
    Public Sub SetSuperscriptTogglesTheSelectedCharacter()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "x2")
        ' Characters(2, 1) is the 2 of x2.
        t.TextFrame.TextRange.Characters(2, 1).Select()
        Licensed()
        Click("SetSuperscript")
        Assert.Equal(MsoTriState.msoTrue, t.TextFrame.TextRange.Characters(2, 1).Font.Superscript)
        Assert.Equal(MsoTriState.msoFalse, t.TextFrame.TextRange.Characters(1, 1).Font.Superscript)
        ' A second press toggles it back off.
        Click("SetSuperscript")
        Assert.Equal(MsoTriState.msoFalse, t.TextFrame.TextRange.Characters(2, 1).Font.Superscript)
    End Sub

    <Fact>
    Public Sub MergeTextJoinsTwoShapesIntoOne()
        Dim pres = NewDeck()
        Dim a = Text(pres.Slides(1), "A")
        ' B is placed 100 pt below A.
        Dim b = Text(pres.Slides(1), "B", 50, 150)
        SelectShapes(a, b)
        Licensed()
        Click("MergeText")
        Assert.Equal(1, pres.Slides(1).Shapes.Count)
        ' The merged text joins A and B with vbCr, PowerPoint's paragraph break.
        Assert.Equal("A" & vbCr & "B", pres.Slides(1).Shapes(1).TextFrame.TextRange.Text)
    End Sub

    ' The merged paragraph keeps its level and bullet, and its run the theme colour.
    <Fact>
    Public Sub MergeTextKeepsTheParagraphFormatAndThemeColour()
        Dim pres = NewDeck()
        Dim a = Text(pres.Slides(1), "A")
        Dim b = Text(pres.Slides(1), "B", 50, 150)
        b.TextFrame.TextRange.IndentLevel = 2
        b.TextFrame.TextRange.ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue
        b.TextFrame.TextRange.Font.Color.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent2
        SelectShapes(a, b)
        Licensed()
        Click("MergeText")
        ' The merge goes into a, the first selected; its second paragraph came from B.
        Dim para = a.TextFrame.TextRange.Paragraphs(2)
        Assert.Equal({1, 2}, {a.TextFrame.TextRange.Paragraphs(1).IndentLevel, para.IndentLevel})
        Assert.Equal(MsoTriState.msoTrue, para.ParagraphFormat.Bullet.Visible)
        Assert.Equal(MsoThemeColorIndex.msoThemeColorAccent2, para.Font.Color.ObjectThemeColor)
    End Sub

    <Fact>
    Public Sub SplitJoinSplitsParagraphsIntoShapes()
        Dim pres = NewDeck()
        Dim a = Text(pres.Slides(1), "One" & vbCr & "Two")
        a.Select()
        Licensed()
        Click("SplitJoin")
        ' Sorted by text, since the order of the new shapes on the slide is not asserted.
        Dim texts = pres.Slides(1).Shapes.Cast(Of Shape)().Select(Function(s) s.TextFrame.TextRange.Text).OrderBy(Function(x) x).ToList()
        Assert.Equal({"One", "Two"}, texts)
    End Sub

    <Fact>
    Public Sub DeleteTextBlanksTheSelectedShapesText()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Secret")
        t.Select()
        Licensed()
        ' The start leaves a quit message behind that would close the next modal window at once.
        Windows.Forms.Application.DoEvents()
        Answering("OK", Sub() Click("DeleteText"))
        ' The text is emptied; the shape itself stays.
        Assert.Equal("", t.TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub ColorBoldTextColoursOnlyTheBoldRun()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "plain bold")
        t.TextFrame.TextRange.Font.Color.RGB = 0
        ' Characters 7 to 10, the word bold after plain and a space, are bold.
        t.TextFrame.TextRange.Characters(7, 4).Font.Bold = MsoTriState.msoTrue
        t.Select()
        Licensed()
        Click("ColorBoldTextAccent2")
        Assert.Equal(MsoThemeColorIndex.msoThemeColorAccent2, t.TextFrame.TextRange.Characters(7, 4).Font.Color.ObjectThemeColor)
        ' plain, characters 1 to 5, keeps its black.
        Assert.Equal(0, t.TextFrame.TextRange.Characters(1, 5).Font.Color.RGB)
    End Sub

    <Fact>
    Public Sub AlignTopAndGroupAlignsAndGroups()
        Dim pres = NewDeck()
        ' Tops 30 and 80: aligning to the top brings b up to 30.
        Dim a = Box(pres.Slides(1), 10, 30, 50, 50)
        Dim b = Box(pres.Slides(1), 100, 80, 50, 50)
        SelectShapes(a, b)
        Licensed()
        Click("AlignTopAndGroup")
        Assert.Equal(1, pres.Slides(1).Shapes.Count)
        Assert.Equal(MsoShapeType.msoGroup, pres.Slides(1).Shapes(1).Type)
        Assert.Equal(30.0F, pres.Slides(1).Shapes(1).Top)
    End Sub

    <Fact>
    Public Sub PasteUnformattedAddsTheClipboardTextToTheShape()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Start ")
        Windows.Forms.Clipboard.SetText("pasted")
        t.Select()
        Licensed()
        ' The clipboard text is appended after Start and its trailing space.
        Click("PasteUnformatted")
        Assert.Equal("Start pasted", t.TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub SetLanguageAllSetsTheDefaultLanguageOnTheText()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Colour")
        t.TextFrame.TextRange.LanguageID = MsoLanguageID.msoLanguageIDFrench
        ' The deck's default language is UK English while the text is French.
        pres.DefaultLanguageID = MsoLanguageID.msoLanguageIDEnglishUK
        Licensed()
        Click("SetLanguageAll")
        Assert.Equal(MsoLanguageID.msoLanguageIDEnglishUK, t.TextFrame.TextRange.LanguageID)
    End Sub

    ' The language the text is set to is saved in the file and read back from it.
    <Fact>
    Public Sub TheTextsLanguageIsSavedAndOpened()
        Dim pres = NewDeck()
        Text(pres.Slides(1), "Bonjour")
        pres.DefaultLanguageID = MsoLanguageID.msoLanguageIDFrench
        Licensed()
        Click("SetLanguageAll")
        ' Saved and reopened, so the language is read back from the file.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pptx")
        pres.SaveAs(file)
        Dim opened = App.Presentations.Open(file)
        Assert.Equal(MsoLanguageID.msoLanguageIDFrench, opened.Slides(1).Shapes(1).TextFrame.TextRange.LanguageID)
    End Sub

    ' The Replace Fonts window is WPF; its find/replace engine (ReplaceFont.FindReplace) is reached
    ' only from that window's view model, so the job is followed through the code.

    <Fact>
    Public Sub FormatTitleSetsTheTitleSizeFromTheSettings()
        ' NewDeck(0) gives an empty deck; a title-only slide is added at position 1.
        Dim pres = NewDeck(0)
        Dim sld = pres.Slides.Add(1, PpSlideLayout.ppLayoutTitleOnly)
        sld.Select()
        sld.Shapes.Title.TextFrame.TextRange.Text = "A title"
        Licensed()
        Click("FormatTitle")
        ' Val reads the number from the string setting; CSng makes it a Single like the font size.
        Assert.Equal(CSng(Val(Settings.firstTitleFontSize)), sld.Shapes.Title.TextFrame.TextRange.Font.Size)
    End Sub

    <Fact>
    Public Sub MarginsNoneClearsTheTextFrameMargins()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Hello")
        t.Select()
        Licensed()
        Click("MarginsNone")
        Assert.Equal({0.0F, 0.0F, 0.0F, 0.0F}, {t.TextFrame.MarginLeft, t.TextFrame.MarginRight, t.TextFrame.MarginTop, t.TextFrame.MarginBottom})
    End Sub

    ' With the whole table selected, every cell's margins are set.
    <Fact>
    Public Sub MarginsNoneOnAWholeTableClearsEveryCellsMargins()
        Dim pres = NewDeck()
        Dim table = pres.Slides(1).Shapes.AddTable(2, 2)
        table.Select()
        Licensed()
        Click("MarginsNone")
        Assert.All({table.Table.Cell(1, 1), table.Table.Cell(2, 2)}, Sub(c) Assert.Equal(0.0F, c.Shape.TextFrame.MarginLeft))
    End Sub
    ' ---- The rules these commands rest on ----

    <Fact>
    Public Sub TextCommandsStayBehindTheLicenceChecks()
        Dim pres = NewDeck()
        Dim a = Text(pres.Slides(1), "A")
        Dim b = Text(pres.Slides(1), "B", 50, 150)
        SelectShapes(a, b)
        Unlicensed()
        Windows.Forms.Application.DoEvents()
        ' Unlicensed, every prompt is answered No; one of them says the command is not available.
        Dim prompts = Answering("No", Sub() Click("MergeText"))
        Assert.Contains(prompts, Function(p) p.Contains("not available"))
        Licensed()
        ' licenceType 0 set after Licensed makes the merge stop without any prompt.
        LicenceMgt.licenceType = 0
        Assert.Empty(Answering("No", Sub() Click("MergeText")))
        ' Neither press merged: two shapes remain and A's text is unchanged.
        Assert.Equal(2, pres.Slides(1).Shapes.Count)
        Assert.Equal("A", a.TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub LineWeightStepsAMixedSelectionTogetherAndBelowTheLadderHidesTheLine()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 10, 50, 50)
        Dim b = Box(pres.Slides(1), 100, 10, 50, 50)
        Dim hidden = Box(pres.Slides(1), 200, 10, 50, 50)
        a.Line.Weight = 1
        b.Line.Weight = 3
        hidden.Line.Visible = MsoTriState.msoFalse
        SelectShapes(a, b, hidden)
        Licensed()
        Click("LineWeightIncrease")
        ' Both lines land on 1.5, the step above a's 1, not the one above b's 3.
        Assert.Equal({1.5F, 1.5F}, {a.Line.Weight, b.Line.Weight})
        ' The hidden line is left hidden by the step.
        Assert.Equal(MsoTriState.msoFalse, hidden.Line.Visible)
        a.Line.Weight = 0.25F
        a.Select()
        Click("LineWeightDecrease")
        ' Below 0.25 pt there is no step, so the decrease gives 0 and hides the line.
        Assert.Equal(0.0F, a.Line.Weight)
        Assert.Equal(MsoTriState.msoFalse, a.Line.Visible)
    End Sub

    <Fact>
    Public Sub SetArrowsCyclesEndBeginBothNone()
        Dim pres = NewDeck()
        Dim ln = pres.Slides(1).Shapes.AddLine(10, 10, 200, 10)
        ln.Select()
        Licensed()
        Dim seen As New List(Of String)
        For i = 1 To 4
            Click("SetArrows")
            ' Each press records the begin style, then the end style, as integers.
            seen.Add(CInt(ln.Line.BeginArrowheadStyle) & "," & CInt(ln.Line.EndArrowheadStyle))
        Next
        Dim tri = CInt(MsoArrowheadStyle.msoArrowheadTriangle), none = CInt(MsoArrowheadStyle.msoArrowheadNone)
        ' Four presses: end only, begin only, both, then none, which is where the cycle started.
        Assert.Equal({none & "," & tri, tri & "," & none, tri & "," & tri, none & "," & none}, seen)
    End Sub

    <Fact>
    Public Sub HarveyBallToggleWrapsAndReplacesInPlace()
        Dim pres = NewDeck()
        Licensed()
        Click("HarveyBall100")
        Dim full = Tagged(pres.Slides(1), "PP_HARVEYBALL").Single()
        ' The ball is moved to 100, 200 before the toggle.
        full.Left = 100
        full.Top = 200
        full.Select()
        Click("HarveyBallToggle")
        Dim empty = Tagged(pres.Slides(1), "PP_HARVEYBALL").Single()
        ' After 100 the toggle wraps round to 00, the empty ball.
        Assert.Equal("HarveyBall00", empty.Tags("PP_HARVEYBALLTYPE"))
        ' The replacement's centre, 110, 210, follows the moved ball rather than the first insert
        ' position.
        Assert.Equal({110.0F, 210.0F}, {empty.Left + empty.Width / 2, empty.Top + empty.Height / 2})
    End Sub

    <Fact>
    Public Sub ToggleShapeLeavesOtherShapesAlone()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 10, 50, 50)
        a.Select()
        Licensed()
        Windows.Forms.Application.DoEvents()
        ' A plain rectangle is neither a Harvey ball nor a status indicator; the message says so
        ' and is answered OK.
        Dim seen = Answering("OK", Sub() Click("ToggleShape"))
        Assert.Contains(seen, Function(x) x.Contains("Harvey ball or status indicator"))
        Assert.Equal(1, pres.Slides(1).Shapes.Count)
        ' The rectangle is left as it was, still the slide's only shape.
        Assert.Equal(MsoAutoShapeType.msoShapeRectangle, pres.Slides(1).Shapes(1).AutoShapeType)
    End Sub

    <Fact>
    Public Sub ThePainterPaintsOneTargetAndAnotherCommandStopsIt()
        Dim pres = NewDeck()
        Dim src = Box(pres.Slides(1), 10, 10, 50, 50)
        Dim first = Box(pres.Slides(1), 100, 10, 50, 50)
        Dim second = Box(pres.Slides(1), 200, 10, 50, 50)
        Dim third = Box(pres.Slides(1), 300, 10, 50, 50)
        src.Fill.ForeColor.RGB = RGB(200, 10, 10)
        src.Select()
        Licensed()
        ' Armed on src, the painter paints only the next shape selected.
        Click("PaintStyle")
        first.Select()
        second.Select()
        Assert.Equal(RGB(200, 10, 10), first.Fill.ForeColor.RGB)
        ' second is not painted: one target per arming.
        Assert.NotEqual(RGB(200, 10, 10), second.Fill.ForeColor.RGB)
        src.Select()
        Click("PaintStyle")
        ' Another command after arming disarms the painter, so third keeps its own fill.
        Click("SetArrows")
        third.Select()
        Assert.NotEqual(RGB(200, 10, 10), third.Fill.ForeColor.RGB)
    End Sub

    <Fact>
    Public Sub ThePainterFromTheKeyboardPaintsTheFirstSelectedOntoTheOthersAtOnce()
        Dim pres = NewDeck()
        Dim src = Box(pres.Slides(1), 10, 10, 50, 50)
        Dim dst = Box(pres.Slides(1), 100, 10, 50, 50)
        src.Fill.ForeColor.RGB = RGB(10, 200, 10)
        src.Line.Weight = 5
        SelectShapes(src, dst)
        Licensed()
        ' ButtonActions is called directly, the keyboard path, with both shapes already selected.
        AddinCore.ButtonActions("PaintStyle")
        Assert.Equal(RGB(10, 200, 10), dst.Fill.ForeColor.RGB)
        Assert.Equal(5.0F, dst.Line.Weight)
        ' StickyPainter is False: nothing is left armed for a later selection.
        Assert.False(Features.Painter.StickyPainter)
    End Sub

    <Fact>
    Public Sub SplitJoinAtTheCursorSplitsTheShapeThereAndMergeKeepsRunFormat()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "One" & vbCr & "Two")
        ' Characters(5, 0) is the empty range before Two: One is 3 characters plus the vbCr, so
        ' position 5 is the T.
        t.TextFrame.TextRange.Characters(5, 0).Select()
        Licensed()
        Click("SplitJoin")
        Assert.Equal(2, pres.Slides(1).Shapes.Count)
        Dim lower = pres.Slides(1).Shapes(2)
        Assert.Equal("One", t.TextFrame.TextRange.Text)
        Assert.Equal("Two", lower.TextFrame.TextRange.Text)
        ' The lower shape starts right at the upper one's bottom edge.
        Assert.Equal(t.Top + t.Height, lower.Top)
        lower.TextFrame.TextRange.Font.Bold = MsoTriState.msoTrue
        SelectShapes(t, lower)
        Click("MergeText")
        Assert.Equal("One" & vbCr & "Two", t.TextFrame.TextRange.Text)
        Assert.Equal(MsoTriState.msoFalse, t.TextFrame.TextRange.Paragraphs(1).Font.Bold)
        ' Each paragraph keeps its run's bold state through the merge.
        Assert.Equal(MsoTriState.msoTrue, t.TextFrame.TextRange.Paragraphs(2).Font.Bold)
    End Sub

    <Fact>
    Public Sub RememberedParagraphStylesApplyToAnotherShapeAndToIndentIncrease()
        Dim pres = NewDeck()
        Dim model = Text(pres.Slides(1), "Level one" & vbCr & "Level two")
        model.TextFrame.TextRange.Paragraphs(1).ParagraphFormat.Bullet.Visible = MsoTriState.msoTrue
        ' Paragraph 1 is bulleted with character 9632; paragraph 2 gets level 2 and a 40 pt left
        ' indent.
        model.TextFrame.TextRange.Paragraphs(1).ParagraphFormat.Bullet.Character = 9632
        model.TextFrame.TextRange.Paragraphs(2).IndentLevel = 2
        model.TextFrame2.TextRange.Paragraphs(2).ParagraphFormat.LeftIndent = 40
        Dim target = Text(pres.Slides(1), "Point", 50, 200)
        ' savedBullets and the indent override are copied first and restored in Finally, where
        ' SaveSettings writes the restored list back.
        Dim kept = AddinCore.PTR.savedBullets.ToList()
        Dim keptOverride = Settings.changeBulletLevelsWhenSettingIndents
        Licensed()
        Try
            model.Select()
            ' RememberBullets stores the model's levels as the saved styles.
            Click("RememberBullets")
            target.Select()
            ' SetBullets1 applies the level 1 style, character 9632.
            Click("SetBullets1")
            Assert.Equal(9632, target.TextFrame.TextRange.ParagraphFormat.Bullet.Character)
            Settings.changeBulletLevelsWhenSettingIndents = True
            ' With the override on, indenting moves the paragraph to level 2 and gives it level
            ' 2's saved 40 pt indent.
            Click("IndentIncrease")
            Assert.Equal(2, target.TextFrame.TextRange.IndentLevel)
            Assert.Equal(40.0F, target.TextFrame2.TextRange.ParagraphFormat.LeftIndent)
        Finally
            Settings.changeBulletLevelsWhenSettingIndents = keptOverride
            AddinCore.PTR.savedBullets.Clear()
            AddinCore.PTR.savedBullets.AddRange(kept)
            AddinCore.PTR.savedBullets.SaveSettings()
        End Try
    End Sub

    ' With the override on, each paragraph of each selected shape moves one level from its own and takes that level's saved style.
    <Fact>
    Public Sub IndentIncreaseWithTheOverrideMovesEachParagraphFromItsOwnLevel()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "One" & vbCr & "Two")
        t.TextFrame.TextRange.Paragraphs(2).IndentLevel = 2
        Dim u = Text(pres.Slides(1), "Three", 50, 200)
        Dim keptOverride = Settings.changeBulletLevelsWhenSettingIndents
        ' The override is not in Touched, so this test restores it in Finally.
        Settings.changeBulletLevelsWhenSettingIndents = True
        SelectShapes(t, u)
        Licensed()
        Try
            Click("IndentIncrease")
        Finally
            Settings.changeBulletLevelsWhenSettingIndents = keptOverride
        End Try
        ' Levels 1, 2 and 1 each go up one: 2, 3 and 2.
        Assert.Equal({2, 3, 2}, {t.TextFrame.TextRange.Paragraphs(1).IndentLevel, t.TextFrame.TextRange.Paragraphs(2).IndentLevel, u.TextFrame.TextRange.IndentLevel})
        ' savedBullets counts from 0, so index 2 is the style for level 3, the level paragraph 2
        ' reached.
        Assert.Equal(AddinCore.PTR.savedBullets(2).LeftIndent, t.TextFrame2.TextRange.Paragraphs(2).ParagraphFormat.LeftIndent)
    End Sub

    <Fact>
    Public Sub SetTickTwiceTakesTheTickAway()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Done")
        t.Select()
        Licensed()
        Click("SetTick")
        ' The second press takes the tick off and hides the bullet.
        Click("SetTick")
        Assert.Equal(MsoTriState.msoFalse, t.TextFrame.TextRange.ParagraphFormat.Bullet.Visible)
    End Sub

    <Fact>
    Public Sub ColorBoldTextOnASlideLeavesTheTitleAlone()
        Dim pres = NewDeck(0)
        Dim sld = pres.Slides.Add(1, PpSlideLayout.ppLayoutTitleOnly)
        sld.Shapes.Title.TextFrame.TextRange.Text = "Title"
        sld.Shapes.Title.TextFrame.TextRange.Font.Bold = MsoTriState.msoTrue
        Dim body = Text(sld, "Bold")
        body.TextFrame.TextRange.Font.Bold = MsoTriState.msoTrue
        ' The slide is selected, not a shape, so all the slide's text is looked at.
        sld.Select()
        Licensed()
        Click("ColorBoldTextAccent3")
        Assert.Equal(MsoThemeColorIndex.msoThemeColorAccent3, body.TextFrame.TextRange.Font.Color.ObjectThemeColor)
        ' The bold title is left out.
        Assert.NotEqual(MsoThemeColorIndex.msoThemeColorAccent3, sld.Shapes.Title.TextFrame.TextRange.Font.Color.ObjectThemeColor)
    End Sub

    <Fact>
    Public Sub SetPositionGivesExtraTargetsTheLastRememberedPlace()
        Dim pres = NewDeck()
        Dim a = Box(pres.Slides(1), 10, 20, 50, 40)
        Dim b = Box(pres.Slides(1), 100, 120, 60, 30)
        Dim c = Box(pres.Slides(1), 300, 300, 10, 10)
        Dim d = Box(pres.Slides(1), 400, 300, 10, 10)
        Dim e = Box(pres.Slides(1), 500, 300, 10, 10)
        ' Two places are remembered, a's then b's.
        SelectShapes(a, b)
        Licensed()
        Click("RememberPosition")
        ' Three targets for two places: c takes a's, d takes b's, and e, with none left, takes the
        ' last one, b's again.
        SelectShapes(c, d, e)
        Click("SetPosition")
        Assert.Equal({10.0F, 20.0F, 50.0F, 40.0F}, {c.Left, c.Top, c.Width, c.Height})
        Assert.Equal({100.0F, 120.0F, 60.0F, 30.0F}, {d.Left, d.Top, d.Width, d.Height})
        Assert.Equal({100.0F, 120.0F, 60.0F, 30.0F}, {e.Left, e.Top, e.Width, e.Height})
    End Sub

    <Fact>
    Public Sub DeleteStampRemovesTheStampsOfEverySlide()
        Dim pres = NewDeck(2)
        ' Stamps go on both selected slides.
        pres.Slides.Range({1, 2}).Select()
        Licensed()
        StampsLoaded()
        Click("AddStamp2")
        Assert.All({1, 2}, Sub(i) Assert.Single(pres.Slides(i).Shapes.Cast(Of Shape)().Where(Function(s) s.IsStamp)))
        ' Only slide 1 is selected for the delete, yet both slides lose their stamps.
        pres.Slides(1).Select()
        Click("DeleteStamp")
        Assert.All({1, 2}, Sub(i) Assert.Empty(pres.Slides(i).Shapes.Cast(Of Shape)().Where(Function(s) s.IsStamp)))
    End Sub
    <Fact>
    Public Sub DeleteTextRedactsLetterByLetterAndKeepsTheSpaces()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Top secret")
        t.Select()
        ' ReplaceTextMode is in Touched, so the mode set here is put back by Dispose.
        Settings.ReplaceTextMode = 4
        Licensed()
        Windows.Forms.Application.DoEvents()
        Answering("OK", Sub() Click("DeleteText"))
        ' Each of the nine letters becomes x and the space stays, so Top secret reads xxx xxxxxx.
        Assert.Equal("xxx xxxxxx", t.TextFrame.TextRange.Text)
    End Sub

    <Fact>
    Public Sub FindNextStickyNoteGoesThroughTheSlidesAndWrapsRound()
        Dim pres = NewDeck(2)
        Licensed()
        pres.Slides(1).Select()
        Click("AddStickyNote")
        pres.Slides(2).Select()
        Click("AddStickyNote")
        ' Each slide's single note, in slide order.
        Dim notes = {1, 2}.Select(Function(i) pres.Slides(i).Shapes.Cast(Of Shape)().Single(Function(s) s.IsStickyNote)).ToList()
        pres.Slides(1).Select()
        Dim found As New List(Of Shape)
        Windows.Forms.Application.DoEvents()
        ' Three presses from slide 1 find note 1, note 2, then note 1 again; any message is
        ' answered OK.
        For i = 1 To 3
            Answering("OK", Sub() Click("FindNextStickyNote"))
            ' The note found is the one left selected.
            found.Add(App.ActiveWindow.Selection.ShapeRange(1))
        Next
        Assert.Equal({notes(0), notes(1), notes(0)}, found)
    End Sub

    <Fact>
    Public Sub TheTablePainterCopiesCellFillsAndRememberedTablesGiveTheirColumnWidths()
        Dim pres = NewDeck()
        Dim src = pres.Slides(1).Shapes.AddTable(2, 2, 10, 10, 200, 80)
        Dim dst = pres.Slides(1).Shapes.AddTable(2, 2, 10, 200, 300, 80)
        src.Table.Cell(1, 1).Shape.Fill.ForeColor.RGB = RGB(255, 0, 0)
        ' Source columns of 150 and 50 add to 200, while the target is 300 wide.
        src.Table.Columns(1).Width = 150
        src.Table.Columns(2).Width = 50
        src.Select()
        Licensed()
        Click("RememberPosition")
        dst.Select()
        Click("SetPosition")
        ' SetPosition on a table gives the remembered column widths as they are, 150 and 50.
        Assert.Equal({150.0F, 50.0F}, {dst.Table.Columns(1).Width, dst.Table.Columns(2).Width})
        src.Select()
        Click("PaintTableFormat")
        dst.Select()
        ' PaintTableFormat copies cell (1, 1)'s red fill.
        Assert.Equal(RGB(255, 0, 0), dst.Table.Cell(1, 1).Shape.Fill.ForeColor.RGB)
    End Sub

    <Fact>
    Public Sub ColorBoldTextSkipsAShapeFilledInThatColour()
        Dim pres = NewDeck()
        Dim filled = Box(pres.Slides(1), 10, 10, 200, 50)
        ' The shape's own fill is Accent 2 and its bold text starts black.
        filled.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorAccent2
        filled.TextFrame.TextRange.Text = "Bold"
        filled.TextFrame.TextRange.Font.Bold = MsoTriState.msoTrue
        filled.TextFrame.TextRange.Font.Color.RGB = 0
        filled.Select()
        Licensed()
        Click("ColorBoldTextAccent2")
        ' Accent 2 text on an Accent 2 fill is not made: the text stays black.
        Assert.Equal(0, filled.TextFrame.TextRange.Font.Color.RGB)
        Click("ColorBoldTextAccent3")
        ' Accent 3 differs from the fill, so the bold text takes it.
        Assert.Equal(MsoThemeColorIndex.msoThemeColorAccent3, filled.TextFrame.TextRange.Font.Color.ObjectThemeColor)
    End Sub

    <Fact>
    Public Sub ReapplyInsertsTheLastHarveyBallAndArrowChosen()
        Dim pres = NewDeck()
        Licensed()
        Click("HarveyBall25")
        Click("Arrow2")
        ' Selecting the slide clears the shape selection before the reapply presses.
        pres.Slides(1).Select()
        Click("HarveyBallReapply")
        Click("ArrowReapply")
        ' Two of each type: the first inserts and the reapplied ones.
        Assert.Equal(2, Tagged(pres.Slides(1), "PP_HARVEYBALL").Where(Function(s) s.Tags("PP_HARVEYBALLTYPE") = "HarveyBall25").Count())
        Assert.Equal(2, Tagged(pres.Slides(1), "PP_SHAPEIMAGETYPE").Where(Function(s) s.Tags("PP_SHAPEIMAGETYPE") = "Arrow2").Count())
    End Sub

    <Fact>
    Public Sub SetPositionGivesTheRememberedCorner()
        Dim pres = NewDeck()
        Dim a = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeRoundedRectangle, 10, 20, 50, 40)
        Dim b = pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeRoundedRectangle, 200, 200, 80, 90)
        ' Corner adjustments: a 0.4, b 0.1.
        a.Adjustments(1) = 0.4F
        b.Adjustments(1) = 0.1F
        a.Select()
        Licensed()
        Click("RememberPosition")
        b.Select()
        Click("SetPosition")
        ' b takes a's 0.4 exactly; SetPosition also gives b a's 50 x 40 size.
        Assert.Equal(0.4F, b.Adjustments(1))
    End Sub

    <Fact>
    Public Sub TheTablePainterCopiesColumnWidthsAndRowHeights()
        Dim pres = NewDeck()
        Dim src = pres.Slides(1).Shapes.AddTable(2, 2, 10, 10, 200, 80)
        Dim dst = pres.Slides(1).Shapes.AddTable(2, 2, 10, 200, 300, 80)
        src.Table.Columns(1).Width = 150
        src.Table.Columns(2).Width = 50
        ' Row 2 is 60 pt high; the columns are 150 and 50.
        src.Table.Rows(2).Height = 60
        src.Select()
        Licensed()
        Click("PaintTableFormat")
        dst.Select()
        ' All three sizes reach the 300 pt wide target.
        Assert.Equal({150.0F, 50.0F, 60.0F}, {dst.Table.Columns(1).Width, dst.Table.Columns(2).Width, dst.Table.Rows(2).Height})
    End Sub

    ' In place of a selected 300 x 200 shape, the mini slide keeps the slide's proportions.
    <Fact>
    Public Sub AMiniSlideInPlaceOfAShapeKeepsTheSlidesProportions()
        Dim pres = NewDeck(2)
        ' Slide 2 is copied; a 300 x 200 rectangle on slide 1 is the place to fill.
        pres.Slides(2).Copy()
        pres.Slides(1).Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, 100, 100, 300, 200).Select()
        Licensed()
        ' A question shown is answered Yes.
        Answering("Yes", Sub() Click("CreateMiniSlide"))
        Dim pic = pres.Slides(1).Shapes.Cast(Of Shape)().Single()
        ' The width stays 300; 300 x 9 / 16 gives 168.75 high, and top 100 + (200 - 168.75) / 2 =
        ' 115.625 centres it in the shape's height.
        Assert.Equal({300.0F, 168.75F, 115.625F}, {pic.Width, pic.Height, pic.Top})
    End Sub

    ' All the deck's text and notes take the deck's proofing language, English (US) for a new deck.
    <Fact>
    Public Sub SetLanguageAllGivesTextAndNotesTheDecksLanguage()
        Dim pres = NewDeck(2)
        ' A text box on slide 2 and the body placeholder of slide 1's notes page, both then set to
        ' German.
        Dim texts = {Text(pres.Slides(2), "Hallo").TextFrame.TextRange, pres.Slides(1).NotesPage.Shapes.Placeholders(2).TextFrame.TextRange}
        texts(1).Text = "Notiz"
        For Each t In texts
            t.LanguageID = MsoLanguageID.msoLanguageIDGerman
        Next
        Licensed()
        Click("SetLanguageAll")
        ' Both take English (US), the new deck's language.
        Assert.All(texts, Sub(t) Assert.Equal(MsoLanguageID.msoLanguageIDEnglishUS, t.LanguageID))
    End Sub

    ' A tick in a table cell gets the cell's 10 pt hanging indent.
    <Fact>
    Public Sub ATickInATableCellIndentsTheCell()
        Dim pres = NewDeck()
        ' Cell (2, 1) of a default 2 x 2 table.
        Dim cell = pres.Slides(1).Shapes.AddTable(2, 2).Table.Cell(2, 1)
        cell.Shape.TextFrame.TextRange.Text = "Done"
        cell.Select()
        Licensed()
        Click("SetTick")
        Assert.Equal(CInt(Settings.TickCharacter), cell.Shape.TextFrame.TextRange.ParagraphFormat.Bullet.Character)
        Dim para = cell.Shape.TextFrame2.TextRange.ParagraphFormat
        ' The tick gets a 10 pt left indent with a -10 pt first line, a hanging indent.
        Assert.Equal({10.0F, -10.0F}, {para.LeftIndent, para.FirstLineIndent})
    End Sub

    ' With the cursor in a table cell, a saved paragraph style and Increase Indent work on that cell's paragraphs.
    <Fact>
    Public Sub SavedBulletsAndIncreaseIndentWorkInTheCellWithTheCursor()
        Dim pres = NewDeck()
        Dim table = pres.Slides(1).Shapes.AddTable(2, 2).Table
        Dim text = table.Cell(1, 1).Shape.TextFrame.TextRange
        text.Text = "Point"
        Dim keptOverride = Settings.changeBulletLevelsWhenSettingIndents
        Licensed()
        Try
            table.Cell(1, 1).Select()
            ' With cell (1, 1) selected, SetBullets1's level 1 style goes onto its text and no
            ' message is collected.
            Assert.Empty(Answering("OK", Sub() Click("SetBullets1")))
            Assert.Equal(AddinCore.PTR.savedBullets(0).Character, text.ParagraphFormat.Bullet.Character)
            Settings.changeBulletLevelsWhenSettingIndents = True
            Assert.Empty(Answering("OK", Sub() Click("IndentIncrease")))
            Assert.Equal(2, text.IndentLevel)
            ' With the override on, IndentIncrease moves the cell text to level 2 and gives it the
            ' level 2 character.
            Assert.Equal(AddinCore.PTR.savedBullets(1).Character, text.ParagraphFormat.Bullet.Character)
            ' Cell (2, 2), not selected, stays without a bullet.
            Assert.Equal(MsoTriState.msoFalse, table.Cell(2, 2).Shape.TextFrame.TextRange.ParagraphFormat.Bullet.Visible)
        Finally
            Settings.changeBulletLevelsWhenSettingIndents = keptOverride
        End Try
    End Sub


    ' On fresh settings: the presets have their defaults once the add-in has started.
    <Fact>
    Public Sub AMarginsCommandWorksOnFreshSettings()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Hello")
        t.Select()
        Licensed()
        ' MarginsNew is cleared to Nothing as on fresh settings; HostAddInsUpdate with an empty
        ' array runs the add-in's update callback.
        QuaveVan.My.Settings.MarginsNew = Nothing
        Dim custom As Array = New Object() {}
        PowerPointHost.Program.Addin.HostAddInsUpdate(custom)
        Click("MarginsWide")
        ' 28.346457 is points per centimetre (72 / 2.54): 0.38 cm is about 10.77 pt, checked to
        ' three decimals.
        Assert.Equal(0.38 * 28.346457, t.TextFrame.MarginLeft, 3)
    End Sub

    ' Each item of the margins gallery (Normal, None, Narrow, Wide, Custom) applies its preset.
    <Fact>
    Public Sub EachMarginsGalleryItemAppliesItsPreset()
        Dim pres = NewDeck()
        Dim t = Text(pres.Slides(1), "Hello")
        t.Select()
        Licensed()
        ' Gallery index 2 is Narrow and 3 is Wide, counting from 0 through Normal, None, Narrow,
        ' Wide, Custom.
        Click("Margins", 2)
        Assert.Equal(QuaveVan.My.Settings.MarginsNew.Narrow.Left * 28.346457, t.TextFrame.MarginLeft, 3)
        Click("Margins", 3)
        ' Each preset's left margin is in centimetres and is converted by the same 28.346457
        ' points per centimetre.
        Assert.Equal(QuaveVan.My.Settings.MarginsNew.Wide.Left * 28.346457, t.TextFrame.MarginLeft, 3)
    End Sub
End Class
