Imports System.Windows.Forms

Partial Class frmMediaInfo
    Inherits MyMediaViewer.EZFPManagedContainer

    Friend WithEvents lblShowOverview As EZFP_Label
    Friend WithEvents lblShowTagCategories As EZFP_Label
    Friend WithEvents lblShowTMDB As EZFP_Label
    Friend WithEvents lblShowMediaArt As EZFP_Label
    Friend WithEvents pnlMediaDetailsBackFill As System.Windows.Forms.Panel
    Friend WithEvents splitMediaArt As System.Windows.Forms.SplitContainer
    Friend WithEvents wbTMDbImportControls As EZFP_Webbrowser
    Friend WithEvents pnlTMDBweb As System.Windows.Forms.Panel
    Friend WithEvents tmrTMDb As System.Windows.Forms.Timer
    Friend WithEvents txtMultipleFileSelection As System.Windows.Forms.TextBox
    Friend WithEvents pnlAddTagsRight As System.Windows.Forms.Panel
    Friend WithEvents splitContainerMainContent As MyMediaViewer.DoubleBufferedSplitContainer
    Friend WithEvents splitContainerLeftMediaInfo As MyMediaViewer.DoubleBufferedSplitContainer
    Friend WithEvents pnlLeftButtons As Panel
    Friend WithEvents lblTagsAppliedFileLevel As Label
    Friend WithEvents btnParseFilename As EZFP_Button
    Friend WithEvents btnShowTagCategories As EZFP_Button
    Friend WithEvents btnImportNFO As EZFP_Button
    Friend WithEvents btnLoadPreset As EZFP_Button
    Friend WithEvents btnExportTags As EZFP_Button
    Friend WithEvents btnImportTags As EZFP_Button
    Friend WithEvents popupRemoveMediaArt As CustomizableContextMenuStrip
    Friend WithEvents RemoveMediaArtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveAllMediaArtToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents bgwMediaArt As System.ComponentModel.BackgroundWorker
    Friend WithEvents cbTMDbBack As EZFP_Button
    Friend WithEvents cbTMDbForward As EZFP_Button
    Friend WithEvents bgwTMDbSearch As System.ComponentModel.BackgroundWorker
    Friend WithEvents splitTMDbMainPanel As System.Windows.Forms.SplitContainer
    Friend WithEvents wbCast As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents pnlCast As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader14 As System.Windows.Forms.Panel
    Friend WithEvents lblCast As System.Windows.Forms.Label
    Friend WithEvents bgwCast As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlImage As System.Windows.Forms.Panel
    Friend WithEvents pnlDescription As Panel
    Friend WithEvents pnlFilenameAndInfoTop As System.Windows.Forms.Panel
    Friend WithEvents splitThumbAndInfo As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlHeader15 As System.Windows.Forms.Panel
    Friend WithEvents pnlHeader17 As System.Windows.Forms.Panel
    Friend WithEvents pnltxtFilename As System.Windows.Forms.Panel
    Friend WithEvents pnlTagsTopPanel As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents wbTagCategories As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents pnlHeader1 As System.Windows.Forms.Panel
    Friend WithEvents picTagCategoryOptions As System.Windows.Forms.PictureBox
    Friend WithEvents pnlHeader11 As Panel
    Friend WithEvents picAddTagCategory As Windows.Forms.PictureBox
    Friend WithEvents Label7 As Windows.Forms.Label
    Friend WithEvents splitDescriptionAndCast As Windows.Forms.SplitContainer
End Class
