Imports System.IO
Imports System.Windows.Forms
Imports PowerPointHost

' The ribbon XML and its callbacks, built-in commands, the licence gate and the help links.
Public Class LicenceAndRibbonTests

    ' The licence tiers (LicenceMgt.LicenceMode) and a business licence with the tool bits it bought.
    Private Const Personal = 1, Basic = 10, BaseLevel = 26, Power = 58, Plus = 250, FreePro = 62, FullTrial = 766, Business = 762
    ' The licence digits that start the ribbon tags, by kind of command.
    Private Const Activation = "000", SettingsAndHelp = "061", TextTools = "045", StandardTools = "044", Library = "048", PowerTools = "032"

    <Fact>
    Public Sub TheRibbonXmlKeepsTheSetupGroupOnlyBelowThePowerTiers()
        Unlicensed()
        Dim xml = Ribbon()
        Assert.NotNull(Find(xml, "registerGroup"))
        Assert.Null(Find(xml, "QuaveVanContextMenus"))
        Assert.Contains(xml.Descendants().Where(Function(e) e.Name.LocalName = "command"),
                        Function(e) e.@idMso = "RedoOrRepeat" AndAlso e.@onAction = "captureShortcutAssignment_button")
        Licensed(Basic)
        Assert.NotNull(Find(Ribbon(), "registerGroup"))
        Licensed(Power)
        Assert.Null(Find(Ribbon(), "registerGroup"))
        Assert.NotNull(Find(Ribbon(), "ObjectsAlignLeft"))
        Licensed(Business)
        Assert.Null(Find(Ribbon(), "registerGroup"))
    End Sub

    <Fact>
    Public Sub TheRibbonAsksTheAddinForLabelsTipsPressedAndEnabledStates()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        Licensed()
        Assert.Equal(FunctionNames.Controls("ObjectsAlignLeft").Labelname, TheAddin.GetRibbonLabel(Ctl("ObjectsAlignLeft")))
        Assert.Equal("v" & CommonBL.ProductVersion, TheAddin.GetRibbonLabel(Ctl("helpGroup")))
        Assert.StartsWith("Vertically align text To Top", TheAddin.GetSupertip(Ctl("TextAlignTop")))
        Assert.NotEqual(TheAddin.GetButtonPressed(Ctl("AlignOptionSlideEdge")), TheAddin.GetButtonPressed(Ctl("AlignOptionSlideNoFlyZone")))
        Dim contextSensitive = Settings.contextSensitiveButtonEnabled
        Try
            ' Off: every button is enabled whatever is selected.
            Settings.contextSensitiveButtonEnabled = False
            pres.Slides(1).Select()
            Assert.True(TheAddin.GetEnabled(Ctl("ObjectsAlignLeftOfFirstSelected")))
            ' On: the tag's selection flags (slides "N", shapes "Y") and shape counts (2 to 999) decide.
            Settings.contextSensitiveButtonEnabled = True
            Assert.False(TheAddin.GetEnabled(Ctl("ObjectsAlignLeftOfFirstSelected")))
            SelectShapes(r1)
            Assert.False(TheAddin.GetEnabled(Ctl("ObjectsAlignLeftOfFirstSelected")))
            Assert.True(TheAddin.GetEnabled(Ctl("ObjectsAlignLeft")))
            SelectShapes(r1, r2)
            Assert.True(TheAddin.GetEnabled(Ctl("ObjectsAlignLeftOfFirstSelected")))
        Finally
            Settings.contextSensitiveButtonEnabled = contextSensitive
        End Try
    End Sub

    <Fact>
    Public Sub ACommandTheAddinDoesNotHandleRunsTheBuiltInOne()
        Dim pres = NewDeck()
        SelectShapes(Box(pres.Slides(1), 10, 10, 50, 40))
        Licensed()
        Dim ran = App.CommandBars.ExecutedMso.Count
        Click("PicturesCompress")
        Assert.Equal({"PicturesCompress"}, App.CommandBars.ExecutedMso.Skip(ran))
        ' A repurposed built-in the add-in does not take over goes on to PowerPoint.
        Click("RedoOrRepeat")
        Assert.Equal({"PicturesCompress", "RedoOrRepeat"}, App.CommandBars.ExecutedMso.Skip(ran))
    End Sub

    <Fact>
    Public Sub RepeatRunsTheLastAddinCommandAgain()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        SelectShapes(r1, r2)
        Licensed()
        Click("ObjectsAlignLeft")
        Assert.Equal(10.0F, r2.Left)
        r2.Left = 100
        Assert.True(Hotkeys.KeyPressed(Keys.F4, False, False, False))
        Assert.Equal(10.0F, r2.Left)
    End Sub

    <Fact>
    Public Sub EachLicensedTierReachesItsCommandsAndTheActivationOnesOnlyWhileUnlicensed()
        Dim controls = Ribbon().Descendants().Where(Function(e) e.@tag IsNot Nothing).Select(Function(e) New HostRibbonControl(e)).ToList()
        Dim reached = Function(features As Integer, prefix As String)
                          Licensed(features)
                          Return controls.Where(Function(c) c.Tag.StartsWith(prefix)).All(AddressOf Allowed)
                      End Function
        ' Settings, help and licence commands for every tier; text tools from Personal up; standard tools from
        ' Basic up; the library from Base Level up; the power tools from Power up (and in the trials).
        For Each tier In {Personal, Basic, BaseLevel, Power, Plus, FreePro, FullTrial, Business}
            Assert.True(reached(tier, SettingsAndHelp), "settings and help for " & tier)
            Assert.True(reached(tier, TextTools), "text tools for " & tier)
        Next
        For Each tier In {Basic, BaseLevel, Power, Plus, FreePro, FullTrial, Business}
            Assert.True(reached(tier, StandardTools), "standard tools for " & tier)
        Next
        Assert.False(reached(Personal, StandardTools))
        Assert.True(reached(BaseLevel, Library))
        Assert.False(reached(Basic, Library))
        Assert.False(reached(BaseLevel, PowerTools))
        For Each tier In {Power, Plus, FreePro, FullTrial, Business}
            Assert.True(reached(tier, PowerTools), "power tools for " & tier)
        Next
        ' The activation commands: only while unlicensed; everything else is refused then.
        Assert.False(reached(Basic, Activation))
        Unlicensed()
        Assert.True(controls.Where(Function(c) c.Tag.StartsWith(Activation)).All(AddressOf Allowed))
        Assert.False(controls.Where(Function(c) Not c.Tag.StartsWith(Activation)).Any(AddressOf Allowed))
    End Sub

    <Fact>
    Public Sub ClearLicenseLeavesTheAddinUnlicensed()
        Dim pres = NewDeck()
        Licensed()
        Settings.Licencekey = "stored key"
        Click("ClearLicense")
        Assert.Equal(0, LicenceMgt.licenceType)
        Assert.Equal(0, LicenceMgt.licenceFeatures)
        Assert.Equal("", Settings.Licencekey)
        Assert.True(Allowed(Ctl("ActivateProduct")))
    End Sub

    ' A second start on the settings folder reads the defaults of settings never changed
    ' (the start's own steps and the Settings dialog read them), and Forget Me clears the licence.
    <Fact>
    Public Sub ASecondStartReadsTheUnchangedDefaultsAndForgetMeClearsTheLicence()
        NewDeck()
        Licensed()
        CommonBL.SaveMySettings(True)
        Settings.Reload()
        Assert.Equal("Agenda", Settings.AgendaTitle)
        Assert.Equal("# of ##", Settings.slideNumberFormatDefault)
        Assert.Equal("False", Settings.ShapeFormatUpgradePopupNeedsToDisplay)
        Assert.NotEmpty(Answering("OK", Sub() Click("ShowConfigForm")))
        Settings.Username = "someone@company.example"
        Assert.Contains(Answering("OK", Sub() Click("ForgetMe")), Function(s) s.Contains("Remove current user details?"))
        Assert.Equal(0, LicenceMgt.licenceType)
        Assert.Equal("", Settings.Username)
    End Sub

    <Fact>
    Public Sub EachHelpLinkOpensItsPage()
        NewDeck()
        Licensed()
        Dim pages As New Dictionary(Of String, String) From {
            {"ReleaseNotes", CommonBL.websitehttpsURL & "help/release-notes?" & CommonBL.remoteUTM & "help"},
            {"OpenOverview", CommonBL.overviewHelpURL}, {"GetHelp", CommonBL.fullHelpURL},
            {"GetStarted", CommonBL.GettingStartedURL}, {"OpenDemo", CommonBL.demoURL},
            {"ReferFriend", CommonBL.ReferFriendURL}, {"WatchDemo", CommonBL.TrainingPageURL},
            {"SendFeedback", CommonBL.feedbackURL}, {"OpenAbout", CommonBL.websitehttpsURL & CommonBL.pptHelpListUTM}}
        For Each page In pages
            Assert.Contains(",Open link," & page.Value, Logged(Sub() Click(page.Key)))
        Next
    End Sub

    <Fact>
    Public Sub AnUnlicensedClickOffersTheUpgradeAndDoesNothing()
        Dim pres = NewDeck()
        Dim r1 = Box(pres.Slides(1), 10, 10, 50, 40)
        Dim r2 = Box(pres.Slides(1), 100, 100, 30, 60)
        SelectShapes(r1, r2)
        Unlicensed()
        Dim seen = Answering("No", Sub() Click("ObjectsAlignLeft"))
        Assert.Contains(seen, Function(s) s.Contains("This feature is not available in your Free License"))
        Assert.Equal(100.0F, r2.Left)
        ' Yes opens the upgrade page.
        Dim logged = Me.Logged(Sub() Answering("Yes", Sub() Click("ObjectsAlignLeft")))
        Assert.Contains(",Open link," & CommonBL.upgradeCMURL.Split("?"c)(0) & "?utm_source=help&utm_medium=app&utm_campaign=unauthorized", logged)
        Assert.Equal(100.0F, r2.Left)
    End Sub

    <Fact>
    Public Sub ActivationByKeyEndsUnlicensedWhenTheLicenceServiceCannotBeReached()
        NewDeck()
        Unlicensed()
        Dim logged = Me.Logged(Sub() Dialogs(Sub(f)
                                                 Dim info = TryCast(f, LicenceInfo)
                                                 If info Is Nothing Then Return
                                                 ' A whole activation code with the licence agreed starts the activation.
                                                 info.strLicenceKey.Text = "ABCDE-FGHIJ-KLMNO-PQRST-UVWXY-Z"
                                                 info.cbEULA.Checked = True
                                                 info.btnCancel.PerformClick()
                                             End Sub, Sub() Click("ActivateProduct")))
        Assert.Contains("LicenceMgt.GetLicenceValidityss", logged)
        Assert.Contains(",Activate License,", logged)
        Assert.Equal(0, LicenceMgt.licenceType)
        Assert.Equal(0, LicenceMgt.licenceFeatures)
    End Sub

    <Fact>
    Public Sub ActivationByEmailEndsUnlicensedWithTheValidationError()
        NewDeck()
        Unlicensed()
        Dim user = Settings.Username
        Dim seen As List(Of String)
        Try
            seen = Dialogs(Sub(f)
                               Dim check = TryCast(f, CheckEmail)
                               If check IsNot Nothing Then
                                   check.tbEmail.Text = "someone@company.example"
                                   check.cbEULA.Checked = True
                                   check.btnActivate.PerformClick()
                                   check.btnCancel.PerformClick()
                               Else
                                   f.Close()
                               End If
                           End Sub, Sub() Click("ActivateByUsername"))
            ' The e-mail is kept for the next try.
            Assert.Equal("someone@company.example", Settings.Username)
        Finally
            Settings.Username = user
        End Try
        Assert.Contains(seen, Function(s) s.Contains("Error with online validation of License information."))
        Assert.Equal(0, LicenceMgt.licenceType)
    End Sub

    <Fact>
    Public Sub TheFreeTrialAsksForTheEmailAndAValidationThatFailsEndsTheLicence()
        NewDeck()
        Unlicensed()
        Dim seen = Answering("Cancel", Sub() Click("StartFreeTrial"))
        Assert.Contains(seen, Function(s) s.Contains("Enter your email address"))
        Assert.Equal(0, LicenceMgt.licenceType)
        ' A licensed user's own check with the licence service, when it cannot be reached.
        Licensed()
        seen = Answering("OK", Sub() Click("CheckLicense"))
        Assert.Contains(seen, Function(s) s.Contains("Error with online validation of License information."))
        Assert.Equal(0, LicenceMgt.licenceType)
    End Sub

    ' ---- helpers ----

    ''' <summary>
    ''' Runs the action; each modal window it opens is handed once to answer (which fills it in and clicks
    ''' its buttons), and the texts of those windows are returned.
    ''' </summary>
    Private Shared Function Dialogs(answer As Action(Of Form), action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim handled As New HashSet(Of Form)
        Ticking(200, Sub()
                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso handled.Add(x)).ToList()
                            seen.Add(f.Text & ": " & String.Join(" ", AllTexts(f)))
                            f.BeginInvoke(Sub() answer(f))
                        Next
                    End Sub, action)
        Return seen
    End Function

    Private ReadOnly Property TheAddin As QuaveVan.Addin
        Get
            Dim a = App
            Return CType(Program.Addin, QuaveVan.Addin)
        End Get
    End Property

    Private Shared ReadOnly Property Settings As QuaveVan.My.MySettings
        Get
            Return QuaveVan.My.MySettingsProperty.Settings
        End Get
    End Property

    ''' <summary>The ribbon XML as PowerPoint asks for it now (it depends on the licence tier).</summary>
    Private Function Ribbon() As XDocument
        Return XDocument.Parse(TheAddin.GetCustomUI("Microsoft.PowerPoint.Presentation"))
    End Function

    Private Shared Function Find(xml As XDocument, id As String) As XElement
        Return xml.Descendants().FirstOrDefault(Function(e) e.@id = id)
    End Function

    ''' <summary>The control PowerPoint hands to the callbacks: its id and tag from the ribbon XML.</summary>
    Private Function Ctl(id As String) As HostRibbonControl
        Return New HostRibbonControl(Find(Ribbon(), id))
    End Function

    ''' <summary>The licence check of a click (Addin.ButtonActions): Nothing lets the command run too.</summary>
    Private Shared Function Allowed(c As HostRibbonControl) As Boolean
        Return Not (QuaveVan.Addin.CheckCoreAuthorised(c) = False).GetValueOrDefault()
    End Function

    ''' <summary>What the add-in wrote to its log while the action ran.</summary>
    Private Function Logged(action As Action) As String
        Dim log = CommonBL.LogFileFullPath
        Dim before = If(File.Exists(log), New FileInfo(log).Length, 0)
        action()
        Using s As New FileStream(log, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            s.Position = before
            Return New StreamReader(s).ReadToEnd()
        End Using
    End Function

    <Fact>
    Public Sub ALicenceCheckTheServiceRefusesShowsTheServicesMessage()
        NewDeck()
        Licensed()
        Using StartService(NewFolder("licence"))
            Dim seen = Answering("OK", Sub() Click("CheckLicense"))
            Assert.Contains(seen, Function(s) s.Contains("The licence service refused the request (validate)."))
        End Using
        Assert.Equal(0, LicenceMgt.licenceType)
    End Sub

    ' A new user's registration, once the licence service accepts it, activates the add-in by the e-mail
    ' address. This test's own service accepts the registration and refuses the activation.
    <Fact>
    Public Sub AnAcceptedRegistrationActivatesByTheEmailAddress()
        NewDeck()
        Unlicensed()
        Dim user = Settings.Username
        Dim asked As New List(Of String)
        Dim service As New Net.HttpListener
        service.Prefixes.Add(Environment.GetEnvironmentVariable("QUAVEVAN_SERVICE_URL") & "/")
        service.Start()
        ' The registration and the activation, answered on a thread of their own.
        Dim serving = Threading.Tasks.Task.Run(Sub()
                                                   For Each answer In {"registered", "refused"}
                                                       Dim ctx = service.GetContext()
                                                       asked.Add(ctx.Request.Url.AbsolutePath & "?" & New StreamReader(ctx.Request.InputStream).ReadToEnd())
                                                       Dim reply = Text.Encoding.UTF8.GetBytes("{""status"":""" & answer & """}")
                                                       ctx.Response.OutputStream.Write(reply, 0, reply.Length)
                                                       ctx.Response.Close()
                                                   Next
                                               End Sub)
        Try
            Using reg As New Register With {.EmailAddress = "new.user@company.example"}
                reg.tbFirst.Text = "Ann"
                reg.tbLast.Text = "Lee"
                reg.Show()
                Answering("OK", Sub() reg.btnRegister.PerformClick())
            End Using
        Finally
            serving.Wait(5000)
            service.Close()
            Settings.Username = user
        End Try
        Assert.Contains(asked, Function(a) a.StartsWith("/v3/activate?key=&email=new.user%40company.example"))
        Assert.Equal(0, LicenceMgt.licenceType)
    End Sub

    ' The Clipboard and Selection Pane toggles read whether PowerPoint shows the pane.
    <Fact>
    Public Sub TheClipboardAndSelectionPaneTogglesFollowTheirPanes()
        NewDeck()
        Licensed()
        For Each id In {"ShowClipboardToggle", "SelectionPaneToggle"}
            Dim shown = TheAddin.GetButtonPressed(Ctl(id))
            Click(id)
            Assert.NotEqual(shown, TheAddin.GetButtonPressed(Ctl(id)))
        Next
    End Sub
End Class
