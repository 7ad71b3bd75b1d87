' A timer tick carries out one queued video navigation request at a time. Callers fill
' ezfpVideoNavigationData, mainly its integer key and extra fields such as extradata, page and
' category, and then enable tmrNavMovies. The tick turns the timer off, runs the routine that
' matches the key, and resets the status line when it is done. Case 52 queues a second request
' itself, as key 19, so that one action leads into another. cancelBackgroundDownloadVideo blocks
' the caller while still pumping UI messages, until the download worker has stopped.
Imports System.Data.SqlServerCe
Imports System.Data.SqlClient
Imports Shell32
Imports System.IO
Imports System.Drawing
Imports System.Threading
Imports System.Data.Common
Imports System.Globalization
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Linq
Imports System.Security.Cryptography
Imports System.Windows.Forms.LinkLabel
Imports AxWMPLib
Imports WMPLib
Imports System.Windows.Forms.VisualStyles

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Webbrowser Navigation Handler"
#Region "Video Navigation Methods"

    Private Sub tmrNavMovies_Tick(sender As Object, e As EventArgs) Handles tmrNavMovies.Tick

        ' EZFPBypassTimerPleaseWait works once: a set flag skips the please-wait message for this
        ' tick only, and it is cleared right away so the next tick shows the message again.
        If Not EZFPBypassTimerPleaseWait Then displayStatus(EZFP_PLEASE_WAIT)
        EZFPBypassTimerPleaseWait = False
        ' The timer is disabled before the request runs, so each enable causes a single execution;
        ' running the request again requires enabling the timer again, as case 52 does.
        tmrNavMovies.Enabled = False 'prevent via general looping...

        Select Case ezfpVideoNavigationData.key

            Case 1 '   - specific video genereate page

                ' extradata must look like "type:page". For "abc:3", part 0 becomes "ABC" and part
                ' 1, "3", is passed as the page. Text without a colon has no part 1, and indexing
                ' it throws.
                doGenerateVideoPage(UCase(Split(ezfpVideoNavigationData.extradata, ":")(0)), Split(ezfpVideoNavigationData.extradata, ":")(1))

            Case 2 ' -clear folder select

                clearVidFolderChecked()
                doClearNavigationVideoDataCache()
                ' After the folder selection is cleared, a view that was on page 3 steps back to
                ' page 2.
                If iVideoPage = 3 Then iVideoPage = 2
                optVidOptions1.Checked = True

            Case 3 ' -search watch Later
                clearSearchFilters()
                ' Setting a RadioButton to the value it already has raises no CheckedChanged
                ' event. Unchecking it first makes the later assignment a real change, so the
                ' event fires even when this option was already chosen. Cases 4, 5, 26 and 33 use
                ' the same pattern.
                If optVidOptions2.Checked Then optVidOptions2.Checked = False
                optVidOptions2.Checked = True
            Case 4 '-custom Playlist
                clearSearchFilters()
                If optVidOptions3.Checked Then optVidOptions3.Checked = False
                optVidOptions3.Checked = True
            Case 5 '-most Viewed Movies
                clearSearchFilters()
                If optVidOptions4.Checked Then optVidOptions4.Checked = False
                optVidOptions4.Checked = True
            Case 6 '-all Videos
                ensureAllVideosIsChecked()
                doClearNavigationVideoDataCache()
                clearSearchFilters(False, False, False, False, False, False)
            Case 7 ' - Refresh Folder Path
                refreshNewMovies()

            Case 9 ' - Movie Generate Page
                HighlightLastSelectedMovie = True

                ' An empty extradata falls back to page 1. Otherwise CInt converts it, so "4"
                ' gives page 4, and text that is not numeric throws.
                doGenerateVideoPage("", If(ezfpVideoNavigationData.extradata.Length > 0, CInt(ezfpVideoNavigationData.extradata), 1))
            Case 10 ' - Movie Grid Sort Video
                videogrid_doGridSort(ezfpVideoNavigationData.extradata, "")

            Case 11 ' - Do Save Search Criteria

                displayStatus("")
                saveSearchCriteria()

            Case 12 ' - do Activate Saved Search

                clearSearchFilters()
                doMovieSavedSearch(ezfpVideoNavigationData.extradata)

            Case 13 ' - Go to  home

                doInitHomeVideos() 'do not wait here..

            Case 14 ' - Do Full Refresh

                doFullEZFPRefresh()

            Case 15 ' - do settings page
                displayStatus("")
                displaySettings(88, Me)

            Case 17 ' - do VideoPage
                ' The playlist option (6) leads to the category page and the folder option (7)
                ' leads to the folder page. Either one applies only when neither the duplicate
                ' search nor the inaccessible-file search is active. In every other case, all the
                ' stored navigation fields are passed on to the general video page.
                If optVidOptions6.Checked And Not bFindVidDuplicates And Not bFindVidInaccessible Then
                    doGenerateVideoCategoryPage()
                ElseIf optVidOptions7.Checked And Not bFindVidDuplicates And Not bFindVidInaccessible Then
                    doGenerateVideoFolderPage("", ezfpVideoNavigationData.page)
                Else
                    doGenerateVideoPage(ezfpVideoNavigationData.t, ezfpVideoNavigationData.page, ezfpVideoNavigationData.navInline, ezfpVideoNavigationData.bypasswait, ezfpVideoNavigationData.loadmore, ezfpVideoNavigationData.smovie, ezfpVideoNavigationData.loadmoreType, ezfpVideoNavigationData.rememberLastPosition)
                End If

            Case 18 'do add new video

                displayStatus("")
                setFirstTimeUserParam(0, "2")
                doAddNewMediaContent(0)
            Case 19 'do import media files - FT Scan
                setFirstTimeUserParam(0, "3")
                refreshNewMovies(True)
            Case 20 'generate a playlist by playlist name
                doGenerateVideoPlaylistPage(ezfpVideoNavigationData.playlist)
                gIsRunningClickEvent = False
            Case 21 '- generate all current videoclips
                doGenerateVideoClipsPage()

            Case 22 'do add new video
                displayStatus("")
                doAddNewMediaContent(0)

            Case 23 'handle video history
                doNavigateVideoHistory(0, ezfpVideoNavigationData.extradata)
                gIsRunningClickEvent = False
            Case 24 '-- do movie Saved Search Item
                doMovieSavedSearch(ezfpVideoNavigationData.extradata)
                gIsRunningClickEvent = False
            Case 25 '-do find videos - files inaccessible
                displayStatus("")
                ' The flag is set before the filters are reset. While it stays set, case 17 also
                ' skips the category and folder pages.
                bFindVidInaccessible = True
                ensureAllVideosIsChecked()
                clearSearchFilters(False, False, False, False, True, False)
            Case 26 '- most Recent Videos
                clearSearchFilters()
                If optVidOptions5.Checked Then optVidOptions5.Checked = False
                optVidOptions5.Checked = True
            Case 27 '-remove all videos from watch Later
                displayStatus("")
                ' Nothing changes unless the user answers Yes. On Yes, every movie is selected
                ' first, so the Watch Later call acts on all of them.
                If frmEZFPMessageBox.showEZFPMsgBox("Remove all videos from Watch Later?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") = MsgBoxResult.Yes Then
                    doSelectAllMovies()
                    doAddToWatchLater(1, True)
                End If
            Case 28 '-do open video file from Search Page
                doOpenVideoFile()
            Case 29 '-do view CurrentFolder from Search Page
                doViewEazyFlixPixBrowser()
            Case 30 '-update videoscenesdefaultinterval
                setVideoScenesInterval(ezfpVideoNavigationData.extradata)
                ' The interval is applied to the running session and also saved as a config value,
                ' so it outlasts the session.
                setConfigValueByParam("videoscenesdefaultinterval", ezfpVideoNavigationData.extradata)
            Case 31 ' do regenerate videoscenes
                doVideoScenes_Regenerate(1)
            Case 32 '- do remove all video scenes
                displayStatus("")
                doVideoScenes_DeleteAll()
            Case 33 '-do movie all playlists
                clearSearchFilters()
                If optVidOptions6.Checked Then optVidOptions6.Checked = False
                optVidOptions6.Checked = True
            Case 34
                displayStatus("")
                doAddNewMediaContent(4, "") ' do add new media file
            Case 35 '- do view folder (from EZFPSearchPage)
                doShowVideoLibraryFolders(ezfpVideoNavigationData.extradata, "", 1, False, "", False)
            Case 36
                doGenerateVideoFolderPage(ezfpVideoNavigationData.category, ezfpVideoNavigationData.page, ezfpVideoNavigationData.loadmore, ezfpVideoNavigationData.loadmoreType)
            Case 37 ' - generate new video category by folder path
                doNavigateVideoFolderByCategoryPath(gvCategory)
            Case 38 ' - generate all video folders
                doGenerateVideoCategoryPage()
            Case 39
                displayStatus("")
                doAddNewMediaContent(5, "") ' do add new media folder
                ' Only when iVideoPage is 1 is the folder list shown again after a folder is
                ' added, so the new folder appears in it.
                If iVideoPage = 1 Then doShowVideoLibraryFolders(currentvnavData.category, "", 1, False, "", True)
            Case 40 '- add new video files (multi select)
                Dim filePaths() As String
                ' The import starts only if the dialog returns a non-empty string and filePaths
                ' holds at least one path.
                If doShowMediaSelectDialog(mediaTypes.movie, "Select video(s)", True, filePaths) <> "" Then
                    If filePaths.Count > 0 Then doImportMultipleVideoFiles(filePaths, False)
                End If
            Case 41 '-do Download Video From URL
                displayStatus("")
                Dim strURL As String
                strURL = doGlobalPrompDownloadURL(mediaTypes.movie)
                ' If the URL is empty or only whitespace, no download starts.
                If strURL.Trim.Length > 0 Then doDownloadVideoFromURL(strURL, 1)
            Case 42
                doReloadVideoObject(True, False)
            Case 43
                Dim vPaths As New Collection
                ' The path of every entry in EZFPCurrentMediaInfo_Videos is gathered, and the
                ' rescan runs over exactly those folders.
                For Each item As ezfpCategoryPathNode In EZFPCurrentMediaInfo_Videos.Values
                    vPaths.Add(item.path)
                Next
                refreshNewMovies(True, vPaths, , True)
            Case 44
                doGenerateVideoTagCategoryPage(ezfpVideoNavigationData.idx, ezfpVideoNavigationData.page, ezfpVideoNavigationData.loadmore, ezfpVideoNavigationData.loadmoreType)
            Case 45 ' - add new video folder
                Dim newpath As String
                If Not IsNothing(vidnavigationObj) Then
                    If vidnavigationObj.Count > 0 Then
                        ' The last entry in vidnavigationObj gives the path used here. If the
                        ' folder is created successfully, the folder view is shown again at that
                        ' same path.
                        newpath = vidnavigationObj.Item(vidnavigationObj.Count - 1).fpath
                        If createNewFolder(newpath) Then
                            doShowVideoLibraryFolders("", vidnavigationObj.Item(vidnavigationObj.Count - 1).fpath, 1, False, "", True)
                        End If
                    End If
                End If
            Case 46
                Dim newname As String = ""
                ' doAddTagToCategory fills newname. If the name is blank, the tags and the tag
                ' page are left as they are.
                If frmSettings.doAddTagToCategory(getTagCategoryByIdx(g_VideoTagCategoryidx), , , newname) Then
                    If newname.Trim.Length > 0 Then
                        updateTagInformation()
                        ' The tag to select is the stripped name with "_td" appended, and the tag
                        ' category page event raised next uses it.
                        selectVideoTagByID = stripCharacters(newname) & "_td"
                        doRaiseVideoTagCategoryPageEvent()
                    End If
                End If
            Case 47 ' - view Video Folder From Category Tag
                doShowVideoLibraryFolders(currentvnavData.category, "", 1, False, "", True)

            Case 48 ' - do copy Video from Search page/Get Video Info Form ( Copy to ) 
                doDownloadVideoFromURL(g_downloadVideoParams.url, 2)
            Case 49 ' - do copy Video from Search page/Get Video Info Form ( Move To ) 
                doDownloadVideoFromURL(g_downloadVideoParams.url, 3)

            Case 50 ' - Navigate Video Folder By Category Path
                doNavigateVideoFolderByCategoryPath(ezfpVideoNavigationData.extradata)
            Case 51 ' - set video default sort
                displayStatus("")
                Dim s As mediaSort
                s = getVideoSortKeyParams()

                mSortKey = s.key
                ' The sort direction is stored as "ASC" when s.asc is true and "DESC" otherwise.
                ' It is then saved next to the key, so it becomes the default.
                mSortDir = If(s.asc, "ASC", "DESC")

                setConfigValueByParam("sortdir", mSortDir)
                setConfigValueByParam("sortkey", mSortKey)

                frmEZFPMessageBox.showEZFPMsgBox("Default sort saved", vbOKOnly Or SEE_MASK_NOCLOSEPROCESS, MsgBoxStyle.DefaultButton1, "EazyFlixPix")
            Case 52
                Try
                    ' Install errors are caught and ignored. The checkbox reset and the queued
                    ' import below still run even if a plugin install fails.
                    If frmSettings.chkInstallAdultPlugin.Checked Then installPremiumPlugin(1)
                    If frmSettings.chkInstallKLite.Checked Then installPremiumPlugin(2)
                Catch ex As Exception
                End Try
                frmSettings.chkInstallKLite.Checked = False
                frmSettings.chkInstallAdultPlugin.Checked = False

                ' DoEvents lets the browser draw the new header text before the next tick starts.
                execJSScript(WebBrowser1, "$('#import-status-msg-header').html(""Import Progress"");", True)
                DoEvents()

                ' The timer is re-armed with key 19 and a 1 ms interval. Once this tick finishes,
                ' the next tick runs the import scan from case 19.
                tmrNavMovies.Interval = 1
                ezfpVideoNavigationData.key = 19
                ezfpVideoNavigationData.navigating = True
                tmrNavMovies.Enabled = True
            Case 60
                doEditMenuCommand(ezfpVideoNavigationData.cmd)
        End Select
        ' displayStatus with no arguments runs after every key, including keys that match no case.
        displayStatus()

    End Sub

    ''' <summary>
    ''' Asks bgwDownloadVideo to cancel and does not return until it is no longer busy.
    ''' </summary>
    Public Sub cancelBackgroundDownloadVideo()
        If bgwDownloadVideo.IsBusy Then
            bgwDownloadVideo.CancelAsync()
            ' A BackgroundWorker finishes through a message posted to the UI thread. If the loop
            ' did not pump messages with DoEvents, IsBusy could stay True and the loop would never
            ' end.
            While bgwDownloadVideo.IsBusy
                DoEvents()
            End While
        End If
    End Sub
#End Region
#End Region
End Class
