Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2
Imports WMPLib

'Playing video (the built-in player over the Windows Media Player stand-in, "Play with…"
'custom players, bookmarks / clips, playlists, the clip creator and the video tools)
<Collection("Program")>
Public Class PlayerTests
    Implements IDisposable
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
        'These tests run in the video library (another test may have left the pictures shown)
        p.Run(Sub() mediaType = mediaTypes.movies)
    End Sub

    'The player closed (as its close box closes it) and no dialog left open
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim left As String = LibraryTests.CloseDialogs(p)
        p.Run(Sub() If Application.OpenForms.OfType(Of frmEmbeddedWMP).Any Then Player.Close())
        Assert.True(left = "", "dialogs left open: " & left)
    End Sub

    Private ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    'The program's default form instances (use them on the program's thread)
    Private Shared ReadOnly Property Forms As MyMediaViewer.My.MyProject.MyForms
        Get
            Return MyMediaViewer.My.MyProject.Forms
        End Get
    End Property

    Private Shared ReadOnly Property Player As frmEmbeddedWMP
        Get
            Return Forms.frmEmbeddedWMP
        End Get
    End Property

    'A video of secs seconds with sound, made by ffmpeg
    Private Shared Sub makeVideo(ByVal file As String, ByVal secs As Integer)
        Dim psi As New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i testsrc=duration=" & secs & ":size=160x120:rate=10 -f lavfi -i sine=duration=" & secs & " -shortest -pix_fmt yuv420p """ & file & """") With {.UseShellExecute = False}
        Using pr As Process = Process.Start(psi)
            pr.WaitForExit()
        End Using
        Assert.True(IO.File.Exists(file))
    End Sub

    'A new library folder with these videos (each secs long), added and imported as the settings' folder
    'list imports it, then shown alone on the video page
    Private Function importVideos(ByVal name As String, ByVal secs As Integer, ParamArray files() As String) As String
        Dim d As String = p.NewFolder(name)
        For Each f As String In files
            makeVideo(Path.Combine(d, f), secs)
        Next
        LibraryTests.Answering(p, Sub()
                                      Dim col As New Microsoft.VisualBasic.Collection
                                      If Forms.frmSettings.doAddMoviePath(d, "", False, False, True) Then col.Add(d, d)
                                      doVideoFoldersUpdated(True, False, "", col, False)
                                  End Sub)
        'On a new library the folder waits for the setup wizard's last step, the import (nav 19)
        If p.Run(Function() getFirstTimeUserParam(0)) <> "3" Then navigate(Sub() M.doMovieNavigate(19))
        Assert.Equal(files.Length, CInt(scalar("SELECT COUNT(*) FROM movies WHERE fullpath = '" & addSlash(d) & "'")))
        navigate(Sub() M.doShowVideoByPath(-1, 0, d))
        Return d
    End Function

    Private Function videoID(ByVal d As String, ByVal f As String) As Integer
        Return CInt(scalar("SELECT ID FROM movies WHERE fullpath = '" & addSlash(d) & "' AND filename = '" & f & "'"))
    End Function

    'A click on the video's thumbnail on the page (window.external.doClickMovieThumbnail)
    Private Sub clickThumbnail(ByVal id As Integer)
        p.Run(Sub() M.doClickMovieThumbnail(1, M.videogrid_getIndexById(id, True)))
    End Sub

    'First value of the query, run on the program's database
    Private Function scalar(ByVal sql As String) As Object
        Return p.Run(Function()
                         Using c As New System.Data.SqlServerCe.SqlCeConnection(getDBConnectionString())
                             c.Open()
                             Using cmd As New System.Data.SqlServerCe.SqlCeCommand(sql, c)
                                 Return cmd.ExecuteScalar()
                             End Using
                         End Using
                     End Function)
    End Function

    'Waits (up to a minute) until the program's work has made cond true
    Private Shared Function waitFor(ByVal cond As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 240
            If cond() Then Return True
            Threading.Thread.Sleep(250)
        Next
        Return cond()
    End Function

    'Runs what the page calls; a command it queues for the navigation timer (doMovieNavigate) runs on
    'the program's thread before this returns
    Private Sub navigate(ByVal a As Action)
        p.Run(a)
        Dim t As Timer = CType(GetType(frmMain).GetProperty("tmrNavMovies", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(M), Timer)
        Dim until As Date = Now.AddSeconds(60)
        While p.Run(Function() t.Enabled OrElse New Diagnostics.StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "tmrNavMovies_Tick")) AndAlso Now < until
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Private Function playState() As WMPPlayState
        Return p.Run(Function() Player.mvplayer.playState)
    End Function

    Private Function position() As Double
        Return p.Run(Function() Player.mvplayer.Ctlcontrols.currentPosition)
    End Function

    'A click on a video of the library opens the built-in player with the video's name; the
    'stand-in plays the file and the library counts the play
    <Fact>
    Public Sub PlayingAVideoOpensThePlayerWithItsName()
        Dim d As String = importVideos("play", 30, "first light.mp4")
        Dim id As Integer = videoID(d, "first light.mp4")
        clickThumbnail(id)
        Assert.True(p.Run(Function() Player.Visible))
        Assert.Equal("first light", p.Run(Function() Player.Text))
        Assert.Equal(addSlash(d) & "first light.mp4", p.Run(Function() Player.mvplayer.URL))
        Assert.Equal(WMPPlayState.wmppsPlaying, playState())
        Assert.Equal(id, p.Run(Function() EZFPGlobalMovieID))
        Assert.Equal(1, CInt(scalar("SELECT plays FROM movies WHERE ID = " & id)))
        Assert.False(IsDBNull(scalar("SELECT lastviewdate FROM movies WHERE ID = " & id)))
    End Sub

    'A click on a video whose file has gone: the program says so and counts no play
    <Fact>
    Public Sub AMissingVideoIsNotCountedAsPlayed()
        Dim d As String = importVideos("gone", 2, "gone away.mp4")
        Dim id As Integer = videoID(d, "gone away.mp4")
        IO.File.Delete(Path.Combine(d, "gone away.mp4"))
        LibraryTests.Answering(p, Sub() clickThumbnail(id), LibraryTests.Answer(Of frmEZFPMessageBox)(Sub(b) b.DialogResult = DialogResult.OK))
        Dim plays As Object = scalar("SELECT plays FROM movies WHERE ID = " & id)
        Assert.True(IsDBNull(plays) OrElse CInt(plays) = 0)
        Assert.True(IsDBNull(scalar("SELECT lastviewdate FROM movies WHERE ID = " & id)))
    End Sub

    'The player's buttons act on the stand-in: play/pause, seek, volume, mute, full screen
    'and repeat at the end of the video
    <Fact>
    Public Sub PlayerControlsActOnTheStandIn()
        Dim d As String = importVideos("controls", 30, "dials.mp4")
        clickThumbnail(videoID(d, "dials.mp4"))
        Dim repeat As Boolean = p.Run(Function() Player.chkRepeat.Checked)
        Try
            p.Run(Sub() Player.tbPlayPause.PerformClick())
            Assert.Equal(WMPPlayState.wmppsPaused, playState())
            Dim pos As Double = position()
            p.Run(Sub() Player.tbJumpForward.PerformClick())
            Dim jump As Integer = p.Run(Function() CInt(Forms.frmSettings.nhkForwardSmall.Value))
            Assert.InRange(position(), pos + jump - 1, pos + jump + 1)
            p.Run(Sub() Player.tbPlayPause.PerformClick())
            Assert.Equal(WMPPlayState.wmppsPlaying, playState())

            Dim vol As Integer = p.Run(Function() Player.mvplayer.settings.volume)
            p.Run(Sub() Player.tbVolumeDown.PerformClick())
            Assert.Equal(vol - 5, p.Run(Function() Player.mvplayer.settings.volume))
            p.Run(Sub() Player.tbMute.PerformClick())
            Assert.True(p.Run(Function() Player.mvplayer.settings.mute))
            p.Run(Sub() Player.tbMute.PerformClick())
            Assert.False(p.Run(Function() Player.mvplayer.settings.mute))

            'a double click on the video makes it full screen (the working area of the screen), another
            'gives the window its place back (a player that opened full screen goes to its window first)
            If p.Run(Function() Player.isEZFPPlayerMaximized()) Then
                p.Run(Sub() doubleClickVideo())
                Assert.False(p.Run(Function() Player.isEZFPPlayerMaximized()))
            End If
            Dim window As Drawing.Rectangle = p.Run(Function() Player.Bounds)
            p.Run(Sub() doubleClickVideo())
            Assert.True(p.Run(Function() Player.isEZFPPlayerMaximized()))
            Assert.Equal(p.Run(Function() Screen.FromControl(Player).WorkingArea), p.Run(Function() Player.Bounds))
            p.Run(Sub() doubleClickVideo())
            Assert.False(p.Run(Function() Player.isEZFPPlayerMaximized()))
            Assert.Equal(window, p.Run(Function() Player.Bounds))

            'with repeat on, the end of the video starts it again
            p.Run(Sub()
                      Player.chkRepeat.Checked = True
                      Player.doSetNewPlayerPosition(29, False)
                  End Sub)
            Assert.True(waitFor(Function() position() < 5 AndAlso playState() = WMPPlayState.wmppsPlaying))
        Finally
            p.Run(Sub() Player.chkRepeat.Checked = repeat)
        End Try
    End Sub

    'A key pressed in the focused window as a user presses it, held until the main window's timer, which
    'reads the player's shortcuts, has done what the key does (done, checked after each tick); the shortcuts
    'then wait until the program has seen the key come up, so that the key acts once however busy the machine
    Private Sub pressKey(ByVal key As String, ByVal done As Func(Of Boolean))
        Dim acted As EventHandler = Sub() If done() Then g_bypassKeyboardShortcuts = True
        p.Run(Sub() AddHandler M.Timer1.Tick, acted)
        Try
            ProgramProcess.Xdotool("keydown " & key)
            Assert.True(waitFor(Function() p.Run(Function() g_bypassKeyboardShortcuts)), key & " did nothing")
        Finally
            ProgramProcess.Xdotool("keyup " & key)
            Dim k As Keys = CType([Enum].Parse(GetType(Keys), key, True), Keys)
            waitFor(Function() p.Run(Function() Win32.GetAsyncKeyState(k) = 0))
            p.Run(Sub()
                      RemoveHandler M.Timer1.Tick, acted
                      g_bypassKeyboardShortcuts = False
                  End Sub)
        End Try
    End Sub

    'The player's shortcuts: Space pauses, Right seeks forward by the small step
    <Fact>
    Public Sub SpacePausesAndRightSeeksInThePlayer()
        Dim d As String = importVideos("keys", 30, "keys.mp4")
        clickThumbnail(videoID(d, "keys.mp4"))
        ProgramProcess.Xdotool("windowfocus " & p.Run(Function() Player.Handle.ToInt64))
        pressKey("space", Function() playState() = WMPPlayState.wmppsPaused)
        Dim pos As Double = position()
        Dim jump As Integer = p.Run(Function() CInt(Forms.frmSettings.nhkForwardSmall.Value))
        pressKey("Right", Function() position() >= pos + jump - 1)
        Assert.InRange(position(), pos + jump - 1, pos + jump + 1)
    End Sub

    'Rows selected on the page: the page reports each selected row, then the whole selection
    Private Sub selectVideos(ParamArray ids() As Integer)
        p.Run(Sub()
                  Dim idxs As New List(Of String)
                  For Each id As Integer In ids
                      Dim idx As Integer = M.videogrid_getIndexById(id, True)
                      M.videogrid_doGridItemSelectionEvent(idx)
                      idxs.Add(CStr(idx))
                  Next
                  M.videogrid_doGridItemSelectionEventComplete(String.Join(",", idxs))
              End Sub)
    End Sub

    'A custom player: a script that writes the arguments it was started with to args.txt beside it
    Private Function makePlayerScript(ByVal name As String) As String
        Dim exe As String = Path.Combine(p.NewFolder("player"), name)
        File.WriteAllText(exe, "#!/bin/sh" & vbLf & "printf '%s\n' ""$@"" > ""$(dirname ""$0"")/args.txt""" & vbLf)
        Using pr As Process = Process.Start(New ProcessStartInfo("chmod", "+x """ & exe & """") With {.UseShellExecute = False})
            pr.WaitForExit()
        End Using
        Return exe
    End Function

    Private Shared Function playerArgs(ByVal exe As String) As String
        Dim f As String = Path.Combine(Path.GetDirectoryName(exe), "args.txt")
        If Not waitFor(Function() File.Exists(f) AndAlso File.ReadAllText(f).Length > 0) Then Return ""
        Return File.ReadAllText(f).TrimEnd(ControlChars.Lf)
    End Function

    '"Play with" in the video's context menu lists the custom player added in the settings;
    'choosing it starts the player with the video
    <Fact>
    Public Sub PlayWithStartsTheCustomPlayerWithTheVideo()
        Dim d As String = importVideos("playwith", 2, "harbour.mp4")
        Dim exe As String = makePlayerScript("tinyplayer")
        p.Run(Sub() Forms.frmSettings.doAddNewCustomPlayerToDB(exe))
        Assert.Equal(1, CInt(scalar("SELECT COUNT(*) FROM customplayersettings WHERE exename = '" & exe & "' AND active = 0")))
        selectVideos(videoID(d, "harbour.mp4"))
        'with "Always make custom player the default" on, the choice also becomes the player of every play
        Dim builtIn As Boolean = p.Run(Function() Forms.frmSettings.rbMoviePlayerWMP.Checked)
        Try
            p.Run(Sub()
                      M.PopupMenu1.Show(M, New Drawing.Point(10, 10))
                      M.PlayVideoWithToolStripMenuItem.ShowDropDown()
                      Dim item As ToolStripItem = M.PlayVideoWithToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).First(Function(i) i.ToolTipText = exe)
                      Assert.Equal("tinyplayer", item.Text)
                      M.PopupMenu1.Close()
                      item.PerformClick()
                  End Sub)
            Assert.Equal(addSlash(d) & "harbour.mp4", playerArgs(exe))
        Finally
            p.Run(Sub() If builtIn Then Forms.frmSettings.rbMoviePlayerWMP.Checked = True)
        End Try
    End Sub

    'The program's own file (the build's EazyFlixPix.exe) chosen in "Play with > Choose" is no
    'player: none is added or started
    <Fact>
    Public Sub PlayWithChoosingTheProgramItselfAddsNoPlayer()
        Dim d As String = importVideos("playself", 2, "self.mp4")
        Dim exe As String = Path.Combine(p.Folder, "EazyFlixPix.exe")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "EazyFlixPix.exe"), exe, True)
        selectVideos(videoID(d, "self.mp4"))
        LibraryTests.Answering(p, Sub() M.PlayVideoCustom_OnClick(New ToolStripMenuItem With {.Tag = "SYS:CHOOSE"}, EventArgs.Empty),
                               LibraryTests.ChooseFiles(p.Run(Function() Forms.frmSettings.OpenFileDialog1), exe))
        Assert.Equal(0, CInt(scalar("SELECT COUNT(*) FROM customplayersettings WHERE exename = '" & exe & "'")))
    End Sub

    'In the player, the start and end marks and "create clip" make a bookmark of the video with
    'its thumbnail; the video's clips page lists it and a click on it plays the video from its start to
    'its end; the clip's "Delete" removes it with its thumbnail
    <Fact>
    Public Sub ClipMadeInThePlayerIsListedAndPlaysItsPart()
        Dim d As String = importVideos("clips", 30, "lecture.mp4")
        Dim id As Integer = videoID(d, "lecture.mp4")
        clickThumbnail(id)
        navigate(Sub()
                     Player.doPauseIfPlaying(True)
                     Player.doSetNewPlayerPosition(3, False)
                     Player.chkStartTime.Checked = True
                     Player.doSetNewPlayerPosition(8, False)
                     Player.chkEndTime.Checked = True
                     Player.cbCreateVideoClip.PerformClick()
                 End Sub)
        Dim clipid As Integer = CInt(scalar("SELECT ID FROM videoclips WHERE videoid = " & id))
        Assert.Equal("3 8", CStr(scalar("SELECT starttime || ' ' || endtime FROM videoclips WHERE ID = " & clipid)))
        Assert.True(File.Exists(p.Run(Function() ezfpVideoClipFolder) & clipid & ".jpg"))
        Assert.False(p.Run(Function() Player.chkStartTime.Checked))

        navigate(Sub() M.showVideoClipsPage(addSlash(d) & "lecture.mp4", False, False, -1, False))
        Assert.Contains("data-id='" & clipid & "'", File.ReadAllText(Path.Combine(p.Folder, "temp", "vidclips.htm")).Replace("""", "'"))
        'With the checksum setting on, the page finds the clips by the video's checksum
        scalar("UPDATE videoclips SET checksum = '" & p.Run(Function() "" & g_VideoClipvideoProps.checksum) & "' WHERE ID = " & clipid)
        File.Delete(Path.Combine(p.Folder, "temp", "vidclips.htm"))
        Try
            p.Run(Sub() bEZFPChecksum = True)
            p.Run(Sub() M.showVideoClipsPage(addSlash(d) & "lecture.mp4", True, False, -1, False))
            Assert.Contains("data-id='" & clipid & "'", File.ReadAllText(Path.Combine(p.Folder, "temp", "vidclips.htm")).Replace("""", "'"))
        Finally
            p.Run(Sub() bEZFPChecksum = False)
        End Try
        navigate(Sub()
                     Player.doSetNewPlayerPosition(20, False)
                     M.setcurrentClip(clipid, 0)
                     M.playVideoChapter(id, clipid, 0)
                 End Sub)
        Assert.InRange(position(), 3, 5)
        Assert.Equal(WMPPlayState.wmppsPlaying, playState())
        Assert.Equal(8, p.Run(Function() playerStopTime))

        p.Run(Sub() M.doRemoveVideoClip())
        Assert.Equal(0, CInt(scalar("SELECT COUNT(*) FROM videoclips WHERE ID = " & clipid)))
        Assert.False(File.Exists(p.Run(Function() ezfpVideoClipFolder) & clipid & ".jpg"))
    End Sub

    'The videos selected on the page go into a new playlist through the context menu's "Add to playlist >
    'New..."
    Private Sub newPlaylist(ByVal name As String, ParamArray ids() As Integer)
        selectVideos(ids)
        SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b)
                                                       b.txtInput.Text = name
                                                       b.DialogResult = DialogResult.OK
                                                   End Sub,
                                                 Sub()
                                                     M.PopupMenu1.Show(M, New Drawing.Point(10, 10))
                                                     M.AddToPlaylistToolStripMenuItem1.ShowDropDown()
                                                     Dim item As ToolStripItem = M.AddToPlaylistToolStripMenuItem1.DropDownItems(0)
                                                     Assert.Equal("New...", item.Text)
                                                     M.PopupMenu1.Close()
                                                     item.PerformClick()
                                                 End Sub)
        Assert.Equal(ids.Length, CInt(scalar("SELECT COUNT(*) FROM videoplaylists WHERE description = '" & name & "' AND bookmarkid = 0")))
    End Sub

    'A playlist's clips added to another playlist (doAddPlaylistClipsToPlaylist, as the menu calls
    'it) keep their order there
    <Fact>
    Public Sub PlaylistClipsAddedToAnotherPlaylistKeepTheirOrder()
        Dim d As String = importVideos("copylist", 2, "first.mp4", "second.mp4")
        Dim one As Integer = videoID(d, "first.mp4")
        Dim two As Integer = videoID(d, "second.mp4")
        Dim name As String = "From " & Path.GetFileName(d)
        newPlaylist(name, one, two)
        Dim target As String = "To " & Path.GetFileName(d)
        p.Run(Sub() GetType(frmMain).GetMethod("doAddPlaylistClipsToPlaylist", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(M, {name, target}))
        Assert.Equal(one, CInt(scalar("SELECT videoid FROM videoplaylists WHERE description = '" & target & "' AND position = 1")))
        Assert.Equal(two, CInt(scalar("SELECT videoid FROM videoplaylists WHERE description = '" & target & "' AND position = 2")))
    End Sub

    'Videos selected on the page go into a new playlist through the context menu's
    '"Add to playlist > New..."; the playlist page lists them, a click on its first video plays it and
    'the player's playlist rotation goes on to the next one
    <Fact>
    Public Sub PlaylistOfSelectedVideosIsShownAndRotated()
        Dim d As String = importVideos("playlist", 60, "one.mp4", "two.mp4")
        Dim one As Integer = videoID(d, "one.mp4")
        Dim two As Integer = videoID(d, "two.mp4")
        Dim name As String = "Evening " & Path.GetFileName(d)
        newPlaylist(name, one, two)

        'the playlist chosen in the header's playlist menu
        navigate(Sub() M.doUserSelectPlaylist(-1, name))
        'the playlist's page is the one shown: WebBrowser3, in front of the library's WebBrowser1
        Assert.True(p.Run(Function() M.WebBrowser3.Visible AndAlso M.pnlVideoWeb.Controls.GetChildIndex(M.WebBrowser3) < M.pnlVideoWeb.Controls.GetChildIndex(M.WebBrowser1)))
        'the page's items, which the page adds to itself, are the playlist's videos in their order
        Assert.Equal({one, two}, p.Run(Function() g_ezfpVideoObject.Values.Select(Function(v) v.videoid).ToArray))
        Dim first As Integer = p.Run(Function() g_ezfpVideoObject.First(Function(v) v.Value.videoid = one).Key)

        Dim interval As Decimal = p.Run(Function() Player.nRotatePlaylist.Value)
        Dim rotate As Boolean = p.Run(Function() Player.chkRotatePlaylist.Checked)
        Try
            navigate(Sub()
                         M.setcurrentClip(first, 0)
                         M.playVideoChapter(one, -1, 1)
                     End Sub)
            Assert.Equal(one, p.Run(Function() EZFPGlobalMovieID))
            Assert.Equal(WMPPlayState.wmppsPlaying, playState())
            'rotation every second: the main window's timer goes on to the next video of the playlist
            Try
                p.Run(Sub()
                          Player.nRotatePlaylist.Value = 1
                          Player.chkRotatePlaylist.Checked = True
                      End Sub)
                Assert.True(waitFor(Function() p.Run(Function() EZFPGlobalMovieID) = two))
                Assert.Equal(addSlash(d) & "two.mp4", p.Run(Function() Player.mvplayer.URL))
                Assert.Equal(WMPPlayState.wmppsPlaying, playState())
            Finally
                p.Run(Sub()
                          Player.chkRotatePlaylist.Checked = rotate
                          Player.nRotatePlaylist.Value = interval
                      End Sub)
            End Try
            'random position on, for a video of the playlist with no stored duration: it plays all the same
            Dim random As Boolean = p.Run(Function() Player.chkPlayerRandomPosition.Checked)
            Try
                p.Run(Sub()
                          ExecSQL("UPDATE movies SET length = NULL WHERE ID = {0}", one)
                          Player.chkPlayerRandomPosition.Checked = True
                      End Sub)
                navigate(Sub()
                             M.setcurrentClip(first, 0)
                             M.playVideoChapter(one, -1, 1)
                         End Sub)
                Assert.Equal(one, p.Run(Function() EZFPGlobalMovieID))
                Assert.Equal(WMPPlayState.wmppsPlaying, playState())
            Finally
                p.Run(Sub() Player.chkPlayerRandomPosition.Checked = random)
            End Try
            'Home shows the library again
            navigate(Sub() M.doNavHomeVideos())
            Assert.True(p.Run(Function() M.WebBrowser1.Visible AndAlso Not M.WebBrowser3.Visible))
        Finally
            navigate(Sub() M.doShowVideoByPath(-1, 0, d))
        End Try
    End Sub

    'Runs action on the program's thread and answers each modal dialog it shows meanwhile with answer: a
    'timer of the program's thread ticks in the dialogs' modal loops too. After two minutes the dialogs
    'still open are cancelled, so that none is left waiting.
    Private Sub withDialogs(ByVal action As Action, ByVal answer As Action(Of Form))
        p.Run(Sub()
                  Dim handled As New List(Of Form)
                  Dim until As Date = Now.AddMinutes(2)
                  Dim tm As New Timer With {.Interval = 200}
                  AddHandler tm.Tick, Sub()
                                          For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                              If Not f.Visible OrElse Not f.Modal Then Continue For
                                              If Now > until Then
                                                  f.DialogResult = DialogResult.Cancel
                                              ElseIf Not handled.Contains(f) Then
                                                  handled.Add(f)
                                                  answer(f)
                                              End If
                                          Next
                                      End Sub
                  tm.Start()
                  Try
                      action()
                  Finally
                      tm.Dispose()
                  End Try
              End Sub)
    End Sub

    '"Trim video" of the header's video tools menu (window.external.doVideoToolsMenuCommand) on
    'the selected video: the tool makes a new video of the part between its start and end times next to
    'the original, adds it to the library and closes
    <Fact>
    Public Sub VideoToolsTrimMakesANewVideoOfThePart()
        Dim d As String = importVideos("tools", 4, "long take.mp4")
        selectVideos(videoID(d, "long take.mp4"))
        withDialogs(Sub() M.doVideoToolsMenuCommand(VideoTools.VIDEO_TRIM),
                    Sub(f)
                        If TypeOf f Is frmVideoTools Then
                            Dim t As frmVideoTools = CType(f, frmVideoTools)
                            t.dtpTrimStart.Value = New Date(2000, 1, 1).AddSeconds(1)
                            t.dtpTrimEnd.Value = New Date(2000, 1, 1).AddSeconds(3)
                            SettingsTests.ClickOn(t.cbGo)
                        Else
                            'the message that the video was made
                            f.DialogResult = DialogResult.OK
                        End If
                    End Sub)
        Dim trimmed As String = Path.Combine(d, "long take_trim.mp4")
        Assert.True(File.Exists(trimmed))
        Assert.Equal(2, CInt(scalar("SELECT length FROM movies WHERE fullpath = '" & addSlash(d) & "' AND filename = 'long take_trim.mp4'")))
        Assert.False(p.Run(Function() Application.OpenForms.OfType(Of frmVideoTools).Any(Function(f) f.Visible)))
    End Sub

    '"Create video from clip" of the player (the clip creator) on the part between the start
    'and end marks: Go makes a new video of that part next to the original, adds it to the library and
    'closes
    <Fact>
    Public Sub ClipCreatorMakesAVideoOfTheMarkedPart()
        Dim d As String = importVideos("creator", 6, "match.mp4")
        clickThumbnail(videoID(d, "match.mp4"))
        markPart(1, 3)
        Dim creator As frmClipCreator = Nothing
        withDialogs(Sub() Player.doMouseButtonAction(FullScreenToggleMouseClickActions.showCLIPcreator),
                    Sub(f)
                        If TypeOf f Is frmClipCreator Then
                            creator = CType(f, frmClipCreator)
                            'Go; the clip creator closes when the video is made
                            SettingsTests.ClickOn(creator.cbGo)
                        Else
                            'the message that the video was made
                            f.DialogResult = DialogResult.OK
                        End If
                    End Sub)
        Assert.NotNull(creator)
        Dim made As String = Directory.GetFiles(d).Single(Function(f) Path.GetFileName(f) <> "match.mp4")
        Assert.Equal(2, CInt(scalar("SELECT length FROM movies WHERE fullpath = '" & addSlash(d) & "' AND filename = '" & Path.GetFileName(made) & "'")))
    End Sub

    'The start and end marks of the player, at s and e seconds of the paused video
    Private Sub markPart(ByVal s As Integer, ByVal e As Integer)
        p.Run(Sub()
                  Player.doPauseIfPlaying(True)
                  Player.doSetNewPlayerPosition(s, False)
                  Player.chkStartTime.Checked = True
                  Player.doSetNewPlayerPosition(e, False)
                  Player.chkEndTime.Checked = True
              End Sub)
    End Sub

    'The pointer resting on a playlist of the header's playlist menu
    '(window.external.doPlaylistPreviewThumbnail) starts the preview's worker, which writes the thumbnails
    'of the playlist's videos from the thumbnail cache for the preview to draw
    <Fact>
    Public Sub PlaylistMenuPreviewMakesThePlaylistsThumbnails()
        Dim d As String = importVideos("preview", 2, "dawn.mp4")
        Dim id As Integer = videoID(d, "dawn.mp4")
        Dim thumb As String = Nothing
        Assert.True(waitFor(Function()
                                thumb = p.Run(Function() g_VideoThumbnailTools.getVideoThumbnail(addSlash(d) & "dawn.mp4", CStr(id), True, ""))
                                Return File.Exists(thumb)
                            End Function), "thumbnail")
        Dim name As String = "Preview " & Path.GetFileName(d)
        newPlaylist(name, id)
        Dim idx As Integer = p.Run(Function() ezfpUserMediaCollection(0).FindIndex(Function(e) e.StartsWith(name & UDELIM)))
        File.Delete(thumb)
        p.Run(Sub() M.doPlaylistPreviewThumbnail(1, idx))
        Assert.True(waitFor(Function() File.Exists(thumb) AndAlso Not p.Run(Function() M.bgwPlaylistPreview.IsBusy)), "preview's thumbnail")
    End Sub

    'Video tools > Combine on two selected videos: its Go hands them to the clip creator, whose
    'Go joins them (ffmpeg's concat list) into one video as long as both, next to them and in the library
    <Fact>
    Public Sub CombineOfTwoVideosGivesOneAsLongAsBoth()
        Dim d As String = importVideos("combine", 2, "part one.mp4", "part two.mp4")
        selectVideos(videoID(d, "part one.mp4"), videoID(d, "part two.mp4"))
        withDialogs(Sub()
                        M.doVideoToolsMenuCommand(VideoToolType.combineVideos)
                        SettingsTests.ClickOn(Forms.frmVideoTools.cbGo)
                    End Sub,
                    Sub(f)
                        If TypeOf f Is frmClipCreator Then
                            SettingsTests.ClickOn(CType(f, frmClipCreator).cbGo)
                        Else
                            'the message that the video was made
                            f.DialogResult = DialogResult.OK
                        End If
                    End Sub)
        Dim made As String = Path.GetFileName(Directory.GetFiles(d).Single(Function(f) Not {"part one.mp4", "part two.mp4"}.Contains(Path.GetFileName(f))))
        Assert.Equal(4, CInt(scalar("SELECT length FROM movies WHERE fullpath = '" & addSlash(d) & "' AND filename = '" & made & "'")))
    End Sub

    'The player's GIF tool (the clip creator, type 6) makes an animated GIF of the marked part at
    'the width and height chosen in it, in the GIF folder of the settings; the tool stays open
    <Fact>
    Public Sub ClipCreatorMakesAnAnimatedGIFOfTheChosenSize()
        Dim d As String = importVideos("gif", 4, "wave.mp4")
        clickThumbnail(videoID(d, "wave.mp4"))
        markPart(1, 3)
        Dim gif As String = Path.Combine(d, "wave.gif")
        p.Run(Sub() setConfigValueByParam("animatedgiffolder", d, Nothing, False, False))
        withDialogs(Sub() Player.doMouseButtonAction(FullScreenToggleMouseClickActions.showGIFcreator),
                    Sub(f)
                        If TypeOf f Is frmClipCreator Then
                            Dim c As frmClipCreator = CType(f, frmClipCreator)
                            'it opens at the video's size
                            Assert.Equal("160 120", c.nGIFWidth.Value & " " & c.nGIFHeight.Value)
                            c.nGIFWidth.Value = 80
                            c.nGIFHeight.Value = 40
                            SettingsTests.ClickOn(c.cbGo)
                            Dim tm As New Timer With {.Interval = 200}
                            AddHandler tm.Tick, Sub()
                                                    If File.Exists(gif) AndAlso c.cbClose.Enabled AndAlso Not Application.OpenForms.OfType(Of frmEZFPMessageBox).Any(Function(b) b.Visible) Then
                                                        tm.Dispose()
                                                        c.Close()
                                                    End If
                                                End Sub
                            tm.Start()
                        Else
                            'the message that the GIF was made
                            f.DialogResult = DialogResult.OK
                        End If
                    End Sub)
        Using g As Drawing.Image = getIMGFromStream(gif)
            Assert.Equal("80 40", g.Width & " " & g.Height)
            Assert.True(g.GetFrameCount(Drawing.Imaging.FrameDimension.Time) > 1)
        End Using
    End Sub

    'The player's MP3 tool (the clip creator, type 3) extracts the sound of the marked part to an
    'MP3 next to the video
    <Fact>
    Public Sub MP3IsExtractedFromThePlayer()
        Dim d As String = importVideos("mp3", 4, "song.mp4")
        clickThumbnail(videoID(d, "song.mp4"))
        markPart(1, 3)
        withDialogs(Sub() Player.doMouseButtonAction(FullScreenToggleMouseClickActions.showMP3creator),
                    Sub(f)
                        If TypeOf f Is frmClipCreator Then
                            SettingsTests.ClickOn(CType(f, frmClipCreator).cbGo)
                        Else
                            'the message that the MP3 was made, the offer to add MP3s to the library
                            f.DialogResult = DialogResult.OK
                        End If
                    End Sub)
        Dim psi As New ProcessStartInfo("ffprobe", "-v error -show_entries format=duration:stream=codec_name -of csv=p=0 """ & Path.Combine(d, "song.mp3") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using pr As Process = Process.Start(psi)
            Dim info() As String = pr.StandardOutput.ReadToEnd.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            pr.WaitForExit()
            Assert.Equal("mp3", info(0))
            Assert.InRange(Val(info(1)), 1.8, 2.3)
        End Using
    End Sub

    'The stand-in's double click on the video, as the control raises it
    Private Shared Sub doubleClickVideo()
        GetType(Control).GetMethod("OnMouseDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Player.mvplayer, {New MouseEventArgs(MouseButtons.Left, 2, 10, 10, 0)})
    End Sub
End Class
