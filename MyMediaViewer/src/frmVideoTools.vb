Imports System.IO
Imports System.Globalization

''' <summary>
''' The video tools (header menu Video tools, ShowVideoTools): screenshot, trim, speed change,
''' contact sheet and animated GIF of the chosen videos, run through the converter
''' (EZFPThumbnailPreviewPath) one job after the other; the list of videos to combine, which the
''' clip creator then joins (CombineVideosIntoNewVideo); and the tools' settings. The video queue
''' is the clip creator's.
''' </summary>
Public Class frmVideoTools

    ''' <summary>One run of the converter.</summary>
    Private Class videoToolJob
        Public args As String
        Public outputFile As String
        Public sourceFile As String
        ''' <summary>Seconds of output, for the progress; 0 when unknown.</summary>
        Public totalSeconds As Double
        ''' <summary>The output is a video added to the library.</summary>
        Public isVideo As Boolean
        ''' <summary>A step of a longer job (GIF palette): not reported as a file made.</summary>
        Public isIntermediate As Boolean
    End Class

    ''' <summary>VideoTools / VideoToolType value of the tool shown.</summary>
    Private myToolType As Integer = -1
    ''' <summary>Full paths of the videos the tool works on, in list order.</summary>
    Private myVideoFiles As New List(Of String)
    Private myJobs As New List(Of videoToolJob)
    Private currentJob As Integer = 0
    Private toolProcess As Process
    Private jobStartTime As Date
    Private cancelRequested As Boolean = False
    Private filesCreated As New List(Of String)
    Private bypassFolderSave As Boolean = False
    Private myDimensions As New Dictionary(Of Integer, Size)

    Private Delegate Sub MyUIUpdateDelegate(text As String)

    Public Sub New()
        InitializeComponent()
    End Sub

#Region "called by the main window"

    ''' <summary>
    ''' Takes the videos for the tool: the selected videos of the library page (ownerType 1) or
    ''' the selected items of a playlist or clip view (2), as initSelectedVideos reads them.
    ''' For combineVideos with the form open (isOpen) they are added to the combine list. Returns
    ''' False when there is nothing to show: no usable video, or the video queue, which opens in
    ''' the clip creator.
    ''' </summary>
    Public Function doInitMe(ByVal _VideoToolType As Integer, ByVal ownerType As Integer, ByVal isOpen As Boolean) As Boolean
        Select Case _VideoToolType
            Case VideoToolType.queue
                ' The queue of clips to make (and combine) is the clip creator's.
                frmClipCreator.setClipCreatorInfo("Create video queue", "", 0, 0, "Process queue", 5, "", 0, 0, False, 0, 0, 0, False, Nothing)
                frmClipCreator.ShowDialog(frmMain)
                Return False
            Case VideoTools.SETTINGS
                myToolType = _VideoToolType
                myVideoFiles.Clear()
                Return True
        End Select

        ' The page menu passes ezfpOperationMode: SELECTED is used in playlist and clip views,
        ' whose selected items are initSelectedVideos' owner type 2.
        If ownerType = ezfpOperationMode.SELECTED Then ownerType = 2
        Dim selectedCount As Integer = If(ownerType = 2, g_ezfpVideoObject.Values.Where(Function(v) v.selected).Count, g_videoSelectedParams.Count)
        Dim videofiles As New Collection
        frmMain.initSelectedVideos(ownerType, videofiles)

        If videofiles.Count = 0 Then
            ' initSelectedVideos has already said why a selection was refused.
            If selectedCount = 0 Then
                frmEZFPMessageBox.showEZFPMsgBox("Select one or more videos first", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
            End If
            Return False
        End If

        If _VideoToolType = VideoToolType.combineVideos AndAlso isOpen AndAlso myToolType = VideoToolType.combineVideos Then
            For Each f As String In videofiles
                If Not myVideoFiles.Contains(f) Then myVideoFiles.Add(f)
            Next
            Return True
        End If

        myToolType = _VideoToolType
        myVideoFiles.Clear()
        For Each f As String In videofiles
            If File.Exists(f) Then myVideoFiles.Add(f)
        Next
        If myVideoFiles.Count = 0 Then
            frmEZFPMessageBox.showEZFPMsgBox("The selected video files were not found", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
            Return False
        End If
        Return True
    End Function

    ''' <summary>Sets the form up for the tool doInitMe took, before it is shown.</summary>
    Public Sub VideoToolsInitForm()
        bypassFolderSave = True
        cancelRequested = False
        myJobs.Clear()
        filesCreated.Clear()
        txtStatus.Text = ""

        If myToolType >= 0 AndAlso myToolType < EZFP_VIDEO_TOOL_DESCRIPTIONS.Length Then
            Me.Text = EZFP_VIDEO_TOOL_DESCRIPTIONS(myToolType).Replace("...", "")
        End If

        pnlScreenshot.Visible = False
        pnlTrim.Visible = False
        pnlSpeed.Visible = False
        pnlContactSheet.Visible = False
        pnlGIF.Visible = False
        pnlSettings.Visible = False
        pnlVideoButtons.Visible = False
        pnlVideos.Visible = myToolType <> VideoTools.SETTINGS
        pnlOutputFolder.Visible = True
        cbGo.Visible = True
        cbGo.Enabled = myVideoFiles.Count > 0
        cbClose.Text = "Close"

        Dim firstLength As Integer = getVideoLength(If(myVideoFiles.Count > 0, myVideoFiles(0), ""))
        Dim shortest As Integer = firstLength
        For Each f As String In myVideoFiles
            Dim l As Integer = getVideoLength(f)
            If l > 0 AndAlso (shortest <= 0 OrElse l < shortest) Then shortest = l
        Next

        Select Case myToolType
            Case VideoTools.SCREENSHOT
                lblDescription.Text = "Saves a picture of each video at the time below into the screenshot folder."
                pnlScreenshot.Visible = True
                setPickerSeconds(dtpScreenshotTime, CInt(firstLength / 2))
                txtOutputFolder.Text = g_videoScreenshotsConfig.txtVideoSnapshotsDirectory
                cbGo.Text = "Take screenshot"
            Case VideoTools.VIDEO_TRIM
                lblDescription.Text = "Makes a new video of the part between the start and end times; it is saved next to the original and added to the library."
                pnlTrim.Visible = True
                pnlOutputFolder.Visible = False
                setPickerSeconds(dtpTrimStart, 0)
                setPickerSeconds(dtpTrimEnd, shortest)
                cbGo.Text = "Trim video"
            Case VideoTools.VIDEO_SPEED_ADJUST
                lblDescription.Text = "Makes a faster or slower copy of each video; it is saved next to the original and added to the library."
                pnlSpeed.Visible = True
                pnlOutputFolder.Visible = False
                If cmboSpeed.SelectedIndex < 0 Then cmboSpeed.SelectedItem = "2x"
                cbGo.Text = "Change speed"
            Case VideoTools.THUMBNAIL_CONTACTSHEET
                lblDescription.Text = "Makes one picture of evenly spaced frames of each video (columns x rows)."
                pnlContactSheet.Visible = True
                txtOutputFolder.Text = getToolsFolder()
                cbGo.Text = "Create contact sheet"
            Case VideoToolType.animatedGIF
                lblDescription.Text = "Makes an animated GIF of the part between the start and end times of each video."
                pnlGIF.Visible = True
                setPickerSeconds(dtpGIFStart, 0)
                setPickerSeconds(dtpGIFEnd, Math.Min(If(shortest > 0, shortest, 10), 10))
                txtOutputFolder.Text = getToolsFolder()
                cbGo.Text = "Create GIF"
            Case VideoToolType.combineVideos
                pnlOutputFolder.Visible = False
                pnlVideoButtons.Visible = True
                cbGo.Text = "Combine videos"
            Case VideoTools.SETTINGS
                lblDescription.Text = "Settings of the video tools: the folder contact sheets and GIFs are saved to and the quality of new videos."
                Me.Text = "Video tools settings"
                pnlSettings.Visible = True
                txtOutputFolder.Text = getToolsFolder()
                cmboQuality.SelectedItem = getToolsQuality()
                cbGo.Visible = False
        End Select

        ' One options panel per tool; combining has none.
        pnlOptions.Visible = myToolType <> VideoToolType.combineVideos
        pnlOptions.Height = pnlScreenshot.Height
        cbScreenshotSettings.Visible = myToolType = VideoTools.SCREENSHOT OrElse myToolType = VideoTools.SETTINGS

        doRefreshCombineUI()
        loadMyDimensions(myToolType)
        bypassFolderSave = False
    End Sub

    ''' <summary>Refills the video list (after videos were added to the combine list).</summary>
    Public Sub doRefreshCombineUI()
        lstVideos.BeginUpdate()
        lstVideos.Items.Clear()
        For Each f As String In myVideoFiles
            lstVideos.Items.Add(f)
        Next
        lstVideos.EndUpdate()
        lblVideos.Text = myVideoFiles.Count & " video" & If(myVideoFiles.Count = 1, "", "s")
        If myToolType = VideoToolType.combineVideos Then
            Me.Text = "Combine " & myVideoFiles.Count & " video" & If(myVideoFiles.Count = 1, "", "s")
            lblDescription.Text = "Joins the videos in this order into one new video. Use 'Add to combine list' of the Video tools menu to add more videos."
            cbGo.Enabled = myVideoFiles.Count > 1
            pnlTopBorder.Refresh()
        End If
    End Sub

    ''' <summary>Output folder from a quick access folder or the folder dialog.</summary>
    Public Sub setGIFFolder(ByVal path As String)
        If IsNothing(path) OrElse path.Trim.Length = 0 Then Exit Sub
        txtOutputFolder.Text = path.Trim
        saveOutputFolder()
    End Sub

#End Region

#Region "settings"

    Private Function getToolsFolder() As String
        Dim f As String = getConfigValueByParam("videotools-folder")
        If f.Trim.Length = 0 OrElse Not Directory.Exists(f) Then f = doGetDefaultVideoSnapshotFolder()
        Return f
    End Function

    ''' <summary>lower, medium or higher, as the clip creator's quality.</summary>
    Private Function getToolsQuality() As String
        Dim q As String = getConfigValueByParam("videotools-quality")
        If q <> "lower" AndAlso q <> "higher" Then q = "medium"
        Return q
    End Function

    ''' <summary>The x264 CRF of the quality setting (a lower CRF is a better picture).</summary>
    Private Function getCRF() As String
        Select Case getToolsQuality()
            Case "lower"
                Return "18"
            Case "higher"
                Return "10"
            Case Else
                Return "15"
        End Select
    End Function

    ''' <summary>
    ''' A missing folder is replaced by the default. Screenshots keep their folder in the screenshot
    ''' settings, the other tools in videotools-folder.
    ''' </summary>
    Private Sub saveOutputFolder()
        If bypassFolderSave Then Exit Sub
        If Not Directory.Exists(txtOutputFolder.Text.Trim) Then txtOutputFolder.Text = doGetDefaultVideoSnapshotFolder()
        Select Case myToolType
            Case VideoTools.SCREENSHOT
                With g_videoScreenshotsConfig
                    .setUserConfig(txtOutputFolder.Text.Trim, .chkVideoSnapshotsSeqNumbering, .txtVideoSnapshotsPrefix, .txtVideoSnapshotsFormat)
                End With
                setConfigValueByParam("videoscreenshots-directory", txtOutputFolder.Text.Trim, Nothing, False, False)
            Case Else
                setConfigValueByParam("videotools-folder", txtOutputFolder.Text.Trim, Nothing, False, False)
        End Select
    End Sub

    Private Sub txtOutputFolder_LostFocus(sender As Object, e As EventArgs) Handles txtOutputFolder.LostFocus
        saveOutputFolder()
    End Sub

    Private Sub cbSelectOutputFolder_Click(sender As Object, e As EventArgs) Handles cbSelectOutputFolder.Click
        popupSaveTo.Show(Cursor.Position.X, Cursor.Position.Y)
    End Sub

    Private Sub SelectFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SelectFolderToolStripMenuItem.Click
        If globalShowFolderBrowserDialog(Me) = DialogResult.OK Then
            setGIFFolder(frmFolderBrowser.txtSelectedFolder.Text)
        End If
    End Sub

    Private Sub cmboQuality_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboQuality.SelectedIndexChanged
        If bypassFolderSave OrElse cmboQuality.SelectedIndex < 0 Then Exit Sub
        setConfigValueByParam("videotools-quality", CStr(cmboQuality.SelectedItem), Nothing, False, False)
    End Sub

    Private Sub cbScreenshotSettings_Click(sender As Object, e As EventArgs) Handles cbScreenshotSettings.Click
        frmEZFPMessageBox.showEZFPMsgBox(String.Empty, 5000, MsgBoxStyle.ApplicationModal, "Video Screenshot Settings", "", False, False, Me)
        If myToolType = VideoTools.SCREENSHOT Then
            bypassFolderSave = True
            txtOutputFolder.Text = g_videoScreenshotsConfig.txtVideoSnapshotsDirectory
            bypassFolderSave = False
        End If
    End Sub

#End Region

#Region "video list"

    Private Sub cbVideoMoveUp_Click(sender As Object, e As EventArgs) Handles cbVideoMoveUp.Click
        doMoveSelectedVideo(-1)
    End Sub

    Private Sub cbVideoMoveDown_Click(sender As Object, e As EventArgs) Handles cbVideoMoveDown.Click
        doMoveSelectedVideo(1)
    End Sub

    Private Sub doMoveSelectedVideo(ByVal pos As Integer)
        Dim i As Integer = lstVideos.SelectedIndex
        ' Moving the first up or the last down does nothing.
        If i < 0 OrElse i + pos < 0 OrElse i + pos >= myVideoFiles.Count Then Exit Sub
        Dim f As String = myVideoFiles(i)
        myVideoFiles.RemoveAt(i)
        myVideoFiles.Insert(i + pos, f)
        doRefreshCombineUI()
        lstVideos.SelectedIndex = i + pos
    End Sub

    Private Sub cbVideoRemove_Click(sender As Object, e As EventArgs) Handles cbVideoRemove.Click
        Dim i As Integer = lstVideos.SelectedIndex
        If i < 0 Then Exit Sub
        myVideoFiles.RemoveAt(i)
        doRefreshCombineUI()
        If lstVideos.Items.Count > 0 Then lstVideos.SelectedIndex = Math.Min(i, lstVideos.Items.Count - 1)
        If myToolType <> VideoToolType.combineVideos Then cbGo.Enabled = myVideoFiles.Count > 0
    End Sub

    Private Sub lstVideos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstVideos.SelectedIndexChanged
        cbVideoRemove.Enabled = lstVideos.SelectedIndex > -1
        cbVideoMoveUp.Enabled = lstVideos.SelectedIndex > 0
        cbVideoMoveDown.Enabled = lstVideos.SelectedIndex > -1 AndAlso lstVideos.SelectedIndex < lstVideos.Items.Count - 1
    End Sub

#End Region

#Region "jobs"

    Private Function getVideoRow(ByVal f As String) As movies
        If f.Length = 0 Then Return Nothing
        Try
            Dim rows As List(Of movies) = getVideosBySQLHelper("SELECT * FROM movies WHERE fullpath = {0} and filename = {1}", splitFileAndPath(f, True), splitFileAndPath(f, False))
            If rows.Count > 0 Then Return rows(0)
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Private Function getVideoLength(ByVal f As String) As Integer
        Dim m As movies = getVideoRow(f)
        If IsNothing(m) OrElse Not m.length.HasValue Then Return 0
        Return m.length.Value
    End Function

    ''' <summary>The pickers hold a time of day on 1 Jan 2000, as the clip creator's.</summary>
    Private Sub setPickerSeconds(ByRef dtp As DateTimePicker, ByVal seconds As Integer)
        If seconds < 0 Then seconds = 0
        If seconds > 86399 Then seconds = 86399
        dtp.Value = New DateTime(2000, 1, 1).AddSeconds(seconds)
    End Sub

    Private Function getPickerSeconds(ByVal dtp As DateTimePicker) As Integer
        Return CInt((dtp.Value - New DateTime(2000, 1, 1)).TotalSeconds)
    End Function

    ''' <summary>name_suffix.ext in folder, numbered while the name is taken.</summary>
    Private Function getNewFilename(ByVal folder As String, ByVal name As String, ByVal ext As String) As String
        Dim i As Integer = 0
        Dim f As String
        Do
            f = Path.Combine(folder, stripInvalidFileChars(name, False, False) & If(i > 0, "_" & i, "") & ext)
            i += 1
        Loop While File.Exists(f)
        Return f
    End Function

    Private Function num(ByVal d As Double) As String
        Return d.ToString("0.###", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' The audio speed filter: atempo takes 0.5 to 2, so other factors are chains (4 gives
    ''' atempo=2,atempo=2).
    ''' </summary>
    Private Function getATempoFilter(ByVal factor As Double) As String
        Dim parts As New List(Of String)
        While factor > 2
            parts.Add("atempo=2")
            factor /= 2
        End While
        While factor < 0.5
            parts.Add("atempo=0.5")
            factor /= 0.5
        End While
        parts.Add("atempo=" & num(factor))
        Return String.Join(",", parts)
    End Function

    ''' <summary>The converter runs of the tool, one (two for a GIF) per video.</summary>
    Private Function buildJobs() As Boolean
        myJobs.Clear()
        Dim folder As String = txtOutputFolder.Text.Trim
        If pnlOutputFolder.Visible AndAlso Not Directory.Exists(folder) Then
            Try
                Directory.CreateDirectory(folder)
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Select an existing folder to save to", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
                Return False
            End Try
        End If

        For Each f As String In myVideoFiles
            If Not File.Exists(f) Then
                logStatus("Not found: " & f)
                Continue For
            End If
            Dim name As String = Path.GetFileNameWithoutExtension(f)
            Dim ext As String = Path.GetExtension(f)
            Dim length As Integer = getVideoLength(f)
            Dim j As New videoToolJob With {.sourceFile = f}

            Select Case myToolType
                Case VideoTools.SCREENSHOT
                    Dim t As Integer = getPickerSeconds(dtpScreenshotTime)
                    If length > 0 AndAlso t >= length Then t = Math.Max(length - 1, 0)
                    With g_videoScreenshotsConfig
                        Dim fmt As String = If(.txtVideoSnapshotsFormat = "jpg", ".jpg", ".png")
                        Dim snapName As String = .txtVideoSnapshotsPrefix & name & If(.chkVideoSnapshotsSeqNumbering, "", "_" & convertSecondsToDuration(t, True, False).Replace(":", "-"))
                        j.outputFile = getNewFilename(folder, snapName, fmt)
                    End With
                    j.args = "-hide_banner -y -ss " & convertSecondsToDuration(t, True, False) & " -i """ & f & """ -frames:v 1 """ & j.outputFile & """"
                    myJobs.Add(j)

                Case VideoTools.VIDEO_TRIM
                    Dim st As Integer = getPickerSeconds(dtpTrimStart)
                    Dim et As Integer = getPickerSeconds(dtpTrimEnd)
                    If length > 0 AndAlso et > length Then et = length
                    If et <= st Then
                        logStatus("Skipped (end time is not after the start time): " & f)
                        Continue For
                    End If
                    j.outputFile = getNewFilename(Path.GetDirectoryName(f), name & "_trim", ext)
                    j.totalSeconds = et - st
                    j.isVideo = True
                    j.args = "-hide_banner -y -ss " & convertSecondsToDuration(st, True, False) & " -i """ & f & """ -t " & convertSecondsToDuration(et - st, True, False) & " -c:v libx264 -crf " & getCRF() & " -preset medium -c:a copy """ & j.outputFile & """"
                    myJobs.Add(j)

                Case VideoTools.VIDEO_SPEED_ADJUST
                    Dim factor As Double = Val(CStr(cmboSpeed.SelectedItem).Replace("x", ""))
                    If factor <= 0 OrElse factor = 1 Then Return False
                    j.outputFile = getNewFilename(Path.GetDirectoryName(f), name & "_" & num(factor).Replace(".", "_") & "x", ext)
                    j.totalSeconds = If(length > 0, length / factor, 0)
                    j.isVideo = True
                    j.args = "-hide_banner -y -i """ & f & """ -filter:v ""setpts=PTS/" & num(factor) & """ " &
                             If(chkSpeedMute.Checked, "-an", "-filter:a """ & getATempoFilter(factor) & """") &
                             " -c:v libx264 -crf " & getCRF() & " -preset medium """ & j.outputFile & """"
                    myJobs.Add(j)

                Case VideoTools.THUMBNAIL_CONTACTSHEET
                    Dim cols As Integer = CInt(nSheetColumns.Value)
                    Dim rows As Integer = CInt(nSheetRows.Value)
                    Dim tileWidth As Integer = Math.Max(CInt(nSheetWidth.Value) \ cols, 16)
                    ' cols x rows frames spread over the video: fps = frames / length.
                    Dim rate As String = If(length > 0, (cols * rows) & "/" & length, "1/60")
                    j.outputFile = getNewFilename(folder, name & "_contactsheet", ".jpg")
                    j.totalSeconds = length
                    j.args = "-hide_banner -y -i """ & f & """ -vf ""fps=" & rate & ",scale=" & tileWidth & ":-2,tile=" & cols & "x" & rows & ":padding=2:margin=2"" -frames:v 1 -q:v 2 """ & j.outputFile & """"
                    myJobs.Add(j)

                Case VideoToolType.animatedGIF
                    Dim st As Integer = getPickerSeconds(dtpGIFStart)
                    Dim et As Integer = getPickerSeconds(dtpGIFEnd)
                    If length > 0 AndAlso et > length Then et = length
                    If et <= st Then
                        logStatus("Skipped (end time is not after the start time): " & f)
                        Continue For
                    End If
                    Dim palette As String = LocalAppDataTempFolder & "\animated_gif_pallete.png"
                    Dim range As String = "-ss " & convertSecondsToDuration(st, True, False) & " -t " & convertSecondsToDuration(et - st, True, False) & " -i """ & f & """"
                    Dim scale As String = "fps=10,scale=" & CInt(nGIFWidth.Value) & ":-1:flags=lanczos"
                    ' As the clip creator's GIF: a colour palette first, then the GIF with it.
                    j.outputFile = palette
                    j.isIntermediate = True
                    j.totalSeconds = et - st
                    j.args = "-hide_banner -y " & range & " -vf """ & scale & ",palettegen"" """ & palette & """"
                    myJobs.Add(j)
                    Dim j2 As New videoToolJob With {.sourceFile = f, .totalSeconds = et - st}
                    j2.outputFile = getNewFilename(folder, name, ".gif")
                    j2.args = "-hide_banner -y " & range & " -i """ & palette & """ -filter_complex """ & scale & "[x];[x][1:v]paletteuse"" """ & j2.outputFile & """"
                    myJobs.Add(j2)
            End Select
        Next
        Return myJobs.Count > 0
    End Function

    Private Sub cbGo_Click(sender As Object, e As EventArgs) Handles cbGo.Click
        ' While jobs run the button stops them.
        If Not IsNothing(toolProcess) Then
            doStopJobs()
            Exit Sub
        End If

        If myToolType = VideoToolType.combineVideos Then
            Dim videofiles As New Collection
            For Each f As String In myVideoFiles
                If Not videofiles.Contains(f) Then videofiles.Add(f, f)
            Next
            Me.Close()
            ' The clip creator joins them (concat list, output next to the last video).
            frmMain.CombineVideosIntoNewVideo(videofiles)
            Exit Sub
        End If

        If EZFPThumbnailPreviewPath.Trim.Length = 0 OrElse Not File.Exists(EZFPThumbnailPreviewPath) Then
            frmEZFPMessageBox.showEZFPMsgBox("The video converter (ffmpeg) was not found", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
            Exit Sub
        End If

        saveOutputFolder()
        txtStatus.Text = ""
        If Not buildJobs() Then
            logStatus("Nothing to do")
            Exit Sub
        End If

        cancelRequested = False
        filesCreated.Clear()
        currentJob = 0
        cbGo.Text = "Stop"
        cbClose.Enabled = False
        pnlOptions.Enabled = False
        pnlVideos.Enabled = False
        pnlOutputFolder.Enabled = False
        doRunNextJob()
    End Sub

    Private Sub doRunNextJob()
        If cancelRequested OrElse currentJob >= myJobs.Count Then
            doJobsDone()
            Exit Sub
        End If
        Dim j As videoToolJob = myJobs(currentJob)
        logStatus("(" & (currentJob + 1) & "/" & myJobs.Count & ") " & Path.GetFileName(j.sourceFile) & " -> " & Path.GetFileName(j.outputFile))
        QuickWriteFile(LocalAppDataFolder & "\video_queue_log.txt", Now.ToString & vbTab & j.args, True, False)

        Try
            toolProcess = New Process
            With toolProcess
                .EnableRaisingEvents = True
                AddHandler .OutputDataReceived, AddressOf toolProcess_DataReceived
                AddHandler .ErrorDataReceived, AddressOf toolProcess_DataReceived
                AddHandler .Exited, AddressOf toolProcess_Exited
                .StartInfo.FileName = EZFPThumbnailPreviewPath
                .StartInfo.Arguments = j.args.Replace("\", Path.DirectorySeparatorChar)
                .StartInfo.ErrorDialog = False
                .StartInfo.UseShellExecute = False
                ' Standard input lets Stop ask the converter to finish ("q").
                .StartInfo.RedirectStandardInput = True
                .StartInfo.RedirectStandardError = True
                .StartInfo.RedirectStandardOutput = True
                .StartInfo.CreateNoWindow = True
                jobStartTime = Now
                .Start()
                .BeginErrorReadLine()
                .BeginOutputReadLine()
            End With
        Catch ex As Exception
            logStatus("Error: " & ex.Message)
            toolProcess = Nothing
            cancelRequested = True
            doJobsDone()
        End Try
    End Sub

    Private Sub doStopJobs()
        cancelRequested = True
        cbGo.Text = "Please wait"
        Try
            If Not IsNothing(toolProcess) AndAlso Not toolProcess.HasExited Then toolProcess.StandardInput.Write("q")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Converter output arrives off the UI thread.</summary>
    Private Sub toolProcess_DataReceived(sender As Object, e As DataReceivedEventArgs)
        If IsNothing(e.Data) Then Exit Sub
        Try
            Me.BeginInvoke(New MyUIUpdateDelegate(AddressOf doShowProgress), e.Data)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>Progress from the converter's "time=00:01:23.45" lines, as in the clip creator.</summary>
    Private Sub doShowProgress(ByVal line As String)
        If currentJob >= myJobs.Count Then Exit Sub
        Dim j As videoToolJob = myJobs(currentJob)
        If line.Contains(" time=") AndAlso j.totalSeconds > 0 Then
            Dim t As String = line.Substring(line.IndexOf(" time=") + 6).Trim
            If t.Contains(" ") Then t = t.Substring(0, t.IndexOf(" "))
            Dim done As Integer = convertDurationToSeconds(t)
            If done > 0 Then
                Dim perc As Integer = CInt(Math.Min(100, done * 100 / j.totalSeconds))
                Me.Text = "Processing " & (currentJob + 1) & " of " & myJobs.Count & ": " & perc & "%"
                pnlTopBorder.Refresh()
                frmMain.doUpdateMyTaskbarProgress(True, perc, 100, "")
            End If
        ElseIf line.ToLower.Contains("error") OrElse line.Contains("Invalid") OrElse line.Contains("No such file") Then
            logStatus(line)
        End If
    End Sub

    Private Sub toolProcess_Exited(sender As Object, e As EventArgs)
        Try
            Me.BeginInvoke(New MethodInvoker(AddressOf doJobExited))
        Catch ex As Exception
        End Try
    End Sub

    Private Sub doJobExited()
        Dim exitCode As Integer = -1
        Try
            If Not IsNothing(toolProcess) Then
                toolProcess.WaitForExit()
                exitCode = toolProcess.ExitCode
                toolProcess.Dispose()
            End If
        Catch ex As Exception
        End Try
        toolProcess = Nothing
        If currentJob >= myJobs.Count Then Exit Sub
        Dim j As videoToolJob = myJobs(currentJob)

        Dim ok As Boolean = File.Exists(j.outputFile) AndAlso New FileInfo(j.outputFile).Length > 0
        If cancelRequested Then
            ' A stopped job leaves no half-made file.
            If Not j.isIntermediate Then KillFiles(j.outputFile, False)
            logStatus("Stopped")
        ElseIf Not ok OrElse exitCode <> 0 Then
            logStatus("Failed (" & exitCode & "): " & Path.GetFileName(j.sourceFile))
            If Not j.isIntermediate Then KillFiles(j.outputFile, False)
            ' The GIF step needs its palette.
            If j.isIntermediate Then currentJob += 1
        ElseIf Not j.isIntermediate Then
            filesCreated.Add(j.outputFile)
            logStatus("Created: " & j.outputFile)
            If j.isVideo Then
                ' The new video joins the library folder of the original.
                getMediaContentByDirectory(Path.GetDirectoryName(j.outputFile), vtype.video, False, Path.GetFileName(j.outputFile), -1, False)
            End If
        End If
        currentJob += 1
        doRunNextJob()
    End Sub

    Private Sub doJobsDone()
        frmMain.doUpdateMyTaskbarProgress(False, 0, 0, "")
        VideoToolsButtonText()
        cbClose.Enabled = True
        pnlOptions.Enabled = True
        pnlVideos.Enabled = True
        pnlOutputFolder.Enabled = True
        If myToolType >= 0 AndAlso myToolType < EZFP_VIDEO_TOOL_DESCRIPTIONS.Length Then Me.Text = EZFP_VIDEO_TOOL_DESCRIPTIONS(myToolType).Replace("...", "")
        pnlTopBorder.Refresh()
        KillFiles(LocalAppDataTempFolder & "\animated_gif_pallete.png", False)

        If filesCreated.Count = 0 Then Exit Sub
        Dim header As String = EZFP_VIDEO_TOOL_DESCRIPTIONS(myToolType) & ": done"
        Dim body As String = If(filesCreated.Count = 1, filesCreated(0), filesCreated.Count & " files created in " & Path.GetDirectoryName(filesCreated(0)))
        If Not frmNotification.ShowNotification(header, body, False) Then
            frmEZFPMessageBox.showEZFPMsgBox(header & vbCrLf & vbCrLf & body, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me)
        End If

        If Not cancelRequested AndAlso (myToolType = VideoTools.VIDEO_TRIM OrElse myToolType = VideoTools.VIDEO_SPEED_ADJUST) Then
            ' As after the clip creator: the library shows the new video.
            Me.Close()
            If filesCreated.Count > 1 Then
                frmMain.doMovieNavigate(6, "")
            Else
                Dim id As Integer = getMovieIDByName(splitFileAndPath(filesCreated(0), True), splitFileAndPath(filesCreated(0), False))
                If id > 0 Then doNavMediaItem(filesCreated(0), VParts.Videos, id)
            End If
        End If
    End Sub

    ''' <summary>The Go caption of the tool, as VideoToolsInitForm sets it.</summary>
    Private Sub VideoToolsButtonText()
        Select Case myToolType
            Case VideoTools.SCREENSHOT : cbGo.Text = "Take screenshot"
            Case VideoTools.VIDEO_TRIM : cbGo.Text = "Trim video"
            Case VideoTools.VIDEO_SPEED_ADJUST : cbGo.Text = "Change speed"
            Case VideoTools.THUMBNAIL_CONTACTSHEET : cbGo.Text = "Create contact sheet"
            Case VideoToolType.animatedGIF : cbGo.Text = "Create GIF"
            Case VideoToolType.combineVideos : cbGo.Text = "Combine videos"
        End Select
    End Sub

    Private Sub logStatus(ByVal msg As String)
        txtStatus.AppendText(msg & vbCrLf)
    End Sub

#End Region

#Region "form"

    Private Sub loadMyDimensions(ByVal typ As Integer)
        Dim sz As Size
        If Not myDimensions.TryGetValue(typ, sz) Then
            Select Case typ
                Case VideoTools.SETTINGS
                    sz = New Size(640, 330)
                Case VideoToolType.combineVideos
                    sz = New Size(760, 480)
                Case Else
                    sz = New Size(720, 560)
            End Select
        End If
        Me.Size = sz
    End Sub

    Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
        Me.Close()
    End Sub

    Private Sub frmVideoTools_Load(sender As Object, e As EventArgs) Handles Me.Load
        doToggleTopMostV3Player(False)
        recolorMe()
    End Sub

    Private Sub frmVideoTools_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If g_ApplicationExit > 0 Then
            If Not IsNothing(toolProcess) Then doStopJobs()
            Exit Sub
        End If
        ' Closing waits for the running converter to be stopped.
        If Not IsNothing(toolProcess) Then
            e.Cancel = True
            Exit Sub
        End If
        If myDimensions.ContainsKey(myToolType) Then myDimensions.Remove(myToolType)
        myDimensions.Add(myToolType, Me.Size)
        ' A dialog is only hidden by Close; the modeless combine list is hidden too, not
        ' disposed, so the quick access menu set on this instance stays.
        If Not Me.Modal Then
            e.Cancel = True
            doFadeOutForm(Me, False)
        End If
        doToggleTopMostV3Player(True)
    End Sub

    Private Sub frmVideoTools_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        doFadeOutForm(Me, True)
    End Sub

#End Region

End Class
