' Deletes pictures and videos from disk and from the database, and routes page navigation requests
' from the embedded browser views. Both delete paths first fill the shared process-files list, ask
' for confirmation unless the never-prompt setting is on, and then work through that list.
' Pictures are removed from the page one at a time, and the totals are adjusted afterwards. A
' multi-video delete renumbers the remaining grid rows, writes them out as JSON and asks the page
' script to reload the grid. The raise methods and WebBrowser2_Navigating either build a page at
' once or store a request in the shared navigation data and enable a timer to carry it out.
Imports System.IO
Imports EZFPWebImageDisplay
Imports System.Threading

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' When True, WebBrowser2_Navigating skips all of its link handling. Only the cancel for a
    ''' running thumbnail generator still applies.
    ''' </summary>
    Private highlightingFolder As Boolean

    '************************************************************
    'Method:  deleteImage
    'Purpose: remove one or more pictures from a disk.  Prior to remove
    '         the pictures will be added to a common process files form 
    '         which will display a list of all files to be removed.
    '************************************************************
    Public Function deleteImage(Optional ByVal bypassAddToProcessFiles As Boolean = False, _
                                Optional ByVal duplicateKeepByID As Integer = -1, _
                                Optional ByVal duplicateChecksum As String = "", _
                                Optional ByVal ownerForm As System.Windows.Forms.Form = Nothing) As Boolean

        Dim bContinue As Boolean = False, bDoDeleteImage As Boolean = False

        ' The caller can pass True to reuse a list it has already filled, for example for
        ' duplicate removal. Otherwise the list is rebuilt from the current selection.
        If bypassAddToProcessFiles = False Then
            frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

            If getSelectedImages_Count() > 0 Then
                ' Every picture with selected = True is queued by path plus file name, with its ID
                ' kept as text for use later in the loop.
                For Each picstruct As pictures In tblPictures.FindAll(Function(t) t.selected = True)
                    frmEZFPProcessFiles.doAddFileToList(picstruct.fullpath & picstruct.filename, 1, CStr(picstruct.ID))
                Next
            ElseIf gPicture <> "" Then
                frmEZFPProcessFiles.doAddFileToList(gPicture, 1, "")
            Else
                ' Returns False with no prompt when nothing is selected and no current picture is
                ' set.
                Return bContinue
            End If
        End If

        If frmSettings.chkNeverPromptOnDelete.Checked Then
            bDoDeleteImage = True
        Else
            ' The wording depends on the list count. One item gives "this image"; anything else
            ' gives the plural text with its {#} token.
            frmEZFPProcessFiles.initMe(2, "Are you sure you want to delete " & If(frmEZFPProcessFiles.lvwProcessFiles.Items.Count = 1, "this image", "these {#} images") & " from your computer?", _
                                       "Confirm deletion", "", True, "")
            ' The dialog is owned by ownerForm when one is passed, and by the main form otherwise.
            If frmEZFPProcessFiles.ShowDialog(If(IsNothing(ownerForm), Me, ownerForm)) = Windows.Forms.DialogResult.Yes Then
                bDoDeleteImage = True
            End If
        End If

        If bDoDeleteImage Then
            Dim currFileInfo As System.IO.FileInfo, totalPics As Integer = 0, totalPicSize As Long = 0, failedCount As Integer = 0

            Dim duplicatePictures As List(Of pictures)
            ' Duplicate tag merging runs only when duplicate finding is on and both the keep ID
            ' and the checksum were supplied. Tags from every picture with that checksum are
            ' combined onto the kept ID before any rows are deleted.
            If bFindImgDuplicates AndAlso duplicateKeepByID <> -1 AndAlso duplicateChecksum <> "" Then
                duplicatePictures = tblPictures.FindAll(Function(t) t.checksum = duplicateChecksum)
                combineTagsForDuplicateImages(duplicatePictures, CStr(duplicateKeepByID), True)
            End If

            ' An error on one item is counted in failedCount and the loop moves on, so one bad
            ' file does not stop the rest.
            For Each lvwItem In frmEZFPProcessFiles.lvwProcessFiles.Items

                displayStatus("Removing " & lvwItem.Text, False, -1, False)
                ' Subitems 1 to 3 are read as path, file name and ID. The implicit conversion of
                ' subitem 3 to Integer happens inside the Try, so a value that is not numeric
                ' counts as a failure.
                Dim fullpath As String = lvwItem.SubItems(1).text, filename As String = lvwItem.subitems(2).text, imageID As Integer = lvwItem.subitems(3).text
                Try
                    ' A file already gone from disk still has its thumbnail, database rows and
                    ' page element removed. It is counted in totalPics, but it adds nothing to
                    ' totalPicSize.
                    If File.Exists(lvwItem.Text) Then
                        currFileInfo = New System.IO.FileInfo(lvwItem.Text)
                        ' The read-only bit is cleared first so that DeleteFile can remove the
                        ' file.
                        If (currFileInfo.Attributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly Then
                            currFileInfo.Attributes = currFileInfo.Attributes And Not IO.FileAttributes.ReadOnly
                        End If
                        ' The length is read before the delete, while the file still exists.
                        totalPicSize += currFileInfo.Length
                        ' OnlyErrorDialogs shows no progress UI, only error dialogs.
                        ' EZFP_DELETE_TO_RECYCLE_BIN chooses between the recycle bin and a
                        ' permanent delete.
                        My.Computer.FileSystem.DeleteFile(lvwItem.Text,
                                                          Microsoft.VisualBasic.FileIO.UIOption.OnlyErrorDialogs, _
                                                          If(EZFP_DELETE_TO_RECYCLE_BIN, FileIO.RecycleOption.SendToRecycleBin, FileIO.RecycleOption.DeletePermanently))
                    End If
                    deleteImageCacheThumbnail(imageID)
                    ' totalPics is incremented before the SQL runs. If a later statement throws,
                    ' the item is counted both here and in failedCount.
                    totalPics += 1

                    ' Three separate deletes are needed. The picture row is keyed by path and
                    ' name, its keywords by the combined path, and its descriptions by the numeric
                    ' image ID.
                    ExecSQL("DELETE pictures where fullpath = {0} and filename = {1}", _
                            New Object() {fullpath, filename})
                    ExecSQL("DELETE keyword where type = {0} AND keyword = {1}", _
                            New Object() {mediaTypes.picture, fullpath & filename}) 'delete keywords
                    ExecSQL("DELETE descriptions WHERE mtype = {0} AND remoteid = {1}", _
                            New Object() {mediaTypes.picturedescription, imageID})
                    doRemoveImageElementFromDisplay(imageID)

                Catch Err As System.Exception
                    failedCount += 1
                End Try
            Next

            ' With duplicate handling active, the kept duplicate's element is also taken off the
            ' page.
            If bFindImgDuplicates AndAlso duplicateKeepByID > -1 Then doRemoveImageElementFromDisplay(duplicateKeepByID)

            doClearCategoryCache()
            doRefreshPictureRecordset("")

            ' The global totals are decreased by the counted pictures and bytes rather than
            ' recounted.
            gmediaContentInfo.totalPictures -= totalPics
            gmediaContentInfo.totalPictureSize -= totalPicSize
            g_picslideshowParams.totalcnt = totalPictureCount
            doUpdateImageTotals("")
            updateStatusStrip(1, IIf(iImagePage = pageType.imageSearch, True, False), "")
            ' The reported count is the list size minus failures. For example, 5 items with 2
            ' failures gives "3 images deleted, 2 could not be deleted".
            doShowEZFPInfoMessage((frmEZFPProcessFiles.lvwProcessFiles.Items.Count - failedCount) & " image" & IIf((frmEZFPProcessFiles.lvwProcessFiles.Items.Count - failedCount) <> 1, "s", "") & " deleted" & If(failedCount > 0, ", " & failedCount & " could not be deleted", ""), _
                                  WebBrowser2, False, "", False, False)
            showCursor(0)
            displayStatus("", False, -1, False)
            ' True means the deletion ran, even if some items failed. False means it was cancelled
            ' or there was nothing to delete.
            bContinue = True
        End If

        Return bContinue
    End Function

    ''' <summary>
    ''' Hides one picture in WebBrowser2 by element ID. The isotope layout removes the item through
    ''' its script; the table layout hides the "_td" cell. In both cases the "_cbx" link leaves the
    ''' colorbox group so the lightbox skips it, and the ID is dropped from the visible items for
    ''' both layouts.
    ''' </summary>
    Private Sub doRemoveImageElementFromDisplay(id As Integer)
        If g_UseImageISOLayout Then
            execJSScript(WebBrowser2, "removeIsotopeItem('" & CStr(id) & "');", True)
        Else
            execJSScript(WebBrowser2, "$('#" & CStr(id) & "_td').css('display','none');", True)
        End If
        execJSScript(WebBrowser2, "$('#" & CStr(id) & "_cbx').removeClass('colorboxgroup');", True)
        g_VisibleMediaItems.removeMediaItem(mediaTypes.picture, pageDisplaySettingsLayout.movielist, id)
        g_VisibleMediaItems.removeMediaItem(mediaTypes.picture, pageDisplaySettingsLayout.graphicView, id)

    End Sub

    '************************************************************
    'Method:   deleteVideo
    'Purpose:  delete one or more videos. Below is the sequence
    '          of events do do deletion:
    '          1) prime the global lvwProcessFiles container with
    '             video(s) for deletion
    '          2) set up ui to prompt for deletion
    '          2d) delete from disk and remove db entries for videos
    '              via the deleteVideoAndThumb method
    '          2e) update recordsets and html here by calling
    '              getMediaContentStats and refreshing the current
    '              page.
    '************************************************************
    Public Sub deleteVideo(Optional ByVal invideo As String = "", Optional inID As Integer = -1)

        Dim idx As Integer, bDoDeleteVideo As Boolean = False

        ' The list is always rebuilt here, so any earlier content is discarded.
        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

        ' A non-blank invideo deletes just that file with its ID. Otherwise every entry in
        ' g_videoSelectedParams is queued with an empty ID.
        If invideo.Trim.Length > 0 Then
            frmEZFPProcessFiles.doAddFileToList(invideo, 0, inID.ToString)
        Else
            For idx = 0 To g_videoSelectedParams.Count - 1
                ' Entries are reached by position through Keys.ElementAtOrDefault, which walks the
                ' key collection on each pass.
                Dim curVideo As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys.ElementAtOrDefault(idx))
                frmEZFPProcessFiles.doAddFileToList(curVideo.fullpath & curVideo.filename, 0, "")
            Next
        End If


        If frmSettings.chkNeverPromptOnDelete.Checked Then
            bDoDeleteVideo = True
        Else
            frmEZFPProcessFiles.initMe(2, "Are you sure you want to delete " & If(frmEZFPProcessFiles.lvwProcessFiles.Items.Count = 1, "this video", "these {#} videos") & " from your computer?", _
                                        "Confirm deletion", "", True, "")
            If frmEZFPProcessFiles.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                bDoDeleteVideo = True
            End If
        End If

        If bDoDeleteVideo Then

            ' The extra warning for more than 50 videos appears only when prompts are enabled.
            ' Answering No returns before any file is touched.
            If Not frmSettings.chkNeverPromptOnDelete.Checked AndAlso frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 50 Then
                If frmEZFPMessageBox.showEZFPMsgBox("You're deleting more than 50 videos. Are you absolutely sure?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", _
                                                    False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.No Then
                    Return
                End If
            End If

            'delete each file.  after deleting from tblVideos, the videoGrid will be refreshed, generating new
            'sequential number.  that number needs to be updated so when the motion thumbnail is displayed on
            'hover, the right image is used

            For Each lvwItem In frmEZFPProcessFiles.lvwProcessFiles.Items
                Dim filename As String = lvwItem.SubItems(1).text, fullpath As String = lvwItem.subitems(2).text, intid As String = lvwItem.subitems(3).text
                displayStatus("Removing " & filename & fullpath, False, -1, False)
                ' If the video about to be deleted is the one currently playing, playback is
                ' stopped first.
                If EZFPGlobalMovieName = filename & fullpath Then
                    KillVidProcess(True)
                End If

                deleteVideoAndThumb(filename, fullpath, CInt(intid), False, False)

            Next

            ' A single-video delete only refreshes the details page or the content stats. A
            ' selection delete goes on to rebuild the grid.
            If invideo.Trim.Length > 0 Then
                If iVideoPage = pageType.videodetails Then
                    doRefreshCurrentVideoPage(False)
                Else
                    getMediaContentStats(2)
                End If
            Else

                For idx = 0 To g_videoSelectedParams.Count - 1
                    Dim oVideo As videoSelectedParams = g_videoSelectedParams(g_videoSelectedParams.Keys.ElementAtOrDefault(idx))
                    ' Each selected row is removed from the grid by its ID and stored index.
                    videogrid_doDeleteRowById(oVideo.ID, oVideo.idx)
                Next

                'next, save off the existing g_videoGridRows values so they can be re-added into the grid
                'after the sequence numbers are updated
                idx = 0
                ' Whatever g_videoGridRows holds at this point is copied with new keys 0 to
                ' Count-1, in key order. For example, keys 0, 1, 3, 4 become 0, 1, 2, 3, which
                ' keeps the hover motion thumbnails matched to their rows.
                Dim sortedGridValues As New Dictionary(Of Integer, videoProps)
                For idx = 0 To g_videoGridRows.Count - 1
                    sortedGridValues.Add(idx, g_videoGridRows(g_videoGridRows.Keys.ElementAtOrDefault(idx)))
                Next

                'clear g_videoGridRows so they can be rebuilt
                doClearVideoGridData()
                ' Selections and the JSON buffer are cleared so the rebuild starts empty. Old row
                ' indexes would no longer match.
                videogrid_doClearSelectedRows()
                videoGridJSONSource.Clear()

                Dim currId As Integer = 0
                'now rebuild g_VideoGridRows adjusting the idx (1st arg in table row)
                For Each row As KeyValuePair(Of Integer, videoProps) In sortedGridValues
                    currId = row.Key
                    g_videoGridRows.Add(currId, row.Value)

                    ' The ContainsKey guards stop Add from throwing on a repeated path plus name
                    ' or a repeated ID. The first row keeps the mapping.
                    If Not g_videoGridRowsByName.ContainsKey(row.Value.fullpath & row.Value.fileName) Then
                        g_videoGridRowsByName.Add(row.Value.fullpath & row.Value.fileName, currId)
                    End If
                    If Not g_videoGridRowsByID.ContainsKey(row.Value.ID) Then
                        g_videoGridRowsByID.Add(row.Value.ID, currId)
                    End If

                    ' videoGridJSONSource is cleared before this loop and written out after it, so
                    ' the file holds what is built while rows are added here.
                    addMovieToListRange(currId, row.Value)
                Next
                sortedGridValues.Clear()

                ' The buffer is wrapped in brackets to form a JSON array in the temp folder. The
                ' buffer is then cleared, and the page script is told to add the grid data
                ' starting from 0.
                QuickWriteFile(LocalAppDataTempFolder & "\vidgridsource.json", "[" & videoGridJSONSource.ToString & "]", False, False)
                videoGridJSONSource.Clear()
                ' The total is set to the last key rather than the count. Four rebuilt rows give
                ' 3, and an empty grid gives 0.
                g_videoGridTotalItems = currId

                execJSScript(WebBrowser1, "doAddGridData(0);")

                ' Stored for later display. The plural rule uses > 1, so one deletion reads "1
                ' video deleted".
                g_EZFPMessage = frmEZFPProcessFiles.lvwProcessFiles.Items.Count & " video" & IIf(frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 1, "s", "") & " deleted"
                getMediaContentStats(2)
            End If

            displayStatus("", False, -1, False)

        End If

    End Sub

    ''' <summary>
    ''' Refreshes the status strip with the current filter state and rebuilds the video page once
    ''' the grid data has been added.
    ''' </summary>
    Public Sub AddGridDataComplete()

        updateStatusStrip(0, gVideoFiltered, "")
        remakeVideoPage(True, True)

    End Sub

    Public Sub doShowLastSelectedVideo()
        ' Applies only to the normal grid, not to clips or playlists, and only when a row is
        ' selected (index > -1).
        If Not bShowingVideoClips And Not bShowingPlaylist Then
            If g_SelectedVideoIndex > -1 Then
                Dim vRowId As String = videogrid_getRowDataByIndex(g_SelectedVideoIndex, "id")
                ' The table element is looked up by the stripped ID, while the overlay selector
                ' uses the raw row ID. Scrolling happens only when the table is out of view.
                Dim vElementId As String = stripCharacters(vRowId)
                execJSScript(WebBrowser1, "var pElement = document.getElementById(""" & vElementId & "_mvtable""); if (!isScrolledIntoView(pElement)){scrollElementIntoView('#" & vRowId & "_img_overlay', 100);}", False)
            End If
        End If
    End Sub

    Public Sub moveToLastMoviePosition()

        Try
            ' currentMovieRowNum is treated as one past the row index and must lie between 1 and
            ' g_videoGridTotalItems. For example, 5 selects index 4.
            If (currentMovieRowNum > 0 And currentMovieRowNum <= g_videoGridTotalItems) Then
                videogrid_doClearSelectedRows()
                ' The decrement is kept, so each call moves the stored position back one row. Any
                ' error is ignored.
                currentMovieRowNum -= 1
                highlightCell(videogrid_getRowDataByIndex(currentMovieRowNum, "id"), True, False, False)
                videogrid_doSelectRowByIndex(currentMovieRowNum, True, False)
            End If
        Catch Err As System.Exception

        End Try

    End Sub

    'the idx parameter is the searchSavedTerms key.  that info contains the tag category
    'info used to get image(s) to display
    Public Sub doRaiseImageTagCategoryPageEvent(Optional tagcategoryidx As Integer = -1, Optional page As Integer = -1, Optional loadmore As Boolean = False, Optional loadmoreType As Integer = 0)

        ' History replays and the test flag build the page immediately. Otherwise the parameters
        ' are stored under key 44 and the image navigation timer does the work.
        If gIsNavigationHistoryEvent Or gEZFP_TestJQErrorEnabled Then
            doGenerateImageTagCategoryPage(tagcategoryidx, page, loadmore, loadmoreType)
            Return
        End If

        ezfpImageNavigationData.idx = tagcategoryidx
        ezfpImageNavigationData.page = page
        ezfpImageNavigationData.loadmore = loadmore
        ezfpImageNavigationData.loadmoreType = loadmoreType
        ezfpImageNavigationData.key = 44

        tmrNavImages.Enabled = True

    End Sub

    ''' <summary>
    ''' The video counterpart of the image tag category event, using the same key 44 with
    ''' ezfpVideoNavigationData and tmrNavMovies.
    ''' </summary>
    Public Sub doRaiseVideoTagCategoryPageEvent(Optional tagcategoryidx As Integer = -1, Optional page As Integer = -1, Optional loadmore As Boolean = False, Optional loadmoreType As Integer = 0)

        If gIsNavigationHistoryEvent Or gEZFP_TestJQErrorEnabled Then
            doGenerateVideoTagCategoryPage(tagcategoryidx, page, loadmore, loadmoreType)
            Return
        End If

        ezfpVideoNavigationData.idx = tagcategoryidx
        ezfpVideoNavigationData.page = page
        ezfpVideoNavigationData.loadmore = loadmore
        ezfpVideoNavigationData.loadmoreType = loadmoreType
        ezfpVideoNavigationData.key = 44

        tmrNavMovies.Enabled = True

    End Sub

    Public Sub doRaiseVideoCategoryPageEvent(Optional refresh As Boolean = False)

        ' The page is also built directly until the initial load completes. After that the request
        ' goes through doMovieNavigate for the category table.
        If gIsNavigationHistoryEvent Or gEZFP_TestJQErrorEnabled Or Not bLoadInitComplete Then
            doGenerateVideoCategoryPage(refresh)
            Return
        End If

        doMovieNavigate(dbTables.category, "")
    End Sub

    Public Sub doRaiseImageCategoryPageEvent(Optional refresh As Boolean = False)

        If gIsNavigationHistoryEvent Or gEZFP_TestJQErrorEnabled Or Not bLoadInitComplete Then
            doGenerateImageCategoryPage(refresh)
            Return
        End If

        ' The refresh flag travels with key 19 so that the timer can read it.
        ezfpImageNavigationData.refresh = refresh
        ezfpImageNavigationData.key = 19
        tmrNavImages.Enabled = True

    End Sub

    Private Sub WebBrowser2_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser2.DocumentCompleted
        ' The refresh runs before the wait flag is cleared, so with force refresh on the page
        ' reloads after each completed document.
        If gEZFP_ForceRefreshEnabled Then
            WebBrowser2.Refresh()
        End If
        ' Clears the wait flag, reattaches mouse-over handling and unmasks the picture panel. On
        ' the search page it also toggles the matching-content link.
        bWebWait = False
        attachWebBrowserMouseOverEvent(Me, WebBrowser2)
        doUnMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, 1, False, False)
        If iImagePage = pageType.imageSearch Then
            modMain.doToggleMediaContentLink(1, g_searchMatchingContent.imageMessage, WebBrowser2, False)
        End If
        doToggleInputFieldFocus(0, "", False)
        DoEvents(False)
    End Sub

    Private Sub WebBrowser2_Navigating(sender As Object, e As System.Windows.Forms.WebBrowserNavigatingEventArgs) Handles WebBrowser2.Navigating
        Dim navUrl As String = e.Url.AbsoluteUri
        navUrl = Uri.UnescapeDataString(navUrl)

        ' While low-quality thumbnail generators are running, any navigation that is not to home
        ' pictures, folders or a category is cancelled.
        If InStr(1, UCase(navUrl), "HOMEPICTURES") = 0 And InStr(1, UCase(navUrl), "SHOWFOLDERS") = 0 And InStr(1, UCase(navUrl), "SHOWCATEGORY") = 0 AndAlso areLQThumbGeneratorsRunning() Then
            e.Cancel = True
            Return
        End If

        If Not highlightingFolder Then
            ' parsedata: links never load as pages. They are cancelled, parsed into navData and
            ' mapped to an image navigation key. The Replace is case-sensitive, so only a
            ' lowercase prefix is removed.
            If InStr(1, UCase(navUrl), "PARSEDATA:") <> 0 Then
                e.Cancel = True
                Dim navParams As String = navUrl
                navParams = Replace(navParams, "parsedata:", "")
                parseNavData(navParams)

                ' Only an exact key of "HOMEPICTURES:" matches here.
                If navData.key = "HOMEPICTURES:" Then
                    e.Cancel = True
                    ezfpImageNavigationData.key = 7
                    tmrNavImages.Enabled = True
                    Return
                End If

                If InStr(1, navData.action, "SHOWIMGS") > 0 Then
                    ezfpImageNavigationData.key = 2
                    tmrNavImages.Enabled = True
                    Return
                End If

                If InStr(1, navData.action, "SHOWNAVIMGSPAGE") > 0 Then
                    ezfpImageNavigationData.key = 13
                    tmrNavImages.Enabled = True
                    Return
                End If

                ' Sets the multi-folder show-all flag and then uses the same key 2 as a plain
                ' image display.
                If InStr(1, navData.action, "SHOWALLIMGS") > 0 Then
                    multiFolderShowAllImages = True
                    ezfpImageNavigationData.key = 2
                    tmrNavImages.Enabled = True
                    Return
                End If

                If InStr(1, navData.action, "REFRESHIMGS") > 0 Then
                    ' Doubled backslashes in the key are collapsed for display. Answering No does
                    ' nothing more, because the navigation was already cancelled.
                    If frmEZFPMessageBox.showEZFPMsgBox("Refresh images in: " & Replace(navData.key, "\\", "\") & "?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", _
                                                        False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                        ezfpImageNavigationData.key = 3
                        tmrNavImages.Enabled = True
                        Return
                    End If
                ElseIf InStr(1, navData.action, "SHOWFOLDERS") > 0 Then
                    ezfpImageNavigationData.key = 9
                    tmrNavImages.Enabled = True
                    Return
                End If
            Else
                ' Links outside parsedata: are matched as whole URL prefixes and are only
                ' cancelled when recognised, except for the final check below.
                If InStr(1, UCase(navUrl), "REFRESHCATEGORIES:") <> 0 Then
                    e.Cancel = True
                    ezfpImageNavigationData.key = 6
                    tmrNavImages.Enabled = True
                    Return
                End If

                If InStr(1, UCase(navUrl), "MAXPIC") <> 0 Then
                    e.Cancel = True
                    ' A MAXPICID: link carries a numeric picture ID in its local path, which is
                    ' converted to Long and resolved to a file name. Other MAXPIC links use the
                    ' local path as the file.
                    If InStr(1, UCase(navUrl), "MAXPICID:") <> 0 Then
                        navUrl = getPictureNameById(CLng(e.Url.LocalPath))
                    Else
                        navUrl = e.Url.LocalPath
                    End If
                    bShowingMax = True
                    bMaxNav = True
                    frmMaxPic.A_MaxPicIt(navUrl, 0, False, "", False, Nothing, -1, False, False, 1.0, "", False, False, False, False, False, False)
                    Return
                End If

                If InStr(1, UCase(navUrl), "HOMEPICTURES:") <> 0 Then
                    e.Cancel = True
                    navUrl = Replace(navUrl, "homepictures:", "")
                    ezfpImageNavigationData.key = 7
                    tmrNavImages.Enabled = True
                    Return
                End If

                If InStr(1, UCase(navUrl), "SEARCH:") <> 0 Then
                    e.Cancel = True
                    showSearchOptions(3, False)
                    Return
                End If

                ' Any remaining URL without a lowercase ".htm" is cancelled, except about:blank
                ' and blank.htm, so only HTML pages load in the view.
                If InStr(1, navUrl, ".htm") = 0 AndAlso navUrl <> "about:blank" And Not navUrl.Contains("blank.htm") Then
                    e.Cancel = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' In the isotope layout the setting is used as stored. Otherwise the count is rows times
    ''' columns, so 4 rows by 5 columns gives 20.
    ''' </summary>
    Public Function getTotalVidThumbsPerPage() As Integer
        Dim thumbsPerPage As Integer
        Dim displaySettings As webpageDisplaySettings = doGetWebpageDisplaySettings(pageDisplaySettingsKey.videos)

        If g_UseVideoISOLayout Then
            thumbsPerPage = displaySettings.isoThumbsPerPage
        Else
            thumbsPerPage = displaySettings.layoutRows * displaySettings.layoutColumns
        End If

        Return thumbsPerPage
    End Function

    ''' <summary>
    ''' Toggles the category ID in the shared selection list: a present ID is removed and a missing
    ''' one is added. The selected-media display is then refreshed.
    ''' </summary>
    Public Sub updateCheckedVideoCategories(id As String)
        If g_selectedVideoCategories.Contains(id) Then
            g_selectedVideoCategories.Remove(id)
        Else
            g_selectedVideoCategories.Add(id)
        End If
        doUpdateSelectedMediaDisplay(mediaTypes.videocategory, False)
    End Sub

    Public Sub updateCheckedImageCategories(id As String)
        If g_selectedImageCategories.Contains(id) Then
            g_selectedImageCategories.Remove(id)
        Else
            g_selectedImageCategories.Add(id)
        End If
        ' Unlike the video version, the image toggle also refreshes the header category highlight
        ' before the selected-media display.
        toggleHeaderCategorySelectedDisplay()
        doUpdateSelectedMediaDisplay(mediaTypes.category, False)
    End Sub

End Class
