' Keeps PowerPoint slides, each wrapped as SlideWithMetadata, in a list and rebuilds that list
' from the active window on demand. Repopulate first records the slide IDs of the current
' selection, then refills the list from either the selection or the whole presentation, flagging
' each slide whose ID was recorded. Where returns a new filtered collection, and the
' selected-slides strategy builds its result with it. SlidesWithMetadata is a separate list holder
' with only an indexer.
Imports NetOffice.PowerPointApi
Imports NetPowerPoint = NetOffice.PowerPointApi

Namespace SlideRelated
    <Runtime.InteropServices.ComVisible(False)>
    Public Class SlideCollection
        Private _Slides As List(Of SlideWithMetadata)

        Public Property Slides As List(Of SlideWithMetadata)
            Get
                Return _Slides
            End Get
            Set(value As List(Of SlideWithMetadata))
                _Slides = value
            End Set
        End Property
        ''' <summary>
        ''' Indexes straight into the list, so an index outside 0 to Count minus one throws just as
        ''' List does.
        ''' </summary>
        Public Default Property Item(index As Integer) As SlideWithMetadata
            Get
                Return Me.Slides(index)
            End Get
            Set(value As SlideWithMetadata)
                Me.Slides(index) = value
            End Set
        End Property

        Sub New()
            _Slides = New List(Of SlideWithMetadata)
        End Sub


        Public Function Count() As Integer
            Return Slides.Count
        End Function
        ''' <summary>
        ''' Builds a new collection around a new list of the matching entries, leaving this list
        ''' untouched; with no matches the result is an empty collection.
        ''' </summary>
        Public Function Where(predicate As Func(Of SlideWithMetadata, Boolean)) As SlideCollection
            If CommonBL.IsMasterSlideView Then
                Return New SlideCollection With {.Slides = Slides.Where(predicate).ToList}
            Else
                Return New SlideCollection With {.Slides = Slides.Where(predicate).ToList}
            End If

        End Function

        Public Sub Repopulate()
            Repopulate(True)
        End Sub
        Public Sub Repopulate(selectedSlides As Boolean)
            Dim oSel = AddinCore.Appl.ActiveWindow.Selection

            If AddinCore.Appl.ActiveWindow.Presentation.Slides.Count > 0 Then
                'Prevent issue with failing proofing if no slides selected (regardless of intent)
                If oSel.SlideRange.Count = 0 Then
                    oSel.SelectView
                End If
            End If

            ' IDs are captured before Slides is cleared, and each rebuilt entry is marked selected
            ' by membership in this list.
            Dim mySlideRange = AddinCore.Appl.ActiveWindow.Selection.SlideRange.ToList
            Dim selectedSlideIDs As New List(Of Integer)
            For Each Slide As NetPowerPoint.Slide In mySlideRange
                selectedSlideIDs.Add(Slide.SlideID)
            Next

            ' Clearing first keeps repeated calls from piling up duplicate entries.
            Slides.Clear()
            If selectedSlides Then
                For Each slide As NetPowerPoint.Slide In AddinCore.Appl.ActiveWindow.Selection.SlideRange
                    ' A slide that throws while being wrapped is skipped silently, so Count can be
                    ' lower than the number of slides walked.
                    Try
                        Slides.Add(New SlideWithMetadata(slide) With {.IsSelected = selectedSlideIDs.Contains(slide.SlideID)})
                    Catch ex As Exception

                    End Try
                Next
            Else
                ' For example, with five slides and IDs 256 and 258 selected, five entries are
                ' added and only those two get IsSelected True.
                For Each slide As NetPowerPoint.Slide In AddinCore.Appl.ActivePresentation.Slides
                    Try
                        Slides.Add(New SlideWithMetadata(slide) With {.IsSelected = selectedSlideIDs.Contains(slide.SlideID)})
                    Catch ex As Exception

                    End Try
                Next
            End If


        End Sub


    End Class

    ''' <summary>
    ''' Holds a list of wrapped slides behind an indexer, but unlike SlideCollection it offers no
    ''' Count, filtering or repopulation.
    ''' </summary>
    <Runtime.InteropServices.ComVisible(False)>
    Public Class SlidesWithMetadata
        Private _Items As List(Of SlideWithMetadata)
        Public Property Items As List(Of SlideWithMetadata)
            Get
                Return _Items
            End Get
            Set(value As List(Of SlideWithMetadata))
                _Items = value
            End Set
        End Property

        Public Default Property Item(index As Integer) As SlideWithMetadata
            Get
                Return Me._Items(index)
            End Get
            Set(value As SlideWithMetadata)
                Me._Items(index) = value
            End Set
        End Property

        Sub New()
            _Items = New List(Of SlideWithMetadata)
        End Sub
    End Class
End Namespace
