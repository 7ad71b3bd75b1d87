' Regenerates preview scenes for one video, every video in the grid, or the selected ones. Each
' still frame comes from a hidden external process that grabs a single image at a given time. A
' fixed pool of process slots (EZProcVideoScenes) shares the position counter
' EZProcVideoSceneCurrentPosition. Each time a process exits, videoScenes_Exited takes the next
' position and respawns that slot. The last slot to finish imports the JPEGs into the videoscenes
' table and refreshes the scenes page. Batch runs wait on areVideoScenesGenerating between videos
' because the slots, g_VideoSceneID and the flags are shared globals.
Imports System.IO
Imports System.Text

Partial Public Class frmMain
    Inherits EZFPExtendedForm


    '#########################################################################################
    '#####                     PROGRAM VIDEO SUN SCENES REGENERATION                     ######
    '#########################################################################################
    Public Sub doVideoScenes_Regenerate(cmd As Integer)

        Dim vSceneIDs As New List(Of Integer)
        Dim lastVideoSceneID As Integer
        ' g_VideoScenesMultipleProcessing tells the generation code to skip its own cancel and
        ' page refreshes during a batch, and g_VideoScenesCanceled is polled by the wait loop
        ' below; both start cleared.
        g_VideoScenesMultipleProcessing = False
        g_VideoScenesCanceled = False
        ' cmd 1 takes the video whose scenes are currently shown, 2 every row of g_videoGridRows
        ' and 3 the selected videos; any other value, or a No answer, leaves the list empty so
        ' only the cleanup runs.
        Select Case cmd
            Case 1
                vSceneIDs.Add(g_VideoSceneID)
            Case 2 'ALL VIDEOS
                If g_videoGridTotalItems > 0 Then
                    If frmEZFPMessageBox.showEZFPMsgBox("Generate scenes for " & If(g_videoGridTotalItems = 1, "1 video?", g_videoGridTotalItems & " videos?"), MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") = MsgBoxResult.Yes Then
                        g_VideoScenesMultipleProcessing = True
                        ' The panel stays disabled until the cleanup after the loop re-enables it,
                        ' even when an exception ends the loop.
                        pnlVideoWeb.Enabled = False
                        For Each r As videoProps In g_videoGridRows.Values
                            vSceneIDs.Add(r.ID)
                        Next
                    End If
                End If
            Case 3 'SELECTED VIDEOS
                If g_videoSelectedParams.Count > 0 Then
                    If frmEZFPMessageBox.showEZFPMsgBox("Generate scenes for " & If(g_videoSelectedParams.Count = 1, "1 selected video?", g_videoSelectedParams.Count & " selected videos?"), MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") = MsgBoxResult.Yes Then
                        g_VideoScenesMultipleProcessing = True
                        pnlVideoWeb.Enabled = False
                        For ndx As Integer = 0 To g_videoSelectedParams.Count - 1
                            vSceneIDs.Add(g_videoSelectedParams(g_videoSelectedParams.Keys(ndx)).ID)
                        Next
                        ' When the saved sidebar setting marks the scenes panel collapsed,
                        ' doToggleScenesVideoPanel(False) is called before the batch starts.
                        If g_sidebarPanelSettings.vidScenesPanelCollapsed Then doToggleScenesVideoPanel(False)
                    End If
                End If
        End Select
        Try
            If vSceneIDs.Count > 0 Then
                Dim ndx As Integer = 0

                For Each vID As Integer In vSceneIDs
                    lastVideoSceneID = vID
                    ndx += 1
                    Dim vok As Boolean = True
                    Select Case cmd
                        Case 1
                            'forocefully delete video scenes
                            resetVideoSceneInterval(getVideoSceneInterval(vID))
                        Case 2, 3
                            Dim msg As String = "Generating Video Scenes: " & ndx & " of " & vSceneIDs.Count
                            ' The division is floating point and the Integer assignment rounds, so
                            ' 1 of 3 gives 33 and 2 of 3 gives 67.
                            Dim perc As Integer = (ndx / vSceneIDs.Count) * 100
                            displayStatus(msg, True, perc)
                            doUpdateMyTaskbarProgress(True, perc, 100, msg)
                            ' Batch runs skip videos that already have scenes; only cmd 1 forces
                            ' regeneration of existing scenes.
                            If doesVideoHaveScenes(vID) Then vok = False
                    End Select
                    If vok Then
                        ' Clearing g_VideoSceneID makes the ID <> g_VideoSceneID test in
                        ' doVideoScenes_Generate pass, even for the video already on show.
                        g_VideoSceneID = -1
                        g_VideoSceneName = ""
                        ' Arguments: do not stop at showing existing scenes, reset the current
                        ' scene, force regeneration, not from the player.
                        doVideoScenes_Generate(vID, False, True, True, False)
                    End If
                    ' cmd 1 does not wait here, so its generation keeps running after this method
                    ' returns and the flags below are cleared at once.
                    Select Case cmd
                        Case 2, 3
                            ' Videos are processed one at a time because all slots share globals.
                            ' DoEvents keeps the form responsive and lets the Exited handlers,
                            ' which are marshalled to this form, run and clear IsBusy.
                            Do While areVideoScenesGenerating()
                                If g_VideoScenesCanceled Then Exit Do
                                DoEvents(False)
                            Loop
                            If g_VideoScenesCanceled Then
                                doCancelBackgroundVideoScenes()
                            End If
                    End Select
                    ' A cancel ends the whole batch, not just the current video.
                    If g_VideoScenesCanceled Then Exit For
                Next
            End If
        Catch ex As Exception
        End Try
        ' The cleanup runs whether the loop finished, was cancelled or threw.
        g_VideoScenesCanceled = False
        g_VideoScenesMultipleProcessing = False
        pnlVideoWeb.Enabled = True
        Try
            Select Case cmd
                Case 2, 3
                    displayStatus("", False, -1)
                    doUpdateMyTaskbarProgress(False, 0, 0, "")
                    If vSceneIDs.Count > 0 Then
                        ' After a batch the page shows the last video processed, including one
                        ' that was skipped or cancelled.
                        g_VideoSceneID = lastVideoSceneID
                        doGenerateVideoScenesPage(g_VideoSceneID)
                        frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub bgwGenerateVideoScenes_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwGenerateVideoScenes.DoWork

    End Sub

    Private Sub bgwGenerateVideoScenes_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGenerateVideoScenes.RunWorkerCompleted

    End Sub

#Region "DO VIDEO SCENES"

    ''' <summary>
    ''' Returns True as soon as any non-null slot reports IsBusy; a slot that throws, such as one
    ''' already disposed, counts as idle.
    ''' </summary>
    Private Function areVideoScenesGenerating() As Boolean
        Dim retVUI As Boolean = False
        For ndx As Integer = 0 To EZProcVideoSceneCount - 1
            Try
                If Not IsNothing(EZProcVideoScenes(ndx)) Then
                    If EZProcVideoScenes(ndx).IsBusy Then
                        retVUI = True
                        Exit For
                    End If
                End If
            Catch ex As Exception
                'object might already be disposed at this point
            End Try
        Next
        Return retVUI
    End Function

#Region "Scenes Generation"

    Public Sub doVideoScenes_Generate(ID As Integer,
                                      Optional onlyShowIfScenesExist As Boolean = False,
                                      Optional resetScene As Boolean = False,
                                      Optional forceRegeneration As Boolean = False,
                                      Optional isFromPlayer As Boolean = False)
        Try
            ' When the video error flag is set, the error page is shown and nothing is generated.
            If g_VideoSceneVidErr Then
                g_VideoSceneName = ""
                doGenerateVideoScenesPage(-1, -1, True)
                Exit Sub
            End If
            ' Resetting the current ID lets the same video pass the ID-change test below.
            If resetScene Then
                g_VideoSceneID = -1
                g_VideoSceneName = ""
            End If


            ' When only showing existing scenes, a running generation is left alone instead of
            ' being cancelled.
            If onlyShowIfScenesExist Then
                If areVideoScenesGenerating() Then
                    Exit Sub
                End If
            End If
            ' A visible embedded WMP player with a movable splitter is treated like a call from
            ' the player.
            If My.Forms.frmSettings.rbMoviePlayerWMP.Checked Then
                If My.Forms.frmEmbeddedWMP.Visible And Not My.Forms.frmEmbeddedWMP.Split1.IsSplitterFixed Then
                    isFromPlayer = True
                End If
            End If
            ' Work happens only when splitVideoWeb's splitter is not fixed or the call comes from
            ' the player, and only when ID differs from the video already loaded.
            If (Not splitVideoWeb.IsSplitterFixed Or isFromPlayer) AndAlso (g_VideoSceneID <> ID) Then
                ' Outside a batch, any generation still running for another video is cancelled
                ' first; in a batch the wait loop in doVideoScenes_Regenerate ensures none is
                ' running.
                If Not g_VideoScenesMultipleProcessing Then
                    doVideoScenes_CancelGeneration(True)
                End If

                If Not (Directory.Exists(LocalAppScenesFolder)) Then
                    Directory.CreateDirectory(LocalAppScenesFolder)
                End If
                ' Each video gets its own subfolder under LocalAppScenesFolder;
                ' VideoSceneProcess_RunAsync adds a timestamped folder inside it.
                If Not (Directory.Exists(LocalAppScenesFolder & "\" & ID)) Then
                    Directory.CreateDirectory(LocalAppScenesFolder & "\" & ID)
                End If


                ' g_VideoSceneID must be set before VideoSceneProcess_RunAsync and
                ' videoScenes_Exited run, since both read it rather than taking a parameter.
                g_VideoSceneID = ID
                ' Existing scenes are shown unless regeneration is forced. Missing scenes are
                ' generated unless only showing was asked. Otherwise the page for this ID is shown
                ' without generating.
                If doesVideoHaveScenes(g_VideoSceneID) And (Not forceRegeneration) Then
                    doGenerateVideoScenesPage(g_VideoSceneID)
                ElseIf ((Not onlyShowIfScenesExist) Or (forceRegeneration)) Then
                    g_VideoSceneName = ""
                    doGenerateVideoScenesPage(-1, 1)

                    VideoSceneProcess_RunAsync()
                Else
                    g_VideoSceneName = ""
                    doGenerateVideoScenesPage(g_VideoSceneID)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function doesVideoHaveScenes(ID As Integer) As Boolean
        Dim retBool As Boolean = False
        ' count(*) always returns exactly one row, so element 0 exists; the {0} placeholder is
        ' passed as a query parameter.
        Dim scnCnt As IEnumerable(Of Integer) = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM videoscenes where videoid = {0}", ID)

        If scnCnt(0) <= 0 Then
            retBool = False
        Else
            retBool = True
        End If
        Return retBool
    End Function

    Public Function doesVideoHavePreview(ID As Integer) As Boolean
        Dim retBool As Boolean = False
        ' Same check as doesVideoHaveScenes, against the videopreview table.
        Dim prevCnt As IEnumerable(Of Integer) = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM videopreview where videoid = {0}", ID)

        If prevCnt(0) <= 0 Then
            retBool = False
        Else
            retBool = True
        End If
        Return retBool
    End Function

    ''' <summary>
    ''' Works on g_VideoSceneID, which the caller must already have set.
    ''' </summary>
    Private Sub VideoSceneProcess_RunAsync()
        Dim interval As Integer
        Try
            If g_VideoSceneVidErr Then
                g_VideoSceneName = ""
                doGenerateVideoScenesPage(-1, -1, True)
                Exit Sub
            End If
            Dim movieQry As String = "SELECT * " &
                                    "FROM movies " &
                                    "WHERE ID = {0}"
            ' With no movie row for the ID, nothing happens and no page is refreshed.
            Dim movieList As List(Of movies) = getVideosBySQLHelper(movieQry, g_VideoSceneID)
            If movieList.Count > 0 Then
                ' The returned string selects the mode. interval is the value the rest of this
                ' method divides and steps by, and stays 0 unless getVideoSceneInterval fills it.
                Dim lengthType As String = getVideoSceneInterval(g_VideoSceneID, interval)

                g_VideoSceneName = movieList.Item(0).fullpath & movieList.Item(0).filename
                ' A missing file or an MP3 produces no processes; outside a batch only the page is
                ' refreshed.
                If File.Exists(g_VideoSceneName) And (Not isMP3File(g_VideoSceneName)) Then

                    EZProcVideoSceneCurrentPosition = 0
                    ' A fresh timestamped folder keeps frames from different runs apart; its JPEGs
                    ' are deleted after import.
                    Dim baseVideoSceneProcessFolder = LocalAppScenesFolder & "\" & g_VideoSceneID & "\" & generateDateTimeStamp()
                    Dim startInfo As New ProcessStartInfo()

                    If Not (Directory.Exists(baseVideoSceneProcessFolder)) Then
                        Directory.CreateDirectory(baseVideoSceneProcessFolder)
                    End If

                    ' In thumbnail mode the value is a count and is turned into seconds per frame,
                    ' so a 600 s video with 20 thumbnails gives 30 s, and 7 thumbnails gives 85.7,
                    ' rounded to 86.
                    If lengthType.Contains("thumbnails") Then
                        interval = movieList.Item(0).length / interval
                    End If

                    If interval > 0 Then
                        ' The slots are initialised before they are configured, so every index
                        ' below up to EZProcVideoSceneCount - 1 is expected to hold an object.
                        initVideoSceneProcesses(True)
                        For ndx As Integer = 0 To EZProcVideoSceneCount - 1
                            EZProcVideoScenes(ndx).FastVideoSceneGenerator = g_FastVideoSceneGenerator
                            EZProcVideoScenes(ndx).duration = movieList.Item(0).length
                            EZProcVideoScenes(ndx).interval = interval
                            EZProcVideoScenes(ndx).videoName = g_VideoSceneName
                            EZProcVideoScenes(ndx).videoID = g_VideoSceneID
                            EZProcVideoScenes(ndx).videowidth = movieList.Item(0).width
                            EZProcVideoScenes(ndx).videoheight = movieList.Item(0).height
                            EZProcVideoScenes(ndx).isPortrait = isPortrait(EZProcVideoScenes(ndx).videowidth, EZProcVideoScenes(ndx).videoheight)
                            EZProcVideoScenes(ndx).outputFolder = baseVideoSceneProcessFolder

                            'get the current position
                            EZProcVideoScenes(ndx).currentPosition = interval + (interval * ndx)
                            ' Slot ndx starts at interval × (ndx + 1): with interval 30 and four
                            ' slots they start at 30, 60, 90 and 120, and the shared counter ends
                            ' at 120. videoScenes_Exited continues from that value.
                            EZProcVideoSceneCurrentPosition = EZProcVideoScenes(ndx).currentPosition
                        Next
                        ' Only the non-fast mode spawns processes here.
                        Select Case g_FastVideoSceneGenerator
                            Case False
                                For ndx As Integer = 0 To EZProcVideoSceneCount - 1
                                    doSpawnVideoSceneProcess(startInfo, EZProcVideoScenes(ndx))
                                Next
                            Case True

                        End Select
                    Else
                        If Not g_VideoScenesMultipleProcessing Then
                            doGenerateVideoScenesPage(g_VideoSceneID)
                        End If
                    End If
                Else
                    If Not g_VideoScenesMultipleProcessing Then
                        doGenerateVideoScenesPage(g_VideoSceneID)
                    End If
                End If
            End If
        Catch ex As Exception
            ' On failure every slot is marked idle so the batch wait loop cannot hang, then the
            ' page is refreshed outside a batch.
            Try
                For ndx As Integer = 0 To EZProcVideoSceneCount - 1
                    If Not IsNothing(EZProcVideoScenes(ndx)) Then EZProcVideoScenes(ndx).IsBusy = False
                Next
                If Not g_VideoScenesMultipleProcessing Then
                    doGenerateVideoScenesPage(g_VideoSceneID)
                End If
            Catch ex2 As Exception
            End Try
        End Try

    End Sub


    Private Sub doSpawnVideoSceneProcess(ByRef startInfo As ProcessStartInfo, ByRef _EZProcVideoScenes As EZFPVideoSceneProcess)

        ' The frame number is position ÷ interval padded to five digits, so position 90 with
        ' interval 30 writes 00003.jpg. videoScenes_Exited turns that number back into seconds.
        Dim thumbFName As String = _EZProcVideoScenes.outputFolder & "\" & Format(CInt(_EZProcVideoScenes.currentPosition / _EZProcVideoScenes.interval), "00000") & ".jpg"
        Try
            If File.Exists(thumbFName) Then
                File.Delete(thumbFName)
            End If
        Catch ex As Exception
        End Try

        _EZProcVideoScenes.thumbwidth = g_ezfpVideoSceneWidth
        ' The first assignment is overwritten: the width comes from getPortraitThumbWidth, and
        ' videoScenes_Exited resizes frames whose width differs from g_ezfpVideoSceneWidth.
        _EZProcVideoScenes.thumbwidth = getPortraitThumbWidth(_EZProcVideoScenes.videowidth, _EZProcVideoScenes.videoheight, g_ezfpVideoSceneheight, g_ezfpVideoSceneWidth)

        With startInfo
            .FileName = EZFPThumbnailPreviewPath
            ' The arguments seek to currentPosition, read one frame, scale it to thumbwidth ×
            ' g_ezfpVideoSceneheight and write it as a JPEG, overwriting quietly. The separator
            ' replacement applies to the whole string, including the video path.
            .Arguments = ("-loglevel quiet -y -ss " & convertSecondsToDuration(_EZProcVideoScenes.currentPosition) & " -i """ & _EZProcVideoScenes.videoName & """ -s " & _EZProcVideoScenes.thumbwidth & "x" & g_ezfpVideoSceneheight & " -f image2 -vframes 1 """ & thumbFName & """").Replace("\", Path.DirectorySeparatorChar)
        End With

        doRunVideoSceneGenerator(startInfo, _EZProcVideoScenes)
    End Sub

    ''' <summary>
    ''' Runs once for each exited process. Each process makes one frame, so this handler advances
    ''' the shared position and respawns the slot until the duration is passed. The last slot to
    ''' stop imports the frames.
    ''' </summary>
    Private Sub videoScenes_Exited(sender As Object, e As EventArgs)
        ' The lock keeps the read and increment of EZProcVideoSceneCurrentPosition, and the
        ' last-finisher check, consistent between slots.
        SyncLock myVideoSceneLock
            Dim thisVSceneProc As EZFPVideoSceneProcess
            thisVSceneProc = CType(sender, EZFPVideoSceneProcess)

            Dim _recreateProcess As Boolean = False
            If Not thisVSceneProc.cancelled Then
                If thisVSceneProc.FastVideoSceneGenerator Then
                    thisVSceneProc.IsComplete = True
                Else
                    ' The percentage uses the shared position before the increment and is capped
                    ' at 100. It is pushed into both scene web views through a jQuery call.
                    Dim progressPerc As Integer = (EZProcVideoSceneCurrentPosition / thisVSceneProc.duration) * 100
                    If progressPerc > 100 Then progressPerc = 100
                    execJSScript(wbVideoScenes, "$(""#ezfp-gen-progress"").text(""Generating scenes: " & progressPerc & "%"");")
                    If frmEmbeddedWMP.Visible Then
                        With frmEmbeddedWMP
                            execJSScript(.wbVideoScenes, "$(""#ezfp-gen-progress"").text(""Generating scenes: " & progressPerc & "%"");")
                        End With
                    End If
                    ' Example with duration 100, interval 30 and two slots starting at 30 and 60
                    ' (counter 60). The first exit moves the counter to 90 and respawns there. The
                    ' next exit moves it to 120, which is past 100, so that slot stops. The last
                    ' exit reaches 150 and, with no slot still busy, does the import.
                    EZProcVideoSceneCurrentPosition += thisVSceneProc.interval
                    If EZProcVideoSceneCurrentPosition > thisVSceneProc.duration Then
                        thisVSceneProc.IsBusy = False
                        _recreateProcess = False

                        ' This slot is already marked idle, so True here means another slot is
                        ' still working and this one must not import.
                        If areVideoScenesGenerating() Then
                            thisVSceneProc.IsComplete = False
                        Else
                            thisVSceneProc.IsComplete = True
                        End If

                    Else
                        _recreateProcess = True
                        thisVSceneProc.IsComplete = False
                    End If
                End If
                ' The import deletes the video's existing scene rows and inserts one row for each
                ' frame JPEG in outputFolder.
                If thisVSceneProc.IsComplete Then
                    Dim xps As Integer 'THUMBNAIl INTERVAL
                    _recreateProcess = False
                    Dim fpth As String = thisVSceneProc.outputFolder
                    If Not Dir(fpth & "\*.jpg", vbNormal) = "" Then
                        Try
                            Dim xstr As String = getVideoSceneInterval(g_VideoSceneID, xps)
                            Dim filename As String = ""

                            If xstr.Contains("thumbnails") Then
                                ' Seconds per frame are recomputed the same way as in
                                ' VideoSceneProcess_RunAsync so filenames map back to times.
                                xps = thisVSceneProc.duration / xps
                            End If

                            ' Rows are keyed by g_VideoSceneID, not the process's videoID, so that
                            ' global must still name this video when the last slot exits.
                            ExecSQL("DELETE videoscenes WHERE videoid = {0}", g_VideoSceneID)


                            Dim xListTop As IEnumerable(Of String) = SafeEnumerateFiles(fpth, "*.jpg", SearchOption.TopDirectoryOnly).[Select](Function(chkFile) chkFile)
                            Dim xcount As Integer = xListTop.Count
                            Dim filesPassed As Integer = 0
                            Dim sb As New StringBuilder
                            Dim sceneSecs As New Dictionary(Of Integer, Integer)

                            For Each thumbNail In xListTop
                                ' Files ending in _vidsheet.jpg are left out of the import.
                                If thumbNail.EndsWith("_vidsheet.jpg") Then
                                Else
                                    If Not thisVSceneProc.thumbwidth = g_ezfpVideoSceneWidth Then
                                        'resize to have proper video scene thumb width
                                        resizeThumbnailToFit(thumbNail, g_ezfpVideoSceneWidth, g_ezfpVideoSceneheight)
                                    End If

                                    filename = Path.GetFileNameWithoutExtension(thumbNail)
                                    Dim secs As Integer = 0
                                    Dim doVSceneAdd As Boolean = False
                                    filesPassed += 1
                                    Try
                                        Select Case g_FastVideoSceneGenerator
                                            Case True
                                                ' In fast mode the last four underscore-separated
                                                ' parts of the name are hours, minutes, seconds and
                                                ' order, so a name ending in 0_01_05_3 gives 65
                                                ' seconds.
                                                If filename.IndexOf("_") > -1 Then
                                                    'NOTE: for every place the file is changed, the file format needs to be changed
                                                    Dim videoSceneArr() As String = Split(filename, "_")
                                                    Dim vHours As Integer = videoSceneArr(videoSceneArr.Count - 4)
                                                    Dim vMinutes As Integer = videoSceneArr(videoSceneArr.Count - 3)
                                                    Dim vSecs As Integer = videoSceneArr(videoSceneArr.Count - 2)
                                                    Dim vOrder As Integer = videoSceneArr(videoSceneArr.Count - 1)
                                                    secs = (vHours * 3600) + (vMinutes * 60) + vSecs
                                                    ' Only the first frame found for a given second is
                                                    ' imported.
                                                    If Not sceneSecs.ContainsKey(secs) Then
                                                        sceneSecs.Add(secs, secs)
                                                        doVSceneAdd = True
                                                    End If
                                                End If
                                            Case False
                                                doVSceneAdd = True
                                                ' In normal mode the name is the frame number, so
                                                ' 00003 with 30 seconds per frame gives 90.
                                                secs = CInt(filename) * xps
                                        End Select
                                        If doVSceneAdd Then
                                            ' A failure while parsing or inserting one frame skips
                                            ' only that file.
                                            ExecSQL("INSERT INTO videoscenes (id, videoid, secs, interval, img) values ({0},{1},{2},{3},{4})", getNextVideoSceneId(), g_VideoSceneID, secs, xstr, convertImageToByteArray(thumbNail))
                                        End If
                                    Catch ex As Exception

                                    End Try
                                End If
                            Next

                            If Not g_VideoScenesMultipleProcessing Then
                                doGenerateVideoScenesPage(g_VideoSceneID)
                            End If
                            ' Only the JPEGs are deleted; the timestamped folder stays.
                            KillFiles(fpth & "\*.jpg")
                        Catch ex As Exception

                        End Try
                    Else
                        ' When no frames were produced, the slot is marked complete and the page
                        ' is shown with (-1, -1).
                        thisVSceneProc.IsComplete = True
                        frmEmbeddedWMP.doWebNavVideoScene = True
                        doGenerateVideoScenesPage(-1, -1)
                    End If
                End If
            Else
                ' A cancelled process only goes idle. The last slot to stop resets the web view
                ' tags and, outside a batch, refreshes the page.
                thisVSceneProc.IsComplete = True
                thisVSceneProc.IsBusy = False
                If Not areVideoScenesGenerating() Then
                    frmEmbeddedWMP.doWebNavVideoScene = True
                    frmEmbeddedWMP.wbVideoScenes.Tag = 0
                    wbVideoScenes.Tag = 0
                    If Not g_VideoScenesMultipleProcessing Then
                        doGenerateVideoScenesPage(-1, -1)
                    End If
                End If
            End If
            ' Respawn at the updated shared position; every other path clears the slot's flags and
            ' disposes it.
            If Not thisVSceneProc.IsComplete And _recreateProcess Then
                doCreateNewVideoSceneProcess(thisVSceneProc.interval,
                                             thisVSceneProc.duration,
                                             thisVSceneProc.videoName,
                                             thisVSceneProc.videoID,
                                             thisVSceneProc.outputFolder,
                                             EZProcVideoSceneCurrentPosition,
                                             thisVSceneProc.idx,
                                             thisVSceneProc.videowidth,
                                             thisVSceneProc.videoheight,
                                             thisVSceneProc.isPortrait)
            Else
                thisVSceneProc.cancelled = False
                thisVSceneProc.IsBusy = False
                thisVSceneProc.Dispose()
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' The exiting object's values arrive as parameters because the old object in slot idx, which
    ''' is the sender, is disposed before the new one is built.
    ''' </summary>
    Private Sub doCreateNewVideoSceneProcess(interval As Integer, duration As Integer, videoName As String, videoID As Integer, outputFolder As String, currentPosition As Integer, idx As Integer, videowidth As Integer, videoheight As Integer, isPortrait As Boolean)


        EZProcVideoScenes(idx).cancelled = False
        EZProcVideoScenes(idx).IsBusy = False
        EZProcVideoScenes(idx).Dispose()

        EZProcVideoScenes(idx) = New EZFPVideoSceneProcess
        ' IsBusy is set before the spawn so areVideoScenesGenerating never sees the slot idle
        ' between the two processes.
        EZProcVideoScenes(idx).IsBusy = True
        EZProcVideoScenes(idx).cancelled = False
        EZProcVideoScenes(idx).FastVideoSceneGenerator = False
        EZProcVideoScenes(idx).interval = interval
        EZProcVideoScenes(idx).duration = duration
        EZProcVideoScenes(idx).videoName = videoName
        EZProcVideoScenes(idx).videoID = videoID
        EZProcVideoScenes(idx).videowidth = videowidth
        EZProcVideoScenes(idx).videoheight = videoheight
        EZProcVideoScenes(idx).isPortrait = isPortrait
        EZProcVideoScenes(idx).outputFolder = outputFolder
        EZProcVideoScenes(idx).currentPosition = currentPosition
        EZProcVideoScenes(idx).idx = idx

        Dim startInfo As New ProcessStartInfo()
        doSpawnVideoSceneProcess(startInfo, EZProcVideoScenes(idx))
    End Sub


    ''' <summary>
    ''' UseShellExecute must be False for CreateNoWindow to apply.
    ''' </summary>
    Private Sub doRunVideoSceneGenerator(ByRef startInfo As ProcessStartInfo, ByRef _EZProcVideoScenes As EZFPVideoSceneProcess)

        With startInfo
            .WindowStyle = ProcessWindowStyle.Hidden
            .CreateNoWindow = True
            .UseShellExecute = False
        End With

        With _EZProcVideoScenes
            .IsComplete = False
            .cancelled = False
            .IsBusy = True
            .EnableRaisingEvents = True
            ' EnableRaisingEvents is needed for Exited to fire. The SynchronizingObject marshals
            ' it onto this form's thread, where the handler updates web views and the DoEvents
            ' loop lets it run.
            .SynchronizingObject = Me
            ' Each spawn uses a new object, so the handler is attached once per process, and
            ' before Start so a fast exit is not missed.
            AddHandler .Exited, AddressOf videoScenes_Exited
            .StartInfo = startInfo
            .Start()
        End With


    End Sub

#End Region

#End Region


#Region "Properties"

#End Region


    ''' <summary>
    ''' Static locals cache the recoloured header image across paints. It is rebuilt only when the
    ''' header colour changes or no image exists yet.
    ''' </summary>
    Private Sub pnlVideoLeftHeader_Paint(sender As Object, e As PaintEventArgs) Handles pnlVideoLeftHeader.Paint
        Static lBGCol As String = ""
        Static img As Bitmap
        If Not lBGCol.Equals(g_programColors.cPageHdrForecolor) Or IsNothing(img) Then
            lBGCol = g_programColors.cPageHdrForecolor
            Using srcImg As Bitmap = My.Resources.vertical_text_videotags
                ' Black pixels of the resource image are recoloured to the header forecolour, and
                ' each dimension is multiplied by getDPIElementValue(25).
                Using chImg As Bitmap = doRecolorImage(srcImg, ColorTranslator.FromHtml("#000000"), ColorTranslator.FromHtml("#" & g_programColors.cPageHdrForecolor), srcImg.Width * getDPIElementValue(25), srcImg.Height * getDPIElementValue(25))
                    If Not IsNothing(img) Then img.Dispose()
                    ' The clone outlives the Using block that disposes chImg; the previous cached
                    ' image is disposed first.
                    img = chImg.Clone
                End Using
            End Using
        End If
        If Not IsNothing(img) Then
            ' The image is centred horizontally in the panel and drawn 10 pixels below
            ' lblVideoLeftPanel.
            e.Graphics.DrawImage(img, CInt((pnlVideoLeftHeader.Width - img.Width) / 2), lblVideoLeftPanel.Bottom + 10)
        End If
    End Sub

End Class
