' Shows WPF toast windows, keeps a shared list of the open ones, places each one against the work
' area of the monitor nearest the PowerPoint frame window, and slides it in. Show builds a new
' view model and window unless the last toast is still visible with the same message type and key;
' when stacking is off it closes every tracked toast before adding the new one. PositionToast
' offsets a toast by the number of windows already in ActiveToasts. RemoveToast drops a window
' from that list and moves the later ones by one slot. Option Compare Text makes the message key
' comparison in Show ignore case.
Option Compare Text

Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Media.Animation
Imports QuaveVan.ScreenShot.ScreenCapture.User32

Public Class ToastNotification
    ''' <summary>
    ''' View model and window of the most recent toast, compared on each Show call to decide whether
    ''' a new toast is needed.
    ''' </summary>
    Private Shared toastVM As ToastViewModel
    Private Shared toaster As ToastWindow

    <DllImport("user32.dll", SetLastError:=True)>
    Private Shared Function GetWindowRect(hWnd As IntPtr, ByRef lpRect As RECT) As Boolean
    End Function

    <DllImport("user32.dll")>
    Private Shared Function FindWindow(lpClassName As String, lpWindowName As String) As IntPtr
    End Function

    ' Track active toasts for stacking 
    Private Shared ReadOnly ActiveToasts As New List(Of Window)()
    ''' <summary>
    ''' Gap in WPF units between a toast and the work-area edge, and between stacked toasts.
    ''' </summary>
    Private Shared ReadOnly ToastMargin As Integer = 10

    ''' <summary>
    ''' Center gets no stack offset, and any value not listed falls back to the BottomRight layout
    ''' in PositionToast.
    ''' </summary>
    Public Enum ToastPosition
        TopRight
        TopLeft
        BottomRight
        BottomLeft
        Center
    End Enum

    ' Shows a notification given a toast message. Return parameter 'true' means toast is valid. 
    Public Shared Function Show(messageType As ToastMessageType, messageKey As String, titleKey As String, autoCloseSeconds As Integer, position As ToastPosition, backgroundColor As String, borderColor As String, foregroundColor As String, defaultbuttoncolor As String, cornerRadius As Integer, useTransform As Boolean, stack As Boolean, images As Bitmap(), ParamArray args As Object()) As Boolean
        ' Stays Nothing when the current toast is reused, so nothing is shown or closed and True
        ' is returned.
        Dim toastWinToShow As Window = Nothing
        Dim ret = True
        Try
            ' A new toast is built only if none exists, the old one is hidden, or the type or key
            ' differs; an identical visible toast is not shown again.
            If (toastVM Is Nothing OrElse toaster Is Nothing OrElse
                            toaster.IsVisible = False OrElse
                            toastVM.MessageType <> messageType OrElse
                            toastVM.MessageKeyUsed <> messageKey) Then
                toastVM = New ToastViewModel(messageType, messageKey, titleKey, autoCloseSeconds, position, backgroundColor, borderColor, foregroundColor, defaultbuttoncolor, cornerRadius, stack, images, args)
                toaster = New ToastWindow With {.DataContext = toastVM}
                ' The handler captures this local copy, so it closes its own window even after a
                ' later call replaces the shared toaster.
                Dim ownToaster As ToastWindow = toaster
                ' The handler closes the toast window built with this view model.
                AddHandler toastVM.RequestClose, Sub(ss, e)
                                                     CommonBL.LastNotification = Nothing
                                                     ownToaster?.Close()
                                                 End Sub
                ' The view model decides whether the toast is valid; if it is not, the window is
                ' closed unshown and False is returned.
                ret = toastVM.IsShowable
                toastWinToShow = toaster
            End If
            If toastWinToShow IsNot Nothing Then
                If ret Then

                    If stack = False Then
                        ' Copying the list and clearing it before closing means the loop runs over
                        ' a snapshot that changes to ActiveToasts cannot disturb.
                        Dim toClose As New List(Of Window)(ActiveToasts)
                        ActiveToasts.Clear()
                        toClose.ForEach(Sub(t)
                                            t.Close()
                                        End Sub)
                    End If

                    ' Add to active toasts 
                    ActiveToasts.Add(toastWinToShow)

                    ' The window is added before it is shown, so it already counts toward the
                    ' stack offset of later toasts.
                    toastWinToShow.Show()
                Else
                    toastWinToShow.Close()
                End If
            End If
        Catch ex As Exception
            ' Failures are logged and the caller gets False.
            ret = False
            ' Any exception is logged and turns the result into False instead of reaching the
            ' caller.
            CommonBL.SaveLog("ERROR", LogType.Ribbon, "ToastWindow.Show: " + ex.ToString(), False)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Puts the toast at an off-screen point beside the chosen corner, then animates Left and Top
    ''' to the on-screen spot over 300 ms.
    ''' </summary>
    Public Shared Sub PositionToast(toast As Window, position As ToastPosition, Optional stack As Boolean = True)
        ' Get the width and height of the toast window 
        Dim width As Double = toast.Width
        Dim height As Double = toast.Height

        ' Handle cases where width or height might not be initialized yet 
        If Double.IsNaN(height) OrElse height = 0 Then
            ' Force a layout pass to get the actual size 
            toast.Measure(New System.Windows.Size(Double.PositiveInfinity, Double.PositiveInfinity))
            ' Arranging at the desired size fills ActualHeight, which is preferred over
            ' DesiredSize when it is positive.
            toast.Arrange(New Rect(0, 0, toast.DesiredSize.Width, toast.DesiredSize.Height))
            height = If(toast.ActualHeight > 0, toast.ActualHeight, toast.DesiredSize.Height)
        End If

        If Double.IsNaN(width) OrElse width = 0 Then
            ' Width falls back to the measured desired width when no explicit width is set.
            width = If(Not Double.IsNaN(toast.Width) AndAlso toast.Width <> 0, toast.Width, toast.DesiredSize.Width)
        End If

        ' Find the PowerPoint window 
        Dim pptHwnd As IntPtr = FindWindow("PPTFrameClass", Nothing)
        ' Determine PowerPoint's monitor and DPI 
        Dim dpiX As Single = 15
        ' Stays 0 if the DPI query throws; it is used only when the toast's own DPI cannot be
        ' read.
        Dim pptDpi, dpiy As UInteger

        Try
            ScreenExtensions.GetCurrentScreenDpi(AddinCore.Appl, DpiType.Raw, pptDpi, dpiy)
        Catch ex As Exception

        End Try

        ' WindowInteropHelper.Handle is IntPtr.Zero until the window has a native handle.
        Dim toastHwnd As IntPtr = New Interop.WindowInteropHelper(toast).Handle

        ' Get PowerPoint's monitor and DPI 
        Dim monitor As IntPtr = CommonBL.NativeMethods.MonitorFromWindow(pptHwnd, CommonBL.NativeMethods.MONITOR_DEFAULTTONEAREST)
        Dim lmi As New CommonBL.NativeMethods.MONITORINFO()
        ' GetMonitorInfo requires cbSize to hold the structure size before the call.
        lmi.cbSize = CUInt(Marshal.SizeOf(lmi))
        CommonBL.NativeMethods.GetMonitorInfo(monitor, lmi)

        Dim scaleFactorX As Double = CommonBL.GetScaledSize(1.0F)
        Dim scaleFactorY As Double = CommonBL.GetScaledSize2(1.0F)

        ' Get the DPI for the toast window's monitor (system DPI)
        Dim systemToastDpiX As UInteger
        ' If reading the toast window's DPI throws, PowerPoint's DPI is used instead.
        Try
            systemToastDpiX = CommonBL.GetDpiForWindow(toastHwnd) ' System DPI 
        Catch
            systemToastDpiX = pptDpi
        End Try

        ' Calculate the scaling factor due to system DPI (125%, 150%, etc.)
        Dim systemScaleFactorX As Double = systemToastDpiX / 96

        ' Convert the work area to the scaled coordinate system of the toast window 
        Dim screenRectScaledX As Double = lmi.rcWork.Left / systemScaleFactorX
        ' Both axes are divided by the horizontal factor. For example, at 144 DPI the factor is
        ' 1.5, so a 2880 by 1560 work area becomes 1920 by 1040.
        Dim screenRectScaledY As Double = lmi.rcWork.Top / systemScaleFactorX
        Dim screenRectScaledWidth As Double = (lmi.rcWork.Right - lmi.rcWork.Left) / systemScaleFactorX
        Dim screenRectScaledHeight As Double = (lmi.rcWork.Bottom - lmi.rcWork.Top) / systemScaleFactorX

        ' Logs the scaled work area as whole numbers.
        CommonBL.SaveLog("DEBUG", LogType.ColorTools, $"screen after {CInt(screenRectScaledWidth)} {CInt(screenRectScaledHeight)} {CInt(screenRectScaledX)} {CInt(screenRectScaledY)}", False)

        ' Calculate offset if stacking is enabled based on active toasts count 
        Dim stackOffset As Double = If(stack, ActiveToasts.Count * (height + ToastMargin), 0)

        ' To store the final positions 
        Dim startX As Double = 0
        ' For each corner, start is the final on-screen spot and end is the off-screen spot the
        ' toast slides in from.
        Dim startY As Double = 0
        Dim endX As Double = 0
        Dim endY As Double = 0

        ' Calculate the final position based on the chosen position and the scaled work area 
        Select Case position
            ' Worked example: work area x 0, width 1920, toast width 300, margin 10, so startX is
            ' 1610 and endX is 1920, just past the right edge.
            Case ToastPosition.TopRight
                startX = screenRectScaledX + screenRectScaledWidth - width - ToastMargin
                startY = screenRectScaledY + ToastMargin + stackOffset
                endX = screenRectScaledX + screenRectScaledWidth
                endY = startY
            Case ToastPosition.TopLeft
                startX = screenRectScaledX + ToastMargin
                startY = screenRectScaledY + ToastMargin + stackOffset
                endX = screenRectScaledX - width
                endY = startY
            Case ToastPosition.BottomRight
                startX = screenRectScaledX + screenRectScaledWidth - width - ToastMargin
                ' Bottom corners subtract a further 15 and the stack offset. With two toasts of
                ' height 100 already open, the offset is 2 × 110 = 220, so new toasts stack
                ' upward.
                startY = screenRectScaledY + screenRectScaledHeight - dpiX - height - ToastMargin - stackOffset
                endX = screenRectScaledX + screenRectScaledWidth
                endY = startY
            Case ToastPosition.BottomLeft
                startX = screenRectScaledX + ToastMargin
                startY = screenRectScaledY + screenRectScaledHeight - dpiX - height - ToastMargin - stackOffset
                endX = screenRectScaledX - width
                endY = startY
            ' Center stays put horizontally and drops down from just above the work area, with no
            ' stack offset.
            Case ToastPosition.Center
                startX = screenRectScaledX + (screenRectScaledWidth - width) / 2
                startY = screenRectScaledY + (screenRectScaledHeight - height) / 2
                endX = startX
                endY = screenRectScaledY - height
            ' Any other value uses the BottomRight layout.
            Case Else
                startX = screenRectScaledX + screenRectScaledWidth - width - ToastMargin
                startY = screenRectScaledY + screenRectScaledHeight - dpiX - height - ToastMargin - stackOffset
                endX = screenRectScaledX + screenRectScaledWidth
                endY = startY
        End Select

        CommonBL.SaveLog("DEBUG", LogType.ColorTools, $"Position toast {startX} {startY} {endX} {endY}", False)
        ' Animate the toast into view with slide animation 
        CommonBL.SaveLog("DEBUG", LogType.ColorTools, $"Position toast moving to {endX} {endY} {toast.Width} {toast.Height}", False)

        ' The toast starts at the off-screen point; the two animations below then move it to the
        ' start point.
        toast.Left = endX
        toast.Top = endY
        toast.Topmost = True
        toast.ShowInTaskbar = False

        ' Create slide-in animation 
        Dim slideAnimation As New DoubleAnimation() With {
            .From = endX,
            .[To] = startX,
            .Duration = TimeSpan.FromMilliseconds(300)
        }

        ' Apply animations 
        toast.BeginAnimation(Window.LeftProperty, slideAnimation)
        ' Create slide-in animation 
        Dim slideAnimationY As New DoubleAnimation() With {
            .From = endY,
            .[To] = startY,
            .Duration = TimeSpan.FromMilliseconds(300)
        }
        ' Once finished, these animations hold their final value, which would override later
        ' writes to Top unless the animation is cleared.
        toast.BeginAnimation(Window.TopProperty, slideAnimationY)
    End Sub

    ''' <summary>
    ''' Windows not in ActiveToasts are ignored. Only toasts after the removed one move.
    ''' </summary>
    Public Shared Sub RemoveToast(toast As Window)
        Dim idx As Integer = ActiveToasts.IndexOf(toast)
        If idx >= 0 Then
            ActiveToasts.RemoveAt(idx)

            ' Reposition all toasts after this one 
            For i As Integer = idx To ActiveToasts.Count - 1
                Dim t As Window = ActiveToasts(i)

                ' Move toward the removed toast's slot 
                Dim currentTop As Double = t.Top
                ' Each later toast moves by the removed toast's height plus the margin, for
                ' example 100 + 10 = 110.
                Dim shift As Double = toast.Height + ToastMargin
                ' Clears the held slide animation so the new Top value takes effect.
                t.BeginAnimation(Window.TopProperty, Nothing)
                ' Toasts above the removed one move down and those below move up, so top and
                ' bottom stacks both close the gap.
                t.Top = If(currentTop < toast.Top, currentTop + shift, currentTop - shift)
                If TypeOf t Is TransformToastWindow Then
                    ' TransformToastWindow instances also get AnimatePosition(0) after the move.
                    CType(t, TransformToastWindow).AnimatePosition(0)
                End If
            Next
        End If
    End Sub

End Class
