''' <summary>
''' Code-behind for ucToolbox.xaml, whose markup declares no child elements.
''' </summary>
Public Class ucToolbox

End Class
