Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

''' <summary>
''' Simple MAPI: hands a message with its recipients and attachments to the default mail program,
''' which shows it as a draft (MAPISendMail with MAPI_DIALOG). Where no MAPI library can be loaded,
''' the draft is written as a .eml message file to the temp folder instead, which is what a mail
''' program would open. SendMailPopup returns the MAPI result code: 0 is success, above 0 a failure
''' that GetLastError describes.
''' </summary>
<ComVisible(False)>
Public Class MAPI

    ''' <summary>
    ''' MapiMessage is a class, so the marshaller passes a pointer to its sequential layout as the
    ''' message argument. The session and window handles are passed as zero, and the last argument
    ''' is reserved and always 0.
    ''' </summary>
    <DllImport("MAPI32.DLL")>
    Private Shared Function MAPISendMail(sess As IntPtr, hwnd As IntPtr, message As MapiMessage, flg As Integer, rsv As Integer) As Integer
    End Function

    ''' <summary>
    ''' The field order and types must match the native message layout exactly, because it is
    ''' marshalled field by field. The strings go out as ANSI character pointers. Reordering or
    ''' retyping a field shifts every field after it.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiMessage
        Public reserved As Integer
        Public subject As String
        Public noteText As String
        Public messageType As String
        Public dateReceived As String
        Public conversationID As String
        Public flags As Integer
        Public originator As IntPtr
        Public recipCount As Integer
        Public recips As IntPtr
        Public fileCount As Integer
        Public files As IntPtr
    End Class

    ''' <summary>
    ''' SendMail fills only position (-1), path (the full file path) and name (the file name alone).
    ''' The other fields stay zero.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiFileDesc
        Public reserved As Integer
        Public flags As Integer
        Public position As Integer
        Public path As String
        Public name As String
        Public type As IntPtr
    End Class

    ''' <summary>
    ''' Only recipClass and name are set. The address text is passed in name, and address and
    ''' entryID stay empty.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
    Private Class MapiRecipDesc
        Public reserved As Integer
        Public recipClass As Integer
        Public name As String
        Public address As String
        Public eIDSize As Integer
        Public entryID As IntPtr
    End Class

    ''' <summary>
    ''' SendMailPopup combines these two flags: 1 Or 8 gives 9.
    ''' </summary>
    Private Const MAPI_LOGON_UI As Integer = &H1
    Private Const MAPI_DIALOG As Integer = &H8
    Private Const MAPI_TO As Integer = 1
    ''' <summary>
    ''' Code 2 indexes errors to "General MAPI failure". It is returned for managed failures, which
    ''' also set lastErrorText.
    ''' </summary>
    Private Const MAPI_E_FAILURE As Integer = 2

    ''' <summary>
    ''' Entries build up across calls. Nothing in this class removes them, so a later send still
    ''' includes earlier recipients and attachments.
    ''' </summary>
    Private ReadOnly attachments As New List(Of String)
    Private ReadOnly recipients As New List(Of String)
    ''' <summary>
    ''' lastErrorText, when set, takes the place of the table lookup in GetLastError.
    ''' </summary>
    Private lastError As Integer = 0
    Private lastErrorText As String = ""

    ''' <summary>
    ''' The draft's file when no MAPI library is present.
    ''' </summary>
    Public Property MessageFile As String = ""

    Public Sub AddAttachment(strAttachmentFileName As String)
        attachments.Add(strAttachmentFileName)
    End Sub

    Public Sub AddRecipientTo(strEmail As String)
        recipients.Add(strEmail)
    End Sub

    Public Function SendMailPopup(strSubject As String, strBody As String) As Integer
        Return SendMail(strSubject, strBody, MAPI_LOGON_UI Or MAPI_DIALOG)
    End Function

    Public Function GetLastError() As String
        If lastErrorText <> "" Then Return lastErrorText
        ' Code 14 gives "MAPI error [14] Unknown recipient". Code 0 and any code of 27 or more
        ' show only the number.
        If lastError <= 0 OrElse lastError >= errors.Length Then Return "MAPI error [" & lastError & "]"
        Return "MAPI error [" & lastError & "] " & errors(lastError)
    End Function

    Private Function SendMail(strSubject As String, strBody As String, how As Integer) As Integer
        Dim msg As New MapiMessage With {.subject = strSubject, .noteText = strBody}
        ' Every unmanaged block that ToArray makes is listed here, so that Finally can free it
        ' whether the call succeeds or throws.
        Dim allocated As New List(Of IntPtr)
        ' The text is cleared first, so a message from an earlier failure cannot hide a new result
        ' code.
        lastErrorText = ""
        Try
            ' With no recipients, ToArray returns a zero pointer and the count is 0.
            msg.recips = ToArray(recipients.Select(Function(r) New MapiRecipDesc With {.recipClass = MAPI_TO, .name = r}).ToList(), allocated)
            msg.recipCount = recipients.Count
            msg.files = ToArray(attachments.Select(Function(f) New MapiFileDesc With {.position = -1, .path = f, .name = Path.GetFileName(f)}).ToList(), allocated)
            msg.fileCount = attachments.Count
            ' The descriptor blocks must stay allocated until this call returns, which is why
            ' freeing waits for Finally.
            lastError = MAPISendMail(IntPtr.Zero, IntPtr.Zero, msg, how, 0)
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            lastError = WriteMessageFile(strSubject, strBody)
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "MAPI SendMail " & ex.ToString, False)
            lastError = MAPI_E_FAILURE
            lastErrorText = ex.Message
        Finally
            ' This runs after a success, a fallback or an error alike.
            For Each p In allocated
                Marshal.FreeHGlobal(p)
            Next
        End Try
        Return lastError
    End Function

    ''' <summary>
    ''' Lays the descriptors out one after another in unmanaged memory, as MAPI reads them.
    ''' </summary>
    Private Shared Function ToArray(Of T)(items As List(Of T), allocated As List(Of IntPtr)) As IntPtr
        ' An empty list allocates nothing. A zero pointer with a count of 0 means no entries.
        If items.Count = 0 Then Return IntPtr.Zero
        ' Item i is written at offset i * size, so the third descriptor starts at 2 * size.
        Dim size As Integer = Marshal.SizeOf(GetType(T))
        Dim block As IntPtr = Marshal.AllocHGlobal(size * items.Count)
        allocated.Add(block)
        For i As Integer = 0 To items.Count - 1
            ' fDeleteOld is False because the block is fresh and holds nothing to release.
            Marshal.StructureToPtr(items(i), IntPtr.Add(block, i * size), False)
        Next
        Return block
    End Function

    ''' <summary>
    ''' Writes the draft as a MIME message (.eml): recipients, subject, the body as text and each
    ''' attachment in base64. Returns 0, or MAPI_E_FAILURE when the file cannot be written.
    ''' </summary>
    Private Function WriteMessageFile(strSubject As String, strBody As String) As Integer
        Try
            ' A fresh GUID in "N" form (32 hex digits) makes it very unlikely that the boundary
            ' text appears in the body or in the base64 data.
            Dim boundary As String = "----=_Part_" & Guid.NewGuid().ToString("N")
            Dim sb As New StringBuilder()
            ' Recipients are joined with ", ". An empty list leaves "To: " with no address.
            sb.Append("To: ").Append(String.Join(", ", recipients)).Append(vbCrLf)
            sb.Append("Subject: ").Append(strSubject).Append(vbCrLf)
            ' X-Unsent: 1 marks the file as an unsent draft, for mail programs that honour the
            ' header.
            sb.Append("X-Unsent: 1").Append(vbCrLf)
            sb.Append("MIME-Version: 1.0").Append(vbCrLf)
            ' The blank line ends the header block.
            sb.Append("Content-Type: multipart/mixed; boundary=""").Append(boundary).Append("""").Append(vbCrLf).Append(vbCrLf)
            sb.Append("--").Append(boundary).Append(vbCrLf)
            sb.Append("Content-Type: text/plain; charset=utf-8").Append(vbCrLf).Append(vbCrLf)
            sb.Append(strBody).Append(vbCrLf)
            For Each f In attachments
                sb.Append("--").Append(boundary).Append(vbCrLf)
                sb.Append("Content-Type: application/octet-stream; name=""").Append(Path.GetFileName(f)).Append("""").Append(vbCrLf)
                sb.Append("Content-Transfer-Encoding: base64").Append(vbCrLf)
                sb.Append("Content-Disposition: attachment; filename=""").Append(Path.GetFileName(f)).Append("""").Append(vbCrLf).Append(vbCrLf)
                ' ReadAllBytes throws on a missing file, which fails the whole draft through the
                ' Catch. InsertLineBreaks wraps the base64 at 76 characters.
                sb.Append(Convert.ToBase64String(File.ReadAllBytes(f), Base64FormattingOptions.InsertLineBreaks)).Append(vbCrLf)
            Next
            ' The trailing "--" closes the multipart body.
            sb.Append("--").Append(boundary).Append("--").Append(vbCrLf)

            ' Splitting on invalid file-name characters and joining the pieces removes those
            ' characters: "Q1/Q2: plan" becomes "Q1Q2 plan".
            Dim name As String = String.Concat(If(strSubject, "").Split(Path.GetInvalidFileNameChars()))
            If name.Trim() = "" Then name = "message"
            ' The same subject gives the same path, so WriteAllText replaces the earlier draft.
            MessageFile = Path.Combine(Path.GetTempPath(), name & ".eml")
            ' UTF8Encoding(False) writes no byte-order mark, so the file begins with the "To:"
            ' header.
            File.WriteAllText(MessageFile, sb.ToString(), New UTF8Encoding(False))
            Return 0
        Catch ex As Exception
            CommonBL.SaveLog("ERROR", LogType.LogError, "MAPI message file " & ex.ToString, False)
            lastErrorText = ex.Message
            Return MAPI_E_FAILURE
        End Try
    End Function

    ''' <summary>
    ''' The list is indexed by MAPI result code, 0 to 26. Keep the order, or GetLastError will pair
    ''' codes with the wrong text.
    ''' </summary>
    Private ReadOnly errors As String() = {"OK", "User abort", "General MAPI failure", "MAPI login failure",
        "Disk full", "Insufficient memory", "Access denied", "-unknown-", "Too many sessions",
        "Too many files were specified", "Too many recipients were specified", "A specified attachment was not found",
        "Attachment open failure", "Attachment write failure", "Unknown recipient", "Bad recipient type",
        "No messages", "Invalid message", "Text too large", "Invalid session", "Type not supported",
        "A recipient was specified ambiguously", "Message in use", "Network failure", "Invalid edit fields",
        "Invalid recipients", "Not supported"}

End Class
