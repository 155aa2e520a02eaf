' Sends files to a web endpoint as one multipart/form-data POST. Callers describe each file with a
' FormFile and pass them in a dictionary. PostMultipart sets up an HttpClient with the add-in's
' API token, a PowerPoint user agent and a JSON Accept header. It adds one stream part per
' FormFile, sends the request, and blocks until the response has arrived. A file it opened from
' disk is closed in the Finally block.
Imports System.Net.Http
Imports System.Threading.Tasks
Imports System.Runtime.InteropServices

''' <summary>
''' One file part: Name becomes the form field name, FilePath supplies the file name, and Stream,
''' when set, is sent instead of reading FilePath.
''' </summary>
<ComVisible(False)>
Public Class FormFile
    Public Property Name As String
    Public Property ContentType As String
    Public Property FilePath As String
    Public Property Stream As IO.Stream
End Class

<ComVisible(False)>
Public Class RequestHelper
    ''' <summary>
    ''' Only FormFile values in the dictionary become parts; entries of any other type are skipped,
    ''' and the dictionary keys are never used.
    ''' </summary>
    Protected Friend Shared Function PostMultipart(ByVal url As String, ByVal requests As Dictionary(Of String, Object)) As Task(Of HttpResponseMessage)
        Dim byteArrayContent As System.Net.Http.StreamContent = Nothing
        Dim fs As IO.FileStream = Nothing

        Try
            Using httpClient As HttpClient = New HttpClient()
                ' Every request carries CommonBL.AddinAPIKey in the X-API-TOKEN header.
                httpClient.DefaultRequestHeaders.Add("X-API-TOKEN", CommonBL.AddinAPIKey)
                ' Produces a User-Agent product token of the form PowerPoint/version, built from
                ' CommonBL.PPTVersion.
                Dim addInfoHeader As New System.Net.Http.Headers.ProductInfoHeaderValue("PowerPoint", CommonBL.PPTVersion)
                httpClient.DefaultRequestHeaders.UserAgent.Add(addInfoHeader)
                httpClient.DefaultRequestHeaders.Accept.Add(New System.Net.Http.Headers.MediaTypeWithQualityHeaderValue("application/json"))
                Using form = New MultipartFormDataContent

                    For Each req As KeyValuePair(Of String, Object) In requests
                        If TypeOf req.Value Is FormFile Then
                            Dim file As FormFile = TryCast(req.Value, FormFile)

                            ' With no Stream the file is opened from FilePath and tracked in fs
                            ' for the Finally block; a caller-supplied stream is used as given and
                            ' not closed here.
                            If file.Stream Is Nothing Then
                                fs = IO.File.OpenRead(file.FilePath)
                                byteArrayContent = New System.Net.Http.StreamContent(fs)
                            Else
                                byteArrayContent = New System.Net.Http.StreamContent(file.Stream)
                            End If

                            byteArrayContent.Headers.Add("Content-Type", file.ContentType)
                            ' The file name always comes from FilePath, even when Stream is set;
                            ' for example, a FilePath ending in \deck.pptx gives
                            ' filename="deck.pptx".
                            byteArrayContent.Headers.Add("Content-Disposition", "form-data; name=""" & file.Name & """; filename=""" & IO.Path.GetFileName(file.FilePath) & """")
                            form.Add(byteArrayContent, file.Name, IO.Path.GetFileName(file.FilePath))
                        End If
                    Next

                    ' Reading .Result on the next line blocks until the response arrives, so the
                    ' task handed back is already complete.
                    Dim response = httpClient.PostAsync(url, form)
                    Dim contents = response.Result.Content.ReadAsStringAsync()
                    Return response
                End Using
            End Using
        Catch ex As Exception
            Throw
        Finally
            ' Runs after the response has arrived and closes a stream opened from disk; fs is
            ' Nothing when every part used a caller-supplied stream.
            If fs IsNot Nothing Then fs.Dispose()
        End Try

    End Function
End Class
