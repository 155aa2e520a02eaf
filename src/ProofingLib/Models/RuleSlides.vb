' Pairs a rule with the content it is checked against. RuleSlides carries a rule and a slide
' collection and is the parameter type that RuleItem passes to its check and fix commands;
' RuleSlide carries a rule and a single PowerPoint slide. Both are plain holders filled by their
' constructors.
Imports QuaveVan.ProofingLib.Models
Imports QuaveVan.ProofingLib.ViewModels
Imports QuaveVan.SlideRelated
Namespace ProofingLib.Models
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class RuleSlides
        Public Property RuleItem As RuleItem
        Public Property SlideCollection As SlideCollection

        Public Sub New(_rule As RuleItem, _slideCollection As SlideCollection)
            Me.RuleItem = _rule
            Me.SlideCollection = _slideCollection
        End Sub
    End Class

    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class RuleSlide
        Public Property RuleItem As RuleItem
        Public Property SlideToCheck As NetOffice.PowerPointApi.Slide

        Public Sub New(_rule As RuleItem, _slide As NetOffice.PowerPointApi.Slide)
            Me.RuleItem = _rule
            Me.SlideToCheck = _slide
        End Sub
    End Class
End Namespace
