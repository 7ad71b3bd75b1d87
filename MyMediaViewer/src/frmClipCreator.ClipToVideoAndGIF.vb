' Runs the clip creator's encoding jobs and keeps their queue. One start/stop button launches an
' external process with the assembled command line, or a batch script for GIF batches. It reads
' the process output through asynchronous handlers, and a background worker watches the process
' and sends a quit keystroke when the user cancels. Pending jobs are kept in the cliptovideo_queue
' table of a SQL Server Compact database and are added, deleted and reloaded into lstvQueue, whose
' columns are found by header text. When queued items are combined, placeholder tokens in each
' queued command line are replaced from the source movies' largest dimensions and highest frame
' rate. Most input controls call refreshCommandLine. _clipToVideoStatus, ClipToVideoProcess and
' ClipToVideoProcessExit are shared between the UI thread and the worker.
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Data.SqlServerCe
Imports System.IO

Partial Public Class frmClipCreator
    Inherits MyMediaViewer.EZFPManagedContainer

#Region "Declarations and utility code"

    '/////////////////////////////////////////////////////for setLabelText
    Private Delegate Sub MyUIUpdateDelegate(text As String)

#End Region

#Region "Central start/stop button"

    ''' <summary>
    ''' Button state: idle means the next click starts a run, running means the next click asks for
    ''' a cancel, and canceling is set by that cancel click.
    ''' </summary>
    Enum clipToVideoStatus
        idle = 0
        running = 1
        canceling = 2
    End Enum

    '////////////////////////////////////////////////////////////
    Private Sub doRunClipToVideoProcess()

        ' The same method is both the start action and the stop action, chosen by
        ' _clipToVideoStatus; while canceling, no case matches, so further clicks are ignored.
        Select Case _clipToVideoStatus

            Case clipToVideoStatus.idle

                'if busy then wait
                If bgwClipToVideo.IsBusy = True Then
                    ' Waits for a previous worker to finish until elapsedTime() passes 20.
                    ' DoEvents keeps the form and the process events responsive during the wait.
                    elapsedTimerInit()
                    While bgwClipToVideo.IsBusy = True
                        DoEvents(False)
                        Sleep(100)
                        If elapsedTime() > 20 Then
                            Exit While
                        End If
                    End While
                End If

                ' Checked again because the wait loop can give up while the worker is still busy;
                ' in that case nothing starts and only a debug message is shown.
                If bgwClipToVideo.IsBusy = False Then

                    'clear real ffmpeg -vf scale and -r fps settings
                    txtFFMPEGCommandLine.Text = txtFFMPEGCommandLine.Text.Replace(EZFP_DIMENSIONS, "")
                    ' The scale and frame-rate placeholders are only filled in for combined queue
                    ' items by calculateDimensionsAndFrameRate, so a direct run removes them
                    ' rather than passing them as literal text.
                    txtFFMPEGCommandLine.Text = txtFFMPEGCommandLine.Text.Replace(EZFP_FRAMERATE, "")
                    ' Counts each start that gets past the busy check, including starts where the
                    ' process then fails to launch.
                    ClipToVideoProcessPass += 1

                    'kill preview if open
                    If (frmEmbeddedWMP.Visible) Then
                        KillVidProcess(False)
                    End If

                    'disable close control
                    cbClose.Enabled = False

                    'Change runstop button to stop button
                    Dim goText As String = cbGo.Text
                    ' goText keeps the old caption so the Catch below can put it back if the
                    ' process fails to start.
                    cbGo.Text = "Stop"
                    ' Setting running here means the next click on the button takes the cancel
                    ' branch below.
                    _clipToVideoStatus = clipToVideoStatus.running

                    'new process each call
                    ClipToVideoProcess = New Process

                    'reinitialize exit flag just in case someone hits go again to abort all
                    ClipToVideoProcessExit = False

                    ' Types 4 and 5 skip the duration step, and type 5 also leaves the panel
                    ' enabled. Every other type, 6 included, sets ClipToVideoTotalSeconds from the
                    ' clip range: a start of 00:01:10 and an end of 00:01:40 give 30.
                    Select Case processClipType
                        Case 4
                            pnlClipToVideo.Enabled = False
                        Case 5
                        Case Else
                            pnlClipToVideo.Enabled = False
                            'clip needs to be X long
                            ClipToVideoTotalSeconds = (VideoToClipEndTime.Value - VideoToClipStartTime.Value).TotalSeconds
                    End Select

                    ' Each run appends a timestamp, a tab and the command text to
                    ' video_queue_log.txt in the local app data folder, the same file
                    ' cbViewQueueLog_Click opens.
                    Dim logmsg = LocalAppDataFolder & "\video_queue_log.txt"
                    ' The command text is logged before the placeholders' effect on Arguments is
                    ' applied, but after they have been stripped above.
                    QuickWriteFile(logmsg, Now.ToString & vbTab & txtFFMPEGCommandLine.Text, True, False)

                    With ClipToVideoProcess
                        ' EnableRaisingEvents is required for Exited to fire; SynchronizingObject
                        ' = Me makes Exited run on the form's thread, so its handler can touch
                        ' controls.
                        .EnableRaisingEvents = True
                        .SynchronizingObject = Me
                        ' A new Process object is built on every call, so these handlers are
                        ' attached once per object and do not pile up across runs.
                        AddHandler .OutputDataReceived, AddressOf ClipToVideoProcess_DataReceived 'asynch
                        AddHandler .ErrorDataReceived, AddressOf ClipToVideoProcess_ErrorReceived 'asynch
                        AddHandler .Exited, AddressOf ClipToVideoProcess_Exited
                        .StartInfo.ErrorDialog = False
                        .StartInfo.UseShellExecute = False
                        ' Redirecting standard input lets the worker write the quit key;
                        ' UseShellExecute must be False for any of these redirects to be allowed.
                        .StartInfo.RedirectStandardInput = True
                        .StartInfo.RedirectStandardError = True
                        .StartInfo.RedirectStandardOutput = True
                        .StartInfo.CreateNoWindow = True

                        Select Case processClipType
                            Case 6
                                ' Where the batch is no program of its own, the shell runs its commands.
                                .StartInfo.FileName = If(Path.DirectorySeparatorChar = "\"c, animatedGIFBatchFile, "sh")
                                ' On Windows the batch file is itself the executable and gets no
                                ' arguments; elsewhere sh receives the native path in quotes so
                                ' spaces in it survive.
                                .StartInfo.Arguments = If(Path.DirectorySeparatorChar = "\"c, "", """" & getNativePath(animatedGIFBatchFile) & """")
                            Case Else
                                .StartInfo.FileName = EZFPThumbnailPreviewPath
                                ' The text is trimmed and its CRLFs removed so a multi-line box
                                ' becomes one argument string. Every backslash becomes the
                                ' platform separator, so out\clip.mp4 turns into out/clip.mp4 on
                                ' Unix-like systems.
                                .StartInfo.Arguments = txtFFMPEGCommandLine.Text.Trim.Replace(vbCrLf, "").Replace("\", IO.Path.DirectorySeparatorChar)
                        End Select

                    End With

                    With ClipToVideoProcess
                        Try
                            ' Start throws if the file cannot be launched, for example when the
                            ' executable path does not exist.
                            .Start()
                        Catch ex As Exception
                            ' Nothing runs: the creator is idle again and says why.
                            ClipToVideoProcess = Nothing
                            ' Clearing ClipToVideoProcess first means no worker is left waiting on
                            ' a process that never ran.
                            doResetClipToVideoProcess()
                            cbGo.Text = goText
                            cbClose.Enabled = True
                            pnlClipToVideo.Enabled = True
                            ' The exception text replaces the command line, so the command must be
                            ' regenerated before another try.
                            txtFFMPEGCommandLine.Text = ex.Message
                            Exit Sub
                        End Try
                        ' Asynchronous reads can only begin after a successful Start; they feed
                        ' lines to the DataReceived and ErrorReceived handlers.
                        .BeginErrorReadLine()
                        .BeginOutputReadLine()
                    End With

                    'add and run an item at a time
                    ClipToVideoStartTime = Now()
                    ' The worker starts last because its loop ends at once if ClipToVideoProcess
                    ' is still Nothing.
                    bgwClipToVideo.RunWorkerAsync()
                Else
                    showDebugMsg("bgwClipToVideo_DoWork is busy!")
                End If

            Case clipToVideoStatus.running
                ' Cancel does not kill the process; it only raises ClipToVideoProcessExit, which
                ' the worker polls and answers by writing the quit key.
                _clipToVideoStatus = clipToVideoStatus.canceling
                cbGo.Text = "Please wait"
                If bgwClipToVideo.IsBusy = True Then
                    'does nothing... has to quit graceful
                    ClipToVideoProcessExit = True
                End If
        End Select

    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////////////
    'watches the running process and asks it to quit when aborted
    Private Sub bgwClipToVideo_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwClipToVideo.DoWork

        ' Any exception ends the watch quietly, for instance if the process object becomes
        ' unusable between checks.
        Try
            ' Loops until the process reference is cleared, the process exits, or the exit flag is
            ' seen.
            While IsNothing(ClipToVideoProcess) = False
                If ClipToVideoProcess.HasExited = True Then
                    Exit While
                End If
                If ClipToVideoProcessExit = True AndAlso IsNothing(ClipToVideoProcess) = False Then
                    ' Sends "q" on standard input, which the running encoder treats as a request
                    ' to finish, then stops watching.
                    ClipToVideoProcess.StandardInput.Write("q")
                    Exit While
                End If
            End While

        Catch ex As Exception
        End Try

    End Sub


    '/////////////////////////////////////////////////////////////////////////////////////////////
    Private Sub cbReset_Click(sender As Object, e As EventArgs)

        'reset clip area
        nClipX.Value = 0
        nClipY.Value = 0
        ' Resets the crop to the full frame at the origin, so the clip covers the whole
        ' ClipToVideoWidth by ClipToVideoHeight picture.
        nClipWidth.Value = ClipToVideoWidth
        nClipHeight.Value = ClipToVideoHeight
        refreshCommandLine()

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub linkCreateVideoFromClip_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        ' ClipName holds this handler's name when the form starts closing.
        ClipName = "linkCreateVideoFromClip_LinkClicked"
        Me.Close()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub doToggleClipMode()
        '////////////////////////////////////////////////////////////////
        If bLoadInitComplete = True Then
            ' Runs only after loading has finished, so toggles made during initialization do not
            ' rebuild the command line.
            txtFFMPEGCommandLine.ReadOnly = False
            refreshCommandLine()
        End If
    End Sub


    '////////////////////////////////////////////////////////////////
    Private Sub tmrAudioFix_Tick(sender As Object, e As EventArgs) Handles tmrAudioFix.Tick

        'reset audio setting
        tmrAudioFix.Enabled = False
        ' The timer is switched off first so that it starts the process only once per enable.
        doRunClipToVideoProcess()

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub doExtractAudioToMP3()

        'reset audio setting
        ClipToVideoAudioToMP3 = True
        ' The audio flag is set before the run starts, so it is already in place when the command
        ' is launched.
        doRunClipToVideoProcess()

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cbUpdateCommandLine_Click(sender As Object, e As EventArgs) Handles cbUpdateCommandLine.Click

        refreshCommandLine()

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub DeleteQueueByID(ByVal ID As Integer)
        ' initMyQueue renumbers the visible rows from 1 after the delete, so row numbers shift
        ' while the IDs stay the same.
        ExecSQL("DELETE cliptovideo_queue WHERE ID = {0}", ID)

        initMyQueue()
    End Sub

    '////////////////////////////////////////////////////////////////DeleteAllQueueByFilterCount
    Private Sub cbDeleteAllQueue_Click(sender As Object, e As EventArgs) Handles cbDeleteAllQueue.Click

        ' Only a Yes answer empties the whole cliptovideo_queue table; any other answer leaves it
        ' untouched.
        If frmEZFPMessageBox.showEZFPMsgBox("Delete all items?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            ExecSQL("DELETE cliptovideo_queue")

            initMyQueue()
        End If

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cbDeleteSelectedQueue_Click(sender As Object, e As EventArgs) Handles cbDeleteSelectedQueue.Click

        If lstvQueue.SelectedItems.Count > 0 Then
            ' Only the first selected row is deleted. Its ID is read from the column titled "ID",
            ' not from the visible row number.
            DeleteQueueByID(CInt(lstvQueue.SelectedItems(0).SubItems(getColumnIdxByName("ID")).Text))
        End If

    End Sub


    '////////////////////////////////////////////////////////////////
    Private Sub cbAddToQueue_Click(sender As Object, e As EventArgs) Handles cbAddToQueue.Click

        'ensure clip has info
        If txtFFMPEGCommandLine.Text.Trim.Length > 0 And ClipToVideoNewFilename.Trim.Length > 0 Then
            'ensure file is not already in queue
            ExecSQL("DELETE cliptovideo_queue WHERE outputfile = {0}", ClipToVideoNewFilename.Trim)
            ' The delete just above removes any earlier row with the same output file, so each
            ' output appears at most once. Duration is end minus start, in seconds.
            addProcessToQueue(videoToClipSourceFile, ClipToVideoNewFilename.Trim, videoToClipDestinationFile.Trim, txtClipToVideoName.Text.Trim, (VideoToClipEndTime.Value - VideoToClipStartTime.Value).TotalSeconds, txtFFMPEGCommandLine.Text.Trim)
            setClipCreatorInfo("Create video queue", "", 0, 0, "Process queue", 5, "", 0, 0, False, 0, 0, 0, False, Nothing)
            Me.Refresh()

            'give user a break to fiddle w/ their next conversion
            'switch go button off for a few seconds
            cbGo.Enabled = False
            ' Go stays disabled until Timer1_Tick turns it back on and stops the timer.
            Timer1.Enabled = True

        End If
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub calculateDimensionsAndFrameRate()

        ' Empty defaults mean the placeholders are erased when combining is off or when no mix is
        ' found.
        Dim resizeCmd = ""
        Dim fpsCmd = ""

        '//////////////////////////get resizeCmd
        '//////////////////////////
        If chkQueueCombine.Checked Then
            'loop through queue, find biggest dimensions and add to beginning for first thing on list
            Dim maxWidth As Integer = 0
            Dim maxHeight As Integer = 0
            Dim foundCount As Integer = 0
            Dim diffCount As Integer = 0
            Dim highestFPS As Double = 0
            ' Each source file is looked up in the movies table by folder and file name; rows with
            ' an empty source or no match are skipped.
            For i = 0 To (lstvQueue.Items.Count - 1)
                Dim f As String = lstvQueue.Items.Item(i).SubItems(getColumnIdxByName("sourcefile")).Text
                If f.Trim.Length > 0 Then
                    Dim movieResults = getVideosBySQLHelper("SELECT * FROM movies WHERE fullpath = {0} and filename = {1}", splitFileAndPath(f, True), splitFileAndPath(f, False))
                    If movieResults.Count > 0 Then

                        'if mixed fps then use highest fps
                        If movieResults.Item(0).fps <> highestFPS Then
                            diffCount += 1
                            If movieResults.Item(0).fps > highestFPS Then
                                highestFPS = movieResults.Item(0).fps
                            End If
                        End If

                        'If mixed widths and heights use biggest
                        If movieResults.Item(0).height <> maxHeight Or movieResults.Item(0).width <> maxWidth Then
                            foundCount += 1
                            If movieResults.Item(0).height > maxHeight Then
                                maxHeight = movieResults.Item(0).height
                            End If
                            If movieResults.Item(0).width > maxWidth Then
                                maxWidth = movieResults.Item(0).width
                            End If
                        End If


                    End If
                End If
            Next
            If foundCount > 1 Then
                resizeCmd = " -vf scale=" & maxWidth & ":" & maxHeight & ""
            End If


            If diffCount > 1 And highestFPS > 0 Then
                fpsCmd = " -video_track_timescale " & highestFPS & ""
            End If

        End If

        'apply to all chunks
        For i = 0 To (lstvQueue.Items.Count - 1)
            ' The placeholders are replaced only in the list view's command text; the stored queue
            ' rows still hold the tokens.
            lstvQueue.Items.Item(i).SubItems(getColumnIdxByName("Command line")).Text = lstvQueue.Items.Item(i).SubItems(getColumnIdxByName("Command line")).Text.Replace(EZFP_DIMENSIONS, resizeCmd)
            lstvQueue.Items.Item(i).SubItems(getColumnIdxByName("Command line")).Text = lstvQueue.Items.Item(i).SubItems(getColumnIdxByName("Command line")).Text.Replace(EZFP_FRAMERATE, fpsCmd)
        Next


    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub addProcessToQueue(sourcefile As String, outputfile As String, videotoclipdestinationfile As String, txtcliptovideoname As String, totalseconds As Double, cmd As String)
        ' Values are passed in the same order as the column list, filling {0} through {6}.
        Dim ID As Integer = getNextClipToVideoQueueId(False)
        ExecSQL("INSERT INTO cliptovideo_queue(ID, sourcefile, outputfile, videotoclipdestinationfile, txtcliptovideoname, totalseconds, cmd) values ({0}, {1}, {2}, {3}, {4}, {5}, {6})", ID, sourcefile, outputfile, videotoclipdestinationfile, txtcliptovideoname, totalseconds, cmd)
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Function doesQueueFilenameExist(outputfile As String) As Boolean
        Try
            doesQueueFilenameExist = False
            ' The count query returns a single integer; a count above zero means the file is
            ' queued, and any error reads as not queued.
            Using results = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM cliptovideo_queue WHERE outputfile = {0}", outputfile)
                If results(0) > 0 Then
                    doesQueueFilenameExist = True
                End If
            End Using
        Catch ex As Exception
            doesQueueFilenameExist = False
        End Try
    End Function

    '////////////////////////////////////////////////////////////////
    Private Sub initMyQueue()
        Dim l As ListViewItem
        Dim i As Integer = 0
        lstvQueue.Items.Clear()
        lstvQueue.CheckBoxes = False

        'initialize
        Try
            Using sqlconnect As New SqlCeConnection()

                ' Uses the Entity Framework connection's underlying store connection string, so
                ' the same database file is read directly through SqlCe.
                sqlconnect.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString

                Dim sql = "SELECT * FROM cliptovideo_queue ORDER BY ID ASC"

                Using sqlcommand As New SqlCeCommand(sql, sqlconnect)

                    sqlconnect.Open()
                    ' ResultSetOptions.None gives a plain forward-only read, which is all the loop
                    ' needs.
                    Using reader = sqlcommand.ExecuteResultSet(ResultSetOptions.None)

                        While reader.Read
                            i += 1
                            ' The first column is a running number starting at 1, not the ID. The
                            ' subitem order must match the column headers that getColumnIdxByName
                            ' searches, and every row starts as "pending".
                            l = lstvQueue.Items.Add(i)
                            l.SubItems.Add("pending")
                            l.SubItems.Add(convertSecondsToDuration(reader("totalseconds"), True, False))
                            l.SubItems.Add(reader("outputfile"))
                            l.SubItems.Add(reader("cmd"))
                            l.SubItems.Add(reader("ID"))
                            l.SubItems.Add(reader("totalseconds"))
                            ' Nullable columns become empty strings, so the later .Text reads
                            ' never see DBNull.
                            l.SubItems.Add(If(IsDBNull(reader("videotoclipdestinationfile")), "", reader("videotoclipdestinationfile")))
                            l.SubItems.Add(If(IsDBNull(reader("txtcliptovideoname")), "", reader("txtcliptovideoname")))
                            l.SubItems.Add(If(IsDBNull(reader("sourcefile")), "", reader("sourcefile")))
                        End While
                    End Using
                End Using
                sqlconnect.Close()
            End Using
        Catch ex As Exception
        End Try
        ' Go and the delete buttons are enabled only if at least one row was loaded; an error
        ' part-way through keeps the rows read so far.
        cbGo.Enabled = i > 0
        cbDeleteAllQueue.Enabled = i > 0
        cbDeleteSelectedQueue.Enabled = i > 0
        cbViewQueueLog.Enabled = True

        txtFFMPEGCommandLineQueue.Text = ""

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub lstvQueue_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstvQueue.SelectedIndexChanged

        'populate queue command line
        If lstvQueue.SelectedItems.Count > 0 And Not bgwClipToVideo.IsBusy Then
            'load the command line into the window
            txtFFMPEGCommandLineQueue.Text = lstvQueue.SelectedItems(0).SubItems(getColumnIdxByName("Command line")).Text
        End If

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub txtFFMPEGCommandLine_TextChanged(sender As Object, e As EventArgs) Handles txtFFMPEGCommandLine.TextChanged

        ' Type 5 is batch mode, where the queue's command box mirrors every edit to the main
        ' command line.
        If processClipType = 5 Then
            'if in batch mode
            txtFFMPEGCommandLineQueue.Text = txtFFMPEGCommandLine.Text
        End If

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Function getColumnIdxByName(_name As String) As Integer

        ' Matches headers without regard to case; First throws if no column has that text, so a
        ' renamed header breaks every caller.
        getColumnIdxByName = (From c In lstvQueue.Columns
                             Where c.Text.ToString.ToUpper = _name.ToUpper
                             Select c.Index).First

    End Function

    '////////////////////////////////////////////////////////////////
    Private Sub cbCreateVideoHelp_Click(sender As Object, e As EventArgs) Handles cbCreateVideoHelp.Click
        Dim theForm As System.Windows.Forms.Form = Me
        frmDidYouKnow.showTips(19, theForm, True, False, True, False, Nothing, "")
    End Sub

    '////////////////////////////////////////////////////////////////
    'If sendeditems instantly update command line
    Private Sub VideoToClipStartTime_ValueChanged(sender As Object, e As EventArgs) Handles VideoToClipStartTime.ValueChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cmboVideoType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboVideoType.SelectedIndexChanged
        ' This handler and the others like it rebuild the command line after every single change
        ' to range, type, quality, name or crop.
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    'If save to name is changed regenerate command line
    Private Sub txtClipToVideoName_TextChanged(sender As Object, e As EventArgs) Handles txtClipToVideoName.TextChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub VideoToClipEndTime_ValueChanged(sender As Object, e As EventArgs) Handles VideoToClipEndTime.ValueChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cmboQuality_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboQuality.SelectedIndexChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub nClipWidth_ValueChanged(sender As Object, e As EventArgs) Handles nClipWidth.ValueChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub nClipHeight_ValueChanged(sender As Object, e As EventArgs) Handles nClipHeight.ValueChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub nClipX_ValueChanged(sender As Object, e As EventArgs) Handles nClipX.ValueChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub nClipY_ValueChanged(sender As Object, e As EventArgs) Handles nClipY.ValueChanged
        refreshCommandLine()
    End Sub

#End Region

#Region "Animated GIFs"

    '////////////////////////////////////////////////////////////////
    '////////////////////////////////////////////////////////////////Timer1.Enabled = True
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Ends the pause started by cbAddToQueue_Click: Go is enabled again and the timer stops so
        ' it fires only once.
        cbGo.Enabled = True
        Timer1.Enabled = False
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Function getAnimatedGIFFolder() As String
        ' bypassGIFFolderSave is raised while the text box is filled, so a save triggered by that
        ' change does not write the value straight back to configuration.
        bypassGIFFolderSave = True
        getAnimatedGIFFolder = ""
        getAnimatedGIFFolder = getConfigValueByParam("animatedgiffolder")

        'if getanimatedgifolder empty or not there default to screenshot folder
        If getAnimatedGIFFolder = "" Or Not Directory.Exists(getAnimatedGIFFolder) Then
            ' An empty or missing configured folder falls back to the default snapshot folder.
            getAnimatedGIFFolder = doGetDefaultVideoSnapshotFolder()
        End If
        txtGIFSaveFolder.Text = getAnimatedGIFFolder
        bypassGIFFolderSave = False
    End Function

    '////////////////////////////////////////////////////////////////
    Private Sub saveAnimatedGIFFolder()
        '////////////////////////////////////////////////////////////////
        If Not bypassGIFFolderSave Then

            ' An invalid folder is replaced by the default snapshot folder before saving, so
            ' configuration always receives an existing path.
            If Not System.IO.Directory.Exists(txtGIFSaveFolder.Text) Then
                txtGIFSaveFolder.Text = doGetDefaultVideoSnapshotFolder()
            End If
            setConfigValueByParam("animatedgiffolder", txtGIFSaveFolder.Text.Trim, Nothing, False, False)

            refreshCommandLine()

        End If

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cbSelectGIFSaveFolder_Click(sender As Object, e As EventArgs) Handles cbSelectGIFSaveFolder.Click
        '////////////////////////////////////////////////////////////////

        popupSaveTo.Show(Cursor.Position.X, Cursor.Position.Y)

    End Sub

    '////////////////////////////////////////////////////////////////
    Public Sub setAnimatedGIFFolder(ByVal folder As String)
        '////////////////////////////////////////////////////////////////
        txtGIFSaveFolder.Text = folder
        saveAnimatedGIFFolder()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub SelectFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectFolderToolStripMenuItem.Click
        '////////////////////////////////////////////////////////////////
        Dim theForm As System.Windows.Forms.Form = Me
        If globalShowFolderBrowserDialog(theForm) = DialogResult.OK Then
            ' The chosen path is read from the folder browser's text box once the dialog returns
            ' OK.
            setAnimatedGIFFolder(frmFolderBrowser.txtSelectedFolder.Text)
        End If
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub txtGIFSaveFolder_LostFocus(sender As Object, e As EventArgs) Handles txtGIFSaveFolder.LostFocus
        '////////////////////////////////////////////////////////////////
        saveAnimatedGIFFolder()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub nGIFWidth_ValueChanged(sender As Object, e As EventArgs) Handles nGIFWidth.ValueChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub nGIFHeight_ValueChanged(sender As Object, e As EventArgs) Handles nGIFHeight.ValueChanged
        refreshCommandLine()
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub calculateHalfSizeGIF()
        '////////////////////////////////////////////////////////////////
        Dim ngh As Integer = 1
        Dim ngw As Integer = 1
        Try
            ' Decimal halves are converted to Integer with round-half-to-even: a height of 321
            ' gives 160.5, which becomes 160.
            ngh = nGIFHeight.Value / 2
            ngw = nGIFWidth.Value / 2
        Catch ex As Exception
        End Try
        If ngh <= 0 Then ngh = 1
        If ngw <= 0 Then ngw = 1

        ' This only sets the button label to preview the next click. If either half would be 40 or
        ' less, for example 640x80 giving 320x40, it offers the default size.
        If ngh <= 40 Or ngw <= 40 Then
            ngh = ClipToVideoHeight
            ngw = ClipToVideoWidth
            cbHalfSizeGIF.Text = "Default size (" & ngw & " x " & ngh & ")"
        Else
            cbHalfSizeGIF.Text = "Half size (" & ngw & " x " & ngh & ")"
        End If
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cbHalfSizeGIF_Click(sender As Object, e As EventArgs) Handles cbHalfSizeGIF.Click
        '////////////////////////////////////////////////////////////////
        Try
            ' Each assignment fires ValueChanged and rebuilds the command line; a value outside
            ' the control's range throws and is ignored.
            nGIFHeight.Value = CInt(nGIFHeight.Value / 2)
            nGIFWidth.Value = CInt(nGIFWidth.Value / 2)
        Catch ex As Exception
        End Try
        If nGIFHeight.Value <= 0 Then nGIFHeight.Value = 1
        If nGIFWidth.Value <= 0 Then nGIFWidth.Value = 1

        ' Repeated clicks shrink the size and then jump back to full size: 80x45 halves to 40x22,
        ' which is at most 40, so the full clip size is restored.
        If nGIFHeight.Value <= 40 Or nGIFWidth.Value <= 40 Then
            nGIFHeight.Value = ClipToVideoHeight
            nGIFWidth.Value = ClipToVideoWidth
        End If

        ' The label is refreshed from the new values so it describes what the next click will do.
        calculateHalfSizeGIF()
    End Sub


#End Region

#Region "Queue tracking"

    Private Sub cbViewQueueLog_Click(sender As Object, e As EventArgs) Handles cbViewQueueLog.Click
        ' Opens the same log that doRunClipToVideoProcess appends to, or reports that none has
        ' been written yet.
        If File.Exists(LocalAppDataFolder & "\video_queue_log.txt") Then
            Process.Start("Notepad.exe", LocalAppDataFolder & "\video_queue_log.txt")
        Else
            frmEZFPMessageBox.showEZFPMsgBox("No Queue log found", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick


        ' Re-enables Go, stops this one-shot timer, then clicks Go in code to start the next run.
        cbGo.Enabled = True
        Timer2.Enabled = False
        cbGo.PerformClick()

    End Sub

#End Region

    '////////////////////////////////////////////////////////////////
    Private Sub chkAutoBatchClipStartTimeRandom_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoBatchClipStartTimeRandom.CheckedChanged
        ' A random start time makes the fixed start-time picker irrelevant, so the picker is
        ' disabled while the box is checked.
        dtpAutoBatchClipStartTime.Enabled = Not chkAutoBatchClipStartTimeRandom.Checked
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub pnlAutoBatchClipDescription_Paint(sender As Object, e As PaintEventArgs) Handles pnlAutoBatchClipDescription.Paint
        With e
            ' Draws a one-pixel light grey border over the panel's full client bounds.
            doDrawControlBorder(False, True, False, False, e.Graphics, New Rectangle(0, 0, pnlAutoBatchClipDescription.Width, pnlAutoBatchClipDescription.Height), 1, "#D3D3D3")
        End With

    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub pnlClipToVideoDescription_Paint(sender As Object, e As PaintEventArgs) Handles pnlClipToVideoDescription.Paint
        With e
            doDrawControlBorder(False, True, False, False, e.Graphics, New Rectangle(0, 0, pnlClipToVideoDescription.Width, pnlClipToVideoDescription.Height), 1, "#D3D3D3")
        End With
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cbAutoBatchListMoveUp_Click(sender As Object, e As EventArgs) Handles cbAutoBatchListMoveUp.Click
        doMoveAutoBatchSelected(-1)
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub cbAutoBatchListMoveDown_Click(sender As Object, e As EventArgs) Handles cbAutoBatchListMoveDown.Click
        doMoveAutoBatchSelected(1)
    End Sub

    '////////////////////////////////////////////////////////////////
    Private Sub doMoveAutoBatchSelected(ByVal pos As Integer)
        '////////////////////////////////////////////////////////////////
        If lstAutoBatchVideoList.SelectedItems.Count > 0 Then
            ' pos is -1 to move up and 1 to move down; moving the first item up or the last item
            ' down is ignored.
            Dim i As Integer = lstAutoBatchVideoList.SelectedIndex
            Dim s As String = lstAutoBatchVideoList.SelectedItem.ToString
            If ((i = 0 And pos = -1) Or (i = lstAutoBatchVideoList.Items.Count - 1 And pos = 1)) Then
                'skip
            Else 'ok to move
                ' After removing the item the list is one shorter, so inserting at i + pos lands
                ' it one place away. Index 2 moved down ends at 3, and the selection follows it.
                lstAutoBatchVideoList.Items.RemoveAt(i)
                lstAutoBatchVideoList.Items.Insert(i + pos, s)
                lstAutoBatchVideoList.SelectedIndex = i + pos
            End If
        End If
    End Sub


End Class
