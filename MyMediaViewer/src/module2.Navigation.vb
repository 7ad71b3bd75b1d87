Imports System.Data.SqlServerCe
Imports System.IO

''' <summary>
''' Navigation: the library folders and categories (paths and categories tables) and their cache,
''' the folder trees, the folder pages' navigation levels and the back/forward history.
''' </summary>
Partial Module module2

#Region "Enums"

    Public Enum videoHistoryType
        VIDEOS
        VIDEONODESEARCH
        VIDEOCATEGORYSEARCH
        SAVEDSEARCH
        CATEGORIES
        FOLDERS
        TAGCATEGORY
        FAVFOLDERS
        FAVVIDEOS
        PLAYLISTS
        CLIPS
        NAVHOMEVIDEOS
    End Enum

    Public Enum imageHistoryType
        IMAGES
        IMAGESEARCH
        FILTER_IMAGES_IN_FOLDER
        CATEGORIES
        FOLDERS
        TAGCATEGORY
        FAVFOLDERS
        QUICKACCESS
        FAVIMAGES
    End Enum

    ''' <summary>
    ''' The mtype of the paths table: 0 video folders, 1 picture folders.
    ''' </summary>
    Public Enum pathTypes
        MoviePath = 0
        PicturePath = 1
    End Enum

    ''' <summary>
    ''' Second argument of getMediaFolderCategoryByIdx.
    ''' </summary>
    Public Enum categoryList
        VIDEOCATEGORY = 0
        IMAGECATEGORY = 1
    End Enum

    Public Enum BrowseMediaStructureAction
        btnNewCategoryClick
        btnNewFolderClick
    End Enum

    ''' <summary>
    ''' Keys of ezfpImageNavigationData read by tmrNavImages_Tick that are named.
    ''' </summary>
    Public Enum TagNavKey
        random = 42
    End Enum

#End Region

#Region "Variables"

    ''' <summary>
    ''' Categories and folders of the library, built from the database by refreshPaths and
    ''' saved to mfolders.bin.
    ''' </summary>
    Public gEZFP_MediaFolderCache As New EZFP_MediaFolderCache

    Public l_videoFolderInfo As New videoFolderInfo
    Public l_pictureFolderInfo As New videoFolderInfo

    ''' <summary>
    ''' Folder navigation levels of the folder pages, keyed 0 to Count-1 (the last one is shown).
    ''' </summary>
    Public vidnavigationObj As New Dictionary(Of Integer, videonavigationObj)
    Public imgnavigationObj As New Dictionary(Of Integer, imagenavigationObj)

    Public currentvnavData As New navigationData With {.category = "", .fpath = "", .displayname = "", .backdisplay = "", .selectedFolderID = "", .page = 1}
    Public currentinavData As New navigationData With {.category = "", .fpath = "", .displayname = "", .backdisplay = "", .selectedFolderID = "", .page = 1}
    ''' <summary>
    ''' key stays Nothing until a picture page has been requested.
    ''' </summary>
    Public navData As New pageNavData With {.action = "", .backurl = "", .lastfolder = "", .page = 1}

    Public ezfpVideoNavigationData As New videoNavigationParams With {.category = "", .extradata = "", .playlist = "", .t = "", .smovie = "", .navInline = "", .page = 1}
    Public ezfpImageNavigationData As New imageNavigationParams With {.category = "", .path = "", .page = 1, .tPictureCount = -1}

    Public gmediaContentInfo As New mediaContentInfo

    ''' <summary>
    ''' Back/forward history, keyed 0 to Count-1. The position -1 means the newest entry.
    ''' </summary>
    Public ezfp_VideoHistoryCollection As New Dictionary(Of Integer, VideoHistoryObj)
    Public ezfp_ImageHistoryCollection As New Dictionary(Of Integer, ImageHistoryObj)
    Public ezfp_VideoHistoryPosition As Integer = -1
    Public ezfp_ImageHistoryPosition As Integer = -1
    ''' <summary>
    ''' True while a history entry is being replayed, so the pages shown do not add entries.
    ''' </summary>
    Public gIsNavigationHistoryEvent As Boolean = False
    Public gIsSelectAllMediaInFoldersEvent As Boolean = False

    ''' <summary>
    ''' Cached folder counts, keyed by the folder id (stripped path & "_td", with EZFP_ROOT_FOLDER
    ''' in front for a root entry) or EZFP_CATEGORY & stripped category name.
    ''' </summary>
    Public g_vidFolderCount As New Dictionary(Of String, ezfpFolderCntParams)
    Public g_imgFolderCount As New Dictionary(Of String, ezfpFolderCntParams)

    ''' <summary>
    ''' Category of the folder page being shown.
    ''' </summary>
    Public gvCategory As String = ""
    Public gCategory As String = ""
    Public gvCategoryid As Integer = -1
    ''' <summary>
    ''' The folder shown, or "HASFOLDERS" while a folder page is shown.
    ''' </summary>
    Public gvFolder As String = ""
    Public gFolder As String = ""

    ''' <summary>
    ''' Folders and categories selected on the folder and category pages.
    ''' </summary>
    Public g_selectedVideoFolders As New List(Of String)
    Public g_selectedImageFolders As New List(Of String)
    Public g_selectedVideoCategories As New List(Of String)
    Public g_selectedImageCategories As New List(Of String)

    ''' <summary>
    ''' Positions (in totalFolders) of the folders opened from a folder page, so going back
    ''' selects them again. Keyed by the position.
    ''' </summary>
    Public selectedVideoFolderIDs As New Microsoft.VisualBasic.Collection
    Public selectedImageFolderIDs As New Microsoft.VisualBasic.Collection

    ''' <summary>
    ''' Folders checked in the folder trees, keyed by the node text.
    ''' </summary>
    Public vidcheckedfolders As New Microsoft.VisualBasic.Collection
    Public piccheckedfolders As New Microsoft.VisualBasic.Collection
    Public g_selectedVidFolderNodeText As String = ""
    Public g_selectedPicFolderNodeText As String = ""
    ''' <summary>
    ''' Category of the node selected in the settings folder tree.
    ''' </summary>
    Public g_selectedNodeCategory As String = ""

    ''' <summary>
    ''' Node ids of the folder tree, keyed by the folder path.
    ''' </summary>
    Public gFolderNodeIDs As New Dictionary(Of String, String)
    Public gFolderListing As New Dictionary(Of String, folderNodeInfo)

    ''' <summary>
    ''' Pinned (quick access) image folders: key and value are both the path.
    ''' </summary>
    Public ezfpQuickAccessImageFolders As New Dictionary(Of String, String)
    Public ezfpQuickAccessImageFolder As String = ""

    ''' <summary>
    ''' Categories added in the settings while they were open, keyed by the lower-case name.
    ''' </summary>
    Public newVideoCategories As New Dictionary(Of String, String)
    Public newPictureCategories As New Dictionary(Of String, String)

    ''' <summary>
    ''' File name of the default folder thumbnail (setting "defaultfolderthumb").
    ''' </summary>
    Public EZFP_FOLDER_THUMB As String = ""

    Public bViewingVideoFavorites As Boolean = False
    Public bViewingVideoFavoriteFolders As Boolean = False
    Public bViewingImageFavoriteFolders As Boolean = False
    Public bViewingImageQuickAccessFolders As Boolean = False
    Public bShowAllVideosInFolders As Boolean = False
    Public bWebVideoFoldersComplete As Boolean = False
    Public bWebImageFoldersComplete As Boolean = False

    ''' <summary>
    ''' Categories whose folders were added or removed and are not scanned yet, keyed by name.
    ''' </summary>
    Private g_videoCategoriesNeedRefresh As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)
    Private g_pictureCategoriesNeedRefresh As New Dictionary(Of String, Boolean)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Thumbnail file found for a category or folder thumbnail name (see getCategoryFolderThumbnail).
    ''' </summary>
    Private g_categoryFolderThumbnails As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Quick access command of the menu item whose drop-down is open (qaMenuCommands).
    ''' </summary>
    Private g_QAMenuCommand As Integer = -1

    ''' <summary>
    ''' The background count of the other media in the folder shown (bgwContentCountByFolder).
    ''' </summary>
    Public g_backgroundContentCountByFolder As backgroundContentCount
    ''' <summary>
    ''' doGetContentCountByDirectory stops counting here and sets maxreached.
    ''' </summary>
    Private Const EZFP_MAX_FOLDER_CONTENT_COUNT As Integer = 1000

#End Region

#Region "Media types"

    ''' <summary>
    ''' The paths/categories mtype (0 video, 1 picture) for the media type codes the callers pass:
    ''' 0/1, the mediaTypes members and the 2 (video) / 3 (picture) of refreshPaths and
    ''' getMediaContentByDirectory.
    ''' </summary>
    Private Function navPathMediaType(ByVal mtype As Integer) As Integer
        Select Case mtype
            Case 1, 3, mediaTypes.picture, mediaTypes.pictures, mediaTypes.pic, mediaTypes.images, mediaTypes.photos
                Return 1
        End Select
        Return 0
    End Function

    Private Function isNavVideoType(ByVal mtype As Integer) As Boolean
        Select Case mtype
            Case 0, 2, mediaTypes.movie, mediaTypes.movies, mediaTypes.videos
                Return True
        End Select
        Return False
    End Function

    Private Function isNavPictureType(ByVal mtype As Integer) As Boolean
        Return navPathMediaType(mtype) = 1
    End Function

#End Region

#Region "Categories and paths (database)"

    Public Function getCategoryNameById(ByVal id As Integer) As String
        Dim lookup As mediaCategoryLookup = Nothing
        If gEZFP_MediaFolderCache.g_videoCategoryLookup.TryGetValue(id, lookup) OrElse gEZFP_MediaFolderCache.g_imageCategoryLookup.TryGetValue(id, lookup) Then
            If Not IsNothing(lookup) AndAlso Not IsNothing(lookup.category) Then Return lookup.category
        End If
        Try
            Dim o As Object = getScalarBySQL("SELECT category FROM categories WHERE id = {0}", id)
            If Not IsNothing(o) AndAlso Not IsDBNull(o) Then Return CStr(o)
        Catch ex As Exception

        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Category of a library folder (an exact paths row), -1 when the folder is not in the library.
    ''' </summary>
    Public Function getCategoryIdByPath(ByVal path As String, ByVal mtype As Integer) As Integer
        Try
            Dim o As Object = getScalarBySQL("SELECT categoryid FROM paths WHERE mtype = {0} AND path = {1}", navPathMediaType(mtype), addSlash(path))
            If Not IsNothing(o) AndAlso Not IsDBNull(o) Then Return CInt(o)
        Catch ex As Exception

        End Try
        Return -1
    End Function

    ''' <summary>
    ''' Category of the library folder that holds path (the path itself or the nearest parent in
    ''' the paths table), -1 when none does.
    ''' </summary>
    Public Function getCategoryIdByPathRecurse(ByVal path As String, ByVal mtype As Integer) As Integer
        Dim root As String = ""
        Return getLibraryRootOfPath(path, mtype, root)
    End Function

    ''' <summary>
    ''' Category id of the longest library path that path lies in, and that library path in root.
    ''' </summary>
    Private Function getLibraryRootOfPath(ByVal path As String, ByVal mtype As Integer, ByRef root As String) As Integer
        Dim catid As Integer = -1
        root = ""
        If IsNothing(path) OrElse path.Trim.Length = 0 Then Return -1
        path = addSlash(path.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, ""))
        Try
            Using conn As New SqlCeConnection(getDBConnectionString())
                Using cmd As New SqlCeCommand("SELECT path, categoryid FROM paths WHERE mtype = @mtype", conn)
                    cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = navPathMediaType(mtype)
                    conn.Open()
                    Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)
                        While rdr.Read
                            Dim p As String = addSlash(CStr(rdr("path")))
                            If path.StartsWith(p, StringComparison.OrdinalIgnoreCase) AndAlso p.Length > root.Length Then
                                root = p
                                catid = CInt(rdr("categoryid"))
                            End If
                        End While
                        rdr.Close()
                    End Using
                End Using
            End Using
        Catch ex As Exception
            catid = -1
        End Try
        Return catid
    End Function

    ''' <summary>
    ''' The library path of category that holds path; path itself when none does.
    ''' </summary>
    Public Function getFolderRootPath(ByVal path As String, ByVal category As String) As String
        Dim root As String = ""
        Dim catid As Integer = getLibraryRootOfPath(path, 1, root)
        If catid > -1 AndAlso (category.Trim.Length = 0 OrElse catid = getCategoryIdByName(category, 1)) Then
            Return root
        End If
        Return addSlash(path)
    End Function

    Public Sub doAddMediaCategory(ByVal category As String, ByVal mtype As Integer)
        category = category.Trim
        If category.Length = 0 Then Exit Sub
        Dim ptype As Integer = navPathMediaType(mtype)
        If getRecordCountBySQL("categories", "mtype = " & ptype & " AND category = '" & category.Replace("'", "''") & "'") > 0 Then Exit Sub
        Dim id As Integer = getNextId("categories", "id")
        ExecSQL("INSERT INTO categories (id, category, mtype) VALUES ({0}, {1}, {2})", id, category, ptype)
        If ptype = 0 Then
            gEZFP_MediaFolderCache.g_videoCategoryLookup(id) = New mediaCategoryLookup With {.category = category}
        Else
            gEZFP_MediaFolderCache.g_imageCategoryLookup(id) = New mediaCategoryLookup With {.category = category}
        End If
    End Sub

    Public Function doesCategoryHavePathsAssigned(ByVal categoryid As Integer, ByVal mtype As Integer) As Boolean
        Return getRecordCountBySQL("paths", "categoryid = " & categoryid & " AND mtype = " & navPathMediaType(mtype)) > 0
    End Function

    ''' <summary>
    ''' True when the folder is a library path (of category, when one is given).
    ''' </summary>
    Public Function doesMediaPathExist(ByVal path As String, ByVal mtype As Integer, ByVal category As String) As Boolean
        Dim where As String = "mtype = " & navPathMediaType(mtype) & " AND path = '" & addSlash(path).Replace("'", "''") & "'"
        If category.Trim.Length > 0 Then
            where &= " AND categoryid = " & getCategoryIdByName(category, navPathMediaType(mtype))
        End If
        Return getRecordCountBySQL("paths", where) > 0
    End Function

    ''' <summary>
    ''' Adds a folder to the library: a paths row in the given category (categoryid), in the named
    ''' category, or in a category named after the folder, created when missing. newCategory
    ''' receives the category name and bAdded whether a row was added. Returns the category id, or
    ''' -1 when nothing was added.
    ''' </summary>
    Public Function doAddMediaPath(ByVal path As String, ByVal mtype As Integer, ByVal categoryid As Integer, ByVal category As String, ByRef newCategory As String, ByVal bypassRefresh As Boolean, ByRef bAdded As Boolean, ByVal forceAddPath As Boolean, ByVal bypassUI As Boolean) As Integer
        bAdded = False
        Dim ptype As Integer = navPathMediaType(mtype)
        Try
            If IsNothing(path) OrElse path.Trim.Length = 0 Then Return -1
            path = addSlash(path.Trim)
            If Not Directory.Exists(path) Then
                If Not bypassUI Then frmEZFPMessageBox.showEZFPMsgBox("Folder not found: " & path, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix")
                Return -1
            End If
            If Not forceAddPath AndAlso doesMediaPathExist(path, ptype, "") Then
                If Not bypassUI Then frmEZFPMessageBox.showEZFPMsgBox("<b>" & path & "</b> is already in the library.", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
                Return -1
            End If

            If categoryid > -1 Then
                category = getCategoryNameById(categoryid)
            Else
                If IsNothing(category) OrElse category.Trim.Length = 0 Then
                    ' A folder added without a category gets a category named after it.
                    category = stripInvalidChars(IO.Path.GetFileName(removeSlash(path)))
                    If category.Trim.Length = 0 Then category = removeSlash(path)
                End If
                category = category.Trim
                categoryid = getCategoryIdByName(category, ptype)
                If categoryid < 0 Then
                    doAddMediaCategory(category, ptype)
                    categoryid = getCategoryIdByName(category, ptype)
                End If
            End If
            If categoryid < 0 Then Return -1

            ExecSQL("INSERT INTO paths (ID, path, mtype, categoryid, refresh, refreshonce) VALUES ({0}, {1}, {2}, {3}, {4}, {5})", getNextId("paths", "ID"), path, ptype, categoryid, 1, 1)
            bAdded = True
            newCategory = category

            If ptype = 0 Then
                frmSettings.doAddedVideoPathEvent(path, category, bypassRefresh)
            Else
                frmSettings.doAddedImagePathEvent(path, category, bypassRefresh)
            End If
        Catch ex As Exception
            If Not bAdded Then Return -1
        End Try
        Return categoryid
    End Function

    ''' <summary>
    ''' Reloads the categories and folders of the library from the database into
    ''' gEZFP_MediaFolderCache and rebuilds the folder trees. mtype 0 or 2 (or mediaTypes.movie)
    ''' does the video folders, 1 or 3 (or mediaTypes.picture) the picture folders, anything else
    ''' both. foldersRemoved drops the cached category counts, which no longer add up.
    ''' </summary>
    Public Sub refreshPaths(Optional ByVal mtype As Integer = -1, Optional ByVal foldersRemoved As Boolean = False)
        Dim doVideos As Boolean = True
        Dim doPictures As Boolean = True
        If isNavVideoType(mtype) Then
            doPictures = False
        ElseIf isNavPictureType(mtype) Then
            doVideos = False
        End If
        Try
            If doVideos Then
                loadCategoryFolderList(0, gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList, gEZFP_MediaFolderCache.g_videoCategoryLookup)
                If foldersRemoved Then removeCategoryCounts(g_vidFolderCount)
                videoPathsRefreshed = True
                refreshVidFolders()
            End If
            If doPictures Then
                loadCategoryFolderList(1, gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList, gEZFP_MediaFolderCache.g_imageCategoryLookup)
                If foldersRemoved Then removeCategoryCounts(g_imgFolderCount)
                refreshPicFolders()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Fills the category list (category name to its folders, categories in name order, also
    ''' those without folders) and the id lookup from the categories and paths tables.
    ''' </summary>
    Private Sub loadCategoryFolderList(ByVal ptype As Integer, ByRef list As Dictionary(Of String, List(Of ezfpCategoryPathNode)), ByRef lookup As Dictionary(Of Integer, mediaCategoryLookup))
        Dim newList As New Dictionary(Of String, List(Of ezfpCategoryPathNode))(StringComparer.OrdinalIgnoreCase)
        Dim newLookup As New Dictionary(Of Integer, mediaCategoryLookup)
        Dim names As New Dictionary(Of Integer, String)
        Using conn As New SqlCeConnection(getDBConnectionString())
            conn.Open()
            Using cmd As New SqlCeCommand("SELECT id, category FROM categories WHERE mtype = @mtype ORDER BY category", conn)
                cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = ptype
                Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)
                    While rdr.Read
                        If IsDBNull(rdr("category")) Then Continue While
                        Dim id As Integer = CInt(rdr("id"))
                        Dim name As String = CStr(rdr("category"))
                        names(id) = name
                        newLookup(id) = New mediaCategoryLookup With {.category = name}
                        If Not newList.ContainsKey(name) Then newList.Add(name, New List(Of ezfpCategoryPathNode))
                    End While
                    rdr.Close()
                End Using
            End Using
            Using cmd As New SqlCeCommand("SELECT path, categoryid FROM paths WHERE mtype = @mtype ORDER BY path", conn)
                cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = ptype
                Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)
                    While rdr.Read
                        If IsDBNull(rdr("path")) OrElse IsDBNull(rdr("categoryid")) Then Continue While
                        Dim catid As Integer = CInt(rdr("categoryid"))
                        If Not names.ContainsKey(catid) Then Continue While
                        Dim p As String = addSlash(CStr(rdr("path")))
                        Dim nodes As List(Of ezfpCategoryPathNode) = newList(names(catid))
                        If Not nodes.Exists(Function(n) String.Equals(n.path, p, StringComparison.OrdinalIgnoreCase)) Then
                            nodes.Add(New ezfpCategoryPathNode With {.path = p, .categoryid = catid, .category = names(catid)})
                        End If
                    End While
                    rdr.Close()
                End Using
            End Using
        End Using
        list = newList
        lookup = newLookup
    End Sub

    Private Sub removeCategoryCounts(ByRef counts As Dictionary(Of String, ezfpFolderCntParams))
        For Each k As String In counts.Keys.ToList
            If k.Contains(EZFP_CATEGORY) Then counts.Remove(k)
        Next
    End Sub

    ''' <summary>
    ''' Name of the category at position idx of the category list (the category page order).
    ''' </summary>
    Public Function getMediaFolderCategoryByIdx(ByVal idx As Integer, ByVal mtype As Integer) As String
        Dim list As Dictionary(Of String, List(Of ezfpCategoryPathNode)) = If(navPathMediaType(mtype) = 1, gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList, gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList)
        If idx >= 0 AndAlso idx < list.Count Then Return list.Keys(idx)
        Return ""
    End Function

    ''' <summary>
    ''' path is a category name followed by EZFP_CATEGORY.
    ''' </summary>
    Public Function doesVideoCategoryExist(ByVal path As String) As Boolean
        Return getCategoryIdByName(path.Replace(EZFP_CATEGORY, ""), 0) > -1
    End Function

    Public Function doesImageCategoryExist(ByVal path As String) As Boolean
        Return getCategoryIdByName(path.Replace(EZFP_CATEGORY, ""), 1) > -1
    End Function

    ''' <summary>
    ''' True when the folder is on disk and lies in a library folder (of category, when given).
    ''' </summary>
    Public Function doesVideoFolderExist(ByVal path As String, ByVal category As String) As Boolean
        Return doesLibraryFolderExist(path, category, 0)
    End Function

    Public Function doesImageFolderExist(ByVal path As String, ByVal category As String) As Boolean
        Return doesLibraryFolderExist(path, category, 1)
    End Function

    Private Function doesLibraryFolderExist(ByVal path As String, ByVal category As String, ByVal ptype As Integer) As Boolean
        Try
            path = path.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, "")
            If Not Directory.Exists(path) Then Return False
            Dim catid As Integer = getCategoryIdByPathRecurse(path, ptype)
            If catid < 0 Then Return False
            If category.Trim.Length > 0 Then Return catid = getCategoryIdByName(category, ptype)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Changing the settings of a folder (cmd 2: its path, cmd 3: remove it) is only possible for
    ''' a folder that is itself in the library.
    ''' </summary>
    Public Function allowChangeFolderSettings(ByVal folder As String, ByVal mtype As Integer, ByVal cmd As Integer) As Boolean
        If doesMediaPathExist(folder, mtype, "") Then Return True
        Dim root As String = ""
        getLibraryRootOfPath(folder, mtype, root)
        frmEZFPMessageBox.showEZFPMsgBox("<b>" & folder & "</b> is not a library folder." & If(root.Length > 0, "<br>It is part of the library folder <b>" & root & "</b>, whose settings can be " & If(cmd = 3, "removed", "changed") & " instead.", ""), MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
        Return False
    End Function

    ''' <summary>
    ''' Settings folder tree: 0 nothing of the folder (or category) is set to refresh, 1 part of it,
    ''' 2 all of it.
    ''' </summary>
    Public Function getVideoFolderSelectionStatus(ByVal path As String, ByVal categoryid As Integer) As Integer
        Dim total As Integer
        Dim selected As Integer
        If path.Trim.Length = 0 Then
            total = getRecordCountBySQL("paths", "mtype = 0 AND categoryid = " & categoryid)
            selected = getRecordCountBySQL("paths", "mtype = 0 AND categoryid = " & categoryid & " AND refresh = 1")
        Else
            Dim p As String = addSlash(path).Replace("'", "''")
            Dim catWhere As String = If(categoryid > -1, " AND categoryid = " & categoryid, "")
            total = getRecordCountBySQL("paths", "mtype = 0 AND path LIKE '" & p & "%'" & catWhere)
            selected = getRecordCountBySQL("paths", "mtype = 0 AND path LIKE '" & p & "%' AND refresh = 1" & catWhere)
        End If
        If total = 0 OrElse selected = 0 Then Return 0
        If selected < total Then Return 1
        Return 2
    End Function

    Public Function getTotalMediaCount(ByVal mtype As Integer) As Integer
        Return getRecordCountBySQL(If(navPathMediaType(mtype) = 1, "pictures", "movies"), "")
    End Function

    Public Function getTotalMediaSize(ByVal mtype As Integer) As Double
        Try
            Dim o As Object = getScalarBySQL("SELECT SUM(filesize) FROM " & If(navPathMediaType(mtype) = 1, "pictures", "movies"))
            If Not IsNothing(o) AndAlso Not IsDBNull(o) Then Return CDbl(o)
        Catch ex As Exception

        End Try
        Return 0
    End Function

#End Region

#Region "Category and folder refresh state"

    Public Sub setVideoCategoryNeedsRefreshed(ByVal category As String, ByVal needsRefresh As Boolean)
        If IsNothing(category) OrElse category.Trim.Length = 0 Then Exit Sub
        If needsRefresh Then
            g_videoCategoriesNeedRefresh(category) = True
        ElseIf g_videoCategoriesNeedRefresh.ContainsKey(category) Then
            g_videoCategoriesNeedRefresh.Remove(category)
        End If
    End Sub

    Public Sub setPictureCategoryNeedsRefreshed(ByVal category As String, ByVal needsRefresh As Boolean)
        If IsNothing(category) OrElse category.Trim.Length = 0 Then Exit Sub
        If needsRefresh Then
            g_pictureCategoriesNeedRefresh(category) = True
        ElseIf g_pictureCategoriesNeedRefresh.ContainsKey(category) Then
            g_pictureCategoriesNeedRefresh.Remove(category)
        End If
    End Sub

    Public Function getPictureCategoryNeedRefreshed(ByVal category As String) As Boolean
        If IsNothing(category) Then Return False
        Return g_pictureCategoriesNeedRefresh.ContainsKey(category)
    End Function

    ''' <summary>
    ''' After video folders were added, moved or removed: reloads the folder lists, drops the
    ''' cached category counts and (unless bypassContentRefresh, or while the setup wizard runs)
    ''' scans the new folders (the collection, the one path, or else every folder marked for
    ''' refresh) for videos.
    ''' </summary>
    Public Sub doVideoFoldersUpdated(ByVal bReloadVideos As Boolean, Optional ByVal bypassContentRefresh As Boolean = False, Optional ByVal addedPath As String = "", Optional ByVal newPaths As Microsoft.VisualBasic.Collection = Nothing, Optional ByVal pathsRefreshed As Boolean = False)
        Try
            If Not pathsRefreshed Then refreshPaths(2, False)
            removeCategoryCounts(g_vidFolderCount)
            For Each cat As String In g_videoCategoriesNeedRefresh.Keys.ToList
                frmMain.doRefreshVideoCategoryContent(cat)
            Next
            If Not bypassContentRefresh AndAlso getFirstTimeUserParam(0) <> "3" Then
                ' The setup wizard imports at its last step (nav 19, over the paths still marked
                ' refreshonce); until then its page lists the folders added.
                frmMain.doRaiseVideoCategoryPageEvent(False)
            ElseIf Not bypassContentRefresh Then
                Dim paths As Microsoft.VisualBasic.Collection = newPaths
                If IsNothing(paths) AndAlso addedPath.Trim.Length > 0 Then
                    paths = New Microsoft.VisualBasic.Collection
                    paths.Add(addSlash(addedPath))
                End If
                If Not IsNothing(paths) AndAlso paths.Count = 0 Then paths = Nothing
                frmMain.refreshNewMovies(True, paths, "", False)
            ElseIf bReloadVideos Then
                frmMain.doReloadVideoObject(False)
            End If
            frmSettings.moviePathsUpdated = False
            frmSettings.moviePathsDeleted = False
            frmMain.getMediaContentStats(mediaTypes.movie)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' After picture folders or categories changed: reloads the folder lists, drops the cached
    ''' category counts, imports the pictures of the categories marked for refresh and (unless
    ''' bypassPageRebuild) shows the picture page again. folderRenamed skips that import; the
    ''' folder navigation is kept, as the renaming caller rebuilds the page on it.
    ''' </summary>
    Public Sub doImageFoldersUpdated(Optional ByVal folderRenamed As Boolean = False, Optional ByVal bypassPageRebuild As Boolean = False, Optional ByVal pathsRefreshed As Boolean = False)
        Try
            If Not pathsRefreshed Then refreshPaths(3, False)
            removeCategoryCounts(g_imgFolderCount)
            If Not folderRenamed Then
                For Each cat As String In g_pictureCategoriesNeedRefresh.Keys.ToList
                    frmMain.doRefreshCategoryContent(cat)
                Next
            End If
            If Not bypassPageRebuild Then
                If iImagePage = IMAGE_PAGE_CATEGORIES Then
                    frmMain.doRaiseImageCategoryPageEvent(True)
                Else
                    rebuildPicturePage(-1, True)
                End If
            End If
            frmMain.getMediaContentStats(mediaTypes.picture)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' After picture categories changed in the settings (or one was added, newCategory): the
    ''' folders are updated and the category page is shown again.
    ''' </summary>
    Public Sub doImageContentSettingsChanged(Optional ByVal newCategory As Boolean = False)
        If newCategory Then
            refreshPaths(3, False)
            removeCategoryCounts(g_imgFolderCount)
            frmMain.doRaiseImageCategoryPageEvent(True)
        Else
            doImageFoldersUpdated(False, False, False)
        End If
        frmSettings.picCatsUpdated = False
    End Sub

    ''' <summary>
    ''' Before a scan for new media: no new content found yet, not cancelled, and (resetCounts) the
    ''' cached folder counts of that media type dropped, since the scan changes them.
    ''' </summary>
    Public Sub prepareMediaContentRefresh(ByVal isPictures As Boolean, ByVal resetCounts As Boolean)
        g_NewContentFound = False
        backgroundMediaWorkerObject.cancel = False
        If resetCounts Then
            If isPictures Then
                frmMain.doStopFolderImageCountBackgroundProcess()
                g_imgFolderCount.Clear()
            Else
                frmMain.doStopFolderVideoCountBackgroundProcess()
                g_vidFolderCount.Clear()
            End If
        End If
    End Sub

#End Region

#Region "Cache"

    Public Sub doClearVideoCategoryFolderCache()
        g_vidFolderCount.Clear()
        KillFiles(ezfpCacheFolder & "\vfcache.bin", False)
    End Sub

    Public Sub doClearImageFolderCountCache()
        g_imgFolderCount.Clear()
        KillFiles(ezfpCacheFolder & "\fcache.bin", False)
    End Sub

    ''' <summary>
    ''' Drops what is cached for a category (its count and its thumbnail), so it is read again.
    ''' </summary>
    Public Sub delVideoCategoryFromCache(ByVal category As String)
        delCategoryFromCache(category, g_vidFolderCount, 0)
    End Sub

    Public Sub delImageCategoryFromCache(ByVal category As String)
        delCategoryFromCache(category, g_imgFolderCount, 1)
    End Sub

    Private Sub delCategoryFromCache(ByVal category As String, ByRef counts As Dictionary(Of String, ezfpFolderCntParams), ByVal ptype As Integer)
        If IsNothing(category) OrElse category.Trim.Length = 0 Then Exit Sub
        category = category.Replace(EZFP_CATEGORY, "")
        For Each k As String In {EZFP_CATEGORY & stripCharacters(category), EZFP_CATEGORY & category}
            If counts.ContainsKey(k) Then counts.Remove(k)
        Next
        Dim catid As Integer = getCategoryIdByName(category, ptype)
        If catid > -1 Then g_categoryFolderThumbnails.Remove("category_thumb_" & ezfpDBID & "_" & catid)
    End Sub

    ''' <summary>
    ''' Drops the cached count and thumbnail of a folder, so they are read again.
    ''' </summary>
    Public Sub removeVideoFolderFromCache(ByVal path As String)
        removeFolderFromCache(path, g_vidFolderCount, "folder_vthumb_")
    End Sub

    Public Sub removeImageFolderFromCache(ByVal path As String)
        removeFolderFromCache(path, g_imgFolderCount, "folder_thumb_")
    End Sub

    Private Sub removeFolderFromCache(ByVal path As String, ByRef counts As Dictionary(Of String, ezfpFolderCntParams), ByVal thumbPrefix As String)
        If IsNothing(path) OrElse path.Trim.Length = 0 Then Exit Sub
        path = path.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, "")
        Dim folderid As String = stripCharacters(addSlash(path)) & "_td"
        For Each k As String In {folderid, EZFP_ROOT_FOLDER & folderid, LCase(folderid), EZFP_ROOT_FOLDER & LCase(folderid)}
            If counts.ContainsKey(k) Then counts.Remove(k)
        Next
        g_categoryFolderThumbnails.Remove(thumbPrefix & stripCharacters(addSlash(path)))
        g_categoryFolderThumbnails.Remove(thumbPrefix & stripCharacters(path))
    End Sub

    ''' <summary>
    ''' File name (in ezfpImageThumbFolder) of a category or folder thumbnail: name is e.g.
    ''' "category_thumb_" &amp; ezfpDBID &amp; "_" &amp; id or "folder_thumb_" &amp; stripped path, the file
    ''' is that name (shortened by ensureFileNameLength) with ".jpg", "_ezc.jpg" or "_n.gif".
    ''' "" when there is none. refresh looks on disk again instead of using the remembered file,
    ''' e.g. after the thumbnail has been made.
    ''' </summary>
    Public Function getCategoryFolderThumbnail(ByVal name As String, ByVal refresh As Boolean) As String
        Dim result As String = ""
        If IsNothing(name) OrElse name.Trim.Length = 0 Then Return ""
        Try
            If Not refresh AndAlso g_categoryFolderThumbnails.TryGetValue(name, result) Then
                If File.Exists(ezfpImageThumbFolder & result) Then Return result
                g_categoryFolderThumbnails.Remove(name)
            End If
            result = ""
            If Directory.Exists(ezfpImageThumbFolder) Then
                Dim baseName As String = IO.Path.GetFileName(ensureFileNameLength(ezfpImageThumbFolder & name))
                Dim plain As String = ""
                For Each f As String In Directory.GetFiles(ezfpImageThumbFolder, baseName & "*")
                    Dim fname As String = IO.Path.GetFileName(f)
                    Dim rest As String = fname.Substring(baseName.Length)
                    If rest.StartsWith("_") Then
                        ' A custom (_ezc) or animated (_n.gif) thumbnail wins over the plain one.
                        result = fname
                        Exit For
                    ElseIf rest.StartsWith(".") Then
                        plain = fname
                    End If
                Next
                If result.Length = 0 Then result = plain
            End If
            If result.Length > 0 Then g_categoryFolderThumbnails(name) = result
        Catch ex As Exception
            result = ""
        End Try
        Return result
    End Function

#End Region

#Region "Folders on disk"

    ''' <summary>
    ''' Nested folders are combined. With activeNode "", the list holds full paths and only the
    ''' topmost ones are kept (a folder inside another listed folder is dropped). Otherwise the
    ''' list holds paths relative to activeNode and each becomes its first part, the child of
    ''' activeNode it lies in, listed once.
    ''' </summary>
    Public Function doCombineFolders(ByVal folders As ArrayList, ByVal activeNode As String) As ArrayList
        Dim result As New ArrayList
        If IsNothing(folders) Then Return result
        If activeNode.Trim.Length > 0 Then
            For Each f As Object In folders
                Dim s As String = CStr(f).Trim.TrimStart("\"c)
                If s.Length = 0 Then Continue For
                If s.Contains("\") Then s = s.Substring(0, s.IndexOf("\"))
                If s.Length > 0 AndAlso Not ArrayListContainsIgnoreCase(result, s) Then result.Add(s)
            Next
        Else
            Dim all As New List(Of String)
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each f As Object In folders
                If Not IsNothing(f) AndAlso CStr(f).Trim.Length > 0 Then all.Add(CStr(f))
            Next
            For Each s As String In all
                Dim sl As String = addSlash(s)
                Dim isNested As Boolean = False
                For Each other As String In all
                    Dim ol As String = addSlash(other)
                    If ol.Length < sl.Length AndAlso sl.StartsWith(ol, StringComparison.OrdinalIgnoreCase) Then
                        isNested = True
                        Exit For
                    End If
                Next
                If Not isNested AndAlso seen.Add(sl) Then result.Add(s)
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' The folders of activeNode, each as path &amp; UDELIM &amp; "1" when it has subfolders or "0".
    ''' Folders that cannot be read are left out.
    ''' </summary>
    Public Sub GetFolderDirectories(ByVal activeNode As String, ByRef list As ArrayList, ByVal mtype As Integer)
        Try
            If Not Directory.Exists(activeNode) Then Exit Sub
            For Each d As String In Directory.GetDirectories(activeNode)
                Try
                    If (New DirectoryInfo(d).Attributes And (FileAttributes.Hidden Or FileAttributes.System)) <> 0 Then Continue For
                Catch ex As Exception
                    Continue For
                End Try
                list.Add(d & UDELIM & If(doesFolderHaveSubFolders(d, mtype), "1", "0"))
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Every folder below folder (at any depth), each with a trailing backslash, added to allDirs.
    ''' </summary>
    Public Sub GetAllFolderDirectories(ByVal folder As String, ByRef allDirs As ArrayList)
        Try
            For Each d As String In Directory.GetDirectories(folder)
                Dim sd As String = addSlash(d)
                If Not allDirs.Contains(sd) Then allDirs.Add(sd)
                GetAllFolderDirectories(d, allDirs)
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Function doesFolderHaveSubFolders(ByVal path As String, ByVal mtype As Integer) As Boolean
        Try
            path = path.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, "")
            If Not Directory.Exists(path) Then Return False
            Return Directory.EnumerateDirectories(path).Any()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True for a drive root such as "D:\" (or "D:"), whose backslash must stay.
    ''' </summary>
    Public Function isFolderRootDrive(ByVal path As String) As Boolean
        If IsNothing(path) Then Return False
        Dim s As String = path.Trim.TrimEnd("\"c, "/"c)
        Return s.Length = 0 OrElse (s.Length = 2 AndAlso s(1) = ":"c AndAlso Char.IsLetter(s(0)))
    End Function

    ''' <summary>
    ''' Video folder lists of the tree: folderDirList holds each category (name &amp; EZFP_CATEGORY)
    ''' followed by its combined folders, videoFoldersOnly_completefolderList every library folder
    ''' and videoFoldersOnly_folderDirList the topmost ones. Runs in bwGetFolders.
    ''' </summary>
    Public Sub doCombineVideoCategoryFolders()
        combineCategoryFolders(gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList, gEZFP_MediaFolderCache.folderDirList, gEZFP_MediaFolderCache.videoFoldersOnly_completefolderList, gEZFP_MediaFolderCache.videoFoldersOnly_folderDirList)
    End Sub

    Public Sub doCombineImageCategoryFolders()
        combineCategoryFolders(gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList, gEZFP_MediaFolderCache.picfolderDirList, gEZFP_MediaFolderCache.imageFoldersOnly_completefolderList, gEZFP_MediaFolderCache.imageFoldersOnly_folderDirList)
    End Sub

    Private Sub combineCategoryFolders(ByVal categories As Dictionary(Of String, List(Of ezfpCategoryPathNode)), ByVal folderDirList As ArrayList, ByVal completeList As ArrayList, ByVal foldersOnlyList As ArrayList)
        folderDirList.Clear()
        completeList.Clear()
        foldersOnlyList.Clear()
        For Each kvp In categories.ToList
            folderDirList.Add(kvp.Key & EZFP_CATEGORY)
            Dim catFolders As New ArrayList
            For Each node As ezfpCategoryPathNode In kvp.Value
                catFolders.Add(node.path)
                If Not ArrayListContainsIgnoreCase(completeList, node.path) Then completeList.Add(node.path)
            Next
            Dim combined As ArrayList = doCombineFolders(catFolders, "")
            combined.Sort()
            folderDirList.AddRange(combined)
        Next
        Dim topFolders As ArrayList = doCombineFolders(completeList, "")
        topFolders.Sort()
        foldersOnlyList.AddRange(topFolders)
        completeList.Sort()
    End Sub

    ''' <summary>
    ''' Rebuilds the video folder tree in the background (bwGetFolders).
    ''' </summary>
    Public Sub refreshVidFolders()
        startFolderWorker(frmMain.bwGetFolders)
    End Sub

    Public Sub refreshPicFolders()
        startFolderWorker(frmMain.bwGetPicFolders)
    End Sub

    Private Sub startFolderWorker(ByVal worker As System.ComponentModel.BackgroundWorker)
        Try
            If IsNothing(worker) Then Exit Sub
            If worker.IsBusy Then
                If worker.WorkerSupportsCancellation Then worker.CancelAsync()
                Dim started As Date = Now
                While worker.IsBusy AndAlso Now.Subtract(started).TotalSeconds < 10
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                End While
            End If
            If Not worker.IsBusy Then worker.RunWorkerAsync()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Path of the picture folder with its pictures imported when the folder holds image files
    ''' that are not in the library yet; returns the number of pictures of the folder in the
    ''' library (0 when the folder is not inside a library folder).
    ''' </summary>
    Public Function getFolderImagePath(ByVal path As String) As Integer
        Try
            path = addSlash(path.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, ""))
            If Not Directory.Exists(path) Then Return 0
            Dim root As String = ""
            Dim catid As Integer = getLibraryRootOfPath(path, 1, root)
            If catid < 0 Then Return 0
            If SafeEnumerateFiles(path, "*.*", SearchOption.TopDirectoryOnly).Any(Function(f) isFileImage(f)) Then
                pictureCategoryId = catid
                pictureCategory = getCategoryNameById(catid)
                pictureRootPath = root
                getMediaContentByDirectory(path, mediaTypes.picture, True, "", -1, False)
            End If
            Return getRecordCountBySQL("pictures", "fullpath = '" & path.Replace("'", "''") & "'")
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Opens the folder of the database in use, with the file selected when selectFile is set.
    ''' </summary>
    Public Sub displayContainingFolder(ByVal selectFile As Boolean)
        Try
            If selectFile Then
                Process.Start("explorer.exe", "/select,""" & ezfpDBName & """")
            Else
                Process.Start("explorer.exe", """" & IO.Path.GetDirectoryName(ezfpDBName) & """")
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Number of files of the other media type in a folder (not its subfolders): pictures for
    ''' mtype mediaTypes.picture, otherwise videos with one of the extensions in fileTypes
    ''' ("avi;mp4", the video file types setting) or of the video file types. Counting stops at
    ''' EZFP_MAX_FOLDER_CONTENT_COUNT (maxreached) or when g_backgroundContentCountByFolder.cancel
    ''' is set. Runs in bgwContentCountByFolder.
    ''' </summary>
    Public Function doGetContentCountByDirectory(ByVal path As String, ByVal mtype As Integer, ByVal fileTypes As String) As Integer
        Dim cnt As Integer = 0
        Try
            path = addSlash(path.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, ""))
            If Not Directory.Exists(path) Then Return 0
            Dim exts As New List(Of String)
            If navPathMediaType(mtype) = 0 AndAlso Not IsNothing(fileTypes) Then
                For Each t As String In fileTypes.Split(";"c, ","c)
                    Dim ext As String = t.Replace("*", "").Replace(".", "").Trim.ToLower
                    If ext.Length > 0 Then exts.Add("." & ext)
                Next
            End If
            For Each f As String In Directory.EnumerateFiles(path)
                If g_backgroundContentCountByFolder.cancel Then Exit For
                Dim isMatch As Boolean
                If navPathMediaType(mtype) = 1 Then
                    isMatch = isFileImage(f)
                ElseIf exts.Count > 0 Then
                    isMatch = exts.Contains(IO.Path.GetExtension(f).ToLower)
                Else
                    isMatch = isFileVideo(f)
                End If
                If isMatch Then
                    cnt += 1
                    g_backgroundContentCountByFolder.total = cnt
                    If cnt >= EZFP_MAX_FOLDER_CONTENT_COUNT Then
                        g_backgroundContentCountByFolder.maxreached = True
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
        Return cnt
    End Function

#End Region

#Region "Import (scan folders for new media)"

    ''' <summary>
    ''' Scans a folder (with its subfolders for pictures, and for videos with isRefreshAll, the scan
    ''' of a whole library folder), or only the file filename in it, for videos (mtype 2, 0 or
    ''' mediaTypes.movie) or pictures (mediaTypes.picture) and brings the library in line: new
    ''' files are added (videos in the category of their library folder and queued for thumbnails,
    ''' pictures in pictureCategoryId / pictureRootPath unless the folder says otherwise), files
    ''' already there lose their deleteit mark. nID receives the ID of the row of filename.
    ''' g_NewContentFound tells whether anything was added. Returns False when the scan was
    ''' cancelled.
    ''' </summary>
    Public Function getMediaContentByDirectory(ByVal path As String, ByVal mtype As Integer, Optional ByVal nostatus As Boolean = False, Optional ByVal filename As String = "", Optional ByRef nID As Integer = -1, Optional ByVal isRefreshAll As Boolean = False) As Boolean
        Dim isPictures As Boolean = isNavPictureType(mtype)
        ' Tells the caller whether this folder brought new content (refreshNewMovies counts them).
        g_NewContentFound = False
        If IsNothing(filename) Then filename = ""
        If IsNothing(path) Then Return True
        path = addSlash(path.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, ""))
        If Not Directory.Exists(path) Then Return True

        Dim files As New List(Of String)
        If filename.Trim.Length > 0 Then
            If File.Exists(path & filename) Then files.Add(path & filename)
        Else
            ' Pictures are scanned with their subfolders (a library folder is imported whole); videos
            ' only when a whole library folder is refreshed (isRefreshAll).
            files.AddRange(SafeEnumerateFiles(path, "*.*", If(isPictures OrElse isRefreshAll, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly)))
        End If

        Dim root As String = ""
        Dim catid As Integer = getLibraryRootOfPath(path, If(isPictures, 1, 0), root)
        Dim category As String = ""
        If isPictures Then
            If catid < 0 OrElse (pictureCategoryId > -1 AndAlso Not IsNothing(pictureRootPath) AndAlso pictureRootPath.Trim.Length > 0 AndAlso path.StartsWith(addSlash(pictureRootPath), StringComparison.OrdinalIgnoreCase)) Then
                catid = pictureCategoryId
                root = pictureRootPath
                category = pictureCategory
            Else
                category = getCategoryNameById(catid)
            End If
            If IsNothing(root) OrElse root.Trim.Length = 0 Then root = path
            root = addSlash(root)
        End If

        Dim counter As Integer = 0
        For Each f As String In files
            If backgroundMediaWorkerObject.cancel Then Return False
            Try
                If isPictures Then
                    If Not isFileImage(f) OrElse filterPic(f, EZFP_IMAGE_FILTER) Then Continue For
                Else
                    If Not isFileVideo(f) Then Continue For
                End If
                Dim folder As String = addSlash(IO.Path.GetDirectoryName(f))
                Dim fname As String = IO.Path.GetFileName(f)
                counter += 1
                If Not nostatus AndAlso counter Mod 25 = 1 Then frmMain.displayStatus("Processing: " & folder & fname, False, -1, False)
                Dim id As Integer
                If isPictures Then
                    id = importPictureFile(folder, fname, root, category, catid)
                Else
                    id = importVideoFile(folder, fname, catid)
                End If
                If filename.Trim.Length > 0 AndAlso String.Equals(fname, filename, StringComparison.OrdinalIgnoreCase) Then nID = id
            Catch ex As Exception
                doAddImportError(ex.Message, f)
            End Try
        Next
        If Not nostatus Then frmMain.displayStatus("", False, -1, False)
        Return True
    End Function

    ''' <summary>
    ''' ID of the movies row of the file, added when missing (the file's details through
    ''' GetMediaInfoDetails, the thumbnail queued unless thumbnails are made on demand).
    ''' </summary>
    Private Function importVideoFile(ByVal folder As String, ByVal fname As String, ByVal catid As Integer) As Integer
        Dim o As Object = getScalarBySQL("SELECT ID FROM movies WHERE fullpath = {0} AND filename = {1}", folder, fname)
        If Not IsNothing(o) AndAlso Not IsDBNull(o) Then
            ExecSQL("UPDATE movies SET deleteit = {0} WHERE ID = {1}", False, CInt(o))
            Return CInt(o)
        End If

        Dim v As New videoProps
        v.fileName = fname
        v.fullpath = folder
        Try
            GetMediaInfoDetails(v, mediaTypes.movie)
            If v.duration = 0 Then GetMediaInfoDetailsV2(v, mediaTypes.movie)
        Catch ex As Exception

        End Try
        Dim fi As New FileInfo(folder & fname)
        Dim id As Integer = getNextId("movies", "ID")
        ExecSQL("INSERT INTO movies (ID, fullpath, filename, filesize, filedate, extension, width, height, kbps, length, lengthstring, hasthumbs, deleteit, renamed, addedDate, rating, plays, checksum, title, categoryid) VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}, {9}, {10}, {11}, {12}, {13}, {14}, {15}, {16}, {17}, {18}, {19})",
                id, folder, fname, CDbl(fi.Length), fi.LastWriteTime, LCase(fi.Extension).TrimStart("."c), CInt(Val(v.width)), CInt(Val(v.height)), CInt(Val(v.bitrate)), CInt(Val(v.duration)), If(IsNothing(v.durstring), "", CStr(v.durstring)), False, False, False, Now, 0, 0, "", "", catid)
        g_NewContentFound = True
        gmediaContentInfo.totalVideos += 1
        gmediaContentInfo.totalVideoSize += fi.Length
        If Not g_OnDemandVideoThumbnails AndAlso bMakeThumbs Then
            frmMakeVidThumbs.addToQueue(id, folder & fname)
        End If
        Return id
    End Function

    ''' <summary>
    ''' ID of the pictures row of the file in the category, added when missing.
    ''' </summary>
    Private Function importPictureFile(ByVal folder As String, ByVal fname As String, ByVal root As String, ByVal category As String, ByVal catid As Integer) As Integer
        Dim o As Object = getScalarBySQL("SELECT ID FROM pictures WHERE fullpath = {0} AND filename = {1} AND categoryid = {2}", folder, fname, catid)
        If Not IsNothing(o) AndAlso Not IsDBNull(o) Then
            ExecSQL("UPDATE pictures SET deleteit = {0} WHERE ID = {1}", False, CInt(o))
            Return CInt(o)
        End If
        Dim fi As New FileInfo(folder & fname)
        Dim id As Integer = getNextId("pictures", "ID")
        ExecSQL("INSERT INTO pictures (ID, rootpath, fullpath, filename, filesize, filedate, width, height, hasthumbs, deleteit, rating, views, category, picfolder, checksum, title, categoryid) VALUES ({0}, {1}, {2}, {3}, {4}, {5}, {6}, {7}, {8}, {9}, {10}, {11}, {12}, {13}, {14}, {15}, {16})",
                id, root, folder, fname, CDbl(fi.Length), fi.LastWriteTime, 0, 0, False, False, 0, 0, category, IO.Path.GetFileName(removeSlash(folder)), "", "", catid)
        g_NewContentFound = True
        gmediaContentInfo.totalPictures += 1
        gmediaContentInfo.totalPictureSize += fi.Length
        Return id
    End Function

#End Region

#Region "Folder browser dialog"

    ''' <summary>
    ''' Shows frmFolderBrowser; the folder chosen is in frmFolderBrowser.txtSelectedFolder. OK
    ''' without a folder counts as Cancel.
    ''' </summary>
    Public Function globalShowFolderBrowserDialog(ByVal owner As Form) As DialogResult
        Dim result As DialogResult = DialogResult.Cancel
        Try
            result = frmFolderBrowser.ShowDialog(owner)
            If result = DialogResult.OK AndAlso frmFolderBrowser.txtSelectedFolder.Text.Trim.Length = 0 Then
                result = DialogResult.Cancel
            End If
        Catch ex As Exception
            result = DialogResult.Cancel
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Asks for the new location of a library folder (oldPath, shown without its backslash).
    ''' </summary>
    Public Function doPromptUpdateFolderSelection(ByVal oldPath As String, ByVal mtype As Integer) As DialogResult
        frmFolderBrowser.myHeaderMessage = "Select the new location of the " & If(navPathMediaType(mtype) = 1, "image", "video") & " folder:" & vbNewLine & oldPath
        Dim owner As Form = If(frmSettings.Visible, CType(frmSettings, Form), CType(frmMain, Form))
        Return globalShowFolderBrowserDialog(owner)
    End Function

#End Region

#Region "Folder tree"

    ''' <summary>
    ''' Clicks on the sidebar panel headers (see AddHandler in frmMain.FormLoadAndPopupMenus): each header expands or
    ''' collapses its panel through frmMain.doPanelClickEvent.
    ''' </summary>
    Public Sub treenode_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim cmd As Integer = 0
        Select Case CType(sender, Control).Name
            Case "pnlVideoLeftHeader", "lblVideoLeftPanel"
                cmd = 1
            Case "pnlPictureLeftHeader", "lblPictureLeftPanel"
                cmd = 2
            Case "lblVidFoldersHeaderEC", "pnlVidFoldersHeader"
                cmd = 3
            Case "lblVidTagsHeaderEC", "pnlVidTagsHeader"
                cmd = 4
            Case "lblPicFoldersHeaderEC", "pnlPicFoldersHeader"
                cmd = 5
            Case "lblPicTagsHeaderEC", "pnlPicTagsHeader"
                cmd = 6
            Case "lblVidScenesHeaderEC", "pnlVidScenesHeader"
                cmd = 7
            Case "pbVidScenesHeaderOptions"
                cmd = 8
            Case "pbVidScenesHeaderRefresh"
                cmd = 9
        End Select
        If cmd > 0 Then frmMain.doPanelClickEvent(sender, e, cmd)
    End Sub

    ''' <summary>
    ''' Paints the options button of a sidebar header: the options icon in the header colours.
    ''' </summary>
    Public Sub doNodeSettings_Paint(ByVal sender As Object, ByVal e As PaintEventArgs)
        Try
            Dim ctl As Control = CType(sender, Control)
            Dim myrect As New Rectangle(0, 0, ctl.Width, ctl.Height)
            Using mybrush As New SolidBrush(ColorTranslator.FromHtml("#" & g_programColors.cPageHdrBackcolor))
                e.Graphics.FillRectangle(mybrush, myrect)
            End Using
            Dim iconsize As Integer = CInt(getDPIElementValue(28))
            If iconsize <= 0 OrElse iconsize > Math.Min(ctl.Width, ctl.Height) Then iconsize = Math.Min(ctl.Width, ctl.Height)
            Dim iconcolor As Color = ColorTranslator.FromHtml("#" & If(ctl.ClientRectangle.Contains(ctl.PointToClient(Control.MousePosition)), g_programColors.cPageHdrSelected, g_programColors.cPageHdrForecolor))
            e.Graphics.DrawImage(doRecolorImage(My.Resources.ezfp_command_options, ColorTranslator.FromHtml("#707070"), iconcolor), CInt((myrect.Width - iconsize) / 2), CInt((myrect.Height - iconsize) / 2), iconsize, iconsize)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Buttons added to a node title of the folder trees. cmd is the frmMain.doMenuOptions
    ''' command of the node (0/1 clear recent searches, 2/3 saved searches, 4 playlists, 5
    ''' slideshows); isClear shows a clear button instead of the settings button.
    ''' </summary>
    Public Function doAddEditSettingsNodeOptions(ByVal key As String, ByVal cmd As Integer, ByVal isClear As Boolean) As String
        Return "<span id='" & key & "_ops' class='ezfp-folderoptions glyphicon " & If(isClear, "glyphicon-trash", "glyphicon-cog") & "' title='" & If(isClear, "Clear", "Settings") & "' onclick='event.cancelBubble=true; window.external.doMenuOptions(" & cmd & "); return false;'></span>"
    End Function

    ''' <summary>
    ''' Buttons of a folder node in the settings folder trees (frmSettings.doTreeVideoFolderOptions:
    ''' 1 show in Explorer, 2 change location, 7 move to another category, 3 remove).
    ''' </summary>
    Public Function doAddFolderNodeOptions(ByVal key As String) As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("<span id='" & key & "_ops' class='ezfp-folderoptions'>")
        sb.Append(nodeOptionButton(1, "glyphicon-folder-open", "Show in Explorer"))
        sb.Append(nodeOptionButton(2, "glyphicon-pencil", "Change folder location"))
        sb.Append(nodeOptionButton(7, "glyphicon-share-alt", "Move to a different category"))
        sb.Append(nodeOptionButton(3, "glyphicon-remove", "Remove folder"))
        sb.Append("</span>")
        Return sb.ToString
    End Function

    ''' <summary>
    ''' Buttons of a category node in the settings folder trees (9 add folder, 8 rename, 4 remove).
    ''' </summary>
    Public Function doAddCategoryNodeOptions(ByVal key As String) As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("<span id='" & key & "_ops' class='ezfp-folderoptions'>")
        sb.Append(nodeOptionButton(9, "glyphicon-plus", "Add folder"))
        sb.Append(nodeOptionButton(8, "glyphicon-pencil", "Rename category"))
        sb.Append(nodeOptionButton(4, "glyphicon-remove", "Remove category"))
        sb.Append("</span>")
        Return sb.ToString
    End Function

    Private Function nodeOptionButton(ByVal cmd As Integer, ByVal glyph As String, ByVal title As String) As String
        Return "<span class='glyphicon " & glyph & "' style='margin-left:6px;' title='" & title & "' onclick='window.external.doTreeVideoFolderOptions(" & cmd & ");'></span>"
    End Function

    ''' <summary>
    ''' Marks a tag node of the tag tree (key "tg_" category "_" item) whose tag has a tag image.
    ''' </summary>
    Public Function doAddTagNodeOptions(ByVal key As String, ByVal catID As Integer, ByVal idx As Integer) As String
        Try
            Dim sortIdx As Integer = -1
            Dim sTagName As String = CStr(searchCrit(catID)(idx))
            hasCustomTagImage(sTagName, "", "", "", False, sortIdx, "", False, False, False)
            If sortIdx > -1 Then
                Return "<span id='" & key & "_ops' class='ezfp-folderoptions glyphicon glyphicon-picture' title='Tag image'></span>"
            End If
        Catch ex As Exception

        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Unchecks every folder of the video folder tree. With bypassSelectionEvent the page does not
    ''' report each node it unchecks back to the program (as toggleNodeSelected does).
    ''' </summary>
    Public Sub clearVidFolderChecked(Optional ByVal bypassSelectionEvent As Boolean = True)
        vidcheckedfolders.Clear()
        g_selectedVidFolderNodeText = ""
        clearFolderTreeSelection(frmMain.wbFolderVids, bypassSelectionEvent)
    End Sub

    Public Sub clearPicFolderChecked(Optional ByVal bypassSelectionEvent As Boolean = True)
        piccheckedfolders.Clear()
        g_selectedPicFolderNodeText = ""
        clearFolderTreeSelection(frmMain.wbFolderPics, bypassSelectionEvent)
    End Sub

    Private Sub clearFolderTreeSelection(ByVal wb As WebBrowser, ByVal bypassSelectionEvent As Boolean)
        Try
            execJSScript(wb, "ezfp_bypassselectionevent = " & If(bypassSelectionEvent, "true", "false") & "; $('#tree').fancytree('getTree').visit(function(node){ node.setSelected(false); }); ezfp_bypassselectionevent = false;", False)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Single folder"

    ''' <summary>
    ''' True when the videos listed all come from one folder on disk, so the folder's own sort
    ''' applies.
    ''' </summary>
    Public Function isValidSingleVideoFolder() As Boolean
        Try
            Return EZFPCurrentMediaInfo_Videos.Count = 1 AndAlso Directory.Exists(EZFPCurrentMediaInfo_Videos.Values(0).path)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function isValidSingleImageFolder() As Boolean
        Try
            Return EZFPCurrentMediaInfo_Images.Count = 1 AndAlso Directory.Exists(EZFPCurrentMediaInfo_Images.Values(0).path)
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Picture page request"

    ''' <summary>
    ''' The "parsedata:" address of a picture page request; parseNavData reads the parts back into
    ''' navData in this order.
    ''' </summary>
    Public Function setPNavData(ByVal action As String, ByVal key As String, ByVal page As Integer, ByVal backurl As String, Optional ByVal lastfolder As String = "", Optional ByVal folderpage As Integer = 0, Optional ByVal ismultifolder As Boolean = False, Optional ByVal favoritefolders As Boolean = False, Optional ByVal quickaccess As Boolean = False) As String
        Return "parsedata:" & action & UDELIM & ("" & key).Replace("'", "\x27") & UDELIM & CStr(page) & UDELIM & ("" & backurl).Replace("'", "\x27") & UDELIM & ("" & lastfolder) & UDELIM & CStr(folderpage) & UDELIM & CStr(ismultifolder) & UDELIM & CStr(favoritefolders) & UDELIM & CStr(quickaccess)
    End Function

    ''' <summary>
    ''' Shows a media item picked from a list (cast or tag assignments): _type 1 a category, 2 a
    ''' folder, otherwise the video or picture _id (named _text).
    ''' </summary>
    Public Sub doNavMediaItem(ByVal _text As String, ByVal _type As Integer, ByVal _id As Integer)
        Try
            Select Case _type
                Case 1
                    If mediaType = mediaTypes.movies Then
                        frmMain.doShowVideoByCategory(-1, _text)
                    Else
                        doClearNavigationImageDataCache(False)
                        frmMain.doShowImageLibraryFolders(_text, "", 1, False, "", False)
                    End If
                Case 2
                    If mediaType = mediaTypes.movies Then
                        frmMain.doShowVideoByPath(-1, 0, _text)
                    Else
                        navData.backurl = doGetCategoryFromMediaPathWrapper(_text)
                        frmMain.webnav(frmMain.WebBrowser2, setPNavData("SHOWIMGS", addSlash(_text), 1, navData.backurl))
                    End If
                Case Else
                    If mediaType = mediaTypes.movies Then
                        Dim folder As String = ""
                        If Not IsNothing(_text) AndAlso _text.Contains("\") Then folder = IO.Path.GetDirectoryName(_text)
                        If folder.Length > 0 Then frmMain.doShowVideoByPath(-1, _id, folder)
                        frmMain.highlightMovieInListAndPage(_id, False, _text, False, False)
                    Else
                        frmMain.showMaxPicture(_id)
                    End If
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Function doGetCategoryFromMediaPathWrapper(ByVal path As String) As String
        Return getCategoryNameById(getCategoryIdByPathRecurse(path, 1))
    End Function

#End Region

#Region "Quick access image folders"

    Public Sub insertFolderAsQuickAccess(ByVal path As String)
        If IsNothing(path) OrElse path.Trim.Length = 0 Then Exit Sub
        If getRecordCountBySQL("qa_imagefolders", "path = '" & path.Replace("'", "''") & "'") = 0 Then
            ExecSQL("INSERT INTO qa_imagefolders (path) VALUES ({0})", path)
        End If
        If Not ezfpQuickAccessImageFolders.ContainsKey(path) Then ezfpQuickAccessImageFolders.Add(path, path)
    End Sub

    ''' <summary>
    ''' The quick access menu is shared by several menu items; the command of the item whose menu
    ''' opens decides what a click on a folder does.
    ''' </summary>
    Public Sub QA_DropDownOpening(ByVal sender As Object, ByVal e As EventArgs)
        Try
            g_QAMenuCommand = CInt(sender.cmd)
        Catch ex As Exception
            g_QAMenuCommand = -1
        End Try
        frmMain.QA_CustomizableContextMenuStrip.Tag = getQuickAccessFolderCommand(g_QAMenuCommand)
    End Sub

    Private Function getQuickAccessFolderCommand(ByVal qaCommand As Integer) As Integer
        Select Case qaCommand
            Case qaMenuCommands.FolderCategoryFromQuickAccess
                Return ezfpQuickAccessFolder.Customize
            Case qaMenuCommands.SendCopyToQuickAccess
                Return ezfpQuickAccessFolder.CopyImage
            Case qaMenuCommands.MaxPicSendCopyToQuickAccess
                Return ezfpQuickAccessFolder.CaptureImage
            Case qaMenuCommands.SlideshowFromQuickAccess
                Return -1
            Case qaMenuCommands.WMPSaveToQuickAccess
                Return ezfpQuickAccessFolder.CaptureScreenshot
            Case qaMenuCommands.SettingsTagImageFromQuickAccess
                Return ezfpQuickAccessFolder.addtotag
            Case qaMenuCommands.TagImageFromQuickAccess
                Return ezfpQuickAccessFolder.globaladdtotag
            Case qaMenuCommands.ClipCreatorChangeThumbnailFromQuickAccess
                Return ezfpQuickAccessFolder.addtoanimatedgif
            Case qaMenuCommands.MessageBoxMediaArtImageFromQuickAccess
                Return ezfpQuickAccessFolder.addimagetopicturebox
            Case qaMenuCommands.VideoToolsClipStartPointFromQuickAccess
                Return ezfpQuickAccessFolder.convertimages
        End Select
        Return -1
    End Function

    ''' <summary>
    ''' cmd 3: a quick access folder was clicked; it is used as the open menu's command says
    ''' (frmMain.doQAFolderClickEvent), or a slideshow of it is started. Returns True when
    ''' something was done.
    ''' </summary>
    Public Function doImageFolderMenuOption(ByVal cmd As Integer, ByVal path As String) As Boolean
        If cmd <> 3 OrElse IsNothing(path) OrElse path.Trim.Length = 0 Then Return False
        Try
            Dim folder As String = addSlash(path)
            If g_QAMenuCommand = qaMenuCommands.SlideshowFromQuickAccess Then
                ' As doImageFolderOptions cmd 3 (slideshow of a folder).
                g_slideshowParams.cmd = slideshowCmd.gotoFolderFromContext
                g_slideshowParams.fpath = folder
                g_slideshowParams.category = getCategoryNameById(getCategoryIdByPathRecurse(folder, 1))
                g_slideshowParams.totalcnt = 0
                g_slideshowParams.mcmd = 0
                frmMain.doSlideshow()
                Return True
            End If
            For Each item As ToolStripItem In frmMain.QA_CustomizableContextMenuStrip.Items
                If item.Text = path Then Return frmMain.doQAFolderClickEvent(item, EventArgs.Empty, folder)
            Next
        Catch ex As Exception

        End Try
        Return False
    End Function

#End Region

#Region "Navigation levels"

    Public Function clonevidnavigationObj(ByVal source As Dictionary(Of Integer, videonavigationObj)) As Dictionary(Of Integer, videonavigationObj)
        Dim result As New Dictionary(Of Integer, videonavigationObj)
        If IsNothing(source) Then Return result
        For Each kvp In source
            Dim v As videonavigationObj = kvp.Value
            Dim c As New videonavigationObj
            If Not IsNothing(v) Then
                c.category = v.category
                c.displayname = v.displayname
                c.fpath = v.fpath
                c.page = v.page
                cloneGenericList(v.totalFolders, c.totalFolders)
                cloneGenericList(v.totalRootFolders, c.totalRootFolders)
                c.ezfp_videofolder_filters = v.ezfp_videofolder_filters
            End If
            result.Add(kvp.Key, c)
        Next
        Return result
    End Function

    Public Function cloneimgnavigationObj(ByVal source As Dictionary(Of Integer, imagenavigationObj)) As Dictionary(Of Integer, imagenavigationObj)
        Dim result As New Dictionary(Of Integer, imagenavigationObj)
        If IsNothing(source) Then Return result
        For Each kvp In source
            Dim v As imagenavigationObj = kvp.Value
            Dim c As New imagenavigationObj
            If Not IsNothing(v) Then
                c.category = v.category
                c.displayname = v.displayname
                c.fpath = v.fpath
                c.page = v.page
                cloneGenericList(v.totalFolders, c.totalFolders)
                cloneGenericList(v.totalRootFolders, c.totalRootFolders)
                c.ezfp_imagefolder_filters = v.ezfp_imagefolder_filters
            End If
            result.Add(kvp.Key, c)
        Next
        Return result
    End Function

    Public Function cloneSelectedFolderCollection(ByVal source As Microsoft.VisualBasic.Collection) As Microsoft.VisualBasic.Collection
        Dim result As New Microsoft.VisualBasic.Collection
        If IsNothing(source) Then Return result
        For Each o As Object In source
            If Not result.Contains(CStr(o)) Then result.Add(o, CStr(o))
        Next
        Return result
    End Function

#End Region

#Region "History"

    ''' <summary>
    ''' addNew (the default) appends the entry as the newest one, first dropping the entries after
    ''' the current position when an older entry is being shown. Otherwise the newest entry is
    ''' replaced (with an empty history the entry becomes the first). The history keeps at most
    ''' g_NavigationHistoryStore entries (when set).
    ''' </summary>
    Public Sub addVideoNavObjToCollection(ByVal obj As VideoHistoryObj, Optional ByVal addNew As Boolean = True)
        Try
            If addNew Then
                If ezfp_VideoHistoryPosition > -1 AndAlso ezfp_VideoHistoryPosition < ezfp_VideoHistoryCollection.Count - 1 AndAlso Not gIsNavigationHistoryEvent Then
                    For k As Integer = ezfp_VideoHistoryCollection.Count - 1 To ezfp_VideoHistoryPosition + 1 Step -1
                        ezfp_VideoHistoryCollection.Remove(k)
                    Next
                End If
                ezfp_VideoHistoryCollection.Add(ezfp_VideoHistoryCollection.Count, obj)
                trimHistory(ezfp_VideoHistoryCollection)
                If Not gIsNavigationHistoryEvent Then ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count - 1
            Else
                ezfp_VideoHistoryCollection(Math.Max(ezfp_VideoHistoryCollection.Count - 1, 0)) = obj
            End If
            If Not gIsNavigationHistoryEvent Then frmMain.doToggleNavigationControls(mediaTypes.MOVIES, False)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub addImageNavObjToCollection(ByVal obj As ImageHistoryObj, Optional ByVal addNew As Boolean = True)
        Try
            If addNew Then
                If ezfp_ImageHistoryPosition > -1 AndAlso ezfp_ImageHistoryPosition < ezfp_ImageHistoryCollection.Count - 1 AndAlso Not gIsNavigationHistoryEvent Then
                    For k As Integer = ezfp_ImageHistoryCollection.Count - 1 To ezfp_ImageHistoryPosition + 1 Step -1
                        ezfp_ImageHistoryCollection.Remove(k)
                    Next
                End If
                ezfp_ImageHistoryCollection.Add(ezfp_ImageHistoryCollection.Count, obj)
                trimHistory(ezfp_ImageHistoryCollection)
                If Not gIsNavigationHistoryEvent Then ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count - 1
            Else
                ezfp_ImageHistoryCollection(Math.Max(ezfp_ImageHistoryCollection.Count - 1, 0)) = obj
            End If
            If Not gIsNavigationHistoryEvent Then frmMain.doToggleNavigationControls(mediaTypes.PICTURES, False)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Drops the oldest entries above g_NavigationHistoryStore and numbers the rest from 0 again.
    ''' </summary>
    Private Sub trimHistory(Of T)(ByRef history As Dictionary(Of Integer, T))
        If g_NavigationHistoryStore <= 0 OrElse history.Count <= g_NavigationHistoryStore Then Exit Sub
        Dim kept As List(Of T) = history.OrderBy(Function(kvp) kvp.Key).Skip(history.Count - g_NavigationHistoryStore).Select(Function(kvp) kvp.Value).ToList
        history.Clear()
        For i As Integer = 0 To kept.Count - 1
            history.Add(i, kept(i))
        Next
    End Sub

    ''' <summary>
    ''' New video history entry with the current state (filters, selected folders, navigation).
    ''' </summary>
    Private Function newVideoHistoryObj(ByVal hType As videoHistoryType, ByVal name As String, ByVal page As Integer) As VideoHistoryObj
        Dim h As New VideoHistoryObj
        h.videoHistoryType = hType
        h.prevHistoryType = hType
        h.name = name
        h.page = page
        h.quickFilter = ""
        h.savedSearch = g_MovieSavedSearch & ""
        h.selectedVideoFolderIDs = cloneSelectedFolderCollection(selectedVideoFolderIDs)
        h.currentvnavData = currentvnavData
        h.navData = navData
        h.vidnavigationObj = clonevidnavigationObj(vidnavigationObj)
        h.sql = ""
        h.tmpParams = ""
        h.parameters = New String() {""}
        Return h
    End Function

    Private Function newImageHistoryObj(ByVal hType As imageHistoryType, ByVal name As String, ByVal page As Integer) As ImageHistoryObj
        Dim h As New ImageHistoryObj
        h.imageHistoryType = hType
        h.name = name
        h.page = page
        h.quickFilter = g_QuickImagefilter & ""
        h.savedSearch = g_PictureSavedSearch & ""
        h.selectedImageFolderIDs = cloneSelectedFolderCollection(selectedImageFolderIDs)
        h.currentinavData = currentinavData
        h.navData = navData
        h.imgnavigationObj = cloneimgnavigationObj(imgnavigationObj)
        Return h
    End Function

    ''' <summary>
    ''' Index of the history entry being shown: the position, or the newest entry.
    ''' </summary>
    Private Function currentHistoryIndex(ByVal count As Integer, ByVal position As Integer) As Integer
        If position < 0 OrElse position > count - 1 Then Return count - 1
        Return position
    End Function

    ''' <summary>
    ''' The entry becomes the newest video history entry, unless the entry shown is the same view
    ''' (e.g. another page of the same folder), which is then updated instead.
    ''' </summary>
    Private Sub addVideoHistoryEntry(ByVal h As VideoHistoryObj)
        Dim idx As Integer = currentHistoryIndex(ezfp_VideoHistoryCollection.Count, ezfp_VideoHistoryPosition)
        If idx > -1 AndAlso isSameVideoHistoryView(ezfp_VideoHistoryCollection(idx), h) Then
            ezfp_VideoHistoryCollection(idx) = h
        Else
            addVideoNavObjToCollection(h, True)
        End If
    End Sub

    Private Sub addImageHistoryEntry(ByVal h As ImageHistoryObj)
        Dim idx As Integer = currentHistoryIndex(ezfp_ImageHistoryCollection.Count, ezfp_ImageHistoryPosition)
        If idx > -1 AndAlso isSameImageHistoryView(ezfp_ImageHistoryCollection(idx), h) Then
            ezfp_ImageHistoryCollection(idx) = h
        Else
            addImageNavObjToCollection(h, True)
        End If
    End Sub

    ''' <summary>
    ''' A folder page (its navigation data) becomes a video history entry.
    ''' </summary>
    Public Sub addNavVideoFoldersToHistory(ByVal nd As navigationData)
        If gIsNavigationHistoryEvent Then Exit Sub
        Dim h As VideoHistoryObj = newVideoHistoryObj(videoHistoryType.FOLDERS, nd.displayname & "", nd.page)
        h.currentvnavData = nd
        addVideoHistoryEntry(h)
    End Sub

    Public Sub addNavImageFoldersToHistory(ByVal nd As navigationData)
        If gIsNavigationHistoryEvent Then Exit Sub
        Dim h As ImageHistoryObj = newImageHistoryObj(imageHistoryType.FOLDERS, nd.displayname & "", nd.page)
        h.currentinavData = nd
        addImageHistoryEntry(h)
    End Sub

    Public Sub addNavVideoTagCategoriesToHistory(ByVal tagcategoryidx As Integer, ByVal page As Integer)
        If gIsNavigationHistoryEvent Then Exit Sub
        Dim h As VideoHistoryObj = newVideoHistoryObj(videoHistoryType.TAGCATEGORY, CStr(tagcategoryidx), page)
        h.idx = tagcategoryidx
        addVideoHistoryEntry(h)
    End Sub

    Public Sub addNavImageTagCategoriesToHistory(ByVal tagcategoryidx As Integer, ByVal page As Integer)
        If gIsNavigationHistoryEvent Then Exit Sub
        Dim h As ImageHistoryObj = newImageHistoryObj(imageHistoryType.TAGCATEGORY, CStr(tagcategoryidx), page)
        h.idx = tagcategoryidx
        addImageHistoryEntry(h)
    End Sub

    Public Sub addNavVideoCategoriesToHistory()
        If gIsNavigationHistoryEvent Then Exit Sub
        addVideoHistoryEntry(newVideoHistoryObj(videoHistoryType.CATEGORIES, EZFP_VIDEO_CATEGORIES, 1))
    End Sub

    Public Sub addNavImageCategoriesToHistory()
        If gIsNavigationHistoryEvent Then Exit Sub
        addImageHistoryEntry(newImageHistoryObj(imageHistoryType.CATEGORIES, "Categories", 1))
    End Sub

    ''' <summary>
    ''' A picture page becomes an image history entry: a search (with its query) when there are
    ''' search criteria, otherwise the folder (navData) shown.
    ''' </summary>
    Public Sub addNavImagesToHistory(ByVal nd As navigationData, ByVal page As Integer)
        If gIsNavigationHistoryEvent Then Exit Sub
        Dim isSearch As Boolean = bHasPictureSearchCriteria
        Dim h As ImageHistoryObj = newImageHistoryObj(If(isSearch, imageHistoryType.IMAGESEARCH, imageHistoryType.IMAGES), If(isSearch, "Search", navData.key & ""), page)
        h.currentinavData = nd
        h.bHasPictureSearchCriteria = isSearch
        Try
            If Not IsNothing(ezfpSQLObjectImage) Then
                h.sql = ezfpSQLObjectImage.SQL & ""
                h.tmpParams = ezfpSQLObjectImage.keywords & ""
                Dim params As New List(Of String)
                If Not IsNothing(ezfpSQLObjectImage.params) Then
                    For Each p As Object In ezfpSQLObjectImage.params
                        params.Add(CStr(p))
                    Next
                End If
                If params.Count = 0 Then params.Add("")
                h.parameters = params.ToArray
            End If
        Catch ex As Exception

        End Try
        addImageHistoryEntry(h)
        If isSearch Then addRecentImageSearch(h)
    End Sub

    Private Function isSameVideoHistoryView(ByVal last As VideoHistoryObj, ByVal h As VideoHistoryObj) As Boolean
        If last.videoHistoryType <> h.videoHistoryType Then Return False
        Select Case h.videoHistoryType
            Case videoHistoryType.FOLDERS
                Return String.Equals(last.currentvnavData.category & "|" & last.currentvnavData.fpath, h.currentvnavData.category & "|" & h.currentvnavData.fpath, StringComparison.OrdinalIgnoreCase) AndAlso
                    Not IsNothing(last.vidnavigationObj) AndAlso last.vidnavigationObj.Count = h.vidnavigationObj.Count
            Case videoHistoryType.TAGCATEGORY
                Return last.idx = h.idx
            Case Else
                Return String.Equals(last.name, h.name, StringComparison.OrdinalIgnoreCase)
        End Select
    End Function

    Private Function isSameImageHistoryView(ByVal last As ImageHistoryObj, ByVal h As ImageHistoryObj) As Boolean
        If last.imageHistoryType <> h.imageHistoryType Then Return False
        Select Case h.imageHistoryType
            Case imageHistoryType.FOLDERS
                Return String.Equals(last.currentinavData.category & "|" & last.currentinavData.fpath, h.currentinavData.category & "|" & h.currentinavData.fpath, StringComparison.OrdinalIgnoreCase) AndAlso
                    Not IsNothing(last.imgnavigationObj) AndAlso last.imgnavigationObj.Count = h.imgnavigationObj.Count
            Case imageHistoryType.TAGCATEGORY
                Return last.idx = h.idx
            Case imageHistoryType.IMAGESEARCH
                Return String.Equals(last.sql, h.sql, StringComparison.OrdinalIgnoreCase) AndAlso last.page = h.page
            Case Else
                Return String.Equals(last.name, h.name, StringComparison.OrdinalIgnoreCase) AndAlso last.page = h.page
        End Select
    End Function

    ''' <summary>
    ''' A library folder was removed: the history entries showing it or a folder inside it are
    ''' dropped (the rest numbered from 0 again) and so are the navigation levels in it.
    ''' </summary>
    Public Sub removeFolderFromNavHistoryCollection(ByVal mtype As Integer, ByVal path As String)
        If IsNothing(path) OrElse path.Trim.Length = 0 Then Exit Sub
        Dim folder As String = addSlash(path)
        Dim inFolder = Function(p As String) Not IsNothing(p) AndAlso p.Trim.Length > 0 AndAlso addSlash(p.Replace(EZFP_ROOT_FOLDER, "").Replace(EZFP_MULTI_FOLDER, "")).StartsWith(folder, StringComparison.OrdinalIgnoreCase)
        Try
            If navPathMediaType(mtype) = 0 Then
                Dim kept As List(Of VideoHistoryObj) = ezfp_VideoHistoryCollection.OrderBy(Function(kvp) kvp.Key).Select(Function(kvp) kvp.Value).Where(Function(h) Not inFolder(h.currentvnavData.fpath)).ToList
                ezfp_VideoHistoryCollection.Clear()
                For i As Integer = 0 To kept.Count - 1
                    ezfp_VideoHistoryCollection.Add(i, kept(i))
                Next
                ezfp_VideoHistoryPosition = ezfp_VideoHistoryCollection.Count - 1
                For Each k As Integer In vidnavigationObj.Keys.OrderBy(Function(x) x).ToList
                    If inFolder(vidnavigationObj(k).fpath) Then
                        For j As Integer = vidnavigationObj.Count - 1 To k Step -1
                            vidnavigationObj.Remove(j)
                        Next
                        Exit For
                    End If
                Next
                If inFolder(currentvnavData.fpath) Then doClearNavigationVideoDataCache(False)
            Else
                Dim kept As List(Of ImageHistoryObj) = ezfp_ImageHistoryCollection.OrderBy(Function(kvp) kvp.Key).Select(Function(kvp) kvp.Value).Where(Function(h) Not inFolder(h.currentinavData.fpath) AndAlso Not inFolder(h.navData.key)).ToList
                ezfp_ImageHistoryCollection.Clear()
                For i As Integer = 0 To kept.Count - 1
                    ezfp_ImageHistoryCollection.Add(i, kept(i))
                Next
                ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count - 1
                For Each k As Integer In imgnavigationObj.Keys.OrderBy(Function(x) x).ToList
                    If inFolder(imgnavigationObj(k).fpath) Then
                        For j As Integer = imgnavigationObj.Count - 1 To k Step -1
                            imgnavigationObj.Remove(j)
                        Next
                        Exit For
                    End If
                Next
                If inFolder(currentinavData.fpath) Then doClearNavigationImageDataCache(False)
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

End Module
