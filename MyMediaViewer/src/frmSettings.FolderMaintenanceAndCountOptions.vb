' Event handlers for the settings form's folder maintenance, count display and maintenance
' options. Most checkbox and numeric handlers write the control's value as a string to the config
' store through setConfigValueByParam under a fixed key. Many skip that write while
' bypassUpdateConfig is set, and some also copy the value into a global. Several then rebuild a
' page on the main form, but only when that page's index is the one currently shown, so hidden
' pages are not rebuilt. Button handlers ask for confirmation before doing database or file work.
' The folder path update is the longest flow: it normalizes the paths, confirms, disables the main
' timer and this form, updates videos then images, waits for the main form's folder workers,
' refreshes the web panels and then restores the UI.
#Region " Imports "

Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Security.Permissions
Imports System.Threading
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.Drawing.Text

#End Region

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

#Region " frmSettings Events "

    ''' <summary>
    ''' Replaces an old folder path prefix with a new one in the stored video and/or image records,
    ''' depending on the two checkboxes, then refreshes the folder lists and web panels.
    ''' </summary>
    Private Sub folderMaintenanceRunUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles folderMaintenanceRunUpdate.Click
        ' Both paths are trimmed, so surrounding spaces typed into the boxes never become part of
        ' a stored path.
        Dim sSearchOldPath As String = folderMaintenanceOldPath.Text.Trim
        Dim sSearchNewPath As String = folderMaintenanceNewPath.Text.Trim

        Dim sUpdateMediaType As String
        ' The checkbox pair picks the wording of the confirmation prompt. If neither box is
        ' checked, the handler leaves without prompting or changing anything.
        If folderMaintenanceUpdateImages.Checked And folderMaintenanceUpdateVideos.Checked Then
            sUpdateMediaType = "videos and images"
        ElseIf folderMaintenanceUpdateImages.Checked Then
            sUpdateMediaType = "images"
        ElseIf folderMaintenanceUpdateVideos.Checked Then
            sUpdateMediaType = "videos"
        Else
            Exit Sub
        End If

        ' An empty new path makes the whole click a no-op. The old path is not checked, so an
        ' empty old path still reaches addSlash and the prompt.
        If sSearchNewPath <> "" Then
            ' check last char for slash

            sSearchNewPath = addSlash(sSearchNewPath)
            ' Both paths go through addSlash so that old and new are passed to the update routines
            ' in the same form. The prompt shows them through removeSlash.
            sSearchOldPath = addSlash(sSearchOldPath)

            If frmEZFPMessageBox.showEZFPMsgBox("Old path: <b>" & removeSlash(sSearchOldPath) & "</b>" & vbCrLf & "New path: <b>" & removeSlash(sSearchNewPath) & "</b>" & vbCrLf & vbCrLf & "Update all " & sUpdateMediaType & "?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
                ' change cursor to hourglass
                showCursor(1)
                ' The main form's timer is stopped for the whole update and only re-enabled after
                ' the folder workers have finished, so its ticks do not run while records are half
                ' rewritten.
                frmMain.Timer1.Enabled = False

                ' The form is disabled before the long work starts, and DoEvents lets the disabled
                ' state and the hourglass cursor paint first.
                Me.Enabled = False
                DoEvents(False)

                ' An exception from the video update skips the image update and is reported at the end.
                ' Either way, the refresh, the cursor reset and the re-enabling below still run.
                Dim sUpdateError As String = ""
                Try

                    ' Videos are updated before images, and each update runs only if its checkbox
                    ' is still checked when the user answers Yes.
                    If folderMaintenanceUpdateVideos.Checked Then
                        doUpdateVideoFolderPath(sSearchOldPath, sSearchNewPath, True, True, False, False, True)
                    End If

                    If folderMaintenanceUpdateImages.Checked Then
                        doUpdateImageFolderPath(sSearchOldPath, sSearchNewPath, True, False, True)
                    End If

                Catch ex As Exception
                    ' catch error
                    sUpdateError = ex.Message
                End Try

                ' refreshPaths starts the folder reloading that the loop below waits on.
                refreshPaths(-1, False)

                ' The loop polls both main-form folder workers once a second and pumps messages
                ' between polls so their completion events can run. A refresh that takes about 2.5
                ' seconds passes through three iterations.
                While frmMain.bwGetFolders.IsBusy Or frmMain.bwGetPicFolders.IsBusy
                    Sleep(1000)
                    DoEvents(False)
                End While

                ' The web panels are refreshed only after both workers have finished, so they are
                ' built from the updated folder lists.
                doRefreshWebPanels()

                ' change cursor back to normal
                showCursor(0)

                Me.Enabled = True
                frmMain.Timer1.Enabled = True

                ' Clears any status text left by the update routines before the result message is
                ' shown.
                frmMain.displayStatus("", False, -1, False)

                ' sUpdateError holds only the message text of the first exception, so the user
                ' sees that text with no stack or type.
                If sUpdateError <> "" Then
                    frmEZFPMessageBox.showEZFPMsgBox("Update failed: " & sUpdateError, vbCritical, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                Else
                    frmEZFPMessageBox.showEZFPMsgBox("Done", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The numeric value is stored through CStr. There is no bypassUpdateConfig check here, so
    ''' setting the control while the form loads also writes the value.
    ''' </summary>
    Private Sub ImportFileToDirectoryRatio_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImportFileToDirectoryRatio.ValueChanged
        setConfigValueByParam("importfiletodirectoryratio", CStr(ImportFileToDirectoryRatio.Value), Nothing, False, False)
    End Sub

    Private Sub chkUseOldMediaDetailsProcess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseOldMediaDetailsProcess.CheckedChanged
        setConfigValueByParam("useoldmediadetailsprocess", CStr(chkUseOldMediaDetailsProcess.Checked), Nothing, False, False)
    End Sub

    Private Sub chkUseOldImportProcess_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOldImportProcess.CheckedChanged
        setConfigValueByParam("alwaysusev1importprocess", CStr(chkUseOldImportProcess.Checked), Nothing, False, False)
    End Sub

    ''' <summary>
    ''' Besides the stored setting, the global g_UnhideMediaFiles is updated at once, so code that
    ''' reads the global sees the change without reloading config.
    ''' </summary>
    Private Sub chkUnhideMediaFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkUnhideMediaFiles.CheckedChanged
        setConfigValueByParam("unhidemediafiles", CStr(chkUnhideMediaFiles.Checked), Nothing, False, False)
        g_UnhideMediaFiles = chkUnhideMediaFiles.Checked
    End Sub

    Private Sub chkUseOldImageMetadataProcess_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOldImageMetadataProcess.CheckedChanged
        setConfigValueByParam("useoldimagemetadataprocess", CStr(chkUseOldImageMetadataProcess.Checked), Nothing, False, False)
        ' The global is updated at the same time as the config entry, so it matches the checkbox
        ' even before anything reloads the settings.
        g_UseOldImageMetadataProcess = chkUseOldImageMetadataProcess.Checked
    End Sub

    ''' <summary>
    ''' After confirmation, clears the mplayerswitch setting and deletes every config row whose
    ''' parameter begins with the prefix in sWhere. It then calls saveDBConn.
    ''' </summary>
    Private Sub cbMPlayerFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMPlayerFix.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Run the Player config fix?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
            setConfigValueByParam("mplayerswitch", "", Nothing, False, False)
            Dim sWhere As String = "mplayer:"
            Dim qRecSet = From recset As configsettings In db.configsettings _
                            Where recset.parameter.StartsWith(sWhere) _
                            Select recset
            ' Count runs the query once, and the For Each runs it again to list the rows to
            ' delete.
            If qRecSet.Count > 0 Then
                ' Each delete is saved on its own. An exception leaves the rows already deleted
                ' saved, skips the rest and is swallowed without a message.
                Try
                    For Each cfg_rs As configsettings In qRecSet
                        db.DeleteObject(cfg_rs)
                        db.SaveChanges()
                    Next
                Catch
                End Try
            End If
            saveDBConn(True, False, False, False)

        End If
    End Sub

    ''' <summary>
    ''' bypassUpdateConfig stops both the write and the page refresh while the checkbox is being set
    ''' from code. Only video page 0 is redrawn, because it is the page this count setting feeds
    ''' here.
    ''' </summary>
    Private Sub chkShowVideoCategoryCounts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowVideoCategoryCounts.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showvideocategorycounts", CStr(chkShowVideoCategoryCounts.Checked), Nothing, False, False)
            If iVideoPage = 0 Then
                frmMain.doRaiseVideoCategoryPageEvent(False)
            End If
        End If
    End Sub

    Private Sub chkShowVideoFolderCounts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowVideoFolderCounts.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showvideofoldercounts", CStr(chkShowVideoFolderCounts.Checked), Nothing, False, False)
            ' Video page 1 is refreshed through the folder page event with empty and zero
            ' arguments. Other pages pick up the setting the next time they are built.
            If iVideoPage = 1 Then
                frmMain.doRaiseVideoFolderPageEvent("", 0, False, 0)
            End If
        End If
    End Sub

    Private Sub chkShowImageCategoryCounts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowImageCategoryCounts.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showimagecategorycounts", CStr(chkShowImageCategoryCounts.Checked), Nothing, False, False)
            ' The image handlers compare against named page constants, while the video handlers
            ' use literal page indexes.
            If iImagePage = IMAGE_PAGE_CATEGORIES Then
                frmMain.doRaiseImageCategoryPageEvent(False)
            End If
        End If
    End Sub

    Private Sub chkShowImageFolderCounts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowImageFolderCounts.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showimagefoldercounts", CStr(chkShowImageFolderCounts.Checked), Nothing, False, False)
            If iImagePage = IMAGE_PAGE_FOLDERS Then
                frmMain.doRaiseImageFolderPageEvent("", 0, False, 0)
            End If
        End If
    End Sub

    Private Sub chkChangeApplicationTitle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkChangeApplicationTitle.CheckedChanged
        setConfigValueByParam("changeapplicationtitle", CStr(chkChangeApplicationTitle.Checked), Nothing, False, False)
    End Sub

    Private Sub cbBackupDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBackupDatabase.Click

    End Sub

    ''' <summary>
    ''' Passes this form to doBackupDatabase along with the database name.
    ''' </summary>
    Private Sub cbBackupDatabase1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBackupDatabase1.Click
        ' backup database to separate file based on date & time of backup
        doBackupDatabase(ezfpDBName, True, Me)
    End Sub

    Private Sub ImportTimeout_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportTimeout.ValueChanged
        setConfigValueByParam("importtimeout", CStr(ImportTimeout.Value), Nothing, False, False)
    End Sub

    Private Sub chkClipVideoTagCategoryThumbnail_CheckedChanged(sender As Object, e As EventArgs) Handles chkClipVideoTagCategoryThumbnail.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("clipvideotagcategorythumbnail", CStr(chkClipVideoTagCategoryThumbnail.Checked), Nothing, False, False)
            ' Only video page index 3 is rebuilt, so a change made while another page is shown is
            ' only stored.
            If iVideoPage = 3 Then
                rebuildVideoPage()
            End If
        End If

    End Sub

    Private Sub chkShowVideoTagCategoryCounts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowVideoTagCategoryCounts.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showvideotagcategorycounts", CStr(chkShowVideoTagCategoryCounts.Checked), Nothing, False, False)
            If iVideoPage = 3 Then
                rebuildVideoPage()
            End If
        End If
    End Sub

    Private Sub chkClipImageTagCategoryThumbnail_CheckedChanged(sender As Object, e As EventArgs) Handles chkClipImageTagCategoryThumbnail.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("clipimagetagcategorythumbnail", CStr(chkClipImageTagCategoryThumbnail.Checked), Nothing, False, False)
            ' Image page 3 is rebuilt through rebuildPicturePage with -1 and True, the same call
            ' that the other image-page-3 settings use.
            If iImagePage = 3 Then
                rebuildPicturePage(-1, True)
            End If
        End If

    End Sub

    Private Sub chkShowImageTagCategoryCounts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowImageTagCategoryCounts.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showimagetagcategorycounts", CStr(chkShowImageTagCategoryCounts.Checked), Nothing, False, False)
            If iImagePage = 3 Then
                rebuildPicturePage(-1, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This one setting affects both media types, so each one's page 3 is checked and rebuilt on
    ''' its own.
    ''' </summary>
    Private Sub chkAutoGenTagThumbnail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoGenTagThumbnail.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("autogentagthumbnails", CStr(chkAutoGenTagThumbnail.Checked), Nothing, False, False)
            If iVideoPage = 3 Then
                rebuildVideoPage()
            End If
            If iImagePage = 3 Then
                rebuildPicturePage(-1, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the count settings, this rebuilds both the video and picture pages whatever page is
    ''' current, since the extension display applies to both pages.
    ''' </summary>
    Private Sub chkAlwaysShowMediaExtension_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysShowMediaExtension.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showmediaextension", CStr(chkAlwaysShowMediaExtension.Checked), Nothing, False, False)
            rebuildVideoPage()
            rebuildPicturePage(-1, True)
        End If
    End Sub

    ''' <summary>
    ''' doGlobalDownloadURL returns a string, and a blank or whitespace-only result means nothing is
    ''' chosen as the tag image.
    ''' </summary>
    Private Sub UrlToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UrlToolStripMenuItem.Click
        Dim sURL As String = doGlobalDownloadURL("")
        If sURL.Trim.Length > 0 Then
            doSelectTagImage(sURL)
        End If
    End Sub

    Private Sub chkSaveCustomImageCacheToDB_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveCustomImageCacheToDB.CheckedChanged
        setConfigValueByParam("savecustomimagecachetodb", CStr(chkSaveCustomImageCacheToDB.Checked), Nothing, False, False)

    End Sub

    ''' <summary>
    ''' This handler is guarded by bLoadInitComplete instead of bypassUpdateConfig, so the config is
    ''' always written but the settings are reloaded only once initial loading has finished.
    ''' </summary>
    Private Sub chkBypassFFMPEG_CheckedChanged(sender As Object, e As EventArgs) Handles chkBypassFFMPEG.CheckedChanged
        setConfigValueByParam("bypassffmpeg", CStr(chkBypassFFMPEG.Checked), Nothing, False, False)
        If bLoadInitComplete Then
            doLoadMTNSettings()
        End If
    End Sub
    ''' <summary>
    ''' The global is assigned before the guard, so it follows the checkbox even while the form is
    ''' being filled from config and nothing is written.
    ''' </summary>
    Private Sub chkUseOldStripCharacters_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOldStripCharacters.CheckedChanged
        EZFP_USEOLDASCIICHARACTERLOGIC = chkUseOldStripCharacters.Checked
        If Not bypassUpdateConfig Then
            setConfigValueByParam("useoldstripcharacters", CStr(chkUseOldStripCharacters.Checked), Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' The numeric box is scaled by 1,000,000 before CLng, so a value of 2.5 is passed as 2500000.
    ''' The form stays disabled and the status reads "Applying patch" while doFixImageFileSize runs.
    ''' </summary>
    Private Sub cbImageFilesizeFix_Click(sender As Object, e As EventArgs) Handles cbImageFilesizeFix.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Run image filesize fix?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
            frmMain.displayStatus("Applying patch", False, -1, False)
            Me.Enabled = False
            doFixImageFileSize(CLng(nImageFilesizeFix.Value * 1000000), False)
            Me.Enabled = True
            frmMain.displayStatus("", False, -1, False)
            frmEZFPMessageBox.showEZFPMsgBox("Done", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Private Sub cbResetTagCategoryPresets_Click(sender As Object, e As EventArgs) Handles cbResetTagCategoryPresets.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Reset tag category presets?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
            ' Copies the original presets back into the working global, then stores them under the
            ' key "EZFP_TAGCATEGORY_PRESETS". That key is written in upper case, unlike the
            ' lower-case keys used elsewhere in this form.
            EZFP_TAGCATEGORY_PRESETS = EZFP_TAGCATEGORY_PRESETS_ORIG
            setConfigValueByParam("EZFP_TAGCATEGORY_PRESETS", EZFP_TAGCATEGORY_PRESETS, Nothing, False, False)
            frmEZFPMessageBox.showEZFPMsgBox("Done", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    ''' <summary>
    ''' The clipboard image is saved to a temporary file first. Only if that file exists is it used
    ''' as the tag image, so an empty or failed clipboard save does nothing.
    ''' </summary>
    Private Sub PasteThumbnailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteThumbnailToolStripMenuItem.Click
        Dim sTempFilePath As String = frmMain.doSaveClipboardImageToTempFile()
        If File.Exists(sTempFilePath) Then
            doSelectTagImage(sTempFilePath)
        End If
    End Sub

    Private Sub chkWatchLaterSort_CheckedChanged(sender As Object, e As EventArgs) Handles chkWatchLaterSort.CheckedChanged

    End Sub

    ''' <summary>
    ''' The check state has already changed when the prompt appears. Only a Yes answer stores it,
    ''' and a No leaves the checkbox toggled without a stored change.
    ''' </summary>
    Private Sub chkBypassFormMoveTimerToggle_CheckedChanged(sender As Object, e As EventArgs) Handles chkBypassFormMoveTimerToggle.CheckedChanged
        If Not bypassUpdateConfig Then
            If frmEZFPMessageBox.showEZFPMsgBox("Toggle bypass timer?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
                setConfigValueByParam("bypassformmovetimertoggle", CStr(chkBypassFormMoveTimerToggle.Checked), Nothing, False, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checking the box also turns the tips on at once through frmDidYouKnow. Unchecking it only
    ''' stores the setting.
    ''' </summary>
    Private Sub chkShowEazyflixpixTips_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowEazyflixpixTips.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("showeazyflixpixtips", CStr(chkShowEazyflixpixTips.Checked), Nothing, False, False)
            If chkShowEazyflixpixTips.Checked Then
                frmDidYouKnow.enableEZFPTips()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Here the global is updated inside the bypassUpdateConfig guard, so setting the checkbox from
    ''' code leaves g_chkBypassRememberFolderSort unchanged.
    ''' </summary>
    Private Sub chkBypassRememberFolderSort_CheckedChanged(sender As Object, e As EventArgs) Handles chkBypassRememberFolderSort.CheckedChanged
        If Not bypassUpdateConfig Then
            g_chkBypassRememberFolderSort = chkBypassRememberFolderSort.Checked
            setConfigValueByParam("bypassrememberfoldersort", CStr(chkBypassRememberFolderSort.Checked), Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' The confirmation prompt is given this form as an argument, while the final "Done" box passes
    ''' Nothing. Video thumbnail images are backed up before tag images.
    ''' </summary>
    Private Sub cbBackupCustomImages_Click(sender As Object, e As EventArgs) Handles cbBackupCustomImages.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Backup custom tag and video thumbnail images?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then

            doBackupCustomVideoThumbnailImages(Me, False)
            doBackupTagImages(Me, False)

            frmEZFPMessageBox.showEZFPMsgBox("Done", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Private Sub cbRestoreCustomImages_Click(sender As Object, e As EventArgs) Handles cbRestoreCustomImages.Click
        If frmEZFPMessageBox.showEZFPMsgBox("Restore custom tag and video thumbnail images?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Me, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then

            ' The restore runs in the same order as the backup: video thumbnail images first, then
            ' tag images.
            doRestoreCustomVideoThumbnailImages(Me)
            doRestoreTagImages(Me)

            frmEZFPMessageBox.showEZFPMsgBox("Done", vbInformation, vbOKOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False)
        End If
    End Sub

    Private Sub chkBackgroundGenerateVideoPreviewGif_CheckedChanged(sender As Object, e As EventArgs) Handles chkBackgroundGenerateVideoPreviewGif.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("backgroundgeneratevideopreviewgif", CStr(chkBackgroundGenerateVideoPreviewGif.Checked), Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' After storing the quality flag, the background preview generation is restarted only when
    ''' doPromptDeleteHoverVideoGIFS returns False.
    ''' </summary>
    Private Sub chkBackgroundGenerateVideoPreviewHighQuality_CheckedChanged(sender As Object, e As EventArgs) Handles chkBackgroundGenerateVideoPreviewHighQuality.CheckedChanged
        If Not bypassUpdateConfig Then
            setConfigValueByParam("backgroundgeneratevideopreviewgifhq", CStr(chkBackgroundGenerateVideoPreviewHighQuality.Checked), Nothing, False, False)
            If Not doPromptDeleteHoverVideoGIFS() Then
                frmMain.doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs only on video page 2. The built script selects the display-options dropdown entry whose
    ''' index equals videoThumbnailPreview, so for a value of 1 it contains "{index: String(1) }".
    ''' </summary>
    Private Sub doSetVideoHoverPreviewDisplayOption()
        If iVideoPage = 2 Then
            execJSScript(frmMain.WebBrowser1, "$('#ezfp-displayoptions-hoverthumbnails').ddslick('select', {index: String(" & CStr(videoThumbnailPreview) & ") });", False)
        End If
    End Sub

    ''' <summary>
    ''' Stores the hover preview mode in both the field and the config. When video page 2 is
    ''' showing, it also pushes the mode into the page script, syncs the dropdown, asks any running
    ''' preview worker to cancel and starts preview generation again.
    ''' </summary>
    Public Sub setThumbnailHoverPreview(ByVal idx As Integer)
        If Not bypassUpdateConfig Then
            videoThumbnailPreview = idx
            setConfigValueByParam("videomouseoverpreview", CStr(videoThumbnailPreview), Nothing, False, False)
            If iVideoPage = 2 Then
                execJSScript(frmMain.WebBrowser1, "anividpreview = " & CStr(videoThumbnailPreview) & ";", True)
                doSetVideoHoverPreviewDisplayOption()
                ' CancelAsync only requests a stop. The start call that follows is made right
                ' away, without waiting for the worker to finish.
                If frmMain.bgwThumbPreview.IsBusy Then
                    frmMain.bgwThumbPreview.CancelAsync()
                End If
                frmMain.doStartVideoThumbnailHoverPreviewBackgroundGenerationProcess()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A radio button raises CheckedChanged both when it becomes unchecked and when it becomes
    ''' checked. Testing Checked makes sure only the newly selected option calls
    ''' setThumbnailHoverPreview.
    ''' </summary>
    Private Sub rbThumbnailHoverPreview0_CheckedChanged(sender As Object, e As EventArgs) Handles rbThumbnailHoverPreview0.CheckedChanged
        If rbThumbnailHoverPreview0.Checked Then
            setThumbnailHoverPreview(VideoThumbnailPreviewOptions.Off)
        End If
    End Sub

    Private Sub rbThumbnailHoverPreview1_CheckedChanged(sender As Object, e As EventArgs) Handles rbThumbnailHoverPreview1.CheckedChanged
        If rbThumbnailHoverPreview1.Checked Then
            setThumbnailHoverPreview(VideoThumbnailPreviewOptions.Slideshow)
        End If
    End Sub

    Private Sub rbThumbnailHoverPreview2_CheckedChanged(sender As Object, e As EventArgs) Handles rbThumbnailHoverPreview2.CheckedChanged
        If rbThumbnailHoverPreview2.Checked Then
            setThumbnailHoverPreview(VideoThumbnailPreviewOptions.Video)
        End If
    End Sub

    ''' <summary>
    ''' The image thumbnail cache size is recalculated after the compact prompt returns, whatever
    ''' the user answered.
    ''' </summary>
    Private Sub cbCompactDatabase_Click(sender As Object, e As EventArgs) Handles cbCompactDatabase.Click
        doPromptCompactDB(ezfpDBName, True)
        calculateImageThumbCacheSize(0)
    End Sub

#End Region

End Class
