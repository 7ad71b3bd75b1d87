' Runs the settings form's open and close lifecycle, the custom media player list, many
' config-bound controls, slideshow removal and cache clearing. Load positions the form and does
' font and script-bridge setup on its first run. It then resets the change flags, picks the
' starting tab from settingsTab, pauses the embedded player, and fills the media player list
' before hooking it; FormClosing unhooks it and reverses the topmost change. Most handlers save
' their value with setConfigValueByParam and rebuild the affected video or picture page, and
' several stop early while bypassUpdateConfig is set. deleteThumbnailcache maps an option number
' to one cache step, or to all eleven for option 100.
Partial Public Class frmSettings
    Inherits EZFPManagedContainer
    ''' <summary>
    ''' Guards the one-time setup in Load, so later runs of Load on the same instance skip the font,
    ''' tab size and ObjectForScripting assignments.
    ''' </summary>
    Private IsLoadedBefore As Boolean = False

    Private Sub frmSettings_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' While the flag is 1, closing is cancelled and nothing else runs, so the list stays
        ' hooked and the topmost state is left as it is until the thumbnail update finishes.
        If _moveVideoThumbnailParams.movingVideoThumbnails = 1 Then
            e.Cancel = True
            frmEZFPMessageBox.showEZFPMsgBox("Video thumbnails are still being updated")
            Exit Sub
        End If

        ' Pairs with the Hook call at the end of Load.
        lstvCustomMediaPlayer.Unhook()

        ' The topmost restore and the NFO import parameter refresh only happen when the
        ' application is not exiting, i.e. when g_ApplicationExit is zero or negative.
        If g_ApplicationExit <= 0 Then
            ' Passes True here, undoing the False passed in Load.
            doToggleTopMostV3Player(True)
            doPopulateMetaDataNFOImportParams()
        End If

    End Sub

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'do check that form is not off the screen after moving screens/settings change
        ensureFormOnScreen(rect:=Me.Bounds, frm:=Me, screen:=Screen.FromControl(frmMain).Bounds)

        ' Both folder browser panes are docked to fill and brought to the front on every load, not
        ' only the first.
        wbSettingsFolderPics.Dock = DockStyle.Fill
        wbSettingsFolderPics.BringToFront()
        wbSettingsFolderPics.Visible = True

        wbSettingsFolderVids.Dock = DockStyle.Fill
        wbSettingsFolderVids.BringToFront()
        wbSettingsFolderVids.Visible = True

        If Not IsLoadedBefore Then
            IsLoadedBefore = True

            ' Font size and tab height go through getDPIElementValue, so the tab strip scales with
            ' the display DPI; this runs once per instance.
            TabControl1.Font = New System.Drawing.Font("Arial", CInt(getDPIElementValue(9, 9, "")), FontStyle.Bold)
            TabControl1.ItemSize = New System.Drawing.Size(44, CInt(getDPIElementValue(30, 0, "")))

            ' With ObjectForScripting set to the form, script in each of these browser controls
            ' can call the form's public members through window.external.
            Me.wbColorPicker.ObjectForScripting = Me
            wbSettingsFolderVids.ObjectForScripting = Me
            wbSettingsFolderPics.ObjectForScripting = Me
            wbFonts.ObjectForScripting = Me
            wbPlugins.ObjectForScripting = Me
        End If

        ' Turns topmost off while settings are open; FormClosing turns it back on.
        Call doToggleTopMostV3Player(False)
        ' These change flags start at False on each opening, so they only record changes made
        ' during this session of the form.
        moviePathsUpdated = False
        moviePathsDeleted = False
        picCatsUpdated = False
        colorsUpdated = False
        remakeVidPage = False

        'update the context menu to use the main form ui
        PopupTreeMenu.Appearance = frmMain.AppearanceControl1
        popupTagImage.Appearance = frmMain.AppearanceControl1

        ' settingsTab holds either a character code for a specific sub-tab or a plain tab index.
        ' For example, Asc("a") is 97, which selects TabControl1 tab 1 and TabControl5 tab 2;
        ' settingsTab is then reset to 1, so the next opening goes to tab 1 unless the caller sets
        ' it again.
        Select Case settingsTab
            Case Asc("D")
                TabControl1.SelectTab(1)
                TabControl5.SelectTab(3)
                settingsTab = 1
            Case Asc("N")
                TabControl1.SelectTab(3)
                TabControl6.SelectTab(0)
                settingsTab = 1
            Case Asc("X")
                TabControl1.SelectTab(1)
                TabControl5.SelectTab(1)
                settingsTab = 1
            Case Asc("a")
                TabControl1.SelectTab(1)
                TabControl5.SelectTab(2)
                settingsTab = 1
                ' The preview label is shown only when this flag is set and the "a" entry point is
                ' used.
                If pftuDSAWeiwoowpew89QW Then lblPreview.Visible = True
            Case Asc("b")
                TabControl1.SelectTab(1)
                TabControl5.SelectTab(0)
                TabControl4.SelectTab(0)
                settingsTab = 1
            Case Asc("c")
                TabControl1.SelectTab(1)
                TabControl5.SelectTab(0)
                TabControl4.SelectTab(1)
                settingsTab = 1
            Case Else
                ' Any value that is not one of the six character codes is used directly as the
                ' TabControl1 index.
                TabControl1.SelectTab(settingsTab)
        End Select
        ' Runs after the tab choice so it acts on whichever tab ended up selected.
        doTabSelected()

        ' Pauses playback in the embedded player if that window is visible, so video does not keep
        ' playing behind the settings form.
        If frmEmbeddedWMP.Visible Then frmEmbeddedWMP.doPauseIfPlaying(True)

        ' Rebuilds the media player list before Hook is called below.
        doInitCustomMediaPlayerUI()

        lstvCustomMediaPlayer.Hook()

    End Sub

    ''' <summary>
    ''' Fills the five mouse button combos with the same 17 command names in the same order, so each
    ''' combo lists the same commands at the same indexes.
    ''' </summary>
    Private Sub doInitEZFPPlayerCombos()
        Dim ezfpCommads = Split("Nothing,Play/Pause,Previous video,Next video,Play random,Previous bookmark,Next bookmark,Small jump back,Small jump forward,Large jump back,Large jump forward,Frame step back,Frame step forward,Save screenshot to file,Switch mousewheel,Toggle slow-mo,Create bookmark", ",")

        ' Clearing first keeps repeated calls from adding duplicate entries.
        cmboOptionLeftClick.Items.Clear()
        cmboOptionRightClick.Items.Clear()
        cmboOptionMiddleClick.Items.Clear()
        cmboOptionX1Click.Items.Clear()
        cmboOptionX2Click.Items.Clear()

        For Each item In ezfpCommads

            cmboOptionLeftClick.Items.Add(item)
            cmboOptionRightClick.Items.Add(item)
            cmboOptionMiddleClick.Items.Add(item)
            cmboOptionX1Click.Items.Add(item)
            cmboOptionX2Click.Items.Add(item)

        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the custom media player list from g_customVideoPlayerSettings. When selectExebyName
    ''' is non-empty, the entry whose exe name matches it exactly is selected; an empty string
    ''' selects nothing.
    ''' </summary>
    Public Sub doInitCustomMediaPlayerUI(Optional ByVal selectExebyName As String = "")
        lstvCustomMediaPlayer.Items.Clear()
        ' Columns are named by position, so only the first six get names; columns 2 to 5 are used
        ' directly below, so the list needs at least six columns.
        For i = 0 To lstvCustomMediaPlayer.Columns.Count - 1
            Select Case i
                Case 0
                    lstvCustomMediaPlayer.Columns(i).Name = "mediaplayername"
                Case 1
                    lstvCustomMediaPlayer.Columns(i).Name = "exename"
                Case 2
                    lstvCustomMediaPlayer.Columns(i).Name = "commandline"
                Case 3
                    lstvCustomMediaPlayer.Columns(i).Name = "clipcommandline"
                Case 4
                    lstvCustomMediaPlayer.Columns(i).Name = "instancetype"
                Case 5
                    lstvCustomMediaPlayer.Columns(i).Name = "hotkey"
            End Select

        Next

        ' The Tag of each editable column holds its help text, including the placeholders that the
        ' clip command line column accepts.
        lstvCustomMediaPlayer.Columns(2).Tag = "Enter command line parameters to pass to the media player."
        lstvCustomMediaPlayer.Columns(3).Tag = "Enter additional command line parameters to pass when playing video clips:" & vbCrLf & _
            "• asx - to generate an ASX file with start/end times" & vbCrLf & _
            "• m3u - to generate an M3U file with start/end times" & vbCrLf & _
            "• [start] [end] - to pass the seconds" & vbCrLf & _
            "• [startm] [endm] - to pass the milliseconds" & vbCrLf & _
            "• [startd] [endd] - to pass the duration in the format: 00:01:30"
        lstvCustomMediaPlayer.Columns(4).Tag = "Specify whether a new instance should be started: " & vbCrLf & _
            "• Always - to always close and start a new instance" & vbCrLf & _
            "• Clips - if you have issues reusing the instance when passing start times" & vbCrLf & _
            "• Never - to default to your media player's settings"
        lstvCustomMediaPlayer.Columns(5).Tag = "Enter a hotkey for opening a video with this media player"

        ' The flag is raised for the whole fill and lowered at the end, so the list control can
        ' tell items added here from user edits.
        lstvCustomMediaPlayer.IsLoadingItems = True

        For Each CustomMediaPlayer In g_customVideoPlayerSettings
            Dim liCustomMediaPlayer As ListViewItem
            ' Uses the image list entry keyed by the exe name when there is one; otherwise the
            ' item has no icon.
            If imlVideoPlayers.Images.ContainsKey(CustomMediaPlayer.Value.exename) Then
                liCustomMediaPlayer = lstvCustomMediaPlayer.Items.Add(CustomMediaPlayer.Value.mediaplayername, imlVideoPlayers.Images.IndexOfKey(CustomMediaPlayer.Value.exename))
            Else
                liCustomMediaPlayer = lstvCustomMediaPlayer.Items.Add(CustomMediaPlayer.Value.mediaplayername)
            End If

            ' Only an active value of exactly 1 checks the item; any other value leaves it
            ' unchecked.
            If CustomMediaPlayer.Value.active = 1 Then liCustomMediaPlayer.Checked = True
            If selectExebyName.Length > 0 AndAlso CustomMediaPlayer.Value.exename.Equals(selectExebyName) Then liCustomMediaPlayer.Selected = True

            ' Sub-items are added in the same order as the column names above: exe name, command
            ' line, clip command line, instance type, hotkey.
            liCustomMediaPlayer.SubItems.Add(CustomMediaPlayer.Value.exename)
            liCustomMediaPlayer.SubItems.Add(CustomMediaPlayer.Value.commandline)
            liCustomMediaPlayer.SubItems.Add(CustomMediaPlayer.Value.clipcommandline)
            liCustomMediaPlayer.SubItems.Add(CustomMediaPlayer.Value.instancetype)
            liCustomMediaPlayer.SubItems.Add(CustomMediaPlayer.Value.hotkey)
        Next
        ' A width of -1 makes the ListView size the first column to its longest item.
        lstvCustomMediaPlayer.Columns(0).Width = -1
        lstvCustomMediaPlayer.IsLoadingItems = False

    End Sub

    ''' <summary>
    ''' Saves the video file type list, updates the global copy and refreshes the file type combo in
    ''' the video search, in that order; nothing happens while bypassUpdateConfig is set.
    ''' </summary>
    Public Sub doUpdateVideoFileTypes()
        If bypassUpdateConfig Then Exit Sub
        setConfigValueByParam("videofiletypes", txtVideoFileTypes.Text)

        EZFP_VIDEO_FILE_TYPES = txtVideoFileTypes.Text

        VideoSearch.doRefreshMovieFileTypeCombo()

    End Sub

    Private Sub txtVideoFileTypes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVideoFileTypes.LostFocus

        doUpdateVideoFileTypes()

    End Sub

    ''' <summary>
    ''' Saves a combo's text under param only when the text matches one of its items, so typed
    ''' values that are not in the list are ignored. Some params then trigger a page rebuild, but
    ''' none do while doingOptimize is set.
    ''' </summary>
    Public Sub validateCmboUpdateConfig(ByRef cmbo As ComboBox, ByVal param As String)
        'validate before updating config
        Dim ndx As Integer
        Dim bFound As Boolean = False
        If bypassUpdateConfig Then Exit Sub

        For ndx = 0 To cmbo.Items.Count - 1
            ' Stops at the first matching item; an empty combo never matches.
            If cmbo.Text = cmbo.Items.Item(ndx) Then bFound = True : Exit For
        Next

        If bFound Then
            setConfigValueByParam(param, cmbo.Text)
            ' During optimization the value is still saved; only the rebuild below is skipped.
            If doingOptimize Then Exit Sub

            Select Case param
                Case "vcolperpage", "vrowperpage", "thumbsize", "vthumblayout"
                    ' Disabling the combo while the page is rebuilt keeps the user from changing
                    ' it again until the rebuild returns.
                    cmbo.Enabled = False
                    frmMain.doGenerateVideoPage("ALL", 1, , True)
                    cmbo.Enabled = True
                Case "prowperpage", "pcolperpage", "picturesort", "dropshadowfolder"
                    cmbo.Enabled = False
                    ' -1 and True are the same arguments the picture continuous-scroll handler
                    ' uses to rebuild the picture page.
                    rebuildPicturePage(-1, True)
                    cmbo.Enabled = True
                Case "thumbpreviewframes"
                    ' Sets the highlight flag before remaking the page so the last selected movie
                    ' is marked on the new page.
                    HighlightLastSelectedMovie = True
                    remakeVideoPage()
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Saves a new thumbnail name pattern and keeps the previous one. For example, if the stored
    ''' pattern is the default and the user types "x", oldvidthumbname becomes the default pattern
    ''' and vidthumbname becomes "x" before the rename prompt runs.
    ''' </summary>
    Private Sub txtThumbName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThumbName.LostFocus

        If bypassUpdateConfig Then Exit Sub

        Dim currentVidThumbName As String = getConfigValueByParam("vidthumbname")

        ' An empty box is set back to the default pattern before the comparison, so clearing the
        ' box while the default is stored changes nothing.
        If txtThumbName.Text = "" Then txtThumbName.Text = "[moviename][ext]_thumbs*"

        ' An unchanged pattern leaves the config as it is and shows no rename prompt.
        If currentVidThumbName = txtThumbName.Text Then Exit Sub

        ' The old value is read before the new one is written; reversing these two saves would
        ' store the new pattern as the old one too.
        setConfigValueByParam("oldvidthumbname", currentVidThumbName)

        setConfigValueByParam("vidthumbname", txtThumbName.Text)

        ' Keeps the video display object's copy in step with the config before the rename prompt
        ' runs.
        g_videoDisplayObject.txtThumbName = txtThumbName.Text

        doRenameThumbnailNamePrompt()

    End Sub

    Private Sub chkVidContScroll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkVidContScroll.CheckedChanged

        setConfigValueByParam("vscroll", chkVidContScroll.Checked)

    End Sub

    Private Sub chkPicContScroll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPicContScroll.CheckedChanged

        ' Unlike the video setting, the picture setting rebuilds the picture page at once.
        setConfigValueByParam("pscroll", chkPicContScroll.Checked)
        rebuildPicturePage(-1, True)

    End Sub

    Private Sub cmboSlideshowDisplay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboSlideshowDisplay.SelectedIndexChanged

        ' The menu sync below runs even if validateCmboUpdateConfig did not save the text.
        Call validateCmboUpdateConfig(cmboSlideshowDisplay, "slideshow_display")

        Dim mnuDisplay
        ' Checks only the Display Sequence menu items whose text equals the combo text and
        ' unchecks all others, keeping the slideshow window's menu in step with this setting;
        ' mnuDisplay is untyped, so the Text and Checked accesses are late-bound.
        For Each mnuDisplay In frmMaxPic.DisplaySequenceToolStripMenuItem.DropDownItems
            If mnuDisplay.text = cmboSlideshowDisplay.Text Then
                mnuDisplay.checked = True
            Else
                mnuDisplay.checked = False
            End If
        Next

    End Sub

    Private Sub cmboSlideShowSpeed_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboSlideShowSpeed.SelectedIndexChanged

        Call validateCmboUpdateConfig(cmboSlideShowSpeed, "slideshow_speed")

    End Sub

    Private Sub cbPlaySlideshow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbPlaySlideshow.Click
        ' Does nothing when no saved slideshow is selected; otherwise it hides the settings form
        ' before starting the named slideshow.
        If lstSavedSlideShows.SelectedIndex > -1 Then
            Me.Hide()
            frmMain.execSlideshow(5, CStr(lstSavedSlideShows.Items(lstSavedSlideShows.SelectedIndex)), 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes every Slideshow record whose name equals the given name,
    ''' so duplicate names are all removed, and rebuilds the slideshow menu.
    ''' </summary>
    Public Sub removeSlideshow(ByVal _slideshow As String)
        Dim slideShowToRemove As String = _slideshow
        Dim slideshowItem As Slideshow

        If frmEZFPMessageBox.showEZFPMsgBox("Remove slideshow <b>'" & slideShowToRemove & "'</b>?",
                            MsgBoxStyle.Question, MsgBoxStyle.YesNo, , , , , , , , True) = MsgBoxResult.Yes Then
            ' Lets pending window messages run after the dialog closes, before the database work
            ' begins.
            Application.DoEvents()

            ' The database work is wrapped by a plain saveDBConn call before it and
            ' saveDBConn(True, True) after it.
            saveDBConn()

            Dim qryslideshow = From recset In db.Slideshow Where recset.name1 = slideShowToRemove
            ' Each record is deleted and saved one at a time; when no record has that name, only
            ' the connection calls and the menu rebuild run.
            If qryslideshow.Count > 0 Then
                For Each slideshowItem In qryslideshow
                    db.DeleteObject(slideshowItem)
                    db.SaveChanges()
                Next
            End If

            saveDBConn(True, True)

            ' Rebuilds the slideshow menu so the removed name disappears from it.
            Call buildSlideshowMenu()

        End If


    End Sub

    Private Sub cbRemoveSlideshow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRemoveSlideshow.Click
        If lstSavedSlideShows.SelectedIndex > -1 Then
            Call removeSlideshow(lstSavedSlideShows.Items(lstSavedSlideShows.SelectedIndex).ToString)
        End If
    End Sub

    Private Sub chkSlideshowBorder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSlideshowBorder.CheckedChanged

        setConfigValueByParam("slideshow_border", chkSlideshowBorder.Checked)
        frmMaxPic.ShowBorderAndLabelToolStripMenuItem.Checked = chkSlideshowBorder.Checked

    End Sub

    Private Sub chkMinimizeTaskbar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMinimizeTaskbar.CheckedChanged

        setConfigValueByParam("hidetotaskbar", chkMinimizeTaskbar.Checked)

    End Sub

    Private Sub cbDisplayContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDisplayContent.Click

        ' Shows the counts with thousands separators, e.g. 1234567 videos shows as 1,234,567, and
        ' the sizes go through convertNumbertoData.
        frmEZFPMessageBox.showEZFPMsgBox("Total Videos: " & _
                                   Format(gmediaContentInfo.totalVideos, "###,###,###") & vbCrLf & _
                                   "Size: " & _
                                   convertNumbertoData(gmediaContentInfo.totalVideoSize) & vbCrLf & vbCrLf & _
                                   "Total Images: " & _
                                   Format(gmediaContentInfo.totalPictures, "###,###,###") & vbCrLf & _
                                   "Size: " & _
                                   convertNumbertoData(gmediaContentInfo.totalPictureSize))

    End Sub

    Private Sub cbDeleteUserContent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDeleteUserContent.Click
        ' Only shows a message; no content is deleted here.
        frmEZFPMessageBox.showEZFPMsgBox("This functionality has changed. Use the Database manager to delete the current DB and a new blank database will be created.")
    End Sub

    Private Sub cmboPicFavRating_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboPicFavRating.SelectedIndexChanged

        Call validateCmboUpdateConfig(cmboPicFavRating, "picfavrating")

    End Sub

    ''' <summary>
    ''' opt 1 to 11 clears one cache and 100 clears all of them; msg is the name used in the prompt
    ''' and result messages.
    ''' </summary>
    Private Sub deleteThumbnailcache(opt As Integer)
        Dim msg As String = ""
        Dim clearError As String = ""
        Select Case opt
            Case 1
                msg = "category thumbnail"
            Case 2
                msg = "image folder thumbnail"
            Case 3
                msg = "image category/folder count"
            Case 4
                msg = "image thumbnail"
            Case 5
                msg = "video thumbnail"
            Case 6
                msg = "video clip thumbnail"
            Case 7
                msg = "video bookmark thumbnail"
            Case 8
                msg = "video folder thumbnail"
            Case 9
                msg = "video category/folder count"
            Case 10
                msg = "video preview"
            Case 11
                msg = "video scenes DB"
            Case 100
                msg = "all"
        End Select

        If frmEZFPMessageBox.showEZFPMsgBox("Clear " & msg & " cache?",
                          MsgBoxStyle.Question, MsgBoxStyle.YesNo, , , , , , , , True) = MsgBoxResult.Yes Then

            ' A failing step is recorded and the remaining steps still run. The code after the Try
            ' still runs, so the form is re-enabled and the status is reset.
            Try
                frmMain.displayStatus("Clearing " & msg & " cache...")
                Me.Enabled = False
                showCursor(1)
                DoEvents()

                ' For a single option the loop index is set to opt, that one step runs, and the
                ' Exit For at the end stops the loop. For example, opt 4 runs only the image
                ' thumbnail step. With 100, steps 1 to 11 run in order.
                For index = 1 To 11
                    If opt <> 100 Then index = opt
                    ' Each step has its own Try, so with option 100 a failure in one step still
                    ' lets the later steps run; clearError keeps only the message of the last
                    ' failure.
                    Try
                    Select Case index
                        Case 1
                            KillFiles(ezfpImageThumbFolder & "category_thumb_" & ezfpDBID & "_*.jpg", True)
                        Case 2
                            KillFiles(ezfpImageThumbFolder & "folder_thumb_*.jpg", True)
                        Case 3
                            ' The background count processes are stopped before their cache is
                            ' cleared.
                            frmMain.doStopCategoryImageCountBackgroundProcess()
                            frmMain.doStopFolderImageCountBackgroundProcess()
                            doClearImageFolderCountCache()
                        Case 4
                            doClearImageThumbnailCache()
                        Case 5
                            doClearVideoThumbnailCache()
                        Case 6
                            KillFiles(ezfpVideoClipFolder & "*.jpg", False)
                        Case 7
                            KillFiles(ezfpCacheFolder & "\bcache\*.jpg", False)
                        Case 8
                            KillFiles(ezfpImageThumbFolder & "folder_vthumb_*.jpg", True)
                        Case 9
                            frmMain.doStopFolderVideoCountBackgroundProcess()
                            doClearVideoCategoryFolderCache()
                        Case 10
                            KillFiles(ezfpVideoPreviewFolder & "*.gif", False)
                        Case 11
                            ' Clears both scene and preview tables, the animated thumbnail temp
                            ' files and the scene cache together.
                            ExecSQL("DELETE videoscenes")
                            ExecSQL("DELETE videopreview")
                            KillFiles(LocalAppDataTempFolder & "\vidthumbanimate*.jpg", False)
                            doVideoScenes_DeleteCache()
                    End Select
                    Catch stepEx As Exception
                        clearError = stepEx.Message
                    End Try
                    If opt <> 100 Then Exit For
                Next

            Catch ex As Exception
                clearError = ex.Message
            End Try

            ' Recomputes the thumbnail cache size after clearing.
            calculateImageThumbCacheSize(0)

            ' Video-side options, along with option 1, raise the video category page event with
            ' False; image options 2 to 4 raise the image category page event with True; 100
            ' raises both.
            Select Case opt
                Case 1, 5, 6, 7, 8, 9, 10, 11
                    frmMain.doRaiseVideoCategoryPageEvent(False)
                Case 2, 3, 4
                    frmMain.doRaiseImageCategoryPageEvent(True)
                Case 100
                    frmMain.doRaiseVideoCategoryPageEvent(False)
                    frmMain.doRaiseImageCategoryPageEvent(True)
            End Select

            ' Runs whether or not a step failed, so the form is always re-enabled and the cursor
            ' and status reset.
            Me.Enabled = True
            showCursor()
            frmMain.displayStatus()

            If clearError.Length > 0 Then
                frmEZFPMessageBox.showEZFPMsgBox("The " & msg & " cache could not be fully cleared: " & clearError)
            Else
                ' Capitalizes the first letter of msg, e.g. "image thumbnail" becomes "Image
                ' thumbnail cache has been cleared!".
                frmEZFPMessageBox.showEZFPMsgBox(msg.Substring(0, 1).ToUpper() & msg.Substring(1) & " cache has been cleared!")
            End If

        End If

    End Sub

    Private Sub cbDeleteThumbs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDeleteThumbs.Click
        ' Option 4 clears only the image thumbnail cache.
        deleteThumbnailcache(4)
    End Sub

    Private Sub cbCheckID3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.Title = "Select a sample video to view it's ID3 info"
        OpenFileDialog1.DefaultExt = ""
        OpenFileDialog1.FileName = "*.*"
        With OpenFileDialog1
            .ShowDialog()
        End With
    End Sub

    Private Sub cmboClickThumbnail_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmboClickThumbnail.SelectedIndexChanged

        If bypassUpdateConfig Then Exit Sub

        Call validateCmboUpdateConfig(cmboClickThumbnail, "clickvidthumb")

        ' Regenerates the video page with the "FORCE" argument after the combo value has been
        ' handled.
        frmMain.doGenerateVideoPage("ALL", 1, "", True, False, "FORCE")

    End Sub

#If Not TrimDown Then
    ''' <summary>
    ''' The handler is compiled only when TrimDown is not defined. It saves the setting and sets the
    ''' global log flag, so logging follows the checkbox without a restart.
    ''' </summary>
    Private Sub chkAppLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAppLog.CheckedChanged
        setConfigValueByParam("applog", chkAppLog.Checked)
        gEZFP_WriteAppLog = chkAppLog.Checked
    End Sub
#End If

    Private Sub cbViewAppLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbViewAppLog.Click

        ' Dir returns an empty string when the log file does not exist, so nothing opens until the
        ' log has been written.
        If Dir(LocalAppDataFolder & "\" & "applog.txt") = "" Then Exit Sub

        Process.Start("Notepad.exe", LocalAppDataFolder & "\" & "applog.txt")

    End Sub

End Class
