' Highlights and unhighlights media items in embedded web pages by injecting jQuery through
' execJSScript, and routes user selections of saved searches, playlists, slideshows and home
' videos into navigation. The movie list uses WebBrowser1, pictures use WebBrowser2, and clip
' pages use WebBrowser3; clip changes are copied to the embedded player's WebBrowser3 only while
' that form is visible. Most selection handlers only store a key and data in
' ezfpVideoNavigationData or ezfpImageNavigationData and enable tmrNavMovies or tmrNavImages, so
' the navigation itself happens later on the timer tick. showVideoClipsPage loads the chosen video
' into g_VideoClipvideoProps before the clips page is built. init_playlistParams keeps playlist
' paging in g_PlaylistParams.
Imports System.Text
Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Clip elements carry the class "ezfp-vc" plus the clip id, while tag page buttons carry "m"
    ''' plus the video id, so both ids are needed. The classes added here must match those removed
    ''' in doUnHighlightVideoClipById exactly, or the highlight stays on.
    ''' </summary>
    Private Sub doHighlightVideoClipById(ByVal clipid As Integer, ByVal videoid As Integer)
        execJSScript(WebBrowser3, "$('.mediaitem.ezfp-vc" & clipid & "').each(function(){ $(this).addClass('mediaitemhighlight'); });")
        execJSScript(WebBrowser3, "$('.mediaitemtext.ezfp-vc" & clipid & "').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
        execJSScript(WebBrowser3, "$('.ezfp_tagpagebutton.m" & videoid & "').each(function(){ $(this).addClass('ezfp_tagpagebuttonhighlight'); });")
        If frmEmbeddedWMP.Visible Then
            With frmEmbeddedWMP
                execJSScript(.WebBrowser3, "$('.mediaitem.ezfp-vc" & clipid & "').each(function(){ $(this).addClass('mediaitemhighlight'); });")
                execJSScript(.WebBrowser3, "$('.mediaitemtext.ezfp-vc" & clipid & "').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
                execJSScript(.WebBrowser3, "$('.ezfp_tagpagebutton.m" & videoid & "').each(function(){ $(this).addClass('ezfp_tagpagebuttonhighlight'); });")
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reverses doHighlightVideoClipById on the clips page and, when visible, on the embedded
    ''' player's clips page; removing a class that is absent does nothing, so calling this twice is
    ''' harmless.
    ''' </summary>
    Private Sub doUnHighlightVideoClipById(ByVal clipid As Integer, ByVal videoid As Integer)
        execJSScript(WebBrowser3, "$('.mediaitem.ezfp-vc" & clipid & "').each(function(){ $(this).removeClass('mediaitemhighlight'); });")
        execJSScript(WebBrowser3, "$('.mediaitemtext.ezfp-vc" & clipid & "').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
        execJSScript(WebBrowser3, "$('.ezfp_tagpagebutton.m" & videoid & "').each(function(){ $(this).removeClass('ezfp_tagpagebuttonhighlight'); });")
        If frmEmbeddedWMP.Visible Then
            With frmEmbeddedWMP
                execJSScript(.WebBrowser3, "$('.mediaitem.ezfp-vc" & clipid & "').each(function(){ $(this).removeClass('mediaitemhighlight'); });")
                execJSScript(.WebBrowser3, "$('.mediaitemtext.ezfp-vc" & clipid & "').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
                execJSScript(.WebBrowser3, "$('.ezfp_tagpagebutton.m" & videoid & "').each(function(){ $(this).removeClass('ezfp_tagpagebuttonhighlight'); });")
            End With
        End If
    End Sub


    ''' <summary>
    ''' Removes the highlight for one movie or picture id from whichever main browser matches the
    ''' current mediaType.
    ''' </summary>
    Private Sub doUnHighlightMediaOnPage(ByVal ID As Integer)
        ' IIf evaluates both browsers and returns Object; any mediaType other than movies falls to
        ' WebBrowser2.
        Dim webB As WebBrowser = IIf(mediaType = mediaTypes.movies, WebBrowser1, WebBrowser2)
        ' In the video grid view, or picture view 3, the .mediaitem and .mediaitemtext classes are
        ' left alone; only the text links and tag buttons below are updated.
        If (mediaType = mediaTypes.movies And Not videoPageView = EZFPVideoPageView.GridView) Or (mediaType = mediaTypes.pictures And Not imagePageView = 3) Then
            execJSScript(webB, "$('.mediaitem.m" & ID & "').each(function(){ $(this).removeClass('mediaitemhighlight'); });")
            execJSScript(webB, "$('.mediaitemtext.m" & ID & "').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
        End If
        execJSScript(webB, "$('.mediaitemtextlink.m" & ID & "').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
        execJSScript(webB, "$('.ezfp_tagpagebutton.m" & ID & "').each(function(){ $(this).removeClass('ezfp_tagpagebuttonhighlight'); });")
    End Sub

    ''' <summary>
    ''' Highlights one id in the current main browser, using the same view rules as
    ''' doUnHighlightMediaOnPage, and may scroll the item into view.
    ''' </summary>
    Public Sub doHighlightMediaOnPage(ByVal ID As Integer, Optional ByVal forcepicturescroll As Boolean = False, Optional bypassscrollintoview As Boolean = False)
        Dim webB As WebBrowser = IIf(mediaType = mediaTypes.movies, WebBrowser1, WebBrowser2)
        If (mediaType = mediaTypes.movies And Not videoPageView = EZFPVideoPageView.GridView) Or (mediaType = mediaTypes.pictures And Not imagePageView = 3) Then
            execJSScript(webB, "$('.mediaitem.m" & ID & "').each(function(){ $(this).addClass('mediaitemhighlight'); });")
            execJSScript(webB, "$('.mediaitemtext.m" & ID & "').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
        End If
        execJSScript(webB, "$('.mediaitemtextlink.m" & ID & "').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
        execJSScript(webB, "$('.ezfp_tagpagebutton.m" & ID & "').each(function(){ $(this).addClass('ezfp_tagpagebuttonhighlight'); });")
        ' Scrolling needs a non-grid view, and also either movies or forcepicturescroll, with
        ' bypassscrollintoview False. Example: pictures in view 1 with forcepicturescroll True
        ' scroll, but pictures without it do not. The script targets the element whose id is the
        ' ID plus "_td" and calls scrollElementIntoView only when isScrolledIntoView reports it
        ' hidden.
        If (Not ((mediaType = mediaTypes.movies And videoPageView = EZFPVideoPageView.GridView) Or (mediaType = mediaTypes.pictures And imagePageView = 3)) AndAlso ((mediaType = mediaTypes.movies Or forcepicturescroll) _
            And Not bypassscrollintoview)) Then _
            execJSScript(webB, "var pElement = document.getElementById('" & ID & "_td'); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & ID & "_td', 100);}")
    End Sub

    ''' <summary>
    ''' Highlights every item on the clips page, with no id filter, and mirrors this to the embedded
    ''' player's clips page when that form is visible.
    ''' </summary>
    Public Sub highlightAllClipMedia()
        execJSScript(WebBrowser3, "$('.mediaitem').each(function(){ $(this).addClass('mediaitemhighlight'); });")
        execJSScript(WebBrowser3, "$('.mediaitemtext').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
        execJSScript(WebBrowser3, "$('.mediaitemtextlink').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
        execJSScript(WebBrowser3, "$('.ezfp_tagpagebutton').each(function(){ $(this).addClass('ezfp_tagpagebuttonhighlight'); });")
        If frmEmbeddedWMP.Visible Then
            With frmEmbeddedWMP
                execJSScript(.WebBrowser3, "$('.mediaitem').each(function(){ $(this).addClass('mediaitemhighlight'); });")
                execJSScript(.WebBrowser3, "$('.mediaitemtext').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
                execJSScript(.WebBrowser3, "$('.mediaitemtextlink').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
                execJSScript(.WebBrowser3, "$('.ezfp_tagpagebutton').each(function(){ $(this).addClass('ezfp_tagpagebuttonhighlight'); });")
            End With
        End If
    End Sub


    ''' <summary>
    ''' Clears every highlight class that highlightAllClipMedia adds, on the same browsers.
    ''' </summary>
    Public Sub doUnhighlightClipMedia()
        execJSScript(WebBrowser3, "$('.mediaitem').each(function(){ $(this).removeClass('mediaitemhighlight'); });")
        execJSScript(WebBrowser3, "$('.mediaitemtext').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
        execJSScript(WebBrowser3, "$('.mediaitemtextlink').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
        execJSScript(WebBrowser3, "$('.ezfp_tagpagebutton').each(function(){ $(this).removeClass('ezfp_tagpagebuttonhighlight'); });")
        If frmEmbeddedWMP.Visible Then
            With frmEmbeddedWMP
                execJSScript(.WebBrowser3, "$('.mediaitem').each(function(){ $(this).removeClass('mediaitemhighlight'); });")
                execJSScript(.WebBrowser3, "$('.mediaitemtext').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
                execJSScript(.WebBrowser3, "$('.mediaitemtextlink').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
                execJSScript(.WebBrowser3, "$('.ezfp_tagpagebutton').each(function(){ $(this).removeClass('ezfp_tagpagebuttonhighlight'); });")
            End With
        End If
    End Sub

    ''' <summary>
    ''' Unlike doHighlightMediaOnPage, this applies all classes without checking the grid or picture
    ''' view.
    ''' </summary>
    Public Sub highlightAllMedia()
        Dim webB As WebBrowser = IIf(mediaType = mediaTypes.movies, WebBrowser1, WebBrowser2)
        execJSScript(webB, "$('.mediaitem').each(function(){ $(this).addClass('mediaitemhighlight'); });")
        execJSScript(webB, "$('.mediaitemtext').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
        execJSScript(webB, "$('.mediaitemtextlink').each(function(){ $(this).addClass('mediaitemtexthighlight'); });")
        execJSScript(webB, "$('.ezfp_tagpagebutton').each(function(){ $(this).addClass('ezfp_tagpagebuttonhighlight'); });")
    End Sub

    ''' <summary>
    ''' Removes the four highlight classes from every element in the current movies or pictures
    ''' browser.
    ''' </summary>
    Public Sub doUnhighlightAllMedia()
        Dim webB As WebBrowser = IIf(mediaType = mediaTypes.movies, WebBrowser1, WebBrowser2)
        execJSScript(webB, "$('.mediaitem').each(function(){ $(this).removeClass('mediaitemhighlight'); });")
        execJSScript(webB, "$('.mediaitemtext').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
        execJSScript(webB, "$('.mediaitemtextlink').each(function(){ $(this).removeClass('mediaitemtexthighlight'); });")
        execJSScript(webB, "$('.ezfp_tagpagebutton').each(function(){ $(this).removeClass('ezfp_tagpagebuttonhighlight'); });")
    End Sub


    ''' <summary>
    ''' Does nothing when the id has no grid row. The row is selected with mode 2, and its
    ''' "fullmoviename" cell becomes the videoname for showVideoClipsPage. Any exception is
    ''' swallowed.
    ''' </summary>
    Public Sub doShowVideoBookmarks(ByVal id As Integer)
        Try
            If g_videoGridRowsByID.ContainsKey(id) Then
                Dim r = g_videoGridRowsByID.Item(id)
                doSelectMovie(r, 2)
                showVideoClipsPage(videogrid_getRowDataByIndex(r, "fullmoviename"))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the shared g_VideoClipvideoProps with a new object, so earlier references keep the
    ''' old values; a Nothing checksum is stored as an empty string.
    ''' </summary>
    Private Sub populateVideoClipObject(ByVal ID As Integer, ByVal checksum As String, ByVal fullpath As String, ByVal filename As String)
        g_VideoClipvideoProps = New videoProps
        With g_VideoClipvideoProps
            .ID = ID
            .checksum = If(IsNothing(checksum), "", checksum)
            .fullpath = fullpath
            .fileName = filename
        End With
    End Sub

    ''' <summary>
    ''' Loads the video into g_VideoClipvideoProps, records a history entry and then builds the
    ''' clips page, either directly or through the navigation event.
    ''' </summary>
    Public Sub showVideoClipsPage(ByVal videoname As String, Optional ByVal bypassEventAndGotoPage As Boolean = False,
                                   Optional ByVal bGenerateForMainVideoOnly As Boolean = False, Optional ID As Integer = -1, Optional isCreatingClip As Boolean = False)
        ' The database query is skipped when the first cached player video already matches the
        ' request.
        Dim bGetVideoData As Boolean = True
        If Not IsNothing(g_EZFPPlayerVideo) Then
            If g_EZFPPlayerVideo.Count > 0 Then
                Try
                    ' A blank videoname with an ID compares by ID; otherwise fullpath and filename
                    ' are joined and compared with the whole videoname.
                    If videoname.Trim.Length = 0 And Not ID = -1 Then
                        If g_EZFPPlayerVideo.Item(0).ID.Equals(ID) Then
                            bGetVideoData = False
                        End If
                    ElseIf (g_EZFPPlayerVideo.Item(0).fullpath & g_EZFPPlayerVideo.Item(0).filename).Equals(videoname) Then
                        bGetVideoData = False
                    End If
                Catch ex As System.Exception
                    ' Any failure during the comparison falls back to querying the database.
                    bGetVideoData = True
                End Try
            End If
        End If
        If bGetVideoData Then
            Dim fd As List(Of movies)
            ' This uses the same ID-versus-name rule as the cache check, so both paths look up the
            ' video the same way.
            If videoname.Trim.Length = 0 And Not ID = -1 Then
                fd = (getVideosBySQLHelper("SELECT * FROM movies WHERE ID = {0}", New Object() {ID}))
            Else
                fd = (getVideosBySQLHelper("SELECT * FROM movies WHERE fullpath = {0} AND filename = {1}",
                                                  New Object() {splitFileAndPath(videoname, True), splitFileAndPath(videoname, False)}))
            End If
            ' Each row replaces the object, so with several matches the last one wins; with no
            ' match, g_VideoClipvideoProps keeps whatever it held before.
            If fd.Count > 0 Then
                For Each video As movies In fd
                    g_VideoClipvideoProps = New videoProps
                    populateVPropsFromVideo(g_VideoClipvideoProps, video)
                Next
            End If
            fd = Nothing
        Else
            g_VideoClipvideoProps = New videoProps
            populateVPropsFromVideo(g_VideoClipvideoProps, g_EZFPPlayerVideo.Item(0))
        End If
        ' Entries are not added while replaying history, so going back does not push a duplicate.
        ' The main-video-only mode also records nothing.
        If Not gIsNavigationHistoryEvent And Not bGenerateForMainVideoOnly Then
            Dim nObj As New VideoHistoryObj
            nObj.name = g_VideoClipvideoProps.fullpath & g_VideoClipvideoProps.fileName
            nObj.videoHistoryType = videoHistoryType.CLIPS
            nObj.page = 1
            addVideoNavObjToCollection(nObj)
        End If

        ' Main-video-only generation builds the page at once and returns, so it skips both the
        ' history entry and the event.
        If bGenerateForMainVideoOnly Then
            doGenerateVideoClipsPage(True, isCreatingClip)
            Exit Sub
        End If
        If bypassEventAndGotoPage Then
            doGenerateVideoClipsPage()
        Else
            doRaiseVideoClipsPageEvent()
        End If
    End Sub


    ''' <summary>
    ''' A click runs only when no other click is in progress or elapsedTime() exceeds 5. It sets the
    ''' flag and restarts the timer but never clears the flag here. A typ other than 0 or 1 still
    ''' clears filters and enables the timer, but with no new key.
    ''' </summary>
    Public Sub doUserSelectImageSearch(ByVal idx As Integer, ByVal typ As Integer)
        If gIsRunningClickEvent = False Or elapsedTime() > 5 Then
            gIsRunningClickEvent = True
            elapsedTimerInit()
            clearSearchFilters(True, False, False, False, False, False)
            Select Case typ
                Case 0
                    totalPictureCount = 0
                    brefreshPicsPage = True
                    ' typ 0 takes a saved search from collection 2 and uses key 5; typ 1 stores a
                    ' page value from collection 5 under key 24.
                    g_PictureSavedSearch = ezfpUserMediaCollection(2).Item(idx)
                    ezfpImageNavigationData.key = 5
                Case 1
                    totalPictureCount = 0
                    brefreshPicsPage = True
                    ezfpImageNavigationData.page = ezfpUserMediaCollection(5).Item(idx)
                    ezfpImageNavigationData.key = 24
            End Select
            ' The search itself runs in the tmrNavImages handler, which reads the key set above.
            tmrNavImages.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Starts a slideshow from the idx entry of user collection 3, using mode 5 and zero for the
    ''' last two arguments.
    ''' </summary>
    Public Sub doUserSelectSlideshow(ByVal idx As Integer)
        execSlideshow(5, ezfpUserMediaCollection(3).Item(idx), 0, 0)
    End Sub

    ''' <summary>
    ''' Uses the same click guard as doUserSelectImageSearch. The bypassfoldernodeclear argument is
    ''' True only when the value is 1.
    ''' </summary>
    Public Sub doUserSelectVideoSearch(ByVal idx As Integer, ByVal bypassfoldernodeclear As Integer, ByVal typ As Integer)
        If gIsRunningClickEvent = False Or elapsedTime() > 5 Then
            gIsRunningClickEvent = True
            elapsedTimerInit()
            'if we are navigating we want to ensure we bypass the folder node clear other wise we lost our place
            clearSearchFilters(True, False, False, bypassfoldernodeclear = 1)
            ' The cached navigation data is cleared and all videos are checked before the new key
            ' is set, so the timer tick starts from a fresh state.
            doClearNavigationVideoDataCache()
            ensureAllVideosIsChecked()
            Select Case typ
                Case 0
                    ' typ 0 passes the collection 1 entry as extradata under key 24; typ 1
                    ' converts the collection 4 entry to Integer under key 23.
                    ezfpVideoNavigationData.key = 24
                    ezfpVideoNavigationData.extradata = ezfpUserMediaCollection(1).Item(idx)
                Case 1
                    ezfpVideoNavigationData.key = 23
                    ezfpVideoNavigationData.extradata = CInt(ezfpUserMediaCollection(4).Item(idx))
            End Select
            tmrNavMovies.Enabled = True
        End If
    End Sub

    Public Sub doUserSelectPlaylist(ByVal idx As Integer, Optional ByVal playlistname As String = "")
        Try
            If gIsRunningClickEvent = False Or elapsedTime() > 5 Then
                gIsRunningClickEvent = True
                elapsedTimerInit()
                Dim nObj As New VideoHistoryObj
                ' When no name is supplied, the first UDELIM-separated field of the collection 0
                ' entry is used as the playlist name.
                If playlistname.Length = 0 Then playlistname = Split(ezfpUserMediaCollection(0).Item(idx), UDELIM)(0)
                nObj.name = playlistname
                nObj.videoHistoryType = videoHistoryType.PLAYLISTS
                nObj.page = 1
                addVideoNavObjToCollection(nObj)
                doRaiseVideoPlaylistPageEvent(playlistname)
            End If
        Catch ex As Exception
            ' On failure the click flag is cleared so later clicks are not blocked by the guard.
            gIsRunningClickEvent = False
        End Try
    End Sub

    ''' <summary>
    ''' With bypassTimer True, doInitHomeVideos runs now and takes True as isMainPanelNavigation;
    ''' otherwise doMovieNavigate(13) handles it.
    ''' </summary>
    Public Sub doNavHomeVideos(Optional ByVal bypassTimer As Boolean = False)
        If bypassTimer Then
            doInitHomeVideos(bypassTimer)
        Else
            doMovieNavigate(13)
        End If
    End Sub

    ''' <summary>
    ''' Returns from clip or playlist pages to the main video list. It re-enables the embedded
    ''' player's clip and favorite controls and blanks the clips browser.
    ''' </summary>
    Public Sub doInitHomeVideos(Optional ByVal isMainPanelNavigation As Boolean = False)
        If frmMediaInfo.Visible Then
            frmMediaInfo.toggleButtons(False)
        End If
        frmEmbeddedWMP.cbCreateVideoClip.Enabled = True
        frmEmbeddedWMP.chkStartTime.Enabled = True
        frmEmbeddedWMP.chkEndTime.Enabled = True
        frmEmbeddedWMP.cbFavorite.Enabled = True
        frmEmbeddedWMP.cbFavorite.Enabled = True
        doNavigateBlankPage(WebBrowser3)
        ' bShowingPlaylist is read here before it is reset below, so this order matters. The clips
        ' panel stays only when no playlist was showing and the current movie has clips; otherwise
        ' wbVideoScenes replaces WebBrowser3.
        If frmEmbeddedWMP.Visible Then
            frmEmbeddedWMP.doSetRotateInterval()
            If bShowingPlaylist Then doNavigateBlankPage(frmEmbeddedWMP.WebBrowser3)
            If Not bShowingPlaylist And hasVideoClips(EZFPGlobalMovieID) Then
                bShowingClipsForVideoOnly = True
            Else
                bShowingClipsForVideoOnly = False
                frmEmbeddedWMP.doToggleVideoSceneClipButtons(False)
                If frmEmbeddedWMP.WebBrowser3.Visible Then
                    frmEmbeddedWMP.wbVideoScenes.Visible = True
                    frmEmbeddedWMP.WebBrowser3.Visible = False
                End If
            End If
        End If

        ' Playlist work is cancelled and its cache cleared before the display and status are
        ' updated for plain video browsing.
        cancelBackgroundPlaylistProcess()
        bShowingVideoClips = False
        bShowingPlaylist = False
        g_PlaylistCache.Clear()
        updateStatusStrip(0, gVideoFiltered)
        doUpdateSelectedMediaDisplay(mediaTypes.movie, True)
        doToggleVideoDisplaySettings()
        doToggleApplicationTitle()
        ezfpRandomVideo.clear()
        ' Pending UI messages are processed before the browsers are swapped.
        DoEvents()
        WebBrowser3.Visible = False
        WebBrowser1.Visible = True
        ' Video page 2 always hides the scenes panel; otherwise it is toggled unless this call
        ' came from main panel navigation.
        If iVideoPage = 2 Then
            doToggleShowingScenesPanel(False)
        Else
            If Not isMainPanelNavigation Then doToggleShowingScenesPanel()
        End If
        If Me.refreshCurrentVideos Then
            ' The flag is cleared before refreshing, so a pending refresh runs only once.
            Me.refreshCurrentVideos = False
            doRefreshCurrentVideoPage(True)
        End If

    End Sub

    Public Sub doRaiseVideoPlaylistPageEvent(ByVal playlist As String)
        ' During history replay the page is built at once; otherwise the playlist and key 20 are
        ' left for the tmrNavMovies tick.
        If gIsNavigationHistoryEvent Then
            doGenerateVideoPlaylistPage(playlist)
        Else
            ezfpVideoNavigationData.playlist = playlist
            ezfpVideoNavigationData.key = 20
            tmrNavMovies.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each cache object starts with its own empty FPS dictionary and page StringBuilder.
    ''' </summary>
    Private Function getNewPlaylistCacheObject() As playlistCacheObject
        Return New playlistCacheObject With {._g_videoFPSDict = New Dictionary(Of String, videoFPSObject),
                                             ._pageData = New StringBuilder}
    End Function

    ''' <summary>
    ''' Sets paging state for a playlist of 50 items per page. page is ByRef and may be clamped for
    ''' the caller.
    ''' </summary>
    Private Sub init_playlistParams(ByRef playlist As String, ByRef page As Integer)
        Dim itemCount = 0
        With g_PlaylistParams
            .currentPage = page
            .totalItemsPerPage = 50
            ' Totals are computed only for page 1; later pages reuse the stored totals, so page 1
            ' must be set up first.
            If page = 1 Then
                .totalItems = getTotalPlaylistClipCount(playlist)
                .totalPages = 0
                ' This counts full pages and then adds one for a remainder, giving ceiling
                ' division. Example: 120 items give 2 full pages plus 20 left over, so 3 pages;
                ' 100 items give exactly 2; 0 items give 0.
                For x = 1 To .totalItems
                    itemCount += 1
                    If itemCount = .totalItemsPerPage Then
                        .totalPages += 1
                        itemCount = 0
                    End If
                Next
                If itemCount > 0 Then
                    .totalPages += 1
                End If
            End If
            ' A page past the end is pulled back to the last page; with an empty playlist page
            ' becomes 0.
            If page > .totalPages Then
                page = .totalPages
            End If
            ' isFullyLoaded is True only on the last page, which includes the empty case where
            ' both values are 0.
            If page = .totalPages Then
                .isFullyLoaded = True
            Else
                .isFullyLoaded = False
            End If
        End With
    End Sub
End Class
