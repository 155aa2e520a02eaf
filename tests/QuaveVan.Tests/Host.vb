Imports System.Windows.Forms
Imports PowerPointHost

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program as the PowerPoint stand-in starts it (once for all tests), a fresh deck for each test,
''' the licence state a test sets for itself, and clicks made the way the host makes them.
''' </summary>
Public Module Host

    Private _started As Boolean

    Public ReadOnly Property App As NetOffice.PowerPointApi.Application
        Get
            If Not _started Then
                _started = True
                Program.Start({})
                ' The start leaves a window message behind that would close the first modal window.
                Application.DoEvents()
            End If
            Return Program.App
        End Get
    End Property

    ''' <summary>A new presentation, active in its window, with the given number of blank slides.</summary>
    Public Function NewDeck(Optional slides As Integer = 1) As Presentation
        Dim pres = App.Presentations.Add()
        pres.Windows(1).Activate()
        For i = 1 To slides
            pres.Slides.Add(i, NetOffice.PowerPointApi.Enums.PpSlideLayout.ppLayoutBlank)
        Next
        If slides > 0 Then pres.Slides(1).Select()
        Return pres
    End Function

    Public Function Box(slide As Slide, left As Single, top As Single, width As Single, height As Single, Optional name As String = Nothing) As Shape
        Dim s = slide.Shapes.AddShape(MsoAutoShapeType.msoShapeRectangle, left, top, width, height)
        If name IsNot Nothing Then s.Name = name
        Return s
    End Function

    ''' <summary>Selects the shapes in order, as a user does with Shift+click.</summary>
    Public Sub SelectShapes(ParamArray shapes As Shape())
        shapes(0).Select(MsoTriState.msoTrue)
        For Each s In shapes.Skip(1)
            s.Select(MsoTriState.msoFalse)
        Next
    End Sub

    ''' <summary>The licence state the test begins behind (the licence service itself always refuses).</summary>
    Public Sub Licensed(Optional features As Integer = 1023)
        Dim a = App
        LicenceMgt.licenceType = 2
        LicenceMgt.licenceFeatures = features
    End Sub

    Public Sub Unlicensed()
        LicenceMgt.licenceType = 0
        LicenceMgt.licenceFeatures = 0
    End Sub

    ''' <summary>Clicks the ribbon control as PowerPoint does: its onAction callback with its id and tag.</summary>
    Public Sub Click(id As String, Optional itemIndex As Integer = 0)
        Dim a = App
        Program.Ribbon.Click(id, itemIndex)
    End Sub

    ''' <summary>
    ''' Runs the action; each modal window it opens is answered by clicking the button with the given text
    ''' (or closed), and the texts of those windows are returned.
    ''' </summary>
    Public Function Answering(buttonText As String, action As Action) As List(Of String)
        Dim seen As New List(Of String)
        ' A window message an earlier dialog left behind would close the next modal window at once.
        Application.DoEvents()
        Ticking(200, Sub()
                        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToList()
                            seen.Add(f.Text & ": " & String.Join(" ", AllTexts(f)))
                            Dim b = AllControls(f).OfType(Of Button)().FirstOrDefault(Function(x) x.Text.Replace("&", "") = buttonText)
                            If b IsNot Nothing Then b.PerformClick() Else f.Close()
                        Next
                    End Sub, action)
        Return seen
    End Function

    ''' <summary>Runs the action while a timer hands each tick to onTick, which answers the windows the action opens.</summary>
    Public Sub Ticking(interval As Integer, onTick As Action, action As Action)
        Dim t As New Timer With {.Interval = interval}
        AddHandler t.Tick, Sub() onTick()
        t.Start()
        Try
            action()
        Finally
            t.Stop()
            t.Dispose()
        End Try
    End Sub

    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    Public Function AllTexts(parent As Control) As IEnumerable(Of String)
        Return AllControls(parent).Where(Function(c) Not String.IsNullOrWhiteSpace(c.Text)).Select(Function(c) c.Text)
    End Function
End Module

''' <summary>
''' Runs every test on one thread, the way PowerPoint runs an add-in on its UI thread: the runner's steps are posted
''' to that thread's message loop. Mono's WinForms delivers a window's events to the thread that made it: a pane
''' window made by one test and shown or hidden by a later test on another thread waits for them for ever.
''' </summary>
Public Class OneThreadExecutor
    Inherits Xunit.Sdk.XunitTestFrameworkExecutor

    Public Sub New(assemblyName As Reflection.AssemblyName, sourceInfo As Xunit.Abstractions.ISourceInformationProvider, sink As Xunit.Abstractions.IMessageSink)
        MyBase.New(assemblyName, sourceInfo, sink)
    End Sub

    Protected Overrides Sub RunTestCases(testCases As IEnumerable(Of Xunit.Sdk.IXunitTestCase), sink As Xunit.Abstractions.IMessageSink, options As Xunit.Abstractions.ITestFrameworkExecutionOptions)
        ' The run's settings folder is its own and new, as a first start after installing finds it.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", IO.Path.Combine(IO.Path.GetTempPath(), "qv-settings-" & Guid.NewGuid().ToString("N")))
        Dim ui As New Threading.Thread(Sub()
                                           Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext)
                                           RunOnThisThread(testCases, sink, options)
                                           Application.Run()
                                       End Sub) With {.IsBackground = True}
        ui.SetApartmentState(Threading.ApartmentState.STA)
        ui.Start()
    End Sub

    Private Sub RunOnThisThread(testCases As IEnumerable(Of Xunit.Sdk.IXunitTestCase), sink As Xunit.Abstractions.IMessageSink, options As Xunit.Abstractions.ITestFrameworkExecutionOptions)
        MyBase.RunTestCases(testCases, sink, options)
    End Sub
End Class
