' Streams an HTTP response body to a file in 8 KB chunks and reports percentage progress when the
' server sends a content length. The constructor creates an HttpClient with a 30-minute timeout.
' CancelFileAsync cancels that client's pending requests, disposes it and replaces it with a fresh
' one. While the isProcessCancel flag is set, each progress report reads 100 instead of the
' computed percentage.
Imports System.IO
Imports System.Net.Http
Imports System.Threading

Namespace FileCatelog
Class DownloadClient

    Private httpClient As HttpClient

    Public Sub New()
        If httpClient Is Nothing Then
            httpClient = New HttpClient()
            httpClient.Timeout = TimeSpan.FromMinutes(30)
        End If
    End Sub

    Public Sub CancelFileAsync()
        If Not httpClient Is Nothing Then
            httpClient.CancelPendingRequests()
            httpClient.Dispose()
            httpClient = New HttpClient()
            httpClient.Timeout = TimeSpan.FromMinutes(30)
        End If
    End Sub


    Public isProcessCancel As Boolean = False


    Public Async Function DownloadFileAsync(url As String, progress As IProgress(Of Double), token As CancellationToken, ByVal fileDirectoryPath As String) As Task
        ' ResponseHeadersRead returns once the headers arrive, so the body is read in pieces
        ' rather than buffered whole. The token also cancels this request.
        Using responseMessage As HttpResponseMessage = Await httpClient.GetAsync(url, HttpCompletionOption.ResponseHeadersRead, token)
            responseMessage.EnsureSuccessStatusCode()

            ' A missing Content-Length becomes -1, which turns off progress reporting.
            Dim contentLength As Long = responseMessage.Content.Headers.ContentLength.GetValueOrDefault(-1)
            Dim canReportProgress As Boolean = (contentLength <> -1) AndAlso (progress IsNot Nothing)
            Using readStream As Stream = Await responseMessage.Content.ReadAsStreamAsync()
                ' FileMode.Create overwrites any file already at this path.
                Using fileStream As Stream = New FileStream(fileDirectoryPath, FileMode.Create, FileAccess.Write, FileShare.ReadWrite, 8192, True)
                    Dim totalBytesRead As Long = 0
                    Dim bytesRead As Long = 0
                    Dim buffer As Byte() = New Byte(8191) {}
                    Dim isMoreToRead As Boolean = True

                    Do
                        Dim count As Integer = Await readStream.ReadAsync(buffer, 0, buffer.Length, token)
                        ' A zero-byte read marks the end of the stream; Continue Do jumps to the
                        ' loop test, which then exits.
                        If count = 0 Then
                            isMoreToRead = False
                            Continue Do
                        End If

                        Await fileStream.WriteAsync(buffer, 0, count)

                        totalBytesRead += count
                        bytesRead += 1

                        If canReportProgress Then
                            If Not isProcessCancel = True Then
                                ' The 1.0 factors force floating-point division. For example, 4096
                                ' of 16384 bytes reports 25.
                                progress.Report(totalBytesRead * 1.0 / (contentLength * 1.0) * 100)
                            Else
                                progress.Report(100)
                            End If
                        End If
                    Loop While isMoreToRead
                End Using
            End Using
        End Using
    End Function

End Class
End Namespace
