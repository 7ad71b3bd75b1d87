' Handles the settings form's password, video and picture category, folder path, player and option
' controls, writing most changes to config or the database right away. Adding a category or path
' saves it through helper calls, clears or flags the category caches, and sets form-level flags
' such as moviePathsUpdated and picCatsUpdated. The HandleDestroyed handler reads those flags when
' the form closes and runs the deferred folder updates and page rebuilds on frmMain. Deleting a
' category removes its database rows in a fixed order, clears related keyword, cache, thumbnail
' and archive data, then refreshes the path view and media statistics.
Imports System.IO
Imports System.Data.SqlServerCe
Imports System.ComponentModel

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    Private Sub TabPage3_Click(sender As System.Object, e As System.EventArgs) Handles TabPage3.Click

    End Sub

    ''' <summary>
    ''' The old password is checked only when a password is stored: the stored value is passed
    ''' through decryptPassword and compared with the typed old password, case-sensitively and with
    ''' the invariant culture. An empty stored password skips this check.
    ''' </summary>
    Private Sub cbApplyPassword_Click(sender As System.Object, e As System.EventArgs) Handles cbApplyPassword.Click
        If Not security_pwd = "" Then
            If Not String.Compare(decryptPassword(security_pwd), txtOldPassword.Text, False, Globalization.CultureInfo.InvariantCulture) = 0 Then
                frmEZFPMessageBox.showEZFPMsgBox("Old password is incorrect!", vbCritical, vbOKOnly, "EazyFlixPix")
                Exit Sub

            End If
        End If
        ' Leaving both new fields blank clears the password. After the user confirms, control
        ' falls through and an empty value is saved.
        If Trim(txtNewPassword.Text) = "" And Trim(txtConfirmPassword.Text) = "" Then
            If frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to blank out your password?", vbQuestion, vbYesNo, "EazyFlixPix") = vbNo Then
                Exit Sub

            End If


        Else

            ' Length is measured after trimming, so "  abcd  " counts as 4 characters and is
            ' rejected.
            If Len(Trim(txtNewPassword.Text)) < 5 Then
                frmEZFPMessageBox.showEZFPMsgBox("New password cannot be less than 5 characters.", vbCritical, vbOKOnly, "EazyFlixPix")
                Exit Sub
            Else
                ' Both sides are trimmed before comparing, so a trailing space in only one box
                ' still counts as a match.
                If Not Trim(txtNewPassword.Text) = Trim(txtConfirmPassword.Text) Then
                    frmEZFPMessageBox.showEZFPMsgBox("New passwords don't match.", vbCritical, vbOKOnly, "EazyFlixPix")
                    Exit Sub
                End If

            End If
        End If
        security_pwd = Trim(txtNewPassword.Text)
        ' An empty password is stored as the empty string without encryption. The security_pwd =
        ' "" test at the top treats that value as no password set.
        If security_pwd.Trim().Length > 0 Then
            security_pwd = encryptPassword(security_pwd)
        End If
        setConfigValueByParam("password", security_pwd)
        setConfigValueByParam("obfpassword", "X")

        frmEZFPMessageBox.showEZFPMsgBox("Password has been saved!", vbOKOnly + vbInformation, vbOKOnly, "EazyFlixPix")
    End Sub

    ''' <summary>
    ''' Adds a folder as a video path (media type 0) with no preset category id (-1). It returns
    ''' True only when doAddMediaPath returns a category id of 0 or more, and that test replaces
    ''' whatever bAdded held after the call. An empty path returns False without adding anything.
    ''' </summary>
    Public Function doAddMoviePath(ByVal sMoviePath As String, ByVal sCategory As String, Optional ByVal bypassRefresh As Boolean = False, Optional ByVal forceAddPath As Boolean = False, Optional ByVal bypassUI As Boolean = False) As Boolean
        Dim bAdded As Boolean = False
        If Not sMoviePath = "" Then
            Dim categoryid = doAddMediaPath(sMoviePath, 0, -1, sCategory, "", bypassRefresh, bAdded, forceAddPath, bypassUI)
            If categoryid > -1 Then
                bAdded = True

            Else
                bAdded = False
            End If
        End If
        Return bAdded
    End Function

    ''' <summary>
    ''' Picture counterpart using media type 1, with bypassUI always False. The returned category id
    ''' is ignored, and the result is whatever bAdded holds after doAddMediaPath. An empty path
    ''' returns False.
    ''' </summary>
    Public Function doAddPicturePath(ByVal sPicturePath As String, ByVal sCategory As String, Optional ByVal bypassRefresh As Boolean = False, Optional ByVal forceAddPath As Boolean = False) As Boolean
        Dim bAdded As Boolean = False
        If Not sPicturePath = "" Then
            Dim categoryid = doAddMediaPath(sPicturePath, 1, -1, sCategory, "", bypassRefresh, bAdded, forceAddPath, False)
        End If
        Return bAdded
    End Function

    ''' <summary>
    ''' Marks the category for refresh and sets moviePathsUpdated, so HandleDestroyed rebuilds the
    ''' video folders later. Callers adding many paths can pass bypassRefresh to skip the tree
    ''' selection and path refresh for each one.
    ''' </summary>
    Public Sub doAddedVideoPathEvent(ByVal sMoviePath As String, ByVal sCategory As String, Optional ByVal bypassRefresh As Boolean = False)
        setVideoCategoryNeedsRefreshed(sCategory, True)
        moviePathsUpdated = True
        If Not bypassRefresh Then
            selectFolderNodeByText(sMoviePath, sCategory, mediaTypes.movie)
            Call refreshPaths(mediaTypes.movie)

        End If


    End Sub

    Public Sub doAddedImagePathEvent(ByVal sPicturePath As String, ByVal sCategory As String, Optional ByVal bypassRefresh As Boolean = False)


        ' Picture counterpart. Here picCatsUpdated is the flag that makes HandleDestroyed call
        ' doImageContentSettingsChanged.
        setPictureCategoryNeedsRefreshed(sCategory, True)

        picCatsUpdated = True
        If Not bypassRefresh Then
            selectFolderNodeByText(sPicturePath, sCategory, mediaTypes.picture)
            Call refreshPaths(mediaTypes.picture)

        End If

    End Sub

    ''' <summary>
    ''' Allows the drop only if at least one dropped item is an existing directory, so dropping
    ''' plain files gives None. Data that is not a file drop leaves e.Effect unchanged.
    ''' </summary>
    Private Sub lstMoviePaths_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs)
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then

            Dim Files As String()
            Files = CType(e.Data.GetData(DataFormats.FileDrop), String())
            Dim i As Integer
            Dim bFoundDir As Boolean = False
            For i = 0 To Files.Length() - 1
                If (Directory.Exists(Files(i))) Then
                    bFoundDir = True
                    Exit For
                End If
            Next
            If bFoundDir Then
                e.Effect = DragDropEffects.All
            Else
                e.Effect = DragDropEffects.None
            End If
        End If


    End Sub

    Private Sub cbAddCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Me.addPictureCategory("")

    End Sub


    ''' <summary>
    ''' Records in g_selectedNodeCategory which category should be selected on the next path
    ''' refresh, and only while the form is visible. With an empty category, the name is found from
    ''' the path's category id for the given media type. The favorite and quick access labels are
    ''' never stored. Any exception is swallowed, so the previous selection stays.
    ''' </summary>
    Public Sub selectFolderNodeByText(ByVal path As String, ByVal category As String, ByVal mtype As Integer)
        Try
            If Me.Visible Then
                If path.Length > 0 Or category.Length > 0 Then

                    If Not category.Equals(EZFP_FAVORITE_FOLDERS) And Not category.Equals(EZFP_QUICKACCESS_FOLDERS) Then
                        g_selectedNodeCategory = If(category.Length = 0,
                            getCategoryNameById(getCategoryIdByPathRecurse(path, If(mtype = mediaTypes.movie, pathTypes.MoviePath, pathTypes.PicturePath))),
                            category)
                    End If
                End If
            End If


        Catch ex As Exception

        End Try
    End Sub

    Public Function addMovieCategory(ByVal suggestcategory As String) As Boolean
        Dim added As Boolean = False
        Dim input As String

        ' A suggestion that contains a path is cut to its last segment: "D:\Media\Holiday " has
        ' its last backslash before "Holiday ", and Mid plus Trim gives "Holiday".
        If suggestcategory.Length > 0 Then
            If InStr(suggestcategory, "\") > 0 Then
                suggestcategory = Mid(suggestcategory, InStrRev(suggestcategory, "\") + 1).Trim
            End If
        End If

        input = frmEZFPMessageBox.showEZFPInputBox("Enter a new video category name", "Add category", suggestcategory)

        ' The stripped name is the one that is checked, stored and cached. A name that strips down
        ' to nothing adds no category and returns False.
        input = stripInvalidChars(input)

        If Not input = "" Then

            ' A result above -1 means a category with this name already exists, so only a message
            ' is shown and nothing is added.
            If getCategoryIdByName(input) > -1 Then
                ' msgbox cat exists
                frmEZFPMessageBox.showEZFPMsgBox("Category <b>'" & input & "'</b> already exists!", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
            Else

                ' add the category here
                If Not newVideoCategories.ContainsKey(LCase(input)) Then
                    ' The key is lower-cased, so "Films" and "films" share one entry, while the
                    ' value keeps the casing the user typed.
                    newVideoCategories.Add(LCase(input), input)
                End If

                doAddMediaCategory(input, 0)

                ' The tree refresh and the moviePathsUpdated flag happen only while the form is
                ' shown. A call made while it is hidden still saves the category and clears the
                ' cache.
                If Me.Visible Then
                    selectFolderNodeByText("", input, mediaTypes.movie)
                    Call refreshPaths(mediaTypes.movie)
                    moviePathsUpdated = True
                End If

                ' Removes any cached entry for this name, so later reads see the new category.
                delVideoCategoryFromCache(input)
                added = True

            End If
        End If

        Return added
    End Function

    Public Function addPictureCategory(ByVal suggestcategory As String) As Boolean
        Dim added As Boolean = False
        Dim input As String

        If suggestcategory.Length > 0 Then
            If InStr(suggestcategory, "\") > 0 Then
                suggestcategory = Mid(suggestcategory, InStrRev(suggestcategory, "\") + 1).Trim
            End If
        End If

        input = frmEZFPMessageBox.showEZFPInputBox("Enter a new image category name", "Add category", suggestcategory)

        ' Names equal to the favorite or quick access folder labels are rejected, ignoring case,
        ' before invalid characters are stripped. selectFolderNodeByText also skips these labels
        ' when it records a selection.
        If LCase(input.Trim) = LCase(EZFP_FAVORITE_FOLDERS) Or LCase(input.Trim) = LCase(EZFP_QUICKACCESS_FOLDERS) Then
            frmEZFPMessageBox.showEZFPMsgBox("Invalid category name", vbOKOnly + vbInformation, vbOKOnly, "EazyFlixPix")
            Return False
        End If

        input = stripInvalidChars(input)

        If Not input = "" Then

            ' The second argument 1 limits the existence check to picture categories.
            If getCategoryIdByName(input, 1) > -1 Then
                ' msgbox cat exists
                frmEZFPMessageBox.showEZFPMsgBox("Category <b>'" & input & "'</b> already exists!", vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", True)
            Else

                ' add the category here
                If Not newPictureCategories.ContainsKey(LCase(input)) Then
                    newPictureCategories.Add(LCase(input), input)
                End If


                doAddMediaCategory(input, 1)
                If Me.Visible Then
                    selectFolderNodeByText("", input, mediaTypes.picture)
                    Call refreshPaths(mediaTypes.picture)
                    picCatsUpdated = True
                End If

                delImageCategoryFromCache(input)

                added = True

            End If
        End If

        Return added
    End Function

    ''' <summary>
    ''' Runs only after the user answers Yes. Movie rows are deleted last because the keyword
    ''' subquery and both readers below find the category's videos through movies.categoryid, and
    ''' they would match nothing once those rows were gone.
    ''' </summary>
    Public Sub deleteMovieCategory(ByVal sCategory As String, Optional ByVal _cmd As Integer = 0, Optional ByVal nopathsassigned As Boolean = False)
        If frmEZFPMessageBox.showEZFPMsgBox("Remove " & If(nopathsassigned, " empty ", "") & "category <b>" & sCategory & "</b>" & If(nopathsassigned, "", " and all associated folders") & "?" & getFolderCategoryNoteMessage, vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True) = vbYes Then
            Dim _mtype As Integer = 0
            Dim id As Integer = getCategoryIdByName(sCategory)
            ' Path and category rows are limited to media type 0, so a picture category with the
            ' same id is left alone.
            ExecSQL("DELETE paths WHERE categoryid = {0} AND mtype = {1}", id, _mtype)
            ExecSQL("DELETE categories WHERE id = {0} AND mtype = {1}", id, _mtype)

            ExecSQL("DELETE keyword where type = {0} AND remoteid in (select id from movies WHERE categoryid = {1})", mediaTypes.movie, id)
            ExecSQL("DELETE keyword where type = {0} AND keyword = {1}", mediaTypes.videocategory, EZFP_CONTENT_CATEGORY & sCategory)
            ' Opens a direct SQL CE connection using the store connection string behind the entity
            ' connection db.Connection, so results can be read with a data reader.
            Using conn As New SqlCeConnection
                Dim ctx As System.Data.EntityClient.EntityConnection = db.Connection
                conn.ConnectionString = ctx.StoreConnection.ConnectionString
                Using cmd = New SqlCeCommand("SELECT distinct fullpath FROM movies WHERE categoryid = @categoryid", conn)
                    cmd.Parameters.Add("@categoryid", SqlDbType.Int).Value = id
                    conn.Open()
                    Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)

                        While rdr.Read()
                            ' For each distinct folder of the category, deletes its folder keyword
                            ' and removes the folder from frmMain's cache objects.
                            ExecSQL("DELETE keyword where type = {0} AND keyword = {1}", mediaTypes.videofolder, EZFP_CONTENT_FOLDER & rdr.Item("fullpath"))

                            frmMain.doRemoveVideoFolderFromCacheObjects(rdr.Item("fullpath"))

                        End While
                        rdr.Close()
                    End Using
                End Using
                conn.Close()
            End Using

            Using conn As New SqlCeConnection
                Dim ctx As System.Data.EntityClient.EntityConnection = db.Connection
                conn.ConnectionString = ctx.StoreConnection.ConnectionString

                Using cmd = New SqlCeCommand("SELECT * FROM movies WHERE categoryid = @categoryid", conn)
                    cmd.Parameters.Add("@categoryid", SqlDbType.Int).Value = id
                    conn.Open()
                    ' A scrollable result set is requested here, and HasRows is checked before
                    ' reading.
                    Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.Scrollable)

                        If rdr.HasRows = True Then
                            While rdr.Read()

                                ' Each video is handed to frmMain.deleteVideoAndThumb with its
                                ' path, file name and id before its row is deleted.
                                frmMain.deleteVideoAndThumb(rdr.Item("fullpath"), rdr.Item("filename"), rdr.Item("id"), 0, 1)

                            End While
                        End If
                        rdr.Close()
                    End Using
                End Using
                conn.Close()
            End Using


            ExecSQL("DELETE FROM movies WHERE categoryid = {0}", id)
            refreshPaths(mediaTypes.movie, True)
            doDeleteCategoryThumbnail(id)

            delVideoCategoryFromCache(sCategory)

            ' Selected video categories on frmMain are cleared only when iVideoPage is 0.
            If iVideoPage = 0 Then

                frmMain.doClearAllSelectedVideoCategories()

            End If

            ' When _cmd is 1, the video category page is regenerated now if optVidOptions6 is
            ' already checked; otherwise that option is checked instead. In every other case only
            ' moviePathsUpdated is set, and the work runs when this form closes.
            If (_cmd = 1) Then ' rebuild filter/category page
                If frmMain.optVidOptions6.Checked Then
                    frmMain.doGenerateVideoCategoryPage()
                Else
                    frmMain.optVidOptions6.Checked = True
                End If

            Else
                moviePathsUpdated = True
            End If


            frmMain.getMediaContentStats(mediaTypes.movie)

        End If


    End Sub

    ''' <summary>
    ''' Follows the same order as deleteMovieCategory but for media type 1. It also removes image
    ''' archives and picture descriptions, always clears the selected image categories, and removes
    ''' the category from favorite folders.
    ''' </summary>
    Public Sub deletePictureCategory(ByVal sCategory As String, Optional ByVal _cmd As Integer = 0, Optional ByVal nopathsassigned As Boolean = False)
        If frmEZFPMessageBox.showEZFPMsgBox("Remove " & If(nopathsassigned, " empty ", "") & "category <b>" & sCategory & "</b>" & If(nopathsassigned, "", " and all associated folders") & "?" & getFolderCategoryNoteMessage, vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True) = vbYes Then
            Dim _mtype As Integer = 1

            Dim id As Integer = getCategoryIdByName(sCategory, 1)
            ExecSQL("DELETE paths WHERE categoryid = {0} AND mtype = {1}", id, _mtype)
            ExecSQL("DELETE categories WHERE id = {0} AND mtype = {1}", id, _mtype)

            ' The keyword type used for the category name here is mediaTypes.category, while the
            ' video version uses mediaTypes.videocategory.
            ExecSQL("DELETE keyword where type = {0} AND remoteid in (select id from pictures WHERE categoryid = {1})", mediaTypes.picture, id)
            ExecSQL("DELETE keyword where type = {0} AND keyword = {1}", mediaTypes.category, EZFP_CONTENT_CATEGORY & sCategory)

            Dim conn As New SqlCeConnection
            Dim ctx As System.Data.EntityClient.EntityConnection = db.Connection
            conn.ConnectionString = ctx.StoreConnection.ConnectionString
            conn.Open()
            Using cmd = New SqlCeCommand("SELECT distinct fullpath FROM pictures WHERE categoryid = @categoryid", conn)
                cmd.Parameters.Add("@categoryid", SqlDbType.Int).Value = id

                Using rdr As SqlCeDataReader = cmd.ExecuteResultSet(ResultSetOptions.None)

                    While rdr.Read()
                        ExecSQL("DELETE keyword where type = {0} AND keyword = {1}", mediaTypes.imagefolder, EZFP_CONTENT_FOLDER & rdr.Item("fullpath"))
                        frmMain.doRemoveImageFolderFromCacheObjects(rdr.Item("fullpath"))

                        ' Each folder of the category is also removed from g_ImageArchiveTools, in
                        ' addition to its keyword and cache entries.
                        g_ImageArchiveTools.RemoveImageArchiveByPath(rdr.Item("fullpath"))

                    End While
                    rdr.Close()
                End Using
            End Using

            conn.Close()
            conn.Dispose()

            ' Descriptions are deleted before the pictures because the subquery finds them through
            ' pictures.categoryid.
            ExecSQL("DELETE descriptions WHERE mtype = {0} AND remoteid IN (SELECT id FROM pictures WHERE categoryid = {1})", mediaTypes.picturedescription, id)

            ExecSQL("DELETE FROM pictures WHERE categoryid = {0}", id)


            refreshPaths(mediaTypes.picture, True)
            doDeleteCategoryThumbnail(id)
            delImageCategoryFromCache(sCategory)

            frmMain.doClearAllSelectedImageCategories()
            ' The favorite entry name ends with EZFP_CATEGORY. The suffix is added only when it is
            ' missing, so it is never doubled.
            frmMain.doRemoveFromFavoriteFolders(If(sCategory.EndsWith(EZFP_CATEGORY), sCategory, sCategory & EZFP_CATEGORY))

            ' When _cmd is 1, the image folder update runs at once; otherwise picCatsUpdated
            ' defers it until the form closes.
            If (_cmd = 1) Then
                doImageFoldersUpdated()
            Else
                picCatsUpdated = True
            End If

            frmMain.getMediaContentStats(mediaTypes.picture)


        End If
    End Sub


    ''' <summary>
    ''' videoPath is passed ByRef and receives the chosen folder once the dialog returns OK, even if
    ''' adding it then fails.
    ''' </summary>
    Public Function addMoviePath(ByVal sCategory As String, Optional ByRef videoPath As String = "") As Boolean

        Dim ret As DialogResult = DialogResult.Cancel
        ret = globalShowFolderBrowserDialog(Me)

        If ret = Windows.Forms.DialogResult.OK Then
            videoPath = frmFolderBrowser.txtSelectedFolder.Text
            If doAddMoviePath(videoPath, sCategory) Then
                Return True
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' Pictures are added through doCreateNewImageCategoryByFolder. Success means it returned a
    ''' non-empty category name, and an empty folder selection returns False.
    ''' </summary>
    Public Function addPicturePath(ByVal category As String) As Boolean

        Dim ret As DialogResult = DialogResult.Cancel
        ret = globalShowFolderBrowserDialog(Me)

        If ret = Windows.Forms.DialogResult.OK Then
            Dim imagepath As String
            imagepath = frmFolderBrowser.txtSelectedFolder.Text
            If imagepath.Length > 0 Then
                Dim imagecategory As String = doCreateNewImageCategoryByFolder(imagepath, False, category)
                If Not imagecategory = "" Then
                    Return True
                End If
            End If
        End If

        Return False

    End Function

    Private Sub rbMoviePlayerWMP_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbMoviePlayerWMP.CheckedChanged
        ' Guarded by bLoadInitComplete, so setting the radio buttons while the form loads neither
        ' changes the player selection nor resizes frmMain.
        If bLoadInitComplete Then
            videoPlayerSelection(rbMoviePlayerWMP)
            frmMain.resizeControls()

        End If
    End Sub

    Private Sub rbMoviePlayerCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMoviePlayerCustom.CheckedChanged
        If bLoadInitComplete Then
            videoPlayerSelection(rbMoviePlayerCustom)
            frmMain.resizeControls()
        End If
    End Sub

    Private Sub btnMovePlayerSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMovePlayerSelect.Click
        Dim extfile As String
        Me.OpenFileDialog1.DefaultExt = "exe"
        Me.OpenFileDialog1.FileName = "*.exe"
        Me.OpenFileDialog1.Title = "Select your custom Video player"

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            extfile = OpenFileDialog1.FileName
            ' Rejects the "*.exe" placeholder set above if the dialog returns it unchanged.
            ' Checking the custom option only happens after a real file has been chosen.
            If Not extfile = "" And InStr(extfile, "*") <= 0 Then
                txtCustomVideoPlayer.Text = extfile
                rbMoviePlayerCustom.Checked = True

            End If


        End If

    End Sub

    Private Sub txtCustomVideoPlayer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCustomVideoPlayer.TextChanged

        ' Saved on every text change, including each keystroke and the programmatic set from
        ' btnMovePlayerSelect.
        Call setConfigValueByParam("customvideoplayer", txtCustomVideoPlayer.Text)
    End Sub

    Private Sub cmboVideoPerPage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub cmboFavRating_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboFavRating.SelectedIndexChanged
        validateCmboUpdateConfig(cmboFavRating, "favrating")

    End Sub

    Private Sub cmboRefreshPrompt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboRefreshPrompt.SelectedIndexChanged
        validateCmboUpdateConfig(cmboRefreshPrompt, "refreshoptions")

    End Sub

    Private Sub chkAlwaysFullscreen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysFullscreen.CheckedChanged
        toggleEZFPFullScreen()
    End Sub

    Private Sub txtThumbDir_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtThumbDir.TextChanged
        Call setConfigValueByParam("thumbpath", txtThumbDir.Text)
    End Sub

    Private Sub chkMouseMoveActions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMouseMoveActions.CheckedChanged
        Call setConfigValueByParam("mmenabled", chkMouseMoveActions.Checked)
    End Sub


    Private Sub chkSearchPictureMovies_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSearchPictureMovies.CheckedChanged
        Call setConfigValueByParam("searchpicturemovies", chkSearchPictureMovies.Checked)

    End Sub

    Private Sub txtOldPassword_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtOldPassword.TextChanged

    End Sub

    Private Sub chkSaveFormSettings_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSaveFormSettings.CheckedChanged
        Call setConfigValueByParam("rememberform", chkSaveFormSettings.Checked)

    End Sub

    ''' <summary>
    ''' On a working area under 1000 px, the form is sized to 80% of it and the tab control to 70 px
    ''' less. For example, 900 px gives a 720 px form and a 650 px tab control.
    ''' </summary>
    Private Sub ensureAllIsVisible()
        ' on a screen < 1000 px
        If Screen.FromControl(Me).WorkingArea.Height < 1000 Then
            ' make sure the tallest items are visible....
            Me.Height = Screen.FromControl(Me).WorkingArea.Height * 0.8
            Me.TabControl1.Height = Me.Height - 70

        End If
    End Sub

    ''' <summary>
    ''' Applies the work deferred by the flags above once the form's handle is destroyed. The image
    ''' cache count worker is cancelled first if it is still busy.
    ''' </summary>
    Private Sub frmSettings_HandleDestroyed(sender As Object, e As System.EventArgs) Handles Me.HandleDestroyed


        If bgwImageCacheCount.IsBusy Then
            bgwImageCacheCount.CancelAsync()
        End If

        If moviePathsUpdated Or moviePathsDeleted Then

            ' Video folders are treated as deleted when paths were removed, or when any video
            ' category folder is cached and the first-time user parameter is not "3". That value
            ' is then passed to doVideoFoldersUpdated.
            Dim bVideosDeleted As Boolean = False
            If moviePathsDeleted = True Then bVideosDeleted = True
            If gEZFP_MediaFolderCache.ezfp_VideoCategoryFolderList.Count > 0 Then
                If Not getFirstTimeUserParam() = "3" Then
                    bVideosDeleted = True
                End If
            End If
            doVideoFoldersUpdated(bVideosDeleted)
        Else
            ' remakeVidPage is checked only when no video path changed.
            If remakeVidPage Then
                rebuildVideoPage()

            End If
        End If

        If picCatsUpdated Then

            doImageContentSettingsChanged()

        End If
        ' fontsUpdated is reset here. Both pages are rebuilt only when colorsUpdated is false, and
        ' updateColors below runs in every case.
        If fontsUpdated Then
            fontsUpdated = False

            If Not colorsUpdated Then

                rebuildPicturePage(-1, True)
                rebuildVideoPage()
            End If

        End If

        updateColors()


    End Sub


End Class
