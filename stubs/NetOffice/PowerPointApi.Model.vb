' Stand-in for PowerPoint's application and documents behind NetOffice 1.7.3 PowerPointApi.Application/
' Presentations/Presentation/DocumentWindow/View/Pane/Selection/Slides/Slide/SlideRange/Master/CustomLayout/
' Design/Guides: one object graph in memory. Adding, opening, saving and closing a presentation and changing
' the selection raise the Application events as PowerPoint does.

Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice.PowerPointApi.Enums

Namespace NetOffice.PowerPointApi

    Partial Public Class _Application
        Private _activeWindow As DocumentWindow
        Private _windows As DocumentWindows
        ''' <summary>
        ''' Copies and pastes go through this in-memory clipboard, so nothing reaches the system
        ''' clipboard. PowerPoint puts copied slides, shapes and text on the system clipboard, where
        ''' other applications can read them.
        ''' </summary>
        Friend ReadOnly Clipboard As New ModelClipboard
        Friend PresentationCounter As Integer

        Private ReadOnly Property App As Application
            Get
                Return TryCast(Me, Application)
            End Get
        End Property

        ''' <summary>The windows of all open presentations.</summary>
        Public ReadOnly Property Windows As DocumentWindows
            Get
                If _windows Is Nothing Then _windows = NewChild(Of DocumentWindows)()
                Return _windows
            End Get
        End Property

        Public ReadOnly Property ActiveWindow As DocumentWindow
            Get
                If _activeWindow Is Nothing OrElse Not Windows.InnerList.Contains(_activeWindow) Then
                    _activeWindow = If(Windows.Count = 0, Nothing, DirectCast(Windows.InnerList(Windows.Count - 1), DocumentWindow))
                End If
                If _activeWindow Is Nothing Then Throw New COMException("Application.ActiveWindow : Invalid request.  There is no currently active document window.")
                Return _activeWindow
            End Get
        End Property

        Public ReadOnly Property ActivePresentation As Presentation
            Get
                If Windows.Count = 0 Then Throw New COMException("Application.ActivePresentation : Invalid request.  There is no active presentation.")
                Return ActiveWindow.Presentation
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                ' The version is fixed at "16.0". PowerPoint reports the version that is actually
                ' installed.
                Return "16.0"
            End Get
        End Property

        ''' <summary>Makes w the active window, raising WindowDeactivate and WindowActivate.</summary>
        Friend Sub ActivateWindow(w As DocumentWindow)
            Dim old = If(Windows.InnerList.Contains(_activeWindow), _activeWindow, Nothing)
            If old Is w Then Return
            If old IsNot Nothing Then
                old.Active = MsoTriState.msoFalse
                App?.RaiseWindowDeactivateEvent(old.Presentation, old)
            End If
            _activeWindow = w
            w.Active = MsoTriState.msoTrue
            App?.RaiseWindowActivateEvent(w.Presentation, w)
        End Sub

        Friend Sub SelectionChanged(w As DocumentWindow, slidesChanged As Boolean)
            App?.RaiseWindowSelectionChangeEvent(w.Selection)
            If slidesChanged Then App?.RaiseSlideSelectionChangedEvent(w.Selection.SlideRange)
        End Sub

        Friend Sub AddWindow(p As Presentation)
            Dim w = NewChild(Of DocumentWindow)()
            w.Pres = p
            w.ViewType = PpViewType.ppViewNormal
            w.Width = 960
            Windows.InnerList.Add(w)
            p.Windows.InnerList.Add(w)
            ActivateWindow(w)
        End Sub

        Friend Sub RemoveWindow(w As DocumentWindow)
            Dim wasActive = w Is _activeWindow
            Windows.InnerList.Remove(w)
            w.Pres.Windows.InnerList.Remove(w)
            If wasActive Then
                App?.RaiseWindowDeactivateEvent(w.Pres, w)
                _activeWindow = Nothing
                If Windows.Count > 0 Then ActivateWindow(DirectCast(Windows.InnerList(Windows.Count - 1), DocumentWindow))
            End If
        End Sub
    End Class

    Partial Public Class Presentations
        Public Function Add() As Presentation
            Return Add(MsoTriState.msoTrue)
        End Function

        ''' <summary>A new presentation with one master, the Office layouts and no slides.</summary>
        Public Function Add(withWindow As Object) As Presentation
            Dim app = FindParent(Of _Application)()
            Dim p = NewPresentation(app)
            app.PresentationCounter += 1
            p.PresName = "Presentation" & app.PresentationCounter
            p.InitDefaults()
            InnerList.Add(p)
            TryCast(app, Application)?.RaiseNewPresentationEvent(p)
            If withWindow Is Nothing OrElse Font.IsTrue(withWindow) Then app.AddWindow(p)
            TryCast(app, Application)?.RaiseAfterNewPresentationEvent(p)
            Return p
        End Function

        Public Function Open(fileName As String) As Presentation
            Return Open(fileName, MsoTriState.msoFalse, MsoTriState.msoFalse, MsoTriState.msoTrue)
        End Function

        Public Function Open(fileName As String, [readOnly] As Object) As Presentation
            Return Open(fileName, [readOnly], MsoTriState.msoFalse, MsoTriState.msoTrue)
        End Function

        Public Function Open(fileName As String, [readOnly] As Object, untitled As Object) As Presentation
            Return Open(fileName, [readOnly], untitled, MsoTriState.msoTrue)
        End Function

        ''' <summary>Reads a .pptx file into a new presentation.</summary>
        Public Function Open(fileName As String, [readOnly] As Object, untitled As Object, withWindow As Object) As Presentation
            Dim app = FindParent(Of _Application)()
            Dim full = System.IO.Path.GetFullPath(fileName)
            If Not System.IO.File.Exists(full) Then Throw New COMException("Presentations.Open : PowerPoint can't open the file " & fileName & ".")
            Dim p = NewPresentation(app)
            p.InitDefaults()
            PptxFile.Load(p, full)
            p.FilePath = full
            p.PresName = System.IO.Path.GetFileName(full)
            If untitled IsNot Nothing AndAlso Font.IsTrue(untitled) Then
                ' An untitled copy: a new, unsaved presentation with the file's content.
                p.FilePath = ""
                app.PresentationCounter += 1
                p.PresName = "Presentation" & app.PresentationCounter
            End If
            p.ReadOnly = If([readOnly] IsNot Nothing AndAlso Font.IsTrue([readOnly]), MsoTriState.msoTrue, MsoTriState.msoFalse)
            p.Saved = MsoTriState.msoTrue
            InnerList.Add(p)
            TryCast(app, Application)?.RaisePresentationOpenEvent(p)
            If withWindow Is Nothing OrElse Font.IsTrue(withWindow) Then app.AddWindow(p)
            TryCast(app, Application)?.RaiseAfterPresentationOpenEvent(p)
            Return p
        End Function

        Private Function NewPresentation(app As _Application) As Presentation
            Return New Presentation With {.ParentObject = app}
        End Function
    End Class

    Partial Public Class _Presentation
        Friend PresName As String = ""
        Friend FilePath As String = ""
        Friend NextSlideId As Integer = 256

        Public ReadOnly Property Application As Application
            Get
                Return FindParent(Of Application)()
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return PresName
            End Get
        End Property

        Public ReadOnly Property Path As String
            Get
                Return If(FilePath = "", "", System.IO.Path.GetDirectoryName(FilePath))
            End Get
        End Property

        Public ReadOnly Property FullName As String
            Get
                Return If(FilePath = "", PresName, FilePath)
            End Get
        End Property

        ''' <summary>The default layouts of a new Office presentation (with their title and body placeholders).</summary>
        Friend Shared ReadOnly DefaultLayouts As String() = {"Title Slide", "Title and Content", "Section Header", "Two Content",
            "Comparison", "Title Only", "Blank", "Content with Caption", "Picture with Caption", "Title and Vertical Text", "Vertical Title and Text"}

        Friend Sub InitDefaults()
            PageSetup.SlideWidth = 960
            PageSetup.SlideHeight = 540
            DefaultLanguageID = MsoLanguageID.msoLanguageIDEnglishUS
            Dim d = Designs.NewDesign("Office Theme")
            For Each n In DefaultLayouts
                d.SlideMaster.CustomLayouts.AddLayout(n)
            Next
        End Sub

        ''' <summary>The layout of a given name (added to the master when the presentation has none of that name).</summary>
        Friend Function LayoutByName(name As String) As CustomLayout
            For Each l As CustomLayout In SlideMaster.CustomLayouts.InnerList
                If String.Equals(l.Name, name, StringComparison.OrdinalIgnoreCase) Then Return l
            Next
            Return SlideMaster.CustomLayouts.AddLayout(name)
        End Function

        Public ReadOnly Property SlideMaster As Master
            Get
                Return Designs.Item(1).SlideMaster
            End Get
        End Property

        Private m_ExtraColors As ExtraColors
        Public ReadOnly Property ExtraColors As ExtraColors
            Get
                If m_ExtraColors Is Nothing Then m_ExtraColors = NewChild(Of ExtraColors)()
                Return m_ExtraColors
            End Get
        End Property

        Public Sub SaveAs(fileName As String)
            Dim cancel = False
            Application?.RaisePresentationBeforeSaveEvent(Me, cancel)
            If cancel Then Return
            Dim full = System.IO.Path.GetFullPath(If(System.IO.Path.HasExtension(fileName), fileName, fileName & ".pptx"))
            FilePath = full
            PresName = System.IO.Path.GetFileName(full)
            ' Raised before the file is written, as PowerPoint does: what the handlers change is saved.
            Application?.RaisePresentationSaveEvent(Me)
            PptxFile.Save(Me, full)
            Saved = MsoTriState.msoTrue
        End Sub

        Public Sub Save()
            If FilePath = "" Then Throw New COMException("Presentation.Save : The presentation has not been saved to a file yet; use SaveAs.")
            SaveAs(FilePath)
        End Sub

        Public Sub SaveCopyAs(fileName As String)
            PptxFile.Save(Me, System.IO.Path.GetFullPath(fileName))
        End Sub

        Public Sub Close()
            Dim app = FindParent(Of _Application)()
            TryCast(app, Application)?.RaisePresentationCloseEvent(Me)
            For Each w As DocumentWindow In Windows.InnerList.ToList()
                app.RemoveWindow(w)
            Next
            app.Presentations.InnerList.Remove(Me)
            TryCast(app, Application)?.RaisePresentationCloseFinalEvent(Me)
        End Sub
    End Class

    Partial Public Class Designs
        Friend Function NewDesign(name As String) As Design
            Dim d = NewChild(Of Design)()
            d.Name = name
            d.SlideMaster = New Master With {.ParentObject = d}
            InnerList.Add(d)
            d.Index = InnerList.Count
            Return d
        End Function
    End Class

    Partial Public Class _Master
        Public ReadOnly Property Height As Single
            Get
                Dim p = FindParent(Of _Presentation)()
                Return If(p Is Nothing, 540, p.PageSetup.SlideHeight)
            End Get
        End Property

        Public ReadOnly Property Width As Single
            Get
                Dim p = FindParent(Of _Presentation)()
                Return If(p Is Nothing, 960, p.PageSetup.SlideWidth)
            End Get
        End Property

        Public ReadOnly Property Design As Design
            Get
                Return FindParent(Of Design)()
            End Get
        End Property
    End Class

    Partial Public Class CustomLayouts
        ''' <summary>Adds a layout; the usual Office layouts get their title and body placeholders.</summary>
        Friend Function AddLayout(name As String) As CustomLayout
            Dim l = NewChild(Of CustomLayout)()
            l.Name = name
            l.Design = FindParent(Of Design)()
            Select Case name
                Case "Title Slide"
                    l.Shapes.AddPlaceholder(PpPlaceholderType.ppPlaceholderCenterTitle, 120, 88.4F, 720, 188)
                    l.Shapes.AddPlaceholder(PpPlaceholderType.ppPlaceholderSubtitle, 120, 283.6F, 720, 130.4F)
                Case "Title Only", "Section Header"
                    l.Shapes.AddPlaceholder(PpPlaceholderType.ppPlaceholderTitle, 66, 28.75F, 828, 104.4F)
                Case "Blank"
                Case Else
                    l.Shapes.AddPlaceholder(PpPlaceholderType.ppPlaceholderTitle, 66, 28.75F, 828, 104.4F)
                    l.Shapes.AddPlaceholder(PpPlaceholderType.ppPlaceholderBody, 66, 143.75F, 828, 342.6F)
            End Select
            InnerList.Add(l)
            Return l
        End Function
    End Class

    Partial Public Class CustomLayout
        ''' <summary>Its place among its master's layouts.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return DirectCast(ParentObject, CustomLayouts).InnerList.IndexOf(Me) + 1
            End Get
        End Property

        Public Sub Delete()
            Dim c = TryCast(ParentObject, CustomLayouts)
            If c IsNot Nothing Then c.InnerList.Remove(Me)
        End Sub

        ''' <summary>
        ''' The body is empty, so the call has no effect here. In PowerPoint it selects the layout
        ''' in the window.
        ''' </summary>
        Public Sub [Select]()
        End Sub
    End Class

    Partial Public Class Guides
        Public Function Add(orientation As PpGuideOrientation, position As Single) As Guide
            Dim g = NewChild(Of Guide)()
            g.Orientation = orientation
            g.Position = position
            InnerList.Add(g)
            Return g
        End Function
    End Class

    Partial Public Class Guide
        Public Sub Delete()
            Dim c = TryCast(ParentObject, Guides)
            If c IsNot Nothing Then c.InnerList.Remove(Me)
        End Sub
    End Class

    Partial Public Class DocumentWindow
        Friend Pres As Presentation
        Private _panes As Panes

        Public ReadOnly Property Presentation As Presentation
            Get
                Return Pres
            End Get
        End Property

        Public Sub Activate()
            FindParent(Of _Application)().ActivateWindow(Me)
        End Sub

        Public Sub Close()
            ' Only the window is removed. The presentation stays in Presentations even after its
            ' last window is gone. In PowerPoint, closing a presentation's only window closes the
            ' presentation.
            FindParent(Of _Application)().RemoveWindow(Me)
        End Sub

        ''' <summary>Normal view: thumbnails, slide and notes panes; the slide pane is active.</summary>
        Public ReadOnly Property Panes As Panes
            Get
                If _panes Is Nothing Then
                    _panes = NewChild(Of Panes)()
                    For Each t In {PpViewType.ppViewThumbnails, PpViewType.ppViewSlide, PpViewType.ppViewNotesPage}
                        Dim p = _panes.NewChild(Of Pane)()
                        p.ViewType = t
                        _panes.InnerList.Add(p)
                    Next
                    DirectCast(_panes.InnerList(1), Pane).Active = MsoTriState.msoTrue
                End If
                Return _panes
            End Get
        End Property

        Public ReadOnly Property ActivePane As Pane
            Get
                Return Panes.InnerList.Cast(Of Pane)().First(Function(p) p.Active = MsoTriState.msoTrue)
            End Get
        End Property

        Public Function PointsToScreenPixelsX(points As Single) As Integer
            ' The conversion uses a fixed 96 DPI, so 72 points gives 96 pixels. It ignores the
            ' window's position, zoom and the screen's real DPI. PowerPoint returns screen
            ' coordinates that take these into account.
            Return CInt(points * 96 / 72)
        End Function

        Public Function PointsToScreenPixelsY(points As Single) As Integer
            Return CInt(points * 96 / 72)
        End Function
    End Class

    Partial Public Class Pane
        Public Sub Activate()
            Dim ps = TryCast(ParentObject, Panes)
            If ps Is Nothing Then Return
            For Each p As Pane In ps.InnerList
                p.Active = If(p Is Me, MsoTriState.msoTrue, MsoTriState.msoFalse)
            Next
        End Sub
    End Class

    Partial Public Class View
        Private _slide As Slide
        Private _master As Object

        Private ReadOnly Property Window As DocumentWindow
            Get
                Return FindParent(Of DocumentWindow)()
            End Get
        End Property

        ''' <summary>The slide shown: the one last gone to, else the first. In Slide Master view the layout or master
        ''' being edited (set as the slide is), else the master.</summary>
        Public Property Slide As Object
            Get
                If Window.ViewType = PpViewType.ppViewSlideMaster Then Return If(_master, Window.Pres.SlideMaster)
                Dim slides = Window.Pres.Slides
                If _slide Is Nothing OrElse Not slides.InnerList.Contains(_slide) Then
                    _slide = If(slides.Count = 0, Nothing, DirectCast(slides.InnerList(0), Slide))
                End If
                Return _slide
            End Get
            Set(value As Object)
                If TypeOf value Is Slide Then _slide = DirectCast(value, Slide) Else _master = value
            End Set
        End Property

        Public Sub GotoSlide(index As Integer)
            _slide = Window.Pres.Slides.Item(index)
            Window.Selection.SetSlides({_slide}, False)
        End Sub

        Public Property Type As PpViewType
            Get
                Return Window.ViewType
            End Get
            Set(value As PpViewType)
                Window.ViewType = value
            End Set
        End Property

        ''' <summary>Pastes the clipboard: shapes onto the current slide, slides after it.</summary>
        Public Sub Paste()
            PasteSelected()
        End Sub

        ''' <summary>Pastes the clipboard's slides after the current slide, or its shapes onto it, selects them and
        ''' returns the shapes pasted (those of the pasted slides).</summary>
        Friend Function PasteSelected() As IEnumerable(Of Shape)
            Dim app = FindParent(Of _Application)()
            If app.Clipboard.Slides IsNot Nothing Then
                Dim cur = TryCast(Slide, Slide)
                Dim r = Window.Pres.Slides.Paste(If(cur Is Nothing, -1, cur.SlideIndex + 1))
                r.Select()
                Return r.Items.SelectMany(Function(s) s.Shapes.Items)
            ElseIf Slide IsNot Nothing Then
                Dim r = DirectCast(Slide, Slide).Shapes.Paste()
                r.Select()
                Return r.Items
            End If
            Return {}
        End Function
    End Class

    ''' <summary>What is selected in a document window: nothing, slides, shapes or text in a shape.</summary>
    Partial Public Class Selection
        Inherits NetOffice.COMObject

        Private _type As PpSelectionType = PpSelectionType.ppSelectionNone
        Private _shapes As New List(Of Shape)
        Private _slides As New List(Of Slide)
        Private _text As TextRange

        Private ReadOnly Property Window As DocumentWindow
            Get
                Return FindParent(Of DocumentWindow)()
            End Get
        End Property

        Public ReadOnly Property Type As PpSelectionType
            Get
                Prune()
                Return _type
            End Get
        End Property

        ''' <summary>Forgets deleted slides and shapes.</summary>
        Private Sub Prune()
            Dim slides = Window.Pres.Slides
            _slides.RemoveAll(Function(s) Not slides.InnerList.Contains(s))
            _shapes.RemoveAll(Function(s) s.Owner Is Nothing)
            If _type = PpSelectionType.ppSelectionShapes AndAlso _shapes.Count = 0 Then _type = PpSelectionType.ppSelectionNone
            If _type = PpSelectionType.ppSelectionText AndAlso _shapes.Count = 0 Then _type = PpSelectionType.ppSelectionNone
            If _type = PpSelectionType.ppSelectionSlides AndAlso _slides.Count = 0 Then _type = PpSelectionType.ppSelectionNone
        End Sub

        Friend Sub SetSlides(slides As IEnumerable(Of Slide), asSelection As Boolean)
            _slides = slides.ToList()
            _shapes.Clear()
            _text = Nothing
            _type = If(asSelection, PpSelectionType.ppSelectionSlides, PpSelectionType.ppSelectionNone)
            If _slides.Count > 0 Then Window.View.Slide = _slides(0)
            FindParent(Of _Application)().SelectionChanged(Window, True)
        End Sub

        Friend Sub SetShapes(shapes As IEnumerable(Of Shape), replace As Boolean)
            Prune()
            Dim list = shapes.ToList()
            If list.Count = 0 Then Return
            Dim sld = list(0).Slide
            If replace OrElse _type <> PpSelectionType.ppSelectionShapes OrElse _shapes.Count = 0 OrElse _shapes(0).Slide IsNot sld Then _shapes.Clear()
            For Each s In list
                If Not _shapes.Contains(s) Then _shapes.Add(s)
            Next
            _text = Nothing
            _type = PpSelectionType.ppSelectionShapes
            Dim slideChanged = sld IsNot Nothing AndAlso (_slides.Count <> 1 OrElse _slides(0) IsNot sld)
            If sld IsNot Nothing Then
                _slides = New List(Of Slide) From {sld}
                Window.View.Slide = sld
            End If
            FindParent(Of _Application)().SelectionChanged(Window, slideChanged)
        End Sub

        Friend Sub SetText(range As TextRange, shp As Shape)
            _shapes = New List(Of Shape) From {shp}
            _text = range
            _type = PpSelectionType.ppSelectionText
            If shp.Slide IsNot Nothing Then
                _slides = New List(Of Slide) From {shp.Slide}
                Window.View.Slide = shp.Slide
            End If
            FindParent(Of _Application)().SelectionChanged(Window, False)
        End Sub

        Public Sub Unselect()
            _shapes.Clear()
            _text = Nothing
            _type = PpSelectionType.ppSelectionNone
            FindParent(Of _Application)().SelectionChanged(Window, False)
        End Sub

        Private Sub Need(ok As Boolean)
            If Not ok Then Throw New COMException("Selection (unknown member) : Invalid request.  Nothing appropriate is currently selected.")
        End Sub

        ''' <summary>The selected shapes (for shapes inside a group: the groups).</summary>
        Public ReadOnly Property ShapeRange As ShapeRange
            Get
                Prune()
                Need(_type = PpSelectionType.ppSelectionShapes OrElse _type = PpSelectionType.ppSelectionText)
                Return ShapeRange.Create(_shapes(0).Slide, _shapes.Select(Function(s) If(s.ParentGroup, s)).Distinct())
            End Get
        End Property

        Public ReadOnly Property HasChildShapeRange As Boolean
            Get
                Prune()
                Return _shapes.Any(Function(s) s.ParentGroup IsNot Nothing)
            End Get
        End Property

        Public ReadOnly Property ChildShapeRange As ShapeRange
            Get
                Need(HasChildShapeRange)
                Return ShapeRange.Create(_shapes(0).Slide, _shapes.Where(Function(s) s.ParentGroup IsNot Nothing))
            End Get
        End Property

        ''' <summary>The selected slides; with no slides selected, the slide in view.</summary>
        Public ReadOnly Property SlideRange As SlideRange
            Get
                Prune()
                If _slides.Count > 0 Then Return SlideRange.Create(Window.Pres, _slides)
                Dim cur = TryCast(Window.View.Slide, Slide)
                Need(cur IsNot Nothing)
                Return SlideRange.Create(Window.Pres, {cur})
            End Get
        End Property

        Public ReadOnly Property TextRange As TextRange
            Get
                Prune()
                Need(_type = PpSelectionType.ppSelectionText OrElse (_type = PpSelectionType.ppSelectionShapes AndAlso _shapes.Count = 1 AndAlso _shapes(0).HasTextFrame = MsoTriState.msoTrue))
                If _text IsNot Nothing Then Return _text
                Return _shapes(0).TextFrame.TextRange
            End Get
        End Property

        Public ReadOnly Property TextRange2 As NetOffice.OfficeApi.TextRange2
            Get
                Dim r = TextRange
                Return NetOffice.OfficeApi.TextRange2.Create(r.ParentObject, r.Store, r.StartPos, r.Len)
            End Get
        End Property

        Public Sub Copy()
            Select Case Type
                Case PpSelectionType.ppSelectionShapes : ShapeRange.Copy()
                Case PpSelectionType.ppSelectionSlides : SlideRange.Copy()
                Case PpSelectionType.ppSelectionText : TextRange.Copy()
            End Select
        End Sub
    End Class

    Partial Public Class Slides
        Private ReadOnly Property Pres As _Presentation
            Get
                Return FindParent(Of _Presentation)()
            End Get
        End Property

        Public Function Add(index As Integer, layout As PpSlideLayout) As Slide
            Dim name As String
            ' Only the layout values 1, 11, 12 and 29 have their own layout here. Every other
            ' PpSlideLayout value gives "Title and Content". PowerPoint uses the layout that
            ' matches the value it is passed.
            Select Case CInt(layout)
                Case 1 : name = "Title Slide"
                Case 11 : name = "Title Only"
                Case 12 : name = "Blank"
                Case 29 : name = "Two Content"
                Case Else : name = "Title and Content"
            End Select
            Return AddSlide(index, Pres.LayoutByName(name))
        End Function

        ''' <summary>A new slide at position index with the layout's placeholders.</summary>
        Public Function AddSlide(index As Integer, pCustomLayout As CustomLayout) As Slide
            Dim s = NewSlide(pCustomLayout)
            For Each ph In pCustomLayout.Shapes.Items
                ph.CopyTo(s.Shapes)
            Next
            Insert(index, s)
            Return s
        End Function

        Friend Function NewSlide(layout As CustomLayout) As Slide
            Dim p = Pres
            Dim s As New Slide With {.ParentObject = p}
            s.SlideIdValue = p.NextSlideId
            p.NextSlideId += 1
            s.CustomLayout = layout
            ' The background: a shape of its own (not among the slide's shapes), filled in the theme's background colour.
            Dim bg As New Shape With {.ParentObject = s, .Name = "Background"}
            bg.Fill.Solid()
            bg.Fill.ForeColor.ObjectThemeColor = MsoThemeColorIndex.msoThemeColorBackground1
            s.Background = ShapeRange.Create(s, {bg})
            Return s
        End Function

        Friend Sub Insert(index As Integer, s As Slide)
            ' An index below 1 or above the slide count appends the slide at the end. For example,
            ' with 3 slides an index of 0 or 9 puts the new slide at position 4. PowerPoint raises
            ' an error for an index outside 1 to count + 1.
            InnerList.Insert(If(index < 1 OrElse index > InnerList.Count, InnerList.Count, index - 1), s)
            Pres.SectionProperties.Place(s)
            Pres.Saved = MsoTriState.msoFalse
        End Sub

        Public Function FindBySlideID(slideID As Integer) As Slide
            Dim s = InnerList.Cast(Of Slide)().FirstOrDefault(Function(x) x.SlideID = slideID)
            If s Is Nothing Then Throw New COMException("Slides.FindBySlideID : Item not found.")
            Return s
        End Function

        ''' <summary>Slides by index, name, or an array of them; no argument: all slides.</summary>
        Public Function Range(index As Object) As SlideRange
            Dim list As New List(Of Slide)
            If index Is Nothing Then
                list.AddRange(InnerList.Cast(Of Slide)())
            ElseIf TypeOf index Is Array AndAlso Not TypeOf index Is String Then
                For Each i In DirectCast(index, Array)
                    list.Add(Item(i))
                Next
            Else
                list.Add(Item(index))
            End If
            Return SlideRange.Create(Pres, list)
        End Function

        Public Function Range() As SlideRange
            Return Range(Nothing)
        End Function

        ''' <summary>Pastes the slides on the clipboard at index (after the last slide when -1); returns them.</summary>
        Public Function Paste(Optional index As Integer = -1) As SlideRange
            Dim app = FindParent(Of _Application)()
            If app.Clipboard.Slides Is Nothing Then Throw New COMException("Slides.Paste : Invalid request.  Clipboard is empty or contains data which may not be pasted here.")
            Dim added As New List(Of Slide)
            Dim pos = If(index < 1, InnerList.Count + 1, index)
            For Each src In app.Clipboard.Slides
                Dim s = src.CopyInto(Me)
                Insert(pos, s)
                pos += 1
                added.Add(s)
            Next
            Return SlideRange.Create(Pres, added)
        End Function

        Public Function InsertFromFile(fileName As String, index As Integer, slideStart As Object, slideEnd As Object) As Integer
            Return PptxFile.InsertSlides(Pres, System.IO.Path.GetFullPath(fileName), index,
                                         If(slideStart Is Nothing, 1, CInt(slideStart)), If(slideEnd Is Nothing, -1, CInt(slideEnd)))
        End Function

        Public Function InsertFromFile(fileName As String, index As Integer) As Integer
            Return InsertFromFile(fileName, index, 1, -1)
        End Function
    End Class

    Partial Public Class _Slide
        Friend SlideIdValue As Integer

        Friend ReadOnly Property Pres As _Presentation
            Get
                Return FindParent(Of _Presentation)()
            End Get
        End Property

        Public ReadOnly Property SlideID As Integer
            Get
                Return SlideIdValue
            End Get
        End Property

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return Pres.Slides.InnerList.IndexOf(Me) + 1
            End Get
        End Property

        Public ReadOnly Property SlideNumber As Integer
            Get
                Return SlideIndex
            End Get
        End Property

        Friend Notes As Slide

        ''' <summary>The notes page, made when first asked for as PowerPoint does: the slide image and a body placeholder for the notes.</summary>
        Public ReadOnly Property NotesPage As SlideRange
            Get
                If Notes Is Nothing Then
                    Notes = New Slide With {.ParentObject = Me}
                    Dim img = Notes.Shapes.AddPlaceholder(PpPlaceholderType.ppPlaceholderTitle, 72, 54, 396, 222.75F)
                    img.Name = "Slide Image Placeholder 1"
                    img.HasTextFrame = MsoTriState.msoFalse
                    Dim body = Notes.Shapes.AddPlaceholder(PpPlaceholderType.ppPlaceholderBody, 54, 342, 432, 324)
                    body.Name = "Notes Placeholder 2"
                    body.TextStore.EndFormat.Size = 12
                    body.TextStore.Paras(0).BulletVisible = False
                End If
                Return SlideRange.Create(Pres, {Notes})
            End Get
        End Property

        Public ReadOnly Property HasNotesPage As MsoTriState
            Get
                Return If(Notes Is Nothing, MsoTriState.msoFalse, MsoTriState.msoTrue)
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return "Slide" & SlideIdValue
            End Get
        End Property

        ''' <summary>The layout's kind, from the name Slides.Add gives each kind; any other layout is a custom one.</summary>
        Public ReadOnly Property Layout As PpSlideLayout
            Get
                Select Case CustomLayout?.Name
                    Case "Title Slide" : Return PpSlideLayout.ppLayoutTitle
                    Case "Title and Content" : Return PpSlideLayout.ppLayoutText
                    Case "Title Only" : Return PpSlideLayout.ppLayoutTitleOnly
                    Case "Blank" : Return PpSlideLayout.ppLayoutBlank
                    Case "Two Content" : Return PpSlideLayout.ppLayoutTwoObjects
                    Case Else : Return PpSlideLayout.ppLayoutCustom
                End Select
            End Get
        End Property

        ''' <summary>Setting it moves the slide to the design's layout of the same name (or its first). The stand-in holds one
        ''' design a presentation: a design of another presentation brings its theme (colours and fonts) to this one's.</summary>
        Public Property Design As Design
            Get
                Return If(CustomLayout?.Design, Pres.Designs.Item(1))
            End Get
            Set(value As Design)
                Dim from = value.FindParent(Of _Presentation)()
                If from IsNot Nothing AndAlso from IsNot Pres Then
                    Dim theme = Pres.SlideMaster.Theme, source = value.SlideMaster.Theme
                    For i = 1 To 12
                        theme.ThemeColorScheme.Colors(CType(i, MsoThemeColorSchemeIndex)).RGB = source.ThemeColorScheme.Colors(CType(i, MsoThemeColorSchemeIndex)).RGB
                    Next
                    theme.ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name = source.ThemeFontScheme.MajorFont(MsoFontLanguageIndex.msoThemeLatin).Name
                    theme.ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name = source.ThemeFontScheme.MinorFont(MsoFontLanguageIndex.msoThemeLatin).Name
                    value = Pres.Designs.Item(1)
                End If
                Dim name = CustomLayout?.Name
                Dim layouts = value.SlideMaster.CustomLayouts
                Dim match As CustomLayout = Nothing
                For i = 1 To layouts.Count
                    If layouts(i).Name = name Then match = layouts(i) : Exit For
                Next
                CustomLayout = If(match, layouts(1))
            End Set
        End Property

        ''' <summary>A copy of this slide (shapes, tags, layout) in the given slide collection, not yet placed.</summary>
        Friend Function CopyInto(target As Slides) As Slide
            Dim tp = target.FindParent(Of _Presentation)()
            Dim layout = If(tp Is Pres, CustomLayout, tp.LayoutByName(If(CustomLayout?.Name, "Blank")))
            Dim s = target.NewSlide(layout)
            For Each shp In Shapes.Items
                shp.CopyTo(s.Shapes)
            Next
            For i = 1 To Tags.Count
                s.Tags.Add(Tags.Name(i), Tags.Value(i))
            Next
            If Notes IsNot Nothing Then
                s.Notes = New Slide With {.ParentObject = s}
                For Each shp In Notes.Shapes.Items
                    shp.CopyTo(s.Notes.Shapes)
                Next
            End If
            Return s
        End Function

        Public Function Duplicate() As SlideRange
            Dim s = CopyInto(Pres.Slides)
            Pres.Slides.Insert(SlideIndex + 1, s)
            Return SlideRange.Create(Pres, {s})
        End Function

        Public Sub Delete()
            Pres.Slides.InnerList.Remove(Me)
            Pres.Saved = MsoTriState.msoFalse
        End Sub

        Public Sub MoveTo(toPos As Integer)
            Dim slides = Pres.Slides
            slides.InnerList.Remove(Me)
            ' A toPos outside the valid range is clamped to the nearest end instead of failing.
            ' PowerPoint raises an "Integer out of range" error for a position outside 1 to the
            ' slide count.
            slides.InnerList.Insert(Math.Max(0, Math.Min(toPos - 1, slides.InnerList.Count)), Me)
            Pres.SectionProperties.Place(Me)
        End Sub

        Public Sub Copy()
            FindParent(Of _Application)().Clipboard.SetSlides({DirectCast(Me, Slide)})
        End Sub

        Public Sub Cut()
            Copy()
            Delete()
        End Sub

        ''' <summary>Selects the slide in the presentation's window.</summary>
        Public Sub [Select]()
            Dim w = Pres.Windows.InnerList.Cast(Of DocumentWindow)().FirstOrDefault()
            If w IsNot Nothing Then w.Selection.SetSlides({DirectCast(Me, Slide)}, True)
        End Sub
    End Class

    Partial Public Class SlideRange
        Friend Shared Function Create(pres As _Presentation, slides As IEnumerable(Of Slide)) As SlideRange
            Dim r As New SlideRange With {.ParentObject = pres}
            r.Items.AddRange(slides)
            Return r
        End Function

        Public ReadOnly Property Shapes As Shapes
            Get
                Return Items(0).Shapes
            End Get
        End Property

        Public ReadOnly Property SlideIndex As Integer
            Get
                Return Items(0).SlideIndex
            End Get
        End Property

        Public ReadOnly Property SlideNumber As Integer
            Get
                Return Items(0).SlideNumber
            End Get
        End Property

        Public ReadOnly Property SlideID As Integer
            Get
                Return Items(0).SlideID
            End Get
        End Property

        Public ReadOnly Property Tags As Tags
            Get
                Return Items(0).Tags
            End Get
        End Property

        Public Sub Copy()
            FindParent(Of _Application)().Clipboard.SetSlides(Items)
        End Sub

        ''' <summary>Moves the slides, in the range's order, so that the first is at toPos (or as near the end as they fit).</summary>
        Public Sub MoveTo(toPos As Integer)
            Dim list = FindParent(Of _Presentation)().Slides.InnerList
            For Each s In Items
                list.Remove(s)
            Next
            list.InsertRange(Math.Max(0, Math.Min(toPos - 1, list.Count)), Items)
            For Each s In Items
                s.Section = Nothing
                s.Pres.SectionProperties.Place(s)
            Next
        End Sub

        ''' <summary>The notes pages of the range's slides.</summary>
        Public ReadOnly Property NotesPage As SlideRange
            Get
                Return Create(FindParent(Of _Presentation)(), Items.Select(Function(s) s.NotesPage.Items(0)).ToList())
            End Get
        End Property

        Public ReadOnly Property HasNotesPage As MsoTriState
            Get
                Return If(Items.All(Function(s) s.HasNotesPage = MsoTriState.msoTrue), MsoTriState.msoTrue, MsoTriState.msoFalse)
            End Get
        End Property

        Public Sub Delete()
            For Each s In Items
                s.Delete()
            Next
        End Sub

        Public Function Duplicate() As SlideRange
            Dim p = FindParent(Of _Presentation)()
            Return Create(p, Items.Select(Function(s) s.Duplicate().Items(0)).ToList())
        End Function

        Public Sub [Select]()
            Dim p = FindParent(Of _Presentation)()
            Dim w = p.Windows.InnerList.Cast(Of DocumentWindow)().FirstOrDefault()
            If w IsNot Nothing Then w.Selection.SetSlides(Items, True)
        End Sub
    End Class

    ''' <summary>The model's clipboard: copies of slides or shapes, or text (and the deck they were copied from).</summary>
    Friend Class ModelClipboard
        Public Source As _Presentation
        Public Slides As List(Of Slide)
        Public Shapes As List(Of Shape)
        Public Text As String

        Public Sub SetSlides(src As IEnumerable(Of Slide))
            Dim holder = New Presentation
            holder.InitDefaults()
            Slides = src.Select(Function(s) s.CopyInto(holder.Slides)).ToList()
            Source = src.Select(Function(s) s.Pres).FirstOrDefault()
            Shapes = Nothing
            Text = Nothing
        End Sub

        Public Sub SetShapes(src As IEnumerable(Of Shape))
            Dim holder As New Slide
            Shapes = src.Select(Function(s) s.CopyTo(holder.Shapes)).ToList()
            Source = src.Select(Function(s) s.FindParent(Of _Presentation)()).FirstOrDefault()
            Slides = Nothing
            Text = Nothing
        End Sub

        Public Sub SetText(t As String)
            Text = t
            Slides = Nothing
            Shapes = Nothing
        End Sub
    End Class

End Namespace
