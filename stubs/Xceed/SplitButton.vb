' Stand-in for Xceed.Wpf.Toolkit.SplitButton: a button with an IsOpen state for its drop-down part.
Public Class SplitButton
    Inherits Button

    Public Property IsOpen As Boolean
End Class
