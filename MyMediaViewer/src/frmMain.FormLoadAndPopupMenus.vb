' Part of the main form class. It prepares the form on load: it docks the panels, lets page script
' call back into the form, attaches shared hover, paint and click handlers, builds the pools of
' background workers, sizes the spacer panels from one DPI-scaled width, and creates the shared
' menu-builder objects. It also handles several commands: refreshing stored details for the
' selected videos, opening the search window, and the Opening events of the picture and video
' context menus. Those Opening handlers rely on g_ViewImageMenuStrip, g_PlayVideoMenuStrip and
' g_TagMenuStrip, which Load creates. Selection state comes from g_videoSelectedParams and the
' favorites flags, shared with the rest of the form.
Imports System.ComponentModel
Imports System.Management
Imports System.Runtime.InteropServices.ComTypes
Imports MediaInfoNET

Imports System.IO
Imports vb = Microsoft.VisualBasic
Imports WMPLib
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Shell.PropertySystem
Imports System.Web
Imports Imazen.WebP


Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements FormSnapToggleFullScreen


    ''' <summary>
    ''' Re-reads file details for every entry in g_videoSelectedParams and writes them back to the
    ''' movies table. It asks for confirmation first and reloads the video data once at the end.
    ''' </summary>
    Private Sub RefreshDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshDetailsToolStripMenuItem.Click
        ' With nothing selected the handler does nothing and shows no prompt.
        If (videogrid_getSelectedGridRowsCount > 0) Then

            ' Only a Yes answer continues. The count in the prompt comes from the grid, while the
            ' loop below walks g_videoSelectedParams.
            If (frmEZFPMessageBox.showEZFPMsgBox("Are you sure you want to refresh video details for all " & CStr(videogrid_getSelectedGridRowsCount) & " selected video(s) in the list?", vbQuestion, vbYesNo, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes) Then
                showCursor(1)
                playCurrentView(False, True)

                Dim i As Integer, v As videoProps
                ' Entries are reached by position through Keys(i), then looked up by that key, so
                ' the loop visits each selected entry once.
                For i = 0 To g_videoSelectedParams.Count - 1
                    ' A new videoProps is made for each file so that values read for one video
                    ' cannot leak into the next video's UPDATE.
                    v = New videoProps
                    With g_videoSelectedParams(g_videoSelectedParams.Keys(i))
                        v.fileName = .filename
                        v.fullpath = .fullpath
                        ' The full name is built by joining fullpath and filename directly, so
                        ' fullpath is expected to end with a path separator.
                        displayStatus("Refreshing: " & v.fullpath & v.fileName, False, -1, False)
                        GetMediaInfoDetails(v, mediaTypes.movie)
                        ' A duration of 0 from the first reader triggers the second reader. If
                        ' both leave it at 0, the row is still updated, with a zero length.
                        If v.duration = 0 Then
                            GetMediaInfoDetailsV2(v, mediaTypes.movie)
                        End If
                        Try
                            ' ExecSQL fills {0}..{7} in argument order, and the row is matched by
                            ' the selected entry's ID. Any exception is swallowed, so one failing
                            ' row does not stop the rest from being updated.
                            ExecSQL("UPDATE movies SET filesize = {0}, filedate = {1}, width = {2}, height = {3}, kbps = {4}, length = {5}, lengthstring = {6} WHERE ID = {7}", v.filesize, v.filedate, v.width, v.height, v.bitrate, v.duration, v.durstring, .ID)
                        Catch ex As Exception
                        End Try
                    End With
                Next
                ' Saving the connection and reloading the video object happen once, after all rows
                ' are written, not once per file.
                saveDBConn(True, False, False, True)
                doReloadVideoObject(True, True)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Runs once when the form loads. The menu-builder objects created at the end must exist before
    ''' either context menu opens, because the Opening handlers call into them.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        pnlBackFill.Dock = DockStyle.Fill
        MoviePanel.Dock = DockStyle.Fill
        PicturePanel.Dock = DockStyle.Fill

        ' Setting ObjectForScripting to the form lets script in pages loaded into each of these
        ' browsers call the form's public members through window.external.
        WebBrowser3.ObjectForScripting = Me
        WebBrowser2.ObjectForScripting = Me
        WebBrowser1.ObjectForScripting = Me
        wbFolderVids.ObjectForScripting = Me
        wbFolderPics.ObjectForScripting = Me
        wbTagsVids.ObjectForScripting = Me
        wbTagsPics.ObjectForScripting = Me
        wbVideoScenes.ObjectForScripting = Me

        toggleMovieListToolbar(False)

        ' The same enter and leave handlers serve all eight toolbar items, so they must use sender
        ' to decide which item to change.
        AddHandler tbMovies.MouseEnter, AddressOf OptionsMouseEnter
        AddHandler tbPictures.MouseEnter, AddressOf OptionsMouseEnter
        AddHandler tbCancel.MouseEnter, AddressOf OptionsMouseEnter
        AddHandler tbBrowser.MouseEnter, AddressOf OptionsMouseEnter
        AddHandler tbNavForward.MouseEnter, AddressOf OptionsMouseEnter
        AddHandler tbNavBack.MouseEnter, AddressOf OptionsMouseEnter
        AddHandler SlideshowDropDownButton.MouseEnter, AddressOf OptionsMouseEnter
        AddHandler tbProgramOptionsDropDown.MouseEnter, AddressOf OptionsMouseEnter

        AddHandler tbMovies.MouseLeave, AddressOf OptionsMouseLeave
        AddHandler tbPictures.MouseLeave, AddressOf OptionsMouseLeave
        AddHandler tbCancel.MouseLeave, AddressOf OptionsMouseLeave
        AddHandler tbBrowser.MouseLeave, AddressOf OptionsMouseLeave
        AddHandler tbNavForward.MouseLeave, AddressOf OptionsMouseLeave
        AddHandler tbNavBack.MouseLeave, AddressOf OptionsMouseLeave
        AddHandler SlideshowDropDownButton.MouseLeave, AddressOf OptionsMouseLeave
        AddHandler tbProgramOptionsDropDown.MouseLeave, AddressOf OptionsMouseLeave

        ' The zoom buttons and thumbnail-size buttons share the color hover handlers and one paint
        ' routine, ZoomPaint.
        AddHandler tsGlobalWebZoomOut.MouseEnter, AddressOf OptionsMouseEnterColor
        AddHandler tsGlobalWebZoomIn.MouseEnter, AddressOf OptionsMouseEnterColor
        AddHandler tsGlobalWebZoomOut.MouseLeave, AddressOf OptionsMouseLeaveColor
        AddHandler tsGlobalWebZoomIn.MouseLeave, AddressOf OptionsMouseLeaveColor
        AddHandler tsGlobalWebZoomOut.Paint, AddressOf ZoomPaint
        AddHandler tsGlobalWebZoomIn.Paint, AddressOf ZoomPaint

        AddHandler tsThumbnailSizeDown.MouseEnter, AddressOf OptionsMouseEnterColor
        AddHandler tsThumbnailSizeUp.MouseEnter, AddressOf OptionsMouseEnterColor
        AddHandler tsThumbnailSizeDown.MouseLeave, AddressOf OptionsMouseLeaveColor
        AddHandler tsThumbnailSizeUp.MouseLeave, AddressOf OptionsMouseLeaveColor
        AddHandler tsThumbnailSizeDown.Paint, AddressOf ZoomPaint
        AddHandler tsThumbnailSizeUp.Paint, AddressOf ZoomPaint

        ' All fifteen preset menu items route to one handler. PredefinedThumbnailConfig therefore
        ' has to work out the chosen preset from the sender.
        AddHandler X1ToolStripMenuItem.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X2ToolStripMenuItem.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X3ToolStripMenuItem.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X3ToolStripMenuItem1.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X2ToolStripMenuItem1.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X3ToolStripMenuItem2.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X4ToolStripMenuItem.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X4ToolStripMenuItem1.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X5ToolStripMenuItem.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X2ToolStripMenuItem2.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X4ToolStripMenuItem2.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X5ToolStripMenuItem1.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X5ToolStripMenuItem2.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X2ToolStripMenuItem3.Click, AddressOf PredefinedThumbnailConfig
        AddHandler X3ToolStripMenuItem3.Click, AddressOf PredefinedThumbnailConfig

        ' The tag-mode radio buttons and the two hover-thumbnail check boxes below share
        ' doTagMode_Paint.
        AddHandler rbPicTagsAssign.Paint, AddressOf doTagMode_Paint
        AddHandler rbPicTagsSearch.Paint, AddressOf doTagMode_Paint
        AddHandler rbVidTagsSearch.Paint, AddressOf doTagMode_Paint
        AddHandler rbVidTagsAssign.Paint, AddressOf doTagMode_Paint

        AddHandler chkShowImageTagPanelHoverThumbnails.Paint, AddressOf doTagMode_Paint
        ' The tooltip describes what a click will do, so the "off" state offers to turn the
        ' feature on and the "on" state offers to turn it off.
        chkShowImageTagPanelHoverThumbnails.TooltipOff = "Turn hover thumbnails on"
        chkShowImageTagPanelHoverThumbnails.TooltipOn = "Turn hover thumbnails off"
        AddHandler chkShowVideoTagPanelHoverThumbnails.Paint, AddressOf doTagMode_Paint
        chkShowVideoTagPanelHoverThumbnails.TooltipOff = "Turn hover thumbnails on"
        chkShowVideoTagPanelHoverThumbnails.TooltipOn = "Turn hover thumbnails off"

        AddHandler pbPicFoldersHeaderOptions.Paint, AddressOf doNodeSettings_Paint
        AddHandler pbPicTagsHeaderOptions.Paint, AddressOf doNodeSettings_Paint
        AddHandler pbVidFoldersHeaderOptions.Paint, AddressOf doNodeSettings_Paint
        AddHandler pbVidTagsHeaderOptions.Paint, AddressOf doNodeSettings_Paint
        AddHandler pbVidScenesHeaderOptions.Paint, AddressOf doNodeSettings_Paint
        AddHandler pbVidScenesHeaderRefresh.Paint, AddressOf doVideoScenesRefresh_Paint

        DirectCast(MoviesToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False 'make icons return to Menu edge from margin offset in context menus
        DirectCast(OptionsToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False 'make icons return to Menu edge from margin offset in context menus
        DirectCast(ToolsToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False 'make icons return to Menu edge from margin offset in context menus
        DirectCast(HelpToolStripMenuItem.DropDown, ToolStripDropDownMenu).ShowImageMargin = False 'make icons return to Menu edge from margin offset in context menus


        DirectCast(SlideshowDropDownButton.DropDown, ToolStripDropDownMenu).ShowImageMargin = False 'make icons return to Menu edge from margin offset in context menus

        ' A double-click on either panel goes to PanelClick.
        AddHandler splitVideoWeb.Panel1.DoubleClick, AddressOf PanelClick
        AddHandler SplitContainerPictures.Panel2.DoubleClick, AddressOf PanelClick

        ' Every header panel and label, plus the scenes header's options and refresh images, sends
        ' its Click to treenode_Click. That handler must branch on sender.
        AddHandler pnlVideoLeftHeader.Click, AddressOf treenode_Click
        AddHandler lblVideoLeftPanel.Click, AddressOf treenode_Click
        AddHandler pnlPictureLeftHeader.Click, AddressOf treenode_Click
        AddHandler lblPictureLeftPanel.Click, AddressOf treenode_Click
        AddHandler lblVidFoldersHeaderEC.Click, AddressOf treenode_Click
        AddHandler pnlVidFoldersHeader.Click, AddressOf treenode_Click
        AddHandler lblVidTagsHeaderEC.Click, AddressOf treenode_Click
        AddHandler pnlVidTagsHeader.Click, AddressOf treenode_Click
        AddHandler lblPicFoldersHeaderEC.Click, AddressOf treenode_Click
        AddHandler pnlPicFoldersHeader.Click, AddressOf treenode_Click
        AddHandler lblPicTagsHeaderEC.Click, AddressOf treenode_Click
        AddHandler pnlPicTagsHeader.Click, AddressOf treenode_Click
        AddHandler lblVidScenesHeaderEC.Click, AddressOf treenode_Click
        AddHandler pnlVidScenesHeader.Click, AddressOf treenode_Click
        AddHandler pbVidScenesHeaderOptions.Click, AddressOf treenode_Click
        AddHandler pbVidScenesHeaderRefresh.Click, AddressOf treenode_Click
        ' The four library headers share one paint routine.
        AddHandler pnlPicTagsHeader.Paint, AddressOf pnlLibraryTagsPaintEvent
        AddHandler pnlVidTagsHeader.Paint, AddressOf pnlLibraryTagsPaintEvent
        AddHandler pnlVidFoldersHeader.Paint, AddressOf pnlLibraryTagsPaintEvent
        AddHandler pnlPicFoldersHeader.Paint, AddressOf pnlLibraryTagsPaintEvent

        AddHandler pnlVideoScenes.Paint, AddressOf pnlVideoBack_Paint

        ' The hand cursor marks the clickable headers wired to treenode_Click above.
        pnlVideoLeftHeader.Cursor = Cursors.Hand
        lblVideoLeftPanel.Cursor = Cursors.Hand
        pnlPictureLeftHeader.Cursor = Cursors.Hand
        lblPictureLeftPanel.Cursor = Cursors.Hand
        lblVidFoldersHeaderEC.Cursor = Cursors.Hand
        pnlVidFoldersHeader.Cursor = Cursors.Hand
        lblVidTagsHeaderEC.Cursor = Cursors.Hand
        pnlVidTagsHeader.Cursor = Cursors.Hand
        lblPicFoldersHeaderEC.Cursor = Cursors.Hand
        pnlPicFoldersHeader.Cursor = Cursors.Hand
        lblPicTagsHeaderEC.Cursor = Cursors.Hand
        pnlPicTagsHeader.Cursor = Cursors.Hand
        lblVidScenesHeaderEC.Cursor = Cursors.Hand
        pnlVidScenesHeader.Cursor = Cursors.Hand

        Dim i As Integer
        ' For loops in VB include both bounds, so each pool gets its count value plus one workers.
        ' For example, a value of 3 creates workers 0 to 3, four in all, and the array must hold
        ' at least that many.
        For i = 0 To LQThumbnailWorkers
            ' Every worker can report progress and be cancelled. All workers in a pool share the
            ' same handlers, so the handlers must tell workers apart by sender or by their
            ' arguments.
            pictureThumbnailWorkers(i) = New BackgroundWorker
            pictureThumbnailWorkers(i).WorkerReportsProgress = True
            pictureThumbnailWorkers(i).WorkerSupportsCancellation = True
            AddHandler pictureThumbnailWorkers(i).DoWork, AddressOf pictureThumbnailWorkers_DoWork
            AddHandler pictureThumbnailWorkers(i).ProgressChanged, AddressOf pictureThumbnailWorkers_ProgressChanged
            AddHandler pictureThumbnailWorkers(i).RunWorkerCompleted, AddressOf pictureThumbnailWorkers_RunWorkerCompleted
        Next

        For i = 0 To HQThumbnailWorkers
            pictureHQThumbnailWorkers(i) = New BackgroundWorker
            pictureHQThumbnailWorkers(i).WorkerReportsProgress = True
            pictureHQThumbnailWorkers(i).WorkerSupportsCancellation = True
            AddHandler pictureHQThumbnailWorkers(i).DoWork, AddressOf genPictureThumbsHQ_DoWork
            AddHandler pictureHQThumbnailWorkers(i).ProgressChanged, AddressOf genPictureThumbsHQ_ProgressChanged
            AddHandler pictureHQThumbnailWorkers(i).RunWorkerCompleted, AddressOf genPictureThumbsHQ_RunWorkerCompleted
        Next

        For i = 0 To vfolderCountWorkers
            folderVideoCountWorkers(i) = New BackgroundWorker
            folderVideoCountWorkers(i).WorkerReportsProgress = True
            folderVideoCountWorkers(i).WorkerSupportsCancellation = True
            AddHandler folderVideoCountWorkers(i).DoWork, AddressOf folderVideoCounts_DoWork
            AddHandler folderVideoCountWorkers(i).ProgressChanged, AddressOf folderVideoCounts_ProgressChanged
            AddHandler folderVideoCountWorkers(i).RunWorkerCompleted, AddressOf folderVideoCounts_RunWorkerCompleted
        Next

        For i = 0 To ifolderCountWorkers
            folderImageCountWorkers(i) = New BackgroundWorker
            folderImageCountWorkers(i).WorkerReportsProgress = True
            folderImageCountWorkers(i).WorkerSupportsCancellation = True
            AddHandler folderImageCountWorkers(i).DoWork, AddressOf folderImageCounts_DoWork
            AddHandler folderImageCountWorkers(i).ProgressChanged, AddressOf folderImageCounts_ProgressChanged
            AddHandler folderImageCountWorkers(i).RunWorkerCompleted, AddressOf folderImageCounts_RunWorkerCompleted
        Next

        ' A single worker handles category image counts. It gets DoWork and ProgressChanged
        ' handlers only; no completion handler is attached.
        categoryImageCountWorker = New BackgroundWorker
        categoryImageCountWorker.WorkerReportsProgress = True
        categoryImageCountWorker.WorkerSupportsCancellation = True
        AddHandler categoryImageCountWorker.DoWork, AddressOf categoryImageCounts_DoWork
        AddHandler categoryImageCountWorker.ProgressChanged, AddressOf categoryImageCounts_ProgressChanged

        For i = 0 To videoThumbnailWorkersCnt
            videoThumbnailWorkers(i) = New BackgroundWorker
            videoThumbnailWorkers(i).WorkerReportsProgress = True
            videoThumbnailWorkers(i).WorkerSupportsCancellation = True
            AddHandler videoThumbnailWorkers(i).DoWork, AddressOf videoThumbnail_DoWork
            AddHandler videoThumbnailWorkers(i).ProgressChanged, AddressOf videoThumbnail_ProgressChanged
            AddHandler videoThumbnailWorkers(i).RunWorkerCompleted, AddressOf videoThumbnail_RunWorkerCompleted
        Next

        ' One DPI-derived base width drives all spacers: five at one times, six at two times and
        ' two at four times. For example, a value of 8 gives widths of 8, 16 and 32.
        Dim dpi As Integer = getDPIElementValue(29, 0, "")
        pnlSpacer2.Width = dpi
        pnlSpacer1.Width = dpi
        pnlSpacer9.Width = dpi
        pnlSpacer6.Width = dpi
        pnlSpacer5.Width = dpi
        pnlSpacer3.Width = dpi * 2
        pnlSpacer4.Width = dpi * 2
        Panel4.Width = dpi * 2
        pnlSpacer7.Width = dpi * 2
        pnlSpacer8.Width = dpi * 2
        Panel1.Width = dpi * 2
        pnlSpacer10.Width = dpi * 4
        pnlSpacer11.Width = dpi * 4

        ' Clears any pending search-match request for both media kinds: the command goes back to 0
        ' and the folder and message are emptied.
        With g_searchMatchingContent
            .imageCmd = 0
            .imageFolder = ""
            .imageMessage = ""
            .videoCmd = 0
            .videoFolder = ""
            .videoMessage = ""
        End With

        doInitezfpStatusDisplayParams()
        ' The status strip is drawn with the custom arrow renderer.
        StatusStrip1.Renderer = New myCustomEZFPToolStripArrowRenderer()
        ' Creates the scene-process slots in the idle state before any scene work can start.
        initVideoSceneProcesses(False)
        ' These shared builders are used by the context-menu Opening handlers to rebuild their
        ' submenus.
        g_PlayVideoMenuStrip = New PlayVideoMenuStrip
        g_ViewImageMenuStrip = New ViewImageMenuStrip

        g_TagMenuStrip = New TagMenuStrip
    End Sub


    ''' <summary>
    ''' Discards any existing array and creates EZProcVideoSceneCount fresh slots. Each slot gets
    ''' the given IsBusy value, IsComplete set to False, and an idx equal to its position. A count
    ''' of 0 gives an empty array, and any exception is swallowed.
    ''' </summary>
    Public Sub initVideoSceneProcesses(ByVal IsBusy As Boolean)
        Try
            ReDim EZProcVideoScenes(EZProcVideoSceneCount - 1)
            Dim i As Integer
            For i = 0 To (EZProcVideoSceneCount - 1)
                EZProcVideoScenes(i) = New EZFPVideoSceneProcess
                EZProcVideoScenes(i).IsBusy = IsBusy
                EZProcVideoScenes(i).IsComplete = False
                EZProcVideoScenes(i).idx = i

            Next
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Maps the current media type to a search option code: 2 for movies, 3 for pictures. Any other
    ''' type opens nothing.
    ''' </summary>
    Public Sub openSearch()
        Select Case mediaType
            Case mediaTypes.movies
                showSearchOptions(2, False)
            Case mediaTypes.pictures
                showSearchOptions(3, False)
        End Select
    End Sub

    ''' <summary>
    ''' A modal request first closes an already visible window, because a form that is already shown
    ''' cannot be opened with ShowDialog. When the window is already visible and the request is not
    ''' modal, it is only restored from minimized; initSearchOptions is not called again, so the
    ''' passed option code has no effect.
    ''' </summary>
    Public Sub showSearchOptions(ByVal i As Integer, ByVal ismodal As Boolean) Implements FormSnapToggleFullScreen.showSearchOptions
        If ismodal AndAlso VideoSearch.Visible Then
            VideoSearch.Close()
        End If
        If VideoSearch.Visible = False Then
            Try

                VideoSearch.initSearchOptions(i)
                If ismodal Then
                    ' The resize runs before ShowDialog because ShowDialog blocks until the window
                    ' closes. In the non-modal branch it runs after Show.
                    VideoSearch.doResizeMe()
                    VideoSearch.ShowDialog()
                Else
                    VideoSearch.Show(Me)
                    VideoSearch.Focus()
                    VideoSearch.BringToFront()
                    VideoSearch.doResizeMe()
                End If
            Catch ex As Exception
            End Try
        Else
            If VideoSearch.WindowState = FormWindowState.Minimized Then
                VideoSearch.WindowState = FormWindowState.Normal
            End If
        End If
    End Sub


#Region "Pop out search panel"
    ''' <summary>
    ''' Holds the bounds found by EnumWindowCallBack.
    ''' </summary>
    Private _headerRect As Rectangle
    ''' <summary>
    ''' Converts the Win32 RECT edges to a Rectangle. For example, Left 100 and Right 400 give X 100
    ''' and Width 300. A failed GetWindowRect leaves an empty rectangle. Returning False stops a
    ''' Win32 window enumeration after this window, so only one window is measured.
    ''' </summary>
    Private Function EnumWindowCallBack(ByVal hwnd As IntPtr, ByRef lParam As Int32) As Boolean
        Dim search As New RECT
        If Not GetWindowRect(hwnd, search) Then
            _headerRect = New Rectangle
        Else : _headerRect = New Rectangle(search.Left, search.Top, search.Right - search.Left, search.Bottom - search.Top)
        End If
        Return False
    End Function

#End Region

    Private Function allowMediaPaste(ByVal typ As mediaTypes) As Boolean
        'only let paste if NOT viewing favorites & when there's something to paste.
        Select Case typ
            Case mediaTypes.movie
                ' And does not short-circuit, so the clipboard is checked even while favorites are
                ' shown. Only a positive count allows paste.
                Return ((Not bViewingVideoFavorites) And (doesClipboardHaveVideos() > 0))
            Case mediaTypes.picture
                Return ((Not bViewingImageFavorites) And (doesClipboardHaveImages() > 0))
        End Select
        ' Media types other than movie and picture never allow paste.
        Return False
    End Function

    ''' <summary>
    ''' Prepares the picture context menu each time it opens.
    ''' </summary>
    Private Sub PopupMenuPictures_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupMenuPictures.Opening
        ' With no current picture (ID 0) the menu is cancelled, so the code below always has a
        ' picture to work on.
        If currentPictureID = 0 Then e.Cancel = True : Exit Sub
        ' gPicture is reloaded from the current ID on every opening, so the menu commands act on
        ' the picture under the menu.
        gPicture = getPictureFromCurrentID()
        ' While favorites are shown, the same item removes instead of adds.
        If bViewingImageFavorites Then
            AddToFavoritesToolStripMenuItem.Text = EZFP_REMOVE_FAVORITES
        Else
            AddToFavoritesToolStripMenuItem.Text = EZFP_ADD_FAVORITES
        End If


        'allow paste if NOT viewing favorites & there's something to paste

        If allowMediaPaste(mediaTypes.picture) Then
            PastePictureFromClipboardToolStripMenuItem.Enabled = True
        Else
            PastePictureFromClipboardToolStripMenuItem.Enabled = False
        End If
        ' The path-update item is always hidden for pictures, while its separator stays visible.
        UpdateImagePathToolStripMenuItem.Visible = False
        ToolStripSeparator3.Visible = True


        'Load remake thumbnail options
        doCreateThumbnailMenuSelection(SetAsThumbnailForToolStripMenuItem, 1)

        'Load View image options
        g_ViewImageMenuStrip.doBuildViewImageMenuItems()

        'load tags options
        g_TagMenuStrip.doBuildTagMenuItems(AddTagsToolStripMenuItem1, 1)


        'build the remake thumb folder menu.
        ' The Remake Thumbnails drop-down is rebuilt each time the menu opens. This replaces the
        ' previous one and picks up the current program colors.
        Dim pCMS As CustomizableContextMenuStrip
        ' The drop-down is styled by AppearanceControl1.
        pCMS = New CustomizableContextMenuStrip
        pCMS.Appearance = AppearanceControl1
        Dim tsThumbItem As ToolStripItem
        tsThumbItem = pCMS.Items.Add("Remake for selected images", Nothing, AddressOf tsRemakeImageThumbnailsSelected_Click)
        ' Program colors are stored as hex without a leading '#', so one is added before parsing.
        ' For example, "202020" becomes "#202020".
        tsThumbItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        tsThumbItem.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        tsThumbItem = pCMS.Items.Add("Remake for all images", Nothing, AddressOf tsRemakeImageThumbnailsAll_Click)
        tsThumbItem.ForeColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuForecolor)
        tsThumbItem.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        pCMS.ShowImageMargin = False
        pCMS.ShowCheckMargin = False
        pCMS.BackColor = System.Drawing.ColorTranslator.FromHtml("#" & g_programColors.cMenuBackcolor)
        RemakeThumbnailsToolStripMenuItem1.DropDown = pCMS
        ' Only the local reference is cleared; the menu item keeps the new drop-down.
        pCMS = Nothing
    End Sub

    ''' <summary>
    ''' Prepares the video context menu each time it opens.
    ''' </summary>
    Private Sub PopupMenu1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupMenu1.Opening
        If videoPageView = 3 Then
            ' In page view 3 the page script decides: the menu opens only when getContextType()
            ' returns 2. The script result is converted with CInt.
            If CInt(WebBrowser1.Document.InvokeScript("eval", {"getContextType();"})) <> 2 Then
                e.Cancel = True : Exit Sub
            End If
        End If
        If bViewingVideoFavorites Then
            AddToFavoritesToolStripMenuItem1.Text = EZFP_REMOVE_FAVORITES
        Else
            AddToFavoritesToolStripMenuItem1.Text = EZFP_ADD_FAVORITES
        End If

        'allow paste if NOT viewing favorites & there's something to paste
        If allowMediaPaste(mediaTypes.movie) Then
            PasteVideoFromClipboardToolStripMenuItem.Enabled = True
        Else
            PasteVideoFromClipboardToolStripMenuItem.Enabled = False
        End If

        ' This paste item depends on the clipboard holding an actual image, not on the favorites
        ' view.
        PasteFromClipboardToolStripMenuItem3.Enabled = (doesClipboadHaveAnActualImage())

        UpdateVideoPathToolStripMenuItem.Visible = False
        'Update directory path only if the first selected video's file does not exist
        If (g_videoSelectedParams.Count > 0) Then
            ' Only the first selected entry is checked. Its path is fullpath and filename joined
            ' directly.
            If Not System.IO.File.Exists(g_videoSelectedParams.Values(0).fullpath & g_videoSelectedParams.Values(0).filename) Then
                UpdateVideoPathToolStripMenuItem.Visible = True
            End If
        End If

        ' The play-with submenu is rebuilt on every opening, so it always reflects the current
        ' state.
        g_PlayVideoMenuStrip.doBuildPlayVideoMenuItems(VidPopUpMenu1, PlayVideoWithToolStripMenuItem)

        'Load tag menu
        g_TagMenuStrip.doBuildTagMenuItems(AddTagsToolStripMenuItem, 0)

        ' The watch-later item's text follows optVidOptions5: removal while that option is
        ' checked, adding otherwise.
        If optVidOptions5.Checked Then
            AddToWatchLaterToolStripMenuItem.Text = "Remove from watch later"
        Else
            AddToWatchLaterToolStripMenuItem.Text = "Add to watch later"
        End If


    End Sub

End Class
