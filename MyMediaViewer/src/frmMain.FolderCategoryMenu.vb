' Routes the folder and category context-menu commands for videos and pictures, builds the picture
' query for a folder or category slideshow, starts tag and folder browsing, and copies a category
' or folder thumbnail to the clipboard. doFolderCategoryMenuOption works in three phases: it
' resolves the target category from the media type and page, decides from the object-context flags
' whether the command targets a category or a folder, and then dispatches on the numeric command.
' Many branches read and overwrite shared form state such as currentFolderName, currentFolderIdx,
' currentVideoCategory and currentPictureCategory, and the selection collections.
' getImageFolderSQL empties and refills tmp_keyword2 and returns a query that joins against it, so
' that query must run before the table is emptied again.
Imports System.Security
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Logging
Imports AxWMPLib
Imports System.Threading
Imports MediaInfoNET
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen 'Used for full screen SnapMode


    ''' <summary>
    ''' Builds one search key from the names of the selected image tag categories in
    ''' g_selectedImageTagCategories, so the result depends only on that selection.
    ''' </summary>
    Public Sub doShowAllImagesByTag(ByVal tagcategoryidx As Integer)
        Dim searchKey As String = ""
        For Each key In g_selectedImageTagCategories
            ' A delimiter is added only once the key already holds text, so two selections named,
            ' for example, "Beach" and "Sunset" give "Beach" & UDELIM & "Sunset" with no leading
            ' separator.
            If searchKey.Trim.Length > 0 Then searchKey &= UDELIM
            searchKey &= g_ImageTagCategory(key)
        Next
        ' With no selection, or only blank names, no search is started.
        If searchKey.Trim.Length > 0 Then
            doAdvancedQuickTagSearch(searchKey) 'processes tags and initiates search
        End If
    End Sub

    ''' <summary>
    ''' Same as the image version, but reads g_selectedVideoTagCategories and names from
    ''' g_VideoTagCategory.
    ''' </summary>
    Public Sub doShowAllVideosByTag(ByVal tagcategoryidx As Integer)
        Dim searchKey As String = ""
        For Each key In g_selectedVideoTagCategories
            If searchKey.Trim.Length > 0 Then searchKey &= UDELIM
            searchKey &= g_VideoTagCategory(key)
        Next
        If searchKey.Trim.Length > 0 Then
            doAdvancedQuickTagSearch(searchKey) 'processes tags and initiates search
        End If

    End Sub

    Public Sub doShowAllVideosInFolders()
        doMovieNavigate(37, "")
    End Sub

    ''' <summary>
    ''' Only sets the navigation key and enables the timer, so the browsing work is left to
    ''' tmrNavImages' Tick handler and is not done inside this call.
    ''' </summary>
    Public Sub doShowAllImagesInFolders()
        ezfpImageNavigationData.key = 2001
        tmrNavImages.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns the SELECT that feeds the picture slideshow, built from folder and category entries.
    ''' Folder entries are written as rows into tmp_keyword2, and category entries become an OR list
    ''' of category ids.
    ''' </summary>
    Private Function getImageFolderSQL() As String
        Dim slideShowSQl As String

        ' For command 7 the temp table is not touched, and the returned template's {0} placeholder
        ' is left for the caller to fill.
        If g_slideshowParams.cmd = 7 Then
            Return "SELECT * FROM pictures WHERE categoryid = {0}"
        End If
        'Begin processing folder categories
        ExecSQL("DELETE FROM tmp_keyword2")
        Dim categoryIDs As String = ""
        Dim bRootFolders As Boolean = False
        slideShowSQl = ""

        ' An explicit folder selection takes priority. Otherwise every folder from the last entry
        ' of imgnavigationObj is used, which needs that list to be non-empty.
        Dim imgFolders As New ArrayList()
        If g_selectedImageFolders.Count > 0 Then
            For Each Item In g_selectedImageFolders
                imgFolders.Add(Item)
            Next
        Else
            For Each Item As String In imgnavigationObj(imgnavigationObj.Count - 1).totalFolders
                imgFolders.Add(Item.ToString)
            Next
        End If

        Dim bIsRootFolder As Boolean
        Dim allDirs As New ArrayList
        ' Each entry is either a category marker (it contains EZFP_CATEGORY) that adds an id
        ' condition, or a folder path whose rows go into the temp table.
        For Each item In imgFolders
            If item.ToString.Contains(EZFP_CATEGORY) Then
                If categoryIDs <> "" Then
                    categoryIDs &= " OR "
                End If
                ' For example, two category entries whose ids resolve to 3 and 5 give "categoryid
                ' = 3 OR categoryid = 5".
                categoryIDs &= "categoryid = " & getCategoryIdByName(item.ToString.Replace(EZFP_CATEGORY, ""), 1)
            Else
                bRootFolders = True
                ' A root-folder entry inserts only that folder. Any other folder entry inserts the
                ' folder together with every subfolder that GetAllFolderDirectories collects.
                bIsRootFolder = If(item.ToString.StartsWith(EZFP_ROOT_FOLDER), True, False)
                item = item.ToString.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, "")
                ' The path is normalized with addSlash before the Contains check below, so the top
                ' folder is not inserted twice when the directory scan already returned it.
                item = addSlash(item.ToString)
                If bIsRootFolder Then
                    doInsertFolderInSlideshowTempTable(item, False)
                Else
                    allDirs.Clear()
                    GetAllFolderDirectories(item, allDirs)
                    If allDirs.Contains(item) = False Then allDirs.Add(item)
                    For Each folder As String In allDirs
                        doInsertFolderInSlideshowTempTable(folder, False)
                    Next
                End If
            End If
        Next
        ' If every entry was a category marker, the query filters pictures by the OR list alone
        ' and needs no join.
        If Not bRootFolders Then
            slideShowSQl = "SELECT * FROM pictures WHERE (" & categoryIDs & ")"
        Else
            Dim folderSQL As String = "SELECT * FROM pictures INNER JOIN tmp_keyword2 t1 ON pictures.fullpath = t1.tmpkeyword"
            ' The favorite and quick-access views get no category filter. Otherwise the joined
            ' rows are limited to the slideshow's category id. This WHERE belongs only to the
            ' first SELECT of any UNION added below.
            Dim categorySQL As String = If(g_slideshowParams.category.Equals(EZFP_FAVORITE_FOLDERS) Or g_slideshowParams.category.Equals(EZFP_QUICKACCESS_FOLDERS), "", " WHERE categoryid = " & getCategoryIdByName(g_slideshowParams.category, 1) & "")
            slideShowSQl = folderSQL & categorySQL
            If categoryIDs.Length > 0 Then
                slideShowSQl &= " UNION "
                ' The category half is padded with an
                ' empty tmpkeyword column. This matches the extra column that the join adds to
                ' SELECT *, since UNION needs equal column counts.
                slideShowSQl &= "SELECT *" & ", '' as tmpkeyword" & " FROM pictures WHERE (" & categoryIDs & ")"
            End If
        End If
        Return slideShowSQl
    End Function

    ''' <summary>
    ''' Runs context-menu command cmd against the current category or folder. It reads mediaType,
    ''' the current page, currentFolderIdx and currentFolderName, and several branches overwrite
    ''' those shared fields.
    ''' </summary>
    Private Sub doFolderCategoryMenuOption(ByVal cmd As Integer)
        Dim strCatFolder As String
        Dim bEnableMoveOptions As Boolean
        Dim bApplyMoveToAll As Boolean = True

        Dim strcategory As String = ""
        Dim strmsg As String

        ' On a category page the current category is used, falling back to the global gvCategory
        ' or gCategory when it is blank. On a folders page the global value is used directly.
        Select Case mediaType
            Case mediaTypes.movies
                Select Case iVideoPage
                    Case 0 'Genre Category
                        strcategory = currentVideoCategory
                        If strcategory.Trim.Length = 0 Then strcategory = gvCategory
                    Case 1 'Folders page
                        strcategory = gvCategory
                End Select
            Case mediaTypes.pictures
                Select Case iImagePage
                    Case IMAGE_PAGE_CATEGORIES
                        strcategory = currentPictureCategory
                        If strcategory.Trim.Length = 0 Then
                            strcategory = gCategory
                        End If
                    Case IMAGE_PAGE_FOLDERS
                        strcategory = gCategory
                End Select
        End Select


        ' When a folder is highlighted in the favorites view or the unfiltered folders view (quick
        ' access is also checked for pictures), the category comes from that folder. A marker
        ' entry yields the name after the marker. A plain path is stripped of descriptors and
        ' looked up by media path. The result is written back to the current category field, so
        ' later code sees it.
        If currentFolderIdx > -1 Then
            Select Case mediaType
                Case mediaTypes.movies
                    If iVideoPage = 1 AndAlso (gvCategory.Equals(EZFP_FAVORITE_FOLDERS) Or gvCategory.Trim.Length = 0) Then
                        strCatFolder = l_videoFolderInfo.totalFolders.Item(currentFolderIdx)
                        If Not strCatFolder.Contains(EZFP_CATEGORY) Then
                            strCatFolder = stripFolderDescriptors(strCatFolder)
                            strcategory = doGetCategoryFromMediaPath(strCatFolder, 0)
                        Else
                            strcategory = strCatFolder.Replace(EZFP_CATEGORY, "").Trim
                        End If
                        currentVideoCategory = strcategory
                    End If
                Case mediaTypes.pictures
                    'Determine the proper catgory based on the root folder selected in the view
                    If iImagePage = IMAGE_PAGE_FOLDERS AndAlso (gCategory.Equals(EZFP_FAVORITE_FOLDERS) Or gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Or gCategory.Trim.Length = 0) Then
                        strCatFolder = l_pictureFolderInfo.totalFolders.Item(currentFolderIdx)
                        If Not strCatFolder.Contains(EZFP_CATEGORY) Then
                            strCatFolder = stripFolderDescriptors(strCatFolder)
                            strcategory = doGetCategoryFromMediaPath(strCatFolder, 1)
                        Else
                            strcategory = strCatFolder.Replace(EZFP_CATEGORY, "").Trim
                        End If
                        currentPictureCategory = strcategory
                    End If
            End Select
        End If
        Select Case mediaType
            Case mediaTypes.movies
                ' An object context of 0 puts the command in category mode. Commands 1, 4, 11 and
                ' 17 use this flag to choose between acting on the category and acting on the
                ' folder.
                bEnableMoveOptions = If(g_VideoObjectContext = 0, True, False)
            Case mediaTypes.pictures
                bEnableMoveOptions = If(g_ImageObjectContext = 0, True, False)
        End Select


        ' bApplyMoveToAll becomes False only in category mode on a folders page. strmsg is set in
        ' exactly that case, and commands 7 and 8 read it only then, so it is never read while
        ' unassigned.
        If bEnableMoveOptions Then
            Select Case mediaType
                Case mediaTypes.movies
                    If iVideoPage = 1 Then
                        bApplyMoveToAll = False
                    End If
                Case mediaTypes.pictures
                    If iImagePage = IMAGE_PAGE_FOLDERS Then
                        bApplyMoveToAll = False
                    End If
            End Select

            If Not bApplyMoveToAll Then
                strmsg = "Navigate to <b>" & If(mediaType = mediaTypes.movies, "Video", "Image") & " Categories</b> to rename this item"
            End If
        End If

        ' Each numbered case handles one menu command. Cases not listed do nothing.
        Select Case cmd
            Case 1 'Add new item
                Select Case mediaType
                    Case mediaTypes.movies
                        ' Adding an item opens the movie dialog with the current category id in
                        ' category mode, or with the folder index in folder mode. Each is skipped
                        ' while its value is -1.
                        Select Case bEnableMoveOptions
                            Case True
                                If currentVideoCategoryID > -1 Then
                                    showMovieInfoDialog("", False, False, False, False, currentVideoCategoryID, 0, -1, -1, "", -1, False)
                                End If
                            Case Else
                                If currentFolderIdx > -1 Then
                                    showMovieInfoDialog("", False, False, False, False, currentFolderIdx, 1, -1, -1, "", -1, False)
                                End If
                        End Select
                    Case mediaTypes.pictures
                        Select Case bEnableMoveOptions
                            Case True
                                If strcategory.Length > 0 Then
                                    ' Searches the image category keys in order for the resolved
                                    ' name and passes its 1-based position, stopping at the first
                                    ' match. For example, a name found at index 2 passes 3.
                                    For iCategoryIdx = 0 To (gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count - 1)
                                        If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Keys(iCategoryIdx) = strcategory Then
                                            doImageCategoryOptions(1, iCategoryIdx + 1)
                                            Exit For
                                        End If
                                    Next
                                End If
                            Case Else
                                If currentFolderIdx > -1 Then
                                    showPictureInfoDialog(currentFolderIdx, -1, -1)
                                End If
                        End Select
                End Select

            Case 2 'View folder
                If currentFolderName <> "" Then
                    Try
                        ' The path is quoted so folders with spaces open correctly. Failure to
                        ' start Explorer is silently ignored.
                        Process.Start("explorer.exe", """" & currentFolderName & """")
                    Catch ex As Exception
                    End Try

                End If

            Case 3 'Add new folder to category
                doAddNewFolderToCategory(strcategory)

            Case 4 'Choose a custom thumbnail
                ' An empty result from the dialog skips the update. The chosen file is handed over
                ' through gPicture, while the update call itself passes an empty file name.
                Dim strimagefile As String = doShowMediaSelectDialog(mediaTypes.Images, "Select custom " & If(bEnableMoveOptions, "category", "folder") & " thumbnail", False, Nothing)
                If strimagefile <> "" Then
                    gPicture = strimagefile
                    updateCategoryFolderThumbnail(bEnableMoveOptions, strcategory, "", -1, "", False)
                End If

            Case 5 'Refresh folder
                ' Refresh acts only in category mode. In folder mode the command does nothing.
                Select Case bEnableMoveOptions
                    Case True
                        doRefreshCategoryFolders(strcategory)
                End Select

            Case 6 'Toggle Family friendly
                doToggleFolderFavorites()

            Case 7 'Category - Rename Category
                ' Renaming from the folders page only shows the prepared hint and exits.
                If Not bApplyMoveToAll Then
                    frmEZFPMessageBox.showEZFPMsgBox(strmsg, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    Exit Sub
                End If
                doGlobalRenameCategory()

            Case 8 'Folder - Rename Folder
                If Not bApplyMoveToAll Then
                    frmEZFPMessageBox.showEZFPMsgBox(strmsg, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                    Exit Sub
                End If
                doGlobalRenameFolder()

            Case 9 'Folder - Delete Folder
                ' currentFolderName itself is overwritten with its stripped form. If the delete
                ' reports failure, the page is not rebuilt. For pictures the content statistics
                ' are refreshed before the rebuild.
                If currentFolderName <> "" Then
                    currentFolderName = stripFolderDescriptors(currentFolderName)
                    Select Case mediaType
                        Case mediaTypes.movies
                            If Not frmSettings.deleteMoviePath(currentFolderName, strcategory, True) Then Exit Sub
                            rebuildVideoPage()
                        Case mediaTypes.pictures
                            If Not frmSettings.deletePicturePath(currentFolderName, strcategory, True) Then Exit Sub
                            getMediaContentStats(mediaTypes.Images)
                            rebuildPicturePage(-1, True)
                    End Select
                End If

            Case 10 'Category - Delete Category
                ' A category is deleted only when a name was resolved above.
                If strcategory.Length > 0 Then
                    Select Case mediaType
                        Case mediaTypes.movies
                            frmSettings.deleteMovieCategory(strcategory, 1, False)
                        Case mediaTypes.pictures
                            frmSettings.deletePictureCategory(strcategory, 1, False)
                    End Select
                End If

            Case 11 'Change thumbnail
                ' Regenerates the thumbnails. The item name is cleaned with stripCharacters, old
                ' GIF and JPG thumbnails matching the name pattern are deleted, new ones are
                ' created, and the cache is then queried for the result.
                Dim itmname As String = stripCharacters(If(bEnableMoveOptions, strcategory, currentFolderName))
                Dim categoryid As Integer = getCategoryIdByName(strcategory, 0)
                Dim thumbfile As String = ""
                If bEnableMoveOptions Then
                    'Delete existing thumbs in the category
                    KillFiles(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & categoryid & "_*.gif", False)
                    KillFiles(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & categoryid & "_*.jpg", False)
                    'Recreate new thumbs in the category
                    doCreateVideoFolderThumb(0, "", categoryid, itmname, "")
                    'Determine if category video thumbnail is aleady in cache
                    thumbfile = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & categoryid, True)
                Else
                    'Delete existing thumbs in the folder
                    KillFiles(ensureFileNameLength(ezfpImageThumbFolder & "folder_vthumb_" & itmname) & "_*.gif", False)
                    KillFiles(ensureFileNameLength(ezfpImageThumbFolder & "folder_vthumb_" & itmname) & "_*.jpg", False)
                    'Recreate new thumbs in the folder
                    doCreateVideoFolderThumb(1, currentFolderName, categoryid, itmname, "")
                    'Determine if folder video thumbnail is aleady in cache
                    thumbfile = getCategoryFolderThumbnail("folder_vthumb_" & itmname, True)
                End If

                ' If no regenerated thumbnail is found in the cache, the stored thumbnail is left
                ' unchanged.
                If thumbfile.Length > 0 Then
                    updateCategoryFolderThumbnail(bEnableMoveOptions, strcategory, thumbfile, categoryid, "", False)
                End If

            Case 12 'Category/Folder - Move
                Dim bSuccess As Boolean = False
                Dim msg As String = ""
                Select Case mediaType
                    Case mediaTypes.movies
                        'Move can work with either one selected folder or multiple selected folders
                        If g_selectedVideoFolders.Count > 1 Then
                            For Each strfolder In g_selectedVideoFolders
                                currentFolderName = stripFolderDescriptors(strfolder.ToString)
                                'Call the move function in the frmSetings module without prompts
                                If frmSettings.moveVideoPathToNewCategory(currentFolderName, strcategory, True, msg, True) Then
                                    bSuccess = True
                                End If
                            Next
                        Else
                            If currentFolderName = "" Then Exit Sub
                            currentFolderName = stripFolderDescriptors(currentFolderName)
                            If frmSettings.moveVideoPathToNewCategory(currentFolderName, strcategory, False, "", False) Then
                                bSuccess = True
                            End If
                        End If

                        ' Navigation happens only after a successful move. moviePathsUpdated is
                        ' reset first.
                        If Not bSuccess Then Exit Sub
                        frmSettings.moviePathsUpdated = False
                        doMovieNavigate(33, "")
                    Case mediaTypes.pictures
                        'Move can work with either one selected folder or multiple selected folders
                        If g_selectedImageFolders.Count > 1 Then
                            For Each strfolder In g_selectedImageFolders
                                currentFolderName = stripFolderDescriptors(strfolder.ToString)
                                'Call the move function in the frmSetings module without prompts
                                If frmSettings.moveImagePathToNewCategory(currentFolderName, strcategory, True, msg, True) Then
                                    bSuccess = True
                                End If
                            Next
                        Else
                            If currentFolderName = "" Then Exit Sub
                            currentFolderName = stripFolderDescriptors(currentFolderName)
                            If frmSettings.moveImagePathToNewCategory(currentFolderName, strcategory, False, "", False) Then
                                bSuccess = True
                            End If
                        End If

                        ' Same success rule for pictures. The picture home page is reloaded after
                        ' picCatsUpdated is reset.
                        If Not bSuccess Then Exit Sub
                        frmSettings.picCatsUpdated = False
                        doHomePictures()
                End Select
            Case 13 'Folder - Remove from Quick Access
                ' The favorites view is redrawn only when pictures are shown inside the
                ' quick-access category.
                doToggleQuickAccessImageFolder(False)
                If mediaType = mediaTypes.pictures AndAlso gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                    doShowFavorites(2, 1)
                End If
            Case 14 'Video/Picture - Change Folder Settings
                If currentFolderName <> "" Then
                    currentFolderName = stripFolderDescriptors(currentFolderName)
                    ' allowChangeFolderSettings gates the edit using mode 2. Command 15 uses mode
                    ' 3 and passes False as the delete's third argument, where command 9 passes
                    ' True.
                    If allowChangeFolderSettings(currentFolderName, mediaType, 2) Then
                        Select Case mediaType
                            Case mediaTypes.movies
                                frmSettings.updateMoviePath(currentFolderName)
                            Case mediaTypes.pictures
                                frmSettings.updatePicturePath(currentFolderName)
                        End Select
                    End If

                End If
            Case 15 'Video/Picture - Make / Un-make ODM folder
                If currentFolderName <> "" Then
                    currentFolderName = stripFolderDescriptors(currentFolderName)
                    If allowChangeFolderSettings(currentFolderName, mediaType, 3) Then
                        Select Case mediaType
                            Case mediaTypes.movies
                                If Not frmSettings.deleteMoviePath(currentFolderName, strcategory, False) Then Exit Sub
                                rebuildVideoPage()
                            Case mediaTypes.pictures
                                If Not frmSettings.deletePicturePath(currentFolderName, strcategory, False) Then Exit Sub
                                getMediaContentStats(mediaTypes.Images)
                                rebuildPicturePage(-1, True)
                        End Select
                    End If

                End If
            Case 16 'Remove custom thumbnail
                updateCategoryFolderThumbnail(bEnableMoveOptions, strcategory, "", -1, "", False)

            Case 17 'Copy Thumb to Clipboard
                copyCategoryFolderThumbnailToClipboard(bEnableMoveOptions, strcategory)

            Case 18 'Paste from Clipboard
                Select Case mediaType
                    Case mediaTypes.movies
                        ' Paste targets a single-entry map from the current folder to its path
                        ' node and category, built fresh on each paste.
                        EZFPCurrentMediaInfo_Videos.Clear()
                        Dim ezfpPNode As New ezfpCategoryPathNode
                        ezfpPNode.path = addSlash(currentFolderName)
                        ezfpPNode.category = strcategory
                        EZFPCurrentMediaInfo_Videos.Add(currentFolderName, ezfpPNode)
                        doPasteVideoFromClipboard(True)
                        ' Pumps messages until the background file move finishes, so the cache and
                        ' count invalidation below run only after the files are in place.
                        Do While bgwFileMove.IsBusy
                            DoEvents(False)
                        Loop
                        ' Drops the folder's cached data and the category's stored count, so both
                        ' are recomputed.
                        removeVideoFolderFromCache(currentFolderName)
                        Dim folderKey As String = EZFP_CATEGORY & stripCharacters(strcategory)
                        If g_vidFolderCount.ContainsKey(folderKey) Then
                            g_vidFolderCount.Remove(folderKey)
                        End If
                        ' On the genre page a completion message is posted for each selected
                        ' category, using its 1-based list position. On the folders page the
                        ' folder's "_td" count key is removed and background counting restarts.
                        ' Each selected folder then gets a message keyed by its category name, or
                        ' by the current folder's key for plain folder entries.
                        Select Case iVideoPage
                            Case 0 'Genre
                                For Each item In g_selectedVideoCategories
                                    For iCategoryIdx = 0 To (gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count - 1)
                                        If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Keys(iCategoryIdx) = item Then
                                            doShowEZFPInformationMsg("Paste complete", 0, True, iCategoryIdx + 1, False, False)
                                        End If
                                    Next
                                Next
                            Case 1 'Folders
                                folderKey = stripCharacters(currentFolderName) & "_td"
                                If g_vidFolderCount.ContainsKey(folderKey) Then
                                    g_vidFolderCount.Remove(folderKey)
                                End If
                                doStartFolderVideoCountBackgroundProcess()
                                For Each item In g_selectedVideoFolders
                                    Dim selectedFolder As String = item.ToString
                                    If selectedFolder.Contains(EZFP_CATEGORY) Then
                                        doShowEZFPInformationMsg("Paste complete", 0, True, stripCharacters(selectedFolder.Replace(EZFP_CATEGORY, "")) & "_td", False, False)
                                    Else
                                        doShowEZFPInformationMsg("Paste complete", 0, True, folderKey, False, False)
                                    End If
                                Next
                        End Select

                    Case mediaTypes.pictures
                        EZFPCurrentMediaInfo_Images.Clear()
                        Dim ezfpPNode As New ezfpCategoryPathNode
                        ezfpPNode.path = addSlash(currentFolderName)
                        ezfpPNode.category = strcategory
                        ' Unlike the video node, the image node also carries the category id,
                        ' looked up with mode 1.
                        ezfpPNode.categoryid = getCategoryIdByName(strcategory, 1)
                        EZFPCurrentMediaInfo_Images.Add(currentFolderName, ezfpPNode)
                        doPasteImageFromClipboard(True)
                        removeImageFolderFromCache(currentFolderName)
                        Dim folderKey As String = EZFP_CATEGORY & stripCharacters(strcategory)
                        If g_imgFolderCount.ContainsKey(folderKey) Then
                            g_imgFolderCount.Remove(folderKey)
                        End If
                        Select Case iImagePage
                            Case IMAGE_PAGE_CATEGORIES 'Genre
                                For Each item In g_selectedImageCategories
                                    For iCategoryIdx = 0 To (gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Count - 1)
                                        If gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Keys(iCategoryIdx) = item Then
                                            doShowEZFPInformationMsg("Paste complete", 1, True, iCategoryIdx + 1, False, False)
                                        End If
                                    Next
                                Next
                            Case IMAGE_PAGE_FOLDERS 'Folders
                                folderKey = stripCharacters(currentFolderName) & "_td"
                                If g_imgFolderCount.ContainsKey(folderKey) Then
                                    g_imgFolderCount.Remove(folderKey)
                                End If
                                doStartFolderImageCountBackgroundProcess()
                                For Each item In g_selectedImageFolders
                                    Dim selectedFolder As String = item.ToString
                                    If selectedFolder.Contains(EZFP_CATEGORY) Then
                                        doShowEZFPInformationMsg("Paste complete", 1, True, stripCharacters(selectedFolder.Replace(EZFP_CATEGORY, "")) & "_td", False, False)
                                    Else
                                        doShowEZFPInformationMsg("Paste complete", 1, True, folderKey, False, False)
                                    End If
                                Next
                        End Select
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Copies the cached thumbnail of the current category or folder to the clipboard. The ByRef
    ''' parameters are only read. The clipboard is cleared first, so it stays empty when no
    ''' thumbnail is found, and any exception is swallowed.
    ''' </summary>
    Public Sub copyCategoryFolderThumbnailToClipboard(ByRef isCategory As Boolean, ByRef category As String)
        Try
            Dim strfolder As String = ""
            Dim thumbfile As String = ""
            Dim itmname As String = currentFolderName
            Clipboard.Clear()
            Select Case isCategory
                Case True
                    ' Here the current mediaType is passed as the lookup's second argument. Other
                    ' callers in this code pass literal 0 or 1.
                    Dim categoryid As Integer = getCategoryIdByName(category, mediaType)
                    'Determine if category video thumbnail is aleady in cache
                    thumbfile = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & categoryid, False)
                Case Else
                    strfolder = stripCharacters(itmname)
                    Dim foldertypeprefix As String = ""
                    ' Folder thumbnails use a prefix per media type, folder_vthumb_ for videos and
                    ' folder_thumb_ for pictures. For any other media type the prefix stays empty.
                    Select Case mediaType
                        Case mediaTypes.movies
                            foldertypeprefix = "folder_vthumb_"
                        Case mediaTypes.pictures
                            foldertypeprefix = "folder_thumb_"
                    End Select
                    thumbfile = getCategoryFolderThumbnail(foldertypeprefix & strfolder, False)
            End Select
            If thumbfile.Trim.Length > 0 Then
                ' getCategoryFolderThumbnail yields a name relative to ezfpImageThumbFolder, so
                ' the folder is joined on here.
                CopyImageFileToClipboard(ezfpImageThumbFolder & thumbfile)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
