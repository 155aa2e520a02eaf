' Keeps a border window aligned around a PowerPoint shape, in screen coordinates. Setting Shape or
' Thickness calls AssignScreenPosition. It converts the shape's rotated bounds, or the whole slide
' when there is no shape, from points to screen pixels. It pads the result by Thickness and
' divides it by CommonBL.GetScaledSize(1.0). The result goes into ScreenCoords and into Width,
' Height, Left and Top. The first call only starts a 20 ms timer; each later tick runs the
' conversion again and copies changed values onto Window. Tracking stops when the active pane
' leaves slide editing, when the window is hidden or missing, or on any error.
Imports System.Drawing
Imports DocumentFormat.OpenXml.Drawing
Imports NetOffice.PowerPointApi.Enums
Imports QuaveVan.Types
Imports System.Threading
Imports System.Windows.Media
Imports NetOffice.PowerPointApi

Namespace MarchingAnts
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MarchingAntsViewModel

    Inherits ViewModelBase

    Private _backgroundColor As New System.Drawing.SolidBrush(System.Drawing.Color.Orange)
    Public Property MyBackgroundColor As System.Drawing.SolidBrush
        Get
            Return _backgroundColor
        End Get
        Set(value As System.Drawing.SolidBrush)
            _backgroundColor = value
            Me.OnPropertyChanged("MyBackgroundColor")
        End Set
    End Property

    Private _shape As NetOffice.PowerPointApi.Shape
    Public Property Shape As NetOffice.PowerPointApi.Shape
        Get
            Return _shape
        End Get
        Set(value As NetOffice.PowerPointApi.Shape)
            _shape = value
            ' Setting Nothing stores it but skips the recompute and all notifications, so bound
            ' views keep the previous rectangle.
            If _shape Is Nothing Then Exit Property
            ' The position is computed before the notifications fire, so listeners read the new
            ' values.
            AssignScreenPosition()
            Me.OnPropertyChanged("Shape")
            Me.OnPropertyChanged("ScreenCoords")
            Me.OnPropertyChanged("Width")
            Me.OnPropertyChanged("Left")
            Me.OnPropertyChanged("Top")
            Me.OnPropertyChanged("Height")
        End Set
    End Property

    ''' <summary>
    ''' Width, Height, Left and Top write into this rectangle. After AssignScreenPosition it
    ''' therefore holds the scaled values, not the raw pixel values that were assigned to
    ''' ScreenCoords.
    ''' </summary>
    Private _rc As New ShapeExtensions.RectangleSingle()
    Public Property ScreenCoords As ShapeExtensions.RectangleSingle
        Get
            Return _rc
        End Get
        Set(value As ShapeExtensions.RectangleSingle)
            _rc = value
            Me.OnPropertyChanged("ScreenCoords")
            Me.OnPropertyChanged("Width")
            Me.OnPropertyChanged("Left")
            Me.OnPropertyChanged("Top")
            Me.OnPropertyChanged("Height")
        End Set
    End Property
    ''' <summary>
    ''' Each of these four setters raises only its own name; none of them raises ScreenCoords, even
    ''' though it changes _rc.
    ''' </summary>
    Public Property Width As Single
        Get
            Return _rc.Width
        End Get
        Set(value As Single)
            _rc.Width = value
            Me.OnPropertyChanged("Width")
        End Set
    End Property
    Public Property Height As Single
        Get
            Return _rc.Height
        End Get
        Set(value As Single)
            _rc.Height = value
            Me.OnPropertyChanged("Height")
        End Set
    End Property
    Public Property Left As Single
        Get
            Return _rc.Left()
        End Get
        Set(value As Single)
            _rc.Left = value
            Me.OnPropertyChanged("Left")
        End Set
    End Property
    Public Property Top As Single
        Get
            Return _rc.Top()
        End Get
        Set(value As Single)
            _rc.Top = value
            Me.OnPropertyChanged("Top")
        End Set
    End Property
    Private _thickness As Single = 2.0
    Public Property Thickness As Single
        Get
            Return _thickness
        End Get
        Set(value As Single)
            _thickness = value
            ' The padding depends on the thickness, so the bounds are computed again; for example,
            ' 2 to 4 widens the window by 4 pixels before scaling.
            AssignScreenPosition()
            Me.OnPropertyChanged("Thickness")
        End Set
    End Property
    Private _fixed As Boolean
    Public Property Fixed As Boolean
        Get
            Return _fixed
        End Get
        Set(value As Boolean)
            _fixed = value
            Me.OnPropertyChanged("Fixed")
        End Set
    End Property
    Private _listOfShapes As List(Of NetOffice.PowerPointApi.Shape)
    Public Property ListOfShapes As List(Of NetOffice.PowerPointApi.Shape)
        Get
            Return _listOfShapes
        End Get
        Set(value As List(Of NetOffice.PowerPointApi.Shape))
            _listOfShapes = value
            Me.OnPropertyChanged("ListOfShapes")
        End Set
    End Property
    ''' <summary>
    ''' WithEvents lets Window_MouseDown handle this window's MouseDown.
    ''' </summary>
    Public WithEvents Window As MarchingAntsWindow
    ''' <summary>
    ''' Stays False until the first AssignScreenPosition creates the timer; until then ticks do
    ''' nothing.
    ''' </summary>
    Private IsInitiated As Boolean
    Private _timerReposition As System.Windows.Forms.Timer
    Protected Friend Sub TrackShapePositionEnd()
        ' This only stops the timer; the timer object and its handler stay in place.
        If _timerReposition IsNot Nothing AndAlso _timerReposition.Enabled Then _timerReposition.Stop()
    End Sub
    Protected Friend Sub TrackShapePositionStart()
        ' Each call creates a new timer. A Forms timer ticks on the message loop of the thread
        ' that created it, so Tick runs on that UI thread.
        _timerReposition = New System.Windows.Forms.Timer With {
            .Interval = 20,
            .Enabled = True
        }
        AddHandler _timerReposition.Tick, AddressOf TimerReposition_Tick
    End Sub
    Private Sub TimerReposition_Tick(sender As Object, e As EventArgs)
        Try
            If Not IsInitiated Then Exit Try
            If Window Is Nothing Then
                TrackShapePositionEnd()
                Exit Try
            End If
            Dim IsChanged As Boolean = False
            Dim b As Integer = Appl.ActiveWindow.Panes.Count
            ' Panes are indexed from 1. Only the active pane's view type is checked.
            For i As Integer = 1 To b
                If CBool(Appl.ActiveWindow.Panes(i).Active) Then
                    Select Case Appl.ActiveWindow.Panes(i).ViewType
                        ' Slide, slide master and master thumbnail views fall through and keep
                        ' tracking. Notes page, sorter and thumbnail views end tracking and close
                        ' the window.
                        Case PpViewType.ppViewSlide
                        Case PpViewType.ppViewSlideMaster
                        Case PpViewType.ppViewMasterThumbnails
                        Case PpViewType.ppViewNotesPage, PpViewType.ppViewSlideSorter, PpViewType.ppViewThumbnails
                            IsChanged = True
                            Exit For
                    End Select
                End If
            Next
            If IsChanged Then
                TrackShapePositionEnd()
                ' Window still refers to the closed window, so later ticks or calls can reach it.
                Window.Close()
                Exit Try
            End If
            AssignScreenPosition()
            ' A hidden window stops tracking. Showing it again does not restart the timer.
            If Window.Visibility = System.Windows.Visibility.Hidden Then
                TrackShapePositionEnd()
                Exit Try
            End If
        Catch ex As System.Exception
            ' Any error from the PowerPoint calls or the window ends tracking quietly, with no
            ' retry.
            TrackShapePositionEnd()
        End Try
    End Sub
    Protected Friend Sub AssignScreenPosition()
        Dim activeWindow = Appl.ActiveWindow
        ' These hold the screen pixel of point 0. Subtracting them turns converted widths into
        ' lengths. For example, if X(0)=100 and X(200)=500, a 200 pt wide shape with thickness 2
        ' gives 500+4-100 = 404 px.
        Dim ScreenOffset_X As Integer = 0
        Dim ScreenOffset_Y As Integer = 0
        Try
            Dim b As Integer = Appl.ActiveWindow.Panes.Count
            For i As Integer = 1 To b
                If CBool(Appl.ActiveWindow.Panes(i).Active) Then
                    Select Case Appl.ActiveWindow.Panes(i).ViewType
                        Case PpViewType.ppViewSlide, PpViewType.ppViewNormal
                            ScreenOffset_X = activeWindow.PointsToScreenPixelsX(0)
                            ScreenOffset_Y = activeWindow.PointsToScreenPixelsY(0)
                        ' Any other active view is switched to normal view. The window is closed
                        ' and the timer stopped, but the offsets are still read and the rest of
                        ' the method still runs.
                        Case Else
                            Appl.ActiveWindow.ViewType = PpViewType.ppViewNormal
                            If Me.Window IsNot Nothing Then Me.Window.Close()
                            If _timerReposition IsNot Nothing Then
                                _timerReposition.Stop()
                            End If
                            ScreenOffset_X = activeWindow.PointsToScreenPixelsX(0)
                            ScreenOffset_Y = activeWindow.PointsToScreenPixelsY(0)
                    End Select
                End If
            Next
        Catch ex As System.Exception
            Dim b As Integer = Appl.ActiveWindow.Panes.Count
            For i As Integer = 1 To b
                If CBool(Appl.ActiveWindow.Panes(i).Active) Then
                    Select Case Appl.ActiveWindow.Panes(i).ViewType
                        Case PpViewType.ppViewNotesPage, PpViewType.ppViewNormal
                        Case Else
                    End Select
                End If
            Next
            ' On failure, the second pane is activated and the offsets are read again. If this
            ' also throws, the exception leaves the method, and a tick's Catch then stops
            ' tracking.
            Appl.ActiveWindow.Panes(2).Activate()
            ScreenOffset_X = activeWindow.PointsToScreenPixelsX(0)
            ScreenOffset_Y = activeWindow.PointsToScreenPixelsY(0)
        End Try
        Dim scale As Single = CommonBL.GetScaledSize(1.0)
        ' An X offset below -200 leaves every coordinate unchanged.
        If ScreenOffset_X < -200 Then Exit Sub
        Dim rc As ShapeExtensions.RectangleSingle
        If Not Me.Shape Is Nothing Then
            ' The bounds are in points. With no shape, the full slide from (0, 0) is used.
            rc = Me.Shape.RotatedCoords
        Else
            rc = New ShapeExtensions.RectangleSingle With {
                .Top = 0,
                .Left = 0,
                .Height = Appl.ActivePresentation.PageSetup.SlideHeight,
                .Width = Appl.ActivePresentation.PageSetup.SlideWidth
            }
        End If
        ' Left and Top move outward by Thickness, and each size grows by Thickness on both sides.
        ' This padding is applied in pixels, before the division by scale.
        Dim coords As New ShapeExtensions.RectangleSingle With {
            .Left = activeWindow.PointsToScreenPixelsX(rc.Left) - Me.Thickness,
            .Top = activeWindow.PointsToScreenPixelsY(rc.Top) - Me.Thickness,
            .Width = activeWindow.PointsToScreenPixelsX(rc.Width) + Me.Thickness * 2 - ScreenOffset_X,
            .Height = activeWindow.PointsToScreenPixelsY(rc.Height) + Me.Thickness * 2 - ScreenOffset_Y
        }
        Me.ScreenCoords = coords
        ' For example, a width of 404 with scale 2 stores Width 202.
        Me.Width = coords.Width / scale
        Me.Height = coords.Height / scale
        Me.Left = coords.Left / scale
        Me.Top = coords.Top / scale
        ' The first call starts tracking instead of moving the window. It returns even when a
        ' timer already exists.
        If Not Me.IsInitiated Then
            If Me._timerReposition Is Nothing Then
                TrackShapePositionStart()
                Me.IsInitiated = True
            End If
            Exit Sub
        End If
        ' The window must be loaded before its position can be written.
        If Window Is Nothing OrElse Not Me.Window.IsLoaded Then Exit Sub
        If Window.IsVisible AndAlso Window.Visibility = System.Windows.Visibility.Visible Then
            ' Only values that differ are written, so a shape that has not moved causes no window
            ' updates.
            If Window.Top <> Me.Top Then Window.Top = Me.Top
            If Window.Left <> Me.Left Then Window.Left = Me.Left
            If Window.Height <> Me.Height Then Window.Height = Me.Height
            If Window.Width <> Me.Width Then Window.Width = Me.Width
        Else
            ' A window that is not visible stops the timer. It is not Nothing here, because
            ' IsInitiated is set only after the timer is created.
            _timerReposition.Stop()
        End If
    End Sub
    Private Sub Window_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles Window.MouseDown

    End Sub
End Class
End Namespace
