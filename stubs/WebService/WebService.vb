' Stand-in for the add-in maker's web service (the addresses in src/CommonBL.vb: /v3/activate,
' /v3/register, /v3/update, /v3/validate, /v3/list-gallery, /v3/verify, each direct and through the
' relay's /p.php?q=...). It listens on http://127.0.0.1:<port>/ only and works from the folder given
' on its command line:
'   <folder>/upgrade/<version>/...        the add-in files of each release ("<version>-beta" for beta)
'   <folder>/libraries/<name>/<file>.zip  one downloadable library per subfolder
'   <folder>/uploads/                     where the posted settings, shortcut and log files are kept
' Activation, validation and registration are always refused, in the JSON the add-in reads
' ({"status": "refused", "message": ...}).
' Start: mono WebService.exe <folder> [port]   (port 8085 when none is given)
Imports System.Collections.Specialized
Imports System.Threading
Imports System.Web
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module WebService

    Private root As String

    Function Main(args As String()) As Integer
        If args.Length < 1 OrElse Not Directory.Exists(args(0)) Then
            Console.Error.WriteLine("usage: WebService.exe <folder> [port]")
            Return 2
        End If
        root = Path.GetFullPath(args(0))
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 8085)
        Dim listener As New HttpListener
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        Console.WriteLine($"Listening on http://127.0.0.1:{port}/ serving {root}")
        Do
            Dim ctx = listener.GetContext()
            ThreadPool.QueueUserWorkItem(Sub() Handle(ctx))
        Loop
    End Function

    Private Sub Handle(ctx As HttpListenerContext)
        Dim req = ctx.Request
        Dim answer As String = ""
        Try
            Dim body As Byte()
            Using ms As New MemoryStream
                req.InputStream.CopyTo(ms)
                body = ms.ToArray()
            End Using
            Dim urlPath As String = req.Url.AbsolutePath
            ' The relay passes the service address on as its q value; only its path counts here.
            If urlPath.Equals("/p.php", StringComparison.OrdinalIgnoreCase) AndAlso req.QueryString("q") IsNot Nothing Then
                urlPath = New Uri(req.QueryString("q")).AbsolutePath
            End If
            Select Case urlPath.ToLowerInvariant()
                Case "/v3/activate", "/v3/validate", "/v3/register"
                    answer = Refuse(ctx, urlPath.Substring(4))
                Case "/v3/update"
                    answer = Update(ctx, Form(req, body))
                Case "/v3/list-gallery"
                    answer = ListGallery(ctx, Encoding.UTF8.GetString(body))
                Case "/v3/verify"
                    answer = Upload(ctx, req.ContentType, body)
                Case Else
                    answer = ServeFile(ctx, Uri.UnescapeDataString(urlPath))
            End Select
        Catch ex As Exception
            answer = Reply(ctx, 500, "text/plain", ex.Message)
        End Try
        Console.WriteLine($"{req.HttpMethod} {req.Url.PathAndQuery} -> {ctx.Response.StatusCode} {answer}")
        Try
            ctx.Response.Close()
        Catch
        End Try
    End Sub

    Private Function Reply(ctx As HttpListenerContext, status As Integer, contentType As String, text As String) As String
        Dim bytes = Encoding.UTF8.GetBytes(text)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = contentType & "; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        Return ""
    End Function

    ''' <summary>Form values from a urlencoded body, or from the query of a GET.</summary>
    Private Function Form(req As HttpListenerRequest, body As Byte()) As NameValueCollection
        If body.Length = 0 Then Return req.QueryString
        Return HttpUtility.ParseQueryString(Encoding.UTF8.GetString(body))
    End Function

    ''' <summary>The base address the caller reached, for the links put in the answers.</summary>
    Private Function Base(ctx As HttpListenerContext) As String
        Return ctx.Request.Url.GetLeftPart(UriPartial.Authority)
    End Function

    Private Function Refuse(ctx As HttpListenerContext, what As String) As String
        Reply(ctx, 403, "application/json",
              New JObject From {{"status", "refused"}, {"message", $"The licence service refused the request ({what})."}}.ToString(Formatting.None))
        Return "refused"
    End Function

    ''' <summary>
    ''' Compares the caller's version (v) with the release folders in upgrade/ and answers the
    ''' newest newer one as a newversion document, or uptodate. Beta folders count when beta is 1.
    ''' </summary>
    Private Function Update(ctx As HttpListenerContext, values As NameValueCollection) As String
        Dim current As Version = Nothing
        If Not Version.TryParse(If(values("v"), ""), current) Then current = New Version(0, 0)
        Dim beta As Boolean = values("beta") = "1" OrElse String.Equals(values("beta"), "true", StringComparison.OrdinalIgnoreCase)
        Dim newest As Version = current
        Dim newestDir As DirectoryInfo = Nothing
        Dim upgradeDir As New DirectoryInfo(Path.Combine(root, "upgrade"))
        If upgradeDir.Exists Then
            For Each d In upgradeDir.GetDirectories()
                Dim isBeta = d.Name.EndsWith("-beta", StringComparison.OrdinalIgnoreCase)
                Dim ver As Version = Nothing
                If (beta OrElse Not isBeta) AndAlso Version.TryParse(If(isBeta, d.Name.Substring(0, d.Name.Length - 5), d.Name), ver) AndAlso ver > newest Then
                    newest = ver
                    newestDir = d
                End If
            Next
        End If
        If newestDir Is Nothing Then
            Reply(ctx, 200, "text/xml", $"<uptodate version=""{current}""/>")
            Return "up to date"
        End If
        Dim folderUrl = $"{Base(ctx)}/v3/upgrade/{Uri.EscapeDataString(newestDir.Name)}/"
        Dim files As New XElement("files")
        For Each f In newestDir.GetFiles()
            files.Add(New XElement("file", New XAttribute("name", f.Name),
                                   New XAttribute("url", $"{folderUrl}{Uri.EscapeDataString(f.Name)}?version={newest}")))
        Next
        Dim doc As New XElement("newversion",
                                New XElement("location", New XAttribute("href", folderUrl)),
                                files,
                                New XElement("newmsi", New XAttribute("download", "1")))
        Reply(ctx, 200, "text/xml", doc.ToString())
        Return $"newversion {newest}"
    End Function

    ''' <summary>
    ''' The body is t=&lt;json&gt;: the caller's installed libraries (path -> DisplayName,
    ''' DirectoryName, ModifiedDate). Each subfolder of libraries/ holding a zip is listed: new when
    ''' not installed, changed when its zip is newer than the installed copy.
    ''' </summary>
    Private Function ListGallery(ctx As HttpListenerContext, body As String) As String
        Dim json As String = If(body.StartsWith("t="), body.Substring(2), body)
        If Not json.TrimStart().StartsWith("{") Then json = HttpUtility.UrlDecode(json)
        Dim installed As JObject = If(String.IsNullOrWhiteSpace(json), New JObject, JObject.Parse(json))
        Dim list As New JArray
        Dim libDir As New DirectoryInfo(Path.Combine(root, "libraries"))
        If libDir.Exists Then
            For Each d In libDir.GetDirectories()
                Dim zip = d.GetFiles("*.zip").FirstOrDefault()
                If zip Is Nothing Then Continue For
                Dim modified = CInt((zip.LastWriteTimeUtc - New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds)
                Dim mine = installed.Properties().Select(Function(p) p.Value).FirstOrDefault(
                    Function(v) String.Equals(CStr(v("DisplayName")), d.Name, StringComparison.OrdinalIgnoreCase) OrElse
                                String.Equals(Path.GetFileName(If(CStr(v("DirectoryName")), "").Replace("\", "/").TrimEnd("/"c)), d.Name, StringComparison.OrdinalIgnoreCase))
                list.Add(New JObject From {
                    {"name", d.Name},
                    {"location", $"{Base(ctx)}/v3/libraries/{Uri.EscapeDataString(d.Name)}/{Uri.EscapeDataString(zip.Name)}"},
                    {"modified", modified},
                    {"size", (zip.Length / 1024.0 / 1024.0).ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)},
                    {"new_gallery", mine Is Nothing},
                    {"found_changes", mine IsNot Nothing AndAlso modified > CLng(If(mine("ModifiedDate"), 0))}
                })
            Next
        End If
        Reply(ctx, 200, "text/plain", "ok|||" & list.ToString(Formatting.None) & "|||ok")
        Return $"{list.Count} libraries"
    End Function

    ''' <summary>Keeps each file part of a multipart post in uploads/ under its own file name.</summary>
    Private Function Upload(ctx As HttpListenerContext, contentType As String, body As Byte()) As String
        Dim boundary = If(contentType, "").Split(";"c).Select(Function(s) s.Trim()).
            FirstOrDefault(Function(s) s.StartsWith("boundary=", StringComparison.OrdinalIgnoreCase))
        If boundary Is Nothing Then Return Reply(ctx, 400, "application/json", "{""status"":""no multipart body""}")
        boundary = "--" & boundary.Substring(9).Trim(""""c)
        ' Latin-1 maps each byte to one character, so the parts cut from the text give back the bytes.
        Dim latin = Encoding.GetEncoding(28591)
        Dim text = latin.GetString(body)
        Dim stored As New JArray
        Dim folder = Path.Combine(root, "uploads")
        For Each part In text.Split({boundary}, StringSplitOptions.None)
            Dim headEnd = part.IndexOf(vbCrLf & vbCrLf)
            If headEnd < 0 Then Continue For
            Dim head = part.Substring(0, headEnd)
            Dim m = RegularExpressions.Regex.Match(head, "filename=""?([^"";\r\n]+)""?")
            If Not m.Success Then Continue For
            Dim content = part.Substring(headEnd + 4)
            If content.EndsWith(vbCrLf) Then content = content.Substring(0, content.Length - 2)
            Dim name = Path.GetFileName(Uri.UnescapeDataString(m.Groups(1).Value))
            For Each c In Path.GetInvalidFileNameChars()
                name = name.Replace(c, "_"c)
            Next
            Directory.CreateDirectory(folder)
            Dim target = Path.Combine(folder, name)
            Dim n = 1
            While File.Exists(target)
                n += 1
                target = Path.Combine(folder, $"{Path.GetFileNameWithoutExtension(name)} ({n}){Path.GetExtension(name)}")
            End While
            File.WriteAllBytes(target, latin.GetBytes(content))
            stored.Add(Path.GetFileName(target))
        Next
        If stored.Count = 0 Then Return Reply(ctx, 400, "application/json", "{""status"":""no file in the post""}")
        Reply(ctx, 200, "application/json", New JObject From {{"status", "ok"}, {"stored", stored}}.ToString(Formatting.None))
        Return "stored " & String.Join(", ", stored)
    End Function

    ''' <summary>Serves a file of the folder: /v3/upgrade/... and /v3/libraries/... map to upgrade/ and libraries/.</summary>
    Private Function ServeFile(ctx As HttpListenerContext, urlPath As String) As String
        If Not urlPath.StartsWith("/v3/", StringComparison.OrdinalIgnoreCase) Then Return Reply(ctx, 404, "text/plain", "not found")
        Dim full = Path.GetFullPath(Path.Combine(root, urlPath.Substring(4).TrimStart("/"c)))
        If Not full.StartsWith(root & Path.DirectorySeparatorChar) OrElse Not File.Exists(full) Then Return Reply(ctx, 404, "text/plain", "not found")
        Dim bytes = File.ReadAllBytes(full)
        ctx.Response.StatusCode = 200
        ctx.Response.ContentType = If(full.EndsWith(".zip", StringComparison.OrdinalIgnoreCase), "application/zip", "application/octet-stream")
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        Return $"{bytes.Length} bytes"
    End Function

End Module
