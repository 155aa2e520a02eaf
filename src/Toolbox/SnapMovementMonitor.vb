Imports NetOffice.PowerPointApi

Namespace Toolbox
    ''' <summary>
    ''' Watches the selected shapes that carry the tag and, once a shape that moved has stood
    ''' still for one poll, hands it to the snap strategy. Polling starts on a selection change
    ''' and stops after IdleStopSeconds without movement.
    ''' </summary>
    Public Class SnapMovementMonitor
        Private ReadOnly app As Application
        Private ReadOnly strategy As ISnapStrategy
        Private ReadOnly tagName As String
        Private ReadOnly tagValue As String
        Private WithEvents pollTimer As Timer
        Private ReadOnly lastPositions As New Dictionary(Of Integer, ShapeExtensions.RectangleSingle)
        Private ReadOnly moving As New HashSet(Of Integer)
        Private lastMovement As Date

        Public Property PollIntervalMs As Integer = 250
        Public Property IdleStopSeconds As Integer = 6
        Public Property MoveTolerancePoints As Single = 0.1F

        ''' <summary>
        ''' A shape is watched when its tag tagName holds tagValue; the value "1" stands for any
        ''' value.
        ''' </summary>
        Public Sub New(app As Application, strategy As ISnapStrategy, tagName As String, tagValue As String)
            Me.app = app
            Me.strategy = strategy
            Me.tagName = tagName
            Me.tagValue = tagValue
        End Sub

        Public Sub WireUp()
            pollTimer = New Timer With {.Interval = PollIntervalMs}
            AddHandler app.WindowSelectionChangeEvent, AddressOf OnSelectionChange
        End Sub

        Private Sub OnSelectionChange(sel As Selection)
            lastPositions.Clear()
            moving.Clear()
            lastMovement = Date.UtcNow
            Poll()
            If lastPositions.Count > 0 Then pollTimer.Start()
        End Sub

        Private Sub pollTimer_Tick(sender As Object, e As EventArgs) Handles pollTimer.Tick
            Poll()
            If (Date.UtcNow - lastMovement).TotalSeconds > IdleStopSeconds Then pollTimer.Stop()
        End Sub

        Private Function IsWatched(shp As Shape) As Boolean
            Dim v As String = shp.Tags(tagName)
            Return v <> "" AndAlso (tagValue = "1" OrElse v = tagValue)
        End Function

        ''' <summary>
        ''' One look at the watched selected shapes: a shape whose place or size changed by more
        ''' than MoveTolerancePoints is moving; a moving shape that kept still is snapped.
        ''' </summary>
        Friend Sub Poll()
            Try
                If Not app.ActiveWindow.Selection.IsShapeOrText Then Exit Sub
                For Each shp As Shape In app.ActiveWindow.Selection.ShapeRange
                    If Not IsWatched(shp) Then Continue For
                    Dim now As New ShapeExtensions.RectangleSingle(shp)
                    Dim last As ShapeExtensions.RectangleSingle = Nothing
                    If lastPositions.TryGetValue(shp.Id, last) Then
                        If Not last.SameSizeLocation(now, MoveTolerancePoints) Then
                            moving.Add(shp.Id)
                            lastMovement = Date.UtcNow
                        ElseIf moving.Remove(shp.Id) Then
                            strategy.Snap(shp)
                            now = New ShapeExtensions.RectangleSingle(shp)
                        End If
                    End If
                    lastPositions(shp.Id) = now
                Next
            Catch ex As Exception
            End Try
        End Sub
    End Class
End Namespace
