Imports System.IO
Imports System.Text
Imports System.Data.SqlServerCe
Imports System.Drawing.Imaging
Imports Microsoft.Win32

''' <summary>
''' Playlists, video clips (bookmarks), video scenes and the state of the players: the built-in
''' player (engine 2 Windows Media Player, engine 3 mplayer), an external player or a custom one.
''' </summary>
Partial Module module2

#Region "Variables"

    ''' <summary>Engine of the built-in player: 2 Windows Media Player ("ezfpmediaplayer" config), 3 mplayer.</summary>
    Public Enum EZFPMediaPlayerVersions
        version1x2x = 2
        version3 = 3
    End Enum

    ''' <summary>Steps of hiding the player controls in full screen (frmMain.Timer1_Tick).</summary>
    Public Enum ezfpPlayerCommands
        none = 0
        hideControlsStart = 1
        hideControlsWait = 2
        hideControlsEnd = 3
    End Enum

    ''' <summary>Command waiting for the mplayer engine (v3MediaPlayerCommand).</summary>
    Public Enum mediaPlayerCommand
        none = 0
        setNewPosition = 5
    End Enum

    ''' <summary>Actions of the player's mouse buttons and hotkeys (frmEmbeddedWMP.doMouseButtonAction).</summary>
    Public Enum FullScreenToggleMouseClickActions
        backwards5 = 1
        fwds5 = 2
        fwds30 = 3
        doMute = 4
        volup = 5
        voldown = 6
        doPlayPause = 7
        doPrevMovie = 8
        doNextMovie = 9
        showEVSearch = 10
        gotoStart = 11
        setHotStartPoint = 12
        setHotEndPoint = 13
        miniEnable = 14
        showGIFcreator = 15
        showCLIPcreator = 16
        showPLAYLISTmanager = 17
        addMarker = 18
        showMP3creator = 19
    End Enum

    ''' <summary>Paging of the playlist page: 50 entries a page (init_playlistParams).</summary>
    Public Class ezfpPlaylistParams
        Public currentPage As Integer = 0
        Public totalPages As Integer = 0
        Public totalItems As Integer = 0
        Public totalItemsPerPage As Integer = 50
        Public isFullyLoaded As Boolean = False
    End Class

    ''' <summary>Move of one playlist entry (doRepositionClipInPlaylistEvent); positions are 1-based.</summary>
    Public Class ezfpClipPositionParams
        Public clipID As Integer = -1
        Public playlistID As Integer = -1
        Public currentposition As Integer = 0
        Public newposition As Integer = 0
    End Class

    ''' <summary>Position of the mplayer engine in seconds, and the position a setNewPosition command seeks to.</summary>
    Public Class ezfpV3MediaPlayerParams
        Public currentPosition As Double = 0
        Public setnewPosition As Integer = 0
    End Class

    Public g_PlaylistParams As New ezfpPlaylistParams
    ''' <summary>Pages of the playlist shown, keyed by page number (page 1 is key 1).</summary>
    Public g_PlaylistCache As New Dictionary(Of Integer, playlistCacheObject)
    ''' <summary>Name (videoplaylists.description) of the playlist shown.</summary>
    Public currentplaylist As String = ""
    ''' <summary>1 thumbnails, 2 details (config "playlistpageview").</summary>
    Public playlistPageView As Integer = 1
    ''' <summary>1 thumbnails, 2 details (config "clipspageview").</summary>
    Public clipsPageView As Integer = 1
    Public bShowingPlaylist As Boolean = False
    Public bShowingVideoClips As Boolean = False
    ''' <summary>The player lists the clips of the video it plays, not a clip page.</summary>
    Public bShowingClipsForVideoOnly As Boolean = False
    ''' <summary>Key in g_ezfpVideoObject of the clip clicked last, -1 when none.</summary>
    Public selectedVideoClipKey As Integer = -1
    ''' <summary>Key in g_ezfpVideoObject of the clip playing, -1 when none.</summary>
    Public playingVideoClipKey As Integer = -1
    ''' <summary>The video whose clips are shown; checksum "EZFPSHOWCLIPS" marks the page of all clips.</summary>
    Public g_VideoClipvideoProps As New videoProps
    Public g_clipPositionParams As New ezfpClipPositionParams
    ''' <summary>Folder of the clip thumbnails (ends with a backslash): &lt;clip id&gt;.jpg and thumb_&lt;clip id&gt;.jpg.</summary>
    Public ezfpVideoClipFolder As String = ""

    ''' <summary>Video of the scenes panel, -1 when none.</summary>
    Public g_VideoSceneID As Integer = -1
    ''' <summary>Full path and name of the video of the scenes panel.</summary>
    Public g_VideoSceneName As String = ""
    Public g_VideoScenesMultipleProcessing As Boolean = False
    Public g_VideoScenesCanceled As Boolean = False
    ''' <summary>The scene video cannot be read; the panel shows the empty page.</summary>
    Public g_VideoSceneVidErr As Boolean = False
    Public g_FastVideoSceneGenerator As Boolean = False
    Public g_ezfpVideoSceneWidth As Integer = 160
    Public g_ezfpVideoSceneheight As Integer = 90
    ''' <summary>Scenes of the page built last, keyed by second.</summary>
    Public g_ezfpVideoScenesMain As New Dictionary(Of Integer, ezfpVideoSceneParams)
    ''' <summary>Copy of g_ezfpVideoScenesMain for the player's scenes panel.</summary>
    Public g_ezfpVideoScenesPlayer As New Dictionary(Of Integer, ezfpVideoSceneParams)
    ''' <summary>Cleared while the pointer is over the scenes page.</summary>
    Public allowVideoSceneHighlight As Boolean = True

    ''' <summary>Row of the video in the built-in player.</summary>
    Public g_EZFPPlayerVideo As New List(Of movies)
    Public EZFPMediaPlayerVersion As Integer = EZFPMediaPlayerVersions.version1x2x
    Public EZFP_WMP_INSTALLED As Boolean = (getWMPVersion().Length > 0)
    ''' <summary>Texts of the engine list in the player options; the icons are saved under these names.</summary>
    Public EZFPDefaultPlayer As String = "default"
    Public EZFPMPlayer As String = "Mplayer plugin"
    Public playingExternalMediaPlayer As Boolean = False
    Public playingInternalMediaPlayer As Boolean = False
    ''' <summary>Process of the external or custom player.</summary>
    Public myVidProc As Process
    ''' <summary>Window of the player: the external process or the built-in player control.</summary>
    Public hWndVidPlayer As IntPtr = IntPtr.Zero
    ''' <summary>Range of the clip playing, in seconds (0 and 0 for a whole video).</summary>
    Public playerStartTime As Integer = 0
    Public playerStopTime As Integer = 0
    Public g_ezfpShowOverlayMessage As Boolean = True

    Public v3MediaPlayerCommand As mediaPlayerCommand = mediaPlayerCommand.none
    Public v3MediaPlayerCommandParams As New ezfpV3MediaPlayerParams
    Private ezfpMPlayerProcess As Process
    Private ezfpMPlayerCommandThread As Threading.Thread

    ''' <summary>mplayer lists of demuxers and codecs (frmMain.bgwMPlayerSettings), cached in mplayer.bin.</summary>
    Public g_MPlayerSettings As New MPlayerSettings
    ''' <summary>Custom players (customplayersettings) keyed by exe name.</summary>
    Public g_customVideoPlayerSettings As New Dictionary(Of String, customVideoPlayerSettings)

    ''' <summary>Menu texts of the video tools, indexed by VideoTools / VideoToolType.</summary>
    Public EZFP_VIDEO_TOOL_DESCRIPTIONS() As String = {"Take screenshot", "Trim video", "Change video speed", "Create contact sheet", "Combine videos", "Create animated GIF", "Video queue", "Settings..."}

#End Region

#Region "Playlists"

    Public Function getTotalPlaylistClipCount(ByVal playlist As String) As Integer
        Return getRecordCountBySQL("videoplaylists", "description = '" & Replace(playlist, "'", "''") & "'")
    End Function

    ''' <summary>
    ''' Renumbers the positions of the playlist 1, 2, 3... in their present order, so deleted or
    ''' inserted entries leave no gaps.
    ''' </summary>
    Public Sub doReoderPlaylistItems(ByVal playlist As String, Optional ByVal showStatus As Boolean = True)
        If playlist.Trim.Length = 0 Then Exit Sub
        If showStatus Then frmMain.displayStatus("Reordering " & playlist & "...")
        Try
            Dim ids As New List(Of Integer)
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT ID FROM videoplaylists WHERE description = @description ORDER BY position ASC, ID ASC", conn)
                    cmd.Parameters.Add("@description", SqlDbType.NVarChar, 255).Value = playlist
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read
                            ids.Add(CInt(rdr("ID")))
                        End While
                    End Using
                End Using
                For i As Integer = 0 To ids.Count - 1
                    execSQLOnConnection("UPDATE videoplaylists SET position = @0 WHERE ID = @1", conn, i + 1, ids(i))
                Next
            End Using
        Catch ex As Exception
        End Try
        If showStatus Then frmMain.displayStatus("")
    End Sub

    ''' <summary>
    ''' The playlists holding a video (mediaTypes.movie, whole video) or a clip (mediaTypes.clips)
    ''' as links; a click on one opens that playlist.
    ''' </summary>
    Public Function doGetPlaylistDescriptionByID(ByVal ID As Integer, ByVal mtype As Integer) As String
        Dim sb As New StringBuilder
        Try
            Dim sql As String = If(mtype = mediaTypes.clips,
                                   "SELECT DISTINCT description FROM videoplaylists WHERE bookmarkid = @id ORDER BY description",
                                   "SELECT DISTINCT description FROM videoplaylists WHERE videoid = @id AND bookmarkid = 0 ORDER BY description")
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand(sql, conn)
                    cmd.Parameters.Add("@id", SqlDbType.Int).Value = ID
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read
                            Dim playlist As String = "" & rdr("description").ToString
                            If playlist.Length > 0 Then
                                If sb.Length > 0 Then sb.Append(", ")
                                sb.Append("<span class='mediaitemtextlink mediaitemlayout ezfpvplaylists' title=""show playlist: " & System.Net.WebUtility.HtmlEncode(playlist) & """>" & System.Net.WebUtility.HtmlEncode(playlist) & "</span>")
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return sb.ToString
    End Function

    ''' <summary>ID of the videoplaylists row of a clip in a playlist, -1 when the clip is not in it.</summary>
    Public Function doGetPlaylistIDByClipID(ByVal clipID As Integer, ByVal playlist As String) As Integer
        Try
            Dim ids As List(Of Integer) = db.ExecuteStoreQuery(Of Integer)("SELECT ID FROM videoplaylists WHERE bookmarkid = {0} AND description = {1}", clipID, playlist).ToList
            If ids.Count > 0 Then Return ids(0)
        Catch ex As Exception
        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Removes a deleted clip from every playlist and renumbers those playlists. True when a
    ''' playlist changed.
    ''' </summary>
    Public Function doDeleteClipFromPlaylist(ByVal clipID As Integer) As Boolean
        Dim playlists As New List(Of String)
        Try
            playlists = db.ExecuteStoreQuery(Of String)("SELECT DISTINCT description FROM videoplaylists WHERE bookmarkid = {0}", clipID).ToList
        Catch ex As Exception
        End Try
        If ExecSQL("DELETE FROM videoplaylists WHERE bookmarkid = {0}", clipID) = 0 Then Return False
        For Each playlist As String In playlists
            If Not IsNothing(playlist) Then doReoderPlaylistItems(playlist, False)
        Next
        Return True
    End Function

    ''' <summary>
    ''' save writes the positions of the playlist shown as they are now; clearSelection drops the
    ''' selection of the playlist and clip entries.
    ''' </summary>
    Public Sub savePlaylistItems(ByVal save As Boolean, ByVal clearSelection As Boolean)
        If save AndAlso bShowingPlaylist AndAlso currentplaylist.Length > 0 Then
            doReoderPlaylistItems(currentplaylist, False)
        End If
        If clearSelection AndAlso (bShowingPlaylist Or bShowingVideoClips) Then
            Try
                frmMain.unSelectAllClips(False)
            Catch ex As Exception
            End Try
        End If
    End Sub

#End Region

#Region "Clips"

    Public Function hasVideoClips(ByVal ID As Integer) As Boolean
        Return getRecordCountBySQL("videoclips", "videoid = " & ID) > 0
    End Function

    ''' <summary>
    ''' The clip previews of a video in the video list: prefix "bm_" on the thumbnail page, "bmg_"
    ''' in the grid. toggleBookmarkFlag refills and shows the span later by this id.
    ''' </summary>
    Public Function doGetVideoClipPreviewHTML(ByVal vidClips As String, ByVal prefix As String, ByVal ID As Integer, ByVal bookmarks As String, ByVal isThumbnailView As Boolean) As String
        Dim bVisible As Boolean = (bookmarks = "1" AndAlso vidClips.Trim.Length > 0)
        Return "<span id='" & prefix & ID & "' class='ezfp-clippreview" & If(isThumbnailView, "", " ezfp-clippreview-grid") & "' style='visibility:" & If(bVisible, "visible", "hidden") & ";'>" & vidClips & "</span>"
    End Function

    ''' <summary>The "edit tags"/"edit cast" link of a clip or playlist entry; the page script opens its info.</summary>
    Public Function doCreateEditTagsViaInfoForClips(ByVal dataAttributes As String, ByVal title As String, ByVal label As String) As String
        Return "<span " & dataAttributes & " class='mediaitemtextlink ezfp-edit-tags-clips' title='" & If(title.Length > 0, title, label) & "'>" & label & "</span>"
    End Function

    ''' <summary>Width and height of a new clip thumbnail: the video thumbnail size, halved unless detailed bookmarks are on.</summary>
    Private Sub getClipThumbnailSize(ByRef width As Integer, ByRef height As Integer)
        Try
            width = CInt(frmSettings.txtVidThumbWidth.Text / If(frmSettings.chkBookmarkDetail.Checked, 1, 2))
            height = CInt(frmSettings.txtVidThumbHeight.Text / If(frmSettings.chkBookmarkDetail.Checked, 1, 2))
        Catch ex As Exception
            width = 160
            height = 90
        End Try
    End Sub

    ''' <summary>
    ''' Writes src scaled to width (height 0 keeps the proportions) as a JPEG to dst. The image is
    ''' read through a stream so the source file is not held.
    ''' </summary>
    Private Function doSaveResizedImage(ByVal src As String, ByVal dst As String, ByVal width As Integer, ByVal height As Integer) As Boolean
        Try
            Dim bmp As Bitmap
            Using fs As New FileStream(src, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Using img As Image = Image.FromStream(fs)
                    If width <= 0 Then width = img.Width
                    If height <= 0 Then height = CInt(img.Height * (width / img.Width))
                    bmp = New Bitmap(width, height)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        g.DrawImage(img, 0, 0, width, height)
                    End Using
                End Using
            End Using
            Using bmp
                If File.Exists(dst) Then File.Delete(dst)
                bmp.Save(getNativePath(dst), ImageFormat.Jpeg)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Takes a frame of a video at props.starttime with ffmpeg: the full frame goes to
    ''' thumb_&lt;name&gt; beside thumbFile, and thumbFile gets it at props.width x props.height.
    ''' The video is videoname, or else the video whose clips are shown.
    ''' </summary>
    Public Sub genSnapshotThumb(ByVal thumbFile As String, ByVal props As vthumbnailProps, Optional ByVal overwrite As Boolean = False, Optional ByVal showError As Boolean = False, Optional ByVal videoname As String = "")
        Dim bOK As Boolean = False
        Try
            If videoname.Length = 0 Then videoname = g_VideoClipvideoProps.fullpath & g_VideoClipvideoProps.fileName
            If File.Exists(thumbFile) And Not overwrite Then Exit Sub
            Dim fullFrame As String = Path.Combine(Path.GetDirectoryName(thumbFile), "thumb_" & Path.GetFileName(thumbFile))
            If Not Directory.Exists(Path.GetDirectoryName(thumbFile)) Then Directory.CreateDirectory(Path.GetDirectoryName(thumbFile))
            KillOneFile(fullFrame)

            If File.Exists(videoname) Then
                Dim startInfo As New ProcessStartInfo()
                With startInfo
                    .FileName = EZFPThumbnailPreviewPath
                    .Arguments = "-loglevel quiet -y -ss " & convertSecondsToDuration(props.starttime) & " -i """ & getNativePath(videoname) & """ -f image2 -vframes 1 """ & getNativePath(fullFrame) & """"
                    .WindowStyle = ProcessWindowStyle.Hidden
                    .CreateNoWindow = True
                    .UseShellExecute = False
                End With
                Using p As Process = Process.Start(startInfo)
                    If Not p.WaitForExit(30000) Then p.Kill()
                End Using
                If File.Exists(fullFrame) Then
                    bOK = doSaveResizedImage(fullFrame, thumbFile, props.width, props.height)
                End If
            End If
        Catch ex As Exception
            bOK = False
        End Try
        If Not bOK And showError Then
            frmEZFPMessageBox.showEZFPMsgBox("Unable to create the clip thumbnail", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End If
    End Sub

    ''' <summary>
    ''' Takes the frame of a clip again at its start time. Unless bypassPageUpdate is set, the
    ''' image on the clip or playlist page is replaced.
    ''' </summary>
    Public Sub doRemakeVideoClipThumbnail(ByVal vobj As ezfpVideoObject, Optional ByVal bypassPageUpdate As Boolean = False, Optional ByVal showError As Boolean = False)
        If IsNothing(vobj) OrElse Not vobj.isclip Then Exit Sub
        Dim props As New vthumbnailProps
        getClipThumbnailSize(props.width, props.height)
        props.starttime = vobj.starttime
        genSnapshotThumb(ezfpVideoClipFolder & vobj.clipid & ".jpg", props, True, showError, vobj.videoname)
        If Not bypassPageUpdate Then
            Try
                frmMain.updateClipThumbnailOnPage(CStr(vobj.clipid), CStr(If(bShowingPlaylist, vobj.playlistid, vobj.clipid)), True)
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The image a clip or playlist tile shows. For a clip (isClip) this is thumbFile, made again
    ''' from its full frame when forced; EZFP_THUMBNAIL_NONE_LOCAL when it is missing. For a whole
    ''' video the video thumbnail is copied at tile size to clipThumbName.
    ''' </summary>
    Public Function resizeClipThumb(ByVal thumbFile As String, ByVal force As Boolean, ByVal clipThumbName As String, ByVal isClip As Boolean, ByVal isPreview As Boolean, ByVal videoname As String, ByVal videoid As Integer) As String
        Try
            If isClip Then
                If force And Not isPreview Then
                    Dim fullFrame As String = Path.Combine(Path.GetDirectoryName(thumbFile), "thumb_" & Path.GetFileName(thumbFile))
                    If File.Exists(fullFrame) Then
                        Dim w, h As Integer
                        getClipThumbnailSize(w, h)
                        doSaveResizedImage(fullFrame, thumbFile, w, h)
                    End If
                End If
                If File.Exists(thumbFile) Then Return thumbFile
                Return EZFP_THUMBNAIL_NONE_LOCAL
            End If

            If (thumbFile = "" OrElse Not File.Exists(thumbFile)) AndAlso videoname.Length > 0 AndAlso videoid > -1 Then
                thumbFile = g_VideoThumbnailTools.getVideoThumbnail(videoname, videoid, True, "")
            End If
            If thumbFile = "" OrElse Not File.Exists(thumbFile) Then Return EZFP_THUMBNAIL_NONE
            If clipThumbName.Length = 0 Then Return thumbFile
            If force OrElse Not File.Exists(clipThumbName) Then
                If Not doSaveResizedImage(thumbFile, clipThumbName, CInt(frmSettings.txtVidThumbWidth.Text * 0.8), 0) Then Return thumbFile
            End If
            Return clipThumbName
        Catch ex As Exception
            Return EZFP_THUMBNAIL_NONE_LOCAL
        End Try
    End Function

    ''' <summary>
    ''' Opens the thumbnail of a video in the picture viewer (frmMaxPic).
    ''' </summary>
    Public Sub viewVideoThumbnail(ByVal videoname As String, ByVal ID As Integer, Optional ByVal doAlphaFade As Boolean = False, Optional ByVal bNoBorder As Boolean = False, Optional ByVal isSheetOnly As Boolean = False)
        Dim thumb As String = g_VideoThumbnailTools.getVideoThumbnail(videoname, ID, True, "")
        If thumb.Trim.Length = 0 OrElse Not File.Exists(thumb) Then
            frmMain.doShowEZFPInformationMsg("No thumbnail for this video", 0, False, "", False, False)
            Exit Sub
        End If
        bShowingMax = True
        frmMaxPic.A_MaxPicIt(thumb, 0, doAlphaFade, "", bNoBorder, Nothing, ID, False, False, 1.0, Path.GetFileNameWithoutExtension(videoname), isSheetOnly)
    End Sub

    ''' <summary>
    ''' Opens the clip creator for a new video from clips: typ 2 clip to video, 3 MP3, 4 combine the
    ''' videos listed in temp\combine_videos.txt, 6 animated GIF. When isAutoRun the open clip
    ''' creator only takes the settings and runs them itself.
    ''' </summary>
    Public Sub doShowCreateVideoFromClipPopup(ByVal desc As String, ByVal st As Integer, ByVal et As Integer, ByVal videoEndTime As Integer, ByVal typ As Integer, ByVal videoCount As Integer, ByVal inVideoFilename As String, ByVal videolength As Integer, ByVal isAutoRun As Boolean)
        Dim wtitle As String = "Create video"
        Dim btnText As String = "Create video"
        Select Case typ
            Case 2
                wtitle = "Create video from clip"
            Case 3
                wtitle = "Extract audio to MP3"
                btnText = "Extract audio"
            Case 4
                wtitle = "Combine " & videoCount & " video" & If(videoCount = 1, "", "s")
                btnText = "Combine videos"
            Case 6
                wtitle = "Create animated GIF"
                btnText = "Create GIF"
        End Select
        ' The tools start at the video's own size (the GIF's width and height, the crop).
        Dim v As List(Of movies) = getVideosBySQLHelper("SELECT * FROM movies WHERE fullpath = {0} AND filename = {1}", splitFileAndPath(inVideoFilename, True), splitFileAndPath(inVideoFilename, False))
        frmClipCreator.setClipCreatorInfo(wtitle, desc, CStr(st), CStr(et), btnText, typ, inVideoFilename, If(v.Count > 0, v(0).width.GetValueOrDefault, 0), If(v.Count > 0, v(0).height.GetValueOrDefault, 0), False, videoEndTime, 0, videolength, isAutoRun)
        If Not isAutoRun Then
            frmClipCreator.ShowDialog(frmMain)
        End If
    End Sub

#End Region

#Region "Now playing"

    ''' <summary>Shows or hides the "NOW PLAYING" mark of currentMovieID on the video pages.</summary>
    Public Sub doToggleNowPlaying(ByVal show As Boolean)
        Try
            Dim js As String = "$('.ezfp-nowplaying').removeClass('ezfp-visible').text('');"
            If show Then
                js &= "$('#v" & currentMovieID & "_np').addClass('ezfp-visible').text('NOW PLAYING');"
                js &= "$('#vg" & currentMovieID & "_np').addClass('ezfp-visible').text('NOW PLAYING');"
            End If
            execJSScript(frmMain.WebBrowser1, js, False)
            If Not show Then
                execJSScript(frmMain.WebBrowser3, "$('.ezfp-nowplaying').removeClass('ezfp-visible').text('');", False)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Marks the clip or playlist entry playingVideoClipKey as playing, on the page and in the player.</summary>
    Public Sub doToggleClipNowPlayingById()
        Dim js As String = "$('.ezfp-nowplaying').removeClass('ezfp-visible').text('');"
        If playingVideoClipKey > -1 Then
            js &= "$('#vcitmplay" & playingVideoClipKey & "_np').addClass('ezfp-visible').text('NOW PLAYING');"
        End If
        Try
            execJSScript(frmMain.WebBrowser3, js, False)
            If frmEmbeddedWMP.Visible Then execJSScript(frmEmbeddedWMP.WebBrowser3, js, False)
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Playing"

    ''' <summary>Loads the movies row of the video the player gets (g_EZFPPlayerVideo).</summary>
    Public Sub populateEZFPPlayerVideoProps(ByVal movieID As String)
        If IsNumeric(movieID) Then
            g_EZFPPlayerVideo = getVideosBySQLHelper("SELECT * FROM movies WHERE ID = {0}", CInt(movieID))
        Else
            g_EZFPPlayerVideo = New List(Of movies)
        End If
    End Sub

    ''' <summary>Plays a random video of the list (mouse in the top left corner).</summary>
    Public Sub doPlayRandom()
        frmMain.doPlayVideo(True, False, -1, False)
    End Sub

    ''' <summary>Plays a random favorite: a video rated at least the favorite rating (mouse in the top right corner).</summary>
    Public Sub doPlayFavorite()
        Try
            Dim minRating As Integer = CInt(CDbl(frmSettings.cmboFavRating.Text) * 2)
            Dim favs As List(Of movies) = getVideosBySQLHelper("SELECT * FROM movies WHERE rating >= {0}", minRating)
            If favs.Count = 0 Then
                frmMain.doShowEZFPInformationMsg("No favorite videos", 0, False, "", False, False)
                Exit Sub
            End If
            Dim v As movies = favs(New Random().Next(favs.Count))
            frmMain.Playit(CStr(v.ID), v.fullpath & v.filename)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Stops what plays: the external or custom player process, the mplayer engine and the
    ''' built-in player, which is also closed when closePlayer is set.
    ''' </summary>
    Public Sub KillVidProcess(Optional ByVal closePlayer As Boolean = True)
        Try
            If Not IsNothing(myVidProc) AndAlso Not myVidProc.HasExited Then
                myVidProc.Kill()
                myVidProc.WaitForExit(2000)
                hWndVidPlayer = IntPtr.Zero
            End If
        Catch ex As Exception
        End Try
        playingExternalMediaPlayer = False
        doKillMplayerProcess()
        Try
            If frmEmbeddedWMP.Visible Then
                frmEmbeddedWMP.doEZFPPlayerStop(True)
                If closePlayer Then frmEmbeddedWMP.Hide()
            End If
        Catch ex As Exception
        End Try
        playingInternalMediaPlayer = False
        doToggleNowPlaying(False)
    End Sub

    ''' <summary>
    ''' Stops the video playing (stopPlaying), for instance before its file is read again, and/or
    ''' plays the video selected in the view shown (play).
    ''' </summary>
    Public Sub playCurrentView(ByVal play As Boolean, ByVal stopPlaying As Boolean)
        If stopPlaying Then KillVidProcess(False)
        If play Then
            If bShowingVideoClips Or bShowingPlaylist Then
                If g_ezfpVideoObject.ContainsKey(selectedVideoClipKey) Then
                    With g_ezfpVideoObject(selectedVideoClipKey)
                        frmMain.playVideoChapter(.videoid, If(.isclip, .clipid, -1), If(bShowingPlaylist, 1, 0))
                    End With
                End If
            Else
                frmMain.doPlayVideo(False, False, -1, False)
            End If
        End If
    End Sub

    ''' <summary>Switches the engine of the built-in player (2 or 3); leaving engine 3 ends mplayer.</summary>
    Public Sub doToggleEZFPMediaPlayerVersion(ByVal version As Integer)
        EZFPMediaPlayerVersion = version
        If version <> EZFPMediaPlayerVersions.version3 Then doKillMplayerProcess()
    End Sub

    ''' <summary>Version of Windows Media Player, "" when it is not installed.</summary>
    Public Function getWMPVersion() As String
        Try
            If Environment.SystemDirectory.Length > 0 AndAlso File.Exists(Path.Combine(Environment.SystemDirectory, "wmp.dll")) Then
                Return FileVersionInfo.GetVersionInfo(Path.Combine(Environment.SystemDirectory, "wmp.dll")).FileVersion
            End If
            Dim v As Object = Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\MediaPlayer\PlayerUpgrade", "PlayerVersion", Nothing)
            If Not IsNothing(v) Then Return v.ToString
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>Extension (".mp4") of the video selected in the clip, playlist or video list.</summary>
    Public Function getCurrentItemExtension() As String
        Try
            If bShowingVideoClips Or bShowingPlaylist Then
                If g_ezfpVideoObject.ContainsKey(selectedVideoClipKey) Then Return LCase(Path.GetExtension(g_ezfpVideoObject(selectedVideoClipKey).videoname))
            ElseIf g_videoSelectedParams.Count > 0 Then
                Return LCase(Path.GetExtension(g_videoSelectedParams.Values(0).filename))
            End If
        Catch ex As Exception
        End Try
        Return ""
    End Function

#End Region

#Region "Custom players"

    ''' <summary>
    ''' Reads customplayersettings into g_customVideoPlayerSettings with the players' icons, and
    ''' refills the players list of the settings, selecting selectExebyName.
    ''' </summary>
    Public Sub doLoadCustomMediaPlayerSettings(Optional ByVal selectExebyName As String = "")
        g_customVideoPlayerSettings.Clear()
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT * FROM customplayersettings ORDER BY mediaplayername", conn)
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        While rdr.Read
                            Dim cvp As New customVideoPlayerSettings
                            cvp.mediaplayername = "" & rdr("mediaplayername").ToString
                            cvp.exename = "" & rdr("exename").ToString
                            cvp.commandline = "" & rdr("commandline").ToString
                            cvp.clipcommandline = "" & rdr("clipcommandline").ToString
                            cvp.instancetype = "" & rdr("instancetype").ToString
                            cvp.hotkey = "" & rdr("hotkey").ToString
                            cvp.active = If(IsDBNull(rdr("active")), 0, CInt(rdr("active")))
                            If cvp.exename.Length > 0 AndAlso Not g_customVideoPlayerSettings.ContainsKey(cvp.exename) Then
                                g_customVideoPlayerSettings.Add(cvp.exename, cvp)
                            End If
                        End While
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try

        For Each cvp As customVideoPlayerSettings In g_customVideoPlayerSettings.Values
            Try
                If Not frmSettings.imlVideoPlayers.Images.ContainsKey(cvp.exename) Then
                    Dim icon As Image = GetShellIconAsImage(cvp.exename)
                    If Not IsNothing(icon) Then frmSettings.imlVideoPlayers.Images.Add(cvp.exename, icon)
                End If
                If frmSettings.imlVideoPlayers.Images.ContainsKey(cvp.exename) Then
                    cvp.playerIcon = frmSettings.imlVideoPlayers.Images(cvp.exename)
                End If
            Catch ex As Exception
            End Try
        Next

        Try
            frmSettings.doInitCustomMediaPlayerUI(selectExebyName)
        Catch ex As Exception
        End Try
        If Not IsNothing(frmMain.g_PlayVideoMenuStrip) Then frmMain.g_PlayVideoMenuStrip.customVideoPlayerSettingsChanged = True
    End Sub

    Public Sub doInsertCustomPlayerSetting(ByVal active As Boolean, ByVal mediaplayername As String, ByVal exename As String, ByVal clipcommandline As String, ByVal instancetype As String)
        ExecSQL("INSERT INTO customplayersettings (mediaplayername, exename, commandline, clipcommandline, instancetype, hotkey, active) VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6})",
                mediaplayername, exename, "", clipcommandline, instancetype, "", If(active, 1, 0))
    End Sub

    Public Function doesCustomPlayerExist(ByVal exename As String) As Boolean
        Return getRecordCountBySQL("customplayersettings", "exename = '" & Replace(exename, "'", "''") & "'") > 0
    End Function

    ''' <summary>
    ''' The clip command line a known player understands (see the help of the players list):
    ''' start and end times as its own options, or "asx"/"m3u" playlist files.
    ''' </summary>
    Public Function doCustomMediaPlayerVideoClipParamHelper(ByVal exename As String) As String
        Select Case LCase(Path.GetFileNameWithoutExtension(exename))
            Case "vlc"
                Return "--start-time=[start] --stop-time=[end]"
            Case "mpc-hc", "mpc-hc64", "mpc-be", "mpc-be64", "mplayerc"
                Return "/start [startm]"
            Case "potplayer", "potplayermini", "potplayermini64", "potplayer64"
                Return "/seek=[startd]"
            Case "mpv"
                Return "--start=[start] --end=[end]"
            Case "mplayer", "smplayer"
                Return "-ss [start]"
            Case "wmplayer"
                Return "asx"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' A column (commandline, clipcommandline, instancetype, hotkey...) of the custom player
    ''' matchexename, or of the player chosen in the settings when it is blank.
    ''' </summary>
    Public Function doGetSelectedCustomPlayerParam(ByVal param As String, ByVal matchexename As String) As String
        Dim exename As String = If(matchexename.Trim.Length > 0, matchexename, frmSettings.txtCustomVideoPlayer.Text)
        Select Case LCase(param)
            Case "mediaplayername", "commandline", "clipcommandline", "instancetype", "hotkey"
            Case Else
                Return ""
        End Select
        Try
            Dim vals As List(Of String) = db.ExecuteStoreQuery(Of String)("SELECT " & LCase(param) & " FROM customplayersettings WHERE exename = {0}", exename).ToList
            If vals.Count > 0 AndAlso Not IsNothing(vals(0)) Then Return vals(0)
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Adds to the "play with" menu the programs Windows associates with the extension (items
    ''' "SYS:n", n the index of their command line in g_AssociatedFile), leaving out the custom
    ''' players (exenames) and this program, and "Choose program..." ("SYS:CHOOSE").
    ''' </summary>
    Public Sub buildVideoFileAssociationMenu(ByRef menu As CustomizableContextMenuStrip, ByVal exenames As Collection, ByVal ext As String)
        g_AssociatedFile.Clear()
        Dim commands As New List(Of String)
        Try
            If ext.Length > 0 Then
                Dim progids As New List(Of String)
                Dim dflt As Object = Registry.GetValue("HKEY_CLASSES_ROOT\" & ext, "", Nothing)
                If Not IsNothing(dflt) AndAlso dflt.ToString.Length > 0 Then progids.Add(dflt.ToString)
                Using k As RegistryKey = Registry.ClassesRoot.OpenSubKey(ext & "\OpenWithProgids")
                    If Not IsNothing(k) Then progids.AddRange(k.GetValueNames)
                End Using
                For Each progid As String In progids
                    Dim cmd As Object = Registry.GetValue("HKEY_CLASSES_ROOT\" & progid & "\shell\open\command", "", Nothing)
                    If Not IsNothing(cmd) AndAlso Not commands.Contains(cmd.ToString) Then commands.Add(cmd.ToString)
                Next
                Using k As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\FileExts\" & ext & "\OpenWithList")
                    If Not IsNothing(k) Then
                        For Each n As String In k.GetValueNames
                            If n.Length = 1 Then
                                Dim cmd As Object = Registry.GetValue("HKEY_CLASSES_ROOT\Applications\" & k.GetValue(n).ToString & "\shell\open\command", "", Nothing)
                                If Not IsNothing(cmd) AndAlso Not commands.Contains(cmd.ToString) Then commands.Add(cmd.ToString)
                            End If
                        Next
                    End If
                End Using
            End If
        Catch ex As Exception
        End Try

        For Each cmd As String In commands
            ' Only commands that start with a quoted .exe can be started by PlayVideoCustom_OnClick.
            If Not cmd.StartsWith("""") OrElse InStr(cmd, ".exe""") = 0 Then Continue For
            Dim exe As String = Mid(cmd, 2, InStr(cmd, ".exe" & Chr(34)) + 2)
            If exenames.Contains(exe) OrElse LCase(Path.GetFileName(exe)) = "eazyflixpix.exe" Then Continue For
            Dim itemtext As String = Path.GetFileNameWithoutExtension(exe)
            Try
                If File.Exists(exe) Then
                    Dim fvi As FileVersionInfo = FileVersionInfo.GetVersionInfo(exe)
                    If Not IsNothing(fvi.FileDescription) AndAlso fvi.FileDescription.Trim.Length > 0 Then itemtext = fvi.FileDescription.Trim
                End If
            Catch ex As Exception
            End Try
            g_AssociatedFile.Add(cmd)
            Dim m As ToolStripItem = menu.Items.Add(itemtext, GetShellIconAsImage(exe), New EventHandler(AddressOf frmMain.PlayVideoCustom_OnClick))
            m.Tag = "SYS:" & (g_AssociatedFile.Count - 1)
            m.ToolTipText = exe
            m.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
            m.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
            setMenuIconAppearance(m)
        Next

        Dim c As ToolStripItem = menu.Items.Add("Choose program...", Nothing, New EventHandler(AddressOf frmMain.PlayVideoCustom_OnClick))
        c.Tag = "SYS:CHOOSE"
        c.ForeColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        c.BackColor = ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        setMenuIconAppearance(c)
    End Sub

#End Region

#Region "mplayer engine"

    ''' <summary>mplayer of the player: the plugin folder's copy ("useprogrammplayerpath" X) or the "mplayerpath" setting.</summary>
    Public Function getMPlayerPath() As String
        If getConfigValueByParam("useprogrammplayerpath") = "X" Then
            Return LocalAppDataFolder & "\plugins\mplayer\mplayer.exe"
        End If
        Return getConfigValueByParam("mplayerpath")
    End Function

    ''' <summary>
    ''' Sets up mplayer for the player: the copy in the plugin folder, or else the mplayer found
    ''' on the system path. The result is stored in "mplayerpath".
    ''' </summary>
    Public Sub doValidateMPlayerPlugin(ByVal showStatus As Boolean)
        If showStatus Then frmMain.displayStatus("Installing MPlayer...", False, -1, False)
        Dim pluginPath As String = LocalAppDataFolder & "\plugins\mplayer\mplayer.exe"
        Dim found As String = ""
        Dim useplugin As Boolean = File.Exists(pluginPath)
        If useplugin Then
            found = pluginPath
        Else
            For Each dir As String In Split("" & Environment.GetEnvironmentVariable("PATH"), Path.PathSeparator)
                If dir.Trim.Length = 0 Then Continue For
                For Each exe As String In {"mplayer", "mplayer.exe"}
                    If File.Exists(Path.Combine(dir, exe)) Then
                        found = Path.Combine(dir, exe)
                        Exit For
                    End If
                Next
                If found.Length > 0 Then Exit For
            Next
        End If

        If found.Length > 0 Then
            setConfigValueByParam("mplayerpath", found, Nothing, False, False)
            setConfigValueByParam("useprogrammplayerpath", If(useplugin, "X", ""), Nothing, False, False)
            Try
                If useplugin Then
                    frmAdvancedVideoSettings.rbMPlayerPath1.Checked = True
                Else
                    frmAdvancedVideoSettings.rbMPlayerPath2.Checked = True
                End If
            Catch ex As Exception
            End Try
        ElseIf showStatus Then
            frmEZFPMessageBox.showEZFPMsgBox("MPlayer could not be installed", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix")
        End If
    End Sub

    ''' <summary>
    ''' Reads the demuxers and codecs of mplayer into g_MPlayerSettings (frmMain.bgwMPlayerSettings,
    ''' which fills the advanced settings) and caches them. resetCache reads mplayer again instead
    ''' of the cache. Without mplayer (nor its cache) the worker fills the saved settings all the
    ''' same, and the lists with their "(none)" rows.
    ''' </summary>
    Public Sub doLoadMPlayerSettings(ByVal resetCache As Boolean)
        Dim mplayerPath As String = getMPlayerPath()
        If resetCache Then KillOneFile(ezfpCacheFolder & "\mplayer.bin")
        With frmMain.bgwMPlayerSettings
            If .IsBusy Then Exit Sub
            .RunWorkerAsync(mplayerPath)
            Do While .IsBusy
                DoEvents(False)
            Loop
        End With
        If Not IsNothing(g_MPlayerSettings.mplayer_demuxer) AndAlso g_MPlayerSettings.mplayer_demuxer.Count > 0 AndAlso Not File.Exists(ezfpCacheFolder & "\mplayer.bin") Then
            doSetMPlayerSettingsCache()
        End If
    End Sub

    ''' <summary>Demuxer, video and audio codec of the advanced settings of a file or an extension (videosettings.item).</summary>
    Public Function getAdvancedVideoSettingsByMedia(ByVal media As String) As advancedMediaSettings
        Dim adv As New advancedMediaSettings
        adv.media = media
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                conn.Open()
                Using cmd As New SqlCeCommand("SELECT * FROM videosettings WHERE item = @item", conn)
                    cmd.Parameters.Add("@item", SqlDbType.NVarChar, 500).Value = media
                    Using rdr As SqlCeDataReader = cmd.ExecuteReader()
                        If rdr.Read Then
                            adv.itype = "" & rdr("itype").ToString
                            adv.demuxer = "" & rdr("demuxer").ToString
                            adv.video = "" & rdr("video").ToString
                            adv.audio = "" & rdr("audio").ToString
                        End If
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return adv
    End Function

    ''' <summary>Ends the mplayer engine.</summary>
    Public Sub doKillMplayerProcess()
        Try
            If Not IsNothing(ezfpMPlayerProcess) AndAlso Not ezfpMPlayerProcess.HasExited Then
                doSendMPlayerCommand("quit")
                If Not ezfpMPlayerProcess.WaitForExit(1000) Then ezfpMPlayerProcess.Kill()
            End If
        Catch ex As Exception
        End Try
        ezfpMPlayerProcess = Nothing
        v3MediaPlayerCommand = mediaPlayerCommand.none
    End Sub

    Private Sub doSendMPlayerCommand(ByVal cmd As String)
        Try
            Dim p As Process = ezfpMPlayerProcess
            If Not IsNothing(p) AndAlso Not p.HasExited Then
                p.StandardInput.WriteLine(cmd)
                p.StandardInput.Flush()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Plays a video with the mplayer engine (slave mode) in the built-in player's video area, from
    ''' starttime (seconds, -1 from the start), with the advanced settings of the file or of its
    ''' extension and the command line of the advanced settings.
    ''' </summary>
    Public Sub doStartEZFPv3MediaPlayer(ByVal videoname As String, ByVal starttime As Integer)
        doKillMplayerProcess()
        Dim mplayerPath As String = getMPlayerPath()
        If mplayerPath.Trim.Length = 0 OrElse Not File.Exists(mplayerPath) Then Exit Sub

        Dim adv As advancedMediaSettings = getAdvancedVideoSettingsByMedia(videoname)
        If (adv.demuxer & adv.video & adv.audio).Trim.Length = 0 Then adv = getAdvancedVideoSettingsByMedia(LCase(Path.GetExtension(videoname)))

        Dim args As New StringBuilder("-slave -quiet -noconsolecontrols")
        Try
            args.Append(" -wid " & frmEmbeddedWMP.mvplayer.Handle.ToInt64)
            hWndVidPlayer = frmEmbeddedWMP.mvplayer.Handle
        Catch ex As Exception
        End Try
        If adv.demuxer.Length > 0 AndAlso adv.demuxer <> "(none)" Then args.Append(" -demuxer " & adv.demuxer)
        If adv.video.Length > 0 AndAlso adv.video <> "(none)" Then args.Append(" -vc " & adv.video & ",")
        If adv.audio.Length > 0 AndAlso adv.audio <> "(none)" Then args.Append(" -ac " & adv.audio & ",")
        Dim cfg As String = getConfigValueByParam("v3outputdrivercmd")
        If cfg.Trim.Length > 0 Then args.Append(" " & cfg.Trim)
        If Not getConfigValueBooleanByParam("v3fontconfig") Then args.Append(" -nofontconfig")
        cfg = getConfigValueByParam("v3commandline")
        If cfg.Trim.Length > 0 Then args.Append(" " & cfg.Trim)
        If starttime > 0 Then args.Append(" -ss " & starttime)
        args.Append(" """ & videoname & """")

        v3MediaPlayerCommand = mediaPlayerCommand.none
        v3MediaPlayerCommandParams.currentPosition = If(starttime > 0, starttime, 0)
        Try
            Dim p As New Process
            With p.StartInfo
                .FileName = mplayerPath
                .Arguments = args.ToString
                .UseShellExecute = False
                .CreateNoWindow = True
                .RedirectStandardInput = True
                .RedirectStandardOutput = True
            End With
            AddHandler p.OutputDataReceived, AddressOf mplayerEngine_DataReceived
            p.Start()
            p.BeginOutputReadLine()
            ezfpMPlayerProcess = p
            ezfpMPlayerCommandThread = New Threading.Thread(AddressOf doMPlayerCommandLoop)
            ezfpMPlayerCommandThread.IsBackground = True
            ezfpMPlayerCommandThread.Start(p)
        Catch ex As Exception
            ezfpMPlayerProcess = Nothing
        End Try
    End Sub

    ''' <summary>Hands the waiting command to mplayer and asks for the position, four times a second.</summary>
    Private Sub doMPlayerCommandLoop(ByVal state As Object)
        Dim p As Process = CType(state, Process)
        Try
            Do While Not p.HasExited AndAlso p Is ezfpMPlayerProcess
                Select Case v3MediaPlayerCommand
                    Case mediaPlayerCommand.setNewPosition
                        v3MediaPlayerCommand = mediaPlayerCommand.none
                        doSendMPlayerCommand("seek " & v3MediaPlayerCommandParams.setnewPosition & " 2")
                        v3MediaPlayerCommandParams.currentPosition = v3MediaPlayerCommandParams.setnewPosition
                End Select
                doSendMPlayerCommand("pausing_keep_force get_time_pos")
                Threading.Thread.Sleep(250)
            Loop
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mplayerEngine_DataReceived(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        If IsNothing(e.Data) Then Exit Sub
        If e.Data.StartsWith("ANS_TIME_POSITION=") Then
            Dim pos As Double
            If Double.TryParse(e.Data.Substring(18), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, pos) Then
                v3MediaPlayerCommandParams.currentPosition = pos
            End If
        End If
    End Sub

    ''' <summary>
    ''' The message boxes and dialogs take the top-most state from the player while they are open
    ''' (False) and give it back when they close (True).
    ''' </summary>
    Public Sub doToggleTopMostV3Player(ByVal enable As Boolean)
        Try
            If frmEmbeddedWMP.Visible Then
                If enable Then
                    frmEmbeddedWMP.doSetMyTopMost()
                Else
                    frmEmbeddedWMP.TopMost = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Video scenes"

    ''' <summary>Default interval of new video scenes ("20 thumbnails", "30 seconds"...).</summary>
    Public Sub doSetVideoSceneDefault(ByVal dft As String)
        setConfigValueByParam("videoscenesdefaultinterval", dft)
    End Sub

    ''' <summary>Number of ffmpeg processes taking the scene frames at once.</summary>
    Public Sub doSetVideoSceneProcessCount(ByVal cnt As String)
        If IsNumeric(cnt) AndAlso CInt(cnt) > 0 Then
            frmMain.EZProcVideoSceneCount = CInt(cnt)
        End If
    End Sub

    ''' <summary>Removes the scene images written from the database (LocalAppScenesFolder).</summary>
    Public Sub doVideoScenes_DeleteCache()
        Try
            If Directory.Exists(LocalAppScenesFolder) Then Directory.Delete(LocalAppScenesFolder, True)
            Directory.CreateDirectory(LocalAppScenesFolder)
        Catch ex As Exception
        End Try
        g_ezfpVideoScenesMain.Clear()
        g_ezfpVideoScenesPlayer.Clear()
    End Sub

    ''' <summary>
    ''' Brings the scenes panel in line with the page shown: blankPanel (pages without a video:
    ''' tags, folders, categories) gives the empty scenes page, otherwise the scenes of the video
    ''' selected are shown when it has some.
    ''' </summary>
    Public Sub doToggleShowingScenesPanel(Optional ByVal blankPanel As Boolean = False)
        Try
            Dim ID As Integer = -1
            If Not blankPanel Then
                If bShowingVideoClips Then
                    If g_VideoClipvideoProps.checksum <> "EZFPSHOWCLIPS" Then ID = g_VideoClipvideoProps.ID
                ElseIf bShowingPlaylist Then
                    If g_ezfpVideoObject.ContainsKey(selectedVideoClipKey) Then ID = g_ezfpVideoObject(selectedVideoClipKey).videoid
                ElseIf g_videoSelectedParams.Count = 1 Then
                    ID = g_videoSelectedParams.Values(0).ID
                End If
            End If
            If ID > -1 Then
                frmMain.doVideoScenes_Generate(ID, True)
            ElseIf g_VideoSceneID <> -1 OrElse blankPanel Then
                g_VideoSceneID = -1
                g_VideoSceneName = ""
                frmMain.doGenerateVideoScenesPage(-1, -1, False, True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Paints the refresh button of the scenes panel header in the header colours.</summary>
    Public Sub doVideoScenesRefresh_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim ctl As Control = CType(sender, Control)
            Dim myrect As New Rectangle(0, 0, ctl.Width, ctl.Height)
            Using mybrush As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor))
                e.Graphics.FillRectangle(mybrush, myrect)
            End Using
            Dim iconsize As Integer = CInt(getDPIElementValue(28))
            If iconsize <= 0 OrElse iconsize > Math.Min(ctl.Width, ctl.Height) Then iconsize = Math.Min(ctl.Width, ctl.Height)
            Dim iconcolor As Color = ColorTranslator.FromHtml("#" & If(ctl.ClientRectangle.Contains(ctl.PointToClient(Control.MousePosition)), g_programColors.cPageHdrSelected, g_programColors.cPageHdrForecolor))
            Using icon As Bitmap = doRecolorImage(My.Resources.ezfp_header_refresh, ColorTranslator.FromHtml("#707070"), iconcolor)
                e.Graphics.DrawImage(icon, CInt((myrect.Width - iconsize) / 2), CInt((myrect.Height - iconsize) / 2), iconsize, iconsize)
            End Using
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Video details"

    ''' <summary>
    ''' The details of a video (ID, or full path and name) as table rows: typ 1 rows for the media
    ''' info table, with the [MOVIERATING] place the info window fills; typ 2 a table of its own
    ''' (clip page). The movies row goes to details.movieDetails.
    ''' </summary>
    Public Sub doGetVideoInfoDetails(ByRef sHTML As StringBuilder, ByVal ID As String, ByVal typ As Integer, Optional ByRef details As MediaInfoDetails = Nothing)
        Dim videos As List(Of movies)
        If IsNumeric(ID) Then
            videos = getVideosBySQLHelper("SELECT * FROM movies WHERE ID = {0}", CInt(ID))
        Else
            videos = getVideosBySQLHelper("SELECT * FROM movies WHERE fullpath = {0} AND filename = {1}", splitFileAndPath(ID, True), splitFileAndPath(ID, False))
        End If
        If videos.Count = 0 Then Exit Sub
        Dim v As movies = videos(0)
        If Not IsNothing(details) Then
            If IsNothing(details.movieDetails) Then details.movieDetails = New List(Of movies)
            details.movieDetails.Add(v)
        End If

        Dim rating As Integer = If(v.rating.HasValue, CInt(v.rating.Value), 0)
        If typ = 2 Then sHTML.Append("<table class='tbmedia-details'>")
        sHTML.Append("<tr><td width='40%'><b>Date" & EZFP_SEP & "</b></td><td width='60%'>" & If(v.filedate.HasValue, v.filedate.Value.ToShortDateString, "") & "</td></tr>")
        sHTML.Append("<tr><td width='40%'><b>Filesize" & EZFP_SEP & "</b></td><td width='60%'>" & convertNumbertoData(If(v.filesize.HasValue, v.filesize.Value, 0)) & "</td></tr>")
        sHTML.Append("<tr><td width='40%'><b>Dimensions" & EZFP_SEP & "</b></td><td width='60%'>" & If(v.width.HasValue, v.width.Value, 0) & "w x " & If(v.height.HasValue, v.height.Value, 0) & "h</td></tr>")
        sHTML.Append("<tr><td width='40%'><b>Length" & EZFP_SEP & "</b></td><td width='60%'>" & convertSecondsToDuration(If(v.length.HasValue, v.length.Value, 0)) & "</td></tr>")
        sHTML.Append("<tr><td width='40%'><b>Kbps" & EZFP_SEP & "</b></td><td width='60%'>" & If(v.kbps.HasValue, v.kbps.Value, 0) & "</td></tr>")
        If v.fps.HasValue Then sHTML.Append("<tr><td width='40%'><b>Fps" & EZFP_SEP & "</b></td><td width='60%'>" & Format(v.fps.Value, "#.00") & "</td></tr>")
        sHTML.Append("<tr><td width='40%'><b>Views" & EZFP_SEP & "</b></td><td width='60%'>" & If(v.plays.HasValue, v.plays.Value, 0) & "</td></tr>")
        If v.lastviewdate.HasValue Then sHTML.Append("<tr><td width='40%'><b>Last viewed" & EZFP_SEP & "</b></td><td width='60%'>" & v.lastviewdate.Value.ToShortDateString & "</td></tr>")
        sHTML.Append("<tr><td width='40%'><b>Rating" & EZFP_SEP & "</b></td><td width='60%'>")
        For x As Integer = 1 To 5
            sHTML.Append("<img class='cimg info-star' id='" & v.ID & "_img" & x & "' onclick='window.external.doSetContentRating(" & x & ", " & v.ID & ");' src='../graphics/" & frmMain.getRatingImg(x, rating, False) & "'>")
        Next
        sHTML.Append("</td></tr>")
        If typ = 2 Then
            sHTML.Append("</table>")
        Else
            sHTML.Append("<tr><td colspan='2'>[MOVIERATING]</td></tr>")
        End If
    End Sub

#End Region

End Module
