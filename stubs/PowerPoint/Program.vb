' Stand-in for PowerPoint itself (the host application of the add-in). It does PowerPoint's part and no more:
' creates the stand-in Application, opens the deck named on the command line (or a new one), loads the COM add-in
' "QuaveVan.Addin" and connects it in PowerPoint's order (OnConnection, CTPFactoryAvailable, OnStartupComplete,
' GetCustomUI, the ribbon's onLoad), runs a WinForms message loop and takes typed commands from standard input,
' one a line, each run on the UI thread:
'   ribbon | click <id> [<item index>] | select <slide> [<shape name>...] | slide <n> | dump
'   open <file> | save [<file>] | new | close | show | endshow | master <layout> [<shape name>...] | ctrl down|up | quit
' close closes the active deck as a user does (PresentationClose, then PresentationCloseFinal); show and endshow
' start and end a slide show of the active deck (SlideShowBegin, SlideShowEnd).
' Shape names holding spaces are written in double quotes; slides given as 2,4 are selected together (Ctrl+click).
' master switches to Slide Master view at a layout of the first master (0: the master itself) and selects the named
' shapes there (View's MasterViewClose goes back); ctrl holds the Ctrl key down or lets it go.

Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports NetOffice.PowerPointApi

Public Module Program

    Public App As NetOffice.PowerPointApi.Application
    Public Addin As NetOffice.PowerPointApi.Tools.COMAddin
    Public Ribbon As HostRibbon
    Private _ui As Control
    Private _quitting As Boolean

    <STAThread>
    Public Sub Main(args As String())
        Start(args)

        _ui = New Control()
        Dim handle = _ui.Handle
        Dim watch As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler watch.Tick, AddressOf AnnounceWindows
        watch.Start()
        Dim reader As New Thread(AddressOf ReadCommands) With {.IsBackground = True, .Name = "stdin commands"}
        reader.Start()
        ' A modal dialog that fails while it opens can leave a quit message behind; the loop runs until "quit".
        Do
            System.Windows.Forms.Application.Run()
        Loop Until _quitting
        Environment.Exit(0)
    End Sub

    ''' <summary>PowerPoint's start: the application, the deck (the file named, or a new one) and the add-in,
    ''' connected in PowerPoint's order. The tests start the program through this too.</summary>
    Public Sub Start(args As String())
        Console.WriteLine("PowerPoint stand-in starting")
        ' The add-in's install records its data folder (SettingsPath); Public Documents, which it falls back
        ' to, doesn't exist on this system, so the stand-in records one in the user's home as an install would.
        Using key = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\QuaveVan")
            If key.GetValue("SettingsPath") Is Nothing Then key.SetValue("SettingsPath", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "QuaveVan"))
        End Using
        App = New NetOffice.PowerPointApi.Application()
        ' Started by the user, not through automation: PowerPoint's window shows.
        App.Visible = NetOffice.OfficeApi.Enums.MsoTriState.msoTrue
        Guard("open deck", Sub()
                               Dim pres As Presentation
                               If args.Length > 0 Then
                                   pres = App.Presentations.Open(Path.GetFullPath(args(0)))
                               Else
                                   pres = App.Presentations.Add()
                               End If
                               pres.Windows(1).Activate()
                               Console.WriteLine("deck: " & DeckName(pres))
                           End Sub)

        Guard("load add-in", Sub() Addin = CreateAddin("QuaveVan.Addin"))
        If Addin IsNot Nothing Then
            Dim custom As Array = New Object() {}
            Guard("OnConnection", Sub() Addin.HostConnection(App, NetOffice.Tools.ext_ConnectMode.ext_cm_Startup, Addin, custom))
            Guard("CTPFactoryAvailable", Sub() Addin.CTPFactoryAvailable(New NetOffice.OfficeApi.ICTPFactory(App, Nothing)))
            Guard("OnStartupComplete", Sub() Addin.HostStartupComplete(custom))
            Guard("GetCustomUI", Sub() Ribbon = New HostRibbon(Addin, Addin.GetCustomUI("Microsoft.PowerPoint.Presentation")))
            If Ribbon IsNot Nothing Then Guard("ribbon onLoad", Sub() Ribbon.Load())
        End If
    End Sub

    ''' <summary>Creates the add-in from the class that carries its ProgId, as COM does from the registry.</summary>
    Private Function CreateAddin(progId As String) As NetOffice.PowerPointApi.Tools.COMAddin
        Try
            Assembly.Load("QuaveVan")
        Catch ex As Exception
            Report(ex)
        End Try
        For Each asm In AppDomain.CurrentDomain.GetAssemblies()
            Dim types As Type()
            Try
                types = asm.GetTypes()
            Catch ex As ReflectionTypeLoadException
                types = ex.Types.Where(Function(t) t IsNot Nothing).ToArray()
            Catch
                Continue For
            End Try
            For Each t In types
                Dim a As System.Runtime.InteropServices.ProgIdAttribute = Nothing
                Try
                    a = CType(Attribute.GetCustomAttribute(t, GetType(System.Runtime.InteropServices.ProgIdAttribute)), System.Runtime.InteropServices.ProgIdAttribute)
                Catch
                End Try
                If a IsNot Nothing AndAlso String.Equals(a.Value, progId, StringComparison.OrdinalIgnoreCase) Then
                    Console.WriteLine("add-in: " & t.FullName & " (" & asm.GetName().Name & ")")
                    Return CType(Activator.CreateInstance(t), NetOffice.PowerPointApi.Tools.COMAddin)
                End If
            Next
        Next
        Throw New System.Runtime.InteropServices.COMException("Class not registered: " & progId)
    End Function

    Private Sub ReadCommands()
        Do
            Dim line = Console.In.ReadLine()
            If line Is Nothing Then line = "quit"
            line = line.Trim()
            If line = "" OrElse line.StartsWith("#") Then Continue Do
            Console.WriteLine("> " & line)
            Try
                _ui.Invoke(New MethodInvoker(Sub() RunCommand(line)))
            Catch ex As Exception
                Report(ex)
            End Try
            If _quitting Then Exit Do
        Loop
    End Sub

    Private Sub RunCommand(line As String)
        Dim words = SplitWords(line)
        Dim rest = line.Substring(words(0).Length).Trim().Trim(""""c)
        Try
            If Ribbon Is Nothing AndAlso {"ribbon", "click"}.Contains(words(0).ToLowerInvariant()) Then
                Console.WriteLine("no ribbon: the add-in did not load")
                Return
            End If
            Select Case words(0).ToLowerInvariant()
                Case "ribbon"
                    Ribbon.List()
                Case "click"
                    Ribbon.Click(words(1), If(words.Count > 2, CInt(words(2)), 0))
                Case "select"
                    SelectOnSlide(words(1).Split(","c).Select(Function(x) CInt(x)).ToArray(), words.Skip(2).ToArray())
                Case "slide"
                    GoToSlide(CInt(words(1)))
                Case "master"
                    SlideMasterView(CInt(words(1)), words.Skip(2).ToArray())
                Case "ctrl"
                    HoldCtrl(words(1).ToLowerInvariant() = "down")
                    Console.WriteLine("Ctrl " & If(Control.ModifierKeys.HasFlag(Keys.Control), "down", "up"))
                Case "dump"
                    DeckDump.Write(App)
                Case "open"
                    Console.WriteLine("opened " & DeckName(App.Presentations.Open(Path.GetFullPath(rest))))
                Case "new"
                    Console.WriteLine("new " & DeckName(App.Presentations.Add()))
                Case "save"
                    Dim pres = App.ActivePresentation
                    If rest = "" Then pres.Save() Else pres.SaveAs(Path.GetFullPath(rest))
                    Console.WriteLine("saved " & DeckName(pres))
                Case "close"
                    Dim pres = App.ActivePresentation
                    Dim name = pres.Name
                    pres.Close()
                    Console.WriteLine("closed " & name)
                Case "show"
                    App.HostSlideShowBegin(App.ActivePresentation)
                    Console.WriteLine("slide show of " & App.ActivePresentation.Name)
                Case "endshow"
                    App.HostSlideShowEnd()
                    Console.WriteLine("slide show ended")
                Case "quit"
                    Quit()
                Case Else
                    Console.WriteLine("commands: ribbon | click <id> [<item index>] | select <slide> [<shape name>...] | slide <n> | dump | open <file> | save [<file>] | new | close | show | endshow | master <layout> [<shape name>...] | ctrl down|up | quit")
            End Select
        Catch ex As Exception
            Report(ex)
        End Try
    End Sub

    Private Sub Quit()
        _quitting = True
        If Addin IsNot Nothing Then
            Dim custom As Array = New Object() {}
            Guard("OnBeginShutdown", Sub() Addin.HostBeginShutdown(custom))
            Guard("OnDisconnection", Sub() Addin.HostDisconnection(NetOffice.Tools.ext_DisconnectMode.ext_dm_HostShutdown, custom))
        End If
        Console.WriteLine("PowerPoint stand-in closed")
        System.Windows.Forms.Application.ExitThread()
    End Sub

    ' ---- windows, slides and selection ----

    Private ReadOnly _shown As New HashSet(Of Form)

    ''' <summary>Prints each window the add-in shows (dialogs, task panes) once, with the texts and buttons on it,
    ''' so a run that waits on a modal dialog says which one.</summary>
    Private Sub AnnounceWindows(sender As Object, e As EventArgs)
        Dim open = System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
        _shown.RemoveWhere(Function(f) Not open.Contains(f))
        For Each f In open.Where(Function(x) _shown.Add(x)).ToList()
            Dim texts As New List(Of String), buttons As New List(Of String)
            CollectTexts(f, texts, buttons)
            Console.WriteLine("[window] " & f.GetType().Name & " """ & f.Text & """" & If(f.Modal, " (modal)", "") &
                              If(texts.Count > 0, ": " & String.Join(" / ", texts), "") & If(buttons.Count > 0, " [" & String.Join("] [", buttons) & "]", ""))
        Next
    End Sub

    Private Sub CollectTexts(parent As Control, texts As List(Of String), buttons As List(Of String))
        For Each c As Control In parent.Controls
            If Not c.Visible OrElse c.Text.Trim() = "" Then
            ElseIf TypeOf c Is ButtonBase Then
                buttons.Add(c.Text.Trim())
            ElseIf TypeOf c Is Label OrElse TypeOf c Is TextBoxBase Then
                texts.Add(c.Text.Trim().Replace(vbCrLf, " ").Replace(vbLf, " "))
            End If
            CollectTexts(c, texts, buttons)
        Next
    End Sub

    ''' <summary>As a click in the thumbnail pane (no names) or on shapes of a slide (names); the model raises
    ''' PowerPoint's selection events.</summary>
    Private Sub SelectOnSlide(indexes As Integer(), names As String())
        Dim win = App.ActiveWindow
        Dim sld = win.Presentation.Slides(indexes(0))
        Guard("selection events", Sub()
                                      If indexes.Length > 1 Then
                                          win.Presentation.Slides.Range(indexes).Select()
                                      ElseIf names.Length = 0 Then
                                          sld.Select()
                                      Else
                                          sld.Shapes.Range(names).Select()
                                      End If
                                  End Sub)
        DeckDump.WriteSelection(win.Selection)
    End Sub

    ''' <summary>Slide Master view of the active window at the master's layout (0: the master) and its named shapes selected.</summary>
    Public Sub SlideMasterView(layout As Integer, names As String())
        Dim win = App.ActiveWindow
        Dim master = win.Presentation.SlideMaster
        win.ViewType = NetOffice.PowerPointApi.Enums.PpViewType.ppViewSlideMaster
        win.View.Slide = If(layout = 0, CObj(master), master.CustomLayouts(layout))
        Dim shapes = If(layout = 0, master.Shapes, master.CustomLayouts(layout).Shapes)
        If names.Length > 0 Then Guard("selection events", Sub() shapes.Range(names).Select())
        Console.WriteLine("Slide Master view: " & If(layout = 0, "the master", master.CustomLayouts(layout).Name) &
                          If(names.Length > 0, "; selected " & win.Selection.ShapeRange.Count & " shape(s)", ""))
    End Sub

    ''' <summary>Holds the Ctrl key down (or lets it go) in the key state WinForms keeps, as a key press on the
    ''' program's window sets it (Mono's X11 keyboard table).</summary>
    Public Sub HoldCtrl(down As Boolean)
        Dim xplat = GetType(Control).Assembly.GetType("System.Windows.Forms.XplatUI")
        Dim driver = xplat.GetField("driver", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim keyboard = driver.GetType().GetField("Keyboard", BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance).GetValue(driver)
        Dim table = DirectCast(keyboard.GetType().GetField("key_state_table", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(keyboard), Byte())
        table(CInt(Keys.ControlKey)) = If(down, CByte(&H80), CByte(0))
    End Sub

    Private Sub GoToSlide(index As Integer)
        Dim win = App.ActiveWindow
        Guard("selection events", Sub() win.View.GotoSlide(index))
        DeckDump.WriteSelection(win.Selection)
    End Sub

    ' ---- helpers ----

    Friend Function DeckName(pres As Presentation) As String
        Return pres.Name & If(String.IsNullOrEmpty(pres.FullName) OrElse pres.FullName = pres.Name, "", " (" & pres.FullName & ")") &
            ", " & pres.Slides.Count & " slide(s)"
    End Function

    ''' <summary>Splits a command line at spaces; double quotes hold a word with spaces.</summary>
    Private Function SplitWords(line As String) As List(Of String)
        Dim words As New List(Of String)
        For Each m As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(line, """([^""]*)""|(\S+)")
            words.Add(If(m.Groups(1).Success, m.Groups(1).Value, m.Groups(2).Value))
        Next
        Return words
    End Function

    Friend Sub Guard(what As String, action As Action)
        Try
            action()
        Catch ex As Exception
            Console.Write(what & ": ")
            Report(ex)
        End Try
    End Sub

    Friend Sub Report(ex As Exception)
        While TypeOf ex Is TargetInvocationException AndAlso ex.InnerException IsNot Nothing
            ex = ex.InnerException
        End While
        Dim text = "! " & ex.GetType().FullName & ": " & ex.Message
        While ex.InnerException IsNot Nothing
            ex = ex.InnerException
            text &= " <- " & ex.GetType().Name & ": " & ex.Message
        End While
        Console.WriteLine(text)
    End Sub

End Module
