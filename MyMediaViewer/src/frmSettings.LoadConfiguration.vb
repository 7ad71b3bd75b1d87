' Loads the saved settings into this settings form and into shared program state. configuration()
' first puts several controls and lists into a known starting state. It then opens a SQL Server
' Compact connection on the store connection string found under the entity connection db and reads
' every configsettings row in ascending parameter order. Each row's value1 goes to the control,
' global or helper chosen by the lowercased parameter name, and rows read later overwrite the
' starting values. After the connection is disposed it refreshes tooltips and colors, fills blank
' list colors, restores or resets eight form views, and copies the app log checkbox into
' gEZFP_WriteAppLog.
Imports System.Data.EntityClient
Imports System.Data.SqlServerCe

Partial Public Class frmSettings
    Inherits EZFPManagedContainer
    ''' <summary>Set when the "newversion" row is "1".</summary>
    Private isNewVersion As Boolean = False
    ''' <summary>While set, configuration() leaves the refresh schedule toggles as they are.</summary>
    Private g_DisableRefreshSchedule As Boolean = False

#Region "Load Configuration"
    ''' <summary>
    ''' Takes no arguments and returns nothing; its result is the set of control values and globals
    ''' it assigns. The order is fixed: defaults first, then database rows, then work that depends
    ''' on the loaded values (tooltips, colors, fonts, form views). That way a setting with no row
    ''' still has a defined value and a setting with a row replaces it.
    ''' </summary>
    Public Sub configuration()
        Dim SQL As String
        Dim cmd As SqlCeCommand
        Dim t As SqlCeDataReader
        Dim lcParameter As String

        ' Created before the Try, so the Finally can dispose it even when setting the connection
        ' string or opening the connection throws.
        Dim conn As SqlCeConnection = New SqlCeConnection()

        ' Used only by the thumbpathopt row. As an Object, it is converted at run time when
        ' compared with 1 and 2.
        Dim r As Object


        ' doAddToPerformanceLog is called with the same empty arguments at several points: here,
        ' after the performance-log defaults, after the connection opens, and after each row is
        ' handled.
        Call doAddToPerformanceLog("", False)
        Call doInitEZFPPlayerCombos()
        Call initgProgramColors()
        ' The stored password starts empty and the old-password field starts disabled. Only a
        ' password row enables the field, so a database with no such row leaves it disabled.
        security_pwd = ""
        txtOldPassword.Enabled = False

        ' Full screen defaults to on; a fullscreen row in the loop replaces this.
        chkAlwaysFullscreen.Checked = True
        ' Chooses the media player icon size from EZFP_DPI. Values below 168 give 16 by 16 images,
        ' and 168 or more give 32 by 32. The image list size and the list view IconSize are always
        ' set to the same number.
        If EZFP_DPI < 168 Then
            imlVideoPlayers.ImageSize = New System.Drawing.Size(16, 16)
            lstvCustomMediaPlayer.IconSize = 16
        Else
            imlVideoPlayers.ImageSize = New System.Drawing.Size(32, 32)
            lstvCustomMediaPlayer.IconSize = 32
        End If

        ' A movielisttoolbar row replaces this during the loop.
        chkToggleMovieListToolbar.Checked = False 'Always show toolbar
        ' Comes from My.Settings, not from the configsettings table, so no row below changes it.
        chkEnableMouseHoverFocus.Checked = My.Settings.EnableMouseHoverFocus
        ' The integer 3 is stored in Text as "3". A favrating row overwrites it.
        cmboFavRating.Text = 3 'set default rating
        Dim x As Integer
        ' Clearing first means a second call does not append a second set of sizes. The loop adds
        ' 200, 195, 190 and so on down to 5: forty entries in descending order.
        txtMovieTagImgSize.Items.Clear()
        For x = 200 To 5 Step -5
            txtMovieTagImgSize.Items.Add(x)
        Next

        ' Index 20 holds 200 - 20 × 5 = 100, so 100 is preselected. An mtagthumbsize row later
        ' sets the text directly and replaces this choice.
        txtMovieTagImgSize.SelectedItem = txtMovieTagImgSize.Items.Item(20)

        ' Both continuous-scroll boxes start checked; vscroll and pscroll rows override them.
        chkVidContScroll.Checked = True
        chkPicContScroll.Checked = True

        ' Runs before any row is read, so whatever the rows set below takes precedence over values
        ' set at this point.
        Call doInitProgramState(False, False)

        ' A new object on each call, so the four videoscreenshots rows fill a fresh instance.
        ' Fields with no row keep the new instance's starting values.
        g_videoScreenshotsConfig = New videoScreenshotsConfig
        'Performance Log
        chkEnablePerformanceLog.Checked = My.Settings.PerformanceLog
        ' Like the checkbox above, the time and new-log setting come from My.Settings, not from
        ' the database table read below.
        cmboPerformanceLogTime.Text = My.Settings.PerformanceLogTime
        chkNewPerformanceLog.Checked = My.Settings.PerformanceLogNew
        Call doAddToPerformanceLog("", False)
        Try
            ' The compact connection reuses the provider connection string held inside the entity
            ' connection db, so it reads the same database. The CType throws if db.Connection is
            ' not an EntityConnection, and the Finally still disposes conn.
            conn.ConnectionString = CType(db.Connection, EntityConnection).StoreConnection.ConnectionString
            ' Ordering by parameter sets the order in which rows are applied. For example,
            ' ezfppagebackground is handled before ezfppagebackground_stretch and
            ' ezfppagebackground_tile.
            SQL = "SELECT * FROM configsettings order by parameter asc"
            cmd = New SqlCeCommand(SQL, conn)
            ' The nested Using blocks dispose the command and the result set even if reading
            ' throws. The connection itself is disposed in the outer Finally.
            Using cmd
                ' Open is inside the Try with no Catch. If it fails, the Finally disposes the
                ' connection, the exception leaves this method, and nothing after the Try runs.
                conn.Open()
                Call doAddToPerformanceLog("", False)
                ' ExecuteResultSet with ResultSetOptions.None gives a result set read forward
                ' only. SqlCeResultSet derives from SqlCeDataReader, so it fits t, and each Read
                ' moves to the next row until it returns False.
                t = cmd.ExecuteResultSet(ResultSetOptions.None)
                Using t
                    While t.Read
                        ' Each row has its own Try, so one bad value skips only that row. Bad
                        ' values include text that cannot convert to Boolean for a Checked
                        ' property, a number outside a NumericUpDown range, or a malformed color
                        ' or font string. Assignments made before the throw stay in place, and
                        ' that row's closing doAddToPerformanceLog call is skipped.
                        Try
                            'Get config setting
                            lcParameter = LCase(t.Item("parameter"))
                            ' The name is lowercased before matching, so stored names match in any
                            ' letter case, and every Case label is lowercase. A name with no
                            ' matching Case is ignored. A name stored twice is applied twice, and
                            ' the later row wins.
                            Select Case lcParameter
                                Case "deletetorecyclebin"
                                    'move to recycle bin
                                    EZFP_DELETE_TO_RECYCLE_BIN = t.Item("value1")
                                Case "tmdb_language"
                                    ' The literal SYSTEM is replaced by the current thread's
                                    ' culture name, such as en-US. Any other value is stored as
                                    ' written.
                                    If t.Item("value1") = "SYSTEM" Then
                                        EZFP_TMDB_LANGUAGE = System.Threading.Thread.CurrentThread.CurrentCulture.Name
                                    Else
                                        EZFP_TMDB_LANGUAGE = t.Item("value1")
                                    End If
                                Case "enabletagimages"
                                    chkEnableTagImages.Checked = t.Item("value1")
                                    ' Read back from the checkbox, so enableTagImages gets the
                                    ' converted Boolean rather than the raw column value. Several
                                    ' rows below use the same pattern to keep a global equal to
                                    ' its checkbox.
                                    enableTagImages = chkEnableTagImages.Checked
                                Case "importnfodata_tags"
                                    txtImportNFOData_tags.Text = t.Item("value1")
                                Case "importnfodata_description"
                                    txtImportNFOData_description.Text = t.Item("value1")
                                Case "chkimportnfo_description"
                                    chkImportNFOData_description.Checked = t.Item("value1")
                                Case "chkimportnfo_tags"
                                    chkImportNFOData_tags.Checked = t.Item("value1")
                                Case "chkimportnfo_title"
                                    chkImportNFOData_title.Checked = t.Item("value1")
                                Case "chkimportnfo_thumbnail"
                                    chkImportNFOData_thumbnail.Checked = t.Item("value1")
                                Case "chkimportnfo_fanart"
                                    chkImportNFOData_fanart.Checked = t.Item("value1")
                                Case "chkimportnfo_searchsubfolders"
                                    chkImportNFOData_SearchSubFolders.Checked = t.Item("value1")
                                Case "bypassformmovetimertoggle"
                                    chkBypassFormMoveTimerToggle.Checked = t.Item("value1")
                                Case "bypassrememberfoldersort"
                                    chkBypassRememberFolderSort.Checked = t.Item("value1")
                                    ' The global copies the checkbox after conversion; if the
                                    ' conversion throws, the global keeps its old value.
                                    g_chkBypassRememberFolderSort = chkBypassRememberFolderSort.Checked
                                Case "bypassportraitvideothumbnails"
                                    chkBypassPortraitVideoThumbnails.Checked = t.Item("value1")
                                Case "bypassunionsql"
                                    chkBypassUnionSQL.Checked = t.Item("value1")
                                Case "showeazyflixpixtips"
                                    chkShowEazyflixpixTips.Checked = t.Item("value1")
                                Case "videoscreenshots-directory"
                                    ' These four rows fill the screenshot settings object created
                                    ' before the loop; none of them touches a control.
                                    g_videoScreenshotsConfig.txtVideoSnapshotsDirectory = t.Item("value1")
                                Case "videoscreenshots-seqnumbering"
                                    g_videoScreenshotsConfig.chkVideoSnapshotsSeqNumbering = t.Item("value1")
                                Case "videoscreenshots-prefix"
                                    g_videoScreenshotsConfig.txtVideoSnapshotsPrefix = t.Item("value1")
                                Case "videoscreenshots-format"
                                    g_videoScreenshotsConfig.txtVideoSnapshotsFormat = t.Item("value1")
                                ' Lowercasing the constant lets it match lcParameter, which is
                                ' always lowercase.
                                Case "EZFP_TAGCATEGORY_PRESETS".ToLower
                                    EZFP_TAGCATEGORY_PRESETS = t.Item("value1")
                                Case "globalwebzoom"
                                    EZFP_WEB_ZOOM = t.Item("value1")
                                    ' Keeps the zoom between 1 and 200. Zero, negative values and
                                    ' anything above 200 become 100; for example 250 becomes 100,
                                    ' while 150 stays 150.
                                    If EZFP_WEB_ZOOM <= 0 Or EZFP_WEB_ZOOM > 200 Then
                                        EZFP_WEB_ZOOM = 100
                                    End If
                                    ' When gEZFP_NoZoom is set, the zoom becomes 100 whatever was
                                    ' stored. That 100 is passed to setConfigValueByParam under
                                    ' the same globalwebzoom name.
                                    If gEZFP_NoZoom Then
                                        EZFP_WEB_ZOOM = 100
                                        Call setConfigValueByParam("globalwebzoom", EZFP_WEB_ZOOM, Nothing, False, True)
                                    End If
                                Case "useoldstripcharacters"
                                    chkUseOldStripCharacters.Checked = t.Item("value1")
                                Case "bypassffmpeg"
                                    chkBypassFFMPEG.Checked = t.Item("value1")
                                Case "savecustomimagecachetodb"
                                    chkSaveCustomImageCacheToDB.Checked = t.Item("value1")
                                Case "smoothscrollsettings"
                                    EZFP_NICESCROLL_SETTINGS = t.Item("value1")
                                Case "showmediaextension"
                                    chkAlwaysShowMediaExtension.Checked = t.Item("value1")
                                Case "changeapplicationtitle"
                                    chkChangeApplicationTitle.Checked = t.Item("value1")
                                Case "showvideocategorycounts"
                                    chkShowVideoCategoryCounts.Checked = t.Item("value1")
                                Case "showvideofoldercounts"
                                    chkShowVideoFolderCounts.Checked = t.Item("value1")
                                Case "showimagecategorycounts"
                                    chkShowImageCategoryCounts.Checked = t.Item("value1")
                                Case "useproperfoldernames"
                                    chkProperCaseFolderNames.Checked = t.Item("value1")
                                Case "useoldfolderlogic"
                                    chkUseOldFolderLogic.Checked = t.Item("value1")
                                Case "nfofolder"
                                    SetNFOFolderData(t.Item("value1"))
                                Case "showimagefoldercounts"
                                    chkShowImageFolderCounts.Checked = t.Item("value1")
                                Case "pageselectioncontrols"
                                    chkPageSelectionControls.Checked = t.Item("value1")
                                Case "ezfpdefaultfileassociations"
                                    chkEZFPSetDefaultFileAssociations.Checked = t.Item("value1")
                                Case "ezfpleftclick", "ezfprightclick", "ezfpmiddleclick", "ezfpwheelposition", "ezfpx1click", "ezfpx2click"
                                    ' All six mouse button rows share one handler. It receives the
                                    ' parameter exactly as stored, not the lowercased lcParameter,
                                    ' along with the value.
                                    Call doInitEZFPPlayerMouseButtons(t.Item("parameter"), t.Item("value1"))
                                Case "clipcategorythumbnail"
                                    chkClipCategoryThumbnail.Checked = t.Item("value1")
                                Case "clipfolderthumbnail"
                                    chkClipFolderThumbnail.Checked = t.Item("value1")
                                Case "clipvideocategorythumbnail"
                                    chkClipVideoCategoryThumbnail.Checked = t.Item("value1")
                                Case "clipvideofolderthumbnail"
                                    chkClipVideoFolderThumbnail.Checked = t.Item("value1")
                                Case "clipvideotagcategorythumbnail"
                                    chkClipVideoTagCategoryThumbnail.Checked = t.Item("value1")
                                Case "showvideotagcategorycounts"
                                    chkShowVideoTagCategoryCounts.Checked = t.Item("value1")
                                Case "clipimagetagcategorythumbnail"
                                    chkClipImageTagCategoryThumbnail.Checked = t.Item("value1")
                                Case "showimagetagcategorycounts"
                                    chkShowImageTagCategoryCounts.Checked = t.Item("value1")
                                Case "autogentagthumbnails"
                                    chkAutoGenTagThumbnail.Checked = t.Item("value1")
                                Case "autoswitchplayer"
                                    chkAutoSwitchPlayer.Checked = t.Item("value1")
                                Case "allowscrollup"
                                    chkAllowScrollUp.Checked = t.Item("value1")
                                Case "enableselectable"
                                    chkEnableSelectable.Checked = t.Item("value1")
                                Case "imagememoryflush"
                                    chkImageMemoryFlush.Checked = t.Item("value1")
                                    ' The checkbox and EZFP_IMAGE_MEMORY_FLUSH are kept equal by
                                    ' copying the converted checkbox state.
                                    EZFP_IMAGE_MEMORY_FLUSH = chkImageMemoryFlush.Checked
                                Case "imagethumbnailseparateprocess"
                                    chkUseEazyImageThumbnailGenerator.Checked = t.Item("value1")
                                    EZFP_IMAGE_THUMBNAIL_SEPARATE_PROCESS = chkUseEazyImageThumbnailGenerator.Checked
                                Case "autodownloadcastinfo"
                                    chkAutoDownloadCastInfo.Checked = t.Item("value1")
                                Case "incognitohyperlinks"
                                    chkIncognitoHyperlinks.Checked = t.Item("value1")
                                Case "confirmdelete"
                                    chkNeverPromptOnDelete.Checked = t.Item("value1")
                                Case "installkliteplugin"
                                    chkInstallKLite.Checked = t.Item("value1")
                                Case "installadultplugin"
                                    chkInstallAdultPlugin.Checked = t.Item("value1")
                                Case "prompttodownloadvideoinfo"
                                    chkPromptToDownloadVideoInfo.Checked = t.Item("value1")
                                Case "menubackgroundoverlay"
                                    chkShowMenuBackgroundOverlay.Checked = t.Item("value1")
                                Case "backgroundcheckrefreshcontent"
                                    chkBackgroundRefreshCheck.Checked = t.Item("value1")
                                Case "enablesmoothscrolling"
                                    'Do not use for now
                                Case "mainpanelslidetransition"
                                    chkMainPanelSlide.Checked = t.Item("value1")
                                Case "newversion"
                                    ' Only the exact value "1" sets the flag. Any other value
                                    ' leaves isNewVersion unchanged, and nothing in this method
                                    ' sets it back to False.
                                    If (t.Item("value1") = "1") Then
                                        isNewVersion = True
                                    End If
                                Case "ieversion"
                                    cmboIEVersion.Text = t.Item("value1")
                                Case "emulatebrowser"
                                    chkEmulateBrowserVersion.Checked = t.Item("value1")
                                ' An empty Case: the row is recognized and nothing happens. Visual
                                ' Basic Select Case does not fall through, so the videopagecaching
                                ' branch below does not run for it.
                                Case "searchmatchingcontent"
                                Case "videopagecaching"
                                    chkVideoPageCaching.Checked = t.Item("value1")
                                Case "imagepagecaching"
                                    chkImagePageCaching.Checked = t.Item("value1")
                                Case "imagearchivecreatefolder"
                                    chkImageArchiveCreateFolder.Checked = t.Item("value1")
                                    ' The archive tools object takes the checkbox's converted
                                    ' value, so it matches the checkbox.
                                    g_ImageArchiveTools.CreateImageArchiveFolder = chkImageArchiveCreateFolder.Checked
                                Case "imagearchivesetting"
                                    ' The setting is stored as read. Values 1 to 4 also check the
                                    ' matching radio button; any other value stores the setting
                                    ' but leaves all four buttons as they were.
                                    g_ImageArchiveTools.ImageArchiveSetting = t.Item("value1")
                                    Select Case g_ImageArchiveTools.ImageArchiveSetting
                                        Case 1
                                            rbImageArchive1.Checked = True
                                        Case 2
                                            rbImageArchive2.Checked = True
                                        Case 3
                                            rbImageArchive3.Checked = True
                                        Case 4
                                            rbImageArchive4.Checked = True
                                    End Select
                                Case "bypassvideoswithcustomthumbnail"
                                    chkDontMakeThumbnailsForCustom.Checked = t.Item("value1")
                                Case "generatethumbnailinvideofolder"
                                    chkGenerateThumbnailInVideoFolder.Checked = t.Item("value1")
                                Case "ezfppagebackground"
                                    g_ezfppagebackground = t.Item("value1")
                                    ' Runs as soon as g_ezfppagebackground is loaded. Because rows
                                    ' arrive sorted by parameter, this call comes before the
                                    ' _stretch and _tile rows of the same pass.
                                    Call doSetBackgroundPattern(False, "", "")
                                Case "ezfppagebackground_tile"
                                    ' Tiling is on unless the value is exactly N. "N" gives False,
                                    ' while "Y", "n" or an empty string give True.
                                    g_ezfppagebackground_tile = IIf(t.Item("value1") = "N", False, True)
                                Case "ezfppagebackground_stretch"
                                    ' Stretching works the other way round: only exactly Y turns
                                    ' it on, so "y", "N" or an empty string give False.
                                    g_ezfppagebackground_stretch = IIf(t.Item("value1") = "Y", True, False)
                                Case "nogifanimations"
                                    chkNoGifAnimations.Checked = t.Item("value1")
                                Case "autorefreshpictures"
                                    chkAutoRefreshPictures.Checked = t.Item("value1")
                                Case "customplayeralwaysdefault"
                                    chkAlwaysMakeCustomPlayerDefault.Checked = t.Item("value1")
                                Case "showpicmouseoverfolderthumbnail"
                                    chkShowMouseoverFolderThumbnail.Checked = t.Item("value1")
                                Case "vscrollrefresh"
                                    cmboVidScrollRefresh.Text = t.Item("value1")
                                Case "videorefreshscheduletoggle"
                                    ' The flag is read here on every call, so it must already be
                                    ' set before configuration() runs to keep the current toggle
                                    ' states. The ezfprefreshschedule time below is loaded
                                    ' regardless of the flag.
                                    If Not g_DisableRefreshSchedule Then
                                        chkVideoFolderRefreshSchedule.Checked = t.Item("value1")
                                    End If
                                Case "imagerefreshscheduletoggle"
                                    If Not g_DisableRefreshSchedule Then
                                        chkImageFolderRefreshSchedule.Checked = t.Item("value1")
                                    End If
                                Case "ezfprefreshschedule"
                                    ' DateTimePicker.Value needs a value that converts to Date
                                    ' within the picker's MinDate and MaxDate. Otherwise the
                                    ' assignment throws and the row is skipped.
                                    dtEZFPRefreshSchedule.Value = t.Item("value1")
                                Case "vidthumbnailheader"
                                    chkDisplayThumbHeader.Checked = t.Item("value1")
                                Case "enablepagedividermovies"
                                    chkMoviesPageDivider.Checked = t.Item("value1")
                                Case "navigationhistorystore"
                                    ' The control is set before the global. A value outside the
                                    ' NumericUpDown range throws first and leaves
                                    ' g_NavigationHistoryStore unchanged.
                                    nNavigationHistorySavedObjects.Value = t.Item("value1")
                                    g_NavigationHistoryStore = t.Item("value1")
                                Case "ezfpmediakeys"
                                    chkEZFPMediaKeys.Checked = t.Item("value1")
                                Case "enablepagedividerpictures"
                                    chkPicturesPageDivider.Checked = t.Item("value1")
                                Case "maxvideothumbmousewheelcmd"
                                    MaxVideoThumbMouseWheelCmd = t.Item("value1")
                                Case "maximagethumbmousewheelcmd"
                                    MaxImageThumbMouseWheelCmd = t.Item("value1")
                                Case "videothumbnailmaxsize"
                                    chkVideoThumbnailMaxSize.Checked = t.Item("value1")
                                Case "videoscrollreset"
                                    cmboVideoScrollReset.Text = t.Item("value1")
                                Case "imagescrollreset"
                                    cmboImageScrollReset.Text = t.Item("value1")
                                Case "foldertagsearchclear"
                                    'Unused
                                Case "maxpicdetail"
                                    chkRetainDetailMaxPic.Checked = t.Item("value1")
                                Case "oldimagefolderview"
                                    chkUseOldFolderView.Checked = t.Item("value1")
                                Case "hideezfp"
                                    txtHideMeHotkey.Text = t.Item("value1")
                                    ' The hide hotkey is registered against frmMain's handle as
                                    ' soon as its text is loaded. The show hotkey does the same
                                    ' with its own text and 100 in place of 200. The closewindows
                                    ' key is only put into its text box here.
                                    ToggleApplicationHotKey(frmMain.Handle, True, txtHideMeHotkey.Text, 200, False)
                                Case "showezfp"
                                    txtShowMeHotKey.Text = t.Item("value1")
                                    ToggleApplicationHotKey(frmMain.Handle, True, txtShowMeHotKey.Text, 100, False)
                                Case "closewindows"
                                    txtCloseWindowsHotKey.Text = t.Item("value1")
                                Case "nobookmarknameprompt"
                                    chkBookmarkNamePrompt.Checked = t.Item("value1")
                                Case "bookmarkseek"
                                    chkBookmarkSeek.Checked = t.Item("value1")
                                ' Another empty Case, for a recognized name that is deliberately
                                ' not applied.
                                Case "backnavigation"
                                Case "autoplayvids"
                                    chkAutoPlay.Checked = t.Item("value1")
                                Case "displayvideotitle"
                                    chkDisplayVideoTitle.Checked = t.Item("value1")
                                Case "samebookmarkdetail"
                                    chkBookmarkDetail.Checked = t.Item("value1")
                                Case "refreshdeletedmovies"
                                    chkAlwaysCheckForDeletedMovies.Checked = t.Item("value1")
                                Case "scalelightbox"
                                    chkScaleLightbox.Checked = t.Item("value1")
                                Case "scalelightboxsize"
                                    ' NumericUpDown.Value throws for a value outside the control's
                                    ' range, which skips this row. The same holds for the other
                                    ' .Value assignments in this loop.
                                    nLightBoxImageScale.Value = t.Item("value1")
                                Case "recentlywatcheddays"
                                    txtRecentlyWatchedDays.Text = t.Item("value1")
                                Case "importfiletodirectoryratio"
                                    ImportFileToDirectoryRatio.Value = t.Item("value1")
                                Case "importtimeout"
                                    ImportTimeout.Value = t.Item("value1")
                                Case "alwaysusev1importprocess"
                                    chkUseOldImportProcess.Checked = t.Item("value1")
                                Case "unhidemediafiles"
                                    chkUnhideMediaFiles.Checked = t.Item("value1")
                                    ' g_UnhideMediaFiles follows the checkbox, so both hold the
                                    ' same converted Boolean.
                                    g_UnhideMediaFiles = chkUnhideMediaFiles.Checked
                                Case "useoldimagemetadataprocess"
                                    chkUseOldImageMetadataProcess.Checked = t.Item("value1")
                                    g_UseOldImageMetadataProcess = chkUseOldImageMetadataProcess.Checked
                                Case "useoldmediadetailsprocess"
                                    chkUseOldMediaDetailsProcess.Checked = t.Item("value1")
                                Case "refreshimagethumbnails"
                                    chkRefreshImageThumbnails.Checked = t.Item("value1")
                                    g_RefreshGeneratesThumbnails = chkRefreshImageThumbnails.Checked
                                Case "vidchaptercommand"
                                    txtVidChapterCommand.Text = t.Item("value1")
                                Case "videxistingthumbname"
                                    ' The text box shows what validateExistingVideoThumbnail
                                    ' returns for the stored name, which need not be the raw
                                    ' stored value.
                                    txtExistingVideoThumbnail.Text = validateExistingVideoThumbnail(t.Item("value1"))
                                Case "vidthumbbackcolor"
                                    ' ColorTranslator.FromHtml accepts forms such as "#336699" or
                                    ' a known color name. A string it cannot parse throws and
                                    ' skips the row. Only the preview label's BackColor is set
                                    ' here.
                                    thumbbackcolor.BackColor = ColorTranslator.FromHtml(t.Item("value1"))
                                Case "vidthumbforecolor"
                                    thumbforecolor.BackColor = ColorTranslator.FromHtml(t.Item("value1"))
                                Case "autothemecolor"
                                    lblAutoSelectColor.BackColor = ColorTranslator.FromHtml(t.Item("value1"))
                                Case "videomouseoverpreview"
                                    ' The raw value is kept in videoThumbnailPreview even when it
                                    ' matches none of the three enum members. In that case no
                                    ' radio button changes.
                                    videoThumbnailPreview = t.Item("value1")
                                    Select Case videoThumbnailPreview
                                        Case VideoThumbnailPreviewOptions.Off
                                            rbThumbnailHoverPreview0.Checked = True
                                        Case VideoThumbnailPreviewOptions.Slideshow
                                            rbThumbnailHoverPreview1.Checked = True
                                        Case VideoThumbnailPreviewOptions.Video
                                            rbThumbnailHoverPreview2.Checked = True
                                    End Select
                                Case "ezfphoverthumbnails"
                                    cmboHoverPreviewThumbnails.Text = t.Item("value1")
                                Case "ezfphoverthumbnailsvideoduration"
                                    cmboHoverPreviewThumbnailsVideoDuration.Text = t.Item("value1")
                                Case "ezfphoverpreview"
                                    ' Value 2 selects the second hover mode; anything else, such
                                    ' as 0, 1 or 3, selects the first.
                                    If (t.Item("value1") = 2) Then
                                        rbHoverPreview2.Checked = True
                                    Else
                                        rbHoverPreview1.Checked = True
                                    End If
                                Case "ezfphovertimestamp"
                                    chkHoverPreviewTimeStamp.Checked = t.Item("value1")
                                Case "ezfphoverdelay"
                                    chkHoverThumbnailsDelay.Checked = t.Item("value1")
                                Case "backgroundgeneratevideopreviewgif"
                                    chkBackgroundGenerateVideoPreviewGif.Checked = t.Item("value1")
                                Case "backgroundgeneratevideopreviewgifhq"
                                    chkBackgroundGenerateVideoPreviewHighQuality.Checked = t.Item("value1")
                                Case "ezfphoverspeed"
                                    cmboHoverPreviewSpeed.Text = t.Item("value1")
                                Case "slideshow_fade"
                                    chkSlideshowFade.Checked = t.Item("value1")
                                Case "slideshow_single"
                                    chkSlideshowSingle.Checked = t.Item("value1")
                                Case "animatedgifinline"
                                    chkAnimatedGif.Checked = t.Item("value1")
                                Case "animatedgifresize"
                                    chkAnimatedGifResize.Checked = t.Item("value1")
                                Case "showchapters"
                                    chkShowChapters.Checked = t.Item("value1")
                                Case "usethumblogo"
                                    chkUseThumbLogo.Checked = t.Item("value1")
                                Case "headermenuitems"
                                    cmboHeaderMenuItems.Text = t.Item("value1")
                                Case "createezfpfileassociations"
                                    chkVideoFileAssociations.Checked = t.Item("value1")
                                Case "disablescreensaver"
                                    chkDisableScreensaver.Checked = t.Item("value1")
                                Case "forcepicdimensions"
                                    chkForcePicDimensions.Checked = t.Item("value1")
                                Case "loadlastvideoview"
                                    chkLoadLastVideoView.Checked = t.Item("value1")
                                Case "borderradius"
                                    chkBorderRadius.Checked = t.Item("value1")
                                Case "videoborders"
                                    chkVideoBorder.Checked = t.Item("value1")
                                Case "exportblanktags"
                                    chkExportBlankTags.Checked = t.Item("value1")
                                Case "highlightvideonotfound"
                                    chkHighlightVideoNotFound.Checked = t.Item("value1")
                                Case "hidetagpresets"
                                    ' Only a true value clears the import preset list; False
                                    ' leaves it as it is. Nothing in this method refills the list,
                                    ' so a later call with False does not bring the items back.
                                    If t.Item("value1") = True Then
                                        cmboImportPreset.Items.Clear()
                                    End If
                                Case "thumbnailfont"
                                    ' Nothing for an enum is 0, which is FontStyle.Regular. A
                                    ' value with all three flags false therefore gives a regular
                                    ' font.
                                    Dim style As FontStyle = Nothing

                                    ' The value holds five colon-separated fields: font name, size
                                    ' in points, then the Bold, Italic and Underline flags. For
                                    ' example, "Arial:9:True:True:False" gives Arial 9pt bold
                                    ' italic. Fewer than five fields throws on the index and skips
                                    ' the row, and a colon inside the font name shifts every later
                                    ' field.
                                    Dim sValue() As String = Split(t.Item("value1"), ":")
                                    ' Bold is assigned rather than combined with Or because style
                                    ' is still Regular at this point. Italic and Underline are
                                    ' then combined onto it.
                                    If CBool(sValue(2)) Then
                                        style = FontStyle.Bold
                                    End If
                                    If CBool(sValue(3)) Then
                                        style = style Or FontStyle.Italic
                                    End If
                                    If CBool(sValue(4)) Then
                                        style = style Or FontStyle.Underline
                                    End If

                                    Dim lFont As New Font(sValue(0), CSng(sValue(1)), style)

                                    ' The text box shows name and size, such as "Arial 9pt".
                                    ' txtThumbFont1 keeps the actual font, which the tooltip after
                                    ' the loop reads, and txtThumbFont gets the font returned by
                                    ' getThumbDisplayFont.
                                    txtThumbFont.Text = lFont.Name + " " + CStr(lFont.Size) + "pt"
                                    txtThumbFont1.Font = lFont
                                    txtThumbFont.Font = getThumbDisplayFont(lFont)

                                Case "timestampfont"
                                    Dim style As FontStyle = Nothing
                                    ' Same five-field format and handling as thumbnailfont,
                                    ' applied to the timestamp font controls.
                                    Dim sValue() As String = Split(t.Item("value1"), ":")
                                    If CBool(sValue(2)) Then
                                        style = FontStyle.Bold
                                    End If
                                    If CBool(sValue(3)) Then
                                        style = style Or FontStyle.Italic
                                    End If
                                    If CBool(sValue(4)) Then
                                        style = style Or FontStyle.Underline
                                    End If

                                    Dim lFont As New Font(sValue(0), CSng(sValue(1)), style)
                                    txtTimestampFont.Text = lFont.Name + " " + CStr(lFont.Size) + "pt"
                                    txtTimestampFont1.Font = lFont
                                    txtTimestampFont.Font = getThumbDisplayFont(lFont)

                                Case "advancedimagedetails"
                                    setCurrentContentImgProps(t.Item("value1"))
                                Case "movielisttoolbar"
                                    chkToggleMovieListToolbar.Checked = t.Item("value1")
                                Case "enablekeyshortcuts"
                                    chkEnableKeyboardShortcuts.Checked = t.Item("value1")
                                Case "colorizemenuicons"
                                    ColorizeMenuIcons = t.Item("value1")
                                Case "importmetadatavideos"
                                    chkImportMetadataForVideos.Checked = t.Item("value1")
                                Case "importmetadataimages"
                                    chkImportMetadataForImages.Checked = t.Item("value1")
                                Case "tagexcludecapstart"
                                    chkExcludeCapStart.Checked = t.Item("value1")
                                Case "tagexcludecapall"
                                    chkExcludeCapAll.Checked = t.Item("value1")
                                Case "showfullfolderpath"
                                    chkPictureFullPath.Checked = t.Item("value1")
                                Case "showfullvideofolderpath"
                                    chkVideoFullPath.Checked = t.Item("value1")
                                Case "showsubfolderonly"
                                    chkFolderOnlyLastSubfolder.Checked = t.Item("value1")
                                Case "displaymoviename"
                                    chkShowMovieName.Checked = t.Item("value1")
                                Case "defaultfolderthumb"
                                    txtDefaultFolderThumb.Text = t.Item("value1")
                                    ' The text box and EZFP_FOLDER_THUMB both take the same raw
                                    ' value, so the global does not depend on the control.
                                    EZFP_FOLDER_THUMB = t.Item("value1")
                                Case "hotkeyfullscreen"
                                    hkFullScreenHotKey.Text = t.Item("value1")
                                Case "hotkeysmallffwd"
                                    hkForwardSmall.Text = t.Item("value1")
                                Case "hotkeylargeffwd"
                                    hkForwardLarge.Text = t.Item("value1")
                                Case "hotkeysmallrwnd"
                                    hkBackwardSmall.Text = t.Item("value1")
                                Case "hotkeylargerwnd"
                                    hkBackwardLarge.Text = t.Item("value1")

                                Case "nhotkeysmallffwd"
                                    nhkForwardSmall.Value = t.Item("value1")
                                    ' Only the small forward and backward jumps are also passed to
                                    ' frmEmbeddedWMP, with 1 for forward and 0 for backward. The
                                    ' large jump values are set on their controls only.
                                    frmEmbeddedWMP.doSetPlayerSmallJumpUI(1, t.Item("value1"))
                                Case "nhotkeylargeffwd"
                                    nhkForwardLarge.Value = t.Item("value1")
                                Case "nhotkeysmallrwnd"
                                    nhkBackwardSmall.Value = t.Item("value1")
                                    frmEmbeddedWMP.doSetPlayerSmallJumpUI(0, t.Item("value1"))
                                Case "nhotkeylargerwnd"
                                    nhkBackwardLarge.Value = t.Item("value1")
                                Case "hotkeyplaynext"
                                    hkNext.Text = t.Item("value1")
                                Case "hotkeyplayprevious"
                                    hkPrevious.Text = t.Item("value1")
                                Case "hotkeyplaypause"
                                    hkPlayPause.Text = t.Item("value1")
                                Case "hotkeyclipstart"
                                    hkClipStart.Text = t.Item("value1")
                                Case "hotkeyclipend"
                                    hkClipEnd.Text = t.Item("value1")
                                Case "hotkeyclipcreate"
                                    hkClipCreate.Text = t.Item("value1")
                                Case "hotkeybookmarkcreate"
                                    hkBookmarkCreate.Text = t.Item("value1")
                                Case "hotkeybookmarktoggle"
                                    hkBookmarkToggle.Text = t.Item("value1")
                                Case "hotkeybookmarkprevious"
                                    hkBookmarkPrevious.Text = t.Item("value1")
                                Case "hotkeybookmarknext"
                                    hkBookmarkNext.Text = t.Item("value1")
                                Case "hotkeyscreenshot"
                                    hkSaveScreenshotHotKey.Text = t.Item("value1")
                                Case "hotkeyslowmo"
                                    hkToggleSlowMoHotKey.Text = t.Item("value1")
                                Case "hotkeyframebackward"
                                    hkFrameBackward.Text = t.Item("value1")
                                Case "hotkeyframeforward"
                                    hkFrameForward.Text = t.Item("value1")
                                Case "hotkeyswitchmousewheel"
                                    hkSwitchMouseWheel.Text = t.Item("value1")
                                Case "sortfolders"
                                    chkSortFolders.Checked = t.Item("value1")
                                Case "numvidthumbproc"
                                    cmboNumVideoThumbProcesses.Text = t.Item("value1")
                                Case "autoupdate"
                                    chkAutoUpdate.Checked = t.Item("value1")
                                Case "mmffwd"
                                    chkmmFFwd.Checked = t.Item("value1")
                                Case "mmrwnd"
                                    chkmmRwnd.Checked = t.Item("value1")
                                Case "mmrandom"
                                    chkmmRandom.Checked = t.Item("value1")
                                Case "mmfavorite"
                                    chkmmFavorite.Checked = t.Item("value1")
                                Case "mmaddfavorite"
                                    chkmmAddFavorite.Checked = t.Item("value1")
                                Case "videopageview"
                                    videoPageView = t.Item("value1")
                                    ' A stored view of 3 is changed to 1 and passed to
                                    ' setConfigValueByParam under videopageview. For example, 3
                                    ' becomes 1 while 2 stays 2.
                                    If videoPageView = 3 Then
                                        'Revert to old view - Folder
                                        videoPageView = 1
                                        Call setConfigValueByParam("videopageview", videoPageView, Nothing, False, True)
                                    End If
                                Case "picturepageview"
                                    imagePageView = t.Item("value1")
                                Case "playlistpageview"
                                    playlistPageView = t.Item("value1")
                                Case "clipspageview"
                                    clipsPageView = t.Item("value1")
                                Case "vidthumbborder"
                                    txtVideoThumbBorderWidth.Value = t.Item("value1")
                                Case "spawnvidthumbprocess"
                                    ' The stored value is not read. The row's presence alone
                                    ' checks the box, so a row holding False still checks it.
                                    chkUseThumbSpawnProcess.Checked = True
                                Case "vidthumbcolumns"
                                    txtVidThumbCols.Value = t.Item("value1")
                                Case "vidthumbrows"
                                    txtVidThumbRows.Value = t.Item("value1")
                                Case "vidthumbwidth"
                                    txtVidThumbWidth.Value = t.Item("value1")
                                Case "vidthumbheight"
                                    txtVidThumbHeight.Value = t.Item("value1")
                                Case "vidthumbtimestamp"
                                    cmboVTTimeStamp.Text = t.Item("value1")
                                Case "slideshow_thumbselect"
                                    ' Here too the value is ignored: any slottshow_thumbselect row
                                    ' unchecks the box.
                                    chkSlideThumbPick.Checked = False
                                Case "mtagthumbsize"
                                    ' Sets Text directly, replacing the 100 preselected before the
                                    ' loop.
                                    txtMovieTagImgSize.Text = t.Item("value1")
                                Case "imagefoldersort"
                                    ' Expects key:direction. For example, "Name : False" is split
                                    ' on the colon and each part is trimmed and lowercased, giving
                                    ' key "name" and "false" for asc. Extra colons are ignored
                                    ' beyond the first two parts. Without a colon the key becomes
                                    ' path and asc True, whatever the value held.
                                    If InStr(t.Item("value1"), ":") > 0 Then
                                        g_imagefoldersort.key = Trim(LCase(Split(t.Item("value1"), ":")(0)))
                                        g_imagefoldersort.asc = Trim(LCase(Split(t.Item("value1"), ":")(1)))
                                    Else
                                        g_imagefoldersort.key = "path"
                                        g_imagefoldersort.asc = True
                                    End If
                                Case "videofoldersort"
                                    If InStr(t.Item("value1"), ":") > 0 Then
                                        g_videofoldersort.key = Trim(LCase(Split(t.Item("value1"), ":")(0)))
                                        g_videofoldersort.asc = Trim(LCase(Split(t.Item("value1"), ":")(1)))
                                    Else
                                        g_videofoldersort.key = "path"
                                        g_videofoldersort.asc = True
                                    End If
                                Case "videoplaylistsort"
                                    If InStr(t.Item("value1"), ":") > 0 Then
                                        g_videoplaylistsort.key = Trim(LCase(Split(t.Item("value1"), ":")(0)))
                                        g_videoplaylistsort.asc = Trim(LCase(Split(t.Item("value1"), ":")(1)))
                                    Else
                                        ' Without a colon, playlists fall back to position order
                                        ' rather than path.
                                        g_videoplaylistsort.key = "position"
                                        g_videoplaylistsort.asc = True
                                    End If
                                Case "picturesort"
                                    If InStr(t.Item("value1"), ":") > 0 Then
                                        g_imagesort.key = Trim(LCase(Split(t.Item("value1"), ":")(0)))
                                        g_imagesort.asc = Trim(LCase(Split(t.Item("value1"), ":")(1)))
                                    Else
                                        ' Unlike the folder sorts, picturesort without a colon
                                        ' keeps the whole trimmed, lowercased value as the key and
                                        ' sets only the direction to ascending.
                                        g_imagesort.key = Trim(LCase(t.Item("value1")))
                                        g_imagesort.asc = True
                                    End If
                                    ' The custom image sort is reset to a copy of the picture sort
                                    ' each time a picturesort row is read.
                                    g_imagecustomsort.key = g_imagesort.key
                                    g_imagecustomsort.asc = g_imagesort.asc

                                Case "filteroutpic"
                                    txtPictureFilter.Text = t.Item("value1")
                                    EZFP_IMAGE_FILTER = t.Item("value1")
                                Case "picoptions"
                                    chkShowPicOptions.Checked = t.Item("value1")
                                Case "clickvidthumb"
                                    cmboClickThumbnail.Text = t.Item("value1")
                                Case "ezfpquicksearchmodevideos"
                                    ezfpQuickSearchModeVideos = t.Item("value1")
                                Case "ezfpquicksearchmodeimages"
                                    ezfpQuickSearchModeImages = t.Item("value1")
                                Case "picfavrating"
                                    cmboPicFavRating.Text = t.Item("value1")
                                Case "hidetotaskbar"
                                    chkMinimizeTaskbar.Checked = t.Item("value1")
                                Case "slideshow_border"
                                    chkSlideshowBorder.Checked = t.Item("value1")
                                Case "vscroll"
                                    chkVidContScroll.Checked = t.Item("value1")
                                Case "pscroll"
                                    chkPicContScroll.Checked = t.Item("value1")
                                Case "password"
                                    ' Storing a password also enables the old-password field that
                                    ' was disabled before the loop.
                                    security_pwd = t.Item("value1")
                                    txtOldPassword.Enabled = True
                                Case "favrating"
                                    ' CInt rounds a fractional value to the nearest whole number,
                                    ' with halves going to the even number, before it is shown as
                                    ' text. For example, "4.6" gives 5 and "4.5" gives 4.
                                    cmboFavRating.Text = CInt(t.Item("value1"))
                                Case "vidthumbname"
                                    txtThumbName.Text = t.Item("value1")
                                Case "sortkey"
                                    ' The video sort key and direction are each held in two
                                    ' variables, the m field and the videoFolder global, and both
                                    ' are set from the same row.
                                    mSortKey = t.Item("value1")
                                    videoFolderSortKey = mSortKey
                                Case "sortdir"
                                    mSortDir = t.Item("value1")
                                    videoFolderSortDir = mSortDir
                                Case "thumbpath"
                                    txtThumbDir.Text = t.Item("value1")
                                Case "thumbpathopt"
                                    r = t.Item("value1")
                                    ' 1 selects the custom thumbnail folder, 2 the database
                                    ' option, and any other value, such as 0 or 5, the same-folder
                                    ' option.
                                    If r = 1 Then
                                        rbThumbDirCustom.Checked = True
                                    ElseIf r = 2 Then
                                        rbThumbDirDatabase.Checked = True
                                    Else
                                        rbThumbDirSame.Checked = True
                                    End If
                                Case "thumbgenerator"
                                    ' Only 3 picks generator 3; every other value falls back to
                                    ' generator 2.
                                    If t.Item("value1") = 3 Then
                                        rbThumbnailGenerator3.Checked = True
                                    Else
                                        rbThumbnailGenerator2.Checked = True
                                    End If
                                Case "ezfpmediaplayer"
                                    ' The radio button and doToggleEZFPMediaPlayerVersion are
                                    ' always given the same version: 3 chooses version 3, and
                                    ' anything else chooses version 2.
                                    If t.Item("value1") = 3 Then
                                        rbEZFPMediaPlayer3.Checked = True
                                        Call doToggleEZFPMediaPlayerVersion(3)
                                    Else
                                        rbEZFPMediaPlayer2.Checked = True
                                        Call doToggleEZFPMediaPlayerVersion(2)
                                    End If
                                Case "rememberform"
                                    chkSaveFormSettings.Checked = t.Item("value1")
                                Case "fullscreen"
                                    chkAlwaysFullscreen.Checked = t.Item("value1")
                                Case "videofiletypes"
                                    ' A blank or whitespace-only list falls back to
                                    ' DEFAULT_VIDEO_FILE_TYPES. EZFP_VIDEO_FILE_TYPES is then
                                    ' copied from the text box, so it holds the default in that
                                    ' case too.
                                    If Trim(t.Item("value1")) = "" Then
                                        txtVideoFileTypes.Text = DEFAULT_VIDEO_FILE_TYPES
                                    Else
                                        txtVideoFileTypes.Text = t.Item("value1")
                                    End If
                                    EZFP_VIDEO_FILE_TYPES = txtVideoFileTypes.Text
                                Case "imagefiletypes"
                                    If Trim(t.Item("value1")) = "" Then
                                        txtImageFileTypes.Text = DEFAULT_IMAGE_FILE_TYPES
                                    Else
                                        txtImageFileTypes.Text = t.Item("value1")
                                    End If
                                    ' Unlike the video list, no global is assigned here.
                                    ' doUpdateEZFPImageFileTypes is called only after the text box
                                    ' has been filled.
                                    doUpdateEZFPImageFileTypes()
                                Case "mmenabled"
                                    chkMouseMoveActions.Checked = t.Item("value1")
                                Case "refreshoptions"
                                    cmboRefreshPrompt.Text = t.Item("value1")
                                Case "slideshow_display"
                                    cmboSlideshowDisplay.Text = t.Item("value1")
                                Case "slideshow_speed"
                                    cmboSlideShowSpeed.Text = t.Item("value1")
                                Case "slideshow_interval"
                                    cmboSlideShowSpeed1.Text = t.Item("value1")
                                Case "searchpicturemovies"
                                    chkSearchPictureMovies.Checked = t.Item("value1")
                                Case "customvideoplayer"
                                    txtCustomVideoPlayer.Text = t.Item("value1")
                                Case "customvideoplayeropt"
                                    ' 2 selects the custom player; any other value selects the WMP
                                    ' option.
                                    If t.Item("value1") = 2 Then
                                        rbMoviePlayerCustom.Checked = True
                                    Else
                                        rbMoviePlayerWMP.Checked = True
                                    End If
                                Case "cmenubackcolor", "cmenuforecolor", "cstatusbackcolor", "cstatusforecolor", "cpagebackcolor", "cpagehighlight", "cpagehighlightforecolor", "cmovielistrowselected", "cmovielistrowselectedforecolor"
                                    ' The three color Case groups make the same call. Each passes
                                    ' the lowercased name together with the raw value to
                                    ' updateProgramColors.
                                    updateProgramColors(lcParameter, t.Item("value1"), True, True)
                                Case "cdropshadow", "cmovielistrow", "cmovielistrowforecolor", "cmovielistrowhighlight", "cmovielistrowhighlightforecolor", "cmainbackcolor", "cmainforecolor", "cpagehdrbackcolor", "cpagehdrselected", "cpagehdrforecolor", "cratingcolor", "cpagefontcolor", "cpagelinkfontcolor", "cthumbnailbordercolor", "cimagecolor", "cmediadetailslabel"
                                    updateProgramColors(lcParameter, t.Item("value1"), True, True)
                                Case "clightboxhighlightforecolor"
                                    updateProgramColors(lcParameter, t.Item("value1"), True, True)
                            End Select
                            Call doAddToPerformanceLog("", False)
                        Catch ex As Exception
                        End Try
                    End While
                End Using
            End Using
            ' Reached only when every row has been read without an uncaught error. Disposal in the
            ' Finally happens in every case.
            conn.Close()
        Finally
            If conn IsNot Nothing Then conn.Dispose()
        End Try

        ' Built after the loop, so each tooltip names the font held by txtTimestampFont1 or
        ' txtThumbFont1. That is the font loaded from its row, or the one the control already had
        ' if the row was missing or failed.
        ToolTip1.SetToolTip(txtTimestampFont, "Timestamp font (" + txtTimestampFont1.Font.Name + " " + CStr(txtTimestampFont1.Font.Size) + "pt)")
        ToolTip1.SetToolTip(txtThumbFont, "Header font (" + txtThumbFont1.Font.Name + " " + CStr(txtThumbFont1.Font.Size) + "pt)")

        updateImageColors()

        'Catch colors from updating from non-initialized colors
        If g_programColors.cMovieListRow = "" Then g_programColors.cMovieListRow = "ffffff"
        If g_programColors.cMovieListRowForecolor = "" Then g_programColors.cMovieListRowForecolor = "000000"
        If g_programColors.cDropShadow = "" Then g_programColors.cDropShadow = "B6B6BF"

        ' Only empty values are replaced with these hex strings; colors loaded from rows are left
        ' as they are.
        If g_programColors.cThumbnailBorderColor = "" Then g_programColors.cThumbnailBorderColor = "666666"

        Call doLoadFonts()

        ' Saved positions are used only when bEZFPUseDefaultPositions is off and the rememberform
        ' row left chkSaveFormSettings checked. The loop reuses x for the eight view slots 0 to 7.
        If Not bEZFPUseDefaultPositions And chkSaveFormSettings.Checked Then
            For x = 0 To 7
                Call loadMyFormSettings(x)
            Next
        Else
            ' Otherwise every slot from 0 to 7 is reset through updateMyView with zeros, except
            ' slot 0, whose second argument is 2.
            Call updateMyView(0, 2, 0, 0, 0, 0)
            Call updateMyView(1, 0, 0, 0, 0, 0)
            Call updateMyView(2, 0, 0, 0, 0, 0)
            Call updateMyView(3, 0, 0, 0, 0, 0)
            Call updateMyView(4, 0, 0, 0, 0, 0)
            Call updateMyView(5, 0, 0, 0, 0, 0)
            Call updateMyView(6, 0, 0, 0, 0, 0)
            Call updateMyView(7, 0, 0, 0, 0, 0)
        End If
        ' Called once, after every row has been applied and the form views settled.
        Call saveDBConn(True, False, False, False)

        Call LogIt("Done loading configuration", False, True)

        ' No row in the loop sets chkAppLog, so gEZFP_WriteAppLog takes whatever state that
        ' checkbox already has when this line runs.
        gEZFP_WriteAppLog = chkAppLog.Checked

    End Sub
#End Region

End Class
