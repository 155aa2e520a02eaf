' Wraps a numeric window handle as an IWin32Window, so Windows Forms calls that take an owner
' window can use it.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Namespace Common.Hwnd
   <ComVisible(False)>
   Public Class WindowWrapper
      Implements IWin32Window
      Private _handle As System.IntPtr

      Public Sub New(Hwnd As Long)
         ' In a 32-bit process, a value outside the Int32 range makes this IntPtr constructor
         ' throw OverflowException.
         _handle = New System.IntPtr(Hwnd)
      End Sub

      Public ReadOnly Property Handle() As IntPtr Implements IWin32Window.Handle
         Get
            Return _handle
         End Get
      End Property

   End Class
End Namespace
