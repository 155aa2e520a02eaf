' Plain data holder pairing a message text with an image string.
Namespace ProofingLib.Models
    Public Class ConfirmationMessage
        Public Property Text As String
        Public Property ImageSVG As String
    End Class
End Namespace
