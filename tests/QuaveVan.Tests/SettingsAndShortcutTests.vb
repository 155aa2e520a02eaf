Imports System.IO
Imports System.Windows.Forms

' Settings dialog, settings import/export/reset, new presentation from a template;
' keyboard shortcuts: dispatch, editor, presets, cheat sheet.
Public Class SettingsAndShortcutTests

    ''' <summary>
    ''' Each entry of the settings list is selected in turn, and the one visible GroupBox it shows
    ''' is recorded. There are 22 entries but only 21 distinct boxes, because the last entry shows
    ''' the same box as the first. Afterwards the title-format page is edited and OK must store the
    ''' new font size.
    ''' </summary>
    <Fact>
    Public Sub TheSettingsDialogOpensOnEveryPageAndOKSavesAChangedSetting()
        NewDeck()
        Licensed()
        ' Starting from a known 24 means the later 31 can only have come from the dialog's OK.
        QuaveVan.My.Settings.firstTitleFontSize = 24
        Dim pages As New List(Of String), shown As New List(Of GroupBox)
        Driving(Sub() Click("ShowConfigForm"),
                           Sub(f As Form)
                               Dim cf = DirectCast(f, Config)
                               ' Single throws when a page shows no GroupBox or more than one, so
                               ' this loop also checks that exactly one box is visible per entry.
                               For i = 0 To cf.ListOfSettings.Items.Count - 1
                                   cf.SelectIndex(i)
                                   pages.Add(cf.ListOfSettings.SelectedItem.ToString())
                                   shown.Add(cf.FlowLayoutPanel1.Controls.OfType(Of GroupBox)().Single(Function(g) g.Visible))
                               Next
                               ' The loop leaves the last entry selected, so the title-format page
                               ' is chosen again before its font size is changed.
                               cf.SelectIndex(Config.Tabs.FormatTitle)
                               cf.txtFirstFontSize.Value = 31
                               cf.btnOK.PerformClick()
                           End Sub)
        Assert.Equal(22, pages.Count)
        ' Take(21) covers indexes 0 to 20, which must all differ. Index 21 is checked separately
        ' against index 0 on the next line.
        Assert.Equal(21, shown.Take(21).Distinct().Count())
        Assert.Same(shown(0), shown(21))
        ' Both sides are converted to Single so the comparison does not depend on the numeric type
        ' the setting is stored as.
        Assert.Equal(31.0F, CSng(QuaveVan.My.Settings.firstTitleFontSize))
    End Sub

    ''' <summary>
    ''' Only the title-format section is ticked in the reset window. The title font size must return
    ''' to 24 while FooterSize keeps its changed 9, because its section was not chosen.
    ''' </summary>
    <Fact>
    Public Sub SettingsResetPutsBackTheChosenSectionsOnly()
        NewDeck()
        Licensed()
        ' Both values are changed so the test can tell a reset of one section from a reset of
        ' everything.
        QuaveVan.My.Settings.firstTitleFontSize = 33
        QuaveVan.My.Settings.FooterSize = 9
        ' Steps are used in the order windows appear: the Config dialog, the window opened by the
        ' reset button, then the Yes and OK windows that follow it, and finally Config again to
        ' close it with OK.
        Dim seen = Driving(Sub() Click("ShowConfigForm"),
                           Sub(f) DirectCast(f, Config).btnReset.PerformClick(),
                           Sub(f)
                               AllControls(f).OfType(Of CheckBox)().Single(Function(c) c.Name = "ChkFormatTitle").Checked = True
                               Press(f, "OK")
                           End Sub,
                           Sub(f) Press(f, "Yes"),
                           Sub(f) Press(f, "OK"),
                           Sub(f) DirectCast(f, Config).btnOK.PerformClick())
        ' Each entry of seen is a window's title followed by its label and text-box texts, so
        ' Contains can match words in a message body.
        Assert.Contains(seen, Function(s) s.Contains("reverted to factory default"))
        Assert.Equal(24.0F, CSng(QuaveVan.My.Settings.firstTitleFontSize))
        Assert.Equal(9.0F, CSng(QuaveVan.My.Settings.FooterSize))
    End Sub

    ''' <summary>
    ''' A deck with one named box is saved as a template into a temp folder, and that folder is
    ''' registered as an additional template location. The new-from-template command must then start
    ''' in that folder, and choosing the file must create a new, unsaved presentation that carries
    ''' the box.
    ''' </summary>
    <Fact>
    Public Sub ANewPresentationOpensFromATemplateInTheTemplateFolders()
        Dim folder = Path.Combine(Path.GetTempPath(), "qv-templates")
        ' CreateDirectory does nothing when the folder already exists, so repeated runs reuse the
        ' same folder.
        Directory.CreateDirectory(folder)
        Dim template = Path.Combine(folder, "corporate.pptx")
        Dim source = NewDeck()
        Box(source.Slides(1), 10, 10, 50, 40, "TemplateBox")
        source.SaveAs(template)
        ' The source deck is closed before the count is taken, so the only new presentation is the
        ' one made from the template.
        source.Close()
        NewDeck()
        Licensed()
        ' The third step casts to Config again: once TemplateLocations has closed, Config is once
        ' more the topmost unanswered modal window and receives the next step.
        Driving(Sub() Click("ShowConfigForm"),
                Sub(f)
                    DirectCast(f, Config).SelectIndex(Config.Tabs.TemplateLocations)
                    DirectCast(f, Config).BtnTemplateLocations.PerformClick()
                End Sub,
                Sub(f)
                    Dim tl = DirectCast(f, TemplateLocations)
                    tl.cbAdditionalTemplates.Checked = True
                    tl.tbAdditionalTemplates.Text = folder
                    tl.btnOK.PerformClick()
                End Sub,
                Sub(f) DirectCast(f, Config).btnOK.PerformClick())
        Dim before = App.Presentations.Count
        Dim lookIn As String = Nothing
        Driving(Sub() Click("FileNewTemplate"),
                Sub(f)
                    ' The folder box shows only the folder's own name, "qv-templates", not its
                    ' full path.
                    lookIn = AllControls(f).Single(Function(c) c.GetType().Name = "DirComboBox").Text
                    ChooseFile(f, template)
                End Sub)
        Assert.Equal("qv-templates", lookIn)
        Assert.Equal(before + 1, App.Presentations.Count)
        Dim made = App.Presentations(App.Presentations.Count)
        ' An empty Path means the new presentation has never been saved, so it is a copy made from
        ' the template rather than the template file itself.
        Assert.Equal("", made.Path)
        Assert.Equal("TemplateBox", made.Slides(1).Shapes(1).Name)
    End Sub

    ''' <summary>
    ''' Ctrl+Alt+Shift+L is the default key for aligning left. r2 moves from 100 to 10, the left
    ''' edge of r1, and a True return means the key was handled.
    ''' </summary>
    <Fact>
    Public Sub ADefaultShortcutKeyRunsItsCommandOnTheSelectedShapes()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        SelectShapes(r1, r2)
        Licensed()
        QuaveVan.My.Settings.enableShortcuts = True
        Assert.True(Hotkeys.KeyPressed(Keys.L, alt:=True, ctrl:=True, shift:=True))
        Assert.Equal(10.0F, r2.Left)
    End Sub

    ''' <summary>
    ''' Focusing the new-key box turns on key capture. While capture is on, Ctrl+Alt+Shift+F9 is
    ''' consumed and written into the box, but no command runs, so r2 stays at 100. Once focus
    ''' leaves the box and the key is assigned to StackHorizontal, the same key puts r2 at 60, which
    ''' is r1's left of 10 plus its width of 50.
    ''' </summary>
    <Fact>
    Public Sub AKeyAssignedInTheShortcutManagerRunsItsCommand()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        SelectShapes(r1, r2)
        Licensed(LicenceMgt.LicenceMode.Plus)
        QuaveVan.My.Settings.enableShortcuts = True
        Driving(Sub() Click("EditShortcuts"))
        Dim sm = Application.OpenForms.OfType(Of ShortcutManager)().Single(Function(f) f.Visible)
        sm.tbSearch.Text = "StackHorizontal"
        ' The filtered list fills while messages are handled, so WaitFor pumps the message loop
        ' until the list has entries.
        WaitFor(Function() sm.lbFilteredList.Items.Count > 0)
        ' Each list entry ends with its action name in brackets, and that suffix is used to pick
        ' the StackHorizontal entry.
        sm.lbFilteredList.SelectedIndex = sm.lbFilteredList.Items.Cast(Of Object)().ToList().FindIndex(Function(i) i.ToString().EndsWith("[StackHorizontal]"))
        sm.tbNewShortcutKeys.Focus()
        WaitFor(Function() Hotkeys.CaptureNewKeys)
        Assert.True(Hotkeys.KeyPressed(Keys.F9, alt:=True, ctrl:=True, shift:=True))
        Assert.Equal(100.0F, r2.Left)
        Assert.Equal("Ctrl+Alt+Shift+F9", sm.tbNewShortcutKeys.Text)
        ' A click moves the focus to the button, out of the key box.
        sm.btnAssignShortcut.Focus()
        WaitFor(Function() Not Hotkeys.CaptureNewKeys)
        ' The click runs inside Driving with no steps, so any modal window the assignment opens is
        ' closed rather than left blocking the test.
        Driving(Sub() sm.btnAssignShortcut.PerformClick())
        sm.btnClose.PerformClick()
        Assert.True(Hotkeys.KeyPressed(Keys.F9, alt:=True, ctrl:=True, shift:=True))
        Assert.Equal(60.0F, r2.Left)
    End Sub

    ''' <summary>
    ''' A ribbon toggle, confirmed with Yes, switches on a key set in which Ctrl+Shift+1 aligns
    ''' left, and the ribbon then reports the button as pressed. A second toggle turns the set off,
    ''' after which Ctrl+Shift+1 is not handled and the align-left key it displaced works again.
    ''' </summary>
    <Fact>
    Public Sub TheBainKeySetMapsItsKeysShowsOnTheRibbonAndOffGivesBackTheKeysItReplaced()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        SelectShapes(r1, r2)
        Licensed(LicenceMgt.LicenceMode.Plus)
        QuaveVan.My.Settings.enableShortcuts = True
        ' The set is forced off first, so the first click always turns it on.
        Config.BainKeys = False
        Dim seen = Driving(Sub() Click("EnableBainShortcuts"), Sub(f) Press(f, "Yes"))
        Assert.Contains(seen, Function(s) s.Contains("Enable the Bain shortcut keys?"))
        Assert.True(RibbonPressed("EnableBainShortcuts"))
        Assert.True(Hotkeys.KeyPressed(Keys.D1, alt:=False, ctrl:=True, shift:=True))
        Assert.Equal(10.0F, r2.Left)

        Driving(Sub() Click("EnableBainShortcuts"), Sub(f) Press(f, "Yes"))
        Assert.False(RibbonPressed("EnableBainShortcuts"))
        ' r2 is moved back to 100 so that a later move to 10 can only come from the restored key.
        r2.Left = 100
        Assert.False(Hotkeys.KeyPressed(Keys.D1, alt:=False, ctrl:=True, shift:=True))
        ' The set had taken align left's default keys; off gives them back.
        Assert.True(Hotkeys.KeyPressed(Keys.L, alt:=True, ctrl:=True, shift:=True))
        Assert.Equal(10.0F, r2.Left)
    End Sub

    ''' <summary>
    ''' A bare Shift key press and the unmapped Ctrl+Alt+Shift+F11 both return False, meaning the
    ''' key is not handled. Turning shortcuts off on the shortcut page makes even a mapped key
    ''' return False and move nothing; turning them on again restores it.
    ''' </summary>
    <Fact>
    Public Sub ModifierAndUnmappedKeysGoToPowerPointAndSwitchedOffKeysRunNothing()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        SelectShapes(r1, r2)
        Licensed()
        Assert.False(Hotkeys.KeyPressed(Keys.ShiftKey, alt:=False, ctrl:=True, shift:=True))
        Assert.False(Hotkeys.KeyPressed(Keys.F11, alt:=True, ctrl:=True, shift:=True))
        ' The lambda opens the shortcut settings page, sets the enabled box to the given value and
        ' confirms with OK, so the setting goes through the dialog rather than being written
        ' directly.
        Dim switchKeys = Sub(enabled As Boolean)
                             Driving(Sub() Click("ShowShortcutConfig"),
                                     Sub(f)
                                         DirectCast(f, Config).cbShortcutEnabled.Checked = enabled
                                         DirectCast(f, Config).btnOK.PerformClick()
                                     End Sub)
                         End Sub
        switchKeys(False)
        Assert.False(Hotkeys.KeyPressed(Keys.L, alt:=True, ctrl:=True, shift:=True))
        Assert.Equal(100.0F, r2.Left)
        switchKeys(True)
        Assert.True(Hotkeys.KeyPressed(Keys.L, alt:=True, ctrl:=True, shift:=True))
        Assert.Equal(10.0F, r2.Left)
    End Sub

    ''' <summary>The pressed state PowerPoint asks the add-in for (the ribbon's getPressed callback).</summary>
    Private Shared Function RibbonPressed(id As String) As Boolean
        ' The element name and id attribute mirror a ribbon XML control, which is what the host
        ' wraps and passes to the add-in's pressed-state callback.
        Dim control As New PowerPointHost.HostRibbonControl(New XElement("checkBox", New XAttribute("id", id)))
        Return DirectCast(PowerPointHost.Program.Addin, QuaveVan.Addin).GetButtonPressed(control)
    End Function

    <Fact>
    Public Sub TheShortcutCheatSheetListsTheKeysInATableOfANewPresentation()
        NewDeck()
        Licensed(LicenceMgt.LicenceMode.Plus)
        QuaveVan.My.Settings.enableShortcuts = True
        Dim before = App.Presentations.Count
        ' The cheat-sheet command adds one presentation. Its first slide holds a table named
        ' MainTable, and every cell's text is collected so that group headings and key texts can
        ' be found in any cell.
        Driving(Sub() Click("ShowShortcutOutput"))
        Assert.Equal(before + 1, App.Presentations.Count)
        Dim sheet = App.Presentations(App.Presentations.Count)
        Dim table = sheet.Slides(1).Shapes("MainTable").Table
        Dim texts As New List(Of String)
        For r = 1 To table.Rows.Count
            For c = 1 To table.Columns.Count
                texts.Add(table.Cell(r, c).Shape.TextFrame.TextRange.Text)
            Next
        Next
        Assert.Contains("Shapes Group", texts)
        Assert.Contains("Ctrl+Alt+Shift+L", texts)
    End Sub

    ' Without two of the default keys the Notes group heading ends page 1; its first entry opens page 2 and the
    ' first heading of page 1 stays.
    <Fact>
    Public Sub AnEntryAfterAHeadingAtThePageBreakOpensTheNextPage()
        NewDeck()
        Licensed(LicenceMgt.LicenceMode.Plus)
        ' Reset(False) restores the default key map. It is called again in Finally so the two
        ' removed shortcuts do not carry over into later tests.
        Hotkeys.Reset(False)
        Try
            For Each action In {"SameHeight", "SameHeightWidth"}
                ' shortcutsByAction maps an action name to its shortcut, and the removal is done
                ' by that shortcut's key code.
                Hotkeys.RemoveShortcut(Hotkeys.shortcutsByAction(action).KeyCode)
            Next
            Driving(Sub() Click("ShowShortcutOutput"))
            Dim sheet = App.Presentations(App.Presentations.Count)
            ' Cell (1,3) of each page's table is compared: it is empty on page 1 and holds text on
            ' page 2.
            Dim entry = Function(page As Integer) sheet.Slides(page).Shapes("MainTable").Table.Cell(1, 3).Shape.TextFrame.TextRange.Text
            Assert.Equal("", entry(1))
            Assert.NotEqual("", entry(2))
        Finally
            Hotkeys.Reset(False)
        End Try
    End Sub

    ''' <summary>Lets the message loop run until the condition holds (or five seconds pass).</summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        ' On timeout the loop simply ends and returns nothing, so it is the caller's next
        ' assertion that fails. The 20 ms sleep keeps the loop from spinning the CPU between
        ' message pumps.
        Dim sw = Diagnostics.Stopwatch.StartNew()
        While Not condition() AndAlso sw.ElapsedMilliseconds < 5000
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    Private Shared Sub Press(f As Form, text As String)
        ' Ampersand mnemonic markers are stripped before matching, so "&Yes" matches "Yes". First
        ' throws when no button matches.
        AllControls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
    End Sub

    ''' <summary>Types the file's full name into a file dialog and presses its Save (or Open) button.</summary>
    Private Shared Sub ChooseFile(f As Form, file As String)
        ' Only editable combo boxes can take typed text, and the last of them is the one used as
        ' the file-name box.
        Dim names = AllControls(f).OfType(Of ComboBox)().Where(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).ToList()
        names.Last().Text = file
        ' Whichever of Save or Open the dialog shows is pressed.
        AllControls(f).OfType(Of Button)().First(Function(b) {"Save", "Open"}.Contains(b.Text.Replace("&", ""))).PerformClick()
    End Sub

    ' ---- helpers ----

    ''' <summary>
    ''' Runs the action; each modal window it opens is handed, in order, to the next step (a step
    ''' may open further windows, handed on to the steps after it). A window left over once the
    ''' steps are used up is closed. Returns the titles of the windows, in the order met.
    ''' </summary>
    Private Function Driving(action As Action, ParamArray steps As Action(Of Form)()) As List(Of String)
        Dim seen As New List(Of String)
        Dim nextStep = 0
        Ticking(200, Sub()
                        ' Only visible modal forms whose DialogResult is still None count. A form
                        ' that has already been answered but not yet closed is skipped, so it is
                        ' not handled twice. The last match is the most recently opened of them.
                        Dim top = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Modal AndAlso x.DialogResult = DialogResult.None)
                        If top Is Nothing Then Return
                        ' Line feeds are replaced with spaces so that a message body can be
                        ' matched with a single Contains.
                        seen.Add(top.Text & ": " & String.Join(" ", AllControls(top).Where(Function(c) TypeOf c Is Label OrElse TypeOf c Is TextBoxBase).Select(Function(l) l.Text)).Replace(vbLf, " "))
                        If nextStep < steps.Length Then
                            ' Run after this tick, so windows the step opens are ticked on too.
                            Dim [step] = steps(nextStep)
                            ' nextStep advances before the step runs, so a later tick cannot hand
                            ' the same step out a second time.
                            nextStep += 1
                            top.BeginInvoke(New MethodInvoker(Sub() [step](top)))
                        Else
                            ' Windows beyond the given steps are closed, so an unexpected dialog
                            ' cannot hold up the test.
                            top.Close()
                        End If
                    End Sub, action)
        Return seen
    End Function

    ''' <summary>
    ''' The toolkit-shapes setting is set to a one-shape JSON list. After the manager's reset is
    ''' confirmed, the shortcut map must hold an action named "InsertShape#" followed by that
    ''' shape's name. Finally restores the original setting.
    ''' </summary>
    <Fact>
    Public Sub TheManagersResetPutsTheToolkitShapesInTheShortcutMap()
        NewDeck()
        Licensed(LicenceMgt.LicenceMode.Plus)
        Dim shapes = QuaveVan.My.Settings.ToolkitShapes
        QuaveVan.My.Settings.ToolkitShapes = "[{""Name"":""Logo box""}]"
        Try
            Driving(Sub() Click("EditShortcuts"))
            Dim sm = Application.OpenForms.OfType(Of ShortcutManager)().Single(Function(f) f.Visible)
            Driving(Sub() sm.btnResetShortcuts.PerformClick(), Sub(f) Press(f, "Yes"))
            sm.btnClose.PerformClick()
            ' In the shortcut map (the manager lists the saved shapes from the setting anyway).
            Assert.True(Hotkeys.shortcutsByAction.ContainsKey("InsertShape#Logo box"))
        Finally
            QuaveVan.My.Settings.ToolkitShapes = shapes
        End Try
    End Sub


    ' The add-in's context-menu entries show only while the dialog's context-menu option is on.
    <Fact>
    Public Sub TheContextMenuEntriesFollowTheSettingsOption()
        NewDeck()
        Licensed()
        Dim visible = Function(id As String) DirectCast(PowerPointHost.Program.Addin, QuaveVan.Addin).GetVisible(New PowerPointHost.HostRibbonControl(New XElement("button", New XAttribute("id", id))))
        ' The False pass runs first, so a leftover True from earlier cannot make the check pass.
        ' SetLanguageSlide2 follows the option, while ObjectsAlignLeft stays visible in both
        ' passes.
        For Each shown In {False, True}
            Driving(Sub() Click("ShowConfigForm"), Sub(f)
                                                      DirectCast(f, Config).chkEnableContextMenus.Checked = shown
                                                      DirectCast(f, Config).btnOK.PerformClick()
                                                  End Sub)
            Assert.Equal(shown, visible("SetLanguageSlide2"))
            Assert.True(visible("ObjectsAlignLeft"))
        Next
    End Sub

    ' A notification's key is shown as its text, looked up in the language chosen on the Settings page
    ' (English when there is none for it) and filled with the values handed to it.
    <Fact>
    Public Sub ANotificationShowsTheTextOfItsKeyInTheChosenLanguage()
        NewDeck()
        Licensed()
        Dim overview = ""
        Driving(Sub() Click("ShowConfigForm"), Sub(f)
                                                  Dim cf = DirectCast(f, Config)
                                                  ' The overview text is read before the language
                                                  ' changes, so its English heading can be checked
                                                  ' afterwards.
                                                  overview = cf.NotificationsOverview.Text
                                                  cf.CbNotificationLanguage.Text = "French"
                                                  cf.btnOK.PerformClick()
                                              End Sub)
        Try
            Assert.StartsWith("Popup notifications", overview)
            Assert.Equal("fr-FR", QuaveVan.My.Strings.Culture.Name)
            ' The French culture is in use, yet the expected text is English, which shows the
            ' lookup falling back to English for this key. The value "Logo" fills the placeholder.
            Assert.Equal("'Logo' has been updated from the selected shape.",
                         String.Format(QuaveVan.My.Strings.ResourceManager.GetString("SlideElementUpdated", QuaveVan.My.Strings.Culture), "Logo"))
        Finally
            ' The language setting and culture are cleared so later tests format notifications in
            ' the default language.
            QuaveVan.My.Settings.LanguageNotifications = ""
            QuaveVan.My.Strings.Culture = Nothing
        End Try
    End Sub

    ' German is stored as the culture de-DE and shown as German when the Settings open again.
    <Fact>
    Public Sub GermanNotificationsAreStoredAsDeDEAndShownAgain()
        NewDeck()
        Licensed()
        Dim shown = ""
        Try
            Driving(Sub() Click("ShowConfigForm"), Sub(f)
                                                      DirectCast(f, Config).CbNotificationLanguage.Text = "German"
                                                      DirectCast(f, Config).btnOK.PerformClick()
                                                  End Sub)
            Assert.Equal("de-DE", QuaveVan.My.Settings.LanguageNotifications)
            ' Reopening the dialog reads the stored de-DE back and must show it as "German".
            Driving(Sub() Click("ShowConfigForm"), Sub(f) shown = DirectCast(f, Config).CbNotificationLanguage.Text)
            Assert.Equal("German", shown)
        Finally
            QuaveVan.My.Settings.LanguageNotifications = ""
            QuaveVan.My.Strings.Culture = Nothing
        End Try
    End Sub

    ' Shortcuts saved again while the last save still runs are saved once more when it ends.
    <Fact>
    Public Sub ASaveAskedForWhileTheLastStillRunsFollowsIt()
        NewDeck()
        ' Any save that is already running is waited out first, so the first ExportAsync really
        ' starts a new save.
        WaitFor(Function() Not Hotkeys.BackgroundWorkerHotkeys.IsBusy)
        Hotkeys.ExportAsync()
        ' No messages are handled meanwhile, so that save counts as running until its end is handled.
        Threading.Thread.Sleep(1000)
        Dim firstWrite = File.GetLastWriteTimeUtc(Hotkeys.ShortcutConfigFileFullPath)
        ' This second request comes while the worker still counts as busy. It must be kept and run
        ' after the first save, so once the worker is idle the file's write time must be later
        ' than after the first save.
        Hotkeys.ExportAsync()
        WaitFor(Function() Not Hotkeys.BackgroundWorkerHotkeys.IsBusy)
        Assert.True(File.GetLastWriteTimeUtc(Hotkeys.ShortcutConfigFileFullPath) > firstWrite)
    End Sub

    ' A log file that can't be written (here held by another program) drops the entry; the code that logs goes on.
    <Fact>
    Public Sub ALogThatCannotBeWrittenDoesNotStopTheCodeThatLogs()
        NewDeck()
        ' FileShare.Read lets no other stream write the file while this one is open, so SaveLog's
        ' write fails. The test passes as long as no exception escapes SaveLog.
        Using New FileStream(CommonBL.LogFileFullPath, FileMode.OpenOrCreate, FileAccess.Read, FileShare.Read)
            CommonBL.SaveLog("ERROR", LogType.LogError, "an entry")
        End Using
    End Sub

    ' A setting a command changes is written soon after, not only when a deck closes.
    <Fact>
    Public Sub ASettingACommandChangesIsSavedSoonAfter()
        NewDeck()
        Licensed()
        ' Each click of the command toggles changeBulletLevelsWhenSettingIndents, so the click in
        ' Finally sets it back.
        Click("IndentOverride")
        Try
            Dim changed = QuaveVan.My.Settings.changeBulletLevelsWhenSettingIndents
            ' The pause gives the delayed save time to write before a fresh settings object reads
            ' the stored value.
            Threading.Thread.Sleep(1500)
            ' A new settings object reads what was saved.
            Assert.Equal(changed, New QuaveVan.My.MySettings().changeBulletLevelsWhenSettingIndents)
        Finally
            Click("IndentOverride")
        End Try
    End Sub
End Class
