' Sets up the clip creator dialog for one of seven jobs, picked by a type number, and runs its job
' queue. setClipCreatorInfo is the entry point. It stores the type in processClipType, shows and
' docks the panel for that job, and fills its controls from the caller's values. It then sizes the
' window through loadMyDimensions, which keeps one size per type in myDimensions.
' doProcessNextInQueue starts one pending queue row per call by copying the row into shared fields
' and controls before calling doRunClipToVideoProcess. When no row is left it either starts a
' combine of the finished clips or notifies the user, navigates to the result and closes;
' doCombineQueueFilesComplete then bookmarks the combined video and can delete the clips.
Imports MadMilkman.Ini
Imports System.ComponentModel
Imports EZFPWinForms
Imports System.IO
Imports System.Globalization
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging
Imports SharpCompress

Partial Public Class frmClipCreator
    Inherits EZFPManagedContainer

#Region "class level variables"

#Region "Clip to Gif vars"
#End Region

#Region "Clip to Video vars"
#End Region

#Region "Queue vars"
#End Region

#End Region

#Region "helpers"

  ''' <summary>
  ''' Builds the output type list from the settings' semicolon list of extensions. For example,
  ''' "MP4; .avi;mkv" becomes "mp4;avi;mkv" once spaces and dots are removed. Adding ";." and a
  ''' leading dot gives ".mp4;.avi;.mkv" for the split, and each dot is removed again as it is
  ''' added, so the combo holds bare lower-case extensions.
  ''' </summary>
  Private Sub doPopulateVideoTypeCombo()
    Dim filetypes() As String = Split("." + frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";.").ToLower(CultureInfo.InvariantCulture), ";")
    cmboVideoType.Items.Clear()
    ' Sorted is set after Clear, so the items added below appear in alphabetical order, not in
    ' settings order.
    cmboVideoType.Sorted = True

    For Each typ As String In filetypes
      cmboVideoType.Items.Add(typ.Replace(".", ""))
    Next
  End Sub

  ''' <summary>
  ''' Stores the current window size for a dialog type as width, UDELIM, height. An existing entry
  ''' is removed first because Dictionary.Add throws on a duplicate key.
  ''' </summary>
  Private Sub saveMyDimensions(ByVal typ As Integer)
    If (myDimensions).ContainsKey(typ) Then
      myDimensions.Remove(typ)
    End If

    myDimensions.Add(typ, CStr(Width) & UDELIM & CStr(Height))
  End Sub

  ''' <summary>
  ''' Sizes the window for a dialog type from its saved "width UDELIM height" entry, or from a
  ''' per-type default when none is saved.
  ''' </summary>
  Private Sub loadMyDimensions(ByVal typ As Integer)
    Dim thisw As Integer
    Dim thish As Integer

    If myDimensions.ContainsKey(typ) Then
      ' A stored value that does not split into two integers falls back to 500 wide by 300 high
      ' instead of failing.
      Try
        thisw = CInt(Split(myDimensions(typ), UDELIM)(0))
        thish = CInt(Split(myDimensions(typ), UDELIM)(1))

      Catch ex As Exception
        thish = 300
        thisw = 500
      End Try
    Else
      ' With nothing saved, type 2 gives a 925 by 550 window, and a type outside 1 to 7 gets 500
      ' by 500.
      Select Case typ
        Case 1 'view/edit clip properties
          thish = 275
          thisw = 600
                    Case 2 'clip to video
                        thish = 550
                        thisw = 925
                    Case 3 'export to mp3
                        thish = 450
                        thisw = 750
                    Case 4 'queue run
                        thish = 400
                        thisw = 850
                    Case 5 ' create Animated GIF
                        thish = 600
                        thisw = 1200
                    Case 6 ' create GIF
                        thish = 500
                        thisw = 900
                    Case 7 ' Auto batch clip to videos
                        thish = 575
                        thisw = 830

                    Case Else
          thish = 500
          thisw = 500
      End Select

      ' The default is recorded so that later calls for this type read the stored entry; width
      ' comes first, as in saveMyDimensions.
      myDimensions.Add(typ, CStr(thisw) & UDELIM & CStr(thish))
    End If

    Width = thisw
    Height = thish
  End Sub

  ''' <summary>
  ''' Configures the dialog for job type 1 to 7. st and et are start and end offsets in seconds,
  ''' passed as text; each case reads only the optional arguments it needs.
  ''' </summary>
  Public Sub setClipCreatorInfo(ByVal wtitle As String, ByVal desc As String, ByVal st As String, ByVal et As String, ByVal btnText As String, ByVal typ As Integer,
                                Optional ByVal inVideoFilename As String = "", Optional ByVal clipWidth As Integer = 0, Optional ByVal clipHeight As Integer = 0, Optional ByVal showCreateVideoFromClipLink As Boolean = False, Optional ByVal videoEndTime As Integer = 0, Optional ByVal videoBitRate As Integer = 0, Optional ByVal invideolength As Integer = 0, Optional isAutoRun As Boolean = False,
                                Optional ByVal _autoBatchVideofiles As Collection = Nothing)
    Dim st1 As DateTime

    ' init is True for the whole setup and is cleared only after the window has been sized at the
    ' end.
    init = True
    myTitle = wtitle
    Text = myTitle

    cbGo.Text = btnText
    cbGo.Enabled = True
    cbGo.Visible = True

    ' processClipType must be set before the doToggleQueue calls below, because that method reads
    ' it to choose which queue buttons to show.
    processClipType = typ

    cbCreateVideoHelp.Visible = False

    ClipToVideoProcessPass = 0
    cancelClipToVideoPass1 = False

    ' The combo is refilled on every call, which also replaces the single mp3 entry left by an
    ' earlier type 3 setup.
    doPopulateVideoTypeCombo()

    pnlClipToVideo.Enabled = True
    pnlGIFSaveFolder.Visible = False
    pnlGIFDimensions.Visible = False
    pnlAutoBatchClip.Visible = False
    pnlAutoBatchClip.Dock = DockStyle.None

    pnlClipToVideoDescription.Visible = False

    Select Case typ
      Case 1 'View/Edit clip properties
        ' Seconds are shown as a time of day by adding them to a fixed base day, so st "75.5"
        ' displays as 00:01:15.5. CDbl uses the current culture and throws on text that is not a
        ' number.
        st1 = New DateTime(2000, 1, 1)
        dtpStartTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(st)))
        st1 = New DateTime(2000, 1, 1)
        dtpEndTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(et)))
        txtVideoClipName.Text = desc
        txtVideoClipName.SelectionStart = 0
        txtVideoClipName.SelectionLength = txtVideoClipName.Text.Length

        doToggleQueue(False, False)

        pnlVideoToClip.Visible = True
        pnlVideoToClip.Dock = DockStyle.Fill
        pnlVideoToClip.BringToFront()

        pnlClipToVideo.Visible = False
        pnlClipToVideo.Dock = DockStyle.None

            Case 2 'Create Video from Clip
                ' Clip to video shows the timers, dimensions and quality panels. The output keeps
                ' the source's folder and extension, and the crop starts at the clip's full size
                ' from the top-left corner.
                pnlClipToVideoDescription.Visible = True
                lblClipToVideoDescription.Text = "Use the Clip to Video Tool to create a new video from part of another video." + ControlChars.NewLine +
                                                        "• Enter a new video name" + ControlChars.NewLine +
                                                        "• Set the start and end times" + ControlChars.NewLine +
                                                        "• Change the dimensions to crop the video (optional)" + ControlChars.NewLine +
                                                        "• Add additional parameters to the command line (optional)"

                txtFFMPEGCommandLine.ReadOnly = False

                doToggleTimers(True)
                lblFilename.Text = "Video name"
                pnlVideoDimensions.Visible = True
                pnlVideoQuality.Visible = True
                ClipToVideoVideoEndTime = videoEndTime

                st1 = New DateTime(2000, 1, 1)
                VideoToClipStartTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(st)))
                st1 = New DateTime(2000, 1, 1)
                VideoToClipEndTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(et)))

                videoToClipSourceFile = inVideoFilename
                txtClipToVideoName.Text = desc
                ' The destination is the name in desc placed in the source file's folder; types 3
                ' and 4 build it the same way.
                videoToClipDestinationFile = Path.Combine(Path.GetDirectoryName(videoToClipSourceFile), desc)
                cmboVideoType.Text = Path.GetExtension(videoToClipSourceFile).Replace(".", "")
                cmboVideoType.Enabled = True

                nClipX.Value = 0
                nClipY.Value = 0
                ClipToVideoWidth = clipWidth
                ClipToVideoHeight = clipHeight
                ClipToVideoBitRate = videoBitRate
                nClipWidth.Value = ClipToVideoWidth
                nClipHeight.Value = ClipToVideoHeight

                ' Builds the quoted crop filter as width:height:x:y with a trailing space; a 640
                ' by 360 clip gives "crop=640:360:0:0" followed by a space.
                videoToClipCrop = """crop=" + CStr(nClipWidth.Value) + ":" + CStr(nClipHeight.Value) + ":" + CStr(nClipX.Value) + ":" + CStr(nClipY.Value) + """ "

        ' True shows only the add-to-queue button, and cbGo is hidden, so this job can only be
        ' queued.
        doToggleQueue(False, True)
        cbGo.Visible = False

        pnlClipToVideo.Visible = True
        pnlClipToVideo.Dock = DockStyle.Fill
        pnlClipToVideo.BringToFront()

        pnlVideoToClip.Visible = False
        pnlVideoToClip.Dock = DockStyle.None

        ' refreshCommandLine runs after the source, destination, type and crop values have been
        ' set.
        refreshCommandLine()

            Case 3 ' export to mp3
                ' MP3 export reuses the clip panel but hides the dimension and quality panels.
                pnlClipToVideoDescription.Visible = True
                lblClipToVideoDescription.Text = "Use the MP3 Tool to extract audio from a portion of a video." + ControlChars.NewLine +
                                                        "• Enter a new MP3 name" + ControlChars.NewLine +
                                                        "• Set the start and end times" + ControlChars.NewLine +
                                                        "• Click 'Extract audio'"
                txtFFMPEGCommandLine.ReadOnly = False
                doToggleTimers(True)
                lblFilename.Text = "MP3 name"

                pnlVideoDimensions.Visible = False
                pnlVideoQuality.Visible = False

                ClipToVideoVideoEndTime = videoEndTime
                st1 = New DateTime(2000, 1, 1)
                VideoToClipStartTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(st)))
                st1 = New DateTime(2000, 1, 1)
                VideoToClipEndTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(et)))

                videoToClipSourceFile = inVideoFilename
                videoToClipDestinationFile = Path.Combine(Path.GetDirectoryName(videoToClipSourceFile), desc)
                ' After the shared refill, the type list is cut down to mp3 alone and disabled, so
                ' the output type cannot be changed.
                cmboVideoType.Text = "mp3"
                cmboVideoType.Enabled = False
                cmboVideoType.Items.Clear()
                cmboVideoType.Items.Add("mp3")

                txtClipToVideoName.Text = desc

                doToggleQueue(False, False)

                pnlClipToVideo.Visible = True
                pnlClipToVideo.Dock = DockStyle.Fill
                pnlClipToVideo.BringToFront()

                pnlVideoToClip.Visible = False
                pnlVideoToClip.Dock = DockStyle.None

                refreshCommandLine()


            Case 4 'Run Queue
                ' A queue run hides the timers and makes the command line read-only. The clip
                ' length in seconds goes to ClipToVideoTotalSeconds and isAutoRun to
                ' isAutoRunCombine.
                isAutoRunCombine = isAutoRun
                doToggleTimers(False)
                txtFFMPEGCommandLine.ReadOnly = True
                lblFilename.Text = "Video name"

                pnlVideoDimensions.Visible = False
                pnlVideoQuality.Visible = False

                videoToClipSourceFile = inVideoFilename
                videoToClipDestinationFile = Path.Combine(Path.GetDirectoryName(videoToClipSourceFile), desc)
                cmboVideoType.Text = Path.GetExtension(videoToClipSourceFile).Replace(".", "")
                cmboVideoType.Enabled = True

                txtClipToVideoName.Text = desc

                ClipToVideoTotalSeconds = invideolength

                doToggleQueue(False, False)

        pnlClipToVideo.Visible = True
        pnlClipToVideo.Dock = DockStyle.Fill
        pnlClipToVideo.BringToFront()

        pnlVideoToClip.Visible = False
        pnlVideoToClip.Dock = DockStyle.None

        refreshCommandLine()

            Case 5 'create queue
                ' processClipType is already 5 here, so doToggleQueue(True, False) shows the queue
                ' panel and its management buttons and calls initMyQueue.
                ClipToVideoAudioToMP3 = False
                doToggleQueue(True, False)

            Case 6 'create animated GIF
                pnlClipToVideoDescription.Visible = True
                lblClipToVideoDescription.Text = "Create an animated GIF from part of an existing video." + ControlChars.NewLine +
                                                        "• Enter a GIF name" + ControlChars.NewLine +
                                                        "• Select a folder to save it in" + ControlChars.NewLine +
                                                        "• Set the start and end times" + ControlChars.NewLine +
                                                        "• Change the GIF dimensions (optional)"

                lblFilename.Text = "GIF name"

                ' getAnimatedGIFFolder must run before the destination is built below, because the
                ' GIF destination is combined from txtGIFSaveFolder.Text, not from the source
                ' folder.
                getAnimatedGIFFolder()
                pnlGIFSaveFolder.Visible = True
                pnlGIFDimensions.Visible = True
                pnlVideoTimes.Visible = True

                pnlVideoDimensions.Visible = False
                pnlVideoQuality.Visible = False

                ClipToVideoVideoEndTime = videoEndTime
                st1 = New DateTime(2000, 1, 1)
                VideoToClipStartTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(st)))
                st1 = New DateTime(2000, 1, 1)
                VideoToClipEndTime.Value = st1.Add(TimeSpan.FromSeconds(CDbl(et)))

                txtClipToVideoName.Text = desc

                ClipToVideoTotalSeconds = invideolength

                ClipToVideoWidth = clipWidth
                ClipToVideoHeight = clipHeight

                nGIFWidth.Value = ClipToVideoWidth
                nGIFHeight.Value = ClipToVideoHeight

                ' calculateHalfSizeGIF runs only after the GIF width and height controls hold the
                ' clip's full size.
                calculateHalfSizeGIF()

                videoToClipSourceFile = inVideoFilename
                videoToClipDestinationFile = Path.Combine(txtGIFSaveFolder.Text, desc)

                doToggleQueue(False, False)

                pnlClipToVideo.Visible = True
                pnlClipToVideo.Dock = DockStyle.Fill
                pnlClipToVideo.BringToFront()

                pnlVideoToClip.Visible = False
                pnlVideoToClip.Dock = DockStyle.None

                refreshCommandLine()

            Case 7 'auto batch - clip to videos
                ' The list is cleared first so a repeated setup keeps no files from an earlier
                ' call; a Nothing collection leaves it empty.
                lstAutoBatchVideoList.Items.Clear()
                autoBatchVideofiles = _autoBatchVideofiles

                If Not IsNothing(autoBatchVideofiles) Then
                    For Each myvideofile In autoBatchVideofiles
                        lstAutoBatchVideoList.Items.Add(myvideofile)
                    Next
                End If

                ' A start time kept in the picker's Tag is restored; otherwise the picker starts
                ' at zero on the fixed base day.
                If Not IsNothing(dtpAutoBatchClipStartTime.Tag) Then
                    dtpAutoBatchClipStartTime.Value = CDate(dtpAutoBatchClipStartTime.Tag)
                Else
                    st1 = New DateTime(2000, 1, 1)
                    dtpAutoBatchClipStartTime.Value = st1
                End If

                ' The default name is built from the current local date and time, with invalid
                ' file characters removed and spaces turned into underscores.
                txtAutoBatchClipFilename.Text = "auto_batch_video_" + stripInvalidFileChars(Now.ToString, False, False).Replace(" ", "_")

                doToggleQueue(False, False)

                pnlAutoBatchClip.Visible = True
                pnlAutoBatchClip.Dock = DockStyle.Fill
                pnlClipToVideo.Visible = False
                pnlClipToVideo.Dock = DockStyle.None
                pnlClipToVideo.BringToFront()
                pnlVideoToClip.Visible = False
                pnlVideoToClip.Dock = DockStyle.None

    End Select

    ' Sizing runs for every type after its panels are set, so the saved or default size for typ is
    ' applied last.
    loadMyDimensions(typ)

    init = False
  End Sub

  ''' <summary>
  ''' showpanel True hides all three job panels and fills the form with the queue. False only hides
  ''' the queue and leaves the job panels as the caller set them.
  ''' </summary>
  Private Sub doToggleQueue(ByVal showpanel As Boolean, ByVal showaddviewbuttons As Boolean)
    Select Case showpanel
      Case True
        pnlVideoToClip.Visible = False
        pnlVideoToClip.Dock = DockStyle.None
        pnlClipToVideo.Visible = False
        pnlClipToVideo.Dock = DockStyle.None
        pnlAutoBatchClip.Visible = False
        pnlAutoBatchClip.Dock = DockStyle.None

        pnlQueue.Visible = True
        pnlQueue.Dock = DockStyle.Fill
        pnlQueue.BringToFront()
      Case Else
        pnlQueue.Visible = False
        pnlQueue.Dock = DockStyle.None
    End Select

    ' True shows only the add button. Otherwise the management buttons appear and initMyQueue runs
    ' only when processClipType is 5; for any other type every queue button is hidden.
    Select Case showaddviewbuttons
      Case True
        cbAddToQueue.Visible = True
        chkQueueCombine.Visible = False
        cbDeleteAllQueue.Visible = False
        cbViewQueueLog.Visible = False
        cbDeleteSelectedQueue.Visible = False
      Case Else
        Select Case processClipType
          Case 5
            cbAddToQueue.Visible = False
            cbDeleteAllQueue.Visible = True
            cbViewQueueLog.Visible = True
            chkQueueCombine.Visible = True
            cbDeleteSelectedQueue.Visible = True
            initMyQueue()
          Case Else
            cbAddToQueue.Visible = False
            chkQueueCombine.Visible = False
            cbDeleteAllQueue.Visible = False
            cbViewQueueLog.Visible = False
            cbDeleteSelectedQueue.Visible = False
        End Select
    End Select
  End Sub

  Private Sub doToggleTimers(ByVal _show As Boolean)
    pnlVideoTimes.Visible = _show
  End Sub
#End Region

#Region "event handlers"
  Private Sub cbClose_Click(sender As Object, e As EventArgs) Handles cbClose.Click
    cancelMe()
  End Sub

  ''' <summary>
  ''' ClipName is cleared before closing, so a cancel leaves no clip name behind.
  ''' </summary>
  Private Sub cancelMe()
    ClipName = ""
    Close()
  End Sub

  ''' <summary>
  ''' Starts the next pending row, or finishes the queue when no row is pending, canceled is True or
  ''' loading a row fails. Each call starts at most one job.
  ''' </summary>
  Private Sub doProcessNextInQueue(Optional ByVal canceled As Boolean = False)
    Dim isNextJob As Boolean = False

    ' queueCount is taken only while it is zero, so it keeps the row count from the first call;
    ' later calls leave it unchanged. It drives the final message and the navigation.
    If queueCount = 0 Then queueCount = lstvQueue.Items.Count
    ' bypassCommandLineRefresh is True while the row's values are copied into the controls, and it
    ' is cleared after the scan, even after an error.
    bypassCommandLineRefresh = True

    Try
      If Not canceled Then
        For i = 0 To lstvQueue.Items.Count - 1
          ' The first row whose Status is exactly "pending" is taken, and marking it
          ' "processing..." keeps the next scan from taking it again. Columns are found by header
          ' name, so these names must match the list view's columns.
          If lstvQueue.Items(i).SubItems(getColumnIdxByName("Status")).Text = "pending" Then
            isNextJob = True
            lstvQueue.Items(i).SubItems(getColumnIdxByName("Status")).Text = "processing..."
            ClipToVideoProcessPass = 0
            QueueID = CInt(lstvQueue.Items(i).SubItems(getColumnIdxByName("ID")).Text)
            ClipToVideoNewFilename = lstvQueue.Items(i).SubItems(getColumnIdxByName("Output file")).Text
            ' Any existing output file is deleted before the job runs.
            If File.Exists(ClipToVideoNewFilename) Then
              File.Delete(ClipToVideoNewFilename)
            End If
            txtFFMPEGCommandLine.Text = lstvQueue.Items(i).SubItems(getColumnIdxByName("Command line")).Text
            ClipToVideoTotalSeconds = CDbl(lstvQueue.Items(i).SubItems(getColumnIdxByName("Total seconds")).Text)
            videoToClipDestinationFile = lstvQueue.Items(i).SubItems(getColumnIdxByName("Destination File")).Text
            txtClipToVideoName.Text = lstvQueue.Items(i).SubItems(getColumnIdxByName("cliptovideoname")).Text
            videoToClipSourceFile = lstvQueue.Items(i).SubItems(getColumnIdxByName("sourcefile")).Text
            cmboVideoType.Text = Path.GetExtension(ClipToVideoNewFilename).Replace(".", "")
            lstvQueue.Refresh()

            Exit For
          End If
        Next
      End If
    Catch ex As Exception
      ' An error while loading a row is shown and then treated as a cancel, so no job starts.
      isNextJob = False
      canceled = True
      frmEZFPMessageBox.showEZFPMsgBox(ex.Message, vbCritical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
    End Try

    bypassCommandLineRefresh = False

    ' While doRunClipToVideoProcess runs a loaded row, the delete and log buttons are disabled.
    If isNextJob And Not canceled Then
      cbDeleteAllQueue.Enabled = False
      cbDeleteSelectedQueue.Enabled = False
      cbViewQueueLog.Enabled = False
      doRunClipToVideoProcess()
    Else

      ' A combine runs only when the combine box is checked and at least one finished clip is
      ' recorded. A cancel in that state discards the finished list and closes.
      If chkQueueCombine.Checked And queueFilesCompleted.Count > 0 Then
        If Not canceled Then
          'start the video combine
          doCombineQueueFilesStart()
        Else
          ClearQueueAndClose()
        End If

      Else
        'we're done with the queue - notify user we are done and exit. 
        If Not canceled Then
          ' A single job reports its output file name, and more jobs report a count; queueCount 3
          ' gives "3 videos have been created succesfully". The message box appears only when
          ' ShowNotification returns False.
          If Not frmNotification.ShowNotification("Queue Processing Complete", If(queueCount = 1, ClipToVideoNewFilename, CStr(queueCount) + " videos have been created succesfully"), False) Then
            frmEZFPMessageBox.showEZFPMsgBox("Done!", vbInformation, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
          End If
        End If

        ' Navigation and Close run whether or not the queue was canceled.
        doNavToNewVideo(ClipToVideoNewFilename, queueCount)
        Close()

      End If

    End If
  End Sub

  ''' <summary>
  ''' Resets the combine flag and the finished list so neither carries over, then closes the form.
  ''' </summary>
  Private Sub ClearQueueAndClose()
    combineQueueFiles = False
    queueFilesCompleted.Clear()
    Close()
  End Sub

  ''' <summary>
  ''' The choice depends on queueCount, not videocount. More than one job navigates with code 6; one
  ''' job opens the new video by the ID found from its name and folder, except in the case noted
  ''' below.
  ''' </summary>
  Private Sub doNavToNewVideo(ByVal videoname As String, Optional ByVal videocount As Integer = 1)
    If (queueCount > 1) Then
      frmMain.doMovieNavigate(6, "")
    Else

      If iVideoPage = 2 And EZFPCurrentMediaInfo_Videos.Count = 1 Then
        'special case for first video added to collection.... for some reason MediainfoArray is not updated on the first ZCurr.Count iteration, UNLESS it was already loaded
          frmMain.doTriggerRefreshContentEvent()
      Else
        doNavMediaItem(videoname, VParts.Videos, CInt(getMovieIDByName(CStr(splitFileAndPath(videoname, True)), CStr(splitFileAndPath(videoname, False)))))
      End If


    End If

  End Sub

  ''' <summary>
  ''' Each queueFilesCompleted entry is "path UDELIM seconds". Collection is one-based, so the loop
  ''' runs from 1 to Count.
  ''' </summary>
  Private Sub doCombineQueueFilesComplete(ByVal deleteExistingVideos As Boolean)
    Dim newvideoID As Integer = -1
    Dim runningClipLength As Integer = 0

    ' The ID is looked up only if the combined file exists; otherwise newvideoID stays -1 and no
    ' bookmarks are added.
    If File.Exists(ClipToVideoNewFilename) Then
      newvideoID = CInt(getMovieIDByName(CStr(splitFileAndPath(ClipToVideoNewFilename, True)), CStr(splitFileAndPath(ClipToVideoNewFilename, False))))
    End If

    ' In an auto batch, a checked keep-clips box overrides the caller and the clip files are kept.
    If isAutoBatchProcess AndAlso chkAutoBatchClipKeepClips.Checked Then
      deleteExistingVideos = False
    End If

    For i = 1 To queueFilesCompleted.Count
      Dim queuefile As String = CStr(queueFilesCompleted.Item(i))
      If deleteExistingVideos Then
        If File.Exists(Split(queuefile, UDELIM)(0)) Then
          File.Delete(Split(queuefile, UDELIM)(0))
        End If
      End If

      If newvideoID > -1 Then
        'add bookmarks to new video for each queue clip
        If i = 1 Then frmMain.GlobalCreateVideoBookmark(newvideoID, 0) '' add bookmark for the first video.. but skip the last one because it will be the end of the video
        ' Each bookmark marks where the next clip starts, as the running total of the clip
        ' durations before it. Clips of 10, 20 and 15 seconds give bookmarks at 0, 10 and 30.
        If i < queueFilesCompleted.Count Then
          runningClipLength += CInt(Split(queuefile, UDELIM)(1))
          frmMain.GlobalCreateVideoBookmark(newvideoID, runningClipLength)
        End If
      End If

    Next

    ' The auto batch flag is reset before the shared cleanup, so the next combine starts without
    ' it.
    isAutoBatchProcess = False
    ClearQueueAndClose()
  End Sub

  ''' <summary>
  ''' Adds up the finished clips' durations to get the total length and passes the file list to
  ''' CombineVideosIntoNewVideo with the auto batch final file name.
  ''' </summary>
  Private Sub doCombineQueueFilesStart()
    combineQueueFiles = True
    Dim totalClipLength As Integer = 0
    Dim fileslist As New Collection

    For Each ver In queueFilesCompleted
      totalClipLength += CInt(Split(ver.ToString, UDELIM)(1))
      ' Each path is also its own key, so the same path twice makes Collection.Add throw an
      ' ArgumentException.
      fileslist.Add(Split(ver.ToString, UDELIM)(0), Split(ver.ToString, UDELIM)(0))
    Next

    frmMain.CombineVideosIntoNewVideo(fileslist, True, totalClipLength, autoBatchVideoFileFinalFile)
    ' The final file name is cleared after one use so a later combine does not reuse it.
    autoBatchVideoFileFinalFile = ""

    ' combineQueueFiles is already True when doRunClipToVideoProcess starts this run.
    doRunClipToVideoProcess()
  End Sub

#End Region

End Class
