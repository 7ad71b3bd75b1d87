' Downloads a video from a web page address by working through an embedded browser control,
' HtmlAgilityPack scraping and a background worker. doDownloadVideoFromURL runs one stage per
' call, chosen by its step argument. Stages 1 and 2 inject selector scripts, start
' bgwDownloadVideo with 1 or 2 and return early. Stage 3 finishes with the link that was found.
' All stages share state through g_downloadVideoParams and the selector strings in
' g_downloadVideoSelectors. When the in-browser route fails, processcode selects a fallback that
' scrapes a second service. The link then goes to promptForVideoDownload, which confirms, gets a
' folder from promptForVideoDownloadFolder, downloads to a unique file name and records the source
' address. doGetVideoDescriptionFromURL separately turns a page's title into a file-safe name
' using per-host XPath selectors.
Imports System.ComponentModel
Imports System.Linq
Imports Ionic.Zip
Imports System.IO
Imports MadMilkman.Ini
Imports gTrackbar
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Management
Imports AxWMPLib
Imports System.Media
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Threading
Imports System.Security.Permissions
Imports HtmlAgilityPack
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports ExpTreeLib
Imports MyMediaViewer.module2
Imports System.Security.Cryptography
Imports Imazen.WebP
Imports MediaInfoNET
Imports Microsoft.WindowsAPICodePack.Shell
Imports TAFactory.IconPack
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region " Private Constants "
#End Region

    ''' <summary>
    ''' Browser control that loads the conversion page and runs the selector scripts against it.
    ''' Step 1 busy-waits on bWebWait until the navigation is reported finished.
    ''' </summary>
    Friend WithEvents wbICB As EZFP_Webbrowser

#Region " Movie Search Functions "
    ''' <summary>
    ''' processcode drives the shared finish after the Try: 0 means nothing extra, 1000 or 1001
    ''' means try the scraping fallback, and 9999 means downloading is switched off. A non-empty
    ''' errormsg at the end shows a message that matches the code. Stages that hand off to
    ''' bgwDownloadVideo return before that finish, so the form stays disabled until a later call
    ''' reaches it.
    ''' </summary>
    Private Sub doDownloadVideoFromURL(url As String, _step As Integer)
        Dim htmlWeb As HtmlWeb, htmlDoc As HtmlAgilityPack.HtmlDocument

        Dim movieurls As Dictionary(Of String, KVideoData)
        Dim searchXpath As String = ""
        Dim i As Integer

' The captcha prompt and the final retry prompt jump back here with _step set to 1 and url
' reloaded from the saved parameters, so the whole process restarts with fresh state.
RETRY_DOWNLOAD_VIDEO_URL:
        Try
            ' Selectors are reloaded on every call. If they disallow downloading, code 9999 makes
            ' the finish show errormsg as a plain message without offering a retry.
            initWebsiteSelectors(False) ' reload most recent selectors if possible
            If Not g_downloadVideoSelectors.allowDownloadVideo Then
                g_downloadVideoParams.errormsg = "Unable to download video"
                g_downloadVideoParams.processcode = 9999
            Else
                Select Case _step
                    Case 1 ' initialize 
                        displayStatus("Searching for video...", False, -1, False)

                        showDebugMsg(url)

                        'cancel any previous jobs
                        cancelBackgroundDownloadVideo()
                        'initialize global parameter
                        g_downloadVideoParams = New downloadVideoParams
                        ' Each text field starts as an empty string because every later test
                        ' treats a blank Trim.Length as "no value".
                        g_downloadVideoParams.url = url
                        g_downloadVideoParams.msg = ""
                        g_downloadVideoParams.errormsg = ""
                        g_downloadVideoParams.description = ""
                        g_downloadVideoParams.ext = ""
                        g_downloadVideoParams.localfile = ""
                        g_downloadVideoParams.href = ""
                        g_downloadVideoParams.processcode = 0
                        g_downloadVideoParams.timeout = 20
                        g_downloadVideoParams.bypassprompt = False
                        g_downloadVideoParams.filesizetext = ""
                        g_downloadVideoParams.savetofolder = ""
                        'initiate parse
                        Me.Enabled = False
                        bWebWait = True
                        ' The target address is passed as an escaped query value, so characters
                        ' such as & or ? in it don't break the query string.
                        Me.wbICB.Navigate($"http://www.clipconverter.cc/?url={Uri.EscapeDataString(g_downloadVideoParams.url)}")
                        ' DoEvents keeps pumping messages while waiting, so the browser can finish
                        ' navigating and clear bWebWait on the UI thread.
                        While bWebWait
                            DoEvents(False)
                        End While
                        'manipulate page to find the media
                        g_downloadVideoParams.errormsg = "" & Me.wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(0)})
                        If g_downloadVideoParams.errormsg.Trim.Length = 0 Then
                            execJSScript(Me.wbICB, g_downloadVideoSelectors.p(1), False)
                            DoEvents(False)
                            ' After the second script starts the page's own processing, the worker
                            ' takes over with argument 1 and this call returns without reaching
                            ' the finish code.
                            bgwDownloadVideo.RunWorkerAsync(1)
                            Return
                        Else
                            ' no data, is it because content is music?
                            g_downloadVideoParams.processcode = 1000
                        End If
                    Case 2 ' query download properties
                        DoEvents(False)
                        ' The stage proceeds only when msg has text and errormsg is still blank.
                        ' Otherwise the error text decides between the captcha retry and the
                        ' fallback.
                        If (g_downloadVideoParams.msg.Trim.Length > 0) And (g_downloadVideoParams.errormsg.Trim.Length = 0) Then
                            ' The one-second pause and DoEvents give the page time to render the
                            ' properties that the next three scripts read.
                            Sleep(1000)
                            DoEvents(False)
                            g_downloadVideoParams.description = "" & Me.wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(2)})
                            ' The extension script returns the bare extension without a dot. For
                            ' example, "mp4" becomes ".mp4" here, ready to be appended to the
                            ' description.
                            g_downloadVideoParams.ext = "." & Me.wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(3)})
                            g_downloadVideoParams.filesizetext = "" & Me.wbICB.Document.InvokeScript("eval", New Object() {g_downloadVideoSelectors.p(4)})
                            ' A Yes sets bypassprompt so the final download step does not ask
                            ' again, and it picks the target folder now while the user is still at
                            ' the screen.
                            If MyMediaViewer.frmEZFPMessageBox.showEZFPMsgBox($"Download: <b>{g_downloadVideoParams.description}{g_downloadVideoParams.ext}</b>?{vbNewLine}{vbNewLine}Size: <b>{g_downloadVideoParams.filesizetext}</b>", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                                g_downloadVideoParams.bypassprompt = True
                                g_downloadVideoParams.savetofolder = promptForVideoDownloadFolder(False)
                                ' Scripts 5 and 6 run one second apart to start the conversion.
                                ' The worker then continues with argument 2 and this call returns.
                                execJSScript(Me.wbICB, g_downloadVideoSelectors.p(5), False)
                                Sleep(1000)
                                execJSScript(Me.wbICB, g_downloadVideoSelectors.p(6), False)
                                DoEvents(False)
                                bgwDownloadVideo.RunWorkerAsync(2)
                                Return
                            Else
                                ' On No, both fields are reset so the finish neither shows a
                                ' message nor offers a retry.
                                g_downloadVideoParams.errormsg = ""
                                g_downloadVideoParams.processcode = 0
                            End If
                        ElseIf g_downloadVideoParams.errormsg.Trim() = "CAPTCHA" Then
                            'captcha detected
                            If MyMediaViewer.frmEZFPMessageBox.showEZFPMsgBox("Video download service requires solving Captcha to continue:" & vbCrLf &
                                                              "1) Solve the Captcha" & vbCrLf &
                                                              "2) Click CONTINUE" & vbCrLf &
                                                              "3) Click OK" & vbCrLf & vbCrLf, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, True, Me.wbICB.Url.OriginalString, False, False, "", False, False, False, False) = MsgBoxResult.Ok Then
                                Sleep(1000)
                                DoEvents(False)
                                _step = 1
                                url = g_downloadVideoParams.url
                                GoTo RETRY_DOWNLOAD_VIDEO_URL
                            Else
                                g_downloadVideoParams.errormsg = "No video found"
                                g_downloadVideoParams.processcode = 0
                            End If
                        Else
                            ' For a music-content error on the two recognised video host names,
                            ' the title is read from the page with a fixed jQuery expression and
                            ' kept for the 1001 path. Every other error is set to 1000, which is
                            ' later turned into 1001 as well.
                            If g_downloadVideoParams.errormsg.Contains("containing music") Then
                                If g_downloadVideoParams.url.Contains("youtu.be") Or g_downloadVideoParams.url.Contains("youtube.com") Then
                                    'try using a different service
                                    g_downloadVideoParams.description = "" & Me.wbICB.Document.InvokeScript("eval", CType({"$(""div.row-right > strong"").html();"}, Object()))
                                    g_downloadVideoParams.processcode = 1001
                                Else ' other service does not support this
                                    g_downloadVideoParams.processcode = 1000
                                End If
                            Else
                                g_downloadVideoParams.processcode = 1000
                            End If

                        End If
                    ' Stage 3 needs a blank errormsg and a non-empty href. Otherwise code 1000
                    ' sends it to the fallback.
                    Case 3 ' recovery after error
                        DoEvents(False)
                        displayStatus("", False, -1, False)

                        'final actions depending on processcode
                        If (g_downloadVideoParams.errormsg.Trim.Length = 0) And (g_downloadVideoParams.href.Trim.Length > 0) Then
                            Dim metadata As New ezfpWebFileProps
                            ' When stage 2 read a size text, that text and the extension become
                            ' the file properties. Otherwise the current page is reloaded outside
                            ' the browser and its size table is parsed.
                            If g_downloadVideoParams.filesizetext.Trim().Length > 0 Then
                                metadata.ext = g_downloadVideoParams.ext
                                metadata.length = CLng(convertDataToNumber(g_downloadVideoParams.filesizetext))
                            Else
                                htmlWeb = New HtmlWeb
                                htmlDoc = htmlWeb.Load(Me.wbICB.Url.OriginalString)
                                searchXpath = ""
                                Try
                                    searchXpath = g_downloadVideoSelectors.p(7)
                                    If Not IsNothing(htmlDoc.DocumentNode.SelectSingleNode(searchXpath)) Then ' do we have data?
                                        i = 1
                                        ' i numbers the child nodes from 1. The first child's text
                                        ' supplies the extension (for example "clip.mp4" gives
                                        ' ".mp4") and the third child supplies the size, while the
                                        ' other children are ignored. Each read swallows its own
                                        ' parse errors.
                                        For Each node As HtmlAgilityPack.HtmlNode In htmlDoc.DocumentNode.SelectSingleNode(searchXpath).SelectNodes(g_downloadVideoSelectors.p(8))
                                            Select Case i
                                                Case 1
                                                    Try
                                                        metadata.ext = System.IO.Path.GetExtension(node.InnerText)
                                                    Catch ex As Exception

                                                    End Try
                                                Case 3
                                                    Try
                                                        metadata.length = CLng(convertDataToNumber(node.InnerText))
                                                    Catch ex As Exception

                                                    End Try
                                            End Select
                                            i += 1
                                        Next
                                    End If
                                Catch ex As Exception

                                End Try

                            End If
                            ' Properties are passed on only when a size was found. A fresh,
                            ' unfilled ezfpWebFileProps lets promptForVideoDownload query the link
                            ' itself instead.
                            g_downloadVideoParams.localfile = promptForVideoDownload(g_downloadVideoParams.href, g_downloadVideoParams.description, If(metadata.length > 0, metadata, New ezfpWebFileProps), g_downloadVideoParams.url, g_downloadVideoParams.bypassprompt, g_downloadVideoParams.savetofolder)
                        Else
                            g_downloadVideoParams.processcode = 1000
                        End If
                End Select
            End If
        Catch ex As Exception
            ' An exception sets the error text but leaves processcode as it was, so the finish
            ' still picks the message and fallback from the last code set.
            g_downloadVideoParams.errormsg = "No video found"
        End Try
        ' Both codes end up on the 1001 path, which queries the second service through
        ' getYTProDownloaderData.
        If g_downloadVideoParams.processcode = 1000 Then
            g_downloadVideoParams.processcode = 1001
        End If
        Select Case g_downloadVideoParams.processcode
            ' This path scrapes the search service page for the address. Selector 9 gives the
            ' title, defaulting to "Unknown_" plus a timestamp. The first node from selector 10
            ' that contains neither selector 11 nor selector 12 supplies its selector-13 link.
            Case 1000
                Try
                    g_downloadVideoParams.errormsg = ""
                    htmlWeb = New HtmlWeb
                    htmlDoc = htmlWeb.Load($"{videoSearchServiceURL}{Uri.EscapeDataString(g_downloadVideoParams.url)}")
                    movieurls = New Dictionary(Of String, KVideoData)
                    searchXpath = ""
                    Try
                        searchXpath = g_downloadVideoSelectors.p(9)
                        If Not IsNothing(htmlDoc.DocumentNode.SelectSingleNode(searchXpath)) Then ' do we have data?
                            g_downloadVideoParams.description = htmlDoc.DocumentNode.SelectSingleNode(searchXpath).InnerHtml & ""
                        End If
                    Catch ex As Exception

                    End Try
                    If g_downloadVideoParams.description.Trim().Length = 0 Then
                        g_downloadVideoParams.description = $"Unknown_{generateDateTimeStamp()}"
                    End If
                    g_downloadVideoParams.description = stripInvalidFileChars(g_downloadVideoParams.description, False, False)
                    Try
                        searchXpath = g_downloadVideoSelectors.p(10)
                        If Not IsNothing(htmlDoc.DocumentNode.SelectSingleNode(searchXpath)) Then ' do we have data?
                            For Each node As HtmlAgilityPack.HtmlNode In htmlDoc.DocumentNode.SelectNodes(searchXpath)
                                If Not node.OuterHtml.Contains(g_downloadVideoSelectors.p(11)) And Not node.OuterHtml.Contains(g_downloadVideoSelectors.p(12)) Then
                                    g_downloadVideoParams.href = node.SelectSingleNode(g_downloadVideoSelectors.p(13)).Attributes("href").Value
                                    Exit For
                                End If
                            Next
                        End If
                    Catch ex As Exception

                    End Try

                    If g_downloadVideoParams.href.Trim.Length > 0 Then
                        g_downloadVideoParams.localfile = promptForVideoDownload(g_downloadVideoParams.href, g_downloadVideoParams.description, Nothing, g_downloadVideoParams.url, False, "")
                        ' "ERROR" means the user agreed to download but no file resulted. That is
                        ' reported as "No video found", which brings up the retry prompt.
                        If g_downloadVideoParams.localfile = "ERROR" Then
                            g_downloadVideoParams.errormsg = "No video found"
                        End If
                    Else
                        g_downloadVideoParams.errormsg = "No video found"
                    End If
                Catch ex As Exception
                    g_downloadVideoParams.errormsg = "No video found"
                End Try

            Case 1001
                Try
                    g_downloadVideoParams.errormsg = ""

                    ' An empty reply is retried once before it is parsed.
                    Dim j2 As String = getYTProDownloaderData(g_downloadVideoParams.url)
                    If j2.Trim.Length = 0 Then
                        j2 = getYTProDownloaderData(g_downloadVideoParams.url)
                    End If
                    htmlDoc = New HtmlAgilityPack.HtmlDocument()
                    ' The reply is wrapped in html and body tags so that it parses as a full
                    ' document and the absolute XPaths below can match it.
                    htmlDoc.LoadHtml("<html><body>" & j2 & "</body></html>")

                    searchXpath = ""
                    Try
                        ' A title already read at stage 2 from the music-error page takes priority
                        ' over the caption in the reply.
                        If g_downloadVideoParams.description.Trim.Length = 0 Then
                            searchXpath = "//div[@class='caption text-left']//b"
                            If Not IsNothing(htmlDoc.DocumentNode.SelectSingleNode(searchXpath)) Then ' do we have data?
                                g_downloadVideoParams.description = htmlDoc.DocumentNode.SelectSingleNode(searchXpath).InnerHtml & ""
                            End If
                        End If
                    Catch ex As Exception

                    End Try
                    If g_downloadVideoParams.description.Trim.Length = 0 Then
                        g_downloadVideoParams.description = $"Unknown_{generateDateTimeStamp()}"
                    End If
                    g_downloadVideoParams.description = stripInvalidFileChars(g_downloadVideoParams.description, False, False)
                    Try
                        ' The link in the third cell of the first table row is the one used for
                        ' the download.
                        searchXpath = "//table[@class='table table-bordered']//tbody//tr[1]//td[3]//a"
                        If Not IsNothing(htmlDoc.DocumentNode.SelectSingleNode(searchXpath)) Then ' do we have data?
                            g_downloadVideoParams.href = htmlDoc.DocumentNode.SelectSingleNode(searchXpath).Attributes("href").Value
                        End If
                    Catch ex As Exception

                    End Try
                    If g_downloadVideoParams.href.Trim.Length > 0 Then
                        g_downloadVideoParams.localfile = promptForVideoDownload(g_downloadVideoParams.href, g_downloadVideoParams.description, Nothing, g_downloadVideoParams.url, False, "")
                        ' A failed download or a missing link both set the error text. Under code
                        ' 1001 the finish then shows the fixed music message.
                        If g_downloadVideoParams.localfile = "ERROR" Then
                            g_downloadVideoParams.errormsg = "No video found"
                        End If
                    Else
                        g_downloadVideoParams.errormsg = "No video found"
                    End If
                Catch ex As Exception
                    g_downloadVideoParams.errormsg = "No video found"
                End Try

        End Select
        'reset the clipconverter page in case page navigates to external site
        doNavigateBlankPage(Me.wbICB)
        displayStatus("", False, -1, False)
        Me.Enabled = True
        Me.BringToFront()
        ' The message depends on the code. Any error in the 1001 path shows the fixed music text,
        ' 9999 shows the stored text, and every other code offers a full retry from step 1.
        If g_downloadVideoParams.errormsg.Trim.Length > 0 Then
            Select Case g_downloadVideoParams.processcode
                Case 1001
                    MyMediaViewer.frmEZFPMessageBox.showEZFPMsgBox("Unable to download video containing music", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Case 9999
                    MyMediaViewer.frmEZFPMessageBox.showEZFPMsgBox(g_downloadVideoParams.errormsg, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Case Else
                    If MyMediaViewer.frmEZFPMessageBox.showEZFPMsgBox("Unable to find a video at this url: <b><p>" & g_downloadVideoParams.url & "</p></b>" & vbCrLf & vbCrLf &
                                                      "Would you like to retry?" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf, MsgBoxStyle.Critical, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                        _step = 1
                        url = g_downloadVideoParams.url
                        GoTo RETRY_DOWNLOAD_VIDEO_URL
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Page loading happens before the Try, so load failures reach the caller. Any failure after
    ''' that, including a missing selector, returns "Unknown".
    ''' </summary>
    Private Function doGetVideoDescriptionFromURL(url As String) As String
        Dim htmlWeb As New HtmlWeb
        Dim htmlDoc As HtmlAgilityPack.HtmlDocument = htmlWeb.Load(url)
        Dim desc As String = "Unknown"
        Dim siteNodes As New Dictionary(Of String, String)
        Dim descNode As String = ""
        Dim tmp() As String, urlSplit() As String, metaDataSplit() As String

        Try
            'get the title of the movie
            If g_KVideoParams.p13.Trim.Length > 0 Then
                ' p13 holds entries separated by "|||", each written as host,xpath. For example
                ' "a.example,//title|||b.example,//h1" gives two entries. A duplicate host or an
                ' entry without a comma throws, and the result is "Unknown".
                metaDataSplit = Split(g_KVideoParams.p13, "|||")
                For i As Integer = 0 To metaDataSplit.Length - 1
                    urlSplit = Split(metaDataSplit(i), ",")
                    siteNodes.Add(urlSplit(0), urlSplit(1))
                Next
            Else            ' default sites, add any new sites at the end of the array
                ' This built-in host-to-XPath table is used only when p13 is empty.
                siteNodes.Add("vimeo.com", "//title")
                siteNodes.Add("dailymotion.com", "//span[@id='video_title']")
                siteNodes.Add("pornhub.com", "//div[@class='title-container']//h1[@class='title']")
                siteNodes.Add("porn.com", "//title")
                siteNodes.Add("youporn.com", "//div[@class='watchVideoTitle']//h1[@class='heading2']")
                siteNodes.Add("upornia.com", "//div[@class='mjs-videoinfo__title']//h1//span")
                siteNodes.Add("porneq.com", "//title")
                siteNodes.Add("youjizz.com", "//div[@id='video_text']//h3")
            End If
            ' Each line of this file has the form "host ==== xpath". Both parts are trimmed, and
            ' the line replaces or adds that host's selector. Lines without exactly one separator
            ' are skipped.
            If System.IO.File.Exists(LocalAppDataFolder & "\video_url_selectors.txt") Then
                For Each line As String In System.IO.File.ReadLines(LocalAppDataFolder & "\video_url_selectors.txt")
                    tmp = Split(line, "====")
                    If tmp.Length = 2 Then
                        tmp(0) = tmp(0).Trim
                        tmp(1) = tmp(1).Trim
                        If siteNodes.ContainsKey(tmp(0)) Then
                            siteNodes.Item(tmp(0)) = tmp(1)
                        Else
                            siteNodes.Add(tmp(0), tmp(1))
                        End If
                    End If
                Next
            End If
            ' The address is lowercased before matching, so selector keys must be written in
            ' lowercase to match.
            url = LCase(url)
            ' Matching is by substring and the first hit wins, so a short key can claim an address
            ' meant for a longer one. If nothing matches, descNode stays empty, SelectSingleNode
            ' fails and the result stays "Unknown".
            For Each pair In siteNodes
                If url.Contains(pair.Key) Then
                    descNode = pair.Value
                    Exit For
                End If
            Next

            ' The &#039; entity becomes an apostrophe before invalid file-name characters are
            ' removed, so the title can be used as a file name.
            desc = stripTags(htmlDoc.DocumentNode.SelectSingleNode(descNode).InnerText).Trim.Replace("&#039;", "'")
            ' Characters that are invalid in a file name are deleted rather than replaced, so the
            ' result can be used directly as a file name.
            For Each c In System.IO.Path.GetInvalidFileNameChars()
                If desc.Contains(c) Then
                    desc = Replace(desc, c, "")
                End If
            Next
        Catch ex As Exception
        End Try
        Return desc

    End Function


    ''' <summary>
    ''' Returns the chosen folder, or an empty string if the dialog is not confirmed. When exactly
    ''' one video folder is shown on video page 2, its path is used without asking.
    ''' </summary>
    Private Function promptForVideoDownloadFolder(Optional ByVal returnFolderOnly As Boolean = False) As String
        Dim savetofolder2 As String = "", dr As DialogResult
        'check to see if we can use an exiting Media Folder        
        If EZFPCurrentMediaInfo_Videos.Count = 1 And iVideoPage = 2 Then    ' in most cases this is how to figure out the folder to use
            savetofolder2 = CType(EZFPCurrentMediaInfo_Videos.Values(0), ezfpCategoryPathNode).path
        Else
            'do custom promptng for folder to see if we can use a video foldder
            frmFolderBrowser.myHeaderMessage = "Select a target folder. Use the dropdown to select from existing video folders." & vbCrLf
            frmFolderBrowser.allowComboSelection = True
            ' The dropdown of current folders is offered only for 2 to 100 shown folders, and not
            ' while a playlist or clips are showing.
            If (EZFPCurrentMediaInfo_Videos.Count > 1) And (EZFPCurrentMediaInfo_Videos.Count <= 100) And iVideoPage = 2 And Not bShowingPlaylist And Not bShowingVideoClips Then
                frmFolderBrowser.useCurrentFolders = True
            End If
            dr = globalShowFolderBrowserDialog(Me)
            If dr = Windows.Forms.DialogResult.OK Then
                savetofolder2 = frmFolderBrowser.txtSelectedFolder.Text
                ' Unless only the folder is wanted, the folder is registered as a movie path. The
                ' video folder list is refreshed only when that registration reports a change.
                ' Both flags are cleared beforehand so stale values cannot trigger a refresh.
                If Not returnFolderOnly Then
                    frmSettings.moviePathsUpdated = False
                    videoPathsRefreshed = False
                    If frmSettings.doAddMoviePath(savetofolder2, "", False, False, True) AndAlso frmSettings.moviePathsUpdated Then
                        doVideoFoldersUpdated(True, False, savetofolder2, Nothing, videoPathsRefreshed)
                    End If
                    videoPathsRefreshed = False
                End If
            End If
        End If
        Return savetofolder2
    End Function
    ''' <summary>
    ''' Returns the saved file path, an empty string when the user declines, or "ERROR" when the
    ''' user agreed but no folder was chosen or the download produced no file.
    ''' </summary>
    Private Function promptForVideoDownload(videofile As String, desc As String, Optional ByVal in_video_ezfpWebFileProps As ezfpWebFileProps = Nothing, Optional ByVal originalURL As String = "", Optional ByVal bypassprompt As Boolean = False, Optional ByVal savetofolder As String = "") As String
        Dim retVal As String = "", tmpfolder As String, savadfolder2 As String
        Dim video_ezfpWebFileProps As ezfpWebFileProps, localpath As String = ""
        Dim ok2save As Boolean = True
        If desc.Trim.Length > 0 Then
            ' "GETDESC" clears the description, so the name taken from the link's own properties
            ' is kept. A blank description becomes "Unknown".
            If desc.Equals("GETDESC") Then
                desc = ""
            Else
                desc = stripTags(desc)
            End If
        Else
            desc = "Unknown"
        End If
        ' Given properties are used only when they carry a size, with their url replaced by the
        ' link. Otherwise the properties are fetched from the link.
        If in_video_ezfpWebFileProps.length > 0 Then
            video_ezfpWebFileProps = in_video_ezfpWebFileProps
            video_ezfpWebFileProps.url = videofile
        Else
            video_ezfpWebFileProps = getFileDownloadProperties(videofile)
        End If
        ' The name becomes description plus extension, for example "My Clip" and ".mp4" give "My
        ' Clip.mp4".
        If Not desc = "" Then video_ezfpWebFileProps.name = desc & video_ezfpWebFileProps.ext

        If bypassprompt Then
            ok2save = True
        Else
            'prompt for download
            If MyMediaViewer.frmEZFPMessageBox.showEZFPMsgBox($"Download: <b>{video_ezfpWebFileProps.name}</b>?{If(video_ezfpWebFileProps.length > 0, $"{vbNewLine}{vbNewLine}Size: <b>{convertNumbertoData(video_ezfpWebFileProps.length)}</b>", "")}", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                ok2save = True
            Else
                ok2save = False
            End If
        End If
        If ok2save Then

            tmpfolder = ""
            ' A folder chosen earlier (at stage 2) skips the folder prompt.
            If savetofolder.Length > 0 Then
                tmpfolder = savetofolder
            Else
                tmpfolder = promptForVideoDownloadFolder(False)
            End If
            If tmpfolder.Trim.Length > 0 Then
                tmpfolder = addSlash(tmpfolder)
                ' The name is cleaned again because the description can still hold invalid
                ' characters. ensureUniqueDownloadFileName then keeps an existing file from being
                ' overwritten.
                For Each c In System.IO.Path.GetInvalidFileNameChars()
                    If video_ezfpWebFileProps.name.Contains(c) Then
                        video_ezfpWebFileProps.name = Replace(video_ezfpWebFileProps.name, c, "")
                    End If
                Next
                savadfolder2 = tmpfolder & video_ezfpWebFileProps.name
                savadfolder2 = ensureUniqueDownloadFileName(savadfolder2, False)
                localpath = downloadfile(video_ezfpWebFileProps.url, savadfolder2, "", "", "", True, False, "", False, False, False, False, "", True)
                ' A non-empty path from downloadfile is the only sign of success. It refreshes
                ' either the single shown folder or the folder the file went to.
                If localpath.Trim.Length > 0 Then
                    ' update the media folder beign shown or at least so an update button is present
                    If EZFPCurrentMediaInfo_Videos.Count = 1 And iVideoPage = 2 Then
                        doRefreshCurrentVideoPage(False)
                    Else
                        doRefreshDownloadedVideoFolder(splitFileAndPath(localpath, True))
                    End If
                    'save metadata
                    Try
                        ' The source address is stored as the media description. Failures here are
                        ' ignored so they cannot undo a finished download.
                        If originalURL.Trim.Length > 0 Then
                            setMediaDescription("Downloaded from: " & originalURL, mediaTypes.videos, localpath, getMovieIDByName(splitFileAndPath(localpath, True), splitFileAndPath(localpath, False)), False, False)
                        End If
                    Catch ex As Exception

                    End Try
                    retVal = localpath
                End If
            End If
        End If
        ' Only a confirmed download that yields no path becomes "ERROR", which callers use to tell
        ' a failure apart from a declined prompt.
        If ok2save And retVal = "" Then
            retVal = "ERROR"
        End If
        Return retVal
    End Function
#End Region


End Class
