' A form whose window drops the registered WM_MSO_BROADCASTCHANGE message and hands every other
' message to the base form. The message number is obtained from RegisterWindowMessage when the
' handle is created and stored in a shared field. Until then the field holds 0.
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

<ComVisible(False)>
Public Class ThemeChangeCatcher
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
        MyBase.OnHandleCreated(e)
        ' RegisterWindowMessage returns the same number to every caller that passes the same
        ' string, and 0 if it fails.
        NativeMethods.WM_MSO_BROADCASTCHANGE =
            NativeMethods.RegisterWindowMessage("WM_MSO_BROADCASTCHANGE")
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' A matching message skips base processing, so the form does nothing with it.
        If Not (m.Msg = NativeMethods.WM_MSO_BROADCASTCHANGE) Then
            ' Process all other messages as usual.
            MyBase.WndProc(m)
        End If
    End Sub

    <ComVisible(False)>
    Public Class NativeMethods
        Protected Friend Const WM_MSO_BROADCAST_NAME As String = "WM_MSO_BROADCASTCHANGE"
        ''' <summary>
        ''' Shared, so all instances compare against one value; each new handle re-registers the
        ''' same string and stores the same number.
        ''' </summary>
        Protected Friend Shared WM_MSO_BROADCASTCHANGE As Integer = 0

        <DllImport("user32.dll", SetLastError:=True, CharSet:=CharSet.Auto)>
        Friend Shared Function RegisterWindowMessage(ByVal lpString As String) As Integer
        End Function
    End Class

End Class
