' Moves image folders and single pictures to a folder the user picks, and keeps the database,
' favorites, caches and the web-view display in step with the new locations. moveImageFolder fills
' and shows the shared processing dialog through doImageFolderProcessing. It then moves each
' folder on disk, rewrites its path, picture and keyword rows, drops the old path from favorites
' and caches, and finishes with doImageFolderProcessingComplete to redraw the view. movePicture
' fills the same dialog with images, finds or creates a category for the destination, and hands
' off to initFileMoveProcess. The dialog's list and folder text box are shared state, so they must
' be filled and shown before their contents are read.
Imports System.Data.EntityClient
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports MadMilkman.Ini
Imports Newtonsoft
Imports ExpTreeLib
Imports Microsoft.WindowsAPICodePack.Shell
Imports MetadataExtractor

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

#Region "Declares"



    ''' <summary>
    ''' Reset to an empty string at the end of doImageFolderProcessingComplete, after each folder
    ''' move or delete.
    ''' </summary>
    Dim currentFolderName As String

#End Region


#Region "Properties"


#End Region
#Region "Methods"


    ''' <summary>
    ''' Pushes a media item's title and name into the embedded page by running jQuery snippets.
    ''' Every value goes inside a double-quoted JavaScript string, so it is escaped first. Any
    ''' exception is swallowed, so a failed update leaves the page as it was.
    ''' </summary>
    Public Sub doUpdateDisplay_VideoNameAndTitle(ByVal ID As Integer, ByVal filename As String, ByVal title As String)
        Try
            Dim filepath As String
            Dim addSlash As Boolean = False
            filepath = splitFileAndPath(filename, addSlash)

            ' Backslashes are doubled before quotes get their escaping backslash, so those added
            ' backslashes are not doubled again. For example, a\b's becomes a\\b\'s.
            If title.Length > 0 Then
                title = Replace(title, "\", "\\")
                title = Replace(Replace(title, "'", "\'"), """", "\""")
            End If
            ' The shown name keeps its extension only when the setting is on. For example,
            ' clip.mp4 is shown as "clip" otherwise.
            filepath = If(g_videoDisplayObject.chkAlwaysShowMediaExtension = True, System.IO.Path.GetFileName(filepath), System.IO.Path.GetFileNameWithoutExtension(filepath))
            filepath = Replace(filepath, "\", "\\")
            filepath = Replace(Replace(filepath, "'", "\'"), """", "\""")
            ' The full filename is escaped as well because it goes into the tooltip.
            filename = Replace(filename, "\", "\\")
            filename = Replace(Replace(filename, "'", "\'"), """", "\""")


            ' Each script first checks .length, so an item not on the current page is a no-op. An
            ' empty title is written as &nbsp; rather than nothing.
            execJSScript(WebBrowser1, "if($(""#ezfp_" & ID & "_title"").length){$(""#ezfp_" & ID & "_title"").html(""" & If(title.Length = 0, "&nbsp;", title) & """)}", False)

            ' The label shows the title only when the display-title setting is checked and the
            ' title is non-empty; otherwise it shows the file name built above.
            execJSScript(WebBrowser1, "if($(""#" & ID & "_mn"").length){$(""#" & ID & "_mn"").text(""" & IIf(frmSettings.chkDisplayVideoTitle.Checked And title.Length > 0, title, filepath) & """);}", False)
            ' The tooltip is the full path, plus the title after the \n\n escape when there is
            ' one. The page's JavaScript reads that escape as a blank line.
            execJSScript(WebBrowser1, "if($(""#" & ID & "_mn"").length){$(""#" & ID & "_mn"").attr(""title"",""" & filename & IIf(title.Length > 0, "\n\n" & title, "") & """);}", False)
            ' checkOverflow runs last so it measures the label after its text has changed.
            execJSScript(WebBrowser1, "if($(""#" & ID & "_mn"").length){checkOverflow($(""#" & ID & "_mn"")[0]);}", False)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Lists every selected image folder in the processing dialog, sets the dialog's prompt for cmd
    ''' 6 (move) or 7 (delete), and returns the dialog's result. When nothing is selected, the
    ''' dialog is not shown and Cancel is returned, which callers treat as "do nothing".
    ''' </summary>
    Private Function doImageFolderProcessing(ByVal cmd As Integer) As DialogResult
        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()

        Dim result As DialogResult = Windows.Forms.DialogResult.Cancel
        If g_selectedImageFolders.Count > 0 Then

            For Each filename As String In g_selectedImageFolders
                ' Category entries in the selection are skipped; only real folders are listed.
                If Not filename.Contains(EZFP_CATEGORY) Then

                    ' The root and multi-folder markers are removed wherever they occur in the
                    ' string, and the result goes through addSlash before it is listed as type 2.
                    filename = addSlash(filename.Replace(ezfp_ROOT_FOLDER, "").Replace(ezfp_MULTI_FOLDER, ""))
                    frmEZFPProcessFiles.doAddFileToList(filename, 2, "")
                End If
            Next

            Select Case cmd
                Case 6
                    ' For more than one folder the prompt carries a {#} placeholder instead of a
                    ' count.
                    frmEZFPProcessFiles.initMe(cmd, "Select a folder below to move " & IIf(frmEZFPProcessFiles.lvwProcessFiles.Items.Count = 1, "this folder to", "these {#} folders to"), "Move image folder", "", True, "")
                Case 7
                    frmEZFPProcessFiles.initMe(cmd, "Are you sure you want to delete " & If(frmEZFPProcessFiles.lvwProcessFiles.Items.Count = 1, "this folder", "these folders") & " from your computer?", "Confirm deletion", "NOTE: If you just want to remove folders from image categories, use the program settings.", True, "")
            End Select
            result = frmEZFPProcessFiles.ShowDialog(Me)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Purges a video folder from favorites and caches, then from l_videoFolderInfo.totalFolders.
    ''' The list is checked under six spellings: the path as given, with the multi-folder prefix and
    ''' with the root prefix, and the same three again without a trailing backslash. The three calls
    ''' before Try are not guarded, so their exceptions reach the caller.
    ''' </summary>
    Public Sub doRemoveVideoFolderFromCacheObjects(currentVideoFolder As String)
        doRemoveFromFavoriteFolders(currentVideoFolder)
        removeVideoFolderFromCache(currentVideoFolder)
        doPurgeInactiveVideoFavoriteFolder()
        Try
            If Not IsNothing(l_videoFolderInfo.totalFolders) Then
                If l_videoFolderInfo.totalFolders.Contains(currentVideoFolder) Then
                    l_videoFolderInfo.totalFolders.Remove(currentVideoFolder)
                End If
                If l_videoFolderInfo.totalFolders.Contains(ezfp_MULTI_FOLDER & currentVideoFolder) Then
                    l_videoFolderInfo.totalFolders.Remove(ezfp_MULTI_FOLDER & currentVideoFolder)
                End If
                If l_videoFolderInfo.totalFolders.Contains(ezfp_ROOT_FOLDER & currentVideoFolder) Then
                    l_videoFolderInfo.totalFolders.Remove(ezfp_ROOT_FOLDER & currentVideoFolder)
                End If
                ' Only one trailing backslash is stripped. For example, "C:\A\" is removed both as
                ' "C:\A\" and as "C:\A".
                If currentVideoFolder.EndsWith("\") Then
                    currentVideoFolder = currentVideoFolder.Substring(0, currentVideoFolder.Length - 1)
                End If
                If l_videoFolderInfo.totalFolders.Contains(currentVideoFolder) Then
                    l_videoFolderInfo.totalFolders.Remove(currentVideoFolder)
                End If
                If l_videoFolderInfo.totalFolders.Contains(ezfp_MULTI_FOLDER & currentVideoFolder) Then
                    l_videoFolderInfo.totalFolders.Remove(ezfp_MULTI_FOLDER & currentVideoFolder)
                End If
                If l_videoFolderInfo.totalFolders.Contains(ezfp_ROOT_FOLDER & currentVideoFolder) Then
                    l_videoFolderInfo.totalFolders.Remove(ezfp_ROOT_FOLDER & currentVideoFolder)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Mirrors the video version for image folders. moveImageFolder calls it with each folder's old
    ''' path once that folder has been moved.
    ''' </summary>
    Public Sub doRemoveImageFolderFromCacheObjects(currentImageFolder As String)
        doRemoveFromFavoriteFolders(currentImageFolder)
        removeImageFolderFromCache(currentImageFolder)
        doPurgeInactiveImageFavoriteFolder()
        Try
            If Not IsNothing(l_pictureFolderInfo.totalFolders) Then
                If l_pictureFolderInfo.totalFolders.Contains(currentImageFolder) Then
                    l_pictureFolderInfo.totalFolders.Remove(currentImageFolder)
                End If
                If l_pictureFolderInfo.totalFolders.Contains(ezfp_MULTI_FOLDER & currentImageFolder) Then
                    l_pictureFolderInfo.totalFolders.Remove(ezfp_MULTI_FOLDER & currentImageFolder)
                End If
                If l_pictureFolderInfo.totalFolders.Contains(ezfp_ROOT_FOLDER & currentImageFolder) Then
                    l_pictureFolderInfo.totalFolders.Remove(ezfp_ROOT_FOLDER & currentImageFolder)
                End If
                If currentImageFolder.EndsWith("\") Then
                    currentImageFolder = currentImageFolder.Substring(0, currentImageFolder.Length - 1)
                End If
                If l_pictureFolderInfo.totalFolders.Contains(currentImageFolder) Then
                    l_pictureFolderInfo.totalFolders.Remove(currentImageFolder)
                End If
                If l_pictureFolderInfo.totalFolders.Contains(ezfp_MULTI_FOLDER & currentImageFolder) Then
                    l_pictureFolderInfo.totalFolders.Remove(ezfp_MULTI_FOLDER & currentImageFolder)
                End If
                If l_pictureFolderInfo.totalFolders.Contains(ezfp_ROOT_FOLDER & currentImageFolder) Then
                    l_pictureFolderInfo.totalFolders.Remove(ezfp_ROOT_FOLDER & currentImageFolder)
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Refreshes state after a folder operation in a fixed order: paths, category cache, selection,
    ''' then content stats. After a move or delete (6, 7), it redraws favorites or quick access when
    ''' one of those is the current category. Otherwise it copies the folders of the latest
    ''' navigation entry back into totalFolders and re-raises the page event for the current
    ''' category and page. Case 8 refreshes the whole media content instead.
    ''' </summary>
    Public Sub doImageFolderProcessingComplete(ByVal cmd As Integer)

        refreshPaths(3, False)
        doClearCategoryCache()
        doClearAllSelectedImageFolders(False, False)


        getMediaContentStats(3)

        Select Case cmd
            Case 6, 7
                If gCategory = EZFP_FAVORITE_FOLDERS Then
                    doShowFavorites(1, 1)
                ElseIf gCategory = EZFP_QUICKACCESS_FOLDERS Then
                    doShowFavorites(2, 1)
                Else
                    ' This guard means at least one navigation entry exists; with none, no page is
                    ' redrawn.
                    If imgnavigationObj.Count - 1 >= 0 Then
                        cloneGenericList(l_pictureFolderInfo.totalFolders, imgnavigationObj(imgnavigationObj.Count - 1).totalFolders)
                        doRaiseImageFolderPageEvent(currentinavData.category, currentinavData.page, False, 0)
                    End If
                End If
            Case 8
                doRefreshMediaContent(1)
        End Select
        currentFolderName = ""

    End Sub
    ''' <summary>
    ''' Runs only when the user confirms with Yes. The form stays disabled while folders are moved,
    ''' and failures are collected per folder instead of stopping the loop.
    ''' </summary>
    Private Sub moveImageFolder()
        If doImageFolderProcessing(6) = Windows.Forms.DialogResult.Yes Then

            Dim [continue] As Boolean = True

            Dim errormessage As String = ""
            Dim successCount As Integer = 0

            Dim pathCat As Integer = -1

            Me.Enabled = False

            Dim folder As String = frmEZFPProcessFiles.txtFolder.Text

            folder = addSlash(folder)

            If [continue] = True Then
                For Each item As Object In frmEZFPProcessFiles.lvwProcessFiles.Items
                    ' Items are typed Object, so SubItems and text are resolved at run time.
                    Dim curfilename As String = item.SubItems(0).text
                    Dim folderName As String = curfilename
                    ' The trailing backslash is dropped so the last segment can be taken. For
                    ' example, "D:\Pics\Trip\" moved to "E:\Archive\" gives newpath
                    ' "E:\Archive\Trip\".
                    If folderName.EndsWith("\") Then
                        folderName = folderName.Substring(0, folderName.Length - 1)
                    End If

                    folderName = folderName.Substring(folderName.LastIndexOf("\") + 1)
                    Dim newpath As String = folder & addSlash(folderName)

                    Try
                        displayStatus("Moving: " & curfilename, False, -1, False)
                        ' The disk move comes before any database change, so if it throws, the
                        ' rows keep the old path and only an error line is added.
                        MoveDirectory(curfilename, newpath, True)

                        ' The category is read while the paths row still holds the old path. If
                        ' the UPDATE then matches no row, the new path is registered under that
                        ' same category.
                        pathCat = getCategoryIdByPath(curfilename, 1)
                        Dim rowsAffected As Integer = ExecSQL("UPDATE paths SET path = {0} WHERE path = {1} AND mtype = {2}", newpath, curfilename, 1)
                        If rowsAffected <= 0 Then
                            doAddMediaPath(newpath, 1, pathCat, "", "", False, False, False, True)
                        End If


                        ' A direct SQL CE connection is opened on the Entity Framework store's
                        ' connection string so the picture rows can be read while ExecSQL rewrites
                        ' them.
                        Using dbConnection As New SqlServerCe.SqlCeConnection
                        Dim objConn As EntityConnection = db.Connection
                        dbConnection.ConnectionString = objConn.StoreConnection.ConnectionString
                        dbConnection.Open()

                        Using cmd As New SqlServerCe.SqlCeCommand("SELECT * FROM pictures WHERE fullpath like @fullpath", dbConnection)
                            ' The prefix match also catches pictures in subfolders. For example,
                            ' with old path "D:\Pics\Trip\", a row at "D:\Pics\Trip\Day1\" becomes
                            ' "E:\Archive\Trip\Day1\".
                            cmd.Parameters.Add("@fullpath", SqlDbType.NVarChar, 255).Value = curfilename & "%"
                            Using reader As SqlServerCe.SqlCeDataReader = cmd.ExecuteResultSet(SqlServerCe.ResultSetOptions.None)
                                While reader.Read
                                    Dim oldFullpath As String = reader.Item("fullpath").ToString()
                                    Dim newFullpath As String = newpath
                                    If oldFullpath.Length > curfilename.Length Then
                                        newFullpath = newpath & oldFullpath.Substring(curfilename.Length)
                                    End If
                                    ExecSQL("UPDATE pictures SET fullpath = {0} where ID = {1}", newFullpath, reader.Item("id"))
                                    ' The picture's keyword row is rebuilt as its new folder path
                                    ' followed by its filename.
                                    ExecSQL("UPDATE keyword SET keyword = {0}, fullpath = {1} where type = {2} AND remoteid = {3}", newFullpath & reader.Item("filename"), newFullpath, mediaTypes.picture, reader.Item("id"))
                                End While
                                reader.Close()
                            End Using
                        End Using
                        dbConnection.Close()
                        dbConnection.Dispose()
                        End Using


                        ' The folder's own keyword entry keeps its content-folder prefix and swaps
                        ' only the path.
                        ExecSQL("UPDATE keyword SET keyword = {0} where keyword = {1} AND type = {2}", EZFP_CONTENT_FOLDER & newpath, EZFP_CONTENT_FOLDER & curfilename, mediaTypes.imagefolder)
                        ' The new path becomes a favorite only if the old one was. The old entry
                        ' is dropped by the cache cleanup that follows.
                        If favoriteImageFolders.Contains(curfilename) AndAlso Not favoriteImageFolders.Contains(newpath) Then
                            favoriteImageFolders.Add(newpath, newpath)
                        End If
                        doRemoveImageFolderFromCacheObjects(curfilename)

                        successCount += 1
                    Catch ex As Exception
                        ' Failed folders are listed one per line and shown after the loop.
                        errormessage &= "Unable to move folder: " & curfilename & vbCrLf
                    End Try
                Next
            End If

            Me.Enabled = True
            showCursor(0)
            displayStatus("", False, -1, False)
            If [continue] = True Then
                ' The category-updated flag is cleared before the view is refreshed.
                If frmSettings.picCatsUpdated Then
                    frmSettings.picCatsUpdated = False
                End If
                doImageFolderProcessingComplete(6)

                ' A message box appears only when at least one folder failed.
                If errormessage.Trim.Length > 0 Then
                    frmEZFPMessageBox.showEZFPMsgBox("Done", vbOKOnly + vbInformation, 0, "EazyFlixPix", errormessage, False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Moves the selected images, or the current picture when none are selected, to a folder chosen
    ''' in the processing dialog. It exits early when the feature is restricted or there is nothing
    ''' to move.
    ''' </summary>
    Private Sub movePicture()
        If isFeatureRestricted Then
            showRestrictedFeatureNotice()
            Exit Sub
        End If

        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
        Dim [continue] As Boolean = True
        If getSelectedImages_Count() > 0 Then
            For Each temppath As pictures In tblPictures.FindAll(Function(t) t.selected)
                ' Each entry is the folder path joined with the filename and is listed as type 1.
                frmEZFPProcessFiles.doAddFileToList(temppath.fullpath & temppath.filename, 1, "")
            Next
        Else
            If gPicture <> "" Then
                frmEZFPProcessFiles.doAddFileToList(gPicture, 1, "")
            Else
                Exit Sub
            End If
        End If

        If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 0 Then


            ' Dialog mode 4 is the image-move prompt; the confirmed folder is read back from
            ' txtFolder.
            frmEZFPProcessFiles.initMe(4, "Select a folder below to move " & IIf(frmEZFPProcessFiles.lvwProcessFiles.Items.Count = 1, "this image to", "these {#} images to"), "Move images", "", True, "")

            If frmEZFPProcessFiles.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
                Dim categoryName As String = ""
                Dim categoryId As Integer = -1
                Me.Enabled = False

                Dim folder As String = frmEZFPProcessFiles.txtFolder.Text

                folder = addSlash(folder)
                Using dbConnection As New SqlServerCe.SqlCeConnection
                    Dim objConn As EntityConnection = db.Connection
                    dbConnection.ConnectionString = objConn.StoreConnection.ConnectionString

                    ' The LIKE runs in reverse: it finds registered image paths that the
                    ' destination starts with. For example, the row "D:\Pics\" matches the
                    ' destination "D:\Pics\New\". If several rows match, the last row read sets
                    ' the category.
                    Using cmd As New SqlServerCe.SqlCeCommand("SELECT * FROM paths WHERE mtype = @mtype AND @newpath LIKE path + '%'", dbConnection)
                        cmd.Parameters.Add("@mtype", SqlDbType.SmallInt).Value = 1
                        cmd.Parameters.Add("@newpath", SqlDbType.NVarChar, 300).Value = folder
                        dbConnection.Open()
                        Using reader As SqlServerCe.SqlCeDataReader = cmd.ExecuteResultSet(SqlServerCe.ResultSetOptions.Scrollable)
                            If reader.HasRows = True Then
                                While reader.Read
                                    categoryId = reader.Item("categoryid")
                                    categoryName = getCategoryNameById(categoryId)
                                End While
                            Else
                                ' A destination outside every registered path gets a new category
                                ' created for it. The move goes ahead only if that call set
                                ' picCatsUpdated.
                                categoryName = frmSettings.doCreateNewImageCategoryByFolder(folder, False, "", False)

                                categoryId = getCategoryIdByName(categoryName, 1)
                                If frmSettings.picCatsUpdated = True Then
                                    [continue] = True
                                Else
                                    [continue] = False
                                End If
                            End If

                            reader.Close()
                        End Using
                    End Using
                    dbConnection.Close()
                End Using

                If [continue] = True Then
                    ' The actual file moves and database updates are left to initFileMoveProcess,
                    ' using the resolved category.
                    initFileMoveProcess(categoryName, categoryId, 1, folder, ezfpFileOperations.move, False)
                End If
            End If
        End If
    End Sub

#End Region

End Class
