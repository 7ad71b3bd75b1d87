' Handles the parts of the main form that react to outside input and replay saved image views:
' thumbnail-size menu picks, messages and hotkeys from other processes, media keys, launching a
' video by path, arrow images for collapsible panels, and stepping through image history. Most
' methods read and write module-level state (mediaType, the image history collections and
' position, navigation data, filter globals) rather than passing values, so the order in which
' that state is set matters. A message from another instance travels WndProc → BS → SB_StringOK →
' doAutoShowMe and doLaunchVideo. History navigation restores an ImageHistoryObj into the globals,
' then raises the page event that redraws the picture page.
Imports MyMediaViewer.module2
Imports MyMediaViewer.module1
Imports MyMediaViewer.module3
Imports MyMediaViewer.frmMoviePlayer
Imports MyMediaViewer.frmImageViewer
Imports System.Windows.Forms
Imports System.IO
Imports SharpCompress
Imports SharpCompress.Common
Imports SharpCompress.Reader
Imports SharpCompress.Writer
Imports System.ComponentModel
Imports ExpTreeLib
Imports System.Drawing
Imports System.Environment
Imports System.Runtime.InteropServices
Imports System.Management
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports HtmlAgilityPack
Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen

    ''' <summary>
    ''' Compared against the incoming window message id in WndProc; here it is used as a message
    ''' number, not as a shell flag.
    ''' </summary>
    Private Const SEE_MASK_FLAG_NO_UI As Integer = &H400

    ''' <summary>
    ''' Takes the percentage from the menu item's caption, or from an input box for "Custom...". For
    ''' example "75%" gives 75, and on the image page 180 * 0.75 = 135 pixels. Text that does not
    ''' convert, and any value outside 1..200, falls into the empty cases and does nothing. Math.Abs
    ''' turns "-50" into 50. sender is late bound, so a sender without a Text member fails at run
    ''' time.
    ''' </summary>
    Public Sub WebDisplayThumbsize_OnClick(ByVal sender As Object, ByVal e As EventArgs)

        ' Skips the whole handler while menus are being set up from code, so setting a checked
        ' item does not rebuild the page.
        If bypassUpdateConfig = True Then Exit Sub
        Dim ThumbSize As Integer
        If sender.Text = "Custom..." Then
            Dim _cSettings As webpageDisplaySettings = doGetWebpageDisplaySettings(g_webpageCurrentKey)
            frmEZFPMessageBox.doSetNumberSelectionCriteria(_cSettings.thumbSize, 200, 1, 0, 1, True)
            frmEZFPMessageBox.showEZFPInputBox("Enter a new thumb display %")
            If frmEZFPMessageBox.UserCancel = True Then Exit Sub
            Dim _s As String = frmEZFPMessageBox.nClipPosition.Value
            If _s.Trim.Length = 0 Then Exit Sub
            Try
                ThumbSize = Math.Abs(CInt(_s))
            Catch
                ThumbSize = 0
            End Try
        Else
            Try
                ThumbSize = Math.Abs(CInt(Replace(sender.Text, "%", "")))
            Catch
                ThumbSize = 0
            End Try
        End If

        Select Case ThumbSize
            Case Is <= 0
            Case Is > 200
            Case Else
                ' Stores the chosen size first, for every media type, before any page is rebuilt.
                doSetWebDisplayLayoutSelectedThumbsize(ThumbSize)
                Select Case mediaType
                    Case MEDIATYPE_VIDEO
                        ' Clip and playlist views only resize their existing thumbnails. The main
                        ' video page drops its cache and preview thumbnails and regenerates from
                        ' page 1 so every thumbnail is redrawn at the new size.
                        If bShowingVideoClips Or bShowingPlaylist = True Then
                            doVideoClipResizeThumbnails(ThumbSize)
                            updateBookmarkPlaylistDisplay()
                        Else
                            doClearVCache()
                            dokillEZFPThumbPreviewThumbnails(True)
                            doGenerateVideoPage("ALL", 1, "", True, False, "FORCE")
                        End If
                    Case MEDIATYPE_PICTURE
                        Select Case iImagePage
                            Case IMAGE_PAGE_CATEGORIES
                                ' Category and folder pages ignore the chosen percent and are
                                ' reset to the fixed 180 size before rebuilding.
                                ezfpImageCategoriesThumbnailSize = 180

                                rebuildPicturePage()
                            Case IMAGE_PAGE_FOLDERS
                                ezfpImageFoldersThumbnailSize = 180
                                rebuildPicturePage()
                            Case IMAGE_PAGE_IMAGES
                                ' CInt rounds the scaled value: 33% gives 180 * 0.33 = 59.4, which
                                ' becomes 59.
                                ezfpImagesThumbnailSize = CInt(180 * (ThumbSize / 100))
                                Try
                                    ' The background process is stopped before the cached
                                    ' thumb_*.jpg files are deleted. The cancel flag is then
                                    ' cleared so the rebuild of page 1 starts with it false. Any
                                    ' exception in these steps clears the status line and shows
                                    ' the message instead of rebuilding.
                                    doStopImageBackgroundProcess()

                                    displayStatus(EZFP_PLEASE_WAIT)
                                    KillFiles(ezfpImageThumbFolder & "thumb_*.jpg")

                                    bCancelPictureThumbnails = False

                                    displayStatus("")
                                    rebuildPicturePage(1)
                                Catch ex As Exception
                                    displayStatus("")
                                    frmEZFPMessageBox.showEZFPMsgBox(ex.Message, MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)
                                End Try
                        End Select
                End Select
        End Select

    End Sub
    ''' <summary>
    ''' Unmasks whichever browser is showing the current view: WebBrowser3 for clips or playlists,
    ''' WebBrowser1 for the main video page, WebBrowser2 for pictures. Other media types do nothing.
    ''' </summary>
    Private Sub PanelClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Select Case mediaType
            Case MEDIATYPE_VIDEO
                If bShowingVideoClips Or bShowingPlaylist = True Then
                    doUnMaskDisplayForNavigate(WebBrowser3, pnlVideoWeb, MEDIATYPE_VIDEO)
                Else
                    doUnMaskDisplayForNavigate(WebBrowser1, pnlVideoWeb, MEDIATYPE_VIDEO)
                End If

            Case MEDIATYPE_PICTURE
                doUnMaskDisplayForNavigate(WebBrowser2, pnlPictureWeb, MEDIATYPE_PICTURE)
        End Select
    End Sub

    ''' <summary>
    ''' Messages whose id equals SEE_MASK_FLAG_NO_UI are consumed here and never reach the base
    ''' WndProc. &amp;H312 is the Windows WM_HOTKEY message, whose WParam holds the registered
    ''' hotkey id.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        'Listen for the string message sent by another instance
        'and for the hotkey combinations that show or hide the form
        Dim iMsg As Integer = m.Msg
        If iMsg = SEE_MASK_FLAG_NO_UI Then

            ' Each such message carries a single value in LParam, handed to BS one message at a
            ' time.
            BS.addCharacter(m.LParam)
            Exit Sub

        ElseIf m.Msg = &H312 Then
            'Get the keycode
            Dim o As IntPtr
            o = m.WParam
            Try
                ' The hotkey id is compared as text with the stored show and hide ids. Errors are
                ' swallowed so a bad hotkey never stops the message from reaching the base WndProc
                ' below.
                Select Case o.ToString
                    Case ezfpAppHotKey.show
                        handleApplicationHotKeys(ezfpAppHotKey.show)

                    Case ezfpAppHotKey.hide

                        handleApplicationHotKeys(ezfpAppHotKey.hide)
                End Select

            Catch ex As Exception


            End Try
        End If
        ' Pass the message to the base WndProc 
        MyBase.WndProc(m)
    End Sub
    ''' <summary>
    ''' Restores and raises the form when another instance asks for it.
    ''' </summary>
    Private Sub doAutoShowMe()
        If bHideMe = True Then

            doShowMeFromHidden()
        End If
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Show()
        Me.BringToFront()

        ' Setting TopMost briefly, together with BringWindowToTop, forces the form to the front of
        ' the z-order. DoEvents lets that repaint be processed before TopMost is cleared, so the
        ' form does not stay above other windows.
        Me.TopMost = True
        BringWindowToTop(Me.Handle)
        DoEvents()
        Me.TopMost = False
    End Sub

    ''' <summary>
    ''' Plays the file named in ezfpLaunchVideo. An empty value or a file that no longer exists does
    ''' nothing. The value is not cleared afterwards.
    ''' </summary>
    Public Sub doLaunchVideo()

        Dim _file As String
        If ezfpLaunchVideo.Length > 0 Then


            If File.Exists(ezfpLaunchVideo) = True Then
                toggleMainPanel(True)
                Dim _path As String = splitFileAndPath(ezfpLaunchVideo, True)

                _file = splitFileAndPath(ezfpLaunchVideo, False)

                ' The folder part gets a trailing separator from addSlash so it matches the
                ' fullpath form used in the movies table query below.
                _path = addSlash(_path)
                'make sure this video is in our database
                If getVideosBySQLHelper("SELECT * FROM movies WHERE filename = {0} and fullpath = {1}", New Object() {_file, _path}).Count = 0 Then
                    doAddVideoFolderIfItDoesntExist(_path)

                    Dim _col As New Collection
                    _col.Add(_path, vbNullString)
                    refreshNewMovies(True, _col, _file, False)
                End If
                Playit(getMovieIDByName(_path, _file), ezfpLaunchVideo)
                ' Focus handling applies only when the WMP player option is selected. A docked
                ' player lives inside this form, so the main form is raised. Otherwise the
                ' separate player window is put on top and focused.
                If frmSettings.rbMoviePlayerWMP.Checked = True Then
                    Select Case frmEmbeddedWMP.myezfpMediaDockState
                        Case frmEmbeddedWMP.ezfpMediaDockState.docked

                            Me.TopMost = True
                            Me.TopMost = False
                            Me.Focus()

                            lblDockedMovieName.Refresh()
                        Case Else

                            frmEmbeddedWMP.TopMost = True
                            frmEmbeddedWMP.Focus()
                    End Select
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Splits the received string on the separator text. Field 0 is a command: "1" shows the form
    ''' and plays the file path in field 1, and "2" only shows the form. Any other command is
    ''' ignored.
    ''' </summary>
    Private Sub SB_StringOK(ByVal Result As String) Handles BS.StringOK
        Dim a As String() = Split(Result, "{43d198654dse23}")


        Select Case a(0)
            Case "1"
                doAutoShowMe()
                ezfpLaunchVideo = a(1)
                doLaunchVideo()
            Case "2"
                doAutoShowMe()
        End Select

    End Sub

    Public Sub doMouseHoverMarquee(id As String)

    End Sub

    Private Sub InvertSelectionToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InvertSelectionToolStripMenuItem2.Click

        doInvertMovieSelection()
    End Sub

    Private Sub SelectAllToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem2.Click

        doSelectAllMovies()
    End Sub

    ''' <summary>
    ''' When the embedded player is visible it gets the first chance at each key. Returning True
    ''' marks the key as handled so the form's own processing is skipped. Otherwise normal handling
    ''' continues.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        '"Media keys" are keys like "Play music", "Stop music" that often come on special keyboards. 

        If frmEmbeddedWMP.Visible Then
            If frmEmbeddedWMP.mediaKeysCmd(Me, keyData) = True Then

                Return True
            End If
        End If

        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    ''' <summary>
    ''' cmd 0 picks the down arrow and any other value picks the up arrow. White in the resource is
    ''' recoloured to the current page-header fore colour and drawn as a square whose side comes
    ''' from getDPIElementValue, so the arrow follows both theme and DPI. _rFlip turns the down
    ''' arrow sideways for horizontal panels.
    ''' </summary>
    Public Function getExpandCollapseImage(Optional cmd As Integer = 0, Optional _rFlip As RotateFlipType = RotateFlipType.RotateNoneFlipNone) As Bitmap
        Dim _sz As Integer = getDPIElementValue(27)

        Return doRecolorImage(If(cmd = 0, My.Resources.ezfp_command_down1, My.Resources.ezfp_command_up1), ColorTranslator.FromHtml("#FFFFFF"), ColorTranslator.FromHtml("#" & module2.g_programColors.cPageHdrForecolor), _sz, _sz, Nothing, False, _rFlip)
    End Function
    ''' <summary>
    ''' Redraws every expand/collapse arrow from the stored collapsed flags, including two on the
    ''' player form. Tag headers show the up arrow when collapsed, while folder headers show the
    ''' down arrow when collapsed. Left panels use Rotate90FlipX when collapsed, and the scenes
    ''' panels use the opposite pairing.
    ''' </summary>
    Public Sub doRecolorExpandCollapse()
        lblVidTagsHeaderEC.Image = getExpandCollapseImage(If(g_sidebarPanelSettings.vidTagsCollapsed = True, 1, 0))


        lblVidFoldersHeaderEC.Image = getExpandCollapseImage(If(g_sidebarPanelSettings.vidFoldersCollapsed = True, 0, 1))


        lblPicTagsHeaderEC.Image = getExpandCollapseImage(If(g_sidebarPanelSettings.picTagsCollapsed = True, 1, 0))
        lblPicFoldersHeaderEC.Image = getExpandCollapseImage(If(g_sidebarPanelSettings.picFoldersCollapsed = True, 0, 1))

        lblVideoLeftPanel.Image = getExpandCollapseImage(0, If(g_sidebarPanelSettings.vidLeftPanelCollapsed = True, RotateFlipType.Rotate90FlipX, RotateFlipType.Rotate90FlipY))
        lblPictureLeftPanel.Image = getExpandCollapseImage(0, If(g_sidebarPanelSettings.picLeftPanelCollapsed = True, RotateFlipType.Rotate90FlipX, RotateFlipType.Rotate90FlipY))
        lblVidScenesHeaderEC.Image = getExpandCollapseImage(0, If(g_sidebarPanelSettings.vidScenesPanelCollapsed = True, RotateFlipType.Rotate90FlipY, RotateFlipType.Rotate90FlipX))

        frmEmbeddedWMP.cbVideoInfoEC.Image = getExpandCollapseImage(0, If(g_sidebarPanelSettings.playerVideoInfoPanelCollapsed = True, RotateFlipType.Rotate90FlipX, RotateFlipType.Rotate90FlipY))
        frmEmbeddedWMP.cbVideoScenesClipsEC.Image = getExpandCollapseImage(0, If(g_sidebarPanelSettings.playerVideoScenesClipsPanelCollapsed = True, RotateFlipType.Rotate90FlipY, RotateFlipType.Rotate90FlipX))
    End Sub

    ''' <summary>
    ''' nav is the step through ezfp_ImageHistoryCollection. A second argument other than -1 instead
    ''' replays that entry of the recent-search list. The selected folder and category lists are
    ''' emptied first, even when the step turns out to be out of range. Errors while restoring are
    ''' swallowed, but the two event flags are still reset at the end.
    ''' </summary>
    Public Sub doNavigateImageHistory(ByVal nav As Integer, Optional ByVal ezfp_ImageSearchHistoryPosition As Integer = -1)
        Dim _ImageHistoryObj As ImageHistoryObj

        g_selectedImageFolders.Clear()
        g_selectedImageCategories.Clear()

        Select Case ezfp_ImageSearchHistoryPosition
            Case -1
                ' A position of -1 means "at the newest entry". For example, with 5 entries and
                ' nav -1, the position goes from -1 to 4 and then to 3, and entry 3 is loaded.
                If ezfp_ImageHistoryPosition = -1 Then
                    ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count - 1
                End If
                ezfp_ImageHistoryPosition += nav
                ' Stepping past either end clamps the position and returns without loading
                ' anything. With 5 entries at position 4, nav +1 gives 5, which is reset to 4.
                If ezfp_ImageHistoryPosition < 0 Then

                    ezfp_ImageHistoryPosition = 0
                    Exit Sub
                ElseIf ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count Then
                    ezfp_ImageHistoryPosition = ezfp_ImageHistoryCollection.Count - 1
                    Exit Sub

                End If
                _ImageHistoryObj = ezfp_ImageHistoryCollection.Item(ezfp_ImageHistoryPosition)
                gIsNavigationHistoryEvent = True
            Case Else
                ' A replayed recent search is also added to the normal history and moved to the
                ' top of the search list.
                gIsNavigationRecentSearchEvent = True
                _ImageHistoryObj = ezfp_ImageSearchHistoryCollection(ezfp_ImageSearchHistoryPosition)


                _ImageHistoryObj.isRecentSearch = True

                addImageNavObjToCollection(_ImageHistoryObj)
                moveImageSearchHistoryItemToTop(ezfp_ImageSearchHistoryPosition)
        End Select

        Try
            ' Fills Nothing strings and collections with empty values so the branches below can
            ' read them without null checks.
            doInitImageHistoryObj(_ImageHistoryObj)

            Select Case _ImageHistoryObj.imageHistoryType

                Case imageHistoryType.CATEGORIES

                    clearSearchFilters(False, False, False, False, False, False)
                Case imageHistoryType.TAGCATEGORY

                    doRaiseImageTagCategoryPageEvent(_ImageHistoryObj.idx, _ImageHistoryObj.page)
                Case imageHistoryType.FOLDERS
                    'because of some of the changes I made to imgNavigationObj it can contain the entire caegory, and not just filtered folders

                    doClearNavigationImageDataCache()
                    ' Before the newest entry, the code searches back from the current position
                    ' for the first i whose entry i+1 has a navigation object, and makes i the
                    ' position. Say the position is 2 of 5 and entry 3 has one: the position stays
                    ' 2, and entry 3's object is cloned. Its entry keyed Count-1 is then removed,
                    ' which is the last entry when keys run from zero.
                    currentinavData = _ImageHistoryObj.currentinavData

                    'NOTE ezfp_ImageHistoryPosition can be the last position. We use ezfp_ImageHistoryPosition (keep the same) when about to access 
                    'a catagory to filter on that last folder
                    'SO, the last folder is the current folder. It was processed on EXIT but we didnt store it yet because we wanted to see if we wanted to 
                    'refine again... so we don't have to navigate back
                    If ezfp_ImageHistoryPosition < ezfp_ImageHistoryCollection.Count - 1 Then
                        'get the first NON null item
                        For i = ezfp_ImageHistoryPosition To 0 Step -1
                            If ezfp_ImageHistoryCollection.ContainsKey(i + 1) = True Then
                                If IsNothing(ezfp_ImageHistoryCollection(i + 1).imgnavigationObj) = False Then
                                    ezfp_ImageHistoryPosition = i
                                    Exit For
                                End If

                            End If
                        Next
                        imgnavigationObj = cloneimgnavigationObj(ezfp_ImageHistoryCollection.Item(ezfp_ImageHistoryPosition + 1).imgnavigationObj)

                        If imgnavigationObj.Count > 0 Then
                            'remove the last item 
                            imgnavigationObj.Remove(imgnavigationObj.Keys.Count - 1)
                        Else
                            imgnavigationObj = cloneimgnavigationObj(_ImageHistoryObj.imgnavigationObj)

                        End If
                    Else
                        imgnavigationObj = cloneimgnavigationObj(_ImageHistoryObj.imgnavigationObj)
                    End If

                    ' The last navigation entry supplies the folder totals and the filter to
                    ' apply. Folder selections come from the following history entry when there is
                    ' one. With no navigation entries the categories page is shown instead.
                    If imgnavigationObj.Count > 0 Then

                        cloneGenericList(imgnavigationObj.Item(imgnavigationObj.Count - 1).totalRootFolders, l_pictureFolderInfo.totalRootFolders)

                        cloneGenericList(imgnavigationObj.Item(imgnavigationObj.Count - 1).totalFolders, l_pictureFolderInfo.totalFolders)
                        If ezfp_ImageHistoryPosition + 1 <= ezfp_ImageHistoryCollection.Count - 1 Then
                            selectedImageFolderIDs = cloneSelectedFolderCollection(ezfp_ImageHistoryCollection.Item(ezfp_ImageHistoryPosition + 1).selectedImageFolderIDs)

                        End If

                        doApplyNavigationFolderFilterObject(imgnavigationObj.Item(imgnavigationObj.Count - 1))

                        doRaiseImageFolderPageEvent(currentinavData.category, currentinavData.page)
                    Else
                        doRaiseImageCategoryPageEvent()

                    End If

                ' This case matches and does nothing, because VB cases never fall through to
                ' IMAGES below.
                Case imageHistoryType.FILTER_IMAGES_IN_FOLDER
                Case imageHistoryType.IMAGES
                    clearSearchFilters(True, False, False, False, False, False)

                    brefreshPicsPage = True

                    navData = _ImageHistoryObj.navData


                    currentinavData = _ImageHistoryObj.currentinavData
                    ' The restored current folder data is marked unused so the image page is
                    ' rebuilt from navData rather than from the folder view.
                    currentinavData.use = False

                    g_PictureSavedSearch = _ImageHistoryObj.savedSearch


                    g_QuickImagefilter = _ImageHistoryObj.quickFilter

                    imgnavigationObj = cloneimgnavigationObj(_ImageHistoryObj.imgnavigationObj)

                    If _ImageHistoryObj.SearchSettingsID > 0 Then
                        PopulateImageSaveSearchSettings(_ImageHistoryObj.SearchSettingsID)
                    End If

                    If IsNothing(_ImageHistoryObj.navData.key) = False Then

                        doRaiseImagePageEvent(_ImageHistoryObj.navData.key, _ImageHistoryObj.navData.page)
                    Else
                        doRaiseImagePageEvent("", _ImageHistoryObj.page)

                    End If
                Case imageHistoryType.FAVFOLDERS

                    doShowFavorites(1, 1)
                Case imageHistoryType.QUICKACCESS
                    doShowFavorites(2, 1)
                Case imageHistoryType.FAVIMAGES
                    doShowFavorites(0, 1)

                Case imageHistoryType.IMAGESEARCH

                    ' The count is reset before the stored SQL and parameters are run again to
                    ' refill tblPictures. The page is then shown from the saved page number rather
                    ' than from a key.
                    totalPictureCount = 0

                    doClearImageFilters(0, True)

                    navData = _ImageHistoryObj.navData


                    currentinavData = _ImageHistoryObj.currentinavData
                    currentinavData.use = False

                    g_PictureSavedSearch = ""

                    g_QuickImagefilter = _ImageHistoryObj.quickFilter

                    imgnavigationObj = cloneimgnavigationObj(_ImageHistoryObj.imgnavigationObj)

                    If IsNothing(_ImageHistoryObj.navData.key) = False Then
                        If _ImageHistoryObj.navData.key.Length = 0 Then
                            _ImageHistoryObj.navData.key = _ImageHistoryObj.navData.key
                        End If
                    End If



                    If IsNothing(_ImageHistoryObj.tmpParams) = False Then
                        If _ImageHistoryObj.tmpParams.Length > 0 Then
                            hasKeywordData(_ImageHistoryObj.tmpParams)
                        End If

                    End If

                    bHasPictureSearchCriteria = _ImageHistoryObj.bHasPictureSearchCriteria
                    If _ImageHistoryObj.SearchSettingsID > 0 Then
                        PopulateImageSaveSearchSettings(_ImageHistoryObj.SearchSettingsID)
                    End If
                    filterpics = "SEARCHFILTER"
                    displayStatus("Searching...")

                    tblPictures = getImagesBySQLMain(totalPictureCount, 0, 0, _ImageHistoryObj.sql, _ImageHistoryObj.parameters)
                    Me.Enabled = True
                    displayStatus("")
                    doRaiseImagePageEvent("", _ImageHistoryObj.page)
            End Select
        Catch ex As Exception

        End Try

        ' Navigation buttons are refreshed only for history steps, not for replays from the
        ' recent-search list.
        If ezfp_ImageSearchHistoryPosition = -1 Then doToggleNavigationControls(1, True)


        gIsNavigationRecentSearchEvent = False
        gIsNavigationHistoryEvent = False
    End Sub

    ''' <summary>
    ''' ByRef, so the caller's object reflects the replacements even if ImageHistoryObj is a value
    ''' type.
    ''' </summary>
    Private Sub doInitImageHistoryObj(ByRef _ImageHistoryObj As ImageHistoryObj)
        With _ImageHistoryObj
            If IsNothing(.quickFilter) Then .quickFilter = ""
            If IsNothing(.savedSearch) Then .savedSearch = ""
            If IsNothing(.selectedImageFolderIDs) Then .selectedImageFolderIDs = New Collection
            With .currentinavData
                If IsNothing(.backdisplay) Then .backdisplay = ""
                If IsNothing(.category) Then .category = ""
                If IsNothing(.displayname) Then .displayname = ""
                If IsNothing(.fpath) Then .fpath = ""
                If IsNothing(.selectedFolderID) Then .selectedFolderID = ""
            End With
            With .navData
                If IsNothing(.action) Then .action = ""
                If IsNothing(.backurl) Then .backurl = ""
                If IsNothing(.key) Then .key = ""
                If IsNothing(.lastfolder) Then .lastfolder = ""

            End With
        End With
    End Sub

    ''' <summary>
    ''' While the video lightbox is open, a back or forward step first closes it through script in
    ''' WebBrowser1 instead of moving through the history.
    ''' </summary>
    Public Sub doNavigateVideoHistoryWrapper(ByVal nav As Integer, Optional ByVal ezfp_VideoSearchHistoryPosition As Integer = -1)

        If isShowingVideoLightBox() = True Then

            execJSScript(WebBrowser1, "backOutOfLightbox();")

        Else
            doNavigateVideoHistory(nav, ezfp_VideoSearchHistoryPosition)
        End If

    End Sub

End Class
