' Generates picture thumbnails in the background for the main form and pushes each finished image
' into the picture page. Pending work items are keyed by grid position in two dictionaries, low
' quality and HQ, and every access goes through myDataLock. A pool of BackgroundWorkers for each
' quality takes an interleaved share of a sorted snapshot of one dictionary. Each worker renders
' an item through an external process or ResizeImage, updates the database and reports the item
' back to the UI thread. When the last LQ worker finishes, items flagged as LQ thumbnails are
' queued for an HQ pass and whichever pool still has work is relaunched; the file also picks
' slideshow positions, drains queued page scripts on a timer and handles thumbnail and save menu
' actions.
Imports Ionic.Zip
Imports System.Data.SqlServerCe
Imports WMPLib
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports ExpTreeLib
Imports System.Threading
Imports System.IO.Packaging
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Data.Common
Imports HtmlAgilityPack
Imports Newtonsoft.Json

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' Moves picposition according to the slideshow mode chosen in settings. In "less random" it
    ''' steps forward one picture and every eighth call jumps to a random spot: when lrandomcnt goes
    ''' from 7 to 8 it resets to 0 and picposition becomes getRnd's result minus 1. Any mode other
    ''' than "less random" or "in order" always picks at random.
    ''' </summary>
    Private Sub doGetSlideShowPosition(ByRef lrandomcnt As Integer, ByRef picposition As Integer, ByRef totalSlideShowPics As Integer)
        ' Static, so the previous mode survives between calls and a switch into "in order" can be
        ' detected.
        Static lastcmd As String = ""
        Select Case LCase(frmSettings.cmboSlideshowDisplay.Text)
            Case "less random"
                picposition = picposition + 1
                lrandomcnt = lrandomcnt + 1
                If lrandomcnt >= 8 Then
                    lrandomcnt = 0
                    picposition = CInt(getRnd(totalSlideShowPics, True))
                    picposition = picposition - 1
                End If
            Case "in order"
                ' Restarts at 0 only when the mode just changed from a different, non-empty one;
                ' on the very first call lastcmd is empty, so the position is simply incremented.
                If lastcmd <> LCase(frmSettings.cmboSlideshowDisplay.Text) And lastcmd.Trim.Length > 0 Then
                    'start the order over
                    picposition = 0
                Else
                    picposition = picposition + 1
                End If
            Case Else
                picposition = CInt(getRnd(totalSlideShowPics, True))
                picposition = picposition - 1
        End Select

        ' Recorded after every branch, so the next call compares against this call's mode.
        lastcmd = LCase(frmSettings.cmboSlideshowDisplay.Text)

    End Sub

    ''' <summary>
    ''' Keeps a history of at most 200 shown picture indexes in a 1-based Collection, keyed by the
    ''' index as a string.
    ''' </summary>
    Private Sub addSlideshowPicToCollection(ByRef i As Integer)
        ' When the history is full, item 1 (the oldest added) is dropped before anything new goes
        ' in.
        If g_SlideshowPics.Count = 200 Then
            g_SlideshowPics.Remove(1)
        End If
        ' Duplicate indexes are not added twice, because the key lookup finds them first.
        If g_SlideshowPics.Contains(CStr(i)) = False Then
            g_SlideshowPics.Add(i, CStr(i))
        End If
    End Sub

    ''' <summary>
    ''' Returns False when the file is missing or when its dimensions are needed but cannot be read
    ''' (width comes back 0). Width and height are read from the file only when width is null or 0;
    ''' otherwise the function returns True without opening the file. New values are written both
    ''' into pic, which is ByRef, and into the pictures table.
    ''' </summary>
    Public Function updatePictureDimensions(ByRef pic As pictures) As Boolean
        Dim isValid As Boolean = True
        Dim updatedb As Boolean = False

        ' fullpath is joined straight onto filename, so it must already end with a path separator.
        If File.Exists(pic.fullpath & pic.filename) Then
            If isNull(pic.width) Then
                updatedb = True
            ElseIf pic.width = 0 Then
                updatedb = True
            End If

            If updatedb Then
                Dim width_ As Integer
                Dim height_ As Integer
                getPictureDimensions(pic.fullpath & pic.filename, width_, height_, Nothing)
                If width_ = 0 Then
                    isValid = False
                Else
                    pic.width = width_
                    pic.height = height_
                    ExecSQL("UPDATE pictures set width = {0}, height = {1} WHERE ID = {2}", pic.width, pic.height, pic.ID)
                    isValid = True
                End If
            End If
        Else
            isValid = False
        End If

        Return isValid
    End Function

    ''' <summary>
    ''' Serialises access to g_videoThumbPreviewDict under myDataLock. Add keeps an existing entry
    ''' (the first one wins), update ignores an unknown id and remove ignores a missing one, so no
    ''' command throws on duplicate or absent keys.
    ''' </summary>
    Private Sub doThumbnailPreviewWorkerCommand(cmd As Integer, id As String, Optional ByRef tPreviewData As videoThumbPreviewData = Nothing)
        SyncLock myDataLock
            Select Case cmd
                Case thumbWorkerCmd.add
                    If g_videoThumbPreviewDict.ContainsKey(id) = False Then
                        g_videoThumbPreviewDict.Add(id, tPreviewData)
                    End If
                Case thumbWorkerCmd.update
                    If g_videoThumbPreviewDict.ContainsKey(id) Then
                        g_videoThumbPreviewDict(id) = tPreviewData
                    End If
                Case thumbWorkerCmd.remove
                    If g_videoThumbPreviewDict.ContainsKey(id) Then
                        g_videoThumbPreviewDict.Remove(id)
                    End If
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' Single gateway to the thumbWorker and thumbWorkerHQ dictionaries, which are keyed by mpos
    ''' and touched by both the UI thread and the worker threads. HQ selects which dictionary is
    ''' used. listall hands back a copy of the values, so callers can loop over it outside the lock
    ''' while other threads keep changing the dictionary.
    ''' </summary>
    Private Sub doThumbnailWorkerCommand(cmd As Integer, HQ As Boolean, Optional ByRef thumbWorkerList As List(Of pictureThumbnailWork) = Nothing, Optional ByVal mpos As Integer = -1, Optional ByRef tWorker As pictureThumbnailWork = Nothing)
        SyncLock myDataLock
            Select Case cmd
                Case thumbWorkerCmd.listall 'listall
                    If HQ Then
                        thumbWorkerList = thumbWorkerHQ.Values.ToList
                    Else
                        thumbWorkerList = thumbWorker.Values.ToList
                    End If

                    ' The sort gives every worker the same order, and the interleaved split in
                    ' processPictureThumbnailGen depends on that.
                    thumbWorkerList.Sort(New pictureThumbnailWorkComparer)
                Case thumbWorkerCmd.add
                    If HQ Then
                        If thumbWorkerHQ.ContainsKey(mpos) = False Then
                            thumbWorkerHQ.Add(mpos, tWorker)
                        End If
                    Else
                        If thumbWorker.ContainsKey(mpos) = False Then
                            thumbWorker.Add(mpos, tWorker)
                        End If
                    End If
                Case thumbWorkerCmd.update
                    If HQ Then
                        ' The indexer inserts when mpos is missing, so update also adds; add, by
                        ' contrast, never replaces an existing entry.
                        thumbWorkerHQ(mpos) = tWorker
                    Else

                        thumbWorker(mpos) = tWorker
                    End If
                Case thumbWorkerCmd.remove
                    If HQ Then
                        If thumbWorkerHQ.ContainsKey(mpos) Then
                            thumbWorkerHQ.Remove(mpos)
                        End If
                    Else
                        If thumbWorker.ContainsKey(mpos) Then
                            thumbWorker.Remove(mpos)
                        End If
                    End If
            End Select
        End SyncLock
    End Sub

    ''' <summary>
    ''' Pools of BackgroundWorkers for LQ and HQ generation. The two counts below are their last
    ''' indexes, not their sizes: loops run from 0 To the count, and the pool size is count + 1.
    ''' </summary>
    Dim pictureThumbnailWorkers() As System.ComponentModel.BackgroundWorker
    Dim pictureHQThumbnailWorkers() As System.ComponentModel.BackgroundWorker
    Dim LQThumbnailWorkers As Integer
    Dim HQThumbnailWorkers As Integer

    ''' <summary>
    ''' Runs the external thumbnail generator only when EZFP_IMAGE_THUMBNAIL_SEPARATE_PROCESS is
    ''' set. Returns True only if the output file exists afterwards; False tells the caller to fall
    ''' back to ResizeImage. pwidth and pheight are ByRef, so dimensions read here flow back into
    ''' the work item. isLQThumb is set for any run that is not HQ.
    ''' </summary>
    Private Function doSpawnImageThumbnailGeneration(filename As String, newfilename As String, ByRef pwidth As Integer, ByRef pheight As Integer, HQ As Boolean, ByRef isLQThumb As Boolean) As Boolean
        Dim thumbnailExists As Boolean = False
        Try
            If EZFP_IMAGE_THUMBNAIL_SEPARATE_PROCESS Then
                If File.Exists(LocalAppDataFolder & "\EazyImageThumbnailGenerator.exe") = False Then
                    Return thumbnailExists
                End If
                If File.Exists(filename) = False Then
                    Return thumbnailExists
                End If
                ' Unknown dimensions, meaning 0 or negative, are read from the file before the
                ' size test.
                If pwidth <= 0 Or pheight <= 0 Then
                    getPictureDimensions(filename, pwidth, pheight, Nothing)
                End If
                ' Images smaller than ImageThumbnailMaxSize on both sides are left to the
                ' in-process path. For example, with a max size of 400, a 300x200 image returns
                ' False here.
                If pwidth < My.Settings.ImageThumbnailMaxSize And pheight < My.Settings.ImageThumbnailMaxSize Then
                    Return thumbnailExists
                End If
                If HQ = False Then
                    isLQThumb = True
                End If
                releaseGCMemory(False)
                Dim p_width As Integer
                Dim p_height As Integer

                Dim ratio As Double
                ' With ezfpImagesThumbnailSize 200 and a 1500x1000 picture, ratio is 200/1000 =
                ' 0.2, giving a 300x200 request.
                If ezfpImagesThumbnailSize / pwidth < ezfpImagesThumbnailSize / pheight Then
                    ratio = (ezfpImagesThumbnailSize / pheight)
                Else
                    ratio = (ezfpImagesThumbnailSize / pheight)
                End If
                p_width = CInt(pwidth * ratio)
                p_height = CInt(pheight * ratio)

                Using sp As New Process
                    With sp
                        .StartInfo.FileName = LocalAppDataFolder & "\EazyImageThumbnailGenerator.exe"
                        .StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                        .StartInfo.ErrorDialog = False
                        .StartInfo.CreateNoWindow = True
                        ' The whole argument is passed as one quoted string with '|' separators:
                        ' source, output, width, height, and 1 or 0 for HQ.
                        .StartInfo.Arguments = Chr(34) & filename & "|" & newfilename & "|" & p_width & "|" & p_height & "|" & If(HQ, "1", "0") & Chr(34)
                        .Start()
                        ' Waits at most 15 seconds and kills the process if it is still running;
                        ' success is then judged only by whether the output file exists.
                        .WaitForExit(15000)
                        If .HasExited = False Then
                            .Kill()
                        End If
                        If File.Exists(newfilename) Then
                            thumbnailExists = True
                        Else
                            thumbnailExists = False
                        End If
                    End With
                End Using

            End If
        Catch ex As Exception

        End Try
        Return thumbnailExists
    End Function

    ''' <summary>
    ''' Runs on a worker thread. It takes a sorted snapshot and handles the items at 1-based
    ''' positions idkey, idkey + totalkeys, and so on; with totalkeys 3, the worker started with 2
    ''' handles items 2, 5 and 8. Each finished item is reported to the UI thread and then stored
    ''' back marked done.
    ''' </summary>
    Private Sub processPictureThumbnailGen(ByRef bgw As System.ComponentModel.BackgroundWorker, forceHQ As Boolean, idkey As Integer, totalkeys As Integer)
        Dim thumbWorkerList As New List(Of pictureThumbnailWork)  'maintain a list so we have a snapshot of what is available when we start
        Dim cnt As Integer


        doThumbnailWorkerCommand(thumbWorkerCmd.listall, forceHQ, thumbWorkerList)

        Dim tWorker As pictureThumbnailWork
        Dim processCnt As Integer
        cnt = 0
        processCnt = 0

        ' Caps one run's share of the work. Three workers get 30 items each, and seven workers get
        ' CInt(12.86) = 13 each; items left over are picked up when thumbworkerCompleted launches
        ' the pool again.
        Dim maxItemsToProcess As Integer = CInt(90 / totalkeys)
        For Each tWorker In thumbWorkerList
            cnt = cnt + 1

            ' Cancellation is checked both before and after each item, so a cancel takes effect
            ' within at most one thumbnail.
            If bCancelPictureThumbnails Then Exit For

            If cnt = idkey Then
                processCnt = processCnt + 1
                idkey = idkey + totalkeys
                If Not isNull(tWorker.fileName) Then
                    Try
                        ' In the HQ pass (forceHQ) every item is rendered at HQ; otherwise each
                        ' item's own HQ flag decides. The external process is tried first, and
                        ' ResizeImage runs only when it reports no output.
                        If doSpawnImageThumbnailGeneration(tWorker.fileName, tWorker.origthumbname, tWorker.pwidth, tWorker.pheight, If(forceHQ = False, tWorker.HQ, True), tWorker.isLQThumb) = False Then
                            ResizeImage(tWorker.fileName, tWorker.origthumbname, tWorker.percentResize, False, tWorker.pwidth, tWorker.pheight, 0, False, 0, 0, False, Nothing, 0, 0, False, False, IIf(forceHQ, True, tWorker.HQ), tWorker.isLQThumb, -1, False, False)
                        End If
                        ' Only the LQ pass marks the database row as having thumbnails and stores
                        ' the dimensions.
                        If forceHQ = False Then
                            If File.Exists(tWorker.newfileName) Then
                                ExecSQL("UPDATE pictures SET hasthumbs = {0}, width = {1}, height = {2} WHERE ID = {3}", True, tWorker.pwidth, tWorker.pheight, tWorker.imgID)
                            End If
                        End If
                        ' Turns newfileName into the address the page uses: the file part only,
                        ' prefixed with the thumbnail URI folder unless it already starts with it.
                        tWorker.newfileName = splitFileAndPath(tWorker.newfileName, False)
                        If tWorker.newfileName.StartsWith(ezfpImageThumbURIFolder) = False Then
                            tWorker.newfileName = ezfpImageThumbURIFolder & tWorker.newfileName
                        End If
                        ' Animated GIFs point at the original file instead, with each backslash
                        ' doubled so the path survives being placed inside a JavaScript string.
                        If LCase(RightS(tWorker.fileName, 3)) = "gif" And animateInlineGifs Then
                            tWorker.newfileName = tWorker.fileName.Replace("" & Chr(92) & "", "" & Chr(92) & Chr(92) & "")
                        End If
                        ' The UI thread receives this item through ProgressChanged and updates the
                        ' page; done is set afterwards, and the update command writes the item
                        ' back so thumbworkerCompleted can remove it.
                        bgw.ReportProgress(1, tWorker)

                        tWorker.done = True
                        doThumbnailWorkerCommand(thumbWorkerCmd.update, forceHQ, , tWorker.mpos, tWorker)
                    Catch ex As Exception
                    End Try
                End If
            End If
            If bCancelPictureThumbnails Then Exit For
            If processCnt >= maxItemsToProcess Then
                Exit For
            End If
        Next

    End Sub


    ' Scripts for the picture page waiting until it has loaded; Timer3 runs them.
    Friend execJavascript As New Collection

    ''' <summary>
    ''' Runs a script in WebBrowser2's page through addExecScriptErrorHandling. Nothing runs while a
    ''' slideshow is on, and any exception, such as when no document is loaded, is swallowed.
    ''' </summary>
    Private Sub execJS(js As String)
        Try
            If bSlideShowOn = False Then
                WebBrowser2.Document.Window.DomWindow.execScript(addExecScriptErrorHandling(js))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Drains the queued scripts starting from the last index, so they run in reverse order of
    ''' queuing. Removing from the end keeps the lower indexes valid during the loop.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        Try
            Dim cnt As Integer = execJavascript.Count
            For a = cnt To 1 Step -1
                execJS(execJavascript.Item(a))
                execJavascript.Remove(a)
            Next
            ' The timer switches itself off once the queue is empty; on any error the rest of the
            ' queue is discarded and the timer stops.
            If execJavascript.Count = 0 Then
                Timer3.Enabled = False
            End If

        Catch ex As Exception
            execJavascript.Clear()
            Timer3.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Processed and total counts shown in the background status for picture thumbnails.
    ''' </summary>
    Dim l_picThumbnailProgress As backgroundImageProgress

    ''' <summary>
    ''' Called once per reported thumbnail, and only while pictures are the current media type.
    ''' totalcount never shrinks: it is raised to the current queue size if the queue has grown past
    ''' it.
    ''' </summary>
    Private Sub thumbworkerProcessChanged()
        If mediaType = mediaTypes.pictures Then
            l_picThumbnailProgress.processcount += 1
            If l_picThumbnailProgress.totalcount < thumbWorker.Count Then
                l_picThumbnailProgress.totalcount = thumbWorker.Count
            End If
            doUpdateBackgroundProcessStatus("Generating thumbnails", l_picThumbnailProgress.processcount, l_picThumbnailProgress.totalcount)
        End If
    End Sub

    ''' <summary>
    ''' Sets the cancel flag and pumps messages with DoEvents until every thumbnail worker finishes,
    ''' so their completion and progress events can still run on the UI thread. The flag is then
    ''' reset so later launches are not cancelled immediately. Afterwards it empties both queues,
    ''' cancels and waits for the page loader and property workers, and clears g_ezfpImageProps.
    ''' </summary>
    Public Sub doStopImageBackgroundProcess()
        If areLQThumbGeneratorsRunning() = True Or areHQThumbGeneratorsRunning() = True Then
            bCancelPictureThumbnails = True
            Do While areLQThumbGeneratorsRunning() Or areHQThumbGeneratorsRunning() = True
                DoEvents(False)
            Loop
            bCancelPictureThumbnails = False
        End If
        thumbWorker.Clear()
        thumbWorkerHQ.Clear()

        If bgwLoadImagePage.IsBusy Then
            bgwLoadImagePage.CancelAsync()
            Do While bgwLoadImagePage.IsBusy
                DoEvents(False)
            Loop
        End If
        If bgwImageProps.IsBusy Then
            bgwImageProps.CancelAsync()
            Do While bgwImageProps.IsBusy
                DoEvents(False)
            Loop
        End If
        g_ezfpImageProps.Clear()
    End Sub

    ''' <summary>
    ''' Runs when any LQ worker finishes, but real work happens only once no LQ worker is still
    ''' running. On a normal finish it refreshes pages, moves LQ-thumb items into the HQ queue and
    ''' removes done items, then relaunches whichever pool still has work.
    ''' </summary>
    Private Sub thumbworkerCompleted(genthumbsonly As Boolean)
        ' After a cancel, the status is hidden and doClearImageThumbnailsCancellationEvent runs
        ' only once the last LQ worker has stopped.
        If bCancelPictureThumbnails Then
            doHideBackgroundProcessStatus()
            If areLQThumbGeneratorsRunning() = False Then
                doClearImageThumbnailsCancellationEvent(thumbWorker)
            End If
            Exit Sub
        End If

        If areLQThumbGeneratorsRunning() Then
            Exit Sub
        End If

        Dim thumbWorkerList As New List(Of pictureThumbnailWork) 'maintain a list so we have a snapshot of what is available when we start
        doThumbnailWorkerCommand(thumbWorkerCmd.listall, False, thumbWorkerList)
        For Each tWorker In thumbWorkerList
            Try
                If (tWorker.updatepage) Then
                    ' Rebuilt from origthumbname, the file actually generated, rather than the
                    ' newfileName reported during the run.
                    tWorker.newfileName = splitFileAndPath(tWorker.origthumbname, False)
                    tWorker.newfileName = ezfpImageThumbURIFolder & tWorker.newfileName
                    If LCase(RightS(tWorker.fileName, 3)) = "gif" And animateInlineGifs Then
                        tWorker.newfileName = tWorker.fileName.Replace("" & Chr(92) & "", "" & Chr(92) & Chr(92) & "")
                    End If
                    picturegrid_doUpdateData(tWorker.imgID, "dimensions", tWorker.pwidth & "x" & tWorker.pheight, False)
                    doUpdateImageThumbnailOnPage(tWorker)
                End If

                ' Items given an LQ thumbnail during generation are queued by mpos for
                ' regeneration in the HQ pass.
                If tWorker.isLQThumb = True Then
                    If thumbWorkerHQ.ContainsKey(tWorker.mpos) = False Then
                        doThumbnailWorkerCommand(thumbWorkerCmd.add, True, , tWorker.mpos, tWorker)
                    End If
                End If
            Catch ex As Exception
            End Try
            ' Only items a worker finished are removed; unprocessed items stay queued for the
            ' relaunch below.
            If tWorker.done Then
                doThumbnailWorkerCommand(thumbWorkerCmd.remove, False, , tWorker.mpos)
            End If
        Next

        execJSScript(WebBrowser2, "initColorbox();", False)

        ' The HQ pass takes priority over remaining LQ items; each launch then finishes back here
        ' through the completion handlers.
        If thumbWorkerHQ.Count > 0 Then
            doLaunchImageThumbnailProcess(True)
            Exit Sub
        End If

        If thumbWorker.Count > 0 Then
            doLaunchImageThumbnailProcess(False)
            Exit Sub
        End If

        doHideBackgroundProcessStatus()

    End Sub


    ''' <summary>
    ''' e.Argument is the 1-based index passed to RunWorkerAsync and becomes idkey;
    ''' LQThumbnailWorkers + 1 is the pool size used as the stride.
    ''' </summary>
    Private Sub pictureThumbnailWorkers_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)
        processPictureThumbnailGen(sender, False, e.Argument, LQThumbnailWorkers + 1)
    End Sub

    Private Sub pictureThumbnailWorkers_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs)
        doImageThumbnailWorker_ProgressChanged(e.ProgressPercentage, e.UserState)
    End Sub

    Private Sub pictureThumbnailWorkers_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs)
        thumbworkerCompleted(False)
    End Sub

    ' A thumbnail is done (UserState is its pictureThumbnailWork): shown at once and counted.
    Private Sub doImageThumbnailWorker_ProgressChanged(progress As Integer, userState As Object)
        Try
            ' A failed cast is swallowed, and the progress counter below still advances.
            Dim tWorker As pictureThumbnailWork = CType(userState, pictureThumbnailWork)
            If tWorker.updatepage Then doUpdateImageThumbnailOnPage(tWorker)
        Catch ex As Exception
        End Try
        thumbworkerProcessChanged()
    End Sub

    ' Points the picture's image (and its gallery copy) at the new thumbnail in newfileName.
    Private Sub doUpdateImageThumbnailOnPage(ByRef tWorker As pictureThumbnailWork)
        Dim src As String = tWorker.newfileName
        ' Adds the current tick count as a query string so the browser fetches the file again at
        ' the same path; GIF originals outside the thumbnail folder keep their plain path.
        If src.StartsWith(ezfpImageThumbURIFolder) Then src &= "?" & DateTime.Now.Ticks.ToString
        Dim id As String = CStr(tWorker.imgID)
        ' Updates the grid image whose element id is imgID and its gallery copy "g{id}_img", marks
        ' the grid image with data-thumbnail and removes its ezfp-lazy class.
        execJSScript(WebBrowser2, "if($(""#" & id & """).length != 0){$(""#" & id & """).attr(""data-thumbnail"",""1"").removeClass(""ezfp-lazy"").attr(""src"",""" & src & """);} " &
                     "if($(""#g" & id & "_img"").length != 0){$(""#g" & id & "_img"").attr(""src"",""" & src & """);}", False)
    End Sub

    ''' <summary>
    ''' Resets the cancel flag and starts the requested pool only when no worker of the other pool
    ''' is busy; for example, an HQ launch while any LQ worker is busy starts nothing. Only idle
    ''' workers are started, each given its 1-based index as the interleave key.
    ''' </summary>
    Private Sub doLaunchImageThumbnailProcess(HQ As Boolean)
        Dim alreadyRunning As Boolean = False
        bCancelPictureThumbnails = False
        If HQ Then
            For a = 0 To LQThumbnailWorkers
                If pictureThumbnailWorkers(a).IsBusy Then
                    alreadyRunning = True
                    Exit For
                End If
            Next
            If alreadyRunning = False Then
                doShowBackgroundProcessStatus()
                For j = 0 To HQThumbnailWorkers
                    If pictureHQThumbnailWorkers(j).IsBusy = False Then
                        pictureHQThumbnailWorkers(j).RunWorkerAsync(j + 1)
                    End If
                Next
            End If
        Else
            For a = 0 To HQThumbnailWorkers
                If pictureHQThumbnailWorkers(a).IsBusy Then
                    alreadyRunning = True
                    Exit For
                End If
            Next
            If alreadyRunning = False Then
                doShowBackgroundProcessStatus()
                l_picThumbnailProgress.processcount = 0
                ' The LQ launch restarts progress with a total of twice the LQ queue size.
                l_picThumbnailProgress.totalcount = thumbWorker.Count * 2
                For i = 0 To LQThumbnailWorkers
                    If pictureThumbnailWorkers(i).IsBusy = False Then
                        pictureThumbnailWorkers(i).RunWorkerAsync(i + 1)
                    End If
                Next
            End If
        End If
    End Sub

    Public Sub SlideShowMenu_OnClick(sender As Object, e As EventArgs)
        execSlideshow(enumMaxType.image, sender.text, 0, 0)
    End Sub

    Public Sub SlideShowMenuSettings_OnClick(sender As Object, e As EventArgs)
        frmEZFPEditSettings.initMe(frmEZFPEditSettings.cEZ_edit_settings.ss_menu, "")
    End Sub

    ''' <summary>
    ''' The menu item's tag picks a setThumbAs action, and an empty tag does nothing. If the
    ''' maximised picture window is open, its current image is captured first so captureImageFile
    ''' holds it for the capture, save and wallpaper actions.
    ''' </summary>
    Public Sub SetAsImageThumbnail_OnClick(sender As Object, e As EventArgs)
        Try
            If sender.tag.ToString.Length = 0 Then Exit Sub

            If frmMaxPic.Visible Then
                frmMaxPic.doCaptureImage()
            End If

            Select Case CInt(sender.tag)
                Case setThumbAs.this_image_thumbnail
                    remakePicThumbnail(sender.text, "")
                    doShowEZFPInfoMessage("Thumbnail set", WebBrowser2, False, "", False, False)

                Case setThumbAs.this_image
                    remakePicThumbnail("", sender.text)
                    doShowEZFPInfoMessage("Thumbnail set", WebBrowser2, False, "", False, False)
                Case setThumbAs.captured_image, setThumbAs.captured_image_with_overlay
                    ' gPicture is pointed at the captured file before the thumbnail is remade from
                    ' it.
                    gPicture = captureImageFile
                    Select Case CInt(sender.tag)
                        Case setThumbAs.captured_image
                            remakePicThumbnail(sender.text, "")
                        Case setThumbAs.captured_image_with_overlay
                            remakePicThumbnail("", sender.text)
                    End Select
                    frmMaxPic.OverlayMessage("Thumbnail set")
                Case setThumbAs.save_as
                    frmMaxPic.doSaveImageAs(True, createUniqueFilename(sender.text, False) & ".jpg", "")
                    frmMaxPic.bRefreshImagesInDisplay = True
                Case setThumbAs.save_as_overwrite
                    frmMaxPic.doSaveImageAs(True, "", "")
                Case setThumbAs.overwrite
                    Try
                        ' The overwrite target path is carried in the menu item's name; on success
                        ' the image properties are refreshed in the database.
                        FileCopy(captureImageFile, sender.name.ToString)
                        doUpdateImagePropsInDB(frmMaxPic.currentMAXID, frmMaxPic.currentIMG, False)
                        frmMaxPic.OverlayMessage("Image saved")
                        frmMaxPic.bRefreshImagesInDisplay = True
                    Catch ex As Exception
                        frmEZFPMessageBox.showEZFPMsgBox("Unable to save image", MsgBoxStyle.Information, 0, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    End Try
                Case setThumbAs.save_to_image_as
                    frmMaxPic.doSaveImageAs(False, createUniqueFilename(sender.text, False) & ".jpg", captureImageFile)
                    frmMaxPic.bRefreshImagesInDisplay = True
                Case setThumbAs.save_to_image
                    frmMaxPic.doSaveImageAs(False, "", captureImageFile)
                Case setThumbAs.set_as_desktp_wallpaper
                    frmMaxPic.doSetImageAsDesktopWallpaper(True, "")
                Case setThumbAs.set_as_desktp_wlpaper_image
                    frmMaxPic.doSetImageAsDesktopWallpaper(False, captureImageFile)
            End Select

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Starts an external viewer with the given arguments; a failure to start is shown to the user
    ''' and returns False.
    ''' </summary>
    Private Overloads Function runImageViewer(exename As String, args As String) As Boolean
        Try
            Process.Start(exename, args)
            Return True
        Catch ex As Exception
            frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Information, 0, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Return False
        End Try
    End Function

End Class
