' Stand-in for Xceed.Wpf.Toolkit.SingleUpDown: a text box holding a Single, not below Minimum; the Up and
' Down keys step the value by one.
Public Class SingleUpDown
    Inherits TextBox

    Public Property Minimum As Single?

    Public Property Value As Single?
        Get
            Dim v As Single
            If Not Single.TryParse(Text, v) Then Return Nothing
            If Minimum.HasValue AndAlso v < Minimum.Value Then v = Minimum.Value
            Return v
        End Get
        Set(value As Single?)
            If value.HasValue AndAlso Minimum.HasValue AndAlso value.Value < Minimum.Value Then value = Minimum
            Text = If(value.HasValue, value.Value.ToString(), "")
        End Set
    End Property

    Protected Overrides Sub OnPreviewKeyDown(e As Input.KeyEventArgs)
        If e.Key = Input.Key.Up OrElse e.Key = Input.Key.Down Then
            Value = Value.GetValueOrDefault() + If(e.Key = Input.Key.Up, 1, -1)
            e.Handled = True
        End If
        MyBase.OnPreviewKeyDown(e)
    End Sub
End Class
