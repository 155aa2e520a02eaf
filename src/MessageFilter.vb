' Installs this object as the COM message filter for the thread that creates it, and puts the
' previous filter back on disposal. The constructor registers it with CoRegisterMessageFilter and
' keeps the filter it displaced in m_oldFilter; Dispose passes that filter back to the same call.
' While installed, incoming calls are always accepted and waits get default message processing.
' Outgoing calls that the callee rejects as retry-later are retried, and any other rejection
' cancels the call. COM message filters are per thread, so creation and Dispose belong on the same
' thread.
Imports System.Runtime.InteropServices

<ComVisible(False)>
Public Class MessageFilter
    Implements IOleMessageFilter, IDisposable

    ''' <summary>
    ''' Return codes for HandleInComingCall; only SERVERCALL_ISHANDLED is ever returned.
    ''' </summary>
    Private Enum SERVERCALL
        SERVERCALL_ISHANDLED = 0
        SERVERCALL_REJECTED = 1
        SERVERCALL_RETRYLATER = 2
    End Enum

    Private Enum PENDINGMSG
        PENDINGMSG_CANCELCALL = 0
        PENDINGMSG_WAITNOPROCESS = 1
        PENDINGMSG_WAITDEFPROCESS = 2
    End Enum

    <DllImport("Ole32.dll")>
    Private Shared Function CoRegisterMessageFilter(ByVal newFilter As IOleMessageFilter,
       ByRef oldFilter As IOleMessageFilter) As Integer
    End Function

    Private m_oldFilter As IOleMessageFilter
    Private m_disposedValue As Boolean = False

    Public Sub New()
        m_oldFilter = Nothing
        ' m_oldFilter receives whatever filter was registered before, possibly Nothing, and a
        ' failing HRESULT is raised as an exception from New.
        Marshal.ThrowExceptionForHR(CoRegisterMessageFilter(Me, m_oldFilter))
    End Sub

    Private Function HandleInComingCall(dwCallType As Integer, hTaskCaller As IntPtr,
        dwTickCount As Integer, lpInterfaceInfo As IntPtr) As Integer Implements IOleMessageFilter.HandleInComingCall
        Return SERVERCALL.SERVERCALL_ISHANDLED
    End Function

    Private Function MessagePending(hTaskCallee As IntPtr, dwTickCount As Integer,
       dwPendingType As Integer) As Integer Implements IOleMessageFilter.MessagePending

        Return PENDINGMSG.PENDINGMSG_WAITDEFPROCESS
    End Function

    Private Function RetryRejectedCall(hTaskCallee As IntPtr, dwTickCount As Integer,
        dwRejectType As Integer) As Integer Implements IOleMessageFilter.RetryRejectedCall

        ' 2 matches SERVERCALL_RETRYLATER. A return from 0 to 99 tells COM to retry at once, and
        ' -1 cancels the call.
        If dwRejectType = 2 Then
            Return 99
        End If
        Return -1
    End Function

    ''' <summary>
    ''' Every exception raised while restoring is caught and dropped, so Dispose never throws.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not m_disposedValue Then
            Try
                ' Passing the saved filter puts it back in place of this one. m_disposedValue is set only
                ' after this succeeds, so a failed attempt leaves a later Dispose free to try
                ' again.
                Dim previous As IOleMessageFilter = Nothing
                Marshal.ThrowExceptionForHR(CoRegisterMessageFilter(m_oldFilter,
                   previous))
                m_disposedValue = True
            Catch ex As InvalidCastException
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

End Class
