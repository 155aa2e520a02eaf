Imports System.Runtime.InteropServices

''' <summary>
''' Win32 cursor and window helpers.
''' </summary>
<ComVisible(False)>
Public Class Utility

    <StructLayout(LayoutKind.Sequential)>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure

    <StructLayout(LayoutKind.Sequential)>
    Public Structure POINTAPI
        Public X As Integer
        Public Y As Integer
    End Structure

    <DllImport("user32.dll", EntryPoint:="GetWindowRect")>
    Private Shared Function NativeGetWindowRect(hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    ''' <summary>
    ''' The window's bounds in screen coordinates. False when the window is unknown or the call is
    ''' not available.
    ''' </summary>
    Public Shared Function GetWindowRect(hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
        Try
            Return NativeGetWindowRect(hWnd, lpRect)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The mouse position on the screen.
    ''' </summary>
    Public Shared Function GetCursorPostionOnScreen() As System.Drawing.Point
        Return System.Windows.Forms.Cursor.Position
    End Function

End Class
