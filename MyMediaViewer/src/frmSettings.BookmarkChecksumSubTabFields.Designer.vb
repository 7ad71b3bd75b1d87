Partial Class frmSettings
    Inherits MyMediaViewer.EZFPManagedContainer

    Friend WithEvents lblDatabaseInfo As System.Windows.Forms.Label
    Friend WithEvents lblDatabaseInfo1 As System.Windows.Forms.Label
    Friend WithEvents cbEnableEZFPTips As MyMediaViewer.EZFP_Button
    Friend WithEvents txtMetadata As System.Windows.Forms.TextBox
    Friend WithEvents chkExportBlankTags As System.Windows.Forms.CheckBox
    Friend WithEvents chkBorderRadius As System.Windows.Forms.CheckBox
    Friend WithEvents btnClearImageCategoryFolderCountCache As MyMediaViewer.EZFP_Button
    Friend WithEvents chkRetainDetailMaxPic As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowChapters As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl4 As MyMediaViewer.EZFP_TabControl
    Friend WithEvents TabPage15 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage16 As System.Windows.Forms.TabPage
    Friend WithEvents txtVidChapterCommand As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents chkBookmarkDetail As System.Windows.Forms.CheckBox
    Friend WithEvents chkBookmarkSeek As System.Windows.Forms.CheckBox
    Friend WithEvents cbDeleteAllBookmarks As MyMediaViewer.EZFP_Button
    Friend WithEvents chkBookmarkNamePrompt As System.Windows.Forms.CheckBox
    Friend WithEvents chkSlideshowFade As System.Windows.Forms.CheckBox
    Friend WithEvents lblPicCache1 As System.Windows.Forms.Label
    Friend WithEvents lblPicCache4 As System.Windows.Forms.Label
    Friend WithEvents lblPicCache2 As System.Windows.Forms.Label
    Friend WithEvents chkAutoPlay As System.Windows.Forms.CheckBox
    Friend WithEvents chkVideoBorder As System.Windows.Forms.CheckBox
    Friend WithEvents cbEnableEZFPChecksum As System.Windows.Forms.CheckBox
    Friend WithEvents chkVideoPreview As System.Windows.Forms.CheckBox
    Friend WithEvents chkUseThumbLogo As System.Windows.Forms.CheckBox
    Friend WithEvents chkHighQualityThumbs As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlwaysCheckForDeletedMovies As System.Windows.Forms.CheckBox
    Friend WithEvents Panel15 As System.Windows.Forms.Panel
    Friend WithEvents cbCancelCheckSum As MyMediaViewer.EZFP_Button
    Friend WithEvents lblCheckSumStatus As System.Windows.Forms.Label
    Friend WithEvents bgwChecksum As System.ComponentModel.BackgroundWorker
    Friend WithEvents TabControl5 As MyMediaViewer.EZFP_TabControl
    Friend WithEvents TabPage17 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage18 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage19 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage20 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl6 As MyMediaViewer.EZFP_TabControl
    Friend WithEvents TabPage21 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage22 As System.Windows.Forms.TabPage
    Friend WithEvents TabControl7 As MyMediaViewer.EZFP_TabControl
    Friend WithEvents TabPage24 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage25 As System.Windows.Forms.TabPage
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents picProcessing As System.Windows.Forms.PictureBox
    Friend WithEvents lblCheckSumStatus2 As System.Windows.Forms.Label
    Friend WithEvents chkAnimatedGif As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAnimatedGifResize As System.Windows.Forms.CheckBox
    Friend WithEvents cbCompactDB As MyMediaViewer.EZFP_Button

End Class
