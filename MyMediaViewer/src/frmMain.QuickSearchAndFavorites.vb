' Handles several form-level tasks: refreshing category, folder and tag thumbnails in the embedded
' web pages by injecting jQuery scripts, finishing high-quality picture thumbnail batches, running
' quick searches, and toggling favorite folders. A quick search goes through bgwQS: doQuickSearch
' starts the worker only when it is idle, DoWork hands the text back unchanged, and
' RunWorkerCompleted fills the search form on the UI thread and calls performMediaSearch.
' Favorites are kept in three places at once: the favoritefolders table, the favoriteVideoFolders
' or favoriteImageFolders collections keyed by path, and the classes on the page's favorite
' elements. The toggle methods update all three before doShowFavoritesPage redraws the favorites
' page when it is the current category. The shared mediaType chooses WebBrowser1 for videos and
' WebBrowser2 otherwise.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.Data.EntityClient

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Applies a freshly computed thumbnail to an element on the current page; typ 0 is a category,
    ''' 1 a folder and 2 a tag. The dimension helpers fill width, height, clip rectangle and offsets
    ''' through their ByRef arguments, and the last argument selects a layout; for example, a video
    ''' category uses 7 on iVideoPage 0 and 8 on any other page.
    ''' </summary>
    Public Sub doUpdateCategoryFolderThumbnail(ByVal typ As Integer, ByVal ID As String, ByVal thumb As String, ByVal foldername As String)
        Dim l_bCropped As Boolean = False
        Dim l_width, l_height, l_maxWidth, l_maxHeight, l_clipTop, l_clipRight, l_clipBottom, l_clipLeft, l_offsetTop, l_offsetLeft As Integer
        Dim l_bUpdate As Boolean = False
        Dim wb As WebBrowser = If(mediaType = MEDIA_TYPE_VIDEOS, WebBrowser1, WebBrowser2)

        Select Case typ
            Case 0
                ' Categories are marked for update with no existence check on the page, unlike
                ' folders and tags.
                doCalculateCategoryThumbDimensions(thumb, l_width, l_height, l_bCropped, l_maxWidth, l_maxHeight, l_clipTop, l_clipRight, l_clipBottom, l_clipLeft, l_offsetTop, l_offsetLeft, If(mediaType = MEDIA_TYPE_VIDEOS, If(iVideoPage = 0, 7, 8), If(iImagePage = IMAGE_PAGE_CATEGORIES, 3, 4)))
                l_bUpdate = True
            Case 1
                foldername = addSlash(foldername)
                ' IDs may arrive with the "_td" suffix, so "abc_td" becomes "abc"; the suffix is
                ' added back for the existence check, while the "_img" and "_imgdiv" selectors
                ' below use the bare ID.
                If ID.EndsWith("_td") Then
                    ID = ID.Substring(0, ID.Length - 3)
                End If
                ' The placeholder image is treated as no thumbnail, so the empty-path check below
                ' cancels the update.
                If thumb.EndsWith("empty-folder.png") Then
                    thumb = ""
                End If
                doCalculateFolderThumbDimensions(thumb, foldername, False, l_width, l_height, l_bCropped, l_maxWidth, l_maxHeight, l_clipTop, l_clipRight, l_clipBottom, l_clipLeft, l_offsetTop, l_offsetLeft, If(mediaType = MEDIA_TYPE_VIDEOS, 8, 4))
                ' The update goes ahead only when the page function's result is greater than zero.
                If wb.Document.InvokeScript("eval", New Object() {"doesFolderIDExist('" & ID & "_td');"}) > 0 Then
                    l_bUpdate = True
                End If
            Case 2
                If ID.EndsWith("_td") Then
                    ID = ID.Substring(0, ID.Length - 3)
                End If
                doCalculateFolderThumbDimensions(thumb, foldername, False, l_width, l_height, l_bCropped, l_maxWidth, l_maxHeight, l_clipTop, l_clipRight, l_clipBottom, l_clipLeft, l_offsetTop, l_offsetLeft, If(mediaType = MEDIA_TYPE_VIDEOS, 9, 10))
                If wb.Document.InvokeScript("eval", New Object() {"doesTagIDExist('" & ID & "_td');"}) > 0 Then
                    l_bUpdate = True
                End If
        End Select

        ' An empty or whitespace-only thumbnail path cancels the update in every case, categories
        ' included.
        If thumb.Trim.Length = 0 Then
            l_bUpdate = False
        End If

        If l_bUpdate Then
            execJSScript(wb, "$(""#" & ID & "_img"").width(" & l_width & ");", False)
            execJSScript(wb, "$(""#" & ID & "_img"").height(" & l_height & ");", False)
            If EZFP_USEOLDASCIICHARACTERLOGIC Then
                ' The current tick count is appended as a query string so the browser fetches the
                ' file again instead of showing a cached copy of the same path.
                execJSScript(wb, "$(""#" & ID & "_img"").attr(""src"",""" & New Uri(thumb).AbsoluteUri & "?" & DateTime.Now.Ticks.ToString & """);", False)
            Else
                ' Here only the directory is turned into a URI, and the file name is appended as
                ' it stands; the flag chooses between this and converting the whole path.
                execJSScript(wb, "$(""#" & ID & "_img"").attr(""src"",""" & New Uri(addSlash(Path.GetDirectoryName(thumb))).AbsoluteUri & Path.GetFileName(thumb) & "?" & DateTime.Now.Ticks.ToString & """);", False)
            End If
            ' The CSS clip rectangle takes top, right, bottom and left in that order; the offsets
            ' are then negated, so an offsetTop of 10 sets top to -10px and moves the div up by
            ' that amount.
            execJSScript(wb, "$(""#" & ID & "_imgdiv"").css(""clip"",""rect(" & l_clipTop & "px " & l_clipRight & "px " & l_clipBottom & "px " & l_clipLeft & "px)"");", False)
            execJSScript(wb, "$(""#" & ID & "_imgdiv"").css(""top"",""" & -l_offsetTop & "px"");", False)
            execJSScript(wb, "$(""#" & ID & "_imgdiv"").css(""left"",""" & -l_offsetLeft & "px"");", False)
        End If
    End Sub

    Private Sub TestDownloadToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestDownloadToolStripMenuItem.Click
        ' Downloads the setup archive from the configured server to a fixed file on the C drive,
        ' with a random query value so that no cached copy is served.
        downloadfile(My.Settings.SetupDownloadServerURL & "eazyflixpix/EazyFlixPix_Setup.zip?" & getRnd(1000, True), "c:\EazyFlixPix_Setup.zip", "", "", "", False, False, "", False, False, False, False, "", False)
    End Sub

    Private Sub genPictureThumbsHQ_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs)
        ' Passes the high-quality flag and one more than the current HQThumbnailWorkers value to
        ' the shared generator.
        processPictureThumbnailGen(sender, True, e.Argument, HQThumbnailWorkers + 1)
    End Sub

    Private Sub genPictureThumbsHQ_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs)
        Dim progress As Integer = e.ProgressPercentage
        Dim userState As Object = e.UserState
        ' Forwards to the same progress handler the normal thumbnail workers use.
        doImageThumbnailWorker_ProgressChanged(progress, userState)
    End Sub

    ''' <summary>
    ''' Deletes the cached thumbnail of every queued work item after a cancellation. It iterates
    ''' over a ToList snapshot of the values; an exception silently ends the loop and leaves the
    ''' remaining thumbnails in place.
    ''' </summary>
    Private Sub doClearImageThumbnailsCancellationEvent(ByRef thumbWorker As Dictionary(Of Integer, pictureThumbnailWork))
        If thumbWorker.Count > 0 Then
            Try
                For Each l_work In thumbWorker.Values.ToList
                    deleteImageCacheThumbnail(l_work.imgID)
                Next
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub genPictureThumbsHQ_RunWorkerCompleted(sender As System.Object, e As RunWorkerCompletedEventArgs)
        ' After a cancellation, cleanup waits until no HQ generator is still running, so only the
        ' last worker to finish clears the cache.
        If bCancelPictureThumbnails Then
            doHideBackgroundProcessStatus()
            If areHQThumbGeneratorsRunning() = False Then
                doClearImageThumbnailsCancellationEvent(thumbWorkerHQ)
            End If
        Else
            ' Only the last of the concurrent HQ workers to finish applies the results, so the
            ' page is refreshed once per batch.
            If areHQThumbGeneratorsRunning() = False Then
                If thumbWorkerHQ.Count > 0 Then
                    Dim l_lstThumbWork As New List(Of pictureThumbnailWork)
                    doThumbnailWorkerCommand(0, True, l_lstThumbWork, -1, Nothing)
                    For Each l_thumbWork In l_lstThumbWork
                        Try
                            ' Each image is marked with data-thumbnail "1" and its source is
                            ' refreshed at position mpos; an error on one image is ignored so the
                            ' rest still update.
                            execJSScript(WebBrowser2, "if($(""#" & l_thumbWork.imgID & """)){$(""#" & l_thumbWork.imgID & """).attr(""data-thumbnail"",""1""); update_ezfp_image_src(" & l_thumbWork.imgID & ", " & l_thumbWork.mpos & ", false);}", False)
                        Catch ex As Exception
                        End Try
                    Next
                    ' initColorbox is run again after the sources change; the HQ queue is then
                    ' cleared and memory flushed.
                    execJSScript(WebBrowser2, "initColorbox();", False)
                    thumbWorkerHQ.Clear()
                    FlushMemory()
                End If
                ' Queued normal-quality work starts only after the HQ batch has been applied; with
                ' none left, the status display is hidden.
                If thumbWorker.Count > 0 Then
                    doLaunchImageThumbnailProcess(False)
                Else
                    doHideBackgroundProcessStatus()
                End If
            End If
        End If
    End Sub

    Private Sub AddNewPathToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddNewPathToolStripMenuItem.Click
        doFolderCategoryMenuOption(FolderSelectionPathCommand.AddVidPath)
    End Sub

    Public Sub doShowHelp(ByVal tipid As Integer) Implements FormSnapToggleFullScreen.doShowHelp
        frmDidYouKnow.showTips(tipid, Me, True, False, False, False, Nothing, "")
    End Sub

    Private Sub bgwQS_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwQS.DoWork
        ' DoWork only passes the argument through; the worker exists so that the search itself
        ' runs in RunWorkerCompleted on the UI thread.
        e.Result = e.Argument
    End Sub

    Private Sub bgwQS_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwQS.RunWorkerCompleted
        Dim l_search As String = e.Result

        ' Null, blank and the placeholder texts are ignored after trimming and lower-casing, so "
        ' Search Images " starts no search.
        If IsNothing(l_search) = False AndAlso Not (l_search.Trim.ToLower(CultureInfo.InvariantCulture) = "search videos" _
            Or l_search.Trim.ToLower(CultureInfo.InvariantCulture) = "search images" _
            Or l_search.Trim.Length = 0) Then

            Dim l_request As String = "pG0XEFaiEk4l08WGW4H/B+bIoFhXdf3qGX8PUaGDFDucrT0RLyj6xA9tJqsCgvEfqJB2m584MpXk4O5BpePyaA=="
            ' Text equal to the decoded request constant runs checkForVideoProgramTagReplacements
            ' instead of a search.
            If l_search.Equals(decodeString(l_request)) Then
                checkForVideoProgramTagReplacements()
                Return
            End If

            clearSearchFilters(True, False, False, False, False, False)

            g_IsQuickSearch = True

            Dim l_bHasWildCards As Boolean = False

            ' The quick search mode strings are sets of digit flags; "3" turns every parsed
            ' keyword into a tag filter through doGlobalAddNewTagToMedia with 3.
            If If(mediaType = MEDIA_TYPE_VIDEOS, ezfpQuickSearchModeVideos, ezfpQuickSearchModeImages).Contains("3") Then
                parseKeywordSearchParams(l_search)
                l_bHasWildCards = doesKeywordSearchHaveWildCards()
                For Each l_kvp In g_ezfpSearchParams
                    Dim l_term As String = l_kvp.Value

                    '// Do not extract special tags of "exact" or "exclude" from "==" or "--"
                    If l_term.Contains(EZFP_EXACT_TAG) = True Then
                        ' Terms carrying the exact tag are added unchanged and skip the wildcard
                        ' and exclude handling.
                        doGlobalAddNewTagToMedia(l_term, 3)
                        Continue For
                    End If

                    ' Leading and trailing asterisks are dropped, and inner ones split the term:
                    ' "*red*car*" becomes "red*car", then the tags "red" and "car", and wildcard
                    ' mode is switched on.
                    If l_term.StartsWith("*") Then l_term = l_term.Substring(1)
                    If l_term.EndsWith("*") Then l_term = l_term.Substring(0, l_term.Length - 1)

                    If l_term.Contains("*") Then
                        Dim doGenerateTagList() As String = Split(l_term, "*")
                        l_bHasWildCards = True
                        For Each l_term2 In doGenerateTagList
                            ' A leading minus turns the piece into an exclude tag, so "-car"
                            ' becomes "car" followed by EZFP_EXCLUDE_TAG; a lone "-" is passed
                            ' through unchanged.
                            If l_term2.StartsWith("-") And Not l_term2.Trim.Equals("-") Then
                                l_term2 = l_term2.Substring(1) & EZFP_EXCLUDE_TAG
                            End If
                            doGlobalAddNewTagToMedia(l_term2, 3)
                        Next
                    Else
                        If l_term.StartsWith("-") And Not l_term.Trim.Equals("-") Then
                            l_term = l_term.Substring(1) & EZFP_EXCLUDE_TAG
                        End If
                        doGlobalAddNewTagToMedia(l_term, 3)
                    End If
                Next
            End If

            Select Case mediaType
                Case MEDIA_TYPE_VIDEOS

                    ' Wildcards select the second search-criteria option; otherwise the first is
                    ' selected.
                    If l_bHasWildCards Then
                        VideoSearch.rbSearchCriteria2.Checked = True
                    Else
                        VideoSearch.rbSearchCriteria1.Checked = True
                    End If

                    ' When the mode is "3" alone, the keyword box is emptied because tags carry
                    ' the whole search; otherwise it holds the raw text. Flags 1, 2 and 4 tick the
                    ' matching filters, so mode "13" keeps the text and ticks only filter 1.
                    If ezfpQuickSearchModeVideos.Contains("3") = True And ezfpQuickSearchModeVideos.Contains("1") = False And ezfpQuickSearchModeVideos.Contains("2") = False And ezfpQuickSearchModeVideos.Contains("4") = False Then
                        VideoSearch.cmboKeyword.Text = ""
                    Else
                        VideoSearch.cmboKeyword.Text = l_search
                    End If
                    VideoSearch.chkKeyFilter1.Checked = ezfpQuickSearchModeVideos.Contains("1")
                    VideoSearch.chkKeyFilter2.Checked = ezfpQuickSearchModeVideos.Contains("2")
                    VideoSearch.chkKeyFilter4.Checked = ezfpQuickSearchModeVideos.Contains("4")

                    ' The union option is always forced on for a quick search.
                    If VideoSearch.chkMovieSearchUnion.Checked = False Then
                        VideoSearch.chkMovieSearchUnion.Checked = True
                    End If

                    ' The settings are saved as the recent video search before the search runs.
                    SaveVideoSearchSettings(mediaTypes.recent_video_search)
                Case MEDIA_TYPE_PICTURES

                    ' The picture branch mirrors the video branch, using the picture controls and
                    ' the image mode string.
                    If l_bHasWildCards Then
                        VideoSearch.rbSearchPicCriteria2.Checked = True
                    Else
                        VideoSearch.rbSearchPicCriteria1.Checked = True
                    End If

                    If ezfpQuickSearchModeImages.Contains("3") = True And ezfpQuickSearchModeImages.Contains("1") = False And ezfpQuickSearchModeImages.Contains("2") = False And ezfpQuickSearchModeImages.Contains("4") = False Then
                        VideoSearch.cmboKeyword1.Text = ""
                    Else
                        VideoSearch.cmboKeyword1.Text = l_search
                    End If
                    VideoSearch.chkKeyPicFilter1.Checked = ezfpQuickSearchModeImages.Contains("1")
                    VideoSearch.chkKeyPicFilter2.Checked = ezfpQuickSearchModeImages.Contains("2")
                    VideoSearch.chkKeyPicFilter4.Checked = ezfpQuickSearchModeImages.Contains("4")

                    If VideoSearch.chkPictureSearchUnion.Checked = False Then
                        VideoSearch.chkPictureSearchUnion.Checked = True
                    End If

                    SaveImageSearchSettings(mediaTypes.recent_image_search)
            End Select
            ' Runs the search using the state just written into the search form.
            performMediaSearch(False)
        End If
    End Sub

    Public Sub doQuickSearch(ByVal l_search As String)
        ' A request made while the worker is busy is dropped, not queued.
        If bgwQS.IsBusy = False Then
            bgwQS.RunWorkerAsync(l_search)
        End If
    End Sub

    Public Sub toggleKeyboardShortcuts(ByVal t As Integer)
        ' 0 bypasses the keyboard shortcuts; any other value turns them back on.
        If t = 0 Then
            g_bypassKeyboardShortcuts = True
        Else
            g_bypassKeyboardShortcuts = False
        End If
    End Sub

    ''' <summary>
    ''' catnum is a 1-based position in the current media type's category dictionary; catnum 3 picks
    ''' the third key with EZFP_CATEGORY appended. An out-of-range number leaves l_category empty,
    ''' so only the favorites page refresh happens.
    ''' </summary>
    Public Sub doToggleCategoryFavorites(ByVal catnum As Integer)
        Try
            If g_bRestrictedMode Then
                showRestrictedModeNotice()
                Return
            End If
            Dim idx As Integer = 0
            Dim l_category As String = ""

            For Each l_ezfpCategoryFolder In (If(mediaType = MEDIA_TYPE_VIDEOS, gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList, gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList))
                idx = idx + 1
                If idx = catnum Then
                    l_category = l_ezfpCategoryFolder.Key & EZFP_CATEGORY
                    Exit For
                End If
            Next

            If l_category.Trim.Length > 0 Then
                ' The flag starts True, and doToggleFavoriteFolderDB clears it only when it
                ' inserts a new row. True afterwards means the category was already a favorite, or
                ' the favorites page is showing, so it is removed.
                Dim l_bRemoveFromFavoriteFolders As Boolean = True
                If (If(mediaType = MEDIA_TYPE_VIDEOS, gvCategory, gCategory) <> EZFP_FAVORITE_FOLDERS) Then
                    '// Toggle Favorite On from Data Category -> Favorite Folder
                    doToggleFavoriteFolderDB(l_category, l_category, catnum, l_bRemoveFromFavoriteFolders, False)
                End If

                If l_bRemoveFromFavoriteFolders Then
                    doRemoveFromFavoriteFolders(l_category)
                    If (If(mediaType = MEDIA_TYPE_VIDEOS, gvCategory, gCategory) <> EZFP_FAVORITE_FOLDERS) Then
                        ' On the pictures quick-access view, page IDs are the stripped category
                        ' name of the catnum-th entry rather than the number; if the lookup fails,
                        ' the page is left unchanged.
                        If mediaType = MEDIA_TYPE_PICTURES And gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                            Try
                                Dim l_catName As String = stripCharacters(gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList(gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Keys(CInt(catnum) - 1))(0).category)
                                doToggleFavoritesWebPage(False, l_catName)
                            Catch ex As Exception
                            End Try
                        Else
                            doToggleFavoritesWebPage(False, catnum)
                        End If
                    End If
                End If


            End If
        Catch ex As Exception

        End Try
        ' The favorites page refresh runs even after an exception.
        doShowFavoritesPage()
    End Sub

    ''' <summary>
    ''' Adds a favorite only when no row exists for this path and media type. When one does,
    ''' removeFromFavoriteFolders is left as the caller set it, and the caller decides on removal. A
    ''' new row gets its ID from getNextFavoriteFolderId, and the path is added to the in-memory
    ''' collection keyed by itself.
    ''' </summary>
    Public Sub doToggleFavoriteFolderDB(ByVal path As String, ByVal category As String, ByVal uiID As String, ByRef removeFromFavoriteFolders As Boolean, Optional ByVal bypassUI As Boolean = False)
        Dim folderNameExists As Integer = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM favoritefolders where fullpath = {0} AND mtype = {1}", path, mediaType).ElementAtOrDefault(0)
        If folderNameExists = 0 Then
            removeFromFavoriteFolders = False
            Dim nextid As Integer = getNextFavoriteFolderId(False)
            ExecSQL("INSERT INTO favoritefolders (ID, fullpath, category, mtype) VALUES ({0},{1},{2},{3})", nextid, path, category, mediaType)
            If mediaType = MEDIA_TYPE_VIDEOS Then
                If favoriteVideoFolders.Contains(path) = False Then
                    favoriteVideoFolders.Add(path, path)
                End If
            Else
                If favoriteImageFolders.Contains(path) = False Then
                    favoriteImageFolders.Add(path, path)
                End If
            End If

            If bypassUI = False Then
                ' On the pictures quick-access view, the numeric uiID is replaced by the stripped
                ' category name; if that fails, the number is kept.
                If mediaType = MEDIA_TYPE_PICTURES And gCategory.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                    Try
                        uiID = stripCharacters(gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList(gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList.Keys(CInt(uiID) - 1))(0).category)
                    Catch ex As Exception
                    End Try
                End If
                doToggleFavoritesWebPage(True, uiID)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds selectors from id: "#f5_fav" for the star, ".f5_container" and "#f5_favback" when id
    ''' is 5. True switches the elements to the on classes, title and data-fav "1"; False reverses
    ''' this.
    ''' </summary>
    Private Sub doToggleFavoritesWebPage(ByVal toggle As Boolean, ByVal id As String)
        Dim bDebugMode As Boolean = True
        Dim wb As WebBrowser = If(mediaType = MEDIA_TYPE_VIDEOS, WebBrowser1, WebBrowser2)

        Dim divFFback As String = "'#f" & id & "_favback'"
        Dim divFFAll As String = "'.f" & id & "_container'"

        id = "'#f" & id & "_fav'"
        Select Case toggle
            Case True
                execJSScript(wb, "$(" & id & ").removeClass('ezfp-fav-off').addClass('ezfp-fav-on');", False)
                execJSScript(wb, "$(" & divFFAll & ").addClass('ezfp-fav-container');", False)
                ' The background fades in first, and its class is switched in the fade's
                ' completion callback.
                execJSScript(wb, "$(" & divFFback & ").fadeIn('fast', function() {$(" & divFFback & ").removeClass('ezfp-favfolderoff').addClass('ezfp-favfolderon');});", False)
                execJSScript(wb, "$(" & id & ").css('display','inline');", False)
                execJSScript(wb, "$(" & id & ").attr('data-fav','1');", False)
                execJSScript(wb, "$(" & id & ").attr('title','remove from favorites');", False)
            Case False
                execJSScript(wb, "$(" & id & ").removeClass('ezfp-fav-on').addClass('ezfp-fav-off');", False)
                execJSScript(wb, "$(" & divFFAll & ").removeClass('ezfp-fav-container');", False)
                execJSScript(wb, "$(" & divFFback & ").fadeOut('fast', function() {$(" & divFFback & ").removeClass('ezfp-favfolderon').addClass('ezfp-favfolderoff');});", False)
                execJSScript(wb, "$(" & id & ").attr('data-fav','0');", False)
                execJSScript(wb, "$(" & id & ").attr('title','add to favorites');", False)
        End Select
    End Sub

    Public Sub doToggleFolderFavorites()
        If g_bRestrictedMode Then
            showRestrictedModeNotice()
            Return
        End If
        Try
            Select Case mediaType
                Case MEDIA_TYPE_VIDEOS
                    ' Nothing happens when both the open folder name and the current category are
                    ' blank.
                    If currentFolderName.Trim.Length = 0 And gvCategory.Trim.Length = 0 Then Return
                Case MEDIA_TYPE_PICTURES
                    If currentFolderName.Trim.Length = 0 And gCategory.Trim.Length = 0 Then Return
            End Select

            Dim l_bRepopulate As Boolean = True
            ' The page ID for a folder is its name passed through stripCharacters.
            Dim l_favoriteFolderCategoryID As String = stripCharacters(currentFolderName)

            If (If(mediaType = MEDIA_TYPE_VIDEOS, gvCategory, gCategory) <> EZFP_FAVORITE_FOLDERS) Then
                doToggleFavoriteFolderDB(currentFolderName, If(mediaType = MEDIA_TYPE_VIDEOS, gvCategory, gCategory), l_favoriteFolderCategoryID, l_bRepopulate, False)
            End If
            ' As with categories, the flag is still True only when no new row was inserted, so the
            ' folder is removed from favorites.
            If l_bRepopulate Then
                doRemoveFromFavoriteFolders(currentFolderName)
                doToggleFavoritesWebPage(False, l_favoriteFolderCategoryID)
            End If

        Catch ex As Exception
        End Try
        doShowFavoritesPage()
    End Sub

    Private Sub doShowFavoritesPage()
        If mediaType = MEDIA_TYPE_VIDEOS Then
            If gvCategory = EZFP_FAVORITE_FOLDERS Then
                doShowFavorites(1, MEDIA_TYPE_VIDEOS)
            End If
        Else
            If gCategory = EZFP_FAVORITE_FOLDERS Then
                doShowFavorites(1, MEDIA_TYPE_PICTURES)
            End If
        End If
    End Sub

    Private Sub AddToFavoriteFoldersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToFavoriteFoldersToolStripMenuItem.Click
        doFolderCategoryMenuOption(FolderSelectionPathCommand.AddVideoToFavorites)
    End Sub

    ''' <summary>
    ''' Rebuilds both collections from the table. doFixFavoriteFolders runs first, then rows with an
    ''' empty path are deleted and distinct path and type pairs are read through a separate SqlCe
    ''' connection built from the entity connection's store connection string. Rows of the video
    ''' type go to the video collection and every other type to images. On an exception the method
    ''' returns with the collections only partly filled.
    ''' </summary>
    Public Sub getAllFavoriteFolders()
        doFixFavoriteFolders()

        favoriteImageFolders.Clear()
        favoriteVideoFolders.Clear()

        Try
            ExecSQL("DELETE favoritefolders WHERE fullpath = {0}", "")


            Dim ezfpcon As New SqlCeConnection
            Dim ezfpcon2 As EntityConnection = db.Connection
            ezfpcon.ConnectionString = ezfpcon2.StoreConnection.ConnectionString

            Dim sqlQuery As New SqlCeCommand("SELECT distinct fullpath, mtype FROM favoritefolders order by fullpath", ezfpcon)
            ezfpcon.Open()
            Dim dr As SqlCeDataReader = sqlQuery.ExecuteReader
            While dr.Read

                If ((dr.Item("fullpath")).ToString.Trim <> "") Then
                    If dr.Item("mtype") = MEDIA_TYPE_VIDEOS Then
                        If Not favoriteVideoFolders.Contains(dr.Item("fullpath")) Then
                            favoriteVideoFolders.Add(dr.Item("fullpath"), dr.Item("fullpath"))
                        End If
                    Else
                        If Not favoriteImageFolders.Contains(dr.Item("fullpath")) Then
                            favoriteImageFolders.Add(dr.Item("fullpath"), dr.Item("fullpath"))
                        End If
                    End If
                End If

            End While
            ezfpcon.Close()
            dr.Close()
            ezfpcon.Dispose()
        Catch ex As Exception
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Walks the 1-based collection backwards so that removing an item does not shift the indexes
    ''' still to be visited. Category entries are checked with doesVideoCategoryExist and others
    ''' with doesVideoFolderExist. Missing ones are removed from both the collection and the table,
    ''' and an entry whose check throws is kept.
    ''' </summary>
    Public Sub doPurgeInactiveVideoFavoriteFolder()
        If Not IsNothing(favoriteVideoFolders) Then
            For l_cnt = favoriteVideoFolders.Count To 1 Step -1
                Dim l_path As String = favoriteVideoFolders.Item(l_cnt).ToString
                Dim l_bRemove As Boolean = True
                Try
                    If l_path.Contains(EZFP_CATEGORY) Then
                        l_bRemove = (doesVideoCategoryExist(l_path) = False)
                    Else
                        l_bRemove = (doesVideoFolderExist(l_path, "") = False)
                    End If
                    If l_bRemove Then
                        favoriteVideoFolders.Remove(l_cnt)
                        ExecSQL("DELETE favoritefolders WHERE fullpath = {0} AND mtype = {1}", l_path, MEDIA_TYPE_VIDEOS)
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub
End Class
