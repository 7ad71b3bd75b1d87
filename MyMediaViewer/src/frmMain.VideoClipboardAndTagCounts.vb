' Manages the video clipboard, pasting into a folder, the main toolbar state, the web view's
' refresh button and background tag counting for the embedded video and image pages. Copy or cut
' puts the selected existing videos on the system clipboard under a custom format and sets
' EZFPHasClipboardVideo, which paste and doesClipboardHaveVideos read later. Each tag-count worker
' gets unprocessed tags through a command call, computes stats on its own thread and sends each
' count to the UI thread, which pushes it into the page by script. When a worker finishes it
' starts again until no unprocessed tag is left. The stop methods set a cancel flag and pump
' messages until the worker has ended, then reset the tag list.
Imports System.IO
Imports System.Threading
Imports System.ComponentModel
Imports System.Data.OleDb
Imports SharpCompress.Common
Imports System.Text


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    'for playing tags
#Region "Media Tag Count Retrieval"
#End Region

    ''' <summary>
    ''' Cancel flags that the DoWork loops check before each tag. The stop methods set them, and the
    ''' start methods and completion handlers clear them again.
    ''' </summary>
    Public bCancelImageTagCounts As Boolean
    Public bCancelVideoTagCounts As Boolean

    ''' <summary>
    ''' Keep the Enabled states of tbNavBack and tbNavForward while doToggleMainControls has the
    ''' controls disabled. They start as False, so enabling without an earlier disable turns both
    ''' buttons off.
    ''' </summary>
    Private [me] As Boolean, mf As Boolean

    ''' <summary>
    ''' Shown only while the main controls are disabled, where it takes the place of tbRefresh.
    ''' </summary>
    Friend WithEvents tbCancel As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Separate workers for the video and image pages, so each can be started, cancelled and
    ''' restarted on its own.
    ''' </summary>
    Friend WithEvents bgwVideoTagCounts As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwImageTagCounts As System.ComponentModel.BackgroundWorker

#Region "EZFP Clipboard Operations"
    ''' <summary>
    ''' Builds a clipboard object only from selected videos whose file still exists on disk. For a
    ''' cut it also marks each item in the current view. Thumbnail and browser views mark one cell
    ''' per item, while the detailed grid gathers one script and applies it in a single call at the
    ''' end. The object goes to the clipboard only if at least one file was added.
    ''' </summary>
    Private Sub doCopyCutVideo(ByVal fileOperation As ezfpFileOperations)
        Try
            If g_videoSelectedParams.Count > 0 Then
                showCursor(1)
                ' Clears the marking of any earlier cut and zeroes both counters, so that the
                ' counters reflect only this batch.
                Call doCancelClipboardVideoCutOperation()
                EZFPHasClipboardImage = 0
                EZFPHasClipboardVideo = 0
                'create the clipboard object
                Dim newClipboardMedia As New EZFPClipboardMediaFiles(0, fileOperation)

                ' Used only for a cut in the detailed view, where it collects a script object that
                ' maps each row to its cut styles.
                Dim sb As New StringBuilder
                If fileOperation = ezfpFileOperations.cut Then
                    Select Case videoPageView
                        Case VideoView.thumbnails        'do nothing
                        Case VideoView.browserview       'do nothing
                        Case VideoView.detailed
                            sb.Append("var obj={};")
                    End Select
                End If
                ' Goes through the dictionary by position, using Keys(i) to reach each entry in
                ' order.
                For thisSelectedMovie As Integer = 0 To g_videoSelectedParams.Count - 1
                    Dim params As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys(thisSelectedMovie))
                    'validate file exists before adding to clipboard
                    If File.Exists(params.fullpath & params.filename) Then
                        'add the file to the clipboard object
                        Try
                            Dim newMediaFile As New EZFPClipboardMediaFiles.mediafile
                            newMediaFile.ID = params.ID
                            newMediaFile.fullpath = params.fullpath
                            newMediaFile.filename = params.filename
                            newClipboardMedia.mediafiles.Add(newMediaFile)

                            ' Counts only files that passed the existence check and were added. A
                            ' failure on one entry is swallowed, so the rest of the selection is
                            ' still processed.
                            EZFPHasClipboardVideo += 1
                            Select Case fileOperation
                                Case ezfpFileOperations.copy
                                    'do this for copy
                                    Call doShowEZFPInformationMsg("Video copied", , , params.ID)
                                Case ezfpFileOperations.cut
                                    Select Case videoPageView
                                        Case VideoView.thumbnails, VideoView.browserview
                                            ' Each thumbnail cell has the id ID & "_td", so the
                                            ' cut style is added per item straight away.
                                            Call execJSScript(WebBrowser1, "$('#" & newMediaFile.ID & "_td').addClass('ezfp-cut');")
                                        Case VideoView.detailed
                                            ' Worked example: idx 4 with grid columns name and
                                            ' size appends
                                            ' obj[4]={name:"ezfp-cut",size:"ezfp-cut"}; so every
                                            ' cell in that row gets the cut style.
                                            sb.Append("obj[" & params.idx & "]={")
                                            For thisCol As Integer = 0 To g_videoGridColumnParams.Count - 1
                                                If thisCol > 0 Then
                                                    sb.Append(",")
                                                End If
                                                sb.Append(g_videoGridColumnParams.Values(thisCol).columnId & ":""ezfp-cut""")
                                            Next
                                            sb.Append("};")
                                    End Select
                            End Select

                        Catch ex As Exception
                        End Try
                    End If
                Next
                If fileOperation = ezfpFileOperations.cut Then
                    Select Case videoPageView
                        Case VideoView.detailed
                            ' The whole object is applied in one call after the loop. If no file
                            ' passed the check, this still runs on the empty obj.
                            sb.Append("grid.setCellCssStyles(""ezfp-cutgridrow"", obj);")
                            Call execJSScript(WebBrowser1, sb.ToString)
                    End Select
                End If
                'finally set the object to the clipboard
                If EZFPHasClipboardVideo > 0 Then
                    'set the datatype for the EZFP Clipboard
                    Dim EZFPDataFormat As DataFormats.Format = DataFormats.GetFormat("EZFPClipboardMedia")
                    ' When nothing was added, the system clipboard keeps its old content and
                    ' EZFPHasClipboardVideo stays 0, so paste will not take the custom clipboard
                    ' branch.
                    Clipboard.SetDataObject(New DataObject(EZFPDataFormat.Name, newClipboardMedia))
                End If
                showCursor(0)
            End If
        Catch ex As Exception
            'handle exception
            showCursor(0)
            ' If an error occurs partway through, the cut marking is removed again so the view
            ' does not show items as cut that are not on the clipboard.
            doCancelClipboardVideoCutOperation()
            frmEZFPMessageBox.showEZFPMsgBox("Unable to place the selected video(s) on the clipboard." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End Try
    End Sub

    ''' <summary>
    ''' Picks a target folder, either the single current video folder or one chosen in the folder
    ''' browser. It then pastes from the first source found: a file drop list, an http text, or the
    ''' custom video clipboard. Only file copies set didListFilesComplete, which triggers the
    ''' rescan, the reload and the notification at the end. A cut hands its files to the move
    ''' process and returns early.
    ''' </summary>
    Private Sub doPasteVideoFromClipboard(Optional noReload As Boolean = False)
        If Not bViewingVideoFavorites Then
            Dim targetdirectory As String = ""
            Dim fileOperation As ezfpFileOperations
            Dim clipboardFileCount As Integer = 0
            Dim fvm As Form
            ' Appending "" turns a Nothing path into an empty string, so the Trim check below is
            ' safe.
            If EZFPCurrentMediaInfo_Videos.Count = 1 Then
                targetdirectory = EZFPCurrentMediaInfo_Videos.Values(0).path & ""
            Else
                With frmFolderBrowser
                    .myHeaderMessage = "Select a target folder. Use the dropdown to select from current video folders." & vbCrLf
                    .allowComboSelection = True
                    .useCurrentFolders = True
                    fvm = Me
                    If (globalShowFolderBrowserDialog(fvm) = System.Windows.Forms.DialogResult.OK) Then
                        targetdirectory = .txtSelectedFolder.Text
                    End If
                End With
            End If
            ' An empty folder, for example after the dialog was cancelled, does nothing. A folder
            ' that no longer exists is skipped without a message.
            If targetdirectory.Trim.Length > 0 Then
                If Directory.Exists(targetdirectory) Then
                    ' Target paths are built below by plain concatenation with a file name, so the
                    ' folder is run through addSlash first.
                    targetdirectory = addSlash(targetdirectory)
                    displayStatus("Pasting video(s)...")
                    Dim didListFilesComplete As Boolean = False
                    If Clipboard.ContainsFileDropList Then
                        EZFPHasClipboardVideo = 0
                        fileOperation = ezfpFileOperations.copy 'always copy if this is a file list
                        ' Starts from the full count and is lowered for each file that fails, so
                        ' the final notification reports only successes. Example: 3 files with 1
                        ' failure gives "2 files copied".
                        clipboardFileCount = Clipboard.GetFileDropList().Count
                        For Each filename In Clipboard.GetFileDropList
                            Try
                                Dim targetfile As String = targetdirectory & Path.GetFileName(filename)
                                targetfile = ensureUniqueDownloadFileName(targetfile)
                                ' One successful file is enough to trigger the refresh below,
                                ' while clipboardFileCount drops each file that fails to copy.
                                If processMediaFile(filename, targetfile, ezfpFileOperations.copy, "Copying: " & Path.GetFileName(filename)) Then
                                    didListFilesComplete = True
                                Else
                                    clipboardFileCount -= 1
                                End If
                            Catch ex As Exception
                                clipboardFileCount -= 1
                            End Try
                        Next
                    ElseIf Clipboard.ContainsText Then
                        ' Accepts text only if it starts with http, in any case. URL pastes leave
                        ' didListFilesComplete False, so no rescan or notification happens here.
                        If LCase(Clipboard.GetText).StartsWith("http") Then
                            Call doPasteVideoURL(Clipboard.GetText)
                        End If
                    ElseIf EZFPHasClipboardVideo > 0 Then
                        Try
                            ' The custom clipboard object is read back here. If it is Nothing, or
                            ' an exception is caught below, nothing is pasted and no refresh
                            ' follows.
                            Dim cliparray As EZFPClipboardMediaFiles = getEZFPClipboardMedia()
                            If Not IsNothing(cliparray) Then
                                Select Case cliparray.operation    '  1 = copy; 2 = cut 
                                    Case 1 'copy
                                        fileOperation = ezfpFileOperations.copy
                                        clipboardFileCount = cliparray.mediafiles.Count
                                        For Each vidInfo As EZFPClipboardMediaFiles.mediafile In cliparray.mediafiles
                                            ' The target keeps the source file name and is passed
                                            ' through ensureUniqueDownloadFileName before the
                                            ' copy.
                                            Dim targetfile As String = targetdirectory & Path.GetFileName(vidInfo.fullpath & vidInfo.filename)
                                            targetfile = ensureUniqueDownloadFileName(targetfile)
                                            ' didListFilesComplete is set after each call,
                                            ' whatever deepCopyMediaById did, so a copy always
                                            ' leads to a rescan and the full count in the
                                            ' notification.
                                            deepCopyMediaById(vidInfo.ID, vidInfo.fullpath, vidInfo.filename, targetfile, mediaTypes.movie)
                                            didListFilesComplete = True
                                        Next
                                    Case 2 'cut
                                        fileOperation = ezfpFileOperations.cut  'reset because this is a cut operation
                                        clipboardFileCount = cliparray.mediafiles.Count
                                        didListFilesComplete = False
                                        ' The move needs a category for the target folder. A
                                        ' favorites folder or a blank category skips the move;
                                        ' control then falls through with didListFilesComplete
                                        ' False, so nothing else happens.
                                        Dim targetcategory As String = doGetCategoryFromMediaPath(targetdirectory, 0)
                                        Dim targetcategoryid As Integer = getCategoryIdByName(targetcategory)
                                        If Not (targetcategory.Equals(EZFP_FAVORITE_FOLDERS) Or targetcategory.Trim.Equals("")) Then
                                            'so process the file
                                            With frmEZFPProcessFiles
                                                ' The process-files list is cleared first, so only
                                                ' this clipboard's files are queued for the move.
                                                .lvwProcessFiles.Items.Clear()
                                                For Each fileinfo As EZFPClipboardMediaFiles.mediafile In cliparray.mediafiles
                                                    .doAddFileToList(fileinfo.fullpath & fileinfo.filename, 0, fileinfo.ID)
                                                Next
                                            End With
                                            ' noReload is passed on to the move process. Exit Sub
                                            ' then skips the status reset and the refresh below.
                                            ' The clipboard is cleared so the same cut cannot be
                                            ' pasted twice.
                                            Call initFileMoveProcess(targetcategory, targetcategoryid, 0, targetdirectory, fileOperation, noReload)
                                            EZFPHasClipboardVideo = 0
                                            Clipboard.Clear()
                                            Exit Sub
                                        End If
                                End Select
                            End If
                        Catch ex As Exception
                            'handle error
                        End Try
                    End If
                    displayStatus()
                    If didListFilesComplete Then
                        'get new tag values for this folder (that particular directory)
                        getMediaContentByDirectory(targetdirectory, 2)
                        getMediaContentStats(2)

                        If Not noReload Then doReloadVideoObject(True)
                        ' The notification says "moved" only when fileOperation is cut. A
                        ' successful cut exits earlier, so in practice this path reports copies.
                        If clipboardFileCount > 0 Then
                            Call frmNotification.ShowNotification("Processing Complete", If(clipboardFileCount = 1, "1 file ", clipboardFileCount & " files ") & If(fileOperation = ezfpFileOperations.copy, "copied", "moved"))
                        End If
                    End If
                Else
                    'that directory does not exist
                End If
            End If
        Else
            Call frmEZFPMessageBox.showEZFPMsgBox("Can't paste to video favorites")
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 for none, 1 for exactly one known video or a URL, and 2 for more than one or an
    ''' unknown count. Text is checked first, so any text on the clipboard, even text that is not a
    ''' URL, hides a file list or the custom clipboard and gives 0. Errors also give 0.
    ''' </summary>
    Private Function doesClipboardHaveVideos() As Integer
        Dim result As Integer = 0
        Try
            If Clipboard.ContainsText Then
                If LCase(Clipboard.GetText).StartsWith("http") Then
                    result = 1  'can't distinguish the actual number of files, so return 1
                End If
            ElseIf Clipboard.ContainsFileDropList Then
                result = 2  'can't distinguish the actual number of files, so return 2
            ElseIf EZFPHasClipboardVideo > 0 Then
                If EZFPHasClipboardVideo = 1 Then
                    result = 1
                Else
                    result = 2  'can't distinguish the actual number of files, so return 2
                End If
            End If
        Catch ex As Exception
        End Try
        Return result
    End Function

#End Region

    'for  web browser navigation
    Private Sub wbICB_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbICB.DocumentCompleted
        ' Clears bWebWait when the wbICB browser finishes loading a page.
        bWebWait = False
    End Sub
    ''' <summary>
    ''' Sets bShuffleMedia and then asks for random navigation. Video navigation is called directly,
    ''' while image navigation is left to tmrNavImages by setting the key and enabling the timer.
    ''' Any other type only shows the status and sets the flag.
    ''' </summary>
    Public Sub doShuffleMedia(mtype As Integer)
        displayStatus("Shuffling...")
        bShuffleMedia = True
        Select Case mtype
            Case mediaTypes.movies
                Call doMovieNavigate(TagNavKey.random)
            Case mediaTypes.image
                ezfpImageNavigationData.key = TagNavKey.random
                Me.tmrNavImages.Enabled = True
        End Select
    End Sub

    ''' <summary>
    ''' Both media types set the same shared cancel flag. Disabling the button stops repeated
    ''' clicks, and DoEvents lets the UI repaint right away.
    ''' </summary>
    Private Sub tbCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCancel.Click
        Select Case mediaType
            Case mediaTypes.movies
                backgroundMediaWorkerObject.cancel = True
            Case mediaTypes.image
                backgroundMediaWorkerObject.cancel = True
        End Select
        tbCancel.Enabled = False
        DoEvents()
    End Sub

    ''' <summary>
    ''' Calls must come in pairs, first disable and then enable. A second disable in a row would
    ''' save the already-False nav states, and the buttons would stay off after enabling.
    ''' </summary>
    Public Sub doToggleMainControls(ByVal enable As Boolean)
        If Not enable Then
            showCursor(1)
            'save the control states
            [me] = tbNavBack.Enabled : mf = tbNavForward.Enabled
            tbNavBack.Enabled = enable : tbNavForward.Enabled = enable
            ' Enabled again here because tbCancel_Click disables it after each use.
            tbCancel.Enabled = True
        Else
            showCursor(0)
            'restore the control states
            tbNavBack.Enabled = [me] : tbNavForward.Enabled = mf
        End If
        Me.Timer1.Enabled = enable
        Me.pnlBackFill.Enabled = enable
        Me.tbMovies.Enabled = enable
        Me.tbPictures.Enabled = enable
        Me.tbProgramOptionsDropDown.Enabled = enable
        Me.MoviesToolStripMenuItem.Enabled = enable
        Me.ToolsToolStripMenuItem.Enabled = enable
        Me.HelpToolStripMenuItem.Enabled = enable
        Me.OptionsToolStripMenuItem.Enabled = enable
        Me.tsDatabaseName.Enabled = enable
        ' The Cancel and Refresh buttons share one toolbar spot, so they always swap visibility
        ' together.
        tbCancel.Visible = Not enable
        tbRefresh.Visible = enable
        DoEvents()
    End Sub

    ''' <summary>
    ''' Asks the loaded page, by script, whether the refresh cell currently has the ezfp-hover
    ''' class, and uses that as the enabled state. It returns False while video clips or a playlist
    ''' are shown, and for any other media type.
    ''' </summary>
    Public Function isRefreshEnabled() As Boolean
        Dim result As Boolean = False
        Dim checkScript As String = "$('#td-refresh-content').hasClass('ezfp-hover')"
        Select Case mediaType
            Case mediaTypes.movies
                If Not bShowingVideoClips And Not bShowingPlaylist Then
                    result = CBool(WebBrowser1.Document.InvokeScript("eval", New Object() {checkScript}))
                Else
                    result = False
                End If
            Case mediaTypes.image
                result = CBool(WebBrowser2.Document.InvokeScript("eval", New Object() {checkScript}))
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Clicks the page's refresh cell by script, so the page's own handler does the refresh. Video
    ''' clips and playlists are skipped, as in isRefreshEnabled.
    ''' </summary>
    Public Sub doTriggerRefreshContentEvent()
        Dim trigScript As String = "$('#td-refresh-content').click();"
        Select Case mediaType
            Case mediaTypes.movies
                If Not bShowingVideoClips And Not bShowingPlaylist Then
                    Call execJSScript(WebBrowser1, trigScript)
                End If
            Case mediaTypes.image
                Call execJSScript(WebBrowser2, trigScript)
        End Select
    End Sub

    Private Sub tbRefresh_Click(sender As Object, e As System.EventArgs) Handles tbRefresh.Click
        If isRefreshEnabled() Then
            Call doTriggerRefreshContentEvent()
        End If
    End Sub

    ''' <summary>
    ''' Clears the cancel flag first, so a flag left over from an earlier stop does not end the new
    ''' run at once. It starts the worker only when at least one tag is unprocessed and the worker
    ''' is idle, passing the state of the auto thumbnail setting as the argument.
    ''' </summary>
    Public Sub doStartVideoTagCountBackgroundProcess()
        bCancelVideoTagCounts = False
        If doesVideoTagCountCollectionHaveItems() Then
            If Not bgwVideoTagCounts.IsBusy Then
                bgwVideoTagCounts.RunWorkerAsync(frmSettings.chkAutoGenTagThumbnail.Checked)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Disables the form and pumps messages until the worker has ended. DoWork checks the flag
    ''' before each tag, so the wait lasts for at most the tag in progress. The completion handler
    ''' runs during this pump, sees the flag set and does not restart. The tag list is reset whether
    ''' or not a worker was running.
    ''' </summary>
    Public Sub doStopVideoTagCountBackgroundProcess()
        If bgwVideoTagCounts.IsBusy Then
            displayStatus(EZFP_PLEASE_WAIT)
            Me.Enabled = False
            bCancelVideoTagCounts = True
            While bgwVideoTagCounts.IsBusy
                DoEvents()
            End While
            bCancelVideoTagCounts = False
            displayStatus()
            Me.Enabled = True
        End If
        Call doVideoTagCountCommand(doTagCountCommandType.reset)
    End Sub

    ''' <summary>
    ''' Gets the current list through the checkItems command and reports True at the first
    ''' unprocessed entry. An empty g_vidTagCount returns False without calling the command.
    ''' </summary>
    Private Function doesVideoTagCountCollectionHaveItems() As Boolean
        Dim result As Boolean = False
        If g_vidTagCount.Count > 0 Then
            Dim tcp As List(Of ezfpTagCntParams) = Nothing
            Call doVideoTagCountCommand(doTagCountCommandType.checkItems, tcp)
            For Each params As ezfpTagCntParams In tcp
                If Not params.processed Then
                    result = True
                    Exit For
                End If
            Next
        End If
        Return result
    End Function
    'video tag processing
    Private Sub bgwVideoTagCounts_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwVideoTagCounts.DoWork
        ' Runs on the worker thread and must not touch the browser. Each unprocessed tag's count
        ' is sent as "tagid UDELIM count" with progress code 1. Exceptions are swallowed, so the
        ' worker always completes normally and the completion handler decides whether to run
        ' again.
        Dim json As New StringBuilder
        Try
            If g_vidTagCount.Count > 0 Then
                Dim tcp As List(Of ezfpTagCntParams) = Nothing
                Call doVideoTagCountCommand(doTagCountCommandType.checkItems, tcp)
                For Each params As ezfpTagCntParams In tcp
                    If bCancelVideoTagCounts Then
                        Exit For
                    End If
                    If Not params.processed Then
                        Dim tcount As String = "", lastThumbName As String = ""
                        doGetTagStatsForVideos(params.tag, params.tagid, tcount, params.thumb, lastThumbName, True)
                        ' ReportProgress moves the result to the UI thread, where the WebBrowser
                        ' may be scripted.
                        bgwVideoTagCounts.ReportProgress(1, params.tagid & UDELIM & tcount)
                    End If
                Next
            End If
        Catch ex As Exception
            'handle error
        End Try
    End Sub

    Private Sub bgwVideoTagCounts_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwVideoTagCounts.ProgressChanged
        Try
            With e
                ' s(0) is the tag id and s(1) the count, both put inside single-quoted script
                ' arguments. Code 2 is accepted but does nothing.
                Dim s() As String = Split(.UserState, UDELIM)
                Select Case .ProgressPercentage
                    Case 1  'tag counts
                        Call execJSScript(WebBrowser1, "updateFolderObjectById('" & s(0) & "', '" & s(1) & "');")
                    Case 2  'video count
                End Select
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Chains runs: unless a stop was requested, the process starts again, which picks up tags
    ''' added during the last run and ends once none is left unprocessed.
    ''' </summary>
    Private Sub bgwVideoTagCounts_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwVideoTagCounts.RunWorkerCompleted
        If Not bCancelVideoTagCounts Then
            doStartVideoTagCountBackgroundProcess()
        Else
            bCancelVideoTagCounts = False
        End If
    End Sub

    ''' <summary>
    ''' Same start rules as for videos, but for g_imgTagCount and bgwImageTagCounts.
    ''' </summary>
    Public Sub doStartImageTagCountBackgroundProcess()
        bCancelImageTagCounts = False
        If doesImageTagCountCollectionHaveItems() Then
            If Not bgwImageTagCounts.IsBusy Then
                bgwImageTagCounts.RunWorkerAsync(frmSettings.chkAutoGenTagThumbnail.Checked)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stop sequence as for videos: disable the form, set the flag, pump until the worker
    ''' ends, then reset the image tag list.
    ''' </summary>
    Public Sub doStopImageTagCountBackgroundProcess()
        If bgwImageTagCounts.IsBusy Then
            displayStatus(EZFP_PLEASE_WAIT)
            Me.Enabled = False
            bCancelImageTagCounts = True
            While bgwImageTagCounts.IsBusy
                DoEvents()
            End While
            bCancelImageTagCounts = False
            displayStatus()
            Me.Enabled = True
        End If
        Call doImageTagCountCommand(doTagCountCommandType.reset)
    End Sub

    ''' <summary>
    ''' Returns True at the first unprocessed image tag. An empty g_imgTagCount gives False.
    ''' </summary>
    Private Function doesImageTagCountCollectionHaveItems() As Boolean
        Dim result As Boolean = False
        If g_imgTagCount.Count > 0 Then
            Dim tcp As List(Of ezfpTagCntParams) = Nothing
            Call doImageTagCountCommand(doTagCountCommandType.checkItems, tcp)
            For Each params As ezfpTagCntParams In tcp
                If Not params.processed Then
                    result = True
                    Exit For
                End If
            Next
        End If
        Return result
    End Function
    'image tag processing
    Private Sub bgwImageTagCounts_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwImageTagCounts.DoWork
        ' Image version of the video loop, with stats from doGetTagStatsForImages. Updates are
        ' sent through ReportProgress in the same "tagid UDELIM count" form.
        Dim json As New StringBuilder
        Try
            If g_imgTagCount.Count > 0 Then
                Dim tcp As List(Of ezfpTagCntParams) = Nothing
                Call doImageTagCountCommand(doTagCountCommandType.checkItems, tcp)
                For Each params As ezfpTagCntParams In tcp
                    If bCancelImageTagCounts Then
                        Exit For
                    End If
                    If Not params.processed Then
                        Dim tcount As String = "", lastThumbName As String = ""
                        doGetTagStatsForImages(params.tag, params.tagid, tcount, params.thumb, lastThumbName, True)
                        bgwImageTagCounts.ReportProgress(1, params.tagid & UDELIM & tcount)
                    End If
                Next
            End If
        Catch ex As Exception
            'handle error
        End Try
    End Sub

    ''' <summary>
    ''' Pushes each image tag count into the WebBrowser2 page. Code 2 does nothing.
    ''' </summary>
    Private Sub bgwImageTagCounts_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwImageTagCounts.ProgressChanged
        Try
            With e
                Dim s() As String = Split(.UserState, UDELIM)
                Select Case .ProgressPercentage
                    Case 1  'tag counts
                        Call execJSScript(WebBrowser2, "updateFolderObjectById('" & s(0) & "', '" & s(1) & "');")
                    Case 2  'image count
                End Select
            End With
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Restarts the image worker until a stop is requested or no unprocessed tag is left.
    ''' </summary>
    Private Sub bgwImageTagCounts_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwImageTagCounts.RunWorkerCompleted
        If Not bCancelImageTagCounts Then
            doStartImageTagCountBackgroundProcess()
        Else
            bCancelImageTagCounts = False
        End If
    End Sub

#Region "Context Menu Operations"
    ''' <summary>
    ''' Finds the tag name at the current position and clicks the matching folder cell in the page,
    ''' whose id is stripCharacters(name) &amp; "_td_fldr". ezfp_background_edit is set in the same
    ''' script just before the click. A position below 0 does nothing.
    ''' </summary>
    Private Sub RenameTagToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RenameTagToolStripMenuItem.Click
        Select Case mediaType
            Case mediaTypes.movies
                If currentVideoTagPosition > -1 Then
                    Dim g As String = g_VideoTagCategory.Item(Me.currentVideoTagPosition)
                    Call execJSScript(Me.WebBrowser1, "ezfp_background_edit = true; $('#" & stripCharacters(g) & "_td_fldr').click();")
                End If
            Case mediaTypes.image
                If currentImageTagPosition > -1 Then
                    Dim g As String = g_ImageTagCategory.Item(Me.currentImageTagPosition)
                    Call execJSScript(Me.WebBrowser2, "ezfp_background_edit = true; $('#" & stripCharacters(g) & "_td_fldr').click();")
                End If
        End Select
    End Sub
#End Region
#Region "EZFP-Web Tag Renaming"

    ''' <summary>
    ''' Renames through frmSettings.doGlobalRenameTagValue and acts only if that returns True.
    ''' Unless bypassNavigate is set, it selects the renamed tag, for example newtag "Beach" becomes
    ''' stripCharacters("Beach") &amp; "_td", and raises the page event for the current media type.
    ''' </summary>
    Public Sub doRenameTagValueByCategory(ByRef tagcategory As String, ByRef oldtag As String, ByRef newtag As String, Optional bypassNavigate As Boolean = False)
        If frmSettings.doGlobalRenameTagValue(tagcategory, oldtag, newtag, True) Then
            If Not bypassNavigate Then
                Select Case mediaType
                    Case mediaTypes.movies
                        selectVideoTagByID = stripCharacters(newtag) & "_td"
                        doRaiseVideoTagCategoryPageEvent()
                    Case mediaTypes.image
                        selectImageTagByID = stripCharacters(newtag) & "_td"
                        doRaiseImageTagCategoryPageEvent()
                End Select
            End If
        End If
    End Sub
#End Region
End Class
