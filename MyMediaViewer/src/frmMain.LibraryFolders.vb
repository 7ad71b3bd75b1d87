' Builds the folder-level library pages for images and videos, and turns chosen video folders into
' a filter clause for the video recordset. Both show methods follow the same path: they record the
' current navigation state, stop background counting, and refill shared root and folder lists from
' favorites, quick access or the paths table. They then either show a folder page or jump straight
' to the media of a single folder that has no subfolders. A folder page pushes a navigation object
' onto a Count-keyed stack (or replaces the top one) and raises a folder page event.
' doNavigateVideoFolderByCategoryPath fills filterVideosByCategoryAndPath and vidsearchcategories,
' which live only until the recordset refresh it triggers.
Imports System.IO
Imports System.Data.EntityClient
Imports System.Data.SqlServerCe

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen

    ' Categories the video search is narrowed to while a category path is shown.
    Public vidsearchcategories As New Microsoft.VisualBasic.Collection

#Region "EVENTS"
#Region "SHOWING IMAGE FOLDERS"
    ''' <summary>
    ''' Fills l_pictureFolderInfo for an image category, or for one folder when fpath is given, and
    ''' shows the folder page or the images themselves. A page below 1 is stored as 1. When
    ''' replaceLastImgNavObjectInCollection is True, the top navigation entry is overwritten and no
    ''' history entry is added.
    ''' </summary>
    Public Sub doShowImageLibraryFolders(category As String, Optional fpath As String = "", Optional page As Integer = 0, Optional ismultifolder As Boolean = False, Optional selectedfolderid As String = "", Optional replaceLastImgNavObjectInCollection As Boolean = False)
        Dim ifoldercount As Integer = 0
        Dim bSubFolderExists As Boolean = False
        ' Favorites and quick access are virtual categories, so only real categories are checked
        ' for stale content and refreshed before their folders are read.
        If category.Equals(EZFP_FAVORITE_FOLDERS) = False And category.Equals(EZFP_QUICKACCESS_FOLDERS) = False Then
            If getPictureCategoryNeedRefreshed(category) = True Then
                doRefreshCategoryContent(category)
            End If
        End If
        ' A root entry is stored with the EZFP_ROOT_FOLDER prefix (see below), so a path clicked
        ' from a folder page is turned back into a plain path here.
        fpath = fpath.Replace(EZFP_ROOT_FOLDER, "")

        '' set the current nav data 
        With currentinavData
            ' A blank category keeps the previous category, so navigating by path alone stays in
            ' the same category; the "" & turns the Object result of IIf into a String.
            .category = "" & IIf(category.Trim.Length > 0, category, .category)
            .fpath = fpath
            ' The image page stored here is the form-wide iImagePage, not the page argument, which
            ' goes to .page below.
            .ipicturepage = iImagePage
            ' These flags are True only at the top of favorites or quick access, that is, when the
            ' category matches and no folder path is given; inside one of their folders both are
            ' False.
            .favoritefolders = IIf(.category.Equals(EZFP_FAVORITE_FOLDERS) = True, IIf(fpath.Trim.Length = 0, True, False), False)
            .quickaccess = IIf(.category.Equals(EZFP_QUICKACCESS_FOLDERS) = True, IIf(fpath.Trim.Length = 0, True, False), False)
            ' At category level the name is the category, otherwise the last folder of the path. A
            ' name longer than EZFP_TITLE_MAXLENGTH keeps that many characters plus "...", so with
            ' a limit of 10 a 14-character name shows 10 characters and "...".
            .displayname = IIf(.fpath.Length = 0, .category, getFolderFromPath(.fpath))
            If .displayname.Length > EZFP_TITLE_MAXLENGTH Then
                .displayname = .displayname.Substring(0, EZFP_TITLE_MAXLENGTH) & "..."
            End If
            .ismultifolder = ismultifolder
            .page = IIf(page > 0, page, 1)
            .isrootfolder = False
            '' When visiting the subfolders, this will track it and we will be able to use this to set the selected node when the user
            '' goes back to the root folders.
            .selectedFolderID = selectedfolderid
            .use = True
        End With

        ' All three image background counts are stopped before the shared folder lists they relate
        ' to are cleared and rebuilt for the new page.
        doStopCategoryImageCountBackgroundProcess()
        doStopFolderImageCountBackgroundProcess()
        doStopImageTagCountBackgroundProcess()

        ' The lists may not exist yet on first use; after creation both are cleared, so each call
        ' starts from empty lists whatever the previous page held.
        If IsNothing(l_pictureFolderInfo.totalFolders) Then
            l_pictureFolderInfo.totalFolders = New List(Of String)
        End If
        If IsNothing(l_pictureFolderInfo.totalRootFolders) Then
            l_pictureFolderInfo.totalRootFolders = New List(Of String)
        End If
        l_pictureFolderInfo.totalFolders.Clear()
        l_pictureFolderInfo.totalRootFolders.Clear()

        If fpath.Length = 0 Then
            '' load all of the root folders for a category
            '' do not use doLoadCategorySubFoldersAndPopulate as that doesn't have the root folder, it
            '' only lists the subfolders in the root folder.
            If category.Equals(EZFP_FAVORITE_FOLDERS) Then
                ' Favorites always get a folder page, even with no favorites, so a folder can
                ' still be added; ifoldercount stays 0, so the archive check and the single-folder
                ' branch are skipped.
                bSubFolderExists = True
                ' Inactive favorites are purged before listing, and the Contains check keeps a
                ' folder listed twice in favorites from appearing twice.
                doPurgeInactiveImageFavoriteFolder()
                For Each f In favoriteImageFolders
                    If l_pictureFolderInfo.totalFolders.Contains(f.ToString) = False Then
                        l_pictureFolderInfo.totalFolders.Add(f.ToString)
                    End If
                Next
            ElseIf category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                bSubFolderExists = True
                ' Each quick-access entry becomes either a category marker or its own path. If its
                ' path is the only folder of a category, the category name plus EZFP_CATEGORY is
                ' listed. For example, C:\Pics as the sole folder of Trips lists Trips &
                ' EZFP_CATEGORY, but if Trips had two folders, C:\Pics itself would be listed.
                For Each q In ezfpQuickAccessImageFolders
                    '' q.key is the foldername, q.value is the fullpath
                    Dim exists As Boolean = False
                    Dim catName As String = ""
                    '' Loops through the database categories
                    For Each g In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
                        '' g.key is the categoryname and g.value contains the folder info
                        If g.Value.Count <= 1 Then
                            '' Loops through the folders in a category
                            For Each p In g.Value
                                '' p.path is the fullpath
                                If p.path.Equals(q.Value) Then
                                    '' Found folder in a category
                                    '' Set the variables.
                                    exists = True
                                    catName = g.Key
                                    ' This Exit For leaves only the inner folder loop; the exists
                                    ' check after it leaves the category loop, so the first
                                    ' matching category wins.
                                    Exit For
                                End If
                            Next
                        End If
                        '' Exit the loop
                        If exists Then Exit For
                    Next
                    If exists Then
                        ' Several quick-access entries that resolve to the same category or path
                        ' produce one list entry.
                        If l_pictureFolderInfo.totalFolders.Contains(catName & EZFP_CATEGORY) = False Then
                            '' Not found in the total folders (root or main folders), add category to the list
                            l_pictureFolderInfo.totalFolders.Add(catName & EZFP_CATEGORY)
                        End If
                    Else
                        If l_pictureFolderInfo.totalFolders.Contains(q.Value) = False Then
                            l_pictureFolderInfo.totalFolders.Add(q.Value)
                        End If
                    End If
                Next
            Else
                ' For a real category, root folders come from the paths table with mtype 1 and are
                ' read in path order. Only folders present on disk are kept, so ifoldercount can
                ' be 0 even when rows exist.
                displayStatus("Loading " + category, False, -1, False)
                Dim bFoldersExists As Boolean = False
                Try
                    Using cns As New SqlCeConnection
                        ' The raw SqlCe connection reuses the store connection string behind the
                        ' Entity Framework context db, so it reads the same database.
                        cns.ConnectionString = DirectCast(db.Connection, EntityConnection).StoreConnection.ConnectionString
                        Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND categoryid = @categoryid order by path ASC", cns)
                            cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 1
                            cmd.Parameters.Add("@categoryid", SqlDbType.NVarChar, 300).Value = getCategoryIdByName(category, 1)
                            cns.Open()
                            Using reader As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                                If reader.HasRows Then
                                    bFoldersExists = True
                                    While reader.Read
                                        If Directory.Exists(reader("path")) Then
                                            l_pictureFolderInfo.totalRootFolders.Add(reader("path"))
                                        End If
                                    End While
                                    ifoldercount = l_pictureFolderInfo.totalRootFolders.Count
                                End If
                                reader.Close()
                            End Using
                        End Using
                        cns.Close()
                    End Using
                Catch ex As Exception
                End Try
                ' With no rows, or when the query throws before any row is read, the status is
                ' cleared and the method returns before any navigation object or page event. The
                ' "No folders found" message below is therefore reached only when rows exist but
                ' none of their folders is on disk.
                If bFoldersExists = False Then
                    displayStatus("", False, -1, False)
                    Exit Sub
                End If
            End If
        Else
            ' A given folder path becomes the single root, so ifoldercount is 1 and the
            ' single-folder branch decides between subfolders and images.
            displayStatus("Loading " + fpath, False, -1, False)
            '' total root corresponds directly with category specially for paths.
            l_pictureFolderInfo.totalRootFolders.Add(fpath)
            ifoldercount = l_pictureFolderInfo.totalRootFolders.Count
        End If
        gCategory = currentinavData.category
        If ifoldercount >= 1 Then
            ' Each root folder is checked for image archives at its top level only, before the
            ' subfolder decision is made.
            For Each pathfolders In l_pictureFolderInfo.totalRootFolders
                checkForImageArchivesWrapper(pathfolders, SearchOption.TopDirectoryOnly)
            Next
        End If
        Select Case ifoldercount
            Case 0
                '' In the favorites folder, no folders could mean there are no folders in the favorites collection which is a valid scenario.
                '' The objective in this bypass is to preserve the ability to add a folder to the favorites collection.
                If category.Equals(EZFP_FAVORITE_FOLDERS) = False And category.Equals(EZFP_QUICKACCESS_FOLDERS) = False Then
                    displayStatus("", False, -1, False)
                    frmEZFPMessageBox.showEZFPMsgBox("No folders found for this category", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            Case 1
                ' The subfolders of the single root replace totalFolders. With none, the images of
                ' that root are shown directly with the category as back URL; no navigation object
                ' is pushed and no folder page event is raised.
                l_pictureFolderInfo.totalFolders = Directory.GetDirectories(getNativePath(l_pictureFolderInfo.totalRootFolders(0))).ToList
                Select Case l_pictureFolderInfo.totalFolders.Count
                    Case 0
                        '' Set the image navigation back to the root folder.
                        navData.backurl = currentinavData.category
                        bSubFolderExists = False
                        webnav(WebBrowser2, setPNavData("SHOWIMGS", l_pictureFolderInfo.totalRootFolders(0), currentinavData.page, navData.backurl, "", 0, False, False))
                    Case 1
                        bSubFolderExists = True
                    Case Is > 1
                        bSubFolderExists = True
                End Select
            Case Is > 1
                bSubFolderExists = True
        End Select
        If bSubFolderExists = True Then
            ' The image folder filters are cleared before the new folder page content is built.
            doClearImageFolderFilters(0)
            If category.Equals(EZFP_FAVORITE_FOLDERS) = False And category.Equals(EZFP_QUICKACCESS_FOLDERS) = False Then
                ' For a real category with one root, the root is listed first with the
                ' EZFP_ROOT_FOLDER prefix, but only if it directly holds images, so its own images
                ' stay reachable beside its subfolders. With several roots, totalFolders is still
                ' empty at this point, so it ends up holding the roots themselves.
                Select Case l_pictureFolderInfo.totalRootFolders.Count
                    Case 1
                        If getFolderImageCount(l_pictureFolderInfo.totalRootFolders(0), SearchOption.TopDirectoryOnly) > 0 Then
                            l_pictureFolderInfo.totalFolders.Insert(0, EZFP_ROOT_FOLDER & l_pictureFolderInfo.totalRootFolders(0))
                        End If
                    Case Else
                        cloneGenericList(l_pictureFolderInfo.totalRootFolders, l_pictureFolderInfo.totalFolders)
                End Select
            End If
            ' The navigation entry stores the category, path, display name, page and both folder
            ' lists, which the back navigation uses to rebuild this page.
            Dim x As New IMAGENAVIGATIONOBJ
            x.category = "" & IIf(category.Trim.Length > 0, category, currentinavData.category)
            x.fpath = If(fpath Is Nothing, "", fpath)
            x.displayname = IIf(x.fpath.Length = 0, currentinavData.category, getFolderFromPath(x.fpath))
            x.page = IIf(page > 0, page, 1)
            cloneGenericList(l_pictureFolderInfo.totalFolders, x.totalFolders)
            cloneGenericList(l_pictureFolderInfo.totalRootFolders, x.totalRootFolders)
            ' The virtual categories show fixed titles instead of the category or folder name.
            If category.Equals(EZFP_FAVORITE_FOLDERS) Then
                x.displayname = EZFP_FAVORITE_FOLDERS_STRING
            End If
            If category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                x.displayname = EZFP_QUICKACCESS_FOLDERS_STRING
            End If
            If replaceLastImgNavObjectInCollection = False Then
                ' Each entry is keyed by the stack size before it is added, so keys run from 0 to
                ' Count-1, and the top entry at Count-1 is the one the replace branch overwrites.
                imgnavigationObj.Add(imgnavigationObj.Count, x)
                If selectedfolderid.Length > 0 Then
                    If imgnavigationObj.Count >= 2 Then
                        Dim y = imgnavigationObj(imgnavigationObj.Count - 2)
                        imgnavigationObj(imgnavigationObj.Count - 2) = y
                    End If
                End If
                ' History is extended only when a new entry is pushed, never when the top entry is
                ' replaced.
                addNavImageFoldersToHistory(currentinavData)
            Else
                ' When the stack is empty, a replace request stores nothing, but the page event is
                ' still raised.
                If IsNothing(imgnavigationObj) = False Then
                    If imgnavigationObj.Count > 0 Then
                        imgnavigationObj(imgnavigationObj.Count - 1) = x
                    End If
                End If
            End If
            doRaiseImageFolderPageEvent(currentinavData.category, currentinavData.page, False, 0)
        End If
    End Sub
#End Region
#Region "GENERATE VIDEOS BY FOLDER PATH"
    ''' <summary>
    ''' Switches the video view to option 1 if it is not already selected, with bypassRebuildVidPage
    ''' held True only while the Checked value changes.
    ''' </summary>
    Private Sub ensureAllVideosIsChecked()
        If optVidOptions1.Checked = False Then
            bypassRebuildVidPage = True
            '' When changing the category or folder, sets the page back to 2 if the page is 3
            '' Page 3 is not valid for all categories
            If iVideoPage = 3 Then
                iVideoPage = 2
            End If
            optVidOptions1.Checked = True
            bypassRebuildVidPage = False
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as above for option 6, with no page adjustment.
    ''' </summary>
    Private Sub ensureVideoCategoriesIsChecked()
        If optVidOptions6.Checked = False Then
            bypassRebuildVidPage = True
            optVidOptions6.Checked = True
            bypassRebuildVidPage = False
        End If
    End Sub
    ''' <summary>
    ''' Returns "Y" when the folder's current directory is registered in g_vidFolderCount as a
    ''' multi-folder, and "N" otherwise, including for folders that are not registered. The
    ''' multi-folder marker is removed before determineFolderParams resolves that directory.
    ''' </summary>
    Private Function doDetermineVideoFolderSearchPattern(path As String) As String
        Dim determine_multifolder As String = ""
        Dim determine_multifolder_curdir As String = ""
        Dim determine_multifolder_cantback As Boolean
        Dim ft As String = "N"
        Dim spath = path.Replace(EZFP_MULTI_FOLDER, "")
        determineFolderParams(spath, determine_multifolder_cantback, determine_multifolder, determine_multifolder_curdir)
        If g_vidFolderCount.ContainsKey(determine_multifolder_curdir) = True Then
            If g_vidFolderCount(determine_multifolder_curdir).isMultiFolder = True Then ft = "Y"
        End If
        Return ft
    End Function
    ''' <summary>
    ''' Determines the full path to a video folder before selecting all videos and filtering by category
    ''' </summary>
    ''' <param name="category"></param>
    ''' <param name="path">path to retrieve video</param>
    ''' <note>7/16/2016</note>
    Public Sub doNavigateVideoFolderByCategoryPath(category As String, Optional path As String = "", Optional useSelectedFolders As Boolean = False)
        ' Search filters are reset before the category and path filter is rebuilt, so earlier
        ' search criteria do not combine with it.
        clearSearchFilters(True, False, False, False, False, True)
        ' During a select-all-media event, the view option, currentvnavData and the page event are
        ' left alone; only the filter and the recordset change.
        If gIsSelectAllMediaInFoldersEvent = False Then
            ensureAllVideosIsChecked()
        End If
        ' The category is keyed by its own name in vidsearchcategories and stays there only until
        ' the refresh below, after which the collection is cleared.
        If category.Equals(EZFP_FAVORITE_FOLDERS) = False Then
            vidsearchcategories.Add(category, category)
        End If
        g_MovieCategorySearch = category
        filterVideosByCategoryAndPath = ""
        Dim vidPaths As New Collection()
        ' For selected folders, when a folder filter is active but nothing is selected, every
        ' folder is selected first. Without any selection, favorites use all listed favorite
        ' folders. Other categories add no path filter at root level (one navigation entry), so
        ' the whole category is shown, and use every listed folder when deeper.
        If useSelectedFolders = True Then
            bShowAllVideosInFolders = True
            If g_ezfp_videofolder_filters.hasFilters = True And g_selectedVideoFolders.Count = 0 Then
                doSelectAllVideoFolders()
            End If
            If g_selectedVideoFolders.Count > 0 Then
                For Each folder In g_selectedVideoFolders
                    ' Each entry is packed as stripped path, UDELIM, then Y or N from the
                    ' multi-folder check, and unpacked again by the Split in the loop below.
                    vidPaths.Add(stripFolderDescriptors(folder.ToString) & UDELIM & doDetermineVideoFolderSearchPattern(folder.ToString))
                Next
            Else
                If category.Equals(EZFP_FAVORITE_FOLDERS) = True Then
                    For Each favpath In l_videoFolderInfo.totalFolders
                        vidPaths.Add(stripFolderDescriptors(favpath) & UDELIM & doDetermineVideoFolderSearchPattern(favpath.ToString))
                    Next
                Else
                    '' 7/21/2016 If only one folder then don't add that path to the filter 
                    Select Case vidnavigationObj.Count
                        Case 1
                            '' navigation is at the root level
                        Case Is > 1
                            For Each mpath In l_videoFolderInfo.totalFolders
                                vidPaths.Add(stripFolderDescriptors(mpath) & UDELIM & doDetermineVideoFolderSearchPattern(mpath.ToString))
                            Next
                    End Select
                End If
            End If
            If gIsSelectAllMediaInFoldersEvent = False Then
                With currentvnavData
                    .category = category
                    .page = 1
                    .displayname = "Selected Folders"
                    .use = True
                End With
            End If
        ElseIf path.Trim.Length > 0 Then
            ' A single explicit path is filtered the same way as a selected folder.
            vidPaths.Add(stripFolderDescriptors(path) & UDELIM & doDetermineVideoFolderSearchPattern(path.ToString))
        End If
        filterVideosByCategoryAndPath = ""
        For Each vpath In vidPaths
            Dim lvpath() As String = Split(vpath, UDELIM)
            If filterVideosByCategoryAndPath.Length > 0 Then
                filterVideosByCategoryAndPath &= " OR "
            End If
            ' Entries carrying the EZFP_CATEGORY marker match by category id instead of by path.
            If lvpath(0).Contains(EZFP_CATEGORY) Then
                filterVideosByCategoryAndPath &= "categoryid = " & getCategoryIdByName(lvpath(0).Replace(EZFP_CATEGORY, ""), 0)
            Else
                ' Single quotes are doubled so the path can sit inside a SQL string literal.
                Dim rpath As String = Replace(lvpath(0), "'", "''")
                rpath = addSlash(rpath)
                ' Y matches every fullpath starting with the folder path, which includes its
                ' subfolders; N matches the folder exactly. With folder A marked Y and folder B
                ' marked N, the clause reads fullpath like 'A%' OR fullpath = 'B', with each path
                ' passed through addSlash.
                If lvpath(1).Equals("Y") Then
                    filterVideosByCategoryAndPath &= "fullpath like '" + rpath + "%'"
                Else
                    filterVideosByCategoryAndPath &= "fullpath = '" + rpath + "'"
                End If
            End If
        Next

        ' A non-empty clause is wrapped in parentheses and ends in AND, so further conditions can
        ' follow it; an empty one adds no condition at all.
        If Trim(filterVideosByCategoryAndPath) <> "" Then
            filterVideosByCategoryAndPath = " (" & filterVideosByCategoryAndPath & ") AND "
        End If
        ' The second argument is False during a select-all-media event and True otherwise.
        refreshVideoRecordset(False, If(gIsSelectAllMediaInFoldersEvent = True, False, True))
        vidsearchcategories.Clear()
        If gIsSelectAllMediaInFoldersEvent = False Then
            doRaiseGenerateVideoPageEvent("", 1, "", False, False, "", 0, False)
        End If
    End Sub
#End Region
#Region "SHOWING VIDEO FOLDERS"
    ''' <summary>
    ''' The video counterpart of doShowImageLibraryFolders. It has no category refresh, no quick
    ''' access and no archive check. A single root with no subfolders hands over to
    ''' doNavigateVideoFolderByCategoryPath instead of showing media by path, and page defaults to
    ''' 1.
    ''' </summary>
    Public Sub doShowVideoLibraryFolders(category As String, Optional fpath As String = "", Optional page As Integer = 1, Optional ismultifolder As Boolean = False, Optional selectedfolderid As String = "", Optional replaceLastVidNavObjectInCollection As Boolean = False)
        Dim ifoldercount As Integer = 0
        Dim bSubFolderExists As Boolean = False

        ' The root-folder prefix added to a listed root entry is removed so fpath is a plain path
        ' again.
        fpath = fpath.Replace(EZFP_ROOT_FOLDER, "")

        '' set the current nav data 
        With currentvnavData
            .category = "" & IIf(category.Trim.Length > 0, category, .category)
            .fpath = fpath
            .ivideopage = iVideoPage
            ' True only at the top of favorites or quick access; inside one of their folders both
            ' flags are False.
            .favoritefolders = IIf(.category.Equals(EZFP_FAVORITE_FOLDERS) = True, IIf(fpath.Trim.Length = 0, True, False), False)
            .quickaccess = IIf(.category.Equals(EZFP_QUICKACCESS_FOLDERS) = True, IIf(fpath.Trim.Length = 0, True, False), False)
            .displayname = IIf(.fpath.Length = 0, .category, getFolderFromPath(.fpath))
            If .displayname.Length > EZFP_TITLE_MAXLENGTH Then
                .displayname = .displayname.Substring(0, EZFP_TITLE_MAXLENGTH) & "..."
            End If
            .ismultifolder = ismultifolder
            .page = IIf(page > 0, page, 1)
            .isrootfolder = False
            '' When visiting the subfolders, this will track it and we will be able to use this to set the selected node when the user
            '' goes back to the root folders.
            .selectedFolderID = selectedfolderid
        End With
        ' The folder video count process is stopped before the shared video folder lists are
        ' cleared and refilled.
        doStopFolderVideoCountBackgroundProcess()
        If IsNothing(l_videoFolderInfo.totalFolders) Then
            l_videoFolderInfo.totalFolders = New List(Of String)
        End If
        If IsNothing(l_videoFolderInfo.totalRootFolders) Then
            l_videoFolderInfo.totalRootFolders = New List(Of String)
        End If
        l_videoFolderInfo.totalFolders.Clear()
        l_videoFolderInfo.totalRootFolders.Clear()

        If fpath.Length = 0 Then
            '' load all of the root folders for a category
            '' do not use doLoadCategorySubFoldersAndPopulate as that doesn't have the root folder, it
            '' only lists the subfolders in the root folder.
            If category.Equals(EZFP_FAVORITE_FOLDERS) Then
                bSubFolderExists = True
                ' Inactive favorites are purged before listing; unlike images, there is no
                ' duplicate check here.
                doPurgeInactiveVideoFavoriteFolder()
                For Each f In favoriteVideoFolders
                    l_videoFolderInfo.totalFolders.Add(f.ToString)
                Next
            Else
                displayStatus("Loading " + category, False, -1, False)
                Dim bFoldersExists As Boolean = False
                Try
                    Using cns As New SqlCeConnection
                        cns.ConnectionString = DirectCast(db.Connection, EntityConnection).StoreConnection.ConnectionString
                        Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND categoryid = @categoryid order by path ASC", cns)
                            ' mtype 0 selects video paths, as opposed to 1 for images in the image
                            ' method.
                            cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 0
                            cmd.Parameters.Add("@categoryid", SqlDbType.NVarChar, 300).Value = getCategoryIdByName(category, 0)
                            cns.Open()
                            Using reader As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                                If reader.HasRows Then
                                    bFoldersExists = True
                                    While reader.Read
                                        ' Every stored path is kept without checking the disk, so
                                        ' ifoldercount equals the number of rows.
                                        l_videoFolderInfo.totalRootFolders.Add(reader("path"))
                                    End While
                                    ifoldercount = l_videoFolderInfo.totalRootFolders.Count
                                End If
                                reader.Close()
                            End Using
                        End Using
                        cns.Close()
                    End Using
                Catch ex As Exception
                End Try
                ' With no rows, or an exception before any row, the method returns without a
                ' navigation entry or page event.
                If bFoldersExists = False Then
                    displayStatus("", False, -1, False)
                    Exit Sub
                End If
            End If
        Else
            displayStatus("Loading " + fpath, False, -1, False)
            '' total root corresponds directly with category specially for paths.
            l_videoFolderInfo.totalRootFolders.Add(fpath)
            ifoldercount = l_videoFolderInfo.totalRootFolders.Count
        End If
        gvCategory = currentvnavData.category
        ' The category id is resolved once here and used by the root folder video count below.
        gvCategoryid = getCategoryIdByName(gvCategory, 0)
        Select Case ifoldercount
            Case 0
                If category.Equals(EZFP_FAVORITE_FOLDERS) = False Then
                    displayStatus("", False, -1, False)
                    frmEZFPMessageBox.showEZFPMsgBox("No folders found for this category", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            Case 1
                ' If the single root is missing on disk, totalFolders stays empty and the
                ' no-subfolder branch is taken.
                If Directory.Exists(l_videoFolderInfo.totalRootFolders(0)) = True Then
                    l_videoFolderInfo.totalFolders = Directory.GetDirectories(getNativePath(l_videoFolderInfo.totalRootFolders(0))).ToList
                End If

                Select Case l_videoFolderInfo.totalFolders.Count
                    Case 0
                        bSubFolderExists = False
                        ' With an empty path and no selected folders, no path clause is built, so
                        ' the videos are filtered by category alone; no navigation entry is pushed
                        ' here.
                        doNavigateVideoFolderByCategoryPath(category, "", False)
                    Case 1
                        bSubFolderExists = True
                    Case Is > 1
                        bSubFolderExists = True
                End Select
            Case Is > 1
                bSubFolderExists = True
        End Select
        If bSubFolderExists = True Then
            doClearVideoFolderFilters(0)
            If category.Equals(EZFP_FAVORITE_FOLDERS) = False Then
                Select Case l_videoFolderInfo.totalRootFolders.Count
                    Case 1
                        ' The root is listed first with the EZFP_ROOT_FOLDER prefix only if its
                        ' top level holds videos of this category.
                        If getFolderVideoCount(l_videoFolderInfo.totalRootFolders(0), gvCategoryid, SearchOption.TopDirectoryOnly, True) > 0 Then
                            l_videoFolderInfo.totalFolders.Insert(0, EZFP_ROOT_FOLDER & l_videoFolderInfo.totalRootFolders(0))
                        End If
                    Case Else
                        cloneGenericList(l_videoFolderInfo.totalRootFolders, l_videoFolderInfo.totalFolders)
                End Select
            End If
            Dim x As New VIDEONAVIGATIONOBJ
            x.category = "" & IIf(category.Trim.Length > 0, category, currentvnavData.category)
            x.fpath = If(fpath Is Nothing, "", fpath)
            x.displayname = IIf(x.fpath.Length = 0, currentvnavData.category, getFolderFromPath(x.fpath))
            x.page = IIf(page > 0, page, 1)
            cloneGenericList(l_videoFolderInfo.totalFolders, x.totalFolders)
            cloneGenericList(l_videoFolderInfo.totalRootFolders, x.totalRootFolders)
            If category.Equals(EZFP_FAVORITE_FOLDERS) Then
                x.displayname = EZFP_FAVORITE_FOLDERS_STRING
            End If
            If replaceLastVidNavObjectInCollection = False Then
                ' Entries are keyed by the stack size before adding, so the top entry at Count-1
                ' is the one the replace branch overwrites.
                vidnavigationObj.Add(vidnavigationObj.Count, x)
                If selectedfolderid.Length > 0 Then
                    If vidnavigationObj.Count >= 2 Then
                        Dim y = vidnavigationObj(vidnavigationObj.Count - 2)
                        vidnavigationObj(vidnavigationObj.Count - 2) = y
                    End If
                End If
                ' History is extended only on a push, never on a replace.
                addNavVideoFoldersToHistory(currentvnavData)
            Else
                If IsNothing(vidnavigationObj) = False Then
                    If vidnavigationObj.Count > 0 Then
                        '' replace the last navigation object
                        vidnavigationObj(vidnavigationObj.Count - 1) = x
                    End If
                End If
            End If
            ' The page event is raised with the resolved category and page, after the stack has
            ' been updated.
            doRaiseVideoFolderPageEvent(currentvnavData.category, currentvnavData.page, False, 0)
        End If
    End Sub
    '' 4/28/2016
#End Region
#End Region

End Class
