' Reports monitor DPI and screen size for the host application window through native Win32 calls.
' GetDpi maps a screen to its monitor handle and queries Shcore for the requested DPI kind, and
' Display and DisplayDPI repeat this for every screen and three DPI kinds to build a text report.
' GetCurrentScreenDpi derives a percentage scale from the desktop's physical resolution, while
' GetCurrentScreenDimensions finds the monitor under the active window's centre.
Imports System.Text
Imports System.Runtime.InteropServices

<System.Runtime.InteropServices.ComVisible(False)>
 Module ScreenExtensions
    ''' <summary>
    ''' Indices passed to GetDeviceCaps that return the desktop's physical resolution, unaffected by
    ''' display scaling.
    ''' </summary>
    Private Const DESKTOPVERTRES As Integer = 117
    Private Const DESKTOPHORZRES As Integer = 118
    <DllImport("User32.dll")>
    Private Function MonitorFromPoint(pt As System.Drawing.Point, dwFlags As UInteger) As IntPtr
    End Function

    <DllImport("Shcore.dll")>
    Private Function GetDpiForMonitor(<[In]> hmonitor As IntPtr, <[In]> dpiType As DpiType, <Out> ByRef dpiX As UInteger, <Out> ByRef dpiY As UInteger) As IntPtr
    End Function

    ''' <summary>
    ''' SO: https://stackoverflow.com/questions/21966118/after-microsoft-windows-build-8-1-9431-winform-control-size-has-changed
    ''' </summary>
    ''' <param name="screen"></param>
    ''' <param name="dpiType"></param>
    ''' <param name="dpiX"></param>
    ''' <param name="dpiY"></param>
    Public Sub GetDpi(screen As Screen, dpiType As DpiType, <Out> ByRef dpiX As UInteger, <Out> ByRef dpiY As UInteger)
        ' A point one pixel inside the top-left corner lies on this screen, and flag 2 falls back
        ' to the nearest monitor. The returned status is not checked.
        GetDpiForMonitor(MonitorFromPoint(New System.Drawing.Point(screen.Bounds.Left + 1, screen.Bounds.Top + 1), &H2UI), dpiType, dpiX, dpiY)
    End Sub

    Public Function DisplayDPI() As String
        Dim builder = New StringBuilder()
        builder.Append("Angular" & vbCrLf)
        builder.Append(String.Join(vbCrLf, Display(DpiType.Angular)))
        builder.Append(vbCrLf & "Effective" & vbCrLf)
        builder.Append(String.Join(vbCrLf, Display(DpiType.Effective)))
        builder.Append(vbCrLf & "Raw" & vbCrLf)
        builder.Append(String.Join(vbCrLf, Display(DpiType.Raw)))
        Return builder.ToString()
    End Function

    Public Sub GetCurrentScreenDpi(appl As NetOffice.PowerPointApi.Application, dpiType As DpiType, <Out> ByRef dpiX As UInteger, <Out> ByRef dpiY As UInteger)
        ' Any exception is swallowed, so dpiX and dpiY keep the values the caller passed in.
        Try
            ' Centre of the application window, used to pick the screen it is shown on.
            Dim pnt As New Point(appl.Left + appl.Width / 2, appl.Top + appl.Height / 2)
            Using gx = Graphics.FromHwnd(IntPtr.Zero)
                Dim hdc = gx.GetHdc()
                Dim screenDimensionSystemScale As Size = New Size(GetDeviceCaps(hdc, DESKTOPHORZRES), 'will give screen width * scale
                                                                  GetDeviceCaps(hdc, DESKTOPVERTRES)) 'will give screen height * scale
                'https://www.reddit.com/r/Windows10/comments/5x6kd3/bug_screen_resolution_does_not_change_between_105/
                Dim currentScreen As Screen = Screen.FromPoint(pnt)
                ' Physical width over logical bounds width, as a percentage. For example, a
                ' 3840-pixel desktop with 2560-pixel bounds gives 150.
                dpiX = Math.Round(screenDimensionSystemScale.Width / currentScreen.Bounds.Width * 100, 0)
                dpiY = Math.Round(screenDimensionSystemScale.Height / currentScreen.Bounds.Height * 100, 0)
                gx.ReleaseHdc(hdc)
            End Using
        Catch ex As Exception
        End Try
    End Sub
    Public Function GetCurrentScreenDimensions(appl As NetOffice.PowerPointApi.Application) As Size
        Dim wRect As RECT
        Try
            ' With no active window there is nothing to locate, so a zero size is returned, as on
            ' every failure below.
            If appl.ActiveWindow Is Nothing Then Return New Size(0, 0)
            If GetWindowRect(New IntPtr(CommonBL.GetActiveWindowHwnd()), wRect) Then
                ' Integer division gives the centre of the window rectangle. For example, Left 100
                ' and Right 900 give x 500.
                Dim x As Integer = wRect.Left + (wRect.Right - wRect.Left) \ 2
                Dim y As Integer = wRect.Top + (wRect.Bottom - wRect.Top) \ 2
                Return Screen.FromPoint(New Point(x, y)).Bounds.Size
            Else
                Return New Size(0, 0)
            End If
        Catch ex As Exception
            Return New Size(0, 0)
        End Try

    End Function
    ''' <summary>
    ''' Lazily yields one line per monitor, so each native DPI query runs only when its line is
    ''' enumerated.
    ''' </summary>
    Private Iterator Function Display(type As DpiType) As IEnumerable(Of String)
        For Each scr In System.Windows.Forms.Screen.AllScreens
            Dim dpiX As UInteger
            Dim dpiY As UInteger
            GetDpi(scr, type, dpiX, dpiY)
            Yield scr.DeviceName & " - dpiX=" & dpiX.ToString() & ", dpiY=" & dpiY.ToString()
        Next
    End Function

    <DllImport("user32.dll", SetLastError:=True)>
    Private Function GetWindowRect(ByVal hwnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    ''' <summary>
    ''' Sequential layout matches the native RECT, so GetWindowRect can fill it in place.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
    End Structure
    <DllImport("gdi32.dll")>
    Private Function GetDeviceCaps(hdc As IntPtr, nIndex As Integer) As Integer

    End Function


    ''' <summary>
    ''' Set to disable default scaling from OS
    ''' </summary>
    ''' <param name="context"></param>
    ''' <returns></returns>
    <DllImport("user32.dll")>
    Public Function SetThreadDpiAwarenessContext(context As IntPtr) As IntPtr

    End Function

    ''' <summary>
    ''' Value passed to SetThreadDpiAwarenessContext to make the calling thread per-monitor DPI
    ''' aware.
    ''' </summary>
    Public ReadOnly DPI_AWARENESS_CONTEXT_PER_MONITOR_AWARE_V2 As IntPtr = New IntPtr(-4)
End Module
