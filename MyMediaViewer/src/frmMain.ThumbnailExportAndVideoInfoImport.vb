' Exports thumbnails for the selected videos, downloads online video information for them, and
' runs two form background workers, one for tips and one for tag assignment. Both the export and
' the info import walk g_videoSelectedParams. The import path runs from
' ImportTMDbInfoToolStripMenuItem_Click through doDownloadVideoInformation, which picks
' doImportVideoInfoFromADVD or doImportVideoInfoFromTMDb. Both of those call
' doPromptForVideoDownload and then ProcessVideoDownloadSearchResults. The frmEZFPProcessFiles
' list is shared by every step and is cleared several times along the way, so the order of reads
' and clears matters.
Option Explicit On

Imports System.ComponentModel
Imports ExpTreeLib
Imports System.IO
Imports System.IO.Path
Imports System.Management
Imports System.Runtime.InteropServices
Imports System.Timers
Imports EXPLORERBROWSERLib
Imports Microsoft.WindowsAPICodePack.Shell
Imports MediaBrowser3.Common_Utils_Donations.Utilities
Imports TAFactory.IconPack
Imports SHDocVw
Imports System.Security.Permissions
Imports System.Drawing.Text
Imports System.Data.SqlServerCe
Imports System.Threading.Timer

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' cmd 1 asks the user for a target folder and cmd 2 writes each thumbnail next to its video;
    ''' any other value does nothing, because bgo stays False.
    ''' </summary>
    Private Sub doExportVideoThumbnails(cmd As Integer)
        If videogrid_getSelectedGridRowsCount() > 0 Then
            Dim bgo As Boolean = False

            Select Case cmd
                Case 1
                    ' The header names the count when more than one row is selected, e.g. "these 3
                    ' video thumbnails to".
                    frmFolderBrowser.myHeaderMessage = "<b>Select a folder to save " & If(videogrid_getSelectedGridRowsCount() = 1, "this video thumbnail to</b>", "these " & videogrid_getSelectedGridRowsCount() & " video thumbnails to</b>") & vbCrLf
                    frmFolderBrowser.allowComboSelection = True
                    If globalShowFolderBrowserDialog(Me) = DialogResult.OK Then
                        bgo = True
                    End If
                Case 2
                    bgo = True
            End Select
            If bgo = True Then
                Dim exportError As Exception = Nothing
                Try
                    ' The form is disabled so the selection cannot change mid-export. The
                    ' Catch keeps the error, so the re-enable below always runs, even after a failure.
                    Me.Enabled = False
                    ' The selection is read by index through Keys(i) so the position can drive the
                    ' "i of n" status text and the taskbar progress.
                    For i As Integer = 0 To g_videoSelectedParams.Count - 1

                        Dim myVideoParam As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys(i))
                        Dim _filename As String = myVideoParam.fullpath & myVideoParam.filename
                        ' Names longer than 30 characters are cut to 25 plus "...". The percentage
                        ' uses CInt, which rounds half to even: item 1 of 3 gives 33, 2 of 3 gives
                        ' 67 and 3 of 4 gives 75.
                        displayStatus("Exporting (" & i + 1 & " of " & g_videoSelectedParams.Count & ") '" & If(myVideoParam.filename.Length > 30, myVideoParam.filename.Substring(0, 25) & "...", myVideoParam.filename) & "'", False, CInt((i + 1) / g_videoSelectedParams.Count * 100))

                        doUpdateMyTaskbarProgress(True, i + 1, g_videoSelectedParams.Count)
                        ' MP3 entries produce no thumbnail but still advance the progress count.
                        If isMP3File(_filename) = False Then

                            Dim fn As String = ""
                            Select Case cmd
                                Case 1
                                    ' In the folder-browser case the folder comes from the
                                    ' dialog's text box, which must still hold the chosen path
                                    ' while the loop runs.
                                    fn = g_VideoThumbnailTools.generateVideoThumbnailName(_filename, frmFolderBrowser.txtSelectedFolder.Text)
                                Case 2
                                    fn = g_VideoThumbnailTools.generateVideoThumbnailName(_filename, GetDirectoryName(_filename))
                            End Select

                            ' Any existing file at the generated name is deleted first, so the new
                            ' thumbnail replaces it.
                            KillFiles(fn, False)
                            g_VideoThumbnailTools.getVideoThumbnail(_filename, myVideoParam.ID, True, fn)
                        End If
                    Next
                Catch ex As Exception
                    exportError = ex
                End Try
                ' This point is reached both after a full run and after an exception. "Done"
                ' appears only after a full run.
                Me.Enabled = True
                displayStatus("", False, -1)
                doUpdateMyTaskbarProgress(False, 0, 0)
                If exportError IsNot Nothing Then
                    frmEZFPMessageBox.showEZFPMsgBox("Export stopped: " & exportError.Message, MsgBoxStyle.Exclamation)
                Else
                    frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information)
                End If
            End If
        Else
            frmEZFPMessageBox.showEZFPMsgBox("No videos selected", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ExportThumbnailsToVideoFolderToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportThumbnailsToVideoFolderToolStripMenuItem.Click
        doExportVideoThumbnails(2)
    End Sub

    Private Sub ExportThumbnailsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportThumbnailsToolStripMenuItem.Click
        doExportVideoThumbnails(1)
    End Sub

    Private Sub CreateVideoQueueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateVideoQueueToolStripMenuItem.Click
        ShowVideoTools(VideoToolType.queue, 1)
    End Sub

    ''' <summary>
    ''' The result is cached per path in a Static dictionary that lasts for the life of the form. A
    ''' later change to the file on disk is not seen, and a file whose check threw an exception is
    ''' not cached, so it is checked again next time.
    ''' </summary>
    Function isImageAnimatedGif(ByRef imgname As String) As Boolean
        Static isGif As Dictionary(Of String, Boolean) = New Dictionary(Of String, Boolean)()

        Dim bgo As Boolean = False
        Try

            ' Only a ".gif" extension in any letter case is examined, and empty names return False
            ' at once.
            If imgname.Length > 0 AndAlso LCase(System.IO.Path.GetExtension(imgname)) = ".gif" Then
                If Not isGif.ContainsKey(imgname) Then
                    Using tmpGif As New GifImage(imgname)
                        ' A GIF counts as animated only when it has more than one frame, so a
                        ' single-frame GIF is cached as False.
                        If tmpGif.frameCount > 1 Then
                            bgo = True
                        End If
                    End Using
                    isGif.Add(imgname, bgo)
                Else
                    bgo = isGif(imgname)
                End If
            End If
        Catch ex As Exception

        End Try

        Return bgo
    End Function

    Function isValidVideoItem() As Boolean
        ' Or does not short-circuit, so all three flags are read; the result is True on video page
        ' 2 or while a playlist or video clips are showing.
        Return iVideoPage = 2 Or bShowingPlaylist Or bShowingVideoClips
    End Function

    Private Sub ImportTMDbInfoToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportTMDbInfoToolStripMenuItem.Click
        If isLicenseRestricted Then
            showLicenseRestrictionMessage()
            Exit Sub
        End If
        ' The process-files list is filled with the selected videos here so the confirmation
        ' dialog can show them. It is also where the path, filename and ID are read back below.
        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
        For i As Integer = 0 To g_videoSelectedParams.Count - 1

            Dim myVideoParam As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys(i))
            frmEZFPProcessFiles.doAddFileToList(myVideoParam.fullpath & myVideoParam.filename, 0, "")
        Next

        If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 0 Then
            If frmMediaInfo.Visible Then
                frmMediaInfo.Close()
            End If

            Dim bgo As Boolean = False
            ' A single video skips the confirmation dialog and imports at once.
            If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 1 Then
                frmEZFPProcessFiles.initMe(8, "Download info for " & If(frmEZFPProcessFiles.lvwProcessFiles.Items.Count = 1, "this video?", "these {#} videos?"), "Download video info", "This will import tags, cast, media art and boxcovers for the selected videos", True, "")
                If frmEZFPProcessFiles.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                    bgo = True
                End If
            Else
                bgo = True
            End If
            If bgo = True Then
                showCursor(1)
                ' The rows are copied into a Collection before any import starts, because the
                ' import methods clear lvwProcessFiles.Items, which would break a loop that read
                ' the ListView directly.
                Dim strcol As New Microsoft.VisualBasic.Collection
                ' i is the batch size and is fixed before the loop. A value above 1 marks a batch,
                ' which passes isMultipleVideos, yields to the UI between videos and shows "Done!"
                ' only at the end.
                Dim i As Integer = frmEZFPProcessFiles.lvwProcessFiles.Items.Count
                For Each v In frmEZFPProcessFiles.lvwProcessFiles.Items

                    ' Sub-items 1, 2 and 3 are joined with UDELIM and split again below. They are
                    ' passed on as path, filename and ID, so their order must match the columns
                    ' doAddFileToList fills.
                    strcol.Add(v.SubItems(1).text & UDELIM & v.SubItems(2).text & UDELIM & v.SubItems(3).text)
                Next
                For Each vv In strcol
                    Dim MyArr() As String = Split(vv, UDELIM)
                    doDownloadVideoInformation(MyArr(2), MyArr(0), MyArr(1), "0,1,2,3,4", True, i > 1)
                    If i > 1 Then DoEvents()
                Next
                showCursor(0)
                displayStatus("", False, -1)
                If i > 1 Then
                    frmEZFPMessageBox.showEZFPMsgBox("Done!", MsgBoxStyle.Information)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the chosen import route reports success; any exception, including one
    ''' from the keyword lookup, yields False.
    ''' </summary>
    Function doDownloadVideoInformation(ByVal ID As String, ByVal _path As String, ByVal _filename As String, Optional TMDbImportParams As String = "0,1,2,3,4", Optional isbackgroundprocess As Boolean = True, Optional ByVal isMultipleVideos As Boolean = False) As Boolean
        Dim bgo As Boolean = False

        Try
            initWebsiteSelectors(False)

            Dim tmpMovieInfoKeywords As New Dictionary(Of String, String)
            Dim bIsQualifier As Boolean = False
            Dim doAdult As Boolean = False

            Dim filename As String = _path & _filename
            Dim searchCrit() As Microsoft.VisualBasic.Collection = Nothing
            Dim webSearchBrowser As EZFP_Webbrowser = Nothing
            ' The assigned keywords for this video are gathered into tmpMovieInfoKeywords. Their
            ' keys are then checked against the adult tag category to choose the source.
            loadAssignedKeywords(filename, tmpMovieInfoKeywords, searchCrit, webSearchBrowser, 2, False, True, ID, False)

            If tmpMovieInfoKeywords.Count > 0 Then
                For Each v In tmpMovieInfoKeywords.Keys
                    If isTagInAdultTagCategory(v) Then
                        bIsQualifier = True
                        Exit For
                    End If

                Next
            End If

            ' The adult route needs both the allowADVD selector and at least one adult-category
            ' tag; otherwise the TMDb route is used, for example when the selector is off even
            ' though tagged.
            If g_downloadVideoSelectors.allowADVD Then
                If bIsQualifier Then
                    doAdult = True
                End If
            End If
            If doAdult = True Then
                bgo = doImportVideoInfoFromADVD(ID, _path, _filename, isbackgroundprocess, isMultipleVideos)
            Else
                bgo = doImportVideoInfoFromTMDb(ID, _path, _filename, TMDbImportParams, isbackgroundprocess, isMultipleVideos)
            End If

        Catch ex As Exception

        End Try
        Return bgo
    End Function


    ''' <summary>
    ''' The result picker is always shown on this route, even for one video in a batch. It returns
    ''' True once the user accepted a non-empty selection and processing was started.
    ''' </summary>
    Function doImportVideoInfoFromADVD(ByVal ID As String, ByVal _path As String, ByVal _filename As String, Optional isbackgroundprocess As Boolean = True, Optional ByVal isMultipleVideos As Boolean = False) As Boolean
        Dim bgo As Boolean = False
        Try

            displayStatus("Importing info for: " & System.IO.Path.GetFileNameWithoutExtension(_filename), False, -1)

            Dim fname As String = Path.Combine(_path, _filename)
            Dim _title As String = getMovieDataByID(ID, "title")
            ' The first search uses the stored title. If that finds nothing and the title was not
            ' blank, a second search is built from the file name alone.
            Dim searchCrit As String = frmMediaInfo.parseVideoSearchString(_title, fname)
            Dim VideSearchParams As New VideSearchResultsParams(True, 1)

            VideSearchParams.OnlineVideoSearchResultsList = frmMediaInfo.getADVDVideoResultList(searchCrit)
            If VideSearchParams.OnlineVideoSearchResultsList.Count = 0 AndAlso _title.Trim.Length > 0 Then
                searchCrit = frmMediaInfo.parseVideoSearchString("", fname)
                VideSearchParams.OnlineVideoSearchResultsList = frmMediaInfo.getADVDVideoResultList(searchCrit)
            End If

            doPromptForVideoDownload(VideSearchParams, 12, searchCrit)

            ' The process list is cleared after the dialog so the search results do not remain in
            ' the shared form.
            frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

            If VideSearchParams.HasResults Then
                ProcessVideoDownloadSearchResults(VideSearchParams, ID, fname, isbackgroundprocess)
                bgo = True
            End If

        Catch ex As Exception

        End Try
        displayStatus("", False, -1)

        Return bgo
    End Function

    ''' <summary>
    ''' Same search-and-retry flow as the ADVD route, except that a batch run with exactly one
    ''' search result skips the picker and takes that result directly.
    ''' </summary>
    Function doImportVideoInfoFromTMDb(ByVal ID As String, ByVal _path As String, ByVal _filename As String, Optional TMDbImportParams As String = "0,1,2,3,4", Optional isbackgroundprocess As Boolean = True, Optional ByVal isMultipleVideos As Boolean = False) As Boolean
        Dim bgo As Boolean = False
        Try

            displayStatus("Importing info for: " & System.IO.Path.GetFileNameWithoutExtension(_filename), False, -1)

            Dim fname As String = Path.Combine(_path, _filename)
            Dim _title As String = getMovieDataByID(ID, "title")
            Dim searchCrit As String = frmMediaInfo.parseVideoSearchString(_title, fname)
            Dim VideSearchParams As New VideSearchResultsParams(False, 1)

            VideSearchParams.OnlineVideoSearchResultsList = frmMediaInfo.getTMDBVideoResultList(searchCrit)

            If VideSearchParams.OnlineVideoSearchResultsList.Count = 0 AndAlso _title.Trim.Length > 0 Then
                searchCrit = frmMediaInfo.parseVideoSearchString("", fname)
                VideSearchParams.OnlineVideoSearchResultsList = frmMediaInfo.getTMDBVideoResultList(searchCrit)
            End If

            ' And is not short-circuit here, but both operands are simple reads. With
            ' isMultipleVideos True and one hit, FirstID and Mediatype are set the same way
            ' ProcessVideoDownloadSearchResults sets them from a user pick.
            If isMultipleVideos And VideSearchParams.OnlineVideoSearchResultsList.Count = 1 Then
                VideSearchParams.HasResults = True
                VideSearchParams.FirstID = VideSearchParams.OnlineVideoSearchResultsList(VideSearchParams.OnlineVideoSearchResultsList.Keys(0)).Id
                ' "tv" maps to 2, and "movie" or any other value maps to 1.
                Select Case VideSearchParams.OnlineVideoSearchResultsList(VideSearchParams.OnlineVideoSearchResultsList.Keys(0)).Mediatype
                    Case "tv"
                        VideSearchParams.Mediatype = 2
                    Case "movie"
                        VideSearchParams.Mediatype = 1
                    Case Else
                        VideSearchParams.Mediatype = 1

                End Select
            Else
                doPromptForVideoDownload(VideSearchParams, 9, searchCrit)
            End If

            If VideSearchParams.HasResults Then
                ProcessVideoDownloadSearchResults(VideSearchParams, ID, fname, isbackgroundprocess, TMDbImportParams)
                bgo = True
            End If

        Catch ex As Exception

        End Try
        displayStatus("", False, -1)

        Return bgo
    End Function

    ''' <summary>
    ''' Returns True when nothing usable was chosen: the dialog was not answered Yes, or it gave
    ''' back a null or empty list. HasResults and MySelectedData are set only for a non-empty
    ''' accepted list, and callers read those fields through the ByRef parameter, not the return
    ''' value.
    ''' </summary>
    Private Function doPromptForVideoDownload(ByRef _VideSearchResultsParams As VideSearchResultsParams, typ As Integer, _search As String) As Boolean
        Dim bgo As Boolean = False
        Try
            ' The list is cleared first so stale rows from an earlier step never appear as
            ' results; with zero results the dialog still opens, with an empty list.
            frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
            If _VideSearchResultsParams.OnlineVideoSearchResultsList.Count > 0 Then
                Select Case typ
                    Case 9
                        frmEZFPProcessFiles.doAddTMDBSearchResultsToList(_VideSearchResultsParams.OnlineVideoSearchResultsList)
                    Case 12
                        frmEZFPProcessFiles.doAddADVDSearchResultsToList(_VideSearchResultsParams.OnlineVideoSearchResultsList)
                End Select
            End If

            ' The message depends on the count: more than one result uses
            ' EZFP_MULTIPLE_RESULTS_MSG, otherwise EZFP_SEARCH_RESULTS_MSG.
            frmEZFPProcessFiles.initMe(typ, If(_VideSearchResultsParams.OnlineVideoSearchResultsList.Count > 1, EZFP_MULTIPLE_RESULTS_MSG, EZFP_SEARCH_RESULTS_MSG), "Import data", "", False, _search)
            If frmEZFPProcessFiles.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                ' The dialog's list, adult flag and selected key are read before
                ' clearMySearchResultList runs below.
                _VideSearchResultsParams.OnlineVideoSearchResultsList = CType(frmEZFPProcessFiles.mySearchResultList, Dictionary(Of String, OnlineVideo_SearchResults))
                _VideSearchResultsParams.IsAdult = frmEZFPProcessFiles.mySearchResultIsAdult
                If Not IsNothing(_VideSearchResultsParams.OnlineVideoSearchResultsList) Then
                    If _VideSearchResultsParams.OnlineVideoSearchResultsList.Count > 0 Then
                        _VideSearchResultsParams.HasResults = True
                        _VideSearchResultsParams.MySelectedData = frmEZFPProcessFiles.mySelectedData
                    Else
                        bgo = True
                    End If
                Else
                    bgo = True
                End If
            Else
                bgo = True

            End If
            ' Runs after both accept and cancel, so every prompt leaves the dialog's result list
            ' cleared.
            frmEZFPProcessFiles.clearMySearchResultList()
        Catch ex As Exception

        End Try

        Return bgo
    End Function

    ''' <summary>
    ''' Does nothing unless HasResults is set. Adult results are imported through
    ''' frmMediaInfo.doImportADVDData using the entry keyed by MySelectedData. Other results go
    ''' through the TMDb path using FirstID and Mediatype, which are filled from the user's pick
    ''' when not already set.
    ''' </summary>
    Private Sub ProcessVideoDownloadSearchResults(ByRef _VideSearchResultsParams As VideSearchResultsParams, ByVal ID As String, ByVal filename As String, Optional isbackgroundprocess As Boolean = True, Optional TMDbImportParams As String = "0,1,2,3,4")
        If _VideSearchResultsParams.HasResults Then

            ' The global keyword set is cleared and reloaded for this file before the import, so
            ' one video's keywords do not carry into the next.
            g_movieInfoKeywords.Clear()
            loadAssignedKeywords(filename, g_movieInfoKeywords, searchCrit, Nothing, 2, False, True, ID, False)
            If _VideSearchResultsParams.IsAdult Then
                ' If the selected key is not in the list, the adult branch imports nothing.
                If _VideSearchResultsParams.OnlineVideoSearchResultsList.ContainsKey(_VideSearchResultsParams.MySelectedData) Then
                    'The frmMediaInfo.doImportAdult() routine messes with the controls on the screen, 
                    'so hold on to the selected dvd information before calling the function for adult videos
                    Dim myADVDInfo As OnlineVideo_SearchResults = _VideSearchResultsParams.OnlineVideoSearchResultsList(_VideSearchResultsParams.MySelectedData)

                    frmMediaInfo.doInitBackgroundVideoDownloadVariables(mediaTypes.movie, filename, ID)

                    ' Relative URLs are made absolute against the site root, with a slash added
                    ' when missing: "item/5" and "/item/5" both become root plus "/item/5". A URL
                    ' that already starts with the root is left alone.
                    myADVDInfo.URL = myADVDInfo.URL.Trim
                    If Not myADVDInfo.URL.StartsWith("https://www.adultdvdempire.com") Then
                        myADVDInfo.URL = "https://www.adultdvdempire.com" & If(Not myADVDInfo.URL.StartsWith("/"), "/", "") & myADVDInfo.URL
                    End If

                    frmMediaInfo.doImportADVDData(myADVDInfo, isbackgroundprocess, True)
                End If
            Else
                ' FirstID is already set when a single batch result was auto-picked; otherwise it
                ' is taken from the row the user selected.
                If IsNothing(_VideSearchResultsParams.FirstID) Then
                    If _VideSearchResultsParams.OnlineVideoSearchResultsList.ContainsKey(_VideSearchResultsParams.MySelectedData) Then
                        _VideSearchResultsParams.FirstID = _VideSearchResultsParams.OnlineVideoSearchResultsList(_VideSearchResultsParams.MySelectedData).Id
                        Select Case _VideSearchResultsParams.OnlineVideoSearchResultsList(_VideSearchResultsParams.MySelectedData).Mediatype
                            Case "tv"
                                _VideSearchResultsParams.Mediatype = 2
                            Case "movie"
                                _VideSearchResultsParams.Mediatype = 1
                            Case Else
                                _VideSearchResultsParams.Mediatype = 1

                        End Select

                    End If
                End If
                ' The TMDb import runs only when the resolved ID is not blank.
                If _VideSearchResultsParams.FirstID.Trim.Length > 0 Then
                    frmMediaInfo.doInitBackgroundTMDbVariables(mediaTypes.movie, filename, ID, _VideSearchResultsParams.FirstID, _VideSearchResultsParams.Mediatype)
                    frmMediaInfo.doImportTMDbData(TMDbImportParams, isbackgroundprocess, True)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs off the UI thread and only decides which tip to show; e.Result of 0 means no tip. The
    ''' form itself is shown in RunWorkerCompleted.
    ''' </summary>
    Private Sub bgwDidYYouKnow_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwDidYYouKnow.DoWork
        Dim tipnum As Integer = CInt(e.Argument)
        Dim newtipnum As Integer = 0
        Try
            ' Argument 1 tries, in order, showTips1, then media selection, then movie download,
            ' and the first that succeeds picks the tip. Argument 2 checks only picture download,
            ' and any other value leaves 0.
            Select Case tipnum
                Case 1
                    If showTips1(True) Then
                        ' When showTips1 succeeds, tip 2 is chosen and nevershowthistip9 is set to
                        ' "X", unless nevershowthistip2 is already "X", in which case tip 9 is
                        ' chosen.
                        If getConfigValueByParam("nevershowthistip2") = "X" Then
                            newtipnum = 9
                        Else
                            newtipnum = 2
                            setConfigValueByParam("nevershowthistip9", "X", Nothing, False, False)
                        End If
                    ElseIf doDidYouKnowSelectMedia() Then
                        newtipnum = 15
                    ElseIf doDidYouKnowMediaDownload(mediaTypes.movie) Then
                        newtipnum = 13
                    End If

                Case 2
                    If doDidYouKnowMediaDownload(mediaTypes.picture) Then
                        newtipnum = 14
                    End If

            End Select

        Catch ex As Exception

        End Try
        ' The result is set after the Try, so an exception still completes the worker with
        ' whatever tip number was reached, normally 0.
        e.Result = newtipnum
    End Sub

    Private Sub bgwDidYYouKnow_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwDidYYouKnow.RunWorkerCompleted
        Try
            ' Runs on the UI thread, so showing frmDidYouKnow here is allowed; any failure while
            ' reading the result or showing the tip is swallowed.
            Dim Result As Integer = CInt(e.Result)

            If Result > 0 Then
                frmDidYouKnow.showTips(Result, Me, False, False, False, False, Nothing, "")
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Restarts the tag worker with new arguments. RunWorkerAsync throws on a worker that is still
    ''' busy, so the current run is cancelled first.
    ''' </summary>
    Public Sub doTagAssignedProcess(intag As String, intyp As Integer)
        If bgwTagAssigned.IsBusy Then
            bgwTagAssigned.CancelAsync()
            ' Pumps messages until the worker has stopped, which lets its completion run. The wait
            ' lasts as long as DoWork takes to notice CancellationPending and return.
            Do While bgwTagAssigned.IsBusy
                DoEvents()
            Loop
        End If
        Dim args As New TagAssignedObject(intag, intyp)

        bgwTagAssigned.RunWorkerAsync(args)
    End Sub


End Class
