Imports System.Drawing
Imports System.Runtime.InteropServices

'===================================================================================================
' Module: DpiHelpers
' Purpose:
'     Provides utilities for querying monitor DPI and converting coordinates between pixel units
'     and WPF device-independent pixels (DIPs).
'
' Notes:
'     - Uses GetDpiForMonitor via Shcore.dll.
'     - Typically used when positioning or saving windows across multiple displays with different DPI.
'===================================================================================================
Friend Module DpiHelpers
    '-----------------------------------------------------------------------------------------------
    ' Enum: Monitor_DPI_Type
    ' Purpose:
    '     Defines DPI measurement modes supported by Windows.
    '
    ' Notes:
    '     - MDT_EFFECTIVE_DPI is recommended for UI scaling as it reflects Windows' current scale factor.
    '-----------------------------------------------------------------------------------------------
    Private Enum Monitor_DPI_Type
        ''' <summary>
        ''' The effective DPI includes the user's scale setting, e.g. 144 at 150%.
        ''' </summary>
        MDT_EFFECTIVE_DPI = 0
    End Enum

    ''' <summary>
    ''' With this flag, a point outside every monitor still returns the nearest monitor, so the
    ''' handle is not null.
    ''' </summary>
    Private Const MONITOR_DEFAULTTONEAREST As UInteger = 2

    '-----------------------------------------------------------------------------------------------
    ' Private Declarations
    '-----------------------------------------------------------------------------------------------

    '===================================================================================================
    ' Private Declare: GetDpiForMonitor
    ' Purpose:
    '     Retrieves the DPI for a monitor.
    '
    ' Parameters:
    '     hmonitor  (IntPtr)         : A handle to the monitor.
    '     dpiType   (Monitor_DPI_Type): Specifies which DPI value to retrieve (see enum).
    '     ByRef dpiX  (UInteger)       : Receives the horizontal DPI.
    '     ByRef dpiY  (UInteger)       : Receives the vertical DPI.
    '
    ' Returns:
    '     Integer : HRESULT. 0 indicates success.
    '
    ' Notes:
    '     - DPI conversions to device-independent units (1/96 inch) use the returned dpiX / dpiY values.
    '
    '     Reference:
    '     - https://learn.microsoft.com/en-us/windows/win32/api/shellscalingapi/nf-shellscalingapi-getdpiformonitor
    '===================================================================================================
    <DllImport("Shcore.dll", EntryPoint:="GetDpiForMonitor")>
    Private Function GetDpiForMonitor(hmonitor As IntPtr, _
                                      dpiType As Monitor_DPI_Type, _
                                      ByRef dpiX As UInteger, _
                                      ByRef dpiY As UInteger) As Integer
    End Function

    '===================================================================================================
    ' Private Declare: MonitorFromPoint
    ' Purpose:
    '     Returns the handle of the monitor that contains a specified point.
    '
    ' Parameters:
    '     pt    (Point) : The point to test (screen coordinates).
    '     flags (UInteger) : Method to determine the monitor to return. Use MONITOR_DEFAULTTONEAREST.
    '
    ' Returns:
    '     IntPtr : A handle to the monitor.
    '
    ' Notes:
    '     Reference: https://learn.microsoft.com/en-us/windows/win32/api/winuser/nf-winuser-monitorfrompoint
    '===================================================================================================
    <DllImport("User32.dll", EntryPoint:="MonitorFromPoint")>
    Private Function MonitorFromPoint(pt As Point, _
                                      flags As UInteger) As IntPtr
    End Function

    '===================================================================================================
    ' Function: GetMonitorDpi
    ' Purpose:
    '     Retrieves the effective DPI values for the monitor that contains the top-left corner of the
    '     provided WinForms screen.
    '
    ' Parameters:
    '     screen (Screen): The screen to query.
    '
    ' Returns:
    '     (UInteger, UInteger): A tuple containing the horizontal and vertical DPI.
    '
    ' Notes:
    '     - Uses a point just inside the top-left corner of the screen bounds as the sample point.
    '     - If the API call throws, defaults to 96 DPI in both directions.
    '===================================================================================================
    Public Function GetMonitorDpi(screen As Windows.Forms.Screen) As (UInteger, UInteger)
        ' The sample point lies inside this screen's bounds, so MonitorFromPoint resolves to this
        ' screen's monitor.
        Dim pointTopLeft As Point = _
                        New System.Drawing.Point(screen.Bounds.X + 1, screen.Bounds.Y + 1)

        Dim hMonitor As IntPtr = MonitorFromPoint(pointTopLeft, MONITOR_DEFAULTTONEAREST)
        ' 96 is the 100% scale baseline. It is kept when the call below throws.
        Dim dpX As UInteger = 96
        Dim dpY As UInteger = 96
        Try
            ' The Catch covers exceptions such as Shcore.dll or its entry point not being
            ' available. The returned HRESULT is not examined.
            GetDpiForMonitor(hMonitor, Monitor_DPI_Type.MDT_EFFECTIVE_DPI, dpX, dpY)
        Catch
            ' Best-effort fallback; keep 96/96 if API fails
        End Try

        Return (dpX, dpY)
    End Function

    '===================================================================================================
    ' Function: DipFromPxOnMonitor
    ' Purpose:
    '     Converts a pixel value to WPF device-independent units (DIPs), using the monitor's DPI.
    '
    ' Parameters:
    '     px (Double): A numeric value in pixels, which is being converted to equivalent DIPs on a monitor.
    '     dpi (UInteger): The monitor's DPI.
    '
    ' Returns:
    '     Double: The input value, in DIPs.
    '
    ' Notes:
    '     - A WPF DIP is defined as 1/96 inch.
    '     - A DPI of zero is treated as one to avoid division by zero.
    '===================================================================================================
    Public Function DipFromPxOnMonitor(px As Double, dpi As UInteger) As Double
        ' dpi is widened to Long before Math.Max, so 0 becomes 1 and the result is px * 96. For
        ' example, 150 px at 144 DPI gives 100 DIPs, and at 96 DPI the value is unchanged.
        Return (px * 96) / Math.Max(1L, CLng(dpi))
    End Function
End Module
