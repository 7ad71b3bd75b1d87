' Runs background thumbnail generation for the video list, builds the video scenes HTML page, and
' handles a few menu, file-open and folder-rename tasks for the main form. The movies still
' waiting for thumbnails sit in ezfpVideoThumbnailObj, which is read and changed only through
' doVideoThumbnailWorkerCommand under myDataLock. Each worker takes every Nth entry of a sorted
' copy of that dictionary and reports each finished thumbnail to the progress handler, which
' updates the page and status. When the last worker completes, processed entries are removed and
' the process restarts for any leftovers, or the next page is cached. The scenes page is written
' to a temp file and loaded into wbVideoScenes, whose Tag holds the ID shown.
Imports TAFactory.IconPack
Imports MadMilkman.Ini
Imports System.ComponentModel

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Thumbnail Processes"

    ''' <summary>
    ''' Scene worker slots, walked by index 0 to EZProcVideoSceneCount - 1 during cancellation; any
    ''' slot may be Nothing and is skipped there.
    ''' </summary>
    Private EZProcVideoScenes() As EZFPVideoSceneProcess

#Region "Generate Video Thumbnails"

    ''' <summary>
    ''' Worker body: e.Argument is the zero-based worker index, and the worker handles only its
    ''' share of the movie snapshot by striding through it.
    ''' </summary>
    Private Sub videoThumbnail_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ' One-based id, used as the stride start and, minus one, as the index into
        ' videoThumbnailWorkers for ReportProgress.
        Dim threadId As Integer = CInt(e.Argument) + 1
        Dim threadSkip As Integer = threadId
        Dim threadCounter As Integer = 0

        Dim localVideoCollection As New List(Of movieThumbObject)
        ' Takes a sorted copy of the pending movies, so the loop runs without holding myDataLock
        ' while other workers update the dictionary.
        doVideoThumbnailWorkerCommand(0, localVideoCollection)

        For Each mto As movieThumbObject In localVideoCollection
            ' Cancellation is checked once per item, so an item already being generated finishes
            ' before the loop stops.
            If bCancelVideoThumbnails Then
                Exit For
            End If

            threadCounter += 1
            ' Striding example: with videoThumbnailWorkersCnt = 2 the stride is 3, so worker
            ' argument 1 (threadId 2) handles items 2, 5, 8 and so on, and argument 0 handles 1,
            ' 4, 7; no two workers take the same item.
            If threadCounter = threadSkip Then
                threadSkip += (videoThumbnailWorkersCnt + 1)
                SyncLock myDataLock
                    ' processcount is shared by all workers and read by the progress handler, so
                    ' it is bumped under the lock, and before the work, so failed items still
                    ' count.
                    l_videoThumbnailProgress.processcount += 1
                End SyncLock

                Try
                    Dim thumbfile As String = ""
                    Dim wasCached As Boolean = False

                    thumbfile = OLDCODE_getVideoThumbname(mto.movieName, CStr(mto.ID), True, False, True)
                    ' An empty result or one containing either sentinel means no usable thumbnail
                    ' exists yet, so it is generated; anything else is treated as already cached.
                    If thumbfile.Trim.Length = 0 Or thumbfile.Contains(EZFP_THUMBNAIL_PLACEHOLDER) Or thumbfile.Contains(EZFP_THUMBNAIL_NONE) Then
                        'No Thumbnail in Cache and No Thumbnails in DB nor TMB folder
                        'Therefore, Make It...
                        doMakeVideoThumbnails(mto.ID, mto.thumbName, mto.thumbPath,
                                                  mto.movieName, threadId, threadId,
                                                  mto.highRes, True, True, mto.onlyifNeeded,
                                                  mto.updateSingle, mto.suppressMsg, mto.useMPC, False)
                        ' The path is assumed from thumbPath and thumbName; if generation produced
                        ' nothing, the File.Exists check below turns it into the "none" sentinel.
                        thumbfile = mto.thumbPath & mto.thumbName
                        wasCached = False
                    Else
                        wasCached = True
                    End If

                    Dim tmptf As String
                    If IO.File.Exists(thumbfile) Then
                        ' Watermarks are applied only when vtc.useheader is set, and before the
                        ' thumbnail is registered, so the registered file carries them.
                        If vtc.useheader Then doAddWatermarksToThumbnail(thumbfile, True, False)
                        g_VideoThumbnailTools.addNewThumbnail(mto.movieName, mto.ID, thumbfile, False, True)
                        ' For a cached thumbnail, a replacement path is looked up; when it is
                        ' non-empty and exists, the current file is deleted, and in either case
                        ' the replacement path is what gets reported.
                        If wasCached Then
                            tmptf = g_VideoThumbnailTools.getVideoThumbnail(mto.movieName, mto.ID, True, "")
                            If tmptf.Length > 0 Then
                                'Need to take repl in tmb folder and copy to temp folder
                                If IO.File.Exists(tmptf) Then
                                    KillFiles(thumbfile, False)
                                End If
                                thumbfile = tmptf
                            End If
                        End If
                    Else
                        ' The sentinel is still sent to the UI, formatted as "path" & UDELIM &
                        ' "ID", so the page can show that the movie has no thumbnail.
                        thumbfile = EZFP_THUMBNAIL_NONE
                    End If

                    'Process Grid Thumbnails for DB
                    videoThumbnailWorkers(threadId - 1).ReportProgress(1, thumbfile & UDELIM & CStr(mto.ID))

                    ' Writing the item back as processed (update only, so it is ignored if the
                    ' entry was already removed) lets the completion handler delete it; an
                    ' exception skips this, leaving it unprocessed so the restart retries it.
                    mto.processed = True
                    doVideoThumbnailWorkerCommand(2, Nothing, mto.ID, mto)
                Catch ex As Exception

                End Try

            End If

        Next

        ' Echoes the worker index back to RunWorkerCompleted.
        e.Result = e.Argument
    End Sub

    ''' <summary>
    ''' Splits the "path" &amp; UDELIM &amp; "ID" message built by the worker; s(1) must parse as an
    ''' integer, and nothing is updated once cancellation is flagged.
    ''' </summary>
    Private Sub videoThumbnail_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        If bCancelVideoThumbnails = False Then
            Dim s() As String = Split(CStr(e.UserState), UDELIM)
            doUpdateMovieThumbnailOnPage(s(0), CInt(s(1)), 0, 0, True, True)
            ' Status shows the shared processed count against the total, so it reflects all
            ' workers, not just the one reporting.
            doUpdateBackgroundProcessStatus("Generating thumbnails", l_videoThumbnailProgress.processcount, l_videoThumbnailProgress.totalcount)
        End If
    End Sub

    ''' <summary>
    ''' Called once per worker; on cancel it only hides the status, leaving the pending dictionary
    ''' untouched.
    ''' </summary>
    Private Sub videoThumbnail_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If bCancelVideoThumbnails Then
            doHideBackgroundProcessStatus()
            Exit Sub
        End If

        ' Only the last worker to finish does the cleanup, so earlier completions leave the shared
        ' state alone.
        If areVideoThumbnailRunning() = False Then
            doHideBackgroundProcessStatus()
            Dim unprocessedMovies As Boolean = False
            Dim localVideoCollection As New List(Of movieThumbObject)
            doVideoThumbnailWorkerCommand(0, localVideoCollection)
            For Each mto As movieThumbObject In localVideoCollection
                If mto.processed Then
                    ' Processed entries are deleted one by one under the lock; unprocessed ones
                    ' stay for the retry below.
                    doVideoThumbnailWorkerCommand(3, Nothing, mto.ID)
                Else
                    unprocessedMovies = True
                End If
            Next

            'TRY again if threre are any movies left unprocessed
            If unprocessedMovies Then
                ' Restarts the whole pass when any entry was left unprocessed (skipped by
                ' cancellation-free failure or added meanwhile); caching the next page waits until
                ' the list is empty.
                doStartVideoThumbnailBackgroundProcess(False)
            Else
                doCacheNextVideoPage()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Single entry point for the pending-thumbnail dictionary, all under myDataLock: 0 returns a
    ''' sorted copy through the ByRef list, 1 adds only if the ID is absent (duplicates are
    ''' ignored), 2 replaces only if present, 3 removes if present, 4 clears; any other code does
    ''' nothing.
    ''' </summary>
    Private Sub doVideoThumbnailWorkerCommand(ByVal cmd As Integer, _
                                Optional ByRef _movieThumbObject As List(Of movieThumbObject) = Nothing, _
                                Optional ByVal vID As Integer = -1, _
                                Optional ByRef MTO As movieThumbObject = Nothing)
        SyncLock myDataLock

            Select Case cmd
                Case 0  'returns list of movies to process
                    ' ToList builds a new list, so the caller can iterate it after the lock is
                    ' released.
                    _movieThumbObject = ezfpVideoThumbnailObj.Values.ToList
                    _movieThumbObject.Sort(New movieThumbObjectComparer)

                Case 1  'ADD
                    If Not ezfpVideoThumbnailObj.ContainsKey(vID) Then
                        ezfpVideoThumbnailObj.Add(vID, MTO)
                    End If
                Case 2  'UPDATE
                    If ezfpVideoThumbnailObj.ContainsKey(vID) Then
                        ezfpVideoThumbnailObj(vID) = MTO
                    End If
                Case 3  'DELETE
                    If ezfpVideoThumbnailObj.ContainsKey(vID) Then
                        ezfpVideoThumbnailObj.Remove(vID)

                    End If
                Case 4  'Reset
                    ezfpVideoThumbnailObj.Clear()
            End Select

        End SyncLock

    End Sub

#End Region

#End Region

    Public Sub doOpenVideoFile()
        With OpenFileDialog1
            .FileName = ""
            ' Builds the dialog filter from the settings text; for example "mp4; .avi;mkv" loses
            ' spaces and dots to give "mp4;avi;mkv", then ";" becomes ";*.", giving
            ' "Videos|*.mp4;*.avi;*.mkv".
            .Filter = "Videos|*." & frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";*.")
            .FilterIndex = 1

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' A blank file name is ignored even when the dialog returns OK.
                If Len(.FileName.Trim) > 0 Then
                    launchFileOpenVideo(.FileName)
                End If
            End If
        End With
    End Sub

    Public Sub launchFileOpenVideo(f As String)
        ' doLaunchVideo reads the file to play from ezfpLaunchVideo, so it must be set first.
        ezfpLaunchVideo = f
        doLaunchVideo()
    End Sub

    Public Sub doViewEazyFlixPixBrowser()
        frmInternetContentBrowser.Show()
        frmInternetContentBrowser.doShowMe()
        frmDidYouKnow.showTips(10, frmInternetContentBrowser, False, False, False, False, Nothing, "")     'Link
        ' Brought to front only if it is still visible after the tips call.
        If frmInternetContentBrowser.Visible Then frmInternetContentBrowser.BringToFront()
    End Sub
    Private Sub MoveFolderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveFolderToolStripMenuItem.Click
        moveImageFolder()
    End Sub

    ''' <summary>
    ''' Renames a video folder inside totalFolders, covering the plain entry and its
    ''' EZFP_MULTI_FOLDER and EZFP_ROOT_FOLDER prefixed forms; renamed entries are removed and
    ''' re-added rather than replaced in place.
    ''' </summary>
    Public Sub doUpdateCurrentVideoFolderCollection(ByVal currentVideoFolder As String, ByVal newVideoFolder As String)
        If Not IsNothing(l_videoFolderInfo.totalFolders) Then
            If l_videoFolderInfo.totalFolders.Contains(currentVideoFolder) Then
                l_videoFolderInfo.totalFolders.Remove(currentVideoFolder)
                l_videoFolderInfo.totalFolders.Add(newVideoFolder)
            End If
            If l_videoFolderInfo.totalFolders.Contains(EZFP_MULTI_FOLDER & currentVideoFolder) Then
                l_videoFolderInfo.totalFolders.Remove(EZFP_MULTI_FOLDER & currentVideoFolder)
                l_videoFolderInfo.totalFolders.Add(EZFP_MULTI_FOLDER & newVideoFolder)
            End If
            If l_videoFolderInfo.totalFolders.Contains(EZFP_ROOT_FOLDER & currentVideoFolder) Then
                l_videoFolderInfo.totalFolders.Remove(EZFP_ROOT_FOLDER & currentVideoFolder)
                l_videoFolderInfo.totalFolders.Add(EZFP_ROOT_FOLDER & newVideoFolder)
            End If

            'This is in case you have critters in version prior to v2.2
            'And you moved a folder picture and it updated the older version with the \
            'which you should not...
            If currentVideoFolder.EndsWith("\") = True Then currentVideoFolder = currentVideoFolder.Substring(0, currentVideoFolder.Length - 1)
            ' Repeats the same three renames with one trailing backslash trimmed, so "C:\Vids\" is
            ' also matched as "C:\Vids"; only a single trailing backslash is removed.
            If newVideoFolder.EndsWith("\") = True Then newVideoFolder = newVideoFolder.Substring(0, newVideoFolder.Length - 1)
            If l_videoFolderInfo.totalFolders.Contains(currentVideoFolder) Then
                l_videoFolderInfo.totalFolders.Remove(currentVideoFolder)
                l_videoFolderInfo.totalFolders.Add(newVideoFolder)
            End If
            If l_videoFolderInfo.totalFolders.Contains(EZFP_MULTI_FOLDER & currentVideoFolder) Then
                l_videoFolderInfo.totalFolders.Remove(EZFP_MULTI_FOLDER & currentVideoFolder)
                l_videoFolderInfo.totalFolders.Add(EZFP_MULTI_FOLDER & newVideoFolder)
            End If
            If l_videoFolderInfo.totalFolders.Contains(EZFP_ROOT_FOLDER & currentVideoFolder) Then
                l_videoFolderInfo.totalFolders.Remove(EZFP_ROOT_FOLDER & currentVideoFolder)
                l_videoFolderInfo.totalFolders.Add(EZFP_ROOT_FOLDER & newVideoFolder)
            End If

        End If
    End Sub
    ''' <summary>
    ''' Same rename as the video version, applied to the picture folder collection, including the
    ''' second pass with a trailing backslash trimmed.
    ''' </summary>
    Public Sub doUpdateCurrentFolderCollection(ByVal currentImageFolder As String, ByVal newImageFolder As String)
        If Not IsNothing(l_pictureFolderInfo.totalFolders) Then
            If l_pictureFolderInfo.totalFolders.Contains(currentImageFolder) Then
                l_pictureFolderInfo.totalFolders.Remove(currentImageFolder)
                l_pictureFolderInfo.totalFolders.Add(newImageFolder)
            End If
            If l_pictureFolderInfo.totalFolders.Contains(EZFP_MULTI_FOLDER & currentImageFolder) Then
                l_pictureFolderInfo.totalFolders.Remove(EZFP_MULTI_FOLDER & currentImageFolder)
                l_pictureFolderInfo.totalFolders.Add(EZFP_MULTI_FOLDER & newImageFolder)
            End If
            If l_pictureFolderInfo.totalFolders.Contains(EZFP_ROOT_FOLDER & currentImageFolder) Then
                l_pictureFolderInfo.totalFolders.Remove(EZFP_ROOT_FOLDER & currentImageFolder)
                l_pictureFolderInfo.totalFolders.Add(EZFP_ROOT_FOLDER & newImageFolder)
            End If

            'This is in case you have critters in version prior to v2.2
            'And you moved a folder picture and it updated the older version with the \
            'which you should not...
            If currentImageFolder.EndsWith("\") = True Then currentImageFolder = currentImageFolder.Substring(0, currentImageFolder.Length - 1)
            If newImageFolder.EndsWith("\") = True Then newImageFolder = newImageFolder.Substring(0, newImageFolder.Length - 1)
            If l_pictureFolderInfo.totalFolders.Contains(currentImageFolder) Then
                l_pictureFolderInfo.totalFolders.Remove(currentImageFolder)
                l_pictureFolderInfo.totalFolders.Add(newImageFolder)
            End If
            If l_pictureFolderInfo.totalFolders.Contains(EZFP_MULTI_FOLDER & currentImageFolder) Then
                l_pictureFolderInfo.totalFolders.Remove(EZFP_MULTI_FOLDER & currentImageFolder)
                l_pictureFolderInfo.totalFolders.Add(EZFP_MULTI_FOLDER & newImageFolder)
            End If
            If l_pictureFolderInfo.totalFolders.Contains(EZFP_ROOT_FOLDER & currentImageFolder) Then
                l_pictureFolderInfo.totalFolders.Remove(EZFP_ROOT_FOLDER & currentImageFolder)
                l_pictureFolderInfo.totalFolders.Add(EZFP_ROOT_FOLDER & newImageFolder)
            End If

        End If
    End Sub
    Private Sub tbBrowser_Click(sender As Object, e As EventArgs) Handles tbBrowser.Click
        doViewEazyFlixPixBrowser()
    End Sub

    Private Sub PurchaseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseToolStripMenuItem.Click
        doShowEZFPBuyWebpage()
    End Sub
    Private Sub SettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        doMainProgramSettingsOptions(100)
    End Sub

    Public Sub doGenerateBlankPageRefreshing(ByRef wb As EZFP_Webbrowser)
        ' The page is written only once and reused while the temp file exists; deleting the file
        ' is the only way to rebuild it with changed markup.
        If Not IO.File.Exists(LocalAppDataTempFolder & "\refreshing.htm") Then
            Dim mySBA As New System.Text.StringBuilder
            mySBA.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", False, False, "", False, "window", False, 0, False, -1, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False, False))

            mySBA.Append("</head><BODY style=" & Chr(34) & "width:100%; margin:0;" & Chr(34) & " class=" & Chr(34) & "ezfp-body-main" & Chr(34) & ">")
            mySBA.Append("<div class=" & Chr(34) & "ezfp-refreshing hh2" & Chr(34) & ">Refreshing...</div>")
            mySBA.Append("</body></html>")
            QuickWriteFile(LocalAppDataTempFolder & "\refreshing.htm", mySBA.ToString, False, False)
            mySBA.Clear()
        End If

        wb.Navigate(LocalAppDataTempFolder & "\refreshing.htm")

    End Sub

    ''' <summary>
    ''' ID of -1 means no video is selected; msgid 1 shows a "Generating scenes" message with a
    ''' cancel link; unregistered and generateBlank force the message layout and a reload.
    ''' </summary>
    Public Sub doGenerateVideoScenesPage(Optional ID As Integer = -1, Optional msgid As Integer = -1, Optional unregistered As Boolean = False, Optional generateBlank As Boolean = False)
        'purpose of this sub is to create the multiple html files that will be used to create the HTML pages
        Dim mySBA As New System.Text.StringBuilder
        Dim numscenes As Integer = 0

        mySBA.Append(doGenerateHeaderStyleAndScripts("", True, 0, False, False, True, "", False, False, "", True, "maincontainer", False, 0, False, 0, False, False, False, False, True, False, False, True, False, False, False, False, False, False, True, False))
        mySBA.Append("</head><BODY style=" & Chr(34) & "width:100%; margin:0;" & Chr(34) & " class=" & Chr(34) & "ezfp-body-main" & Chr(34) & ">")

        If ID > -1 Then
            ' The header shows the video's file name without its extension, looked up from the
            ' media data by ID.
            mySBA.Append("<div class=" & Chr(34) & "ezfp-video-scene-header" & Chr(34) & ">" & IO.Path.GetFileNameWithoutExtension(getMediaDataByID(ID, "filename", 0, "")) & "</div>")
        End If

        mySBA.Append(doAddScrollToTopSpan())
        doAddDisplayOptionsPanel(mySBA, 6, 0, True, True, False)

        ' Cleared before scenes are fetched, so the main scene dictionary holds only this video's
        ' scenes, or none on the message paths.
        g_ezfpVideoScenesMain.Clear()
        If ID > -1 And unregistered = False And generateBlank = False Then
            ' numscenes is filled by this call and decides both whether the layout script is added
            ' and how the page is navigated below.
            getVideoScenesForPreview(ID, 1, mySBA, numscenes, 20, Nothing)
            If numscenes > 0 Then
                mySBA.Append("<script type='text/javascript'>")
                If frmSettings.chkSmoothScrolling.Checked Then
                    mySBA.Append("function doLayoutComplete(){")
                    mySBA.Append("  $('#maincontainer').getNiceScroll().resize();")
                    mySBA.Append("}")
                End If
                ' Isotope lays the scene items out, with sort data taken from each item's
                ' data-starttime parsed base 10; the layout callback resizes the smooth scroller
                ' only when smooth scrolling is on.
                mySBA.Append("$('#container').isotope({itemSelector: '.item', " & IIf(frmSettings.chkSmoothScrolling.Checked, "onLayout: doLayoutComplete, ", "") & "animationEngine: 'best-available', masonry: {columnWidth: 10}, ")
                mySBA.Append("  getSortData : {")
                mySBA.Append("    starttime : function ( $elem ) {")
                mySBA.Append("      return parseInt( $elem.attr('data-starttime'), 10 );")
                mySBA.Append("    }")
                mySBA.Append("  }")
                mySBA.Append("}); ")
                mySBA.Append("</script>")
                mySBA.Append("</div></div>")
                mySBA.Append("<script type='text/javascript'>")
                mySBA.Append("$(document).ready(function() { ")
                mySBA.Append(" $('#container').isotope('reLayout'); ")
                mySBA.Append(" $('body').disableSelection();")

                If frmSettings.chkSmoothScrolling.Checked Then
                    addNiceScrollParams(mySBA, "#maincontainer", True, False, False, -1, 10000, -1, "")
                End If

                ' Clicking a scene calls back into the host with its data-id, data-vid and
                ' data-starttime; hover toggles the play overlay whose id is "itmplay" plus
                ' data-id plus "_img_overlay".
                mySBA.Append("  $('body').on('click', 'div.ezfp-hover-image-container', function(){ ")
                mySBA.Append("     window.external.doVideoScenes_Play($(this).attr('data-id'), $(this).attr('data-vid'), $(this).attr('data-starttime')); ")
                mySBA.Append("  }).on('mouseover', 'div.ezfp-hover-image-container', function(){ ")
                mySBA.Append("   $('#itmplay' + $(this).attr('data-id') + '_img_overlay').css('visibility','visible');  ")
                mySBA.Append("  }).on('mouseout', 'div.ezfp-hover-image-container', function(){ ")
                mySBA.Append("   $('#itmplay' + $(this).attr('data-id') + '_img_overlay').css('visibility','hidden');  ")
                ' A clip link forwards the click to the element named by its data-pid and stops
                ' propagation, so the outer container handler does not fire a second play.
                mySBA.Append("  }).on('click', '.ezfp_vclip', function(event){ ")
                mySBA.Append("      $('#' + $(this).attr('data-pid')).click(); ")
                mySBA.Append("      event.stopPropagation(); ")
                mySBA.Append("  }); ")
                mySBA.Append(" });")
                mySBA.Append("</script>")
            End If
        End If

        ' Message layout runs when there is no video, no scenes, or an unregistered or blank
        ' request; the container class gains "-none" when ID is -1.
        If ID = -1 Or numscenes = 0 Or unregistered Or generateBlank Then
            If unregistered Then
                mySBA.Append("<div class=" & Chr(34) & "ezfp-video-scene-container" & IIf(ID = -1, "-none", "") & Chr(34) & ">")
                mySBA.Append("<span style=" & Chr(34) & "margin-left:15px;" & Chr(34) & " class=" & Chr(34) & "hh1bold" & Chr(34) & ">Unregistered - No video scenes found</span>")
                mySBA.Append("</div>")
            Else
                Select Case msgid
                    Case 1
                        mySBA.Append("<div class=" & Chr(34) & "ezfp-video-scene-container" & IIf(ID = -1, "-none", "") & Chr(34) & ">")
                        mySBA.Append("<span id=" & Chr(34) & "ezfp-gen-progress" & Chr(34) & " style=" & Chr(34) & "margin-left:15px;" & Chr(34) & " class=" & Chr(34) & "hh1bold" & Chr(34) & ">Generating scenes...</span>")
                        mySBA.Append("<div style=" & Chr(34) & "margin-top:15px; display:block;" & Chr(34) & ">")
                        mySBA.Append("<span style=" & Chr(34) & "margin-left:15px;" & Chr(34) & " id=" & Chr(34) & "ezfp-cancel" & Chr(34) & " class=" & Chr(34) & "ezfp_pagenav" & Chr(34) & ">cancel</span>")
                        mySBA.Append("<script type='text/javascript'>")
                        mySBA.Append("$(document).ready(function() { ")
                        mySBA.Append("  $('body').on('click', 'span#ezfp-cancel', function(){ ")
                        mySBA.Append("     window.external.doVideoScenes_CancelGeneration(); ")
                        mySBA.Append("  }); ")
                        mySBA.Append(" });")
                        mySBA.Append("</script>")
                        mySBA.Append("</div>")
                        mySBA.Append("</div>")
                    Case Else
                        mySBA.Append("<div class=" & Chr(34) & "ezfp-video-scene-container" & IIf(ID = -1, "-none", "") & Chr(34) & ">")
                        mySBA.Append("<span style=" & Chr(34) & "margin-left:15px;" & Chr(34) & " class=" & Chr(34) & "hh1bold" & Chr(34) & ">No video scenes found</span>")
                        ' Generate links appear only when g_VideoSceneID is set; they call
                        ' doVideoScenes_Regenerate with 1 for this video or 2 for all videos.
                        If g_VideoSceneID > -1 Then
                            mySBA.Append("<div style=" & Chr(34) & "margin-top:15px; display:block;" & Chr(34) & ">")
                            mySBA.Append("<span style=" & Chr(34) & "margin-left:15px;" & Chr(34) & " id=" & Chr(34) & "ezfp-generate" & Chr(34) & " class=" & Chr(34) & "ezfp_pagenav" & Chr(34) & ">generate</span>")
                            mySBA.Append("<span style=" & Chr(34) & "margin-left:15px;" & Chr(34) & " id=" & Chr(34) & "ezfp-generate-all" & Chr(34) & " class=" & Chr(34) & "ezfp_pagenav" & Chr(34) & ">generate for all videos</span>")
                            mySBA.Append("<script type='text/javascript'>")
                            mySBA.Append("$(document).ready(function() { ")
                            mySBA.Append("  $('body').on('click', 'span#ezfp-generate', function(){ ")
                            mySBA.Append("     window.external.doVideoScenes_Regenerate(1); ")
                            mySBA.Append("  }).on('click', 'span#ezfp-generate-all', function(){ ")
                            mySBA.Append("     window.external.doVideoScenes_Regenerate(2); ")
                            mySBA.Append("  }); ")
                            mySBA.Append(" });")
                            mySBA.Append("</script>")
                            mySBA.Append("</div>")
                        End If
                        mySBA.Append("</div>")
                End Select
            End If
        End If

        mySBA.Append("<script type='text/javascript'>")
        mySBA.Append("$(document).ready(function() { ")
        ' Tooltip for the scene seconds option, added on every page variant.
        mySBA.Append(" $(" & Chr(34) & "#ezfp-displayoptions-sceneseconds-option" & Chr(34) & ").attr(" & Chr(34) & "title" & Chr(34) & "," & Chr(34) & "Create X evenly spaced thumbnails\nor create thumbnails every X seconds" & Chr(34) & ");")
        mySBA.Append(" });")
        mySBA.Append("</script>")
        mySBA.Append("</body></html>")

        ' The page is rewritten and reloaded only when a different ID is requested or a state that
        ' must always refresh applies; otherwise the current page stays as it is.
        If wbVideoScenes.Tag <> ID Or msgid = 1 Or unregistered Or generateBlank Then
            wbVideoScenes.Tag = ID
            doMaskDisplayForNavigate(wbVideoScenes, pnlVideoScenes, Me, Nothing, 0)
            'Why Do This and not Just directly write a single file???
            'Because some of our methods say "If the scroll position is in undo - write a new file and navigate to it
            'rather than just display new content on the same page.  This allows you to utilize all Javascript
            'and the refresh by page is much cleaner.
            QuickWriteFile(LocalAppDataTempFolder & "\videoscenes.htm", mySBA.ToString, False, False)
            ' With scenes or a blank request it navigates without waiting; otherwise it pumps
            ' events until bWebWait is cleared or elapsedTime() exceeds 10.
            If numscenes > 0 Or generateBlank Then
                wbVideoScenes.Navigate(LocalAppDataTempFolder & "\videoscenes.htm")
            Else
                elapsedTimerInit()
                bWebWait = True
                wbVideoScenes.Navigate(LocalAppDataTempFolder & "\videoscenes.htm")
                Do While bWebWait = True
                    If elapsedTime() > 10 Then
                        Exit Do
                    End If
                    DoEvents(False)
                Loop
            End If
        End If
        mySBA.Clear()

        ' Keeps the embedded player's scene list in step with this page, except for blank pages;
        ' doWebNavVideoScene is reset afterwards whether or not the copy ran.
        If frmEmbeddedWMP.Visible And generateBlank = False Then
            ' Copies when unregistered, when the page is for the video now playing, when the
            ' player asked for the navigation, or when a video is selected but nothing is playing.
            If unregistered Or ID = EZFPGlobalMovieID Or frmEmbeddedWMP.doWebNavVideoScene = True Or (Not ID = -1 And EZFPGlobalMovieID = -1) Then
                g_ezfpVideoScenesPlayer.Clear()

                For Each kvp As KeyValuePair(Of Integer, ezfpVideoSceneParams) In g_ezfpVideoScenesMain
                    g_ezfpVideoScenesPlayer.Add(kvp.Key, kvp.Value)
                Next
                frmEmbeddedWMP.doNavigateVideoScenes(ID)
            End If
            frmEmbeddedWMP.doWebNavVideoScene = False
        End If


    End Sub

    Private Sub doVideoScenes_DeleteAll()
        ' Runs only on a Yes answer; any failure in the delete, cache clear or page rebuild is
        ' reported in a message box.
        If frmEZFPMessageBox.showEZFPMsgBox("Delete scenes for all videos?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            '20140524_EZFPXPERIMENTAL
            Try
                ' Removes all rows, then clears the selected scene globals so the rebuilt page
                ' shows no generate links.
                ExecSQL("DELETE videoscenes")
                g_VideoSceneID = -1
                g_VideoSceneName = ""
                doVideoScenes_DeleteCache()
                doGenerateVideoScenesPage()
            Catch ex As Exception
                frmEZFPMessageBox.showEZFPMsgBox("Unable to delete video scenes: " & ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' During multiple-video processing it only raises g_VideoScenesCanceled and pumps events;
    ''' otherwise it stops the scene workers and, unless bypassed, rebuilds the page.
    ''' </summary>
    Public Sub doVideoScenes_CancelGeneration(Optional ByVal bypassPageGeneration As Boolean = False)
        '20140528_EZFPXPERIMENTAL
        If g_VideoScenesMultipleProcessing Then
            g_VideoScenesCanceled = True
            DoEvents(False)
        Else
            doCancelBackgroundVideoScenes()

            If bypassPageGeneration = False Then
                doGenerateVideoScenesPage()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks each busy worker to cancel, then polls every 200 ms with events pumped until it stops
    ''' or elapsedTime() exceeds 5; the timer restarts per worker, so each gets its own wait, and
    ''' any exception ends the loop silently.
    ''' </summary>
    Private Sub doCancelBackgroundVideoScenes()
        Try
            For i As Integer = 0 To EZProcVideoSceneCount - 1
                If IsNothing(EZProcVideoScenes(i)) = False Then
                    If EZProcVideoScenes(i).IsBusy Then
                        EZProcVideoScenes(i).CancelAsync()
                        elapsedTimerInit()
                        Do While EZProcVideoScenes(i).IsBusy
                            If elapsedTime() > 5 Then
                                Exit Do
                            End If
                            Sleep(200)
                            DoEvents(False)
                        Loop

                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub


End Class
