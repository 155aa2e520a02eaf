Option Compare Text

Imports System.Runtime.InteropServices

''' <summary>
''' Error and message reporting for the painter pieces, which call these unqualified. Both go to the
''' add-in's log through CommonBL.SaveLog; a message is also shown to the user.
''' </summary>
<ComVisible(False)>
Public Module Feedback

    ''' <summary>
    ''' Logs an exception caught in context (usually the calling method's name).
    ''' </summary>
    Public Sub CaptureException(context As String, ex As Exception)
        Try
            CommonBL.SaveLog("ERROR", LogType.LogError, $"{context}: {ex}", False)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Tells the user why a request could not be carried out, and logs it under its category.
    ''' </summary>
    Public Sub CaptureMessage(category As String, message As String)
        Try
            CommonBL.SaveLog(category, LogType.Action, message, False)
            CommonBL.MyMsgBox(message, MsgBoxStyle.Information, category, False, False)
        Catch
        End Try
    End Sub

End Module
