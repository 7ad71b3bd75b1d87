' Runs pools of BackgroundWorkers that scan the picture and video folder lists, plus a single
' worker for image category counts and a pool for video thumbnails, and pushes their results into
' two embedded browser views through script calls and into a toolstrip progress bar. Each Start
' method resets its cancel flag and shared progress counters, then launches every idle worker in a
' pool with that worker's index. Each folder worker walks the whole folder list but handles only
' every (pool size)th entry, so the pool splits the list without overlap. Workers send delimited
' strings through ReportProgress, and the matching progress handler splits them by position into
' UI updates. Stop methods set the shared cancel flag, disable the form and pump messages until
' the pool goes idle or a time limit passes.
Imports System.Threading
Imports System.Net
Imports System.Security.Cryptography
Imports Microsoft.WindowsAPICodePack
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem

Imports System.Xml.XPath
Imports System.Runtime.InteropServices

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Cancel flags read by the DoWork loops on worker threads and set by the Stop methods; one
    ''' flag stops a whole pool at each worker's next loop pass.
    ''' </summary>
    Public bCancelFolderImageCounts As Boolean
    Public bCancelCategoryImageCounts As Boolean
    Public bCancelFolderVideoCounts As Boolean
    Public bCancelVideoThumbnails As Boolean

    ''' <summary>
    ''' Folder positions at or below these values are still counted for progress but not re-scanned,
    ''' because the workers process only positions greater than them.
    ''' </summary>
    Public g_CurrentImageFolderPosition As Integer
    Public g_CurrentVideoFolderPosition As Integer

#Region "Background Folder Image Counts [BGW]"
    ''' <summary>
    ''' Shared per-pool progress: totalcount is set when a pool starts, and processcount is raised
    ''' by the workers under folderCountProgressLock.
    ''' </summary>
    Private l_imagefolderInfoProgress As backgroundImageProgress
    Private l_videofolderInfoProgress As backgroundImageProgress
    Private l_videoThumbnailProgress As backgroundImageProgress

    ''' <summary>
    ''' Highest worker index in each folder pool. Loops run 0 To this value inclusive, so the pool
    ''' holds value+1 workers, and value+1 is also the stride each worker steps by through the
    ''' folder list.
    ''' </summary>
    Private ifolderCountWorkers As Integer
    Private vfolderCountWorkers As Integer
    ''' <summary>
    ''' Serialises the processcount increments from concurrent folder workers in both the image and
    ''' video pools.
    ''' </summary>
    Private ReadOnly folderCountProgressLock As New Object

    Private folderImageCountWorkers() As System.ComponentModel.BackgroundWorker
    Private categoryImageCountWorker As System.ComponentModel.BackgroundWorker

    Private folderVideoCountWorkers() As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' Highest index in videoThumbnailWorkers, used inclusively like the folder pool bounds.
    ''' </summary>
    Private videoThumbnailWorkersCnt As Integer
    Private videoThumbnailWorkers() As System.ComponentModel.BackgroundWorker

    ' [background] show both statuses
    Private Sub doShowBackgroundProcessStatus()
        Me.tsBackgroundProcessStatus.Visible = True
        Me.tsBackgroundProgress.Visible = True
    End Sub

    ' [background] hide both statuses
    Private Sub doHideBackgroundProcessStatus()
        Me.tsBackgroundProcessStatus.Visible = False
        Me.tsBackgroundProgress.Visible = False
    End Sub

    ''' <summary>
    ''' Draws a custom bar when Tag holds "processed UDELIM total": the page header back colour
    ''' fills the whole clip, a half-height band in the fore colour is drawn, and a highlight fills
    ''' the processed fraction. For example, a height of 20 gives h = 10 and rt = 6, so the band
    ''' spans y+6 to y+16, and 3 of 12 processed fills a quarter of the width. Any exception is
    ''' swallowed, so a bad Tag or a zero total just leaves the bar as drawn so far.
    ''' </summary>
    Private Sub tsBackgroundProgress_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles tsBackgroundProgress.Paint
        Try
            If IsNothing(Me.tsBackgroundProgress.Tag) = False Then
                If Me.tsBackgroundProgress.Tag.ToString.Contains(UDELIM) Then
                    Dim rect As Rectangle = e.ClipRectangle
                    Dim a() As String = Split(Me.tsBackgroundProgress.Tag, UDELIM)
                    Dim processcount As Integer = CInt(a(0))
                    Dim totalcount As Integer = CInt(a(1))
                    Dim h As Integer = e.ClipRectangle.Height / 2
                    Dim rt As Integer = CInt(h / 2) + 1

                    Using parbrush As New SolidBrush(ColorTranslator.FromHtml("#" + g_programColors.cPageHdrBackcolor))
                        e.Graphics.FillRectangle(parbrush, rect)
                    End Using
                    Using parbrush2 As New SolidBrush(ColorTranslator.FromHtml("#" + g_programColors.cPageHdrForecolor))
                        e.Graphics.FillRectangle(parbrush2, New Rectangle(rect.X, rect.Y + rt, rect.Width, h))
                    End Using
                    Using parbrush3 As New SolidBrush(calcHighlightBorder(g_programColors.cPageHdrBackcolor, Nothing, 40, True))
                        e.Graphics.FillRectangle(parbrush3, New Rectangle(rect.X, rect.Y + rt, CInt(rect.Width * (processcount / totalcount)), h))
                    End Using
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    '[backgroundworker]
    Public Sub doStartFolderVideoCountBackgroundProcess()
        ' Resets the cancel flag and the shared counters before any worker reads them. The total
        ' is every folder in the list, including the category entries that the workers skip.
        bCancelFolderVideoCounts = False
        l_videofolderInfoProgress.processcount = 0
        l_videofolderInfoProgress.totalcount = l_videoFolderInfo.totalFolders.Count
        doShowBackgroundProcessStatus()

        ' Only idle workers are started; a worker still busy from an earlier run keeps going with
        ' its old argument. The argument is "index UDELIM thumbnail option", which DoWork splits
        ' back apart.
        For i As Integer = 0 To vfolderCountWorkers
            If folderVideoCountWorkers(i).IsBusy = False Then
                folderVideoCountWorkers(i).RunWorkerAsync(i & UDELIM & EZFP_FOLDER_THUMB)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Hides the status first, then, if any worker is busy, disables the form and waits. Each call
    ''' to areFolderVideoCountsRunning(True) requests cancellation on the first busy worker it
    ''' finds, so repeated passes reach the others as earlier ones finish. The wait gives up after 5
    ''' seconds. The flag is cleared only when nothing is still running, so a late worker still sees
    ''' it and exits.
    ''' </summary>
    Public Sub doStopFolderVideoCountBackgroundProcess()
        doHideBackgroundProcessStatus()
        If areFolderVideoCountsRunning() Then
            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            Me.Enabled = False
            bCancelFolderVideoCounts = True
            elapsedTimerInit()
            While areFolderVideoCountsRunning(True) = True
                'just hanging out until thread is done
                If elapsedTime() > 5 Then
                    Exit While
                End If
                DoEvents(False)
            End While
            If areFolderVideoCountsRunning() = False Then bCancelFolderVideoCounts = False
            displayStatus("", False, -1, False)
            Me.Enabled = True
        End If

    End Sub

    '[background]
    Private Function areFolderVideoCountsRunning(Optional ByVal cancelit As Boolean = False) As Boolean
        Dim parstatus As Boolean = False
        For i As Integer = 0 To vfolderCountWorkers
            If folderVideoCountWorkers(i).IsBusy Then
                If cancelit Then folderVideoCountWorkers(i).CancelAsync()
                parstatus = True
                Exit For
            End If
        Next
        Return parstatus
    End Function

    Private Sub folderVideoCounts_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim cHasData As Boolean = False
        Dim cpfolderdisplay As String = ""
        Dim cpfolderid As String = ""
        Dim cpcount As String = ""
        Dim bHasDefaultFolderThumb As Boolean = False


        ' The argument is the worker index plus the thumbnail option. ePosition is the first
        ' 1-based list position this worker owns, and it advances by the pool size each time. For
        ' example, with vfolderCountWorkers = 3, worker 1 handles positions 2, 6, 10 and so on.
        Dim chunk() As String = Split(e.Argument, UDELIM)
        Dim sPosition As Integer = chunk(0)
        Dim ePosition As Integer = CInt(chunk(0)) + 1
        Dim optThumb As String = chunk(1)

        Dim bIsFirstMultiFolder As Boolean
        Dim bHasMultiFolders As Boolean
        Dim bSkipFolder As Boolean
        Dim fcount As Integer = 0
        Dim folderid As String
        Dim configthumb As String
        Dim foldername As String

        Dim tfpos As Integer = 0
        Try
            ' Iterates a ToList snapshot of the folder list, so changes made to the list elsewhere
            ' during the scan do not affect the enumeration.
            For Each lregkey As String In l_videoFolderInfo.totalFolders.ToList

                ' Either the shared flag or this worker's own CancellationPending ends the loop,
                ' so both the Stop method's flag and its CancelAsync calls are honoured.
                If bCancelFolderVideoCounts = True Then

                    Exit For
                End If

                If folderVideoCountWorkers(sPosition).CancellationPending Then
                    Exit For
                End If

                tfpos = tfpos + 1
                ' Every owned position counts toward progress, including positions at or below the
                ' current folder position and category entries, so processcount can reach
                ' totalcount.
                If tfpos = ePosition Then
                    ePosition = ePosition + vfolderCountWorkers + 1

                    SyncLock folderCountProgressLock
                        l_videofolderInfoProgress.processcount += 1
                    End SyncLock
                    If tfpos > g_CurrentVideoFolderPosition Then
                        'display category folder name
                        If lregkey.Contains(EZFP_CATEGORY) = False Then
                            ' Clears every ByRef output before the stats call so that values from
                            ' the previous folder cannot leak into this folder's report.
                            Try
                                bHasDefaultFolderThumb = False
                                cpcount = ""
                                cpfolderid = ""
                                cpfolderdisplay = ""
                                cHasData = False
                                bHasMultiFolders = False
                                bSkipFolder = False
                                folderid = ""
                                configthumb = ""
                                foldername = ""

                                doGetFolderStatsForVideos(lregkey, folderid, cpfolderdisplay, cpcount, cpfolderid, cHasData, bHasMultiFolders, bIsFirstMultiFolder, configthumb, foldername, gCategory, bHasDefaultFolderThumb, optThumb, True, True, bSkipFolder)
                                If bSkipFolder = False Then
                                    fcount = fcount + 1
                                    ' The report string has seven fields in this order: folder id,
                                    ' count, multi-folder X/O, has-data X/O, folder name, list key
                                    ' and the first-multi-folder flag as text. The progress
                                    ' handler reads them by index in this same order.
                                    folderVideoCountWorkers(sPosition).ReportProgress(0, cpfolderid & UDELIM & cpcount & UDELIM & If(bHasMultiFolders, "X", "O") & UDELIM & If(cHasData, "X", "O") & UDELIM & foldername & UDELIM & lregkey & UDELIM & bIsFirstMultiFolder)

                                End If
                                ' The overall status text is refreshed only once this worker has
                                ' reported more than one folder.
                                If fcount > 1 Then
                                    folderVideoCountWorkers(sPosition).ReportProgress(1)
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        ' The original argument is returned as the result, so completion can tell which worker
        ' slot finished.
        e.Result = e.Argument

    End Sub

    ' update progress for each worker and assign totals once complete
    Private Sub folderVideoCounts_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' update folder id totals and show in label
        Dim cpfolderid As String = ""
        Dim cpfoldercnt As String = ""
        Dim cpHasMultiFolders As Boolean
        Dim cpIsFirstMultiFolder As Boolean
        ' update progress buttons as they load
        Dim a() As String = Split(e.UserState, UDELIM)
        ' Case 0 carries one folder's data. Case 1 has no payload and only refreshes the status
        ' text from the shared counters.
        Select Case e.ProgressPercentage
            Case 0
                cpfolderid = a(0)
                cpfoldercnt = formatMediaCount(a(1), mediaTypes.movie)
                cpHasMultiFolders = If(a(2).Equals("X"), True, False)
                cpIsFirstMultiFolder = If(a(3).Equals("X"), True, False)
                ' Fields a(4) through a(6) are passed straight through by position. The last one
                ' arrives as "True" or "False" text and is converted implicitly to the Boolean
                ' parameter.
                doUpdateFolderVideoTotalsUI(cpfolderid, cpfoldercnt, cpHasMultiFolders, cpIsFirstMultiFolder, a(4), a(5), a(6))
            Case 1
                ' update status with current progress of entire process
                doUpdateBackgroundProcessStatus("Scanning folders", l_videofolderInfoProgress.processcount, l_videofolderInfoProgress.totalcount)

        End Select

    End Sub

    ' when completed
    Private Sub folderVideoCounts_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Every worker's completion runs this check, so the status is hidden only by whichever
        ' worker finishes last.
        If areFolderVideoCountsRunning() = False Then

            doHideBackgroundProcessStatus()
        End If
    End Sub

    ''' <summary>
    ''' The category count runs on one worker with no argument. If that worker is already busy, the
    ''' call does nothing.
    ''' </summary>
    Public Sub doStartCategoryImageCountBackgroundProcess()
        bCancelCategoryImageCounts = False
        If categoryImageCountWorker.IsBusy = False Then
            categoryImageCountWorker.RunWorkerAsync()
        End If
    End Sub

    ''' <summary>
    ''' Waits up to 10 seconds for the worker to notice the flag. The flag is then cleared even if
    ''' the worker is still running.
    ''' </summary>
    Public Sub doStopCategoryImageCountBackgroundProcess()
        If categoryImageCountWorker.IsBusy Then
            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            Me.Enabled = False
            bCancelCategoryImageCounts = True
            elapsedTimerInit()
            While categoryImageCountWorker.IsBusy
                'just hanging out until thread is done
                If elapsedTime() > 10 Then
                    Exit While
                End If
                DoEvents(False)
            End While
            bCancelCategoryImageCounts = False
            displayStatus("", False, -1, False)
            Me.Enabled = True
        End If
    End Sub

    Private Sub categoryImageCounts_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim tfpos As Integer = 0
        ' Walks a snapshot of the category cache. tfpos is the 1-based category index and becomes
        ' the id in the page elements that the progress handler targets.
        For Each item In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.ToList

            If bCancelCategoryImageCounts = True Then
                Exit For
            End If

            tfpos = tfpos + 1
            Dim catname = item.Key
            Dim SafeCategoryName = Uri.EscapeDataString(System.Net.WebUtility.HtmlEncode(catname))
            Dim SafeCategoryID = stripCharacters(catname)
            Dim cpnodename As String = EZFP_CATEGORY & SafeCategoryID
            Dim cpnodecount As String = ""
            Dim cpassigned As Boolean = False
            'display category folder name
            doGetImageCategoryStats(cpnodecount, cpassigned, cpnodename, tfpos, item.Value, True)
            ' Sends "index UDELIM count" with progress code 1, which is the only code the category
            ' progress handler acts on.
            categoryImageCountWorker.ReportProgress(1, tfpos & UDELIM & cpnodecount)
        Next

    End Sub

    ' update progress for each worker and assign totals once complete
    Private Sub categoryImageCounts_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        ' update category folder id totals and show in label
        Dim cpfolderid As String = ""
        Dim cpfoldercnt As String = ""
        Try
            Dim a() As String = Split(e.UserState, UDELIM)

            Select Case e.ProgressPercentage
                Case 1
                    cpfolderid = a(0)
                    cpfoldercnt = formatMediaCount(a(1), mediaTypes.picture)
                    ' Writes the formatted count into the element "#cat_<index>_cnt" in the image
                    ' browser, then makes it visible. Script or parse errors are swallowed.
                    execJSScript(WebBrowser2, "$(""#cat_" & cpfolderid & "_cnt"").html(""" & cpfoldercnt & """); ", False)
                    execJSScript(WebBrowser2, "$(""#cat_" & cpfolderid & "_cnt"").css('visibility','visible'); ", False)

            End Select
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors the video start: it resets the flag and counters, sets the total to all picture
    ''' folders, and starts each idle worker with "index UDELIM option".
    ''' </summary>
    Public Sub doStartFolderImageCountBackgroundProcess()
        bCancelFolderImageCounts = False
        l_imagefolderInfoProgress.processcount = 0
        l_imagefolderInfoProgress.totalcount = l_pictureFolderInfo.totalFolders.Count
        doShowBackgroundProcessStatus()

        For i As Integer = 0 To ifolderCountWorkers
            If folderImageCountWorkers(i).IsBusy = False Then
                folderImageCountWorkers(i).RunWorkerAsync(i & UDELIM & EZFP_FOLDER_THUMB)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Unlike the video stop, this relies only on the shared flag and issues no CancelAsync. It
    ''' waits up to 10 seconds, then clears the flag regardless.
    ''' </summary>
    Public Sub doStopFolderImageCountBackgroundProcess()
        doHideBackgroundProcessStatus()
        If areFolderImageCountsRunning() Then
            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            Me.Enabled = False
            bCancelFolderImageCounts = True
            elapsedTimerInit()
            While areFolderImageCountsRunning() = True
                'just hanging out until thread is done
                If elapsedTime() > 10 Then
                    Exit While
                End If

                DoEvents(False)

            End While
            bCancelFolderImageCounts = False
            displayStatus("", False, -1, False)
            Me.Enabled = True
        End If

    End Sub

    '[backgroundworker] returns true if any are still running
    Private Function areFolderImageCountsRunning() As Boolean
        Dim bRunning As Boolean = False
        For i As Integer = 0 To ifolderCountWorkers
            If folderImageCountWorkers(i).IsBusy Then
                bRunning = True
                Exit For
            End If
        Next
        Return bRunning
    End Function

    '[backgroundworker] background process
    Private Sub folderImageCounts_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        Dim cHasData As Boolean = False
        Dim cpfolderdisplay As String = ""
        Dim cpfolderid As String = ""
        Dim cpcount As String = ""
        Dim bHasDefaultFolderThumb As Boolean = False

        ' Uses the same stride scheme as the video workers: worker i owns positions i+1, i+1+pool
        ' size, and so on.
        Dim chunk() As String = Split(e.Argument, UDELIM)
        Dim sPosition As Integer = chunk(0)
        Dim ePosition As Integer = CInt(chunk(0)) + 1
        Dim optThumb As String = chunk(1)

        Dim bIsFirstMultiFolder As Boolean
        Dim bHasMultiFolders As Boolean
        Dim bSkipFolder As Boolean
        Dim fcount As Integer = 0
        Dim folderid As String
        Dim configthumb As String
        Dim foldername As String

        Dim tfpos As Integer = 0
        ' This loop checks only the shared flag, and exceptions outside the per-folder Try are not
        ' caught here; they surface to RunWorkerCompleted as an error result.
        For Each lregkey As String In l_pictureFolderInfo.totalFolders.ToList
            If bCancelFolderImageCounts = True Then
                Exit For
            End If

            tfpos = tfpos + 1

            ' Progress is counted for each owned position before the position and category
            ' filters, keeping processcount in step with totalcount.
            If tfpos = ePosition Then
                ePosition = ePosition + ifolderCountWorkers + 1
                SyncLock folderCountProgressLock
                    l_imagefolderInfoProgress.processcount += 1
                End SyncLock

                If tfpos > g_CurrentImageFolderPosition Then
                    'display category folder name
                    If lregkey.Contains(EZFP_CATEGORY) = False Then
                        Try
                            bHasDefaultFolderThumb = False
                            cpcount = ""
                            cpfolderid = ""
                            cpfolderdisplay = ""
                            cHasData = False
                            bHasMultiFolders = False
                            bSkipFolder = False
                            folderid = ""
                            configthumb = ""
                            foldername = ""

                            doGetFolderStatsForImages(lregkey, folderid, cpfolderdisplay, cpcount, cpfolderid, cHasData, bHasMultiFolders, bIsFirstMultiFolder, configthumb, foldername, gCategory, bHasDefaultFolderThumb, optThumb, True, True, bSkipFolder)
                            If bSkipFolder = False Then
                                fcount = fcount + 1
                                ' Uses the same seven-field layout as the video report, which
                                ' folderImageCounts_ProgressChanged reads by index.
                                folderImageCountWorkers(sPosition).ReportProgress(0, cpfolderid & UDELIM & cpcount & UDELIM & If(bHasMultiFolders, "X", "O") & UDELIM & If(cHasData, "X", "O") & UDELIM & foldername & UDELIM & lregkey & UDELIM & bIsFirstMultiFolder)

                            End If
                            If fcount > 1 Then
                                folderImageCountWorkers(sPosition).ReportProgress(1)
                            End If

                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        Next
        e.Result = e.Argument
    End Sub


    Private Sub folderImageCounts_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
        Dim cpfolderid As String = ""
        Dim cpfoldercnt As String = ""
        Dim cpHasMultiFolders As Boolean
        Dim cpIsFirstMultiFolder As Boolean
        ' update folder id totals and show in label

        ' update progress buttons as they load
        Dim a() As String = Split(e.UserState, UDELIM)
        ' Case 0 carries one folder's data from a worker. Case 1 refreshes the overall status from
        ' the shared counters.
        Select Case e.ProgressPercentage
            Case 0
                cpfolderid = a(0)
                cpfoldercnt = formatMediaCount(a(1), mediaTypes.picture)
                cpHasMultiFolders = If(a(2).Equals("X"), True, False)
                cpIsFirstMultiFolder = If(a(3).Equals("X"), True, False)

                doUpdateFolderImageTotalsUI(cpfolderid, cpfoldercnt, cpHasMultiFolders, cpIsFirstMultiFolder, a(4), a(5), a(6))
            Case 1
                ' update status with current progress of entire process
                doUpdateBackgroundProcessStatus("Scanning folders", l_imagefolderInfoProgress.processcount, l_imagefolderInfoProgress.totalcount)
        End Select

    End Sub

    ' when completed
    Private Sub folderImageCounts_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        ' Only the last worker to finish hides the status and calls doSetImageFolderCache, so the
        ' cache step follows the whole scan rather than each worker.
        If areFolderImageCountsRunning() = False Then
            doHideBackgroundProcessStatus()
            doSetImageFolderCache()
        End If

    End Sub

    ''' <summary>
    ''' Re-checks one video folder synchronously on the calling thread. rpos is a zero-based index
    ''' into totalFolders, unlike the 1-based positions the workers use. An out-of-range index or a
    ''' stats failure is swallowed and the UI is left unchanged.
    ''' </summary>
    Public Sub doValidateVideoFolder(ByVal fid As String, rpos As Integer)
        Dim cpfolderid As String = ""
        Dim cHasData As Boolean = False
        Dim cHasMultiFolders As Boolean = False
        Dim cpfoldername As String = ""
        Dim cpcount As String = ""
        Dim bIsMultFolderFirstFolder As Boolean = False

        Dim cpconfigthumb As String
        Dim bHasDefaultFolderThumb As Boolean = False
        Dim cpthumb As String
        Dim cpfoldername2 As String

        Try

            Dim cfile As String = l_videoFolderInfo.totalFolders(rpos)

            'display category folder name
            doGetFolderStatsForVideos(cfile, cpconfigthumb, cpfoldername, cpcount, cpfolderid, cHasData, cHasMultiFolders, bHasDefaultFolderThumb, cpthumb, cpfoldername2, gCategory, bIsMultFolderFirstFolder, EZFP_FOLDER_THUMB, True, True, False)
            doUpdateFolderVideoTotalsUI(cpfolderid, formatMediaCount(cpcount, mediaTypes.movie), cHasMultiFolders, cHasData, cpfoldername2, cfile, bHasDefaultFolderThumb)

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Image counterpart of doValidateVideoFolder: it reads the folder at zero-based rpos, runs the
    ''' image stats and pushes the result to the image browser, swallowing any failure.
    ''' </summary>
    Public Sub doValidateImageFolder(ByVal fid As String, rpos As Integer)
        Dim cpfolderid As String = ""
        Dim cHasData As Boolean = False
        Dim cHasMultiFolders As Boolean = False
        Dim cpfoldername As String = ""
        Dim cpcount As String = ""
        Dim bIsMultFolderFirstFolder As Boolean = False

        Dim cpconfigthumb As String
        Dim bHasDefaultFolderThumb As Boolean = False
        Dim cpthumb As String
        Dim cpfoldername2 As String

        Try

            Dim cfile As String = l_pictureFolderInfo.totalFolders(rpos)
            'display category folder name
            doGetFolderStatsForImages(cfile, cpconfigthumb, cpfoldername, cpcount, cpfolderid, cHasData, cHasMultiFolders, bHasDefaultFolderThumb, cpthumb, cpfoldername2, gCategory, bIsMultFolderFirstFolder, EZFP_FOLDER_THUMB, True, True, False)
            doUpdateFolderImageTotalsUI(cpfolderid, formatMediaCount(cpcount, mediaTypes.picture), cHasMultiFolders, cHasData, cpfoldername2, cfile, bHasDefaultFolderThumb)

        Catch ex As Exception
        End Try


    End Sub

    ''' <summary>
    ''' Calls the page's updateFolderObjectById with the id, 1/0 flags and formatted count, all
    ''' placed in single-quoted script arguments. The show-all link is revealed when
    ''' showFolderShowAllIcon accepts the count. The folder thumbnail is replaced only when the
    ''' folder has no default thumbnail.
    ''' </summary>
    Public Sub doUpdateFolderVideoTotalsUI(vidfolderid As String, fcount As String, ismultifolder As Boolean, isrootfolder As Boolean, thumb As String, foldername As String, hasDefaultFolderThumb As Boolean)

        Try
            execJSScript(WebBrowser1, "updateFolderObjectById('" & vidfolderid & "', '" & IIf(ismultifolder, 1, 0) & "', '" & IIf(isrootfolder, 1, 0) & "', '" & fcount & "');", False)
            If showFolderShowAllIcon(fcount) Then
                execJSScript(WebBrowser1, "$('#showall_" & vidfolderid & "').css('display','inline');", False)
            End If
            ' only if there is no default folder thumb
            If hasDefaultFolderThumb = False Then
                doUpdateCategoryFolderThumbnail(1, vidfolderid, thumb, foldername)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the video version, but aimed at the image browser.
    ''' </summary>
    Public Sub doUpdateFolderImageTotalsUI(imgfolderid As String, fcount As String, ismultifolder As Boolean, isrootfolder As Boolean, thumb As String, foldername As String, hasDefaultFolderThumb As Boolean)

        Try
            execJSScript(WebBrowser2, "updateFolderObjectById('" & imgfolderid & "', '" & IIf(ismultifolder, 1, 0) & "', '" & IIf(isrootfolder, 1, 0) & "', '" & fcount & "');", False)
            If showFolderShowAllIcon(fcount) Then
                execJSScript(WebBrowser2, "$('#showall_" & imgfolderid & "').css('display','inline');", False)
            End If
            ' only if there is no default folder thumb
            If hasDefaultFolderThumb = False Then
                doUpdateCategoryFolderThumbnail(1, imgfolderid, thumb, foldername)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Image Folders Context Menu options"

    Private Sub DeleteCategoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteCategoryToolStripMenuItem.Click
        ' Option code 10 selects the delete-category action in doFolderCategoryMenuOption.
        doFolderCategoryMenuOption(10) ' delete category
    End Sub

#End Region

#Region "Video Thumbnails (buttons)"

    ' start background process that generates thumbnails (configured)
    Public Sub doStartVideoThumbnailBackgroundProcess(ByVal isGridView As Boolean)

        ' When on-demand thumbnails are enabled and the queue is not empty, the worker pool is
        ' started, but only if none of it is already running. Otherwise, list view preloads the
        ' next page before hover preview generation starts.
        If g_OnDemandVideoThumbnails = True And ezfpVideoThumbnailObj.Count > 0 Then
            ' start thumbnail maker
            If areVideoThumbnailRunning() = False Then
                bCancelVideoThumbnails = False
                bProcessingCustomVideoThumbs = False
                ' Resets the custom-thumb flag and the thumbnail configuration before the workers
                ' start, then sizes progress to the queue length. Each worker receives its own
                ' index as its argument.
                initVidThumbConfig(0, 0)
                l_videoThumbnailProgress.processcount = 0
                l_videoThumbnailProgress.totalcount = ezfpVideoThumbnailObj.Count

                For i As Integer = 0 To videoThumbnailWorkersCnt
                    If videoThumbnailWorkers(i).IsBusy = False Then
                        videoThumbnailWorkers(i).RunWorkerAsync(i)
                    End If
                Next

            End If
        Else
            If isGridView = False Then
                ' do preload of next set of thumbnails
                doCacheNextVideoPage()
            End If
            ' start as normal
            doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
        End If

    End Sub

    ''' <summary>
    ''' Only requests cancellation of the two hover preview workers and returns at once. Callers
    ''' that need them idle must wait on IsBusy themselves.
    ''' </summary>
    Public Sub doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()

        If bgwVideoPreviewHoverThumnails.IsBusy Then
            bgwVideoPreviewHoverThumnails.CancelAsync()
        End If
        If bgwVideoPreviewHoverThumnailsPalette.IsBusy Then
            bgwVideoPreviewHoverThumnailsPalette.CancelAsync()
        End If

    End Sub

    Public Sub doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
        Try
            ' Hover previews start only when the setting is on, in the movies view with the
            ' matching page and preview modes, with queued previews and no media playing, and only
            ' when neither the thumbnail generator nor the thumbnail pool is busy.
            If frmSettings.chkBackgroundGenerateVideoPreviewGif.Checked Then
                If mediatype = mediaTypes.movies Then
                    If iVideoPage = 2 And videoThumbnailPreview = 2 Then
                        If g_videoThumbPreviewDict.Count > 0 Then
                            If playingExternalMediaPlayer = False And playingInternalMediaPlayer = False Then
                                If bgwVideoThumbnailGenerator.IsBusy = False AndAlso areVideoThumbnailRunning() = False Then
                                    If bgwVideoPreviewHoverThumnails.IsBusy = False Then
                                        ' Both workers receive the duration parsed from the
                                        ' settings combo text. Non-numeric text throws here and is
                                        ' swallowed, so nothing starts. The palette worker starts
                                        ' only alongside the main one and only for high quality.
                                        bgwVideoPreviewHoverThumnails.RunWorkerAsync(CInt(frmSettings.cmboHoverPreviewThumbnailsVideoDuration.Text))
                                        If frmSettings.chkBackgroundGenerateVideoPreviewHighQuality.Checked Then
                                            If bgwVideoPreviewHoverThumnailsPalette.IsBusy = False Then
                                                bgwVideoPreviewHoverThumnailsPalette.RunWorkerAsync(CInt(frmSettings.cmboHoverPreviewThumbnailsVideoDuration.Text))
                                            End If
                                        End If

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Video Thumbnail Start/Stop Page Process"

    ''' <summary>
    ''' Stops each video page worker and waits, with no time limit, for it to go idle. Each
    ''' dictionary is cleared only after the worker listed just before it has stopped, so it is not
    ''' emptied while that worker is still running.
    ''' </summary>
    Public Sub doStopVideoPageBackgroundProcess()
        If bgwVideoThumbnailGenerator.IsBusy Then
            bgwVideoThumbnailGenerator.CancelAsync()
            While bgwVideoThumbnailGenerator.IsBusy = True
                DoEvents(False)
            End While
        End If
        g_videoThumbnailDict.Clear()
        If bgwVideoPreviewHoverThumnails.IsBusy Then
            doStopVideoThumbnailHoverPreviewBackgroundGenerationProcess()

            While bgwVideoPreviewHoverThumnails.IsBusy = True
                DoEvents(False)
            End While
        End If
        g_videoThumbPreviewDict.Clear()

        ' stop the playlist media properties thread
        cancelBackgroundPlaylistProcess()

        If bgwVideoFPSGenerator.IsBusy Then
            bgwVideoFPSGenerator.CancelAsync()
            While bgwVideoFPSGenerator.IsBusy = True
                DoEvents(False)
            End While
        End If


        If bgwLoadVideoPage.IsBusy Then
            bgwLoadVideoPage.CancelAsync()
            While bgwLoadVideoPage.IsBusy = True
                DoEvents(False)
            End While
        End If

        If bgwVideoProps.IsBusy Then
            bgwVideoProps.CancelAsync()
            While bgwVideoProps.IsBusy = True
                DoEvents(False)
            End While

        End If


        ' The thumbnail pool is stopped last, through the shared flag. The form stays disabled
        ' until every worker in the pool is idle, then the flag is cleared for the next run.
        doHideBackgroundProcessStatus()
        ' stop the background generate thumbnail thread if still going
        If areVideoThumbnailRunning() Then


            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
            Me.Enabled = False
            bCancelVideoThumbnails = True
            While areVideoThumbnailRunning() = True
                DoEvents(False)
            End While
            bCancelVideoThumbnails = False
            displayStatus("", False, -1, False)
            Me.Enabled = True
        End If
        ' Command code 4 goes to doVideoThumbnailWorkerCommand only after all the workers above
        ' have stopped.
        doVideoThumbnailWorkerCommand(4, Nothing, -1, Nothing)
    End Sub

#End Region

#Region "Video Thumbnails (BackgroundWorker)"

    ' check all threads to see if they are still running
    Private Function areVideoThumbnailRunning() As Boolean
        ' Scans the pool inclusively up to videoThumbnailWorkersCnt and returns True on the first
        ' busy worker.
        Dim bRunning As Boolean = False
        For i As Integer = 0 To videoThumbnailWorkersCnt
            If videoThumbnailWorkers(i).IsBusy Then
                bRunning = True
                Exit For
            End If
        Next
        Return bRunning

    End Function




#End Region


End Class
