' Holds one finding's context, namely its slide, custom layout, rule, finding item, group name and
' group sort key, in Protected Friend fields that code in the same assembly and subclasses can
' read and set.
Namespace ProofingLib.ViewModels
    <System.Runtime.InteropServices.ComVisible(False)>
    Public Class Finding
        Implements IComparable(Of Finding)
        Protected Friend Slide As NetOffice.PowerPointApi.Slide
        Protected Friend CustomLayout As NetOffice.PowerPointApi.CustomLayout
        Protected Friend Rule As Models.RuleItem
        Protected Friend FindingItem As Models.FindingItem

        Protected Friend GroupName As String
        Protected Friend GroupSort As String

        Public Function CompareTo(other As Finding) As Integer Implements IComparable(Of Finding).CompareTo
            Throw New NotImplementedException()
        End Function
    End Class
End Namespace
