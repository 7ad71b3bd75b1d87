Partial Class frmMain
    Inherits EZFPExtendedForm

    Friend WithEvents ThumbnailLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsThumbnailSizeDown As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsThumbnailSizePercentage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsThumbnailSizeUp As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents bgwMP3Check As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrChangeThumbnailSize As MyMediaViewer.EZFP_Timer
    Friend WithEvents bgwVideoPreviewHoverThumnailsPalette As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwGenerateVideoScenes As System.ComponentModel.BackgroundWorker
    Friend WithEvents ExportThumbnailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator38 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExportThumbnailsToVideoFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwQS As System.ComponentModel.BackgroundWorker
    Friend WithEvents CreateVideoQueueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsSelectedVideoItems As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsSelectedImageItems As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ImportTMDbInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwDidYYouKnow As System.ComponentModel.BackgroundWorker
    Friend WithEvents FileMaintenanceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bgwLightboxCast As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwTagAssigned As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwLightboxMediaArt As System.ComponentModel.BackgroundWorker
    Friend WithEvents LightboxViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LightboxViewToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblTagSearchJoinVids As System.Windows.Forms.Label
    Friend WithEvents lblTagSearchJoinPics As System.Windows.Forms.Label
    Friend WithEvents bgwAutoRefreshVideos As System.ComponentModel.BackgroundWorker
    Friend WithEvents SetTitleToFilenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetTitleToFilenameToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

End Class
