Imports System.Windows.Forms
Imports PowerPointHost

' Presentation, save/print and selection handlers; agenda, slide numbers, footer, file-name
' stamps, appendix, summary slide, save/print/e-mail/PDF of selected slides; and MyMsgBox's don't-show-again rule.
Public Class SlideAndDeckTests

    ''' <summary>
    ''' Shapes carrying this tag with the value "Y" are the slide-number boxes that Numbers reads;
    ''' other shapes are ignored.
    ''' </summary>
    Private Const NumberTag As String = TagConstants.SlideNumbering_TagPrefix

    ''' <summary>The numbers written on the slides, in slide order.</summary>
    Private Shared Function Numbers(pres As Presentation) As String
        ' For each slide in order, takes the text of the first shape tagged as a number box. A
        ' slide without one yields Nothing, which String.Join writes as an empty entry, so a
        ' hidden slide three shows as "1 of 4,2 of 4,,3 of 4,4 of 4".
        Return String.Join(",", pres.Slides.Cast(Of Slide)().Select(
            Function(s) s.Shapes.Cast(Of Shape)().Where(Function(x) x.Tags(NumberTag) = "Y").Select(Function(x) x.TextFrame.TextRange.Text).FirstOrDefault()))
    End Function

    ''' <summary>
    ''' Joins the SlideIDs in their current order, so comparing two results shows whether slides
    ''' were rebuilt (new ids) or only reordered.
    ''' </summary>
    Private Shared Function Ids(pres As Presentation) As String
        Return String.Join(",", pres.Slides.Cast(Of Slide)().Select(Function(s) s.SlideID))
    End Function

    ''' <summary>A modal loop that ends itself: takes up a quit message that a dialog which failed while the program
    ''' started may have left behind (it would end the next dialog at once).</summary>
    Friend Shared Sub Drain()
        Dim a = App
        ' The form stays out of the taskbar, and ShowDialog blocks until either a leftover quit
        ' message or the timer closes it.
        Using f As New Form With {.ShowInTaskbar = False}
            ' A Windows Forms timer ticks through the message loop, so its Tick runs inside the
            ' modal loop that ShowDialog pumps, after about 50 ms.
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub() f.Close()
            t.Start()
            f.ShowDialog()
            ' The timer is disposed once ShowDialog has returned, so it cannot tick again into the
            ' closed form.
            t.Dispose()
        End Using
    End Sub

    ''' <summary>Runs the action; each modal window it opens is handed to the user's part (or closed after 10 s);
    ''' returns the texts of the windows seen.</summary>
    Private Shared Function Answer(user As Action(Of Form), action As Action) As List(Of String)
        ' Drain comes first so that a stale quit message cannot end the first window the action
        ' opens before the user callback sees it.
        Drain()
        Dim seen As New List(Of String)
        ' The stopwatch starts once for the whole run, so the 10-second limit covers all windows
        ' together, not each one.
        Dim sw = Stopwatch.StartNew()
        ' Each pass looks at every visible modal form. A window still open on a later pass is
        ' recorded and handed over again, so the wizard helpers keep a set of forms they have
        ' already handled.
        Ticking(200, Sub()
                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                            ' Records the window title and the text of all its controls joined by
                            ' spaces, e.g. "Generate Agenda: ...", which tests match with
                            ' StartsWith or Contains.
                            seen.Add(f.Text & ": " & String.Join(" ", AllControls(f).Select(Function(c) c.Text)))
                            ' After 10 000 ms the user callback is no longer called and windows
                            ' are just closed, so a dialog nobody answers cannot hang the test.
                            If sw.ElapsedMilliseconds < 10000 Then user(f) Else f.Close()
                        Next
                    End Sub, action)
        ' The list can hold one window more than once if it stayed open across passes.
        Return seen
    End Function

    ''' <summary>In each window, clicks the first of the buttons that is shown and enabled, as a user goes through a
    ''' wizard.</summary>
    Private Shared Function Clicking(buttons As String(), action As Action) As List(Of String)
        Return Answer(Sub(f)
                          ' Only visible and enabled buttons count, because a wizard hides or
                          ' disables buttons from page to page.
                          Dim shown = AllControls(f).OfType(Of Button)().Where(Function(b) b.Visible AndAlso b.Enabled).ToList()
                          ' Priority follows the order of the names passed, not the layout: with
                          ' {"Create", "Next >>"}, Create wins whenever it is shown. Removing "&"
                          ' lets a mnemonic caption such as "&Create" match.
                          Dim hit = buttons.Select(Function(n) shown.FirstOrDefault(Function(b) b.Text.Replace("&", "") = n)).FirstOrDefault(Function(b) b IsNot Nothing)
                          ' A window with none of the named buttons is closed, so the action can
                          ' go on.
                          If hit IsNot Nothing Then hit.PerformClick() Else f.Close()
                      End Sub, action)
    End Function

    ''' <summary>Answers the save dialog with the file name, typed into its name box, and Save.</summary>
    Private Shared Function SavingAs(file As String, action As Action) As List(Of String)
        Return Answer(Sub(f)
                          ' Takes the first combo box of exactly the ComboBox type whose style is
                          ' editable DropDown as the name box. Subclassed combo boxes are skipped
                          ' even if they are editable.
                          Dim name = AllControls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown)
                          Dim save = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text = "Save")
                          ' A window that lacks a name box or a Save button, such as a message
                          ' box, is closed instead of answered.
                          If name Is Nothing OrElse save Is Nothing Then f.Close() : Return
                          name.Text = file
                          save.PerformClick()
                      End Sub, action)
    End Function

    Private Shared Function TempFile(name As String) As String
        ' The file sits in the temp folder under a fixed name, so every run of a test uses the
        ' same path.
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), name)
        ' Deleting a leftover file means later checks read only what this run wrote.
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Return file
    End Function

    Private Shared Function NewestMail(since As Date) As String
        ' Keeps the mail-*.txt files in the temp folder written at or after since, then takes the
        ' last one by path order. "Newest" therefore depends on the names sorting in time order,
        ' not on the write times.
        Dim file = IO.Directory.GetFiles(IO.Path.GetTempPath(), "mail-*.txt").Where(Function(m) IO.File.GetLastWriteTime(m) >= since).OrderBy(Function(m) m).LastOrDefault()
        ' With no match it returns "", so a following Assert.Contains fails with a message instead
        ' of throwing here.
        Return If(file Is Nothing, "", IO.File.ReadAllText(file))
    End Function

    ''' <summary>A deck numbered through the Slide Numbering dialog (Apply to All), in the format given.</summary>
    Private Shared Function NumberedDeck(slides As Integer, Optional format As String = "#", Optional hidden As Integer = 0) As Presentation
        ' NumberActiveDeck works on the active deck, which this relies on being the one NewDeck
        ' just made.
        Dim pres = NewDeck(slides)
        ' hidden is a 1-based slide index and 0 means none. The slide is hidden before numbering,
        ' so the dialog numbers a deck that already has it hidden.
        If hidden > 0 Then pres.Slides(hidden).SlideShowTransition.Hidden = MsoTriState.msoTrue
        NumberActiveDeck(format)
        Return pres
    End Function

    Friend Shared Sub NumberActiveDeck(format As String)
        ' Licensed is called without a mode here. Tests that need a particular mode call Licensed
        ' again afterwards, and the last call holds.
        Licensed()
        Answer(Sub(f)
                   ' The format goes into the first combo box of the dialog, e.g. "#" or "# of
                   ' ##".
                   AllControls(f).OfType(Of ComboBox)().First().Text = format
                   ' Apply to All numbers every slide. The click happens inside the callback,
                   ' while the Slide Numbering dialog opened by Click is modal.
                   AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "Apply to All").PerformClick()
               End Sub, Sub() Click("SlideNumbering"))
    End Sub

    <Fact>
    Public Sub ANewDeckShowsTheAddinTabAndAnOpenedOneIsRenumbered()
        Licensed(LicenceMgt.LicenceMode.Power)
        ' Requests are cleared before the deck is made, so the assert below sees only requests
        ' that come from this deck.
        Program.Ribbon.UI.Requests.Clear()
        Dim pres = NumberedDeck(3)
        Assert.Contains("ActivateTab TabQuaveVan", Program.Ribbon.UI.Requests)

        ' In Power mode a move alone leaves the old numbers, giving "2,3,1".
        pres.Slides(1).MoveTo(3)
        Assert.Equal("2,3,1", Numbers(pres))
        Dim file = TempFile("opened-numbers.pptx")
        ' A copy is saved and reopened, and the reopened deck reads "1,2,3", so numbering is
        ' redone on open. The deck in memory keeps its stale numbers.
        pres.SaveCopyAs(file)
        Dim opened = App.Presentations.Open(file)
        Assert.Equal("1,2,3", Numbers(opened))
        opened.Close()
    End Sub

    <Fact>
    Public Sub SavingAndPrintingRenumberInTheTrialModesOnly()
        Dim pres = NumberedDeck(3)
        pres.Slides(1).MoveTo(3)
        ' Power mode: SaveAs below keeps the stale "2,3,1".
        Licensed(LicenceMgt.LicenceMode.Power)
        pres.SaveAs(TempFile("save-hook.pptx"))
        Assert.Equal("2,3,1", Numbers(pres))

        ' FullTrial mode: the same SaveAs renumbers to "1,2,3", and printing after another move
        ' does the same.
        Licensed(LicenceMgt.LicenceMode.FullTrial)
        pres.SaveAs(TempFile("save-hook.pptx"))
        Assert.Equal("1,2,3", Numbers(pres))

        pres.Slides(1).MoveTo(3)
        Click("PrintSelected")
        Assert.Equal("1,2,3", Numbers(pres))
    End Sub

    <Fact>
    Public Sub ASelectionChangeRenumbersAndReturnsToTheTabAfterAnInsertedShape()
        Dim pres = NumberedDeck(3)
        ' Slide 1 moves to the end, then selecting a slide renumbers under the default licence
        ' mode set by NumberedDeck.
        pres.Slides(1).MoveTo(3)
        pres.Slides(2).Select()
        Assert.Equal("1,2,3", Numbers(pres))

        Licensed(LicenceMgt.LicenceMode.Power)
        ' With the rectangle tool picked, the next selection change is expected to bring the
        ' add-in tab back.
        Click("ShapeRectangle")
        Program.Ribbon.UI.Requests.Clear()
        Threading.Thread.Sleep(600) ' past the pane check's half-second throttle, so the panes are checked
        pres.Slides(1).Select()
        Assert.Contains("ActivateTab TabQuaveVan", Program.Ribbon.UI.Requests)
    End Sub

    <Fact>
    Public Sub APickedUpStyleIsPaintedOnTheNextSelectedShape()
        Dim pres = NewDeck(1)
        Dim source = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim target = Box(pres.Slides(1), 100, 100, 30, 60)
        ' Two distinct fill values, 255 and 0, make it visible whether the target got the source's
        ' style.
        source.Fill.ForeColor.RGB = 255
        target.Fill.ForeColor.RGB = 0
        SelectShapes(source)
        Licensed()
        Try
            ' The style is picked up from the selected source, then selecting the target paints
            ' it.
            Click("PaintStyle")
            SelectShapes(target)
            Assert.Equal(255, target.Fill.ForeColor.RGB)
        Finally
            ' The painter is reset even when the assert fails, so a pending pickup cannot paint
            ' shapes in later tests.
            Features.Painter.ResetMultiPainter()
        End Try
    End Sub

    <Fact>
    Public Sub TheAgendaWizardBuildsCoverAndDividersAndUpdatesThemInPlace()
        Dim pres = NewDeck(3)
        Licensed()
        ' "Create" is preferred over "Next >>", so Next is pressed only on pages without Create.
        Dim seen = Clicking({"Create", "Next >>"}, Sub() Click("Agenda"))
        Assert.Contains(seen, Function(s) s.StartsWith("Generate Agenda"))
        ' 3 slides grow to 7: the cover at 2 and dividers at 3, 4 and 5 are added.
        Assert.Equal(7, pres.Slides.Count)
        Dim cover = pres.Slides(2)
        Assert.NotEqual("", cover.Tags("PPAGENDACONTENT"))
        Assert.All({3, 4, 5}, Sub(i) Assert.NotEqual("", pres.Slides(i).Tags("PPAGENDAITEMCONTENT")))

        ' Update must keep every SlideID, which shows the cover and dividers are rewritten in
        ' place, not deleted and added again.
        Dim before = Ids(pres)
        Clicking({"Update", "Next >>"}, Sub() Click("Agenda"))
        Assert.Equal(before, Ids(pres))

        ' The third divider moved to the end: the cover's slide number follows on the next slide change.
        pres.Slides(5).MoveTo(7)
        pres.Slides(1).Select()
        ' ASNS-tagged shapes on the cover hold each divider's slide number. With the third divider
        ' moved from 5 to 7, they read 3, 4 and 7.
        Dim numbers = cover.Shapes.Cast(Of Shape)().Where(Function(s) s.Tags("ASNS") <> "").Select(Function(s) s.TextFrame.TextRange.Text)
        Assert.Equal({"3", "4", "7"}, numbers)
    End Sub

    ''' <summary>Runs the agenda wizard: change sets the pane up, then Next and the finishing button.</summary>
    Private Shared Sub AgendaWizard(finish As String, Optional change As Action(Of Features.AgendaControl) = Nothing)
        ' Forms already handled are skipped, because Answer hands over a window on every pass
        ' while it stays open.
        Dim handled As New HashSet(Of Form)
        Answer(Sub(f)
                   ' The wizard is found by its AgendaControl pane. Any other window is closed
                   ' once.
                   Dim pane = AllControls(f).OfType(Of Features.AgendaControl)().FirstOrDefault()
                   If Not handled.Add(f) Then Return
                   If pane Is Nothing Then f.Close() : Return
                   ' BeginInvoke runs the clicks after the current callback returns, so the modal
                   ' windows and page changes they cause are not nested inside the callback.
                   f.BeginInvoke(Sub()
                                     change?.Invoke(pane)
                                     For Each name In {"BtnNext", finish}
                                         ' CObj makes PerformClick a late-bound call, so any
                                         ' control with that name that has PerformClick can be
                                         ' pressed; a missing name throws from First.
                                         CObj(AllControls(f).First(Function(c) c.Name = name)).PerformClick()
                                     Next
                                 End Sub)
               End Sub, Sub() Click("Agenda"))
    End Sub

    Private Shared Function AgendaCover(pres As Presentation) As Slide
        ' Single throws if there is no cover or more than one, so every caller also checks that
        ' exactly one cover exists.
        Return pres.Slides.Cast(Of Slide)().Single(Function(s) s.Tags("PPAGENDACONTENT") <> "")
    End Function

    ' A slide added to the cover styles is listed with its name and picture, and a cover in that style is built on it.
    <Fact>
    Public Sub ASelectedSlideIsAddedToTheAgendaCoverStyles()
        Dim pres = NewDeck(2)
        pres.Slides(2).Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 10, 10, 100, 20).TextFrame.TextRange.Text = "Cover style"
        pres.Slides(2).Select()
        Licensed()
        ' The cover-style file is deleted first, so the added slide becomes "Agenda Cover 1".
        Dim file = CommonBL.agendaCoverPathPPTFile
        If IO.File.Exists(file) Then IO.File.Delete(file)
        Try
            Click("SlideNumberingMenuAgendaAddCover")
            ' A non-null ImageCover shows the new style got its picture.
            Assert.NotNull(Features.StyleDefinition.Styles("Agenda Cover 1").ImageCover)
            pres.Slides(1).Select()
            AgendaWizard("btnCreateAgenda")
            ' The cover built in the new style carries the text box from slide 2.
            Assert.Contains(AgendaCover(pres).Shapes.Cast(Of Shape)(), Function(s) s.TextFrame.TextRange.Text = "Cover style")
        Finally
            ' The style file is removed even on failure, so later tests start from the built-in
            ' cover styles.
            IO.File.Delete(file)
            ' The template style has no colours of its own: the built-in styles need one again.
            Features.StyleDefinition.PrimaryFontColorAccent = Features.StyleDefinition.Transparent
            Features.StyleDefinition.ResetStyles()
        End Try
    End Sub

    ' Update gives the dividers already there the layout chosen in the pane.
    <Fact>
    Public Sub UpdateGivesTheDividersTheChosenLayout()
        Dim pres = NewDeck(3)
        Licensed()
        AgendaWizard("btnCreateAgenda")
        AgendaWizard("btnUpdateAgenda", Sub(p)
                                            ' The layout picker is found by name. SetDesign keeps
                                            ' the current master design and sets the layout to
                                            ' "Title Only".
                                            Dim picker = AllControls(p).OfType(Of SlideLayoutControl)().Single(Function(c) c.Name = "DividerSlideLayout")
                                            picker.SetDesign(picker.SelectedSlideMasterDesignName, "Title Only", True)
                                        End Sub)
        Dim dividers = pres.Slides.Cast(Of Slide)().Where(Function(s) s.Tags("PPAGENDAITEMCONTENT") <> "")
        ' All three dividers made by the first run now use the chosen layout.
        Assert.Equal({"Title Only", "Title Only", "Title Only"}, dividers.Select(Function(s) s.CustomLayout.Name))
    End Sub

    ' With autofit a single-item divider sets its one row at the style's own size (20 pt here); the cover shrinks
    ' its 24 rows to fit.
    <Fact>
    Public Sub ASingleItemDividerIsNotShrunkForAllTheItems()
        Dim pres = NewDeck(1)
        Licensed()
        ' 24 rows joined by CRLF go on the clipboard, and btnPaste loads them into the pane.
        Clipboard.SetText(String.Join(vbCrLf, Enumerable.Range(1, 24).Select(Function(i) "Item " & i)))
        AgendaWizard("btnCreateAgenda", Sub(p)
                                            p.btnPaste.PerformClick()
                                            p.DividerStyleControl.StyleName = "Single item divider"
                                            p.DividerStyleControl.TriggerStyleChange()
                                        End Sub)
        ' The shape "ASH 1" holds the first row of an agenda slide, and its font size is compared.
        Dim size = Function(s As Slide) s.Shapes("ASH 1").TextFrame.TextRange.Font.Size
        Assert.Equal(20.0F, size(pres.Slides.Cast(Of Slide)().First(Function(s) s.Tags("PPAGENDAITEMCONTENT") <> "")))
        ' The cover holds all 24 rows, so autofit brings it below 10 pt while the divider stays at
        ' 20.
        Assert.True(size(AgendaCover(pres)) < 10)
    End Sub

    ' The meeting agenda is one column without slide numbers, even in a two-column style.
    <Fact>
    Public Sub TheMeetingAgendaIsOneColumnWithoutSlideNumbers()
        Dim pres = NewDeck(3)
        Licensed()
        AgendaWizard("btnCreateAgenda", Sub(p)
                                            ' The two-column style is set first, then rbAgenda
                                            ' switches to the meeting agenda, which must override
                                            ' the columns.
                                            p.CoverStyleControl.StyleName = "Two columns"
                                            p.CoverStyleControl.TriggerStyleChange()
                                            p.rbAgenda.Checked = True
                                        End Sub)
        Dim shapes = AgendaCover(pres).Shapes.Cast(Of Shape)()
        ' All ASH-tagged rows share one Left value, which means one column.
        Assert.Single(shapes.Where(Function(s) s.Tags("ASH") <> "").Select(Function(s) s.Left).Distinct())
        Assert.DoesNotContain(shapes, Function(s) s.Tags("ASNS") <> "")
    End Sub

    ' A title whose letter case alone is changed counts as a change not yet applied.
    <Fact>
    Public Sub ACaseOnlyEditOfTheAgendaTitleIsAPendingChange()
        NewDeck(1)
        Licensed()
        Dim pending = False
        AgendaWizard("btnCreateAgenda", Sub(p)
                                            p.txtTitle.Text = p.txtTitle.Text.ToUpper()
                                            ' The flag is read inside the callback, before Next
                                            ' applies the title, and asserted after Answer
                                            ' returns.
                                            pending = p.ChangesPending
                                        End Sub)
        Assert.True(pending)
    End Sub

    ' An item with a double quote and a backslash is stored so that the wizard reads it back.
    <Fact>
    Public Sub AnAgendaItemWithAQuoteAndABackslashIsReadBack()
        NewDeck(3)
        Licensed()
        ' Only the first agenda line is changed; the others keep their defaults.
        AgendaWizard("btnCreateAgenda", Sub(p) AllControls(p).OfType(Of Features.AgendaLine)().First().AgendaItem = "Plan ""A"" \ B")
        ' Items read back from the created slides come one per line. StartsWith is used because
        ' the other items follow.
        Assert.StartsWith("Plan ""A"" \ B" & Environment.NewLine, New Features.Agenda(Nothing).ReadAgendaWizardCreatedSlidesText())
    End Sub

    ' Initialised with no agenda, the pane starts from its three placeholder items and builds them.
    <Fact>
    Public Sub ThePaneInitialisedWithNoAgendaBuildsThePlaceholderItems()
        NewDeck(1)
        Licensed()
        Dim err As Exception = Nothing
        ' Record.Exception catches a failure inside Initialise, so the wizard still goes on to
        ' Create; the failure is asserted afterwards.
        AgendaWizard("btnCreateAgenda", Sub(p) err = Record.Exception(Sub() p.Initialise(Nothing)))
        Assert.Null(err)
        ' The lines are joined with commas and the trailing comma trimmed, giving the three
        ' placeholder items in order.
        Assert.Equal("Agenda item A,Agenda item B,Agenda item C", New Features.Agenda(Nothing).ReadAgendaWizardCreatedSlidesText().Replace(Environment.NewLine, ",").TrimEnd(","c))
    End Sub

    ' With the settings' defaults hidden slides are skipped; a move is followed only while auto-update is on.
    <Fact>
    Public Sub SlideNumberingSkipsAHiddenSlideAndFollowsAMoveWhileAutoUpdateIsOn()
        ' Slide 3 is hidden, so 4 of the 5 slides are counted and slide 3 shows no number.
        Dim pres = NumberedDeck(5, "# of ##", hidden:=3)
        Assert.Equal("1 of 4,2 of 4,,3 of 4,4 of 4", Numbers(pres))
        ' After the move the slides in order are the old 2, 3 (hidden), 4, 5 and 1.
        pres.Slides(1).MoveTo(5)
        QuaveVan.My.MySettings.Default.slideNumberAutoUpdate = False
        Try
            ' With auto-update off, the change event leaves the numbers as they were, with the
            ' moved slide still "1 of 4".
            AddinCore.PTR.UpdatePageNumbering(UpdateMode.OnChangeEvent)
            Assert.Equal("2 of 4,,3 of 4,4 of 4,1 of 4", Numbers(pres))
        Finally
            ' The setting is restored even if the assert fails, because it is shared with later
            ' tests.
            QuaveVan.My.MySettings.Default.slideNumberAutoUpdate = True
        End Try
        ' With auto-update back on, the same event renumbers in the new order.
        AddinCore.PTR.UpdatePageNumbering(UpdateMode.OnChangeEvent)
        Assert.Equal("1 of 4,,2 of 4,3 of 4,4 of 4", Numbers(pres))
    End Sub

    <Fact>
    Public Sub TheFooterToggleWritesTheFileNameOnTheMasterAndRemovesIt()
        Dim pres = NewDeck(1)
        ' The deck is saved first so that it has a file name to write.
        pres.SaveAs(TempFile("footer-deck.pptx"))
        ' Automatic footer updates are off, so only the FooterUpdate button writes the footer.
        FooterFileName.AutoUpdate = False
        Licensed()
        ' The footer is found on the slide master by the name held in the settings; ?. turns a
        ' missing footer into Nothing rather than an exception.
        Dim footer = Function() pres.SlideMaster.Shapes.Cast(Of Shape)().FirstOrDefault(Function(s) s.Name = QuaveVan.My.MySettings.Default.footerName)
        Click("FooterUpdate")
        Assert.Equal("footer-deck.pptx", footer()?.TextFrame.TextRange.Text)
        ' A second click toggles the footer off and removes the shape.
        Click("FooterUpdate")
        Assert.Null(footer())
    End Sub

    <Fact>
    Public Sub SetFilenameStampsTheSelectedSlideAndSelectFindsIt()
        Dim pres = NewDeck(3)
        pres.Slides(2).Select()
        Licensed()
        Click("SetFilename")
        ' The stamp text is the deck name and " - slide 2", in a shape named "Filename comment".
        Assert.Equal(pres.Name & " - slide 2", pres.Slides(2).Shapes("Filename comment").TextFrame.TextRange.Text)
        pres.Slides(1).Select()
        Click("SelectFilenameTaggedSlides")
        ' Selecting by stamp must select exactly slide 2, starting from slide 1.
        Assert.Equal(pres.Slides(2).SlideID, App.ActiveWindow.Selection.SlideRange(1).SlideID)
        Assert.Equal(1, App.ActiveWindow.Selection.SlideRange.Count)
    End Sub

    <Fact>
    Public Sub SendToAppendixMovesTheSlideBehindAnAppendixDivider()
        Dim pres = NewDeck(4)
        Dim sent = pres.Slides(2).SlideID
        pres.Slides(2).Select()
        Licensed()
        Click("SendToAppendix")
        ' 4 slides become 5: one appendix divider is added.
        Assert.Equal(5, pres.Slides.Count)
        ' The sent slide ends last, at 5, with the divider tagged APPENDIX just before it at 4.
        Assert.Equal(sent, pres.Slides(5).SlideID)
        Assert.Equal("TRUE", pres.Slides(4).Tags("APPENDIX"))
    End Sub

    <Fact>
    Public Sub TheSummarySlideListsTheSelectedTitles()
        ' The deck starts empty, so slides 1 to 3 are the three titled slides.
        Dim pres = NewDeck(0)
        For Each title In {"Alpha", "Beta", "Gamma"}
            pres.Slides.Add(pres.Slides.Count + 1, NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutTitleOnly).Shapes.Title.TextFrame.TextRange.Text = title
        Next
        pres.Slides.Range({2, 3}).Select()
        Licensed()
        Click("CreateSummarySlidesFromSelectedLeadins")
        ' The summary is inserted at position 2, giving 4 slides.
        Assert.Equal(4, pres.Slides.Count)
        Dim summary = pres.Slides(2)
        Assert.Equal("Summary of selected slides", summary.Shapes.Title.TextFrame.TextRange.Text)
        ' The body text is split on both CR and LF, dropping empties, so either paragraph
        ' separator gives the same two titles.
        Assert.Equal({"Beta", "Gamma"}, summary.Shapes(2).TextFrame.TextRange.Text.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub SaveSelectedWritesAFileWithOnlyTheSelectedSlide()
        Dim pres = NewDeck(3)
        pres.Slides(2).Shapes.AddTextbox(MsoTextOrientation.msoTextOrientationHorizontal, 10, 10, 100, 20).TextFrame.TextRange.Text = "Second"
        pres.Slides(2).Select()
        Licensed()
        Dim file = TempFile("selected-slides.pptx")
        ' SavingAs answers the save dialog that Save Selected opens with the temp path.
        SavingAs(file, Sub() Click("SaveSelected"))
        Dim saved = App.Presentations.Open(file)
        Assert.Equal(1, saved.Slides.Count)
        Assert.Contains(saved.Slides(1).Shapes.Cast(Of Shape)(), Function(s) s.HasTextFrame = MsoTriState.msoTrue AndAlso s.TextFrame.TextRange.Text = "Second")
        saved.Close()
        ' The source deck keeps all 3 slides; only the saved file is cut down.
        Assert.Equal(3, pres.Slides.Count)
    End Sub

    ' A deck's sections are kept through save and open; Save Selected of slides 2-3 drops the section left empty.
    <Fact>
    Public Sub SaveSelectedOfASavedDeckKeepsItsSectionsLessTheEmptyOnes()
        Dim pres = NewDeck(4)
        ' Sections Beta and Gamma start at slides 3 and 4. The slides before them fall in "Default
        ' Section".
        pres.SectionProperties.AddBeforeSlide(3, "Beta")
        pres.SectionProperties.AddBeforeSlide(4, "Gamma")
        Dim file = TempFile("sections.pptx")
        pres.SaveAs(file)
        Dim opened = App.Presentations.Open(file)
        Assert.Equal("Default Section@1,Beta@3,Gamma@4", Sections(opened))
        ' Slide 2 is in the default section and slide 3 in Beta. Gamma's only slide is not
        ' selected, so Gamma ends up empty and is left out.
        opened.Slides.Range({2, 3}).Select()
        Licensed()
        Dim part = TempFile("sections-part.pptx")
        SavingAs(part, Sub() Click("SaveSelected"))
        Dim saved = App.Presentations.Open(part)
        Assert.Equal("Default Section@1,Beta@2", Sections(saved))
        saved.Close()
    End Sub

    <Fact>
    Public Sub PrintSelectedPrintsTheSelectedSlides()
        Dim pres = NewDeck(3)
        pres.Slides.Range({2, 3}).Select()
        Licensed()
        Click("PrintSelected")
        ' PrintedSlides keeps one entry per print, and Last is the print just made.
        Assert.Equal({2, 3}, pres.PrintedSlides.Last())
    End Sub

    <Fact>
    Public Sub EmailSelectedWritesAMessageWithTheSlidesAttached()
        Dim pres = NewDeck(3)
        pres.Slides(2).Select()
        Licensed()
        ' since is set one second before the click, so a mail file written during the click counts
        ' as newer.
        Dim since = Date.Now.AddSeconds(-1)
        Click("SendMailWithSubject")
        Dim mail = NewestMail(since)
        ' The subject names the slide number and the deck name in quotes, and the attachment is a
        ' .pptx in the temp folder named after the deck.
        Assert.Contains("Subject: Slide 2 from """ & pres.Name & """", mail)
        Assert.Contains("Attachment: " & IO.Path.Combine(IO.Path.GetTempPath(), pres.Name & ".pptx"), mail)
    End Sub

    <Fact>
    Public Sub ThePdfOfTheSelectionIsSavedOrMailed()
        Dim pres = NewDeck(3)
        pres.Slides(3).Select()
        Licensed()
        Dim file = TempFile("selected-slides.pdf")
        SavingAs(file, Sub() Click("ExportPdf"))
        Dim pdf = IO.File.ReadAllText(file)
        ' "%PDF" is the PDF header, and "/Count 1 " is a page count of one. The trailing space
        ' keeps counts such as 10 from matching.
        Assert.StartsWith("%PDF", pdf)
        Assert.Contains("/Count 1 ", pdf)

        Dim since = Date.Now.AddSeconds(-1)
        ' Mailing the PDF attaches a .pdf in the temp folder named after the deck.
        Click("MailPdf")
        Assert.Contains("Attachment: " & IO.Path.Combine(IO.Path.GetTempPath(), pres.Name & ".pdf"), NewestMail(since))
    End Sub

    ' ---- Rules ----

    <Fact>
    Public Sub TickingDontShowAgainStopsTheMessage()
        Dim settings = QuaveVan.My.MySettings.Default
        Dim pres = NewDeck(1)
        Dim chart = Box(pres.Slides(1), 10, 10, 100, 50)
        ' The tag makes the shape count as a chart that the flip warns about.
        chart.Tags.Add("thinkcellShapeDoNotDelete", "1")
        SelectShapes(chart)
        Licensed()
        ' The warning is switched on, so the first flip shows it.
        settings.showSlideFlipThinkCellWarning = True
        Try
            Dim seen = Answer(Sub(f)
                                  ' The don't-show box is ticked, then OK is pressed, in the one
                                  ' window the flip opens.
                                  AllControls(f).OfType(Of CheckBox)().First(Function(c) c.Text = "Don't show this message again").Checked = True
                                  AllControls(f).OfType(Of Button)().First(Function(b) b.Text = "&OK").PerformClick()
                              End Sub, Sub() Click("SlideFlipShapeLocation"))
            ' Exactly one window was seen, and its text names the kind of chart it warns about.
            Assert.Contains("think-cell", Assert.Single(seen))
            ' The flip moved the shape from 10 to 850, and the second flip brings it back to 10.
            Assert.Equal(850.0F, chart.Left)
            ' Ticking the box saved the setting off, so the next flip opens no window.
            Assert.False(settings.showSlideFlipThinkCellWarning)
            Assert.Empty(Answering("OK", Sub() Click("SlideFlipShapeLocation")))
            Assert.Equal(10.0F, chart.Left)
        Finally
            ' The setting is turned back on even on failure, since later tests share it.
            settings.showSlideFlipThinkCellWarning = True
        End Try
    End Sub

    <Fact>
    Public Sub RepeatedStampsAndAppendixSendsDoNotPileUp()
        Dim pres = NewDeck(4)
        Licensed()
        pres.Slides(2).Select()
        Click("SetFilename")
        ' A second stamp on the same slide removes the first: no tag and no shapes remain.
        Click("SetFilename")
        Assert.Equal("", pres.Slides(2).Tags("Filename comment"))
        Assert.Empty(pres.Slides(2).Shapes.Cast(Of Shape)())

        pres.Slides(2).Select()
        Click("SendToAppendix")
        pres.Slides(1).Select()
        ' Sending another slide reuses the one appendix divider, so 4 slides plus one divider make
        ' 5.
        Click("SendToAppendix")
        Assert.Equal(1, pres.Slides.Cast(Of Slide)().Count(Function(s) s.Tags("APPENDIX") = "TRUE"))
        Assert.Equal(5, pres.Slides.Count)
    End Sub

    ' Closing a deck as a user does runs the add-in's close handlers, which save the settings.
    <Fact>
    Public Sub ClosingADeckSavesTheSettings()
        Dim pres = NewDeck()
        Dim saved = False
        ' The handler only sets a flag. It is removed in Finally, so later saves in other tests
        ' are not counted.
        Dim handler As System.Configuration.SettingsSavingEventHandler = Sub(s, e) saved = True
        AddHandler Global.QuaveVan.My.MySettings.Default.SettingsSaving, handler
        Try
            ' The close runs through the add-in's close handlers, which must raise SettingsSaving.
            pres.Close()
        Finally
            RemoveHandler Global.QuaveVan.My.MySettings.Default.SettingsSaving, handler
        End Try
        Assert.True(saved)
        ' The closed deck must also be gone from the open presentations.
        Assert.DoesNotContain(pres, App.Presentations.Cast(Of Presentation)())
    End Sub

    ' Saving under a new name writes that name into the saved file's footer.
    <Fact>
    Public Sub SavingUnderANewNameWritesThatNameInTheSavedFooter()
        Dim pres = NewDeck(2)
        ' Auto-update is on here, unlike the other footer test, and is switched off again in
        ' Finally because it is shared.
        FooterFileName.AutoUpdate = True
        Licensed(LicenceMgt.LicenceMode.Power)
        Try
            pres.SaveAs(TempFile("footer-first.pptx"))
            Dim file = TempFile("footer-second.pptx")
            ' The second SaveAs must write the new name before the file is written, since the file
            ' reopened from disk is what gets checked.
            pres.SaveAs(file)
            Dim opened = App.Presentations.Open(file)
            Assert.Equal("footer-second.pptx", opened.SlideMaster.Shapes(QuaveVan.My.MySettings.Default.footerName).TextFrame.TextRange.Text)
            opened.Close()
        Finally
            FooterFileName.AutoUpdate = False
        End Try
    End Sub

    ' Slides 2 and 4 go behind the divider in their order.
    <Fact>
    Public Sub SentSlidesKeepTheirOrderBehindTheDivider()
        Dim pres = NewDeck(5)
        ' before holds the original ids, so before(0) is slide 1.
        Dim before = Ids(pres).Split(","c)
        pres.Slides.Range({2, 4}).Select()
        Licensed()
        Click("SendToAppendix")
        Assert.Equal("TRUE", pres.Slides(4).Tags("APPENDIX"))
        ' The expected order is slides 1, 3 and 5, then the new divider, then slides 2 and 4,
        ' which keep their relative order.
        Assert.Equal(String.Join(",", before(0), before(2), before(4), pres.Slides(4).SlideID, before(1), before(3)), Ids(pres))
    End Sub


    ' Slide titles imported into the agenda keep their order, and so do the cover and its update; the cover comes
    ' in front of the first divider, and the divider of an item added last goes after the slide of the item before it.
    <Fact>
    Public Sub ImportedSlideTitlesKeepTheirOrderInTheAgenda()
        Dim pres = NewDeck(0)
        Dim titles = {"Intro", "Plan", "Budget", "Risks", "Next Steps"}
        For Each title In titles
            pres.Slides.Add(pres.Slides.Count + 1, NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutTitleOnly).Shapes.Title.TextFrame.TextRange.Text = title
        Next
        pres.Slides(1).Select()
        Licensed()
        ' rows stays Nothing until the first wizard pass, which tells the first run (Create) from
        ' the second (Update).
        Dim rows As String = Nothing
        Dim handled As New HashSet(Of Form)
        ' Each window once, after the timer's tick (a window opened inside the tick would not be ticked on).
        Dim user = Sub(f As Form)
                       If Not handled.Add(f) Then Return
                       ' CObj lets one helper click radio buttons and buttons alike through late
                       ' binding.
                       Dim press = Sub(name As String) CObj(AllControls(f).First(Function(c) c.Name = name)).PerformClick()
                       f.BeginInvoke(Sub()
                                         If TypeOf f Is AgendaImport Then
                                             ' The import dialog takes all slide titles.
                                             press("rbAllSlideTitles")
                                             press("btnOK")
                                         ElseIf TypeOf f Is FlexibleMessageBox Then
                                             ' A confirmation message is answered Yes, so the
                                             ' import or build goes ahead.
                                             press("BtnYes")
                                         ElseIf rows Is Nothing Then
                                             press("btnImportData")
                                             ' The rows are recorded after the import. Their
                                             ' trailing comma in the assert comes from an empty
                                             ' line after the five titles.
                                             rows = String.Join(",", AllControls(f).OfType(Of Features.AgendaLine)().Select(Function(l) l.AgendaItem))
                                             press("BtnNext")
                                             press("btnCreateAgenda")
                                         Else
                                             ' The last line is the empty one, so filling it in
                                             ' adds a sixth item instead of renaming "Next Steps".
                                             AllControls(f).OfType(Of Features.AgendaLine)().Last().AgendaItem = "Q and A"
                                             press("BtnNext")
                                             press("btnUpdateAgenda")
                                         End If
                                     End Sub)
                   End Sub
        Answer(user, Sub() Click("Agenda"))
        Assert.Equal(String.Join(",", titles) & ",", rows)
        Dim cover = pres.Slides.Cast(Of Slide)().Single(Function(s) s.Tags("PPAGENDACONTENT") <> "")
        Assert.Equal(titles, cover.Shapes.Cast(Of Shape)().Where(Function(x) x.Tags("ASH") <> "").Select(Function(x) x.TextFrame.TextRange.Text))
        ' Labels each slide "Cover", "D" for a divider, or its title, so the assert reads the
        ' whole deck's order at once.
        Dim order = Function() String.Join(",", pres.Slides.Cast(Of Slide)().Select(Function(s) If(s.Tags("PPAGENDACONTENT") <> "", "Cover", If(s.Tags("PPAGENDAITEMCONTENT") <> "", "D", s.Shapes.Title.TextFrame.TextRange.Text))))
        ' The cover stands before the first divider, and each divider directly before its item's
        ' slide.
        Assert.Equal("Cover,D,Intro,D,Plan,D,Budget,D,Risks,D,Next Steps", order())
        Answer(user, Sub() Click("Agenda"))
        ' The divider for "Q and A" goes after "Next Steps", the slide of the item before it.
        Assert.Equal("Cover,D,Intro,D,Plan,D,Budget,D,Risks,D,Next Steps,D", order())
    End Sub

    ''' <summary>Each section's name and first slide.</summary>
    Private Shared Function Sections(pres As Presentation) As String
        Dim sp = pres.SectionProperties
        ' Section indexes run from 1 to Count, and each entry is the section's name and first
        ' slide, e.g. "Beta@3".
        Return String.Join(",", Enumerable.Range(1, sp.Count).Select(Function(i) sp.Name(i) & "@" & sp.FirstSlide(i)))
    End Function

    ' With Create Sections ticked each item gets a section from its divider; the sections follow a renamed and an
    ' added item on Update (found by the ids kept with the agenda), and the items imported from the section names (the
    ' last one's section empty once its divider is replaced) on Update; they go when the box is unticked.
    <Fact>
    Public Sub AgendaSectionsFollowTheItemsAndGoWhenUnticked()
        Dim pres = NewDeck(0)
        For Each title In {"Intro", "Plan", "Budget", "Risks"}
            pres.Slides.Add(pres.Slides.Count + 1, NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutTitleOnly).Shapes.Title.TextFrame.TextRange.Text = title
        Next
        pres.Slides(1).Select()
        Licensed()
        ' run counts wizard windows only, not import dialogs or messages. It is already raised
        ' when the import dialog opens, which is why that dialog checks run = 3.
        Dim run = 0
        Dim handled As New HashSet(Of Form)
        Dim user = Sub(f As Form)
                       If Not handled.Add(f) Then Return
                       Dim find = Function(name As String) AllControls(f).First(Function(c) c.Name = name)
                       Dim press = Sub(name As String) CObj(find(name)).PerformClick()
                       f.BeginInvoke(Sub()
                                         If TypeOf f Is AgendaImport Then
                                             ' Run 3 imports from the section names, and the other
                                             ' runs from all slide titles.
                                             press(If(run = 3, "rbSectionNames", "rbAllSlideTitles"))
                                             press("btnOK")
                                         ElseIf TypeOf f Is FlexibleMessageBox Then
                                             press("BtnYes")
                                         Else
                                             run += 1
                                             ' Runs 1 and 3 import items. Run 2 edits the existing
                                             ' ones, and run 4 changes only the checkbox.
                                             If run = 1 OrElse run = 3 Then press("btnImportData")
                                             If run = 2 Then
                                                 ' Run 2 renames the first item and fills the empty
                                                 ' last line, adding "Q and A".
                                                 AllControls(f).OfType(Of Features.AgendaLine)().First().AgendaItem = "Welcome"
                                                 AllControls(f).OfType(Of Features.AgendaLine)().Last().AgendaItem = "Q and A"
                                             End If
                                             ' Create Sections stays ticked for runs 1 to 3 and is
                                             ' unticked on run 4.
                                             DirectCast(find("cbCreateSections"), CheckBox).Checked = run < 4
                                             press("BtnNext")
                                             ' Only run 1 creates the agenda; later runs update
                                             ' it.
                                             press(If(run = 1, "btnCreateAgenda", "btnUpdateAgenda"))
                                         End If
                                     End Sub)
                   End Sub
        Answer(user, Sub() Click("Agenda"))
        ' The cover sits in the default section at 1, and each item's section starts at its
        ' divider, 2, 4, 6 and 8.
        Assert.Equal("Default Section@1,Intro@2,Plan@4,Budget@6,Risks@8", Sections(pres))
        ' The id of Intro's section is kept to check that the rename reuses that section.
        Dim id = pres.SectionProperties.SectionID(2)
        Answer(user, Sub() Click("Agenda"))
        Assert.Equal("Default Section@1,Welcome@2,Plan@4,Budget@6,Risks@8,Q and A@10", Sections(pres))
        ' The same SectionID under the new name shows the section was renamed, not replaced.
        Assert.Equal(id, pres.SectionProperties.SectionID(2))
        Answer(user, Sub() Click("Agenda"))
        ' Importing from the section names and updating leaves the sections as they were.
        Assert.Equal("Default Section@1,Welcome@2,Plan@4,Budget@6,Risks@8,Q and A@10", Sections(pres))
        ' The cover's slide numbers match the first slide of each item section.
        Assert.Equal({"2", "4", "6", "8", "10"}, AgendaCover(pres).Shapes.Cast(Of Shape)().Where(Function(s) s.Tags("ASNS") <> "").Select(Function(s) s.TextFrame.TextRange.Text))
        Answer(user, Sub() Click("Agenda"))
        ' Unticking removes every section, including the default one.
        Assert.Equal(0, pres.SectionProperties.Count)
    End Sub
End Class
