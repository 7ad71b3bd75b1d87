' Runs deferred image-page actions from a timer, lets the user pick media files, copies or moves a
' picture or video file into a library folder, finds tree nodes by name, and reloads video and
' image result sets from their stored SQL objects. A caller sets ezfpImageNavigationData (and
' navData) and enables tmrNavImages; the Tick handler turns the timer off, runs the one branch
' picked by the key and clears the status line. Case 27 and case 41 reach doCopyMoveMedia, and
' case 40 uses doShowMediaSelectDialog for a multi-file import. Cases 25 and 42 go through
' doReloadImageObject, which re-runs the stored image query while bBypassUIUpdate is raised.
' doCopyMoveMedia sets gEZFP_NoBackgroundCheck when it starts work and clears it before it
' returns.
Imports System.Data.SqlServerCe
Imports MyMediaViewer.ezfpHTMConstants
Imports System.Security.Cryptography
Imports System.IO
Imports System.Runtime.InteropServices
Imports TAFactory.IconPack
Imports TAFactory.IconPack.FontAwesome
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' One-shot flag: when True, the next tick skips the please-wait status. Each tick sets it back
    ''' to False, so it only affects a single tick.
    ''' </summary>
    Private EZFPBypassTimerPleaseWait As Boolean


    ''' <summary>
    ''' Set by doGetThumbnailViewer from a visibility string: False for blank or "hidden", True for
    ''' anything else.
    ''' </summary>
    Private bThumbnailViewerVisible As Boolean
    ''' <summary>
    ''' True only while doReloadImageObject runs its query and optional shuffle.
    ''' </summary>
    Private bBypassUIUpdate As Boolean


    ''' <summary>
    ''' Each tick disables the timer first, so one Enable runs one action. Keys with an empty Case
    ''' do nothing here, but they still reach the final status clear.
    ''' </summary>
    Private Sub tmrNavImages_Tick(sender As Object, e As EventArgs) Handles tmrNavImages.Tick
        If Not Me.EZFPBypassTimerPleaseWait Then
            displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
        End If
        Me.EZFPBypassTimerPleaseWait = False
        Me.tmrNavImages.Enabled = False

        Select Case ezfpImageNavigationData.key
            Case 1
                brefreshPicsPage = True
                doGenerateImagePage("", -1, False, False, 0, -1, False, False, False)
            Case 2
                ' With no navData key, case 2 falls back to the category page instead of an image
                ' page.
                If IsNothing(navData.key) Then
                    Me.doRaiseImageCategoryPageEvent(False)
                Else
                    brefreshPicsPage = True
                    doGenerateImagePage(navData.key, navData.page, False, False, 0, -1, False, False, False)
                End If
            Case 3
                brefreshPicsPage = True
                doGenerateImagePage(navData.key, navData.page, False, True, 0, -1, False, False, False)
            Case 4
                g_PictureSavedSearch = ""
                g_QuickImagefilter = ""
                brefreshPicsPage = True
                doGenerateImagePage("SHOWFAVPICS", 1, False, False, 0, -1, False, False, False)
            Case 5
                g_QuickImagefilter = ""
                brefreshPicsPage = True
                doGenerateImagePage("", 1, False, False, 0, -1, False, False, False)
                ' Clears the click-in-progress flag only after the page has been generated.
                gIsRunningClickEvent = False
            Case 6
                Me.doRaiseImageCategoryPageEvent(True)
            Case 7
                doRaiseImageCategoryPageEvent(False)
            Case 8
            Case 9
            Case 10
                doGenerateImagePage("", ezfpImageNavigationData.page, False, False, 0, -1, False, False, False)
            Case 11
                ' Runs DoEvents before the page is regenerated from cachenavpage.
                DoEvents(False)
                doGenerateImagePage("", Me.cachenavpage, True, False, 0, -1, True, False, False)
            Case 12
                clearSearchFilters(False, False, False, False, False, False)
            Case 13
                doGenerateImagePage(navData.key, navData.page, False, False, 0, -1, False, False, False)
            Case 14
            Case 15
                Me.displaySettings(78, Me)
            Case 16
                Me.displaySettings(2, Me)
            Case 17
                Me.doShowImageLibraryFolders(ezfpImageNavigationData.category, "", 0, False, "", False)
            Case 18
                Me.doGenerateImageFolderPage(ezfpImageNavigationData.category, ezfpImageNavigationData.page, ezfpImageNavigationData.loadmore, ezfpImageNavigationData.loadmoreType)
            Case 19
                Me.doGenerateImageCategoryPage(ezfpImageNavigationData.refresh)
            Case 20 ' refresh images
                Me.doGenerateImagePage(ezfpImageNavigationData.path, ezfpImageNavigationData.page, ezfpImageNavigationData.loadmore, ezfpImageNavigationData.forceRefresh, ezfpImageNavigationData.loadmoreType, ezfpImageNavigationData.tPictureCount, ezfpImageNavigationData.genthumbsonly, False, False)
            Case 21
                displayStatus("", False, -1, False)
                ' Sets first-time-user parameter 1 to "2" before the add-content dialog. The
                ' script call then fades the folders text from a highlight colour (its HTML hex
                ' with the '#' removed) to the page font colour.
                setFirstTimeUserParam(1, "2")
                Me.doAddNewMediaContent(1, "")

                execJSScript(WebBrowser2, "colorFade('ezfp_imagefolders_txt', 'color', '" & ColorTranslator.ToHtml(calcHighlightBorder(g_programColors.cPageBackcolor, Nothing, 10, True)).Replace("#", "") & "','" & g_programColors.cPageFontColor & "', 20, 20);", False)
            Case 22
                displayStatus("", False, -1, False)
                Me.doAddNewMediaContent(1, "")
            Case 23
                displayStatus("", False, -1, False)
                Me.doAddNewMediaContent(2, "")
            Case 24
                Me.doNavigateImageHistory(0, ezfpImageNavigationData.page)
                gIsRunningClickEvent = False
            Case 25
                Me.doReloadImageObject(True, "Sorting...", True)
            Case 26
                Me.doGenerateImageFolderPage(ezfpImageNavigationData.category, ezfpImageNavigationData.page, False, 0)
            Case 27
                Me.doCopyMoveMedia("", False, False, False, ezfpFileOperations.move, "")
            Case 28
                displayStatus("", False, -1, False)
                Me.doAddNewMediaContent(3, "")
            Case 29
            Case 30
            Case 31
            Case 32
            Case 33
            Case 34
            Case 35
            Case 36
            Case 37
            Case 38
            Case 39
            Case 40 ' bulkcopy
                ' Stays Nothing unless the dialog runs in multiselect mode, so the function result
                ' is checked before Count is read.
                Dim selectedFilenames() As String = Nothing
                If Me.doShowMediaSelectDialog(mediaTypes.picture, "Select image(s)", True, selectedFilenames) <> "" Then
                    If selectedFilenames.Count > 0 Then
                        doImportMultipleImageFiles(selectedFilenames, False)
                    End If
                End If
            Case 41 ' download from url
                displayStatus("", False, -1, False)
                ' A non-blank result is handed to doCopyMoveMedia, which downloads it first when
                ' it starts with "http".
                Dim filename As String = doGlobalPrompDownloadURL(mediaTypes.picture)
                If filename.Trim.Length > 0 Then
                    Me.doCopyMoveMedia(filename, False, False, False, ezfpFileOperations.move, "")
                End If
            Case 42
                Me.doReloadImageObject(True, "Shuffling...", True)
            Case 43
            Case 44
                Me.doGenerateImageTagCategoryPage(ezfpImageNavigationData.idx, ezfpImageNavigationData.page, ezfpImageNavigationData.loadmore, ezfpImageNavigationData.loadmoreType)
            Case 45
            Case 46
                Dim tagids As String = ""
                ' tagids is filled by the call. The new tag's element id is the stripped ids plus
                ' "_td", and the tag page is raised so that element can be selected.
                If frmSettings.doAddTagToCategory(getTagCategoryByIdx(g_ImageTagCategoryidx), True, False, tagids) Then

                    If tagids.Trim.Length > 0 Then
                        updateTagInformation(True)
                        Me.selectImageTagByID = stripCharacters(tagids) & "_td"
                        Me.doRaiseImageTagCategoryPageEvent(-1, -1, False, 0)
                    End If

                End If

            Case 47
            Case 48
            Case 49
            Case 50
            Case 51 ' image default sort
                displayStatus("", False, -1, False)
                Dim sortinfo As mediaSort = getImageSortKeyParams()
                g_imagesort.key = sortinfo.key
                g_imagesort.asc = sortinfo.asc
                ' The sort is stored as key and flag joined by a colon. For example, key "name"
                ' with asc True is saved as "name:True".
                setConfigValueByParam("picturesort", g_imagesort.key & ":" & g_imagesort.asc, Nothing, False, False)
                frmEZFPMessageBox.showEZFPMsgBox("Default sort saved", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

            Case 52
            Case 53
            Case 54
            Case 55
            Case 56
            Case 57
            Case 58
            Case 59
            Case 60
                Me.doEditMenuCommand(ezfpImageNavigationData.cmd)
            Case 2000
                displayStatus("", False, -1, False)
                Me.doProcessSlideshowEvent()
            Case 2001
                Me.doShowAllImagesInFoldersEvent(0)
            Case 2002
                Me.doShowAllImagesInFoldersEvent(7)
        End Select
        displayStatus("", False, -1, False)

    End Sub

    ''' <summary>
    ''' Returns the first selected path, or "" when nothing was chosen. Keyboard shortcuts are
    ''' bypassed while the dialog is open.
    ''' </summary>
    Private Function doShowMediaSelectDialog(ByVal mType As mediaTypes, ByVal title As String, ByVal multiselect As Boolean, Optional ByRef filenames() As String = Nothing) As String
        doShowMediaSelectDialog = ""
        g_bypassKeyboardShortcuts = True
        With OFDSelectMedia
            ' FileName is cleared first because the ShowDialog result is not checked. An empty
            ' FileName afterwards is what signals a cancel.
            .FileName = ""
            .Multiselect = multiselect
            .Title = title
            ' Tag holds the folder of the last selection (set below). The dialog falls back to
            ' "C:\" when Tag is Nothing or empty.
            .InitialDirectory = If(Not IsNothing(.Tag), If(.Tag.ToString.Length > 0, .Tag, "C:\"), "C:\")

            Select Case mType
                Case mediaTypes.picture
                    .Filter = "Images|" & EZFP_IMAGE_FILE_TYPES
                Case mediaTypes.movie
                    ' Builds the pattern from the settings text. For example, ".avi; .mkv" loses
                    ' its spaces and dots to become "avi;mkv", then ";" turns into ";*." to give
                    ' "Videos|*.avi;*.mkv".
                    .Filter = "Videos|*." & frmSettings.txtVideoFileTypes.Text.Replace(" ", "").Replace(".", "").Replace(";", ";*.")
            End Select
            .FilterIndex = 1
            .ShowDialog()
            If .FileName.Length > 0 Then
                doShowMediaSelectDialog = .FileName
                .Tag = Path.GetDirectoryName(.FileName)
            Else
                doShowMediaSelectDialog = ""
            End If
            ' In multiselect mode, FileNames is copied back whether or not a file was picked.
            If multiselect Then
                filenames = .FileNames
            End If
        End With
        g_bypassKeyboardShortcuts = False
    End Function

    ''' <summary>
    ''' Copies or moves one file into a target folder and returns True once processMediaFile has
    ''' been called for it. The branch is chosen by the form's mediaType field; the operation
    ''' argument only picks the copy or move passed on. inFolder is ByRef and gets the
    ''' slash-terminated folder that was used, so a later call that passes it back skips the folder
    ''' prompt.
    ''' </summary>
    Private Function doCopyMoveMedia(Optional ByVal inMediaFile As String = "",
                                     Optional ByVal forceMove As Boolean = False,
                                     Optional ByVal bypassRefresh As Boolean = False,
                                     Optional ByVal onlyIfDoesntExist As Boolean = False,
                                     Optional ByVal _ezfpFileOperations As ezfpFileOperations = ezfpFileOperations.move,
                                     Optional ByRef inFolder As String = "") As Boolean

        doCopyMoveMedia = False

        Dim curMediaPath As String = ""
        Dim bDownloaded As Boolean = False

        ' With no file given, only picture mode goes on, showing message box 3999 with
        ' curMediaPath. If curMediaPath is still empty after that, nothing is copied. Other media
        ' types leave at once, before any flag is changed.
        If inMediaFile.Length > 0 Then
            curMediaPath = inMediaFile
        Else
            Select Case mediaType
                Case mediaTypes.pictures
                    frmEZFPMessageBox.showEZFPMsgBox("", 3999, MsgBoxStyle.OkCancel, "EazyFlixPix", "", False, False, Nothing, 0, curMediaPath, False, 1, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Case Else
                    Exit Function
            End Select

        End If

        ' Set before the copy and cleared at the end. Every path past this point reaches the
        ' reset, because exceptions are caught below.
        gEZFP_NoBackgroundCheck = True
        disableContentFileSystemWatcher()

        If curMediaPath.Length > 0 Then

            Try

                If mediaType = mediaTypes.pictures Then

                    ' LCase lets "HTTP" URLs match too. The downloaded local path replaces the
                    ' URL, and bDownloaded later decides whether the download message is shown.
                    If LCase(curMediaPath).StartsWith("http") Then
                        curMediaPath = downloadfile(curMediaPath, "", "", "", "", True, False, "", False, False, False, True, "", False)
                        bDownloaded = True
                    End If

                    ' convert to jpg
                    If curMediaPath.Trim.Length > 0 Then

                        ' A file that fails isValidImage gets ".jpg" appended, so "C:\tmp\photo"
                        ' becomes "C:\tmp\photo.jpg". Any existing file of that name is removed
                        ' first, because File.Move throws when the destination exists.
                        If Not isValidImage(curMediaPath) Then

                            KillFiles(curMediaPath & ".jpg", False)
                            File.Move(curMediaPath, curMediaPath & ".jpg")
                            curMediaPath = curMediaPath & ".jpg"

                        End If
                    End If

                End If

                If curMediaPath.Trim.Length > 0 Then
                    If File.Exists(curMediaPath) Then

                        Dim targetFolder As String = ""

                        Select Case mediaType

                            Case mediaTypes.movies

                                If inFolder.Trim.Length > 0 Then
                                    targetFolder = inFolder
                                Else

                                    ' When the details page shows exactly one item, that item's
                                    ' folder is the target. Otherwise the user picks a folder, and
                                    ' bypassRefresh is forced True so no auto-refresh follows.
                                    If EZFPCurrentMediaInfo_Videos.Count = 1 And iVideoPage = ezfpPageTypes.mediaDetails Then
                                        targetFolder = EZFPCurrentMediaInfo_Videos.Values(0).path
                                    Else
                                        bypassRefresh = True
                                        frmFolderBrowser.myHeaderMessage = "Select a target folder. Use the dropdown to select from existing video folders." & vbNewLine
                                        frmFolderBrowser.allowComboSelection = True
                                        If globalShowFolderBrowserDialog(Me) = Windows.Forms.DialogResult.OK Then
                                            targetFolder = frmFolderBrowser.txtSelectedFolder.Text
                                            ' Both flags are cleared before the path is added, so
                                            ' doVideoFoldersUpdated only runs when this call
                                            ' itself changed the movie paths. videoPathsRefreshed
                                            ' is reset again afterwards.
                                            frmSettings.moviePathsUpdated = False
                                            videoPathsRefreshed = False
                                            If frmSettings.doAddMoviePath(targetFolder, "", False, False, True) Then

                                                If frmSettings.moviePathsUpdated Then
                                                    Call doVideoFoldersUpdated(True, False, targetFolder, Nothing, videoPathsRefreshed)
                                                End If

                                            End If
                                            videoPathsRefreshed = False
                                        End If

                                    End If
                                End If

                            Case mediaTypes.pictures

                                If inFolder.Trim.Length > 0 Then
                                    targetFolder = inFolder
                                Else
                                    If EZFPCurrentMediaInfo_Images.Count = 1 And iImagePage = ezfpPageTypes.mediaDetails Then
                                        targetFolder = EZFPCurrentMediaInfo_Images.Values(0).path
                                    Else
                                        bypassRefresh = True
                                        frmFolderBrowser.myHeaderMessage = "Select a target folder. Use the dropdown to select from existing image folders." & vbNewLine
                                        frmFolderBrowser.allowComboSelection = True
                                        If globalShowFolderBrowserDialog(Me) = Windows.Forms.DialogResult.OK Then
                                            targetFolder = frmFolderBrowser.txtSelectedFolder.Text
                                            ' Same pattern for pictures. A non-empty result from
                                            ' the category call, together with picCatsUpdated, is
                                            ' what triggers doImageFoldersUpdated.
                                            frmSettings.picCatsUpdated = False
                                            imagePathsRefreshed = False
                                            If frmSettings.doCreateNewImageCategoryByFolder(targetFolder, True, "", True) <> "" Then
                                                If frmSettings.picCatsUpdated Then
                                                    doImageFoldersUpdated(False, False, imagePathsRefreshed)
                                                End If
                                            End If
                                            imagePathsRefreshed = False
                                        End If
                                    End If
                                End If

                        End Select

                        If targetFolder.Length > 0 Then
                            ' The file name is joined straight onto the folder, so the folder goes
                            ' through addSlash first.
                            targetFolder = addSlash(targetFolder)
                            inFolder = targetFolder
                            Dim fullpath As String = targetFolder & Path.GetFileName(curMediaPath)
                            Dim bContinue As Boolean = True
                            ' Skips the file only when a same-named file of the same length
                            ' already exists. A different length proceeds, and
                            ' ensureUniqueDownloadFileName then picks a free name.
                            If onlyIfDoesntExist AndAlso File.Exists(fullpath) AndAlso FileLen(fullpath) = FileLen(curMediaPath) Then
                                bContinue = False
                            End If
                            If bContinue Then

                                fullpath = ensureUniqueDownloadFileName(fullpath, False)

                                ' Only the copy operation says "Copying: "; every other value says
                                ' "Moving: ", giving for example "Moving: cat.jpg".
                                Dim fileOpsPrompt As String = If(_ezfpFileOperations = ezfpFileOperations.copy, "Copying: ", "Moving: ")

                                Select Case mediaType

                                    Case mediaTypes.movies

                                        Call processMediaFile(curMediaPath, fullpath, _ezfpFileOperations, fileOpsPrompt & Path.GetFileName(curMediaPath), False, False)
                                        doCopyMoveMedia = True

                                    Case mediaTypes.pictures

                                        Call processMediaFile(curMediaPath, fullpath, _ezfpFileOperations, fileOpsPrompt & Path.GetFileName(curMediaPath), False, False)

                                        ' Checks the original argument, not curMediaPath, because
                                        ' curMediaPath was replaced by the local download path.
                                        ' The record joins the source URL and the saved path with
                                        ' UDELIM.
                                        If LCase(inMediaFile).StartsWith("http") Then
                                            g_NewImageFileDownloadInfo = "Downloaded from: " & inMediaFile & UDELIM & fullpath
                                        End If

                                        doCopyMoveMedia = True
                                        ' The new file name is published before the auto-refresh
                                        ' runs. When refresh is bypassed, a download made outside
                                        ' the details page gets a short notice instead.
                                        If Not bypassRefresh Then

                                            g_NewImageFile = Path.GetFileName(fullpath)
                                            doAutoRefreshNewImages()
                                        Else

                                            If bDownloaded And (iImagePage <> ezfpPageTypes.mediaDetails) Then
                                                doShowEZFPInformationMsg("Image downloaded", 1, False, "", False, False)
                                            End If
                                        End If
                                End Select


                            End If


                        End If

                    End If
                End If


            Catch ex As Exception

                ' An exception anywhere in the copy leaves the result False. The status clear and
                ' flag reset below still run.
                doCopyMoveMedia = False
                ' The drop and bulk imports (forceMove) list colImportErrors once after their loop.
                If forceMove Then
                    doAddImportError(ex.Message, curMediaPath)
                Else
                    frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            End Try

        End If

        displayStatus("", False, -1, False)
        gEZFP_NoBackgroundCheck = False

    End Function

    Private Sub ShowMoreVideosFromSameFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowMoreVideosFromSameFolderToolStripMenuItem.Click
        ' Needs a selected row. It searches for that row's fullpath with only the second key
        ' filter checked, so the results are videos matching that path.
        If videogrid_getSelectedGridRowsCount() > 0 Then

            clearSearchFilters(True, False, False, False, False, False)
            VideoSearch.cmboKeyword.Text = videogrid_getRowDataByIndex(videogrid_getIndexOfSelectedRow(), "fullpath")
            VideoSearch.chkKeyFilter1.Checked = False
            VideoSearch.chkKeyFilter4.Checked = False
            VideoSearch.chkKeyFilter2.Checked = True
            performMediaSearch(False)
        End If
    End Sub

    ''' <summary>
    ''' Depth-first search for the node whose Name equals nodename, ignoring case; a trailing
    ''' backslash on nodename is allowed. n and bfound are ByRef so the search can stop as soon as a
    ''' match is found.
    ''' </summary>
    Private Sub loopNodesRecursiveByName(ByRef n As TreeNode, nodename As String, ByRef bfound As Boolean)

        ' Expands every node whose name occurs inside nodename. For example, searching
        ' "C:\Pics\2020" expands "C:\Pics" on the way down.
        If InStr(nodename.ToLower(System.Globalization.CultureInfo.InvariantCulture), n.Name.ToLower(System.Globalization.CultureInfo.InvariantCulture)) > 0 Then
            n.Expand()
        End If

        If LCase(n.Name) = LCase(nodename) Or LCase(n.Name & "\") = LCase(nodename) Then
            n.Checked = True
            ' Climbs Level parents, expanding each one, so the matched node ends up visible under
            ' an expanded root.
            If n.Level <> 0 Then
                For i As Integer = 1 To n.Level
                    n.Parent.Expand()
                    n = n.Parent
                Next
            End If
            bfound = True
        Else
            Dim childnode As TreeNode

            For Each childnode In n.Nodes
                loopNodesRecursiveByName(childnode, nodename, bfound)
                If bfound Then
                    Exit For
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Only the first match is checked. An unmatched name leaves every check box as it was,
    ''' although the substring expansion above may already have opened some nodes.
    ''' </summary>
    Private Sub checkNodeByName(ByRef aTreeView As TreeView, nodename As String)
        Dim n As TreeNode
        Dim bfound As Boolean = False

        For Each n In aTreeView.Nodes
            loopNodesRecursiveByName(n, nodename, bfound)
            If bfound Then
                Exit For
            End If
        Next

    End Sub

    Public Sub doGetThumbnailViewer(ByVal value As String)
        bThumbnailViewerVisible = False

        Try

            If Trim(value).Length <= 0 Or Trim(value) = "hidden" Then
                bThumbnailViewerVisible = False
            Else
                bThumbnailViewerVisible = True
            End If

        Catch Ex As Exception
        End Try

    End Sub

    Public Sub doConfigureSlideshows()
        frmEZFPEditSettings.initMe(4, "")
    End Sub

    Public Sub doConfigureSearchSettings(ByVal opt As Integer)
        frmEZFPEditSettings.initMe(opt, "")
    End Sub

    Public Sub doReloadVideoObject(ByVal reloadVideoPage As Boolean, Optional ByVal staysamepage As Boolean = False)
        ' Does nothing until a video SQL object with SQL text exists.
        If Not IsNothing(ezfpSQLObjectVideo) AndAlso Not IsNothing(ezfpSQLObjectVideo.SQL) Then

            Dim sSQL As String = ezfpSQLObjectVideo.SQL
            updateVideosSQLOrderBy(sSQL)

            If ezfpSQLObjectVideo.keywords.Trim.Length > 0 Then
                hasKeywordData(ezfpSQLObjectVideo.keywords, False, mediaTypes.movie)
            End If

            Dim params() As String

            ' The stored params collection is read from 1 to Count into a 0-based array, so items
            ' 1 and 2 land at indices 0 and 1. With no params, the query still gets a one-element
            ' array holding "".
            If Not IsNothing(ezfpSQLObjectVideo.params) Then
                ReDim params(ezfpSQLObjectVideo.params.Count - 1)
                For i As Integer = 1 To ezfpSQLObjectVideo.params.Count
                    params(i - 1) = ezfpSQLObjectVideo.params(i)
                Next
            Else
                ReDim params(0)
                params(0) = ""
            End If

            ' tblMovies is held only for the loadMovies call and is released right after it.
            tblMovies = getVideosBySQLMain(sSQL, params)

            gVideoFiltered = True
            loadMovies(True, True)
            tblMovies = Nothing

            If reloadVideoPage Then
                ' staysamepage passes page 0 instead of page 1 to the video page.
                doGenerateVideoPage("", If(staysamepage, 0, 1), "", False, False, "", 0, False)
            End If
        End If
    End Sub

    Public Sub doReloadImageObject(ByVal rebuildPage As Boolean, ByVal status As String, ByVal isSortEvent As Boolean)

        If Not IsNothing(ezfpSQLObjectImage) Then

            If status.Trim.Length > 0 Then
                displayStatus(status, False, -1, False)
            End If

            Dim sSQL As String = ezfpSQLObjectImage.SQL

            ' Nothing keywords become "" so the Trim check below cannot fail on a null value.
            If IsNothing(ezfpSQLObjectImage.keywords) Then
                ezfpSQLObjectImage.keywords = ""
            End If

            If ezfpSQLObjectImage.keywords.Trim.Length > 0 Then
                hasKeywordData(ezfpSQLObjectImage.keywords, False, mediaTypes.picture)
            End If

            Dim params() As String

            If Not IsNothing(ezfpSQLObjectImage.params) Then
                ReDim params(ezfpSQLObjectImage.params.Count - 1)
                For i As Integer = 1 To ezfpSQLObjectImage.params.Count
                    params(i - 1) = ezfpSQLObjectImage.params(i)
                Next
            Else
                ReDim params(0)
                params(0) = ""
            End If

            ' The count is reset to 0 and passed to the query call, along with the cleared picture
            ' and refresh state.
            totalPictureCount = 0
            brefreshPicsPage = False
            gPicture = ""
            bBypassUIUpdate = True
            tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, sSQL, params)
            ' Shuffling is one-shot: the flag is cleared before the shuffle, so the next reload
            ' keeps the query order.
            If bShuffleMedia Then
                bShuffleMedia = False
                shuffleImages(tblPictures, New Random())
            End If
            bBypassUIUpdate = False
            If rebuildPage Then
                ' The rebuilt page always starts at page 1. isSortEvent is passed through so the
                ' page knows a sort caused the rebuild.
                doRaiseImagePageEvent("", 1, False, False, 0, -1, False, False, isSortEvent, False)
            End If

            displayStatus("", False, -1, False)

        End If
    End Sub

End Class
