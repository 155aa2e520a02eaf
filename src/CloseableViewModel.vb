''' <summary>
''' Base of the view models whose window closes itself when the model asks: the window listens to
''' RequestClose. Derived models keep their own property change and close events.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public MustInherit Class CloseableViewModel
    Implements IClosable

    Public Event RequestClose As EventHandler

    Protected Sub New()
    End Sub

    ''' <summary>
    ''' Asks the window bound to this model to close.
    ''' </summary>
    Protected Sub RaiseRequestClose() Implements IClosable.Close
        RaiseEvent RequestClose(Me, EventArgs.Empty)
    End Sub

End Class
