Imports System.Runtime.InteropServices

''' <summary>
''' Listens to one kind of Windows accessibility event (SetWinEventHook), for every process, outside
''' the context of the process raising it. The delegate is held here so it lives as long as the hook.
''' </summary>
<ComVisible(False)>
Public Class EventHook

    Public Delegate Sub WinEventProc(hWinEventHook As IntPtr, eventType As UInteger, hWnd As IntPtr,
                                     idObject As Integer, idChild As Integer,
                                     dwEventThread As UInteger, dwmsEventTime As UInteger)

    Private Const WINEVENT_OUTOFCONTEXT As UInteger = 0

    <DllImport("user32.dll")>
    Private Shared Function SetWinEventHook(eventMin As UInteger, eventMax As UInteger, hmodWinEventProc As IntPtr,
                                            lpfnWinEventProc As WinEventProc, idProcess As UInteger,
                                            idThread As UInteger, dwFlags As UInteger) As IntPtr
    End Function

    <DllImport("user32.dll")>
    Private Shared Function UnhookWinEvent(hWinEventHook As IntPtr) As Boolean
    End Function

    Private ReadOnly callback As WinEventProc
    Private hookHandle As IntPtr = IntPtr.Zero

    ''' <summary>
    ''' Starts listening to eventType (e.g. 3, EVENT_SYSTEM_FOREGROUND) at once.
    ''' </summary>
    Public Sub New(callback As WinEventProc, eventType As UInteger)
        Me.callback = callback
        hookHandle = SetWinEventHook(eventType, eventType, IntPtr.Zero, Me.callback, 0, 0, WINEVENT_OUTOFCONTEXT)
    End Sub

    Public Sub Unhook()
        Try
            If hookHandle <> IntPtr.Zero Then UnhookWinEvent(hookHandle)
        Catch ex As Exception
        End Try
        hookHandle = IntPtr.Zero
    End Sub

End Class
