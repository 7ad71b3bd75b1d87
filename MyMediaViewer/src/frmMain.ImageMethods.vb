' Builds thumbnail images for video and image folders, categories and tags. It also counts media
' folders and files, either on disk or in the SQL Server Compact database, finds the root folders
' and categories that stored paths belong to, and carries out category and tag menu commands.
' Every database helper opens its own SqlCeConnection, using the store connection string taken
' from the entity context `db`. Disk scans run PLINQ queries over DirectoryInfo.EnumerateFiles,
' filtered by filterFiles or filterVideoFilesForExtensionOnly. Results go back through return
' values or into shared form state: the totalRootFolders lists, g_slideshowParams and the
' selection and navigation globals.
Imports System.Data.SqlServerCe
Imports System.Globalization
Imports System.Threading
Imports HtmlAgilityPack
Imports System.IO

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen

    ''' <summary>
    ''' Reads movie rows, either from the caller's raw inSQL (no parameters are added to it) or from
    ''' all rows of categoryid whose fullpath starts with fullpath. For each row whose file exists,
    ''' it captures a frame at half the stored length and resizes it into a thumbnail. The thumbnail
    ''' is named by typ: 0 for the category, 1 for the folder, 2 for the tag. The category-name case
    ''' uses categoryid even when inSQL chose the rows. Returns True only once a thumbnail has been
    ''' written.
    ''' </summary>
    Private Function doCreateVideoFolderThumb(ByVal typ As Integer, ByVal fullpath As String, ByVal categoryid As Integer, Optional ByVal ln As String = "", Optional ByVal inSQL As String = "") As Boolean
        Dim FileToCopy As String
        Dim imageFileName As String = ""
        Dim counter As Integer = 0

        doCreateVideoFolderThumb = False

        Using conn2 As New SqlCeConnection
            ' The connection string is taken from the entity connection's underlying store
            ' connection, so this raw SqlCe command works on the same database file as `db`.
            conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            Using comm2 As New SqlCeCommand
                With comm2
                    .Connection = conn2
                    If inSQL.Trim.Length > 0 Then
                        .CommandText = inSQL
                    Else
                        .CommandText = "SELECT * FROM movies WHERE categoryid = @categoryid"
                        .Parameters.Add("@categoryid", SqlDbType.Int).Value = categoryid
                        If fullpath.Length > 0 Then
                            .CommandText &= " AND fullpath like @fullpath"
                            ' The trailing % makes the LIKE a prefix match, so videos in
                            ' subfolders of fullpath are included as well.
                            .Parameters.Add("@fullpath", SqlDbType.NVarChar, 255).Value = fullpath & "%"
                        End If
                    End If
                End With

                conn2.Open()
                Using reader As SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                    If reader.HasRows Then
                        While reader.Read
                            ' fullpath and filename are joined directly, so stored fullpath values
                            ' are expected to end with a separator. Rows whose file is missing are
                            ' skipped and do not count toward the five-try limit.
                            If System.IO.File.Exists(CStr(reader("fullpath") & reader("filename"))) Then
                                counter += 1
                                Try
                                    ' The capture point is half the stored length, rounded by CInt
                                    ' with banker's rounding. For example, 7201 gives 3600 (from
                                    ' 3600.5) and 3 gives 2. A length of 0 or 1 gives 0, so that
                                    ' row is skipped without a capture.
                                    Dim snapShotLoc As Integer = CInt(reader("length") / 2)
                                    If snapShotLoc > 0 Then
                                        ' The temporary frame is named after the row id, so
                                        ' captures for different rows never share a file.
                                        FileToCopy = LocalAppDataTempFolder & "\" & reader("id") & ".jpg"
                                        createThumbnailFromVideoByPosition(CStr(reader("fullpath") & reader("filename")), FileToCopy, snapShotLoc, 1280, 720, reader("width"), reader("height"))
                                        ' Success is judged only by whether the frame file exists,
                                        ' not by a result from the capture call.
                                        If System.IO.File.Exists(FileToCopy) Then
                                            Select Case typ
                                                Case 0
                                                    imageFileName = ensureFileNameLength(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & categoryid) & ".jpg"
                                                Case 1
                                                    ' When no name is supplied for a folder thumbnail,
                                                    ' it is derived from the stripped fullpath. ln is
                                                    ' ByVal, so the caller's value is not changed.
                                                    If ln.Length = 0 Then ln = stripCharacters(fullpath)
                                                    imageFileName = ensureFileNameLength(ezfpImageThumbFolder & "folder_vthumb_" & ln) & ".jpg"
                                                Case 2
                                                    imageFileName = ensureFileNameLength(ezfpImageThumbFolder & "tag_thumb_" & ln) & ".jpg"
                                            End Select
                                            Call ResizeImage(FileToCopy, imageFileName, 0, False, 0, 0, 0, True, 0, 0, False, Nothing, 0, 0, True, False, True, False, 360, True, False)
                                            doCreateVideoFolderThumb = True
                                            ' The temporary frame is deleted once it has been
                                            ' resized. Exit While then stops at the first
                                            ' thumbnail made.
                                            KillFiles(FileToCopy, False)
                                            Exit While
                                        End If
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                            ' Any exception for a row is swallowed, but the row still counts. So
                            ' after five existing files, each failing to give a frame, the
                            ' function gives up and returns False.
                            If counter >= 5 Then Exit While
                        End While
                    End If
                    reader.Close()
                End Using
            End Using
            conn2.Close()
        End Using

    End Function


    ''' <summary>
    ''' Looks for a picture to use as a category thumbnail (typ 0) or root-folder thumbnail (typ 1),
    ''' starting at fpath. Candidates are the immediate subfolders of fpath, with fpath itself put
    ''' first on the top-level call. Each candidate is tried in order. A folder's reserved thumbnail
    ''' name wins; otherwise the first image that passes filterFiles is used. If a folder yields
    ''' nothing, the search recurses into it. The loop stops at the first thumbnail written.
    ''' </summary>
    Private Function doCreateImageFolderThumb(ByVal typ As Integer, ByVal fpath As String, ByVal category As String, ByVal rootpath As String, Optional ByVal isrecursive As Boolean = False, Optional ByVal bypassDisplayUpdate As Boolean = False) As Boolean
        Dim op As Boolean = True
        Dim imageFileName As String = ""
        Dim db_picCount As Integer = 0
        Dim reservedThumbName As String
        Dim fpathlist As List(Of String)
        Dim counter As Integer = 0

        doCreateImageFolderThumb = False

        ' getFolderDirectoryList gives an empty list for a missing folder or any error. In that
        ' case the top-level call checks only fpath, and a recursive call checks nothing.
        fpathlist = getFolderDirectoryList(fpath)
        If Not isrecursive Then

            ' Inserting at index 0 makes fpath's own pictures win over those in its subfolders.
            If Not fpathlist.Contains(fpath) Then
                fpathlist.Insert(0, fpath)
            End If
        End If

        counter = 0
        For Each chkpath As String In fpathlist
            chkpath = addSlash(chkpath)
            db_picCount = 0
            reservedThumbName = getDefaultFolderThumbnail(chkpath, EZFP_FOLDER_THUMB)
            If reservedThumbName.Trim.Length = 0 Then
                ' The type list loses its * marks and is split on ;, so a value such as
                ' "*.jpg;*.png" becomes ".jpg" and ".png". Unlike getFolderImageCount, it is not
                ' lowercased here.
                Dim startIndex() As String = Split(EZFP_IMAGE_FILE_TYPES.Replace("*", ""), ";")
                Dim filterIndex() As String = Split(EZFP_IMAGE_FILTER, ",")
                Try
                Dim imgFiles As ParallelQuery(Of FileInfo) = New DirectoryInfo(chkpath).EnumerateFiles("*.*", SearchOption.TopDirectoryOnly).AsParallel().Where(
                                    Function(chkFile) chkFile IsNot Nothing AndAlso filterFiles(chkFile, startIndex, filterIndex)).Select(
                                    Function(chkFile) chkFile)
                ' Count runs the whole query, and ElementAtOrDefault runs it again. Because the
                ' query is AsParallel without AsOrdered, the "first" file is whichever one PLINQ
                ' yields first, not necessarily the first in directory order.
                db_picCount = imgFiles.Count()
                If db_picCount > 0 Then
                    reservedThumbName = chkpath & imgFiles.ElementAtOrDefault(0).ToString
                End If
                Catch ex As Exception
                    ' Any enumeration error, such as access denied, is treated as a folder with no
                    ' pictures, so the search moves on or recurses.
                    db_picCount = 0
                End Try
            Else
                ' A reserved thumbnail name counts as one picture without checking that the file
                ' exists.
                db_picCount = 1
                reservedThumbName = chkpath & reservedThumbName
            End If

            If db_picCount > 0 Then
                doCreateImageFolderThumb = True
                If Not System.IO.Directory.Exists(ezfpImageThumbFolder) Then Call System.IO.Directory.CreateDirectory(ezfpImageThumbFolder)

                Select Case typ
                    Case 0
                        If Not bypassDisplayUpdate Then displayStatus("Configuring: " & category & "...", False, -1, False)
                        imageFileName = ensureFileNameLength(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & getCategoryIdByName(category, 1)) & ".jpg"
                        Call ResizeImage(reservedThumbName, imageFileName, 0, False, 0, 0, 0, True, 0, 0, False, Nothing, 0, 0, True, False, True, False, 360, True, False)
                        Exit Select
                    Case 1
                        If Not bypassDisplayUpdate Then displayStatus("Configuring: " & rootpath & "...", False, -1, False)
                        ' The output is named from rootpath, not chkpath. A picture found deep in
                        ' a subfolder is therefore still saved as the root folder's thumbnail.
                        imageFileName = ensureFileNameLength(ezfpImageThumbFolder & "folder_thumb_" & stripCharacters(rootpath)) & ".jpg"
                        Call ResizeImage(reservedThumbName, imageFileName, 0, False, 0, 0, 0, True, 0, 0, False, Nothing, 0, 0, True, False, True, False, 360, True, False)
                        Exit Select
                End Select
            End If

            If Not doCreateImageFolderThumb Then
                ' The search recurses only for candidates after the first, or inside recursive
                ' calls. On the top-level call the first candidate is fpath, whose subfolders are
                ' already in the list, so recursing into it would repeat work. For example, with
                ' root R and subfolders A and B: R is checked flat, then A and B are each searched
                ' in depth if they yield nothing.
                If counter > 0 Or isrecursive Then doCreateImageFolderThumb = doCreateImageFolderThumb(typ, chkpath, category, rootpath, True, bypassDisplayUpdate)
            ElseIf doCreateImageFolderThumb = op Then
                Exit For
            End If
            If doCreateImageFolderThumb Then Exit For
            ' counter is only used to tell the first candidate from later ones.
            counter += 1
        Next

    End Function


    ''' <summary>
    ''' Returns only the immediate subdirectories as full paths. A missing folder or an exception
    ''' gives an empty list.
    ''' </summary>
    Private Function getFolderDirectoryList(ByVal fpath As String) As List(Of String)
        getFolderDirectoryList = New List(Of String)
        Try
            If Directory.Exists(fpath) Then
                getFolderDirectoryList = Directory.GetDirectories(fpath).ToList
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Leaves the function's default of 0 when the folder is missing or listing fails.
    ''' </summary>
    Private Function getFolderDirectoryCount(ByVal fpath As String) As Integer
        Try
            If Directory.Exists(fpath) Then
                getFolderDirectoryCount = getFolderDirectoryList(fpath).Count
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Counts files under fpath that pass filterFiles, using the lowercased type list and filter.
    ''' searchOpt can widen the count to all subdirectories. Any exception during the scan, for
    ''' example an inaccessible subfolder under AllDirectories, makes the result 0 rather than a
    ''' partial count.
    ''' </summary>
    Private Function getFolderImageCount(ByVal fpath As String, Optional ByVal searchOpt As IO.SearchOption = SearchOption.TopDirectoryOnly) As Integer
        Dim fcount As Integer = 0
        Dim imgFiles As ParallelQuery(Of FileInfo)

        Try

            fpath = addSlash(fpath)
            If System.IO.Directory.Exists(fpath) Then

                Dim startIndex() As String = Split(LCase(EZFP_IMAGE_FILE_TYPES).Replace("*", ""), ";")
                Dim filterIndex() As String = Split(LCase(EZFP_IMAGE_FILTER), ",")
                imgFiles = New DirectoryInfo(fpath).EnumerateFiles("*.*", searchOpt).AsParallel().Where(
                                  Function(chkFile) chkFile IsNot Nothing AndAlso filterFiles(chkFile, startIndex, filterIndex)).Select(
                                  Function(chkFile) chkFile)

                fcount = imgFiles.Count
            End If
        Catch ex As Exception

        End Try
        Return fcount
    End Function


    ''' <summary>
    ''' Counts the distinct movie folders of categoryid stored under fpath, at any depth, leaving
    ''' out fpath itself. It also fills totalFolders with those paths. totalFolders is replaced with
    ''' a new list even when the caller passes one in. On a database error the count and list
    ''' reflect only the rows read before the failure.
    ''' </summary>
    Private Function getFolderDirectoryfromDBCount(ByVal fpath As String, ByVal categoryid As Integer, Optional ByRef totalFolders As List(Of String) = Nothing) As Integer
        getFolderDirectoryfromDBCount = 0
        totalFolders = New List(Of String)
        Try
            fpath = addSlash(fpath)
            Using conn2 As New SqlCeConnection
                conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Using comm2 As New SqlCeCommand
                    With comm2
                        .Connection = conn2
                        .CommandText = "SELECT DISTINCT fullpath FROM movies where categoryid = @categoryid AND fullpath LIKE @fpath1 AND fullpath <> @fpath2"
                        .Parameters.Add("@categoryid", SqlDbType.Int).Value = categoryid
                        ' The prefix pattern uses getNativePath(fpath), while the exclusion
                        ' compares against fpath as given.
                        .Parameters.Add("@fpath1", SqlDbType.NVarChar, 255).Value = getNativePath(fpath) & "%"
                        .Parameters.Add("@fpath2", SqlDbType.NVarChar, 255).Value = fpath
                    End With
                    conn2.Open()
                    Using reader As SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                        If reader.HasRows Then
                            While reader.Read
                                getFolderDirectoryfromDBCount += 1
                                totalFolders.Add(reader("fullpath"))
                            End While
                        End If
                        reader.Close()
                    End Using
                End Using
                conn2.Close()
            End Using
        Catch ex As Exception
        End Try
        getFolderDirectoryfromDBCount = getFolderDirectoryfromDBCount
    End Function

    ''' <summary>
    ''' Counts videos either from the movies table (searchDB) or from the disk. In the database
    ''' case, TopDirectoryOnly gives an exact fullpath match. Otherwise a prefix LIKE is used: for
    ''' example, "X\" becomes "X\%" and counts all subfolders. The {0} and {1} placeholders are
    ''' passed as store-query parameters. Any error gives 0.
    ''' </summary>
    Private Function getFolderVideoCount(ByVal fpath As String, ByVal categoryid As Integer, Optional ByVal searchOpt As IO.SearchOption = SearchOption.TopDirectoryOnly, Optional ByVal searchDB As Boolean = False) As Integer
        Dim fcount As Integer = 0
        Dim imgFiles As ParallelQuery(Of FileInfo)

        Try
            fpath = addSlash(fpath)

            If searchDB Then
                fcount = db.ExecuteStoreQuery(Of Integer)("SELECT count(*) FROM movies where categoryid = {0} AND fullpath " & If(searchOpt = SearchOption.TopDirectoryOnly, "=", "LIKE") & " {1}", categoryid, fpath & If(searchOpt = SearchOption.TopDirectoryOnly, "", "%")).ElementAtOrDefault(0)
            Else

                If IO.Directory.Exists(fpath) Then

                    ' Normalises the extension list into dotted lowercase entries. For example, a
                    ' value like "mp4; .avi;MKV" becomes "mp4;avi;MKV", then ".mp4;.avi;.MKV",
                    ' then ".mp4", ".avi" and ".mkv" after lowercasing and splitting.
                    Dim startIndex() As String = Split("." & EZFP_VIDEO_FILE_TYPES.Replace(" ", "").Replace(".", "").Replace(";", ";.").ToLower(CultureInfo.InvariantCulture), ";")
                    imgFiles = New DirectoryInfo(fpath).EnumerateFiles("*.*", searchOpt).AsParallel().Where(
                                      Function(chkFile) chkFile IsNot Nothing AndAlso filterVideoFilesForExtensionOnly(chkFile, startIndex)).Select(
                                      Function(chkFile) chkFile)
                    fcount = imgFiles.Count
                End If
            End If
        Catch ex As Exception

        End Try
        Return fcount
    End Function

    ''' <summary>
    ''' Refills l_videoFolderInfo.totalRootFolders with registered video paths (mtype 0) that start
    ''' with fpath and still exist on disk, in ascending path order. The list is cleared first, so
    ''' an exception leaves it empty or partly filled, and no error is raised.
    ''' </summary>
    Private Sub doGetRootVideoFoldersFromPath(ByVal fpath As String)

        l_videoFolderInfo.totalRootFolders.Clear()
        Try
            Using conn2 As New SqlCeConnection
                conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Using comm2 As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND path LIKE @path order by path ASC", conn2)
                    comm2.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 0
                    ' fpath is used as a raw prefix, so any registered path that merely begins
                    ' with the same characters also matches.
                    comm2.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = fpath & "%"
                    conn2.Open()
                    Using reader As SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                        If reader.HasRows Then
                            While reader.Read

                                If Directory.Exists(reader("path")) Then

                                    l_videoFolderInfo.totalRootFolders.Add(reader("path"))

                                End If
                            End While
                        End If
                        reader.Close()
                    End Using
                End Using
                conn2.Close()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the picture root for a path, trying an exact fullpath match first and then a prefix
    ''' match. If several distinct roots come back, the last one read wins. With no match the path
    ''' itself is returned. Database errors are not caught here.
    ''' </summary>
    Private Function getImageRootPathByPath(ByVal path As String) As String
        getImageRootPathByPath = ""

        Using conn2 As New System.Data.SqlServerCe.SqlCeConnection
            conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            Using comm2 As New System.Data.SqlServerCe.SqlCeCommand("SELECT distinct rootpath FROM pictures WHERE fullpath = @fullpath", conn2)
                comm2.Parameters.AddWithValue("@fullpath", path)
                conn2.Open()
                Using reader2 As System.Data.SqlServerCe.SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                    If reader2.HasRows Then
                        While reader2.Read

                            getImageRootPathByPath = reader2("rootpath")

                        End While
                    End If
                    reader2.Close()
                End Using
            End Using
            conn2.Close()
        End Using
        If getImageRootPathByPath.Length = 0 Then
            Using conn2 As New System.Data.SqlServerCe.SqlCeConnection
                conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Using comm2 As New System.Data.SqlServerCe.SqlCeCommand("SELECT distinct rootpath FROM pictures WHERE fullpath like @fullpath", conn2)
                    comm2.Parameters.AddWithValue("@fullpath", path & "%")
                    conn2.Open()
                    Using reader2 As System.Data.SqlServerCe.SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                        If reader2.HasRows Then
                            While reader2.Read

                                getImageRootPathByPath = reader2("rootpath")

                            End While
                        End If
                        reader2.Close()
                    End Using
                End Using
                conn2.Close()
            End Using
        End If
        If getImageRootPathByPath.Length = 0 Then getImageRootPathByPath = path
    End Function

    ''' <summary>
    ''' Refills l_pictureFolderInfo.totalRootFolders with the picture roots for path, after removing
    ''' folder descriptor markers. An exact fullpath match is tried first and blank roots are
    ''' skipped. Only when that finds nothing does a prefix match run, and it adds roots without the
    ''' blank check. Both passes avoid duplicates.
    ''' </summary>
    Private Sub doGetRootImageFoldersFromPath(ByVal path As String)

        l_pictureFolderInfo.totalRootFolders.Clear()
        path = stripFolderDescriptors(path)

        Using conn2 As New System.Data.SqlServerCe.SqlCeConnection
            conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            Using comm2 As New System.Data.SqlServerCe.SqlCeCommand("SELECT distinct rootpath FROM pictures WHERE fullpath = @fullpath", conn2)
                comm2.Parameters.AddWithValue("@fullpath", path)
                conn2.Open()
                Using reader2 As System.Data.SqlServerCe.SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                    If reader2.HasRows Then
                        While reader2.Read

                            If reader2("rootpath").ToString.Trim.Length > 0 AndAlso Not l_pictureFolderInfo.totalRootFolders.Contains(reader2("rootpath")) Then l_pictureFolderInfo.totalRootFolders.Add(reader2("rootpath"))

                        End While
                    End If
                    reader2.Close()
                End Using
            End Using
            conn2.Close()
        End Using

        If l_pictureFolderInfo.totalRootFolders.Count = 0 Then
            Using conn2 As New System.Data.SqlServerCe.SqlCeConnection
                conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
                Using comm2 As New System.Data.SqlServerCe.SqlCeCommand("SELECT distinct rootpath FROM pictures WHERE fullpath like @fullpath", conn2)
                    comm2.Parameters.AddWithValue("@fullpath", path & "%")
                    conn2.Open()
                    Using reader2 As System.Data.SqlServerCe.SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                        If reader2.HasRows Then
                            While reader2.Read

                                If Not l_pictureFolderInfo.totalRootFolders.Contains(reader2("rootpath")) Then l_pictureFolderInfo.totalRootFolders.Add(reader2("rootpath"))

                            End While
                        End If
                        reader2.Close()
                    End Using
                End Using
                conn2.Close()
            End Using
        End If
    End Sub


    ''' <summary>
    ''' Returns the category of the first registered path of mtype that occurs anywhere in fpath,
    ''' ignoring case, or "" when none does. Multi-folder and root markers are removed first and a
    ''' trailing separator is added. Because rows are sorted by path, a parent such as "M\" sorts
    ''' before "M\Kids\", so the parent's category wins.
    ''' </summary>
    Public Function doGetCategoryFromMediaPath(ByVal fpath As String, ByVal mtype As Integer) As String
        doGetCategoryFromMediaPath = ""

        fpath = addSlash(fpath.Replace(EZFP_MULTI_FOLDER, "").Replace(EZFP_ROOT_FOLDER, ""))

        Using conn2 As New SqlCeConnection
            conn2.ConnectionString = CType(db.Connection, System.Data.EntityClient.EntityConnection).StoreConnection.ConnectionString
            Using comm2 As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype order by path ASC", conn2)
                comm2.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = mtype
                conn2.Open()
                Using reader As SqlCeDataReader = comm2.ExecuteResultSet(ResultSetOptions.Scrollable)
                    If reader.HasRows Then
                        While reader.Read

                            If LCase(fpath).Contains(LCase(reader("path"))) Then doGetCategoryFromMediaPath = getCategoryNameById(reader("categoryid")) : Exit While

                        End While
                    End If
                    reader.Close()
                End Using
            End Using
            conn2.Close()
        End Using
    End Function

    ''' <summary>
    ''' catnum is 1-based; it is shifted to a 0-based index to look up the video category name. Only
    ''' commands 1, 3, 4 and 5 do anything. Command 5 clears the folder selection before navigating
    ''' to the category.
    ''' </summary>
    Public Sub doVideoCategoryOptions(ByVal cmd As Integer, ByVal catnum As Integer)
        Dim category As String = getMediaFolderCategoryByIdx(catnum - 1, 0)
        Select Case cmd
            Case 1 'category info
                showMovieInfoDialog("", False, False, False, False, catnum, 0, -1, -1, "", -1, False)
            Case 2
                ' Nothing
            Case 3

                doShowCategory(category)

            Case 4

                setCurrentVideoCategory(category, catnum)

            Case 5

                displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
                g_selectedVideoFolders.Clear()
                doMovieNavigate(50, category)
        End Select
    End Sub

    ''' <summary>
    ''' Image version of the category menu. Command 2 starts a slideshow of the whole category (cmd
    ''' 7, empty path). Command 5 resets the folder selection and filters, sets the navigation
    ''' category and key 2002, then enables tmrNavImages instead of navigating directly.
    ''' </summary>
    Public Sub doImageCategoryOptions(ByVal cmd As Integer, ByVal catnum As Integer)

        Dim category As String = getMediaFolderCategoryByIdx(catnum - 1, 1)
        Select Case cmd
            Case 1 'category info
                showPictureInfoDialog(catnum, 0, -1)
            Case 2
                g_slideshowParams.cmd = 7
                g_slideshowParams.fpath = ""
                g_slideshowParams.category = category
                g_slideshowParams.totalcnt = 0
                doSlideshow()

            Case 3

                doShowCategory(category)

            Case 4

                setCurrentCategory(category, catnum)

            Case 5

                displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
                g_selectedImageFolders.Clear()
                g_ezfp_imagefolder_filters.hasFilters = False
                currentinavData.category = category
                gCategory = category
                ezfpImageNavigationData.key = 2002
                tmrNavImages.Enabled = True

        End Select
    End Sub
    ''' <summary>
    ''' Chooses the slideshow mode before a slideshow starts. If filters are active and nothing is
    ''' selected, all folders are selected first. With no selection, the favorite and quick-access
    ''' categories use 9, and other categories use 7 for one navigation item or 9 for more. With
    ''' zero items the previous cmd is kept. A positive cmd argument always overrides the choice.
    ''' </summary>
    Private Sub doPopulateSelectedFolderParams(Optional ByVal cmd As Integer = 0)
        If g_ezfp_imagefolder_filters.hasFilters And g_selectedImageFolders.Count = 0 Then doSelectAllImageFolders()
        If g_selectedImageFolders.Count = 0 Then
            If currentinavData.category.Equals(EZFP_FAVORITE_FOLDERS) Or currentinavData.category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                g_slideshowParams.cmd = 9
            Else
                Select Case imgnavigationObj.Count
                    Case 1
                        g_slideshowParams.cmd = 7
                    Case Is > 1
                        g_slideshowParams.cmd = 9
                End Select
            End If
        Else
            g_slideshowParams.cmd = 9
        End If
        If cmd > 0 Then g_slideshowParams.cmd = cmd
        g_slideshowParams.fpath = ""
        g_slideshowParams.category = currentinavData.category
        g_slideshowParams.totalcnt = 0
    End Sub

    ''' <summary>
    ''' Handles tag menu commands. Commands 2, 3 and 6 flip checkboxes on frmSettings. Commands 4, 5
    ''' and 7 act on the tag at tagitemidx, so callers must pass a valid index for them.
    ''' </summary>
    Public Sub doImageTagCategoryOptions(ByVal cmd As Integer, Optional ByVal tagcategoryidx As Integer = -1, Optional ByVal tagitemidx As Integer = -1)

        Select Case cmd
            Case 1 ' clear selected category tag filters
                doClearAllSelectedImageTagCategories(False, False)
            Case 2

                frmSettings.chkClipImageTagCategoryThumbnail.Checked = Not frmSettings.chkClipImageTagCategoryThumbnail.Checked

            Case 3

                frmSettings.chkShowImageTagCategoryCounts.Checked = Not frmSettings.chkShowImageTagCategoryCounts.Checked

            Case 4
                ' The selection id is the stripped tag name plus "_td"; it is set before the
                ' search runs.
                selectImageTagByID = stripCharacters(g_ImageTagCategory(tagitemidx)) & "_td"
                currentImageTagPosition = tagitemidx
                doAdvancedQuickTagSearch(g_ImageTagCategory(tagitemidx))
            Case 5
                ' Command 5 toggles the tag's membership in the selected set, then redraws the
                ' header to show the change.
                If g_selectedImageTagCategories.Contains(tagitemidx) Then
                    g_selectedImageTagCategories.Remove(tagitemidx)
                Else
                    g_selectedImageTagCategories.Add(tagitemidx)
                End If
                toggleHeaderImageTagSelectedDisplay()
            Case 6
                frmSettings.chkAutoGenTagThumbnail.Checked = Not frmSettings.chkAutoGenTagThumbnail.Checked

            Case 7
                currentImageTagPosition = tagitemidx
                doShowTagInfoWrapper()
        End Select

    End Sub

End Class
