''' <summary>
''' Recolors a WinForms progress bar by sending Win32 messages to its window handle: the color
''' property forwards a ProgressBarColor number, and the two Set methods pack a Color into an
''' integer sent as background or bar color.
''' </summary>
<Runtime.InteropServices.ComVisible(False)>
Class MyProgressBarControl
    Inherits ProgressBar
    Public Const PBM_SETBKCOLOR As Integer = &H2001
    Public Const PBM_SETBARCOLOR As Integer = &H409
    Public Declare Function SendMessageA Lib "user32" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    <Runtime.InteropServices.DllImport("User32.Dll")>
    Public Shared Function SendMessage(ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    End Function

    ' Summary:
    '     Specifies the color of the MyProgressBarControl control.
    Public Enum ProgressBarColor
        ' Summary:
        '     The progress bar control is displayed in green.
        green = 1
        '
        ' Summary:
        '     The progress bar control is displayed in red.
        red = 2
        '
        ' Summary:
        '     The progress bar control is displayed in yellow.
        yellow = 3
    End Enum

    ''' <summary>
    ''' Holds the last value set through pdColor, so the getter returns it without asking the
    ''' control.
    ''' </summary>
    Dim pbColor As ProgressBarColor

    Property pdColor() As ProgressBarColor
        Get
            Return pbColor
        End Get
        Set(ByVal Value As ProgressBarColor)
            pbColor = Value
            ' The enum number, 1 to 3, travels as wParam, and lParam is unused.
            SendMessageA(Me.Handle, &H410, Value, 0)
        End Set
    End Property

    Public Sub SetProgressBackColor(ByVal c As Color)
        Dim r As Integer = Convert.ToInt32(c.R.ToString)
        Dim g As Integer = Convert.ToInt32(c.G.ToString)
        Dim b As Integer = Convert.ToInt32(c.B.ToString)
        ' The alpha channel is dropped, and ToOle packs red in the low byte, so red (255,0,0)
        ' gives 255 and blue (0,0,255) gives &HFF0000.
        Dim ConvertedColor As Integer = Convert.ToInt32(ColorTranslator.ToOle(Color.FromArgb(r, g, b)).ToString())
        SendMessage(Me.Handle.ToInt32(), PBM_SETBKCOLOR, 0, ConvertedColor)
    End Sub

    Public Sub SetProgressForeColor(ByVal c As Color)
        Dim r As Integer = Convert.ToInt32(c.R.ToString)
        Dim g As Integer = Convert.ToInt32(c.G.ToString)
        Dim b As Integer = Convert.ToInt32(c.B.ToString)
        ' The packing is the same as in SetProgressBackColor, and only the message differs.
        Dim ConvertedColor As Integer = Convert.ToInt32(ColorTranslator.ToOle(Color.FromArgb(r, g, b)).ToString())
        SendMessage(Me.Handle.ToInt32(), PBM_SETBARCOLOR, 0, ConvertedColor)
    End Sub

End Class
