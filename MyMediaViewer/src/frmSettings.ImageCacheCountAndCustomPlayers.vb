' Settings-form handlers that save option changes and apply them to the running program, measure
' cache sizes on a background worker, and manage the custom media player and image viewer lists
' and tag presets. Most checkbox and numeric handlers do nothing while bypassUpdateConfig is set;
' otherwise they write a config key through setConfigValueByParam and then refresh whatever
' depends on it. The cache worker reports each size through ReportProgress, and the progress
' handler on the UI thread writes it into labels. Adding, selecting and deleting custom players go
' through SQL on customplayersettings, and the list is reloaded afterwards.
Imports System.ComponentModel
Imports System.IO

Partial Public Class frmSettings
    Inherits EZFPManagedContainer
    Private Sub chkShowMouseoverFolderThumbnail_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowMouseoverFolderThumbnail.CheckedChanged
        ' This handler has no bypassUpdateConfig guard, so it saves the value even when code sets
        ' the checkbox; the main form's hover buttons refresh only after the form has finished
        ' loading.
        setConfigValueByParam("showpicmouseoverfolderthumbnail", chkShowMouseoverFolderThumbnail.Checked)

        If bLoadInitComplete Then frmMain.refreshHoverImageCheckButtons()
    End Sub

    Private Sub chkDisplayVideoTitle_CheckedChanged(sender As Object, e As EventArgs) Handles chkDisplayVideoTitle.CheckedChanged
        If Not bypassUpdateConfig Then

            setConfigValueByParam("displayvideotitle", chkDisplayVideoTitle.Checked)

            ' The flag is set before the rebuild so remakeVideoPage can keep the last selected
            ' movie highlighted across the redraw.
            HighlightLastSelectedMovie = True
            remakeVideoPage()
        End If
    End Sub

    Private Sub cbImportTitleFromVideos_Click(sender As Object, e As EventArgs) Handles cbImportTitleFromVideos.Click
        If frmEZFPMessageBox.showEZFPMsgBox("This will import the Title from file metadata into the custom title field for all videos. It could take a while to run, are you sure you want to start it now?", MsgBoxStyle.Question, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            ' The import runs on the UI thread, so the form stays busy until it returns. After
            ' that the form closes with g_ApplicationExit set to 2, following the restart message.
            doImportTitleFromVideos()
            frmEZFPMessageBox.showEZFPMsgBox("Processing complete. " & EZFP_RESTART_MESSAGE)

            g_ApplicationExit = 2
            Me.Close()
        End If
    End Sub

    Private Sub cbRefreshImageTotals_Click(sender As Object, e As EventArgs) Handles cbRefreshImageTotals.Click
        frmMain.getMediaContentStats(3)
    End Sub

    Private Sub thumbbackcolor_Click(sender As Object, e As EventArgs) Handles thumbbackcolor.Click
        ' The colour is kept as an HTML colour string, for example Color.Red becomes "Red" and
        ' other colours become "#RRGGBB". The swatch button's BackColor shows the choice.
        With Me.ColorDialog1
            If .ShowDialog() = DialogResult.OK Then
                thumbbackcolor.BackColor = .Color
                setConfigValueByParam("vidthumbbackcolor", System.Drawing.ColorTranslator.ToHtml(.Color))
            End If
        End With
    End Sub

    Private Sub thumbforecolor_Click(sender As Object, e As EventArgs) Handles thumbforecolor.Click
        With Me.ColorDialog1
            If .ShowDialog() = DialogResult.OK Then
                thumbforecolor.BackColor = .Color
                setConfigValueByParam("vidthumbforecolor", System.Drawing.ColorTranslator.ToHtml(.Color))
            End If
        End With
    End Sub

    Private Sub cmboSelectTheme_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmboSelectTheme.SelectedIndexChanged
        ' bypassSelectionEvent lets code change the selected theme without loading it again.
        If Not cmboSelectTheme.bypassSelectionEvent Then
            toggleDoingUpdateColors(True)
            loadColorTheme(cmboSelectTheme.SelectedItem.text)
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub cbSaveTheme_Click(sender As Object, e As EventArgs) Handles cbSaveTheme.Click
        doSaveColors()
    End Sub

    Private Sub chkVideoFolderRefreshSchedule_CheckedChanged(sender As Object, e As EventArgs) Handles chkVideoFolderRefreshSchedule.CheckedChanged
        If Not bypassUpdateConfig Then
            If bIsRestrictedEdition Then
                ' In the restricted edition a tick is undone at once. Setting Checked to False
                ' runs this handler again, and with Checked now False it falls through and does
                ' nothing.
                If chkVideoFolderRefreshSchedule.Checked Then
                    chkVideoFolderRefreshSchedule.Checked = False
                    showRestrictedEditionMessage()
                End If
            Else

                setConfigValueByParam("videorefreshscheduletoggle", chkVideoFolderRefreshSchedule.Checked)

                ' bRunEZFPAutoRefresh is cleared whenever this schedule setting is saved.
                bRunEZFPAutoRefresh = False
            End If
        End If
    End Sub

    Private Sub chkImageFolderRefreshSchedule_CheckedChanged(sender As Object, e As EventArgs) Handles chkImageFolderRefreshSchedule.CheckedChanged
        If Not bypassUpdateConfig Then
            If bIsRestrictedEdition Then
                If chkImageFolderRefreshSchedule.Checked Then
                    chkImageFolderRefreshSchedule.Checked = False
                    showRestrictedEditionMessage()
                End If
            Else

                setConfigValueByParam("imagerefreshscheduletoggle", chkImageFolderRefreshSchedule.Checked)

                bRunEZFPAutoRefresh = False
            End If
        End If
    End Sub

    Private Sub dtEZFPRefreshSchedule_ValueChanged(sender As Object, e As EventArgs) Handles dtEZFPRefreshSchedule.ValueChanged

        ' Like the checkbox handlers above, this saves the schedule time and clears
        ' bRunEZFPAutoRefresh, but it has no bypassUpdateConfig guard.
        setConfigValueByParam("ezfprefreshschedule", dtEZFPRefreshSchedule.Value)

        bRunEZFPAutoRefresh = False
    End Sub

    ''' <summary>
    ''' Folder pages visited in the old image folder view.
    ''' </summary>
    Private inavHistory As New Microsoft.VisualBasic.Collection
    Private Sub chkUseOldFolderView_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOldFolderView.CheckedChanged
        If Not bypassUpdateConfig Then

            setConfigValueByParam("oldimagefolderview", chkUseOldFolderView.Checked)

            frmEZFPMessageBox.showEZFPMsgBox("Old image folder view has been turned " & IIf(chkUseOldFolderView.Checked, "on", "off"))
            ' Switching views empties the picturefolders table, clears the folder history and goes
            ' back to the categories page, so nothing from the previous view is reused before the
            ' page is rebuilt.
            ExecSQL("DELETE picturefolders")
            inavHistory.Clear()
            iImagePage = IMAGE_PAGE_CATEGORIES

            rebuildPicturePage()
        End If
    End Sub

    Private Sub cbClearVCache_Click(sender As Object, e As EventArgs) Handles cbClearVCache.Click
        doClearVCache()
        frmEZFPMessageBox.showEZFPMsgBox("Video thumbnail cache cleared")
        ' After the cache files are removed, the "FORCE" argument makes the video page regenerate
        ' for all items.
        frmMain.doGenerateVideoPage("ALL", 1, "", True, False, "FORCE")
    End Sub

    ''' <summary>
    ''' The worker sums file sizes for ten cache locations. e.Argument selects one entry by its key,
    ''' or 0 for all of them. ProgressPercentage carries the entry key rather than a percentage, and
    ''' 100 is kept for the grand total. For example, an argument of 5 measures only the vcache
    ''' jpgs, reports them as 5, then reports 100 with that same size as the total.
    ''' </summary>
    Private Sub bgwImageCacheCount_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwImageCacheCount.DoWork
        Dim cSize As Long
        Dim cCacheTotalSize As Long = 0
        Try
            Dim cStart As Integer = CInt(e.Argument)

            Dim cFile As String
            Dim cFileLength As Long
            Dim fDictionary As New Dictionary(Of Integer, String)

            ' Each value holds a folder and a file pattern joined by UDELIM. Split(…)(0) is the
            ' directory to check and list, and Split(…)(1) is the search pattern passed to
            ' Directory.GetFiles.
            fDictionary.Add(1, ezfpImageThumbFolder & UDELIM & "category_thumb_" & ezfpDBID & "_*")
            fDictionary.Add(2, ezfpImageThumbFolder & UDELIM & "folder_thumb_*")
            fDictionary.Add(3, ezfpCacheFolder & "\" & UDELIM & "fcache.bin")
            fDictionary.Add(4, ezfpImageThumbFolder & UDELIM & "thumb_*")
            fDictionary.Add(5, ezfpCacheFolder & "\vcache\" & UDELIM & "*.jpg")
            fDictionary.Add(6, ezfpVideoClipFolder & UDELIM & "*.jpg")
            fDictionary.Add(7, ezfpCacheFolder & "\bcache\" & UDELIM & "*.jpg")
            fDictionary.Add(8, ezfpImageThumbFolder & UDELIM & "folder_vthumb_*")
            fDictionary.Add(9, ezfpCacheFolder & "\" & UDELIM & "vfcache.bin")
            fDictionary.Add(10, ezfpVideoPreviewFolder & "\" & UDELIM & "*.gif")

            Dim fCount As Integer = fDictionary.Count
            For i As Integer = 1 To fCount

                ' Cancellation is checked before each entry and after each file, and it returns
                ' without sending a total.
                If bgwImageCacheCount.CancellationPending Then Return
                If cStart = 0 Or cStart = i Then
                    cSize = 0
                    ' A missing folder still reports its entry, with cSize just reset to 0, so its
                    ' label shows zero instead of an older value.
                    If Directory.Exists(Split(fDictionary(i), UDELIM)(0)) Then

                        Dim filePaths As String() = Directory.GetFiles(Split(fDictionary(i), UDELIM)(0), Split(fDictionary(i), UDELIM)(1))
                        For Each cFile In filePaths
                            Dim fInfo As New System.IO.FileInfo(cFile)
                            ' A file that cannot be read, for example because it was removed or
                            ' access was denied, counts as 0 bytes instead of stopping the count.
                            Try
                                cFileLength = fInfo.Length
                            Catch fileEx As IOException
                                cFileLength = 0
                            Catch fileEx As UnauthorizedAccessException
                                cFileLength = 0
                            End Try
                            cSize = cSize + cFileLength
                            If bgwImageCacheCount.CancellationPending Then Return
                        Next
                        cCacheTotalSize = cCacheTotalSize + cSize
                        ' convertNumbertoData turns the byte count into the display text that the
                        ' progress handler puts straight into a label.
                        bgwImageCacheCount.ReportProgress(i, convertNumbertoData(cSize))
                    Else
                        bgwImageCacheCount.ReportProgress(i, convertNumbertoData(cSize))
                    End If
                End If
            Next


            bgwImageCacheCount.ReportProgress(100, convertNumbertoData(cCacheTotalSize))


        Catch ex As Exception

        End Try

    End Sub

    Private Sub bgwImageCacheCount_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgwImageCacheCount.ProgressChanged
        ' This runs on the UI thread. Keys do not match label numbers one to one: 1 fills both
        ' lblPicCache1 and lblPicCache8, 8 goes to lblPicCache9, 9 goes to lblPicCache10 and 10
        ' goes to the video preview label.
        Select Case e.ProgressPercentage
            Case 1
                lblPicCache1.Text = e.UserState
                lblPicCache8.Text = e.UserState
            Case 2
                lblPicCache2.Text = e.UserState
            Case 3
                lblPicCache3.Text = e.UserState
            Case 4
                lblPicCache4.Text = e.UserState
            Case 5
                lblPicCache5.Text = e.UserState
            Case 6
                lblPicCache6.Text = e.UserState
            Case 7
                lblPicCache7.Text = e.UserState
            Case 8
                lblPicCache9.Text = e.UserState
            Case 9
                lblPicCache10.Text = e.UserState
            Case 10
                lblVideoPreviewCache.Text = e.UserState
            Case 100
                lblTotalCacheSize.Text = "Total cache size: " & e.UserState
        End Select
    End Sub

    Private Sub chkRefreshImageThumbnails_CheckedChanged(sender As Object, e As EventArgs) Handles chkRefreshImageThumbnails.CheckedChanged
        If Not bypassUpdateConfig Then

            setConfigValueByParam("refreshimagethumbnails", chkRefreshImageThumbnails.Checked)

            ' The global is updated together with the stored setting, so refreshes take effect
            ' without reading the config again.
            g_RefreshGeneratesThumbnails = chkRefreshImageThumbnails.Checked
        End If
    End Sub

    Private Sub cbRefreshImageCacheCount_Click(sender As Object, e As EventArgs) Handles cbRefreshImageCacheCount.Click
        calculateImageThumbCacheSize()
    End Sub
    Private Sub nhkForwardSmall_ValueChanged(sender As Object, e As EventArgs) Handles nhkForwardSmall.ValueChanged
        doSetPlayerHotKeyValue("smallffwd", nhkForwardSmall)
    End Sub

    Private Sub nhkForwardLarge_ValueChanged(sender As Object, e As EventArgs) Handles nhkForwardLarge.ValueChanged
        doSetPlayerHotKeyValue("largeffwd", nhkForwardLarge)
    End Sub

    Private Sub nhkBackwardSmall_ValueChanged(sender As Object, e As EventArgs) Handles nhkBackwardSmall.ValueChanged
        doSetPlayerHotKeyValue("smallrwnd", nhkBackwardSmall)
    End Sub

    Private Sub nhkBackwardLarge_ValueChanged(sender As Object, e As EventArgs) Handles nhkBackwardLarge.ValueChanged
        doSetPlayerHotKeyValue("largerwnd", nhkBackwardLarge)
    End Sub
    ''' <summary>
    ''' Each key name maps to its own config key. Only the small jumps are also pushed to the
    ''' embedded player, with 1 for forward and 0 for backward. The large jump values are only
    ''' stored.
    ''' </summary>
    Private Sub doSetPlayerHotKeyValue(hotkeytext As String, ByRef n As NumericUpDown)
        If Not bypassUpdateConfig Then
            Select Case hotkeytext
                Case "smallffwd"

                    setConfigValueByParam("nhotkeysmallffwd", n.Value)

                    frmEmbeddedWMP.doSetPlayerSmallJumpUI(1, n.Value)
                Case "largeffwd"

                    setConfigValueByParam("nhotkeylargeffwd", n.Value)

                Case "smallrwnd"

                    setConfigValueByParam("nhotkeysmallrwnd", n.Value)

                    frmEmbeddedWMP.doSetPlayerSmallJumpUI(0, n.Value)
                Case "largerwnd"

                    setConfigValueByParam("nhotkeylargerwnd", n.Value)

            End Select
        End If
    End Sub

    Private Sub chkEZFPMediaKeys_CheckedChanged(sender As Object, e As EventArgs) Handles chkEZFPMediaKeys.CheckedChanged
        If Not bypassUpdateConfig Then

            setConfigValueByParam("ezfpmediakeys", chkEZFPMediaKeys.Checked)

        End If
    End Sub

    Private Sub chkVideoFileAssociations_CheckedChanged(sender As Object, e As EventArgs) Handles chkVideoFileAssociations.CheckedChanged
        If Not bypassUpdateConfig Then

            setConfigValueByParam("createezfpfileassociations", chkVideoFileAssociations.Checked)

            ' Ticking the box creates the associations at once; unticking it only records the
            ' setting.
            If chkVideoFileAssociations.Checked Then doCreateEZFPFileAssociations()
        End If
    End Sub

    Private Sub nNavigationHistorySavedObjects_ValueChanged(sender As Object, e As EventArgs) Handles nNavigationHistorySavedObjects.ValueChanged
        If Not bypassUpdateConfig Then
            ' NumericUpDown.Value is a Decimal; Convert.ToInt32 rounds half to even before the
            ' value goes into the global.
            g_NavigationHistoryStore = Convert.ToInt32(nNavigationHistorySavedObjects.Value)

            setConfigValueByParam("navigationhistorystore", nNavigationHistorySavedObjects.Value)

        End If
    End Sub

    Private Sub chkMainPanelSlide_CheckedChanged(sender As Object, e As EventArgs) Handles chkMainPanelSlide.CheckedChanged
        If Not bypassUpdateConfig Then

            setConfigValueByParam("mainpanelslidetransition", chkMainPanelSlide.Checked)

        End If
    End Sub

    Private Sub cbDeleteCustomPlayer_Click(sender As Object, e As EventArgs) Handles cbDeleteCustomPlayer.Click
        ' Nothing happens unless exactly one row is selected. Sub-item 1 holds the executable
        ' path, which is the key for the DELETE.
        If Me.lstvCustomMediaPlayer.SelectedItems.Count = 1 Then

            If frmEZFPMessageBox.showEZFPMsgBox("Delete <b>'" & Me.lstvCustomMediaPlayer.SelectedItems(0).Text & "'</b>?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, , , , , , , , True) = MsgBoxResult.Yes Then
                Dim exename As String = Me.lstvCustomMediaPlayer.SelectedItems(0).SubItems(1).Text
                ExecSQL("DELETE FROM customplayersettings WHERE exename = {0}", exename)
                doLoadCustomMediaPlayerSettings()
            End If
        End If
    End Sub

    Private Sub cbAddNewCustomPlayer_Click(sender As Object, e As EventArgs) Handles cbAddNewCustomPlayer.Click

        Dim newexename As String = doSelectCustomMediaPlayer()
        ' An empty result means the dialog was cancelled or the program's own executable was
        ' chosen; trimming also treats a blank path as no choice.
        newexename = newexename.Trim
        If newexename.Length > 0 Then
            If doesCustomPlayerExist(newexename) Then
                frmEZFPMessageBox.showEZFPMsgBox("This media player already exists")
            Else
                doAddNewCustomPlayerToDB(newexename)
            End If

        End If
    End Sub

    Public Sub doAddNewImageViewerToDB(newexename As String)
        Dim exeInfo As New FileExeInfo
        exeInfo = getExeFileInfo(newexename)
        ' getExeFileInfo signals failure by leaving ldescription as Nothing. The description
        ' becomes the display name stored with the path.
        If Not IsNothing(exeInfo.ldescription) Then

            doInsertImageViewerSetting(exeInfo.ldescription, newexename)
            doLoadImageViewerSettings()
        Else

            frmEZFPMessageBox.showEZFPMsgBox("Unable to add image viewer", MsgBoxStyle.Critical)
        End If
    End Sub

    Public Sub doAddNewCustomPlayerToDB(newexename As String)
        Dim exeInfo As New FileExeInfo
        exeInfo = getExeFileInfo(newexename)
        If Not IsNothing(exeInfo.ldescription) Then

            ' A new player is stored inactive, with clip parameters from the helper and "Never".
            ' The list is then reloaded with the new path, presumably so it can be highlighted.
            doInsertCustomPlayerSetting(False, exeInfo.ldescription, newexename, doCustomMediaPlayerVideoClipParamHelper(newexename), "Never")
            doLoadCustomMediaPlayerSettings(newexename)
        Else

            frmEZFPMessageBox.showEZFPMsgBox("Unable to add media player", MsgBoxStyle.Critical)
        End If
    End Sub
    Public Function doSelectCustomMediaPlayer() As String
        Dim newexename As String = ""
        Me.OpenFileDialog1.DefaultExt = "exe"
        Me.OpenFileDialog1.FileName = "*.exe"
        Me.OpenFileDialog1.Title = "Select a Video player"
        If Me.OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            newexename = Me.OpenFileDialog1.FileName
        End If

        ' Picking the executable at LocalAppDataFolder is turned into an empty string, so callers
        ' reject it the same way as a cancelled dialog.
        If newexename.Equals(getNativePath(LocalAppDataFolder & "\EazyFlixPix.exe")) Then
            newexename = ""
        End If
        Return newexename
    End Function
    Private Sub lstvCustomMediaPlayer_DoubleClick(sender As Object, e As EventArgs) Handles lstvCustomMediaPlayer.DoubleClick

    End Sub

    Private Sub lstvCustomMediaPlayer_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lstvCustomMediaPlayer.ItemChecked
        ' A check change only counts as a user choice while the pointer is over the list and it is
        ' not loading items, so checks set in code while filling the list are ignored.
        If Me.lstvCustomMediaPlayer.IsMouseOver And Not Me.lstvCustomMediaPlayer.IsLoadingItems Then
            Dim i As Integer = e.Item.Index
            Dim exename As String = Me.lstvCustomMediaPlayer.Items(i).SubItems(1).Text
            doUserSelectCustomMediaPlayer(exename)
            Me.lstvCustomMediaPlayer.Items(i).Selected = True
        End If
    End Sub

    Public Sub doUserSelectCustomMediaPlayer(exename As String)
        ' Every row is switched off first, then only the rows matching exename are switched on, so
        ' at most that player stays active.
        ExecSQL("UPDATE customplayersettings SET active = 0")
        ExecSQL("UPDATE customplayersettings SET active = {0} WHERE exename = {1}", 1, exename)
        Me.txtCustomVideoPlayer.Text = exename
        ' Choosing a player also switches the movie player option to Custom and puts the path in
        ' the text box, before the list is reloaded to show the new active row.
        Me.rbMoviePlayerCustom.Checked = True
        doLoadCustomMediaPlayerSettings()
    End Sub
    Private Sub chkAlwaysMakeCustomPlayerDefault_CheckedChanged(sender As Object, e As EventArgs) Handles chkAlwaysMakeCustomPlayerDefault.CheckedChanged
        If Not bypassUpdateConfig Then

            setConfigValueByParam("customplayeralwaysdefault", chkAlwaysMakeCustomPlayerDefault.Checked)

            ' Setting this flag tells the play-video menu that the custom player settings changed.
            frmMain.g_PlayVideoMenuStrip.customVideoPlayerSettingsChanged = True
        End If
    End Sub

    Private Sub chkNoGifAnimations_CheckedChanged(sender As Object, e As EventArgs) Handles chkNoGifAnimations.CheckedChanged

        setConfigValueByParam("nogifanimations", chkNoGifAnimations.Checked)

        ' Turning this on forces the animated GIF option off; turning it off leaves that option as
        ' it is.
        If chkNoGifAnimations.Checked Then
            chkAnimatedGif.Checked = False
        End If
    End Sub

    Private Sub cbApplyCustomCSS_Click(sender As Object, e As EventArgs) Handles cbApplyCustomCSS.Click
        doSaveFonts()
        rebuildPicturePage()
        rebuildVideoPage()
        ' Fonts are saved before both pages are rebuilt so they show the new styles; clearing
        ' fontsUpdated then marks the changes as applied.
        fontsUpdated = False
    End Sub

    Private Sub cbSwitchDB_Click(sender As Object, e As EventArgs) Handles cbSwitchDB.Click
        switchEZFPDatabase(True)
    End Sub

    Public Sub doImportTagPreset(preset As String, Optional bypassUI As Boolean = False, Optional isPluginInstall As Boolean = False, Optional isOutsideSettings As Boolean = False, Optional bypassDownloadAdult As Boolean = False, Optional downloadingMessage As String = "", Optional skipTagCategoryUpdate As Boolean = False)
        ' The confirmation prompt and status text appear only when neither bypassUI nor
        ' isOutsideSettings is set. The status is cleared at the end under the same condition.
        If Not bypassUI And Not isOutsideSettings Then

            If frmEZFPMessageBox.showEZFPMsgBox("Import <b>'" & preset & "'</b> tag category preset?", MsgBoxStyle.Question, MsgBoxStyle.YesNo, , , , , , , , True) = MsgBoxResult.No Then Exit Sub

            frmMain.displayStatus("Importing...")
        End If

        doImportTagCategoryPreset(preset)

        ' A preset may come with a matching text file in the temp folder; search tags are imported
        ' only when that file exists.
        If System.IO.File.Exists(LocalAppDataTempFolder & "\" & preset & ".txt") Then
            importSearchTags(LocalAppDataTempFolder & "\" & preset & ".txt", , , , bypassUI, isPluginInstall)
        End If

        ' All .txt and .zip files in the temp folder are deleted after every import, not only the
        ' files for this preset.
        KillFiles(LocalAppDataTempFolder & "\*.txt")
        KillFiles(LocalAppDataTempFolder & "\*.zip")

        ' LCase makes the match case-insensitive, so "Adult" also starts the cast image download
        ' unless bypassDownloadAdult is set.
        If LCase(preset).Equals("adult") AndAlso Not bypassDownloadAdult Then doDownloadCastImagesByCategory("Performers (adult)", "plugin update...", isPluginInstall)

        If Not bypassUI And Not isOutsideSettings Then frmMain.displayStatus()
    End Sub

    Private Sub cbMoveTagToCategory_Click(sender As Object, e As EventArgs) Handles cbMoveTagToCategory.Click
        ' The list's Tag holds the current category name; without it, or with nothing selected,
        ' the move is skipped.
        If Not IsNothing(Me.lstMovieTagValues.Tag) Then
            If Me.lstMovieTagValues.SelectedIndex > -1 Then
                Dim tCategory As String = Me.lstMovieTagValues.Tag
                Dim c As New Collection
                For Each tagName As Object In Me.lstMovieTagValues.SelectedItems
                    ' Each tag name is also its key in the collection, then the whole set is
                    ' handed to doGlobalMoveTagToNewCategory in a single call.
                    c.Add(tagName.ToString, tagName.ToString)
                Next
                doGlobalMoveTagToNewCategory(tCategory, c)

            End If
        End If
    End Sub

End Class
