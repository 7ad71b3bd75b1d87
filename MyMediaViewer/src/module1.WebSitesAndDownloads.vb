' Collects web and file helpers: probing a remote file's size and name, moving folder trees across
' drives, reading a Collection's keys, prompting for and fetching media URLs (including base64
' data images), tag dialogs, and calls to third-party and configuration endpoints. Two
' initializers fill the shared globals g_downloadVideoSelectors and g_KVideoParams. Each first
' loads built-in defaults, then posts a token to the configuration server, splits the reply on
' UDELIM and overwrites fields by position, and reloads the defaults on any failure. Callers
' should run these initializers before reading the globals. Most errors are swallowed and show up
' only as an empty or "ERROR" return value.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports System.Text
Imports System.Net
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports ExpTreeLib
Imports MadMilkman.Ini
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Net.Cache
Imports System.Drawing
Imports System.ComponentModel
Imports System.Management
Imports MetadataExtractor.Formats.QuickTime

Partial Module module1
    ''' <summary>
    ''' When True, initKVideoParams sets allowDownloadVideo to True after loading on every call,
    ''' whatever the server returned.
    ''' </summary>
    Public EW08fwnqdd9w872weQW9e8 As Boolean

    ''' <summary>
    ''' Uses a HEAD request so no body is transferred. On any failure it returns the object with url
    ''' set, name and ext empty, and length left unset. The name is the last path segment of the
    ''' final URI, with the content-type extension appended when missing. For example, if ".jpg" is
    ''' returned for ".../img/photo", the name becomes "photo.jpg", while ".../a.JPG" stays as it is
    ''' because the comparison ignores case.
    ''' </summary>
    Public Function getFileDownloadProperties(url As String) As ezfpWebFileProps
        Dim _wfp As New ezfpWebFileProps

        _wfp.url = url
        _wfp.name = ""
        _wfp.ext = ""
        Try
            Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            httpRequest.Referer = "http://www.google.com/"
            httpRequest.UserAgent = EZFPUserAgent
            httpRequest.Method = "HEAD"

            Using httpResponse As HttpWebResponse = DirectCast(httpRequest.GetResponse(), HttpWebResponse)
                _wfp.length = httpResponse.ContentLength
                ' ResponseUri is the address after any redirects, so the name comes from where the
                ' file actually lives.
                _wfp.name = httpResponse.ResponseUri.LocalPath
                If String.IsNullOrEmpty(_wfp.name) Then _wfp.name = ""
                ' LocalPath starts with "/", so this keeps only the final segment; a path ending
                ' in "/" yields an empty name.
                If _wfp.name.Contains("/") Then
                    _wfp.name = _wfp.name.Substring(_wfp.name.LastIndexOf("/") + 1)
                End If
                _wfp.ext = getFileExtensionByContentType(httpResponse.ContentType)
                ' The Trim check stops an empty or blank extension from being appended.
                If _wfp.ext.Trim.Length > 0 AndAlso _
                   Not _wfp.name.EndsWith(_wfp.ext, StringComparison.OrdinalIgnoreCase) Then _wfp.name &= _wfp.ext
                httpResponse.Close()
            End Using
        Catch ex As Exception
        End Try
        Return _wfp
    End Function

    ''' <summary>
    ''' Directory.Move cannot cross volumes, so moves between different roots copy and then delete.
    ''' bDelSource only matters on that cross-volume path; a same-root move always removes the
    ''' source, and its exceptions are not caught. A missing source does nothing. A failed copy
    ''' skips the delete, so the source survives, but any partial copy is left behind.
    ''' </summary>
    Public Sub MoveDirectory(ByVal strSourceDir As String, ByVal strDestDir As String, Optional ByVal bDelSource As Boolean = True)
        If Directory.Exists(strSourceDir) Then
            If Directory.GetDirectoryRoot(strSourceDir) = Directory.GetDirectoryRoot(strDestDir) Then
                Directory.Move(strSourceDir, strDestDir)
            Else
                Try
                    CopyDirectory(New DirectoryInfo(strSourceDir), New DirectoryInfo(strDestDir))
                    If bDelSource Then
                        Directory.Delete(strSourceDir, True)
                    End If
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Recursive copy. CopyTo is called without overwrite, so a file that already exists at the
    ''' destination throws, and the exception reaches the caller's catch.
    ''' </summary>
    Private Sub CopyDirectory(ByVal diSourceDir As DirectoryInfo, ByVal diDestDir As DirectoryInfo)
        If diDestDir.Exists = False Then
            diDestDir.Create()
        End If

        ' copy all the files into the new directory
        Dim fi As FileInfo
        For Each fi In diSourceDir.GetFiles()
            fi.CopyTo(Path.Combine(diDestDir.FullName, fi.Name))
        Next

        ' copy all the sub-directories by recursively calling this same routine
        Dim subdir As DirectoryInfo
        For Each subdir In diSourceDir.GetDirectories()
            CopyDirectory(subdir, New DirectoryInfo(Path.Combine(diDestDir.FullName, subdir.Name)))
        Next
    End Sub

    ''' <summary>
    ''' Microsoft.VisualBasic.Collection does not expose its keys, so this reads the non-public
    ''' InternalItemsList, Item, m_Key and m_Value members through reflection. If the runtime lacks
    ''' any of them, a lookup returns Nothing and the next call throws.
    ''' </summary>
    Public Function getKeyValueListFromCollection(ByRef col As Collection) As List(Of KeyValuePair(Of String, Object))
        Dim collectionType As Type = col.GetType()
        Dim BindFlags As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic
        Dim InternalItemsList As Object = collectionType.GetMethod("InternalItemsList", BindFlags).Invoke(col, Nothing)

        Dim result As New List(Of KeyValuePair(Of String, Object))
        ' InternalItemsList is indexed from zero, unlike the one-based Collection itself. An item
        ' added without a key yields a Nothing key.
        For i As Integer = 0 To col.Count - 1
            Dim item As Object = InternalItemsList.GetType().GetProperty("Item", BindFlags).GetValue(InternalItemsList, {i})
            Dim m_Key As String = CStr(item.GetType().GetField("m_Key", BindFlags).GetValue(item))
            Dim m_Value As Object = item.GetType().GetField("m_Value", BindFlags).GetValue(item)
            Dim kvp As New KeyValuePair(Of String, Object)(m_Key, m_Value)
            result.Add(kvp)
        Next
        Return result
    End Function

    ''' <summary>
    ''' Shows the URL input box for movies or pictures and returns the entered text. Any other media
    ''' type skips the prompt and returns "".
    ''' </summary>
    Public Function doGlobalPrompDownloadURL(mtype As mediaTypes)
        Dim _url As String = ""
        Dim _text As String = ""
        ' [MEDIA] is a placeholder, replaced with "a video" or "an image" below.
        Dim _prmpt As String = "<span style='font-size:16px;'>Enter [MEDIA] url</span>"
        Dim _note As String = "NOTE: This service is for downloading media for your own personal use." & vbNewLine & _
                              "Please make sure you are in compliance with all copyright laws of your jurisdiction."
        Select Case mtype
            Case mediaTypes.movie
                _text = vbNewLine & vbNewLine & "You can also drag/drop urls directly into EazyFlixpix" & vbNewLine
                _url = frmEZFPMessageBox.showEZFPInputBox(_prmpt.Replace("[MEDIA]", "a video") & _text, "Download video from url", "", 1004, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 100, True, 0, False, 0, New Size(), False, False, _note, "", False)
            Case mediaTypes.picture
                _text = vbNewLine & vbNewLine & "You can also drag/drop images directly into EazyFlixpix" & vbNewLine
                _url = frmEZFPMessageBox.showEZFPInputBox(_prmpt.Replace("[MEDIA]", "an image") & _text, "Download image from url", "", 1004, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 100, True, 0, False, 0, New Size(), False, False, _note, "", False)
        End Select
        Return _url
    End Function

    ''' <summary>
    ''' Uses inURL when given, otherwise prompts for a picture URL. Returns a local file path, or ""
    ''' on cancel or failure. URLs starting with "http" (including https) go to downloadfile. Data
    ''' URLs are decoded and saved as JPEG in the temp folder under a timestamp name.
    ''' </summary>
    Public Function doGlobalDownloadURL(Optional inURL As String = "") As String
        Dim _url As String = ""
        If inURL.Length > 0 Then
            _url = inURL
        Else
            _url = doGlobalPrompDownloadURL(mediaTypes.picture)
        End If
        If _url.Trim.Length > 0 Then
            Try
                If LCase(_url).StartsWith("http") Then
                    _url = downloadfile(_url, "", "", "", "", True, False, "", False, False, False, False, "", False)
                ElseIf LCase(_url).StartsWith("data:image") Then
                    Dim _imageCodecInfo As ImageCodecInfo = GetEncoder(ImageFormat.Jpeg)
                    Dim _qualityParam As New EncoderParameters(1)
                    ' A quality of 100 is the top of the JPEG encoder's 0–100 scale.
                    _qualityParam.Param(0) = New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, CLng(100))
                    Try
                        Using _bm As Bitmap = CType(ImageHelper.ImageFromBase64String(_url), Bitmap)
                            _url = LocalAppDataTempFolder & "\" & generateDateTimeStamp() & ".jpg"
                            _bm.Save(_url, _imageCodecInfo, _qualityParam)
                        End Using
                    Catch ex As Exception
                        frmEZFPMessageBox.showEZFPMsgBox("Error converting base64 url to image", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                        _url = ""
                    End Try
                End If
                ' Any result with no extension is renamed to end in ".jpg". File.Move throws if
                ' the target exists, so any existing file of that name is removed first.
                If _url.Trim.Length > 0 AndAlso Path.GetExtension(_url).Length = 0 Then
                    KillFiles(_url & ".jpg", False)
                    File.Move(_url, _url & ".jpg")
                    _url &= ".jpg"
                End If
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Error downloading file", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                _url = ""
            End Try
        End If
        Return _url
    End Function

    ''' <summary>
    ''' The Static sel keeps the last confirmed category across calls and offers it as the default
    ''' next time. The choices are every settings category except the current one and the saved,
    ''' uncategorized and recent special keys.
    ''' </summary>
    Public Function doGlobalSelectNewTagCategory(currentCategory As String, Optional inmsg As String = "Select category:") As String
        Static sel As Object = ""

        Dim _tagLimit As String = ""
        Dim _return As String = ""
        For Each item As ListViewItem In frmSettings.lstvTagCategories.Items
            Dim key As String = item.Text
            ' The recent-tags key is compared with its "<" and ">" removed, so a list item whose
            ' text equals the constant without those characters is excluded.
            If key <> currentCategory AndAlso Not key = EZFP_SAVED_TAGS AndAlso Not key = EZFP_UNCATEGORIZED_TAGS AndAlso key <> EZFP_RECENT_TAGS.Replace("<", "").Replace(">", "") Then
                If _tagLimit.Length > 0 Then _tagLimit &= ","
                _tagLimit &= item.Text
            End If
        Next
        ' The combo list and default must be set before the input box opens, because the box reads
        ' them when shown.
        frmEZFPMessageBox.doIniComboSelect(_tagLimit, CStr(sel), True)
        _return = frmEZFPMessageBox.showEZFPInputBox(inmsg, "EazyFlixPix", CStr(sel), MsgBoxStyle.Question, MsgBoxStyle.OkCancel, "", False, False, True, False, Nothing, 0, True, 0, False, 0, New Size(), False, False, "", "", False)
        ' A cancelled or empty answer leaves the remembered selection unchanged.
        If _return.Length > 0 Then
            sel = _return
        End If
        Return _return
    End Function

    ''' <summary>
    ''' Returns the Yes/No result and sets deleteFromMedia from the dialog's checkbox. The
    ''' checkbox's onclick calls window.external.doToggleWebCheckBox, so webCheckboxIsChecked can
    ''' only be read after the dialog closes. With one tag the text shows its name in bold, using
    ''' Item(1) because Collection is one-based; with three tags it reads "these 3 tags".
    ''' </summary>
    Public Function promptDeleteTag(ByRef _tags As Collection, ByRef deleteFromMedia As Boolean) As MsgBoxResult

        promptDeleteTag = frmEZFPMessageBox.showEZFPMsgBox("Delete " & If(_tags.Count = 1, "<b>" & _tags.Item(1) & "</b>", "these " & _tags.Count & " tags") & "?" & vbNewLine & vbNewLine, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "Delete tag", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "<label class=""ezfp-checkbox-label""><input type=""checkbox"" id=""remove-tags"" onclick=""window.external.doToggleWebCheckBox(document.getElementById('remove-tags').checked);""><span style=""margin-left:5px;"">Remove " & If(_tags.Count = 1, "the tag", "these tags") & " from all media</span></label>", False, False, False, False)
        deleteFromMedia = frmEZFPMessageBox.webCheckboxIsChecked

    End Function

    ''' <summary>
    ''' Built-in fallback for g_KVideoParams. p1 is a comma-separated domain list. p2–p5 and p14 are
    ''' XPath expressions, p5 being relative to a matched node. p8–p12 are resolution labels from
    ''' highest to lowest. p13 holds entries separated by "|||", each "domain,XPath" for reading a
    ''' page title.
    ''' </summary>
    Private Sub defaultKVideoParams()
        With g_KVideoParams
            .p1 = "abcnews.go.com,animetoon.org,animeultima.io,break.com,cloudtime.to,cloudy.ec,collegehumor.com,crunchyroll.com,discovery.com,ebaumsworld.com,facebook.com,flickr.com,funnyordie.com,gametrailers.com,genvideos.org,instagram.com,ispot.tv,liveleak.com,maker.tv,mixcloud.com,musical.ly,nbcnews.com,novamov.com,soundcloud.com,veojam.com,vine.co,watchop.xyz,youtube.com"
            .p2 = "//div[@id='dl']//div[@id='info']//div[@class='text']//a[@class='n']"
            .p3 = "//div[@id='dl']//div[@id='info']//div[@class='text']//h3"
            .p4 = "//div[@id='dl']//div[@class='d-info2']//dd//a"
            .p5 = "ancestor::dd"
            .p6 = "video only"
            .p7 = "keepalive="
            'video size hierarchy
            .p8 = "1080p"
            .p9 = "720p"
            .p10 = "480p"
            .p11 = "360p"
            .p12 = "240p"
            'website title
            .p13 = "vimeo.com,//title|||dailymotion.com,//span[@id='video_title']|||pornhub.com,//div[@class='title-container']//h1[@class='title']|||porn.com,//title|||youporn.com,//div[@class='watchVideoTitle']//h1[@class='heading2']|||upornia.com,//div[@class='mjs-videoinfo__title']//h1//span|||porneq.com,//title|||youjizz.com,//div[@id='video_text']//h3"
            .p14 = "//div[@id='dl']//div[@id='info']//div[@class='text']//p[@class='p dd']"
            .allowDownloadVideo = False 'False = disabledownloads, True = enable
        End With
    End Sub

    Public Function gety2mateData(url As String) As String
        Dim _ajaxResult As String = ""
        Try
            If url.Contains("v=") And url.Contains("youtube.com") Then
                Dim _videoCode As String = Split(url, "v=")(1)
                If _videoCode.Contains("&") Then
                    _videoCode = Split(_videoCode, "&")(0)
                End If
                Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create("https://www.youtubepp.com/watch?v=" & _videoCode), HttpWebRequest)
                httpRequest.UserAgent = EZFPUserAgent
                httpRequest.Method = "GET"

                Using _streamReader As New StreamReader(httpRequest.GetResponse().GetResponseStream())
                    _ajaxResult = _streamReader.ReadToEnd()
                    _streamReader.Close()
                    httpRequest.GetResponse().Close()
                End Using
            End If
        Catch ex As Exception
            _ajaxResult = ""
        End Try
        Return _ajaxResult
    End Function

    ''' <summary>
    ''' Posts the URL to the y2mate analyze endpoint and returns the JSON "result" field as text. A
    ''' non-JSON reply throws while parsing, and a missing "result" makes GetValue return Nothing so
    ''' ToString throws; both are caught and return "".
    ''' </summary>
    Public Function getYTProDownloaderData(url As String) As String
        Dim _ajaxResult As String = ""
        Try
            Dim postData As String = "url=" & Uri.EscapeDataString(url) & "&ajax=1"
            Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create("https://y2mate.com/analyze/ajax"), HttpWebRequest)
            httpRequest.Referer = "www.google.com"
            httpRequest.UserAgent = EZFPUserAgent
            httpRequest.Method = "POST"

            ' ContentLength is a character count. It equals the bytes written because
            ' EscapeDataString output is ASCII and StreamWriter defaults to UTF-8.
            httpRequest.ContentLength = postData.Length
            httpRequest.ContentType = "application/x-www-form-urlencoded"
            Using _streamWriter As New StreamWriter(httpRequest.GetRequestStream())
                _streamWriter.Write(postData)
            End Using
            Using _response As WebResponse = httpRequest.GetResponse()
                Using _streamReader As New StreamReader(_response.GetResponseStream())
                    _ajaxResult = _streamReader.ReadToEnd()
                End Using
            End Using
            Dim _obj As JObject = JObject.Parse(_ajaxResult)
            _obj = JsonConvert.DeserializeObject(Of JObject)(_ajaxResult)
            If _obj.HasValues Then
                _ajaxResult = _obj.GetValue("result").ToString()

            End If
        Catch ex As Exception
            _ajaxResult = ""
        End Try
        Return _ajaxResult
    End Function

    ''' <summary>
    ''' Loads once, then reloads only after 10800 seconds (3 hours), tracked in the static isInit
    ''' and isInitDT. ReDim creates 23 slots (indexes 0–22) and clears the old values before the
    ''' defaults fill them. The decoded server reply is read from the end: the last four fields are
    ''' allowADVD, allowIMDB, allowIAFD and allowDownloadVideo, and earlier fields replace p(i). For
    ''' example, 27 fields fill p(0)–p(22) plus the four flags, while 10 fields set only p(0)–p(5)
    ''' and the rest keep their defaults.
    ''' </summary>
    Public Sub initWebsiteSelectors(Optional reset As Boolean = False)
        Static isInit As Boolean
        Static isInitDT As Date
        Dim _setOffline As Boolean = False

        If isInit Then
            ' Once the window has passed, clearing isInit lets the block below run again in this
            ' same call.
            If Now.Subtract(isInitDT).TotalSeconds > 10800 Then
                isInitDT = Now
                isInit = False
            End If
        End If

        If Not isInit Then
            isInit = True
            isInitDT = Now
            ReDim g_downloadVideoSelectors.p(22)
            DefaultWebsiteSelectors()

            Try
                ' The token is the result of BVLtHgzIyfyukMGGvNmCrHuvL on "kv=validate" with the
                ' two module values. It is URL-escaped and sent as the form field token.
                Dim _postData As String = CStr(BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "kv=validate"))
                _postData = Uri.EscapeDataString(_postData)
                _postData = "token=" & _postData
                Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create(My.Settings.MediaConfigServerURL & "adminphp/eazyflixpix-configuration.php"), HttpWebRequest)
                httpRequest.Referer = EZFPReferer
                httpRequest.UserAgent = EZFPUserAgent
                httpRequest.Method = "POST"

                httpRequest.ContentLength = _postData.Length
                httpRequest.ContentType = "application/x-www-form-urlencoded"
                Using _streamWriter As New StreamWriter(httpRequest.GetRequestStream())
                    _streamWriter.Write(_postData)
                End Using
                Dim _result As String = ""
                Using _response As WebResponse = httpRequest.GetResponse()
                    Using _streamReader As New StreamReader(_response.GetResponseStream())
                        _result = _streamReader.ReadToEnd()
                    End Using
                End Using
                ' A literal "FAILURE" or a server "Parse error" page is treated as no
                ' configuration.
                If _result.Equals("FAILURE") Or _
                   _result.Contains("Parse error") Then
                    _setOffline = True
                Else
                    Try
                        ' The reply goes through GPrMeHgWJgYbWwrwGsdHpAbeC with the same two
                        ' values before splitting. A non-numeric flag makes CInt throw, which
                        ' switches to the defaults.
                        _result = CStr(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, _result))
                        Dim _params() As String = Split(_result, UDELIM)
                        For i = 0 To _params.Length - 1
                            Select Case i
                                Case _params.Length - 1
                                    g_downloadVideoSelectors.allowADVD = CInt(_params(i)) = 1
                                Case _params.Length - 2
                                    g_downloadVideoSelectors.allowIMDB = CInt(_params(i)) = 1
                                Case _params.Length - 3
                                    g_downloadVideoSelectors.allowIAFD = CInt(_params(i)) = 1
                                Case _params.Length - 4
                                    g_downloadVideoSelectors.allowDownloadVideo = CInt(_params(i)) = 1
                                Case Else
                                    ' With 28 or more fields, index 23 lands here and overruns p.
                                    ' The exception then falls back to the defaults before any
                                    ' flag is read.
                                    g_downloadVideoSelectors.p(i) = _params(i)
                            End Select
                        Next
                    Catch ex As Exception
                        _setOffline = True
                    End Try
                End If
            Catch ex As Exception
                _setOffline = True
            End Try

            ' Reloading the defaults overwrites any fields already copied from a partly read
            ' reply, so mixed values never remain.
            If _setOffline Then DefaultWebsiteSelectors()
        End If
    End Sub

    ''' <summary>
    ''' Indexes 0–22 must stay within the ReDim in initWebsiteSelectors. Most entries are jQuery
    ''' snippets run in a page; p(7)–p(10) and p(13) are XPath. Video download is on and the three
    ''' lookup flags are off.
    ''' </summary>
    Private Sub DefaultWebsiteSelectors()
        'video download web site selectors
        g_downloadVideoSelectors.p(0) = "$('#error').text();"
        g_downloadVideoSelectors.p(1) = "$('#converter').submit();"
        g_downloadVideoSelectors.p(2) = "$('#filename').val();"
        g_downloadVideoSelectors.p(3) = "$('#filetype').val();"
        g_downloadVideoSelectors.p(4) = "$(""label[for='0']"").children(""strong:eq(1)"").text();"
        g_downloadVideoSelectors.p(5) = "$('input#0').attr('checked','checked');"
        g_downloadVideoSelectors.p(6) = "$('#converter').submit();"
        g_downloadVideoSelectors.p(7) = "//div[@id='step4']//div[1]//div[1]"
        g_downloadVideoSelectors.p(8) = "div[1]//strong"
        g_downloadVideoSelectors.p(9) = "//div[@class='item-3']//p"
        g_downloadVideoSelectors.p(10) = "//div[@class='search-result-content']//table[@class='result-table']//tr"
        g_downloadVideoSelectors.p(11) = "(Pro Version)"
        g_downloadVideoSelectors.p(12) = "</th>"
        g_downloadVideoSelectors.p(13) = "td[4]//a[1]"
        g_downloadVideoSelectors.p(14) = "$('#ticket').length"
        g_downloadVideoSelectors.p(15) = "$('span#convert_percent').text()"
        g_downloadVideoSelectors.p(16) = "$('span#download_percent').text()"
        g_downloadVideoSelectors.p(17) = "$('span#ticket_percent').text()"
        g_downloadVideoSelectors.p(18) = "$('#opt-convert').css('display');"
        g_downloadVideoSelectors.p(19) = "$('.g-recaptcha').length"
        g_downloadVideoSelectors.p(20) = "$('#downloadbutton').attr('href');"
        g_downloadVideoSelectors.p(21) = "if ($('#topline').length > 0) {$('#topline').remove(); $('#logo').remove(); $('#navi').remove(); $('#footer').remove(); $('#content').children('p').remove();}"
        g_downloadVideoSelectors.p(22) = "$('#content').children('h2').text();"
        g_downloadVideoSelectors.allowDownloadVideo = True
        g_downloadVideoSelectors.allowIAFD = False
        g_downloadVideoSelectors.allowIMDB = False
        g_downloadVideoSelectors.allowADVD = False
    End Sub

    ''' <summary>
    ''' Has no time limit, but it stays initialized only if allowDownloadVideo ends True. Otherwise
    ''' isInit is cleared so the next call asks the server again. Reply fields map by position to
    ''' p1–p14, then the flag; extra fields are ignored and missing ones keep their defaults. For
    ''' example, 15 fields with a last field of "1" enable downloads.
    ''' </summary>
    Public Sub initKVideoParams(Optional reset As Boolean = False)
        Static isInit As Boolean
        Dim _setOffline As Boolean = False

        If Not isInit Then
            defaultKVideoParams()
            Try
                Dim _postData As String = CStr(BVLtHgzIyfyukMGGvNmCrHuvL(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, "kv=validate"))
                _postData = Uri.EscapeDataString(_postData)
                _postData = "token=" & _postData
                Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create(My.Settings.MediaConfigServerURL & "adminphp/eazyflixpix-video-request.php"), HttpWebRequest)
                httpRequest.Referer = EZFPReferer
                httpRequest.UserAgent = EZFPUserAgent
                httpRequest.Method = "POST"

                httpRequest.ContentLength = _postData.Length
                httpRequest.ContentType = "application/x-www-form-urlencoded"
                Using _streamWriter As New StreamWriter(httpRequest.GetRequestStream())
                    _streamWriter.Write(_postData)
                End Using
                Dim _result As String = ""
                Using _response As WebResponse = httpRequest.GetResponse()
                    Using _streamReader As New StreamReader(_response.GetResponseStream())
                        _result = _streamReader.ReadToEnd()
                    End Using
                End Using
                ' Unlike initWebsiteSelectors, only "FAILURE" is checked here; any other bad reply
                ' is caught while decoding or converting.
                If _result.Equals("FAILURE") Then
                    _setOffline = True
                Else
                    Try
                        _result = CStr(GPrMeHgWJgYbWwrwGsdHpAbeC(Jl2ucGmkdKP3Y5l0tb9PkUkS9, GoHfUAq9Utf5g44F0oAMcvYld, _result))
                        Dim _params() As String = Split(_result, UDELIM)
                        For i = 0 To _params.Length - 1
                            Select Case i
                                Case 0 : g_KVideoParams.p1 = _params(i)
                                Case 1 : g_KVideoParams.p2 = _params(i)
                                Case 2 : g_KVideoParams.p3 = _params(i)
                                Case 3 : g_KVideoParams.p4 = _params(i)
                                Case 4 : g_KVideoParams.p5 = _params(i)
                                Case 5 : g_KVideoParams.p6 = _params(i)
                                Case 6 : g_KVideoParams.p7 = _params(i)
                                Case 7 : g_KVideoParams.p8 = _params(i)
                                Case 8 : g_KVideoParams.p9 = _params(i)
                                Case 9 : g_KVideoParams.p10 = _params(i)
                                Case 10 : g_KVideoParams.p11 = _params(i)
                                Case 11 : g_KVideoParams.p12 = _params(i)
                                Case 12 : g_KVideoParams.p13 = _params(i)
                                Case 13 : g_KVideoParams.p14 = _params(i)
                                Case 14 : g_KVideoParams.allowDownloadVideo = CInt(_params(i)) = 1
                            End Select
                        Next
                    Catch ex As Exception
                        _setOffline = True
                    End Try
                End If
            Catch ex As Exception
                _setOffline = True
            End Try

            If _setOffline Then defaultKVideoParams()
        End If

        ' Runs on every call, even when the settings are already loaded, so the override always
        ' wins.
        If EW08fwnqdd9w872weQW9e8 Then
            g_KVideoParams.allowDownloadVideo = True
        End If

        ' Leaving isInit False makes the next call repeat the defaults and the server request.
        If Not g_KVideoParams.allowDownloadVideo Then isInit = False
    End Sub

    ''' <summary>
    ''' Posts postString as a form body and returns the response text, or "ERROR" on any exception.
    ''' The caller must encode postString already, and it should be ASCII so that the
    ''' character-based ContentLength matches the bytes sent.
    ''' </summary>
    Public Function postDataToWebpageAndGetResults(url As String, postString As String) As String
        Dim _ajaxResult As String = ""
        Try
            Dim httpRequest As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            httpRequest.Referer = ""
            httpRequest.UserAgent = EZFPUserAgent
            httpRequest.Method = "POST"

            httpRequest.ContentLength = postString.Length
            httpRequest.ContentType = "application/x-www-form-urlencoded"

            Using _streamWriter As New StreamWriter(httpRequest.GetRequestStream())
                _streamWriter.Write(postString)
            End Using
            Using _response As WebResponse = httpRequest.GetResponse()
                Using _streamReader As New StreamReader(_response.GetResponseStream())
                    _ajaxResult = _streamReader.ReadToEnd()
                End Using
            End Using
        Catch ex As Exception
            _ajaxResult = "ERROR"
        End Try
        Return _ajaxResult
    End Function


    ''' <summary>
    ''' True only for a non-Nothing value whose ToString is non-empty. For example, "" gives False,
    ''' 0 gives True because it becomes "0", and DBNull gives False because its text is empty.
    ''' </summary>
    Public Function IsSomething(_something As Object) As Boolean
        Dim _exists As Boolean = False
        If Not IsNothing(_something) Then
            If _something.ToString.Length > 0 Then _exists = True
        End If
        Return _exists
    End Function

    Private Function parseMovieRatingURL(_href As String) As String
        If _href.Contains("?q=") Then _href = _href.Substring(_href.IndexOf("?q=") + 3)
        If _href.Contains("&") Then _href = _href.Substring(0, _href.IndexOf("&"))
        Return _href
    End Function

End Module
