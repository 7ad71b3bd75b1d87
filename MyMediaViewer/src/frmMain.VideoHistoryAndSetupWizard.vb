' Moves the video browser backward and forward through a position-indexed history of past views,
' replays entries picked from a recent-search list, lets the user clear the video or image
' history, and drives the new-user setup wizard shown in the embedded web browsers.
' doNavigateVideoHistory picks an entry, normalizes it with doInitVideoHistoryObj, restores the
' shared global filter, SQL and folder-navigation state from it, then raises the page event
' matching the entry's type. The toolbar MouseUp handlers send left clicks to navigation and right
' clicks to the clear routines. Wizard commands set settings-form controls or timer navigation
' keys and then re-raise the category page. updateWizardImportStatus fills the import panel that
' setupWizardImportPanel reveals.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Threading
Imports ExpTreeLib
Imports Newtonsoft
Imports SharpCompress
Imports System.Data.EntityClient
Imports gTrackBar
Imports System.ComponentModel
Imports System.Net.Mail
Imports System.Timers
Imports System.Drawing
Imports AxWMPLib
Imports WMPLib
Imports HtmlAgilityPack
Imports System.Management
Imports System.Security.Permissions
Imports MediaInfoNET
Imports MetadataExtractor.Formats.Jpeg
Imports MetadataExtractor.Formats.Exif
Imports MetadataExtractor
Imports System.Runtime.InteropServices.ComTypes
Imports MediaInfoNET.FileFormats

Partial Public Class frmMain

    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


#Region "   Declarations"

    'Wizard

#End Region

#Region "   Webbrowsers"

#End Region

#Region "   Navigation Tools"

#End Region


#Region "   Navigation Tools"

    ''' <summary>
    ''' nav is added to the current history position, so -1 steps back and 1 steps forward; passing
    ''' ezfp_VideoSearchHistoryPosition other than -1 ignores nav and replays that recent-search
    ''' entry instead. The chosen entry's type selects the branch that rebuilds the view, and the
    ''' global flags set here stay True only until the end of the method.
    ''' </summary>
    Public Sub doNavigateVideoHistory(ByVal nav As Integer, Optional ByVal ezfp_VideoSearchHistoryPosition As Integer = -1)

        'nav = -1  - back
        'nav = 1   - next/ahead
        'nav = 0   - Move to history item specified by ezfp_VideoSearchHistoryPosition (next item in collection)
        Dim bDoRaiseGenerateVideoPageEvent As Boolean

        ' Defaults to True; the playlist/clip branches below turn it off when re-initializing home
        ' videos already produced the entry's SQL.
        bDoRaiseGenerateVideoPageEvent = True

        'Reset the movie selected filters

        g_selectedVideoFolders.Clear()
        g_selectedVideoCategories.Clear()
        g_selectedVideoTagCategories.Clear()

        Dim tmpPosisiton As Integer = ezfp_VideoSearchHistoryPosition
        Dim _VideoHistoryObj As VideoHistoryObj

        ' -1 means arrow navigation through the main history; any other value means a
        ' recent-search replay.
        If tmpPosisiton = -1 Then

            ' A position of -1 means "at the newest entry". Example: Count 5, position -1, nav -1
            ' gives 4 + (-1) = 3.
            If ezfp_VideoHistoryPosition = -1 Then ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count - 1
            ezfp_VideoHistoryPosition = ezfp_VideoHistoryPosition + nav

            ' Stepping past either end clamps the position and returns at once, so no page is
            ' rebuilt, no navigation controls are toggled and the flags are left untouched.
            ' Example: Count 5 at position 4 with nav 1 gives 5, which equals Count and is clamped
            ' back to 4.
            If ezfp_VideoHistoryPosition < 0 Then
                ezfp_VideoHistoryPosition = 0
                Return
            ElseIf ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count Then
                ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count - 1
                Return
            End If

            _VideoHistoryObj = ezfp_VideoHistoryCollection(ezfp_VideoHistoryPosition)

            ' A home-videos entry replays its previous type unless a playlist or clip page is
            ' currently showing.
            If _VideoHistoryObj.videoHistoryType = videoHistoryType.NAVHOMEVIDEOS And Not bShowingVideoClips And Not bShowingPlaylist Then _VideoHistoryObj.videoHistoryType = _VideoHistoryObj.prevHistoryType

            ' Marks this run as a history step; code called before the reset at the end of the
            ' method can read it.
            gIsNavigationHistoryEvent = True

        Else
            gIsNavigationRecentSearchEvent = True
            _VideoHistoryObj = ezfp_VideoSearchHistoryCollection(ezfp_VideoSearchHistoryPosition)

            ' The replayed search is appended to the main history before it is shown.
            addVideoNavObjToCollection(_VideoHistoryObj, True)

            ' Keeps the recent-search list ordered with the replayed item first.
            moveVideoSearchHistoryItemToTop(ezfp_VideoSearchHistoryPosition)
        End If

        ' An exception anywhere in the replay is caught below, yet the navigation-control toggle
        ' and flag reset after the Try still run.
        Try

            ' Turns Nothing strings into "" so the .Length and equality checks in the branches
            ' below don't hit Nothing.
            doInitVideoHistoryObj(_VideoHistoryObj)

            Select Case _VideoHistoryObj.videoHistoryType

                Case videoHistoryType.CATEGORIES
                    optVidOptions6.Checked = True
                Case videoHistoryType.TAGCATEGORY
                    doRaiseVideoTagCategoryPageEvent(_VideoHistoryObj.idx, _VideoHistoryObj.page, False, 0)

                Case videoHistoryType.FAVFOLDERS
                    doShowFavorites(1, 0)

                Case videoHistoryType.FAVVIDEOS
                    doShowFavorites(0, 0)

                Case videoHistoryType.FOLDERS
                    doClearNavigationVideoDataCache(False)

                    currentvnavData = _VideoHistoryObj.currentvnavData

                    ' When not on the newest entry, the folder stack comes from the following
                    ' entry: the loop walks back from the current position to the nearest k whose
                    ' entry k+1 has a stack, and makes k the position. Example: Count 6, position
                    ' 2, entry 3 has no stack but entry 2 has; position becomes 1 and entry 2's
                    ' stack is cloned.
                    If ezfp_VideoHistoryPosition < ezfp_VideoHistoryCollection.Count - 1 Then
                        For k As Integer = ezfp_VideoHistoryPosition To 0 Step -1
                            If ezfp_VideoHistoryCollection.ContainsKey(k + 1) Then
                                If Not IsNothing(ezfp_VideoHistoryCollection(k + 1).vidnavigationObj) Then
                                    ezfp_VideoHistoryPosition = k
                                    Exit For
                                End If
                            End If
                        Next

                        vidnavigationObj = clonevidnavigationObj(ezfp_VideoHistoryCollection(ezfp_VideoHistoryPosition + 1).vidnavigationObj)

                        If vidnavigationObj.Count > 0 Then
                            ' Drops the deepest level, removing by key Count-1, which relies on
                            ' the stack's keys running 0 to Count-1.
                            vidnavigationObj.Remove(vidnavigationObj.Keys.Count - 1)
                        Else
                            ' If the following entry's stack is empty, the current entry's own
                            ' stack is used unchanged.
                            vidnavigationObj = clonevidnavigationObj(_VideoHistoryObj.vidnavigationObj)
                        End If

                    Else
                        vidnavigationObj = clonevidnavigationObj(_VideoHistoryObj.vidnavigationObj)
                    End If

                    ' The last stack level supplies the root and folder lists and the folder
                    ' filter applied below.
                    If vidnavigationObj.Count > 0 Then
                        cloneGenericList(vidnavigationObj(vidnavigationObj.Count - 1).totalRootFolders, l_videoFolderInfo.totalRootFolders)
                        cloneGenericList(vidnavigationObj(vidnavigationObj.Count - 1).totalFolders, l_videoFolderInfo.totalFolders)

                        ' Folder IDs are restored from the following entry only when one exists;
                        ' otherwise the current selection stays.
                        If ezfp_VideoHistoryPosition + 1 <= ezfp_VideoHistoryCollection.Count - 1 Then
                            selectedVideoFolderIDs = cloneSelectedFolderCollection(ezfp_VideoHistoryCollection(ezfp_VideoHistoryPosition + 1).selectedVideoFolderIDs)
                        End If

                        With vidnavigationObj
                            doApplyNavigationVideoFolderFilterObject(.Item(vidnavigationObj.Count - 1))
                        End With

                        ' Category and page come from the currentvnavData restored at the top of
                        ' this branch.
                        doRaiseVideoFolderPageEvent(currentvnavData.category, currentvnavData.page, False, 0)
                    Else
                        ' An empty stack falls back to the categories view, as in the CATEGORIES
                        ' case.
                        optVidOptions6.Checked = True
                    End If

                Case videoHistoryType.VIDEOS, videoHistoryType.VIDEONODESEARCH, videoHistoryType.VIDEOCATEGORYSEARCH

                    ' When a playlist or clip page is showing and this is not a recent-search
                    ' replay, home videos are re-initialized first; the page is rebuilt only if
                    ' that left a different SQL than the entry's.
                    If (bShowingPlaylist Or bShowingVideoClips) And gIsNavigationRecentSearchEvent = False Then
                        bDoRaiseGenerateVideoPageEvent = False
                        doInitHomeVideos(False)

                        If Not ezfpSQLObjectVideo.SQL = _VideoHistoryObj.sql Then
                            bDoRaiseGenerateVideoPageEvent = True
                        End If
                    End If

                    If bDoRaiseGenerateVideoPageEvent Then

                        'clean all video data in memory
                        EZFPCurrentMediaInfo_Videos.Clear()

                        'clear filters
                        clearSearchFilters(True, False, False, False, False, False)

                        'set video options radio
                        bypassRebuildVidPage = True

                        ' The radio is set while bypassRebuildVidPage is True and reset right
                        ' after; values outside 1 to 5 leave every radio unchanged.
                        Select Case _VideoHistoryObj.videoDisplayType
                            Case 1
                                optVidOptions1.Checked = True

                            Case 2
                                optVidOptions2.Checked = True

                            Case 3
                                optVidOptions3.Checked = True

                            Case 4
                                optVidOptions4.Checked = True

                            Case 5
                                optVidOptions5.Checked = True

                        End Select
                        bypassRebuildVidPage = False
                        ' Keyword data is re-applied only when the entry stored any.
                        If _VideoHistoryObj.tmpParams.Length > 0 Then
                            hasKeywordData(_VideoHistoryObj.tmpParams, False, 0)
                        End If

                        Dim t_bHasVideoSearchCriteria As Boolean

                        t_bHasVideoSearchCriteria = _VideoHistoryObj.bHasVideoSearchCriteria
                        bHasVideoSearchCriteria = t_bHasVideoSearchCriteria

                        ' The ORDER BY is updated before the query runs, the rows are loaded into
                        ' the view, and tblMovies is released once loaded.
                        updateVideosSQLOrderBy(_VideoHistoryObj.sql)
                        tblMovies = getVideosBySQLMain(_VideoHistoryObj.sql, _VideoHistoryObj.parameters)
                        loadMovies(_VideoHistoryObj.videoFiltered, False)
                        tblMovies = Nothing

                        doVideoSearchPostEvent()

                        ' State is restored after the results load; a failure in this block is
                        ' swallowed so the page event below still runs.
                        Try
                            currentvnavData = _VideoHistoryObj.currentvnavData
                            ' The restored navigation data is marked unused; only its fields are
                            ' read later.
                            currentvnavData.use = False

                            g_MovieSavedSearch = _VideoHistoryObj.savedSearch
                            g_QuickVideofilter = _VideoHistoryObj.quickFilter

                            vidnavigationObj = clonevidnavigationObj(_VideoHistoryObj.vidnavigationObj)

                        Catch ex As Exception

                        End Try

                        ' Clip-search entries stop after loading the results, with no page event.
                        If Not _VideoHistoryObj.videoClipSearch Then

                            Select Case _VideoHistoryObj.videoHistoryType

                                Case videoHistoryType.VIDEOS

                                    ' The category search is only overwritten when the stored
                                    ' category is non-empty.
                                    If Not IsNothing(_VideoHistoryObj.currentvnavData.category) AndAlso _VideoHistoryObj.currentvnavData.category.Length > 0 Then
                                        g_MovieCategorySearch = _VideoHistoryObj.currentvnavData.category
                                    End If

                                    ' A SearchSettingsID of 0 or less means there are no saved
                                    ' settings to repopulate.
                                    If _VideoHistoryObj.SearchSettingsID > 0 Then
                                        PopulateVideoSaveSearchSettings(_VideoHistoryObj.SearchSettingsID)
                                    End If

                                Case videoHistoryType.VIDEONODESEARCH

                                    If _VideoHistoryObj.name.Length > 0 Then
                                        g_selectedVidFolderNodeText = _VideoHistoryObj.name
                                    End If

                                Case videoHistoryType.VIDEOCATEGORYSEARCH

                                    If _VideoHistoryObj.name.Length > 0 Then
                                        g_MovieCategorySearch = _VideoHistoryObj.name
                                    End If

                            End Select

                            ' Rebuilds the page at the entry's stored page number using the state
                            ' restored above.
                            doRaiseGenerateVideoPageEvent("", _VideoHistoryObj.page, "", False, False, "", 0, False)
                        End If
                    End If

                Case videoHistoryType.SAVEDSEARCH

                    ' Same check as the videos case, except it also runs during a recent-search
                    ' replay.
                    If bShowingPlaylist Or bShowingVideoClips Then
                        bDoRaiseGenerateVideoPageEvent = False
                        doInitHomeVideos(False)
                        If Not (ezfpSQLObjectVideo.SQL = _VideoHistoryObj.sql) Then
                            bDoRaiseGenerateVideoPageEvent = True
                        End If
                    End If

                    If bDoRaiseGenerateVideoPageEvent Then

                        clearSearchFilters(True, False, False, False, False, False)

                        'set video options radio
                        bypassRebuildVidPage = True
                        ' Saved searches always display with the first video option, whatever the
                        ' entry's display type.
                        optVidOptions1.Checked = True
                        bypassRebuildVidPage = False

                        'Saved searches

                        doMovieSavedSearch(_VideoHistoryObj.name, _VideoHistoryObj.page)
                    End If

                Case videoHistoryType.PLAYLISTS

                    ' Playlists are replayed by name alone; no filter state is restored.
                    doRaiseVideoPlaylistPageEvent(_VideoHistoryObj.name)

                Case videoHistoryType.NAVHOMEVIDEOS

                    'Home Videos
                    doInitHomeVideos(False)

                Case videoHistoryType.CLIPS
                    showVideoClipsPage(_VideoHistoryObj.name, False, False, -1, False)

            End Select

        Catch ex As Exception

        End Try

        ' Navigation controls are refreshed only for arrow navigation, not for a recent-search
        ' replay; both event flags are then cleared for the next call.
        If ezfp_VideoSearchHistoryPosition = -1 Then doToggleNavigationControls(mediaTypes.MOVIES, True)

        gIsNavigationRecentSearchEvent = False
        gIsNavigationHistoryEvent = False

    End Sub

    ''' <summary>
    ''' Replaces each Nothing string on the entry, its currentvnavData and its navData with "", and
    ''' a missing folder-ID collection with a new empty Collection. Non-Nothing values are left as
    ''' they are. The parameter is ByRef, so the caller's variable sees the result.
    ''' </summary>
    Private Sub doInitVideoHistoryObj(ByRef _VideoHistoryObj As VideoHistoryObj)

        With _VideoHistoryObj

            If IsNothing(.quickFilter) Then
                .quickFilter = ""
            End If

            If IsNothing(.savedSearch) Then
                .savedSearch = ""
            End If

            If IsNothing(.selectedVideoFolderIDs) Then
                .selectedVideoFolderIDs = New Microsoft.VisualBasic.Collection
            End If

            With .currentvnavData

                If IsNothing(.backdisplay) Then
                    .backdisplay = ""
                End If

                If IsNothing(.category) Then
                    .category = ""
                End If

                If IsNothing(.displayname) Then
                    .displayname = ""
                End If

                If IsNothing(.fpath) Then
                    .fpath = ""
                End If

                If IsNothing(.selectedFolderID) Then
                    .selectedFolderID = ""
                End If

            End With

            With .navData

                If IsNothing(.action) Then
                    .action = ""
                End If

                If IsNothing(.backurl) Then
                    .backurl = ""
                End If

                If IsNothing(.key) Then
                    .key = ""
                End If

                If IsNothing(.lastfolder) Then
                    .lastfolder = ""
                End If

            End With

        End With

    End Sub


    ''' <summary>
    ''' Right-click clears history for the current media type and left-click steps back; media types
    ''' other than movies and pictures are ignored. Video back goes through
    ''' doNavigateVideoHistoryWrapper, image back calls doNavigateImageHistory directly.
    ''' </summary>
    Private Sub tbNavBack_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbNavBack.MouseUp

        Select Case mediaType
            Case mediaTypes.MOVIES

                If e.Button = Windows.Forms.MouseButtons.Right Then
                    doClearVideoNavHistory()
                Else
                    doNavigateVideoHistoryWrapper(-1, -1)
                End If

            Case mediaTypes.PICTURES

                If e.Button = Windows.Forms.MouseButtons.Right Then
                    doClearImageNavHistory()
                Else
                    doNavigateImageHistory(-1, -1)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Mirrors the back handler with a forward step; video forward calls doNavigateVideoHistory
    ''' with its search position left at the default -1.
    ''' </summary>
    Private Sub tbNavForward_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tbNavForward.MouseUp

        Select Case mediaType

            Case mediaTypes.MOVIES

                If e.Button = Windows.Forms.MouseButtons.Right Then
                    doClearVideoNavHistory()
                Else
                    doNavigateVideoHistory(1)
                End If

            Case mediaTypes.PICTURES

                If e.Button = Windows.Forms.MouseButtons.Right Then
                    doClearImageNavHistory()
                Else
                    doNavigateImageHistory(1, -1)
                End If

        End Select

    End Sub


    ''' <summary>
    ''' After a Yes, only the entry at the current position is kept: the collection is emptied, the
    ''' position set to 0 and that entry re-added as the sole item. Example: Count 7 and position -1
    ''' keeps entry 6. The navigation controls are refreshed even when the collection was empty, and
    ''' any exception is swallowed.
    ''' </summary>
    Private Sub doClearVideoNavHistory()

        Dim t_VideoHistoryObj As VideoHistoryObj

        Try
            If frmEZFPMessageBox.showEZFPMsgBox("Clear video navigation history?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                If ezfp_VideoHistoryCollection.Count > 0 Then
                    'start of the new history collection....we only want recent searches to follow
                    If ezfp_VideoHistoryPosition = -1 Then ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count - 1
                    t_VideoHistoryObj = ezfp_VideoHistoryCollection(ezfp_VideoHistoryPosition)
                    ezfp_VideoHistoryCollection.Clear()
                    ezfp_VideoHistoryPosition = 0
                    addVideoNavObjToCollection(t_VideoHistoryObj, False)
                End If

                'Disable the Home button
                doToggleNavigationControls(mediaTypes.MOVIES, True)
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Same as doClearVideoNavHistory but for the image history collection, position and navigation
    ''' controls.
    ''' </summary>
    Private Sub doClearImageNavHistory()

        Dim t_ImageHistoryObj As ImageHistoryObj

        Try
            If frmEZFPMessageBox.showEZFPMsgBox("Clear image navigation history?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then

                If ezfp_ImageHistoryCollection.Count > 0 Then
                    'start of the new history collection....we only want recent searches to follow
                    If ezfp_ImageHistoryPosition = -1 Then ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count - 1
                    t_ImageHistoryObj = ezfp_ImageHistoryCollection(ezfp_ImageHistoryPosition)
                    ezfp_ImageHistoryCollection.Clear()
                    ezfp_ImageHistoryPosition = 0
                    addImageNavObjToCollection(t_ImageHistoryObj, False)
                End If

                'Disable the Home button
                doToggleNavigationControls(mediaTypes.PICTURES, True)

            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region


#Region " Wizards / StatusWindows"

    ''' <summary>
    ''' Splits the pipe-delimited status into trimmed parts, each wrapped in an
    ''' import-progress-status span. Example: "Scanning | 3 files" becomes "&lt;span
    ''' class='import-progress-status'&gt;Scanning&lt;/span&gt;&lt;span
    ''' class='import-progress-status'&gt;3 files&lt;/span&gt;". The HTML is passed through
    ''' EscapeHTML, then inserted into #import-status. The first WebBrowser is used for movies and
    ''' the second for any other media type.
    ''' </summary>
    Private Sub updateWizardImportStatus()

        Dim t_ArrStatus As String()
        Dim status As String = ""

        Try

            t_ArrStatus = Split(g_ezfpStatusDisplayParams.status, "|")

            For Each element In t_ArrStatus

                If status.Length = 0 Then
                    status = status & "<span class='import-progress-status'>"
                Else
                    status = status & "</span><span class='import-progress-status'>"
                End If

                status = status & element.Trim
            Next
            status = status & "</span>"

            execJSScript(If(mediaType = mediaTypes.MOVIES, WebBrowser1, WebBrowser2), "$('#import-status').html(""" & EscapeHTML(status) & """);", False)

            ' A positive progress shows the bar and sets its width, aria-valuenow and label from
            ' the same number. Example: 45 gives width '45%' and label '45%'. Zero or less hides
            ' the bar container.
            If g_ezfpStatusDisplayParams.progress > 0 Then

                execJSScript(If(mediaType = mediaTypes.MOVIES, WebBrowser1, WebBrowser2), "$('#import-progress-container').css('visibility','visible');", False)
                execJSScript(If(mediaType = mediaTypes.MOVIES, WebBrowser1, WebBrowser2), "$('#import-progress').css('width', '" & g_ezfpStatusDisplayParams.progress & "%'); $('#import-progress').attr('aria-valuenow', '" & g_ezfpStatusDisplayParams.progress & "'); $('#import-progress').html('" & g_ezfpStatusDisplayParams.progress & "%');", False)
            Else
                execJSScript(If(mediaType = mediaTypes.MOVIES, WebBrowser1, WebBrowser2), "$('#import-progress-container').css('visibility','hidden');", False)
            End If

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Sets g_isWizardImport and swaps the wizard's final step for the import status container, so
    ''' status updates have a visible target.
    ''' </summary>
    Private Sub setupWizardImportPanel()

        g_isWizardImport = True
        execJSScript(If(mediaType = mediaTypes.MOVIES, WebBrowser1, WebBrowser2), "$('#ezfp-final-step').hide(); $('#import-status-container').show();", True)

    End Sub

    ''' <summary>
    ''' cmd selects the wizard action for the current media type. For the checkbox commands, idx 0
    ''' means checked and any other value unchecks. For cmd 8, idx is a 1-based folder position.
    ''' data is only used by video cmd 10. Most video commands finish by re-raising the category
    ''' page with EZFPBypassTimerPleaseWait set.
    ''' </summary>
    Public Sub doNewUserSetupWizard(ByVal cmd As Integer, ByVal idx As Integer, Optional ByVal data As String = "")

        Select Case mediaType

            Case mediaTypes.MOVIES

                Select Case cmd

                    Case 1

                        ' The step is handed to tmrNavMovies: the key and navigating flag are set
                        ' and the timer is enabled, so the work happens in that timer's handler.
                        ezfpVideoNavigationData.key = 18
                        ezfpVideoNavigationData.navigating = True
                        tmrNavMovies.Enabled = True
                    Case 2

                        ' Records the thumbnail-setup choice in the config before reopening the
                        ' category page and settings.
                        setConfigValueByParam("newuserselectedthumbnailsetup", "X", Nothing, False, False)
                        EZFPBypassTimerPleaseWait = True
                        doRaiseVideoCategoryPageEvent(False)
                        displaySettings(97, Me)
                    Case 3
                        'Setup the Import UI
                        setupWizardImportPanel()

                        ' Resets the video wizard step counter before the import starts.
                        videoWizardStep = 0

                        'Validate the Plugin Installations
                        If My.Settings.ShowWizardPlugins Then
                            doPluginValidation(-1)
                        End If

                        ' Plugin installation only runs when the wizard shows plugins and at least
                        ' one install box is ticked. Then the timer interval is set to 1000 ms and
                        ' the header is updated, and DoEvents lets it render before the timer
                        ' starts. Otherwise a different key starts the timer straight away.
                        If My.Settings.ShowWizardPlugins AndAlso (frmSettings.chkInstallKLite.Checked Or frmSettings.chkInstallAdultPlugin.Checked) Then

                            tmrNavMovies.Interval = 1000

                            execJSScript(WebBrowser1, "$('#import-status-msg-header').html(""Installing Plugin"");", True)

                            DoEvents(False)

                            ezfpVideoNavigationData.key = 52
                            ezfpVideoNavigationData.navigating = True
                            tmrNavMovies.Enabled = True

                        Else

                            ezfpVideoNavigationData.key = 19
                            ezfpVideoNavigationData.navigating = True
                            tmrNavMovies.Enabled = True

                        End If

                    Case 4
                        EZFPBypassTimerPleaseWait = True
                        setConfigValueByParam("newuserselectedthumbnailsetup", "X", Nothing, False, False)
                        ' Cmd 4 sets a 1 x 1 thumbnail grid and cmd 5 a 2 x 2 grid; both record
                        ' the same config flag.
                        frmSettings.txtVidThumbCols.Value = 1
                        frmSettings.txtVidThumbRows.Value = 1
                        doRaiseVideoCategoryPageEvent(False)
                    Case 5
                        EZFPBypassTimerPleaseWait = True
                        setConfigValueByParam("newuserselectedthumbnailsetup", "X", Nothing, False, False)
                        frmSettings.txtVidThumbCols.Value = 2
                        frmSettings.txtVidThumbRows.Value = 2
                        doRaiseVideoCategoryPageEvent(False)
                    Case 6
                        doGenVideoPreviewThumbnail(1, False, "")
                    Case 7
                        displaySettings(0, Me)
                    Case 8
                        'Remove the selected Folder
                        Dim t_targetPath As String = ""
                        Dim t_targetName As String = ""
                        Dim t_pcount As Integer = 0

                        ' idx counts path nodes across all categories in enumeration order.
                        ' Example: category A with 2 paths and B with 3, idx 4 picks B's second
                        ' path. The inner Exit For leaves only the inner loop, so the outer loop
                        ' stops by checking for a non-empty path. An idx with no match leaves both
                        ' strings "".
                        For Each cat As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList

                            For Each pathNode As ezfpCategoryPathNode In cat.Value
                                t_pcount = t_pcount + 1
                                If t_pcount = idx Then
                                    t_targetPath = pathNode.path
                                    t_targetName = pathNode.category
                                    Exit For
                                End If
                            Next

                            If t_targetPath.Trim.Length > 0 Then
                                Exit For
                            End If

                        Next

                        ' The category page is refreshed only when the delete reports success.
                        If frmSettings.deleteMoviePath(t_targetPath, t_targetName, False) Then

                            EZFPBypassTimerPleaseWait = True

                            doRaiseVideoCategoryPageEvent(False)

                        End If

                    Case 9 'metadata import
                        ' idx 0 ticks the import box and any other value clears it; the import
                        ' parameters are then rebuilt from the new state.
                        frmSettings.chkImportMetadataForVideos.Checked = idx = 0
                        doPopulateMetaDataNFOImportParams()

                        EZFPBypassTimerPleaseWait = True

                        doRaiseVideoCategoryPageEvent(False)

                    Case 10 'select thumbnail

                        ' data is passed straight to the settings form as the chosen existing
                        ' thumbnail.
                        frmSettings.setExistingVideoThumbnail(data)

                        EZFPBypassTimerPleaseWait = True

                        doRaiseVideoCategoryPageEvent(False)

                    Case 11 'check for updates on startup
                        ' The same idx 0 rule drives the update-check and both plugin checkboxes
                        ' below; these are the boxes cmd 3 later reads to decide on plugin
                        ' installation.
                        frmSettings.chkBackgroundRefreshCheck.Checked = idx = 0
                        EZFPBypassTimerPleaseWait = True
                        doRaiseVideoCategoryPageEvent(False)

                    Case 12 'install adult plugin
                        frmSettings.chkInstallAdultPlugin.Checked = idx = 0
                        EZFPBypassTimerPleaseWait = True
                        doRaiseVideoCategoryPageEvent(False)

                    Case 13 'install k-lite plugin
                        frmSettings.chkInstallKLite.Checked = idx = 0
                        EZFPBypassTimerPleaseWait = True
                        doRaiseVideoCategoryPageEvent(False)

                End Select


            Case mediaTypes.PICTURES

                Select Case cmd

                    Case 1
                        ' Picture cmd 1 sets only the key and enables tmrNavImages; no navigating
                        ' flag is set here.
                        ezfpImageNavigationData.key = 21
                        tmrNavImages.Enabled = True
                    ' Picture cmds 2, 4, 5 and 6 do nothing.
                    Case 2

                    Case 3

                        setupWizardImportPanel()
                        imageWizardStep = 0
                        ' Rebuilds newPictureCategories keyed by lower-cased name, so names
                        ' differing only by case keep the first one seen, then refreshes the image
                        ' folders.
                        setFirstTimeUserParam(mediaTypes.PICTURES, "3")
                        newPictureCategories.Clear()

                        For Each cat As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                            If Not newPictureCategories.ContainsKey(LCase(cat.Key)) Then
                                newPictureCategories.Add(LCase(cat.Key), cat.Key)
                            End If
                        Next

                        doImageFoldersUpdated(False, False, False)

                    Case 4

                    Case 5

                    Case 6

                    Case 7
                        displaySettings(2, Me)

                    Case 8
                        'Remove the selected Folder
                        Dim t_targetPath As String = ""
                        Dim t_targetName As String = ""
                        Dim t_pcount As Integer = 0

                        ' Uses the same 1-based cross-category count as the video cmd 8; after a
                        ' successful delete the paths are refreshed before the folder update.
                        For Each cat As KeyValuePair(Of String, List(Of ezfpCategoryPathNode)) In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList

                            For Each pathNode As ezfpCategoryPathNode In cat.Value
                                t_pcount = t_pcount + 1
                                If t_pcount = idx Then
                                    t_targetPath = pathNode.path
                                    t_targetName = pathNode.category
                                    Exit For
                                End If
                            Next

                            If t_targetPath.Trim.Length > 0 Then
                                Exit For
                            End If

                        Next

                        If frmSettings.deletePicturePath(t_targetPath, t_targetName, False) Then
                            refreshPaths(3, False)

                            EZFPBypassTimerPleaseWait = True

                            doImageFoldersUpdated(False, False, False)

                        End If

                    Case 9
                        ' idx 0 ticks the image metadata import and any other value clears it.
                        frmSettings.chkImportMetadataForImages.Checked = idx = 0
                        doPopulateMetaDataNFOImportParams()

                        EZFPBypassTimerPleaseWait = True

                        doRaiseImageCategoryPageEvent(False)
                    Case 10
                        ' idx 1 and 2 both select the second archive option; any idx above 4
                        ' leaves the radios unchanged.
                        Select Case idx
                            Case 0
                                frmSettings.rbImageArchive1.Checked = True
                            Case 1, 2
                                frmSettings.rbImageArchive2.Checked = True
                            Case 3
                                frmSettings.rbImageArchive3.Checked = True
                            Case 4
                                frmSettings.rbImageArchive4.Checked = True
                        End Select

                        EZFPBypassTimerPleaseWait = True

                        doRaiseImageCategoryPageEvent(False)

                End Select

        End Select


    End Sub

#End Region

End Class
