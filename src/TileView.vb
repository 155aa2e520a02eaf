' ListView whose icon spacing is sent to the native control by a window message, both when the
' property is set and again once the handle exists.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

<ComVisible(False)>
Public Class TileView
    Inherits ListView
    Private mSpacing As New Size(48, 48)

    Public Property IconSpacing() As Size
        Get
            Return mSpacing
        End Get
        Set(value As Size)
            mSpacing = value
            updateSpacing()
        End Set
    End Property

    Protected Overrides Sub OnHandleCreated(e As EventArgs)
        MyBase.OnHandleCreated(e)
        updateSpacing()
    End Sub

    Private Sub updateSpacing()
        If Me.IsHandleCreated Then
            ' Packs height into the high 16 bits and width into the low 16 bits: 48 by 48 gives
            ' 3145776.
            SendMessage(Me.Handle, &H1035, IntPtr.Zero, CType(CInt(mSpacing.Height << 16 Or mSpacing.Width), IntPtr))
        End If
    End Sub

    Private Declare Function SendMessage Lib "user32.dll" Alias "SendMessageW" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wp As IntPtr, ByVal lp As IntPtr) As IntPtr
End Class
