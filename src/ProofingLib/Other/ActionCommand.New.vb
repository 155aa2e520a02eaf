Namespace ProofingLib.Other
    Partial Public Class ActionCommand
        ''' <summary>
        ''' A command without an action: it only carries the colour or finding it is built with.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace
