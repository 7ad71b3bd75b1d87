' The layout of the main window: the header with menu and tool strips, the video and image
' panels with their side panels and browsers, the status strip, the context menus and the
' timers and background workers.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits EZFPExtendedForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.AppearanceControl1 = New MyMediaViewer.AppearanceControl()
        Me.PopupMenu1 = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.VidPopUpMenu1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlayVideoWithToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowMovieInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowFullscreenThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LightboxViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowScenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowBookmarksToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowMoreVideosFromSameFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenContainingFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilePropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddTagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToFavoritesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToWatchLaterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToPlaylistToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemakeForThisVideoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemakeForAllVideosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X3ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X2ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X3ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X4ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.X2ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X4ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X5ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X5ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X2ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.X3ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemakeThumbnailSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectCustomThumbnailToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UrlToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteFromClipboardToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UseEZFPPlayerToTakeAScreenshotToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateThumbnailSheetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyThumbnailToClipboardToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportThumbnailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportThumbnailsToVideoFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoToolsMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyVideoToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutVideoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteVideoFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VidPopUpMenu4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.VidPopUpMenu2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetTitleToFilenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveVideoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeDatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RefreshDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportTMDbInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateVideoPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvertSelectionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveVideoListAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveTom3uToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportListTocsvToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.VidPopUpMenu3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuPictures = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.ViewImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenPictureWithToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowPictureInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LightboxViewToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowMorePicturesFromSameFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenContainingFolderToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilePropertiesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddTagsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToFavoritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SendCopyToQuickAccessToolStripMenuItem = New MyMediaViewer.EZFP_ToolStripMenuItem()
        Me.ImageThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetAsThumbnailForToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemakeThumbnailsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetAsDesktopWallpaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyPictureToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PastePictureFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyPictureNameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.UpdateImagePathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenamePictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetTitleToFilenameToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovePictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeFileDatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvertSelectionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveImageListToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportListToCsvToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeletePictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderPopUpMenu = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.FolderUncheckAllMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ANYOfTheseTagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ALLOfTheseSelectedTagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderRefreshlMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFolderInExplorerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewFolderCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.NodeSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuCategoriesFolders = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.ShowImageFoldercategoryInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddNewPathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddTagsToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToPlaylistToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToFavoriteFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FolderCategoryThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectCustomThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UrlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromQuickAccessToolStripMenuItem = New MyMediaViewer.EZFP_ToolStripMenuItem()
        Me.PasteThumbnailFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyThumbnailToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemakeThumbnailToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshFolderCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.PasteToFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RenameFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveFolderToDifferentCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdatePathToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveFolderFromCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuBookmarks = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.BookmarkPlayVideo = New System.Windows.Forms.ToolStripMenuItem()
        Me.BookmarkPlayVideoWith = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator32 = New System.Windows.Forms.ToolStripSeparator()
        Me.ShowMovieInfoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowMovieInfoToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowFullscreenThumbnailToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowScenesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenContainingFolderToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator33 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddTagsClipsAndPlaylistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToFavoritesToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToPlaylistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangePositionInPlaylistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SavePlaylistTom3uToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.M3uPlaylistToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoToolsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator34 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameBookmarkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetNewTimesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemakeThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.InvertSelectionToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator38 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteFromToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuInputOptions = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PopupMenuTags = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.ShowTagInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagImageFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UrlToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagImageFromQuickAccessToolStripMenuItem = New MyMediaViewer.EZFP_ToolStripMenuItem()
        Me.PasteFromClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.RenameTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveTagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveFromRecentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuStrip1 = New MyMediaViewer.CustomizableMenuStrip()
        Me.MoviesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowMoviesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowPicturesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator26 = New System.Windows.Forms.ToolStripSeparator()
        Me.WatchFullScreenMovieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MovieInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScanFoldersForNewMoviesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromQuickAccessToolStripMenuItem1 = New MyMediaViewer.EZFP_ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.EndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateFolderPathsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileMaintenanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ThumbnailGeneratorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThumbnailGeneratorDefaultToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThumbnailGeneratorMovieThumbnailerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomVideoThumbnailCreatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateVideoQueueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindDuplicateVideosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CleanremoveInaccessableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportTagsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromMetadataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFilenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ReportsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestDownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnlineForumsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangelogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.RegisterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutEazyFlixPixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarStrip1 = New MyMediaViewer.CustomizableToolStrip()
        Me.tbMovies = New System.Windows.Forms.ToolStripButton()
        Me.tbPictures = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbNavBack = New System.Windows.Forms.ToolStripButton()
        Me.tbNavForward = New System.Windows.Forms.ToolStripButton()
        Me.tbRefresh = New MyMediaViewer.EZFP_ToolStripButton()
        Me.tbCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.DropdownMenuPlaceholder4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SecurityToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBarStrip2 = New MyMediaViewer.CustomizableToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.tbBrowser = New System.Windows.Forms.ToolStripButton()
        Me.SlideshowDropDownButton = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbProgramOptionsDropDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me.pnlTopBorder = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlLeftBorder = New System.Windows.Forms.Panel()
        Me.pnlRightBorder = New System.Windows.Forms.Panel()
        Me.pnlBottomBorder = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsFolderName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsSelectedVideoItems = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsSelectedImageItems = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsSpringPlaceHolder = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsBackgroundProcessStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsBackgroundProgress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsShowSQL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsExportWebToFile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ts_Memory = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ThumbnailLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsThumbnailSizeDown = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsThumbnailSizePercentage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsThumbnailSizeUp = New System.Windows.Forms.ToolStripDropDownButton()
        Me.tsSpacer1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ZoomLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsGlobalWebZoomOut = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ZoomLabelPercentage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsGlobalWebZoomIn = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripSeparator25 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsDatabaseName = New System.Windows.Forms.ToolStripStatusLabel()
        Me.pnlSpacer10 = New System.Windows.Forms.Panel()
        Me.pbVidFoldersHeaderOptions = New System.Windows.Forms.PictureBox()
        Me.pnlSpacer7 = New System.Windows.Forms.Panel()
        Me.lblVidFoldersHeaderEC = New System.Windows.Forms.Label()
        Me.pnlVidFoldersHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbFolderVids = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlFolderVids = New MyMediaViewer.DoubleBufferedPanel()
        Me.lblTagSearchJoinVids = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkShowVideoTagPanelHoverThumbnails = New MyMediaViewer.EZFP_Checkbox()
        Me.pnlSpacer3 = New System.Windows.Forms.Panel()
        Me.rbVidTagsSearch = New System.Windows.Forms.RadioButton()
        Me.rbVidTagsAssign = New System.Windows.Forms.RadioButton()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.pbVidTagsHeaderOptions = New System.Windows.Forms.PictureBox()
        Me.pnlSpacer2 = New System.Windows.Forms.Panel()
        Me.lblVidTagsHeaderEC = New System.Windows.Forms.Label()
        Me.pnlVidTagsHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbTagsVids = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlTagsVids = New MyMediaViewer.DoubleBufferedPanel()
        Me.splitVideoFolderTags = New System.Windows.Forms.SplitContainer()
        Me.lblVideoLeftPanel = New System.Windows.Forms.Label()
        Me.pnlVideoLeftHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.optVidOptions1 = New System.Windows.Forms.RadioButton()
        Me.optVidOptions2 = New System.Windows.Forms.RadioButton()
        Me.optVidOptions3 = New System.Windows.Forms.RadioButton()
        Me.optVidOptions4 = New System.Windows.Forms.RadioButton()
        Me.optVidOptions5 = New System.Windows.Forms.RadioButton()
        Me.optVidOptions6 = New System.Windows.Forms.RadioButton()
        Me.optVidOptions7 = New System.Windows.Forms.RadioButton()
        Me.lblDockedMovieName = New System.Windows.Forms.Label()
        Me.swipeVideoWeb = New System.Windows.Forms.PictureBox()
        Me.pnlVideoFolderDragDropTarget = New MyMediaViewer.TransparentPanel()
        Me.WebBrowser1 = New MyMediaViewer.EZFP_Webbrowser()
        Me.WebBrowser3 = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlVideoWeb = New MyMediaViewer.DoubleBufferedPanel()
        Me.lblVidScenesHeaderEC = New System.Windows.Forms.Label()
        Me.pbVidScenesHeaderOptions = New System.Windows.Forms.PictureBox()
        Me.pnlVidScenesHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.pbVidScenesHeaderRefresh = New System.Windows.Forms.PictureBox()
        Me.pnlSpacer9 = New System.Windows.Forms.Panel()
        Me.pnlVidScenesTopHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbVideoScenes = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlVideoScenes = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbICB = New MyMediaViewer.EZFP_Webbrowser()
        Me.splitScenesICB = New System.Windows.Forms.SplitContainer()
        Me.splitVideoWeb = New System.Windows.Forms.SplitContainer()
        Me.lstWebQ = New System.Windows.Forms.ListBox()
        Me.SplitContainer1 = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.SplitContainer3 = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.MoviePanel = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlSpacer11 = New System.Windows.Forms.Panel()
        Me.pbPicFoldersHeaderOptions = New System.Windows.Forms.PictureBox()
        Me.pnlSpacer8 = New System.Windows.Forms.Panel()
        Me.lblPicFoldersHeaderEC = New System.Windows.Forms.Label()
        Me.pnlPicFoldersHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbFolderPics = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlFolderPics = New MyMediaViewer.DoubleBufferedPanel()
        Me.lblTagSearchJoinPics = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkShowImageTagPanelHoverThumbnails = New MyMediaViewer.EZFP_Checkbox()
        Me.pnlSpacer4 = New System.Windows.Forms.Panel()
        Me.rbPicTagsSearch = New System.Windows.Forms.RadioButton()
        Me.rbPicTagsAssign = New System.Windows.Forms.RadioButton()
        Me.pnlSpacer6 = New System.Windows.Forms.Panel()
        Me.pbPicTagsHeaderOptions = New System.Windows.Forms.PictureBox()
        Me.pnlSpacer5 = New System.Windows.Forms.Panel()
        Me.lblPicTagsHeaderEC = New System.Windows.Forms.Label()
        Me.pnlPicTagsHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbTagsPics = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlTagsPics = New MyMediaViewer.DoubleBufferedPanel()
        Me.splitPictureFolderTags = New System.Windows.Forms.SplitContainer()
        Me.lblPictureLeftPanel = New System.Windows.Forms.Label()
        Me.pnlPictureLeftHeader = New MyMediaViewer.DoubleBufferedPanel()
        Me.swipeImageWeb = New System.Windows.Forms.PictureBox()
        Me.pnlImageFolderDragDropTarget = New MyMediaViewer.TransparentPanel()
        Me.WebBrowser2 = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlPictureWeb = New MyMediaViewer.DoubleBufferedPanel()
        Me.SplitContainerPictures = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.PicturePanel = New MyMediaViewer.DoubleBufferedPanel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlBackFill = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSlideshow = New System.Windows.Forms.Timer(Me.components)
        Me.tmrRefreshMovies = New System.Windows.Forms.Timer(Me.components)
        Me.tmrNavImages = New System.Windows.Forms.Timer(Me.components)
        Me.tmrNavMovies = New System.Windows.Forms.Timer(Me.components)
        Me.tmrMenuCommand = New System.Windows.Forms.Timer(Me.components)
        Me.tmrOpenURL = New System.Windows.Forms.Timer(Me.components)
        Me.tmrChangeThumbnailSize = New MyMediaViewer.EZFP_Timer()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.OFDSelectMedia = New System.Windows.Forms.OpenFileDialog()
        Me.bgwVideoTagCounts = New System.ComponentModel.BackgroundWorker()
        Me.bgwImageTagCounts = New System.ComponentModel.BackgroundWorker()
        Me.bgwContentCountByTag = New System.ComponentModel.BackgroundWorker()
        Me.bwGetFolders = New System.ComponentModel.BackgroundWorker()
        Me.bwGetPicFolders = New System.ComponentModel.BackgroundWorker()
        Me.bgwAutoRefreshPictures = New System.ComponentModel.BackgroundWorker()
        Me.bgwThumbPreview = New System.ComponentModel.BackgroundWorker()
        Me.bgwFolderListing = New System.ComponentModel.BackgroundWorker()
        Me.bgwSystemEventDate = New System.ComponentModel.BackgroundWorker()
        Me.bgwVideoThumbnailGenerator = New System.ComponentModel.BackgroundWorker()
        Me.bgwQuickSearch = New System.ComponentModel.BackgroundWorker()
        Me.bgwVideoFPSGenerator = New System.ComponentModel.BackgroundWorker()
        Me.bgwContentCountByFolder = New System.ComponentModel.BackgroundWorker()
        Me.bgwLoadVideoPage = New System.ComponentModel.BackgroundWorker()
        Me.bgwLoadImagePage = New System.ComponentModel.BackgroundWorker()
        Me.bgwImageProps = New System.ComponentModel.BackgroundWorker()
        Me.bgwVideoProps = New System.ComponentModel.BackgroundWorker()
        Me.bgwFileMove = New System.ComponentModel.BackgroundWorker()
        Me.bgwPlaylistPreview = New System.ComponentModel.BackgroundWorker()
        Me.bgwVideoClips = New System.ComponentModel.BackgroundWorker()
        Me.bgwSlideshowPreview = New System.ComponentModel.BackgroundWorker()
        Me.bgwDownloadVideo = New System.ComponentModel.BackgroundWorker()
        Me.bgwMPlayerSettings = New System.ComponentModel.BackgroundWorker()
        Me.bgwVideoPreviewHoverThumnails = New System.ComponentModel.BackgroundWorker()
        Me.bgwPlaylist = New System.ComponentModel.BackgroundWorker()
        Me.bgwMP3Check = New System.ComponentModel.BackgroundWorker()
        Me.bgwVideoPreviewHoverThumnailsPalette = New System.ComponentModel.BackgroundWorker()
        Me.bgwGenerateVideoScenes = New System.ComponentModel.BackgroundWorker()
        Me.bgwQS = New System.ComponentModel.BackgroundWorker()
        Me.bgwDidYYouKnow = New System.ComponentModel.BackgroundWorker()
        Me.bgwLightboxCast = New System.ComponentModel.BackgroundWorker()
        Me.bgwTagAssigned = New System.ComponentModel.BackgroundWorker()
        Me.bgwLightboxMediaArt = New System.ComponentModel.BackgroundWorker()
        Me.bgwAutoRefreshVideos = New System.ComponentModel.BackgroundWorker()
        Me.bgwGetMediaContentStats = New System.ComponentModel.BackgroundWorker()
        Me.PopupMenu1.SuspendLayout()
        Me.PopupMenuPictures.SuspendLayout()
        Me.FolderPopUpMenu.SuspendLayout()
        Me.PopupMenuCategoriesFolders.SuspendLayout()
        Me.PopupMenuBookmarks.SuspendLayout()
        Me.menuInputOptions.SuspendLayout()
        Me.PopupMenuTags.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolBarStrip1.SuspendLayout()
        Me.ToolBarStrip2.SuspendLayout()
        Me.pnlTopBorder.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.pbVidFoldersHeaderOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVidFoldersHeader.SuspendLayout()
        Me.pnlFolderVids.SuspendLayout()
        CType(Me.pbVidTagsHeaderOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVidTagsHeader.SuspendLayout()
        Me.pnlTagsVids.SuspendLayout()
        CType(Me.splitVideoFolderTags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitVideoFolderTags.Panel1.SuspendLayout()
        Me.splitVideoFolderTags.Panel2.SuspendLayout()
        Me.splitVideoFolderTags.SuspendLayout()
        Me.pnlVideoLeftHeader.SuspendLayout()
        CType(Me.swipeVideoWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVideoWeb.SuspendLayout()
        CType(Me.pbVidScenesHeaderOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVidScenesHeader.SuspendLayout()
        CType(Me.pbVidScenesHeaderRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVidScenesTopHeader.SuspendLayout()
        Me.pnlVideoScenes.SuspendLayout()
        CType(Me.splitScenesICB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitScenesICB.Panel1.SuspendLayout()
        Me.splitScenesICB.Panel2.SuspendLayout()
        Me.splitScenesICB.SuspendLayout()
        CType(Me.splitVideoWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitVideoWeb.Panel1.SuspendLayout()
        Me.splitVideoWeb.Panel2.SuspendLayout()
        Me.splitVideoWeb.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.MoviePanel.SuspendLayout()
        CType(Me.pbPicFoldersHeaderOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPicFoldersHeader.SuspendLayout()
        Me.pnlFolderPics.SuspendLayout()
        CType(Me.pbPicTagsHeaderOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPicTagsHeader.SuspendLayout()
        Me.pnlTagsPics.SuspendLayout()
        CType(Me.splitPictureFolderTags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitPictureFolderTags.Panel1.SuspendLayout()
        Me.splitPictureFolderTags.Panel2.SuspendLayout()
        Me.splitPictureFolderTags.SuspendLayout()
        Me.pnlPictureLeftHeader.SuspendLayout()
        CType(Me.swipeImageWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPictureWeb.SuspendLayout()
        CType(Me.SplitContainerPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerPictures.Panel1.SuspendLayout()
        Me.SplitContainerPictures.Panel2.SuspendLayout()
        Me.SplitContainerPictures.SuspendLayout()
        Me.PicturePanel.SuspendLayout()
        Me.pnlBackFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'VidPopUpMenu1
        '
        Me.VidPopUpMenu1.Name = "VidPopUpMenu1"
        Me.VidPopUpMenu1.Size = New System.Drawing.Size(290, 22)
        Me.VidPopUpMenu1.Text = "Play"
        '
        'PlayVideoWithToolStripMenuItem
        '
        Me.PlayVideoWithToolStripMenuItem.Name = "PlayVideoWithToolStripMenuItem"
        Me.PlayVideoWithToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.PlayVideoWithToolStripMenuItem.Text = "Play with"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(287, 6)
        '
        'ShowMovieInfoToolStripMenuItem
        '
        Me.ShowMovieInfoToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_info
        Me.ShowMovieInfoToolStripMenuItem.Name = "ShowMovieInfoToolStripMenuItem"
        Me.ShowMovieInfoToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ShowMovieInfoToolStripMenuItem.Text = "Show video info"
        '
        'ShowFullscreenThumbnailToolStripMenuItem
        '
        Me.ShowFullscreenThumbnailToolStripMenuItem.Name = "ShowFullscreenThumbnailToolStripMenuItem"
        Me.ShowFullscreenThumbnailToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ShowFullscreenThumbnailToolStripMenuItem.Text = "Show thumbnail"
        '
        'LightboxViewToolStripMenuItem
        '
        Me.LightboxViewToolStripMenuItem.Name = "LightboxViewToolStripMenuItem"
        Me.LightboxViewToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.LightboxViewToolStripMenuItem.Text = "Lightbox view"
        '
        'ShowScenesToolStripMenuItem
        '
        Me.ShowScenesToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_scenes
        Me.ShowScenesToolStripMenuItem.Name = "ShowScenesToolStripMenuItem"
        Me.ShowScenesToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ShowScenesToolStripMenuItem.Text = "Show scenes"
        '
        'ShowBookmarksToolStripMenuItem
        '
        Me.ShowBookmarksToolStripMenuItem.Name = "ShowBookmarksToolStripMenuItem"
        Me.ShowBookmarksToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ShowBookmarksToolStripMenuItem.Text = "Show clips"
        '
        'ShowMoreVideosFromSameFolderToolStripMenuItem
        '
        Me.ShowMoreVideosFromSameFolderToolStripMenuItem.Name = "ShowMoreVideosFromSameFolderToolStripMenuItem"
        Me.ShowMoreVideosFromSameFolderToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ShowMoreVideosFromSameFolderToolStripMenuItem.Text = "Show more videos from same folder"
        '
        'OpenContainingFolderToolStripMenuItem
        '
        Me.OpenContainingFolderToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_openfolder
        Me.OpenContainingFolderToolStripMenuItem.Name = "OpenContainingFolderToolStripMenuItem"
        Me.OpenContainingFolderToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.OpenContainingFolderToolStripMenuItem.Text = "Open containing folder"
        '
        'FilePropertiesToolStripMenuItem
        '
        Me.FilePropertiesToolStripMenuItem.Name = "FilePropertiesToolStripMenuItem"
        Me.FilePropertiesToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.FilePropertiesToolStripMenuItem.Text = "File properties"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(287, 6)
        '
        'AddTagsToolStripMenuItem
        '
        Me.AddTagsToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tags
        Me.AddTagsToolStripMenuItem.Name = "AddTagsToolStripMenuItem"
        Me.AddTagsToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.AddTagsToolStripMenuItem.Text = "Tags"
        '
        'AddToFavoritesToolStripMenuItem1
        '
        Me.AddToFavoritesToolStripMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_favorite
        Me.AddToFavoritesToolStripMenuItem1.Name = "AddToFavoritesToolStripMenuItem1"
        Me.AddToFavoritesToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.AddToFavoritesToolStripMenuItem1.Text = "Add to favorites"
        '
        'AddToWatchLaterToolStripMenuItem
        '
        Me.AddToWatchLaterToolStripMenuItem.Name = "AddToWatchLaterToolStripMenuItem"
        Me.AddToWatchLaterToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.AddToWatchLaterToolStripMenuItem.Text = "Add to watch later"
        '
        'AddToPlaylistToolStripMenuItem1
        '
        Me.AddToPlaylistToolStripMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_playlist
        Me.AddToPlaylistToolStripMenuItem1.Name = "AddToPlaylistToolStripMenuItem1"
        Me.AddToPlaylistToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.AddToPlaylistToolStripMenuItem1.Text = "Add to playlist"
        '
        'RemakeForThisVideoToolStripMenuItem
        '
        Me.RemakeForThisVideoToolStripMenuItem.Name = "RemakeForThisVideoToolStripMenuItem"
        Me.RemakeForThisVideoToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RemakeForThisVideoToolStripMenuItem.Text = "Remake for selected videos"
        '
        'RemakeForAllVideosToolStripMenuItem
        '
        Me.RemakeForAllVideosToolStripMenuItem.Name = "RemakeForAllVideosToolStripMenuItem"
        Me.RemakeForAllVideosToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RemakeForAllVideosToolStripMenuItem.Text = "Remake for all videos"
        '
        'X1ToolStripMenuItem
        '
        Me.X1ToolStripMenuItem.Name = "X1ToolStripMenuItem"
        Me.X1ToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.X1ToolStripMenuItem.Text = "1x1"
        '
        'X2ToolStripMenuItem
        '
        Me.X2ToolStripMenuItem.Name = "X2ToolStripMenuItem"
        Me.X2ToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.X2ToolStripMenuItem.Text = "1x2"
        '
        'X3ToolStripMenuItem
        '
        Me.X3ToolStripMenuItem.Name = "X3ToolStripMenuItem"
        Me.X3ToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.X3ToolStripMenuItem.Text = "1x3"
        '
        'X3ToolStripMenuItem1
        '
        Me.X3ToolStripMenuItem1.Name = "X3ToolStripMenuItem1"
        Me.X3ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.X3ToolStripMenuItem1.Text = "2x3"
        '
        'X2ToolStripMenuItem1
        '
        Me.X2ToolStripMenuItem1.Name = "X2ToolStripMenuItem1"
        Me.X2ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.X2ToolStripMenuItem1.Text = "2x2"
        '
        'X3ToolStripMenuItem2
        '
        Me.X3ToolStripMenuItem2.Name = "X3ToolStripMenuItem2"
        Me.X3ToolStripMenuItem2.Size = New System.Drawing.Size(180, 22)
        Me.X3ToolStripMenuItem2.Text = "3x3"
        '
        'X4ToolStripMenuItem
        '
        Me.X4ToolStripMenuItem.Name = "X4ToolStripMenuItem"
        Me.X4ToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.X4ToolStripMenuItem.Text = "3x4"
        '
        'X4ToolStripMenuItem1
        '
        Me.X4ToolStripMenuItem1.Name = "X4ToolStripMenuItem1"
        Me.X4ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.X4ToolStripMenuItem1.Text = "4x4"
        '
        'X5ToolStripMenuItem
        '
        Me.X5ToolStripMenuItem.Name = "X5ToolStripMenuItem"
        Me.X5ToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.X5ToolStripMenuItem.Text = "4x5"
        '
        'X2ToolStripMenuItem2
        '
        Me.X2ToolStripMenuItem2.Name = "X2ToolStripMenuItem2"
        Me.X2ToolStripMenuItem2.Size = New System.Drawing.Size(180, 22)
        Me.X2ToolStripMenuItem2.Text = "3x2"
        '
        'X4ToolStripMenuItem2
        '
        Me.X4ToolStripMenuItem2.Name = "X4ToolStripMenuItem2"
        Me.X4ToolStripMenuItem2.Size = New System.Drawing.Size(180, 22)
        Me.X4ToolStripMenuItem2.Text = "2x4"
        '
        'X5ToolStripMenuItem1
        '
        Me.X5ToolStripMenuItem1.Name = "X5ToolStripMenuItem1"
        Me.X5ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.X5ToolStripMenuItem1.Text = "5x5"
        '
        'X5ToolStripMenuItem2
        '
        Me.X5ToolStripMenuItem2.Name = "X5ToolStripMenuItem2"
        Me.X5ToolStripMenuItem2.Size = New System.Drawing.Size(180, 22)
        Me.X5ToolStripMenuItem2.Text = "6x5"
        '
        'X2ToolStripMenuItem3
        '
        Me.X2ToolStripMenuItem3.Name = "X2ToolStripMenuItem3"
        Me.X2ToolStripMenuItem3.Size = New System.Drawing.Size(180, 22)
        Me.X2ToolStripMenuItem3.Text = "4x2"
        '
        'X3ToolStripMenuItem3
        '
        Me.X3ToolStripMenuItem3.Name = "X3ToolStripMenuItem3"
        Me.X3ToolStripMenuItem3.Size = New System.Drawing.Size(180, 22)
        Me.X3ToolStripMenuItem3.Text = "5x3"
        '
        'SelectConfigurationToolStripMenuItem
        '
        Me.SelectConfigurationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.X1ToolStripMenuItem, Me.X2ToolStripMenuItem, Me.X3ToolStripMenuItem, Me.X3ToolStripMenuItem1, Me.X2ToolStripMenuItem1, Me.X3ToolStripMenuItem2, Me.X4ToolStripMenuItem, Me.X4ToolStripMenuItem1, Me.X5ToolStripMenuItem, Me.X2ToolStripMenuItem2, Me.X4ToolStripMenuItem2, Me.X5ToolStripMenuItem1, Me.X5ToolStripMenuItem2, Me.X2ToolStripMenuItem3, Me.X3ToolStripMenuItem3})
        Me.SelectConfigurationToolStripMenuItem.Name = "SelectConfigurationToolStripMenuItem"
        Me.SelectConfigurationToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.SelectConfigurationToolStripMenuItem.Text = "Select configuration"
        '
        'RemakeThumbnailSettingsToolStripMenuItem
        '
        Me.RemakeThumbnailSettingsToolStripMenuItem.Name = "RemakeThumbnailSettingsToolStripMenuItem"
        Me.RemakeThumbnailSettingsToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RemakeThumbnailSettingsToolStripMenuItem.Text = "Settings..."
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(287, 6)
        '
        'FromFileToolStripMenuItem1
        '
        Me.FromFileToolStripMenuItem1.Name = "FromFileToolStripMenuItem1"
        Me.FromFileToolStripMenuItem1.Size = New System.Drawing.Size(355, 22)
        Me.FromFileToolStripMenuItem1.Text = "From file..."
        '
        'UrlToolStripMenuItem2
        '
        Me.UrlToolStripMenuItem2.Name = "UrlToolStripMenuItem2"
        Me.UrlToolStripMenuItem2.Size = New System.Drawing.Size(355, 22)
        Me.UrlToolStripMenuItem2.Text = "Url..."
        '
        'PasteFromClipboardToolStripMenuItem3
        '
        Me.PasteFromClipboardToolStripMenuItem3.Name = "PasteFromClipboardToolStripMenuItem3"
        Me.PasteFromClipboardToolStripMenuItem3.Size = New System.Drawing.Size(355, 22)
        Me.PasteFromClipboardToolStripMenuItem3.Text = "Paste from clipboard"
        '
        'UseEZFPPlayerToTakeAScreenshotToolStripMenuItem
        '
        Me.UseEZFPPlayerToTakeAScreenshotToolStripMenuItem.Name = "UseEZFPPlayerToTakeAScreenshotToolStripMenuItem"
        Me.UseEZFPPlayerToTakeAScreenshotToolStripMenuItem.Size = New System.Drawing.Size(355, 22)
        Me.UseEZFPPlayerToTakeAScreenshotToolStripMenuItem.Text = "Use EazyFlixPix player to take a screenshot"
        '
        'CreateThumbnailSheetToolStripMenuItem
        '
        Me.CreateThumbnailSheetToolStripMenuItem.Name = "CreateThumbnailSheetToolStripMenuItem"
        Me.CreateThumbnailSheetToolStripMenuItem.Size = New System.Drawing.Size(355, 22)
        Me.CreateThumbnailSheetToolStripMenuItem.Text = "Create thumbnail sheet..."
        '
        'SelectCustomThumbnailToolStripMenuItem1
        '
        Me.SelectCustomThumbnailToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FromFileToolStripMenuItem1, Me.UrlToolStripMenuItem2, Me.PasteFromClipboardToolStripMenuItem3, Me.UseEZFPPlayerToTakeAScreenshotToolStripMenuItem, Me.CreateThumbnailSheetToolStripMenuItem})
        Me.SelectCustomThumbnailToolStripMenuItem1.Name = "SelectCustomThumbnailToolStripMenuItem1"
        Me.SelectCustomThumbnailToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.SelectCustomThumbnailToolStripMenuItem1.Text = "Select custom thumbnail"
        '
        'CopyThumbnailToClipboardToolStripMenuItem1
        '
        Me.CopyThumbnailToClipboardToolStripMenuItem1.Name = "CopyThumbnailToClipboardToolStripMenuItem1"
        Me.CopyThumbnailToClipboardToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.CopyThumbnailToClipboardToolStripMenuItem1.Text = "Copy thumbnail to clipboard"
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        Me.ToolStripSeparator31.Size = New System.Drawing.Size(287, 6)
        '
        'ExportThumbnailsToolStripMenuItem
        '
        Me.ExportThumbnailsToolStripMenuItem.Name = "ExportThumbnailsToolStripMenuItem"
        Me.ExportThumbnailsToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ExportThumbnailsToolStripMenuItem.Text = "Export thumbnails..."
        '
        'ExportThumbnailsToVideoFolderToolStripMenuItem
        '
        Me.ExportThumbnailsToVideoFolderToolStripMenuItem.Name = "ExportThumbnailsToVideoFolderToolStripMenuItem"
        Me.ExportThumbnailsToVideoFolderToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ExportThumbnailsToVideoFolderToolStripMenuItem.Text = "Export thumbnails to video folder"
        '
        'VideoThumbnailToolStripMenuItem
        '
        Me.VideoThumbnailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemakeForThisVideoToolStripMenuItem, Me.RemakeForAllVideosToolStripMenuItem, Me.SelectConfigurationToolStripMenuItem, Me.RemakeThumbnailSettingsToolStripMenuItem, Me.ToolStripSeparator10, Me.SelectCustomThumbnailToolStripMenuItem1, Me.CopyThumbnailToClipboardToolStripMenuItem1, Me.ToolStripSeparator31, Me.ExportThumbnailsToolStripMenuItem, Me.ExportThumbnailsToVideoFolderToolStripMenuItem})
        Me.VideoThumbnailToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_thumbnail
        Me.VideoThumbnailToolStripMenuItem.Name = "VideoThumbnailToolStripMenuItem"
        Me.VideoThumbnailToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.VideoThumbnailToolStripMenuItem.Text = "Thumbnail"
        '
        'VideoToolsMenuItem1
        '
        Me.VideoToolsMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tools
        Me.VideoToolsMenuItem1.Name = "VideoToolsMenuItem1"
        Me.VideoToolsMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.VideoToolsMenuItem1.Text = "Video tools"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(287, 6)
        '
        'CopyVideoToClipboardToolStripMenuItem
        '
        Me.CopyVideoToClipboardToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_copy
        Me.CopyVideoToClipboardToolStripMenuItem.Name = "CopyVideoToClipboardToolStripMenuItem"
        Me.CopyVideoToClipboardToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.CopyVideoToClipboardToolStripMenuItem.Text = "Copy"
        '
        'CutVideoToolStripMenuItem
        '
        Me.CutVideoToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_cut
        Me.CutVideoToolStripMenuItem.Name = "CutVideoToolStripMenuItem"
        Me.CutVideoToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.CutVideoToolStripMenuItem.Text = "Cut"
        '
        'PasteVideoFromClipboardToolStripMenuItem
        '
        Me.PasteVideoFromClipboardToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_paste
        Me.PasteVideoFromClipboardToolStripMenuItem.Name = "PasteVideoFromClipboardToolStripMenuItem"
        Me.PasteVideoFromClipboardToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.PasteVideoFromClipboardToolStripMenuItem.Text = "Paste"
        '
        'VidPopUpMenu4
        '
        Me.VidPopUpMenu4.Name = "VidPopUpMenu4"
        Me.VidPopUpMenu4.Size = New System.Drawing.Size(290, 22)
        Me.VidPopUpMenu4.Text = "Copy path to clipboard"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(287, 6)
        '
        'VidPopUpMenu2
        '
        Me.VidPopUpMenu2.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_edit
        Me.VidPopUpMenu2.Name = "VidPopUpMenu2"
        Me.VidPopUpMenu2.Size = New System.Drawing.Size(290, 22)
        Me.VidPopUpMenu2.Text = "Rename"
        '
        'SetTitleToFilenameToolStripMenuItem
        '
        Me.SetTitleToFilenameToolStripMenuItem.Name = "SetTitleToFilenameToolStripMenuItem"
        Me.SetTitleToFilenameToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.SetTitleToFilenameToolStripMenuItem.Text = "Set title to filename"
        '
        'MoveVideoToolStripMenuItem
        '
        Me.MoveVideoToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_moveupdown
        Me.MoveVideoToolStripMenuItem.Name = "MoveVideoToolStripMenuItem"
        Me.MoveVideoToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.MoveVideoToolStripMenuItem.Text = "Move to..."
        '
        'ChangeDatesToolStripMenuItem
        '
        Me.ChangeDatesToolStripMenuItem.Name = "ChangeDatesToolStripMenuItem"
        Me.ChangeDatesToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ChangeDatesToolStripMenuItem.Text = "Change dates..."
        '
        'RefreshDetailsToolStripMenuItem
        '
        Me.RefreshDetailsToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_refresh
        Me.RefreshDetailsToolStripMenuItem.Name = "RefreshDetailsToolStripMenuItem"
        Me.RefreshDetailsToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RefreshDetailsToolStripMenuItem.Text = "Refresh details"
        '
        'ImportTMDbInfoToolStripMenuItem
        '
        Me.ImportTMDbInfoToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tmdb
        Me.ImportTMDbInfoToolStripMenuItem.Name = "ImportTMDbInfoToolStripMenuItem"
        Me.ImportTMDbInfoToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ImportTMDbInfoToolStripMenuItem.Text = "Import TMDb info"
        '
        'UpdateVideoPathToolStripMenuItem
        '
        Me.UpdateVideoPathToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_updatepath
        Me.UpdateVideoPathToolStripMenuItem.Name = "UpdateVideoPathToolStripMenuItem"
        Me.UpdateVideoPathToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.UpdateVideoPathToolStripMenuItem.Text = "Update path..."
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(287, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select all"
        '
        'InvertSelectionToolStripMenuItem
        '
        Me.InvertSelectionToolStripMenuItem.Name = "InvertSelectionToolStripMenuItem"
        Me.InvertSelectionToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.InvertSelectionToolStripMenuItem.Text = "Invert selection"
        '
        'SaveTom3uToolStripMenuItem
        '
        Me.SaveTom3uToolStripMenuItem.Name = "SaveTom3uToolStripMenuItem"
        Me.SaveTom3uToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SaveTom3uToolStripMenuItem.Text = "m3u playlist..."
        '
        'ExportListTocsvToolStripMenuItem
        '
        Me.ExportListTocsvToolStripMenuItem.Name = "ExportListTocsvToolStripMenuItem"
        Me.ExportListTocsvToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ExportListTocsvToolStripMenuItem.Text = "csv file..."
        '
        'SaveVideoListAsToolStripMenuItem
        '
        Me.SaveVideoListAsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveTom3uToolStripMenuItem, Me.ExportListTocsvToolStripMenuItem})
        Me.SaveVideoListAsToolStripMenuItem.Name = "SaveVideoListAsToolStripMenuItem"
        Me.SaveVideoListAsToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.SaveVideoListAsToolStripMenuItem.Text = "Save video list as"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(287, 6)
        '
        'VidPopUpMenu3
        '
        Me.VidPopUpMenu3.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_deletemedia
        Me.VidPopUpMenu3.Name = "VidPopUpMenu3"
        Me.VidPopUpMenu3.Size = New System.Drawing.Size(290, 22)
        Me.VidPopUpMenu3.Text = "Delete"
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Appearance = Me.AppearanceControl1
        Me.PopupMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VidPopUpMenu1, Me.PlayVideoWithToolStripMenuItem, Me.ToolStripSeparator4, Me.ShowMovieInfoToolStripMenuItem, Me.ShowFullscreenThumbnailToolStripMenuItem, Me.LightboxViewToolStripMenuItem, Me.ShowScenesToolStripMenuItem, Me.ShowBookmarksToolStripMenuItem, Me.ShowMoreVideosFromSameFolderToolStripMenuItem, Me.OpenContainingFolderToolStripMenuItem, Me.FilePropertiesToolStripMenuItem, Me.ToolStripSeparator8, Me.AddTagsToolStripMenuItem, Me.AddToFavoritesToolStripMenuItem1, Me.AddToWatchLaterToolStripMenuItem, Me.AddToPlaylistToolStripMenuItem1, Me.VideoThumbnailToolStripMenuItem, Me.VideoToolsMenuItem1, Me.ToolStripSeparator9, Me.CopyVideoToClipboardToolStripMenuItem, Me.CutVideoToolStripMenuItem, Me.PasteVideoFromClipboardToolStripMenuItem, Me.VidPopUpMenu4, Me.ToolStripSeparator11, Me.VidPopUpMenu2, Me.SetTitleToFilenameToolStripMenuItem, Me.MoveVideoToolStripMenuItem, Me.ChangeDatesToolStripMenuItem, Me.RefreshDetailsToolStripMenuItem, Me.ImportTMDbInfoToolStripMenuItem, Me.UpdateVideoPathToolStripMenuItem, Me.ToolStripSeparator12, Me.SelectAllToolStripMenuItem, Me.InvertSelectionToolStripMenuItem, Me.SaveVideoListAsToolStripMenuItem, Me.ToolStripSeparator13, Me.VidPopUpMenu3})
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Size = New System.Drawing.Size(260, 818)
        '
        'ViewImageToolStripMenuItem
        '
        Me.ViewImageToolStripMenuItem.Name = "ViewImageToolStripMenuItem"
        Me.ViewImageToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ViewImageToolStripMenuItem.Text = "View image"
        '
        'OpenPictureWithToolStripMenuItem
        '
        Me.OpenPictureWithToolStripMenuItem.Name = "OpenPictureWithToolStripMenuItem"
        Me.OpenPictureWithToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.OpenPictureWithToolStripMenuItem.Text = "Open image with"
        Me.OpenPictureWithToolStripMenuItem.Visible = False
        '
        'ShowPictureInfoToolStripMenuItem
        '
        Me.ShowPictureInfoToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_info
        Me.ShowPictureInfoToolStripMenuItem.Name = "ShowPictureInfoToolStripMenuItem"
        Me.ShowPictureInfoToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ShowPictureInfoToolStripMenuItem.Text = "Show image info"
        '
        'LightboxViewToolStripMenuItem1
        '
        Me.LightboxViewToolStripMenuItem1.Name = "LightboxViewToolStripMenuItem1"
        Me.LightboxViewToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.LightboxViewToolStripMenuItem1.Text = "Lightbox view"
        '
        'ShowMorePicturesFromSameFolderToolStripMenuItem
        '
        Me.ShowMorePicturesFromSameFolderToolStripMenuItem.Name = "ShowMorePicturesFromSameFolderToolStripMenuItem"
        Me.ShowMorePicturesFromSameFolderToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ShowMorePicturesFromSameFolderToolStripMenuItem.Text = "Show more images from same folder"
        '
        'OpenContainingFolderToolStripMenuItem1
        '
        Me.OpenContainingFolderToolStripMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_openfolder
        Me.OpenContainingFolderToolStripMenuItem1.Name = "OpenContainingFolderToolStripMenuItem1"
        Me.OpenContainingFolderToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.OpenContainingFolderToolStripMenuItem1.Text = "Open containing folder"
        '
        'FilePropertiesToolStripMenuItem1
        '
        Me.FilePropertiesToolStripMenuItem1.Name = "FilePropertiesToolStripMenuItem1"
        Me.FilePropertiesToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.FilePropertiesToolStripMenuItem1.Text = "File properties"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(287, 6)
        '
        'AddTagsToolStripMenuItem1
        '
        Me.AddTagsToolStripMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tags
        Me.AddTagsToolStripMenuItem1.Name = "AddTagsToolStripMenuItem1"
        Me.AddTagsToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.AddTagsToolStripMenuItem1.Text = "Tags"
        '
        'AddToFavoritesToolStripMenuItem
        '
        Me.AddToFavoritesToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_favorite
        Me.AddToFavoritesToolStripMenuItem.Name = "AddToFavoritesToolStripMenuItem"
        Me.AddToFavoritesToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.AddToFavoritesToolStripMenuItem.Text = "Add to favorites"
        '
        'SendCopyToQuickAccessToolStripMenuItem
        '
        Me.SendCopyToQuickAccessToolStripMenuItem.Name = "SendCopyToQuickAccessToolStripMenuItem"
        Me.SendCopyToQuickAccessToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.SendCopyToQuickAccessToolStripMenuItem.Text = "Send copy to quick access"
        '
        'SetAsThumbnailForToolStripMenuItem
        '
        Me.SetAsThumbnailForToolStripMenuItem.Name = "SetAsThumbnailForToolStripMenuItem"
        Me.SetAsThumbnailForToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.SetAsThumbnailForToolStripMenuItem.Text = "Set as thumbnail for"
        '
        'RemakeThumbnailsToolStripMenuItem1
        '
        Me.RemakeThumbnailsToolStripMenuItem1.Name = "RemakeThumbnailsToolStripMenuItem1"
        Me.RemakeThumbnailsToolStripMenuItem1.Size = New System.Drawing.Size(206, 22)
        Me.RemakeThumbnailsToolStripMenuItem1.Text = "Remake thumbnails"
        '
        'ImageThumbnailToolStripMenuItem
        '
        Me.ImageThumbnailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetAsThumbnailForToolStripMenuItem, Me.RemakeThumbnailsToolStripMenuItem1})
        Me.ImageThumbnailToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_thumbnail
        Me.ImageThumbnailToolStripMenuItem.Name = "ImageThumbnailToolStripMenuItem"
        Me.ImageThumbnailToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ImageThumbnailToolStripMenuItem.Text = "Thumbnail"
        '
        'SetAsDesktopWallpaperToolStripMenuItem
        '
        Me.SetAsDesktopWallpaperToolStripMenuItem.Name = "SetAsDesktopWallpaperToolStripMenuItem"
        Me.SetAsDesktopWallpaperToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.SetAsDesktopWallpaperToolStripMenuItem.Text = "Set as desktop wallpaper"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(287, 6)
        '
        'CopyPictureToClipboardToolStripMenuItem
        '
        Me.CopyPictureToClipboardToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_copy
        Me.CopyPictureToClipboardToolStripMenuItem.Name = "CopyPictureToClipboardToolStripMenuItem"
        Me.CopyPictureToClipboardToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.CopyPictureToClipboardToolStripMenuItem.Text = "Copy"
        '
        'CutImageToolStripMenuItem
        '
        Me.CutImageToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_cut
        Me.CutImageToolStripMenuItem.Name = "CutImageToolStripMenuItem"
        Me.CutImageToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.CutImageToolStripMenuItem.Text = "Cut"
        '
        'PastePictureFromClipboardToolStripMenuItem
        '
        Me.PastePictureFromClipboardToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_paste
        Me.PastePictureFromClipboardToolStripMenuItem.Name = "PastePictureFromClipboardToolStripMenuItem"
        Me.PastePictureFromClipboardToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.PastePictureFromClipboardToolStripMenuItem.Text = "Paste"
        '
        'CopyPictureNameToolStripMenuItem
        '
        Me.CopyPictureNameToolStripMenuItem.Name = "CopyPictureNameToolStripMenuItem"
        Me.CopyPictureNameToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.CopyPictureNameToolStripMenuItem.Text = "Copy path to clipboard"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(287, 6)
        '
        'UpdateImagePathToolStripMenuItem
        '
        Me.UpdateImagePathToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_updatepath
        Me.UpdateImagePathToolStripMenuItem.Name = "UpdateImagePathToolStripMenuItem"
        Me.UpdateImagePathToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.UpdateImagePathToolStripMenuItem.Text = "Update path..."
        '
        'RenamePictureToolStripMenuItem
        '
        Me.RenamePictureToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_edit
        Me.RenamePictureToolStripMenuItem.Name = "RenamePictureToolStripMenuItem"
        Me.RenamePictureToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.RenamePictureToolStripMenuItem.Text = "Rename"
        '
        'SetTitleToFilenameToolStripMenuItem1
        '
        Me.SetTitleToFilenameToolStripMenuItem1.Name = "SetTitleToFilenameToolStripMenuItem1"
        Me.SetTitleToFilenameToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.SetTitleToFilenameToolStripMenuItem1.Text = "Set title to filename"
        '
        'MovePictureToolStripMenuItem
        '
        Me.MovePictureToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_moveupdown
        Me.MovePictureToolStripMenuItem.Name = "MovePictureToolStripMenuItem"
        Me.MovePictureToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.MovePictureToolStripMenuItem.Text = "Move to..."
        '
        'ChangeFileDatesToolStripMenuItem
        '
        Me.ChangeFileDatesToolStripMenuItem.Name = "ChangeFileDatesToolStripMenuItem"
        Me.ChangeFileDatesToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.ChangeFileDatesToolStripMenuItem.Text = "Change file dates..."
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(287, 6)
        '
        'SelectAllToolStripMenuItem1
        '
        Me.SelectAllToolStripMenuItem1.Name = "SelectAllToolStripMenuItem1"
        Me.SelectAllToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.SelectAllToolStripMenuItem1.Text = "Select all"
        '
        'InvertSelectionToolStripMenuItem1
        '
        Me.InvertSelectionToolStripMenuItem1.Name = "InvertSelectionToolStripMenuItem1"
        Me.InvertSelectionToolStripMenuItem1.Size = New System.Drawing.Size(290, 22)
        Me.InvertSelectionToolStripMenuItem1.Text = "Invert selection"
        '
        'ExportListToCsvToolStripMenuItem1
        '
        Me.ExportListToCsvToolStripMenuItem1.Name = "ExportListToCsvToolStripMenuItem1"
        Me.ExportListToCsvToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ExportListToCsvToolStripMenuItem1.Text = "csv file..."
        '
        'SaveImageListToToolStripMenuItem
        '
        Me.SaveImageListToToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportListToCsvToolStripMenuItem1})
        Me.SaveImageListToToolStripMenuItem.Name = "SaveImageListToToolStripMenuItem"
        Me.SaveImageListToToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.SaveImageListToToolStripMenuItem.Text = "Save image list to"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(287, 6)
        '
        'DeletePictureToolStripMenuItem
        '
        Me.DeletePictureToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_deletemedia
        Me.DeletePictureToolStripMenuItem.Name = "DeletePictureToolStripMenuItem"
        Me.DeletePictureToolStripMenuItem.Size = New System.Drawing.Size(290, 22)
        Me.DeletePictureToolStripMenuItem.Text = "Delete"
        '
        'PopupMenuPictures
        '
        Me.PopupMenuPictures.Appearance = Me.AppearanceControl1
        Me.PopupMenuPictures.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewImageToolStripMenuItem, Me.OpenPictureWithToolStripMenuItem, Me.ShowPictureInfoToolStripMenuItem, Me.LightboxViewToolStripMenuItem1, Me.ShowMorePicturesFromSameFolderToolStripMenuItem, Me.OpenContainingFolderToolStripMenuItem1, Me.FilePropertiesToolStripMenuItem1, Me.ToolStripSeparator2, Me.AddTagsToolStripMenuItem1, Me.AddToFavoritesToolStripMenuItem, Me.SendCopyToQuickAccessToolStripMenuItem, Me.ImageThumbnailToolStripMenuItem, Me.SetAsDesktopWallpaperToolStripMenuItem, Me.ToolStripSeparator18, Me.CopyPictureToClipboardToolStripMenuItem, Me.CutImageToolStripMenuItem, Me.PastePictureFromClipboardToolStripMenuItem, Me.CopyPictureNameToolStripMenuItem, Me.ToolStripSeparator3, Me.UpdateImagePathToolStripMenuItem, Me.RenamePictureToolStripMenuItem, Me.SetTitleToFilenameToolStripMenuItem1, Me.MovePictureToolStripMenuItem, Me.ChangeFileDatesToolStripMenuItem, Me.ToolStripSeparator21, Me.SelectAllToolStripMenuItem1, Me.InvertSelectionToolStripMenuItem1, Me.SaveImageListToToolStripMenuItem, Me.ToolStripSeparator22, Me.DeletePictureToolStripMenuItem})
        Me.PopupMenuPictures.Name = "PopupMenuPictures"
        Me.PopupMenuPictures.Size = New System.Drawing.Size(260, 664)
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand all"
        '
        'CollapseAllToolStripMenuItem
        '
        Me.CollapseAllToolStripMenuItem.Name = "CollapseAllToolStripMenuItem"
        Me.CollapseAllToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.CollapseAllToolStripMenuItem.Text = "Collapse all"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(242, 6)
        '
        'FolderUncheckAllMenuItem
        '
        Me.FolderUncheckAllMenuItem.Name = "FolderUncheckAllMenuItem"
        Me.FolderUncheckAllMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.FolderUncheckAllMenuItem.Text = "Uncheck all"
        '
        'ANYOfTheseTagsToolStripMenuItem
        '
        Me.ANYOfTheseTagsToolStripMenuItem.Name = "ANYOfTheseTagsToolStripMenuItem"
        Me.ANYOfTheseTagsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ANYOfTheseTagsToolStripMenuItem.Text = "ANY of these tags"
        '
        'ALLOfTheseSelectedTagsToolStripMenuItem
        '
        Me.ALLOfTheseSelectedTagsToolStripMenuItem.Checked = True
        Me.ALLOfTheseSelectedTagsToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ALLOfTheseSelectedTagsToolStripMenuItem.Name = "ALLOfTheseSelectedTagsToolStripMenuItem"
        Me.ALLOfTheseSelectedTagsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.ALLOfTheseSelectedTagsToolStripMenuItem.Text = "ALL of these selected tags"
        '
        'FolderRefreshlMenuItem
        '
        Me.FolderRefreshlMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_refresh
        Me.FolderRefreshlMenuItem.Name = "FolderRefreshlMenuItem"
        Me.FolderRefreshlMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.FolderRefreshlMenuItem.Text = "Refresh"
        '
        'OpenFolderInExplorerToolStripMenuItem
        '
        Me.OpenFolderInExplorerToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_openfolder
        Me.OpenFolderInExplorerToolStripMenuItem.Name = "OpenFolderInExplorerToolStripMenuItem"
        Me.OpenFolderInExplorerToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.OpenFolderInExplorerToolStripMenuItem.Text = "Open folder in Explorer"
        '
        'AddNewFolderCategoryToolStripMenuItem
        '
        Me.AddNewFolderCategoryToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_addfolder
        Me.AddNewFolderCategoryToolStripMenuItem.Name = "AddNewFolderCategoryToolStripMenuItem"
        Me.AddNewFolderCategoryToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.AddNewFolderCategoryToolStripMenuItem.Text = "Add new folder category..."
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(242, 6)
        '
        'NodeSettingsToolStripMenuItem
        '
        Me.NodeSettingsToolStripMenuItem.Name = "NodeSettingsToolStripMenuItem"
        Me.NodeSettingsToolStripMenuItem.Size = New System.Drawing.Size(245, 22)
        Me.NodeSettingsToolStripMenuItem.Text = "Settings..."
        '
        'FolderPopUpMenu
        '
        Me.FolderPopUpMenu.Appearance = Me.AppearanceControl1
        Me.FolderPopUpMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandAllToolStripMenuItem, Me.CollapseAllToolStripMenuItem, Me.ToolStripSeparator5, Me.FolderUncheckAllMenuItem, Me.ANYOfTheseTagsToolStripMenuItem, Me.ALLOfTheseSelectedTagsToolStripMenuItem, Me.FolderRefreshlMenuItem, Me.OpenFolderInExplorerToolStripMenuItem, Me.AddNewFolderCategoryToolStripMenuItem, Me.ToolStripSeparator14, Me.NodeSettingsToolStripMenuItem})
        Me.FolderPopUpMenu.Name = "FolderPopUpMenu"
        Me.FolderPopUpMenu.Size = New System.Drawing.Size(260, 246)
        '
        'ShowImageFoldercategoryInfoToolStripMenuItem
        '
        Me.ShowImageFoldercategoryInfoToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_info
        Me.ShowImageFoldercategoryInfoToolStripMenuItem.Name = "ShowImageFoldercategoryInfoToolStripMenuItem"
        Me.ShowImageFoldercategoryInfoToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.ShowImageFoldercategoryInfoToolStripMenuItem.Text = "Show folder/category info"
        '
        'OpenFolderToolStripMenuItem
        '
        Me.OpenFolderToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_openfolder
        Me.OpenFolderToolStripMenuItem.Name = "OpenFolderToolStripMenuItem"
        Me.OpenFolderToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.OpenFolderToolStripMenuItem.Text = "Open folder"
        '
        'AddNewPathToolStripMenuItem
        '
        Me.AddNewPathToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_addfolder
        Me.AddNewPathToolStripMenuItem.Name = "AddNewPathToolStripMenuItem"
        Me.AddNewPathToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.AddNewPathToolStripMenuItem.Text = "Add folder to category"
        '
        'ToolStripSeparator37
        '
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        Me.ToolStripSeparator37.Size = New System.Drawing.Size(300, 6)
        '
        'AddTagsToolStripMenuItem2
        '
        Me.AddTagsToolStripMenuItem2.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tags
        Me.AddTagsToolStripMenuItem2.Name = "AddTagsToolStripMenuItem2"
        Me.AddTagsToolStripMenuItem2.Size = New System.Drawing.Size(303, 22)
        Me.AddTagsToolStripMenuItem2.Text = "Tags"
        '
        'AddToPlaylistToolStripMenuItem2
        '
        Me.AddToPlaylistToolStripMenuItem2.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_playlist
        Me.AddToPlaylistToolStripMenuItem2.Name = "AddToPlaylistToolStripMenuItem2"
        Me.AddToPlaylistToolStripMenuItem2.Size = New System.Drawing.Size(303, 22)
        Me.AddToPlaylistToolStripMenuItem2.Text = "Add to playlist"
        '
        'AddToFavoriteFoldersToolStripMenuItem
        '
        Me.AddToFavoriteFoldersToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_favorite
        Me.AddToFavoriteFoldersToolStripMenuItem.Name = "AddToFavoriteFoldersToolStripMenuItem"
        Me.AddToFavoriteFoldersToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.AddToFavoriteFoldersToolStripMenuItem.Text = "Add to favorite folders"
        '
        'QuickAccessToolStripMenuItem
        '
        Me.QuickAccessToolStripMenuItem.Name = "QuickAccessToolStripMenuItem"
        Me.QuickAccessToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.QuickAccessToolStripMenuItem.Text = "Pin folder to quick access"
        '
        'FromFileToolStripMenuItem
        '
        Me.FromFileToolStripMenuItem.Name = "FromFileToolStripMenuItem"
        Me.FromFileToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.FromFileToolStripMenuItem.Text = "From file..."
        '
        'UrlToolStripMenuItem
        '
        Me.UrlToolStripMenuItem.Name = "UrlToolStripMenuItem"
        Me.UrlToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.UrlToolStripMenuItem.Text = "Url..."
        '
        'FromQuickAccessToolStripMenuItem
        '
        Me.FromQuickAccessToolStripMenuItem.Name = "FromQuickAccessToolStripMenuItem"
        Me.FromQuickAccessToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.FromQuickAccessToolStripMenuItem.Text = "From quick access"
        '
        'SelectCustomThumbnailToolStripMenuItem
        '
        Me.SelectCustomThumbnailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FromFileToolStripMenuItem, Me.UrlToolStripMenuItem, Me.FromQuickAccessToolStripMenuItem})
        Me.SelectCustomThumbnailToolStripMenuItem.Name = "SelectCustomThumbnailToolStripMenuItem"
        Me.SelectCustomThumbnailToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.SelectCustomThumbnailToolStripMenuItem.Text = "Select custom thumbnail"
        '
        'PasteThumbnailFromClipboardToolStripMenuItem
        '
        Me.PasteThumbnailFromClipboardToolStripMenuItem.Name = "PasteThumbnailFromClipboardToolStripMenuItem"
        Me.PasteThumbnailFromClipboardToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.PasteThumbnailFromClipboardToolStripMenuItem.Text = "Paste from clipboard"
        '
        'CopyThumbnailToClipboardToolStripMenuItem
        '
        Me.CopyThumbnailToClipboardToolStripMenuItem.Name = "CopyThumbnailToClipboardToolStripMenuItem"
        Me.CopyThumbnailToClipboardToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.CopyThumbnailToClipboardToolStripMenuItem.Text = "Copy thumbnail to clipboard"
        '
        'RemakeThumbnailToolStripMenuItem1
        '
        Me.RemakeThumbnailToolStripMenuItem1.Name = "RemakeThumbnailToolStripMenuItem1"
        Me.RemakeThumbnailToolStripMenuItem1.Size = New System.Drawing.Size(251, 22)
        Me.RemakeThumbnailToolStripMenuItem1.Text = "Remake thumbnail"
        '
        'FolderCategoryThumbnailToolStripMenuItem
        '
        Me.FolderCategoryThumbnailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectCustomThumbnailToolStripMenuItem, Me.PasteThumbnailFromClipboardToolStripMenuItem, Me.CopyThumbnailToClipboardToolStripMenuItem, Me.RemakeThumbnailToolStripMenuItem1})
        Me.FolderCategoryThumbnailToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_thumbnail
        Me.FolderCategoryThumbnailToolStripMenuItem.Name = "FolderCategoryThumbnailToolStripMenuItem"
        Me.FolderCategoryThumbnailToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.FolderCategoryThumbnailToolStripMenuItem.Text = "Thumbnail"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(300, 6)
        '
        'RefreshFolderCategoryToolStripMenuItem
        '
        Me.RefreshFolderCategoryToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_refresh
        Me.RefreshFolderCategoryToolStripMenuItem.Name = "RefreshFolderCategoryToolStripMenuItem"
        Me.RefreshFolderCategoryToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.RefreshFolderCategoryToolStripMenuItem.Text = "Refresh"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(300, 6)
        '
        'PasteToFolderToolStripMenuItem
        '
        Me.PasteToFolderToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_paste
        Me.PasteToFolderToolStripMenuItem.Name = "PasteToFolderToolStripMenuItem"
        Me.PasteToFolderToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.PasteToFolderToolStripMenuItem.Text = "Paste"
        '
        'RenameCategoryToolStripMenuItem
        '
        Me.RenameCategoryToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_edit
        Me.RenameCategoryToolStripMenuItem.Name = "RenameCategoryToolStripMenuItem"
        Me.RenameCategoryToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.RenameCategoryToolStripMenuItem.Text = "Rename category"
        '
        'RenameFolderToolStripMenuItem
        '
        Me.RenameFolderToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_edit
        Me.RenameFolderToolStripMenuItem.Name = "RenameFolderToolStripMenuItem"
        Me.RenameFolderToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.RenameFolderToolStripMenuItem.Text = "Rename folder"
        '
        'MoveFolderToolStripMenuItem
        '
        Me.MoveFolderToolStripMenuItem.Name = "MoveFolderToolStripMenuItem"
        Me.MoveFolderToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.MoveFolderToolStripMenuItem.Text = "Move folder"
        '
        'MoveFolderToDifferentCategoryToolStripMenuItem
        '
        Me.MoveFolderToDifferentCategoryToolStripMenuItem.Name = "MoveFolderToDifferentCategoryToolStripMenuItem"
        Me.MoveFolderToDifferentCategoryToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.MoveFolderToDifferentCategoryToolStripMenuItem.Text = "Move folder to a different category"
        '
        'UpdatePathToolStripMenuItem
        '
        Me.UpdatePathToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_updatepath
        Me.UpdatePathToolStripMenuItem.Name = "UpdatePathToolStripMenuItem"
        Me.UpdatePathToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.UpdatePathToolStripMenuItem.Text = "Update path..."
        '
        'ToolStripSeparator36
        '
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        Me.ToolStripSeparator36.Size = New System.Drawing.Size(300, 6)
        '
        'RemoveFolderFromCategoryToolStripMenuItem
        '
        Me.RemoveFolderFromCategoryToolStripMenuItem.Name = "RemoveFolderFromCategoryToolStripMenuItem"
        Me.RemoveFolderFromCategoryToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.RemoveFolderFromCategoryToolStripMenuItem.Text = "Remove folder from category"
        '
        'DeleteFolderToolStripMenuItem
        '
        Me.DeleteFolderToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_deletefolder
        Me.DeleteFolderToolStripMenuItem.Name = "DeleteFolderToolStripMenuItem"
        Me.DeleteFolderToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.DeleteFolderToolStripMenuItem.Text = "Delete folder"
        '
        'DeleteCategoryToolStripMenuItem
        '
        Me.DeleteCategoryToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_delete
        Me.DeleteCategoryToolStripMenuItem.Name = "DeleteCategoryToolStripMenuItem"
        Me.DeleteCategoryToolStripMenuItem.Size = New System.Drawing.Size(303, 22)
        Me.DeleteCategoryToolStripMenuItem.Text = "Remove category"
        '
        'PopupMenuCategoriesFolders
        '
        Me.PopupMenuCategoriesFolders.Appearance = Me.AppearanceControl1
        Me.PopupMenuCategoriesFolders.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowImageFoldercategoryInfoToolStripMenuItem, Me.OpenFolderToolStripMenuItem, Me.AddNewPathToolStripMenuItem, Me.ToolStripSeparator37, Me.AddTagsToolStripMenuItem2, Me.AddToPlaylistToolStripMenuItem2, Me.AddToFavoriteFoldersToolStripMenuItem, Me.QuickAccessToolStripMenuItem, Me.FolderCategoryThumbnailToolStripMenuItem, Me.ToolStripSeparator1, Me.RefreshFolderCategoryToolStripMenuItem, Me.ToolStripSeparator15, Me.PasteToFolderToolStripMenuItem, Me.RenameCategoryToolStripMenuItem, Me.RenameFolderToolStripMenuItem, Me.MoveFolderToolStripMenuItem, Me.MoveFolderToDifferentCategoryToolStripMenuItem, Me.UpdatePathToolStripMenuItem, Me.ToolStripSeparator36, Me.RemoveFolderFromCategoryToolStripMenuItem, Me.DeleteFolderToolStripMenuItem, Me.DeleteCategoryToolStripMenuItem})
        Me.PopupMenuCategoriesFolders.Name = "PopupMenuCategoriesFolders"
        Me.PopupMenuCategoriesFolders.Size = New System.Drawing.Size(260, 488)
        '
        'BookmarkPlayVideo
        '
        Me.BookmarkPlayVideo.Name = "BookmarkPlayVideo"
        Me.BookmarkPlayVideo.Size = New System.Drawing.Size(271, 22)
        Me.BookmarkPlayVideo.Text = "Play"
        '
        'BookmarkPlayVideoWith
        '
        Me.BookmarkPlayVideoWith.Name = "BookmarkPlayVideoWith"
        Me.BookmarkPlayVideoWith.Size = New System.Drawing.Size(271, 22)
        Me.BookmarkPlayVideoWith.Text = "Play with"
        '
        'ToolStripSeparator32
        '
        Me.ToolStripSeparator32.Name = "ToolStripSeparator32"
        Me.ToolStripSeparator32.Size = New System.Drawing.Size(268, 6)
        '
        'ShowMovieInfoToolStripMenuItem1
        '
        Me.ShowMovieInfoToolStripMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_info
        Me.ShowMovieInfoToolStripMenuItem1.Name = "ShowMovieInfoToolStripMenuItem1"
        Me.ShowMovieInfoToolStripMenuItem1.Size = New System.Drawing.Size(271, 22)
        Me.ShowMovieInfoToolStripMenuItem1.Text = "Show video info"
        '
        'ShowMovieInfoToolStripMenuItem2
        '
        Me.ShowMovieInfoToolStripMenuItem2.Name = "ShowMovieInfoToolStripMenuItem2"
        Me.ShowMovieInfoToolStripMenuItem2.Size = New System.Drawing.Size(271, 22)
        Me.ShowMovieInfoToolStripMenuItem2.Text = "Show video info"
        '
        'ShowFullscreenThumbnailToolStripMenuItem1
        '
        Me.ShowFullscreenThumbnailToolStripMenuItem1.Name = "ShowFullscreenThumbnailToolStripMenuItem1"
        Me.ShowFullscreenThumbnailToolStripMenuItem1.Size = New System.Drawing.Size(271, 22)
        Me.ShowFullscreenThumbnailToolStripMenuItem1.Text = "Show thumbnail"
        '
        'ShowScenesToolStripMenuItem1
        '
        Me.ShowScenesToolStripMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_scenes
        Me.ShowScenesToolStripMenuItem1.Name = "ShowScenesToolStripMenuItem1"
        Me.ShowScenesToolStripMenuItem1.Size = New System.Drawing.Size(271, 22)
        Me.ShowScenesToolStripMenuItem1.Text = "Show scenes"
        '
        'OpenContainingFolderToolStripMenuItem2
        '
        Me.OpenContainingFolderToolStripMenuItem2.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_openfolder
        Me.OpenContainingFolderToolStripMenuItem2.Name = "OpenContainingFolderToolStripMenuItem2"
        Me.OpenContainingFolderToolStripMenuItem2.Size = New System.Drawing.Size(271, 22)
        Me.OpenContainingFolderToolStripMenuItem2.Text = "Open containing folder"
        '
        'ToolStripSeparator33
        '
        Me.ToolStripSeparator33.Name = "ToolStripSeparator33"
        Me.ToolStripSeparator33.Size = New System.Drawing.Size(268, 6)
        '
        'AddTagsClipsAndPlaylistToolStripMenuItem
        '
        Me.AddTagsClipsAndPlaylistToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tags
        Me.AddTagsClipsAndPlaylistToolStripMenuItem.Name = "AddTagsClipsAndPlaylistToolStripMenuItem"
        Me.AddTagsClipsAndPlaylistToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.AddTagsClipsAndPlaylistToolStripMenuItem.Text = "Tags"
        '
        'AddToFavoritesToolStripMenuItem2
        '
        Me.AddToFavoritesToolStripMenuItem2.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_favorite
        Me.AddToFavoritesToolStripMenuItem2.Name = "AddToFavoritesToolStripMenuItem2"
        Me.AddToFavoritesToolStripMenuItem2.Size = New System.Drawing.Size(271, 22)
        Me.AddToFavoritesToolStripMenuItem2.Text = "Add to favorites"
        '
        'AddToPlaylistToolStripMenuItem
        '
        Me.AddToPlaylistToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_playlist
        Me.AddToPlaylistToolStripMenuItem.Name = "AddToPlaylistToolStripMenuItem"
        Me.AddToPlaylistToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.AddToPlaylistToolStripMenuItem.Text = "Add to playlist"
        '
        'ChangePositionInPlaylistToolStripMenuItem
        '
        Me.ChangePositionInPlaylistToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_playlistmove
        Me.ChangePositionInPlaylistToolStripMenuItem.Name = "ChangePositionInPlaylistToolStripMenuItem"
        Me.ChangePositionInPlaylistToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.ChangePositionInPlaylistToolStripMenuItem.Text = "Change position in playlist..."
        '
        'M3uPlaylistToolStripMenuItem
        '
        Me.M3uPlaylistToolStripMenuItem.Name = "M3uPlaylistToolStripMenuItem"
        Me.M3uPlaylistToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.M3uPlaylistToolStripMenuItem.Text = "m3u playlist..."
        '
        'SavePlaylistTom3uToolStripMenuItem
        '
        Me.SavePlaylistTom3uToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M3uPlaylistToolStripMenuItem})
        Me.SavePlaylistTom3uToolStripMenuItem.Name = "SavePlaylistTom3uToolStripMenuItem"
        Me.SavePlaylistTom3uToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.SavePlaylistTom3uToolStripMenuItem.Text = "Save playlist to"
        '
        'VideoToolsMenuItem
        '
        Me.VideoToolsMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tools
        Me.VideoToolsMenuItem.Name = "VideoToolsMenuItem"
        Me.VideoToolsMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.VideoToolsMenuItem.Text = "Video tools"
        '
        'ToolStripSeparator34
        '
        Me.ToolStripSeparator34.Name = "ToolStripSeparator34"
        Me.ToolStripSeparator34.Size = New System.Drawing.Size(268, 6)
        '
        'RenameBookmarkToolStripMenuItem
        '
        Me.RenameBookmarkToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_edit
        Me.RenameBookmarkToolStripMenuItem.Name = "RenameBookmarkToolStripMenuItem"
        Me.RenameBookmarkToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.RenameBookmarkToolStripMenuItem.Text = "Rename clip"
        '
        'SetNewTimesToolStripMenuItem
        '
        Me.SetNewTimesToolStripMenuItem.Name = "SetNewTimesToolStripMenuItem"
        Me.SetNewTimesToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.SetNewTimesToolStripMenuItem.Text = "Set new times..."
        '
        'RemakeThumbnailToolStripMenuItem
        '
        Me.RemakeThumbnailToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_thumbnail
        Me.RemakeThumbnailToolStripMenuItem.Name = "RemakeThumbnailToolStripMenuItem"
        Me.RemakeThumbnailToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.RemakeThumbnailToolStripMenuItem.Text = "Remake thumbnail"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        Me.ToolStripSeparator35.Size = New System.Drawing.Size(268, 6)
        '
        'SelectAllToolStripMenuItem2
        '
        Me.SelectAllToolStripMenuItem2.Name = "SelectAllToolStripMenuItem2"
        Me.SelectAllToolStripMenuItem2.Size = New System.Drawing.Size(271, 22)
        Me.SelectAllToolStripMenuItem2.Text = "Select all"
        '
        'InvertSelectionToolStripMenuItem2
        '
        Me.InvertSelectionToolStripMenuItem2.Name = "InvertSelectionToolStripMenuItem2"
        Me.InvertSelectionToolStripMenuItem2.Size = New System.Drawing.Size(271, 22)
        Me.InvertSelectionToolStripMenuItem2.Text = "Invert selection"
        '
        'ToolStripSeparator38
        '
        Me.ToolStripSeparator38.Name = "ToolStripSeparator38"
        Me.ToolStripSeparator38.Size = New System.Drawing.Size(268, 6)
        '
        'DeleteFromToolStripMenuItem
        '
        Me.DeleteFromToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_delete
        Me.DeleteFromToolStripMenuItem.Name = "DeleteFromToolStripMenuItem"
        Me.DeleteFromToolStripMenuItem.Size = New System.Drawing.Size(271, 22)
        Me.DeleteFromToolStripMenuItem.Text = "Delete"
        '
        'PopupMenuBookmarks
        '
        Me.PopupMenuBookmarks.Appearance = Me.AppearanceControl1
        Me.PopupMenuBookmarks.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BookmarkPlayVideo, Me.BookmarkPlayVideoWith, Me.ToolStripSeparator32, Me.ShowMovieInfoToolStripMenuItem1, Me.ShowMovieInfoToolStripMenuItem2, Me.ShowFullscreenThumbnailToolStripMenuItem1, Me.ShowScenesToolStripMenuItem1, Me.OpenContainingFolderToolStripMenuItem2, Me.ToolStripSeparator33, Me.AddTagsClipsAndPlaylistToolStripMenuItem, Me.AddToFavoritesToolStripMenuItem2, Me.AddToPlaylistToolStripMenuItem, Me.ChangePositionInPlaylistToolStripMenuItem, Me.SavePlaylistTom3uToolStripMenuItem, Me.VideoToolsMenuItem, Me.ToolStripSeparator34, Me.RenameBookmarkToolStripMenuItem, Me.SetNewTimesToolStripMenuItem, Me.RemakeThumbnailToolStripMenuItem, Me.ToolStripSeparator35, Me.SelectAllToolStripMenuItem2, Me.InvertSelectionToolStripMenuItem2, Me.ToolStripSeparator38, Me.DeleteFromToolStripMenuItem})
        Me.PopupMenuBookmarks.Name = "PopupMenuBookmarks"
        Me.PopupMenuBookmarks.Size = New System.Drawing.Size(260, 532)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(177, 6)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ToolStripMenuItem1.Text = "Select all"
        '
        'menuInputOptions
        '
        Me.menuInputOptions.Appearance = Me.AppearanceControl1
        Me.menuInputOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator17, Me.ToolStripMenuItem1})
        Me.menuInputOptions.Name = "menuInputOptions"
        Me.menuInputOptions.Size = New System.Drawing.Size(260, 136)
        '
        'ShowTagInfoToolStripMenuItem
        '
        Me.ShowTagInfoToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_info
        Me.ShowTagInfoToolStripMenuItem.Name = "ShowTagInfoToolStripMenuItem"
        Me.ShowTagInfoToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.ShowTagInfoToolStripMenuItem.Text = "Show tag info"
        '
        'TagImageFromFileToolStripMenuItem
        '
        Me.TagImageFromFileToolStripMenuItem.Name = "TagImageFromFileToolStripMenuItem"
        Me.TagImageFromFileToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.TagImageFromFileToolStripMenuItem.Text = "From file..."
        '
        'UrlToolStripMenuItem1
        '
        Me.UrlToolStripMenuItem1.Name = "UrlToolStripMenuItem1"
        Me.UrlToolStripMenuItem1.Size = New System.Drawing.Size(251, 22)
        Me.UrlToolStripMenuItem1.Text = "Url..."
        '
        'TagImageFromQuickAccessToolStripMenuItem
        '
        Me.TagImageFromQuickAccessToolStripMenuItem.Name = "TagImageFromQuickAccessToolStripMenuItem"
        Me.TagImageFromQuickAccessToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.TagImageFromQuickAccessToolStripMenuItem.Text = "From quick access"
        '
        'PasteFromClipboardToolStripMenuItem
        '
        Me.PasteFromClipboardToolStripMenuItem.Name = "PasteFromClipboardToolStripMenuItem"
        Me.PasteFromClipboardToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.PasteFromClipboardToolStripMenuItem.Text = "Paste from clipboard"
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        Me.ToolStripSeparator24.Size = New System.Drawing.Size(248, 6)
        '
        'CopyThumbnailToolStripMenuItem
        '
        Me.CopyThumbnailToolStripMenuItem.Name = "CopyThumbnailToolStripMenuItem"
        Me.CopyThumbnailToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.CopyThumbnailToolStripMenuItem.Text = "Copy thumbnail to clipboard"
        '
        'TagThumbnailToolStripMenuItem
        '
        Me.TagThumbnailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagImageFromFileToolStripMenuItem, Me.UrlToolStripMenuItem1, Me.TagImageFromQuickAccessToolStripMenuItem, Me.PasteFromClipboardToolStripMenuItem, Me.ToolStripSeparator24, Me.CopyThumbnailToolStripMenuItem})
        Me.TagThumbnailToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_thumbnail
        Me.TagThumbnailToolStripMenuItem.Name = "TagThumbnailToolStripMenuItem"
        Me.TagThumbnailToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.TagThumbnailToolStripMenuItem.Text = "Tag image"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(294, 6)
        '
        'RenameTagToolStripMenuItem
        '
        Me.RenameTagToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_edit
        Me.RenameTagToolStripMenuItem.Name = "RenameTagToolStripMenuItem"
        Me.RenameTagToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.RenameTagToolStripMenuItem.Text = "Rename tag"
        '
        'MoveTagsToolStripMenuItem
        '
        Me.MoveTagsToolStripMenuItem.Name = "MoveTagsToolStripMenuItem"
        Me.MoveTagsToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.MoveTagsToolStripMenuItem.Text = "Move tag to different tag category"
        '
        'RemoveFromRecentToolStripMenuItem
        '
        Me.RemoveFromRecentToolStripMenuItem.Name = "RemoveFromRecentToolStripMenuItem"
        Me.RemoveFromRecentToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.RemoveFromRecentToolStripMenuItem.Text = "Remove from Recently Used"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(294, 6)
        '
        'DeleteTagToolStripMenuItem
        '
        Me.DeleteTagToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_delete
        Me.DeleteTagToolStripMenuItem.Name = "DeleteTagToolStripMenuItem"
        Me.DeleteTagToolStripMenuItem.Size = New System.Drawing.Size(297, 22)
        Me.DeleteTagToolStripMenuItem.Text = "Delete tag"
        '
        'PopupMenuTags
        '
        Me.PopupMenuTags.Appearance = Me.AppearanceControl1
        Me.PopupMenuTags.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowTagInfoToolStripMenuItem, Me.TagThumbnailToolStripMenuItem, Me.ToolStripSeparator16, Me.RenameTagToolStripMenuItem, Me.MoveTagsToolStripMenuItem, Me.RemoveFromRecentToolStripMenuItem, Me.ToolStripSeparator19, Me.DeleteTagToolStripMenuItem})
        Me.PopupMenuTags.Name = "PopupMenuTags"
        Me.PopupMenuTags.Size = New System.Drawing.Size(260, 180)
        '
        'ShowMoviesToolStripMenuItem
        '
        Me.ShowMoviesToolStripMenuItem.Name = "ShowMoviesToolStripMenuItem"
        Me.ShowMoviesToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.ShowMoviesToolStripMenuItem.Text = "Show videos"
        '
        'ShowPicturesToolStripMenuItem
        '
        Me.ShowPicturesToolStripMenuItem.Name = "ShowPicturesToolStripMenuItem"
        Me.ShowPicturesToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.ShowPicturesToolStripMenuItem.Text = "Show images"
        '
        'ToolStripSeparator26
        '
        Me.ToolStripSeparator26.Name = "ToolStripSeparator26"
        Me.ToolStripSeparator26.Size = New System.Drawing.Size(248, 6)
        '
        'WatchFullScreenMovieToolStripMenuItem
        '
        Me.WatchFullScreenMovieToolStripMenuItem.Name = "WatchFullScreenMovieToolStripMenuItem"
        Me.WatchFullScreenMovieToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.WatchFullScreenMovieToolStripMenuItem.Text = "Watch full screen"
        '
        'MovieInfoToolStripMenuItem
        '
        Me.MovieInfoToolStripMenuItem.Name = "MovieInfoToolStripMenuItem"
        Me.MovieInfoToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.MovieInfoToolStripMenuItem.Text = "Movie info"
        '
        'ScanFoldersForNewMoviesToolStripMenuItem
        '
        Me.ScanFoldersForNewMoviesToolStripMenuItem.Name = "ScanFoldersForNewMoviesToolStripMenuItem"
        Me.ScanFoldersForNewMoviesToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.ScanFoldersForNewMoviesToolStripMenuItem.Text = "Scan folders for new videos"
        '
        'FromQuickAccessToolStripMenuItem1
        '
        Me.FromQuickAccessToolStripMenuItem1.Name = "FromQuickAccessToolStripMenuItem1"
        Me.FromQuickAccessToolStripMenuItem1.Size = New System.Drawing.Size(251, 22)
        Me.FromQuickAccessToolStripMenuItem1.Text = "Slideshow from quick access"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        Me.ToolStripSeparator27.Size = New System.Drawing.Size(248, 6)
        '
        'EndToolStripMenuItem
        '
        Me.EndToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_exit
        Me.EndToolStripMenuItem.Name = "EndToolStripMenuItem"
        Me.EndToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.EndToolStripMenuItem.Text = "Exit"
        '
        'MoviesToolStripMenuItem
        '
        Me.MoviesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowMoviesToolStripMenuItem, Me.ShowPicturesToolStripMenuItem, Me.ToolStripSeparator26, Me.WatchFullScreenMovieToolStripMenuItem, Me.MovieInfoToolStripMenuItem, Me.ScanFoldersForNewMoviesToolStripMenuItem, Me.FromQuickAccessToolStripMenuItem1, Me.ToolStripSeparator27, Me.EndToolStripMenuItem})
        Me.MoviesToolStripMenuItem.Name = "MoviesToolStripMenuItem"
        Me.MoviesToolStripMenuItem.Text = "Movies"
        '
        'UpdateFolderPathsToolStripMenuItem
        '
        Me.UpdateFolderPathsToolStripMenuItem.Name = "UpdateFolderPathsToolStripMenuItem"
        Me.UpdateFolderPathsToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.UpdateFolderPathsToolStripMenuItem.Text = "Update folder paths..."
        '
        'FileMaintenanceToolStripMenuItem
        '
        Me.FileMaintenanceToolStripMenuItem.Name = "FileMaintenanceToolStripMenuItem"
        Me.FileMaintenanceToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.FileMaintenanceToolStripMenuItem.Text = "File maintenance..."
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(216, 6)
        '
        'ThumbnailGeneratorDefaultToolStripMenuItem
        '
        Me.ThumbnailGeneratorDefaultToolStripMenuItem.Name = "ThumbnailGeneratorDefaultToolStripMenuItem"
        Me.ThumbnailGeneratorDefaultToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ThumbnailGeneratorDefaultToolStripMenuItem.Text = "Default"
        '
        'ThumbnailGeneratorMovieThumbnailerToolStripMenuItem
        '
        Me.ThumbnailGeneratorMovieThumbnailerToolStripMenuItem.Name = "ThumbnailGeneratorMovieThumbnailerToolStripMenuItem"
        Me.ThumbnailGeneratorMovieThumbnailerToolStripMenuItem.Size = New System.Drawing.Size(186, 22)
        Me.ThumbnailGeneratorMovieThumbnailerToolStripMenuItem.Text = "Movie Thumbnailer"
        '
        'ThumbnailGeneratorToolStripMenuItem
        '
        Me.ThumbnailGeneratorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ThumbnailGeneratorDefaultToolStripMenuItem, Me.ThumbnailGeneratorMovieThumbnailerToolStripMenuItem})
        Me.ThumbnailGeneratorToolStripMenuItem.Name = "ThumbnailGeneratorToolStripMenuItem"
        Me.ThumbnailGeneratorToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.ThumbnailGeneratorToolStripMenuItem.Text = "Thumbnail generator"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpdateFolderPathsToolStripMenuItem, Me.FileMaintenanceToolStripMenuItem, Me.ToolStripSeparator28, Me.ThumbnailGeneratorToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'CustomVideoThumbnailCreatorToolStripMenuItem
        '
        Me.CustomVideoThumbnailCreatorToolStripMenuItem.Name = "CustomVideoThumbnailCreatorToolStripMenuItem"
        Me.CustomVideoThumbnailCreatorToolStripMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.CustomVideoThumbnailCreatorToolStripMenuItem.Text = "Custom video thumbnail creator"
        '
        'CreateVideoQueueToolStripMenuItem
        '
        Me.CreateVideoQueueToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_menuicon_tools
        Me.CreateVideoQueueToolStripMenuItem.Name = "CreateVideoQueueToolStripMenuItem"
        Me.CreateVideoQueueToolStripMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.CreateVideoQueueToolStripMenuItem.Text = "Create video queue"
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        Me.ToolStripSeparator29.Size = New System.Drawing.Size(281, 6)
        '
        'FindDuplicateVideosToolStripMenuItem
        '
        Me.FindDuplicateVideosToolStripMenuItem.Name = "FindDuplicateVideosToolStripMenuItem"
        Me.FindDuplicateVideosToolStripMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.FindDuplicateVideosToolStripMenuItem.Text = "Find duplicate videos"
        '
        'CleanremoveInaccessableToolStripMenuItem
        '
        Me.CleanremoveInaccessableToolStripMenuItem.Name = "CleanremoveInaccessableToolStripMenuItem"
        Me.CleanremoveInaccessableToolStripMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.CleanremoveInaccessableToolStripMenuItem.Text = "Clean/remove inaccessible videos"
        '
        'FromMetadataToolStripMenuItem
        '
        Me.FromMetadataToolStripMenuItem.Name = "FromMetadataToolStripMenuItem"
        Me.FromMetadataToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.FromMetadataToolStripMenuItem.Text = "From metadata"
        '
        'FromFilenameToolStripMenuItem
        '
        Me.FromFilenameToolStripMenuItem.Name = "FromFilenameToolStripMenuItem"
        Me.FromFilenameToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.FromFilenameToolStripMenuItem.Text = "From filename"
        '
        'ImportTagsToolStripMenuItem
        '
        Me.ImportTagsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FromMetadataToolStripMenuItem, Me.FromFilenameToolStripMenuItem})
        Me.ImportTagsToolStripMenuItem.Name = "ImportTagsToolStripMenuItem"
        Me.ImportTagsToolStripMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.ImportTagsToolStripMenuItem.Text = "Import tags"
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        Me.ToolStripSeparator30.Size = New System.Drawing.Size(281, 6)
        '
        'ReportsToolStripMenuItem
        '
        Me.ReportsToolStripMenuItem.Name = "ReportsToolStripMenuItem"
        Me.ReportsToolStripMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.ReportsToolStripMenuItem.Text = "Reports"
        '
        'TestDownloadToolStripMenuItem
        '
        Me.TestDownloadToolStripMenuItem.Name = "TestDownloadToolStripMenuItem"
        Me.TestDownloadToolStripMenuItem.Size = New System.Drawing.Size(284, 22)
        Me.TestDownloadToolStripMenuItem.Text = "Test download"
        Me.TestDownloadToolStripMenuItem.Visible = False
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CustomVideoThumbnailCreatorToolStripMenuItem, Me.CreateVideoQueueToolStripMenuItem, Me.ToolStripSeparator29, Me.FindDuplicateVideosToolStripMenuItem, Me.CleanremoveInaccessableToolStripMenuItem, Me.ImportTagsToolStripMenuItem, Me.ToolStripSeparator30, Me.ReportsToolStripMenuItem, Me.TestDownloadToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_help
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(206, 22)
        Me.HelpToolStripMenuItem1.Text = "Help"
        '
        'OnlineForumsToolStripMenuItem
        '
        Me.OnlineForumsToolStripMenuItem.Name = "OnlineForumsToolStripMenuItem"
        Me.OnlineForumsToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.OnlineForumsToolStripMenuItem.Text = "Online forums"
        '
        'ChangelogToolStripMenuItem
        '
        Me.ChangelogToolStripMenuItem.Name = "ChangelogToolStripMenuItem"
        Me.ChangelogToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.ChangelogToolStripMenuItem.Text = "Changelog"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for updates..."
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(203, 6)
        '
        'RegisterToolStripMenuItem
        '
        Me.RegisterToolStripMenuItem.Name = "RegisterToolStripMenuItem"
        Me.RegisterToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.RegisterToolStripMenuItem.Text = "Register..."
        '
        'PurchaseToolStripMenuItem
        '
        Me.PurchaseToolStripMenuItem.Name = "PurchaseToolStripMenuItem"
        Me.PurchaseToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.PurchaseToolStripMenuItem.Text = "Purchase"
        '
        'AboutEazyFlixPixToolStripMenuItem
        '
        Me.AboutEazyFlixPixToolStripMenuItem.Name = "AboutEazyFlixPixToolStripMenuItem"
        Me.AboutEazyFlixPixToolStripMenuItem.Size = New System.Drawing.Size(206, 22)
        Me.AboutEazyFlixPixToolStripMenuItem.Text = "About EazyFlixPix"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpToolStripMenuItem1, Me.OnlineForumsToolStripMenuItem, Me.ChangelogToolStripMenuItem, Me.CheckForUpdatesToolStripMenuItem, Me.ToolStripSeparator7, Me.RegisterToolStripMenuItem, Me.PurchaseToolStripMenuItem, Me.AboutEazyFlixPixToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Appearance = Me.AppearanceControl1
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MoviesToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(4, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.MenuStrip1.Size = New System.Drawing.Size(300, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'tbMovies
        '
        Me.tbMovies.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_videos
        Me.tbMovies.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbMovies.Name = "tbMovies"
        Me.tbMovies.Size = New System.Drawing.Size(72, 28)
        Me.tbMovies.Text = "Videos"
        Me.tbMovies.ToolTipText = "Videos"
        '
        'tbPictures
        '
        Me.tbPictures.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_images
        Me.tbPictures.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbPictures.Name = "tbPictures"
        Me.tbPictures.Size = New System.Drawing.Size(74, 28)
        Me.tbPictures.Text = "Images"
        Me.tbPictures.ToolTipText = "Images"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(6, 31)
        '
        'tbNavBack
        '
        Me.tbNavBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNavBack.Enabled = False
        Me.tbNavBack.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_back
        Me.tbNavBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNavBack.Name = "tbNavBack"
        Me.tbNavBack.Size = New System.Drawing.Size(28, 28)
        Me.tbNavBack.Text = "Back"
        Me.tbNavBack.ToolTipText = "Back"
        '
        'tbNavForward
        '
        Me.tbNavForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbNavForward.Enabled = False
        Me.tbNavForward.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_forward
        Me.tbNavForward.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbNavForward.Name = "tbNavForward"
        Me.tbNavForward.Size = New System.Drawing.Size(28, 28)
        Me.tbNavForward.Text = "Forward"
        Me.tbNavForward.ToolTipText = "Forward"
        '
        'tbRefresh
        '
        Me.tbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbRefresh.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_header_refresh
        Me.tbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbRefresh.Name = "tbRefresh"
        Me.tbRefresh.Size = New System.Drawing.Size(28, 28)
        Me.tbRefresh.Text = "Refresh"
        Me.tbRefresh.ToolTipText = "Refresh"
        '
        'tbCancel
        '
        Me.tbCancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbCancel.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_cancel
        Me.tbCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbCancel.Name = "tbCancel"
        Me.tbCancel.Size = New System.Drawing.Size(28, 28)
        Me.tbCancel.Text = "Cancel"
        Me.tbCancel.ToolTipText = "Cancel"
        Me.tbCancel.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(10, 28)
        Me.ToolStripLabel1.Text = " "
        '
        'ToolBarStrip1
        '
        Me.ToolBarStrip1.Appearance = Me.AppearanceControl1
        Me.ToolBarStrip1.AutoSize = True
        Me.ToolBarStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBarStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolBarStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbMovies, Me.tbPictures, Me.ToolStripSeparator20, Me.tbNavBack, Me.tbNavForward, Me.tbRefresh, Me.tbCancel, Me.ToolStripLabel1})
        Me.ToolBarStrip1.Location = New System.Drawing.Point(4, 24)
        Me.ToolBarStrip1.Name = "ToolBarStrip1"
        Me.ToolBarStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolBarStrip1.Size = New System.Drawing.Size(276, 31)
        Me.ToolBarStrip1.TabIndex = 1
        Me.ToolBarStrip1.Text = "ToolBarStrip1"
        '
        'DropdownMenuPlaceholder4ToolStripMenuItem
        '
        Me.DropdownMenuPlaceholder4ToolStripMenuItem.Name = "DropdownMenuPlaceholder4ToolStripMenuItem"
        Me.DropdownMenuPlaceholder4ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.DropdownMenuPlaceholder4ToolStripMenuItem.Text = "DropdownMenuPlaceholder4"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_options_settings
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SettingsToolStripMenuItem.Text = "Settings..."
        '
        'SecurityToolStripMenuItem1
        '
        Me.SecurityToolStripMenuItem1.Name = "SecurityToolStripMenuItem1"
        Me.SecurityToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.SecurityToolStripMenuItem1.Text = "Security..."
        '
        'OpenDatabaseToolStripMenuItem
        '
        Me.OpenDatabaseToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_database
        Me.OpenDatabaseToolStripMenuItem.Name = "OpenDatabaseToolStripMenuItem"
        Me.OpenDatabaseToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.OpenDatabaseToolStripMenuItem.Text = "Open database..."
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(10, 28)
        Me.ToolStripLabel2.Text = " "
        '
        'tbBrowser
        '
        Me.tbBrowser.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbBrowser.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_browser
        Me.tbBrowser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbBrowser.Name = "tbBrowser"
        Me.tbBrowser.Size = New System.Drawing.Size(28, 28)
        Me.tbBrowser.Text = "EazyFlixPix browser"
        Me.tbBrowser.ToolTipText = "EazyFlixPix browser"
        '
        'SlideshowDropDownButton
        '
        Me.SlideshowDropDownButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DropdownMenuPlaceholder4ToolStripMenuItem})
        Me.SlideshowDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SlideshowDropDownButton.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_slideshows
        Me.SlideshowDropDownButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SlideshowDropDownButton.Name = "SlideshowDropDownButton"
        Me.SlideshowDropDownButton.Size = New System.Drawing.Size(37, 28)
        Me.SlideshowDropDownButton.Text = "Slideshows"
        Me.SlideshowDropDownButton.ToolTipText = "Slideshows"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 31)
        '
        'tbProgramOptionsDropDown
        '
        Me.tbProgramOptionsDropDown.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SettingsToolStripMenuItem, Me.SecurityToolStripMenuItem1, Me.OpenDatabaseToolStripMenuItem})
        Me.tbProgramOptionsDropDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tbProgramOptionsDropDown.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_toolbar_settings
        Me.tbProgramOptionsDropDown.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tbProgramOptionsDropDown.Name = "tbProgramOptionsDropDown"
        Me.tbProgramOptionsDropDown.Size = New System.Drawing.Size(37, 28)
        Me.tbProgramOptionsDropDown.Text = "Program options"
        Me.tbProgramOptionsDropDown.ToolTipText = "Program options"
        '
        'ToolBarStrip2
        '
        Me.ToolBarStrip2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBarStrip2.Appearance = Me.AppearanceControl1
        Me.ToolBarStrip2.AutoSize = True
        Me.ToolBarStrip2.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBarStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolBarStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolBarStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.tbBrowser, Me.SlideshowDropDownButton, Me.ToolStripSeparator6, Me.tbProgramOptionsDropDown})
        Me.ToolBarStrip2.Location = New System.Drawing.Point(1150, 28)
        Me.ToolBarStrip2.Name = "ToolBarStrip2"
        Me.ToolBarStrip2.Padding = New System.Windows.Forms.Padding(0)
        Me.ToolBarStrip2.Size = New System.Drawing.Size(128, 31)
        Me.ToolBarStrip2.TabIndex = 2
        Me.ToolBarStrip2.Text = "ToolBarStrip2"
        '
        'pnlTopBorder
        '
        Me.pnlTopBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlTopBorder.Controls.Add(Me.ToolBarStrip2)
        Me.pnlTopBorder.Controls.Add(Me.ToolBarStrip1)
        Me.pnlTopBorder.Controls.Add(Me.MenuStrip1)
        Me.pnlTopBorder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopBorder.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopBorder.Name = "pnlTopBorder"
        Me.pnlTopBorder.Size = New System.Drawing.Size(1280, 62)
        Me.pnlTopBorder.TabIndex = 5
        '
        'pnlLeftBorder
        '
        Me.pnlLeftBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlLeftBorder.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.pnlLeftBorder.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftBorder.Location = New System.Drawing.Point(0, 62)
        Me.pnlLeftBorder.Name = "pnlLeftBorder"
        Me.pnlLeftBorder.Size = New System.Drawing.Size(6, 738)
        Me.pnlLeftBorder.TabIndex = 4
        '
        'pnlRightBorder
        '
        Me.pnlRightBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlRightBorder.Cursor = System.Windows.Forms.Cursors.SizeWE
        Me.pnlRightBorder.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightBorder.Location = New System.Drawing.Point(1274, 62)
        Me.pnlRightBorder.Name = "pnlRightBorder"
        Me.pnlRightBorder.Size = New System.Drawing.Size(6, 738)
        Me.pnlRightBorder.TabIndex = 3
        '
        'pnlBottomBorder
        '
        Me.pnlBottomBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlBottomBorder.Cursor = System.Windows.Forms.Cursors.SizeNS
        Me.pnlBottomBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomBorder.Location = New System.Drawing.Point(6, 794)
        Me.pnlBottomBorder.Name = "pnlBottomBorder"
        Me.pnlBottomBorder.Size = New System.Drawing.Size(1268, 6)
        Me.pnlBottomBorder.TabIndex = 2
        '
        'tsStatus
        '
        Me.tsStatus.Name = "tsStatus"
        Me.tsStatus.Size = New System.Drawing.Size(48, 19)
        Me.tsStatus.Text = "Ready"
        '
        'tsFolderName
        '
        Me.tsFolderName.IsLink = True
        Me.tsFolderName.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.tsFolderName.Name = "tsFolderName"
        Me.tsFolderName.Size = New System.Drawing.Size(40, 19)
        Me.tsFolderName.Text = ""
        Me.tsFolderName.Visible = False
        '
        'tsSelectedVideoItems
        '
        Me.tsSelectedVideoItems.Name = "tsSelectedVideoItems"
        Me.tsSelectedVideoItems.Size = New System.Drawing.Size(40, 19)
        Me.tsSelectedVideoItems.Text = ""
        Me.tsSelectedVideoItems.Visible = False
        '
        'tsSelectedImageItems
        '
        Me.tsSelectedImageItems.Name = "tsSelectedImageItems"
        Me.tsSelectedImageItems.Size = New System.Drawing.Size(40, 19)
        Me.tsSelectedImageItems.Text = ""
        Me.tsSelectedImageItems.Visible = False
        '
        'tsSpringPlaceHolder
        '
        Me.tsSpringPlaceHolder.Name = "tsSpringPlaceHolder"
        Me.tsSpringPlaceHolder.Size = New System.Drawing.Size(500, 19)
        Me.tsSpringPlaceHolder.Spring = True
        '
        'tsBackgroundProcessStatus
        '
        Me.tsBackgroundProcessStatus.Name = "tsBackgroundProcessStatus"
        Me.tsBackgroundProcessStatus.Size = New System.Drawing.Size(40, 19)
        Me.tsBackgroundProcessStatus.Text = ""
        Me.tsBackgroundProcessStatus.Visible = False
        '
        'tsBackgroundProgress
        '
        Me.tsBackgroundProgress.AutoSize = False
        Me.tsBackgroundProgress.Name = "tsBackgroundProgress"
        Me.tsBackgroundProgress.Size = New System.Drawing.Size(100, 19)
        Me.tsBackgroundProgress.Visible = False
        '
        'tsShowSQL
        '
        Me.tsShowSQL.Name = "tsShowSQL"
        Me.tsShowSQL.Size = New System.Drawing.Size(68, 19)
        Me.tsShowSQL.Text = "Show SQL"
        Me.tsShowSQL.Visible = False
        '
        'tsExportWebToFile
        '
        Me.tsExportWebToFile.Name = "tsExportWebToFile"
        Me.tsExportWebToFile.Size = New System.Drawing.Size(133, 19)
        Me.tsExportWebToFile.Text = "Export web to file"
        Me.tsExportWebToFile.Visible = False
        '
        'ts_Memory
        '
        Me.ts_Memory.Name = "ts_Memory"
        Me.ts_Memory.Size = New System.Drawing.Size(40, 19)
        Me.ts_Memory.Text = ""
        Me.ts_Memory.Visible = False
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 22)
        '
        'ThumbnailLabel
        '
        Me.ThumbnailLabel.Name = "ThumbnailLabel"
        Me.ThumbnailLabel.Size = New System.Drawing.Size(87, 19)
        Me.ThumbnailLabel.Text = "Thumbnails:"
        '
        'tsThumbnailSizeDown
        '
        Me.tsThumbnailSizeDown.AutoSize = False
        Me.tsThumbnailSizeDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsThumbnailSizeDown.Name = "tsThumbnailSizeDown"
        Me.tsThumbnailSizeDown.ShowDropDownArrow = False
        Me.tsThumbnailSizeDown.Size = New System.Drawing.Size(20, 22)
        Me.tsThumbnailSizeDown.Text = "-"
        Me.tsThumbnailSizeDown.ToolTipText = "Smaller thumbnails"
        '
        'tsThumbnailSizePercentage
        '
        Me.tsThumbnailSizePercentage.Name = "tsThumbnailSizePercentage"
        Me.tsThumbnailSizePercentage.Size = New System.Drawing.Size(42, 19)
        Me.tsThumbnailSizePercentage.Text = "100%"
        '
        'tsThumbnailSizeUp
        '
        Me.tsThumbnailSizeUp.AutoSize = False
        Me.tsThumbnailSizeUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsThumbnailSizeUp.Name = "tsThumbnailSizeUp"
        Me.tsThumbnailSizeUp.ShowDropDownArrow = False
        Me.tsThumbnailSizeUp.Size = New System.Drawing.Size(20, 22)
        Me.tsThumbnailSizeUp.Text = "+"
        Me.tsThumbnailSizeUp.ToolTipText = "Larger thumbnails"
        '
        'tsSpacer1
        '
        Me.tsSpacer1.Name = "tsSpacer1"
        Me.tsSpacer1.Size = New System.Drawing.Size(10, 19)
        Me.tsSpacer1.Text = " "
        '
        'ZoomLabel
        '
        Me.ZoomLabel.Name = "ZoomLabel"
        Me.ZoomLabel.Size = New System.Drawing.Size(48, 19)
        Me.ZoomLabel.Text = "Zoom:"
        '
        'tsGlobalWebZoomOut
        '
        Me.tsGlobalWebZoomOut.AutoSize = False
        Me.tsGlobalWebZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsGlobalWebZoomOut.Name = "tsGlobalWebZoomOut"
        Me.tsGlobalWebZoomOut.ShowDropDownArrow = False
        Me.tsGlobalWebZoomOut.Size = New System.Drawing.Size(20, 22)
        Me.tsGlobalWebZoomOut.Text = "-"
        Me.tsGlobalWebZoomOut.ToolTipText = "Zoom out"
        '
        'ZoomLabelPercentage
        '
        Me.ZoomLabelPercentage.Name = "ZoomLabelPercentage"
        Me.ZoomLabelPercentage.Size = New System.Drawing.Size(42, 19)
        Me.ZoomLabelPercentage.Text = "100%"
        '
        'tsGlobalWebZoomIn
        '
        Me.tsGlobalWebZoomIn.AutoSize = False
        Me.tsGlobalWebZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsGlobalWebZoomIn.Name = "tsGlobalWebZoomIn"
        Me.tsGlobalWebZoomIn.ShowDropDownArrow = False
        Me.tsGlobalWebZoomIn.Size = New System.Drawing.Size(20, 22)
        Me.tsGlobalWebZoomIn.Text = "+"
        Me.tsGlobalWebZoomIn.ToolTipText = "Zoom in"
        '
        'ToolStripSeparator25
        '
        Me.ToolStripSeparator25.Name = "ToolStripSeparator25"
        Me.ToolStripSeparator25.Size = New System.Drawing.Size(6, 22)
        '
        'tsDatabaseName
        '
        Me.tsDatabaseName.IsLink = True
        Me.tsDatabaseName.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.tsDatabaseName.Name = "tsDatabaseName"
        Me.tsDatabaseName.Size = New System.Drawing.Size(74, 19)
        Me.tsDatabaseName.Text = "Database:"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsStatus, Me.tsFolderName, Me.tsSelectedVideoItems, Me.tsSelectedImageItems, Me.tsSpringPlaceHolder, Me.tsBackgroundProcessStatus, Me.tsBackgroundProgress, Me.tsShowSQL, Me.tsExportWebToFile, Me.ts_Memory, Me.ToolStripSeparator23, Me.ThumbnailLabel, Me.tsThumbnailSizeDown, Me.tsThumbnailSizePercentage, Me.tsThumbnailSizeUp, Me.tsSpacer1, Me.ZoomLabel, Me.tsGlobalWebZoomOut, Me.ZoomLabelPercentage, Me.tsGlobalWebZoomIn, Me.ToolStripSeparator25, Me.tsDatabaseName})
        Me.StatusStrip1.Location = New System.Drawing.Point(6, 770)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.ShowItemToolTips = True
        Me.StatusStrip1.Size = New System.Drawing.Size(1268, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.Text = "StatusStrip1"
        Me.StatusStrip1.TabIndex = 1
        '
        'pnlSpacer10
        '
        Me.pnlSpacer10.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer10.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer10.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer10.Name = "pnlSpacer10"
        Me.pnlSpacer10.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer10.TabIndex = 0
        '
        'pbVidFoldersHeaderOptions
        '
        Me.pbVidFoldersHeaderOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbVidFoldersHeaderOptions.Location = New System.Drawing.Point(0, 0)
        Me.pbVidFoldersHeaderOptions.Name = "pbVidFoldersHeaderOptions"
        Me.pbVidFoldersHeaderOptions.Size = New System.Drawing.Size(18, 30)
        Me.pbVidFoldersHeaderOptions.TabIndex = 1
        '
        'pnlSpacer7
        '
        Me.pnlSpacer7.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer7.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer7.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer7.Name = "pnlSpacer7"
        Me.pnlSpacer7.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer7.TabIndex = 2
        '
        'lblVidFoldersHeaderEC
        '
        Me.lblVidFoldersHeaderEC.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblVidFoldersHeaderEC.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVidFoldersHeaderEC.Location = New System.Drawing.Point(0, 0)
        Me.lblVidFoldersHeaderEC.Name = "lblVidFoldersHeaderEC"
        Me.lblVidFoldersHeaderEC.Size = New System.Drawing.Size(20, 30)
        Me.lblVidFoldersHeaderEC.TabIndex = 3
        '
        'pnlVidFoldersHeader
        '
        Me.pnlVidFoldersHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlVidFoldersHeader.Controls.Add(Me.pnlSpacer10)
        Me.pnlVidFoldersHeader.Controls.Add(Me.pbVidFoldersHeaderOptions)
        Me.pnlVidFoldersHeader.Controls.Add(Me.pnlSpacer7)
        Me.pnlVidFoldersHeader.Controls.Add(Me.lblVidFoldersHeaderEC)
        Me.pnlVidFoldersHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVidFoldersHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlVidFoldersHeader.Name = "pnlVidFoldersHeader"
        Me.pnlVidFoldersHeader.Size = New System.Drawing.Size(200, 30)
        Me.pnlVidFoldersHeader.TabIndex = 0
        Me.pnlVidFoldersHeader.Tag = "Video Library"
        '
        'wbFolderVids
        '
        Me.wbFolderVids.AllowWebBrowserDrop = False
        Me.wbFolderVids.ContextMenuStrip = Me.FolderPopUpMenu
        Me.wbFolderVids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbFolderVids.IsWebBrowserContextMenuEnabled = False
        Me.wbFolderVids.Location = New System.Drawing.Point(0, 0)
        Me.wbFolderVids.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbFolderVids.Name = "wbFolderVids"
        Me.wbFolderVids.ScriptErrorsSuppressed = True
        Me.wbFolderVids.Size = New System.Drawing.Size(200, 300)
        Me.wbFolderVids.TabIndex = 0
        '
        'pnlFolderVids
        '
        Me.pnlFolderVids.Controls.Add(Me.wbFolderVids)
        Me.pnlFolderVids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFolderVids.Location = New System.Drawing.Point(0, 30)
        Me.pnlFolderVids.Name = "pnlFolderVids"
        Me.pnlFolderVids.Size = New System.Drawing.Size(200, 300)
        Me.pnlFolderVids.TabIndex = 1
        '
        'lblTagSearchJoinVids
        '
        Me.lblTagSearchJoinVids.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTagSearchJoinVids.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTagSearchJoinVids.Location = New System.Drawing.Point(0, 0)
        Me.lblTagSearchJoinVids.Name = "lblTagSearchJoinVids"
        Me.lblTagSearchJoinVids.Size = New System.Drawing.Size(26, 30)
        Me.lblTagSearchJoinVids.TabIndex = 0
        Me.lblTagSearchJoinVids.Text = "ALL"
        Me.lblTagSearchJoinVids.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(5, 30)
        Me.Panel4.TabIndex = 1
        '
        'chkShowVideoTagPanelHoverThumbnails
        '
        Me.chkShowVideoTagPanelHoverThumbnails.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkShowVideoTagPanelHoverThumbnails.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkShowVideoTagPanelHoverThumbnails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowVideoTagPanelHoverThumbnails.Location = New System.Drawing.Point(0, 0)
        Me.chkShowVideoTagPanelHoverThumbnails.Name = "chkShowVideoTagPanelHoverThumbnails"
        Me.chkShowVideoTagPanelHoverThumbnails.Size = New System.Drawing.Size(18, 30)
        Me.chkShowVideoTagPanelHoverThumbnails.TabIndex = 2
        Me.chkShowVideoTagPanelHoverThumbnails.Text = ""
        Me.chkShowVideoTagPanelHoverThumbnails.UseVisualStyleBackColor = False
        '
        'pnlSpacer3
        '
        Me.pnlSpacer3.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer3.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer3.Name = "pnlSpacer3"
        Me.pnlSpacer3.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer3.TabIndex = 3
        '
        'rbVidTagsSearch
        '
        Me.rbVidTagsSearch.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbVidTagsSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.rbVidTagsSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVidTagsSearch.Location = New System.Drawing.Point(0, 0)
        Me.rbVidTagsSearch.Name = "rbVidTagsSearch"
        Me.rbVidTagsSearch.Size = New System.Drawing.Size(18, 30)
        Me.rbVidTagsSearch.TabIndex = 4
        Me.rbVidTagsSearch.Text = ""
        Me.rbVidTagsSearch.UseVisualStyleBackColor = False
        '
        'rbVidTagsAssign
        '
        Me.rbVidTagsAssign.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbVidTagsAssign.Dock = System.Windows.Forms.DockStyle.Right
        Me.rbVidTagsAssign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbVidTagsAssign.Location = New System.Drawing.Point(0, 0)
        Me.rbVidTagsAssign.Name = "rbVidTagsAssign"
        Me.rbVidTagsAssign.Size = New System.Drawing.Size(18, 30)
        Me.rbVidTagsAssign.TabIndex = 5
        Me.rbVidTagsAssign.Text = ""
        Me.rbVidTagsAssign.UseVisualStyleBackColor = False
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer1.TabIndex = 6
        '
        'pbVidTagsHeaderOptions
        '
        Me.pbVidTagsHeaderOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbVidTagsHeaderOptions.Location = New System.Drawing.Point(0, 0)
        Me.pbVidTagsHeaderOptions.Name = "pbVidTagsHeaderOptions"
        Me.pbVidTagsHeaderOptions.Size = New System.Drawing.Size(18, 30)
        Me.pbVidTagsHeaderOptions.TabIndex = 7
        '
        'pnlSpacer2
        '
        Me.pnlSpacer2.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer2.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer2.Name = "pnlSpacer2"
        Me.pnlSpacer2.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer2.TabIndex = 8
        '
        'lblVidTagsHeaderEC
        '
        Me.lblVidTagsHeaderEC.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblVidTagsHeaderEC.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVidTagsHeaderEC.Location = New System.Drawing.Point(0, 0)
        Me.lblVidTagsHeaderEC.Name = "lblVidTagsHeaderEC"
        Me.lblVidTagsHeaderEC.Size = New System.Drawing.Size(20, 30)
        Me.lblVidTagsHeaderEC.TabIndex = 9
        '
        'pnlVidTagsHeader
        '
        Me.pnlVidTagsHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlVidTagsHeader.Controls.Add(Me.lblTagSearchJoinVids)
        Me.pnlVidTagsHeader.Controls.Add(Me.Panel4)
        Me.pnlVidTagsHeader.Controls.Add(Me.chkShowVideoTagPanelHoverThumbnails)
        Me.pnlVidTagsHeader.Controls.Add(Me.pnlSpacer3)
        Me.pnlVidTagsHeader.Controls.Add(Me.rbVidTagsSearch)
        Me.pnlVidTagsHeader.Controls.Add(Me.rbVidTagsAssign)
        Me.pnlVidTagsHeader.Controls.Add(Me.pnlSpacer1)
        Me.pnlVidTagsHeader.Controls.Add(Me.pbVidTagsHeaderOptions)
        Me.pnlVidTagsHeader.Controls.Add(Me.pnlSpacer2)
        Me.pnlVidTagsHeader.Controls.Add(Me.lblVidTagsHeaderEC)
        Me.pnlVidTagsHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVidTagsHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlVidTagsHeader.Name = "pnlVidTagsHeader"
        Me.pnlVidTagsHeader.Size = New System.Drawing.Size(200, 30)
        Me.pnlVidTagsHeader.TabIndex = 0
        Me.pnlVidTagsHeader.Tag = "Tags"
        '
        'wbTagsVids
        '
        Me.wbTagsVids.AllowWebBrowserDrop = False
        Me.wbTagsVids.ContextMenuStrip = Me.FolderPopUpMenu
        Me.wbTagsVids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTagsVids.IsWebBrowserContextMenuEnabled = False
        Me.wbTagsVids.Location = New System.Drawing.Point(0, 0)
        Me.wbTagsVids.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTagsVids.Name = "wbTagsVids"
        Me.wbTagsVids.ScriptErrorsSuppressed = True
        Me.wbTagsVids.Size = New System.Drawing.Size(200, 300)
        Me.wbTagsVids.TabIndex = 0
        '
        'pnlTagsVids
        '
        Me.pnlTagsVids.Controls.Add(Me.wbTagsVids)
        Me.pnlTagsVids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTagsVids.Location = New System.Drawing.Point(0, 30)
        Me.pnlTagsVids.Name = "pnlTagsVids"
        Me.pnlTagsVids.Size = New System.Drawing.Size(200, 300)
        Me.pnlTagsVids.TabIndex = 1
        '
        'splitVideoFolderTags
        '
        Me.splitVideoFolderTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitVideoFolderTags.Location = New System.Drawing.Point(0, 0)
        Me.splitVideoFolderTags.Name = "splitVideoFolderTags"
        Me.splitVideoFolderTags.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.splitVideoFolderTags.Size = New System.Drawing.Size(200, 708)
        Me.splitVideoFolderTags.SplitterDistance = 354
        Me.splitVideoFolderTags.TabIndex = 0
        '
        'splitVideoFolderTags.Panel1
        '
        Me.splitVideoFolderTags.Panel1.Controls.Add(Me.pnlFolderVids)
        Me.splitVideoFolderTags.Panel1.Controls.Add(Me.pnlVidFoldersHeader)
        '
        'splitVideoFolderTags.Panel2
        '
        Me.splitVideoFolderTags.Panel2.Controls.Add(Me.pnlTagsVids)
        Me.splitVideoFolderTags.Panel2.Controls.Add(Me.pnlVidTagsHeader)
        '
        'lblVideoLeftPanel
        '
        Me.lblVideoLeftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVideoLeftPanel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVideoLeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.lblVideoLeftPanel.Name = "lblVideoLeftPanel"
        Me.lblVideoLeftPanel.Size = New System.Drawing.Size(30, 30)
        Me.lblVideoLeftPanel.TabIndex = 0
        '
        'pnlVideoLeftHeader
        '
        Me.pnlVideoLeftHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlVideoLeftHeader.Controls.Add(Me.lblVideoLeftPanel)
        Me.pnlVideoLeftHeader.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlVideoLeftHeader.Location = New System.Drawing.Point(200, 0)
        Me.pnlVideoLeftHeader.Name = "pnlVideoLeftHeader"
        Me.pnlVideoLeftHeader.Size = New System.Drawing.Size(30, 708)
        Me.pnlVideoLeftHeader.TabIndex = 0
        '
        'optVidOptions1
        '
        Me.optVidOptions1.AutoSize = True
        Me.optVidOptions1.Location = New System.Drawing.Point(4, 4)
        Me.optVidOptions1.Name = "optVidOptions1"
        Me.optVidOptions1.Size = New System.Drawing.Size(81, 17)
        Me.optVidOptions1.TabIndex = 0
        Me.optVidOptions1.Text = "All videos"
        Me.optVidOptions1.UseVisualStyleBackColor = True
        Me.optVidOptions1.Visible = False
        '
        'optVidOptions2
        '
        Me.optVidOptions2.AutoSize = True
        Me.optVidOptions2.Location = New System.Drawing.Point(89, 4)
        Me.optVidOptions2.Name = "optVidOptions2"
        Me.optVidOptions2.Size = New System.Drawing.Size(74, 17)
        Me.optVidOptions2.TabIndex = 1
        Me.optVidOptions2.Text = "Favorites"
        Me.optVidOptions2.UseVisualStyleBackColor = True
        Me.optVidOptions2.Visible = False
        '
        'optVidOptions3
        '
        Me.optVidOptions3.AutoSize = True
        Me.optVidOptions3.Location = New System.Drawing.Point(167, 4)
        Me.optVidOptions3.Name = "optVidOptions3"
        Me.optVidOptions3.Size = New System.Drawing.Size(120, 17)
        Me.optVidOptions3.TabIndex = 2
        Me.optVidOptions3.Text = "Recently watched"
        Me.optVidOptions3.UseVisualStyleBackColor = True
        Me.optVidOptions3.Visible = False
        '
        'optVidOptions4
        '
        Me.optVidOptions4.AutoSize = True
        Me.optVidOptions4.Location = New System.Drawing.Point(291, 4)
        Me.optVidOptions4.Name = "optVidOptions4"
        Me.optVidOptions4.Size = New System.Drawing.Size(87, 17)
        Me.optVidOptions4.TabIndex = 3
        Me.optVidOptions4.Text = "Most viewed"
        Me.optVidOptions4.UseVisualStyleBackColor = True
        Me.optVidOptions4.Visible = False
        '
        'optVidOptions5
        '
        Me.optVidOptions5.AutoSize = True
        Me.optVidOptions5.Location = New System.Drawing.Point(382, 4)
        Me.optVidOptions5.Name = "optVidOptions5"
        Me.optVidOptions5.Size = New System.Drawing.Size(87, 17)
        Me.optVidOptions5.TabIndex = 4
        Me.optVidOptions5.Text = "Watch later"
        Me.optVidOptions5.UseVisualStyleBackColor = True
        Me.optVidOptions5.Visible = False
        '
        'optVidOptions6
        '
        Me.optVidOptions6.AutoSize = True
        Me.optVidOptions6.Location = New System.Drawing.Point(473, 4)
        Me.optVidOptions6.Name = "optVidOptions6"
        Me.optVidOptions6.Size = New System.Drawing.Size(81, 17)
        Me.optVidOptions6.TabIndex = 5
        Me.optVidOptions6.Text = "Categories"
        Me.optVidOptions6.UseVisualStyleBackColor = True
        Me.optVidOptions6.Visible = False
        '
        'optVidOptions7
        '
        Me.optVidOptions7.AutoSize = True
        Me.optVidOptions7.Location = New System.Drawing.Point(558, 4)
        Me.optVidOptions7.Name = "optVidOptions7"
        Me.optVidOptions7.Size = New System.Drawing.Size(61, 17)
        Me.optVidOptions7.TabIndex = 6
        Me.optVidOptions7.Text = "Folders"
        Me.optVidOptions7.UseVisualStyleBackColor = True
        Me.optVidOptions7.Visible = False
        '
        'lblDockedMovieName
        '
        Me.lblDockedMovieName.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDockedMovieName.Location = New System.Drawing.Point(0, 0)
        Me.lblDockedMovieName.Name = "lblDockedMovieName"
        Me.lblDockedMovieName.Size = New System.Drawing.Size(1034, 26)
        Me.lblDockedMovieName.TabIndex = 7
        Me.lblDockedMovieName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDockedMovieName.Visible = False
        '
        'swipeVideoWeb
        '
        Me.swipeVideoWeb.Location = New System.Drawing.Point(0, 0)
        Me.swipeVideoWeb.Name = "swipeVideoWeb"
        Me.swipeVideoWeb.Size = New System.Drawing.Size(100, 50)
        Me.swipeVideoWeb.TabIndex = 8
        Me.swipeVideoWeb.TabStop = False
        Me.swipeVideoWeb.Visible = False
        '
        'pnlVideoFolderDragDropTarget
        '
        Me.pnlVideoFolderDragDropTarget.AllowDrop = True
        Me.pnlVideoFolderDragDropTarget.BackColor = System.Drawing.Color.Transparent
        Me.pnlVideoFolderDragDropTarget.Location = New System.Drawing.Point(40, 40)
        Me.pnlVideoFolderDragDropTarget.Name = "pnlVideoFolderDragDropTarget"
        Me.pnlVideoFolderDragDropTarget.Size = New System.Drawing.Size(200, 150)
        Me.pnlVideoFolderDragDropTarget.TabIndex = 9
        Me.pnlVideoFolderDragDropTarget.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowWebBrowserDrop = False
        Me.WebBrowser1.ContextMenuStrip = Me.PopupMenu1
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(1004, 708)
        Me.WebBrowser1.TabIndex = 10
        '
        'WebBrowser3
        '
        Me.WebBrowser3.AllowWebBrowserDrop = False
        Me.WebBrowser3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser3.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser3.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser3.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser3.Name = "WebBrowser3"
        Me.WebBrowser3.ScriptErrorsSuppressed = True
        Me.WebBrowser3.Size = New System.Drawing.Size(1004, 708)
        Me.WebBrowser3.TabIndex = 11
        Me.WebBrowser3.Visible = False
        '
        'pnlVideoWeb
        '
        Me.pnlVideoWeb.Controls.Add(Me.swipeVideoWeb)
        Me.pnlVideoWeb.Controls.Add(Me.pnlVideoFolderDragDropTarget)
        Me.pnlVideoWeb.Controls.Add(Me.optVidOptions1)
        Me.pnlVideoWeb.Controls.Add(Me.optVidOptions2)
        Me.pnlVideoWeb.Controls.Add(Me.optVidOptions3)
        Me.pnlVideoWeb.Controls.Add(Me.optVidOptions4)
        Me.pnlVideoWeb.Controls.Add(Me.optVidOptions5)
        Me.pnlVideoWeb.Controls.Add(Me.optVidOptions6)
        Me.pnlVideoWeb.Controls.Add(Me.optVidOptions7)
        Me.pnlVideoWeb.Controls.Add(Me.WebBrowser3)
        Me.pnlVideoWeb.Controls.Add(Me.WebBrowser1)
        Me.pnlVideoWeb.Controls.Add(Me.lblDockedMovieName)
        Me.pnlVideoWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoWeb.Location = New System.Drawing.Point(0, 0)
        Me.pnlVideoWeb.Name = "pnlVideoWeb"
        Me.pnlVideoWeb.Size = New System.Drawing.Size(1004, 708)
        Me.pnlVideoWeb.TabIndex = 0
        '
        'lblVidScenesHeaderEC
        '
        Me.lblVidScenesHeaderEC.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVidScenesHeaderEC.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblVidScenesHeaderEC.Location = New System.Drawing.Point(0, 0)
        Me.lblVidScenesHeaderEC.Name = "lblVidScenesHeaderEC"
        Me.lblVidScenesHeaderEC.Size = New System.Drawing.Size(30, 30)
        Me.lblVidScenesHeaderEC.TabIndex = 0
        '
        'pbVidScenesHeaderOptions
        '
        Me.pbVidScenesHeaderOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbVidScenesHeaderOptions.Location = New System.Drawing.Point(0, 678)
        Me.pbVidScenesHeaderOptions.Name = "pbVidScenesHeaderOptions"
        Me.pbVidScenesHeaderOptions.Size = New System.Drawing.Size(30, 30)
        Me.pbVidScenesHeaderOptions.TabIndex = 1
        '
        'pnlVidScenesHeader
        '
        Me.pnlVidScenesHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlVidScenesHeader.Controls.Add(Me.pbVidScenesHeaderOptions)
        Me.pnlVidScenesHeader.Controls.Add(Me.lblVidScenesHeaderEC)
        Me.pnlVidScenesHeader.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlVidScenesHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlVidScenesHeader.Name = "pnlVidScenesHeader"
        Me.pnlVidScenesHeader.Size = New System.Drawing.Size(30, 708)
        Me.pnlVidScenesHeader.TabIndex = 0
        '
        'pbVidScenesHeaderRefresh
        '
        Me.pbVidScenesHeaderRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbVidScenesHeaderRefresh.Location = New System.Drawing.Point(0, 0)
        Me.pbVidScenesHeaderRefresh.Name = "pbVidScenesHeaderRefresh"
        Me.pbVidScenesHeaderRefresh.Size = New System.Drawing.Size(22, 30)
        Me.pbVidScenesHeaderRefresh.TabIndex = 0
        '
        'pnlSpacer9
        '
        Me.pnlSpacer9.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer9.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer9.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer9.Name = "pnlSpacer9"
        Me.pnlSpacer9.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer9.TabIndex = 1
        '
        'pnlVidScenesTopHeader
        '
        Me.pnlVidScenesTopHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlVidScenesTopHeader.Controls.Add(Me.pbVidScenesHeaderRefresh)
        Me.pnlVidScenesTopHeader.Controls.Add(Me.pnlSpacer9)
        Me.pnlVidScenesTopHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVidScenesTopHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlVidScenesTopHeader.Name = "pnlVidScenesTopHeader"
        Me.pnlVidScenesTopHeader.Size = New System.Drawing.Size(270, 30)
        Me.pnlVidScenesTopHeader.TabIndex = 0
        '
        'wbVideoScenes
        '
        Me.wbVideoScenes.AllowWebBrowserDrop = False
        Me.wbVideoScenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbVideoScenes.IsWebBrowserContextMenuEnabled = False
        Me.wbVideoScenes.Location = New System.Drawing.Point(0, 0)
        Me.wbVideoScenes.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbVideoScenes.Name = "wbVideoScenes"
        Me.wbVideoScenes.ScriptErrorsSuppressed = True
        Me.wbVideoScenes.Size = New System.Drawing.Size(270, 678)
        Me.wbVideoScenes.TabIndex = 1
        '
        'pnlVideoScenes
        '
        Me.pnlVideoScenes.Controls.Add(Me.wbVideoScenes)
        Me.pnlVideoScenes.Controls.Add(Me.pnlVidScenesTopHeader)
        Me.pnlVideoScenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoScenes.Location = New System.Drawing.Point(30, 0)
        Me.pnlVideoScenes.Name = "pnlVideoScenes"
        Me.pnlVideoScenes.Size = New System.Drawing.Size(270, 708)
        Me.pnlVideoScenes.TabIndex = 1
        '
        'wbICB
        '
        Me.wbICB.AllowWebBrowserDrop = False
        Me.wbICB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbICB.IsWebBrowserContextMenuEnabled = False
        Me.wbICB.Location = New System.Drawing.Point(0, 0)
        Me.wbICB.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbICB.Name = "wbICB"
        Me.wbICB.ScriptErrorsSuppressed = True
        Me.wbICB.Size = New System.Drawing.Size(300, 100)
        Me.wbICB.TabIndex = 0
        '
        'splitScenesICB
        '
        Me.splitScenesICB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitScenesICB.Location = New System.Drawing.Point(0, 0)
        Me.splitScenesICB.Name = "splitScenesICB"
        Me.splitScenesICB.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.splitScenesICB.Panel2Collapsed = True
        Me.splitScenesICB.Size = New System.Drawing.Size(300, 708)
        Me.splitScenesICB.SplitterDistance = 608
        Me.splitScenesICB.TabIndex = 1
        '
        'splitScenesICB.Panel1
        '
        Me.splitScenesICB.Panel1.Controls.Add(Me.pnlVideoScenes)
        Me.splitScenesICB.Panel1.Controls.Add(Me.pnlVidScenesHeader)
        '
        'splitScenesICB.Panel2
        '
        Me.splitScenesICB.Panel2.Controls.Add(Me.wbICB)
        '
        'splitVideoWeb
        '
        Me.splitVideoWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitVideoWeb.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitVideoWeb.Location = New System.Drawing.Point(0, 0)
        Me.splitVideoWeb.Name = "splitVideoWeb"
        Me.splitVideoWeb.Size = New System.Drawing.Size(1034, 708)
        Me.splitVideoWeb.SplitterDistance = 1000
        Me.splitVideoWeb.TabIndex = 2
        '
        'splitVideoWeb.Panel1
        '
        Me.splitVideoWeb.Panel1.Controls.Add(Me.pnlVideoWeb)
        '
        'splitVideoWeb.Panel2
        '
        Me.splitVideoWeb.Panel2.Controls.Add(Me.splitScenesICB)
        '
        'lstWebQ
        '
        Me.lstWebQ.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstWebQ.FormattingEnabled = True
        Me.lstWebQ.Location = New System.Drawing.Point(0, 0)
        Me.lstWebQ.Name = "lstWebQ"
        Me.lstWebQ.Size = New System.Drawing.Size(1034, 96)
        Me.lstWebQ.TabIndex = 0
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Panel2Collapsed = True
        Me.SplitContainer1.Size = New System.Drawing.Size(1034, 708)
        Me.SplitContainer1.SplitterDistance = 608
        Me.SplitContainer1.TabIndex = 3
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.splitVideoWeb)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstWebQ)
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Size = New System.Drawing.Size(1268, 708)
        Me.SplitContainer3.SplitterDistance = 230
        Me.SplitContainer3.TabIndex = 4
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.splitVideoFolderTags)
        Me.SplitContainer3.Panel1.Controls.Add(Me.pnlVideoLeftHeader)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer1)
        '
        'MoviePanel
        '
        Me.MoviePanel.Controls.Add(Me.SplitContainer3)
        Me.MoviePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MoviePanel.Location = New System.Drawing.Point(0, 0)
        Me.MoviePanel.Name = "MoviePanel"
        Me.MoviePanel.Size = New System.Drawing.Size(1268, 708)
        Me.MoviePanel.TabIndex = 0
        '
        'pnlSpacer11
        '
        Me.pnlSpacer11.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer11.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer11.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer11.Name = "pnlSpacer11"
        Me.pnlSpacer11.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer11.TabIndex = 0
        '
        'pbPicFoldersHeaderOptions
        '
        Me.pbPicFoldersHeaderOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbPicFoldersHeaderOptions.Location = New System.Drawing.Point(0, 0)
        Me.pbPicFoldersHeaderOptions.Name = "pbPicFoldersHeaderOptions"
        Me.pbPicFoldersHeaderOptions.Size = New System.Drawing.Size(18, 30)
        Me.pbPicFoldersHeaderOptions.TabIndex = 1
        '
        'pnlSpacer8
        '
        Me.pnlSpacer8.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer8.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer8.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer8.Name = "pnlSpacer8"
        Me.pnlSpacer8.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer8.TabIndex = 2
        '
        'lblPicFoldersHeaderEC
        '
        Me.lblPicFoldersHeaderEC.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPicFoldersHeaderEC.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPicFoldersHeaderEC.Location = New System.Drawing.Point(0, 0)
        Me.lblPicFoldersHeaderEC.Name = "lblPicFoldersHeaderEC"
        Me.lblPicFoldersHeaderEC.Size = New System.Drawing.Size(20, 30)
        Me.lblPicFoldersHeaderEC.TabIndex = 3
        '
        'pnlPicFoldersHeader
        '
        Me.pnlPicFoldersHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlPicFoldersHeader.Controls.Add(Me.pnlSpacer11)
        Me.pnlPicFoldersHeader.Controls.Add(Me.pbPicFoldersHeaderOptions)
        Me.pnlPicFoldersHeader.Controls.Add(Me.pnlSpacer8)
        Me.pnlPicFoldersHeader.Controls.Add(Me.lblPicFoldersHeaderEC)
        Me.pnlPicFoldersHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPicFoldersHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlPicFoldersHeader.Name = "pnlPicFoldersHeader"
        Me.pnlPicFoldersHeader.Size = New System.Drawing.Size(200, 30)
        Me.pnlPicFoldersHeader.TabIndex = 0
        Me.pnlPicFoldersHeader.Tag = "Image Library"
        '
        'wbFolderPics
        '
        Me.wbFolderPics.AllowWebBrowserDrop = False
        Me.wbFolderPics.ContextMenuStrip = Me.FolderPopUpMenu
        Me.wbFolderPics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbFolderPics.IsWebBrowserContextMenuEnabled = False
        Me.wbFolderPics.Location = New System.Drawing.Point(0, 0)
        Me.wbFolderPics.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbFolderPics.Name = "wbFolderPics"
        Me.wbFolderPics.ScriptErrorsSuppressed = True
        Me.wbFolderPics.Size = New System.Drawing.Size(200, 300)
        Me.wbFolderPics.TabIndex = 0
        '
        'pnlFolderPics
        '
        Me.pnlFolderPics.Controls.Add(Me.wbFolderPics)
        Me.pnlFolderPics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFolderPics.Location = New System.Drawing.Point(0, 30)
        Me.pnlFolderPics.Name = "pnlFolderPics"
        Me.pnlFolderPics.Size = New System.Drawing.Size(200, 300)
        Me.pnlFolderPics.TabIndex = 1
        '
        'lblTagSearchJoinPics
        '
        Me.lblTagSearchJoinPics.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblTagSearchJoinPics.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblTagSearchJoinPics.Location = New System.Drawing.Point(0, 0)
        Me.lblTagSearchJoinPics.Name = "lblTagSearchJoinPics"
        Me.lblTagSearchJoinPics.Size = New System.Drawing.Size(26, 30)
        Me.lblTagSearchJoinPics.TabIndex = 0
        Me.lblTagSearchJoinPics.Text = "ALL"
        Me.lblTagSearchJoinPics.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(5, 30)
        Me.Panel1.TabIndex = 1
        '
        'chkShowImageTagPanelHoverThumbnails
        '
        Me.chkShowImageTagPanelHoverThumbnails.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkShowImageTagPanelHoverThumbnails.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkShowImageTagPanelHoverThumbnails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowImageTagPanelHoverThumbnails.Location = New System.Drawing.Point(0, 0)
        Me.chkShowImageTagPanelHoverThumbnails.Name = "chkShowImageTagPanelHoverThumbnails"
        Me.chkShowImageTagPanelHoverThumbnails.Size = New System.Drawing.Size(18, 30)
        Me.chkShowImageTagPanelHoverThumbnails.TabIndex = 2
        Me.chkShowImageTagPanelHoverThumbnails.Text = ""
        Me.chkShowImageTagPanelHoverThumbnails.UseVisualStyleBackColor = False
        '
        'pnlSpacer4
        '
        Me.pnlSpacer4.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer4.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer4.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer4.Name = "pnlSpacer4"
        Me.pnlSpacer4.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer4.TabIndex = 3
        '
        'rbPicTagsSearch
        '
        Me.rbPicTagsSearch.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbPicTagsSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.rbPicTagsSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbPicTagsSearch.Location = New System.Drawing.Point(0, 0)
        Me.rbPicTagsSearch.Name = "rbPicTagsSearch"
        Me.rbPicTagsSearch.Size = New System.Drawing.Size(18, 30)
        Me.rbPicTagsSearch.TabIndex = 4
        Me.rbPicTagsSearch.Text = ""
        Me.rbPicTagsSearch.UseVisualStyleBackColor = False
        '
        'rbPicTagsAssign
        '
        Me.rbPicTagsAssign.Appearance = System.Windows.Forms.Appearance.Button
        Me.rbPicTagsAssign.Dock = System.Windows.Forms.DockStyle.Right
        Me.rbPicTagsAssign.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbPicTagsAssign.Location = New System.Drawing.Point(0, 0)
        Me.rbPicTagsAssign.Name = "rbPicTagsAssign"
        Me.rbPicTagsAssign.Size = New System.Drawing.Size(18, 30)
        Me.rbPicTagsAssign.TabIndex = 5
        Me.rbPicTagsAssign.Text = ""
        Me.rbPicTagsAssign.UseVisualStyleBackColor = False
        '
        'pnlSpacer6
        '
        Me.pnlSpacer6.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer6.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer6.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer6.Name = "pnlSpacer6"
        Me.pnlSpacer6.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer6.TabIndex = 6
        '
        'pbPicTagsHeaderOptions
        '
        Me.pbPicTagsHeaderOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbPicTagsHeaderOptions.Location = New System.Drawing.Point(0, 0)
        Me.pbPicTagsHeaderOptions.Name = "pbPicTagsHeaderOptions"
        Me.pbPicTagsHeaderOptions.Size = New System.Drawing.Size(18, 30)
        Me.pbPicTagsHeaderOptions.TabIndex = 7
        '
        'pnlSpacer5
        '
        Me.pnlSpacer5.BackColor = System.Drawing.Color.Transparent
        Me.pnlSpacer5.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer5.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer5.Name = "pnlSpacer5"
        Me.pnlSpacer5.Size = New System.Drawing.Size(5, 30)
        Me.pnlSpacer5.TabIndex = 8
        '
        'lblPicTagsHeaderEC
        '
        Me.lblPicTagsHeaderEC.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPicTagsHeaderEC.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPicTagsHeaderEC.Location = New System.Drawing.Point(0, 0)
        Me.lblPicTagsHeaderEC.Name = "lblPicTagsHeaderEC"
        Me.lblPicTagsHeaderEC.Size = New System.Drawing.Size(20, 30)
        Me.lblPicTagsHeaderEC.TabIndex = 9
        '
        'pnlPicTagsHeader
        '
        Me.pnlPicTagsHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlPicTagsHeader.Controls.Add(Me.lblTagSearchJoinPics)
        Me.pnlPicTagsHeader.Controls.Add(Me.Panel1)
        Me.pnlPicTagsHeader.Controls.Add(Me.chkShowImageTagPanelHoverThumbnails)
        Me.pnlPicTagsHeader.Controls.Add(Me.pnlSpacer4)
        Me.pnlPicTagsHeader.Controls.Add(Me.rbPicTagsSearch)
        Me.pnlPicTagsHeader.Controls.Add(Me.rbPicTagsAssign)
        Me.pnlPicTagsHeader.Controls.Add(Me.pnlSpacer6)
        Me.pnlPicTagsHeader.Controls.Add(Me.pbPicTagsHeaderOptions)
        Me.pnlPicTagsHeader.Controls.Add(Me.pnlSpacer5)
        Me.pnlPicTagsHeader.Controls.Add(Me.lblPicTagsHeaderEC)
        Me.pnlPicTagsHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPicTagsHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlPicTagsHeader.Name = "pnlPicTagsHeader"
        Me.pnlPicTagsHeader.Size = New System.Drawing.Size(200, 30)
        Me.pnlPicTagsHeader.TabIndex = 0
        Me.pnlPicTagsHeader.Tag = "Tags"
        '
        'wbTagsPics
        '
        Me.wbTagsPics.AllowWebBrowserDrop = False
        Me.wbTagsPics.ContextMenuStrip = Me.FolderPopUpMenu
        Me.wbTagsPics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTagsPics.IsWebBrowserContextMenuEnabled = False
        Me.wbTagsPics.Location = New System.Drawing.Point(0, 0)
        Me.wbTagsPics.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTagsPics.Name = "wbTagsPics"
        Me.wbTagsPics.ScriptErrorsSuppressed = True
        Me.wbTagsPics.Size = New System.Drawing.Size(200, 300)
        Me.wbTagsPics.TabIndex = 0
        '
        'pnlTagsPics
        '
        Me.pnlTagsPics.Controls.Add(Me.wbTagsPics)
        Me.pnlTagsPics.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTagsPics.Location = New System.Drawing.Point(0, 30)
        Me.pnlTagsPics.Name = "pnlTagsPics"
        Me.pnlTagsPics.Size = New System.Drawing.Size(200, 300)
        Me.pnlTagsPics.TabIndex = 1
        '
        'splitPictureFolderTags
        '
        Me.splitPictureFolderTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitPictureFolderTags.Location = New System.Drawing.Point(0, 0)
        Me.splitPictureFolderTags.Name = "splitPictureFolderTags"
        Me.splitPictureFolderTags.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.splitPictureFolderTags.Size = New System.Drawing.Size(200, 708)
        Me.splitPictureFolderTags.SplitterDistance = 354
        Me.splitPictureFolderTags.TabIndex = 5
        '
        'splitPictureFolderTags.Panel1
        '
        Me.splitPictureFolderTags.Panel1.Controls.Add(Me.pnlFolderPics)
        Me.splitPictureFolderTags.Panel1.Controls.Add(Me.pnlPicFoldersHeader)
        '
        'splitPictureFolderTags.Panel2
        '
        Me.splitPictureFolderTags.Panel2.Controls.Add(Me.pnlTagsPics)
        Me.splitPictureFolderTags.Panel2.Controls.Add(Me.pnlPicTagsHeader)
        '
        'lblPictureLeftPanel
        '
        Me.lblPictureLeftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPictureLeftPanel.ImageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblPictureLeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.lblPictureLeftPanel.Name = "lblPictureLeftPanel"
        Me.lblPictureLeftPanel.Size = New System.Drawing.Size(30, 30)
        Me.lblPictureLeftPanel.TabIndex = 0
        '
        'pnlPictureLeftHeader
        '
        Me.pnlPictureLeftHeader.BackColor = System.Drawing.Color.SteelBlue
        Me.pnlPictureLeftHeader.Controls.Add(Me.lblPictureLeftPanel)
        Me.pnlPictureLeftHeader.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPictureLeftHeader.Location = New System.Drawing.Point(200, 0)
        Me.pnlPictureLeftHeader.Name = "pnlPictureLeftHeader"
        Me.pnlPictureLeftHeader.Size = New System.Drawing.Size(30, 708)
        Me.pnlPictureLeftHeader.TabIndex = 0
        '
        'swipeImageWeb
        '
        Me.swipeImageWeb.Location = New System.Drawing.Point(0, 0)
        Me.swipeImageWeb.Name = "swipeImageWeb"
        Me.swipeImageWeb.Size = New System.Drawing.Size(100, 50)
        Me.swipeImageWeb.TabIndex = 0
        Me.swipeImageWeb.TabStop = False
        Me.swipeImageWeb.Visible = False
        '
        'pnlImageFolderDragDropTarget
        '
        Me.pnlImageFolderDragDropTarget.AllowDrop = True
        Me.pnlImageFolderDragDropTarget.BackColor = System.Drawing.Color.Transparent
        Me.pnlImageFolderDragDropTarget.Location = New System.Drawing.Point(40, 40)
        Me.pnlImageFolderDragDropTarget.Name = "pnlImageFolderDragDropTarget"
        Me.pnlImageFolderDragDropTarget.Size = New System.Drawing.Size(200, 150)
        Me.pnlImageFolderDragDropTarget.TabIndex = 1
        Me.pnlImageFolderDragDropTarget.Visible = False
        '
        'WebBrowser2
        '
        Me.WebBrowser2.AllowWebBrowserDrop = False
        Me.WebBrowser2.ContextMenuStrip = Me.PopupMenuPictures
        Me.WebBrowser2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser2.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser2.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser2.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser2.Name = "WebBrowser2"
        Me.WebBrowser2.ScriptErrorsSuppressed = True
        Me.WebBrowser2.Size = New System.Drawing.Size(1034, 708)
        Me.WebBrowser2.TabIndex = 2
        '
        'pnlPictureWeb
        '
        Me.pnlPictureWeb.Controls.Add(Me.swipeImageWeb)
        Me.pnlPictureWeb.Controls.Add(Me.pnlImageFolderDragDropTarget)
        Me.pnlPictureWeb.Controls.Add(Me.WebBrowser2)
        Me.pnlPictureWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPictureWeb.Location = New System.Drawing.Point(0, 0)
        Me.pnlPictureWeb.Name = "pnlPictureWeb"
        Me.pnlPictureWeb.Size = New System.Drawing.Size(1034, 708)
        Me.pnlPictureWeb.TabIndex = 0
        '
        'SplitContainerPictures
        '
        Me.SplitContainerPictures.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerPictures.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerPictures.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerPictures.Name = "SplitContainerPictures"
        Me.SplitContainerPictures.Size = New System.Drawing.Size(1268, 708)
        Me.SplitContainerPictures.SplitterDistance = 230
        Me.SplitContainerPictures.TabIndex = 6
        '
        'SplitContainerPictures.Panel1
        '
        Me.SplitContainerPictures.Panel1.Controls.Add(Me.splitPictureFolderTags)
        Me.SplitContainerPictures.Panel1.Controls.Add(Me.pnlPictureLeftHeader)
        '
        'SplitContainerPictures.Panel2
        '
        Me.SplitContainerPictures.Panel2.Controls.Add(Me.pnlPictureWeb)
        '
        'PicturePanel
        '
        Me.PicturePanel.Controls.Add(Me.SplitContainerPictures)
        Me.PicturePanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PicturePanel.Location = New System.Drawing.Point(0, 0)
        Me.PicturePanel.Name = "PicturePanel"
        Me.PicturePanel.Size = New System.Drawing.Size(1268, 708)
        Me.PicturePanel.TabIndex = 1
        '
        'Panel2
        '
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(10, 10)
        Me.Panel2.TabIndex = 2
        Me.Panel2.Visible = False
        '
        'pnlBackFill
        '
        Me.pnlBackFill.Controls.Add(Me.MoviePanel)
        Me.pnlBackFill.Controls.Add(Me.PicturePanel)
        Me.pnlBackFill.Controls.Add(Me.Panel2)
        Me.pnlBackFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackFill.Location = New System.Drawing.Point(6, 62)
        Me.pnlBackFill.Name = "pnlBackFill"
        Me.pnlBackFill.Size = New System.Drawing.Size(1268, 708)
        Me.pnlBackFill.TabIndex = 0
        '
        'ToolTip1
        '
        '
        'Timer1
        '
        Me.Timer1.Interval = 100
        '
        'Timer2
        '
        Me.Timer2.Interval = 1000
        '
        'Timer3
        '
        Me.Timer3.Interval = 100
        '
        'tmrSlideshow
        '
        Me.tmrSlideshow.Interval = 100
        '
        'tmrRefreshMovies
        '
        Me.tmrRefreshMovies.Interval = 100
        '
        'tmrNavImages
        '
        Me.tmrNavImages.Interval = 100
        '
        'tmrNavMovies
        '
        Me.tmrNavMovies.Interval = 100
        '
        'tmrMenuCommand
        '
        Me.tmrMenuCommand.Interval = 100
        '
        'tmrOpenURL
        '
        Me.tmrOpenURL.Interval = 100
        '
        'tmrChangeThumbnailSize
        '
        Me.tmrChangeThumbnailSize.Interval = 500
        '
        'SaveFileDialog1
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = ""
        '
        'OFDSelectMedia
        '
        Me.OFDSelectMedia.FileName = ""
        '
        'bgwVideoTagCounts
        '
        Me.bgwVideoTagCounts.WorkerReportsProgress = True
        '
        'bgwImageTagCounts
        '
        Me.bgwImageTagCounts.WorkerReportsProgress = True
        '
        'bgwContentCountByTag
        '
        Me.bgwContentCountByTag.WorkerSupportsCancellation = True
        '
        'bwGetFolders
        '
        Me.bwGetFolders.WorkerSupportsCancellation = True
        '
        'bwGetPicFolders
        '
        Me.bwGetPicFolders.WorkerSupportsCancellation = True
        '
        'bgwAutoRefreshPictures
        '
        Me.bgwAutoRefreshPictures.WorkerSupportsCancellation = True
        '
        'bgwThumbPreview
        '
        Me.bgwThumbPreview.WorkerReportsProgress = True
        Me.bgwThumbPreview.WorkerSupportsCancellation = True
        '
        'bgwFolderListing
        '
        Me.bgwFolderListing.WorkerReportsProgress = True
        '
        'bgwSystemEventDate
        '
        '
        'bgwVideoThumbnailGenerator
        '
        Me.bgwVideoThumbnailGenerator.WorkerReportsProgress = True
        Me.bgwVideoThumbnailGenerator.WorkerSupportsCancellation = True
        '
        'bgwQuickSearch
        '
        Me.bgwQuickSearch.WorkerSupportsCancellation = True
        '
        'bgwVideoFPSGenerator
        '
        Me.bgwVideoFPSGenerator.WorkerReportsProgress = True
        Me.bgwVideoFPSGenerator.WorkerSupportsCancellation = True
        '
        'bgwContentCountByFolder
        '
        Me.bgwContentCountByFolder.WorkerSupportsCancellation = True
        '
        'bgwLoadVideoPage
        '
        Me.bgwLoadVideoPage.WorkerSupportsCancellation = True
        '
        'bgwLoadImagePage
        '
        Me.bgwLoadImagePage.WorkerSupportsCancellation = True
        '
        'bgwImageProps
        '
        Me.bgwImageProps.WorkerReportsProgress = True
        Me.bgwImageProps.WorkerSupportsCancellation = True
        '
        'bgwVideoProps
        '
        Me.bgwVideoProps.WorkerReportsProgress = True
        Me.bgwVideoProps.WorkerSupportsCancellation = True
        '
        'bgwFileMove
        '
        Me.bgwFileMove.WorkerReportsProgress = True
        '
        'bgwPlaylistPreview
        '
        Me.bgwPlaylistPreview.WorkerSupportsCancellation = True
        '
        'bgwVideoClips
        '
        Me.bgwVideoClips.WorkerSupportsCancellation = True
        '
        'bgwSlideshowPreview
        '
        Me.bgwSlideshowPreview.WorkerSupportsCancellation = True
        '
        'bgwDownloadVideo
        '
        Me.bgwDownloadVideo.WorkerReportsProgress = True
        Me.bgwDownloadVideo.WorkerSupportsCancellation = True
        '
        'bgwMPlayerSettings
        '
        '
        'bgwVideoPreviewHoverThumnails
        '
        Me.bgwVideoPreviewHoverThumnails.WorkerSupportsCancellation = True
        '
        'bgwPlaylist
        '
        Me.bgwPlaylist.WorkerSupportsCancellation = True
        '
        'bgwMP3Check
        '
        Me.bgwMP3Check.WorkerSupportsCancellation = True
        '
        'bgwVideoPreviewHoverThumnailsPalette
        '
        Me.bgwVideoPreviewHoverThumnailsPalette.WorkerSupportsCancellation = True
        '
        'bgwGenerateVideoScenes
        '
        '
        'bgwQS
        '
        '
        'bgwDidYYouKnow
        '
        '
        'bgwLightboxCast
        '
        '
        'bgwTagAssigned
        '
        Me.bgwTagAssigned.WorkerSupportsCancellation = True
        '
        'bgwLightboxMediaArt
        '
        Me.bgwLightboxMediaArt.WorkerSupportsCancellation = True
        '
        'bgwAutoRefreshVideos
        '
        Me.bgwAutoRefreshVideos.WorkerSupportsCancellation = True
        '
        'bgwGetMediaContentStats
        '
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1280, 800)
        Me.Controls.Add(Me.pnlBackFill)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.pnlBottomBorder)
        Me.Controls.Add(Me.pnlRightBorder)
        Me.Controls.Add(Me.pnlLeftBorder)
        Me.Controls.Add(Me.pnlTopBorder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(640, 400)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "EazyFlixPix"
        Me.PopupMenu1.ResumeLayout(False)
        Me.PopupMenuPictures.ResumeLayout(False)
        Me.FolderPopUpMenu.ResumeLayout(False)
        Me.PopupMenuCategoriesFolders.ResumeLayout(False)
        Me.PopupMenuBookmarks.ResumeLayout(False)
        Me.menuInputOptions.ResumeLayout(False)
        Me.PopupMenuTags.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolBarStrip1.ResumeLayout(False)
        Me.ToolBarStrip1.PerformLayout()
        Me.ToolBarStrip2.ResumeLayout(False)
        Me.ToolBarStrip2.PerformLayout()
        Me.pnlTopBorder.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.pbVidFoldersHeaderOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVidFoldersHeader.ResumeLayout(False)
        Me.pnlFolderVids.ResumeLayout(False)
        CType(Me.pbVidTagsHeaderOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVidTagsHeader.ResumeLayout(False)
        Me.pnlTagsVids.ResumeLayout(False)
        Me.splitVideoFolderTags.Panel1.ResumeLayout(False)
        Me.splitVideoFolderTags.Panel2.ResumeLayout(False)
        CType(Me.splitVideoFolderTags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitVideoFolderTags.ResumeLayout(False)
        Me.pnlVideoLeftHeader.ResumeLayout(False)
        CType(Me.swipeVideoWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVideoWeb.ResumeLayout(False)
        CType(Me.pbVidScenesHeaderOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVidScenesHeader.ResumeLayout(False)
        CType(Me.pbVidScenesHeaderRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVidScenesTopHeader.ResumeLayout(False)
        Me.pnlVideoScenes.ResumeLayout(False)
        Me.splitScenesICB.Panel1.ResumeLayout(False)
        Me.splitScenesICB.Panel2.ResumeLayout(False)
        CType(Me.splitScenesICB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitScenesICB.ResumeLayout(False)
        Me.splitVideoWeb.Panel1.ResumeLayout(False)
        Me.splitVideoWeb.Panel2.ResumeLayout(False)
        CType(Me.splitVideoWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitVideoWeb.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.MoviePanel.ResumeLayout(False)
        CType(Me.pbPicFoldersHeaderOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPicFoldersHeader.ResumeLayout(False)
        Me.pnlFolderPics.ResumeLayout(False)
        CType(Me.pbPicTagsHeaderOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPicTagsHeader.ResumeLayout(False)
        Me.pnlTagsPics.ResumeLayout(False)
        Me.splitPictureFolderTags.Panel1.ResumeLayout(False)
        Me.splitPictureFolderTags.Panel2.ResumeLayout(False)
        CType(Me.splitPictureFolderTags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitPictureFolderTags.ResumeLayout(False)
        Me.pnlPictureLeftHeader.ResumeLayout(False)
        CType(Me.swipeImageWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPictureWeb.ResumeLayout(False)
        Me.SplitContainerPictures.Panel1.ResumeLayout(False)
        Me.SplitContainerPictures.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerPictures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerPictures.ResumeLayout(False)
        Me.PicturePanel.ResumeLayout(False)
        Me.pnlBackFill.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
