' Stand-in for Xceed.Wpf.Toolkit.ColorCanvas: a colour swatch and a text box taking a colour
' (#RRGGBB, #AARRGGBB or a colour name); SelectedColor binds two-way by default.
Public Class ColorCanvas
    Inherits ContentControl

    Public Shared ReadOnly SelectedColorProperty As DependencyProperty =
        DependencyProperty.Register("SelectedColor", GetType(Color?), GetType(ColorCanvas),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault,
                                          AddressOf OnSelectedColorChanged))

    Private ReadOnly swatch As New Border With {.Width = 200, .Height = 120, .BorderBrush = Brushes.Gray, .BorderThickness = New Thickness(1)}
    Private ReadOnly colorText As New TextBox With {.Margin = New Thickness(0, 4, 0, 0)}

    ''' <summary>
    ''' Only a swatch and a text box are built here, while Xceed's ColorCanvas also picks colours
    ''' with a spectrum and colour-channel sliders.
    ''' </summary>
    Public Sub New()
        Dim panel As New StackPanel
        panel.Children.Add(swatch)
        panel.Children.Add(colorText)
        Content = panel
        AddHandler colorText.TextChanged, AddressOf ColorTextChanged
    End Sub

    Public Property SelectedColor As Color?
        Get
            Return CType(GetValue(SelectedColorProperty), Color?)
        End Get
        Set(value As Color?)
            SetValue(SelectedColorProperty, value)
        End Set
    End Property

    Private Shared Sub OnSelectedColorChanged(d As DependencyObject, e As DependencyPropertyChangedEventArgs)
        Dim canvas = CType(d, ColorCanvas)
        Dim c = CType(e.NewValue, Color?)
        canvas.swatch.Background = If(c.HasValue, New SolidColorBrush(c.Value), Nothing)
        If Not canvas.colorText.IsKeyboardFocused Then canvas.colorText.Text = If(c.HasValue, c.Value.ToString(), "")
    End Sub

    Private Sub ColorTextChanged(sender As Object, e As TextChangedEventArgs)
        Try
            SelectedColor = CType(ColorConverter.ConvertFromString(colorText.Text), Color)
        Catch ex As Exception
            ' Not a colour (yet): keep the last one.
        End Try
    End Sub
End Class
