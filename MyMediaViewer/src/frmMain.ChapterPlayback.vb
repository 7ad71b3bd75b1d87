' Starts video playback from clip and chapter links, builds the left-hand video panel of the clips
' page, and configures the bookmark context menu for that page. Page script calls playVideoChapter
' through window.external. Depending on the player setting and its state, it either starts the
' file through Playit or seeks the embedded player that is already open. Before the menu opens,
' showBookmarkMenu stores a command in PopupMenuBookmarks.Tag and raises isClipItemContextMenu.
' The Opening handler reads both values and then clears the flag, so the call must come before the
' menu opens. Callers also set bLaunchBookmarkPlayer to True around playVideoChapter, which resets
' it when it finishes.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Math
Imports System.Text
Imports System.Type
Imports System.Net.IPAddress
Imports System.Threading.Thread
Imports System.ComponentModel

Imports System.Reflection.Assembly
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Bitmap

Imports SHDocVw
Imports WMPLib
Imports AxWMPLib

Imports MediaInfoNET


Imports VB = Microsoft.VisualBasic
Imports Microsoft
Imports MadMilkman.Ini
Imports MetadataExtractor
Imports MetadataExtractor.Formats
Imports HtmlAgilityPack
Imports MetadataExtractor.Formats.Exif
Imports System.Text.RegularExpressions.regex
Imports MyMediaViewer.module2.MyFileIO
Imports Microsoft.VisualBasic.Interaction
Imports Microsoft.VisualBasic.Strings

#End Region

#Region "forms"


Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "DoPlayVideoChapter"

    ''' <summary>
    ''' Plays a whole file when chapterID is -1, or else plays the selected clip's start–end range.
    ''' isplaylist = 1 selects the playlist path, which keeps the player full screen. Clip times
    ''' come from g_ezfpVideoObject at selectedVideoClipKey, not from chapterID.
    ''' </summary>
    Public Sub playVideoChapter(ByVal movieID As Integer,
                                ByVal chapterID As Integer,
                                isplaylist As Integer)

        ' Holding Ctrl or Shift makes the click do nothing. The Booleans are combined with Or
        ' before the comparison with True.
        If ((isKeyPressed(Key.LeftCtrl) Or isKeyPressed(Key.RightCtrl)) = True) Then
            'donothing
        ElseIf ((isKeyPressed(Key.LeftShift) Or isKeyPressed(Key.RightShift)) = True) Then
            'donothing
        Else
            ' Captured before any Playit call can change the current file. The rotation step at
            ' the end needs the position and path of what was playing when the click happened.
            Dim currentPosInMilliSeconds As Integer = frmEmbeddedWMP.mediaProgress.Value
            Dim moviepath As String = EZFPGlobalMovieName
            Dim startTimeSec As Integer = 0
            Dim stopTimeSec As Integer = 0


            ' Clears manual start/end trimming and the rotation counter, so settings from the
            ' previous clip do not carry into the new one.
            frmEmbeddedWMP.chkEndTime.Checked = False
            frmEmbeddedWMP.chkStartTime.Checked = False
            frmEmbeddedWMP.nRotatePlaylist.Tag = 0
            If frmSettings.rbMoviePlayerWMP.checked = True Then

                ' Turns on autoplay only when the player is not already open and more than one
                ' clip is loaded. Count is read only after the Nothing check has passed.
                If frmSettings.chkAutoplay.Checked = True And Not frmEmbeddedWMP.Visible _
                And Not VB.IsNothing(g_ezfpVideoObject) Then
                    If g_ezfpVideoObject.Count > 1 Then
                        frmEmbeddedWMP.tbAutoPlay.Checked = True
                    End If
                End If

            End If

            ' This checksum value marks the clips-only view, so its clicks always take the
            ' playlist path.
            If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
                isplaylist = 1
            End If

            If isplaylist = 1 Then
                bLaunchBookmarkPlayer = True
            End If

            ' When no clip is selected, playingVideoClipKey is -1 and both times stay 0, which
            ' means playback starts from the beginning with no stop time.
            playingVideoClipKey = selectedVideoClipKey

            If chapterID = -1 Then 'play entire file
                If EZFPGlobalMovieID.Equals(movieID) = False Then
                    Playit(movieID, getMovieNameById(movieID))
                End If

            Else

                If playingVideoClipKey > -1 Then
                    startTimeSec = g_ezfpVideoObject(playingVideoClipKey).starttime
                    stopTimeSec = g_ezfpVideoObject(playingVideoClipKey).endtime
                End If

                'handle random position setting
                If frmEmbeddedWMP.chkPlayerRandomPosition.Checked = True Then

                    ' Random start inside the clip. For example, start 30 and stop 90 gives
                    ' getRnd(60) + 30. Without a usable range, the whole-file duration is used,
                    ' and an empty duration string leaves the start unchanged.
                    If Not stopTimeSec = 0 And stopTimeSec > startTimeSec Then
                        startTimeSec = (getRnd(stopTimeSec - startTimeSec) + startTimeSec)
                    Else
                        Dim durationStr As String = getVideoDurationByID(movieID)
                        If durationStr.Length > 0 Then startTimeSec = (getRnd(CInt(durationStr)))
                    End If

                End If

                'handle no moveid
                If movieID = -1 Then
                    ' Lets a caller pass only a chapter; the owning movie ID is then looked up
                    ' from the chapter data.
                    movieID = getMovieDataByChapterID(chapterID, "id")
                End If

                'use movieID
                If frmSettings.rbMoviePlayerWMP.checked = True Then

                    ' Playlist path. If the player is open, its user config is saved first. A
                    ' stopped player is restarted through Playit. A playing player either gets a
                    ' new file or, if it already has this file, only seeks to the start time.
                    If isplaylist = 1 Then
                        Dim moviename As String = getMovieNameById(movieID)
                        If frmEmbeddedWMP.Visible Then
                            frmEmbeddedWMP.doSaveVideoUserConfig()
                            If frmEmbeddedWMP.getPlayState = WMPPlayState.wmppsStopped Then
                                Playit(movieID, moviename, False, False, False, False, True, startTimeSec, stopTimeSec)
                            Else
                                ' Version 2 seeks the ActiveX control directly. Version 3 is
                                ' driven by writing the parameter and then the command, so the
                                ' parameter must be set first. Any other version value does
                                ' nothing here.
                                Select Case EZFPMediaPlayerVersion
                                    Case 2
                                        If Not EZFPGlobalMovieName = moviename Then
                                            Playit(movieID, moviename, False, False, False, False, True, startTimeSec, stopTimeSec)
                                        Else
                                            frmEmbeddedWMP.mvplayer.Ctlcontrols.currentPosition = startTimeSec
                                            frmEmbeddedWMP.mvplayer.Ctlcontrols.play()
                                        End If
                                    Case 3
                                        If Not EZFPGlobalMovieName = moviename Then
                                            Playit(movieID, moviename, False, False, False, False, True, startTimeSec, stopTimeSec)
                                        Else
                                            v3MediaPlayerCommandParams.setnewPosition = startTimeSec
                                            v3MediaPlayerCommand = mediaPlayerCommand.setNewPosition
                                        End If
                                End Select
                            End If
                            EmbedPlayerFullScreen()
                        Else
                            Playit(movieID, moviename, False, False, False, False, True, startTimeSec, stopTimeSec)
                        End If
                    ElseIf frmEmbeddedWMP.Visible And EZFPGlobalMovieName = currentMovie Then
                        If frmEmbeddedWMP.getPlayState = WMPPlayState.wmppsStopped Then
                            Playit(movieID, getMovieNameById(movieID), False, False, False, False, True, startTimeSec, stopTimeSec)
                        Else
                            Select Case EZFPMediaPlayerVersion
                                Case 2
                                    frmEmbeddedWMP.mvplayer.Ctlcontrols.currentPosition = startTimeSec
                                    frmEmbeddedWMP.mvplayer.Ctlcontrols.play()
                                Case 3
                                    v3MediaPlayerCommandParams.setnewPosition = startTimeSec
                                    v3MediaPlayerCommand = mediaPlayerCommand.setNewPosition
                            End Select
                        End If
                    Else
                        Playit(movieID, getMovieNameById(movieID), False, False, False, False, True, startTimeSec, stopTimeSec)
                    End If
                Else
                    ' With a player other than the embedded WMP one, every chapter click is handed
                    ' to Playit with the computed times.
                    Playit(movieID, getMovieNameById(movieID), False, False, False, False, True, startTimeSec, stopTimeSec)
                End If

            End If

            ' Runs on every path except the Ctrl/Shift early exit. bLaunchBookmarkPlayer is always
            ' reset here, so callers that set it just before the call do not leave it raised.
            currentMovieId = movieID
            bLaunchBookmarkPlayer = False
            doToggleClipNowPlayingById()

            If frmSettings.rbMoviePlayerWMP.checked = True Then
                ' Start and stop are stored only for a real range. For example, 0/0 or 40/40 keeps
                ' the previous playerStartTime and playerStopTime.
                If startTimeSec <> stopTimeSec And stopTimeSec > 0 Then
                    playerStartTime = startTimeSec
                    playerStopTime = stopTimeSec

                End If

                If bShowingPlaylist Then
                    ' Rotation wins over random position. For random, a duration of 120 gives
                    ' getRnd(119) + 1. An empty duration leaves the position unchanged.
                    If frmEmbeddedWMP.chkRotatePlaylist.Checked AndAlso frmEmbeddedWMP.nRotatePlaylist.Value > 0 Then
                        ' Uses the path and position captured before playback switched files.
                        frmEmbeddedWMP.doSetRotateInterval(moviepath, currentPosInMilliSeconds)
                    ElseIf frmEmbeddedWMP.chkPlayerRandomPosition.Checked Then
                        Dim durationStr As String = getVideoDurationByID(EZFPGlobalMovieID)
                        If durationStr.Length > 0 Then frmEmbeddedWMP.doSetMyPlayerPosition(CInt(getRnd(CInt(durationStr) - 1) + 1))
                    End If
                End If
                ' Returns focus to the player window after the web page click.
                frmEmbeddedWMP.Focus()
                frmEmbeddedWMP.BringToFront()

            End If

        End If

    End Sub

#End Region

#Region "Context menu"

    ''' <summary>
    ''' Records which item kind was right-clicked for the Opening handler. This happens only while
    ''' the browser's own context menu is disabled; otherwise nothing is stored.
    ''' </summary>
    Public Sub showBookmarkMenu(cmd As Integer)

        If WebBrowser3.IsWebBrowserContextMenuEnabled = False Then
            isClipItemContextMenu = True
            PopupMenuBookmarks.Tag = cmd

        End If

    End Sub

#End Region

#Region "User Controls WebWindow"

    ''' <summary>
    ''' cmd 0 shows the main video's thumbnail. cmd 1 shows the selected clip's saved JPEG, named
    ''' "thumb_" plus its clipid, in the enlarged picture form. Other values show nothing.
    ''' bShowingThumbNailOnly is True only while this call runs.
    ''' </summary>
    Public Sub showVideoThumbnail(cmd As Integer)

        bShowingThumbNailOnly = True
        Select Case cmd
            Case 0
                viewVideoThumbnail(g_VideoClipvideoProps.fullpath & g_VideoClipvideoProps.fileName, g_VideoClipvideoProps.ID)
            Case 1
                If selectedVideoClipKey > -1 Then

                    bShowingMax = True
                    ' bShowingMax is set before the picture form opens, and nothing here resets
                    ' it.
                    frmMaxPic.A_MaxPicIt(ezfpVideoClipFolder & "thumb_" & g_ezfpVideoObject(selectedVideoClipKey).clipid & ".jpg", 0)

                End If
        End Select
        bShowingThumbNailOnly = False

    End Sub

    ''' <summary>
    ''' Appends the left column of the clips page to vPageHTML: the main video thumbnail with a
    ''' click that plays the whole file, an info band, an optional HD badge, a duration overlay, and
    ''' the info details block.
    ''' </summary>
    Private Sub doGenerateVideoClipsLeftContent(ByRef vPageHTML As StringBuilder)

        Dim fullname As String = convertVPropstoDisplayString(g_VideoClipvideoProps, "fullmoviename")
        Dim vidDuration As String = convertVPropstoDisplayString(g_VideoClipvideoProps, "length")
        Dim cleanFullName As String = stripCharacters(fullname)
        Dim vidthumb As String
        Dim customvidthumb As Boolean
        Dim selectedBorderColor As Color = Nothing
        Dim activeBorderColor As String = ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, selectedBorderColor, 70, True))

        Dim pagesettings As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.playlists_clips)
        Dim clipScale As Double = pagesettings.thumbSize / 100

        ' Caps the thumbnail scale at 25 percent and then enlarges it by 1.4, giving at most 0.35.
        ' For example, thumbSize 20 gives 0.28, and thumbSize 60 gives 0.35.
        If clipScale > 0.25 Then clipScale = 0.25
        clipScale = clipScale * 1.4

        ' Settings sizes are reduced to three quarters before scaling. For example, a width of 320
        ' becomes 240, which is drawn at 84 pixels with scale 0.35.
        Dim W1 As Integer = CInt(frmSettings.txtVidThumbWidth.Text * 0.75)
        Dim H1 As Integer = CInt(frmSettings.txtVidThumbHeight.Text * 0.75)
        vPageHTML.Append("<div class=""col-xs-3 ezfp-clip-containers ezfp-clip-leftcontainer"">")

        vidthumb = g_VideoThumbnailTools.getVideoThumbnail(fullname, g_VideoClipvideoProps.ID)
        customvidthumb = doesVideoHaveCustomThumbnail(fullname, g_VideoClipvideoProps.ID, False, vidthumb)
        vPageHTML.Append("<span class='ezfp-videoclip-main'>")
        ' The click passes chapterID -1 and isplaylist 0, so it plays the whole file outside
        ' playlist mode.
        vPageHTML.Append("<IMG onclick='window.external.playVideoChapter(" & g_VideoClipvideoProps.ID & ", -1, 0);' class='cimg' title=""" & fullname & """ style='display:inline-block; position:relative; vertical-align:middle; border: 1px solid #" & getImageBorderColor() & ";' id='" & g_VideoClipvideoProps.ID & "_vidimg' ")

        ' With no thumbnail, a placeholder image is drawn at the settings size. The info band, HD
        ' badge and duration overlay are skipped.
        If vidthumb = "" Then
            vPageHTML.Append(" height=" & CInt(H1 * clipScale) & " width=" & CInt(W1 * clipScale) & " src='" & EZFP_THUMBNAIL_NONE & "'>")
        Else

            ' For a custom thumbnail, W1 and H1 are handed to the picture helpers before they are
            ' used for the drawn size.
            If customvidthumb = True Then
                getPictureDimensions(vidthumb, W1, H1)
                doCalculateCustomVideoThumbnailDimension(vidthumb, W1, H1)
            End If

            vPageHTML.Append(" height=" & CInt(H1 * clipScale) & " width=" & CInt(W1 * clipScale) & " src=""" & vidthumb & """>")
            vPageHTML.Append("<div class='ezfp-btband-video' id='v" & g_VideoClipvideoProps.ID & "_div_band' >")
            vPageHTML.Append("<span class='ezfp-hoveroptions ezfp-imageoptions' id='v" & g_VideoClipvideoProps.ID & "_info'>")
            vPageHTML.Append("<span title='show video info' class='glyphicons glyphicons-info-sign cimg ezfp-showinfo ezfp-options-icon-r'></span>")
            vPageHTML.Append("</span>")
            vPageHTML.Append("</div>")

            If convertVPropstoDisplayString(g_VideoClipvideoProps, "hd") = "1" Then
                ' The HD icon is chosen from the video's height.
                vPageHTML.Append("<img class='hdoverlay ezfp-hd' src='..\graphics\" & getHDIcon(g_VideoClipvideoProps.height) & "'>")
            End If

            Try
                ' Trims a leading "00:" hour field and then one leading zero. For example,
                ' "00:05:07" becomes "5:07" and "01:23:45" becomes "1:23:45". If formatting
                ' throws, the duration span is left out and the page still builds.
                Dim displayDur As String = IIf(Mid(vidDuration, 1, 3) = "00:", Mid(vidDuration, 4), vidDuration)
                If Mid(displayDur, 1, 1) = "0" Then displayDur = Mid(displayDur, 2)
                vPageHTML.Append("<span class='ezfp-lh ezfpmediacount durationoverlay ezfp-video-duration' id='v" & g_VideoClipvideoProps.ID & "_durdiv'>" & displayDur & "</span>")
            Catch ex As Exception

            End Try
        End If

        vPageHTML.Append("</span>")
        doGetVideoInfoDetails(vPageHTML, g_VideoClipvideoProps.ID, 2)
        vPageHTML.Append("</div>")

    End Sub

    ''' <summary>
    ''' Opens the embedded player on the whole current video. The flag is raised for the duration of
    ''' playVideoChapter, which resets it itself.
    ''' </summary>
    Public Sub launchBookmarkPlayer()

        bLaunchBookmarkPlayer = True
        playVideoChapter(g_VideoClipvideoProps.ID, -1, 0)
        frmEmbeddedWMP.BringToFront()
        frmEmbeddedWMP.Focus()
        bLaunchBookmarkPlayer = False

    End Sub

    ''' <summary>
    ''' Switches the player setting to the custom player and hides the page's player link before
    ''' replaying the whole file.
    ''' </summary>
    Public Sub doResetVideoPlayer(cmd As Integer)


        frmSettings.rbMoviePlayerCustom.Checked = True
        execJSScript(WebBrowser3, "$('#playerlink').hide();")
        bLaunchBookmarkPlayer = True
        playVideoChapter(g_VideoClipvideoProps.ID, -1, 0)
        bLaunchBookmarkPlayer = False


    End Sub

    ''' <summary>
    ''' Clears bWebwait for every completed load. Only real pages, not blank ones, get the
    ''' mouse-over hook, the unmasked panel and the input focus reset. DoEvents lets pending UI
    ''' messages run before the handler returns.
    ''' </summary>
    Private Sub WebBrowser3_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser3.DocumentCompleted

        bWebwait = False
        If Not isBlankPage(e.Url.AbsoluteUri) Then

            If gEZFP_ForceRefreshEnabled Then
                WebBrowser3.Refresh()
            End If
            attachWebBrowserMouseOverEvent(Me, WebBrowser3)
            doUnMaskDisplayForNavigate(WebBrowser3, pnlVideoWeb, 0)
            doToggleInputFieldFocus(0, True)
            DoEvents()

        End If

    End Sub

    Private Sub WebBrowser3_Navigating(sender As Object, e As WebBrowserNavigatingEventArgs) Handles WebBrowser3.Navigating
        'Need to decode otherwise Arabic text will not be displayed correctly
        Dim urladdr As String = e.Url.AbsoluteUri
        urladdr = System.Uri.UnescapeDataString(urladdr)

        ' Only the clips page, the playlist page and the blank page may load; any other
        ' navigation, such as a link inside the page, is cancelled. The matches are
        ' case-sensitive.
        If (InStr(1, urladdr, "vidclips.htm", vbBinaryCompare) = 0 And InStr(1, urladdr, "vidplaylist.htm", vbBinaryCompare) = 0 And Not (urladdr.Contains("blank.htm"))) Then
            e.Cancel = True
        End If

    End Sub

#End Region

#Region "VPlayer Toolbar"

    ''' <summary>
    ''' Each focus pair below suspends the app's keyboard shortcuts while a text box has focus, so
    ''' typed characters go into the box. Losing focus restores the shortcuts.
    ''' </summary>
    Private Sub txtStart_GotFocus(sender As Object, e As EventArgs)

        g_bypassKeyboardShortcuts = True

    End Sub
    Private Sub txtStart_LostFocus(sender As Object, e As EventArgs)

        g_bypassKeyboardShortcuts = False

    End Sub
    Private Sub txtEnd_GotFocus(sender As Object, e As EventArgs)

        g_bypassKeyboardShortcuts = True

    End Sub

    Private Sub txtEnd_LostFocus(sender As Object, e As EventArgs)

        g_bypassKeyboardShortcuts = False

    End Sub

    Private Sub txtDescription_GotFocus(sender As Object, e As EventArgs)

        g_bypassKeyboardShortcuts = True

    End Sub

    Private Sub txtDescription_LostFocus(sender As Object, e As EventArgs)

        g_bypassKeyboardShortcuts = False

    End Sub

#End Region

#Region "Mouse pointer"

#End Region

#Region "Bookmark Menu"

    ''' <summary>
    ''' Sets visibility, enabled state and captions for every bookmark menu item from three inputs:
    ''' whether a playlist is shown, the Tag from showBookmarkMenu, and how many clips are selected.
    ''' Tag 0 means the menu was not opened on a clip item.
    ''' </summary>
    Private Sub PopupMenuBookmarks_Opening(sender As Object, e As CancelEventArgs) Handles PopupMenuBookmarks.Opening

        ' A missing Tag, or an opening not preceded by showBookmarkMenu, is treated as Tag 0. A
        ' stale command from an earlier right-click therefore never applies.
        If IsNothing(PopupMenuBookmarks.Tag) Then
            PopupMenuBookmarks.Tag = 0
        End If

        If Not isClipItemContextMenu Then
            PopupMenuBookmarks.Tag = 0
        End If

        ' The play submenus are rebuilt and then disabled. Only the single-item branches enable
        ' them again.
        g_PlayVideoMenuStrip.doBuildPlayVideoMenuItems(BookmarkPlayVideo, BookmarkPlayVideoWith)
        BookmarkPlayVideo.Enabled = False
        BookmarkPlayVideoWith.Enabled = False
        VideoToolsMenuItem.Enabled = True
        ShowMovieInfoToolStripMenuItem1.Text = "Show video info"
        ShowMovieInfoToolStripMenuItem2.Visible = False
        RenameBookmarkToolStripMenuItem.Enabled = True
        RemakeThumbnailToolStripMenuItem.Enabled = True
        AddTagsClipsAndPlaylistToolStripMenuItem.Text = "Tags"
        AddToPlaylistToolStripMenuItem.Text = "Add to playlist"

        ' Playlist view: rename and remake-thumbnail are hidden, and playlist-only items such as
        ' m3u export and reordering are shown.
        If bShowingPlaylist Then
            RenameBookmarkToolStripMenuItem.Visible = False
            RemakeThumbnailToolStripMenuItem.Visible = False
            SavePlaylistTom3uToolStripMenuItem.Visible = True
            ChangePositionInPlaylistToolStripMenuItem.Visible = True

            If PopupMenuBookmarks.Tag = 0 Then
                ShowMovieInfoToolStripMenuItem1.Enabled = False
                DeleteFromToolStripMenuItem.Enabled = False
                ShowFullscreenThumbnailToolStripMenuItem1.Enabled = False
                ChangePositionInPlaylistToolStripMenuItem.Enabled = False
                AddToFavoritesToolStripMenuItem2.Enabled = False
                SetNewTimesToolStripMenuItem.Enabled = False
                SavePlaylistTom3uToolStripMenuItem.Enabled = True
                AddToPlaylistToolStripMenuItem.Enabled = True
            ElseIf getNumberOfSelectedClips() > 1 Then
                ShowMovieInfoToolStripMenuItem1.Enabled = False
                AddToFavoritesToolStripMenuItem2.Enabled = True
                AddToPlaylistToolStripMenuItem.Enabled = True
                SetNewTimesToolStripMenuItem.Enabled = False
                SavePlaylistTom3uToolStripMenuItem.Enabled = True
                ShowFullscreenThumbnailToolStripMenuItem1.Enabled = False
                ChangePositionInPlaylistToolStripMenuItem.Enabled = False
                DeleteFromToolStripMenuItem.Enabled = True
                DeleteFromToolStripMenuItem.Text = "Remove from playlist"
            Else
                BookmarkPlayVideo.Enabled = True
                BookmarkPlayVideoWith.Enabled = True
                ShowMovieInfoToolStripMenuItem1.Enabled = True
                AddToFavoritesToolStripMenuItem2.Enabled = True
                ' Tag 1 in a playlist is a single clip, so the clip-only items become visible
                ' again.
                If PopupMenuBookmarks.Tag = 1 Then
                    RenameBookmarkToolStripMenuItem.Visible = True
                    RemakeThumbnailToolStripMenuItem.Visible = True
                    ShowMovieInfoToolStripMenuItem2.Visible = True
                    ShowMovieInfoToolStripMenuItem1.Text = "Show clip info"
                End If
                AddToPlaylistToolStripMenuItem.Enabled = True
                SetNewTimesToolStripMenuItem.Enabled = False
                ShowFullscreenThumbnailToolStripMenuItem1.Enabled = True
                SavePlaylistTom3uToolStripMenuItem.Enabled = True
                ShowFullscreenThumbnailToolStripMenuItem1.Enabled = True
                ChangePositionInPlaylistToolStripMenuItem.Enabled = True
                DeleteFromToolStripMenuItem.Enabled = True
                DeleteFromToolStripMenuItem.Text = "Remove from playlist"
            End If
        Else
            ' Clip view: restores the items that the playlist branch hides and hides the
            ' playlist-only ones.
            RenameBookmarkToolStripMenuItem.Visible = True
            RemakeThumbnailToolStripMenuItem.Visible = True
            SavePlaylistTom3uToolStripMenuItem.Visible = False
            ChangePositionInPlaylistToolStripMenuItem.Visible = False

            ' The clips-only view and the normal clip view differ only when Tag is 0, where
            ' show-info is disabled for the clips-only view. With a selection, both views have the
            ' same item states.
            If g_VideoClipvideoProps.checksum = "EZFPSHOWCLIPS" Then
                If PopupMenuBookmarks.Tag = 0 Then
                    ShowMovieInfoToolStripMenuItem1.Enabled = False
                    RemakeThumbnailToolStripMenuItem.Enabled = False
                    RenameBookmarkToolStripMenuItem.Enabled = False
                    DeleteFromToolStripMenuItem.Enabled = False
                    ShowFullscreenThumbnailToolStripMenuItem1.Enabled = False
                    AddToFavoritesToolStripMenuItem2.Enabled = False
                    SetNewTimesToolStripMenuItem.Enabled = False
                    AddToPlaylistToolStripMenuItem.Enabled = True
                ElseIf getNumberOfSelectedClips() > 1 Then
                    ShowMovieInfoToolStripMenuItem1.Enabled = True
                    RemakeThumbnailToolStripMenuItem.Enabled = False
                    RenameBookmarkToolStripMenuItem.Enabled = False
                    DeleteFromToolStripMenuItem.Enabled = True
                    ShowFullscreenThumbnailToolStripMenuItem1.Enabled = False
                    AddToFavoritesToolStripMenuItem2.Enabled = True
                    SetNewTimesToolStripMenuItem.Enabled = False
                    AddToPlaylistToolStripMenuItem.Enabled = True
                    DeleteFromToolStripMenuItem.Text = "Delete clips"
                Else
                    BookmarkPlayVideo.Enabled = True
                    BookmarkPlayVideoWith.Enabled = True
                    DeleteFromToolStripMenuItem.Enabled = True
                    RemakeThumbnailToolStripMenuItem.Enabled = True
                    ShowMovieInfoToolStripMenuItem1.Enabled = True
                    ShowMovieInfoToolStripMenuItem1.Text = "Show clip info"
                    AddToFavoritesToolStripMenuItem2.Enabled = True
                    ChangePositionInPlaylistToolStripMenuItem.Enabled = False
                    RenameBookmarkToolStripMenuItem.Enabled = True
                    AddToPlaylistToolStripMenuItem.Enabled = True
                    ShowFullscreenThumbnailToolStripMenuItem1.Enabled = True
                    SetNewTimesToolStripMenuItem.Enabled = False
                    DeleteFromToolStripMenuItem.Text = "Delete clip"
                End If
            ElseIf PopupMenuBookmarks.Tag = 0 Then
                ShowMovieInfoToolStripMenuItem1.Enabled = True
                RemakeThumbnailToolStripMenuItem.Enabled = False
                RenameBookmarkToolStripMenuItem.Enabled = False
                DeleteFromToolStripMenuItem.Enabled = False
                ShowFullscreenThumbnailToolStripMenuItem1.Enabled = False
                AddToFavoritesToolStripMenuItem2.Enabled = False
                SetNewTimesToolStripMenuItem.Enabled = False
                AddToPlaylistToolStripMenuItem.Enabled = True
            ElseIf getNumberOfSelectedClips() > 1 Then
                ShowMovieInfoToolStripMenuItem1.Enabled = True
                RemakeThumbnailToolStripMenuItem.Enabled = False
                RenameBookmarkToolStripMenuItem.Enabled = False
                DeleteFromToolStripMenuItem.Enabled = True
                ShowFullscreenThumbnailToolStripMenuItem1.Enabled = False
                AddToFavoritesToolStripMenuItem2.Enabled = True
                SetNewTimesToolStripMenuItem.Enabled = False
                AddToPlaylistToolStripMenuItem.Enabled = True
                DeleteFromToolStripMenuItem.Text = "Delete clips"
            Else
                BookmarkPlayVideo.Enabled = True
                BookmarkPlayVideoWith.Enabled = True
                DeleteFromToolStripMenuItem.Enabled = True
                RemakeThumbnailToolStripMenuItem.Enabled = True
                ShowMovieInfoToolStripMenuItem1.Enabled = True
                ShowMovieInfoToolStripMenuItem1.Text = "Show clip info"
                AddToFavoritesToolStripMenuItem2.Enabled = True
                ChangePositionInPlaylistToolStripMenuItem.Enabled = False
                RenameBookmarkToolStripMenuItem.Enabled = True
                AddToPlaylistToolStripMenuItem.Enabled = True
                ShowFullscreenThumbnailToolStripMenuItem1.Enabled = True
                SetNewTimesToolStripMenuItem.Enabled = False
                DeleteFromToolStripMenuItem.Text = "Delete clip"
            End If
        End If

        ' Tag menus are built in mode 5 for the clips page and mode 0 otherwise. Clearing
        ' isClipItemContextMenu makes the next opening count as a background click unless
        ' showBookmarkMenu runs again.
        g_TagMenuStrip.doBuildTagMenuItems(AddTagsClipsAndPlaylistToolStripMenuItem, If(bShowingVideoClips, 5, 0))
        isClipItemContextMenu = False

    End Sub

#End Region


End Class

#End Region
