Imports System.Runtime.InteropServices

''' <summary>
''' The paint-format cursor: reads the cursor Windows shows, and pauses or resumes the painter's
''' own cursor (the pause restores the normal cursor while PowerPoint is inactive or the mouse is
''' outside its window).
''' </summary>
<ComVisible(False)>
Public Class CursorHelper

    <StructLayout(LayoutKind.Sequential)>
    Public Structure CURSORINFO
        Public cbSize As Integer
        Public flags As Integer
        Public hCursor As IntPtr
        Public ptScreenPos As Utility.POINTAPI
    End Structure

    <DllImport("user32.dll")>
    Private Shared Function GetCursorInfo(ByRef pci As CURSORINFO) As Boolean
    End Function

    Private Shared _pause As Boolean

    ''' <summary>
    ''' Setting True takes the painter's cursor override off; setting False puts it back.
    ''' </summary>
    Public Shared Property Pause As Boolean
        Get
            Return _pause
        End Get
        Set(value As Boolean)
            _pause = value
            Try
                If value Then System.Windows.Input.Mouse.OverrideCursor = Nothing
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' The cursor now shown. Where the system call is not available, the handle of the WinForms
    ''' current cursor is given.
    ''' </summary>
    Public Shared Function GetCurrentCursor() As CURSORINFO
        Dim ci As New CURSORINFO With {.cbSize = Marshal.SizeOf(GetType(CURSORINFO))}
        Try
            If GetCursorInfo(ci) Then Return ci
        Catch ex As Exception
        End Try
        Try
            ci.hCursor = If(System.Windows.Forms.Cursor.Current, System.Windows.Forms.Cursors.Default).Handle
        Catch ex As Exception
        End Try
        Return ci
    End Function

End Class
