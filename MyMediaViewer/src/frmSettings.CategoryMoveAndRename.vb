' Reassigns media folders between video and image categories, renames categories, and rewrites
' stored video paths when a folder moves. Throughout, the database, the shared folder caches and
' the main form's collections are kept in step. The move functions get the target name from the
' caller or an input box. They then update the paths and media tables by folder prefix, copy a
' folder thumbnail to the new category, drop stale cache entries, and delete the old category once
' no path refers to it. The rename functions change the category row and its keyword row, push the
' new name into frmMain's current and favorite folder lists, and then invalidate the cache.
' doUpdateVideoPath walks matching movie rows through an updatable result set, rewriting each full
' path and thumbnail name, and runs folder-level updates once per distinct folder.
Imports VB = Microsoft.VisualBasic
Imports HtmlAgilityPack
Imports System.IO
Imports System.Windows
Imports System.Net.Mail
Imports System.Data.SqlServerCe

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

#Region " Folder Treeview Update Functions "

    ''' <summary>
    ''' Returns True only when a non-blank category name was obtained and the move was carried out;
    ''' a cancelled or blank prompt changes nothing and returns False. innewCategory is both input
    ''' and output: when it is non-empty the prompt is skipped, and on success it receives the
    ''' chosen name, so a caller moving several folders can pass the first answer into the later
    ''' calls.
    ''' </summary>
    Public Function moveVideoPathToNewCategory(ByVal path As String, ByVal oldCategory As String, Optional ByVal multipleFolders As Boolean = False, Optional ByRef innewCategory As String = "", Optional ByVal bypassPathRefresh As Boolean = False) As Boolean

        Dim result As Boolean = False

        'populate category combo from treeview
        Dim catListIni As String = ""

        ' existingcats collects lowercase category names and later decides whether the target
        ' category must be created. catListIni gets every category except the current one,
        ' comma-separated, to fill the input box's combo list.
        Dim existingcats As New VB.Collection
        For Each cat In gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList
            If Not existingcats.Contains(cat.Key) Then
                existingcats.Add(LCase(cat.Key), LCase(cat.Key))
            End If
            If Not oldCategory.Equals(cat.Key) Then
                If catListIni.Length > 0 Then
                    catListIni &= ","
                End If
                catListIni &= cat.Key
            End If
        Next

        ' Reduces the path to its last folder name, used as the combo's default text. For
        ' "D:\Movies\Nature\" the trailing slash is dropped, InStrRev returns the 1-based position
        ' 10 of the last "\", and since Substring is 0-based, Substring(10) yields "Nature".
        Dim path2 As String = path
        If path2.EndsWith("\") Then
            path2 = path2.Substring(0, path2.Length - 1)
        End If
        If path2.Contains("\") Then
            path2 = path2.Substring(InStrRev(path2, "\"))
        End If

        ' The list and default text are handed to frmEZFPMessageBox here, ahead of the input box
        ' that is shown below when no name was passed in.
        frmEZFPMessageBox.doIniComboSelect(catListIni, path2, True)

        Dim newCategory As String = ""

        If innewCategory.Length > 0 Then
            newCategory = innewCategory
        Else
            newCategory = frmEZFPMessageBox.showEZFPInputBox("Category: <b>" & oldCategory & "</b>" & vbCrLf & vbCrLf & "Folder: <b>" & path & "</b>" & vbCrLf & vbCrLf & "Assign " & If(multipleFolders, "these folders", "this folder") & " to a video category or type in a new category name" & vbCrLf, "Assign video category",
                                                               path2, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, True, False, Nothing, 0, True, 0, False, 0, Nothing, False, False, "", "", False)
        End If

        ' Only a blank or whitespace answer counts as cancel; the name itself is used untrimmed
        ' from here on.
        If newCategory.Trim.Length > 0 Then
            frmMain.displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

            innewCategory = newCategory
            result = True

            moviePathsUpdated = True

            ' Each target name is recorded under its lowercase key, so the first spelling is kept
            ' if the same name arrives again in another case.
            If Not newVideoCategories.ContainsKey(LCase(newCategory)) Then
                newVideoCategories.Add(LCase(newCategory), newCategory)
            End If

            ' The category row is created only when no existing category matches the lowercase
            ' name, and this happens before its ID is looked up below.
            If Not existingcats.Contains(LCase(newCategory)) Then
                doAddMediaCategory(newCategory, mediaTypes.movie)
            End If

            ' The second argument 0 selects video categories, matching mtype 0 in the paths
            ' update; the image version uses 1 in both places.
            Dim catid As Integer = getCategoryIdByName(newCategory, 0)
            Dim oldcatid As Integer = getCategoryIdByName(oldCategory, 0)

            Dim rowsUpdated As Integer

            ' Moves every paths row of the old category whose path starts with this folder,
            ' subfolders included. escapeLikePattern guards LIKE wildcards in the folder name with
            ' '!' as the escape character, and the appended "%" matches any tail. If no row moved,
            ' the folder had no paths row of its own under the old category, so it is added under
            ' the new one.
            rowsUpdated = ExecSQL("UPDATE paths SET categoryid = {0} WHERE categoryid = {1} AND mtype = {2} AND path like {3} ESCAPE '!'",
                                  {catid, oldcatid, 0, escapeLikePattern(path) & "%"})
            If rowsUpdated = 0 Then
                'add path
                doAddMoviePath(path, newCategory, False, True, False)
            End If

            ' Movies are matched the same way by fullpath prefix, so files in subfolders follow
            ' the folder into the new category.
            rowsUpdated = ExecSQL("UPDATE movies SET categoryid = {0} WHERE categoryid = {1} AND fullpath like {2} ESCAPE '!'",
                                  {catid, oldcatid, escapeLikePattern(path) & "%"})

            moveFolderThumbnailToCategory(path, catid)

            ' Cache entries for the folder and for both categories are discarded so they no longer
            ' reflect the tables as they were before the move.
            removeVideoFolderFromCache(path)
            delVideoCategoryFromCache(oldCategory)
            delVideoCategoryFromCache(newCategory)

            ' The old category is deleted only after its last path has left it; the check runs
            ' after the updates above, so it sees the moved rows.
            If Not doesCategoryHavePathsAssigned(oldcatid, mediaTypes.movie) Then
                deleteMovieCategory(oldCategory, 0, True)
            End If

            ' The tree node is selected only while the settings form is shown; the path refresh
            ' runs either way.
            If Me.Visible Then
                selectFolderNodeByText(path, newCategory, mediaTypes.movie)
            End If
            refreshPaths(2, False)

            frmMain.displayStatus("", False, -1, False)
        End If

        Return result
    End Function

    ''' <summary>
    ''' Copies, rather than moves, a folder's thumbnail to serve as the target category's thumbnail.
    ''' Nothing happens when the category already has a thumbnail, when the folder has none, or when
    ''' that file is absent from ezfpImageThumbFolder. The prefix comes from the form's mediaType
    ''' rather than from a parameter, and it stays empty for any value other than the two handled.
    ''' </summary>
    Private Sub moveFolderThumbnailToCategory(path As String, newcategoryid As Integer)
        Dim thumbPrefix As String = ""
        Select Case mediaType
            Case mediaTypes.movies
                thumbPrefix = "folder_vthumb_"
            Case mediaTypes.pic
                thumbPrefix = "folder_thumb_"
        End Select

        Dim folder As String = stripCharacters(path)
        Dim thmf As String = getCategoryFolderThumbnail(thumbPrefix & folder, False)

        Dim catthmf As String = getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & newcategoryid, False)
        If catthmf.Length = 0 And thmf.Length > 0 Then
            If File.Exists(ezfpImageThumbFolder & thmf) Then
                ' Keeps the part of the name from the first underscore left after the prefix. For
                ' a name such as "folder_vthumb_abc_123.jpg", removing the prefix leaves
                ' "abc_123.jpg", the suffix becomes "_123.jpg", and the copy is named
                ' "category_thumb_" & ezfpDBID & "_" & newcategoryid & "_123.jpg".
                Dim rstr As String = thmf.Replace(thumbPrefix, "")
                rstr = rstr.Substring(rstr.IndexOf("_"))
                File.Copy(ezfpImageThumbFolder & thmf, ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_" & newcategoryid & rstr)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Image counterpart of moveVideoPathToNewCategory with the same flow. Categories come from the
    ''' image folder list, IDs and paths rows use type 1, and files move in the pictures table.
    ''' picCatsUpdated and newPictureCategories are set in place of the video flags.
    ''' </summary>
    Public Function moveImagePathToNewCategory(ByVal path As String, ByVal oldCategory As String, Optional ByVal multipleFolders As Boolean = False, Optional ByRef innewCategory As String = "", Optional ByVal bypassPathRefresh As Boolean = False) As Boolean

        Dim result As Boolean = False

        'populate category combo from treeview
        Dim catListIni As String = ""

        Dim existingcats As New VB.Collection
        For Each cat In gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList
            If Not existingcats.Contains(cat.Key) Then
                existingcats.Add(LCase(cat.Key), LCase(cat.Key))
            End If
            If Not oldCategory.Equals(cat.Key) Then
                If catListIni.Length > 0 Then
                    catListIni &= ","
                End If
                catListIni &= cat.Key
            End If
        Next

        Dim path2 As String = path
        If path2.EndsWith("\") Then
            path2 = path2.Substring(0, path2.Length - 1)
        End If
        If path2.Contains("\") Then
            path2 = path2.Substring(InStrRev(path2, "\"))
        End If

        frmEZFPMessageBox.doIniComboSelect(catListIni, path2, True)

        Dim newCategory As String = ""

        If innewCategory.Length > 0 Then
            newCategory = innewCategory
        Else
            newCategory = frmEZFPMessageBox.showEZFPInputBox("Category: <b>" & oldCategory & "</b>" & vbCrLf & vbCrLf & "Folder: <b>" & path & "</b>" & vbCrLf & vbCrLf & "Assign " & If(multipleFolders, "these folders", "this folder") & " to an image category or type in a new category name" & vbCrLf, "Assign image category",
                                                 path2, MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, True, False, Nothing, 0, True, 0, False, 0, Nothing, False, False, "", "", False)
        End If

        If newCategory.Trim.Length > 0 Then
            frmMain.displayStatus(EZFP_PLEASE_WAIT, False, -1, False)

            innewCategory = newCategory
            result = True

            picCatsUpdated = True

            If Not newPictureCategories.ContainsKey(LCase(newCategory)) Then
                newPictureCategories.Add(LCase(newCategory), newCategory)
            End If

            If Not existingcats.Contains(LCase(newCategory)) Then
                doAddMediaCategory(newCategory, mediaTypes.pic)
            End If

            Dim catid As Integer = getCategoryIdByName(newCategory, 1)
            Dim oldcatid As Integer = getCategoryIdByName(oldCategory, 1)

            Dim rowsUpdated As Integer

            rowsUpdated = ExecSQL("UPDATE paths SET categoryid = {0} WHERE categoryid = {1} AND mtype = {2} AND path like {3} ESCAPE '!'",
                                  {catid, oldcatid, 1, escapeLikePattern(path) & "%"})
            ' When no paths row moved, the folder is added as a new picture path under the target
            ' category.
            If rowsUpdated = 0 Then
                'add path
                doAddPicturePath(path, newCategory, False, True)
            End If

            rowsUpdated = ExecSQL("UPDATE pictures SET categoryid = {0} WHERE categoryid = {1} AND fullpath like {2} ESCAPE '!'",
                                  {catid, oldcatid, escapeLikePattern(path) & "%"})

            moveFolderThumbnailToCategory(path, catid)

            removeImageFolderFromCache(path)
            delImageCategoryFromCache(oldCategory)
            delImageCategoryFromCache(newCategory)

            ' The old image category is deleted only once no image path refers to it any more.
            If Not doesCategoryHavePathsAssigned(oldcatid, mediaTypes.pic) Then
                deletePictureCategory(oldCategory, 0, True)
            End If

            ' Unlike the video version, the node is selected whether or not the form is visible.
            selectFolderNodeByText(path, newCategory, mediaTypes.picture)
            refreshPaths(3, False)

            frmMain.displayStatus("", False, -1, False)
        End If

        Return result

    End Function

    ''' <summary>
    ''' Returns True only when ContainsKey finds the name and some key is also equal to it under
    ''' String.Equals, which is ordinal and case-sensitive. A name that differs from a stored key
    ''' only in case therefore never counts as existing here, whatever comparer the dictionary uses.
    ''' </summary>
    Private Function doesCategoryKeyExistInDictionary(ByVal category As String, ByRef ezfp_CategoryFolderList As Dictionary(Of String, List(Of ezfpCategoryPathNode))) As Boolean
        Dim result As Boolean = False
        If ezfp_CategoryFolderList.ContainsKey(category) Then
            For Each cat In ezfp_CategoryFolderList
                If cat.Key.Equals(category) Then
                    Return True
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Renames a video category in the categories table and in its keyword row, then updates
    ''' frmMain's current-folder and favorite lists, which refer to categories as the name followed
    ''' by EZFP_CATEGORY. Nothing happens if the name is blank after stripInvalidChars or equals the
    ''' old one. An existing name shows an error and stops before any change. cmd 1 runs a full
    ''' video folder update; any other value reselects the renamed node and refreshes paths.
    ''' </summary>
    Public Sub renameVideoCategory(ByVal oldCategory As String, Optional ByVal cmd As Integer = 0, Optional ByVal inCategory As String = "")

        Dim newCategory As String = ""

        If inCategory.Length > 0 Then
            newCategory = inCategory
        Else
            newCategory = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this category:", "Rename Category", oldCategory, MsgBoxStyle.Information, MsgBoxStyle.OkCancel,
                                                                 "", False, False, False, False, If(Me.Visible = False, frmMain, Me), 0, False, 0, False, 0, Nothing, False, False, "", "", False)
        End If

        newCategory = stripInvalidChars(newCategory, False)

        'If category doesn't already exist, then change in DB
        If Trim(newCategory) <> "" And newCategory <> oldCategory Then
            ' The duplicate check runs against the cached video category list, not the database.
            If doesCategoryKeyExistInDictionary(newCategory, gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList) = True Then
                frmEZFPMessageBox.showEZFPMsgBox("Category <b>" & newCategory & "</b> already exists!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            Else
                ExecSQL("UPDATE categories SET category = {0} WHERE category = {1} AND mtype = {2}", {newCategory, oldCategory, 0})
                ' Keywords store the category as EZFP_CONTENT_CATEGORY followed by the name, so
                ' both values carry that prefix. The type mediaTypes.videocategory leaves image
                ' keywords of the same name untouched.
                ExecSQL("UPDATE keyword set keyword = {0} where type = {1} AND keyword = {2}",
                        {EZFP_CONTENT_CATEGORY & newCategory, mediaTypes.videocategory, EZFP_CONTENT_CATEGORY & oldCategory})
                frmMain.doUpdateCurrentFolderCollection(oldCategory & EZFP_CATEGORY, newCategory & EZFP_CATEGORY)
                frmMain.updateFavoriteFolders(1, oldCategory & EZFP_CATEGORY, newCategory & EZFP_CATEGORY, mediaTypes.movies)
                delVideoCategoryFromCache(oldCategory)

                Select Case cmd
                    Case 1
                        doVideoFoldersUpdated(True, True, "", Nothing, False)
                    Case Else
                        selectFolderNodeByText("", newCategory, mediaTypes.movie)
                        refreshPaths(2, False)
                        moviePathsUpdated = True
                End Select

            End If
        End If

    End Sub

    ''' <summary>
    ''' Image counterpart of renameVideoCategory, with one extra rule. Names equal to
    ''' EZFP_FAVORITE_FOLDERS or EZFP_QUICKACCESS_FOLDERS, compared trimmed and case-insensitively,
    ''' are refused, and this check happens before invalid characters are stripped.
    ''' </summary>
    Public Sub renamePictureCategory(ByVal oldCategory As String, Optional ByVal cmd As Integer = 0, Optional ByVal inCategory As String = "")
        Dim newCategory As String = ""

        If inCategory.Length > 0 Then
            newCategory = inCategory
        Else
            newCategory = frmEZFPMessageBox.showEZFPInputBox("Enter a new name for this category:", "Rename Category", oldCategory, MsgBoxStyle.Information, MsgBoxStyle.OkCancel,
                                                                 "", False, False, False, False, If(Me.Visible = False, frmMain, Me), 0, False, 0, False, 0, Nothing, False, False, "", "", False)
        End If

        'If category doesn't already exist, then change in DB
        If LCase(newCategory.Trim) = LCase(EZFP_FAVORITE_FOLDERS) Or LCase(newCategory.Trim) = LCase(EZFP_QUICKACCESS_FOLDERS) Then
            frmEZFPMessageBox.showEZFPMsgBox("Invalid category name", MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
            Exit Sub
        End If

        newCategory = stripInvalidChars(newCategory, False)

        If Trim(newCategory) <> "" And newCategory <> oldCategory Then
            If doesCategoryKeyExistInDictionary(newCategory, gEZFP_MediaFolderCache.ezfp_ImageCategoryFolderList) = True Then
                frmEZFPMessageBox.showEZFPMsgBox("Category <b>" & newCategory & "</b> already exists!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Exit Sub
            Else
                ExecSQL("UPDATE categories SET category = {0} WHERE category = {1} AND mtype = {2}", {newCategory, oldCategory, 1})
                ' Picture category keywords are stored with mediaTypes.category as their type.
                ExecSQL("UPDATE keyword set keyword = {0} where type = {1} AND keyword = {2}",
                        {EZFP_CONTENT_CATEGORY & newCategory, mediaTypes.category, EZFP_CONTENT_CATEGORY & oldCategory})

                frmMain.doUpdateCurrentFolderCollection(oldCategory & EZFP_CATEGORY, newCategory & EZFP_CATEGORY)
                frmMain.updateFavoriteFolders(1, oldCategory & EZFP_CATEGORY, newCategory & EZFP_CATEGORY, mediaTypes.pic)

                delImageCategoryFromCache(oldCategory)

                Select Case cmd
                    Case 1
                        ' cmd 1 runs the full image folder update; otherwise the renamed node is
                        ' reselected and paths are refreshed.
                        doImageFoldersUpdated(True, False, False)
                    Case Else
                        selectFolderNodeByText("", newCategory, mediaTypes.picture)
                        refreshPaths(3, False)
                        picCatsUpdated = True
                End Select

            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick a replacement folder for a stored video path and, after a Yes/No
    ''' confirmation, passes both paths to doUpdateVideoFolderPath. The chosen folder is read from
    ''' frmFolderBrowser's text box after the prompt returns OK, and an empty selection does
    ''' nothing. Paths are shown without a trailing slash, but the new path is passed with one.
    ''' </summary>
    Public Sub updateMoviePath(ByVal oldPath As String)
        If doPromptUpdateFolderSelection(removeSlash(oldPath), mediaTypes.movie) = DialogResult.OK Then
            Dim newpath As String = frmFolderBrowser.txtSelectedFolder.Text

            If newpath <> "" Then
                newpath = addSlash(newpath)

                Dim result As MsgBoxResult = frmEZFPMessageBox.showEZFPMsgBox("Old path: <b>" & removeSlash(oldPath) & "</b>" & vbCrLf &
                                                                              "New path: <b>" & removeSlash(newpath) & "</b>" & vbCrLf & vbCrLf &
                                                                              "Update video path?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                If result = MsgBoxResult.Yes Then
                    doUpdateVideoFolderPath(oldPath, newpath, False, True, False, False, False)
                End If
            End If

        End If
    End Sub

#End Region


    ''' <summary>
    ''' Rewrites the stored location of movies. With ID -1, every movie under oldPath, subfolders
    ''' included, moves to newPath, and folder-level data follows: favorites, quick-access
    ''' thumbnails, keywords, folder thumbnails and caches. With an ID, only that movie's fullpath
    ''' and thumbnail name change, and only if it lies under oldPath. Both paths are first made to
    ''' end in a slash so prefixes compare folder to folder.
    ''' </summary>
    Public Sub doUpdateVideoPath(ByVal oldPath As String, ByVal newPath As String, Optional ByVal ID As Integer = -1)

        oldPath = addSlash(oldPath)
        newPath = addSlash(newPath)

        ' Any exception ends the method and is passed on to the caller, which reports it. Rows
        ' already updated keep the new path, and folder-level steps after the failure do not run.
        Try

            Dim updateByID As Boolean = ID > -1
            Dim appliedUpdates As New List(Of String)

            Using dbc As New SqlCeConnection
                ' The SqlServerCe connection takes the entity context's store connection string,
                ' so it works on the same database.
                dbc.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString

                Dim query As String = ""
                If updateByID Then
                    query = "SELECT * from movies WHERE ID = @ID"
                Else
                    query = "SELECT * from movies WHERE fullpath LIKE @oldPath"
                End If

                Using CE_Command As New SqlCeCommand(query, dbc)
                    If updateByID Then
                        CE_Command.Parameters.Add("@ID", SqlDbType.Int).Value = ID
                    Else
                        ' On Linux a subfolder is stored natively below the folder ("/media/Nature/Birds\" under
                        ' "/media/Nature\"), so the prefix is matched without its "\" and checked below.
                        CE_Command.Parameters.Add("@oldPath", SqlDbType.NVarChar, 255).Value = removeSlash(oldPath) & "%"
                    End If

                    dbc.Open()
                    ' An updatable result set lets each row be changed and written back with
                    ' rs.Update while the reader moves on to the next row.
                    Using rs As SqlCeResultSet = CE_Command.ExecuteResultSet(ResultSetOptions.Updatable)
                        While rs.Read() = True

                            Dim dbFullPath As String = rs("fullpath").ToString()
                            ' A sibling whose name merely starts the same ("/media/Nature2\") is left alone.
                            If Not getNativePath(dbFullPath).StartsWith(getNativePath(oldPath), StringComparison.OrdinalIgnoreCase) Then Continue While
                            ' Replace with CompareMethod.Text matches case-insensitively. For
                            ' "D:\Movies\Nature\Birds\" with oldPath "D:\Movies\Nature\" and
                            ' newPath "E:\Nature\", the result is "E:\Nature\Birds\". When the
                            ' stored path holds the native form instead, the first Replace leaves
                            ' it unchanged, so the native forms of both paths are tried.
                            Dim newDbFullPath As String = Replace(dbFullPath, oldPath, newPath, , , CompareMethod.Text)
                            If newDbFullPath = dbFullPath Then newDbFullPath = Replace(dbFullPath, getNativePath(oldPath), getNativePath(newPath), , , CompareMethod.Text)

                            'Replacing fullpath
                            rs.SetValue(rs.GetOrdinal("fullpath"), newDbFullPath)
                            rs.Update()

                            'Update thumbnail video name (a subfolder's movie is keyed by its own folder)
                            g_VideoThumbnailTools.updateThumbnailVideoname(dbFullPath & rs("filename"),
                                                                           newDbFullPath & rs("filename"))

                            ' Many movies share one fullpath, so appliedUpdates makes the
                            ' folder-level work run once per distinct old folder. Each subfolder
                            ' gets its own favorites, quick-access, cache and keyword update using
                            ' its rewritten path.
                            If Not updateByID Then
                                If Not appliedUpdates.Contains(dbFullPath) Then
                                    appliedUpdates.Add(dbFullPath)

                                    Dim newFullPath As String = newDbFullPath
                                    Dim oldFullPath As String = dbFullPath

                                    frmMain.displayStatus("Updating: " & dbFullPath, False, -1, False)

                                    'Update Favorite Folders
                                    frmMain.updateFavoriteFolders(1, oldFullPath, newFullPath, mediaTypes.movies)

                                    'Update Quickaccess folder thumbnail file
                                    frmMain.doUpdateQAImageFolders(oldFullPath, newFullPath)

                                    removeVideoFolderFromCache(oldFullPath)

                                    ' Keywords for a single folder and for multi-folder selections
                                    ' store the path after different prefixes and types, so both
                                    ' forms are renamed.
                                    ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}",
                                            {EZFP_CONTENT_FOLDER & newFullPath, EZFP_CONTENT_FOLDER & oldFullPath, mediaTypes.videofolder})
                                    ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}",
                                            {EZFP_CONTENT_MULTIPLEFOLDERS & newFullPath, EZFP_CONTENT_MULTIPLEFOLDERS & oldFullPath, mediaTypes.videomultifolder})
                                End If
                            End If

                        End While
                    End Using
                End Using

                dbc.Close()
            End Using

            ' These steps run only in path mode and after the reader is closed. Folder thumbnails
            ' are renamed, removeDuplicateVideosFromDBByPath is given the new folder, and the
            ' video category folder cache is cleared.
            If Not updateByID Then
                doRenameFolderThumbnails(mediaTypes.movie, oldPath, newPath)
                removeDuplicateVideosFromDBByPath(newPath)
                doClearVideoCategoryFolderCache()
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites fullpath and thumbname for movies matched by ID, or by fullpath LIKE oldPath &amp;
    ''' "%" with the trailing slash kept. Folder-level steps run once, for the given top folder
    ''' only, using the given paths. Replacement uses only the given form of oldPath.
    ''' </summary>
    Public Sub doUpdateVideoPathOLD(ByVal oldPath As String, ByVal newPath As String, Optional ByVal ID As Integer = -1)

        oldPath = addSlash(oldPath)
        newPath = addSlash(newPath)

        Try

            Using dbc As New SqlCeConnection
                dbc.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString

                Dim query As String = ""
                If ID > -1 Then
                    query = "SELECT * from movies WHERE ID = @ID"
                Else
                    query = "SELECT * from movies WHERE fullpath LIKE @oldPath"
                End If

                Using CE_Command As New SqlCeCommand(query, dbc)
                    If ID > -1 Then
                        CE_Command.Parameters.Add("@ID", SqlDbType.Int).Value = ID
                    Else
                        CE_Command.Parameters.Add("@oldPath", SqlDbType.NVarChar, 255).Value = oldPath & "%"
                    End If

                    dbc.Open()
                    Using rs As SqlCeResultSet = CE_Command.ExecuteResultSet(ResultSetOptions.Updatable)
                        While rs.Read() = True

                            'Replacing fullpath
                            rs.SetValue(rs.GetOrdinal("fullpath"), Replace(rs("fullpath").ToString, oldPath, newPath, , , CompareMethod.Text))

                            'Replacing thumbnail - this doesn't do anything anymore since thumbnails are no longer stored with the actual file path name in the db.
                            rs.SetValue(rs.GetOrdinal("thumbname"), Replace(rs("thumbname").ToString, oldPath, newPath, , , CompareMethod.Text))

                            rs.Update()

                        End While
                    End Using

                End Using

                dbc.Close()
            End Using

            If ID = -1 Then
                'Update Favorite Folders
                frmMain.updateFavoriteFolders(1, oldPath, newPath, mediaTypes.movies)
                doRenameFolderThumbnails(mediaTypes.movie, oldPath, newPath)

                ' The folder's count entry in g_vidFolderCount is keyed by the lowercase, stripped
                ' old path followed by "_td".
                Dim oldFolderTDKey As String = LCase(stripCharacters(oldPath)) & "_td"

                If g_vidFolderCount.ContainsKey(oldFolderTDKey) Then
                    g_vidFolderCount.Remove(oldFolderTDKey)
                End If

                ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}",
                        {EZFP_CONTENT_FOLDER & newPath, EZFP_CONTENT_FOLDER & oldPath, mediaTypes.videofolder})
                ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}",
                        {EZFP_CONTENT_MULTIPLEFOLDERS & newPath, EZFP_CONTENT_MULTIPLEFOLDERS & oldPath, mediaTypes.videomultifolder})

                removeDuplicateVideosFromDBByPath(newPath)
                doClearVideoCategoryFolderCache()
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
