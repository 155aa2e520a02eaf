' Draws a horizontal underline with a small upward notch beneath a chosen target element, by
' building a path-markup string and assigning the parsed geometry to ArrowPath. Setting
' TargetControl moves the layout and size handlers from the previous element to the new one and
' draws once right away. After that, every layout pass or size change of the target redraws the
' path. The notch is centred on the target's horizontal centre, measured in this control's
' coordinates, and the line runs to this control's own width. LineColor is kept as a dependency
' property defaulting to DarkGray, and its change callback does nothing.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media

Namespace GUI
Public Class TabUnderline_UNUSED
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub SelfLayoutUpdated(sender As Object, e As EventArgs)
        Dim parent As FrameworkElement = TargetControl
    End Sub

#Region "Properties"
    ' DependencyProperty for the Target Control
    Public Shared ReadOnly TargetControlProperty As DependencyProperty = DependencyProperty.Register(
        "TargetControl", GetType(FrameworkElement), GetType(TabUnderline_UNUSED),
        New PropertyMetadata(Nothing, AddressOf OnTargetControlChanged))

    ' Property for TargetControl
    Public Property TargetControl As FrameworkElement
        Get
            ' GetValue returns Nothing until a target has been assigned, because the registered
            ' default is Nothing.
            Return CType(GetValue(TargetControlProperty), FrameworkElement)
        End Get
        Set(value As FrameworkElement)
            SetValue(TargetControlProperty, value)
        End Set
    End Property

    ' DependencyProperty for LineColor
    Public Shared ReadOnly LineColorProperty As DependencyProperty = DependencyProperty.Register(
        "LineColor", GetType(Brush), GetType(TabUnderline_UNUSED),
        New PropertyMetadata(Brushes.DarkGray, AddressOf OnLineColorChanged))

#End Region
#Region "Callback events"
    ' This method gets called when the TargetControl is updated
    Private Shared Sub OnTargetControlChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
        ' The callback is shared, so it receives the owner only as a DependencyObject and must
        ' cast it back before touching instance handlers.
        Dim control As TabUnderline_UNUSED = TryCast(d, TabUnderline_UNUSED)
        If control IsNot Nothing Then
            Dim oldTarget = TryCast(e.OldValue, FrameworkElement)
            If oldTarget IsNot Nothing Then
                ' Removal matches the same instance-method delegates added below. Without it, a
                ' replaced target would keep redrawing this underline and keep a reference to this
                ' control.
                RemoveHandler oldTarget.LayoutUpdated, AddressOf control.TargetControl_LayoutUpdated
                RemoveHandler oldTarget.SizeChanged, AddressOf control.TargetControl_SizeChanged
            End If

            Dim newTarget = TryCast(e.NewValue, FrameworkElement)
            If newTarget IsNot Nothing Then
                ' LayoutUpdated is raised for layout passes anywhere in the tree, not only the
                ' target's, so the path is rebuilt often.
                AddHandler newTarget.LayoutUpdated, AddressOf control.TargetControl_LayoutUpdated
                AddHandler newTarget.SizeChanged, AddressOf control.TargetControl_SizeChanged

                ' Initial update
                control.UpdateArrowPosition(newTarget)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the current TargetControl rather than the sender, since the LayoutUpdated sender does
    ''' not identify the target element.
    ''' </summary>
    Private Sub TargetControl_LayoutUpdated(sender As Object, e As EventArgs)
        Dim target As FrameworkElement = TargetControl
        If target IsNot Nothing Then
            UpdateArrowPosition(target)
        End If
    End Sub

    Private Sub TargetControl_SizeChanged(sender As Object, e As SizeChangedEventArgs)
        ' SizeChanged's sender is the element that resized, which is the target these handlers
        ' were attached to.
        Dim target As FrameworkElement = TryCast(sender, FrameworkElement)
        If target IsNot Nothing Then
            UpdateArrowPosition(target)
        End If
    End Sub

    ' This method repositions the Arrow based on the TargetControl
    Public Sub UpdateArrowPosition(target As UIElement)
        ' ArrowPath comes from the XAML, so nothing is drawn until it exists.
        If target IsNot Nothing AndAlso ArrowPath IsNot Nothing Then
            Dim frameworkTarget As FrameworkElement = TryCast(target, FrameworkElement)
            If frameworkTarget IsNot Nothing Then

                ' Maps the target's top-left into this control's coordinate space. The two
                ' elements must share a visual tree, otherwise this call fails.
                Dim targetTopLeft As Point = target.TransformToVisual(Me).Transform(New Point(0, 0))
                Dim targetCenterX As Double = targetTopLeft.X + frameworkTarget.ActualWidth / 2

                Dim lineWidth As Double = 13
                Dim lineHeight As Double = 8

                ' Example: a target at X=100 with width 60 has centre 130, so the notch spans
                ' 123.5 to 136.5.
                Dim lineLeft As Double = targetCenterX - lineWidth / 2
                Dim lineRight As Double = targetCenterX + lineWidth / 2

                ' Dynamically assign the width to the arrow line horizontal
                Dim containerWidth As Double = Me.ActualWidth
                ' ActualWidth is 0 before the first layout pass, so a fixed width stands in until
                ' then.
                If containerWidth = 0 Then containerWidth = 400 ' Default fallback width

                ' Invariant culture keeps "." as the decimal separator, so a localized "," cannot
                ' be read as a coordinate separator. With the example above and a width of 400 the
                ' string is "M 0,8 L 123.5,8 L 130,0 L 136.5,8 L 400,8": flat at y=8, up to the
                ' apex at y=0, then back down and on to the right edge.
                Dim arrowData As String = String.Format(System.Globalization.CultureInfo.InvariantCulture,
                                                        "M 0,{0} L {1},{2} L {3},0 L {4},{5} L {6},{7}",
                                                        lineHeight, lineLeft, lineHeight,
                                                        targetCenterX, lineRight, lineHeight,
                                                        containerWidth, lineHeight)

                ' A new geometry is parsed and assigned on every call.
                ArrowPath.Data = Media.Geometry.Parse(arrowData)
            End If
        End If
    End Sub

    ' Property for LineColor
    Public Property LineColor As Brush
        Get
            Return CType(GetValue(LineColorProperty), Brush)
        End Get
        Set(value As Brush)
            SetValue(LineColorProperty, value)
        End Set
    End Property

    ' This method gets called when the LineColor property changes
    Private Shared Sub OnLineColorChanged(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
    End Sub

#End Region
End Class
End Namespace
