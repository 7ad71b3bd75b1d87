Partial Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents pnlSpacer8 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer7 As System.Windows.Forms.Panel
    Friend WithEvents pnlVidScenesTopHeader As DoubleBufferedPanel
    Friend WithEvents pbVidScenesHeaderRefresh As System.Windows.Forms.PictureBox
    Friend WithEvents pnlSpacer9 As System.Windows.Forms.Panel
    Friend WithEvents menuInputOptions As CustomizableContextMenuStrip
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSpringPlaceHolder As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tmrMenuCommand As System.Windows.Forms.Timer
    Friend WithEvents optVidOptions6 As System.Windows.Forms.RadioButton
    Friend WithEvents optVidOptions7 As System.Windows.Forms.RadioButton
    Friend WithEvents MoveFolderToDifferentCategoryToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddTagsToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToPlaylistToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwFileMove As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlImageFolderDragDropTarget As TransparentPanel
    Friend WithEvents QuickAccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SendCopyToQuickAccessToolStripMenuItem As EZFP_ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromQuickAccessToolStripMenuItem1 As EZFP_ToolStripMenuItem
    Friend WithEvents UpdatePathToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PastePictureFromClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateThumbnailSheetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetAsThumbnailForToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemakeThumbnailsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemakeThumbnailToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectCustomThumbnailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromQuickAccessToolStripMenuItem As EZFP_ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomVideoThumbnailCreatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SecurityToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateFolderPathsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlVideoFolderDragDropTarget As TransparentPanel
    Friend WithEvents CutImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyVideoToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
