' Moves a media folder's database records from an old path to a new path. For videos and pictures
' this covers rows in the paths table, the media rows under the folder, and quick-access folders;
' for pictures it also covers favorites, keyword entries, cached folder data and the folder
' thumbnail files on disk. Each update first stops the matching background folder-count process.
' It then rewrites paths rows through an updatable SQL CE result set opened on the entity
' context's store connection string, optionally registers the new path as a root, and finally
' refreshes the tree and path lists unless running as folder maintenance. Both paths are expected
' to end with a slash so that LIKE prefix matching and text replacement line up. The
' duplicate-cleanup helpers keep the lowest-ID row for each fullpath and filename pair, merge tags
' into it and delete the rest.
Imports System.Data.SqlServerCe
Imports System.Data.EntityClient
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports System.IO
Imports Microsoft.VisualBasic.Devices
Imports Microsoft.Win32
Imports MyMediaViewer.frmFolderBrowser
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports MadMilkman.Ini
Imports Ionic
Imports System.Text.RegularExpressions.Regex
Imports HtmlAgilityPack
Imports Newtonsoft.Json


Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    ''' <summary>
    ''' The optional flags let callers suppress dialogs, continue when the new path already exists
    ''' (merging into it), skip rewriting paths rows, skip registering the new root, and skip the
    ''' final flag and list refresh during folder maintenance.
    ''' </summary>
    Public Sub doUpdateVideoFolderPath(oldPath As String, newPath As String, Optional bypassUINotice As Boolean = False, Optional bypassNewPathCheck As Boolean = False, Optional updateVideosOnly As Boolean = False, Optional bypassNewPathCreation As Boolean = False, Optional isFolderMaintenance As Boolean = False)

        ' notes: oldPath & newPath must end with slash

        frmMain.doStopFolderVideoCountBackgroundProcess()

        ' Check if path already exists in db
        Dim newPathExists As Boolean = False

        ' The existence check opens its own SqlCeConnection from the entity connection's store
        ' connection string, so it reads the same database file that db uses.
        Using conn As New SqlCeConnection
            conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND path = @path", conn)
                cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = CInt(mediaTypes.video)
                cmd.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = newPath
                conn.Open()
                ' Only HasRows is consulted, so any row with exactly this path and the video type
                ' counts as existing.
                Using rs As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                    If rs.HasRows Then
                        newPathExists = True
                    End If
                    rs.Close()
                End Using
            End Using
            conn.Close()
        End Using

        ' Without bypassNewPathCheck, an existing target path aborts before anything is changed;
        ' with it, the run continues and merges the old folder into the existing one.
        If newPathExists And bypassNewPathCheck = False Then
            If bypassUINotice = False Then
                frmEZFPMessageBox.showEZFPMsgBox("Video Path <b>'" & newPath & "'</b> already exists!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            End If
            Exit Sub
        End If

        If bypassUINotice = False Then
            showCursor(1)
        End If

        If updateVideosOnly = False Then
            ' When merging, the old paths row is deleted instead of renamed, so the rename does
            ' not leave a second row carrying the new path.
            If newPathExists Then
                ExecSQL("DELETE FROM paths WHERE mtype = {0} AND path = {1}", CInt(mediaTypes.video), oldPath)
            Else
                Using conn As New SqlCeConnection
                    conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
                    Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND path like @path", conn)
                        cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = CInt(mediaTypes.video)
                        ' The trailing "%" makes the LIKE match the folder's own row and every
                        ' subfolder row; for example, with "D:\Movies\" to "E:\Films\", the row
                        ' "D:\Movies\Kids\" becomes "E:\Films\Kids\".
                        cmd.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = oldPath & "%"
                        conn.Open()
                        Using rs As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable Or ResultSetOptions.Scrollable)
                            If rs.HasRows Then
                                While rs.Read()
                                    ' CompareMethod.Text makes the replacement case-insensitive,
                                    ' so a stored "d:\movies\kids\" is still rewritten; Replace
                                    ' changes every occurrence of oldPath in the value, not only
                                    ' the prefix.
                                    rs.SetValue(rs.GetOrdinal("path"), (Microsoft.VisualBasic.Strings.Replace(rs("path").ToString(), oldPath, newPath,,, CompareMethod.Text)))
                                    rs.Update()
                                    ' During folder maintenance, a renamed row already carries the
                                    ' new path, so registering a new root below is skipped; the
                                    ' parameter is ByVal, so the change stays inside this call.
                                    If isFolderMaintenance Then
                                        bypassNewPathCreation = True
                                    End If
                                End While
                            End If
                            rs.Close()
                        End Using
                    End Using
                    conn.Close()
                End Using
            End If
        End If

        If bypassNewPathCreation = False Then
            ' The new root is checked and added under mediaTypes.movie.
            If doesMediaPathExist(newPath, mediaTypes.movie, "") = False Then doAddMediaPath(newPath, mediaTypes.movie, -1, "", "", False, False, False, False)
        End If

        ' The video rows themselves are moved even when updateVideosOnly skipped the paths table.
        doUpdateVideoPath(oldPath, newPath, -1)

        ' Quick-access image folders receive the same old and new pair as the video folder.
        frmMain.doUpdateQAImageFolders(oldPath, newPath)

        frmMain.displayStatus("", False, -1, False)

        If bypassUINotice = False Then
            selectFolderNodeByText(newPath, "", mediaTypes.movie)
            showCursor(0)
            frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

        ' The updated flag and the movie path list refresh happen only outside folder maintenance.
        If isFolderMaintenance = False Then
            moviePathsUpdated = True
            refreshPaths(2, False) 'Movies
            showCursor(0)
        End If
    End Sub


    ''' <summary>
    ''' Rewrites the picture paths rows, then collects every distinct picture folder at or below
    ''' oldPath, moves each folder's rows, keywords and cache entries, renames thumbnails, and
    ''' finally removes duplicates under the new path; unlike the video update, there is no check
    ''' for an existing target.
    ''' </summary>
    Public Sub doUpdateImageFolderPath(oldPath As String, newPath As String, Optional bypassUINotice As Boolean = False, Optional bypassNewPathCreation As Boolean = False, Optional isFolderMaintenance As Boolean = False)

        ' notes: oldPath & newPath must end with slash
        frmMain.doStopFolderImageCountBackgroundProcess()

        ' The background thumbnail process is stopped before the thumbnail files are renamed
        ' further down.
        stopBackgroundThumbnailProcess(False, False)

        If bypassUINotice = False Then
            showCursor(1)
        End If

        ' Update images
        Dim imagesToUpdate As New List(Of String)
        ' Seeding the list with oldPath makes the root folder itself processed, and the Contains
        ' checks below keep every folder in the list only once.
        imagesToUpdate.Add(oldPath)

        'Update Paths table
        Using conn As New SqlCeConnection
            conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND path like @path", conn)
                cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = CInt(mediaTypes.pictures)
                cmd.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = oldPath & "%"
                conn.Open()
                Using rs As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable Or ResultSetOptions.Scrollable)
                    If rs.HasRows Then
                        While rs.Read()
                            rs.SetValue(rs.GetOrdinal("path"), (Microsoft.VisualBasic.Strings.Replace(rs("path").ToString(), oldPath, newPath,,, CompareMethod.Text)))
                            rs.Update()
                            If isFolderMaintenance Then
                                bypassNewPathCreation = True
                            End If
                        End While
                    End If
                    rs.Close()
                End Using
            End Using
            conn.Close()
        End Using

        ' Get all images matching path then compile a unique list of all folders
        Using conn As New SqlCeConnection
            conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            Using cmd As New SqlCeCommand("SELECT DISTINCT fullpath FROM pictures WHERE fullpath like @fullpath", conn)
                ' On Linux a subfolder is stored natively below the folder ("/Pics/Garden/pond\" under
                ' "/Pics/Garden\"), so the prefix is matched without its "\" and checked below.
                cmd.Parameters.Add("@fullpath", SqlDbType.NVarChar, 300).Value = removeSlash(oldPath) & "%"
                conn.Open()
                Using rs As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)
                    If rs.HasRows Then
                        While rs.Read()
                            ' The comparison uses the native form of both paths and ignores case.
                            ' It keeps only folders at or below oldPath and drops rows that the
                            ' trimmed LIKE also returns, such as a sibling "/Pics/Garden2\"
                            ' matched by "/Pics/Garden%".
                            If imagesToUpdate.Contains(rs("fullpath").ToString()) = False AndAlso getNativePath(rs("fullpath").ToString()).StartsWith(getNativePath(oldPath), StringComparison.OrdinalIgnoreCase) Then
                                imagesToUpdate.Add(rs("fullpath").ToString())
                            End If
                        End While
                    End If
                    rs.Close()
                End Using
            End Using
            conn.Close()
        End Using

        ' Add final category path to paths table
        If bypassNewPathCreation = False Then
            If doesMediaPathExist(newPath, mediaTypes.picture, "") = False Then doAddMediaPath(newPath, mediaTypes.picture, -1, "", "", False, False, False, False)
        End If

        ' Update all image folders
        For Each folder In imagesToUpdate
            ' Get updated folder path
            Dim folderToUpdate As String = Microsoft.VisualBasic.Strings.Replace(folder.ToString(), oldPath, newPath,,, CompareMethod.Text)
            ' If the plain replace changed nothing, the folder is stored in native form, so the
            ' native forms of the old and new paths are swapped instead.
            If folderToUpdate = folder Then folderToUpdate = Microsoft.VisualBasic.Strings.Replace(folder.ToString(), getNativePath(oldPath), getNativePath(newPath),,, CompareMethod.Text)

            Dim oFolder As String = folder.ToString()

            frmMain.displayStatus("Updating: " & folder, False, -1, False)

            ' Update QA folders
            frmMain.updateFavoriteFolders(mediaTypes.picture, oFolder, folderToUpdate, 1)
            frmMain.doUpdateQAImageFolders(oFolder, folderToUpdate)

            ' Update pictures table
            ExecSQL("UPDATE pictures set fullpath = {0}, rootpath = {1} WHERE fullpath = {2}", folderToUpdate, newPath, oFolder)

            ' Remove from local cache
            removeImageFolderFromCache(oFolder)

            ' Update Keywords
            ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}", EZFP_CONTENT_FOLDER & folderToUpdate, EZFP_CONTENT_FOLDER & oFolder, mediaTypes.imagefolder)
            ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}", EZFP_CONTENT_MULTIPLEFOLDERS & folderToUpdate, EZFP_CONTENT_MULTIPLEFOLDERS & oFolder, mediaTypes.multifolder)
        Next

        ' Update thumbs
        doRenameFolderThumbnails(mediaTypes.picture, oldPath, newPath)

        ' Delete duplicate and incomplete images
        removeDuplicateImagesFromDBByPath(newPath)

        If bypassUINotice = False Then
            selectFolderNodeByText(newPath, "", mediaTypes.picture)
            frmMain.displayStatus("", False, -1, False)
            showCursor(0)
            frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

        ' Outside folder maintenance, the flag is set, the image path list is refreshed and the
        ' database connection state is saved.
        If isFolderMaintenance = False Then
            picCatsUpdated = True
            refreshPaths(3, False) 'Images
            saveDBConn(True, False, False, False)
        End If

    End Sub

    ''' <summary>
    ''' Chooses one of three modes in updateUsingCats. Mode 1 applies when an exact paths row
    ''' exists: it is renamed, its category IDs are collected, and the pictures in those categories
    ''' under oldPath are gathered. Mode 2 applies when that finds nothing and a wildcard paths
    ''' query does. Mode 0 applies otherwise and updates only the root folder.
    ''' </summary>
    Sub doUpdateImageFolderPathOLD(oldPath As String, newPath As String, Optional bypassUINotice As Boolean = False, Optional bypassNewPathCreation As Boolean = False)
        ' notes: oldPath & newPath must end with slash

        frmMain.doStopFolderImageCountBackgroundProcess()

        stopBackgroundThumbnailProcess(False, False)

        If bypassUINotice = False Then
            showCursor(1)
        End If

        Dim picCats As New List(Of Integer)
        Dim imagesToUpdate As New List(Of String)
        Dim updateUsingCats As Integer = 0
        imagesToUpdate.Add(oldPath)


        'Update Paths table
        Using conn As New SqlCeConnection
            conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND path = @path", conn)
                cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = CInt(mediaTypes.picture)
                cmd.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = oldPath
                conn.Open()
                Using rs As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable Or ResultSetOptions.Scrollable)
                    If rs.HasRows Then
                        updateUsingCats = 1
                        While rs.Read()
                            rs.SetValue(rs.GetOrdinal("path"), newPath)
                            rs.Update()
                            ' Category IDs are collected once each and later drive the
                            ' per-category picture query.
                            If picCats.Contains(rs("categoryid")) = False Then
                                picCats.Add(rs("categoryid"))
                            End If
                        End While
                    End If
                    rs.Close()
                End Using
            End Using
            conn.Close()
        End Using


        For Each cat In picCats
            ' The category ID is concatenated into the SQL text while the path goes in as
            ' parameter {0}; Distinct removes repeated folders before merging into imagesToUpdate.
            Dim imgList As List(Of String) = (From p In db.ExecuteStoreQuery(Of String)("SELECT fullpath FROM pictures WHERE categoryid = " & cat & " and fullpath like {0}", oldPath & "%") Select p).Distinct.ToList

            If imgList.Count > 0 Then
                For Each l As String In imgList
                    If imagesToUpdate.Contains(l.ToString) = False Then
                        imagesToUpdate.Add(l.ToString)
                    End If
                Next
            End If
            imgList = Nothing
        Next

        ' A count of 1 means only the seeded oldPath is present, so with no exact paths row the
        ' wildcard paths query is tried next.
        If imagesToUpdate.Count = 1 And updateUsingCats = 0 Then
            'Still no luck, query Paths table
            Using conn As New SqlCeConnection
                conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
                Using cmd As New SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND path like @path", conn)
                    cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = CInt(mediaTypes.picture)
                    cmd.Parameters.Add("@path", SqlDbType.NVarChar, 300).Value = oldPath & "%"
                    conn.Open()
                    Using rs As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable Or ResultSetOptions.Scrollable)
                        If rs.HasRows Then
                            updateUsingCats = 2
                            While rs.Read()
                                ' In mode 2 the folder list comes from the paths rows themselves,
                                ' and each old value is captured before the row is rewritten.
                                If imagesToUpdate.Contains(rs("path")) = False Then imagesToUpdate.Add(rs("path"))
                                rs.SetValue(rs.GetOrdinal("path"), (Microsoft.VisualBasic.Strings.Replace(rs("path").ToString(), oldPath, newPath,,, CompareMethod.Text)))
                                rs.Update()
                            End While
                        End If
                        rs.Close()
                    End Using
                End Using
                conn.Close()
            End Using
        End If

        If bypassNewPathCreation = False Then
            If doesMediaPathExist(newPath, mediaTypes.picture, "") = False Then doAddMediaPath(newPath, mediaTypes.picture, -1, "", "", False, False, False, False)
        End If

        For Each k In imagesToUpdate
            Dim path As String = Microsoft.VisualBasic.Strings.Replace(k.ToString(), oldPath, newPath,,, CompareMethod.Text)

            Dim oFolder As String = k.ToString()

            frmMain.displayStatus("Updating: " & k, False, -1, False)

            frmMain.updateFavoriteFolders(mediaTypes.picture, oFolder, path, 1)
            frmMain.doUpdateQAImageFolders(oFolder, path)

            ' Mode 0 changes only fullpath, mode 1 sets rootpath to the new root, and mode 2 sets
            ' rootpath to each folder's own new path.
            Select Case updateUsingCats
                Case 0 'update by insert path
                    ExecSQL("UPDATE pictures set fullpath = {0} WHERE fullpath = {1}", path, oFolder)
                Case 1 'update using categoryid
                    ExecSQL("UPDATE pictures set fullpath = {0}, rootpath = {1} WHERE fullpath = {2}", path, newPath, oFolder)
                Case 2 'update by wildcard path
                    ExecSQL("UPDATE pictures set fullpath = {0}, rootpath = {1} WHERE fullpath = {2}", path, path, oFolder)
            End Select

            ' Thumbnails are renamed per folder here, using each folder's own old and new strings.
            doRenameFolderThumbnails(mediaTypes.picture, oFolder, path)

            ' The folder-count cache key is the lowercased stripped folder plus "_td"; removing it
            ' drops the stored count for the old folder name.
            Dim gd As String = LCase(stripCharacters(k)) & "_td"
            If g_imgFolderCount.ContainsKey(gd) Then g_imgFolderCount.Remove(gd)

            ' Update keywords
            ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}", EZFP_CONTENT_FOLDER & path, EZFP_CONTENT_FOLDER & oFolder, mediaTypes.imagefolder)
            ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}", EZFP_CONTENT_MULTIPLEFOLDERS & path, EZFP_CONTENT_MULTIPLEFOLDERS & oFolder, mediaTypes.multifolder)

            ' Duplicates are removed per moved folder, inside the loop.
            removeDuplicateImagesFromDBByPath(path)

        Next

        picCatsUpdated = True

        If bypassUINotice = False Then
            selectFolderNodeByText(newPath, "", mediaTypes.picture)
            frmMain.displayStatus("", False, -1, False)
            showCursor(0)
            frmEZFPMessageBox.showEZFPMsgBox("Done", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If

        refreshPaths(3, False) 'Images
        saveDBConn(True, False, False, False)
    End Sub

    ''' <summary>
    ''' Thumbnail file names embed the lowercased, stripped folder path after a prefix
    ''' ("folder_vthumb_" for movies, "folder_thumb_" otherwise). Every .gif and .jpg file starting
    ''' with the old form is renamed by replacing it with the new form. The ByRef parameters are
    ''' read only.
    ''' </summary>
    Private Sub doRenameFolderThumbnails(mtype As mediaTypes, ByRef _oldPath As String, ByRef _newPath As String)
        ' rename all thumbnails with oldPath to newPath
        Dim oldPath As String = LCase(stripCharacters(_oldPath))
        Dim newPath As String = LCase(stripCharacters(_newPath))

        Dim a As String = ""
        Dim thumbPath As String = If(mtype = mediaTypes.movie, "folder_vthumb_", "folder_thumb_")
        Dim ext() As String = Split("gif:jpg", ":")

        Try
            For Each _ext As String In ext
                ' Dir returns only a file name, so full paths are rebuilt with
                ' ezfpImageThumbFolder; each call with a pattern starts a new enumeration.
                a = Dir(ezfpImageThumbFolder & thumbPath & oldPath & "*." & _ext, FileAttribute.Normal)

                If Not IsNothing(a) Then
                    Do While a.Length > 0
                        ' Any file already at the target name is deleted first, because File.Move
                        ' throws when the destination exists.
                        KillFiles(ezfpImageThumbFolder & a.Replace(oldPath, newPath), False)

                        File.Move(ezfpImageThumbFolder & a, ezfpImageThumbFolder & a.Replace(oldPath, newPath))

                        ' Dir() without arguments returns the next match of the current pattern,
                        ' or an empty string when none remain.
                        a = Dir()

                        If IsNothing(a) Then
                            Exit Do
                        End If
                    Loop
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Scans every picture whose fullpath starts with path. For each row not yet handled, it looks
    ''' up all rows with the same fullpath and filename. The current row is kept, the others are
    ''' queued for deletion, and tags are combined into the kept row.
    ''' </summary>
    Private Sub removeDuplicateImagesFromDBByPath(path As String)
        ' remove any duplicate or incompete images in database by Filter Path

        Dim photoList As New List(Of Integer)
        Dim photoDeleteList As New List(Of Integer)

        Using conn As New SqlCeConnection
            conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            ' Ordering by ascending ID makes the lowest ID of each fullpath and filename pair the
            ' first one seen, and so the one kept.
            Using cmd As New SqlCeCommand("SELECT * FROM pictures WHERE fullpath LIKE @fullpath ORDER BY ID ASC", conn)
                cmd.Parameters.Add("@fullpath", SqlDbType.NVarChar, 300).Value = path & "%"
                conn.Open()
                Using rs As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable Or ResultSetOptions.Scrollable)
                    If rs.HasRows Then
                        While rs.Read()
                            ' photoList holds every ID already handled, as a keeper or as a
                            ' duplicate, so a queued duplicate is never examined later as a
                            ' keeper.
                            If photoList.Contains(rs("id")) = False Then
                                photoList.Add(rs("id"))

                                Dim dupPhotos As List(Of pictures) = getImagesBySQLHelper("SELECT * FROM pictures WHERE fullpath = {0} AND filename = {1}", rs("fullpath"), rs("filename"))

                                ' Example: IDs 5, 9 and 12 share a pair. At row 5, IDs 9 and 12 go
                                ' into both lists and their tags are merged into 5. Rows 9 and 12
                                ' are then skipped, and both are deleted after the scan.
                                If dupPhotos.Count > 1 Then

                                    For Each p As pictures In dupPhotos
                                        If p.ID <> rs("id") Then
                                            If photoList.Contains(p.ID) = False Then
                                                photoList.Add(p.ID)
                                            End If
                                            If photoDeleteList.Contains(p.ID) = False Then
                                                photoDeleteList.Add(p.ID)
                                            End If
                                        End If
                                    Next

                                    ' The whole duplicate list, including the kept row, is passed
                                    ' together with the ID to keep.
                                    frmMain.combineTagsForDuplicateImages(dupPhotos, rs("id"), False)
                                End If
                            End If
                        End While
                    End If
                    rs.Close()
                End Using
            End Using
            conn.Close()
        End Using

        ' Deletion runs only after the result set and its connection are closed.
        If photoDeleteList.Count > 0 Then
            For Each p In photoDeleteList
                ExecSQL("DELETE pictures WHERE ID = {0}", p)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Applies the same keep-lowest-ID scan to the movies table, merging tags into the kept video
    ''' and deleting the other copies.
    ''' </summary>
    Private Sub removeDuplicateVideosFromDBByPath(path As String)
        ' remove any duplicate or incompete videos in database by Filter Path

        Dim photoList As New List(Of Integer)
        Dim photoDeleteList As New List(Of Integer)

        Using conn As New SqlCeConnection
            conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            Using cmd As New SqlCeCommand("SELECT * FROM movies WHERE fullpath LIKE @fullpath ORDER BY ID ASC", conn)
                cmd.Parameters.Add("@fullpath", SqlDbType.NVarChar, 300).Value = path & "%"
                conn.Open()
                Using rs As SqlCeResultSet = cmd.ExecuteResultSet(ResultSetOptions.Updatable Or ResultSetOptions.Scrollable)
                    If rs.HasRows Then
                        While rs.Read()
                            If photoList.Contains(rs("id")) = False Then
                                photoList.Add(rs("id"))

                                Dim vCmd As String = "SELECT * FROM movies WHERE fullpath = {0} AND filename = {1}"

                                Dim dupVideos As List(Of movies) = getVideosBySQLHelper(vCmd, rs("fullpath"), rs("filename"))

                                If dupVideos.Count > 1 Then

                                    For Each p As movies In dupVideos
                                        If p.ID <> rs("id") Then
                                            If photoList.Contains(p.ID) = False Then
                                                photoList.Add(p.ID)
                                            End If
                                            If photoDeleteList.Contains(p.ID) = False Then
                                                photoDeleteList.Add(p.ID)
                                            End If
                                        End If
                                    Next

                                    frmMain.combineTagsForDuplicateVideos(dupVideos, rs("id"), False)
                                End If
                            End If
                        End While
                    End If
                    rs.Close()
                End Using
            End Using
            conn.Close()
        End Using

        If photoDeleteList.Count > 0 Then
            For Each p In photoDeleteList
                ExecSQL("DELETE movies WHERE ID = {0}", p)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the folder prompt for oldPath without its slash, reads the chosen folder from the
    ''' browser form's text box and, after a Yes confirmation, moves the image folder.
    ''' </summary>
    Sub updatePicturePath(oldPath As String)
        If doPromptUpdateFolderSelection(removeSlash(oldPath), mediaTypes.picture) = Windows.Forms.DialogResult.OK Then

            Dim newFolder As String = frmFolderBrowser.txtSelectedFolder.Text

            ' An empty selection ends without changes; otherwise the slash that
            ' doUpdateImageFolderPath requires is added.
            If newFolder <> "" Then
                newFolder = addSlash(newFolder)

                If frmEZFPMessageBox.showEZFPMsgBox("Old path: <b>" & removeSlash(oldPath) & "</b>" & vbNewLine & "New path: <b>" & removeSlash(newFolder) & "</b>" & vbNewLine & vbNewLine & "Update image path?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
                    doUpdateImageFolderPath(oldPath, newFolder)
                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Returns two line breaks in both cases; when deleteContent is True it also sets the global
    ''' EZFP_IS_DELETE_MEDIA flag before returning.
    ''' </summary>
    Private Function getFolderCategoryNoteMessage(Optional ByRef deleteContent As Boolean = False) As String

        If deleteContent Then
            EZFP_IS_DELETE_MEDIA = True
            Return vbNewLine & vbNewLine
        End If
        Return vbNewLine & vbNewLine
    End Function


End Class
