''' <summary>
''' Declares the main form class, which adds no members or behaviour here.
''' </summary>
Public Class MainForm

End Class
