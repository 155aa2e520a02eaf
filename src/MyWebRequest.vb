Option Compare Text

Imports System.IO
Imports System.Net
Imports System.Text

''' <summary>
''' A form POST to a service address. The addresses are tried in order (the direct one, then the
''' relay) until one answers; httpResponse and responseText hold that answer.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)>
Public Class MyWebRequest
    ''' <summary>
    ''' When no address answers OK, these keep the last answer that was read, even a failing one.
    ''' </summary>
    Public httpResponse As HttpWebResponse
    Public responseText As String = ""

    Public Sub Post(urls As String(), data As String, contentType As String)
        For Each url In urls
            Try
                ' Each address gets a new request, because a request cannot be sent twice.
                Dim request = CType(WebRequest.Create(url), HttpWebRequest)
                request.Method = "POST"
                request.ContentType = contentType
                Dim body As Byte() = Encoding.UTF8.GetBytes(data)
                ' The length is the UTF-8 byte count, not the string length: "é" is one character
                ' but two bytes.
                request.ContentLength = body.Length
                Using s = request.GetRequestStream()
                    s.Write(body, 0, body.Length)
                End Using
                Try
                    httpResponse = CType(request.GetResponse(), HttpWebResponse)
                Catch ex As WebException When ex.Response IsNot Nothing
                    httpResponse = CType(ex.Response, HttpWebResponse)
                End Try
                Using reader As New StreamReader(httpResponse.GetResponseStream())
                    responseText = reader.ReadToEnd()
                End Using
                ' Only status 200 stops the loop. Any other status moves on to the next address.
                If httpResponse.StatusCode = HttpStatusCode.OK Then Exit For
            Catch ex As Exception
                ' A failure is logged and the loop continues. If every address fails before any
                ' answer is read, httpResponse stays as it was.
                CommonBL.SaveLog("DEBUG", LogType.LogError, "MyWebRequest.Post " & url & " " & ex.Message, False)
            End Try
        Next
    End Sub
End Class
