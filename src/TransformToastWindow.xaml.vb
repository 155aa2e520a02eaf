' Builds a borderless, topmost, transparent toast window in code with a title, a message and a
' close button, then fades and slides it into place once its content has rendered.
' ToastNotification.PositionToast places the window first, and the entrance slide then runs on a
' TranslateTransform; AnimatePosition later drives that same transform. Closing by the button or
' by a one-shot timer runs a 0.3 s opacity fade. When the fade ends, the window raises
' AnimationCompleted, calls ToastNotification.RemoveToast and closes. OnContentRendered reads
' ToastPosition and Stack, so both need their values before the window is first rendered.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Timers

Public Class TransformToastWindow
    Inherits Window

    ''' <summary>
    ''' Created only when autoCloseSeconds is above zero, otherwise left Nothing. Its Elapsed event
    ''' runs on a thread-pool thread, not the UI thread.
    ''' </summary>
    Private WithEvents CloseTimer As Timer
    Private _autoCloseSeconds As Integer
    ''' <summary>
    ''' Built once in the constructor, and its Completed handler drives the removal and closing of
    ''' the window.
    ''' </summary>
    Private WithEvents FadeOutAnimation As DoubleAnimation
    ''' <summary>
    ''' The border's render transform, so entrance and reposition animations offset the drawn toast
    ''' without moving the window itself.
    ''' </summary>
    Private TranslateTransform As TranslateTransform

    ''' <summary>
    ''' Raised just before the toast is removed from ToastNotification and the window closes.
    ''' </summary>
    Public Event AnimationCompleted()

    ''' <summary>
    ''' Each colour string goes through ColorConverter.ConvertFromString, so text it cannot parse
    ''' makes construction fail. The countdown starts here, at construction, not when the window
    ''' first shows.
    ''' </summary>
    Public Sub New(message As String, title As String, autoCloseSeconds As Integer, position As ToastNotification.ToastPosition,
                   backgroundColor As String, foregroundColor As String, cornerRadius As Integer, stack As Boolean)
        Me._autoCloseSeconds = autoCloseSeconds
        If autoCloseSeconds > 0 Then
            ' The interval is in milliseconds, so 5 seconds gives 5000.0.
            CloseTimer = New Timer(autoCloseSeconds * 1000.0)
            ' With AutoReset off, Elapsed fires once.
            CloseTimer.AutoReset = False
            CloseTimer.Start()
        End If
        Me.Stack = stack

        ' Configure window properties
        WindowStyle = WindowStyle.None
        ' Together with WindowStyle.None and a transparent background, only the rounded border and
        ' its shadow are drawn.
        AllowsTransparency = True
        Background = Brushes.Transparent
        Topmost = True
        ShowInTaskbar = False
        SizeToContent = SizeToContent.WidthAndHeight
        ' The window sizes itself to its content, capped at 400 wide so long messages wrap.
        MaxWidth = 400

        ' Create TranslateTransform for animations
        TranslateTransform = New TranslateTransform()

        ' Create the main border
        Dim border As New Border() With {
            .Background = New SolidColorBrush(CType(ColorConverter.ConvertFromString(backgroundColor), Color)),
            .CornerRadius = New CornerRadius(cornerRadius),
            .Padding = New Thickness(15),
            .Margin = New Thickness(10),
            .Effect = New System.Windows.Media.Effects.DropShadowEffect() With {
                .BlurRadius = 10,
                .ShadowDepth = 5,
                .Opacity = 0.3
            },
            .RenderTransform = TranslateTransform
        }

        ' Create the inner grid
        Dim mainGrid As New Grid()
        ' Row 0 holds the header and row 1 holds the message.
        mainGrid.RowDefinitions.Add(New RowDefinition() With {.Height = GridLength.Auto})
        mainGrid.RowDefinitions.Add(New RowDefinition() With {.Height = GridLength.Auto})

        ' Create header grid for title and close button
        Dim headerGrid As New Grid()
        ' The star column gives the title the remaining width, and the Auto column keeps the close
        ' button at the right edge.
        headerGrid.ColumnDefinitions.Add(New ColumnDefinition() With {.Width = New GridLength(1, GridUnitType.Star)})
        headerGrid.ColumnDefinitions.Add(New ColumnDefinition() With {.Width = GridLength.Auto})

        ' Add title if provided
        If Not String.IsNullOrEmpty(title) Then
            Dim titleBlock As New TextBlock() With {
                .Text = title,
                .FontWeight = FontWeights.Bold,
                .Foreground = New SolidColorBrush(CType(ColorConverter.ConvertFromString(foregroundColor), Color)),
                .Margin = New Thickness(0, 0, 10, 5)
            }
            Grid.SetColumn(titleBlock, 0)
            headerGrid.Children.Add(titleBlock)
        End If

        ' Add close button
        Dim closeButton As New Button() With {
            .Content = "✕",
            .Background = Brushes.Transparent,
            .Foreground = New SolidColorBrush(CType(ColorConverter.ConvertFromString(foregroundColor), Color)),
            .BorderThickness = New Thickness(0),
            .Padding = New Thickness(5, 0, 5, 0),
            .VerticalAlignment = VerticalAlignment.Center,
            .Cursor = Cursors.Hand
        }
        ' A click runs CloseToast, the same path as the timer.
        AddHandler closeButton.Click, AddressOf CloseButton_Click
        Grid.SetColumn(closeButton, 1)
        headerGrid.Children.Add(closeButton)

        ' Create the message TextBlock
        Dim messageBlock As New TextBlock() With {
            .Text = message,
            .TextWrapping = System.Windows.TextWrapping.Wrap,
            .Foreground = New SolidColorBrush(CType(ColorConverter.ConvertFromString(foregroundColor), Color))
        }

        ' Set grid row positions
        Grid.SetRow(headerGrid, 0)
        Grid.SetRow(messageBlock, 1)

        ' Add components to grid
        mainGrid.Children.Add(headerGrid)
        mainGrid.Children.Add(messageBlock)

        ' Set Border's content to the grid
        border.Child = mainGrid

        ' Set Window's content to the border
        Me.Content = border

        ' Initialize the fade-out animation
        FadeOutAnimation = New DoubleAnimation(1, 0, TimeSpan.FromSeconds(0.3))
        ' The fade runs from 1 to 0 over 0.3 s.
        AddHandler FadeOutAnimation.Completed, AddressOf FadeOutAnimation_Completed
    End Sub

    ''' <summary>
    ''' The animation has only a To value, so Y moves from its current animated value to offsetY
    ''' over 0.3 s. It replaces any Y animation already running on the transform.
    ''' </summary>
    Public Sub AnimatePosition(offsetY As Double)
        Dim moveAnimation As New DoubleAnimation(offsetY, TimeSpan.FromSeconds(0.3))
        TranslateTransform.BeginAnimation(TranslateTransform.YProperty, moveAnimation)
    End Sub

    ''' <summary>
    ''' Chooses the slide direction in OnContentRendered and is passed to PositionToast.
    ''' </summary>
    Public Property ToastPosition As ToastNotification.ToastPosition

    Private _Stack As Boolean = True
    ''' <summary>
    ''' Defaults to True, but the constructor always assigns it.
    ''' </summary>
    Public Property Stack As Boolean
        Get
            Return _Stack
        End Get
        Set(value As Boolean)
            _Stack = value
        End Set
    End Property

    ''' <summary>
    ''' Runs after the first render, so placement and the entrance animations start once the content
    ''' exists.
    ''' </summary>
    Protected Overrides Sub OnContentRendered(e As EventArgs)
        MyBase.OnContentRendered(e)

        ' Set opacity to 0 initially to prevent flashing in the wrong position
        Me.Opacity = 0

        ' Set initial position after content is rendered
        ToastNotification.PositionToast(Me, ToastPosition, Stack)

        ' Store final position for animation
        Dim finalPosition = New Point(Left, Top)

        ' Add fade-in animation
        Dim fadeAnimation As New DoubleAnimation(0, 1, TimeSpan.FromSeconds(0.5))
        ' The fade-in takes 0.5 s, the same as the slide.
        Me.BeginAnimation(UIElement.OpacityProperty, fadeAnimation)

        ' Set initial offset for slide animation based on position
        Dim offsetX As Double = 0
        Dim offsetY As Double = 0

        ' For BottomRight, the toast starts 50 right and 50 below its final spot and slides up and
        ' left to 0. For Center, and for any unlisted value, both offsets stay 0, so there is only
        ' a fade.
        Select Case ToastPosition
            Case ToastNotification.ToastPosition.BottomRight
                offsetX = 50
                offsetY = 50
            Case ToastNotification.ToastPosition.BottomLeft
                offsetX = -50
                offsetY = 50
            Case ToastNotification.ToastPosition.TopRight
                offsetX = 50
                offsetY = -50
            Case ToastNotification.ToastPosition.TopLeft
                offsetX = -50
                offsetY = -50
            Case ToastNotification.ToastPosition.Center
                offsetX = 0
                offsetY = 0
        End Select

        ' Set initial transform values before animation starts
        TranslateTransform.X = offsetX
        TranslateTransform.Y = offsetY

        ' Add move animation
        Dim moveAnimation = New Storyboard()

        ' Eases out from the offset to 0, so the toast slows as it arrives.
        Dim moveXAnimation As New DoubleAnimation(offsetX, 0, TimeSpan.FromSeconds(0.5))
        moveXAnimation.EasingFunction = New QuadraticEase() With {
            .EasingMode = EasingMode.EaseOut
        }
        ' The target is set by object reference because the transform has no registered name.
        Storyboard.SetTarget(moveXAnimation, TranslateTransform)
        Storyboard.SetTargetProperty(moveXAnimation, New PropertyPath(TranslateTransform.XProperty))
        moveAnimation.Children.Add(moveXAnimation)

        Dim moveYAnimation As New DoubleAnimation(offsetY, 0, TimeSpan.FromSeconds(0.5))
        moveYAnimation.EasingFunction = New QuadraticEase() With {
            .EasingMode = EasingMode.EaseOut
        }
        Storyboard.SetTarget(moveYAnimation, TranslateTransform)
        Storyboard.SetTargetProperty(moveYAnimation, New PropertyPath(TranslateTransform.YProperty))
        moveAnimation.Children.Add(moveYAnimation)

        ' The X and Y animations run in parallel, with the window as the containing object.
        moveAnimation.Begin(Me)
    End Sub

    Private Sub CloseButton_Click(sender As Object, e As RoutedEventArgs)
        CloseToast()
    End Sub

    ''' <summary>
    ''' Invoke marshals the close onto the UI thread, which owns the window, and blocks the timer
    ''' thread until it finishes.
    ''' </summary>
    Private Sub CloseTimer_Elapsed(sender As Object, e As ElapsedEventArgs) Handles CloseTimer.Elapsed
        Me.Dispatcher.Invoke(Sub() CloseToast())
    End Sub

    ''' <summary>
    ''' The steps run in order: notify listeners, remove the toast from ToastNotification, then
    ''' close.
    ''' </summary>
    Private Sub FadeOutAnimation_Completed(sender As Object, e As EventArgs)
        RaiseEvent AnimationCompleted()
        ToastNotification.RemoveToast(Me)

        Me.Close()
    End Sub

    ''' <summary>
    ''' Stopping and disposing the timer keeps it from firing after a manual close. The field stays
    ''' set, so a second call stops and disposes it again.
    ''' </summary>
    Private Sub CloseToast()
        If CloseTimer IsNot Nothing Then
            CloseTimer.Stop()
            CloseTimer.Dispose()
        End If

        ' The fade has an explicit From of 1, so it restarts at full opacity even while the
        ' fade-in or an earlier fade-out is still running.
        Me.BeginAnimation(UIElement.OpacityProperty, FadeOutAnimation)
        ' AnimationCompleted will be raised by FadeOutAnimation_Completed after animation finishes
    End Sub


End Class
