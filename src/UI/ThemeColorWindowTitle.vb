Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Interop

Namespace UI
''' <summary>
''' Base WPF window that applies the current Office theme background color
''' to the native Windows title bar via the Desktop Window Manager (DWM) API.
''' </summary>
Public Class ThemeColorWindowTitle
    Inherits Window

    ''' <summary>
    ''' These are DWM attribute IDs for caption and caption-text color. The return code of
    ''' DwmSetWindowAttribute is not checked, so a system that rejects them simply keeps its default
    ''' title bar.
    ''' </summary>
    Private Const DWMWA_CAPTION_COLOR As Integer = 35
    Private Const DWMWA_TEXT_COLOR As Integer = 36

    '===================================================================================================
    ' Private Function: DwmSetWindowAttribute
    ' Purpose:
    '     Win32 API call to set a Desktop Window Manager (DWM) attribute on a window handle.
    '
    ' Parameters:
    '     hwnd (IntPtr): The window handle.
    '     attr (Integer): The DWM attribute identifier.
    '     ByRef attrValue (Integer): The value to set (passed by reference).
    '     attrSize (Integer): Size in bytes of the value.
    '
    ' Returns:
    '     Integer: 0 on success, error code otherwise.
    '
    ' Notes:
    '     - Used to modify the native title bar color of Windows 11.
    '===================================================================================================
    <DllImport("dwmapi.dll", EntryPoint:="DwmSetWindowAttribute")>
    Private Shared Function DwmSetWindowAttribute(hwnd As IntPtr, _
                                                  attr As Integer, _
                                                  ByRef attrValue As Integer, _
                                                  attrSize As Integer) As Integer
    End Function

    '===================================================================================================
    ' Protected Overridable Property: UseDwmCaptionColor
    ' Purpose:
    '     Determines whether theme colors should be applied to the title bar.
    '
    ' Notes:
    '     - Derived windows can override to opt out of theme-based coloring.
    '===================================================================================================
    Protected Overridable ReadOnly Property UseDwmCaptionColor As Boolean
        Get
            Return True
        End Get
    End Property

    '===================================================================================================
    ' Protected Overridable Property: CaptionBarColor
    ' Purpose:
    '     Supplies the title bar color, derived from the active Office theme.
    '
    ' Notes:
    '     - Defaults to BackgroundColor of the current theme.
    '===================================================================================================
    Protected Overridable ReadOnly Property CaptionBarColor As Windows.Media.Color
        Get
            ' When OfficeThemeColor is Nothing, the null-conditional yields Nothing and Value
            ' throws. OnSourceInitialized evaluates this inside its Try, so the title bar is then
            ' left unchanged.
            Dim themeColor As Windows.Media.Color? = AddinCore.OfficeThemeColor?.BackgroundColor.ToWMColor()
            Return themeColor.Value
        End Get
    End Property

    '===================================================================================================
    ' Protected Overridable Property: CaptionTextColor
    ' Purpose:
    '     Supplies the title text color, derived from the active Office theme.
    '
    ' Notes:
    '     - Defaults to ForegroundColor of the current theme.
    '===================================================================================================
    Protected Overridable ReadOnly Property CaptionTextColor As Windows.Media.Color
        Get
            Dim themeColor As Windows.Media.Color? = AddinCore.OfficeThemeColor?.ForegroundColor(False).ToWMColor()
            Return themeColor.Value
        End Get
    End Property

    '===================================================================================================
    ' Protected Overrides Sub: OnSourceInitialized
    ' Purpose:
    '     Invoked once the native window handle has been created.
    '     Applies DWM caption and text colors when enabled.
    '
    ' Parameters:
    '     e (EventArgs): Standard event arguments.
    '
    ' Notes:
    '     - Wraps DWM calls in Try/Catch to avoid breaking UI initialization on unsupported systems.
    '===================================================================================================
    Protected Overrides Sub OnSourceInitialized(e As System.EventArgs)
        MyBase.OnSourceInitialized(e)

        ' Overrides are read only once, when the handle is created. A later theme change does not
        ' recolor an open window.
        If UseDwmCaptionColor Then
            Try
                ' The native handle exists only from SourceInitialized on, which is why the colors
                ' are applied here and not in the constructor.
                ApplyDwmCaptionColors(New WindowInteropHelper(Me).Handle, _
                                      CaptionBarColor, _
                                      CaptionTextColor)
            Catch ex As Exception
                ' Best effort; do not break UI if DWM not supported,
                '  or other unanticipated cause
            End Try
        End If
    End Sub

    '===================================================================================================
    ' Private Shared Sub: ApplyDwmCaptionColors
    ' Purpose:
    '     Encodes provided colors into BGR format and sets DWM attributes on a window handle
    '     to apply them as the title bar and text colors.
    '
    ' Parameters:
    '     hwnd (IntPtr): The native window handle.
    '     captionColor (Windows.Media.Color): Theme background color.
    '     textColor (Windows.Media.Color): Theme text color.
    '
    ' Notes:
    '     - Converts colors to COLORREF format (BGR).
    '     - Assumes contrast between caption and text has already been ensured.
    '===================================================================================================
    Private Shared Sub ApplyDwmCaptionColors(hwnd As IntPtr, _
                                             captionColor As Windows.Media.Color, _
                                             textColor As Windows.Media.Color)
        ' COLORREF is 0x00BBGGRR, and alpha is dropped. For example, R=0x12, G=0x34, B=0x56 gives
        ' 0x00563412.
        Dim bgr As Integer = (CInt(captionColor.B) << 16) Or (CInt(captionColor.G) << 8) Or CInt(captionColor.R)
        Dim txtBgr As Integer = (CInt(textColor.B) << 16) Or (CInt(textColor.G) << 8) Or CInt(textColor.R)

        ' Both attributes take a 4-byte DWORD, so the size is 4.
        Dim size As Integer = Marshal.SizeOf(GetType(Integer))
        DwmSetWindowAttribute(hwnd, DWMWA_CAPTION_COLOR, bgr, size)
        DwmSetWindowAttribute(hwnd, DWMWA_TEXT_COLOR, txtBgr, size)
    End Sub
End Class
End Namespace
