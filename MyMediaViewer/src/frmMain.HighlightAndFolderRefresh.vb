' Keeps the main form's media pages, picture database and content statistics in step with the
' folders on disk. The highlight helpers compare the highlight state a page reports with the
' form's stored selection, and the thumbnail helpers turn stored paths into existing files or an
' empty string. The refresh routines read a category's picture root paths, compare disk folders
' with picture rows, and pass each folder that needs work to refreshPicsInFolder, which sets the
' shared picture fields before scanning. New pictures trigger getMediaContentStats, which recounts
' totals on a BackgroundWorker and merges requests that arrive while it is busy.
Imports System.Threading.Thread
Imports System.Data.SqlServerCe
Imports Microsoft.VisualBasic.devCOM.mediaTagLibrary
Imports MyMediaViewer.SocialMediaLibrary
Imports MyMediaViewer.frmMain

Partial Public Class frmMain
    Inherits EZFPExtendedForm

#Region "Media Highlighting"
    ''' <summary>
    ''' Brings the page's highlight for one video in line with the stored selection: a
    ''' stored-highlighted entry the page reports as off is highlighted again, and a missing or
    ''' unhighlighted entry the page reports as on is unhighlighted. For example, if position 3 is
    ''' stored highlighted and the page sends highlighted=False, id is highlighted again. A
    ''' non-numeric id makes CInt throw, and the empty Catch turns that into no change.
    ''' </summary>
    Public Sub toggleVideoHighlight(ByVal position As Integer, ByVal id As String, ByVal highlighted As Boolean) 'implement on other forms
        ' Always True, so the inner test below passes whenever the stored state is True.
        Dim bHighlightByID As Boolean = True
        Try
            ' Set when the stored selection gives no highlight for this position, so that a
            ' highlight shown on the page gets removed.
            Dim bUnHighlighted As Boolean = False
            If g_videoSelectedParams.Count > 0 Then
                If g_videoSelectedParams.ContainsKey(position) Then
                    Dim bState As Boolean = g_videoSelectedParams(position).highlighted
                    Select Case bState
                        Case True
                            If bState = bHighlightByID Then
                                If highlighted = False Then doHighlightMediaOnPage(CInt(id), False, True)
                            End If
                        Case Else
                            bUnHighlighted = True
                    End Select
                Else
                    bUnHighlighted = True
                End If
            Else
                bUnHighlighted = True
            End If
            If bUnHighlighted = True Then
                If highlighted = True Then doUnHighlightMediaOnPage(CInt(id))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Does the same reconciliation for pictures, using the selected and highlighted flags in
    ''' tblPictures, but only while imagePageView is 2; an out-of-range position throws and is
    ''' ignored by the empty Catch.
    ''' </summary>
    Public Sub toggleImageHighlight(ByVal position As Integer, ByVal id As String, ByVal highlighted As Boolean) 'implement on other forms
        Dim bHighlightByID As Boolean = True
        Try
            If imagePageView = 2 Then
                Dim bUnHighlighted As Boolean = False
                If tblPictures(position).selected = True Then
                    Dim bState As Boolean = tblPictures(position).highlighted
                    Select Case bState
                        Case True
                            If bState = bHighlightByID Then
                                If highlighted = False Then doHighlightMediaOnPage(CInt(id), False, True)
                            End If
                        Case Else
                            bUnHighlighted = True
                    End Select
                Else
                    bUnHighlighted = True
                End If
                If bUnHighlighted = True Then
                    If highlighted = True Then doUnHighlightMediaOnPage(CInt(id))
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns a usable thumbnail path for a video, or an empty string when the file is not on
    ''' disk. If an exception occurs, src is returned as far as it had been rewritten.
    ''' </summary>
    Public Function doGetVideoThumbnailSourceBySrc(ByVal src As String) As String
        Try
            'Is in local cache
            If src.Contains(EZFP_CACHE) Then
                ' Cache-token paths are mapped into the vcache subfolder of the cache folder, and
                ' the file must exist there.
                If System.IO.File.Exists(src.Replace(EZFP_CACHE, ezfpCacheFolder & "\vcache\")) = False Then
                    src = ""
                Else
                    ' The result is rooted at ".." in place of the local app data folder and uses
                    ' forward slashes, giving a relative URL-style path rather than a Windows
                    ' path.
                    src = src.Replace(EZFP_CACHE, ezfpCacheFolder & "\vcache\").Replace(LocalAppDataFolder, "..").Replace("\", "/")
                End If
            Else
                ' Drops a trailing query string only when the last "?" comes after the last ".";
                ' for example "C:\v\a.jpg?t=5" becomes "C:\v\a.jpg", while a "?" before the
                ' extension is kept.
                If src.LastIndexOf("?") > src.LastIndexOf(".") Then
                    src = src.Substring(0, src.LastIndexOf("?"))
                End If
                ' A file: URI is turned into a local path so that File.Exists below can test it.
                If LCase(src).StartsWith("file:/") Then
                    Dim uri As New Uri(src)
                    src = uri.LocalPath
                End If
                ' The no-thumbnail marker is returned unchanged and never checked on disk.
                If src.Equals(EZFP_THUMBNAIL_NONE) = False Then
                    If IO.File.Exists(src) = False Then
                        src = ""
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
        Return src
    End Function
    ''' <summary>
    ''' Returns the stored thumbnail path for a picture index, or an empty string. Only the upper
    ''' bound is checked, so a negative index throws and the Catch leaves the result empty.
    ''' </summary>
    Public Function doGetImageThumbnailSourceByIdx(ByVal idx As Integer) As String
        Dim result As String = ""
        Try
            If idx <= tblPictures.Count - 1 Then
                result = tblPictures(idx).thumbname
                If IO.File.Exists(result) = False Then
                    result = ""
                End If
            End If
        Catch ex As Exception
            'no thumbnail
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Fills navData from a string with nine fields separated by UDELIM, in the fixed order action,
    ''' key, page, backurl, lastfolder, folderpage, ismultifolder, favoritefolders, quickaccess.
    ''' </summary>
    Public Sub parseNavData(ByVal p As String)
        Dim aParms() As String = Split(p, UDELIM)
        ' With fewer than nine fields, assignment stops at the first missing index: earlier fields
        ' hold the new values and later ones keep their old values.
        Try
            navData.action = aParms(0)
            navData.key = aParms(1)
            navData.page = aParms(2)
            navData.backurl = aParms(3)
            navData.lastfolder = aParms(4)
            navData.folderpage = aParms(5)
            navData.ismultifolder = aParms(6)
            navData.favoritefolders = aParms(7)
            navData.quickaccess = aParms(8)
        Catch ex As Exception
            'nav failed
        End Try
        ' The trailing backslash is added before doubled backslashes are collapsed, so "C:\\Pics"
        ' becomes "C:\\Pics\" and then "C:\Pics\"; escaped apostrophes "\x27" become "'".
        If navData.key.Length > 0 Then
            If navData.key.EndsWith("\") = False Then

                navData.key &= "\"
            End If
            navData.key = navData.key.Replace("\\", "\").Replace("\x27", "'")
        End If
        If navData.backurl.Length > 0 Then
            navData.backurl = navData.backurl.Replace("\\", "\").Replace("\x27", "'")
        End If
    End Sub
    ''' <summary>
    ''' Refreshes pictures under the folder shown on the current navigation page. With
    ''' newFoldersOnly it quietly scans only folders that have images on disk but no picture rows.
    ''' Otherwise, after the user confirms, it flags every row in the folder tree for deletion and
    ''' rescans from the current folder. It ends by clearing caches and counts and showing the page
    ''' again.
    ''' </summary>
    Public Sub doRefreshMultiFolder(Optional ByVal newFoldersOnly As Boolean = False)
        ' The last navigation entry is the current page; when it is Nothing the path is empty.
        Dim fpath As String = If(IsNothing(imgnavigationObj(imgnavigationObj.Count - 1)), "", imgnavigationObj(imgnavigationObj.Count - 1).fpath)
        fpath = addSlash(fpath)
        Dim bFullRefresh As Boolean = False
        Dim category As String = currentinavData.category
        Dim categoryid As Integer = getCategoryIdByName(category, 1)
        Dim bNewPicsFound As Boolean = False
        If newFoldersOnly = True Then
            bFullRefresh = False
        Else
            ' Answering No clears the status text and leaves before any flag or setting has
            ' changed.
            If frmEZFPMessageBox.showEZFPMsgBox("Refresh: <b>" & fpath & "</b>?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix") = MsgBoxResult.Yes Then
                bFullRefresh = True
            Else
                displayStatus("")
                Exit Sub
            End If
        End If
        colImportErrors.Clear()
        displayStatus("Processing...")
        showCursor(1)
        ' Set for the length of the refresh and cleared after the Catch, so it is reset even if
        ' the database work throws.
        bDoingAutoRefreshPictures = True
        If bFullRefresh Then
            ' The adminfullrefresh setting is "X" only while a full refresh runs and is set back
            ' to empty afterwards.
            setConfigValueByParam("adminfullrefresh", "X")
        End If
        Try
            Using cn As New SqlCeConnection
                ' Opens a separate SQL CE connection on the same store that the entity context
                ' uses, so a raw reader can walk the paths table.
                cn.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND categoryid = @categoryid order by path ASC", cn)
                    cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 1
                    cmd.Parameters.Add("@categoryid", SqlDbType.NVarChar, 300).Value = categoryid
                    cn.Open()
                    Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                        If rdr.HasRows Then
                            Do While rdr.Read()
                                ' A root path row is used only when it appears,
                                ' case-insensitively, inside the current folder path, so only the
                                ' roots that contain this folder are processed.
                                If fpath.ToLower.Contains(rdr("path").ToString.ToLower) Then
                                    ' A full refresh lists the whole subtree; a new-folders
                                    ' refresh lists only immediate subfolders.
                                    Dim dirs As List(Of String) = IO.Directory.EnumerateDirectories(fpath, "*", IIf(bFullRefresh, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)).ToList
                                    ' The current folder is added to the list so that its own
                                    ' files are handled along with its subfolders.
                                    If dirs.Contains(fpath) = False Then
                                        dirs.Add(fpath)
                                    End If
                                    Dim rootmatch As String = fpath & "%"
                                    ' A full refresh always counts as finding pictures, so totals
                                    ' are recounted after it.
                                    If bFullRefresh Then
                                        bNewPicsFound = True
                                        For Each s As String In dirs
                                            s = addSlash(s)
                                            removeImageFolderFromCache(s)
                                            ' Each folder's rows are flagged deleteit and its
                                            ' cache entry is removed before the rescan of the
                                            ' current folder below.
                                            ExecSQL("UPDATE pictures set deleteit = {0} where categoryid = {1} AND fullpath = {2}", True, categoryid, s)

                                        Next
                                        refreshPicsInFolder(rdr("path"), fpath, category, categoryid)
                                    Else
                                        For Each folder As String In dirs
                                            folder = addSlash(folder)
                                            displayStatus(EZFP_PLEASE_WAIT)
                                            ' A folder is scanned only if it holds images on disk
                                            ' and has no picture rows; for example, a new folder
                                            ' with 12 images and 0 rows is scanned, while one that
                                            ' already has rows is skipped.
                                            If getFolderImageCount(folder, IO.SearchOption.TopDirectoryOnly) > 0 Then
                                                Dim pictureCount As Integer = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM pictures where categoryid = {0} and fullpath = {1}", categoryid, folder)(0)
                                                If pictureCount <= 0 Then
                                                    displayStatus("Processing: " & folder.ToString)
                                                    bNewPicsFound = True
                                                    refreshPicsInFolder(rdr("path"), folder, category, categoryid)
                                                End If
                                            End If
                                        Next
                                    End If
                                    dirs = Nothing
                                End If
                            Loop
                        End If
                        rdr.Close()
                    End Using
                End Using
                cn.Close()
            End Using
        Catch ex As Exception

        End Try
        If bFullRefresh Then
            setConfigValueByParam("adminfullrefresh", "")
        End If
        bDoingAutoRefreshPictures = False
        displayStatus("")
        showCursor(0)
        bfullpicturerefresh = False
        ' Clears the cached category data and folder counts so that the page drawn next reads
        ' fresh values.
        delImageCategoryFromCache(category)
        doClearFolderCountProcess() 'clear folder counts
        If bNewPicsFound Then getMediaContentStats(mediaTypes.picture)
        ' Shows the current folder page again if there is one, or else the category page that was
        ' on screen.
        If IsNothing(imgnavigationObj(imgnavigationObj.Count - 1)) = False Then
            'refresh picture page
            doShowImageLibraryFolders("", imgnavigationObj(imgnavigationObj.Count - 1).fpath, imgnavigationObj(imgnavigationObj.Count - 1).page, False, "", True)
        Else
            'refresh main categories page
            doShowImageLibraryFolders("", currentinavData.fpath, currentinavData.page, currentinavData.ismultifolder, currentinavData.selectedFolderID, True)
        End If
    End Sub
    ''' <summary>
    ''' The category arrives URI-escaped and HTML-encoded; it is unescaped first and then decoded,
    ''' so "A%20%26amp%3B%20B" becomes "A &amp;amp; B" and then "A &amp; B".
    ''' </summary>
    Public Sub doRefreshCategoryFolders(ByVal category As String)
        'refresh category page
        category = System.Net.WebUtility.HtmlDecode(System.Uri.UnescapeDataString(category))
        refreshNewFolders(category)
        doClearNavigationImageDataCache(False)
        doShowImageLibraryFolders(category)
    End Sub
    ''' <summary>
    ''' Scans a category's picture roots. A forced refresh flags every row in the category, rescans
    ''' each root that exists on disk, and then deletes the rows still flagged. Otherwise a root
    ''' with no rows at all is scanned as a whole, and a root that has rows is checked for
    ''' subfolders that hold images but have no rows yet.
    ''' </summary>
    Public Sub refreshNewFolders(ByVal category As String, Optional ByVal forcefullrefresh As Boolean = False)
        Dim bNewPicturesFound As Boolean = False
        Dim bEndProcess As Boolean
        Dim bSearchPictureFolders As Boolean
        Dim categoryid As Integer = getCategoryIdByName(category, 1)
        '*** Refresh Images
        colImportErrors.Clear()
        displayStatus("Processing...")
        showCursor(1)
        If forcefullrefresh Then
            ' Every row in the category is flagged first; the DELETE after the loop removes the
            ' rows that are still flagged once all roots are scanned.
            ExecSQL("UPDATE pictures set deleteit = {0} where categoryid = {1}", True, categoryid)
            setConfigValueByParam("adminfullrefresh", "X")
        End If
        Using cn As New SqlCeConnection
            cn.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND categoryid = @categoryid order by path ASC", cn)
                cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 1
                cmd.Parameters.Add("@categoryid", SqlDbType.NVarChar, 300).Value = categoryid
                cn.Open()
                Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                    If rdr.HasRows Then
                        Do While rdr.Read()
                            'Process Pictures
                            bEndProcess = False
                            bSearchPictureFolders = True
                            ' Root paths that no longer exist on disk are skipped, and their rows
                            ' are left as they are.
                            If IO.Directory.Exists(rdr("path")) Then
                                ' Trailing % turns the root into a LIKE prefix, so the count
                                ' covers pictures in the root and every folder below it.
                                Dim fullFolder As String = rdr("path") & "%"

                                If forcefullrefresh Then
                                    refreshPicsInFolder(rdr("path"), rdr("path"), category, categoryid)
                                    bSearchPictureFolders = False
                                Else
                                    ' Zero rows under the whole root means the root is new, so it
                                    ' is scanned in one pass without looking at its subfolders.
                                    Dim pictureCount As Integer = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM pictures where categoryid = {0} and fullpath like {1}", categoryid, fullFolder)(0)
                                    If pictureCount <= 0 Then
                                        bNewPicturesFound = True
                                        bSearchPictureFolders = False
                                        refreshPicsInFolder(rdr("path"), rdr("path"), category, categoryid)
                                    Else
                                        ' The root already has pictures, so only its subfolders
                                        ' and the root itself are checked one by one below.
                                        bEndProcess = True
                                    End If
                                End If

                                'get folders to process pictures
                                If bSearchPictureFolders Then
                                    Dim dirs As List(Of String) = IO.Directory.EnumerateDirectories(rdr("path"), "*", IIf(forcefullrefresh, IO.SearchOption.AllDirectories, IO.SearchOption.TopDirectoryOnly)).ToList
                                    If dirs.Contains(rdr("path")) = False Then
                                        dirs.Add(rdr("path"))
                                    End If
                                    For Each folder As String In dirs
                                        folder = addSlash(folder)
                                        ' Folders are checked only for roots that already had
                                        ' rows; a folder is scanned when it has no rows but holds
                                        ' images on disk, and its cache entry is removed first.
                                        If bEndProcess Then
                                            displayStatus(EZFP_PLEASE_WAIT)
                                            Dim pictureCount As Integer = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM pictures where categoryid = {0} and fullpath = {1}", categoryid, folder)(0)
                                            If pictureCount <= 0 Then
                                                If getFolderImageCount(folder, IO.SearchOption.TopDirectoryOnly) > 0 Then
                                                    removeImageFolderFromCache(folder)
                                                    displayStatus("Processing: " & folder.ToString)
                                                    bNewPicturesFound = True
                                                    refreshPicsInFolder(rdr("path"), folder, category, categoryid)
                                                End If
                                            End If
                                        End If
                                    Next
                                    dirs = Nothing
                                End If

                            End If ' end if new folder

                        Loop
                    End If
                    rdr.Close()
                End Using
            End Using
            cn.Close()
        End Using
        If forcefullrefresh Then
            ExecSQL("DELETE pictures WHERE deleteit = {0} AND categoryid = {1}", True, categoryid)
            setConfigValueByParam("adminfullrefresh", "")
        End If
        displayStatus("")
        showCursor(0)
        bfullpicturerefresh = False
        delImageCategoryFromCache(category)
        ' Totals are recounted only when not running under the auto-refresh flag and something new
        ' was found.
        If bRunEZFPAutoRefresh = False Then
            If bNewPicturesFound Then getMediaContentStats(mediaTypes.picture)
        End If
    End Sub
    ''' <summary>
    ''' Sets the shared picture category, root path and category id before scanning one folder for
    ''' pictures. An id of -1, the default, makes it look the id up by the category name.
    ''' </summary>
    Private Sub refreshPicsInFolder(ByVal rootpath As String, ByVal dir1 As String, ByVal category As String, Optional ByVal incategoryid As Integer = -1)
        dir1 = addSlash(dir1)
        displayStatus(dir1)
        pictureCategory = category
        pictureRootPath = rootpath
        If incategoryid > -1 Then
            pictureCategoryId = incategoryid
        Else
            pictureCategoryId = getCategoryIdByName(category, 1)
        End If
        colImportErrors.Clear()
        getMediaContentByDirectory(dir1, mediaTypes.picture)
        showEZFPMessage(1)
    End Sub
    ''' <summary>
    ''' True only while getMediaContentByDirectory runs inside autoRefreshPicturesByPath.
    ''' </summary>
    Private bRefreshingPictures As Boolean
    ''' <summary>
    ''' Two UDELIM-separated fields, a text value and then a full file path that is also used as the
    ''' description; it is applied and cleared after the next auto refresh.
    ''' </summary>
    Public g_NewImageFileDownloadInfo As String = ""
    ''' <summary>
    ''' Rescans one folder. When g_NewImageFile is empty, the folder's rows are flagged before the
    ''' scan and the rows the scan leaves flagged are removed and subtracted from the totals. When
    ''' it is set, that value is passed to the scan and no rows are flagged or deleted.
    ''' </summary>
    Private Sub autoRefreshPicturesByPath(ByVal category As String, ByVal rootpath As String, ByVal fullpath As String, Optional ByVal nostatus As Boolean = False, Optional ByVal categoryid As Integer = -1)
        colImportErrors.Clear()
        If nostatus = False Then displayStatus("Refreshing images in: " & fullpath)
        pictureCategory = category
        pictureRootPath = rootpath
        ' The id is used only when no category name is given; for example, an empty name with id 4
        ' takes id 4 and looks up its name, and any name given wins over the id.
        If category.Length = 0 And categoryid <> -1 Then
            pictureCategoryId = categoryid
            pictureCategory = getCategoryNameById(categoryid)
        Else
            pictureCategoryId = getCategoryIdByName(category, 1)
        End If
        If g_NewImageFile.Length = 0 Then
            ExecSQL("UPDATE pictures SET deleteit = {0} where fullpath = {1} and categoryid = {2}", True, fullpath, pictureCategoryId)
            ' Flags are saved before the scan starts.
            db.SaveChanges()
        End If
        bRefreshingPictures = True
        getMediaContentByDirectory(fullpath, mediaTypes.picture, nostatus, g_NewImageFile)
        bRefreshingPictures = False
        bfullpicturerefresh = False
        'save picture descriptions
        If g_NewImageFileDownloadInfo.Trim.Length > 0 Then
            ' The second field serves both as the description and, split into name and folder, as
            ' the key for finding the picture id.
            Dim textval As String = Split(g_NewImageFileDownloadInfo, UDELIM)(0)
            Dim mediatype As Integer = mediaTypes.picture
            Dim description As String = Split(g_NewImageFileDownloadInfo, UDELIM)(1)
            Dim fname As String = splitFileAndPath(Split(g_NewImageFileDownloadInfo, UDELIM)(1), True)
            Dim fpath As String = splitFileAndPath(Split(g_NewImageFileDownloadInfo, UDELIM)(1), False)
            Dim mediaid As Integer = getPictureIDByName(fname, fpath)
            setMediaDescription(textval, mediatype, description, mediaid)
            g_NewImageFileDownloadInfo = ""
        End If
        If g_NewImageFile.Length = 0 Then
            ' If the background scan was cancelled, flags are cleared so that pictures the scan
            ' did not reach are kept.
            If backgroundMediaWorkerObject.cancel Then
                ExecSQL("UPDATE pictures SET deleteit = {0} WHERE deleteit = {1} and fullpath = {2} and categoryid = {3}", False, True, fullpath, pictureCategoryId)
            Else
                ' Each row about to be deleted is taken off the running totals first; for example,
                ' two leftover rows of 3 MB and 5 MB lower totalPictures by 2 and totalPictureSize
                ' by 8 MB.
                For Each p As pictures In getImagesBySQLHelper("SELECT * FROM pictures WHERE deleteit = {0} and fullpath = {1} and categoryid = {2}", True, fullpath, pictureCategoryId)
                    gmediaContentInfo.totalPictures -= 1
                    gmediaContentInfo.totalPictureSize -= p.filesize
                Next
                ExecSQL("DELETE pictures WHERE deleteit = {0} and fullpath = {1} and categoryid = {2}", True, fullpath, pictureCategoryId)
            End If
        End If
        ' The cancel request is cleared after each refresh so it does not affect the next scan.
        backgroundMediaWorkerObject.cancel = False
        doUpdateImageTotals(fullpath)
        db.SaveChanges()
        ' g_NewImageFile is cleared so that the next call does a whole-folder refresh again.
        g_NewImageFile = ""
        If nostatus = False Then
            displayStatus("")
            showCursor(0)
            showEZFPMessage(1)
        End If
    End Sub
    ''' <summary>
    ''' Waits up to five seconds while the browser is busy, calling DoEvents so the UI and the
    ''' browser keep processing messages, and then navigates whether or not the wait ended early;
    ''' any exception is ignored.
    ''' </summary>
    Public Sub webnav(ByRef oWeb As EZFP_Webbrowser, url As String)
        Try
            ' A browser that has shown no page yet is not loading one (Mono's WebBrowser counts it busy).
            If oWeb.IsBusy = True AndAlso oWeb.ReadyState <> WebBrowserReadyState.Uninitialized Then
                Dim startDt As Date = Now
                While oWeb.IsBusy = True
                    Dim elapsed As TimeSpan = Now.Subtract(startDt)
                    If elapsed.TotalSeconds >= 5 Then
                        Exit While
                    End If
                    Call DoEvents()
                End While
            End If
            oWeb.Navigate(url)
        Catch ex As System.Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and recounts totals only for the requested type, or both for all.
    ''' It returns the type as the result so that the completion handler knows which status strip to
    ''' update.
    ''' </summary>
    Private Sub bgwGetMediaContentStats_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwGetMediaContentStats.DoWork
        '*** This is an async task
        Dim mtype As mediaTypes = CInt(e.Argument)
        If mtype = mediaTypes.movie Or mtype = mediaTypes.all Then
            gmediaContentInfo.totalVideos = getTotalMediaCount(mediaTypes.movie)
            gmediaContentInfo.totalVideoSize = getTotalMediaSize(mediaTypes.movie)
        End If
        If mtype = mediaTypes.picture Or mtype = mediaTypes.all Then
            gmediaContentInfo.totalPictures = getTotalMediaCount(mediaTypes.picture)
            gmediaContentInfo.totalPictureSize = getTotalMediaSize(mediaTypes.picture)
        End If
        e.Result = mtype
    End Sub
    ''' <summary>
    ''' If requests were queued while the worker ran, they are merged into one type and the worker
    ''' starts again at once; the current result is dropped because the next run refreshes the
    ''' strips.
    ''' </summary>
    Private Sub bgwGetMediaContentStats_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwGetMediaContentStats.RunWorkerCompleted
        '*** This code is synchronous with main thread
        Dim mtype As mediaTypes
        If runGetImageContentStats Or runGetVideoContentStats Then
            If runGetImageContentStats And runGetVideoContentStats Then
                mtype = mediaTypes.all
            ElseIf runGetImageContentStats And Not runGetVideoContentStats Then
                mtype = mediaTypes.picture
            ElseIf runGetVideoContentStats And Not runGetImageContentStats Then
                mtype = mediaTypes.movie
            End If
            ' The flags are cleared before the restart so that a request made during the new run
            ' is queued again and not lost.
            runGetImageContentStats = False
            runGetVideoContentStats = False
            bgwGetMediaContentStats.RunWorkerAsync(mtype)
            Exit Sub
        End If
        mtype = CInt(e.Result)
        ' Setting bLoadLastVideoView while the video page is 2 skips this strip update once; in
        ' every case the flag is cleared at the end.
        If bLoadLastVideoView = True Then
            If iVideoPage <> 2 Then bLoadLastVideoView = False
        End If
        If bLoadLastVideoView = False Then
            ' Strip 0 is for videos and strip 1 for pictures; the second argument tells whether
            ' that media page is the one on screen.
            If mtype = mediaTypes.all Or mtype = mediaTypes.movie Then updateStatusStrip(0, IIf(iVideoPage = 2, True, False))
            If mtype = mediaTypes.all Or mtype = mediaTypes.picture Then updateStatusStrip(1, IIf(iImagePage = IMAGE_PAGE_IMAGES, True, False))
        End If
        bLoadLastVideoView = False
    End Sub

    ''' <summary>
    ''' Selects the assign and search tag options for both the video and picture controls once the
    ''' form has loaded.
    ''' </summary>
    Public Sub initControlsPostLoad()
        rbVidTagsAssign.Checked = True
        rbPicTagsAssign.Checked = True
        rbVidTagsSearch.Checked = True
        rbPicTagsSearch.Checked = True
    End Sub

    ''' <summary>
    ''' Starts the stats worker when it is idle; while it is busy the request is only flagged, with
    ''' 999 flagging both types, and any other value is dropped.
    ''' </summary>
    Public Sub getMediaContentStats(ByVal _mediatype As Integer)
        If bgwGetMediaContentStats.IsBusy = False Then
            bgwGetMediaContentStats.RunWorkerAsync(_mediatype)
        Else
            Select Case _mediatype
                Case mediaTypes.movie
                    runGetVideoContentStats = True
                Case mediaTypes.picture
                    runGetImageContentStats = True
                Case 999
                    runGetVideoContentStats = True
                    runGetImageContentStats = True
            End Select
        End If
    End Sub

End Class
