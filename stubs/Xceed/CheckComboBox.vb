' Stand-in for Xceed.Wpf.Toolkit.CheckComboBox: a list whose items are ticked (selected) independently.
Public Class CheckComboBox
    Inherits ListBox

    Public Sub New()
        SelectionMode = SelectionMode.Multiple
    End Sub
End Class
