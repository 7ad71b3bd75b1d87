Partial Class frmMaxPic
    Inherits EZFPExtendedForm

    Friend WithEvents SaveSlideshowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPicturesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Spc1ToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToFavoritesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitMenuToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents picPreviousImg As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents picNextImg As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents ZoomPictureBox1 As MyMediaViewer.ZoomPictureBox
    Friend WithEvents tmrRotateImg As System.Windows.Forms.Timer
    Friend WithEvents DisplaySequenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntervalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowBorderAndLabelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AppearanceControl1 As MyMediaViewer.AppearanceControl
    Friend WithEvents PopupMenu1 As MyMediaViewer.CustomizableContextMenuStrip
    Friend WithEvents PopupMenu2 As MyMediaViewer.CustomizableContextMenuStrip
    Friend WithEvents SaveAsSearchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MouseWheelToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ZoomImageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NavigateImagesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents FadeTransitionToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SavePictureToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PauseSlideshowToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MaintainImageQualityToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents tmrAnimatedGif As Timer
    Friend WithEvents SetAsDesktopWallpaperToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SinglePictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowBorderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents wbThumbChooser As EZFP_Webbrowser
    Friend WithEvents ShowImageSelectorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FadeTransitionToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowFileDetailsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScrollImageHorizontallyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScrollImageVerticallyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picCloseImg As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents MaxPicThumbnailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
