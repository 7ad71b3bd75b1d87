' Drives the main form's periodic housekeeping from one timer tick, and provides a helper for
' position commands sent to the player. Each tick exits early until initial loading is done, while
' background media work runs, or while the message box or clip creator is open. It then records
' the cursor and foreground window and runs its checks in a fixed order: scheduled content
' refresh, pending clipboard imports, embedded player status and subtitles, the hover thumbnail
' delay, and a block that runs only every fifth tick. That block handles repositioning, playlist
' rotation and auto-hiding of player controls. Last come the screen-corner and screen-edge hover
' actions for random play, favorites and seeking. Static locals carry counters, latches and seek
' state from one tick to the next, so the results depend on consecutive ticks rather than on a
' single call.
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Threading.Thread
Imports System.IO.Compression
Imports HtmlAgilityPack
Imports System.Data.SqlServerCe
Imports System.Data.Common
Imports Newtonsoft.Json
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal
Imports MadMilkman.Ini
Imports System.Text.RegularExpressions.Regex
Imports gTrackBar.gTrackBar
Imports Ionic.Zip
Imports System.ComponentModel.ListSortDirection
Imports System.Reflection.BindingFlags

Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' Preview state read by the tick: a nonzero enablecnt counts ticks toward showing the hover
    ''' preview, and isPlaying stops the counting.
    ''' </summary>
    Private g_videoThumbPreviewData As videoThumbPreviewData

    ''' <summary>
    ''' Static locals below keep their values between ticks, while non-static ones are rebuilt on
    ''' each call. Much of the behaviour here is therefore spread across several ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Nothing runs before initial loading completes or while the background media worker is
        ' busy, so no static counter advances in those ticks either.
        If Not bLoadInitComplete Then Return
        If backgroundMediaWorkerObject.running Then Return

        ' Snapshot of the cursor taken once per tick; every later edge and corner test uses it
        ' rather than the live cursor.
        Dim lastCursorPosVideoPlayer As POINTAPI
        ' Cursor position saved after each pass that handles control hiding; the shown code writes
        ' it but never reads it.
        Static lastMouseCursorPos As POINTAPI
        ' Latch for the corner hover actions, so that one visit to a corner fires its action once
        ' and not on every tick.
        Static mouseMoveInProgress As Boolean

        Dim ezfpMouseEventsInVideoPlayer As Boolean = False
        Static vidSeekIntervalInProgress As Boolean = False

        ' Cycles 1 to 5. When it reaches 5 it is reset, which makes the large block further down
        ' run once per five ticks.
        Static vidTimeIntervalCounter As Integer = 0
        Static vidSeekIntervalInProgressCount As Integer = 0
        ' Seek step per tick: -2 while rewinding, 2 while fast-forwarding, 0 when idle. A nonzero
        ' value makes every tick move the player by this amount.
        Static vidSkipIntervalEventDelay As Integer = 0
        ' State of the three-step hide-controls sequence; it persists across the five-tick passes.
        Static ezfpPlayerCommand As ezfpPlayerCommands = ezfpPlayerCommands.none
        ' Play states of frmEmbeddedWMP.getPlayState (WMPPlayState: 1 stopped, 2 paused, 3 playing).
        Const ayStops As Integer = 1, ayPaused As Integer = 2, ayPlaying As Integer = 3

        ' TopMost is kept only while the snap window is shown; otherwise it is dropped so the main
        ' form does not stay above other apps.
        If Me.TopMost Then
            If Not frmSnapWindow.Visible Then
                Me.TopMost = False
            End If
        End If

        ' While either dialog is visible, it is raised and the rest of the tick is skipped. This
        ' also pauses every counter below.
        If frmEZFPMessageBox.Visible Then
            frmEZFPMessageBox.BringToFront()
            Return
        End If

        If frmClipCreator.Visible Then
            frmClipCreator.BringToFront()
            Return
        End If

        ' When the external player process has exited, the now-playing state is switched off
        ' exactly once, because the flag is cleared first.
        If playingExternalMediaPlayer Then
            If myVidProc.HasExited Then
                playingExternalMediaPlayer = False
                doToggleNowPlaying(False)
            End If
        End If

        lastCursorPosVideoPlayer.X = Cursor.Position.X
        lastCursorPosVideoPlayer.Y = Cursor.Position.Y

        ezfpFocusedWindow = GetForegroundWindow()    '-- this checks for currently focused window (TopMost or not)
        handleKeyboardMouseEvents()
        doesMyAppHaveFocus(False)

        ' The whole remaining body is skipped while the cast editor is visible.
        If Not frmEditCast.Visible Then

            If Not ChvFltIBwmf4tPWU5mP5vl107 Then
                If Not frmSettings.Visible Then
                    If frmSettings.chkVideoFolderRefreshSchedule.Checked Or frmSettings.chkImageFolderRefreshSchedule.Checked Then
                        Dim ezfpScheduleTime As DateTime = frmSettings.dtEZFPRefreshSchedule.Value
                        If bRunEZFPAutoRefresh = False Then
                            ' Fires within the scheduled hour and minute once the seconds reach
                            ' the scheduled seconds. Example: for 14:30:20, a tick at 14:30:21
                            ' triggers. The flag then blocks retriggering for the rest of that
                            ' minute.
                            If (DateAndTime.Now.TimeOfDay.Minutes = ezfpScheduleTime.TimeOfDay.Minutes) And DateAndTime.Now.TimeOfDay.Hours = ezfpScheduleTime.TimeOfDay.Hours Then
                                If DateAndTime.Now.TimeOfDay.Seconds >= ezfpScheduleTime.TimeOfDay.Seconds Then
                                    bRunEZFPAutoRefresh = True
                                    frmEZFPMessageBox.doSetupEZFPRefreshCountdown()
                                    Dim msgStr As String = ""
                                    frmEZFPMessageBox.showEZFPMsgBox("Scheduler: Running content refresh in: 10 secs...", MsgBoxStyle.Information, CType(991, MsgBoxStyle), "RenreTec", "", False, False, Nothing, 0, msgStr, False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                                    ' The tick ends here. On later ticks the visible countdown
                                    ' message box makes the tick return at the dialog check above.
                                    Exit Sub
                                End If
                            End If
                        Else
                            ' The latch is released once the hour or minute no longer matches, so
                            ' the refresh can fire again the next day.
                            If (Not DateAndTime.Now.TimeOfDay.Minutes = ezfpScheduleTime.TimeOfDay.Minutes) Or Not DateAndTime.Now.TimeOfDay.Hours = ezfpScheduleTime.TimeOfDay.Hours Then
                                bRunEZFPAutoRefresh = False
                            End If
                        End If
                    End If
                End If
            End If

            ' Marks whether input belongs to the player, judged by which window is in front. The
            ' allowed windows depend on the player mode. Exceptions are swallowed so the tick goes
            ' on with the flag left False.
            Try
                If frmSettings.rbMoviePlayerWMP.Checked Then
                    If ezfpFocusedWindow = Me.Handle Or ezfpFocusedWindow = frmEmbeddedWMP.Handle Or ezfpFocusedWindow = frmEZFPPlayerOverlay.Handle Or ezfpFocusedWindow = hWndVidPlayer Then
                        ezfpMouseEventsInVideoPlayer = True
                    End If
                Else
                    If ezfpFocusedWindow = Me.Handle Or ezfpFocusedWindow = hWndVidPlayer Then
                        ezfpMouseEventsInVideoPlayer = True
                    End If
                End If
            Catch ex As Exception
            End Try

            '-- paste clipboard content from other apps...
            If _ezfpClipboardObject.ezfpHasData Then
                ' The flag is cleared before any import starts, so each pasted payload is
                ' processed at most once.
                _ezfpClipboardObject.ezfpHasData = False
                Select Case _ezfpClipboardObject.ezfpClipboardIDataObjectType
                    Case mediaTypes.movie
                        ' A URL or text is checked before a file drop, so a payload offering both
                        ' is treated as a URL.
                        If _ezfpClipboardObject.ezfpClipboardIDataObject.GetDataPresent("UniformResourceLocator") Or
                                _ezfpClipboardObject.ezfpClipboardIDataObject.GetDataPresent(DataFormats.Text) Then
                            Dim ezfpMovieURL As String = _ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.StringFormat).ToString
                            doPasteVideoURL(ezfpMovieURL)
                        ElseIf _ezfpClipboardObject.ezfpClipboardIDataObject.GetDataPresent(DataFormats.FileDrop) Then
                            ' The file and folder checks are independent, not else-branches, so
                            ' both imports can run for the same drop list.
                            If isDropFile(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop)) Then
                                doImportMultipleVideoFiles(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop), _ezfpClipboardObject.isCopy)
                            End If
                            If isDropFolder(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop)) Then
                                doImportVideoFolders(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop))
                            End If
                        End If
                    Case mediaTypes.picture
                        If _ezfpClipboardObject.ezfpClipboardIDataObject.GetDataPresent("UniformResourceLocator") Or
                                _ezfpClipboardObject.ezfpClipboardIDataObject.GetDataPresent(DataFormats.Text) Then
                            Dim ezfpMediaFileSource As String = _ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.StringFormat).ToString
                            ' Source and destination are the same string; the copyFromClipboard
                            ' operation tells the copy routine where the data comes from.
                            Dim ezfpMediaFileDest As String = ezfpMediaFileSource
                            Dim msgStr As String = ""
                            doCopyMoveMedia(ezfpMediaFileDest, False, False, False, ezfpFileOperations.copyFromClipboard, msgStr)
                        ElseIf _ezfpClipboardObject.ezfpClipboardIDataObject.GetDataPresent(DataFormats.FileDrop) Then
                            If isDropFile(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop)) Then
                                doImportMultipleImageFiles(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop), _ezfpClipboardObject.isCopy)
                            End If
                            If isDropFolder(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop)) Then
                                doImportImageFolders(_ezfpClipboardObject.ezfpClipboardIDataObject.GetData(DataFormats.FileDrop))
                            End If
                        End If
                End Select
            End If

            vidTimeIntervalCounter += 1
            If frmEmbeddedWMP.Visible And Not frmEmbeddedWMP.WindowState = FormWindowState.Minimized Then
                ' The 0 or 1 becomes a Boolean: False on the fifth tick of each cycle and True on
                ' the other four.
                Dim bCheckToggleMsgOverlay As Boolean = If(vidTimeIntervalCounter >= 5, 0, 1)
                checkEZFPMessageOverlay(bCheckToggleMsgOverlay)

                If frmSettings.rbMoviePlayerWMP.Checked And Not EZFPGlobalMovieName = "" Then
                    If EZFPMediaPlayerVersion = EZFPMediaPlayerVersions.version1x2x Then
                        ' Status controls get the duration and the current position only for this
                        ' player version. A failure while reading the media is ignored.
                        If Not IsNothing(frmEmbeddedWMP.mvplayer.currentMedia) Then
                            Try
                                frmEmbeddedWMP.doUpdateStatusControls(frmEmbeddedWMP.mvplayer.currentMedia.duration,
                                                                      frmEmbeddedWMP.mvplayer.Ctlcontrols.currentPosition)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                    If frmEmbeddedWMP.VideoHasSubtitles Then
                        frmEmbeddedWMP.doDisplaySubTitle()
                    End If
                End If
            End If

            '-- enable the thumbnail preview when hovered
            If mediaType = mediaTypes.movies AndAlso iVideoPage = VideoPages.vThumbsPage1 Then
                If isVideoThumbnailPreview() Then
                    ' Counting only proceeds once enablecnt is already above zero. From 1 it
                    ' reaches 6 after five more ticks, and from then on the preview is enabled on
                    ' each tick until isPlaying turns True.
                    If g_videoThumbPreviewData.enablecnt > 0 And g_videoThumbPreviewData.isPlaying = False Then
                        g_videoThumbPreviewData.enablecnt += 1
                        If g_videoThumbPreviewData.enablecnt >= 6 Then
                            enableMovieThumbPreview()
                        End If
                    End If
                End If
            End If

            If vidTimeIntervalCounter >= 5 Then
                vidTimeIntervalCounter = 0

                doClipboardPasteImage(ezfpMyAppHasFocus)

                repositionInScreen(Me, False, pnlTopBorder.Height)  '-- repositioning the selected screen (after screen change without restart)

                '-- set WMP the topmost app or not
                If frmEmbeddedWMP.Visible Then
                    frmEmbeddedWMP.doSetMyTopMost()
                    ' The player window is repositioned only when it is neither maximized nor
                    ' docked, so the window layout is left alone in those states.
                    If frmEmbeddedWMP.AmIMaximized = False And frmEmbeddedWMP.myezfpMediaDockState <> frmEmbeddedWMP.ezfpMediaDockState.docked Then
                        repositionInScreen(frmEmbeddedWMP, False, frmEmbeddedWMP.pnlTopBorder.Height)  '-- repositioning the selected screen (after screen change without restart)
                    End If

                    If frmEmbeddedWMP.autoPlayingVideo = False Then
                        If frmEmbeddedWMP.getPlayState = ayStops Then   '-- at end of play
                            ' The logo overlay is shown once when playback has stopped. The
                            ' Visible check avoids redoing the bring-to-front and refresh on every
                            ' pass.
                            If Not frmEmbeddedWMP.picOverlayEZFPLogo.Visible Then
                                frmEmbeddedWMP.picOverlayEZFPLogo.Visible = True
                                frmEmbeddedWMP.picOverlayEZFPLogo.BringToFront()
                                frmEZFPPlayerOverlay.Refresh()
                            End If
                        End If
                    End If

                    Try
                        If frmSettings.rbMoviePlayerWMP.Checked And Not EZFPGlobalMovieName = "" Then
                            ' Tag acts as a pass counter and is advanced only while the player is
                            ' not paused. Example: with a value of 3, Tag 5 gives CInt(2.5) = 2
                            ' because of banker's rounding, and Tag 6 gives 3, which triggers
                            ' auto-play and resets Tag to 0. So a video advances every 6 passes,
                            ' that is every 30 ticks.
                            If (Not frmEmbeddedWMP.getPlayState = ayPaused) AndAlso frmEmbeddedWMP.chkRotatePlaylist.Checked _
                                AndAlso frmEmbeddedWMP.nRotatePlaylist.Value > 0 Then
                                frmEmbeddedWMP.nRotatePlaylist.Tag += 1
                                If (CInt(frmEmbeddedWMP.nRotatePlaylist.Tag / 2) >= frmEmbeddedWMP.nRotatePlaylist.Value) Then
                                    frmEmbeddedWMP.nRotatePlaylist.Tag = 0
                                    frmEmbeddedWMP.doAutoPlayVideo()
                                End If
                            End If
                            If ezfpMouseEventsInVideoPlayer Then         '-- Start media player controls
                                If frmEmbeddedWMP.isEZFPPlayerMaximized Then
                                    ' Moving the cursor into the screen's top-left 5-pixel corner
                                    ' turns off the max-full option.
                                    If lastCursorPosVideoPlayer.X <= 5 And lastCursorPosVideoPlayer.Y <= 5 Then
                                        If frmEmbeddedWMP.chkMaxFull.Checked = True Then
                                            frmEmbeddedWMP.chkMaxFull.Checked = False
                                        End If
                                    End If
                                    ' Detection is skipped while a hide sequence is already
                                    ' running, so the sequence finishes even if the mouse moves.
                                    If Not ezfpPlayerCommand = ezfpPlayerCommands.none Then
                                    ElseIf lastCursorPosVideoPlayer.X >= Screen.FromControl(frmEmbeddedWMP).WorkingArea.Left And lastCursorPosVideoPlayer.X <= Screen.FromControl(frmEmbeddedWMP).WorkingArea.Right Then
                                        If Not frmEmbeddedWMP.isMouseOverTopBottomPanels(lastCursorPosVideoPlayer.Y, 100) And
                                            frmEmbeddedWMP.isMouseOverVideo(False, False) Then
                                            If Not frmEmbeddedWMP.panelOptions.Visible And frmEmbeddedWMP.pnlTopButtons.Visible And frmDidYouKnow.Visible = False Then
                                                ezfpPlayerCommand = ezfpPlayerCommands.hideControlsStart
                                            End If
                                        End If
                                    End If
                                    ' On the detecting pass, Start moves straight to Wait. The
                                    ' next pass moves to End, and the pass after that hides the
                                    ' cursor and the controls. Hiding therefore comes two
                                    ' five-tick passes after detection.
                                    Select Case ezfpPlayerCommand
                                        Case ezfpPlayerCommands.hideControlsStart
                                            ezfpPlayerCommand = ezfpPlayerCommands.hideControlsWait
                                        Case ezfpPlayerCommands.hideControlsWait
                                            ezfpPlayerCommand = ezfpPlayerCommands.hideControlsEnd
                                        Case ezfpPlayerCommands.hideControlsEnd
                                            showGlobalMouseCursor(False)
                                            frmEmbeddedWMP.hideMediaPlayerControls(True, False)
                                            ezfpPlayerCommand = ezfpPlayerCommands.none
                                    End Select
                                    lastMouseCursorPos.X = Cursor.Position.X
                                    lastMouseCursorPos.Y = Cursor.Position.Y
                                Else
                                    ' When the player is not maximized, the controls are only
                                    ' refreshed and never auto-hidden.
                                    frmEmbeddedWMP.UpdateUIEvent()
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If

            '-- Handle videoTimeTrackerDrsInterval checking for any set intervals to run...
            If frmEmbeddedWMP.Visible Then
                ' Runs on every tick, not every fifth. A nonzero step is added to the running
                ' position and applied. Example: seeded at 100 with step 2, the next ticks seek to
                ' 102, 104 and so on, and a step of -2 would give 98, 96 instead.
                If vidSkipIntervalEventDelay Then
                    vidSeekIntervalInProgressCount += vidSkipIntervalEventDelay
                    frmEmbeddedWMP.doSetNewPlayerPosition(vidSeekIntervalInProgressCount, False)
                End If
            End If

            '-- check MouseMove Hover actions: Random and Favorite
            If Not frmSettings.chkMouseMoveActions.Checked Then Return
            ' Hover actions only apply while the snapshot cursor lies on the main form's screen.
            If Not (lastCursorPosVideoPlayer.X < Screen.FromControl(Me).Bounds.Left Or
                            lastCursorPosVideoPlayer.X > Screen.FromControl(Me).Bounds.Right Or
                            lastCursorPosVideoPlayer.Y < Screen.FromControl(Me).Bounds.Top Or
                            lastCursorPosVideoPlayer.Y > Screen.FromControl(Me).Bounds.Bottom) Then
                ' Each corner is a 5-pixel square. Top-left plays a random item, top-right plays a
                ' favorite, and bottom-right rates the current movie with the chosen favorite
                ' rating.
                If lastCursorPosVideoPlayer.X <= Screen.FromControl(Me).Bounds.Left + 5 And lastCursorPosVideoPlayer.Y <= Screen.FromControl(Me).Bounds.Top + 5 And frmSettings.chkmmRandom.Checked Then
                    If Not mouseMoveInProgress = True Then
                        mouseMoveInProgress = True
                        Call doPlayRandom()
                    End If
                ElseIf lastCursorPosVideoPlayer.X >= Screen.FromControl(Me).Bounds.Right - 5 And lastCursorPosVideoPlayer.Y <= Screen.FromControl(Me).Bounds.Top + 5 And frmSettings.chkmmFavorite.Checked Then
                    If Not mouseMoveInProgress = True Then
                        mouseMoveInProgress = True
                        Call doPlayFavorite()
                    End If
                ElseIf lastCursorPosVideoPlayer.X >= Screen.FromControl(Me).Bounds.Right - 5 And lastCursorPosVideoPlayer.Y >= Screen.FromControl(Me).Bounds.Bottom - 5 And frmSettings.chkmmAddFavorite.Checked Then
                    If Not bShowingVideoClips And Not bShowingPlaylist Then
                        If frmSettings.rbMoviePlayerWMP.Checked Then
                            Try
                                If frmEmbeddedWMP.getPlayState = ayPlaying Or frmEmbeddedWMP.getPlayState = ayPaused Then
                                    If Not mouseMoveInProgress = True Then
                                        mouseMoveInProgress = True
                                        Call setVidRating(frmSettings.cmboFavRating.Text, currentMovieID, True, True, False)
                                    End If
                                End If
                            Catch ex As Exception
                            End Try
                        Else
                            ' For an external player, rating only happens if its window can be
                            ' brought to the foreground.
                            If SetForegroundWindow(hWndVidPlayer) Then
                                If Not mouseMoveInProgress = True Then
                                    mouseMoveInProgress = True
                                    Call setVidRating(frmSettings.cmboFavRating.Text, currentMovieID, True, True, False)
                                End If
                            End If
                        End If
                    End If
                Else
                    ' Leaving every corner re-arms the latch; only this branch clears it.
                    mouseMoveInProgress = False

                    If frmEmbeddedWMP.Visible = True Then
                        If frmSettings.rbMoviePlayerWMP.Checked Then
                            If hWndVidPlayer = 0 Then
                                Return
                            End If
                            ' Edge seeking needs the embedded player to be playing or paused.
                            If (frmEmbeddedWMP.getPlayState = ayPlaying Or frmEmbeddedWMP.getPlayState = ayPaused) Then

                                '-- check to seek TO
                                If lastCursorPosVideoPlayer.X <= Screen.FromControl(Me).Bounds.Left + 5 And
                                                 lastCursorPosVideoPlayer.Y >= Screen.FromControl(Me).Bounds.Top + 50 And
                                                 frmSettings.chkmmRwnd.Checked Then
                                    ' Rewind starts on the left edge at least 50 pixels below the
                                    ' top. The current position seeds the running count once; each
                                    ' tick then lowers it by 2.
                                    If Not vidSkipIntervalEventDelay = -2 Then
                                        vidSkipIntervalEventDelay = -2

                                        If EZFPMediaPlayerVersion = EZFPMediaPlayerVersions.version3 Then
                                            vidSeekIntervalInProgressCount = CInt(v3MediaPlayerCommandParams.currentPosition)
                                        Else
                                            vidSeekIntervalInProgressCount = frmEmbeddedWMP.mvplayer.Ctlcontrols.currentPosition
                                        End If
                                    End If

                                ElseIf lastCursorPosVideoPlayer.X >= Screen.FromControl(Me).Bounds.Right - 5 And
                                                 lastCursorPosVideoPlayer.Y >= Screen.FromControl(Me).Bounds.Top + 50 And
                                                 frmSettings.chkmmFFwd.Checked Then
                                    ' The position is seeded only when seeking first starts, so
                                    ' staying at the edge keeps stepping from the running count
                                    ' instead of restarting it. The double position is converted
                                    ' to the integer count.
                                    If Not vidSkipIntervalEventDelay = 2 Then
                                        vidSkipIntervalEventDelay = 2

                                        If EZFPMediaPlayerVersion = EZFPMediaPlayerVersions.version3 Then
                                            vidSeekIntervalInProgressCount = CInt(v3MediaPlayerCommandParams.currentPosition)
                                        Else
                                            vidSeekIntervalInProgressCount = frmEmbeddedWMP.mvplayer.Ctlcontrols.currentPosition
                                        End If
                                    End If

                                Else
                                    ' When the cursor is away from both edges, an active seek is
                                    ' stopped by zeroing the step and the running count.
                                    If vidSkipIntervalEventDelay = 0 Then Return

                                    vidSeekIntervalInProgressCount = 0
                                    vidSkipIntervalEventDelay = 0
                                    DoEvents(False)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Sends a direction command to the current player. "S" takes the embedded player out of full
    ''' screen, and "R" and "F" produce no action in the code shown.
    ''' </summary>
    Public Sub moveCustomPlayerPosition(ByVal dir As String)
        ' Without a known player window the command is ignored, whichever mode is set.
        If hWndVidPlayer = 0 Then Exit Sub

        ' For an external player, its window is brought to the front and given 200 ms to settle
        ' before anything else happens.
        If Not frmSettings.rbMoviePlayerWMP.Checked Then
            SetForegroundWindow(hWndVidPlayer)
            BringWindowToTop(hWndVidPlayer)
            Sleep(200)
        End If

        If frmSettings.rbMoviePlayerWMP.Checked Then
            Select Case dir
                Case "R"   '-- Position UPDATE

                Case "F"   '-- Position UPDATE

                Case "S"   '-- STOP by 1st exiting FullScreen...
                    Try
                        ' Errors from leaving full screen are ignored so that the pending events
                        ' are still processed at the end.
                        frmEmbeddedWMP.toggleFullScreen(False)
                    Catch ex As Exception
                    End Try
            End Select
        End If

        Select Case dir
            Case "R"

            Case "F"

        End Select

        DoEvents(False)
    End Sub

End Class
