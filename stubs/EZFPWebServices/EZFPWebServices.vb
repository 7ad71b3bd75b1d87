' Stand-in for the web services EazyFlixPix (MyMediaViewer) calls: the vendor's registration,
' licence, update-check, configuration and download-parameter endpoints, and TMDb's API.
' Usage: EZFPWebServices <port> <folder>. Listens on 127.0.0.1 only; the program's address settings
' (VendorServerURL, RegistrationServerURL, UpdateCheckServerURL, DownloadParamsServerURL,
' MediaConfigServerURL, SetupDownloadServerURL: http://127.0.0.1:<port>/, TMDbAPIURL:
' http://127.0.0.1:<port>/3/) point at it. Answers come from files in <folder>:
'   POST /adminphp/ezfpcheckupdates.php        "<version> <m/d/yyyy>": ezfpversion.txt and today's date
'   POST /adminphp/ezfpconfig.php              licence lookup: always "error" (no key is registered)
'   POST /adminphp/ezfpregistration.php        registration: always refused (SUCCESS false)
'   POST /adminphp/ezfp-plugin-validation.php  the flag is added to plugin-validation.log
'   POST /adminphp/ezfp_newuser_validation.php ezfp_newuser_validation.json
'   POST /adminphp/ezfpdownloadurl.php         ezfpdownloadurl.txt
'   POST /adminphp/eazyflixpix-configuration.php, eazyflixpix-video-request.php
'                                              the .txt of that name, one field per line
'   GET  /eazyflixpix/EazyFlixPix_Setup.zip    that file
'   GET  /3/configuration                      the image base address (this server's /t/p/)
'   GET  /3/search/multi, /3/search/person     the titles of tmdb/movie/*.json and tmdb/tv/*.json, or
'                                              the names of tmdb/person/*.json, matching the query
'   GET  /3/<path>                             tmdb/<path>.json (movie/603, tv/1399/season/1/episode/2, person/6384)
'   GET  /t/p/<size>/<file>                    tmdb/images/<file>
' Vendor requests are decrypted and replies encrypted as the program does it (Rijndael, 256-bit
' block, CBC, zero padding, base64, with the program's key and IV).
Imports System.Security.Cryptography
Imports System.Text
Imports Newtonsoft.Json.Linq

Module EZFPWebServices

    ' The program's token key and IV (module1.KeyFragmentA and KeyFragmentB) and field delimiter (module1.UDELIM).
    Private Const TOKEN_KEY As String = "TGV1AeuUhnahj5m881wyy66lkibtrlmn"
    Private Const TOKEN_IV As String = "R6AlF2NBumyWR4n2GFXhGJC2hhj5Dp74"
    Private Const UDELIM As String = "DT5ttEr9RE90reFjmw"

    Private baseURL As String
    Private folder As String

    Function Main(args As String()) As Integer
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: EZFPWebServices <port> <folder>")
            Return 1
        End If
        baseURL = "http://127.0.0.1:" & CInt(args(0)) & "/"
        folder = Path.GetFullPath(args(1))
        Dim listener As New HttpListener
        listener.Prefixes.Add(baseURL)
        listener.Start()
        Console.WriteLine("listening on " & baseURL & " answering from " & folder)

        Do
            Dim ctx As HttpListenerContext = listener.GetContext()
            Console.WriteLine(ctx.Request.HttpMethod & " " & ctx.Request.Url.PathAndQuery)
            Try
                answer(ctx)
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
                Try
                    ctx.Response.StatusCode = 500
                Catch ex2 As Exception
                End Try
            End Try
            Try
                ctx.Response.Close()
            Catch ex As Exception
            End Try
        Loop
    End Function

    Private Sub answer(ctx As HttpListenerContext)
        Dim p As String = ctx.Request.Url.AbsolutePath
        If p.StartsWith("/3/") Then
            answerTMDb(ctx, p.Substring(3).Trim("/"c))
            Exit Sub
        End If
        If p.StartsWith("/t/p/") Then
            Dim parts() As String = p.Split("/"c)
            sendFile(ctx, Path.Combine(folder, "tmdb", "images", Path.GetFileName(Uri.UnescapeDataString(parts(parts.Length - 1)))), "image/jpeg")
            Exit Sub
        End If
        If p.ToLowerInvariant = "/eazyflixpix/eazyflixpix_setup.zip" Then
            sendFile(ctx, Path.Combine(folder, "EazyFlixPix_Setup.zip"), "application/zip")
            Exit Sub
        End If
        If ctx.Request.HttpMethod <> "POST" OrElse Not p.ToLowerInvariant.StartsWith("/adminphp/") Then
            ctx.Response.StatusCode = 404
            Exit Sub
        End If

        Dim form As Dictionary(Of String, String) = parseFields(New StreamReader(ctx.Request.InputStream).ReadToEnd(), True)
        Dim token As String = Nothing
        If form.ContainsKey("token") Then token = decrypt(form("token"))
        Dim fields As Dictionary(Of String, String) = parseFields(If(token, ""), False)
        Console.WriteLine("  token: " & If(token, "(none)"))

        Select Case Path.GetFileName(p).ToLowerInvariant
            Case "ezfpcheckupdates.php"
                ' Invalid requests get the JSON error the program shows (it looks for "ERROR").
                Dim versionFile As String = Path.Combine(folder, "ezfpversion.txt")
                If IsNothing(token) OrElse Not fields.ContainsKey("uid") Then
                    sendText(ctx, errorToken("ERROR: invalid request", 0))
                ElseIf Not File.Exists(versionFile) Then
                    sendText(ctx, errorToken("ERROR: no version information", 0))
                Else
                    File.AppendAllText(Path.Combine(folder, "ezfpcheckupdates.log"), Now.ToString("s") & " " & token & vbLf)
                    Dim d As Date = Date.Today
                    sendText(ctx, File.ReadAllLines(versionFile)(0).Trim & " " & d.Month & "/" & d.Day & "/" & d.Year)
                End If
            Case "ezfpconfig.php"
                ' The licence server knows no key: every lookup is an error.
                sendText(ctx, encrypt("error: the registration key " & If(fields.ContainsKey("regkey"), fields("regkey"), "") & " is not registered"))
            Case "ezfpregistration.php"
                ' Registration and reauthorisation are always refused; the program then shows its
                ' own message. STOKEN echoes the request's.
                Dim stoken As Integer = 0
                If fields.ContainsKey("stoken") Then Integer.TryParse(fields("stoken"), stoken)
                sendText(ctx, encrypt(errorToken("", stoken) & "[???]"))
            Case "ezfp-plugin-validation.php"
                If fields.ContainsKey("flag") Then File.AppendAllText(Path.Combine(folder, "plugin-validation.log"), Now.ToString("s") & " flag=" & fields("flag") & vbLf)
                sendText(ctx, If(fields.ContainsKey("flag"), "OK", "FAILURE"))
            Case "ezfp_newuser_validation.php"
                Dim f As String = Path.Combine(folder, "ezfp_newuser_validation.json")
                If token = "validatenewuser" AndAlso File.Exists(f) Then
                    sendText(ctx, File.ReadAllText(f))
                Else
                    sendText(ctx, errorToken("", 0))
                End If
            Case "ezfpdownloadurl.php"
                Dim f As String = Path.Combine(folder, "ezfpdownloadurl.txt")
                If token = "getdownloadparams" AndAlso File.Exists(f) Then
                    sendText(ctx, encrypt(File.ReadAllText(f).Trim & "[???]"))
                Else
                    sendText(ctx, encrypt("ERROR[???]"))
                End If
            Case "eazyflixpix-configuration.php", "eazyflixpix-video-request.php"
                Dim f As String = Path.Combine(folder, Path.GetFileNameWithoutExtension(p) & ".txt")
                If fields.ContainsKey("kv") AndAlso fields("kv") = "validate" AndAlso File.Exists(f) Then
                    sendText(ctx, encrypt(String.Join(UDELIM, File.ReadAllLines(f))))
                Else
                    sendText(ctx, "FAILURE")
                End If
            Case Else
                ctx.Response.StatusCode = 404
        End Select
    End Sub

#Region "TMDb"

    Private Sub answerTMDb(ctx As HttpListenerContext, apiPath As String)
        If String.IsNullOrEmpty(ctx.Request.QueryString("api_key")) Then
            sendJSON(ctx, New JObject(New JProperty("status_code", 7), New JProperty("status_message", "Invalid API key: You must be granted a valid key.")), 401)
            Exit Sub
        End If
        Dim query As String = If(ctx.Request.QueryString("query"), "")
        Select Case apiPath.ToLowerInvariant
            Case "configuration"
                sendJSON(ctx, New JObject(New JProperty("images", New JObject(New JProperty("base_url", baseURL & "t/p/"), New JProperty("secure_base_url", baseURL & "t/p/")))), 200)
            Case "search/multi"
                Dim results As New JArray
                For Each kind As String In {"movie", "tv"}
                    For Each item As JObject In findItems(kind, query)
                        Dim r As New JObject(New JProperty("id", item("id")), New JProperty("media_type", kind),
                                             New JProperty("poster_path", item("poster_path")), New JProperty("overview", If(item("overview"), "")))
                        If kind = "movie" Then
                            r.Add("title", If(item("title"), item("original_title")))
                            r.Add("original_title", If(item("original_title"), item("title")))
                            r.Add("release_date", If(item("release_date"), ""))
                        Else
                            r.Add("name", If(item("name"), item("original_name")))
                            r.Add("original_name", If(item("original_name"), item("name")))
                            r.Add("first_air_date", If(item("first_air_date"), ""))
                        End If
                        results.Add(r)
                    Next
                Next
                sendResults(ctx, results)
            Case "search/person"
                Dim results As New JArray
                For Each item As JObject In findItems("person", query)
                    results.Add(New JObject(New JProperty("id", item("id")), New JProperty("name", item("name")),
                                            New JProperty("profile_path", item("profile_path")), New JProperty("gender", If(item("gender"), 0))))
                Next
                sendResults(ctx, results)
            Case Else
                Dim f As String = Path.Combine(folder, "tmdb", apiPath.Replace("/", Path.DirectorySeparatorChar) & ".json")
                If apiPath.Contains("..") OrElse Not File.Exists(f) Then
                    sendJSON(ctx, New JObject(New JProperty("status_code", 34), New JProperty("status_message", "The resource you requested could not be found.")), 404)
                Else
                    sendJSON(ctx, JObject.Parse(File.ReadAllText(f)), 200)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Items of tmdb/&lt;kind&gt;/*.json whose title or name matches the query: every word of the one
    ''' is in the other, so "Big Buck Bunny 2008 1080p" finds "Big Buck Bunny".
    ''' </summary>
    Private Function findItems(kind As String, query As String) As List(Of JObject)
        Dim found As New List(Of JObject)
        Dim dir As String = Path.Combine(folder, "tmdb", kind)
        Dim q() As String = words(query)
        If q.Length = 0 OrElse Not Directory.Exists(dir) Then Return found
        For Each f As String In Directory.GetFiles(dir, "*.json").OrderBy(Function(x) x)
            Dim item As JObject = JObject.Parse(File.ReadAllText(f))
            For Each key As String In {"title", "original_title", "name", "original_name"}
                Dim t() As String = words(If(item(key), "").ToString)
                If t.Length > 0 AndAlso (q.All(Function(w) t.Contains(w)) OrElse t.All(Function(w) q.Contains(w))) Then
                    found.Add(item)
                    Exit For
                End If
            Next
        Next
        Return found
    End Function

    Private Function words(text As String) As String()
        Dim sb As New StringBuilder
        For Each c As Char In text.ToLowerInvariant
            sb.Append(If(Char.IsLetterOrDigit(c), c, " "c))
        Next
        Return sb.ToString.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    Private Sub sendResults(ctx As HttpListenerContext, results As JArray)
        sendJSON(ctx, New JObject(New JProperty("page", 1), New JProperty("results", results),
                                  New JProperty("total_results", results.Count), New JProperty("total_pages", If(results.Count > 0, 1, 0))), 200)
    End Sub

#End Region

#Region "Token"

    ''' <summary>The program's JSON reply token (module1.EZCommToken).</summary>
    Private Function errorToken(msg As String, stoken As Integer) As String
        Return New JObject(New JProperty("SUCCESS", False), New JProperty("ERROR", msg), New JProperty("STOKEN", stoken)).ToString(Newtonsoft.Json.Formatting.None)
    End Function

    Private Function newCipher() As RijndaelManaged
        Dim r As New RijndaelManaged()
        r.Padding = PaddingMode.Zeros
        r.Mode = CipherMode.CBC
        r.KeySize = 256
        r.BlockSize = 256
        Return r
    End Function

    Private Function encrypt(text As String) As String
        Using r As RijndaelManaged = newCipher()
            Dim b() As Byte = Encoding.ASCII.GetBytes(text)
            Using t As ICryptoTransform = r.CreateEncryptor(Encoding.ASCII.GetBytes(TOKEN_KEY), Encoding.ASCII.GetBytes(TOKEN_IV))
                Return Convert.ToBase64String(t.TransformFinalBlock(b, 0, b.Length))
            End Using
        End Using
    End Function

    ''' <summary>Plain text of a token, Nothing when it is not one made with the program's key.</summary>
    Private Function decrypt(token As String) As String
        Try
            Dim b() As Byte = Convert.FromBase64String(token)
            Using r As RijndaelManaged = newCipher()
                Using t As ICryptoTransform = r.CreateDecryptor(Encoding.ASCII.GetBytes(TOKEN_KEY), Encoding.ASCII.GetBytes(TOKEN_IV))
                    Dim text As String = Encoding.ASCII.GetString(t.TransformFinalBlock(b, 0, b.Length)).TrimEnd(ControlChars.NullChar)
                    If text.Length = 0 OrElse text.Any(Function(c) c < " "c OrElse c > "~"c) Then Return Nothing
                    Return text
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Private Function parseFields(text As String, unescape As Boolean) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each pair As String In text.Split("&"c)
            If pair.Length = 0 Then Continue For
            Dim i As Integer = pair.IndexOf("="c)
            Dim k As String = If(i < 0, pair, pair.Substring(0, i))
            Dim v As String = If(i < 0, "", pair.Substring(i + 1))
            If unescape Then v = Uri.UnescapeDataString(v.Replace("+", "%20"))
            d(k) = v
        Next
        Return d
    End Function

#End Region

#Region "Replies"

    Private Sub sendText(ctx As HttpListenerContext, text As String)
        Dim b() As Byte = Encoding.UTF8.GetBytes(text)
        ctx.Response.ContentType = "text/plain; charset=utf-8"
        ctx.Response.ContentLength64 = b.Length
        ctx.Response.OutputStream.Write(b, 0, b.Length)
    End Sub

    Private Sub sendJSON(ctx As HttpListenerContext, o As JObject, status As Integer)
        Dim b() As Byte = Encoding.UTF8.GetBytes(o.ToString(Newtonsoft.Json.Formatting.None))
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = "application/json; charset=utf-8"
        ctx.Response.ContentLength64 = b.Length
        ctx.Response.OutputStream.Write(b, 0, b.Length)
    End Sub

    Private Sub sendFile(ctx As HttpListenerContext, f As String, contentType As String)
        If Not File.Exists(f) Then
            ctx.Response.StatusCode = 404
            Exit Sub
        End If
        ctx.Response.ContentType = contentType
        Using fs As New FileStream(f, FileMode.Open, FileAccess.Read, FileShare.Read)
            ctx.Response.ContentLength64 = fs.Length
            fs.CopyTo(ctx.Response.OutputStream)
        End Using
    End Sub

#End Region

End Module
