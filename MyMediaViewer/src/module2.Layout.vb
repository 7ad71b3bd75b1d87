''' <summary>
''' Page and grid display settings: the side panels' state, the grid columns, the per-page display
''' settings (thumbnail size, items per page, layout) and the page/view kinds the generated pages
''' are built for.
''' </summary>
Partial Module module2

#Region "Enums"

    ''' <summary>
    ''' Kind of page a set of display settings belongs to. The value is the key of
    ''' doAddDisplayOptionsPanel/doCreateDisplayControls and the suffix of the config value
    ''' "webdisplaysettings" &amp; key.
    ''' </summary>
    Public Enum pageDisplaySettingsKey
        videos = 1
        playlists_clips = 2
        image_categories = 3
        image_folders = 4
        images = 5
        movie = 6
        video_categories = 7
        video_folders = 8
        video_tagcategories = 9
        image_tagcategories = 10
    End Enum

    ''' <summary>Layout argument of g_VisibleMediaItems: 0 thumbnails, 1 list/grid.</summary>
    Public Enum pageDisplaySettingsLayout
        graphicView = 0
        movielist = 1
    End Enum

    ''' <summary>typ of doGenerateVideoHeader.</summary>
    Public Enum VideoPageType
        ALL_VIDEOS = 0
        PLAYLIST_VIDEOS = 1
        FOLDER_INFO = 2
        SEARCH_VIDEOS = 3
        MEDIA_GROUP_LIST = 4
        TAG_VIDEOS = 5
    End Enum

    ''' <summary>mediatype of buildPageViewMenu.</summary>
    Public Enum PageViewMenuType
        VIDEOS = 2
        VIDEO_PLAYLIST = 14
        VIDEO_FOLDER = 15
    End Enum

    ''' <summary>videoPageView: 1 thumbnails, 2 details, 3 grid (the simple list).</summary>
    Public Enum pageViewType
        simplelist = 3
    End Enum

    Public Enum EZFPVideoPageView
        GridView = 3
    End Enum

    ''' <summary>imagePageView: 1 thumbnails, 2 details, 3 grid.</summary>
    Public Enum PageView
        standard = 1
    End Enum

    ''' <summary>Display options panel of the playlist page (shares the clips' settings).</summary>
    Public Enum ViewType
        PLAYLIST = 2
    End Enum

    ''' <summary>playlistPageView: 1 thumbnails, 2 details.</summary>
    Public Enum ViewSubType
        HIGHDETAILS = 2
    End Enum

    ''' <summary>iImagePage of the images page.</summary>
    Public Enum EZFPPageType
        Slider = 2
    End Enum

    ''' <summary>dType of doExpandCollapseTree for videos (mtype 0).</summary>
    Public Enum vidPanels
        vidLeftPanel = 0
        vidFolderPanel = 1
        vidTagPanel = 2
        vidScenesPanel = 3
    End Enum

    ''' <summary>dType of doExpandCollapseTree for pictures (mtype 1).</summary>
    Public Enum imgPanels
        imgLeftPanel = 0
        imgFolderPanel = 1
        imgTagPanel = 2
    End Enum

#End Region

#Region "Constants"

    ''' <summary>
    ''' videoPageView values of the hover preview (frmMain.HoverPreviewStart): thumbnails and details share the
    ''' ezfp-media-img-container-id element; the grid's elements carry a "g" before the id.
    ''' </summary>
    Public Const EZFP_IMAGEVIEWER_VIEW As Integer = 1
    Public Const EZFP_VIDEOVIEWER_VIEW As Integer = 2
    Public Const EZFP_GALLERY_VIEW As Integer = 3

#End Region

#Region "Variables"

    Public g_sidebarPanelSettings As sidebarPanelSettings
    ''' <summary>Width (or height) a collapsed side panel keeps: its header strip.</summary>
    Public EZFPPANELCOLLAPSED_WIDTH As Integer = 0

    ''' <summary>Grid columns by columnId, in display order.</summary>
    Public g_videoGridColumnParams As New Dictionary(Of String, ezfpGridColumnParams)
    Public g_pictureGridColumnParams As New Dictionary(Of String, ezfpGridColumnParams)

    ''' <summary>Set while frmMain changes its bounds itself, so resizeControls waits.</summary>
    Public bypassResize As Boolean = False

    ''' <summary>Entries per column in the page menus (saved searches, playlists).</summary>
    Public g_menuitemspercolumn As Integer = 20

    ''' <summary>Settings of the page shown last (doToggleWebpageDisplaySettings).</summary>
    Public g_webpageCurrentKey As pageDisplaySettingsKey = pageDisplaySettingsKey.videos

    ''' <summary>Loaded display settings by config parameter name ("webdisplaysettings" &amp; key).</summary>
    Public g_webpageDisplaySettings As New Dictionary(Of String, webpageDisplaySettings)

#End Region

#Region "Web page display settings"

    ''' <summary>
    ''' The display settings of a page kind, read from the config value "webdisplaysettings" &amp;
    ''' key on first use: thumbSize:isoThumbsPerPage:layoutColumns:layoutRows:webZoom. Missing or
    ''' bad fields keep the defaults 100%, 100 per page, 5 x 4 and 100%.
    ''' </summary>
    Public Function doGetWebpageDisplaySettings(ByVal key As pageDisplaySettingsKey) As webpageDisplaySettings
        Dim param As String = "webdisplaysettings" & CInt(key)
        Dim ws As webpageDisplaySettings
        If g_webpageDisplaySettings.TryGetValue(param, ws) Then Return ws

        ws.thumbSize = 100
        ws.isoThumbsPerPage = 100
        ws.layoutColumns = 5
        ws.layoutRows = 4
        ws.webZoom = 100
        Dim vals() As String = Split(getConfigValueByParam(param), ":")
        Try
            If vals.Length > 0 AndAlso Val(vals(0)) > 0 Then ws.thumbSize = CInt(vals(0))
            If vals.Length > 1 AndAlso Val(vals(1)) > 0 Then ws.isoThumbsPerPage = CInt(vals(1))
            If vals.Length > 2 AndAlso Val(vals(2)) > 0 Then ws.layoutColumns = CInt(vals(2))
            If vals.Length > 3 AndAlso Val(vals(3)) > 0 Then ws.layoutRows = CInt(vals(3))
            If vals.Length > 4 AndAlso Val(vals(4)) > 0 Then ws.webZoom = CInt(vals(4))
        Catch ex As Exception
        End Try
        g_webpageDisplaySettings(param) = ws
        ' The display options (doCreateDisplayControls) read every page kind's entry straight from
        ' g_webpageDisplaySettings, so all are loaded with the first.
        For Each k As pageDisplaySettingsKey In [Enum].GetValues(GetType(pageDisplaySettingsKey))
            doGetWebpageDisplaySettings(k)
        Next
        Return ws
    End Function

    Private Sub doSaveWebpageDisplaySettings(ByVal key As pageDisplaySettingsKey, ByVal ws As webpageDisplaySettings, ByVal bSave As Boolean)
        Dim param As String = "webdisplaysettings" & CInt(key)
        g_webpageDisplaySettings(param) = ws
        If bSave Then
            setConfigValueByParam(param, ws.thumbSize & ":" & ws.isoThumbsPerPage & ":" & ws.layoutColumns & ":" & ws.layoutRows & ":" & ws.webZoom, Nothing, False, False)
        End If
    End Sub

    ''' <summary>
    ''' Makes key the current page kind, whose settings the display options and menus change, and
    ''' shows its thumbnail size in the status bar.
    ''' </summary>
    Public Sub doToggleWebpageDisplaySettings(ByVal key As pageDisplaySettingsKey)
        g_webpageCurrentKey = key
        setThumbnailDisplayPercentage(doGetWebpageDisplaySettings(key).thumbSize)
    End Sub

    ''' <summary>Items per page of the current page kind; value is the chosen text, e.g. "50".</summary>
    Public Sub doSetWebDisplayISOSelectedThumbsPerPage(ByVal value As String, Optional ByVal bSave As Boolean = True)
        Dim n As Integer = CInt(Val(value))
        If n <= 0 Then Exit Sub
        Dim ws As webpageDisplaySettings = doGetWebpageDisplaySettings(g_webpageCurrentKey)
        ws.isoThumbsPerPage = n
        doSaveWebpageDisplaySettings(g_webpageCurrentKey, ws, bSave)
    End Sub

    Public Sub doSetWebDisplayLayoutSelectedColumn(ByVal value As String, Optional ByVal bSave As Boolean = True)
        Dim n As Integer = CInt(Val(value))
        If n <= 0 Then Exit Sub
        Dim ws As webpageDisplaySettings = doGetWebpageDisplaySettings(g_webpageCurrentKey)
        ws.layoutColumns = n
        doSaveWebpageDisplaySettings(g_webpageCurrentKey, ws, bSave)
    End Sub

    Public Sub doSetWebDisplayLayoutSelectedRow(ByVal value As String, Optional ByVal bSave As Boolean = True)
        Dim n As Integer = CInt(Val(value))
        If n <= 0 Then Exit Sub
        Dim ws As webpageDisplaySettings = doGetWebpageDisplaySettings(g_webpageCurrentKey)
        ws.layoutRows = n
        doSaveWebpageDisplaySettings(g_webpageCurrentKey, ws, bSave)
    End Sub

    ''' <summary>
    ''' Thumbnail size in percent of the current page kind. previousSize receives the size it
    ''' replaces (the picture page rescales its thumbnails from it).
    ''' </summary>
    Public Sub doSetWebDisplayLayoutSelectedThumbsize(ByVal thumbSize As Integer, Optional ByVal bSave As Boolean = True, Optional ByRef previousSize As Integer = -1)
        Dim ws As webpageDisplaySettings = doGetWebpageDisplaySettings(g_webpageCurrentKey)
        previousSize = ws.thumbSize
        ws.thumbSize = thumbSize
        doSaveWebpageDisplaySettings(g_webpageCurrentKey, ws, bSave)
        setThumbnailDisplayPercentage(thumbSize)
    End Sub

    ''' <summary>Shows a thumbnail size in frmMain's status bar, e.g. 150 as "150%".</summary>
    Public Sub setThumbnailDisplayPercentage(ByVal percentage As Integer)
        Try
            frmMain.tsThumbnailSizePercentage.Text = percentage & "%"
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Module
