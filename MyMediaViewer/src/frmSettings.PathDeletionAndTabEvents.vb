' Removes or deletes video and picture folders from the library, and handles events for the
' settings form's tabs. deleteMoviePath and deletePicturePath follow the same path. They confirm
' with text from getFolderProcessingMessage, and a second confirmation from
' promptDeleteAllFilesInFolder when the folder is also being deleted from disk. They then delete
' database rows that match the folder path as a prefix, clear cached objects, delete the directory
' if asked, and drop the category once it has no paths left. Most other handlers write one config
' value through setConfigValueByParam. Several skip the write while bypassUpdateConfig is set, and
' some set flags such as remakeVidPage so that other views are rebuilt later.
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Media
Imports MadMilkman.Ini

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

#Region "Controls"

#End Region

#Region "Private Variables"

#End Region

#Region "private sub and functions"

    ''' <summary>
    ''' Builds the confirmation text, marked up with HTML, for both flows. True asks about deleting
    ''' the folder from disk, and False asks about removing it from the named category. The same
    ''' flag picks the note appended by getFolderCategoryNoteMessage. The ByRef arguments are only
    ''' read here, so the callers' values stay unchanged.
    ''' </summary>
    Private Function getFolderProcessingMessage(ByRef deleteFolder As Boolean, ByRef path As String, ByRef category As String) As String
        If deleteFolder = True Then
            Return "Delete this folder from your computer?" & ControlChars.NewLine & ControlChars.NewLine & "<b>" & path & "</b>" & getFolderCategoryNoteMessage(True)
        Else
            Return "Remove this folder from <b>" & category & "</b>?" & ControlChars.NewLine & ControlChars.NewLine & "<b>" & path & "</b>" & getFolderCategoryNoteMessage(False)
        End If
    End Function

    ''' <summary>
    ''' Returns Yes without asking when the folder holds fewer than 100 files. From 100 files up,
    ''' the user's answer is returned: 99 files gives Yes with no prompt, and 100 files shows the
    ''' count in red and asks.
    ''' </summary>
    Public Function promptDeleteAllFilesInFolder(ByRef inDirectory As String) As MsgBoxResult

        ' Yes is the default, so small folders pass through with no second question.
        promptDeleteAllFilesInFolder = MsgBoxResult.Yes

        '9/30/2016 prompt if over 100 files in the folder!
        frmMain.displayStatus(EZFP_PLEASE_WAIT, False, -1, False)
        ' The please-wait status covers only the count and is cleared before any prompt appears.
        Dim totalFileCount As Integer = getTotalFileCountByDirectory(inDirectory)
        frmMain.displayStatus("", False, -1, False)
        If totalFileCount >= 100 Then
            promptDeleteAllFilesInFolder = frmEZFPMessageBox.showEZFPMsgBox("There are <span style='font-size:14px; font-weight:bold; color:red;'>" & totalFileCount & " files</span> in this folder" & ControlChars.NewLine & ControlChars.NewLine & "Are you absolutely sure you want to delete it from your computer?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If


    End Function

    ''' <summary>
    ''' Returns True only when the user confirmed every prompt shown. Removing and deleting differ
    ''' only in the extra large-folder prompt, the status verb, the last argument to
    ''' deleteVideoAndThumb and the final Directory.Delete.
    ''' </summary>
    Public Function deleteMoviePath(ByVal sMoviePath As String, ByVal sCategory As String, Optional ByVal deleteFolder As Boolean = False) As Boolean

        deleteMoviePath = False

        Dim message As String = getFolderProcessingMessage(deleteFolder, sMoviePath, sCategory)
        ' Any answer but Yes leaves the result False and only clears the status line at the end.
        If frmEZFPMessageBox.showEZFPMsgBox(message, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then

            Dim doDeleteFolder As Boolean = True

            If deleteFolder = True Then
                ' The file-count prompt runs only when deleting from disk. Answering No cancels
                ' all database and disk work.
                If promptDeleteAllFilesInFolder(sMoviePath) = MsgBoxResult.No Then
                    doDeleteFolder = False
                End If
            End If

            If doDeleteFolder = True Then

                deleteMoviePath = True

                ' Every later match uses this normalized path. If it ends in a separator, the
                ' prefix pattern for C:\Movies\ covers that folder and its subfolders but not a
                ' sibling such as C:\Movies2\.
                sMoviePath = addSlash(sMoviePath)
                frmMain.displayStatus((If(deleteFolder = True, "Deleting", "Removing")) & " folder: " & sMoviePath, False, -1, False)

                ' A blank or whitespace-only category name maps to the uncategorized constant
                ' before the id lookup. The second argument 0 matches mtype 0, which the video
                ' paths use.
                If sCategory.Trim.Length = 0 Then
                    sCategory = EZFP_UNCATEGORIZED_TAGS
                End If

                Dim nCatID As Integer = getCategoryIdByName(sCategory, 0)
                ' escapeLikePattern with ESCAPE '!' makes % or _ inside folder names match
                ' literally. The % is appended after escaping so it stays a wildcard. Path rows
                ' for this folder and its subfolders are deleted, but only within this category.
                ExecSQL("DELETE paths where mtype = {0} AND path like {1} ESCAPE '!' AND categoryid = {2}", 0, escapeLikePattern(sMoviePath) & "%", nCatID)

                'first delete videos found in the folder
                Using con As New SqlServerCe.SqlCeConnection
                    ' Opens a plain SQL CE connection on the entity model's store connection
                    ' string, so the query reads the same database that ExecSQL writes.
                    con.ConnectionString = CType(db.Connection, EntityClient.EntityConnection).StoreConnection.ConnectionString
                    ' The video rows are read before they are deleted, because each row's
                    ' fullpath, filename and id are needed to remove that video and its thumbnail.
                    ' Rows are processed in ascending id order.
                    Using cmd As New SqlServerCe.SqlCeCommand("SELECT * FROM movies WHERE categoryid = @categoryid AND fullpath LIKE @fullpath ESCAPE '!' order by id ASC", con)
                        cmd.Parameters.Add("@fullpath", SqlDbType.NVarChar, 255).Value = escapeLikePattern(sMoviePath) & "%"
                        cmd.Parameters.Add("@categoryid", SqlDbType.Int).Value = nCatID
                        con.Open()
                        Using rsList As SqlServerCe.SqlCeDataReader = cmd.ExecuteResultSet(SqlServerCe.ResultSetOptions.Scrollable)
                            If rsList.HasRows Then
                                Dim fullpath As String
                                Dim filename As String
                                While rsList.Read
                                    fullpath = CType(rsList("fullpath"), String)
                                    filename = CType(rsList("filename"), String)
                                    ' The last argument is the inverse of deleteFolder, so removal
                                    ' and deletion pass opposite values.
                                    frmMain.deleteVideoAndThumb(fullpath, filename, CType(rsList("id"), Integer), False, Not deleteFolder)
                                End While
                            End If
                            rsList.Close()
                        End Using
                    End Using
                    con.Close()
                End Using

                ' The movie rows are deleted only after the reader has been closed and disposed,
                ' since the loop above depended on them.
                ExecSQL("DELETE movies WHERE categoryid = {0} and fullpath LIKE {1} ESCAPE '!'", nCatID, escapeLikePattern(sMoviePath) & "%")

                ' The in-memory caches still hold the folder, so they are cleared separately from
                ' the database.
                frmMain.doRemoveVideoFolderFromCacheObjects(sMoviePath)


                If deleteFolder Then
                    ' This is a recursive delete of the folder and its contents. Any exception is
                    ' swallowed, so the database and cache updates already made stand and the
                    ' function still returns True.
                    Try
                        Directory.Delete(sMoviePath, True)
                    Catch ex As Exception
                    End Try
                End If

                ' This check runs after the path rows were deleted. A category whose last movie
                ' folder was just removed is therefore dropped too.
                If doesCategoryHavePathsAssigned(nCatID, mediaTypes.movie) = False Then
                    deleteMovieCategory(sCategory, 0, True)
                End If
                doClearVideoCategoryFolderCache()
                ' These flags and the refresh tell other parts of the program that the video
                ' folder lists changed.
                refreshPaths(2, True)
                moviePathsUpdated = True
                moviePathsDeleted = True

                setVideoCategoryNeedsRefreshed(sCategory, True)

                ' Drops the folder from navigation history so back/forward cannot lead to a folder
                ' that is no longer in the library.
                removeFolderFromNavHistoryCollection(mediaTypes.movie, sMoviePath)

            End If
        End If
        frmMain.displayStatus("", False, -1, False)

    End Function

    ''' <summary>
    ''' Same flow as deleteMoviePath, with mtype 1. It also clears keywords, descriptions,
    ''' quick-access entries and image archives. A blank category is not mapped to the uncategorized
    ''' name here.
    ''' </summary>
    Public Function deletePicturePath(ByVal sPicturePath As String, ByVal sCategory As String, Optional ByVal deleteFolder As Boolean = False) As Boolean

        deletePicturePath = False

        Dim message As String = getFolderProcessingMessage(deleteFolder, sPicturePath, sCategory)
        If frmEZFPMessageBox.showEZFPMsgBox(message, MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then

            Dim doDeleteFolder As Boolean = True

            If deleteFolder = True Then
                If promptDeleteAllFilesInFolder(sPicturePath) = MsgBoxResult.No Then
                    doDeleteFolder = False
                End If
            End If

            If doDeleteFolder = True Then


                deletePicturePath = True

                ' The status shows the path before addSlash is applied, because here the status
                ' comes first.
                frmMain.displayStatus((If(deleteFolder = True, "Deleting", "Removing")) & " folder: " & sPicturePath, False, -1, False)
                sPicturePath = addSlash(sPicturePath)

                'paths, descriptions, keywords, tags
                Dim nCatID As Integer = getCategoryIdByName(sCategory, 1)
                ExecSQL("DELETE paths where mtype = {0} AND path like {1} ESCAPE '!' AND categoryid = {2}", 1, escapeLikePattern(sPicturePath) & "%", nCatID)

                '9/18/2016 must delete any keywords that are assigned to files in the directory
                ExecSQL("DELETE keyword where type = {0} AND fullpath like {1} ESCAPE '!'", mediaTypes.picture, escapeLikePattern(sPicturePath) & "%")

                '9/19/2016 - need to delete the imagefolder keyword ezfp:$picturefolder/ + foldername
                ExecSQL("DELETE keyword where type = {0} AND keyword = {1}", mediaTypes.imagefolder, EZFP_CONTENT_FOLDER & sPicturePath)

                'pictures, descriptions, keywords
                ExecSQL("DELETE descriptions WHERE mtype = {0} AND remoteid IN (SELECT id FROM pictures WHERE categoryid = {1} and fullpath like {2} ESCAPE '!')", mediaTypes.picturedescription, nCatID, escapeLikePattern(sPicturePath) & "%")
                ExecSQL("DELETE pictures WHERE categoryid = {0} and fullpath like {1} ESCAPE '!'", nCatID, escapeLikePattern(sPicturePath) & "%")

                ' The quick-access dictionary is keyed by the slashed path. The in-memory entry
                ' and its table row are removed together so they stay in step.
                If ezfpQuickAccessImageFolders.ContainsKey(sPicturePath) Then
                    ezfpQuickAccessImageFolders.Remove(sPicturePath)
                    ExecSQL("DELETE qa_imagefolders WHERE path = {0}", sPicturePath)
                End If

                frmMain.doRemoveImageFolderFromCacheObjects(sPicturePath)
                g_ImageArchiveTools.RemoveImageArchiveByPath(sPicturePath)

                If deleteFolder Then
                    Try
                        Directory.Delete(sPicturePath, True)
                    Catch ex As Exception
                    End Try
                End If

                ' As with videos, the category is dropped once its last picture folder is gone.
                If doesCategoryHavePathsAssigned(nCatID, mediaTypes.picture) = False Then
                    deletePictureCategory(sCategory, 0, True)
                End If
                refreshPaths(3, True)
                picCatsUpdated = True
                ' Marks this category's view for refresh the next time it is shown.
                setPictureCategoryNeedsRefreshed(sCategory, True)

                removeFolderFromNavHistoryCollection(mediaTypes.picture, sPicturePath)

            End If
        End If
        frmMain.displayStatus("", False, -1, False)

    End Function

    ''' <summary>
    ''' doAddMediaPath receives the function's own return variable by reference, so the category
    ''' name it fills in becomes the result. A return of -1 or less forces "".
    ''' </summary>
    Public Function doCreateNewImageCategoryByFolder(ByVal foldername As String, ByVal bypassRefresh As Boolean, Optional incategory As String = "", Optional bypassUI As Boolean = False) As String

        doCreateNewImageCategoryByFolder = ""
        If doAddMediaPath(foldername, mediaTypes.picture, -1, incategory, doCreateNewImageCategoryByFolder, bypassRefresh, False, False, bypassUI) > -1 Then
            If doCreateNewImageCategoryByFolder.Trim.Length > 0 Then
                picCatsUpdated = True
                ' Keys are lowercased, so Holiday and holiday are recorded once, and the first
                ' spelling is kept as the value.
                If newPictureCategories.ContainsKey(LCase(doCreateNewImageCategoryByFolder)) = False Then
                    newPictureCategories.Add(LCase(doCreateNewImageCategoryByFolder), doCreateNewImageCategoryByFolder)
                End If
            End If

            ' Focus goes back to the settings form when it is showing, and otherwise to the main
            ' form.
            If Me.Visible = True Then
                Me.BringToFront()
            Else
                frmMain.BringToFront()
            End If

        Else
            doCreateNewImageCategoryByFolder = ""
        End If

    End Function

#End Region

#Region "Drag & Drop Items to Treeview"

    ''' <summary>
    ''' Allows the drop when at least one dropped item is an existing directory. A drop of plain
    ''' files gives None. Data that is not a file drop leaves Effect untouched.
    ''' </summary>
    Private Sub folderPics_DragEnter(sender As Object, e As System.Windows.Forms.DragEventArgs)

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim validFolder As Boolean = False
            Dim MyFiles() As String
            Dim i As Integer

            ' Each dropped path is checked in turn, and the loop stops at the first directory
            ' found.
            MyFiles = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For i = 0 To MyFiles.Length - 1
                If Directory.Exists(MyFiles(i)) Then
                    validFolder = True
                    Exit For
                End If
            Next

            If validFolder = True Then
                e.Effect = DragDropEffects.All
            Else
                e.Effect = DragDropEffects.None
            End If
        End If

    End Sub

#End Region

#Region "Category and Folder Navigation"

    ''' <summary>
    ''' This and the other new-category buttons all send the same tree action.
    ''' </summary>
    Private Sub cbNewPictureCategory_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles cbNewPictureCategory.LinkClicked
        doTreeActions(BrowseMediaStructureAction.btnNewCategoryClick)
    End Sub

#End Region

#Region "Events For General Tab"

    ''' <summary>
    ''' Saves the setting, tells the user a restart is needed, sets g_ApplicationExit to 2 and
    ''' closes the form. Nothing runs while bypassUpdateConfig is set.
    ''' </summary>
    Private Sub chkEmulateBrowserVersion_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkEmulateBrowserVersion.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("emulatebrowser", chkEmulateBrowserVersion.Checked, Nothing, False, False)
            frmEZFPMessageBox.showEZFPMsgBox(EZFP_RESTART_MESSAGE, MsgBoxStyle.Information, MsgBoxStyle.OkOnly, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
            g_ApplicationExit = 2
            Me.Close()
        End If
    End Sub

    Private Sub cmboNumPicThumbGens_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboNumPicThumbGens.SelectedIndexChanged
    End Sub

    Private Sub cmboHeaderMenuItems_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboHeaderMenuItems.SelectedIndexChanged

    End Sub

    Private Sub chkMouseOverPreview_CheckedChanged(sender As Object, e As EventArgs) Handles chkMouseOverPreview.CheckedChanged

    End Sub


    ''' <summary>
    ''' The guard is set during validation, so writing 7 back into the box does not re-enter this
    ''' handler. A value of 0 or less, or text that CInt cannot convert, falls back to 7: "0"
    ''' becomes 7 and "abc" throws and becomes 7.
    ''' </summary>
    Private Sub txtRecentlyWatchedDays_TextChanged(sender As Object, e As EventArgs) Handles txtRecentlyWatchedDays.TextChanged
        If bypassUpdateConfig = False Then
            bypassUpdateConfig = True
            validateStringIsNumber(txtRecentlyWatchedDays.Text)
            Try
                If CInt(txtRecentlyWatchedDays.Text) <= 0 Then
                    txtRecentlyWatchedDays.Text = 7
                End If
            Catch ex As Exception
                txtRecentlyWatchedDays.Text = 7
            End Try

            ' The guard is cleared before saving, so the saved value and the tooltip text use the
            ' corrected number.
            bypassUpdateConfig = False
            setConfigValueByParam("recentlywatcheddays", txtRecentlyWatchedDays.Text, Nothing, False, False)
            ' Updates the tooltip of the recently-watched button in the main browser page so it
            ' shows the new day count.
            execJSScript(frmMain.WebBrowser1, "document.getElementById('recentlywatched').title = 'Show recently watched in last " & txtRecentlyWatchedDays.Text & " days (Shift+R)';")

        End If
    End Sub

#End Region

#Region "Events for Slide Show"

    Private Sub btnSlideShowScreenSaver_Click(sender As System.Object, e As System.EventArgs) Handles btnSlideShowScreenSaver.Click
        ' Does nothing when no saved slideshow is selected. Otherwise the selected item's text is
        ' passed on.
        If lstSavedSlideShows.SelectedIndex > -1 Then
            setSlideshowAsScreensaver(lstSavedSlideShows.Items(lstSavedSlideShows.SelectedIndex).ToString())
        End If
    End Sub

    Private Sub cbCloseSettings_Click(sender As System.Object, e As System.EventArgs) Handles cbCloseSettings.Click
        Me.Close()
    End Sub

    Private Sub chkSlideshowSingle_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkSlideshowSingle.CheckedChanged
        setConfigValueByParam("slideshow_single", chkSlideshowSingle.Checked, Nothing, False, False)
        ' Keeps the single-picture menu item in the full-size picture viewer in step with this
        ' checkbox.
        frmMaxPic.SinglePictureToolStripMenuItem.Checked = chkSlideshowSingle.Checked
    End Sub

#End Region

#Region "Events for Video Player / Video Thumbnails"

    Private Sub pnlPaintIt_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlPaintIt.Paint

        ' The fill color is derived from the page header's back color through calcHighlightBorder.
        Dim nClr As Color = calcHighlightBorder("#" & g_programColors.cPageHdrBackcolor, New Color(), 20, True)

        ' The width is reset to the tab control's width on each paint, so the strip follows the
        ' tab control's width.
        pnlPaintIt.Width = TabControl1.myTabControlWidth

        Using p As New SolidBrush(nClr)
            e.Graphics.FillRectangle(p, New Rectangle(0, 0, pnlPaintIt.Width, pnlPaintIt.Height))
        End Using

    End Sub

    Private Sub chkHoverMovieListThumbnail_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkHoverMovieListThumbnail.CheckedChanged
    End Sub

    Private Sub chkDisplayThumbHeader_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkDisplayThumbHeader.CheckedChanged
        setConfigValueByParam("vidthumbnailheader", chkDisplayThumbHeader.Checked, Nothing, False, False)
    End Sub

    Private Sub txtVidThumbCols_ValueChanged(sender As Object, e As System.EventArgs) Handles txtVidThumbCols.ValueChanged
        If bypassUpdateConfig = False Then
            validateStringIsNumber(txtVidThumbCols.Value)
            setConfigValueByParam("vidthumbcolumns", txtVidThumbCols.Value, Nothing, False, False)
            ' Columns and rows set remakeVidPage only when first-time parameter 0 is not "3".
            ' Width and height below always set it.
            If getFirstTimeUserParam(0) <> "3" Then
                remakeVidPage = True
            End If
        End If
    End Sub

    Private Sub txtVidThumbRows_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtVidThumbRows.ValueChanged
        If bypassUpdateConfig = False Then
            validateStringIsNumber(txtVidThumbRows.Value)
            setConfigValueByParam("vidthumbrows", txtVidThumbRows.Value, Nothing, False, False)
            If getFirstTimeUserParam(0) <> "3" Then
                remakeVidPage = True
            End If
        End If
    End Sub

    Private Sub txtVidThumbWidth_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtVidThumbWidth.ValueChanged
        If bypassUpdateConfig = False Then
            validateStringIsNumber(txtVidThumbWidth.Value)
            setConfigValueByParam("vidthumbwidth", txtVidThumbWidth.Value, Nothing, False, False)
            remakeVidPage = True
        End If
    End Sub

    Private Sub txtVidThumbHeight_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtVidThumbHeight.ValueChanged
        If bypassUpdateConfig = False Then
            validateStringIsNumber(txtVidThumbHeight.Value)
            setConfigValueByParam("vidthumbheight", txtVidThumbHeight.Value, Nothing, False, False)
            remakeVidPage = True
        End If
    End Sub

    ''' <summary>
    ''' There is no bypassUpdateConfig check here, so the value is saved even during programmatic
    ''' changes.
    ''' </summary>
    Private Sub txtVideoThumbBorderWidth_ValueChanged(sender As System.Object, e As System.EventArgs) Handles txtVideoThumbBorderWidth.ValueChanged
        validateStringIsNumber(txtVideoThumbBorderWidth.Value)
        setConfigValueByParam("vidthumbborder", txtVideoThumbBorderWidth.Value, Nothing, False, False)
    End Sub


    Private Sub cbPreviewVideoThumbnail_Click(sender As System.Object, e As System.EventArgs) Handles cbPreviewVideoThumbnail.Click
        doGenVideoPreviewThumbnail(1, False, "")
    End Sub

    Private Sub ezfpMediaPlayerSelection(ByVal optEZFPMediaPlayer As RadioButton)
        ' CheckedChanged fires for the button being unchecked as well as the one being checked.
        ' This check lets only the newly checked button, with a non-empty Tag, save and switch
        ' versions.
        If optEZFPMediaPlayer.Checked = True AndAlso optEZFPMediaPlayer.Tag <> "" Then
            setConfigValueByParam("ezfpmediaplayer", optEZFPMediaPlayer.Tag, Nothing, False, False)
            doToggleEZFPMediaPlayerVersion(optEZFPMediaPlayer.Tag)
        End If
    End Sub

    Private Sub cbResetVideoFiletypes_Click(sender As System.Object, e As System.EventArgs) Handles cbResetVideoFiletypes.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Reset video file types to default?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, "RenreTec", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = MsgBoxResult.Yes Then
            ' The Tag holds the default list of file types, which is copied back into the text.
            txtVideoFileTypes.Text = txtVideoFileTypes.Tag
        End If
    End Sub

    Public Sub doShowEZFPTooltip(tt As String)
        doGlobalShowEZFPTooltip(Me, tt, False, 4, False, 0, Nothing)
    End Sub

    Public Sub doHideEZFPTooltip()
        doGlobalHideEZFPTooltip()
    End Sub

    Private Sub cbAdvancedVideoSettings_Click(sender As System.Object, e As System.EventArgs) Handles cbAdvancedVideoSettings.Click
        frmAdvancedVideoSettings.doLoadAndShowMe(Me, False)
    End Sub

    Private Sub chkBackNavigation_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkBackNavigation.CheckedChanged
        setConfigValueByParam("backnavigation", chkBackNavigation.Checked, Nothing, False, False)
        ' The picture page is rebuilt at once instead of being marked for later.
        rebuildPicturePage(-1, True)
    End Sub

    Private Sub rbEZFPMediaPlayer3_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbEZFPMediaPlayer3.CheckedChanged
        ezfpMediaPlayerSelection(rbEZFPMediaPlayer3)
    End Sub


    Private Sub rbEZFPMediaPlayer2_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbEZFPMediaPlayer2.CheckedChanged
        ezfpMediaPlayerSelection(rbEZFPMediaPlayer2)
    End Sub


    ''' <summary>
    ''' Works like the media-player selection, but also respects bypassUpdateConfig and only saves
    ''' the Tag.
    ''' </summary>
    Private Sub videoThumbGeneratorSelection(ByVal optThumbGen As RadioButton)
        If bypassUpdateConfig = False Then
            If optThumbGen.Checked = True AndAlso optThumbGen.Tag <> "" Then
                setConfigValueByParam("thumbgenerator", optThumbGen.Tag, Nothing, False, False)
            End If
        End If

    End Sub

    Private Sub rbThumbnailGenerator3_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbThumbnailGenerator3.CheckedChanged
        videoThumbGeneratorSelection(rbThumbnailGenerator3)
    End Sub

    Private Sub rbThumbnailGenerator2_CheckedChanged(sender As Object, e As System.EventArgs) Handles rbThumbnailGenerator2.CheckedChanged
        videoThumbGeneratorSelection(rbThumbnailGenerator2)
    End Sub

    Private Sub cbMovieThumbnailer_Click(sender As Object, e As System.EventArgs) Handles cbMovieThumbnailer.Click
        frmPluginSettings.ShowDialog()
    End Sub

#End Region

#Region "Events for Pictures"

    Private Sub cbAddVideoFolder_Click(sender As System.Object, e As System.EventArgs) Handles cbAddVideoFolder.Click
        doTreeActions(BrowseMediaStructureAction.btnNewFolderClick)
    End Sub

    Private Sub cbAddNewVideoCategory_Click(sender As System.Object, e As System.EventArgs) Handles cbAddNewVideoCategory.Click
        doTreeActions(BrowseMediaStructureAction.btnNewCategoryClick)
    End Sub

    Private Sub cbAddNewPictureCategory_Click(sender As System.Object, e As System.EventArgs) Handles cbAddNewPictureCategory.Click
        doTreeActions(BrowseMediaStructureAction.btnNewCategoryClick)
    End Sub

    Private Sub cbAddNewPictureFolder_Click(sender As System.Object, e As System.EventArgs) Handles cbAddNewPictureFolder.Click
        addPicturePath("")
    End Sub

    Private Sub cbExpandAllPictureNodes_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cbExpandAllPictureNodes.MouseUp
        ' Reacts only to the left button. A flag is set in the page script before all nodes are
        ' expanded.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            execJSScript(wbSettingsFolderPics, "ezfp_expandshowsall = true; expandcollapseAllNodes(true);", False)
        End If
    End Sub

    Private Sub cbCollapseAllPictureNodes_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles cbCollapseAllPictureNodes.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Collapses every node except the one keyed 'ezfpimagecategories', so that node stays
            ' expanded.
            execJSScript(wbSettingsFolderPics, "$('#tree').fancytree('getRootNode').visit(function(node){if(node.key !== 'ezfpimagecategories'){node.setExpanded(false);}});", False)
        End If
    End Sub

#End Region

End Class
