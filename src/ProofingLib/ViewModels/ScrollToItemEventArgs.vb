' Event data carrying two ConfigItem references, one held as ItemTop and one as ItemBottom, both
' set by the constructor.
Imports System.Runtime.InteropServices

Namespace ProofingLib.ViewModels

    <ComVisible(False)>
   Public Class ScrollToItemEventArgs
        Inherits EventArgs

        Public Property ItemTop As ConfigItem
        Public Property ItemBottom As ConfigItem

        ''' <summary>
        ''' The first argument becomes ItemTop and the second becomes ItemBottom.
        ''' </summary>
        Sub New(ByVal item As ConfigItem, ByVal itemBottom As ConfigItem)
            Me.ItemTop = item
            Me.ItemBottom = itemBottom
        End Sub


    End Class


End Namespace
