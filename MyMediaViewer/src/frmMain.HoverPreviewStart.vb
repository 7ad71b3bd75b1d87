' Shows hover previews for video grid items in the embedded browser. doMovieThumbPreview records
' the hovered item, or a queued replacement, in the shared g_videoThumbPreviewData record.
' enableMovieThumbPreview fills in the rest of that record from the grid row and the settings
' form, injects JavaScript that inserts a hidden overlay image, and then starts bgwThumbPreview.
' The worker produces frames in one of three ways: from stored video scenes, by running the
' external thumbnail tool and caching each frame in the videopreview table, or from a single
' hover-preview file. It hands each frame on through ReportProgress.
' doCancelVideoHoverThumbPreview requests cancellation, or resets the shared record when the
' worker is idle.
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Data.EntityClient
Imports MediaInfoDotNet
Imports System.Text
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports System.Data.Common
Imports SharpCompress
Imports SharpCompress.Common
Imports SharpCompress.Readers
Imports TAFactory.IconPack
Imports System.Text.Encoding

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "        Movie Thumbnail Tooltip and Preview"


    Sub enableMovieThumbPreview()
        Try

            ' A preview starts only while the worker is idle, because calling RunWorkerAsync on a
            ' busy BackgroundWorker throws InvalidOperationException. The page must also accept
            ' hover previews.
            If bgwThumbPreview.IsBusy = False And isVideoPageValidForHoverPreview() = True Then

                ' The index check keeps the grid lookups below inside the current row list. An
                ' empty grid, or an index left over from an earlier, longer list, does nothing.
                If g_videoGridRows.Count > 0 And g_videoThumbPreviewData.idx < g_videoGridRows.Count Then


                    ' The record is filled here on the UI thread, so the worker reads copied
                    ' values instead of reading the grid or the settings form itself.
                    g_videoThumbPreviewData.videoname = videogrid_getRowDataByIndex(g_videoThumbPreviewData.idx, "fullmoviename")

                    ' MP3 rows get no preview, and the worker is not started for them.
                    If isMP3File(g_videoThumbPreviewData.videoname) = False Then

                        Dim webpagesettings As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos)


                        ' isPlaying is set before the worker runs; resetMovieThumbPreviewData
                        ' clears it again.
                        g_videoThumbPreviewData.isPlaying = True
                        g_videoThumbPreviewData.duration = CType(videogrid_getRowDataByIndex(g_videoThumbPreviewData.idx, "duration"), Integer)

                        ' Text is multiplied by a number through VB's implicit string conversion,
                        ' so non-numeric text throws and is caught below. thumbSize acts as a
                        ' percentage: a text of 320 with thumbSize 50 gives 160 pixels.
                        g_videoThumbPreviewData.width = (frmSettings.txtVidThumbWidth.Text * webpagesettings.thumbSize) / 100
                        g_videoThumbPreviewData.height = (frmSettings.txtVidThumbHeight.Text * webpagesettings.thumbSize) / 100
                        g_videoThumbPreviewData.videowidth = CType(videogrid_getRowDataByIndex(g_videoThumbPreviewData.idx, "vwidth"), Integer)
                        g_videoThumbPreviewData.videoheight = CType(videogrid_getRowDataByIndex(g_videoThumbPreviewData.idx, "vheight"), Integer)

                        ' ezfphoverpreview is always set to 2 on this path.
                        g_videoThumbPreviewData.ezfphoverpreview = 2
                        ' CType on combo text throws on non-numeric text. The outer Catch then
                        ' leaves the worker unstarted, although isPlaying has already been set to
                        ' True.
                        g_videoThumbPreviewData.ezfphoverpreviewvideoduration = CType(frmSettings.cmboHoverPreviewThumbnailsVideoDuration.Text, Integer)
                        g_videoThumbPreviewData.ezfphoverthumbnails = CType(frmSettings.cmboHoverPreviewThumbnails.Text, Integer)
                        g_videoThumbPreviewData.ezfphoverpreviewgifhq = frmSettings.chkBackgroundGenerateVideoPreviewHighQuality.Checked
                        ' Any speed text other than "Fast" or "Slow" falls back to the normal
                        ' speed.
                        Select Case frmSettings.cmboHoverPreviewSpeed.Text

                            Case "Fast"
                                g_videoThumbPreviewData.ezfphoverspeed = EZFP_HOVER_FAST
                            Case "Slow"
                                g_videoThumbPreviewData.ezfphoverspeed = EZFP_HOVER_SLOW
                            Case Else
                                g_videoThumbPreviewData.ezfphoverspeed = EZFP_HOVER_NORMAL

                        End Select
                        g_videoThumbPreviewData.ezfphovertimestamp = frmSettings.chkHoverPreviewTimeStamp.Checked

                        g_videoThumbPreviewData.ezfp_hoverpreview_page_view = videoPageView
                        ' selectorTag is JavaScript source, not a selector value. For gallery view
                        ' it evaluates in the page to '#g' + ezfp_hoverpreviewid + '_img', and
                        ' otherwise to '#' + ezfp_hoverpreviewid + '_img'.
                        Dim selectorTag As String = "'" & "#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = EZFP_GALLERY_VIEW, "g", "") & "' + ezfp_hoverpreviewid + '_img" & "'"
                        Dim strJSScript As String

                        strJSScript = ""
                        ' ezfp_hoverpreviewid is assigned first, because each selectorTag
                        ' expression after it reads that variable when the script runs.
                        strJSScript &= "ezfp_hoverpreviewid = " & g_videoThumbPreviewData.id & ";"
                        ' The thumbnail's current src, width and height are copied into page
                        ' globals before the overlay image is inserted next to it.
                        strJSScript &= "ezfp_hoverpreview_src = " & "$(" + selectorTag + ").attr('src');"
                        strJSScript &= "ezfp_hoverpreview_width = " & "$(" + selectorTag + ").width();"
                        strJSScript &= "ezfp_hoverpreview_height = " & "$(" + selectorTag + ").height();"

                        ' The two viewer views get an overlay sized to the scaled thumbnail.
                        ' Gallery view gets one with no size. Any other view inserts no element,
                        ' and only the variable assignments and the icon changes run.
                        Select Case g_videoThumbPreviewData.ezfp_hoverpreview_page_view

                            Case EZFP_IMAGEVIEWER_VIEW, EZFP_VIDEOVIEWER_VIEW
                                strJSScript &= "$(""#ezfp-media-img-container-" & g_videoThumbPreviewData.id & """).prepend(""<img class='ezfphovercontainer ezfphoverview' id='ezfphover_" & _
                                g_videoThumbPreviewData.id & "' src='' style='display:none; z-index:98; width:" & g_videoThumbPreviewData.width & "px; height:" & g_videoThumbPreviewData.height & "px;'>"");"
                            Case EZFP_GALLERY_VIEW
                                strJSScript &= "$(""#ezfpvideo-" & g_videoThumbPreviewData.id & "-containerg" & """).prepend(""<img class='ezfphovercontainer gimage' id='ezfphover_" & _
                        g_videoThumbPreviewData.id & "' src='' style='display:none; z-index:98;'>"");"

                        End Select
                        ' showPlayIcon starts True and is passed ByRef, so in hover-video mode
                        ' getVideoThumbnailPreviewFilename can switch it off.
                        Dim showPlayIcon As Boolean = True
                        If videoThumbnailPreview = EZFP_HOVER_VIDEO_HOVER Then

                            getVideoThumbnailPreviewFilename(g_videoThumbPreviewData.videoname, showPlayIcon)
                        End If
                        ' When showPlayIcon stays True the play overlay is hidden. Otherwise it is
                        ' turned into a visible spinning refresh icon.
                        If showPlayIcon Then
                            strJSScript &= "$('#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = EZFP_GALLERY_VIEW, "g", "") & "' + ezfp_hoverpreviewid + '_img_overlay').css('visibility','hidden');"
                        Else
                            strJSScript &= "$('#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = EZFP_GALLERY_VIEW, "g", "") & "' + ezfp_hoverpreviewid + '_img_overlay').removeClass('glyphicons-play-button').addClass('glyphicons-refresh').addClass('spinning');"
                            strJSScript &= "$('#" & If(g_videoThumbPreviewData.ezfp_hoverpreview_page_view = EZFP_GALLERY_VIEW, "g", "") & "' + ezfp_hoverpreviewid + '_img_overlay').css('visibility','visible');"
                        End If
                        ' The whole script runs as one call, so the overlay element and the page
                        ' variables exist before the worker is started.
                        execJSScript(WebBrowser1, strJSScript, False)

                        ' Everything the worker reads from g_videoThumbPreviewData has been set by
                        ' this point.
                        bgwThumbPreview.RunWorkerAsync()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Errors are shown only when gEZFP_StackOverflowEnabled is set; otherwise they are
            ' swallowed silently.
            If gEZFP_StackOverflowEnabled = True Then
                MsgBox("Error 803 - Please report this to the Developer")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stops or clears the current hover preview, then always triggers background preview
    ''' generation, whatever the preview mode.
    ''' </summary>
    Private Sub doCancelVideoHoverThumbPreview()
        Try
            If isVideoThumbnailPreview() Then

                ' While the worker runs, only cancellation is requested, because the worker is
                ' still reading the shared record. Each of its loops polls CancellationPending.
                ' The record is reset at once only when no worker is running.
                If bgwThumbPreview.IsBusy Then
                    bgwThumbPreview.CancelAsync()
                Else
                    resetMovieThumbPreviewData()
                End If
            End If
            ' This call sits outside the If, so it runs even when thumbnail preview is off.
            ' Exceptions from either step are ignored.
            doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' action 0 stops the preview and action 1 starts it for grid item id at row idx. Any other
    ''' value does nothing beyond the tool-path check.
    ''' </summary>
    Sub doMovieThumbPreview(action As Integer, id As Integer, idx As Integer)
        If isVideoThumbnailPreview() = False Then Exit Sub
        Static lastid As Integer = -1
        Static lastrowidx As Integer = -1


        Try

            ' With an empty or missing thumbnail tool path, every call is turned into a stop,
            ' whatever the requested action.
            If Len(EZFPThumbnailPreviewPath.Trim) > 0 Then
                If System.IO.File.Exists(EZFPThumbnailPreviewPath) = False Then action = 0
            Else
                action = 0

            End If
            Select Case action
                Case 0
                    ' The page-side variable is reset to -1 so that the page no longer treats any
                    ' item as previewed.
                    execJSScript(WebBrowser1, "ezfp_current_preview_id = -1;", False)

                    If bgwThumbPreview.IsBusy Then
                        doCancelVideoHoverThumbPreview()
                    End If
                Case 1
                    execJSScript(WebBrowser1, "ezfp_current_preview_id = " & id & ";", False)
                    ' When idle, the hovered item becomes the current one and any queued item is
                    ' cleared.
                    If bgwThumbPreview.IsBusy = False And isVideoPageValidForHoverPreview() = True Then
                        g_videoThumbPreviewData.id = id
                        g_videoThumbPreviewData.idx = idx

                        g_videoThumbPreviewData.newid = 0
                        g_videoThumbPreviewData.newidx = 0

                        ' enablecnt becomes 1 when the hover-delay option is checked and 3 when it
                        ' is not.
                        If frmSettings.chkHoverThumbnailsDelay.Checked Then
                            g_videoThumbPreviewData.enablecnt = 1
                        Else
                            g_videoThumbPreviewData.enablecnt = 3

                        End If

                    Else
                        ' While busy, a different id is queued in newid/newidx, and a later hover
                        ' replaces the queued one. Hovering the item already playing changes
                        ' nothing.
                        If g_videoThumbPreviewData.id <> id Then
                            g_videoThumbPreviewData.newid = id
                            g_videoThumbPreviewData.newidx = idx
                        End If
                    End If

            End Select
        Catch ex As Exception
            If gEZFP_StackOverflowEnabled = True Then
                MsgBox("Error 801 - Please report this to the Developer")
            End If
        End Try


    End Sub

    ''' <summary>
    ''' Clears the counters, the playing flag and the queued item. The current id and idx are left
    ''' as they were.
    ''' </summary>
    Private Sub resetMovieThumbPreviewData()
        With g_videoThumbPreviewData
            .enablecnt = 0
            .isPlaying = False

            .newid = 0
            .newidx = 0
        End With
    End Sub

    ''' <summary>
    ''' Reads a video's stored scenes in ascending secs order. Missing scene JPEGs are written to
    ''' disk from the database blob, and then each scene is either appended as HTML or added to a
    ''' secs-to-path dictionary, depending on param. Returns True when at least one scene with secs
    ''' above 0 was read. On any exception it returns whatever was found before the failure.
    ''' </summary>
    Private Function getVideoScenesForPreview(id As Integer,
                                             param As Integer,
                                             Optional ByRef vPageHTML As StringBuilder = Nothing,
                                             Optional ByRef totalcnt As Integer = 0,
                                             Optional ByRef videoSceneInterval As Integer = 20,
                                             Optional ByRef videoPreviewThumbs As Dictionary(Of Integer, String) = Nothing) As Boolean
        Dim foundVideoScenes As Boolean = False
        Try
            ' The dictionary is cleared only in thumbs-list mode. A Nothing dictionary is left
            ' alone here.
            If param = EZFP_GET_VIDEO_SCENES_PREVIEW_THUMBS_LIST Then
                If IsNothing(videoPreviewThumbs) = False Then
                    videoPreviewThumbs.Clear()

                End If
            End If
            ' videoSceneInterval is ByRef, so the interval is filled in before any path is built,
            ' and the caller also receives it.
            getVideoSceneInterval(id, videoSceneInterval)
            Using slconn As New SqlCeConnection
                ' A separate SQL CE connection is opened on the entity context's store connection
                ' string, because the query reads the raw blob column directly.
                slconn.ConnectionString = (CType(db.Connection, EntityConnection)).StoreConnection.ConnectionString

                Dim strSQL As String = "SELECT v.id as sceneid, v.videoid, v.secs, v.img, " &
                    "m.fullpath, m.filename " &
                    "FROM videoscenes v " &
                    "INNER JOIN movies m ON v.videoid = m.id " &
                    "WHERE v.videoid = @videoid ORDER BY v.secs ASC"
                Using slCmd As New SqlCeCommand(strSQL, slconn)
                    slCmd.Parameters.Add("@videoid", SqlDbType.Int).Value = id
                    slconn.Open()
                    Using rdr = slCmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                        Dim videoScenePath As String

                        While rdr.Read
                            ' Scenes at 0 seconds are skipped entirely. They neither count as
                            ' found nor produce a file or an entry.
                            If rdr("secs") > 0 Then
                                foundVideoScenes = True

                                If param = EZFP_EXPORT_VIDEO_SCENES_TO_HTML Then
                                    totalcnt += 1
                                    ' The gallery containers are opened once, on the first counted
                                    ' scene. totalcnt is ByRef, so the caller sees the final
                                    ' count. A Nothing vPageHTML in export mode throws here, and
                                    ' the outer Catch ends the read.
                                    If totalcnt = 1 Then
                                        'Add the div that will contain our gallery
                                        vPageHTML.Append("<div style='margin-top:40px !important; margin-left:auto; margin-right:auto;' id='maincontainer'>")
                                        ' Add a <span> to help us position the arrow that
                                        ' appears when reader scrolls past the header.
                                        vPageHTML.Append("<span id='top'></span>")


                                        vPageHTML.Append("<div id='container'>")

                                    End If
                                    ' Overwritten on every row, so it ends up holding the path and
                                    ' file name of the last scene read.
                                    g_VideoSceneName = rdr("fullpath") & rdr("filename")

                                End If

                                ' The cache layout is folder\id\interval\secs.jpg. For example,
                                ' video 42 at interval 20 and 120 seconds gives ...\42\20\120.jpg.
                                If Not Directory.Exists(LocalAppScenesFolder & _
                                                        "\" & CStr(id) & _
                                                        "\" & CStr(videoSceneInterval)) Then
                                    Directory.CreateDirectory(LocalAppScenesFolder &
                                                              "\" & CStr(id) &
                                                              "\" & CStr(videoSceneInterval))
                                End If
                                videoScenePath = LocalAppScenesFolder &
                                    "\" & CStr(id) &
                                     "\" & CStr(videoSceneInterval) &
                                    "\" & rdr("secs") & ".jpg"

                                ' An existing file is reused as is. The blob is decoded only when
                                ' the file is missing, and decode or save errors are ignored. The
                                ' path is still used below even if no file was written.
                                If Not File.Exists(videoScenePath) Then
                                    Try

                                        If Not IsDBNull(rdr("img")) Then
                                            Dim DataArray() As Byte = CType(rdr("img"), Byte())
                                            Using ms As MemoryStream = New MemoryStream(DataArray)
                                                Using _thumbnail As Image = Image.FromStream(ms)
                                                    If Not IsNothing(_thumbnail) Then
                                                        _thumbnail.Save(getNativePath(videoScenePath), Imaging.ImageFormat.Jpeg)

                                                    End If
                                                End Using
                                            End Using
                                        End If

                                    Catch ex As Exception

                                    End Try

                                End If
                                Select Case param
                                    Case EZFP_EXPORT_VIDEO_SCENES_TO_HTML

                                        ' g_ezfpVideoScenesMain is keyed by secs, and only the
                                        ' first scene at a given second is recorded.
                                        If Not g_ezfpVideoScenesMain.ContainsKey(rdr("secs")) Then
                                            Dim newVideoScene As ezfpVideoSceneParams
                                            newVideoScene = New ezfpVideoSceneParams
                                            newVideoScene.videoid = rdr("videoid")
                                            newVideoScene.sceneid = rdr("sceneid")
                                            newVideoScene.secs = rdr("secs")
                                            g_ezfpVideoScenesMain.Add(rdr("secs"), newVideoScene)
                                        End If

                                        createVideoSceneItem(vPageHTML,
                                                             rdr("sceneid"),
                                                             rdr("videoid"),
                                                             CStr(rdr("fullpath")),
                                                             CStr(rdr("filename")),
                                                             rdr("secs"),
                                                             videoScenePath)
                                    ' Dictionary.Add throws on a repeated secs value, and the
                                    ' outer Catch turns that into an early return with the entries
                                    ' gathered so far.
                                    Case EZFP_GET_VIDEO_SCENES_PREVIEW_THUMBS_LIST
                                        videoPreviewThumbs.Add(rdr("secs"), videoScenePath)
                                End Select

                            End If
                        End While
                    End Using
                End Using
                slconn.Close()
            End Using

        Catch ex As Exception
        End Try
        Return foundVideoScenes
    End Function

    ''' <summary>
    ''' Runs on the worker thread. In one pass it produces a sequence of frames for the current item
    ''' and reports each one through ReportProgress. It stops early when cancellation is requested
    ''' or the page no longer accepts hover previews.
    ''' </summary>
    Private Sub bgwThumbPreview_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwThumbPreview.DoWork
        Dim stopSearch As Boolean = True
        ' One Process object is shared by all frames in the pass and is disposed in Finally.
        Dim p As New Process()
        Try
            g_videoThumbPreviewData.isPlaying = True
            Dim cnt As Integer = 0


            ' The loop body runs at most once, because both exits at its end leave the While.
            While bgwThumbPreview.CancellationPending = False


                If isVideoPageValidForHoverPreview() = False Then
                    Exit While
                End If

                Select Case videoThumbnailPreview
                    Case EZFP_HOVER_VIDEO_VIDEOSCENES

                        ' 20 is only the default. getVideoScenesForPreview overwrites it through
                        ' its ByRef parameter.
                        Dim interval As Integer = 20
                        Dim videoPreviewThumbs As New Dictionary(Of Integer, String)
                        Dim foundVideoScene As Boolean =
                            getVideoScenesForPreview(
                            g_videoThumbPreviewData.id,
                            EZFP_GET_VIDEO_SCENES_PREVIEW_THUMBS_LIST,
                            Nothing, 0, interval, videoPreviewThumbs)
                        ' Stored scenes are used when the video has any. Otherwise frames are
                        ' generated at evenly spaced times.
                        If foundVideoScene Then
                            If foundVideoScene = stopSearch Then

                                For Each kvp As KeyValuePair(Of Integer, String) In videoPreviewThumbs

                                    If bgwThumbPreview.CancellationPending Then
                                        Exit For
                                    End If

                                    Dim g_movieThumbPreview As New movieThumbPreviewObject
                                    g_movieThumbPreview.duration = g_videoThumbPreviewData.duration
                                    g_movieThumbPreview.hoverseconds = kvp.Key
                                    g_movieThumbPreview.thumbnailname = kvp.Value
                                    ' cnt is passed as the progress value, so it acts as a running
                                    ' frame index rather than a percentage.
                                    bgwThumbPreview.ReportProgress(cnt, g_movieThumbPreview)
                                    cnt += 1
                                    ' False is passed because these scene files already exist.
                                    doVideoPreviewPause(False)

                                Next
                            End If

                        Else

                            ' The Double quotient is rounded into an Integer. For example, 600
                            ' seconds with 5 thumbnails gives a step of 100, so frames are taken
                            ' at 100 to 500 seconds, and the sixth step exits on the count check.
                            Dim progressIncrement As Integer = g_videoThumbPreviewData.duration / (g_videoThumbPreviewData.ezfphoverthumbnails + 1)

                            Dim hoverCnt As Integer = 0
                            For hoverSecs As Integer = progressIncrement To g_videoThumbPreviewData.duration Step progressIncrement

                                hoverCnt = hoverCnt + 1

                                ' Besides cancellation, the loop ends after the configured number
                                ' of thumbnails or at the end of the video. With a duration of 0,
                                ' the first step is 0 >= 0 and nothing is produced.
                                If hoverCnt > g_videoThumbPreviewData.ezfphoverthumbnails OrElse bgwThumbPreview.CancellationPending OrElse hoverSecs >= g_videoThumbPreviewData.duration Then
                                    Exit For
                                End If


                                Dim isNewMovieThumb As Boolean = True
                                Dim g_movieThumbPreview As New movieThumbPreviewObject
                                g_movieThumbPreview.duration = g_videoThumbPreviewData.duration
                                g_movieThumbPreview.hoverseconds = hoverSecs
                                ' Temp files are named by second and video id, for example
                                ' vidthumbanimate_100_42.jpg.
                                g_movieThumbPreview.thumbnailname = LocalAppDataTempFolder & "\vidthumbanimate_" & hoverSecs & "_" & CStr(g_videoThumbPreviewData.id) & ".jpg"

                                If System.IO.File.Exists(g_movieThumbPreview.thumbnailname) Then
                                    isNewMovieThumb = False
                                End If

                                If isNewMovieThumb Then
                                    ' A frame the temp folder lacks still counts as not new when
                                    ' doesVideoPreviewExist reports a stored preview for that
                                    ' second.
                                    isNewMovieThumb = Not doesVideoPreviewExist(g_videoThumbPreviewData.id, hoverSecs, g_movieThumbPreview.thumbnailname, Imaging.ImageFormat.Jpeg)

                                    If isNewMovieThumb Then

                                        Dim newThumbnailWidth As Integer = g_ezfpVideoSceneWidth

                                        ' The width follows the video's shape. When it differs
                                        ' from the scene width, the extracted frame is resized to
                                        ' fit after extraction.
                                        newThumbnailWidth = getPortraitThumbWidth(g_videoThumbPreviewData.videowidth, g_videoThumbPreviewData.videoheight, g_ezfpVideoSceneheight, g_ezfpVideoSceneWidth)

                                        With p.StartInfo
                                            .FileName = EZFPThumbnailPreviewPath
                                            .WindowStyle = ProcessWindowStyle.Hidden

                                            ' The arguments seek to hoverSecs, read a single frame
                                            ' and write it as an image of the computed size,
                                            ' overwriting any existing file.
                                            .Arguments = "-loglevel quiet -y -ss " & hoverSecs & " -i """ &
                                            getNativePath(g_videoThumbPreviewData.videoname) & """ -s " & newThumbnailWidth & "x" & g_ezfpVideoSceneheight & " -f image2 -vframes 1 """ & getNativePath(g_movieThumbPreview.thumbnailname) & """"
                                            .CreateNoWindow = True
                                        End With

                                        ' The same Process object is reused for every frame.
                                        ' Cancellation ends this wait and stops the tool.
                                        p.Start()
                                        ' The wait polls HasExited so that cancellation can
                                        ' interrupt it. The tool is killed and any partly written
                                        ' file is deleted.
                                        While p.HasExited = False
                                            If bgwThumbPreview.CancellationPending Then
                                                Try
                                                    p.Kill()
                                                    p.WaitForExit()
                                                    KillFiles(g_movieThumbPreview.thumbnailname)
                                                Catch ex As Exception
                                                End Try
                                                Exit While
                                            End If
                                        End While

                                        ' A frame is resized and stored only when the pass was not
                                        ' cancelled and the tool actually produced the file.
                                        If bgwThumbPreview.CancellationPending = False AndAlso
                                            File.Exists(g_movieThumbPreview.thumbnailname) Then
                                            If newThumbnailWidth <> g_ezfpVideoSceneWidth Then
                                                resizeThumbnailToFit(g_movieThumbPreview.thumbnailname, g_ezfpVideoSceneWidth, g_ezfpVideoSceneheight)

                                            End If

                                            Try

                                                ' The frame is stored under the next preview id, so
                                                ' later passes find it through
                                                ' doesVideoPreviewExist. Insert failures are
                                                ' ignored.
                                                ExecSQL("INSERT INTO videopreview (id, videoid, secs, img) values ({0},{1},{2},{3})",
                                                            getNextVideoPreviewId(),
                                                            g_videoThumbPreviewData.id,
                                                            hoverSecs,
                                                            convertImageToByteArray(g_movieThumbPreview.thumbnailname))

                                            Catch ex As Exception
                                            End Try

                                        End If

                                    End If
                                End If
                                If bgwThumbPreview.CancellationPending Then
                                    Exit For
                                End If

                                ' The flag tells the progress receiver whether the frame was just
                                ' generated. The same value also selects the pause length.
                                g_movieThumbPreview.isNewThumbnail = isNewMovieThumb
                                bgwThumbPreview.ReportProgress(cnt, g_movieThumbPreview)
                                cnt += 1
                                doVideoPreviewPause(isNewMovieThumb)

                            Next
                        End If

                    ' Hover-video mode reports a single item and then keeps the worker busy for
                    ' the configured preview length.
                    Case EZFP_HOVER_VIDEO_HOVER


                        Dim g_movieThumbPreview As New movieThumbPreviewObject
                        g_movieThumbPreview.duration = g_videoThumbPreviewData.duration
                        g_movieThumbPreview.hoverseconds = 1

                        g_movieThumbPreview.thumbnailname = getVideoThumbnailPreviewFilename(g_videoThumbPreviewData.videoname, False)

                        ' Nothing is reported unless this call leaves the preview file in place
                        ' and the pass was not cancelled.
                        doGenerateVideoHoverPreview(g_videoThumbPreviewData, g_movieThumbPreview, False, "")
                        If bgwThumbPreview.CancellationPending = False AndAlso
                            File.Exists(g_movieThumbPreview.thumbnailname) Then
                            bgwThumbPreview.ReportProgress(cnt, g_movieThumbPreview)
                            cnt += 1
                            ' The worker waits in 50 ms steps so that it can see cancellation
                            ' quickly. For example, a duration of 5 gives 5000 / 50 - 4 = 96
                            ' steps, about 4.8 seconds.
                            For i As Integer = 1 To (g_videoThumbPreviewData.ezfphoverpreviewvideoduration * 1000 / 50) - 4
                                Sleep(50)


                                If bgwThumbPreview.CancellationPending Then
                                    Exit For
                                End If
                            Next
                        End If
                End Select

                ' Both branches leave the loop, so the worker always finishes after this single
                ' pass.
                If bgwThumbPreview.CancellationPending OrElse
                    isVideoPageValidForHoverPreview() Then
                    Exit While
                End If
                Exit While

            End While


        Catch ex As Exception
            ' As elsewhere, errors are shown only when gEZFP_StackOverflowEnabled is set.
            If gEZFP_StackOverflowEnabled = True Then
                MsgBox("Error 802 - Please report this to the Developer")
            End If
        Finally
            ' The Process is disposed here on every path, including after an exception or a
            ' cancellation.
            p.Dispose()
        End Try

    End Sub


#End Region

End Class
