' A WPF window that shows briefly and then closes itself. When it loads it removes itself from
' Alt+Tab and starts a 20-second Windows Forms timer; the timer's first tick hides and closes the
' window. Any mouse press closes it sooner. IsClosed lets owners tell a closed window apart from
' one that is only hidden. MyBackgroundColor raises PropertyChanged so bindings can follow it.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Interop
Imports System.Runtime.InteropServices

Namespace MarchingAnts
<ComVisible(False)>
Public Class MarchingAntsWindow
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Set only in OnClosed and never cleared, because a closed Window cannot be shown again.
    ''' </summary>
    Dim _isClosed As Boolean
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public ReadOnly Property IsClosed As Boolean
        Get
            Return _isClosed
        End Get
    End Property

    ''' <summary>
    ''' The flag is set after the base call, so handlers of the Closed event still read IsClosed as
    ''' False.
    ''' </summary>
    Protected Overrides Sub OnClosed(e As System.EventArgs)
        MyBase.OnClosed(e)
        _isClosed = True
    End Sub
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


    ''' <summary>
    ''' DataContext must already hold a MarchingAntsViewModel when Loaded fires: another type makes
    ''' CType throw, and Nothing fails at vm.Shape.
    ''' </summary>
    Private Sub FormLoaded(sender As Object, args As RoutedEventArgs) Handles Me.Loaded
        CommonBL.RemoveFromAltTab(Me)
        Dim vm As MarchingAntsViewModel = CType(Me.DataContext, MarchingAntsViewModel)
        Dim aShape As NetOffice.PowerPointApi.Shape = vm.Shape

        ' A Forms.Timer ticks on the UI thread's message loop, so the tick handler can touch the
        ' window directly.
        Dim theTimer As New Forms.Timer()
        theTimer.Interval = 20000 ' 20 seconds before the window closes
        theTimer.Enabled = True
        AddHandler theTimer.Tick, AddressOf Me.TimerClose_Tick

    End Sub

    ''' <summary>
    ''' The timer is stopped first; otherwise it would tick again every 20 seconds.
    ''' </summary>
    Private Sub TimerClose_Tick(sender As Object, e As EventArgs)
        Dim aTimer As Forms.Timer = CType(sender, Forms.Timer)
        aTimer.Stop()
        Me.Visibility = Visibility.Hidden
        Me.Close()
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' PreviewMouseDown tunnels from the window down, so a press anywhere, even on a child
        ' control, reaches the handler that closes the window.
        AddHandler PreviewMouseDown, AddressOf MarchingAntsWindow_PreviewMouseDown
        AddHandler MouseDown, AddressOf MarchingAntsWindow_MouseDown
        AddHandler KeyDown, AddressOf MarchingAntsWindow_KeyDown
        AddHandler LostFocus, AddressOf MarchingAntsWindow_LostFocus
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub PopupWindow_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Me.Close()
    End Sub

    Private Sub MarchingAntsWindow_MouseLeave(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs)
    End Sub

    Private Sub MarchingAntsWindow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs)
    End Sub

    Private Sub MarchingAntsWindow_LostFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
    End Sub

    Private Sub MarchingAntsWindow_PreviewMouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        ' Any mouse press closes the window.
        Me.Close()
    End Sub

    Private Sub MarchingAntsWindow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

    End Sub


    ''' <summary>
    ''' The setter raises PropertyChanged on every assignment, even when the value is unchanged.
    ''' </summary>
    Private _myBackgroundColor As System.Drawing.Brush
    Public Property MyBackgroundColor As System.Drawing.Brush
        Get
            Return _myBackgroundColor

        End Get

        Set(value As System.Drawing.Brush)
            _myBackgroundColor = value
            OnPropertyChanged("MyBackgroundColor")
        End Set
    End Property

End Class
End Namespace
