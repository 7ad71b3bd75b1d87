Partial Module module2

#Region "Constants"

    Public Const EZFP_VERSION As String = "3.0"

    ' Markers inside folder lists, category lists and keyword rows (stored in the database).
    Public Const EZFP_ROOT_FOLDER As String = "{EZFPROOT}"
    Public Const EZFP_MULTI_FOLDER As String = "{EZFPMULTIFOLDER}"
    Public Const EZFP_CATEGORY As String = "{EZFPCATEGORY}"
    Public Const EZFP_FAVORITE_FOLDERS As String = "{EZFPFAVORITEFOLDERS}"
    Public Const EZFP_QUICKACCESS_FOLDERS As String = "{EZFPQUICKACCESS}"
    Public Const EZFP_CONTENT_FOLDER As String = "{FOLDER}"
    Public Const EZFP_CONTENT_MULTIPLEFOLDERS As String = "{MULTIPLEFOLDERS}"
    Public Const EZFP_CONTENT_CATEGORY As String = "{CATEGORY}"
    Public Const EZFP_CONTENT_CLIP As String = "{CLIP}"
    Public Const EZFP_VIDEO_TAG_GROUP As String = "{VIDEOTAGGROUP}"
    Public Const EZFP_IMAGE_TAG_GROUP As String = "{IMAGETAGGROUP}"
    Public Const EZFPSEARCHVIDS As String = "{EZFPSEARCHVIDS}"
    Public Const EZFP_CACHE As String = "{EZFPCACHE}"

    ' Tag category names that are not real categories; the bracketed ones are shown without
    ' the brackets.
    Public Const EZFP_RECENT_TAGS As String = "<Recent Tags>"
    Public Const EZFP_UNCATEGORIZED_TAGS As String = "<Uncategorized>"
    Public Const EZFP_SAVED_TAGS As String = "Saved Tags"

    ' Folder tree node names; the tree script compares node tooltips with the same texts.
    Public Const EZFP_FAVORITE_VIDEOS_STRING As String = "Favorite Videos"
    Public Const EZFP_FAVORITE_IMAGES_STRING As String = "Favorite Images"
    Public Const EZFP_FAVORITE_FOLDERS_STRING As String = "Favorite Folders"
    Public Const EZFP_QUICKACCESS_FOLDERS_STRING As String = "Quick Access"
    Public Const EZFP_VIDEO_CATEGORIES As String = "Video Categories"
    Public Const EZFP_IMAGE_CATEGORIES As String = "Image Categories"

    Public Const EZFP_SEP As String = ":"
    Public Const EZFP_PLEASE_WAIT As String = "Please wait..."
    Public Const EZFP_RESTART_MESSAGE As String = "Please restart EazyFlixPix for the changes to take effect."
    Public Const EZFP_SEARCH_RESULTS_MSG As String = "Select the matching result"
    Public Const EZFP_MULTIPLE_RESULTS_MSG As String = "Several results were found, select the matching one"
    Public Const EZFP_ADD_FAVORITES As String = "Add to favorites"
    Public Const EZFP_REMOVE_FAVORITES As String = "Remove from favorites"
    ' Comma-separated "descriptor:" entries (frmMediaInfo AddDescriptorText adds more).
    Public Const EZFP_DESCRIPTION_HIGHLIGHT_DEFAULTS As String = "Directed by:,Release date:,Run time:,Studio:,Downloaded from:"
    ' Speed choices of the player options; the current one is matched as Format(playbackrate, "0.00").
    Public ReadOnly PLAYSPEED As String = String.Join(UDELIM, {"0.25", "0.50", "0.75", "1.00", "1.25", "1.50", "1.75", "2.00"})

    ' Image sources of the generated pages (relative to the temp folder).
    Public Const EZFP_THUMBNAIL_PLACEHOLDER As String = "../graphics/placeholder.png"
    Public Const EZFP_THUMBNAIL_PLACEHOLDER_SMALL As String = "../graphics/placeholder-small.png"
    Public Const EZFP_THUMBNAIL_NONE As String = "../graphics/noimage.jpg"
    Public Const EZFP_THUMBNAIL_SPACER As String = "../graphics/spacer.gif"
    Public Const EZFP_THUMBNAIL_PERSON As String = "../graphics/person.png"
    Public Const EZFP_THUMBNAIL_TAG As String = "../graphics/tag.png"

    Public Const EZFP_TITLE_MAXLENGTH As Integer = 40
    Public Const EZFP_VIDEOCLIP_BASETHUMBSIZE As Integer = 20

    ' Values of the global mediaType (0 videos, 1 images).
    Public Const MEDIA_TYPE_VIDEOS As Integer = 0
    Public Const MEDIA_TYPE_PICTURES As Integer = 1
    Public Const g_MODE_VIDEO As Integer = 0
    Public Const g_MODE_PICTURE As Integer = 1
    Public Const MEDIATYPE_VIDEO As Integer = 0
    Public Const MEDIATYPE_PICTURE As Integer = 1

    Public Const VIDEO_TOOL_COMBINEVIDEOS As Integer = VideoToolType.combineVideos

    ' Hover preview speed (doVideoPreviewPause: 1 shortest wait, 3 longest).
    Public Const EZFP_HOVER_FAST As Integer = 1
    Public Const EZFP_HOVER_NORMAL As Integer = 2
    Public Const EZFP_HOVER_SLOW As Integer = 3
    ' videoThumbnailPreview: 1 image slideshow of the video scenes, 2 video.
    Public Const EZFP_HOVER_VIDEO_VIDEOSCENES As Integer = 1
    Public Const EZFP_HOVER_VIDEO_HOVER As Integer = 2
    ' getVideoScenesForPreview param.
    Public Const EZFP_GET_VIDEO_SCENES_PREVIEW_THUMBS_LIST As Integer = 0
    Public Const EZFP_EXPORT_VIDEO_SCENES_TO_HTML As Integer = 1

#End Region

#Region "Enums"

    ''' <summary>
    ''' Media and content types. movies/pictures (and video/image) are the values of the global
    ''' mediaType; movie/picture and the folder and category types are keyword.type values; the
    ''' *description types are descriptions.mtype values.
    ''' </summary>
    Public Enum mediaTypes
        movies = 0
        video = 0
        recent_video_search = 0
        folder = 0
        pictures = 1
        image = 1
        pic = 1
        recent_image_search = 1
        combokeywords = 1
        movie = 2
        videofolders = 2
        movie_tag_search = 2
        picture = 3
        images = 3
        picturefolders = 3
        image_tag_search = 3
        moviepreset = 4
        preset_movie_search = 4
        moviedetails = 4
        picturepreset = 5
        preset_image_search = 5
        videofolder = 6
        videocategory = 7
        videomultifolder = 8
        photos = 8
        imagefolder = 10
        pictfolder = 10
        category = 11
        multifolder = 12
        pictmultifolder = 12
        imagetagcategory = 13
        videotagcategory = 14
        clips = 15
        moviedescription = 20
        videos = 20
        picturedescription = 21
        clipdescription = 22
        categorydescription = 23
        tag = 24
        videofolderdescription = 25
        imagefolderdescription = 26
        multipleselection = 30
        all = 31
        YouTube = 32
        settingsmoviefolders = 100
        settingspicturefolders = 101
    End Enum

    ''' <summary>keyword.type values read by the tag assignment list.</summary>
    Public Enum keywordTypeEnum
        MOVIE = mediaTypes.movie
        PICTURE = mediaTypes.picture
        FOLDER = mediaTypes.videofolder
        CATEGORY = mediaTypes.videocategory
        MULTIPLEFOLDER = mediaTypes.videomultifolder
        PICTURE_FOLDER = mediaTypes.imagefolder
        PICTURE_CATEGORY = mediaTypes.category
        PICTURE_MULTIPLEFOLDER = mediaTypes.multifolder
    End Enum

    Public Enum ezfpMediaType
        VIDEO = 0
        eVideo = 0
        DMT_VIDEO = 0
        Picture = 1
        IMAGE = 1
        images = 1
        eImage = 1
        DMT_PICTURE = 1
        SETTINGS = 2
        VIDEOCLIPS = 3
        eArchive = 4
    End Enum

    Public Enum mediaTypeEnum
        VIDEO = 0
        movie = 0
        IMAGE = 1
        picture = 1
    End Enum

    Public Enum ezfpMediaTypes
        video = 0
        photo = 1
    End Enum

    Public Enum eMediaTypes
        eVideo = 0
        eImages = 1
    End Enum

    Public Enum mediaTypes_e
        videos = 0
        images = 1
    End Enum

    Public Enum EZFPMediaTypeEnum
        vid = 0
        pic = 1
        pic_device = mediaTypes.picturefolders
    End Enum

    Public Enum modeEnum
        VIDEO = 0
    End Enum

    Public Enum EZFP_MEDIA_FILTER_TYPE
        VIDEO = 0
        IMAGE = 1
    End Enum

    Public Enum EditMenuMediaType
        MOVIE = mediaTypes.movie
    End Enum

    Public Enum vtype
        video = 2
    End Enum

    ''' <summary>doNavMediaItem type: 1 category, 2 folder, other values the item itself.</summary>
    Public Enum VParts
        Videos = 0
    End Enum

    ' Page numbers of iVideoPage/iImagePage (2 is the thumbnail page).
    Public Enum VideoPages
        vThumbsPage1 = 2
        PopularVideos = 2
    End Enum

    Public Enum ImagePages
        PopularImages = 2
    End Enum

    Public Enum VideoWebPage
        IMAGEMENUSELECTION = 2
    End Enum

    Public Enum PictureWebPage
        ImageEditPage = 2
    End Enum

    ''' <summary>typeofselect of doSelectVideoCategory: 1 context menu, 9 checkbox.</summary>
    Public Enum DocWebPage
        VIDEOFOLDERS = 1
        PLAYLIST = 9
    End Enum

    ' VideoTools and VideoToolType share one numbering (doVideoToolsMenuCommand passes one as
    ' the other; EZFP_VIDEO_TOOL_DESCRIPTIONS is indexed by both).
    Public Enum VideoTools
        SCREENSHOT = 0
        VIDEO_TRIM = 1
        VIDEO_SPEED_ADJUST = 2
        THUMBNAIL_CONTACTSHEET = 3
        SETTINGS = 7
    End Enum

    Public Enum VideoToolType
        combineVideos = 4
        animatedGIF = 5
        queue = 6
    End Enum

    Public Enum ezfpOperationMode
        SELECTED = 0
        CURRENT = 1
    End Enum

    Public Enum ezfpQuickAccessFolder
        CopyImage
        CaptureImage
        Settings
        Customize
        CustomVideoThumbnail
        CaptureScreenshot
        addtotag
        globaladdtotag
        addtoanimatedgif
        addimagetopicturebox
        convertimages
    End Enum

    Public Enum qaMenuCommands
        FolderCategoryFromQuickAccess = 1
        SendCopyToQuickAccess
        MaxPicSendCopyToQuickAccess
        SlideshowFromQuickAccess
        WMPSaveToQuickAccess
        SettingsTagImageFromQuickAccess
        TagImageFromQuickAccess
        ClipCreatorChangeThumbnailFromQuickAccess
        MessageBoxMediaArtImageFromQuickAccess
        VideoToolsClipStartPointFromQuickAccess
    End Enum

    ' Commands of frmMain.doFolderCategoryMenuOption (Select Case cmd, cases 1 to 18).
    Public Enum eumFolderMenuOption
        Rename_Category = 7
        Rename_Folder = 8
        Paste_to_Folder = 18
    End Enum

    Public Enum contextMenuFolderCategoryCommands
        SelectCustomThumbnail = 4
        SetCustomThumbnailFromUrl = 16
        FromQuickAccess = 19
    End Enum

    Public Enum EZFPFolderCategoryMenu
        updatefoldercategoryimage = 4
        makefoldercategoryimage = 11
    End Enum

    Public Enum FolderSelectionPathCommand
        AddVidPath = 3
        AddVideoToFavorites = 19
    End Enum

    ' Commands of frmMain.handlePictureContextMenu (Select Case cmd, cases 0 to 15).
    Public Enum PICTUREMENUITEMS
        copyPictureToClipboard = 8
        showImageInfo = 10
        cutPicture = 15
    End Enum

    Public Enum ezfpContextMenuAction
        wallpaper = 6
    End Enum

    Public Enum EZFPHoverOptions
        ShowMorePicturesFromSameFolder = 11
    End Enum

    Public Enum contextMenuMaxPicCommands
        DuplicatePic = 14
    End Enum

    Public Enum ezfpScreenshotDestination
        savefile
    End Enum

    ''' <summary>Slots of ezfpUserMediaCollection.</summary>
    Public Enum enuUMEListType
        Playlist = 0
        Search = 1
        VideoSearches = 4
    End Enum

    ''' <summary>Owner type of the tag menus (frmMain.doUpdateMediaContentWithTags).</summary>
    Public Enum ezfpObjectType
        Movies = 2
        VideoCategory = 3
        VideoFolder = 4
        VideoClips = 5
        Playlist = 6
    End Enum

    Public Enum ownerthumb
        mediaVid = 0
        mediaPlaylist = ezfpObjectType.Playlist
    End Enum

    Public Enum EZFP_CLIPBOARD_CMD
        UPDATE_THUMBNAIL
        UPDATE_CUSTOM_THUMBNAIL
        UPDATE_TAG_IMAGE
    End Enum

    ''' <summary>VideoSearch.initSearchOptions modes (frmMain.showSearchOptions 2 to 5).</summary>
    Public Enum itemViewerForms
        VIDCONTENTSEARCH = 2
        PICCONTENTSEARCH = 3
        VIDCONTENTTAGPRESET = 4
        PICCONTENTTAGPRESET = 5
    End Enum

    Public Enum ItemCategoryAssignmentTypeEnum
        Movies = 0
        Cast = 1
    End Enum

    Public Enum eumActMovieNav
        ' tmrNavMovies key 25: the videos whose files are gone.
        SearchOrphaned = 25
    End Enum

    Public Enum FolderType
        MAINFOLDER = 1
    End Enum

    ''' <summary>frmSettings tab index (settingsTab).</summary>
    Public Enum settingsPages_e
        playlists = 3
    End Enum

    ''' <summary>frmMain.doMenuOptions commands.</summary>
    Public Enum SettingsCategory
        TAG = 6
    End Enum

    ''' <summary>frmEZFPEditSettings.initMe types.</summary>
    Public Enum ezfpWinType
        changeDefaultVideoPlaylistIcons = 1
    End Enum

    Public Enum imageNavData_e
        filter
        clearfilter
    End Enum

    Public Enum clipToVideoGoButtonState
        disabled = 5
    End Enum

    Public Enum rating
        delete = 0
    End Enum

    ''' <summary>ezfpImageNavigationData.key of the tmrNavImages tick.</summary>
    Public Enum tmrTimerKey
        HomePictures = 19
    End Enum

    ''' <summary>OLECMDID values for IWebBrowser2.ExecWB.</summary>
    Public Enum Exec
        OLECMDID_OPTICAL_ZOOM = 63
    End Enum

    ' Values of the global mediaType (0 videos, 1 images) under the names frmMain uses.
    Public Enum eMediaType
        VIDEO = 0
        IMAGE = 1
    End Enum

    Public Enum eumMediaType
        Video = 0
        Pictures = 1
    End Enum

    ''' <summary>
    ''' g_VideoObjectContext and g_ImageObjectContext: what the page shows (0 categories page, 1
    ''' folders page, 2 media page, 3 tag category page, as the page builders set them).
    ''' </summary>
    Public Enum eVideoObjectContext
        VideoCategory = 0
        VideoFolder = 1
        DisplayedVideo = 2
        VideoTagCategory = 3
    End Enum

    ''' <summary>iVideoPage/iImagePage: 0 categories, 1 folders, 2 media, 3 tag categories.</summary>
    Public Enum eMediaPlayerViews
        eFoldersView = 0
        eStorageMediaView = 1
        eHomeView = 2
        eTagsView = 3
    End Enum

    Public Enum EZFP_VIDEO_FOLDER_PAGE
        CATEGORY = 0
        SUBFOLDER = 1
    End Enum

    ''' <summary>iVideoPage/iImagePage of the media page, where a single current folder is the target.</summary>
    Public Enum ezfpPageTypes
        mediaDetails = 2
    End Enum

    ''' <summary>
    ''' iVideoPage/iImagePage in the tag tree's select handler (frmMain.PlaylistReorderAndPaging): the tag goes to the
    ''' selected categories (0), folders (1) or media (2).
    ''' </summary>
    Public Enum ezfpPageNumber
        folder = 0
        tag = 1
        selected = 2
    End Enum

    ''' <summary>Owner type passed on for pages 0 and 1.</summary>
    Public Enum ezfpTagApplyType
        tag = ezfpObjectType.VideoCategory
        selected = ezfpObjectType.VideoFolder
    End Enum

    ''' <summary>
    ''' videoPageView: 1 thumbnails, 2 details (both isotope items), 3 the grid (SlickGrid cell
    ''' styles, grid.scrollRowIntoView).
    ''' </summary>
    Public Enum VideoView
        thumbnails = 1
        browserview = 2
        detailed = 3
    End Enum

    Public Enum g_VideoPageViews
        DisplayAsList = 1
        DisplayAsText = 2
        DisplayAsThumbNail = 3
    End Enum

    ''' <summary>
    ''' videoPageView in the keyboard handler: the arrows and I act on the page items of views 1
    ''' and 2, view 3 is the grid; 4 is no view.
    ''' </summary>
    Public Enum eMediaPlayerPageViews
        eFoldersView = 1
        eHomeView = 2
        ePlaylistView = 3
        eTagsView = 4
    End Enum

    ''' <summary>
    ''' showSearchOptions: 2 video search, 3 image search; AddNewTagToMediaWrapper: 2 the current
    ''' video (ezfpObjectType.Movies); PasteVideoThumbnailFromClipboard: 0
    ''' (EZFP_CLIPBOARD_CMD.UPDATE_THUMBNAIL).
    ''' </summary>
    Public Enum eCategoryTypes
        eVideo_Folders = 0
        eVideoAll_Categories = 2
        eImageAll_Categories = 3
    End Enum

    ''' <summary>Owner type of AddNewTagToMediaWrapper (ownerType of doMediaTagMenu).</summary>
    Public Enum ownerTypes
        VIDEO = 0
        IMAGE = 1
        FAKEPLAYLIST = ezfpObjectType.VideoCategory
        FAKEALBUM = ezfpObjectType.VideoCategory
        FAKEVIDEOCLIP = ezfpObjectType.VideoFolder
        FAKEALBUMGROUP = ezfpObjectType.VideoFolder
        VIDEOCLIP = ezfpObjectType.VideoClips
        VIDEOPLAYLIST = ezfpObjectType.Playlist
    End Enum

    ''' <summary>
    ''' g_VideoOptionKey (N of optVidOptionsN) for which the video header has no Sort menu: 3
    ''' (tmrNavMovies key 4, custom playlist), 4 most viewed, 7 folders. EDIT_MENU is the
    ''' tmrNavMovies/tmrNavImages key that runs doEditMenuCommand.
    ''' </summary>
    Public Enum VideoHeaderLinkType
        PLAYLIST = 3
        SORTED_GROUP = 4
        FOLDER = 7
        EDIT_MENU = 60
    End Enum

    ''' <summary>data-hk of the Edit menu items (frmMain.buildEditMenu).</summary>
    Public Enum EditMenuCmd
        CUT = 1
        COPY = 2
        PASTE = 3
        DELETE = 4
        SELECTALL = 5
        INVERTSELECTION = 6
    End Enum

    ''' <summary>action of doScrollMore (doShowEZFPLoading): 1 next page, 2 previous page.</summary>
    Public Enum scrollaction
        scroll = 1
        force = 2
    End Enum

    ''' <summary>settingsTab of F3: Asc("D") opens Video Settings > Video Clips / Playlists.</summary>
    Public Enum mysettingsPages
        ePlaylistViewerSettingsPage = 68
    End Enum

    ''' <summary>typ of frmMain.showMovieInfoDialog: 2 a clip.</summary>
    Public Enum PageMediaInfoPage
        pgChapters = 2
    End Enum

#End Region

End Module
