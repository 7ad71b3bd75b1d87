Imports System.IO
Imports System.ComponentModel
Imports HtmlAgilityPack

''' <summary>
''' The EazyFlixPix browser (toolbar Browser button): a web browser that lists the videos and
''' images each page links to and downloads the chosen ones into a folder, where they are added to
''' the library. Address history, download folders and the download list are kept in
''' g_InternetContentBrowserHistory (icb.bin).
''' </summary>
Public Class frmInternetContentBrowser

    ''' <summary>Kinds of found content (RequestState.typ and the content list's Tag).</summary>
    Private Enum contentType
        video = 0
        image = 1
    End Enum

    ''' <summary>Address whose content list is showing or being read.</summary>
    Private scannedURL As String = ""
    Private pendingScanURL As String = ""
    Private historyLoaded As Boolean = False
    Private Const MAX_URL_HISTORY As Integer = 50

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "show / close"

    ''' <summary>
    ''' Called after Show: loads the saved browser state once, fills the folder list and the
    ''' download list and opens the last page.
    ''' </summary>
    Public Sub doShowMe()
        recolorMe()
        If Not historyLoaded Then
            doGetInternetContentBrowserHistory()
            historyLoaded = True
            doFillFolderList()
            doFillURLHistory()
            If g_InternetContentBrowserHistory.lasturl.Trim.Length > 0 Then
                doNavigate(g_InternetContentBrowserHistory.lasturl)
            End If
        End If
        doRefreshDownloadList()
        txtURL.Focus()
    End Sub

    ''' <summary>
    ''' True while a download runs or waits for its turn. The browser is brought up then, so the
    ''' running downloads are seen when closing the program is refused for them.
    ''' </summary>
    Public Function isDownloading() As Boolean
        Dim busy As Boolean = bgwDownload.IsBusy
        If Not busy AndAlso historyLoaded Then
            For Each st As RequestState In g_InternetContentBrowserHistory.downloadFilesList.Values
                Select Case st.status
                    Case RequestState.ezfpFileDownloadStatus.downloading,
                         RequestState.ezfpFileDownloadStatus.connecting,
                         RequestState.ezfpFileDownloadStatus.resuming
                        busy = True
                        Exit For
                End Select
            Next
        End If
        If busy Then
            Try
                If Not Me.Visible Then Me.Show()
                Me.BringToFront()
            Catch ex As Exception
            End Try
        End If
        Return busy
    End Function

    Private Sub frmInternetContentBrowser_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If historyLoaded Then doSetInternetContentBrowserHistory()
        ' Unless the program exits, the window is only hidden, so downloads go on and the same
        ' instance shows again.
        If g_ApplicationExit <= 0 Then
            e.Cancel = True
            doFadeOutForm(Me, False)
            g_bypassKeyboardShortcuts = False
        Else
            If bgwScanPage.IsBusy Then bgwScanPage.CancelAsync()
            tmrDownloadStatus.Enabled = False
        End If
    End Sub

    Private Sub frmInternetContentBrowser_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
        If Me.Visible Then tmrDownloadStatus.Enabled = True
    End Sub

#End Region

#Region "navigation"

    Private Sub doNavigate(ByVal url As String)
        url = url.Trim
        If url.Length = 0 Then Exit Sub
        ' A bare host name gets http://, as browsers do.
        If Not url.Contains("://") AndAlso Not url.StartsWith("about:") Then url = "http://" & url
        txtURL.Text = url
        Try
            wbBrowser.Navigate(url)
        Catch ex As Exception
        End Try
        doAddToURLHistory(url)
        doScanPage(url)
    End Sub

    Private Sub doAddToURLHistory(ByVal url As String)
        With g_InternetContentBrowserHistory
            .lasturl = url
            If .urlHistory.Contains(url) Then .urlHistory.Remove(url)
            .urlHistory.Add(url, url)
            While .urlHistory.Count > MAX_URL_HISTORY
                .urlHistory.Remove(1)
            End While
        End With
        If Not txtURL.AutoCompleteCustomSource.Contains(url) Then txtURL.AutoCompleteCustomSource.Add(url)
    End Sub

    Private Sub doFillURLHistory()
        txtURL.AutoCompleteCustomSource.Clear()
        For Each u In g_InternetContentBrowserHistory.urlHistory
            txtURL.AutoCompleteCustomSource.Add(CStr(u))
        Next
    End Sub

    Private Sub cbGo_Click(sender As Object, e As EventArgs) Handles cbGo.Click
        doNavigate(txtURL.Text)
    End Sub

    Private Sub txtURL_KeyUp(sender As Object, e As KeyEventArgs) Handles txtURL.KeyUp
        If e.KeyCode = Keys.Enter Then doNavigate(txtURL.Text)
    End Sub

    Private Sub cbBack_Click(sender As Object, e As EventArgs) Handles cbBack.Click
        Try
            If wbBrowser.CanGoBack Then wbBrowser.GoBack()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cbForward_Click(sender As Object, e As EventArgs) Handles cbForward.Click
        Try
            If wbBrowser.CanGoForward Then wbBrowser.GoForward()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cbRefresh_Click(sender As Object, e As EventArgs) Handles cbRefresh.Click
        Try
            wbBrowser.Refresh()
        Catch ex As Exception
        End Try
        ' The page may have changed, so its content is read again.
        scannedURL = ""
        doScanPage(txtURL.Text.Trim)
    End Sub

    ''' <summary>Links followed inside the page: the address box, history and content list follow.</summary>
    Private Sub wbBrowser_Navigated(sender As Object, e As WebBrowserNavigatedEventArgs) Handles wbBrowser.Navigated
        Try
            If IsNothing(e.Url) Then Exit Sub
            Dim url As String = e.Url.ToString
            If url.StartsWith("about:") Then Exit Sub
            txtURL.Text = url
            doAddToURLHistory(url)
            doScanPage(url)
            cbBack.Enabled = wbBrowser.CanGoBack
            cbForward.Enabled = wbBrowser.CanGoForward
        Catch ex As Exception
        End Try
    End Sub

    Private Sub wbBrowser_DocumentTitleChanged(sender As Object, e As EventArgs) Handles wbBrowser.DocumentTitleChanged
        Try
            If wbBrowser.DocumentTitle.Trim.Length > 0 Then Me.Text = "EazyFlixPix Browser - " & wbBrowser.DocumentTitle
            pnlTopBorder.Refresh()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "content found on the page"

    ''' <summary>
    ''' Reads the page at url (HtmlAgilityPack, apart from the browser control) for the videos and
    ''' images it holds or links to; the list fills when the read ends.
    ''' </summary>
    Private Sub doScanPage(ByVal url As String)
        If url.Length = 0 OrElse url = scannedURL Then Exit Sub
        If Not (url.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse url.StartsWith("https://", StringComparison.OrdinalIgnoreCase)) Then Exit Sub
        scannedURL = url
        If bgwScanPage.IsBusy Then
            ' The running read is dropped; this address is read when it ends.
            pendingScanURL = url
            bgwScanPage.CancelAsync()
            Exit Sub
        End If
        lstvContent.Items.Clear()
        lblFoundContent.Text = "Searching page for videos and images..."
        bgwScanPage.RunWorkerAsync(New Object() {url, getFileTypes(frmSettings.txtVideoFileTypes.Text), getFileTypes(frmSettings.txtImageFileTypes.Text)})
    End Sub

    Private Function getFileTypes(ByVal types As String) As List(Of String)
        ' "avi; .MP4" gives ".avi" and ".mp4".
        Dim l As New List(Of String)
        For Each t As String In Split(types.Replace(" ", "").ToLower, ";")
            t = t.Replace(".", "")
            If t.Length > 0 Then l.Add("." & t)
        Next
        Return l
    End Function

    Private Sub bgwScanPage_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwScanPage.DoWork
        ' Argument: address, video extensions, image extensions (read on the UI thread).
        Dim args() As Object = CType(e.Argument, Object())
        Dim url As String = CStr(args(0))
        Dim videoTypes As List(Of String) = CType(args(1), List(Of String))
        Dim imageTypes As List(Of String) = CType(args(2), List(Of String))
        Dim found As New List(Of String()) ' name, kind, absolute address
        Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Try
            Dim htmlWeb As New HtmlWeb
            htmlWeb.UserAgent = EZFPUserAgent
            Dim htmlDoc As HtmlAgilityPack.HtmlDocument = htmlWeb.Load(url)
            Dim baseUri As New Uri(url)
            If bgwScanPage.CancellationPending Then e.Cancel = True : Exit Sub

            ' Where a page has its media: player sources, links to files, meta tags and images.
            ' A link around a thumbnail leads to the original image.
            Dim selectors() As String = {"//video[@src]|//video//source[@src]|//source[@src]|//embed[@src]",
                                         "//a[@href]",
                                         "//meta[@property='og:video' or @property='og:video:url' or @property='og:image']",
                                         "//img[@src]"}
            Dim attrs() As String = {"src", "href", "content", "src"}
            For i As Integer = 0 To selectors.Length - 1
                Dim nodes As HtmlNodeCollection = htmlDoc.DocumentNode.SelectNodes(selectors(i))
                If IsNothing(nodes) Then Continue For
                For Each node As HtmlNode In nodes
                    Dim href As String = HtmlEntity.DeEntitize(node.GetAttributeValue(attrs(i), "")).Trim
                    If href.Length = 0 OrElse href.StartsWith("javascript:", StringComparison.OrdinalIgnoreCase) OrElse href.StartsWith("data:", StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim abs As Uri = Nothing
                    If Not Uri.TryCreate(baseUri, href, abs) Then Continue For
                    If Not (abs.Scheme = Uri.UriSchemeHttp OrElse abs.Scheme = Uri.UriSchemeHttps) Then Continue For
                    Dim ext As String = Path.GetExtension(abs.AbsolutePath).ToLower
                    Dim kind As Integer = -1
                    If videoTypes.Contains(ext) Then
                        kind = contentType.video
                    ElseIf imageTypes.Contains(ext) Then
                        kind = contentType.image
                    ElseIf i = 0 Then
                        ' A player source is a video whatever its address looks like.
                        kind = contentType.video
                    ElseIf i = 2 Then
                        kind = If(node.GetAttributeValue("property", "") = "og:image", contentType.image, contentType.video)
                    End If
                    If kind < 0 Then Continue For
                    If seen.Add(abs.AbsoluteUri) Then
                        Dim name As String = Uri.UnescapeDataString(Path.GetFileName(abs.AbsolutePath))
                        If name.Length = 0 Then name = abs.Host
                        found.Add(New String() {name, CStr(kind), abs.AbsoluteUri})
                    End If
                Next
            Next
        Catch ex As Exception
            showDebugMsg("frmInternetContentBrowser: " & ex.Message)
        End Try
        If bgwScanPage.CancellationPending Then e.Cancel = True
        e.Result = found
    End Sub

    Private Sub bgwScanPage_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwScanPage.RunWorkerCompleted
        If pendingScanURL.Length > 0 Then
            ' A newer page came while this one was read.
            Dim url As String = pendingScanURL
            pendingScanURL = ""
            scannedURL = ""
            doScanPage(url)
            Exit Sub
        End If
        lstvContent.Items.Clear()
        cbDownload.Enabled = False
        If e.Cancelled OrElse Not IsNothing(e.Error) OrElse IsNothing(e.Result) Then
            lblFoundContent.Text = "No content found"
            Exit Sub
        End If
        Dim found As List(Of String()) = CType(e.Result, List(Of String()))
        lstvContent.BeginUpdate()
        For Each f As String() In found
            Dim l As ListViewItem = lstvContent.Items.Add(f(0))
            l.SubItems.Add(If(CInt(f(1)) = contentType.video, "video", "image"))
            l.SubItems.Add(f(2))
            l.Tag = CInt(f(1))
        Next
        lstvContent.EndUpdate()
        Dim videoCount As Integer = found.Where(Function(f) CInt(f(1)) = contentType.video).Count
        Dim imageCount As Integer = found.Count - videoCount
        lblFoundContent.Text = If(found.Count = 0, "No content found", "Found " & videoCount & " video" & If(videoCount = 1, "", "s") & " and " & imageCount & " image" & If(imageCount = 1, "", "s"))
        cbDownload.Enabled = found.Count > 0
    End Sub

    Private Sub cbSelectAll_Click(sender As Object, e As EventArgs) Handles cbSelectAll.Click
        ' Checks all, or clears all when all are checked already.
        Dim allChecked As Boolean = lstvContent.Items.Count > 0 AndAlso lstvContent.CheckedItems.Count = lstvContent.Items.Count
        For Each l As ListViewItem In lstvContent.Items
            l.Checked = Not allChecked
        Next
    End Sub

#End Region

#Region "save folder"

    ''' <summary>The folders downloads went to, the last one chosen selected.</summary>
    Private Sub doFillFolderList()
        cmboSaveFolder.Items.Clear()
        For Each f As String In g_InternetContentBrowserHistory.folders.Keys
            If Directory.Exists(f) Then cmboSaveFolder.Items.Add(f)
        Next
        With g_InternetContentBrowserHistory
            If .selectedFolder.Length > 0 AndAlso Directory.Exists(.selectedFolder) Then
                If Not cmboSaveFolder.Items.Contains(.selectedFolder) Then cmboSaveFolder.Items.Add(.selectedFolder)
                cmboSaveFolder.SelectedItem = .selectedFolder
            ElseIf cmboSaveFolder.Items.Count > 0 Then
                cmboSaveFolder.SelectedIndex = 0
            End If
        End With
    End Sub

    Private Sub doSetSaveFolder(ByVal folder As String)
        If folder.Trim.Length = 0 OrElse Not Directory.Exists(folder) Then Exit Sub
        With g_InternetContentBrowserHistory
            .selectedFolder = folder
            If Not .folders.ContainsKey(folder) Then .folders.Add(folder, folder)
        End With
        If Not cmboSaveFolder.Items.Contains(folder) Then cmboSaveFolder.Items.Add(folder)
        cmboSaveFolder.SelectedItem = folder
    End Sub

    Private Sub cbSelectFolder_Click(sender As Object, e As EventArgs) Handles cbSelectFolder.Click
        If globalShowFolderBrowserDialog(Me) = DialogResult.OK Then
            doSetSaveFolder(frmFolderBrowser.txtSelectedFolder.Text)
        End If
    End Sub

    Private Sub cmboSaveFolder_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboSaveFolder.SelectedIndexChanged
        If cmboSaveFolder.SelectedIndex > -1 Then g_InternetContentBrowserHistory.selectedFolder = CStr(cmboSaveFolder.SelectedItem)
    End Sub

#End Region

#Region "downloads"

    ''' <summary>Queues the checked (else the selected) content for download into the save folder.</summary>
    Private Sub cbDownload_Click(sender As Object, e As EventArgs) Handles cbDownload.Click
        Dim items As New List(Of ListViewItem)
        For Each l As ListViewItem In lstvContent.CheckedItems
            items.Add(l)
        Next
        If items.Count = 0 Then
            For Each l As ListViewItem In lstvContent.SelectedItems
                items.Add(l)
            Next
        End If
        If items.Count = 0 Then
            frmEZFPMessageBox.showEZFPMsgBox("Select the videos or images to download", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
            Exit Sub
        End If

        Dim folder As String = cmboSaveFolder.Text.Trim
        If folder.Length = 0 OrElse Not Directory.Exists(folder) Then
            If globalShowFolderBrowserDialog(Me) <> DialogResult.OK Then Exit Sub
            folder = frmFolderBrowser.txtSelectedFolder.Text
        End If
        doSetSaveFolder(folder)

        SyncLock g_InternetContentBrowserHistory.downloadFilesList
            For Each l As ListViewItem In items
                Dim uniqueid As String = generateDateTimeStamp() & "_" & g_InternetContentBrowserHistory.downloadFilesList.Count
                ' The page the content was found on is kept as the description.
                Dim st As New RequestState(l.SubItems(2).Text, folder, uniqueid, CInt(l.Tag), scannedURL)
                st.displayname = Path.GetFileNameWithoutExtension(l.Text)
                st.statusmsg = "Waiting"
                g_InternetContentBrowserHistory.downloadFilesList.Add(uniqueid, st)
                l.Checked = False
            Next
        End SyncLock
        doRefreshDownloadList()
        tmrDownloadStatus.Enabled = True
        If Not bgwDownload.IsBusy Then bgwDownload.RunWorkerAsync()
    End Sub

    ''' <summary>Runs the waiting downloads one after the other, oldest first.</summary>
    Private Sub bgwDownload_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwDownload.DoWork
        Do
            Dim st As RequestState = Nothing
            SyncLock g_InternetContentBrowserHistory.downloadFilesList
                Dim waiting As List(Of KeyValuePair(Of String, RequestState)) = g_InternetContentBrowserHistory.downloadFilesList.Where(Function(kv) kv.Value.status = RequestState.ezfpFileDownloadStatus.waiting AndAlso Not kv.Value.cancelled).ToList
                If waiting.Count = 0 Then Exit Do
                waiting.Sort(New RequestStateSort)
                st = waiting(0).Value
                doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.connecting)
            End SyncLock

            Try
                ' Name and size from the server (HEAD), else the address's own file name.
                Dim props As ezfpWebFileProps = getFileDownloadProperties(st.url)
                Dim name As String = stripInvalidFileChars(If(props.name, "").Trim, False, False)
                If name.Length = 0 Then name = stripInvalidFileChars(Uri.UnescapeDataString(Path.GetFileName(New Uri(st.url).AbsolutePath)), False, False)
                If name.Length = 0 Then name = generateDateTimeStamp() & If(props.ext, "")
                st.contentLength = If(props.length > 0, props.length, 0)
                st.ext = Path.GetExtension(name)
                st.displayname = Path.GetFileNameWithoutExtension(name)
                st.localfilename = ensureUniqueDownloadFileName(Path.Combine(st.folder, name), False)
                st.starttime = Now
                doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.downloading)

                ' The page the link was on goes as the referrer, as a browser sends it.
                Dim saved As String = downloadfile(st.url, st.localfilename, "", "", "", False, True, "", False, False, False, False, st.description, False)

                If st.cancelled Then
                    KillFiles(st.localfilename, False)
                    doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.failed)
                    st.statusmsg = "Cancelled"
                ElseIf saved.Trim.Length = 0 OrElse Not File.Exists(saved) Then
                    doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.failed)
                Else
                    st.localfilename = saved
                    st.totalBytesRead = New FileInfo(saved).Length
                    If st.contentLength <= 0 Then st.contentLength = st.totalBytesRead
                    st.percDownloaded = 100
                    doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.completed)
                    ' The library is updated on the UI thread.
                    bgwDownload.ReportProgress(100, st)
                End If
            Catch ex As Exception
                doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.failed)
            End Try
            st.updateUI = True
        Loop
    End Sub

    ''' <summary>A download finished: its file joins the library like any file put into a library folder.</summary>
    Private Sub bgwDownload_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwDownload.ProgressChanged
        Dim st As RequestState = CType(e.UserState, RequestState)
        Try
            Dim folder As String = Path.GetDirectoryName(st.localfilename)
            Dim filename As String = Path.GetFileName(st.localfilename)
            Select Case st.typ
                Case contentType.video
                    getMediaContentByDirectory(folder, mediaTypes.movie, True, filename, -1, False)
                    ' As for videos downloaded from a link, the page goes into the description.
                    If st.description.Trim.Length > 0 Then
                        Dim id As Integer = getMovieIDByName(splitFileAndPath(st.localfilename, True), splitFileAndPath(st.localfilename, False))
                        If id > 0 Then setMediaDescription("Downloaded from: " & st.description, mediaTypes.videos, st.localfilename, id, False, False)
                    End If
                Case Else
                    getMediaContentByDirectory(folder, mediaTypes.picture, True, filename, -1, False)
            End Select
        Catch ex As Exception
        End Try
        frmNotification.ShowNotification(If(st.typ = contentType.video, "Video", "Image") & " downloaded", st.localfilename, False)
        doRefreshDownloadList()
    End Sub

    Private Sub bgwDownload_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgwDownload.RunWorkerCompleted
        doRefreshDownloadList()
        doSetInternetContentBrowserHistory()
        ' Downloads queued while the last one was finishing.
        If g_InternetContentBrowserHistory.downloadFilesList.Values.Any(Function(s) s.status = RequestState.ezfpFileDownloadStatus.waiting AndAlso Not s.cancelled) Then
            bgwDownload.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>Progress of the running download, read from the size of its file on disk.</summary>
    Private Sub tmrDownloadStatus_Tick(sender As Object, e As EventArgs) Handles tmrDownloadStatus.Tick
        Dim changed As Boolean = False
        For Each st As RequestState In g_InternetContentBrowserHistory.downloadFilesList.Values.ToList
            If st.status = RequestState.ezfpFileDownloadStatus.downloading Then
                Try
                    If File.Exists(st.localfilename) Then st.totalBytesRead = New FileInfo(st.localfilename).Length
                    If st.contentLength > 0 Then st.percDownloaded = CInt(Math.Min(100, st.totalBytesRead * 100 / st.contentLength))
                Catch ex As Exception
                End Try
                changed = True
            ElseIf st.updateUI Then
                st.updateUI = False
                changed = True
            End If
        Next
        If changed AndAlso Me.Visible Then doRefreshDownloadList()
        If Not Me.Visible AndAlso Not bgwDownload.IsBusy Then tmrDownloadStatus.Enabled = False
    End Sub

    ''' <summary>One row per download, newest first.</summary>
    Private Sub doRefreshDownloadList()
        Dim list As List(Of KeyValuePair(Of String, RequestState)) = g_InternetContentBrowserHistory.downloadFilesList.ToList
        list.Sort(New RequestStateSort)
        list.Reverse()
        Dim selectedKeys As New List(Of String)
        For Each l As ListViewItem In lstvDownloads.SelectedItems
            selectedKeys.Add(CStr(l.Tag))
        Next
        lstvDownloads.BeginUpdate()
        lstvDownloads.Items.Clear()
        For Each kv As KeyValuePair(Of String, RequestState) In list
            Dim st As RequestState = kv.Value
            Dim l As ListViewItem = lstvDownloads.Items.Add(If(st.localfilename.Length > 0, Path.GetFileName(st.localfilename), st.displayname))
            If st.status = RequestState.ezfpFileDownloadStatus.downloading AndAlso Not st.cancelled Then
                l.SubItems.Add("Downloading" & If(st.contentLength > 0, " " & st.percDownloaded & "%", ""))
            Else
                l.SubItems.Add(If(st.statusmsg.Length > 0, st.statusmsg, st.status.ToString))
            End If
            l.SubItems.Add(convertNumbertoData(st.totalBytesRead) & If(st.contentLength > 0, " of " & convertNumbertoData(st.contentLength), ""))
            l.SubItems.Add(st.folder)
            l.Tag = kv.Key
            l.Selected = selectedKeys.Contains(kv.Key)
        Next
        lstvDownloads.EndUpdate()
    End Sub

    ''' <summary>Waiting downloads are dropped; a running one is deleted when it ends.</summary>
    Private Sub cbCancelDownload_Click(sender As Object, e As EventArgs) Handles cbCancelDownload.Click
        For Each l As ListViewItem In lstvDownloads.SelectedItems
            Dim st As RequestState = Nothing
            If g_InternetContentBrowserHistory.downloadFilesList.TryGetValue(CStr(l.Tag), st) Then
                Select Case st.status
                    Case RequestState.ezfpFileDownloadStatus.waiting
                        st.cancelled = True
                        doUpdateRequestState(st, RequestState.ezfpFileDownloadStatus.failed)
                        st.statusmsg = "Cancelled"
                    Case RequestState.ezfpFileDownloadStatus.downloading, RequestState.ezfpFileDownloadStatus.connecting
                        st.cancelled = True
                        st.statusmsg = "Cancelling..."
                End Select
            End If
        Next
        doRefreshDownloadList()
    End Sub

    ''' <summary>Takes the finished and failed downloads off the list (their files stay).</summary>
    Private Sub cbClearDownloads_Click(sender As Object, e As EventArgs) Handles cbClearDownloads.Click
        SyncLock g_InternetContentBrowserHistory.downloadFilesList
            For Each k As String In g_InternetContentBrowserHistory.downloadFilesList.Keys.ToList
                Select Case g_InternetContentBrowserHistory.downloadFilesList(k).status
                    Case RequestState.ezfpFileDownloadStatus.completed, RequestState.ezfpFileDownloadStatus.done, RequestState.ezfpFileDownloadStatus.failed
                        g_InternetContentBrowserHistory.downloadFilesList.Remove(k)
                End Select
            Next
        End SyncLock
        doRefreshDownloadList()
        doSetInternetContentBrowserHistory()
    End Sub

    Private Sub cbOpenFolder_Click(sender As Object, e As EventArgs) Handles cbOpenFolder.Click
        Dim folder As String = ""
        If lstvDownloads.SelectedItems.Count > 0 Then folder = lstvDownloads.SelectedItems(0).SubItems(3).Text
        If folder.Length = 0 Then folder = cmboSaveFolder.Text.Trim
        If folder.Length > 0 AndAlso Directory.Exists(folder) Then
            Try
                Process.Start(folder)
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub lstvDownloads_DoubleClick(sender As Object, e As EventArgs) Handles lstvDownloads.DoubleClick
        ' A downloaded video opens in the library.
        If lstvDownloads.SelectedItems.Count = 0 Then Exit Sub
        Dim st As RequestState = Nothing
        If g_InternetContentBrowserHistory.downloadFilesList.TryGetValue(CStr(lstvDownloads.SelectedItems(0).Tag), st) Then
            If st.status = RequestState.ezfpFileDownloadStatus.completed AndAlso File.Exists(st.localfilename) AndAlso st.typ = contentType.video Then
                Dim id As Integer = getMovieIDByName(splitFileAndPath(st.localfilename, True), splitFileAndPath(st.localfilename, False))
                If id > 0 Then doNavMediaItem(st.localfilename, VParts.Videos, id)
            End If
        End If
    End Sub

#End Region

End Class
