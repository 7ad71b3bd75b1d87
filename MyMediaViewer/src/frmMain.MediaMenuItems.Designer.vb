Partial Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents ShowFullscreenThumbnailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToPlaylistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToPlaylistToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectCustomThumbnailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UseEZFPPlayerToTakeAScreenshotToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemakeThumbnailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetNewTimesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemakeForThisVideoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents RemakeForAllVideosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteFromToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RenameBookmarkToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ScanFoldersForNewMoviesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyPictureToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportTagsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromMetadataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFilenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPicturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPictureInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FolderCategoryThumbnailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestDownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewPathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToFavoriteFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToFavoritesToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToFavoritesToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowMovieInfoToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExpandAllToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollapseAllToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As Windows.Forms.ToolStripSeparator
    Friend WithEvents bgwThumbPreview As System.ComponentModel.BackgroundWorker
    Friend WithEvents ShowMorePicturesFromSameFolderToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddNewFolderCategoryToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblDockedMovieName As Windows.Forms.Label
    Friend WithEvents MoveVideoToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents MovePictureToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppearanceControl1 As AppearanceControl
    Friend WithEvents SelectConfigurationToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents X1ToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents X2ToolStripMenuItem As Windows.Forms.ToolStripMenuItem
    Friend WithEvents X3ToolStripMenuItem As Windows.Forms.ToolStripMenuItem
End Class
