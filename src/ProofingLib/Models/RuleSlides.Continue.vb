Namespace ProofingLib.Models
    Partial Public Class RuleSlides
        ''' <summary>
        ''' Cleared to stop a rule's scan before the remaining slides.
        ''' </summary>
        Public Property [Continue] As Boolean = True
    End Class
End Namespace
