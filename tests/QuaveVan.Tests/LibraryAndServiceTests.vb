Imports System.IO
Imports System.IO.Compression
Imports System.Windows.Forms

' The add-in reads QUAVEVAN_SERVICE_URL once, when CommonBL first loads: this framework sets it, to a
' free port of this machine, before any test starts the program. The tests that need the service
' start the web-service stand-in on that port. Its executor runs every test on one thread (see Host.vb).
<Assembly: Xunit.TestFramework("QuaveVan.Tests.LocalServiceFramework", "QuaveVan.Tests")>

Public Class LocalServiceFramework
    Inherits Xunit.Sdk.XunitTestFramework

    Public Sub New(sink As Xunit.Abstractions.IMessageSink)
        MyBase.New(sink)
        If Environment.GetEnvironmentVariable("QUAVEVAN_SERVICE_URL") IsNot Nothing Then Return
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Environment.SetEnvironmentVariable("QUAVEVAN_SERVICE_URL", "http://127.0.0.1:" & port)
    End Sub

    Protected Overrides Function CreateExecutor(assemblyName As Reflection.AssemblyName) As Xunit.Abstractions.ITestFrameworkExecutor
        Return New OneThreadExecutor(assemblyName, SourceInformationProvider, DiagnosticMessageSink)
    End Function
End Class

''' <summary>Shared steps of the library and web-service tests.</summary>
Friend Module LibraryTestSteps

    Friend ReadOnly Property Settings As Global.QuaveVan.My.MySettings
        Get
            Return Global.QuaveVan.My.MySettings.Default
        End Get
    End Property

    ''' <summary>A library file (one slide per name, each holding a shape of that name) as the library tags describe it.</summary>
    Friend Sub MakeLibrary(file As String, ParamArray names As String())
        Dim library = App.Presentations.Add()
        For i = 1 To names.Length
            library.Slides.Add(i, NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutBlank)
            Box(library.Slides(i), 10, 10, 50, 40, names(i - 1))
            library.Slides(i).Tags.Add("QUAVEVAN_GALLERY_TYPE", GalleryControl.wholeSlideTxt)
            library.Slides(i).Tags.Add("QUAVEVAN_GALLERY_NAME", GalleryControl.cc.Encrypt(names(i - 1)))
        Next
        Directory.CreateDirectory(Path.GetDirectoryName(file))
        library.SaveAs(file)
        library.Close()
    End Sub

    ''' <summary>The items of a library file, one per slide: its type tag and its decrypted name tag.</summary>
    Friend Function LibraryItems(file As String) As List(Of String)
        Dim library = App.Presentations.Open(file, MsoTriState.msoTrue, MsoTriState.msoFalse, MsoTriState.msoFalse)
        Try
            Return library.Slides.Cast(Of Slide).Select(Function(s) s.Tags("QUAVEVAN_GALLERY_TYPE") & " " & GalleryControl.cc.Decrypt(s.Tags("QUAVEVAN_GALLERY_NAME"))).ToList()
        Finally
            library.Close()
        End Try
    End Function

    ''' <summary>
    ''' A new deck with the licensed program's library pane shown, listing what the library folder
    ''' holds now: the library cache is cleared (as Settings does) and the pane shown again.
    ''' </summary>
    Friend Function PaneOnNewDeck(ParamArray libraries As String()) As GalleryControl
        ' The list of library files is itself cached and read again from the folder at most twice a second.
        Dim until = Now.AddSeconds(5)
        While libraries.Any(Function(f) Not GalleryControl.galleryHelper.GetAllGalleries(True).ContainsKey(f)) AndAlso Now < until
            Threading.Thread.Sleep(100)
        End While
        NewDeck()
        Licensed()
        ' No filter left by a test that copied or downloaded a library: every library is listed.
        Settings.galleryFilterListJson = ""
        AddinCore.coreGalleryTools.ClearGalleryCache()
        If AddinCore.coreGalleryTools.PaneVisible = MsoTriState.msoTrue Then Click("GalleryPaneToggle")
        Click("GalleryPaneToggle")
        Return EnabledPane()
    End Function

    ''' <summary>
    ''' The active window's library pane. Mono's ShowDialog disables the open windows and enables
    ''' them again only when the dialog closes, not when it ends hidden as Select Same Attributes
    ''' does (Windows enables them either way), and a control of a disabled window ignores
    ''' PerformClick and Select: the pane's window is enabled again.
    ''' </summary>
    Friend Function EnabledPane() As GalleryControl
        Dim pane = AddinCore.coreGalleryTools.GetActiveWindowTaskPaneControl()
        If pane.ParentForm IsNot Nothing Then pane.ParentForm.Enabled = True
        Return pane
    End Function

    ''' <summary>The text typed into the box: the box raises TextUpdate.</summary>
    Friend Sub Typed(box As ComboBox, text As String)
        box.Text = text
        GetType(ComboBox).GetMethod("OnTextUpdate", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
    End Sub

    ''' <summary>Host.Answering, after clearing a quit that a dialog failing at the start may have left behind.</summary>
    Friend Function Pressing(buttonText As String, action As Action) As List(Of String)
        Application.DoEvents()
        Return Host.Answering(buttonText, action)
    End Function

    Friend Function Listed(pane As GalleryControl) As List(Of String)
        Return Enumerable.Range(0, pane.ShapeGallery.VirtualListSize).Select(Function(i) pane.ShapeGallery.Items(i).Text).ToList()
    End Function

    Friend Sub SelectItem(pane As GalleryControl, text As String)
        pane.ShapeGallery.SelectedIndices.Clear()
        pane.ShapeGallery.SelectedIndices.Add(Listed(pane).IndexOf(text))
    End Sub

    Friend Sub Delete(ParamArray files As String())
        For Each f In files
            If File.Exists(f) Then File.Delete(f)
        Next
    End Sub

    ''' <summary>
    ''' Runs the action; the newest modal window open is handed to reply, after the timer's tick
    ''' (so a window that reply opens gets its own answer), and the titles seen are returned.
    ''' </summary>
    Friend Function Replying(action As Action, reply As Action(Of Form)) As List(Of String)
        ' A dialog failing at the program's start can leave a quit behind, which would end the
        ' first dialog at once.
        Application.DoEvents()
        Dim seen As New List(Of String)
        Ticking(150, Sub()
                        Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Modal)
                        If f Is Nothing Then Return
                        If Not seen.Contains(f.Text) Then seen.Add(f.Text)
                        f.BeginInvoke(Sub() reply(f))
                    End Sub, action)
        Return seen
    End Function

    ''' <summary>Replies to a window by typing text in its first text box and clicking OK.</summary>
    Friend Function Typing(text As String) As Action(Of Form)
        Return Sub(f)
                   Dim box = AllControls(f).OfType(Of TextBox)().FirstOrDefault()
                   Dim ok = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "OK")
                   If box Is Nothing OrElse ok Is Nothing Then f.Close() : Return
                   box.Text = text
                   ok.PerformClick()
               End Sub
    End Function

    Friend Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim until = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        End While
    End Sub

    ''' <summary>A folder of its own under the test run's temp folder.</summary>
    Friend Function NewFolder(name As String) As String
        Dim folder = Path.Combine(Path.GetTempPath(), name & "-" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    ''' <summary>
    ''' Starts the web-service stand-in (stubs/WebService) serving folder, on the address the
    ''' program was pointed at; disposing it stops it.
    ''' </summary>
    Friend Function StartService(folder As String) As IDisposable
        Dim url As New Uri(Environment.GetEnvironmentVariable("QUAVEVAN_SERVICE_URL"))
        Dim exe = Path.Combine(Path.GetDirectoryName(New Uri(GetType(LibraryTestSteps).Assembly.CodeBase).LocalPath), "WebService.exe")
        Dim p = Process.Start(New ProcessStartInfo("mono", $"""{exe}"" ""{folder}"" {url.Port}") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim line = p.StandardOutput.ReadLine()
        Assert.StartsWith("Listening", line)
        Return New Service(p)
    End Function

    Private Class Service
        Implements IDisposable
        Private ReadOnly _p As Process
        Public Sub New(p As Process)
            _p = p
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            If Not _p.HasExited Then _p.Kill()
            _p.WaitForExit(5000)
            _p.Dispose()
        End Sub
    End Class
End Module

' The library pane (insert, save, search/rename/delete/pin, corporate sync and vendor
' downloads); uploads to and updates from the web service.
Public Class LibraryAndServiceTests

    <Fact>
    Public Sub ClickingALibraryItemInsertsItsSlideWithoutTheLibraryTags()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover")
        Try
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            Dim pres = App.ActivePresentation
            SelectItem(pane, "Cover")
            pane.MenuPaste.PerformClick()
            Assert.Equal(2, pres.Slides.Count)
            Assert.Equal("Cover", pres.Slides(2).Shapes(1).Name)
            Assert.Equal("", pres.Slides(2).Tags("QUAVEVAN_GALLERY_TYPE") & pres.Slides(2).Tags("QUAVEVAN_GALLERY_NAME"))
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    <Fact>
    Public Sub SavingTheSelectedShapeAddsANamedItemToThePersonalLibrary()
        Dim a = App
        Delete(CommonBL.shapesGalleryPathPPTFile)
        Try
            Dim pane = PaneOnNewDeck()
            Dim logo = Box(App.ActivePresentation.Slides(1), 100, 100, 60, 40, "Logo")
            SelectShapes(logo)
            Replying(Sub() pane.BtnSaveShape.PerformClick(), Typing("Company logo"))
            Assert.Equal({"_closeup Company logo"}, LibraryItems(CommonBL.shapesGalleryPathPPTFile))
            Assert.Contains("Company logo", Listed(pane))
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    <Fact>
    Public Sub SearchingTheLibraryListsTheItemsHoldingEveryWord()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Red circle", "Blue square", "Red square")
        Try
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            Click("GalleryPaneSearch")
            Typed(pane.tbSearch, "red SQ")
            Assert.Equal({"Red square"}, Listed(pane))
            Typed(pane.tbSearch, "")
            Assert.Equal({"Red circle", "Blue square", "Red square"}, Listed(pane))
        Finally
            Typed(AddinCore.coreGalleryTools.GetActiveWindowTaskPaneControl().tbSearch, "")
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    <Fact>
    Public Sub RenamingALibraryItemRewritesItsNameTag()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover", "Agenda")
        Try
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            SelectItem(pane, "Cover")
            Replying(Sub() pane.MenuRename.PerformClick(), Typing("Zoë's 50% & <plan>"))
            Assert.Equal({"_whole Zoë's 50% & <plan>", "_whole Agenda"}, LibraryItems(CommonBL.shapesGalleryPathPPTFile))
            Assert.Equal({"Zoë's 50% & <plan>", "Agenda"}, Listed(pane))
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    <Fact>
    Public Sub DeletingALibraryItemRemovesItsSlide()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover", "Agenda")
        Try
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            SelectItem(pane, "Cover")
            Dim seen = Pressing("Yes", Sub() pane.MenuDelete.PerformClick())
            Assert.Contains("Delete 'Cover' from the Library?", String.Join(" ", seen))
            Assert.Equal({"_whole Agenda"}, LibraryItems(CommonBL.shapesGalleryPathPPTFile))
            Assert.Equal({"Agenda"}, Listed(pane))
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    <Fact>
    Public Sub PinningPutsAnItemFirstAndUnpinningTakesItAway()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover", "Agenda")
        Try
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            SelectItem(pane, "Agenda")
            pane.MenuPin.PerformClick()
            Assert.Equal({"Agenda", "Cover", "Agenda"}, Listed(pane))
            Assert.Equal(1, GalleryControl.PinCount)
            pane.ShapeGallery.SelectedIndices.Clear()
            pane.ShapeGallery.SelectedIndices.Add(0)
            pane.MenuPin.PerformClick()
            Assert.Equal({"Cover", "Agenda"}, Listed(pane))
            Assert.Equal(0, GalleryControl.PinCount)
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile, CommonBL.favoriteGalleryPathPPTFile)
        End Try
    End Sub

    ' A filter saved with the pinned library in it (as adding a library to the filter saves it) lists its other libraries too.
    <Fact>
    Public Sub AFilterHoldingThePinnedLibraryListsItsOtherLibraries()
        Dim a = App
        Dim maps = Path.Combine(CommonBL.CommonDataFolder, "Maps", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(CommonBL.favoriteGalleryPathPPTFile, "Pinned cover")
        MakeLibrary(maps, "World map")
        Dim selectAll = Settings.galleryFilterListSelectAll
        Try
            Dim pane = PaneOnNewDeck(maps)
            Settings.galleryFilterListSelectAll = False
            Settings.galleryFilterListJson = Newtonsoft.Json.JsonConvert.SerializeObject(New Dictionary(Of String, Object) From {{CommonBL.favoriteGalleryPathPPTFile, New Object()}, {maps, New Object()}})
            pane.Refresh()
            Assert.Equal({"Pinned cover", "World map"}, Listed(pane))
        Finally
            Settings.galleryFilterListSelectAll = selectAll
            Settings.galleryFilterListJson = ""
            Delete(CommonBL.favoriteGalleryPathPPTFile)
            Directory.Delete(Path.GetDirectoryName(maps), True)
        End Try
    End Sub

    ' A library file the list can't read (dated past 2038) leaves the libraries read before in Select libraries.
    <Fact>
    Public Sub ALibraryTheListCannotReadLeavesTheOthersInSelectLibraries()
        Dim a = App
        Dim maps = Path.Combine(CommonBL.CommonDataFolder, "Maps", CommonBL.corporateGalleryPPTFile)
        Dim late = Path.Combine(CommonBL.CommonDataFolder, "Late", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(maps, "World map")
        Dim layouts = Settings.LastGalleryList
        Try
            Dim pane = PaneOnNewDeck(maps)
            Settings.LastGalleryList = "null"
            Dim listed As New List(Of String)
            Dim selecting = Sub() Replying(Sub() pane.BtnSelectGallery.PerformClick(),
                                           Sub(f)
                                               Dim filter = TryCast(f, GalleryFilterSelector)
                                               If filter IsNot Nothing Then listed = filter.CheckedListBox.Items.Cast(Of String)().ToList()
                                               f.Close()
                                           End Sub)
            selecting()
            MakeLibrary(late, "Late map")
            File.SetLastWriteTimeUtc(late, New Date(2040, 1, 1))
            ' Past the half second the list of library files is kept.
            Threading.Thread.Sleep(600)
            listed.Clear()
            selecting()
            Assert.Contains("Maps", listed)
        Finally
            Settings.LastGalleryList = layouts
            Directory.Delete(Path.GetDirectoryName(maps), True)
            If Directory.Exists(Path.GetDirectoryName(late)) Then Directory.Delete(Path.GetDirectoryName(late), True)
        End Try
    End Sub

    <Fact>
    Public Sub CheckCorpGalleryCopiesTheCorporateLibraryIntoTheDataFolder()
        Dim a = App
        Dim server = NewFolder("corporate")
        Dim copy = Path.Combine(CommonBL.CommonDataFolder, "Org", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(Path.Combine(server, "Org", CommonBL.corporateGalleryPPTFile), "Org chart")
        Dim before = Settings.corpGalleryServerLocation
        Try
            Settings.corpGalleryServerLocation = server
            NewDeck()
            Licensed()
            Dim seen = Pressing("OK", Sub() Click("CheckCorpGallery"))
            Assert.Contains("1 Corporate Library file(s) updated.", String.Join(" ", seen))
            Assert.Equal({"_whole Org chart"}, LibraryItems(copy))
        Finally
            Settings.corpGalleryServerLocation = before
            If Directory.Exists(Path.GetDirectoryName(copy)) Then Directory.Delete(Path.GetDirectoryName(copy), True)
        End Try
    End Sub

    ' The library copied in joins the saved filter, which keeps the libraries already in it (the pinned one among them).
    <Fact>
    Public Sub CheckCorpGalleryKeepsTheLibrariesAlreadyInTheFilter()
        Dim a = App
        Dim server = NewFolder("corporate")
        Dim copy = Path.Combine(CommonBL.CommonDataFolder, "Org", CommonBL.corporateGalleryPPTFile)
        Dim maps = Path.Combine(CommonBL.CommonDataFolder, "Maps", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(Path.Combine(server, "Org", CommonBL.corporateGalleryPPTFile), "Org chart")
        MakeLibrary(CommonBL.favoriteGalleryPathPPTFile, "Pinned cover")
        MakeLibrary(maps, "World map")
        Dim before = Settings.corpGalleryServerLocation
        Dim selectAll = Settings.galleryFilterListSelectAll
        Try
            Settings.corpGalleryServerLocation = server
            Settings.galleryFilterListSelectAll = False
            Settings.galleryFilterListJson = Newtonsoft.Json.JsonConvert.SerializeObject(New Dictionary(Of String, Object) From {{CommonBL.favoriteGalleryPathPPTFile, New Object()}, {maps, New Object()}})
            NewDeck()
            Licensed()
            Pressing("OK", Sub() Click("CheckCorpGallery"))
            Assert.Equal({CommonBL.favoriteGalleryPathPPTFile, maps, copy}, Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(Settings.galleryFilterListJson).Keys)
        Finally
            Settings.corpGalleryServerLocation = before
            Settings.galleryFilterListSelectAll = selectAll
            Settings.galleryFilterListJson = ""
            Delete(CommonBL.favoriteGalleryPathPPTFile)
            Directory.Delete(Path.GetDirectoryName(maps), True)
            If Directory.Exists(Path.GetDirectoryName(copy)) Then Directory.Delete(Path.GetDirectoryName(copy), True)
        End Try
    End Sub

    ' An administrator copies a personal item into the corporate library chosen in the pane, and moves another;
    ' a Move whose copy fails keeps the item.
    <Fact>
    Public Sub CopyAndMoveToCorporatePutTheItemIntoTheChosenCorporateLibrary()
        Dim a = App
        Dim server = NewFolder("corporate")
        Dim corporate = Path.Combine(server, "Org", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(corporate, "Org chart")
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover", "Agenda")
        Dim before = Settings.corpGalleryServerLocation
        Try
            Settings.corpGalleryServerLocation = server
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            pane.ddCorpShapes.Text = "Org"
            SelectItem(pane, "Cover")
            pane.copyToCorporate.PerformClick()
            SelectItem(pane, "Agenda")
            pane.moveToCorporate.PerformClick()
            Assert.Equal({"_whole Org chart", "_whole Cover", "_whole Agenda"}, LibraryItems(corporate))
            Assert.Equal({"_whole Cover"}, LibraryItems(CommonBL.shapesGalleryPathPPTFile))
            ' A Move whose copy fails (the chosen corporate library's folder is gone) leaves the item in its library.
            pane.ddCorpShapes.Text = "Gone"
            SelectItem(pane, "Cover")
            pane.moveToCorporate.PerformClick()
            Assert.Equal({"_whole Cover"}, LibraryItems(CommonBL.shapesGalleryPathPPTFile))
        Finally
            Settings.corpGalleryServerLocation = before
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    ' With automatic download on, opening the pane copies a changed corporate library once the period has
    ' passed (not before), lists it and tells of it.
    <Fact>
    Public Sub OpeningThePaneCopiesTheCorporateLibraryOnceTheCheckPeriodHasPassed()
        Dim a = App
        Dim server = NewFolder("corporate")
        Dim copy = Path.Combine(CommonBL.CommonDataFolder, "Brand", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(Path.Combine(server, "Brand", CommonBL.corporateGalleryPPTFile), "Brand cover")
        Dim before = Settings.corpGalleryServerLocation
        Try
            Settings.corpGalleryServerLocation = server
            Settings.checkCorpGalleryServer = True
            Settings.showCorpGalleryMsg = True
            ' The pane of a new session: the host's one window keeps its pane, so that pane goes first.
            Dim opening = Function()
                              For Each p In AddinCore.coreGalleryTools._customTaskPanes.Values
                                  p.Delete()
                              Next
                              AddinCore.coreGalleryTools._customTaskPanes.Clear()
                              Return Pressing("OK", Sub() PaneOnNewDeck())
                          End Function
            Settings.lastCorpGalleryServerCheck = Date.Now.AddHours(1 - Settings.checkCorpGalleryServerHours)
            Assert.Empty(opening())
            Assert.False(File.Exists(copy))
            Settings.lastCorpGalleryServerCheck = Date.Now.AddHours(-1 - Settings.checkCorpGalleryServerHours)
            Assert.Contains("1 Corporate Library file(s) updated.", String.Join(" ", opening()))
            Assert.Contains("Brand cover", Listed(EnabledPane()))
        Finally
            Settings.corpGalleryServerLocation = before
            Settings.checkCorpGalleryServer = False
            If Directory.Exists(Path.GetDirectoryName(copy)) Then Directory.Delete(Path.GetDirectoryName(copy), True)
        End Try
    End Sub

    <Fact>
    Public Sub DownloadingAVendorLibraryPutsItInTheDataFolderAndThePane()
        Dim a = App
        Dim root = NewFolder("service")
        Dim folder = Path.Combine(CommonBL.CommonDataFolder, "Maps")
        Dim built = NewFolder("maps")
        MakeLibrary(Path.Combine(built, CommonBL.corporateGalleryPPTFile), "World map")
        Directory.CreateDirectory(Path.Combine(root, "libraries", "Maps"))
        ZipFile.CreateFromDirectory(built, Path.Combine(root, "libraries", "Maps", "Maps.zip"))
        Try
            Using StartService(root)
                Dim pane = PaneOnNewDeck()
                Dim clicked As Boolean
                Dim giveUp = Now.AddSeconds(60)
                ' Select libraries ... > Download new libraries ... > tick Maps > OK; then leave the filter as it was.
                Dim seen = Replying(Sub() pane.BtnSelectGallery.PerformClick(),
                                    Sub(f)
                                        Dim chooser = TryCast(f, GalleryDownloadSelector)
                                        Dim filter = TryCast(f, GalleryFilterSelector)
                                        If chooser IsNot Nothing Then
                                            chooser.DownloadCheckedListBox.SetItemChecked(0, True)
                                            chooser.DownloadCheckedListBox.SelectedIndex = 0
                                            chooser.BtnOK.PerformClick()
                                        ElseIf filter IsNot Nothing AndAlso Not clicked Then
                                            clicked = True
                                            filter.btnDownloadGalleries.PerformClick()
                                        ElseIf filter IsNot Nothing AndAlso (filter.SyncComplete OrElse Now > giveUp) Then
                                            filter.BtnCancel.PerformClick()
                                        ElseIf filter Is Nothing Then
                                            f.Close()
                                        End If
                                    End Sub)
                Assert.Contains("Select Slide Libraries to Download", seen)
                Assert.True(File.Exists(Path.Combine(folder, CommonBL.corporateGalleryPPTFile)))
                Assert.Contains("World map", Listed(PaneOnNewDeck(Path.Combine(folder, CommonBL.corporateGalleryPPTFile))))
            End Using
        Finally
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub CheckVersionFetchesTheNewerVersionAndShowsTheReleaseWindow()
        Dim a = App
        Dim root = NewFolder("service")
        Directory.CreateDirectory(Path.Combine(root, "upgrade", "99.1.0.0"))
        File.WriteAllText(Path.Combine(root, "upgrade", "99.1.0.0", "QuaveVan.Release.txt"), "release 99.1")
        Dim fetched = Path.Combine(CommonBL.MasterDLLFolder, "QuaveVan.Release.txt")
        Try
            Using StartService(root)
                NewDeck()
                Licensed()
                Dim seen = Pressing("OK", Sub() Click("CheckVersion"))
                Assert.Contains("A new version of QuaveVan is available!", String.Join(" ", seen))
                Assert.Equal("release 99.1", File.ReadAllText(fetched))
                Assert.True(Settings.upgradePending)
            End Using
        Finally
            Settings.upgradePending = False
            Delete(fetched)
        End Try
    End Sub

    ' Each URL downloaded in parallel comes back as the file it was saved to.
    <Fact>
    Public Sub DownloadingUrlsInParallelGivesTheFileOfEachUrl()
        Dim a = App
        Dim root = NewFolder("service")
        Directory.CreateDirectory(Path.Combine(root, "upgrade", "1"))
        File.WriteAllText(Path.Combine(root, "upgrade", "1", "a.txt"), "first")
        File.WriteAllText(Path.Combine(root, "upgrade", "1", "b.txt"), "second")
        Dim url = Environment.GetEnvironmentVariable("QUAVEVAN_SERVICE_URL") & "/v3/upgrade/1/"
        Using StartService(root)
            Dim files = CommonBL.DownloadUrlsInParallel(New List(Of String) From {url & "a.txt", url & "b.txt"})
            Assert.Equal({"first", "second"}, files.Select(Function(f) File.ReadAllText(f)))
        End Using
    End Sub

    <Fact>
    Public Sub SwitchingToTheBetaUploadsTheChoiceToTheService()
        Dim a = App
        Dim root = NewFolder("service")
        Dim uploads = Path.Combine(root, "uploads")
        Dim before = Settings.BetaProgram
        Try
            Using StartService(root)
                NewDeck()
                Licensed()
                ' Switch? OK; then the check for the newest version of the other release: up to date, OK.
                Dim seen = Pressing("OK", Sub() Click("SwitchAddinVersion"))
                Assert.Contains("Your software is up to date", String.Join(" ", seen))
                WaitFor(Function() Directory.Exists(uploads) AndAlso Directory.GetFiles(uploads, "*beta.txt").Any())
                Dim sent = File.ReadAllText(Directory.GetFiles(uploads, "*beta.txt").Single())
                Assert.Contains($"""Settings.BetaProgram"": {(Not before).ToString().ToLower()}", sent)
            End Using
        Finally
            Settings.BetaProgram = before
        End Try
    End Sub

    ' "Use Source Formatting" pastes through PowerPoint's PasteSourceFormatting: the slide lands after
    ' the current one, untagged, in the library's colours (its accent 1 here is green, the deck's blue).
    <Fact>
    Public Sub InsertingALibrarySlideWithSourceFormattingKeepsTheLibrarysColours()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover")
        Dim library = App.Presentations.Open(CommonBL.shapesGalleryPathPPTFile, MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoFalse)
        library.SlideMaster.Theme.ThemeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent1).RGB = RGB(0, 128, 0)
        library.Save()
        library.Close()
        Try
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            Dim pres = App.ActivePresentation
            pres.Slides.Add(2, NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutBlank)
            SelectItem(pane, "Cover")
            pane.MenuPasteSourceFormat.PerformClick()
            Assert.Equal(3, pres.Slides.Count)
            Dim cover = pres.Slides(2).Shapes("Cover")
            Assert.Equal(RGB(0, 128, 0), cover.Fill.ForeColor.RGB)
            Assert.Equal("", pres.Slides(2).Tags("QUAVEVAN_GALLERY_TYPE"))
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    ' The ribbon's gallery inserts a pinned item with source formatting in its own library's colours, whichever
    ' library was pinned first (a vendor library's accent 1 is purple here, the personal library's blue).
    <Fact>
    Public Sub APinnedItemInsertedFromTheRibbonKeepsItsOwnLibrarysColours()
        Dim a = App
        Dim vendor = Path.Combine(CommonBL.CommonDataFolder, "Vendor", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(vendor, "Purple cover")
        Dim library = App.Presentations.Open(vendor, MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoFalse)
        library.SlideMaster.Theme.ThemeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent1).RGB = RGB(112, 48, 160)
        library.Save()
        library.Close()
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Blue cover")
        Try
            Dim pane = PaneOnNewDeck(vendor, CommonBL.shapesGalleryPathPPTFile)
            SelectItem(pane, "Purple cover")
            pane.MenuPin.PerformClick()
            SelectItem(pane, "Blue cover")
            pane.MenuPin.PerformClick()
            Click("Gallery", 1)
            Assert.Equal(RGB(68, 114, 196), App.ActivePresentation.Slides(2).Shapes("Blue cover").Fill.ForeColor.RGB)
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile, CommonBL.favoriteGalleryPathPPTFile)
            Directory.Delete(Path.GetDirectoryName(vendor), True)
        End Try
    End Sub

    ' A shape saved from a deck with a green theme keeps it in the (blue) library: inserted with source
    ' formatting into another deck, it is green.
    <Fact>
    Public Sub AShapeSavedToTheLibraryKeepsTheThemeOfItsDeck()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover")
        Try
            Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            App.ActivePresentation.SlideMaster.Theme.ThemeColorScheme.Colors(MsoThemeColorSchemeIndex.msoThemeAccent1).RGB = RGB(112, 173, 71)
            SelectShapes(Box(App.ActivePresentation.Slides(1), 100, 100, 60, 40, "Logo"))
            Replying(Sub() pane.BtnSaveShape.PerformClick(), Typing("Green logo"))
            pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
            SelectItem(pane, "Green logo")
            pane.MenuPasteSourceFormat.PerformClick()
            Assert.Equal(RGB(112, 173, 71), App.ActivePresentation.Slides(1).Shapes("Logo").Fill.ForeColor.RGB)
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    ' A shape pasted with source formatting onto several slides asks first; No leaves the slides as they were.
    <Fact>
    Public Sub ANoToASourceFormatPasteOntoSeveralSlidesLeavesThemAsTheyWere()
        Dim a = App
        Delete(CommonBL.shapesGalleryPathPPTFile)
        Try
            Dim pane = PaneOnNewDeck()
            Dim pres = App.ActivePresentation
            SelectShapes(Box(pres.Slides(1), 100, 100, 60, 40, "Logo"))
            Replying(Sub() pane.BtnSaveShape.PerformClick(), Typing("Company logo"))
            pres.Slides.Add(2, NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutBlank)
            pres.Slides.Range({1, 2}).Select()
            SelectItem(pane, "Company logo")
            Assert.Contains("Do you wish to continue", String.Join(" ", Pressing("No", Sub() pane.MenuPasteSourceFormat.PerformClick())))
            Assert.Equal({"Logo"}, pres.Slides(1).Shapes.Cast(Of Shape)().Select(Function(s) s.Name))
            Assert.Equal(0, pres.Slides(2).Shapes.Count)
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    ' A numbered slide is saved to the library without its number box.
    <Fact>
    Public Sub ANumberedSlideSavedToTheLibraryLeavesItsNumberBehind()
        Dim a = App
        Delete(CommonBL.shapesGalleryPathPPTFile)
        Try
            Dim pane = PaneOnNewDeck()
            SlideAndDeckTests.NumberActiveDeck("#")
            Replying(Sub() pane.BtnSaveShape.PerformClick(), Typing("Numbered"))
            Dim library = App.Presentations.Open(CommonBL.shapesGalleryPathPPTFile, MsoTriState.msoTrue, MsoTriState.msoFalse, MsoTriState.msoFalse)
            Assert.Equal(0, library.Slides(1).Shapes.Count)
            library.Close()
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    ' The saved item's picture is PowerPoint's export of the shape with a margin of 5 points around it.
    <Fact>
    Public Sub SavingTheSelectedShapeStoresItsPictureWithTheItem()
        Dim a = App
        Delete(CommonBL.shapesGalleryPathPPTFile)
        Try
            Dim pane = PaneOnNewDeck()
            SelectShapes(Box(App.ActivePresentation.Slides(1), 100, 100, 60, 45, "Logo"))
            SlideAndDeckTests.Drain()
            Replying(Sub() pane.BtnSaveShape.PerformClick(), Typing("Company logo"))
            Dim library = App.Presentations.Open(CommonBL.shapesGalleryPathPPTFile, MsoTriState.msoTrue, MsoTriState.msoFalse, MsoTriState.msoFalse)
            Dim image = Convert.FromBase64String(library.Slides(1).Tags("QUAVEVAN_GALLERY_IMAGE"))
            library.Close()
            Using picture = Drawing.Image.FromStream(New MemoryStream(image))
                Assert.Equal({93, 73}, {picture.Width, picture.Height})
            End Using
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub

    <Fact>
    Public Sub TheRibbonGalleryListsThePinnedItemsWhileThePaneIsClosed()
        Dim a = App
        MakeLibrary(CommonBL.favoriteGalleryPathPPTFile, "Pinned cover")
        Try
            NewDeck()
            Licensed()
            If AddinCore.coreGalleryTools.PaneVisible = MsoTriState.msoTrue Then Click("GalleryPaneToggle")
            AddinCore.coreGalleryTools.ClearGalleryCache()
            ' What PowerPoint asks before it shows the gallery's items.
            Dim gallery As New PowerPointHost.HostRibbonControl(<gallery id="Gallery" tag="048NYYYYN000999"/>)
            Assert.Equal(1, CType(PowerPointHost.Program.Addin, Addin).GetItemCount(gallery))
            Assert.Equal("Pinned cover", CommonBL.taskShapes(0).DescriptionPlain)
            Assert.Equal(MsoTriState.msoFalse, AddinCore.coreGalleryTools.PaneVisible)
        Finally
            Delete(CommonBL.favoriteGalleryPathPPTFile)
        End Try
    End Sub

    <Fact>
    Public Sub SearchOpensTheClosedPaneWithTheCursorInItsSearchBox()
        Dim a = App
        NewDeck()
        Licensed()
        ' The user closes the pane.
        If AddinCore.coreGalleryTools.PaneVisible <> MsoTriState.msoTrue Then Click("GalleryPaneToggle")
        Click("GalleryPaneToggle")
        Dim pane = EnabledPane()
        Click("GalleryPaneSearch")
        Assert.Equal(MsoTriState.msoTrue, AddinCore.coreGalleryTools.PaneVisible)
        Assert.Same(pane.tbSearch, pane.ActiveControl)
    End Sub

    <Fact>
    Public Sub ThePanesDownloadButtonOffersTheVendorLibraries()
        Dim a = App
        Dim root = NewFolder("service")
        Directory.CreateDirectory(Path.Combine(root, "libraries", "Maps"))
        ZipFile.CreateFromDirectory(NewFolder("maps"), Path.Combine(root, "libraries", "Maps", "Maps.zip"))
        Using StartService(root)
            Dim pane = PaneOnNewDeck()
            Dim seen = Replying(Sub() pane.BtnDownloadValviLorGalleries.PerformClick(), Sub(f) f.Close())
            Assert.Equal({"Select Slide Libraries to Download"}, seen)
        End Using
    End Sub

    <Fact>
    Public Sub ManageOpensThePersonalLibraryForEditing()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover")
        Try
            NewDeck()
            Licensed()
            Dim seen = Pressing("OK", Sub() Click("galManage"))
            Assert.Contains("The Shape Library source file has been opened", String.Join(" ", seen))
            Assert.Equal(CommonBL.shapesGalleryPathPPTFile, App.ActivePresentation.FullName)
            Assert.Equal(MsoTriState.msoFalse, App.ActivePresentation.ReadOnly)
            App.ActivePresentation.Close()
        Finally
            Delete(CommonBL.shapesGalleryPathPPTFile)
        End Try
    End Sub
End Class

' The rules under the library jobs: a cancelled save, a library file gone from under the pane, a
' corporate library already up to date.
Public Class LibraryRuleTests

    <Fact>
    Public Sub CancellingTheSaveDialogAddsNothing()
        Dim a = App
        Delete(CommonBL.shapesGalleryPathPPTFile)
        Dim pane = PaneOnNewDeck()
        Dim logo = Box(App.ActivePresentation.Slides(1), 100, 100, 60, 40, "Logo")
        SelectShapes(logo)
        Dim seen = Pressing("Cancel", Sub() pane.BtnSaveShape.PerformClick())
        Assert.Contains("Enter Shape or Slide details for the Library", String.Join(" ", seen))
        Assert.False(File.Exists(CommonBL.shapesGalleryPathPPTFile))
        Assert.Equal(1, App.ActivePresentation.Slides(1).Shapes.Count)
    End Sub

    <Fact>
    Public Sub InsertingFromALibraryFileThatIsGoneSaysSoAndLeavesTheDeckAlone()
        Dim a = App
        MakeLibrary(CommonBL.shapesGalleryPathPPTFile, "Cover")
        Dim pane = PaneOnNewDeck(CommonBL.shapesGalleryPathPPTFile)
        Dim pres = App.ActivePresentation
        Delete(CommonBL.shapesGalleryPathPPTFile)
        SelectItem(pane, "Cover")
        Dim seen = Pressing("OK", Sub() pane.MenuPaste.PerformClick())
        Assert.Contains("Library file is no longer available", String.Join(" ", seen))
        Assert.Equal(1, pres.Slides.Count)
        Assert.Equal(0, pres.Slides(1).Shapes.Count)
    End Sub

    <Fact>
    Public Sub ASecondCorporateCheckFindsTheLibraryUpToDate()
        Dim a = App
        Dim server = NewFolder("corporate")
        Dim copy = Path.Combine(CommonBL.CommonDataFolder, "Org", CommonBL.corporateGalleryPPTFile)
        MakeLibrary(Path.Combine(server, "Org", CommonBL.corporateGalleryPPTFile), "Org chart")
        Dim before = Settings.corpGalleryServerLocation
        Try
            Settings.corpGalleryServerLocation = server
            NewDeck()
            Licensed()
            Pressing("OK", Sub() Click("CheckCorpGallery"))
            Dim copied = File.GetLastWriteTimeUtc(copy)
            Dim seen = Pressing("OK", Sub() Click("CheckCorpGallery"))
            Assert.Contains("The Corporate Library is up to date.", String.Join(" ", seen))
            Assert.Equal(copied, File.GetLastWriteTimeUtc(copy))
        Finally
            Settings.corpGalleryServerLocation = before
            If Directory.Exists(Path.GetDirectoryName(copy)) Then Directory.Delete(Path.GetDirectoryName(copy), True)
        End Try
    End Sub
End Class
