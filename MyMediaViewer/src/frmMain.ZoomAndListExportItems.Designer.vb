Partial Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents ZoomLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsGlobalWebZoomOut As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ZoomLabelPercentage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ThumbnailGeneratorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThumbnailGeneratorDefaultToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThumbnailGeneratorMovieThumbnailerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertSelectionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InvertSelectionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwPlaylistPreview As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwVideoClips As System.ComponentModel.BackgroundWorker
    Friend WithEvents VideoToolsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator26 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VideoToolsMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwSlideshowPreview As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwDownloadVideo As System.ComponentModel.BackgroundWorker
    Friend WithEvents splitScenesICB As System.Windows.Forms.SplitContainer
    Friend WithEvents bgwMPlayerSettings As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwVideoPreviewHoverThumnails As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ShowMovieInfoToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwPlaylist As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolStripSeparator32 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator33 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator34 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InvertSelectionToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlFolderVids As DoubleBufferedPanel
    Friend WithEvents pnlTagsVids As DoubleBufferedPanel
    Friend WithEvents pnlFolderPics As DoubleBufferedPanel
    Friend WithEvents pnlTagsPics As DoubleBufferedPanel
    Friend WithEvents SaveVideoListAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveTom3uToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportListTocsvToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveImageListToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExportListToCsvToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents M3uPlaylistToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DropdownMenuPlaceholder4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkShowImageTagPanelHoverThumbnails As EZFP_Checkbox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkShowVideoTagPanelHoverThumbnails As EZFP_Checkbox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
End Class
