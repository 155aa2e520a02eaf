' Builds and queries lookup tables for converting one PowerPoint auto shape type into another,
' tracks source-to-destination cell pairs, and gathers timing figures for a debug report.
' Mapping.SetupConfig fills List with AdjustmentMapping entries and SimilarGroup with one group of
' arrow-like shapes; GetMapping and GetGroupAction then search those tables, so SetupConfig has to
' run first. Mappings keeps an ordered list of cell pairs in which each destination cell appears
' at most once. PerfMonitor keeps its totals in shared dictionaries that AddTime fills only while
' Enabled is True, and OutputDebug formats them as text.
Option Compare Text

Imports QuaveVan.Helpers
Imports NetOffice.OfficeApi
Imports NetOffice.PowerPointApi
Imports System.Web
Imports System.ComponentModel.Design
Imports System.Collections.Generic
Imports DocumentFormat.OpenXml.Bibliography
Imports OpenXmlPowerTools
Imports System.Data.SqlTypes
Imports System.Linq.Expressions
Imports System.Runtime.InteropServices
Imports NetOffice.OfficeApi.Enums
Imports NetOffice

Namespace Features
Partial Public Class Painter


    Partial Public Class Mapping

        ''' <summary>
        ''' Holds a set of shape types that share one action; GetGroupAction reports that action
        ''' when both the source and destination types are in the set.
        ''' </summary>
        <ComVisible(False)>
        Public Class GroupMapping
            Public Property Action As CustomAction
            ''' <summary>
            ''' Starts as an empty list so Contains can be called on a group that was never given
            ''' types.
            ''' </summary>
            Public Property AutoShapeType As List(Of MsoAutoShapeType) = New List(Of MsoAutoShapeType)
        End Class

        ''' <summary>
        ''' Rebuilds both tables from scratch, with one block of Add calls per source type; kls
        ''' holds the source type for each block. Because GetMapping returns the first matching
        ''' entry, the order of these calls decides which entry wins when a pair is listed more than
        ''' once.
        ''' </summary>
        Private Sub SetupConfig()
            ' Each sequence is a three-element integer list that starts with 0, and the same list
            ' object is handed to several entries. Whatever each position means is decided by the
            ' code that reads AdjustmentMapping.Map.
            Dim seq123 As List(Of Integer) = New List(Of Integer) From {0, 1, 0}
            Dim seq123m As List(Of Integer) = New List(Of Integer) From {0, 1, 2}
            ' Filled by Add calls instead of an initializer, with the same result: the list ends
            ' up as 0, 2, 1.
            Dim seq321m As List(Of Integer) = New List(Of Integer)
            seq321m.Add(0)
            seq321m.Add(2)
            seq321m.Add(1)
            Dim seq121 As List(Of Integer) = New List(Of Integer) From {0, 1, 1}
            Dim seq112 As List(Of Integer) = New List(Of Integer) From {0, 0, 1}
            ' Ends up as 0, 0, 2.
            Dim seq112m As List(Of Integer) = New List(Of Integer)
            seq112m.Add(0)
            seq112m.Add(0)
            seq112m.Add(2)
            Dim seq122 As List(Of Integer) = New List(Of Integer) From {0, 2, 2}
            Dim seq132 As List(Of Integer) = New List(Of Integer) From {0, 2, 0}

            ' Clearing first lets a second call replace the entries rather than append copies
            ' after the earlier ones, which would never be returned.
            List.Clear()

            ' Each AdjustmentMapping below reads kls when it is built, so reassigning it later
            ' only affects entries added after the reassignment.
            Dim kls As MsoAutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle
            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})


            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            ' Snip-round rectangle as source. This block is the only one that sends a rounded
            ' source to the one-snip rectangle, using 0, 2, 0.
            kls = MsoAutoShapeType.msoShapeSnipRoundRectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            ' Mapping a shape type to itself still needs an entry, because GetMapping returns
            ' Nothing for any pair it cannot find.
            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})


            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq132})


            ' One-round rectangle as source; its five destinations match the rounded-rectangle
            ' block, including the pairs that use 0, 1, 1.
            kls = MsoAutoShapeType.msoShapeRound1Rectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            kls = MsoAutoShapeType.msoShapeRound2DiagRectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            ' Both two-corner round types, as source, use 0, 1, 2 for the two-corner round
            ' destinations and 0, 1, 0 for the single-corner ones.
            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            kls = MsoAutoShapeType.msoShapeRound2SameRectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRoundedRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeRound2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            ' The snip-round rectangle is the source again. Entries added here come after the
            ' block at the first assignment, so a pair listed in both blocks resolves to the
            ' earlier entry.
            kls = MsoAutoShapeType.msoShapeSnipRoundRectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq112})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq122})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq122})

            ' One-snip rectangle as source; going to the snip-round rectangle uses 0, 0, 1.
            kls = MsoAutoShapeType.msoShapeSnip1Rectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq112})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            ' Both two-snip types, as source, use 0, 1, 2 between themselves, 0, 1, 1 toward the
            ' snip-round rectangle and 0, 0, 1 toward the one-snip rectangle.
            kls = MsoAutoShapeType.msoShapeSnip2SameRectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq112})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            kls = MsoAutoShapeType.msoShapeSnip2DiagRectangle

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnipRoundRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq121})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip1Rectangle,
                     .Action = CustomAction.Map,
                     .Map = seq112})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2SameRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            List.Add(New AdjustmentMapping With {
                     .SourceAutoShapeType = kls,
                     .DestinationAutoShapeType = MsoAutoShapeType.msoShapeSnip2DiagRectangle,
                     .Action = CustomAction.Map,
                     .Map = seq123m})

            ' Exactly one group is registered: the chevron, the pentagon and eight arrow types.
            ' Any two of these, including a type paired with itself, yield ChevronTrigonometry.
            SimilarGroup.Clear()
            SimilarGroup.Add(New GroupMapping With {
                     .Action = CustomAction.ChevronTrigonometry,
                     .AutoShapeType = New List(Of MsoAutoShapeType) From {MsoAutoShapeType.msoShapeChevron,
                                                                          MsoAutoShapeType.msoShapePentagon,
                                                                          MsoAutoShapeType.msoShapeNotchedRightArrow,
                                                                          MsoAutoShapeType.msoShapeRightArrow,
                                                                          MsoAutoShapeType.msoShapeLeftArrow,
                                                                          MsoAutoShapeType.msoShapeUpArrow,
                                                                          MsoAutoShapeType.msoShapeDownArrow,
                                                                          MsoAutoShapeType.msoShapeStripedRightArrow,
                                                                          MsoAutoShapeType.msoShapeLeftRightArrow,
                                                                          MsoAutoShapeType.msoShapeUpDownArrow}})
        End Sub

        ''' <summary>
        ''' None is what GetGroupAction returns when the pair is not covered by a group.
        ''' </summary>
        <ComVisible(False)>
        Public Enum CustomAction
            None
            Map
            ChevronTrigonometry
        End Enum

        ''' <summary>
        ''' The query projects each group to itself when it contains both types and to Nothing
        ''' otherwise, and First takes the value for the first group in SimilarGroup. With the
        ''' single group from SetupConfig, converting a chevron to a right arrow returns
        ''' ChevronTrigonometry, while a chevron to a rounded rectangle returns None.
        ''' </summary>
        Public Function GetGroupAction(sourceAutoShapeType As MsoAutoShapeType, destinationAutoShapeType As MsoAutoShapeType) As CustomAction
            Dim grp = (From m In SimilarGroup
                      Select If(m.AutoShapeType.Contains(sourceAutoShapeType) AndAlso
                      m.AutoShapeType.Contains(destinationAutoShapeType), m, Nothing)).First

            If grp IsNot Nothing Then
                Return grp.Action
            Else
                Return CustomAction.None
            End If
        End Function

        ''' <summary>
        ''' Default property, so callers can write mapping(source, destination). It scans List in
        ''' insertion order and returns the first entry that matches directly, or in reverse when
        ''' that entry is Reversible. For example, a two-corner diagonal round rectangle to a
        ''' rounded rectangle matches the entry holding 0, 1, 0; an unlisted pair returns Nothing.
        ''' </summary>
        Default Public ReadOnly Property GetMapping(sourceAutoShapeType As Object, destinationAutoShapeType As Object) As AdjustmentMapping
            Get
                For i As Integer = 0 To List.Count - 1
                    ' The parameters are Object, so = compares them with the enum values at run
                    ' time.
                    If List(i).SourceAutoShapeType = sourceAutoShapeType AndAlso List(i).DestinationAutoShapeType = destinationAutoShapeType Then
                        Return List(i)
                    End If
                    ' The reverse test runs on the same entry before moving on, so a reversible
                    ' entry earlier in List beats a direct match later in it.
                    If List(i).Reversible AndAlso List(i).SourceAutoShapeType = destinationAutoShapeType AndAlso List(i).DestinationAutoShapeType = sourceAutoShapeType Then
                        Return List(i)
                    End If
                Next
                Return Nothing
            End Get
        End Property
    End Class


    ''' <summary>
    ''' Ordered list of source-to-destination cell pairs, each stored as its own copies of the row
    ''' and column values.
    ''' </summary>
    Protected Friend Class Mappings

        ''' <summary>
        ''' Only Add appends to this list, so indexes keep insertion order.
        ''' </summary>
        Private _lst As New List(Of FromTo)
        ''' <summary>
        ''' The setter replaces a pair without the destination check that Add performs, so it can
        ''' create a second pair with the same destination.
        ''' </summary>
        Default Protected Friend Property lst(ByVal index As Integer) As FromTo
            Get
                Return _lst(index)
            End Get
            Set(ByVal value As FromTo)
                _lst(index) = value
            End Set
        End Property

        Protected Friend Class FromTo
            Public Source As CellReference
            Public Destination As CellReference
            ''' <summary>
            ''' The copy constructor detaches the stored pair from the caller's CellReference
            ''' objects, so later edits to those objects do not change this pair.
            ''' </summary>
            Public Sub New(ByVal src As CellReference, ByVal dest As CellReference)
                Source = New CellReference(src)
                Destination = New CellReference(dest)
            End Sub
        End Class

        Protected Friend Class CellReference
            Public Row As Integer
            Public Col As Integer
            Public Sub New(cellref As CellReference)
                Row = cellref.Row
                Col = cellref.Col
            End Sub
            Public Sub New(row As Integer, col As Integer)
                Me.Row = row
                Me.Col = col
            End Sub
        End Class
        Protected Friend Function Count() As Integer
            Return _lst.Count
        End Function
        ''' <summary>
        ''' A destination can be mapped only once, and the first source wins. Add((1,1),(2,3))
        ''' followed by Add((4,4),(2,3)) keeps only the first pair, and Count stays 1.
        ''' </summary>
        Protected Friend Sub Add(src As CellReference, dest As CellReference)
            If Not AlreadyMapped(dest.Row, dest.Col) Then
                _lst.Add(New FromTo(src, dest))
            End If
        End Sub

        ''' <summary>
        ''' Linear scan over all pairs, so each Add costs time in proportion to the pairs already
        ''' stored.
        ''' </summary>
        Private Function AlreadyMapped(ByVal row As Integer, ByVal col As Integer) As Boolean
            For i As Integer = 0 To _lst.Count - 1
                If _lst(i).Destination.Col = col AndAlso _lst(i).Destination.Row = row Then
                    Return True
                End If
            Next

            Return False
        End Function

    End Class


    ''' <summary>
    ''' All state is Shared, so every caller in the process adds to the same totals. Nothing is
    ''' recorded until Enabled is set to True.
    ''' </summary>
    Protected Friend Class PerfMonitor

        Protected Friend Shared Enabled As Boolean = False

        ''' <summary>
        ''' Three views of the same samples: calls per component, total time per component, and each
        ''' call's own time. The first call is keyed by the bare component name, and later calls by
        ''' the name followed by the call number.
        ''' </summary>
        Protected Friend Shared PerformanceCalls As Dictionary(Of String, Integer)
        Protected Friend Shared PerformanceTime As Dictionary(Of String, Long)
        Protected Friend Shared PerformanceTimes As Dictionary(Of String, Long)

        ''' <summary>
        ''' For example, AddTime("Draw", 5) and then AddTime("Draw", 7) leave a total of 12 for
        ''' "Draw", 2 calls, and per-call entries "Draw" = 5 and "Draw2" = 7.
        ''' </summary>
        Protected Friend Shared Sub AddTime(ByVal component As String, ByVal timeInterval As Long)
            If Not Enabled Then
                Exit Sub
            End If
            ' Only PerformanceTimes is checked; Reset creates all three dictionaries together, so
            ' one check is enough when Reset is the only code that assigns them.
            If PerformanceTimes Is Nothing Then
                Reset()
            End If
            If PerformanceTime.ContainsKey(component) Then
                PerformanceTime(component) += timeInterval
                PerformanceCalls(component) += 1
                ' The call count is incremented before it is appended to the key, so the second
                ' call gets suffix 2. Dictionary.Add rejects an existing key, so a component named
                ' like another component plus a call number would collide with it here.
                PerformanceTimes.Add(component & PerformanceCalls(component), timeInterval)
            Else
                PerformanceTime.Add(component, timeInterval)
                PerformanceCalls.Add(component, 1)
                PerformanceTimes.Add(component, timeInterval)
            End If
        End Sub
        ''' <summary>
        ''' Discards all figures by creating new empty dictionaries; Enabled is left as it is.
        ''' </summary>
        Protected Friend Shared Sub Reset()
            PerformanceCalls = New Dictionary(Of String, Integer)
            PerformanceTime = New Dictionary(Of String, Long)
            PerformanceTimes = New Dictionary(Of String, Long)
        End Sub

        ''' <summary>
        ''' Returns the largest value in the named series, or 0 when the dictionary is Nothing, the
        ''' key is empty, or the series is missing or empty.
        ''' </summary>
        Private Function GetMaxMs(key As String, perfTimes As Dictionary(Of String, List(Of Double))) As Double
            If perfTimes Is Nothing OrElse String.IsNullOrEmpty(key) Then Return 0
            Dim series As List(Of Double) = Nothing
            If perfTimes.TryGetValue(key, series) AndAlso series IsNot Nothing AndAlso series.Count > 0 Then
                Return series.Max()
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Builds a text report between dashed lines: one line per component, ordered by total
        ''' time, then the longest single calls, then a memory snapshot. Times are in whatever unit
        ''' callers pass to AddTime.
        ''' </summary>
        Protected Friend Shared Function OutputDebug(Optional ByVal minMs As Long = 0) As String
            Dim ret As String = "-----------------" & vbCrLf
            If Enabled = False Then
                ret = ret & "PerformanceCapture is not Enabled" & vbCrLf
            Else
                If PerformanceTime IsNot Nothing Then

                    ' Components are sorted by total time, largest first, so the heaviest
                    ' component is listed at the top.
                    Dim sorted As List(Of KeyValuePair(Of String, Long)) = (From pair As KeyValuePair(Of String, Long) In PerformanceTime Order By pair.Value Descending).ToList
                    ' Every individual call is sorted by its own duration. This query is not
                    ' turned into a list, so Count and each index below run it again over
                    ' PerformanceTimes.
                    Dim sorted2 = From pair As KeyValuePair(Of String, Long) In PerformanceTimes Order By pair.Value Descending
                    For i = 0 To sorted.Count - 1
                        Dim key = sorted(i).Key
                        Dim totalTime = sorted(i).Value
                        Dim calls As Integer = 0
                        ' A component with no call count is treated as having 0 calls, which gives
                        ' it an average of 0 instead of a division by zero.
                        If Not PerformanceCalls.TryGetValue(key, calls) Then calls = 0
                        Dim averageMs As Double = If(calls > 0, CDbl(totalTime) / CDbl(calls), 0.0)
                        ' minMs filters on the average per call, not the total; with the default
                        ' of 0, every component is listed.
                        If averageMs >= minMs Then
                            Dim maxms As Long = 0
                            ' The maximum starts from the first call's time under the bare key;
                            ' when that key is absent, it starts at 0.
                            If PerformanceTimes IsNot Nothing AndAlso Not PerformanceTimes.TryGetValue(key, maxms) Then maxms = 0
                            ' Later calls are looked up as key & n for n from 2 to the call count.
                            ' For "Draw" with calls of 5 and 7, this gives an average of 6.0 and a
                            ' maximum of 7.
                            For n As Integer = 2 To calls
                                Dim t As Long = 0
                                If PerformanceTimes IsNot Nothing AndAlso PerformanceTimes.TryGetValue(key & n, t) Then maxms = Math.Max(maxms, t)
                            Next
                            ' The component name is right-aligned in 50 characters, the total in 8
                            ' and the call count in 5, so the columns line up across rows.
                            ret = ret & String.Format("{0,50} Time: {1,8}, Calls:{2,5}, Avg time: {3:0.0}, Max: {4}", key, totalTime, calls, averageMs, maxms) & vbCrLf
                        End If
                    Next
                    ret = ret & vbCrLf
                    ret = ret & "Top calls" & vbCrLf
                    ' Lists at most 50 calls. A first call appears under the bare component name
                    ' and later calls under the name with their number.
                    For i = 0 To Math.Min(50, sorted2.Count) - 1
                        ret = ret & String.Format("{0,50} Time: {1,3}", sorted2(i).Key, sorted2(i).Value) & vbCrLf
                    Next
                End If
                ret = ret & "Memory:" & vbCrLf
                ' Adds whatever MemoryLogger.Capture returns for "POWERPNT" below the timing
                ' tables.
                ret = ret & MemoryLogger.Capture("POWERPNT") & vbCrLf
            End If

            ret = ret & "-----------------" & vbCrLf

            Return ret
        End Function

        Protected Friend Shared Sub OutputDebug(ByVal minMs As Long, keyFilter As String)
            If Enabled Then
                Dim sorted = (From pair As KeyValuePair(Of String, Long) In PerformanceTime Order By pair.Value Descending)
                Dim filtered = sorted.ToDictionary(Function(p) p.Key, Function(p) p.Value).ToList()
                For i = 0 To filtered.Count - 1
                    Dim key = filtered(i).Key
                    Dim totalTime = filtered(i).Value
                    If totalTime / PerformanceCalls(key) >= minMs Then
                        If key.Contains(keyFilter) Then
                        End If
                    End If
                Next
            End If
        End Sub

    End Class


End Class
End Namespace
