Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Data.SqlServerCe
Imports WMPLib
Imports AxWMPLib

''' <summary>
''' The built-in video player: the Windows Media Player control (engine 2) or the mplayer engine
''' (engine 3, drawn into the same control's window) between the video info panel on the left and
''' the scenes / clips panel on the right, with the player buttons above and below the video.
''' Frame and playback state live in the control; this form keeps the options, the clips-only
''' list, the subtitles and the per-video position and volume.
''' </summary>
Public Class frmEmbeddedWMP

    Public Enum ezfpMediaDockState
        floating = 0
        docked = 1
    End Enum

    ''' <summary>
    ''' The position bar: a track bar in seconds whose upper end is set as MaxValue.
    ''' </summary>
    Public Class MediaTrackBar
        Inherits TrackBar
        Public Property MaxValue As Integer
            Get
                Return Me.Maximum
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If Me.Value > value Then Me.Value = value
                Me.Maximum = value
            End Set
        End Property
    End Class

    Private Class playClipsOnlyObject
        Public videoid As Integer
        Public clipid As Integer
        Public starttime As Integer
        Public endtime As Integer
    End Class

    Private Class subtitleEntry
        Public starttime As Double
        Public endtime As Double
        Public text As String
    End Class

    Public I_AM_LOADED As Boolean = False
    Public initme As Boolean = False
    Public pauseMouseKeyEvents As Boolean = False
    Public autoPlayingVideo As Boolean = False
    Public AlwaysBypassOverlay As Boolean = False
    Public doWebNavVideoScene As Boolean = False
    Public processing_playClipsOnlyDataCollection As Boolean = False
    ''' <summary>Set before the player engine is switched from code, so the switch is neither remembered for the video nor replays it.</summary>
    Public autoMediaPlayerChange As Boolean = False
    Public bypassMplayerSwitch As Boolean = False
    Public VideoHasSubtitles As Boolean = False
    Public myezfpMediaDockState As ezfpMediaDockState = ezfpMediaDockState.floating
    Public playbackrate As Double = 1.0

    Private playClipsOnlyCollection As New List(Of playClipsOnlyObject)
    Private subtitles As New List(Of subtitleEntry)
    Private lastSubtitle As String = ""
    ' Positions of the videos left by the playlist rotation, so that rotating back resumes them.
    Private rotatePositions As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Private smallJumpBack As Integer = 5
    Private smallJumpForward As Integer = 5
    Private bIsFavorite As Boolean = False
    Private bUpdatingProgress As Boolean = False
    Private lastMouseButtons As MouseButtons = MouseButtons.None
    Private transformZoom As Integer = 100
    Private transformOffset As Point = Point.Empty
    ' On-top choice of popupOnTopMenu ("ezfpplayerontop"): 1 always, 2 while playing, 0 never.
    Private onTopMode As Integer = 0

    Private Const VOLUME_STEP As Integer = 5

#Region "Form"

    Private Sub frmEmbeddedWMP_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Dim b() As String = Split(getConfigValueByParam("ezfpplayerbounds"), ":")
            Dim r As Rectangle
            If b.Length = 4 AndAlso b.All(Function(s) IsNumeric(s)) Then
                r = New Rectangle(CInt(b(0)), CInt(b(1)), CInt(b(2)), CInt(b(3)))
                ensureFormOnScreen(r, Me, Screen.FromRectangle(r).WorkingArea)
            Else
                Dim wa As Rectangle = Screen.FromControl(frmMain).WorkingArea
                r = New Rectangle(wa.Left + CInt(wa.Width * 0.15), wa.Top + CInt(wa.Height * 0.15), CInt(wa.Width * 0.7), CInt(wa.Height * 0.7))
            End If
            Me.Bounds = r

            For Each chk As EZFP_Checkbox In New EZFP_Checkbox() {chkRepeat, chkRotatePlaylist, chkVidPreview, chkLastPosition, chkRememberVolume, chkPlayerMessages, chkPlayerAutoHideControls, chkPlayClipsOnly, chkPlayerRandomPosition, chkMaxFull}
                chk.Checked = getConfigValueBooleanByParam(chk.ConfigParam, chk Is chkPlayerMessages)
            Next
            nRotatePlaylist.Value = Math.Min(Math.Max(getConfigValueIntByParam("ezfpplayerrotateinterval", 0), 0), CInt(nRotatePlaylist.Maximum))
            nRotatePlaylist.Tag = 0
            onTopMode = getConfigValueIntByParam("ezfpplayerontop", 0)
            tbAutoPlay.Checked = frmSettings.chkAutoplay.Checked
            doSetPlayerSmallJumpUI(0, frmSettings.nhkBackwardSmall.Value)
            doSetPlayerSmallJumpUI(1, frmSettings.nhkForwardSmall.Value)
            mvplayer.uiMode = "none"
            mvplayer.enableContextMenu = False
            mvplayer.stretchToFit = True
            picOverlayEZFPLogo.Image = My.Resources.eazyflixpix_logo

            WebBrowser3.ObjectForScripting = frmMain
            wbVideoScenes.ObjectForScripting = frmMain
            wbMovieDetails.ObjectForScripting = frmMain
            wbPlayerOptions.ObjectForScripting = Me

            popupOnTopMenu.Appearance = frmMain.AppearanceControl1
            popupSaveScreenshotMenu.Appearance = frmMain.AppearanceControl1
            popupOpen.Appearance = frmMain.AppearanceControl1
        Catch ex As Exception
        End Try

        doApplyPanelSettings()
        updateMyColors()
        I_AM_LOADED = True
    End Sub

    ''' <summary>The side panels take the widths and collapsed states kept in g_sidebarPanelSettings.</summary>
    Private Sub doApplyPanelSettings()
        With g_sidebarPanelSettings
            If .playerVideoInfoPanelCollapsed Then
                setSplitterDistance(PlayerSplitContainer, EZFPPANELCOLLAPSED_WIDTH)
                PlayerSplitContainer.IsSplitterFixed = True
            ElseIf .playerVideoInfoPanelDistance > 0 Then
                setSplitterDistance(PlayerSplitContainer, .playerVideoInfoPanelDistance)
            End If
            ' The scenes / clips panel is kept as its width from the right.
            If .playerVideoScenesClipsPanelCollapsed Then
                setSplitterDistance(Split1, Split1.Width - EZFPPANELCOLLAPSED_WIDTH)
                Split1.IsSplitterFixed = True
            ElseIf .playerVideoScenesClipsPanelDistance > 0 Then
                setSplitterDistance(Split1, Split1.Width - .playerVideoScenesClipsPanelDistance)
            End If
            Try
                cbVideoInfoEC.Image = frmMain.getExpandCollapseImage(0, If(.playerVideoInfoPanelCollapsed, RotateFlipType.Rotate90FlipX, RotateFlipType.Rotate90FlipY))
                cbVideoScenesClipsEC.Image = frmMain.getExpandCollapseImage(0, If(.playerVideoScenesClipsPanelCollapsed, RotateFlipType.Rotate90FlipY, RotateFlipType.Rotate90FlipX))
            Catch ex As Exception
            End Try
            ToolTip1.SetToolTip(cbVideoInfoEC, If(.playerVideoInfoPanelCollapsed, "expand", "collapse"))
            ToolTip1.SetToolTip(cbVideoScenesClipsEC, If(.playerVideoScenesClipsPanelCollapsed, "expand", "collapse"))
        End With
    End Sub

    Private Sub setSplitterDistance(ByVal sc As SplitContainer, ByVal distance As Integer)
        Try
            distance = Math.Max(distance, sc.Panel1MinSize)
            distance = Math.Min(distance, sc.Width - sc.Panel2MinSize - sc.SplitterWidth)
            If distance > 0 Then sc.SplitterDistance = distance
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmEmbeddedWMP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            If AmIMaximized Then toggleFullScreen(False)
            doSaveVideoUserConfig(False)
            setConfigValueByParam("ezfpplayerbounds", Me.Left & ":" & Me.Top & ":" & Me.Width & ":" & Me.Height)
            frmMain.doSaveSidebarPanelSettings()
            doEZFPPlayerStop(True)
            If EZFPMediaPlayerVersion = EZFPMediaPlayerVersions.version3 Then doKillMplayerProcess()
            frmEZFPPlayerOverlay.doDispose()
            showGlobalMouseCursor(True)
        Catch ex As Exception
        End Try
        EZFPGlobalMovieName = ""
        EZFPGlobalMovieID = -1
        hWndVidPlayer = IntPtr.Zero
        playingInternalMediaPlayer = False
        doToggleNowPlaying(False)
        I_AM_LOADED = False
    End Sub

    Private Sub frmEmbeddedWMP_Resize(sender As Object, e As EventArgs) Handles Me.Resize, Me.Move
        If Not I_AM_LOADED Then Exit Sub
        ' Leaving full screen gives the controls back unless they hide by themselves.
        If Not AmIMaximized AndAlso Not chkPlayerAutoHideControls.Checked Then hideMediaPlayerControls(False, True)
        If frmEZFPPlayerOverlay.Visible Then frmEZFPPlayerOverlay.doSetMyPosition()
        doApplyTransform()
    End Sub

    Private Sub frmEmbeddedWMP_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Me.Visible Then
            frmEZFPPlayerOverlay.doEndOverlayProcess()
            showGlobalMouseCursor(True)
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        If mediaKeysCmd(Me, keyData) Then Return True
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Public Function isEZFPPlayerMaximized() As Boolean
        Return AmIMaximized
    End Function

    Public Sub updateMyColors()
        Try
            Dim hdrBack As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor)
            Dim hdrFore As Color = ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor)
            Dim mainBack As Color = ColorTranslator.FromHtml("#" & g_programColors.cMainBackcolor)
            For Each p As Control In New Control() {pnlTopButtons, pnlBottomContainer, pnlBottomControls, pnlVideoInfoHeader, pnlScenesClipsHeader, pnlTransformControls}
                p.BackColor = hdrBack
                p.ForeColor = hdrFore
            Next
            For Each ts As ToolStrip In New ToolStrip() {tsPlayer, tsTransform}
                ts.BackColor = hdrBack
                ts.ForeColor = hdrFore
            Next
            lblPosition.ForeColor = hdrFore
            lblSpeed.ForeColor = hdrFore
            lblVideoInfoHeader.ForeColor = hdrFore
            mediaProgress.BackColor = hdrBack
            Split1.BackColor = mainBack
            PlayerSplitContainer.BackColor = mainBack
            Split1.Panel2.BackColor = mainBack
            PlayerSplitContainer.Panel1.BackColor = mainBack
            For Each chk As EZFP_Checkbox In New EZFP_Checkbox() {chkStartTime, chkEndTime, chkRepeat, chkRotatePlaylist}
                chk.updateMyColors()
            Next
            For Each cb As EZFP_Button In New EZFP_Button() {cbOpen, cbFavorite, cbCreateVideoClip, cbScreenshot, cbTransform, cbOnTop, cbOptions, cbVideoInfoEC, cbVideoScenesClipsEC, cbShowScenes, cbShowClips}
                cb.Invalidate()
            Next
            doApplyPanelSettings()
            recolorMe()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The player stays above other windows as chosen in its on-top menu: 1 always, 2 while a
    ''' video plays, 0 never (the default).
    ''' </summary>
    Public Sub doSetMyTopMost()
        Dim onTop As Boolean
        Select Case onTopMode
            Case 1
                onTop = True
            Case 2
                onTop = (getPlayState() = WMPPlayState.wmppsPlaying)
            Case Else
                onTop = False
        End Select
        If frmEZFPMessageBox.Visible Or frmSettings.Visible Then onTop = False
        If Me.TopMost <> onTop Then Me.TopMost = onTop
    End Sub

#End Region

#Region "Play state"

    Public Function getPlayState() As WMPPlayState
        Return mvplayer.playState
    End Function

    Private Function getCurrentPosition() As Double
        Try
            If EZFPMediaPlayerVersion = EZFPMediaPlayerVersions.version3 Then Return v3MediaPlayerCommandParams.currentPosition
            Return mvplayer.Ctlcontrols.currentPosition
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>Length of the video in seconds, from the player or else from the library.</summary>
    Private Function getDuration() As Double
        Try
            If Not IsNothing(mvplayer.currentMedia) AndAlso mvplayer.currentMedia.duration > 0 Then Return mvplayer.currentMedia.duration
            If Not IsNothing(g_EZFPPlayerVideo) AndAlso g_EZFPPlayerVideo.Count > 0 AndAlso g_EZFPPlayerVideo(0).length.HasValue Then Return g_EZFPPlayerVideo(0).length.Value
        Catch ex As Exception
        End Try
        Return 0
    End Function

    ''' <summary>Plays (True) or pauses (False) the video, showing the play or pause symbol over it.</summary>
    Public Sub doPlayMe(ByVal bPlay As Boolean)
        Try
            If bPlay Then
                mvplayer.Ctlcontrols.play()
            Else
                mvplayer.Ctlcontrols.pause()
            End If
            If Not AlwaysBypassOverlay Then frmPlayPauseOverlay.ShowPlayPauseOverlay(bPlay)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub doPlayerCommandToggle()
        doPlayMe(getPlayState() <> WMPPlayState.wmppsPlaying)
    End Sub

    Public Sub doPauseIfPlaying(Optional ByVal bypassOverlay As Boolean = False)
        If getPlayState() <> WMPPlayState.wmppsPlaying Then Exit Sub
        If bypassOverlay Then
            mvplayer.Ctlcontrols.pause()
        Else
            doPlayMe(False)
        End If
    End Sub

    ''' <summary>Stops the video; closeMedia also lets go of the file, as the player does when its URL is cleared.</summary>
    Public Sub doEZFPPlayerStop(Optional ByVal closeMedia As Boolean = False)
        Try
            mvplayer.Ctlcontrols.stop()
            If closeMedia Then
                mvplayer.URL = ""
                subtitles.Clear()
                VideoHasSubtitles = False
                lastSubtitle = ""
                frmEZFPPlayerOverlay.doDisplaySubtitle("")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mvplayer_PlayStateChange(sender As Object, e As _WMPOCXEvents_PlayStateChangeEvent) Handles mvplayer.PlayStateChange
        Select Case CType(e.newState, WMPPlayState)
            Case WMPPlayState.wmppsPlaying
                picOverlayEZFPLogo.Visible = False
                If mvplayer.settings.rate <> playbackrate Then mvplayer.settings.rate = playbackrate
            Case WMPPlayState.wmppsMediaEnded
                ' Queued behind the Stopped state the control reports next.
                Me.BeginInvoke(New MethodInvoker(AddressOf doEndOfMedia))
        End Select
        tbPlayPause.Text = If(getPlayState() = WMPPlayState.wmppsPlaying, "Pause", "Play")
        doSetMyTopMost()
    End Sub

    ''' <summary>
    ''' End of the video, of the clip played (playerStopTime) or of the last clip in clips-only
    ''' mode: repeat starts it again, auto-play goes on to the next video, otherwise it pauses.
    ''' </summary>
    Private Sub doEndOfMedia()
        If chkRepeat.Checked Then
            Dim st As Integer = 0
            If playerStopTime > playerStartTime Then
                st = playerStartTime
            ElseIf chkPlayClipsOnly.Checked AndAlso playClipsOnlyCollection.Count > 0 Then
                st = playClipsOnlyCollection(0).starttime
            End If
            doSetNewPlayerPosition(st, False)
            mvplayer.Ctlcontrols.play()
        ElseIf tbAutoPlay.Checked Then
            doAutoPlayVideo()
        ElseIf getPlayState() = WMPPlayState.wmppsPlaying Then
            ' Paused at the end of the clip, which then no longer holds the video.
            mvplayer.Ctlcontrols.pause()
            playerStartTime = 0
            playerStopTime = 0
        End If
    End Sub

    ''' <summary>
    ''' Called by the main window's timer with the player's duration and position: moves the
    ''' position bar and time, and keeps a clip or the clips-only list within their ends.
    ''' </summary>
    Public Sub doUpdateStatusControls(ByVal duration As Double, ByVal position As Double)
        If initme Then Exit Sub
        Try
            bUpdatingProgress = True
            If duration > 0 AndAlso mediaProgress.MaxValue <> CInt(duration) Then mediaProgress.MaxValue = CInt(duration)
            mediaProgress.Value = Math.Min(Math.Max(CInt(position), 0), mediaProgress.MaxValue)
            lblPosition.Text = convertSecondsToDuration(CInt(position)) & " / " & convertSecondsToDuration(CInt(duration))
        Catch ex As Exception
        Finally
            bUpdatingProgress = False
        End Try

        If getPlayState() <> WMPPlayState.wmppsPlaying Then Exit Sub
        If playerStopTime > playerStartTime AndAlso position >= playerStopTime Then
            doEndOfMedia()
        ElseIf chkPlayClipsOnly.Checked AndAlso Not bShowingPlaylist AndAlso Not processing_playClipsOnlyDataCollection AndAlso playClipsOnlyCollection.Count > 0 Then
            Dim inClip As Boolean = playClipsOnlyCollection.Any(Function(c) position >= c.starttime AndAlso position < c.endtime)
            If Not inClip Then
                Dim nextClip As playClipsOnlyObject = playClipsOnlyCollection.FirstOrDefault(Function(c) c.starttime > position)
                If IsNothing(nextClip) Then
                    doEndOfMedia()
                Else
                    doSetNewPlayerPosition(nextClip.starttime, False)
                End If
            End If
        End If
    End Sub

#End Region

#Region "Position, speed and volume"

    ''' <summary>Moves to pos seconds, within the video; showMsg shows the new time over the video.</summary>
    Public Sub doSetNewPlayerPosition(ByVal pos As Integer, Optional ByVal showMsg As Boolean = True)
        Dim duration As Double = getDuration()
        If pos < 0 Then pos = 0
        If duration > 0 AndAlso pos > duration Then pos = CInt(Math.Floor(duration))
        Try
            If EZFPMediaPlayerVersion = EZFPMediaPlayerVersions.version3 Then
                v3MediaPlayerCommandParams.setnewPosition = pos
                v3MediaPlayerCommand = mediaPlayerCommand.setNewPosition
            Else
                mvplayer.Ctlcontrols.currentPosition = pos
            End If
        Catch ex As Exception
        End Try
        If showMsg Then
            frmEZFPPlayerOverlay.doDisplayDurationVolume(convertSecondsToDuration(pos) & " / " & convertSecondsToDuration(CInt(duration)), "")
            doShowWMPMessage(convertSecondsToDuration(pos), If(duration > 0, CInt(pos / duration * 100), -1), False)
        End If
    End Sub

    ''' <summary>Plays from pos seconds.</summary>
    Public Sub doSetMyPlayerPosition(ByVal pos As Integer)
        doSetNewPlayerPosition(pos, True)
        If getPlayState() <> WMPPlayState.wmppsPlaying Then mvplayer.Ctlcontrols.play()
    End Sub

    Private Sub doJumpPosition(ByVal seconds As Double)
        doSetNewPlayerPosition(CInt(getCurrentPosition() + seconds), True)
    End Sub

    ''' <summary>One frame back or forward, paused; the frame rate comes from the library (25 when unknown).</summary>
    Private Sub doFrameStep(ByVal forward As Boolean)
        Dim fps As Double = 25
        Try
            If g_EZFPPlayerVideo.Count > 0 AndAlso g_EZFPPlayerVideo(0).fps.HasValue AndAlso g_EZFPPlayerVideo(0).fps.Value > 0 Then fps = CDbl(g_EZFPPlayerVideo(0).fps.Value)
        Catch ex As Exception
        End Try
        If getPlayState() = WMPPlayState.wmppsPlaying Then mvplayer.Ctlcontrols.pause()
        mvplayer.Ctlcontrols.currentPosition = Math.Max(0, mvplayer.Ctlcontrols.currentPosition + If(forward, 1, -1) / fps)
    End Sub

    ''' <summary>Sets the jump of the small back (0) or forward (1) step, in seconds.</summary>
    Public Sub doSetPlayerSmallJumpUI(ByVal dir As Integer, ByVal seconds As Integer)
        If seconds <= 0 Then Exit Sub
        If dir = 0 Then
            smallJumpBack = seconds
            tbJumpBack.Text = "-" & seconds & "s"
            tbJumpBack.ToolTipText = "Back " & seconds & " secs"
        Else
            smallJumpForward = seconds
            tbJumpForward.Text = "+" & seconds & "s"
            tbJumpForward.ToolTipText = "Forward " & seconds & " secs"
        End If
    End Sub

    ''' <summary>Gives the player the speed in playbackrate and shows it when it is not normal.</summary>
    Public Sub setPlaybackSpeedUI()
        Try
            If playbackrate <= 0 Then playbackrate = 1.0
            mvplayer.settings.rate = playbackrate
            lblSpeed.Text = If(playbackrate = 1.0, "", Strings.Format(playbackrate, "0.00") & "x")
            If Not initme Then doShowWMPMessage("Speed " & Strings.Format(playbackrate, "0.00") & "x", -1, False)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub doToggleSlowMo()
        playbackrate = If(playbackrate = 1.0, 0.5, 1.0)
        setPlaybackSpeedUI()
    End Sub

    ''' <summary>The volume saved for the video when volumes are remembered, else the last volume used.</summary>
    Public Sub doSetVideoVolume(ByVal movieID As Integer)
        Dim vol As Integer = getConfigValueIntByParam("ezfpplayervolume", 50)
        If chkRememberVolume.Checked Then vol = getConfigValueIntByParam("videovolume:" & movieID, vol)
        mvplayer.settings.volume = vol
        mvplayer.settings.mute = tbMute.Checked
    End Sub

    Private Sub doChangeVolume(ByVal delta As Integer)
        mvplayer.settings.volume = mvplayer.settings.volume + delta
        If mvplayer.settings.mute Then doToggleMute()
        frmEZFPPlayerOverlay.doDisplayDurationVolume("", "Volume " & mvplayer.settings.volume & "%")
        doShowWMPMessage("Volume " & mvplayer.settings.volume & "%", mvplayer.settings.volume, False)
    End Sub

    Private Sub doToggleMute()
        mvplayer.settings.mute = Not mvplayer.settings.mute
        tbMute.Checked = mvplayer.settings.mute
        doShowWMPMessage(If(mvplayer.settings.mute, "Muted", "Volume " & mvplayer.settings.volume & "%"), -1, False)
    End Sub

    ''' <summary>
    ''' Saves the position (when positions are remembered; near either end it is cleared so the
    ''' video starts over) and the volume of the video playing.
    ''' </summary>
    Public Sub doSaveVideoUserConfig(Optional ByVal bShowMessage As Boolean = False)
        If EZFPGlobalMovieID < 0 Then Exit Sub
        Try
            setConfigValueByParam("ezfpplayervolume", CStr(mvplayer.settings.volume))
            If chkRememberVolume.Checked Then setConfigValueByParam("videovolume:" & EZFPGlobalMovieID, CStr(mvplayer.settings.volume))
            If chkLastPosition.Checked Then
                Dim pos As Integer = CInt(getCurrentPosition())
                Dim duration As Double = getDuration()
                If pos > 5 AndAlso (duration = 0 OrElse pos < duration - 5) Then
                    ExecSQL("UPDATE movies SET lastposition = {0} WHERE ID = {1}", pos, EZFPGlobalMovieID)
                Else
                    ExecSQL("UPDATE movies SET lastposition = NULL WHERE ID = {0}", EZFPGlobalMovieID)
                End If
            End If
            If bShowMessage Then doShowWMPMessage("Saved", -1, False)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Messages and subtitles"

    ''' <summary>A message over the video when on-screen messages are on; persistent keeps it until cleared.</summary>
    Public Sub doShowWMPMessage(ByVal msg As String, Optional ByVal percent As Integer = -1, Optional ByVal persistent As Boolean = False)
        If Not chkPlayerMessages.Checked Then Exit Sub
        doGlobalShowEZFPPlayerMessage(msg, percent, persistent)
    End Sub

    ''' <summary>A message over the video whether or not on-screen messages are on.</summary>
    Public Sub doGlobalShowEZFPPlayerMessage(ByVal msg As String, Optional ByVal percent As Integer = -1, Optional ByVal persistent As Boolean = False)
        Try
            If Not Me.Visible Then Exit Sub
            If persistent Then
                frmEZFPPlayerOverlay.doDisplayPersistantMsg(msg)
            Else
                frmEZFPPlayerOverlay.doDisplayMsg(msg, percent)
            End If
            frmMain.checkEZFPMessageOverlay(True)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Reads the .srt file beside the video, if there is one.</summary>
    Private Sub doLoadSubtitles(ByVal videoname As String)
        subtitles.Clear()
        lastSubtitle = ""
        Try
            Dim srt As String = Path.ChangeExtension(videoname, ".srt")
            If File.Exists(srt) Then
                Dim blocks() As String = Regex.Split(File.ReadAllText(srt).Replace(vbCr, ""), "\n\s*\n")
                For Each block As String In blocks
                    Dim m As Match = Regex.Match(block, "(\d+):(\d+):(\d+)[,.](\d+)\s*-->\s*(\d+):(\d+):(\d+)[,.](\d+)[^\n]*\n([\s\S]*)")
                    If m.Success Then
                        subtitles.Add(New subtitleEntry With {
                            .starttime = CInt(m.Groups(1).Value) * 3600 + CInt(m.Groups(2).Value) * 60 + CInt(m.Groups(3).Value) + CInt(m.Groups(4).Value) / 1000,
                            .endtime = CInt(m.Groups(5).Value) * 3600 + CInt(m.Groups(6).Value) * 60 + CInt(m.Groups(7).Value) + CInt(m.Groups(8).Value) / 1000,
                            .text = Regex.Replace(m.Groups(9).Value.Trim, "<[^>]+>", "")})
                    End If
                Next
            End If
        Catch ex As Exception
            subtitles.Clear()
        End Try
        VideoHasSubtitles = subtitles.Count > 0
    End Sub

    ''' <summary>Shows the subtitle of the current position over the video.</summary>
    Public Sub doDisplaySubTitle()
        Dim pos As Double = getCurrentPosition()
        Dim s As subtitleEntry = subtitles.FirstOrDefault(Function(x) pos >= x.starttime AndAlso pos <= x.endtime)
        Dim text As String = If(IsNothing(s), "", s.text)
        If text <> lastSubtitle Then
            lastSubtitle = text
            frmEZFPPlayerOverlay.doDisplaySubtitle(text)
            If text.Length > 0 Then frmMain.checkEZFPMessageOverlay(True)
        End If
    End Sub

#End Region

#Region "Playlist rotation, auto-play and clips only"

    Public Function getNoRotateIntervalText() As String
        Return "No rotation"
    End Function

    ''' <summary>
    ''' Starts the rotation interval again for the item just started. With the video and
    ''' position left (playlist rotation), that position is kept, and a whole video the rotation
    ''' comes back to resumes where it was left; reset (or no arguments) forgets those positions.
    ''' </summary>
    Public Sub doSetRotateInterval(Optional ByVal prevMovie As String = "", Optional ByVal prevPosition As Integer = 0, Optional ByVal reset As Boolean = False)
        nRotatePlaylist.Tag = 0
        If reset Or prevMovie.Length = 0 Then
            rotatePositions.Clear()
        Else
            If prevPosition > 0 Then rotatePositions(prevMovie) = prevPosition
            Try
                If Not prevMovie.Equals(EZFPGlobalMovieName, StringComparison.OrdinalIgnoreCase) AndAlso rotatePositions.ContainsKey(EZFPGlobalMovieName) _
                    AndAlso g_ezfpVideoObject.ContainsKey(playingVideoClipKey) AndAlso Not g_ezfpVideoObject(playingVideoClipKey).isclip Then
                    doSetMyPlayerPosition(rotatePositions(EZFPGlobalMovieName))
                End If
            Catch ex As Exception
            End Try
        End If
        ToolTip1.SetToolTip(chkRotatePlaylist, If(nRotatePlaylist.Value = 0, getNoRotateIntervalText(), "Next item every " & nRotatePlaylist.Value & " secs"))
    End Sub

    ''' <summary>
    ''' Plays the next (or previous) item: of the playlist or clips shown, else of the video list;
    ''' in shuffle a random one. With random position a whole video starts anywhere in it.
    ''' </summary>
    Public Sub doAutoPlayVideo(Optional ByVal previous As Boolean = False)
        autoPlayingVideo = True
        Try
            nRotatePlaylist.Tag = 0
            If (bShowingPlaylist Or bShowingVideoClips) AndAlso Not IsNothing(g_ezfpVideoObject) AndAlso g_ezfpVideoObject.Count > 0 Then
                Dim idx As Integer = frmMain.getNextPrevClipIdx(tbShufflePlay.Checked, previous)
                Dim key As Integer = g_ezfpVideoObject.Keys(idx)
                selectedVideoClipKey = key
                frmMain.doHighlightClipById("ezfp-vc" & If(bShowingVideoClips, g_ezfpVideoObject(key).clipid, key))
                frmMain.playVideoChapter(g_ezfpVideoObject(key).videoid, key, If(bShowingPlaylist, 1, 0))
            ElseIf g_videoGridTotalItems > 0 Then
                Dim idx As Integer = frmMain.videogrid_getIndexOfSelectedRow()
                If tbShufflePlay.Checked Then
                    frmMain.doPlayVideo(True, False, -1, False)
                Else
                    idx = If(previous, idx - 1, idx + 1)
                    If idx < 0 Then idx = g_videoGridTotalItems - 1
                    frmMain.doPlayVideo(False, False, idx, False)
                End If
                If chkPlayerRandomPosition.Checked Then
                    Dim d As Integer = CInt(getDuration())
                    If d > 1 Then doSetMyPlayerPosition(getRnd(d - 1) + 1)
                End If
            End If
        Catch ex As Exception
        End Try
        autoPlayingVideo = False
    End Sub

    ''' <summary>Loads the clips of the video for clips-only play; returns the start of the first, -1 when it has none.</summary>
    Public Function getVideoClipsForVideo(ByVal movieID As Integer) As Integer
        doClearPlayClipsOnlyCollection()
        For Each c As playClipsOnlyObject In getClipsOfVideo(movieID)
            playClipsOnlyCollection.Add(c)
        Next
        Return If(playClipsOnlyCollection.Count > 0, playClipsOnlyCollection(0).starttime, -1)
    End Function

    ''' <summary>The clips of a video by start time; by checksum when clips follow the checksum.</summary>
    Private Function getClipsOfVideo(ByVal movieID As Integer) As List(Of playClipsOnlyObject)
        Dim lst As New List(Of playClipsOnlyObject)
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Dim sql As String = If(bEZFPChecksum, "SELECT ID, starttime, endtime FROM videoclips WHERE checksum = (SELECT checksum FROM movies WHERE ID = @0) ORDER BY starttime", "SELECT ID, starttime, endtime FROM videoclips WHERE videoid = @0 ORDER BY starttime")
                Using cmd As New SqlCeCommand(sql, conn)
                    cmd.Parameters.AddWithValue("@0", movieID)
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read()
                            lst.Add(New playClipsOnlyObject With {.videoid = movieID, .clipid = CInt(rdr("ID")), .starttime = CInt(rdr("starttime")), .endtime = CInt(rdr("endtime"))})
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return lst
    End Function

    Public Sub doClearPlayClipsOnlyCollection()
        playClipsOnlyCollection.Clear()
    End Sub

    Public Sub doAddPlayClipsOnlyObject(ByVal videoid As Integer, ByVal clipid As Integer, ByVal starttime As Integer, ByVal endtime As Integer)
        If playClipsOnlyCollection.Any(Function(c) c.clipid = clipid) Then Exit Sub
        playClipsOnlyCollection.Add(New playClipsOnlyObject With {.videoid = videoid, .clipid = clipid, .starttime = starttime, .endtime = endtime})
        playClipsOnlyCollection.Sort(Function(a, b) a.starttime.CompareTo(b.starttime))
    End Sub

    Public Sub doUpdatePlayClipsOnlyObject(ByVal videoid As Integer, ByVal clipid As Integer, ByVal starttime As Integer, ByVal endtime As Integer)
        playClipsOnlyCollection.RemoveAll(Function(c) c.clipid = clipid)
        doAddPlayClipsOnlyObject(videoid, clipid, starttime, endtime)
    End Sub

    ''' <summary>Jumps to the start of the previous or next clip of the video playing.</summary>
    Private Sub doNavigateBookmark(ByVal forward As Boolean)
        Dim pos As Double = getCurrentPosition()
        Dim clips As List(Of playClipsOnlyObject) = getClipsOfVideo(EZFPGlobalMovieID)
        Dim c As playClipsOnlyObject = If(forward, clips.FirstOrDefault(Function(x) x.starttime > pos + 1), clips.LastOrDefault(Function(x) x.starttime < pos - 1))
        If Not IsNothing(c) Then doSetNewPlayerPosition(c.starttime, True)
    End Sub

#End Region

#Region "Side panels: info, scenes and clips"

    ''' <summary>
    ''' Readies what comes with a new video: its subtitles, the info panel and the scenes or clips
    ''' panel. The engine switch flags set for this play are cleared.
    ''' </summary>
    Public Sub doInitializePlayerPlugins()
        autoMediaPlayerChange = False
        bypassMplayerSwitch = False
        Me.Text = If(EZFPGlobalMovieName.Length > 0, Path.GetFileNameWithoutExtension(EZFPGlobalMovieName), "EazyFlixPix Player")
        pnlTopBorder.Refresh()
        doLoadSubtitles(EZFPGlobalMovieName)
        If Not g_sidebarPanelSettings.playerVideoInfoPanelCollapsed Then doBuildPlayerMediaInfoPage()
        If bShowingPlaylist Or bShowingVideoClips Then
            doToggleVideoSceneClipButtons(True, False)
            ' The scenes of the new video are shown unless the playlist or clips are.
            If Not WebBrowser3.Visible Then doShowVideoScenes(EZFPGlobalMovieID)
        Else
            doShowVideoClipsForVideo(EZFPGlobalMovieID)
        End If
    End Sub

    ''' <summary>The details of the video playing in the info panel.</summary>
    Public Sub doBuildPlayerMediaInfoPage()
        Try
            If EZFPGlobalMovieID < 0 Then
                doNavigateBlankPage(wbMovieDetails)
                Exit Sub
            End If
            Dim sb As New StringBuilder
            sb.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", False, False, "", True))
            sb.Append("</head><body class='ezfp-body-main' style='margin:0;'>")
            sb.Append("<div class='ezfp-video-scene-header'>" & Net.WebUtility.HtmlEncode(Path.GetFileNameWithoutExtension(EZFPGlobalMovieName)) & "</div>")
            sb.Append("<div style='padding:5px;'>")
            doGetVideoInfoDetails(sb, CStr(EZFPGlobalMovieID), 2)
            sb.Append("<table class='tbmedia-details'>")
            sb.Append("<tr><td width='40%'><b>Rated" & EZFP_SEP & "</b></td><td width='60%'><span id='mpaa_p" & EZFPGlobalMovieID & "'>" & Net.WebUtility.HtmlEncode(getMediaDataByID(EZFPGlobalMovieID, "mpaa", 0, "")) & "</span></td></tr>")
            sb.Append("<tr><td width='40%'><b>Playlists" & EZFP_SEP & "</b></td><td width='60%'><div class='playlistdetails' id='" & EZFPGlobalMovieID & "_playlists'>" & frmMain.doGetVideoPlaylists(CStr(EZFPGlobalMovieID), -1, True) & "</div></td></tr>")
            sb.Append("</table></div></body></html>")
            QuickWriteFile(LocalAppDataTempFolder & "\ezfpplayerinfo.htm", sb.ToString, False, False)
            wbMovieDetails.Navigate(LocalAppDataTempFolder & "\ezfpplayerinfo.htm")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The clips of the video in the clips panel when it has some (and no playlist is shown),
    ''' else its scenes.
    ''' </summary>
    Public Sub doShowVideoClipsForVideo(ByVal movieID As Integer)
        If movieID < 0 Then Exit Sub
        ' The playlist or clips of the main window are in the panel already.
        If bShowingPlaylist Or bShowingVideoClips Then
            doToggleVideoSceneClipButtons(True)
            Exit Sub
        End If
        If hasVideoClips(movieID) Then
            frmMain.showVideoClipsPage("", True, True, movieID)
            If Not doesVideoHaveScenesSafe(movieID) Then doToggleVideoScenesClips(2, True)
        Else
            doToggleVideoSceneClipButtons(False)
            doShowVideoScenes(movieID)
        End If
    End Sub

    Private Function doesVideoHaveScenesSafe(ByVal movieID As Integer) As Boolean
        Try
            Return frmMain.doesVideoHaveScenes(movieID)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Shows the scenes of a video that has them (none are made here).</summary>
    Private Sub doShowVideoScenes(ByVal movieID As Integer)
        doToggleVideoScenesClips(1, True)
        If CInt(wbVideoScenes.Tag) = movieID Then Exit Sub
        doWebNavVideoScene = True
        frmMain.doVideoScenes_Generate(movieID, True, True, False, True)
    End Sub

    ''' <summary>The scenes page the main window has just written (videoscenes.htm), for video ID.</summary>
    Public Sub doNavigateVideoScenes(ByVal ID As Integer)
        wbVideoScenes.Tag = ID
        Try
            wbVideoScenes.Navigate(LocalAppDataTempFolder & "\videoscenes.htm")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Enables the clips button of the right panel; showClips also switches to the clips.</summary>
    Public Sub doToggleVideoSceneClipButtons(ByVal enableClips As Boolean, Optional ByVal showClips As Boolean = False)
        cbShowClips.Enabled = enableClips
        If showClips Then doToggleVideoScenesClips(2, True)
    End Sub

    ''' <summary>
    ''' Shows the scenes (1) or the clips / playlist (2) in the right panel; pageLoaded when the
    ''' page is already there, otherwise it is made for the video playing.
    ''' </summary>
    Public Sub doToggleVideoScenesClips(ByVal typ As Integer, Optional ByVal pageLoaded As Boolean = False)
        Select Case typ
            Case 1
                wbVideoScenes.Visible = True
                WebBrowser3.Visible = False
                If Not pageLoaded Then doShowVideoScenes(EZFPGlobalMovieID)
            Case 2
                If Not pageLoaded AndAlso Not bShowingPlaylist AndAlso Not bShowingVideoClips Then
                    If Not hasVideoClips(EZFPGlobalMovieID) Then Exit Sub
                    frmMain.showVideoClipsPage("", True, True, EZFPGlobalMovieID)
                End If
                WebBrowser3.Visible = True
                wbVideoScenes.Visible = False
        End Select
        cbShowScenes.HighlightMe = wbVideoScenes.Visible
        cbShowClips.HighlightMe = WebBrowser3.Visible
        cbShowScenes.Invalidate()
        cbShowClips.Invalidate()
    End Sub

    Private Sub WebBrowser3_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser3.DocumentCompleted
        ' The clip and playlist pages wait for this page too (bWebWait).
        bWebWait = False
    End Sub

    Private Sub cbVideoInfoEC_Click(sender As Object, e As EventArgs) Handles cbVideoInfoEC.Click
        frmMain.doExpandCollapseTree(0, 4)
    End Sub

    Private Sub cbVideoScenesClipsEC_Click(sender As Object, e As EventArgs) Handles cbVideoScenesClipsEC.Click
        frmMain.doExpandCollapseTree(0, 5)
    End Sub

    Private Sub cbShowScenes_Click(sender As Object, e As EventArgs) Handles cbShowScenes.Click
        doToggleVideoScenesClips(1, False)
    End Sub

    Private Sub cbShowClips_Click(sender As Object, e As EventArgs) Handles cbShowClips.Click
        doToggleVideoScenesClips(2, WebBrowser3.Url IsNot Nothing AndAlso (bShowingPlaylist Or bShowingVideoClips Or bShowingClipsForVideoOnly))
    End Sub

#End Region

#Region "Player options"

    ''' <summary>The player options page (the options panel of the main window's pages, key 100).</summary>
    Public Sub doGenerateEZFPPlayerOptionsPage()
        Try
            Dim sb As New StringBuilder
            sb.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", False, False, "", False, addBootstrap:=True, addJQueryUI:=True))
            sb.Append("</head><body class='ezfp-body-main' style='margin:10px;'>")
            frmMain.doAddDisplayOptionsPanel(sb, 100, -1, False, False)
            sb.Append("</body></html>")
            QuickWriteFile(LocalAppDataTempFolder & "\ezfpplayeroptions.htm", sb.ToString, False, False)
            wbPlayerOptions.Navigate(LocalAppDataTempFolder & "\ezfpplayeroptions.htm")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Called by the options page (window.external): opt is the settingstype of the control,
    ''' optValue the text chosen in a list and idx its index.
    ''' </summary>
    Public Sub setPlayerOption(ByVal opt As Integer, ByVal optValue As String, Optional ByVal idx As Integer = -1)
        Try
            Select Case opt
                Case 0
                    doSelectPlayer(optValue)
                Case 1
                    If IsNumeric(optValue) Then
                        playbackrate = Double.Parse(optValue, Globalization.CultureInfo.InvariantCulture)
                        setPlaybackSpeedUI()
                    End If
                Case 2
                    tbAutoPlay.Checked = Not tbAutoPlay.Checked
                Case 3
                    tbShufflePlay.Checked = Not tbShufflePlay.Checked
                Case 4
                    chkRepeat.Checked = Not chkRepeat.Checked
                Case 5
                    chkVidPreview.Checked = Not chkVidPreview.Checked
                Case 6
                    chkLastPosition.Checked = Not chkLastPosition.Checked
                Case 7
                    chkRememberVolume.Checked = Not chkRememberVolume.Checked
                Case 8
                    chkPlayerMessages.Checked = Not chkPlayerMessages.Checked
                Case 9
                    chkPlayerAutoHideControls.Checked = Not chkPlayerAutoHideControls.Checked
                    hideMediaPlayerControls(False, True)
                Case 11
                    chkPlayClipsOnly.Checked = Not chkPlayClipsOnly.Checked
                    If chkPlayClipsOnly.Checked Then getVideoClipsForVideo(EZFPGlobalMovieID) Else doClearPlayClipsOnlyCollection()
                Case 12
                    chkPlayerRandomPosition.Checked = Not chkPlayerRandomPosition.Checked
                Case 10
                    If AmIMaximized Then toggleFullScreen(False)
                    frmMain.displaySettings(Asc("c"), Me)
                Case 101
                    Dim secs As Integer = If(idx = 0 Or optValue = getNoRotateIntervalText(), 0, CInt(Val(optValue)))
                    nRotatePlaylist.Value = Math.Min(secs, CInt(nRotatePlaylist.Maximum))
                    chkRotatePlaylist.Checked = secs > 0
                    doSetRotateInterval()
                Case 102
                    ExecSQL("UPDATE movies SET lastposition = NULL")
                    doShowWMPMessage("Saved positions cleared", -1, False)
                Case 103
                    ExecSQL("DELETE FROM configsettings WHERE parameter LIKE {0}", "videovolume:%")
                    doShowWMPMessage("Saved volumes cleared", -1, False)
            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The player chosen in the options: the built-in engines or a custom player. The engine is
    ''' remembered for the video (mplayer:ID), and the video plays on from where it is.
    ''' </summary>
    Private Sub doSelectPlayer(ByVal playername As String)
        Dim pos As Integer = CInt(getCurrentPosition())
        If playername = EZFPMPlayer Or playername = EZFPDefaultPlayer Then
            If Not bypassMplayerSwitch AndAlso EZFPGlobalMovieID > -1 Then
                setConfigValueByParam("mplayerswitch", "X")
                setConfigValueByParam("mplayer:" & EZFPGlobalMovieID, If(playername = EZFPMPlayer, "X", ""))
            End If
            doEZFPPlayerStop(True)
            If playername = EZFPMPlayer Then
                frmSettings.rbEZFPMediaPlayer3.Checked = True
            Else
                frmSettings.rbEZFPMediaPlayer2.Checked = True
                doKillMplayerProcess()
            End If
        Else
            Dim p = g_customVideoPlayerSettings.Values.FirstOrDefault(Function(x) x.mediaplayername = playername)
            If IsNothing(p) Then Exit Sub
            doEZFPPlayerStop(True)
            frmSettings.doUserSelectCustomMediaPlayer(p.exename)
        End If
        If Not autoMediaPlayerChange AndAlso EZFPGlobalMovieName.Length > 0 Then
            frmMain.Playit(CStr(EZFPGlobalMovieID), EZFPGlobalMovieName, True, True, False, False, False, pos)
        End If
        autoMediaPlayerChange = False
    End Sub

    Private Sub nRotatePlaylist_ValueChanged(sender As Object, e As EventArgs) Handles nRotatePlaylist.ValueChanged
        If I_AM_LOADED Then setConfigValueByParam("ezfpplayerrotateinterval", CStr(CInt(nRotatePlaylist.Value)))
        nRotatePlaylist.Tag = 0
    End Sub

    Private Sub cbOptions_Click(sender As Object, e As EventArgs) Handles cbOptions.Click
        panelOptions.Visible = Not panelOptions.Visible
        If panelOptions.Visible Then
            doGenerateEZFPPlayerOptionsPage()
            panelOptions.BringToFront()
        End If
    End Sub

#End Region

#Region "Mouse, keys and the controls"

    ''' <summary>Runs a player action of the mouse buttons and hotkeys.</summary>
    Public Sub doMouseButtonAction(ByVal cmd As FullScreenToggleMouseClickActions)
        Select Case cmd
            Case FullScreenToggleMouseClickActions.backwards5
                doJumpPosition(-smallJumpBack)
            Case FullScreenToggleMouseClickActions.fwds5
                doJumpPosition(smallJumpForward)
            Case FullScreenToggleMouseClickActions.fwds30
                doJumpPosition(CInt(frmSettings.nhkForwardLarge.Value))
            Case FullScreenToggleMouseClickActions.doMute
                doToggleMute()
            Case FullScreenToggleMouseClickActions.volup
                doChangeVolume(VOLUME_STEP)
            Case FullScreenToggleMouseClickActions.voldown
                doChangeVolume(-VOLUME_STEP)
            Case FullScreenToggleMouseClickActions.doPlayPause
                doPlayerCommandToggle()
            Case FullScreenToggleMouseClickActions.doPrevMovie
                doSaveVideoUserConfig(False)
                doAutoPlayVideo(True)
            Case FullScreenToggleMouseClickActions.doNextMovie
                doSaveVideoUserConfig(False)
                doAutoPlayVideo(False)
            Case FullScreenToggleMouseClickActions.showEVSearch
                If AmIMaximized Then toggleFullScreen(False)
                frmMain.showSearchOptions(0, False)
            Case FullScreenToggleMouseClickActions.gotoStart
                doSetNewPlayerPosition(If(playerStopTime > playerStartTime, playerStartTime, 0), True)
            Case FullScreenToggleMouseClickActions.setHotStartPoint
                chkStartTime.Checked = True
            Case FullScreenToggleMouseClickActions.setHotEndPoint
                chkEndTime.Checked = True
            Case FullScreenToggleMouseClickActions.miniEnable
                ' Mini player: both side panels fold away, or come back.
                Dim fold As Boolean = Not (g_sidebarPanelSettings.playerVideoInfoPanelCollapsed And g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed)
                If g_sidebarPanelSettings.playerVideoInfoPanelCollapsed <> fold Then frmMain.doTogglePlayerVideoInfoPanel(fold)
                If g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed <> fold Then frmMain.doTogglePlayerScenesVideoPanel(fold)
            Case FullScreenToggleMouseClickActions.showGIFcreator, FullScreenToggleMouseClickActions.showCLIPcreator, FullScreenToggleMouseClickActions.showMP3creator
                If EZFPGlobalMovieName.Length = 0 Then Exit Sub
                If AmIMaximized Then toggleFullScreen(False)
                doPauseIfPlaying(True)
                Dim st As Integer = If(chkStartTime.Checked, CInt(chkStartTime.Tag), CInt(getCurrentPosition()))
                Dim et As Integer = If(chkEndTime.Checked AndAlso CInt(chkEndTime.Tag) > st, CInt(chkEndTime.Tag), Math.Min(st + 10, CInt(getDuration())))
                doShowCreateVideoFromClipPopup(Path.GetFileNameWithoutExtension(EZFPGlobalMovieName), st, et, CInt(getDuration()), If(cmd = FullScreenToggleMouseClickActions.showGIFcreator, 6, If(cmd = FullScreenToggleMouseClickActions.showMP3creator, 3, 2)), 1, EZFPGlobalMovieName, CInt(getDuration()), False)
            Case FullScreenToggleMouseClickActions.showPLAYLISTmanager
                If AmIMaximized Then toggleFullScreen(False)
                frmMain.customizeVideoPlaylists()
            Case FullScreenToggleMouseClickActions.addMarker
                doCreateClipFromMarks()
        End Select
    End Sub

    ''' <summary>An action of the mouse button lists in the settings (Nothing, Play/Pause, ... Switch mousewheel setting).</summary>
    Private Sub doMouseClickOption(ByVal opt As Integer)
        Select Case opt
            Case 1 : doPlayerCommandToggle()
            Case 2 : doMouseButtonAction(FullScreenToggleMouseClickActions.doPrevMovie)
            Case 3 : doMouseButtonAction(FullScreenToggleMouseClickActions.doNextMovie)
            Case 4 : doPlayRandom()
            Case 5 : doNavigateBookmark(False)
            Case 6 : doNavigateBookmark(True)
            Case 7 : doJumpPosition(-smallJumpBack)
            Case 8 : doJumpPosition(smallJumpForward)
            Case 9 : doFrameStep(False)
            Case 10 : doFrameStep(True)
            Case 11 : doSaveScreenshotToSnapshotFolder()
            Case 12
                With frmSettings.cmboOptionMouseWheel
                    If .Items.Count > 1 Then .SelectedIndex = If(.SelectedIndex + 1 >= .Items.Count, 1, .SelectedIndex + 1)
                    doShowWMPMessage("Mousewheel: " & .Text, -1, False)
                End With
        End Select
    End Sub

    ''' <summary>
    ''' Polled by the main window: a mouse button pressed over the video runs the action set for
    ''' it. True when the mouse is over the video.
    ''' </summary>
    Public ReadOnly Property handleMouseButtonEvent As Boolean
        Get
            Dim buttons As MouseButtons = Control.MouseButtons
            Dim pressed As MouseButtons = buttons And Not lastMouseButtons
            lastMouseButtons = buttons
            If Not isMouseOverVideo(True, False) Then Return False
            Try
                If (pressed And MouseButtons.Left) = MouseButtons.Left Then doMouseClickOption(frmSettings.cmboOptionLeftClick.SelectedIndex)
                If (pressed And MouseButtons.Right) = MouseButtons.Right Then doMouseClickOption(frmSettings.cmboOptionRightClick.SelectedIndex)
                If (pressed And MouseButtons.Middle) = MouseButtons.Middle Then doMouseClickOption(frmSettings.cmboOptionMiddleClick.SelectedIndex)
                If (pressed And MouseButtons.XButton1) = MouseButtons.XButton1 Then doMouseClickOption(frmSettings.cmboOptionX1Click.SelectedIndex)
                If (pressed And MouseButtons.XButton2) = MouseButtons.XButton2 Then doMouseClickOption(frmSettings.cmboOptionX2Click.SelectedIndex)
            Catch ex As Exception
            End Try
            Return True
        End Get
    End Property

    ''' <summary>Buttons held now count as already handled, so they run nothing when the polling resumes.</summary>
    Public Sub swallowMouseButtonEvents()
        lastMouseButtons = Control.MouseButtons
        For Each k As Keys In New Keys() {Keys.LButton, Keys.RButton, Keys.MButton, Keys.XButton1, Keys.XButton2}
            Win32.GetAsyncKeyState(k)
        Next
    End Sub

    ''' <summary>
    ''' True when the mouse is over the video; excludeControls leaves out the control panels lying
    ''' over it, requireFocus also asks that the player or its overlay has the focus.
    ''' </summary>
    Public Function isMouseOverVideo(Optional ByVal excludeControls As Boolean = False, Optional ByVal requireFocus As Boolean = False) As Boolean
        Try
            If Not Me.Visible OrElse Me.WindowState = FormWindowState.Minimized Then Return False
            If requireFocus AndAlso Not (ezfpFocusedWindow = Me.Handle Or ezfpFocusedWindow = frmEZFPPlayerOverlay.Handle) Then Return False
            Dim r As Rectangle = PlayerSplitContainer.Panel2.RectangleToScreen(PlayerSplitContainer.Panel2.ClientRectangle)
            If Not r.Contains(Cursor.Position) Then Return False
            If panelOptions.Visible AndAlso panelOptions.RectangleToScreen(panelOptions.ClientRectangle).Contains(Cursor.Position) Then Return False
            If excludeControls AndAlso pnlTransformControls.Visible AndAlso pnlTransformControls.RectangleToScreen(pnlTransformControls.ClientRectangle).Contains(Cursor.Position) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>True when screen row y is within margin pixels of the top or bottom of the player, where its controls appear.</summary>
    Public Function isMouseOverTopBottomPanels(ByVal y As Integer, ByVal margin As Integer) As Boolean
        Dim r As Rectangle = Me.Bounds
        Return (y >= r.Top AndAlso y <= r.Top + margin) OrElse (y <= r.Bottom AndAlso y >= r.Bottom - margin)
    End Function

    ''' <summary>
    ''' Hides (or shows) the control panels above and below the video; unless forced this only
    ''' happens when they hide by themselves: full screen or auto-hide.
    ''' </summary>
    Public Sub hideMediaPlayerControls(ByVal hide As Boolean, Optional ByVal force As Boolean = False)
        If hide AndAlso Not force AndAlso Not (AmIMaximized Or chkPlayerAutoHideControls.Checked) Then Exit Sub
        If pnlTopButtons.Visible = Not hide AndAlso pnlBottomContainer.Visible = Not hide Then Exit Sub
        pnlTopButtons.Visible = Not hide
        pnlBottomContainer.Visible = Not hide
        If frmEZFPPlayerOverlay.Visible Then frmEZFPPlayerOverlay.doSetMyPosition()
    End Sub

    ''' <summary>
    ''' Every few ticks while the player is not full screen: with auto-hide the controls show
    ''' while the mouse is over the player and hide when it leaves.
    ''' </summary>
    Public Sub UpdateUIEvent()
        If chkPlayerAutoHideControls.Checked Then
            Dim over As Boolean = Me.Bounds.Contains(Cursor.Position)
            If over Then showGlobalMouseCursor(True)
            hideMediaPlayerControls(Not over)
        End If
        If frmEZFPPlayerOverlay.Visible Then frmEZFPPlayerOverlay.doSetMyPosition()
    End Sub

    Public Sub ezfpPlayer_MouseMoveEvent(sender As Object, e As MouseEventArgs)
        showGlobalMouseCursor(True)
        If AmIMaximized AndAlso chkMaxFull.Checked Then Exit Sub
        If Not pnlTopButtons.Visible Then hideMediaPlayerControls(False, True)
    End Sub

    ''' <summary>
    ''' The wheel over the video as set in the settings: 1 seeks, 2 changes the volume, 3 seeks on
    ''' the left half and changes the volume on the right, 4 steps frames.
    ''' </summary>
    Public Sub ezfpPlayer_MouseWheelEvent(sender As Object, e As MouseEventArgs)
        Dim up As Boolean = e.Delta > 0
        Dim mode As Integer = frmSettings.cmboOptionMouseWheel.SelectedIndex
        If mode = 3 Then
            Dim r As Rectangle = PlayerSplitContainer.Panel2.RectangleToScreen(PlayerSplitContainer.Panel2.ClientRectangle)
            mode = If(Cursor.Position.X < r.Left + r.Width \ 2, 1, 2)
        End If
        Select Case mode
            Case 1
                doJumpPosition(If(up, smallJumpForward, -smallJumpBack))
            Case 2
                doChangeVolume(If(up, VOLUME_STEP, -VOLUME_STEP))
            Case 4
                doFrameStep(up)
        End Select
    End Sub

    Private Sub mvplayer_MouseWheel(sender As Object, e As MouseEventArgs) Handles mvplayer.MouseWheel, picOverlayEZFPLogo.MouseWheel
        ezfpPlayer_MouseWheelEvent(sender, e)
    End Sub

    Private Sub mvplayer_MouseMove(sender As Object, e As MouseEventArgs) Handles mvplayer.MouseMove, picOverlayEZFPLogo.MouseMove
        ezfpPlayer_MouseMoveEvent(sender, e)
    End Sub

    Private Sub mvplayer_DoubleClickEvent(sender As Object, e As _WMPOCXEvents_DoubleClickEvent) Handles mvplayer.DoubleClickEvent
        If e.nButton = 1 Then toggleFullScreen()
    End Sub

    ''' <summary>The media keys of the keyboard; True when the key was one of them.</summary>
    Public Function mediaKeysCmd(ByVal frm As Form, ByVal keyData As Keys) As Boolean
        Select Case keyData
            Case Keys.MediaPlayPause, Keys.Play, Keys.Pause
                doPlayerCommandToggle()
            Case Keys.MediaStop
                doEZFPPlayerStop(False)
            Case Keys.MediaNextTrack
                doMouseButtonAction(FullScreenToggleMouseClickActions.doNextMovie)
            Case Keys.MediaPreviousTrack
                doMouseButtonAction(FullScreenToggleMouseClickActions.doPrevMovie)
            Case Keys.VolumeUp
                doChangeVolume(VOLUME_STEP)
            Case Keys.VolumeDown
                doChangeVolume(-VOLUME_STEP)
            Case Keys.VolumeMute
                doToggleMute()
            Case Else
                Return False
        End Select
        Return True
    End Function

    Private Sub tbPlayPause_Click(sender As Object, e As EventArgs) Handles tbPlayPause.Click
        doPlayerCommandToggle()
    End Sub

    Private Sub tbStop_Click(sender As Object, e As EventArgs) Handles tbStop.Click
        doEZFPPlayerStop(False)
    End Sub

    Private Sub tbPrevious_Click(sender As Object, e As EventArgs) Handles tbPrevious.Click
        doMouseButtonAction(FullScreenToggleMouseClickActions.doPrevMovie)
    End Sub

    Private Sub tbNext_Click(sender As Object, e As EventArgs) Handles tbNext.Click
        doMouseButtonAction(FullScreenToggleMouseClickActions.doNextMovie)
    End Sub

    Private Sub tbJumpBack_Click(sender As Object, e As EventArgs) Handles tbJumpBack.Click
        doMouseButtonAction(FullScreenToggleMouseClickActions.backwards5)
    End Sub

    Private Sub tbJumpForward_Click(sender As Object, e As EventArgs) Handles tbJumpForward.Click
        doMouseButtonAction(FullScreenToggleMouseClickActions.fwds5)
    End Sub

    Private Sub tbMute_Click(sender As Object, e As EventArgs) Handles tbMute.Click
        ' CheckOnClick has already flipped the button; the player follows it.
        mvplayer.settings.mute = Not tbMute.Checked
        doToggleMute()
    End Sub

    Private Sub tbVolumeDown_Click(sender As Object, e As EventArgs) Handles tbVolumeDown.Click
        doChangeVolume(-VOLUME_STEP)
    End Sub

    Private Sub tbVolumeUp_Click(sender As Object, e As EventArgs) Handles tbVolumeUp.Click
        doChangeVolume(VOLUME_STEP)
    End Sub

    Private Sub mediaProgress_Scroll(sender As Object, e As EventArgs) Handles mediaProgress.Scroll
        If Not bUpdatingProgress Then doSetNewPlayerPosition(mediaProgress.Value, True)
    End Sub

    Private Sub mediaProgress_MouseMove(sender As Object, e As MouseEventArgs) Handles mediaProgress.MouseMove
        ' Hover preview: the time under the mouse.
        If Not chkVidPreview.Checked OrElse mediaProgress.MaxValue <= 0 OrElse mediaProgress.Width <= 0 Then Exit Sub
        Dim secs As Integer = CInt(Math.Min(Math.Max(e.X / mediaProgress.Width, 0), 1) * mediaProgress.MaxValue)
        ToolTip1.SetToolTip(mediaProgress, convertSecondsToDuration(secs))
    End Sub

    Private Sub chkRotatePlaylist_CheckedChanged(sender As Object, e As EventArgs) Handles chkRotatePlaylist.CheckedChanged
        nRotatePlaylist.Tag = 0
    End Sub

    Private Sub chkPlayerAutoHideControls_CheckedChanged(sender As Object, e As EventArgs) Handles chkPlayerAutoHideControls.CheckedChanged
        If Not chkPlayerAutoHideControls.Checked Then hideMediaPlayerControls(False, True)
    End Sub

    Private Sub cbOpen_Click(sender As Object, e As EventArgs) Handles cbOpen.Click
        popupOpen.Show(cbOpen, New Point(0, cbOpen.Height))
    End Sub

    Private Sub cbScreenshot_Click(sender As Object, e As EventArgs) Handles cbScreenshot.Click
        popupSaveScreenshotMenu.Show(cbScreenshot, New Point(0, cbScreenshot.Height))
    End Sub

    Private Sub cbOnTop_Click(sender As Object, e As EventArgs) Handles cbOnTop.Click
        Dim cur As String = CStr(onTopMode)
        For Each itm As ToolStripMenuItem In New ToolStripMenuItem() {OnTopAlwaysToolStripMenuItem, OnTopWhilePlayingToolStripMenuItem, OnTopNeverToolStripMenuItem}
            itm.Checked = (CStr(itm.Tag) = cur)
        Next
        popupOnTopMenu.Show(cbOnTop, New Point(0, cbOnTop.Height))
    End Sub

    Private Sub OnTopMenuItem_Click(sender As Object, e As EventArgs) Handles OnTopAlwaysToolStripMenuItem.Click, OnTopWhilePlayingToolStripMenuItem.Click, OnTopNeverToolStripMenuItem.Click
        onTopMode = CInt(CType(sender, ToolStripMenuItem).Tag)
        setConfigValueByParam("ezfpplayerontop", CStr(onTopMode))
        doSetMyTopMost()
    End Sub

    Private Sub OpenVideoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenVideoToolStripMenuItem.Click
        Using ofd As New OpenFileDialog
            ofd.Title = "Open video"
            If ofd.ShowDialog(Me) = DialogResult.OK Then
                ezfpLaunchVideo = ofd.FileName
                frmMain.doLaunchVideo()
            End If
        End Using
    End Sub

    Private Sub VideoInfoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VideoInfoToolStripMenuItem.Click
        frmMain.doEZFPPlayerShowMovieInfo()
    End Sub

#End Region

#Region "Favorite, clips and screenshots"

    Public Sub doUpdateFavoriteButton(ByVal isFavorite As Boolean)
        bIsFavorite = isFavorite
        cbFavorite.doHighlightMe(isFavorite)
        ToolTip1.SetToolTip(cbFavorite, If(isFavorite, "Remove from favorites", "Add to favorites"))
    End Sub

    Private Sub cbFavorite_Click(sender As Object, e As EventArgs) Handles cbFavorite.Click
        If EZFPGlobalMovieID < 0 Then Exit Sub
        setVidRating(If(bIsFavorite, 0, CDbl(frmSettings.cmboFavRating.Text)), CStr(EZFPGlobalMovieID), True, True, False)
    End Sub

    ' The start and end marks of a new clip hold their position in the Tag.
    Private Sub chkStartTime_CheckedChanged(sender As Object, e As EventArgs) Handles chkStartTime.CheckedChanged
        chkStartTime.Tag = If(chkStartTime.Checked, CInt(getCurrentPosition()), 0)
        chkStartTime.Text = If(chkStartTime.Checked, convertSecondsToDuration(CInt(chkStartTime.Tag)), "Start")
        If chkStartTime.Checked AndAlso Not initme Then doShowWMPMessage("Clip start " & chkStartTime.Text, -1, False)
    End Sub

    Private Sub chkEndTime_CheckedChanged(sender As Object, e As EventArgs) Handles chkEndTime.CheckedChanged
        chkEndTime.Tag = If(chkEndTime.Checked, CInt(getCurrentPosition()), 0)
        chkEndTime.Text = If(chkEndTime.Checked, convertSecondsToDuration(CInt(chkEndTime.Tag)), "End")
        If chkEndTime.Checked AndAlso Not initme Then doShowWMPMessage("Clip end " & chkEndTime.Text, -1, False)
    End Sub

    Private Sub cbCreateVideoClip_Click(sender As Object, e As EventArgs) Handles cbCreateVideoClip.Click
        doCreateClipFromMarks()
    End Sub

    ''' <summary>
    ''' A clip of the video playing from the start mark (or the start) to the end mark (or the
    ''' current position); the marks are cleared.
    ''' </summary>
    Private Sub doCreateClipFromMarks()
        If EZFPGlobalMovieID < 0 OrElse Not cbCreateVideoClip.Enabled Then Exit Sub
        Dim st As Integer = If(chkStartTime.Checked, CInt(chkStartTime.Tag), 0)
        Dim et As Integer = If(chkEndTime.Checked, CInt(chkEndTime.Tag), CInt(getCurrentPosition()))
        If et <= st Then
            doGlobalShowEZFPPlayerMessage("The clip end must come after its start")
            Exit Sub
        End If
        If g_VideoClipvideoProps.ID <> EZFPGlobalMovieID Then frmMain.showVideoClipsPage("", True, True, EZFPGlobalMovieID)
        frmMain.createVideoClip("", st, et)
        If chkPlayClipsOnly.Checked Then getVideoClipsForVideo(EZFPGlobalMovieID)
        chkStartTime.Checked = False
        chkEndTime.Checked = False
        doToggleVideoSceneClipButtons(True, True)
        doShowWMPMessage("Clip created", -1, False)
    End Sub

    ''' <summary>Writes the frame at the current position to file (with ffmpeg, as the clip thumbnails are taken).</summary>
    Public Sub doSaveScreenshot(ByVal dest As ezfpScreenshotDestination, ByVal file As String)
        Try
            Select Case dest
                Case ezfpScreenshotDestination.savefile
                    Dim props As New vthumbnailProps With {.width = 0, .height = 0, .starttime = CInt(getCurrentPosition())}
                    genSnapshotThumb(file, props, True, False, EZFPGlobalMovieName)
                    KillOneFile(Path.Combine(Path.GetDirectoryName(file), "thumb_" & Path.GetFileName(file)))
            End Select
        Catch ex As Exception
        End Try
    End Sub

    Private Sub doSaveScreenshotToSnapshotFolder()
        If EZFPGlobalMovieName.Length = 0 Then Exit Sub
        Dim folder As String = addSlash(doGetDefaultVideoSnapshotFolder())
        Dim outFile As String = ensureFileNameLength(createUniqueFilename(folder & Path.GetFileNameWithoutExtension(EZFPGlobalMovieName), False)) & ".jpg"
        doGlobalShowEZFPPlayerMessage("Saving...")
        doSaveScreenshot(ezfpScreenshotDestination.savefile, outFile)
        doGlobalShowEZFPPlayerMessage(If(File.Exists(outFile), "Image saved", "Unable to save the image"))
    End Sub

    Private Sub SaveToSnapshotFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToSnapshotFolderToolStripMenuItem.Click
        doSaveScreenshotToSnapshotFolder()
    End Sub

    Private Sub SaveScreenshotAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveScreenshotAsToolStripMenuItem.Click
        If EZFPGlobalMovieName.Length = 0 Then Exit Sub
        Using sfd As New SaveFileDialog
            sfd.Filter = "JPEG image|*.jpg"
            sfd.FileName = Path.GetFileNameWithoutExtension(EZFPGlobalMovieName) & ".jpg"
            If sfd.ShowDialog(Me) = DialogResult.OK Then doSaveScreenshot(ezfpScreenshotDestination.savefile, sfd.FileName)
        End Using
    End Sub

#End Region

#Region "Transforms"

    ''' <summary>
    ''' The zoom and shift of the video kept for it ("videotransform:ID" = zoom:x:y), or none; the
    ''' transform controls are closed.
    ''' </summary>
    Public Sub doLoadTransforms()
        transformZoom = 100
        transformOffset = Point.Empty
        Dim t() As String = Split(getConfigValueByParam("videotransform:" & EZFPGlobalMovieID), ":")
        If t.Length = 3 AndAlso t.All(Function(s) IsNumeric(s)) Then
            transformZoom = CInt(t(0))
            transformOffset = New Point(CInt(t(1)), CInt(t(2)))
        End If
        pnlTransformControls.Visible = False
        doApplyTransform()
    End Sub

    Private Sub doApplyTransform()
        If transformZoom = 100 AndAlso transformOffset.IsEmpty Then
            If mvplayer.Dock <> DockStyle.Fill Then mvplayer.Dock = DockStyle.Fill
            Exit Sub
        End If
        Dim area As Rectangle = PlayerSplitContainer.Panel2.ClientRectangle
        Dim w As Integer = CInt(area.Width * transformZoom / 100)
        Dim h As Integer = CInt(area.Height * transformZoom / 100)
        mvplayer.Dock = DockStyle.None
        mvplayer.Bounds = New Rectangle(area.Left + (area.Width - w) \ 2 + transformOffset.X, area.Top + (area.Height - h) \ 2 + transformOffset.Y, w, h)
    End Sub

    Private Sub cbTransform_Click(sender As Object, e As EventArgs) Handles cbTransform.Click
        pnlTransformControls.Visible = Not pnlTransformControls.Visible
    End Sub

    Private Sub tsTransform_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles tsTransform.ItemClicked
        Select Case True
            Case e.ClickedItem Is tbTransformZoomIn : transformZoom = Math.Min(transformZoom + 10, 400)
            Case e.ClickedItem Is tbTransformZoomOut : transformZoom = Math.Max(transformZoom - 10, 20)
            Case e.ClickedItem Is tbTransformLeft : transformOffset.X -= 20
            Case e.ClickedItem Is tbTransformRight : transformOffset.X += 20
            Case e.ClickedItem Is tbTransformUp : transformOffset.Y -= 20
            Case e.ClickedItem Is tbTransformDown : transformOffset.Y += 20
            Case e.ClickedItem Is tbTransformReset
                transformZoom = 100
                transformOffset = Point.Empty
            Case e.ClickedItem Is tbTransformSave
                If transformZoom = 100 AndAlso transformOffset.IsEmpty Then
                    deleteConfigValueByParam("videotransform:" & EZFPGlobalMovieID)
                Else
                    setConfigValueByParam("videotransform:" & EZFPGlobalMovieID, transformZoom & ":" & transformOffset.X & ":" & transformOffset.Y)
                End If
                doShowWMPMessage("Transform saved", -1, False)
            Case e.ClickedItem Is tbTransformClose
                pnlTransformControls.Visible = False
        End Select
        doApplyTransform()
    End Sub

#End Region

End Class
