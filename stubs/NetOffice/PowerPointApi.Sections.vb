' Stand-in for PowerPoint's sections behind NetOffice 1.7.3 PowerPointApi.SectionProperties and Slide.sectionIndex:
' a presentation's sections in order, each holding a run of its slides (once a deck has sections, every slide is in
' one). A slide added or moved joins the section of the slide before it (the first section at the top) unless its own
' still fits there; a deleted slide leaves its section, which may stay empty. Kept in the .pptx as p14:sectionLst.

Imports System.Xml.Linq

Namespace NetOffice.PowerPointApi

    Friend Class SlideSection
        Public Name As String
        Public ID As String = Guid.NewGuid().ToString("B").ToUpperInvariant()
    End Class

    Partial Public Class _Slide
        Friend Section As SlideSection

        ''' <summary>The index of the slide's section; 0 when the presentation has no sections.</summary>
        Public ReadOnly Property sectionIndex As Integer
            Get
                Return Pres.SectionProperties.Items.IndexOf(Section) + 1
            End Get
        End Property
    End Class

    Partial Public Class SectionProperties
        Friend ReadOnly Items As New List(Of SlideSection)
        Private Shared ReadOnly NsP14 As XNamespace = "http://schemas.microsoft.com/office/powerpoint/2010/main"

        Private ReadOnly Property Slides As List(Of _Slide)
            Get
                Return FindParent(Of _Presentation)().Slides.InnerList.Cast(Of _Slide)().ToList()
            End Get
        End Property

        Private Function Item(sectionIndex As Integer) As SlideSection
            Return DirectCast(PickItem(Items, sectionIndex), SlideSection)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property

        Public Function Name(sectionIndex As Integer) As String
            Return Item(sectionIndex).Name
        End Function

        Public Function SectionID(sectionIndex As Integer) As String
            Return Item(sectionIndex).ID
        End Function

        Public Function SlidesCount(sectionIndex As Integer) As Integer
            Dim sec = Item(sectionIndex)
            Return Slides.Where(Function(s) s.Section Is sec).Count()
        End Function

        ''' <summary>The index of the section's first slide; -1 when it has none.</summary>
        Public Function FirstSlide(sectionIndex As Integer) As Integer
            Dim sec = Item(sectionIndex)
            Dim i = Slides.FindIndex(Function(s) s.Section Is sec)
            Return If(i < 0, -1, i + 1)
        End Function

        Public Sub Rename(sectionIndex As Integer, sectionName As String)
            Item(sectionIndex).Name = sectionName
        End Sub

        ''' <summary>A new section beginning at the slide, with the slides after it in the slide's section; in a deck
        ''' without sections the slides before it go into a "Default Section". Returns the new section's index.</summary>
        Public Function AddBeforeSlide(slideIndex As Integer, sectionName As String) As Integer
            Dim list = Slides
            Dim first = DirectCast(PickItem(list, slideIndex), _Slide)
            If Items.Count = 0 AndAlso slideIndex > 1 Then
                Items.Add(New SlideSection With {.Name = "Default Section"})
                list.ForEach(Sub(s) s.Section = Items(0))
            End If
            Dim old = first.Section
            Dim sec As New SlideSection With {.Name = sectionName}
            Items.Insert(Items.IndexOf(old) + 1, sec)
            For i = slideIndex - 1 To list.Count - 1
                If list(i).Section IsNot old Then Exit For
                list(i).Section = sec
            Next
            Return Items.IndexOf(sec) + 1
        End Function

        ''' <summary>Removes the section: its slides are deleted, or join the section before it (the next one for the
        ''' first).</summary>
        Public Sub Delete(sectionIndex As Integer, deleteSlides As Boolean)
            Dim sec = Item(sectionIndex)
            Items.Remove(sec)
            Dim into = If(Items.Count = 0, Nothing, Items(Math.Max(0, sectionIndex - 2)))
            For Each s In Slides.Where(Function(x) x.Section Is sec)
                If deleteSlides Then s.Delete() Else s.Section = into
            Next
        End Sub

        ''' <summary>Moves the section with its slides to position toPos among the sections.</summary>
        Public Sub Move(sectionIndex As Integer, toPos As Integer)
            Dim sec = Item(sectionIndex)
            Items.Remove(sec)
            Items.Insert(Math.Max(0, Math.Min(toPos - 1, Items.Count)), sec)
            Dim ordered = Slides.OrderBy(Function(s) Items.IndexOf(s.Section)).ToList()
            With FindParent(Of _Presentation)().Slides.InnerList
                .Clear()
                .AddRange(ordered)
            End With
        End Sub

        ''' <summary>Puts a slide just added or moved into a section: its own while it fits between its neighbours',
        ''' else that of the slide before it (the first section at the top).</summary>
        Friend Sub Place(s As _Slide)
            If Items.Count = 0 Then
                s.Section = Nothing
                Return
            End If
            Dim list = Slides, i = list.IndexOf(s)
            Dim lo = If(i > 0, Items.IndexOf(list(i - 1).Section), 0)
            Dim hi = If(i < list.Count - 1, Items.IndexOf(list(i + 1).Section), Items.Count - 1)
            Dim own = Items.IndexOf(s.Section)
            If own < lo OrElse own > hi Then s.Section = Items(lo)
        End Sub

        ''' <summary>The presentation's p:ext holding its p14:sectionLst (Nothing when it has no sections).</summary>
        Friend Function ToXml() As XElement
            If Items.Count = 0 Then Return Nothing
            Dim lst As New XElement(NsP14 + "sectionLst", New XAttribute(XNamespace.Xmlns + "p14", NsP14))
            For Each sec In Items
                lst.Add(New XElement(NsP14 + "section", New XAttribute("name", sec.Name), New XAttribute("id", sec.ID),
                    New XElement(NsP14 + "sldIdLst", Slides.Where(Function(s) s.Section Is sec).Select(Function(s) New XElement(NsP14 + "sldId", New XAttribute("id", s.SlideID))))))
            Next
            Return New XElement(XName.Get("ext", "http://schemas.openxmlformats.org/presentationml/2006/main"), New XAttribute("uri", "{521415D9-36F7-43E2-AB2F-B90AF26B5E84}"), lst)
        End Function

        ''' <summary>Reads the sections of a presentation's XML, after its slides.</summary>
        Friend Sub FromXml(presXml As XElement)
            Dim list = Slides
            For Each x In presXml.Descendants(NsP14 + "section")
                Dim sec As New SlideSection With {.Name = CStr(x.Attribute("name"))}
                If x.Attribute("id") IsNot Nothing Then sec.ID = CStr(x.Attribute("id"))
                Items.Add(sec)
                For Each id In x.Descendants(NsP14 + "sldId")
                    Dim s = list.FirstOrDefault(Function(o) o.SlideID = CInt(id.Attribute("id")))
                    If s IsNot Nothing Then s.Section = sec
                Next
            Next
        End Sub
    End Class

End Namespace
