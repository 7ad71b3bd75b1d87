Partial Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents ChangelogToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CleanremoveInaccessableToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tmrSlideshow As Timer
    Friend WithEvents tmrRefreshMovies As Timer
    Friend WithEvents ShowFullscreenThumbnailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenContainingFolderToolStripMenuItem1 As ToolStripMenuItem
    Friend WithEvents CopyPictureNameToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PlayVideoWithToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents bgwContentCountByTag As System.ComponentModel.BackgroundWorker
    Friend WithEvents DeletePictureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents bwGetFolders As System.ComponentModel.BackgroundWorker
    Friend WithEvents SplitContainer3 As DoubleBufferedSplitContainer
    Friend WithEvents optVidOptions4 As RadioButton
    Friend WithEvents SplitContainerPictures As DoubleBufferedSplitContainer
    Friend WithEvents bwGetPicFolders As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrNavImages As Timer
    Friend WithEvents ShowMoreVideosFromSameFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FolderUncheckAllMenuItem As ToolStripMenuItem
    Friend WithEvents FolderRefreshlMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator8 As ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As ToolStripSeparator
    Friend WithEvents OpenPictureWithToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PopupMenu1 As CustomizableContextMenuStrip
    Friend WithEvents PopupMenuPictures As CustomizableContextMenuStrip
    Friend WithEvents FolderPopUpMenu As CustomizableContextMenuStrip
    Friend WithEvents SetAsDesktopWallpaperToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As SaveFileDialog
    Friend WithEvents StatusStrip1 As StatusStrip
    Friend WithEvents tmrNavMovies As Timer
    Friend WithEvents bgwAutoRefreshPictures As System.ComponentModel.BackgroundWorker
    Friend WithEvents VideoThumbnailToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OFDSelectMedia As OpenFileDialog
    Friend WithEvents AddToFavoritesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PopupMenuCategoriesFolders As CustomizableContextMenuStrip
    Friend WithEvents OpenFolderToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowBookmarksToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WebBrowser3 As EZFP_Webbrowser
    Friend WithEvents PopupMenuBookmarks As CustomizableContextMenuStrip
End Class
