' Starts playback of a chosen video, either in an external custom player process or in the
' embedded player form (frmEmbeddedWMP), and records the viewing in the movies table. On a real
' play, Playit updates the view date and play count, syncs the list selection and highlight, and
' then takes one of two paths. The custom-player path may first write an m3u or asx playlist to
' the local temp folder from the shown clips, the playlist or the multi-selection, and launch that
' file instead. The embedded path resets the player form, picks engine 2 or 3 from config, and may
' resume from a stored position. Both paths share globals such as currentMovieID, myVidProc,
' hWndVidPlayer and the playingExternal/Internal flags, which later calls read.
Imports System.IO
Imports Microsoft.Win32

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Picture movies and bnoplay calls skip the database updates and playback but may still
    ''' highlight the cell; starttime and endtime use -1 for "not given".
    ''' </summary>
    Public Sub Playit(ByVal movieID As String, ByVal videoname As String, Optional bypassaddtoplaylist As Boolean = False, Optional ByVal bypasslistscroll As Boolean = False, Optional ByVal isPicMovie As Boolean = False, Optional ByVal bnoplay As Boolean = False, Optional ByVal bChapter As Boolean = False, Optional ByVal starttime As Integer = -1, Optional ByVal endtime As Integer = -1, Optional ByVal isVideoScene As Boolean = False)
        ' Static, so it persists between calls; it is cleared at the start of each play.
        Static EZFPGlobalMovieTitle As String = ""
        Static bPlayingLargeFile As Boolean = False
        ' Returns at once, before any state changes, when g_ApplicationExit holds 99.
        If g_ApplicationExit = 99 Then Exit Sub
        ' Reset on every call, so the Static never carries a value from one call into the next.
        bPlayingLargeFile = False

        ' Both times are zeroed for each new play so values from the previous video do not leak
        ' into this one.
        playerStartTime = 0
        playerStopTime = 0

        ' A name such as "C:\v\a.mp4@@@12.5" is cut back to "C:\v\a.mp4", with the text after the
        ' marker parsed into tval.
        If InStr(1, videoname, "@@@") > 0 Then
            Dim tval As Double = Mid(videoname, InStr(1, videoname, "@@@") + 3)
            videoname = Mid(videoname, 1, InStr(1, videoname, "@@@") - 1)
        End If

        ' The two parts are matched against the fullpath and filename columns in the updates
        ' below.
        Dim movieshortpath As String = splitFileAndPath(videoname, True)
        Dim moviefilename As String = splitFileAndPath(videoname, False)
        ' Runs before checkPlays and the progress/favorite setup, both of which read
        ' g_EZFPPlayerVideo(0).
        populateEZFPPlayerVideoProps(movieID)

        If Not isPicMovie And Not bnoplay Then
            If File.Exists(videoname) Then
                ' ExecSQL's result is compared with 0. When no row matched, the update is retried
                ' with "%20" turned into spaces, e.g. "My%20Film.avi" becomes "My Film.avi".
                If ExecSQL("UPDATE movies SET lastviewdate = {0} WHERE fullpath = {1} AND filename = {2}", Now(), movieshortpath, moviefilename) = 0 Then
                    'Replace %20 with space AND try again
                    movieshortpath = Replace(movieshortpath, "%20", " ")
                    moviefilename = Replace(moviefilename, "%20", " ")
                    ExecSQL("UPDATE movies SET lastviewdate = {0} WHERE fullpath = {1} AND filename = {2}", Now(), movieshortpath, moviefilename)
                End If

                ' Counted only when the file exists, and then only once per run of the same ID
                ' (see checkPlays).
                checkPlays(movieID)
            End If
            ' In the playlist or clips view, the main list is left alone so the current view is
            ' not disturbed.
            If Not bypasslistscroll And Not isPlaylistOrClips() Then
                selectMovieInList(videoname)
            End If
        End If

        ' Not gated by bnoplay, so a no-play call can still move the highlight.
        If Not isPicMovie And InStr(1, videoname, "playvideo:") = 0 Then
            If Not bypasslistscroll And Not isPlaylistOrClips() Then
                highlightCell(movieID, False, False, False)
            End If
        End If

        If Not bnoplay Then
            ' Saves the embedded player's per-video settings before another video replaces the
            ' current one.
            If frmSettings.rbMoviePlayerWMP.Checked And frmEmbeddedWMP.Visible Then
                frmEmbeddedWMP.doSaveVideoUserConfig(False)
            End If

            ' The view date and play count above are only written when the file exists.
            If Not doesMovieExist(videoname, True) Then Exit Sub

            ' Set only after the existence check, so a missing file leaves the previous name in
            ' place.
            EZFPGlobalMovieName = videoname
            EZFPGlobalMovieTitle = ""

            'Select player
            If frmSettings.rbMoviePlayerCustom.Checked Then
                ' The custom path sets the ID here. The embedded path sets it later, at the point
                ' after it compares the old value.
                currentMovieID = movieID
                Dim additionalparams As String = ""
                Dim instancetype As String = doGetSelectedCustomPlayerParam("instancetype", "")
                Dim commandline As String = doGetSelectedCustomPlayerParam("commandline", "")
                Dim clipcommandline As String = doGetSelectedCustomPlayerParam("clipcommandline", "")

                ' A playlist is built only outside a video scene, when clips or a playlist are
                ' shown or more than one video is selected, and only when the clip setting is
                ' exactly m3u or asx. Otherwise the else branch adds chapter or scene parameters
                ' instead.
                If Not isVideoScene And (bShowingVideoClips Or bShowingPlaylist Or g_videoSelectedParams.Count > 1) And (LCase(clipcommandline).Equals("m3u") Or LCase(clipcommandline).Equals("asx")) Then
                    'Create playlist file
                    Select Case LCase(clipcommandline)
                        Case "m3u"
                            ' The header is written with the third argument False; every later
                            ' write to the same file passes True.
                            QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.m3u", "#EXTM3U", False, False)
                        Case "asx"
                            QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.asx", "<Asx Version = ""3.0"">", False, False)
                    End Select
                    ' Entries before the played one are buffered here and written after the rest.
                    ' With A, B, C where B is played, the file gets B, C, then A.
                    Dim movieGridTemp As New Text.StringBuilder

                    If bShowingVideoClips Or bShowingPlaylist Then
                        Dim bIsFirstInstance As Boolean = False
                        For Each kvp As KeyValuePair(Of Integer, ezfpVideoObject) In g_ezfpVideoObject
                            ' Once set, bIsFirstInstance stays True for the rest of the loop, so
                            ' the matched entry and everything after it go straight to the file.
                            If Not bIsFirstInstance AndAlso kvp.Value.videoname.Equals(videoname) Then
                                If kvp.Value.isclip Then
                                    ' A clip matches only when its start and end equal the
                                    ' requested ones, so another clip of the same video does not
                                    ' start the list.
                                    If kvp.Value.starttime.Equals(starttime) And kvp.Value.endtime.Equals(endtime) Then
                                        bIsFirstInstance = True
                                    End If
                                Else
                                    bIsFirstInstance = True
                                End If
                            End If

                            ' Each asx entry opens here and is closed by the </Entry> written with
                            ' its Ref below.
                            If LCase(clipcommandline) = "asx" Then
                                If bIsFirstInstance Then
                                    QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.asx", "<Entry>", True, False)
                                Else
                                    movieGridTemp.Append("<Entry>" & vbNewLine)
                                End If
                            End If

                            ' Clip timing lines must come before the path line they apply to.
                            If kvp.Value.isclip Then
                                Select Case LCase(clipcommandline)
                                    Case "m3u" 'http://forum.videolan.org/viewtopic.php?f=4&t=45644
                                        If bIsFirstInstance Then
                                            QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.m3u", "#EXTVLCOPT:start-time=" & kvp.Value.starttime & vbNewLine & "#EXTVLCOPT:stop-time=" & kvp.Value.endtime, True, False)
                                        Else
                                            movieGridTemp.Append("#EXTVLCOPT:start-time=" & kvp.Value.starttime & vbNewLine & "#EXTVLCOPT:stop-time=" & kvp.Value.endtime & vbNewLine)
                                        End If
                                    Case "asx"
                                        If bIsFirstInstance Then
                                            ' The duration is end minus start, so a clip from 60
                                            ' to 90 is written with convertSecondsToDuration(30,
                                            ' ...) plus ".000".
                                            QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.asx", "<StartTime value = """ & convertSecondsToDuration(kvp.Value.starttime, True, False) & ".000"" /><Duration value = """ & convertSecondsToDuration(kvp.Value.endtime - kvp.Value.starttime, True, False) & ".000"" />", True, False)
                                        Else
                                            movieGridTemp.Append("<StartTime value = """ & convertSecondsToDuration(kvp.Value.starttime, True, False) & ".000"" /><Duration value = """ & convertSecondsToDuration(kvp.Value.endtime - kvp.Value.starttime, True, False) & ".000"" />" & vbNewLine)
                                        End If
                                End Select
                            End If

                            Select Case LCase(clipcommandline)
                                Case "m3u"
                                    If bIsFirstInstance Then
                                        QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.m3u", kvp.Value.videoname, True, False)
                                    Else
                                        movieGridTemp.Append(kvp.Value.videoname & vbNewLine)
                                    End If
                                Case "asx"
                                    If bIsFirstInstance Then
                                        QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.asx", "<Ref href = """ & kvp.Value.videoname & """ /></Entry>", True, False)
                                    Else
                                        movieGridTemp.Append("<Ref href = """ & kvp.Value.videoname & """ /></Entry>" & vbNewLine)
                                    End If
                            End Select
                        Next
                    Else
                        ' The multi-selection path keeps the selection order with no rotation.
                        ' Each path is fullpath and filename joined with no separator between
                        ' them.
                        For c As Integer = 0 To g_videoSelectedParams.Count - 1
                            Dim vsp As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys(c))

                            Select Case LCase(clipcommandline)
                                Case "m3u"
                                    movieGridTemp.Append(vsp.fullpath & vsp.filename & vbNewLine)
                                Case "asx"
                                    movieGridTemp.Append("<Entry><Ref href = """ & vsp.fullpath & vsp.filename & """ /></Entry>" & vbNewLine)
                            End Select
                        Next
                    End If

                    ' The buffered entries are appended after the direct writes, and asx is closed
                    ' with </Asx>. videoname then points at the playlist, so the launched player
                    ' receives it.
                    Select Case LCase(clipcommandline)
                        Case "m3u"
                            QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.m3u", movieGridTemp.ToString, True, False)
                            videoname = LocalAppDataTempFolder & "\eazyflixpix_playlist.m3u"
                        Case "asx"
                            QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.asx", movieGridTemp.ToString, True, False)
                            QuickWriteFile(LocalAppDataTempFolder & "\eazyflixpix_playlist.asx", "</Asx>", True, False)
                            videoname = LocalAppDataTempFolder & "\eazyflixpix_playlist.asx"
                    End Select
                Else
                    'add command line params
                    If bChapter Or isVideoScene Then
                        ' Chapter or scene start and end values are added after a space, and only
                        ' when the helper returns something.
                        additionalparams = CType(getCustomMediaPlayerCommandLineParams(videoname, starttime, endtime, ""), String)
                        If additionalparams.Length > 0 Then
                            commandline = commandline & " " & additionalparams
                        End If
                    End If
                End If

                ' Trimmed and given one leading space, so " --fs" forms "\"a.mp4\" --fs" when it
                ' is appended after the quoted name.
                commandline = commandline.Trim
                If commandline.Length > 0 Then
                    commandline = " " & commandline
                End If

                ' "always" replaces any running player. Otherwise a new player starts when none
                ' exists or it has exited. If one is still running, a chapter is launched in a
                ' second process for "never", replaces the player for "clips", and does nothing
                ' for other values. Non-chapter plays always launch a second process.
                Select Case LCase(instancetype.Trim)
                    Case "always"
                        KillVidProcess(False)
                        doStartExternalMediaPlayer(videoname, commandline)
                    Case Else
                        If IsNothing(myVidProc) Then
                            doStartExternalMediaPlayer(videoname, commandline)
                        Else
                            If myVidProc.HasExited Then
                                doStartExternalMediaPlayer(videoname, commandline)
                            Else
                                If bChapter Then
                                    Select Case LCase(instancetype.Trim)
                                        Case "never"
                                            ' Both the player path and the video are quoted so
                                            ' paths containing spaces stay single arguments. This
                                            ' Process.Start result is not stored, so the steps
                                            ' below still act on myVidProc.
                                            Process.Start("""" & frmSettings.txtCustomVideoPlayer.Text & """", """" & videoname & """" & commandline)
                                        Case "clips"
                                            KillVidProcess(False)
                                            doStartExternalMediaPlayer(videoname, commandline)
                                    End Select
                                Else
                                    Process.Start("""" & frmSettings.txtCustomVideoPlayer.Text & """", """" & videoname & """" & commandline)
                                End If
                            End If
                        End If
                End Select

                Try
                    ' Waits at most 1000 ms for the player to accept input before its window is
                    ' activated.
                    myVidProc.WaitForInputIdle(1000)
                Catch ex As Exception 'media player may automatically close
                End Try
                ' Pumps messages until the process reports a positive Id, which AppActivate needs.
                While myVidProc.Id <= 0
                    DoEvents(False)
                End While
                Try
                    AppActivate(myVidProc.Id)
                Catch ex As Exception 'media player may automatically close
                End Try
                ' Stored for the BringWindowToTop call near the end of Playit.
                hWndVidPlayer = myVidProc.MainWindowHandle
                ' The two flags are always set as opposites, on both player paths.
                playingExternalMediaPlayer = True
                playingInternalMediaPlayer = False
                ' The 200 ms pause gives the new window time to appear before it is repositioned.
                If frmSettings.chkAlwaysFullscreen.Checked Then
                    Sleep(200)
                    moveCustomPlayerPosition("S")
                End If
            Else
                playingExternalMediaPlayer = False
                playingInternalMediaPlayer = True
                If Not frmEmbeddedWMP.Visible Then
                    frmEmbeddedWMP.Show()
                End If
                ' Restores a minimized player so the new video is visible.
                If frmEmbeddedWMP.WindowState = FormWindowState.Minimized Then
                    frmEmbeddedWMP.WindowState = FormWindowState.Normal
                End If

                ' The start/end time options are cleared on every play.
                frmEmbeddedWMP.chkEndTime.Checked = False
                frmEmbeddedWMP.chkStartTime.Checked = False

                'Perform custom player option, start video where it was left off
                If starttime = -1 AndAlso frmEmbeddedWMP.chkLastPosition.Checked AndAlso Not currentMovieID = movieID Then
                    ' Resume applies only when no start was given, the option is on and a
                    ' different video was playing before. Replaying the same video starts from the
                    ' beginning.
                    Dim vdaLastPosn As String = getMediaDataByID(movieID, "lastposition", 0, "")
                    If vdaLastPosn.Length > 0 Then
                        Try
                            Dim vdaDurInSec As Integer = getVideoDurationByID(CInt(movieID))
                            ' Resumes only at least 5 seconds before the end. For a 600-second
                            ' video, 595 resumes but 596 starts over. Non-numeric data is ignored
                            ' by the catch.
                            If CInt(vdaLastPosn) <= vdaDurInSec - 5 Then
                                starttime = CInt(vdaLastPosn)
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                End If

                If frmEmbeddedWMP.chkPlayClipsOnly.Checked And Not bShowingPlaylist Then
                    ' In clips-only mode, the first clip's start is used unless the caller passed
                    ' a start; -1 means no clip.
                    Dim clipStartTime As Integer = frmEmbeddedWMP.getVideoClipsForVideo(movieID)
                    If clipStartTime > -1 And starttime = -1 Then starttime = clipStartTime
                Else
                    frmEmbeddedWMP.doClearPlayClipsOnlyCollection()
                End If

                ' Updated only after the resume check above has compared against the previous ID.
                currentMovieID = movieID

                'wmp = Wmp, mplayer check
                If getConfigValueByParam("mplayerswitch") = "X" Then
                    ' When the global switch is "X", a per-movie "mplayer:<id>" value of "X"
                    ' forces engine 3 and any other value forces engine 2. Both flags are set
                    ' before the radio button is changed.
                    Select Case getConfigValueByParam("mplayer:" & currentMovieID)
                        Case "X"
                            If EZFPMediaPlayerVersion <> 3 Then
                                ' The current playback is stopped before moving to engine 3;
                                ' moving to 2 kills the mplayer process instead.
                                frmEmbeddedWMP.doEZFPPlayerStop(True)
                                frmEmbeddedWMP.autoMediaPlayerChange = True
                                frmEmbeddedWMP.bypassMplayerSwitch = True
                                frmSettings.rbEZFPMediaPlayer3.Checked = True
                            End If
                        Case Else
                            If EZFPMediaPlayerVersion = 3 Then
                                frmEmbeddedWMP.autoMediaPlayerChange = True
                                frmEmbeddedWMP.bypassMplayerSwitch = True
                                frmSettings.rbEZFPMediaPlayer2.Checked = True
                                doKillMplayerProcess()
                            End If
                    End Select
                End If

                ' Falls back to engine 2 when the mplayer path is blank or the file is missing.
                ' EZFPMediaPlayerVersion is read again here after the radio buttons above may have
                ' changed.
                If EZFPMediaPlayerVersion = 3 Then
                    Dim vstrmplayerpath As String = getMPlayerPath()
                    If vstrmplayerpath.Trim.Length = 0 Then
                        frmSettings.rbEZFPMediaPlayer2.Checked = True
                    Else
                        If Not File.Exists(vstrmplayerpath) Then
                            frmSettings.rbEZFPMediaPlayer2.Checked = True
                        End If
                    End If
                End If

                ' initme stays True through setup and is cleared just before focus. The playback
                ' rate is reset to 1.0 with its UI.
                frmEmbeddedWMP.initme = True
                frmEmbeddedWMP.pauseMouseKeyEvents = True
                frmEmbeddedWMP.playbackrate = 1.0
                frmEmbeddedWMP.setPlaybackSpeedUI()

                Select Case EZFPMediaPlayerVersion
                    '--------------------- EZFP MEDIA PLAYER ---------------------
                    Case 3 ' mplayer media player engine
                        ' Engine 3 gets the start time directly. Engine 1 starts nothing here.
                        doStartEZFPv3MediaPlayer(videoname, starttime)
                        '--------------------- EZFP MEDIA PLAYER ---------------------
                    Case 1
                        'Do NOTHING upon startup.
                        '--------------------- EZFP MEDIA PLAYER ---------------------
                    Case 2 'WINDOWS MEDIA PLAYER
                        ' Registers the extension for the player before the URL is set.
                        doEnsureValidVideoExtForWMP(Path.GetExtension(videoname))

                        frmEmbeddedWMP.mvplayer.URL = videoname 'player_wmp
                        ' The position is set only for a real start, after the URL and before
                        ' play.
                        If starttime > -1 Then
                            frmEmbeddedWMP.mvplayer.Ctlcontrols.currentPosition = starttime
                        End If
                        frmEmbeddedWMP.mvplayer.Ctlcontrols.play()
                        frmEmbeddedWMP.mvplayer.stretchToFit = True
                        ' The handle is recorded only on the engine 2 path.
                        hWndVidPlayer = frmEmbeddedWMP.mvplayer.Handle
                End Select

                frmEmbeddedWMP.doSetVideoVolume(CInt(currentMovieID))
                EZFPGlobalMovieID = CInt(currentMovieID)

                ' Guards both Nothing and an empty list before index 0 is read.
                If Not IsNothing(g_EZFPPlayerVideo) AndAlso g_EZFPPlayerVideo.Count > 0 Then
                    ' A video with no stored length keeps the maximum until the player reports the
                    ' duration.
                    If g_EZFPPlayerVideo(0).length.HasValue Then frmEmbeddedWMP.mediaProgress.MaxValue = g_EZFPPlayerVideo(0).length.Value
                    ' The favorite button lights when the rating is at least twice the setting. A
                    ' setting of "4" needs a rating of 8 or more, and a rating of Nothing gives
                    ' False.
                    frmEmbeddedWMP.doUpdateFavoriteButton(g_EZFPPlayerVideo(0).rating IsNot Nothing AndAlso g_EZFPPlayerVideo(0).rating >= CDbl(frmSettings.cmboFavRating.Text) * 2)
                End If

                ' Plugins, options and transforms load while initme is still True.
                frmEmbeddedWMP.doInitializePlayerPlugins()
                frmEmbeddedWMP.doGenerateEZFPPlayerOptionsPage()
                frmEmbeddedWMP.doLoadTransforms()

                frmEmbeddedWMP.initme = False
                frmEmbeddedWMP.Focus()
                frmEmbeddedWMP.BringToFront()
                doDidYouKnowPlayerOptions()
                EmbedPlayerFullScreen()
            End If

            ' Runs after either player path starts.
            doToggleNowPlaying(True)
        End If

        'set video clips visible by default
        If Not bShowingPlaylist AndAlso Not bLaunchBookmarkPlayer And Not bnoplay Then
            ' Reads the selected grid row, not videoname. Rows flagged "1" for bookmarks open
            ' their clips page. Otherwise, a visible clips browser showing another file is
            ' navigated away.
            If frmSettings.chkShowChapters.Checked Then
                'clips present
                If videogrid_getRowDataByIndex(videogrid_getIndexOfSelectedRow(), "bookmarks") = "1" Then
                    showVideoClipsPage(videogrid_getRowDataByIndex(videogrid_getIndexOfSelectedRow(), "fullmoviename"), False, False, -1, False)
                Else
                    If WebBrowser3.Visible And g_VideoClipvideoProps.fileName <> videogrid_getRowDataByIndex(videogrid_getIndexOfSelectedRow(), "filename") Then
                        doMovieNavigate(13, "")
                    End If
                End If
            End If
        End If

        ' Brings the external player to the front only while its process is still running.
        If Not IsNothing(myVidProc) AndAlso Not myVidProc.HasExited Then
            BringWindowToTop(hWndVidPlayer)
        End If

        'make sure thumbnail background agent stops when user play a video to maximize CPU for player
        doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()
        doMovieThumbPreview(0, 0, 0)
    End Sub

    ''' <summary>
    ''' Uses the extension with its dot, e.g. ".mkv". When it appears in neither registry list, a
    ''' DWORD Permissions value of 32 is written under the current user's Extensions key. Registry
    ''' failures are ignored.
    ''' </summary>
    Private Sub doEnsureValidVideoExtForWMP(ByVal ext As String)
        If Not doesRegistryKeyValueExist("HKEY_CLASSES_ROOT\Applications\wmplayer.exe\SupportedTypes", ext, Nothing) AndAlso
            Not doesRegistryKeyValueExist("HKEY_CURRENT_USER\Software\Microsoft\MediaPlayer\Player\Extensions\" & ext, "Permissions", Nothing) Then
            Try
                'https://stackoverflow.com/questions/7932070/c-sharp-registry-set-new-value-for-existing-key
                Registry.SetValue("HKEY_CURRENT_USER\Software\Microsoft\MediaPlayer\Player\Extensions\" & ext, "Permissions", 32, RegistryValueKind.DWord)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The Static lastID counts a play only when the ID differs from the previous call's ID. A, A,
    ''' B counts A once and B once; A, B, A counts three. lastID is set before the update, so a
    ''' failed update still marks the ID as counted.
    ''' </summary>
    Sub checkPlays(ByRef movieID As String)
        Static lastID As String = ""
        Try
            If Not lastID.Equals(movieID) Then
                lastID = movieID
                Dim currentplays As Integer = 0

                ' A plays value of Nothing counts as 0, so a first play stores 1.
                currentplays = CInt(IIf(IsNothing(g_EZFPPlayerVideo(0).plays), 0, g_EZFPPlayerVideo(0).plays)) + 1
                ExecSQL("UPDATE movies SET plays = {0} WHERE ID = {1}", currentplays, movieID)

                ' Keeps the cached value in step with the database, so the next count starts from
                ' it.
                g_EZFPPlayerVideo(0).plays = CShort(currentplays)

                If Not isPlaylistOrClips() Then
                    ' Updates the "<id>_vw" element on the page and the grid cell only in the
                    ' normal list view.
                    execJSScript(WebBrowser1, "if(document.getElementById('" & movieID & "_vw')){document.getElementById('" & movieID & "_vw').innerHTML = '" & currentplays & "';}", False)
                    videogrid_doUpdateData(movieID, videogrid_getIndexOfSelectedRow, "plays", currentplays)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' True when either the playlist or the clips view is showing.
    ''' </summary>
    Function isPlaylistOrClips() As Boolean
        If Not bShowingPlaylist And Not bShowingVideoClips Then Return False
        Return True
    End Function

    Sub highlightCell(url As String, Optional bForce As Boolean = False, Optional ByVal allowmultiselect As Boolean = False, Optional bypassScrollToTarget As Boolean = False)
        ' Each failing step is skipped and the next one runs; the handler is reset at the end.
        On Error Resume Next

        Dim movieID As String = stripCharacters(url)
        If frmMediaInfo.Visible Then
            ' Refreshes the info window only when it shows other content.
            If movieID <> frmMediaInfo.currentContentID Then
                doShowMovieInfo(CInt(movieID), -1, False)
            End If
        End If

        If Not bypassScrollToTarget Then
            ' Normally always scrolls to the target. When bForce or bBypassListSelectionEvent is
            ' set, it scrolls only if the "<id>_mvtable" element is out of view.
            If Not bForce And Not bBypassListSelectionEvent Then
                execJSScript(WebBrowser1, "try{scrollElementIntoView('#" & url & "_target', 100);}catch(e){}", True) 'select first item
            Else
                execJSScript(WebBrowser1, "try{var pElement = document.getElementById(""" & movieID & "_mvtable""); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & url & "_target', 100);}}catch(e){}", True)
            End If
        End If

        ' Without multi-select, every other highlight is cleared before this item is highlighted.
        If Not allowmultiselect Then
            doUnhighlightAllMedia()
        End If
        doHighlightMediaOnPage(CInt(movieID), False, False)

        On Error GoTo 0
    End Sub

End Class
