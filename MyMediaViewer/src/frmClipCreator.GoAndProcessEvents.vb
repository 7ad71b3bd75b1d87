' Drives the clip creator's Go button and follows each encoder run through to its end. cbGo_Click
' branches on processClipType: it stores clip times and closes, runs a single clip, extracts
' audio, processes the queue, writes a two-step GIF batch, or builds an auto-batch queue. Progress
' lines from the running process come back through the DataReceived and ErrorReceived handlers and
' are shown in the command-line box. ClipToVideoProcess_Exited then moves through the passes,
' calls doneProcessingVideo to keep or discard the output, resets the shared status fields, and
' either goes to the next queue item, combines the queued files or closes. The state passed
' between these steps lives in form-level fields such as _clipToVideoStatus,
' ClipToVideoProcessPass and ClipToVideoNewFilename.
Imports System.IO

Partial Public Class frmClipCreator
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' processClipType picks the job. Case -1 does nothing. All time pickers hold an offset from 1
    ''' January 2000, so subtracting that base date gives seconds: a picker showing 00:01:30 on that
    ''' day gives 90.
    ''' </summary>
    Private Sub cbGo_Click(sender As Object, e As EventArgs) Handles cbGo.Click
        Select Case processClipType
            Case -1

            Case 1
                doSetClipParamsAndClose()
            Case 2, 4
                doRunClipToVideoProcess()
            Case 3
                doExtractAudioToMP3()
            Case 5
                ' While a queue run is active, the button goes straight back to
                ' doRunClipToVideoProcess. Otherwise the completed-files collection is reset and
                ' the first queue item is started.
                If _clipToVideoStatus = clipToVideoStatus.running Then
                    doRunClipToVideoProcess()
                Else
                    queueCount = 0
                    queueFilesCompleted = New Microsoft.VisualBasic.Collection
                    ' With one item or none there is nothing to join, so combining is switched off
                    ' before the queue starts.
                    If lstvQueue.Items.Count <= 1 Then chkQueueCombine.Checked = False
                    calculateDimensionsAndFrameRate()
                    doProcessNextInQueue(False)
                End If
            Case 6 'Create anmated GIF
                ' Removing the old palette means the second step cannot read a palette left over
                ' from an earlier run if palette generation fails this time.
                KillFiles(animatedGIFBatchFile, False)
                KillFiles(LocalAppDataTempFolder & "\animated_gif_pallete.png", False)

                ' The first command reads the selected range at 10 fps, scales it with lanczos to
                ' the GIF width and height, and writes an optimised colour palette to a PNG
                ' (palettegen).
                QuickWriteFile(animatedGIFBatchFile, getNativePath("""" & EZFPThumbnailPreviewPath & """ -loglevel quiet -y -ss " & convertSecondsToDuration(CInt((VideoToClipStartTime.Value - New Date(2000, 1, 1)).TotalSeconds), True, False) & " -t " & convertSecondsToDuration(CInt((VideoToClipEndTime.Value - VideoToClipStartTime.Value).TotalSeconds), True, False) & " -i """ & videoToClipSourceFile & """ -vf fps=10,scale=" & nGIFWidth.Value & ":" & nGIFHeight.Value & ":flags=lanczos,palettegen """ & LocalAppDataTempFolder & "\animated_gif_pallete.png"""), False, True)

                ' The second command repeats the same range and scaling, takes the palette PNG as
                ' a second input ([1:v]) and maps the frames onto it (paletteuse), writing the GIF
                ' to ClipToVideoNewFilename.
                QuickWriteFile(animatedGIFBatchFile, getNativePath("""" & EZFPThumbnailPreviewPath & """ -loglevel quiet -y -ss " & convertSecondsToDuration(CInt((VideoToClipStartTime.Value - New Date(2000, 1, 1)).TotalSeconds), True, False) & " -t " & convertSecondsToDuration(CInt((VideoToClipEndTime.Value - VideoToClipStartTime.Value).TotalSeconds), True, False) & " -i """ & videoToClipSourceFile & """ -i """ & LocalAppDataTempFolder & "\animated_gif_pallete.png"" -filter_complex ""fps=10,scale=" & nGIFWidth.Value & ":" & nGIFHeight.Value & ":flags=lanczos[x];[x][1:v]paletteuse"" """ & ClipToVideoNewFilename & """"), True, True)

                doRunClipToVideoProcess()
            Case 7
                dtpAutoBatchClipStartTime.Tag = dtpAutoBatchClipStartTime.Value

                ' The auto batch runs only when a combined filename was typed and at least one
                ' video is listed. The whole cliptovideo_queue table is cleared first.
                If txtAutoBatchClipFilename.Text.Trim.Length > 0 And lstAutoBatchVideoList.Items.Count > 0 Then
                    ExecSQL("DELETE cliptovideo_queue")
                    Dim combineBatchFile As String = ""
                    ' The combined output goes in the first video's folder and takes its
                    ' extension. If that name is already taken, the current tick count is appended
                    ' to keep it unique.
                    autoBatchVideoFileFinalFile = Path.Combine(Path.GetDirectoryName(lstAutoBatchVideoList.Items(0)), stripInvalidFileChars(txtAutoBatchClipFilename.Text.Trim, False, False) & Path.GetExtension(lstAutoBatchVideoList.Items(0)))
                    If File.Exists(autoBatchVideoFileFinalFile) Then autoBatchVideoFileFinalFile = Path.Combine(Path.GetDirectoryName(lstAutoBatchVideoList.Items(0)), stripInvalidFileChars(txtAutoBatchClipFilename.Text.Trim, False, False) & "_" & (Now.Ticks.ToString) & Path.GetExtension(lstAutoBatchVideoList.Items(0)))

                    For Each vid In lstAutoBatchVideoList.Items
                        ' Each pass through the loop overwrites the shared source, destination,
                        ' name and type fields, because doGetNewVideoFilename builds the output
                        ' name from them.
                        videoToClipSourceFile = vid
                        Dim movie = getVideosBySQLHelper("SELECT * FROM movies WHERE fullpath = {0} and filename = {1}", splitFileAndPath(vid, True), splitFileAndPath(vid, False))
                        txtClipToVideoName.Text = Path.GetFileNameWithoutExtension(vid)
                        videoToClipDestinationFile = Path.Combine(Path.GetDirectoryName(videoToClipSourceFile), txtClipToVideoName.Text)
                        cmboVideoType.Text = Path.GetExtension(videoToClipSourceFile).Replace(".", "")

                        doGetNewVideoFilename(ClipToVideoNewFilename)
                        ClipToVideoNewFilename = ClipToVideoNewFilename.Trim

                        Dim origDirName As String = Path.GetDirectoryName(vid)
                        Dim doneDirName As String = origDirName

                        Dim uf As Integer = cmboAutoBatchClipDuration.Text.Replace("secs", "").Replace("min", "").Trim
                        Dim us As Integer = CInt((dtpAutoBatchClipStartTime.Value - New Date(2000, 1, 1)).TotalSeconds)
                        Dim df As String = Path.GetExtension(vid)


                        If cmboAutoBatchClipDuration.Text.Contains("min") Then uf = uf * 60

                        ' A random start must leave room for the full clip. With a length of 600
                        ' and uf = 30, randomMax is 570, and Next(1, 570) returns 1 to 569. When
                        ' the video is shorter than the clip, the limit falls back to Next(1, 1),
                        ' which returns 1.
                        If chkAutoBatchClipStartTimeRandom.Checked Then
                            Dim randomMax As Integer = movie(0).length
                            randomMax = randomMax - uf
                            Dim r As New Random
                            us = r.Next(1, Math.Max(1, randomMax))
                        End If


                        ' Builds the per-clip arguments: the start offset comes before the input
                        ' file, the duration after it, followed by the shared dimension and
                        ' frame-rate fragments and an x264 CRF 15 encode with the audio copied.
                        combineBatchFile = "-ss " & convertSecondsToDuration(us, True, False) & " -i """ & vid & """ -t " & convertSecondsToDuration(uf, True, False)
                        combineBatchFile = combineBatchFile & EZFP_DIMENSIONS
                        combineBatchFile = combineBatchFile & " -c:v libx264 -crf 15 -preset medium -c:a copy"
                        combineBatchFile = combineBatchFile & EZFP_FRAMERATE
                        combineBatchFile = combineBatchFile & " """ & ClipToVideoNewFilename & """"

                        ' Queues the clip with its duration in seconds, which is used later for
                        ' progress and combining.
                        addProcessToQueue(videoToClipSourceFile, ClipToVideoNewFilename, videoToClipDestinationFile.Trim, txtClipToVideoName.Text.Trim, uf, combineBatchFile)
                    Next
                    isAutoBatchProcess = True
                    setClipCreatorInfo("Create video queue", "", 0, 0, "Process queue", clipToVideoGoButtonState.disabled, "", 0, 0, False, 0, 0, 0, False, Nothing)
                    Refresh()

                    ' Auto-batch clips are always combined into the single final file, so
                    ' combining is forced on here.
                    chkQueueCombine.Checked = True

                    cbGo.Enabled = False

                    'putting some time to allow the first to start processing
                    Timer2.Enabled = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Stores the clip name and the start and end as whole seconds past the base date, then closes
    ''' so the caller can read ClipName, ClipStartTime and ClipEndTime. An empty name, or a
    ''' conversion that fails, leaves the form open with a message.
    ''' </summary>
    Private Sub doSetClipParamsAndClose()
        ClipName = txtVideoClipName.Text.Trim
        If ClipName = "" Then
            frmEZFPMessageBox.showEZFPMsgBox("Enter a clip name", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        Else
            Try
                ClipStartTime = CInt(dtpStartTime.Value.Subtract(New Date(2000, 1, 1)).TotalSeconds)
                ClipEndTime = CInt(dtpEndTime.Value.Subtract(New Date(2000, 1, 1)).TotalSeconds)
                Close()
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Error converting clip times", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End If
    End Sub

    Private Sub txtVideoClipName_KeyUp(sender As Object, e As KeyEventArgs) Handles txtVideoClipName.KeyUp
        ' Pressing Enter in the name box does the same as the Go button in clip-parameter mode.
        If e.KeyCode = Keys.Enter Then doSetClipParamsAndClose()
    End Sub

    Private Sub frmClipCreator_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The player's top-most state is restored only while the application is not exiting
        ' (g_ApplicationExit <= 0).
        If g_ApplicationExit <= 0 Then doToggleTopMostV3Player(True)
    End Sub

    Private Sub frmClipCreator_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Dimensions are saved for each clip type separately, before any cancel decision.
        saveMyDimensions(processClipType)

        Select Case processClipType
            Case 2 'process video
                ' For single video processing, closing is refused while the background worker is
                ' busy or the status is not idle, so an encode cannot lose its form.
                If bgwClipToVideo.IsBusy Or _clipToVideoStatus <> clipToVideoStatus.idle Then e.Cancel = True
            Case 7 'process video auto batch
                dtpAutoBatchClipStartTime.Tag = dtpAutoBatchClipStartTime.Value
        End Select
    End Sub

    ''' <summary>
    ''' Clears the player's top-most state while this form is open. FormClosed sets it back.
    ''' </summary>
    Private Sub frmClipCreator_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        doToggleTopMostV3Player(False)
    End Sub

    Private Sub dtpStartTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpStartTime.ValueChanged
        ' The init flag skips clamping while the form loads values, so setting one picker does not
        ' clamp it against the other picker's old value. After loading, start never passes end.
        If Not init Then
            If dtpStartTime.Value > dtpEndTime.Value Then dtpStartTime.Value = dtpEndTime.Value
        End If
    End Sub

    Private Sub dtpEndTime_ValueChanged(sender As Object, e As EventArgs) Handles dtpEndTime.ValueChanged
        ' This mirrors the start-time clamp: the end time is raised to the start time instead of
        ' being allowed below it.
        If Not init Then
            If dtpEndTime.Value < dtpStartTime.Value Then dtpEndTime.Value = dtpStartTime.Value
        End If
    End Sub

    Private Sub frmClipCreator_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub

    ''' <summary>
    ''' Starts at index 0 and counts up. The first loop skips names on disk, and the second also
    ''' skips names already queued. The index only rises, so the result is the first name free in
    ''' both places: with clip.mp4 on disk and clip_1.mp4 queued, the result is clip_2.mp4.
    ''' </summary>
    Private Sub doGetNewVideoFilename(ByRef _file As String)
        Dim i As Integer = 0

        _file = getNewDestinationFilename(i)
        Do While IO.File.Exists(_file)
            i = i + 1
            _file = getNewDestinationFilename(i)
        Loop

        Do While doesQueueFilenameExist(_file) OrElse IO.File.Exists(_file)
            i = i + 1
            _file = getNewDestinationFilename(i)
        Loop
    End Sub

    ''' <summary>
    ''' Re-entry guard for refreshCommandLine. It is set while the preview command is being rebuilt.
    ''' </summary>
    Private er As Boolean

    ''' <summary>
    ''' Rebuilds the preview command shown in txtFFMPEGCommandLine. It runs only after loading, when
    ''' not bypassed, not already running, idle, and before any pass has started, so a live run's
    ''' progress text is never overwritten.
    ''' </summary>
    Private Sub refreshCommandLine()
        If bLoadInitComplete AndAlso Not bypassCommandLineRefresh AndAlso Not er Then
            If _clipToVideoStatus = clipToVideoStatus.idle AndAlso ClipToVideoProcessPass = 0 Then
                er = True
                doGetNewVideoFilename(ClipToVideoNewFilename)
                Try
                    Dim x As String = ""
                    Select Case processClipType
                        Case 2, 3
                            ' Seeks to the start, then limits the length to end minus start: a
                            ' start of 10 s and end of 70 s give a 60-second clip.
                            x = "-ss " & convertSecondsToDuration(CInt((VideoToClipStartTime.Value - New Date(2000, 1, 1)).TotalSeconds), True, False) & " -i """ & videoToClipSourceFile & """ -t " & convertSecondsToDuration(CInt((VideoToClipEndTime.Value - VideoToClipStartTime.Value).TotalSeconds), True, False)
                            Select Case processClipType
                                Case 2
                                    Dim cropCommand As String = """crop=" & nClipWidth.Value & ":" & nClipHeight.Value & ":" & nClipX.Value & ":" & nClipY.Value & """ "
                                    Dim crfQuality As String = "15"
                                    ' If the crop box equals the stored videoToClipCrop, the crop
                                    ' filter is left out entirely.
                                    If videoToClipCrop = cropCommand Then
                                        cropCommand = ""
                                    Else
                                        cropCommand = "-vf " & cropCommand
                                    End If

                                    ' Maps the quality choice to the x264 CRF, where a lower
                                    ' number means higher quality: lower is 18, higher is 10, and
                                    ' anything else is 15.
                                    Select Case cmboQuality.Text
                                        Case "lower"
                                            crfQuality = "18"
                                        Case "higher"
                                            crfQuality = "10"
                                        Case Else 'medium
                                            crfQuality = "15"
                                    End Select

                                    x = x & EZFP_DIMENSIONS
                                    x = x & " -c:v libx264 -crf " & crfQuality & " -preset medium " & cropCommand & "-c:a copy"
                                    x = x & EZFP_FRAMERATE
                                Case 3 'mp3
                                    ' For audio extraction, only the audio streams are mapped, at
                                    ' the best variable quality.
                                    x = x & " -q:a 0 -map a"
                            End Select
                        Case 4
                            'multiple then combine them into 1 video
                            x = " -safe 0 -f concat -i """ & LocalAppDataTempFolder & "\combine_videos.txt"" " & If(isAutoBatchProcess And chkAutoBatchMuteAudio.Checked, "-c copy -an", "-c copy")
                        ' For GIFs, only the range is shown in the preview. The actual palette
                        ' commands are built in cbGo_Click.
                        Case 6
                            x = "-ss " & convertSecondsToDuration(CInt((VideoToClipStartTime.Value - New Date(2000, 1, 1)).TotalSeconds), True, False) & " -i """ & videoToClipSourceFile & """ -t " & convertSecondsToDuration(CInt((VideoToClipEndTime.Value - VideoToClipStartTime.Value).TotalSeconds), True, False)
                    End Select
                    ' Any exception while building the text is swallowed. The guard is cleared
                    ' afterwards in both cases, so later refreshes still run.
                    txtFFMPEGCommandLine.Text = x & " """ & ClipToVideoNewFilename & """"
                Catch ex As Exception
                End Try
                er = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' GIFs go to the GIF save folder with a .gif extension. Other types go to the destination
    ''' file's folder with the selected video type as the extension. An index above zero adds "_i":
    ''' name "My Clip", i = 2 and type mp4 give "My Clip_2.mp4". With no destination set, the result
    ''' is an empty string.
    ''' </summary>
    Private Function getNewDestinationFilename(ByRef i As Integer) As String
        Select Case processClipType
            Case 6
                getNewDestinationFilename = Path.Combine(txtGIFSaveFolder.Text, stripInvalidFileChars(txtClipToVideoName.Text.Trim, False, False) & If(i > 0, "_" & i, "") & ".gif")
            Case Else
                If Not (IsNothing(videoToClipDestinationFile)) Then
                    Dim x As String = ""
                    x = "." & cmboVideoType.Text
                    getNewDestinationFilename = Path.Combine(Path.GetDirectoryName(videoToClipDestinationFile), stripInvalidFileChars(txtClipToVideoName.Text.Trim, False, False) & If(i > 0, "_" & i, "") & x)
                Else
                    getNewDestinationFilename = ""
                End If
        End Select
    End Function

    Private Sub UpdateScreenRecordStatus(statusText As String)
        ' Process output events arrive off the UI thread, so the call is sent back through Invoke
        ' before any control is touched.
        If txtFFMPEGCommandLine.InvokeRequired Then
            Dim d As New MyUIUpdateDelegate(AddressOf UpdateScreenRecordStatus)
            Me.Invoke(d, New Object() {statusText})
        Else
            Try
                Select Case processClipType
                    Case 6 ' "animated gif"
                        txtFFMPEGCommandLine.Text = "Creating animated gif: " & ClipToVideoNewFilename & "..."
                    Case Else
                        Dim total As String = statusText

                        ' Pulls the timestamp out of a progress line. From "... time=00:01:05.32
                        ' bitrate=...", the text after " time=" is cut at the next space and then
                        ' at the dot, leaving "00:01:05", which convertDurationToSeconds turns
                        ' into seconds.
                        If total.Contains("time=") Then
                            total = total.Substring(total.IndexOf(" time=") + 6).Trim
                            total = total.Substring(0, total.IndexOf(" ")).Trim
                            If total.Contains(".") Then total = total.Substring(0, total.IndexOf(".")).Trim
                            Dim totalSecondsProcessed As Integer = convertDurationToSeconds(total)
                            ' Zero processed seconds is skipped so the remaining-time estimate
                            ' never divides by zero.
                            If totalSecondsProcessed > 0 Then
                                Dim timeElapsed As Double = Now.Subtract(ClipToVideoStartTime).TotalSeconds
                                ' The remaining time scales the elapsed time by the unprocessed
                                ' ratio. With a total of 130 s, 65 s processed and 20 s elapsed:
                                ' remaining = (65 / 65) × 20 = 20 s, and the percentage is 50%.
                                Dim timeRemaining As Double = ((ClipToVideoTotalSeconds - totalSecondsProcessed) / totalSecondsProcessed) * timeElapsed
                                Dim percentComplete As String = CInt((totalSecondsProcessed / ClipToVideoTotalSeconds) * 100) & "%"
                                total = Join({vbCrLf & vbCrLf & "Time elapsed: " & vbTab & vbTab, convertSecondsToDuration(timeElapsed, True, False)}, "")
                                total = Join({total, vbCrLf & "Time remaining: " & vbTab, convertSecondsToDuration(timeRemaining, True, False)}, "")
                                total = Join({total, vbCrLf & "Percent complete: " & vbTab, percentComplete}, "")

                                ' The window title shows the percentage, labelled by job: mp3, the
                                ' first pass, or a later pass.
                                Text = If(ClipToVideoAudioToMP3, "Creating mp3: ", If(ClipToVideoProcessPass <= 1, "Processing video: ", "Creating video: ")) & percentComplete
                                Refresh()

                                frmMain.doUpdateMyTaskbarProgress(True, totalSecondsProcessed, ClipToVideoTotalSeconds, "")
                                statusText = statusText & total
                            End If
                        End If
                        txtFFMPEGCommandLine.Text = statusText
                End Select

            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub logScreenRecord(statusText As String)
        UpdateScreenRecordStatus(statusText)
    End Sub

    Private Sub ClipToVideoProcess_ErrorReceived(sender As Object, e As DataReceivedEventArgs)
        Try
            ' Progress is read from both output streams. Null data, which marks the end of a
            ' stream, is ignored.
            If Not IsNothing(e.Data) Then logScreenRecord(e.Data)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ClipToVideoProcess_DataReceived(sender As Object, e As DataReceivedEventArgs)
        Try
            If Not IsNothing(e.Data) Then logScreenRecord(e.Data)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the encoder process ends. It decides whether a second pass is needed, tidies the
    ''' files, restores the UI, and moves on to the next step.
    ''' </summary>
    Private Sub ClipToVideoProcess_Exited(sender As Object, e As EventArgs)
        Dim isComplete As Boolean = True

        ClipToVideoProcess = Nothing

        Try
            Dim isCanceled As Boolean = False

            ClipToVideoProcess = Nothing

            frmMain.doUpdateMyTaskbarProgress(False, 0, 0, "")

            'give windows a moment to catchup
            'for some reason if I don't pause windows a little to catch up its file processing here. I get a file in use error.
            SleepWithDoEvents(2, True)

            Select Case processClipType
                ' Single video (2) and queue (5) jobs use two passes. Pass 1 produces the encoded
                ' file, and the later pass copies its streams into a new file.
                Case 2, 5
                    Select Case ClipToVideoProcessPass
                        Case 1 'Run a second pass to fix mhl, major brands out of sync
                            'check to see if new file was created from existing above
                            'exit (below) if the process failed
                            If File.Exists(ClipToVideoNewFilename) Then
                                ' The cancel state is recorded before the status is reset to idle.
                                ' Without this, a cancel made during pass 1 would be lost by the
                                ' time the final check runs.
                                cancelClipToVideoPass1 = _clipToVideoStatus = clipToVideoStatus.canceling

                                _clipToVideoStatus = clipToVideoStatus.idle

                                doGetNewVideoFilename(ClipToVideoNewFilenameAudioFix)
                                txtFFMPEGCommandLine.Text = "Please wait..."
                                DoEvents(False)
                                Sleep(1500)
                                txtFFMPEGCommandLine.Text = "-i """ & ClipToVideoNewFilename & """ -i """ & ClipToVideoNewFilename & """ -vcodec copy -acodec copy """ & ClipToVideoNewFilenameAudioFix & """"

                                ' Enables tmrAudioFix and returns early, so the clean-up below
                                ' runs only when a later pass exits.
                                tmrAudioFix.Enabled = True

                                Exit Sub
                            End If
                        ' After the later pass, the first-pass file is deleted and the
                        ' stream-copied file is renamed to its name. This happens only if both
                        ' files exist, so the output keeps the original filename.
                        Case Is > 1
                            'replace the original file with the second pass file
                            If File.Exists(ClipToVideoNewFilenameAudioFix) AndAlso File.Exists(ClipToVideoNewFilename) Then
                                KillFiles(ClipToVideoNewFilename, False)
                                My.Computer.FileSystem.RenameFile(ClipToVideoNewFilenameAudioFix, Path.GetFileName(ClipToVideoNewFilename))
                            End If
                    End Select
            End Select


            cbClose.Enabled = True

            Select Case processClipType
                Case 5
                    cbGo.Text = "Process queue"
                Case 6
                    cbGo.Text = "Create GIF"
                    pnlClipToVideo.Enabled = True
                Case Else
                    If ClipToVideoAudioToMP3 Then
                        cbGo.Text = "Extract audio"
                    Else
                        cbGo.Text = "Create video"
                    End If
                    pnlClipToVideo.Enabled = True
            End Select


            Me.Text = myTitle
            Me.Refresh()

            ' A run counts as cancelled if the status is canceling now or a cancel was recorded
            ' during pass 1.
            isCanceled = _clipToVideoStatus = clipToVideoStatus.canceling Or cancelClipToVideoPass1

            doneProcessingVideo(isCanceled)

            ' The status fields are reset before the next step, because doProcessNextInQueue and
            ' refreshCommandLine both expect an idle state with pass 0.
            doResetClipToVideoProcess()

            Select Case processClipType
                Case 5 'queue  item | combining processesing
                    ' A queue row is deleted only on success, so a cancelled item stays in the
                    ' table.
                    If Not (isCanceled) Then DeleteQueueByID(QueueID)
                    doProcessNextInQueue(isCanceled)
                Case 6 'gif
                    refreshCommandLine()
                Case Else
                    If isCanceled Then
                        refreshCommandLine()
                    Else
                        ' On success, the form either continues with the combine step or closes.
                        If combineQueueFiles Then
                            doCombineQueueFilesComplete(isAutoRunCombine)
                        Else
                            Close()
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Any failure still puts the status back to idle, so the form can start another run.
            doResetClipToVideoProcess()
        End Try
    End Sub

    Private Sub doResetClipToVideoProcess()
        ClipToVideoAudioToMP3 = False
        ClipToVideoProcessPass = 0
        cancelClipToVideoPass1 = False
        _clipToVideoStatus = clipToVideoStatus.idle
    End Sub

    ''' <summary>
    ''' Decides whether the output is kept and then reports it. On cancel, queue and GIF jobs
    ''' discard the file without asking, while other jobs ask first. On success, a notification is
    ''' shown, with a message box only when ShowNotification returns False. Queue items report
    ''' nothing here.
    ''' </summary>
    Private Sub doneProcessingVideo(ByRef isCanceled As Boolean)
        Dim is_complete As Boolean = True

        If isCanceled Then
            Select Case processClipType
                Case 5, 6
                    is_complete = False
                Case Else
                    If frmEZFPMessageBox.showEZFPMsgBox("Would you like to keep this " & If(ClipToVideoAudioToMP3, "mp3: ", "video: ") & If(File.Exists(ClipToVideoNewFilename), vbCrLf & vbCrLf & "<b>" & ClipToVideoNewFilename & "</b>?", "unknown?"), MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                        is_complete = False
                    End If
            End Select

            If Not is_complete Then
                If File.Exists(ClipToVideoNewFilename) Then KillFiles(ClipToVideoNewFilename, False)
            End If
        Else
            Select Case processClipType
                Case 6 'gif
                    If Not (frmNotification.ShowNotification("GIF Created", ClipToVideoNewFilename, False)) Then _
                        frmEZFPMessageBox.showEZFPMsgBox("GIF created: " & If(File.Exists(ClipToVideoNewFilename), vbCrLf & vbCrLf & "<b>" & ClipToVideoNewFilename & "</b>", "unknown"), MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Case 5 'queue then show popup on last one
                Case Else
                    If Not (frmNotification.ShowNotification(If(ClipToVideoAudioToMP3, "MP3", "Video") & " Created", ClipToVideoNewFilename, False)) Then _
                        frmEZFPMessageBox.showEZFPMsgBox(If(ClipToVideoAudioToMP3, "MP3", "Video") & " created: " & If(File.Exists(ClipToVideoNewFilename), vbCrLf & vbCrLf & "<b>" & ClipToVideoNewFilename & "</b>", "unknown"), MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Select
        End If

        ' After an mp3 extraction, the user is offered to add mp3 to the collection's file types.
        ' Declining returns at once, which skips the rescan below.
        Select Case processClipType
            Case 5, 6
            Case Else
                If ClipToVideoAudioToMP3 Then
                    If Not (frmSettings.txtVideoFileTypes.Text.Contains("mp3")) Then
                        If frmEZFPMessageBox.showEZFPMsgBox("Would you like to add <b>mp3's</b> to your collection?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                            frmSettings.txtVideoFileTypes.Text = frmSettings.txtVideoFileTypes.Text.Trim & ";mp3"
                            frmSettings.doUpdateVideoFileTypes()
                        Else
                            Exit Sub
                        End If
                    End If
                End If
        End Select

        'rescan the folder we are dealing with
        If is_complete AndAlso File.Exists(ClipToVideoNewFilename) Then
            Select Case processClipType
                Case 6
                Case 5
                    If Not (chkQueueCombine.Checked) Then
                        getMediaContentByDirectory(Path.GetDirectoryName(ClipToVideoNewFilename), vtype.video, False, Path.GetFileName(ClipToVideoNewFilename), -1, False)
                    Else
                        addVideoClipToCombineQueue(ClipToVideoNewFilename, CInt(ClipToVideoTotalSeconds))
                    End If
                Case Else
                    getMediaContentByDirectory(Path.GetDirectoryName(ClipToVideoNewFilename), vtype.video, False, Path.GetFileName(ClipToVideoNewFilename), -1, False)
                    doNavToNewVideo(ClipToVideoNewFilename, 1)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Resets the combine list and counter and turns combining on. It is called before a new set of
    ''' clips is collected.
    ''' </summary>
    Public Sub initCombineVideos()
        combineQueueFiles = True
        queueCount = 0
        queueFilesCompleted = New Microsoft.VisualBasic.Collection
    End Sub

    Public Sub addVideoClipToCombineQueue(videoname As String, totalseconds As Integer)
        ' The collection is keyed by file name, so a clip added twice is stored once. Each value
        ' holds the name and its seconds joined by udelim.
        If Not (queueFilesCompleted.Contains(videoname)) Then queueFilesCompleted.Add(videoname & udelim & totalseconds, videoname)
    End Sub

    Private Sub doRefreshMainVideos()
        ' The main page is refreshed immediately only when it is showing videos and not a playlist
        ' or clips view. Otherwise a flag is set, and it is True only when the current page is the
        ' video page.
        If Not bShowingPlaylist And Not bShowingVideoClips Then
            Select Case iVideoPage
                Case vtype.video
                    frmMain.doRefreshCurrentVideoPage(True)

            End Select
        Else
            frmMain.refreshCurrentVideos = iVideoPage = vtype.video
        End If
    End Sub

End Class
