' Runs the picture context-menu commands of the main form, keeps the current folder context, and
' runs the background workers that count tag-search matches and build the folder lists for the
' video and picture trees. Each context command first resolves the current picture's full path
' from the database into gPicture, then dispatches on a numeric code. The folder workers write
' "path UDELIM flag" entries into the shared gEZFP_MediaFolderCache lists and snapshot them into
' base copies. Their completion handlers then expand the root tree nodes on the UI thread unless
' cancellation was requested. The tag-count worker hands a contentCountParams result to its
' completion handler, which writes the message into g_searchMatchingContent.
Imports System.Text
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Holds the position last passed to setFolderContext, whether or not that folder was then
    ''' selected.
    ''' </summary>
    Private currentFolderIdx As Integer
    ''' <summary>
    ''' Updates the folder name only for entries without EZFP_CATEGORY, so choosing a category keeps
    ''' the previous name. Selection runs only when at most one folder of the active media type is
    ''' selected, so an existing multi-selection is not collapsed.
    ''' </summary>
    Public Sub setFolderContext(ByVal sfolder As String, ByVal rpos As Integer, Optional ByVal skipSelection As Boolean = False)
        currentFolderIdx = rpos
        If Not sfolder.Contains(EZFP_CATEGORY) Then
            currentFolderName = stripFolderOfSystemTags(sfolder)
        End If
        If skipSelection = False Then ' Only select the folder if we want it selected, ie. not from a button click
            Select Case mediaType
                Case mediaTypes.movies
                    If g_selectedVideoFolders.Count <= 1 Then
                        doSelectVideoFolder(rpos)
                    End If
                Case mediaTypes.pictures
                    If g_selectedImageFolders.Count <= 1 Then
                        doSelectImageFolder(rpos)
                    End If
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Menu items pass the numeric command codes that handlePictureContextMenu switches on.
    ''' </summary>
    Private Sub OpenContainingFolderToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles OpenContainingFolderToolStripMenuItem1.Click
        handlePictureContextMenu(0)
    End Sub
    Private Sub CopyPictureNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyPictureNameToolStripMenuItem.Click
        handlePictureContextMenu(1)
    End Sub

    ''' <summary>Commands of handlePictureContextMenu used by the Edit menu.</summary>
    Public Enum ContextMenuCmds
        ''' <summary>
        ''' These values equal the Case numbers in handlePictureContextMenu, so changing one makes
        ''' the Edit menu run a different branch.
        ''' </summary>
        CONTEXT_MENU_DELETE = 4
        CONTEXT_MENU_COPYIMAGE = 8
        CONTEXT_MENU_PASTEIMAGE = 14
        CONTEXT_MENU_CUTIMAGE = 15
    End Enum

    ''' <summary>
    ''' gPicture is re-read from currentPictureID on every call. When no picture resolves, every
    ''' command except 14 (paste) is skipped, because paste needs no source picture. Codes with no
    ''' matching Case simply return.
    ''' </summary>
    Public Sub handlePictureContextMenu(ByVal cmd As Integer)
        Dim dispCopy As String
        Dim i As Integer
        gPicture = getPictureFromCurrentID()
        If gPicture <> "" Or cmd = 14 Then
            Select Case cmd
                Case 0 ' View File Properties
                    Dim ShellCmd As String = "explorer.exe"
                    ' The /select switch opens Explorer at the containing folder with the file
                    ' highlighted. The Chr(34) quotes keep a path with spaces as a single
                    ' argument.
                    Dim Shellargs As String = "/select," & Chr(34) & gPicture & Chr(34)
                    Process.Start(ShellCmd, Shellargs)
                Case 1 ' "text" Copy filename to clipboard
                    dispCopy = ""
                    ' Joins the path of every selected picture with CRLF, built the same way as
                    ' getPictureFromCurrentID. For example, two selected files give "C:\a\x.jpg"
                    ' CRLF "C:\a\y.jpg". With nothing selected, the current picture's path is
                    ' copied instead.
                    For Each pic As pictures In tblPictures.FindAll(Function(t) t.selected)
                        If dispCopy.Length > 0 Then
                            dispCopy &= vbCrLf
                        End If
                        dispCopy &= pic.fullpath & pic.filename
                    Next
                    If dispCopy = "" And gPicture <> "" Then dispCopy = gPicture
                    copyTextToClipboard(dispCopy)
                Case 2 ' Remake Thumbnail 
                    remakePicThumbnail("", gFolder)
                Case 3 ' Remake thumbnails for entire category 
                    remakePicThumbnail(gCategory, "")
                Case 4 ' Delete Image(s)
                    deleteImage()
                Case 5 ' Open Image(s) using default system Application 
                    Dim dProcess As New System.Diagnostics.Process
                    dProcess.StartInfo.FileName = gPicture
                    ' With shell execute, the operating system opens the file in its associated
                    ' application. Disposing the Process object right after Start releases only
                    ' the handle; the launched application keeps running.
                    dProcess.StartInfo.UseShellExecute = True
                    dProcess.StartInfo.RedirectStandardOutput = False
                    dProcess.Start()
                    dProcess.Dispose()
                Case 6 ' Set Desktop Wallpaper
                    setDesktopWallpaper(gPicture)
                    doShowEZFPInfoMessage("Desktop wallpaper set", WebBrowser2)
                Case 7
                    ' In the favorites view this removes favorites by setting the rating to 0.
                    ' Otherwise it applies the rating chosen in the settings combo. Without a
                    ' selection, only the current picture is changed.
                    If getSelectedImages_Count() > 0 Then
                        i = 0
                        For Each pic As pictures In tblPictures.FindAll(Function(t) t.selected)
                            i = i + 1
                            ' The progress percentage is i divided by the selected count times
                            ' 100. For example, the second of three selected pictures reports
                            ' about 66.7.
                            displayStatus((If(bViewingImageFavorites, "Removing favorite: ", "Adding favorite: ")) & pic.fullpath & pic.filename, False, (i / getSelectedImages_Count()) * 100)
                            setPicRating(If(bViewingImageFavorites, 0, CInt(frmSettings.cmboPicFavRating.Text)), pic.fullpath + pic.filename, True)
                            doShowEZFPInformationMsg(If(bViewingImageFavorites, "Removed from favorites", "Added to favorites"), 1, True, pic.ID)
                        Next
                        displayStatus("")
                    Else
                        setPicRating(If(bViewingImageFavorites, 0, CInt(frmSettings.cmboPicFavRating.Text)), gPicture, True)
                    End If
                Case 8
                    doCopyImageToClipboard()
                Case 9
                    ' Thumbnails cannot be remade while either the low- or high-quality generator
                    ' is still running.
                    If areLQThumbGeneratorsRunning() = True Or areHQThumbGeneratorsRunning() = True Then
                        Call frmEZFPMessageBox.showEZFPMsgBox("Image thumbnails are still being generated, please wait", (MsgBoxStyle.Information + Microsoft.VisualBasic.MsgBoxStyle.OkOnly), (vbOKOnly), "EazyFlixPix")
                    Else
                        Dim singleRemake As Boolean = False
                        ' With nothing selected, the current picture is selected temporarily so
                        ' the same loop queues it, and the selection is cleared again afterwards.
                        If getSelectedImages_Count() = 0 Then
                            singleRemake = True
                            toggleSelectedImage_ByID(currentPictureID, True)
                        End If
                        For Each pic As pictures In tblPictures.FindAll(Function(t) t.selected)
                            Call doSetupThumbnailItemForRemake(pic)
                        Next
                        If singleRemake = True Then doClearSelectedImages()
                        ' The thumbnail process is launched only when at least one item was queued
                        ' into thumbWorker.
                        If thumbWorker.Count > 0 Then
                            doLaunchImageThumbnailProcess(False)
                        End If
                    End If
                Case 10
                    If getSelectedImages_Count() > 0 Then
                        ' Info is shown for the first selected picture in tblPictures order only.
                        Dim idx As Integer = tblPictures.FindIndex(Function(t) t.selected)
                        doShowImageInfoByIdx(idx)
                    End If
                Case 11 ' Perform a search via keyword + random images
                    clearSearchFilters(True)
                    VideoSearch.chkKeyPicFilter1.Checked = False
                    VideoSearch.chkKeyPicFilter4.Checked = False
                    VideoSearch.chkKeyPicFilter2.Checked = True
                    ' The keyword is the value splitFileAndPath returns for gPicture with True,
                    ' followed by a trailing * wildcard, and only the second keyword filter is
                    ' checked.
                    VideoSearch.cmboKeyword1.Text = splitFileAndPath(gPicture, True) & "*"
                    performMediaSearch()
                Case 12 ' Perform a cut and paste of the image to computer
                    movePicture()
                Case 13 ' Display file properties
                    doOpenFilePropertiesDialog(gPicture)
                Case 14 ' Perform a paste of the image to app
                    doPasteImageFromClipboard()
                Case 15 ' Perform a cut of the image from the app
                    doCutImageToClipboard()
                Case Else
                    Return
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Returns an empty string when the ID is zero or negative, or when the query returns anything
    ''' other than exactly one row. Otherwise it returns fullpath directly followed by filename.
    ''' </summary>
    Public Function getPictureFromCurrentID() As String
        Dim returnVal As String = ""
        If currentPictureID > 0 Then
            Dim arydr As List(Of pictures) = getImagesBySQLHelper("SELECT * FROM pictures WHERE ID = {0}", currentPictureID)
            If arydr.Count = 1 Then
                returnVal = arydr(0).fullpath & arydr(0).filename
            End If
            arydr = Nothing
        End If
        Return returnVal
    End Function
    Public Sub navPicturesBack(ByVal clearsearch As Integer)
        clearSearchFilters()
    End Sub
#Region "Tag Search Background Processing"
    ''' <summary>
    ''' e.Argument carries the search-by-tag flag. A count is computed only when there are keywords
    ''' or checked tags and g_searchFlagOption is at most 2. Otherwise the result keeps a count of
    ''' 0. The result is assigned after the Try, so the completion handler always receives a
    ''' contentCountParams.
    ''' </summary>
    Private Sub bgwContentCountByTag_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwContentCountByTag.DoWork
        Dim sQuery As New StringBuilder
        Dim sQTagList As New StringBuilder
        Dim SQLTags As New StringBuilder
        Dim myparams As New contentCountParams
        Dim bSearchByTag As Boolean = e.Argument
        myparams.mtype = mediaType
        myparams.count = 0
        ' Both tag-message flags are reset before counting, so a stale flag cannot outlive a new
        ' search.
        g_searchMatchingContent.hasimageTagMsg = False
        g_searchMatchingContent.hasvideoTagMsg = False
        Try
            Select Case mediaType
                Case mediaTypes.movies
                    If g_movieSearchKeywords.Count > 0 Or vidcheckedtags.Count > 0 Then
                        If g_searchFlagOption <= 2 Then
                            parseTagSQL(sQTagList, SQLTags, g_movieSearchKeywords, vidcheckedtags, bSearchByTag)
                            sQuery.Append(sQTagList.ToString())
                            ' getMediaCountByTag takes 1 for movies and 0 for pictures. The same
                            ' convention applies to getMatchingMediaText in the completion
                            ' handler.
                            myparams.count = getMediaCountByTag(1, sQuery, "")
                        End If
                    End If
                Case mediaTypes.pictures
                    If g_pictureSearchKeywords.Count > 0 Or piccheckedtags.Count > 0 Then
                        If g_searchFlagOption <= 2 Then
                            parseTagSQL(sQTagList, SQLTags, g_pictureSearchKeywords, piccheckedtags, bSearchByTag)
                            sQuery.Append(sQTagList.ToString())
                            myparams.count = getMediaCountByTag(0, sQuery, "")
                        End If
                    End If
            End Select
        Catch ex As Exception

        End Try
        e.Result = myparams
    End Sub
    ''' <summary>
    ''' An mtype of 0 updates the video message and 1 updates the image message. A folder message
    ''' already present takes precedence, so the tag message is not written over it. The has…TagMsg
    ''' flag is set only when the text is not blank.
    ''' </summary>
    Private Sub bgwContentCountByTag_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwContentCountByTag.RunWorkerCompleted
        If bgwContentCountByTag.CancellationPending = False Then
            Dim myparam As contentCountParams = e.Result
            Select Case myparam.mtype
                Case 0
                    If g_searchMatchingContent.hasvideoFolderMsg = True Then Return
                    g_searchMatchingContent.videoCmd = 0
                    g_searchMatchingContent.videoMessage = getMatchingMediaText(1, 1, myparam.count)
                    If g_searchMatchingContent.videoMessage.Trim.Length > 0 Then
                        g_searchMatchingContent.hasvideoTagMsg = True
                    End If
                    doToggleMediaContentLink(0, g_searchMatchingContent.videoMessage, WebBrowser1)
                Case 1
                    If g_searchMatchingContent.hasimageFolderMsg = True Then Return
                    g_searchMatchingContent.imageCmd = 0
                    g_searchMatchingContent.imageMessage = getMatchingMediaText(0, 1, myparam.count)
                    If g_searchMatchingContent.imageMessage.Trim.Length > 0 Then
                        g_searchMatchingContent.hasimageTagMsg = True
                    End If
                    doToggleMediaContentLink(1, g_searchMatchingContent.imageMessage, WebBrowser2)
            End Select
        End If
    End Sub
#End Region
    Private Sub DeletePictureToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeletePictureToolStripMenuItem.Click
        handlePictureContextMenu(4)
    End Sub
#Region "Background process to import folders"
    ''' <summary>
    ''' Category entries have EZFP_CATEGORY removed from the path and appended as the flag. Existing
    ''' directories get 1 if they contain at least one subdirectory and 0 otherwise, and missing
    ''' paths get 0. For example, "D:\Movies" with a subfolder becomes "D:\Movies" UDELIM 1. ToArray
    ''' iterates over a snapshot of the source list.
    ''' </summary>
    Private Sub bwGetFolders_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwGetFolders.DoWork
        Try
            Dim fullpathStr As String = ""
            doCombineVideoCategoryFolders()
            gEZFP_MediaFolderCache.subfolderDirList.Clear()
            For Each path As Object In gEZFP_MediaFolderCache.folderDirList.ToArray()
                ' On cancellation the loop stops with a partial list, and the completion handler
                ' then does nothing.
                If bwGetFolders.CancellationPending = True Then Exit For
                If InStr(path, EZFP_CATEGORY) > 0 Then
                    fullpathStr = path.ToString().Replace(EZFP_CATEGORY, "") & UDELIM & EZFP_CATEGORY
                ElseIf Directory.Exists(path) Then
                    fullpathStr = path & UDELIM & If(Directory.EnumerateDirectories(path).Any(), 1, 0)
                Else
                    fullpathStr = path & UDELIM & 0
                End If
                gEZFP_MediaFolderCache.subfolderDirList.Add(fullpathStr)
            Next
            ' The base copy keeps an unaltered snapshot of the list just built.
            deepCopyArrayList(gEZFP_MediaFolderCache.subfolderDirList, gEZFP_MediaFolderCache.base_subfolderDirList)
            fullpathStr = ""
            gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Clear()
            ' The video-only list has no category entries to check, only the subdirectory flag.
            For Each path As Object In gEZFP_MediaFolderCache.videoFoldersOnly_folderDirList.ToArray()
                If bwGetFolders.CancellationPending = True Then Exit For
                If Directory.Exists(path) Then
                    fullpathStr = path & UDELIM & If(Directory.EnumerateDirectories(path).Any(), 1, 0)
                Else
                    fullpathStr = path & UDELIM & 0
                End If
                gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList.Add(fullpathStr)
            Next
            deepCopyArrayList(gEZFP_MediaFolderCache.videoFoldersOnly_subfolderDirList, gEZFP_MediaFolderCache.videoFoldersOnly_base_subfolderDirList)
        Catch ex As Exception
            ' Rethrowing lets the BackgroundWorker pass the exception to e.Error in
            ' RunWorkerCompleted.
            Throw
        End Try
    End Sub
    Private Sub bwGetFolders_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwGetFolders.RunWorkerCompleted
        If bwGetFolders.CancellationPending = True Then
            Return ' Do nothing on cancel
        End If
        ' The tree is still built, so its fixed nodes and the folders read so far stay usable.
        If e.Error IsNot Nothing Then ErrorLogIt("Unable to read the video folders:" & vbLf & vbLf & e.Error.Message, True)
        ' The root node is expanded twice, with code 100 and then code 2, in this order.
        doFolderVidExpanded(EZFP_ROOT_FOLDER, 100)
        doFolderVidExpanded(EZFP_ROOT_FOLDER, 2)
    End Sub
    Private Sub SplitContainer3_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer3.SplitterMoved
        resizeControls()
    End Sub
    Private Sub optVidOptions4_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optVidOptions4.CheckedChanged
        handleVidOptionSelect(optVidOptions4)
    End Sub
    Private Sub SplitContainerPictures_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainerPictures.SplitterMoved
        resizeControls()
    End Sub
    ''' <summary>
    ''' Builds the same entry format as bwGetFolders_DoWork for the picture lists. An exception here
    ''' reaches e.Error through the BackgroundWorker without a Try block.
    ''' </summary>
    Private Sub bwGetPicFolders_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwGetPicFolders.DoWork
        Dim fullpathStr As String = ""
        doCombineImageCategoryFolders()
        gEZFP_MediaFolderCache.picsubfolderDirList.Clear()
        For Each path As Object In gEZFP_MediaFolderCache.picfolderDirList.ToArray()
            If bwGetPicFolders.CancellationPending = True Then Exit For
            If InStr(path, EZFP_CATEGORY) > 0 Then
                fullpathStr = path.ToString().Replace(EZFP_CATEGORY, "") & UDELIM & EZFP_CATEGORY
            ElseIf Directory.Exists(path) Then
                fullpathStr = path & UDELIM & If(Directory.EnumerateDirectories(path).Any(), 1, 0)
            Else
                fullpathStr = path & UDELIM & 0
            End If
            gEZFP_MediaFolderCache.picsubfolderDirList.Add(fullpathStr)
        Next
        deepCopyArrayList(gEZFP_MediaFolderCache.picsubfolderDirList, gEZFP_MediaFolderCache.base_picsubfolderDirList)
        fullpathStr = ""
        gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Clear()
        For Each path As Object In gEZFP_MediaFolderCache.imageFoldersOnly_folderDirList.ToArray()
            If bwGetPicFolders.CancellationPending = True Then Exit For
            If Directory.Exists(path) Then
                fullpathStr = path & UDELIM & If(Directory.EnumerateDirectories(path).Any(), 1, 0)
            Else
                fullpathStr = path & UDELIM & 0
            End If
            gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList.Add(fullpathStr)
        Next
        deepCopyArrayList(gEZFP_MediaFolderCache.imageFoldersOnly_subfolderDirList, gEZFP_MediaFolderCache.imageFoldersOnly_base_subfolderDirList)
    End Sub
    Private Sub bwGetPicFolders_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwGetPicFolders.RunWorkerCompleted
        If bwGetPicFolders.CancellationPending = True Then
            Return ' Do nothing on cancel
        End If
        ' An error is logged, but the tree is still expanded, as in the video handler.
        If e.Error IsNot Nothing Then ErrorLogIt("Unable to read the picture folders:" & vbLf & vbLf & e.Error.Message, True)
        Call doFolderPicExpanded(EZFP_ROOT_FOLDER, 101)
        Call doFolderPicExpanded(EZFP_ROOT_FOLDER, 3)
    End Sub
#End Region
    Public Sub showMaxPicture(ByVal id As Integer, Optional ByVal fastdropin As Boolean = False)
        ' A click is ignored while a user command key is held down.
        If isUserCommandKeyPressed() Then Exit Sub
        doGlobalShowMaxPicture(id, fastdropin)
    End Sub
    ''' <summary>
    ''' Walks the tree depth-first and adds each checked node. The Contains check keeps a node from
    ''' being added twice.
    ''' </summary>
    Private Sub loopNodesRecursive(ByRef n As TreeNode, ByRef CheckedNodes As List(Of TreeNode))
        Dim childn As TreeNode
        If n.Checked = True And CheckedNodes.Contains(n) = False Then
            CheckedNodes.Add(n)
        End If
        For Each childn In n.Nodes
            Call loopNodesRecursive(childn, CheckedNodes)
        Next
    End Sub
    ''' <summary>
    ''' The list is cleared first, so it holds only the nodes checked in this tree at the time of
    ''' the call.
    ''' </summary>
    Private Sub getAllCheckedNodes(ByRef aTreeView As TreeView, ByRef CheckedNodes As List(Of TreeNode))
        Dim N As TreeNode
        CheckedNodes.Clear()
        For Each N In aTreeView.Nodes
            loopNodesRecursive(N, CheckedNodes)
        Next
    End Sub
    ''' <summary>
    ''' Returns the last dirlevel segments of the path. For example, "C:\a\b\c\" with 2 has its
    ''' slash trimmed and splits into 4 parts, so i runs from 2 to 3, giving "b\c". A path without a
    ''' backslash comes back unchanged. A dirlevel at or above the segment count returns the trimmed
    ''' path.
    ''' </summary>
    Private Function getDisplayNameFromPath(ByVal path As String, ByVal dirlevel As Integer) As String
        Dim returnVal As String = path
        Try
            If path.Length > 0 AndAlso path.Contains("\") Then
                If path.EndsWith("\") Then path = path.Substring(0, path.Length - 1)
                returnVal = ""
                Dim splitpath() As String = Split(path, "\")
                If splitpath.Length > dirlevel Then
                    For i As Integer = splitpath.Length - dirlevel To splitpath.Length - 1
                        If returnVal.Length > 0 Then returnVal = returnVal & "\"
                        returnVal = returnVal & splitpath(i)
                    Next
                Else
                    returnVal = path
                End If
            End If
        Catch ex As Exception

        End Try
        ' For example, a dirlevel of 0 runs the loop zero times and leaves an empty result, so the
        ' trimmed path is returned.
        If returnVal.Length = 0 Then returnVal = path
        Return returnVal
    End Function
    Private Function getFolderFromPath(ByVal path As String) As String
        If path.Length > 0 Then
            ' Get rid of trailing slash
            If (Mid(path, path.Length, 1) = "\") Then
                path = Mid(path, 1, Len(path) - 1)
            End If
            ' Only paths with both a colon and a backslash are cut to their last segment. For
            ' example, "C:\Pics\Holiday\" becomes "Holiday", while "\\srv\share" has no colon and
            ' stays whole. The optional proper-casing follows the settings checkbox, and an empty
            ' path comes back empty.
            If (InStr(path, ":") > 0 AndAlso InStr(path, "\") > 0) Then
                path = Mid(path, InStrRev(path, "\") + 1)
            End If
            If frmSettings.chkProperCaseFolderNames.Checked = True Then
                path = properCase(path)
            End If
        End If
        Return path
    End Function
End Class
