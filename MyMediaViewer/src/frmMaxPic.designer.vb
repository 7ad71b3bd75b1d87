Partial Class frmMaxPic
    Inherits EZFPExtendedForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaxPic))
        Me.PopupMenu1 = New CustomizableContextMenuStrip
        Me.AppearanceControl1 = New AppearanceControl
        Me.SaveSlideshowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DisplaySequenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.IntervalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowBorderAndLabelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.FadeTransitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PanAndZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SinglePictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Spc1ToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator
        Me.SaveAsSearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowPicturesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.PauseSlideshowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EndToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblMsg = New System.Windows.Forms.Label
        Me.PopupMenu2 = New CustomizableContextMenuStrip
        Me.AddToFavoritesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MaxPicThumbnailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SetAsThumbnailForToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveImageToToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SavePictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SendCopyToQuickAccessToolStripMenuItem = New EZFP_ToolStripMenuItem
        Me.SetAsDesktopWallpaperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.CopyToClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CopyFilenameToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ShowBorderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowImageSelectorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ShowFileDetailsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.FadeTransitionToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MaintainImageQualityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MouseWheelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NavigateImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScrollImageHorizontallyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ScrollImageVerticallyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomScrollSpeedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomSlowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomMediumToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ZoomFastToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitMenuToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.picPreviousImg = New EZFP_PictureBox
        Me.picNextImg = New EZFP_PictureBox
        Me.tmrRotateImg = New System.Windows.Forms.Timer(Me.components)
        Me.ZoomPictureBox1 = New ZoomPictureBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.tmrAnimatedGif = New System.Windows.Forms.Timer(Me.components)
        Me.wbThumbChooser = New EZFP_Webbrowser
        Me.picCloseImg = New EZFP_PictureBox
        Me.picCropImg = New EZFP_PictureBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picFavImg = New EZFP_PictureBox
        Me.picScrollH = New EZFP_PictureBox
        Me.picScrollV = New EZFP_PictureBox
        Me.picNavigate = New EZFP_PictureBox
        Me.picZoom = New EZFP_PictureBox
        Me.picFlipX = New EZFP_PictureBox
        Me.picFlipY = New EZFP_PictureBox
        Me.picSetWallpaper = New EZFP_PictureBox
        Me.picRotateLeft = New EZFP_PictureBox
        Me.picRotateRight = New EZFP_PictureBox
        Me.tmrDebug = New System.Windows.Forms.Timer(Me.components)
        Me.pnlControls = New System.Windows.Forms.Panel
        Me.pnlMousewheel = New System.Windows.Forms.Panel
        Me.picAnimatedGif = New System.Windows.Forms.PictureBox
        Me.bgwImageDetails = New System.ComponentModel.BackgroundWorker
        Me.DeleteImageFromComputerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.PopupMenu1.SuspendLayout()
        Me.PopupMenu2.SuspendLayout()
        CType(Me.picPreviousImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNextImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCloseImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picCropImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFavImg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picScrollV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picNavigate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picZoom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFlipX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picFlipY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picSetWallpaper, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRotateLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picRotateRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlControls.SuspendLayout()
        Me.pnlMousewheel.SuspendLayout()
        CType(Me.picAnimatedGif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PopupMenu1
        '
        Me.PopupMenu1.Appearance = Me.AppearanceControl1
        Me.PopupMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveSlideshowToolStripMenuItem, Me.DisplaySequenceToolStripMenuItem, Me.IntervalToolStripMenuItem, Me.ShowBorderAndLabelToolStripMenuItem, Me.FadeTransitionToolStripMenuItem, Me.PanAndZoomToolStripMenuItem, Me.SinglePictureToolStripMenuItem, Me.Spc1ToolStripMenuItem, Me.SaveAsSearchToolStripMenuItem, Me.ShowPicturesToolStripMenuItem, Me.PauseSlideshowToolStripMenuItem, Me.ToolStripSeparator1, Me.ExitMenuToolStripMenuItem, Me.EndToolStripMenuItem})
        Me.PopupMenu1.Name = "PopupMenu1"
        Me.PopupMenu1.Size = New System.Drawing.Size(224, 280)
        '
        'AppearanceControl1
        '
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.Background = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.GradientMiddle = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intBackground = -2169863
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intBorderHighlight = -13410648
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intGradientBegin = -2169863
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intGradientEnd = -2169863
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intGradientMiddle = -2169863
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intHighlight = -3878683
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intPressedBackground = -2169863
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.intSelectedBackground = -2169863
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.PressedBackground = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.CheckedAppearance.SelectedBackground = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.GradientMiddle = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.intBorder = -16777088
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.intBorderHighlight = -13410648
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.intGradientBegin = -1
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.intGradientEnd = -1
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.intGradientMiddle = -1
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.PressedAppearance.intHighlight = -6771246
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.BorderHighlight = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.GradientMiddle = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.intBorder = -16777088
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.intBorderHighlight = -16777088
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.intGradientBegin = -1
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.intGradientEnd = -1
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.intGradientMiddle = -1
        Me.AppearanceControl1.CustomAppearance.ButtonAppearance.SelectedAppearance.intHighlight = -3878683
        Me.AppearanceControl1.CustomAppearance.GripAppearance.intDark = -14204554
        Me.AppearanceControl1.CustomAppearance.GripAppearance.intLight = -1
        Me.AppearanceControl1.CustomAppearance.GripAppearance.Light = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.GradientMiddle = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.intGradientBegin = -2169863
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.intGradientEnd = -2169863
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Normal.intGradientMiddle = -2169863
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Revealed.intGradientBegin = -3416586
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Revealed.intGradientEnd = -9266217
        Me.AppearanceControl1.CustomAppearance.ImageMarginAppearance.Revealed.intGradientMiddle = -6175239
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.intBorder = -16777088
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.intPressedGradientBegin = -1839105
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.intPressedGradientEnd = -8674080
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.intPressedGradientMiddle = -6175239
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.intSelected = -2169863
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.intSelectedGradientBegin = -2169863
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.intSelectedGradientEnd = -2169863
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.Selected = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.SelectedGradientBegin = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.MenuItemAppearance.SelectedGradientEnd = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.MenuStripAppearance.Border = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.MenuStripAppearance.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.MenuStripAppearance.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.MenuStripAppearance.intBorder = -16777216
        Me.AppearanceControl1.CustomAppearance.MenuStripAppearance.intGradientBegin = -2169863
        Me.AppearanceControl1.CustomAppearance.MenuStripAppearance.intGradientEnd = -2169863
        Me.AppearanceControl1.CustomAppearance.OverflowButtonAppearance.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.OverflowButtonAppearance.intGradientBegin = -2169863
        Me.AppearanceControl1.CustomAppearance.OverflowButtonAppearance.intGradientEnd = -16763503
        Me.AppearanceControl1.CustomAppearance.OverflowButtonAppearance.intGradientMiddle = -11370544
        Me.AppearanceControl1.CustomAppearance.RaftingContainerAppearance.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.RaftingContainerAppearance.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.RaftingContainerAppearance.intGradientBegin = -2169863
        Me.AppearanceControl1.CustomAppearance.RaftingContainerAppearance.intGradientEnd = -2169863
        Me.AppearanceControl1.CustomAppearance.SeparatorAppearance.intDark = -9794357
        Me.AppearanceControl1.CustomAppearance.SeparatorAppearance.intLight = -919041
        Me.AppearanceControl1.CustomAppearance.StatusStripAppearance.intGradientBegin = -6373643
        Me.AppearanceControl1.CustomAppearance.StatusStripAppearance.intGradientEnd = -3876102
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.GradientBegin = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.GradientEnd = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.GradientMiddle = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(227, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intBorder = -12885604
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intContentPanelGradientBegin = -6373643
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intContentPanelGradientEnd = -3876102
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intDropDownBackground = -592138
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intGradientBegin = -2169863
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intGradientEnd = -2169863
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intGradientMiddle = -2169863
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intPanelGradientBegin = -6373643
        Me.AppearanceControl1.CustomAppearance.ToolStripAppearance.intPanelGradientEnd = -3876102
        Me.AppearanceControl1.Preset = AppearanceControl.enumPresetStyles.Custom
        Me.AppearanceControl1.Renderer.RoundedEdges = False
        '
        'SaveSlideshowToolStripMenuItem
        '
        Me.SaveSlideshowToolStripMenuItem.Name = "SaveSlideshowToolStripMenuItem"
        Me.SaveSlideshowToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SaveSlideshowToolStripMenuItem.Text = "Save slideshow..."
        '
        'DisplaySequenceToolStripMenuItem
        '
        Me.DisplaySequenceToolStripMenuItem.Name = "DisplaySequenceToolStripMenuItem"
        Me.DisplaySequenceToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.DisplaySequenceToolStripMenuItem.Text = "Display sequence"
        '
        'IntervalToolStripMenuItem
        '
        Me.IntervalToolStripMenuItem.Name = "IntervalToolStripMenuItem"
        Me.IntervalToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.IntervalToolStripMenuItem.Text = "Interval"
        '
        'ShowBorderAndLabelToolStripMenuItem
        '
        Me.ShowBorderAndLabelToolStripMenuItem.Name = "ShowBorderAndLabelToolStripMenuItem"
        Me.ShowBorderAndLabelToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ShowBorderAndLabelToolStripMenuItem.Text = "Show border"
        '
        'FadeTransitionToolStripMenuItem
        '
        Me.FadeTransitionToolStripMenuItem.Checked = True
        Me.FadeTransitionToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FadeTransitionToolStripMenuItem.Name = "FadeTransitionToolStripMenuItem"
        Me.FadeTransitionToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.FadeTransitionToolStripMenuItem.Text = "Fade transition"
        '
        'PanAndZoomToolStripMenuItem
        '
        Me.PanAndZoomToolStripMenuItem.Name = "PanAndZoomToolStripMenuItem"
        Me.PanAndZoomToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.PanAndZoomToolStripMenuItem.Text = "Pan and zoom"
        '
        'SinglePictureToolStripMenuItem
        '
        Me.SinglePictureToolStripMenuItem.Name = "SinglePictureToolStripMenuItem"
        Me.SinglePictureToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SinglePictureToolStripMenuItem.Text = "Single image"
        Me.SinglePictureToolStripMenuItem.ToolTipText = "Only show a single image at a time"
        '
        'Spc1ToolStripMenuItem
        '
        Me.Spc1ToolStripMenuItem.Name = "Spc1ToolStripMenuItem"
        Me.Spc1ToolStripMenuItem.Size = New System.Drawing.Size(220, 6)
        '
        'SaveAsSearchToolStripMenuItem
        '
        Me.SaveAsSearchToolStripMenuItem.Name = "SaveAsSearchToolStripMenuItem"
        Me.SaveAsSearchToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.SaveAsSearchToolStripMenuItem.Text = "Save as search..."
        '
        'ShowPicturesToolStripMenuItem
        '
        Me.ShowPicturesToolStripMenuItem.Name = "ShowPicturesToolStripMenuItem"
        Me.ShowPicturesToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ShowPicturesToolStripMenuItem.Text = "Show slideshow image page"
        '
        'PauseSlideshowToolStripMenuItem
        '
        Me.PauseSlideshowToolStripMenuItem.Name = "PauseSlideshowToolStripMenuItem"
        Me.PauseSlideshowToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.PauseSlideshowToolStripMenuItem.Text = "Pause slideshow"
        Me.PauseSlideshowToolStripMenuItem.ToolTipText = "You can pause and use the navigation controls to step thru the slideshow"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(220, 6)
        '
        'ExitMenuToolStripMenuItem
        '
        Me.ExitMenuToolStripMenuItem.Name = "ExitMenuToolStripMenuItem"
        Me.ExitMenuToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.ExitMenuToolStripMenuItem.Text = "Resume slideshow"
        '
        'EndToolStripMenuItem
        '
        Me.EndToolStripMenuItem.Name = "EndToolStripMenuItem"
        Me.EndToolStripMenuItem.Size = New System.Drawing.Size(223, 22)
        Me.EndToolStripMenuItem.Text = "Stop slideshow"
        '
        'lblMsg
        '
        Me.lblMsg.AutoSize = True
        Me.lblMsg.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(191, Byte), Integer))
        Me.lblMsg.Location = New System.Drawing.Point(0, 0)
        Me.lblMsg.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Padding = New System.Windows.Forms.Padding(5)
        Me.lblMsg.Size = New System.Drawing.Size(70, 32)
        Me.lblMsg.TabIndex = 1
        Me.lblMsg.Text = "100%"
        Me.lblMsg.Visible = False
        '
        'PopupMenu2
        '
        Me.PopupMenu2.Appearance = Me.AppearanceControl1
        Me.PopupMenu2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddToFavoritesToolStripMenuItem, Me.MaxPicThumbnailToolStripMenuItem, Me.SaveImageToToolStripMenuItem, Me.SavePictureToolStripMenuItem, Me.SendCopyToQuickAccessToolStripMenuItem, Me.SetAsDesktopWallpaperToolStripMenuItem, Me.ToolStripSeparator4, Me.CopyToClipboardToolStripMenuItem, Me.CopyFilenameToolStripMenuItem, Me.ToolStripSeparator3, Me.ShowBorderToolStripMenuItem, Me.ShowImageSelectorToolStripMenuItem, Me.ShowFileDetailsToolStripMenuItem, Me.ToolStripSeparator5, Me.FadeTransitionToolStripMenuItem1, Me.MaintainImageQualityToolStripMenuItem, Me.MouseWheelToolStripMenuItem, Me.ToolStripSeparator2, Me.DeleteImageFromComputerToolStripMenuItem, Me.ToolStripSeparator6, Me.ExitMenuToolStripMenuItem1})
        Me.PopupMenu2.Name = "PopupMenu2"
        Me.PopupMenu2.Size = New System.Drawing.Size(252, 408)
        '
        'AddToFavoritesToolStripMenuItem
        '
        Me.AddToFavoritesToolStripMenuItem.Image = CType(resources.GetObject("AddToFavoritesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AddToFavoritesToolStripMenuItem.Name = "AddToFavoritesToolStripMenuItem"
        Me.AddToFavoritesToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.AddToFavoritesToolStripMenuItem.Text = "Add to favorites"
        '
        'MaxPicThumbnailToolStripMenuItem
        '
        Me.MaxPicThumbnailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetAsThumbnailForToolStripMenuItem})
        Me.MaxPicThumbnailToolStripMenuItem.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_select_thumbnail
        Me.MaxPicThumbnailToolStripMenuItem.Name = "MaxPicThumbnailToolStripMenuItem"
        Me.MaxPicThumbnailToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.MaxPicThumbnailToolStripMenuItem.Text = "Thumbnail"
        '
        'SetAsThumbnailForToolStripMenuItem
        '
        Me.SetAsThumbnailForToolStripMenuItem.Name = "SetAsThumbnailForToolStripMenuItem"
        Me.SetAsThumbnailForToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SetAsThumbnailForToolStripMenuItem.Text = "Set as thumbnail for"
        '
        'SaveImageToToolStripMenuItem
        '
        Me.SaveImageToToolStripMenuItem.Name = "SaveImageToToolStripMenuItem"
        Me.SaveImageToToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SaveImageToToolStripMenuItem.Text = "Save image to"
        '
        'SavePictureToolStripMenuItem
        '
        Me.SavePictureToolStripMenuItem.Name = "SavePictureToolStripMenuItem"
        Me.SavePictureToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.SavePictureToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SavePictureToolStripMenuItem.Tag = "ALL"
        Me.SavePictureToolStripMenuItem.Text = "Save screenshot to"
        Me.SavePictureToolStripMenuItem.Visible = False
        '
        'SendCopyToQuickAccessToolStripMenuItem
        '
        Me.SendCopyToQuickAccessToolStripMenuItem.cmd = 0
        Me.SendCopyToQuickAccessToolStripMenuItem.data = Nothing
        Me.SendCopyToQuickAccessToolStripMenuItem.Name = "SendCopyToQuickAccessToolStripMenuItem"
        Me.SendCopyToQuickAccessToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SendCopyToQuickAccessToolStripMenuItem.Tag = "ALL"
        Me.SendCopyToQuickAccessToolStripMenuItem.Text = "Save to quick access"
        '
        'SetAsDesktopWallpaperToolStripMenuItem
        '
        Me.SetAsDesktopWallpaperToolStripMenuItem.Name = "SetAsDesktopWallpaperToolStripMenuItem"
        Me.SetAsDesktopWallpaperToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SetAsDesktopWallpaperToolStripMenuItem.Tag = "ALL"
        Me.SetAsDesktopWallpaperToolStripMenuItem.Text = "Set as Desktop wallpaper"
        Me.SetAsDesktopWallpaperToolStripMenuItem.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(224, 6)
        '
        'CopyToClipboardToolStripMenuItem
        '
        Me.CopyToClipboardToolStripMenuItem.Name = "CopyToClipboardToolStripMenuItem"
        Me.CopyToClipboardToolStripMenuItem.ShortcutKeyDisplayString = "Ctrl+C"
        Me.CopyToClipboardToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CopyToClipboardToolStripMenuItem.Tag = "ALL"
        Me.CopyToClipboardToolStripMenuItem.Text = "Copy image"
        '
        'CopyFilenameToolStripMenuItem
        '
        Me.CopyFilenameToolStripMenuItem.Name = "CopyFilenameToolStripMenuItem"
        Me.CopyFilenameToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.CopyFilenameToolStripMenuItem.Text = "Copy filename"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(224, 6)
        '
        'ShowBorderToolStripMenuItem
        '
        Me.ShowBorderToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ShowBorderToolStripMenuItem.Name = "ShowBorderToolStripMenuItem"
        Me.ShowBorderToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ShowBorderToolStripMenuItem.Tag = "ALL"
        Me.ShowBorderToolStripMenuItem.Text = "Show border"
        '
        'ShowImageSelectorToolStripMenuItem
        '
        Me.ShowImageSelectorToolStripMenuItem.Checked = True
        Me.ShowImageSelectorToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowImageSelectorToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ShowImageSelectorToolStripMenuItem.Name = "ShowImageSelectorToolStripMenuItem"
        Me.ShowImageSelectorToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ShowImageSelectorToolStripMenuItem.Text = "Show image selector"
        Me.ShowImageSelectorToolStripMenuItem.ToolTipText = "Toggles display of the image selector at the bottom of the screen"
        '
        'ShowFileDetailsToolStripMenuItem
        '
        Me.ShowFileDetailsToolStripMenuItem.Name = "ShowFileDetailsToolStripMenuItem"
        Me.ShowFileDetailsToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ShowFileDetailsToolStripMenuItem.Text = "Show image details"
        Me.ShowFileDetailsToolStripMenuItem.ToolTipText = "Toggles display of image details overlay"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(224, 6)
        '
        'FadeTransitionToolStripMenuItem1
        '
        Me.FadeTransitionToolStripMenuItem1.Name = "FadeTransitionToolStripMenuItem1"
        Me.FadeTransitionToolStripMenuItem1.Size = New System.Drawing.Size(227, 22)
        Me.FadeTransitionToolStripMenuItem1.Tag = "ALL"
        Me.FadeTransitionToolStripMenuItem1.Text = "Fade transition"
        '
        'MaintainImageQualityToolStripMenuItem
        '
        Me.MaintainImageQualityToolStripMenuItem.Checked = True
        Me.MaintainImageQualityToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MaintainImageQualityToolStripMenuItem.Name = "MaintainImageQualityToolStripMenuItem"
        Me.MaintainImageQualityToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.MaintainImageQualityToolStripMenuItem.Text = "Use highest image quality"
        '
        'MouseWheelToolStripMenuItem
        '
        Me.MouseWheelToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomImageToolStripMenuItem, Me.NavigateImagesToolStripMenuItem, Me.ScrollImageHorizontallyToolStripMenuItem, Me.ScrollImageVerticallyToolStripMenuItem, Me.ZoomScrollSpeedToolStripMenuItem})
        Me.MouseWheelToolStripMenuItem.Name = "MouseWheelToolStripMenuItem"
        Me.MouseWheelToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.MouseWheelToolStripMenuItem.Tag = "ALL"
        Me.MouseWheelToolStripMenuItem.Text = "Mousewheel action"
        '
        'ZoomImageToolStripMenuItem
        '
        Me.ZoomImageToolStripMenuItem.Name = "ZoomImageToolStripMenuItem"
        Me.ZoomImageToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ZoomImageToolStripMenuItem.Text = "Zoom image"
        '
        'NavigateImagesToolStripMenuItem
        '
        Me.NavigateImagesToolStripMenuItem.Checked = True
        Me.NavigateImagesToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NavigateImagesToolStripMenuItem.Name = "NavigateImagesToolStripMenuItem"
        Me.NavigateImagesToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.NavigateImagesToolStripMenuItem.Text = "Navigate images"
        '
        'ScrollImageHorizontallyToolStripMenuItem
        '
        Me.ScrollImageHorizontallyToolStripMenuItem.Name = "ScrollImageHorizontallyToolStripMenuItem"
        Me.ScrollImageHorizontallyToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ScrollImageHorizontallyToolStripMenuItem.Text = "Scroll image horizontally"
        '
        'ScrollImageVerticallyToolStripMenuItem
        '
        Me.ScrollImageVerticallyToolStripMenuItem.Name = "ScrollImageVerticallyToolStripMenuItem"
        Me.ScrollImageVerticallyToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ScrollImageVerticallyToolStripMenuItem.Text = "Scroll image vertically"
        '
        'ZoomScrollSpeedToolStripMenuItem
        '
        Me.ZoomScrollSpeedToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomSlowToolStripMenuItem, Me.ZoomMediumToolStripMenuItem, Me.ZoomFastToolStripMenuItem})
        Me.ZoomScrollSpeedToolStripMenuItem.Name = "ZoomScrollSpeedToolStripMenuItem"
        Me.ZoomScrollSpeedToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ZoomScrollSpeedToolStripMenuItem.Text = "Zoom/Scroll speed"
        '
        'ZoomSlowToolStripMenuItem
        '
        Me.ZoomSlowToolStripMenuItem.Name = "ZoomSlowToolStripMenuItem"
        Me.ZoomSlowToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ZoomSlowToolStripMenuItem.Text = "Slow"
        '
        'ZoomMediumToolStripMenuItem
        '
        Me.ZoomMediumToolStripMenuItem.Name = "ZoomMediumToolStripMenuItem"
        Me.ZoomMediumToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ZoomMediumToolStripMenuItem.Text = "Medium"
        '
        'ZoomFastToolStripMenuItem
        '
        Me.ZoomFastToolStripMenuItem.Name = "ZoomFastToolStripMenuItem"
        Me.ZoomFastToolStripMenuItem.Size = New System.Drawing.Size(119, 22)
        Me.ZoomFastToolStripMenuItem.Text = "Fast"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(224, 6)
        Me.ToolStripSeparator2.Tag = "ALL"
        '
        'ExitMenuToolStripMenuItem1
        '
        Me.ExitMenuToolStripMenuItem1.Name = "ExitMenuToolStripMenuItem1"
        Me.ExitMenuToolStripMenuItem1.Size = New System.Drawing.Size(227, 22)
        Me.ExitMenuToolStripMenuItem1.Tag = "ALL"
        Me.ExitMenuToolStripMenuItem1.Text = "Exit menu"
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'picPreviousImg
        '
        Me.picPreviousImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picPreviousImg.Image = CType(resources.GetObject("picPreviousImg.Image"), System.Drawing.Image)
        Me.picPreviousImg.Location = New System.Drawing.Point(72, 320)
        Me.picPreviousImg.Name = "picPreviousImg"
        Me.picPreviousImg.Size = New System.Drawing.Size(56, 56)
        Me.picPreviousImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picPreviousImg.TabIndex = 2
        Me.picPreviousImg.TabStop = False
        Me.picPreviousImg.Visible = False
        '
        'picNextImg
        '
        Me.picNextImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNextImg.Image = CType(resources.GetObject("picNextImg.Image"), System.Drawing.Image)
        Me.picNextImg.Location = New System.Drawing.Point(152, 304)
        Me.picNextImg.Name = "picNextImg"
        Me.picNextImg.Size = New System.Drawing.Size(56, 56)
        Me.picNextImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNextImg.TabIndex = 3
        Me.picNextImg.TabStop = False
        Me.picNextImg.Visible = False
        '
        'tmrRotateImg
        '
        Me.tmrRotateImg.Interval = 1
        '
        'ZoomPictureBox1
        '
        Me.ZoomPictureBox1.BackColor = System.Drawing.Color.Black
        Me.ZoomPictureBox1.ContextMenuStrip = Me.PopupMenu2
        Me.ZoomPictureBox1.EnableMouseDragging = True
        Me.ZoomPictureBox1.EnableMouseWheelZooming = True
        Me.ZoomPictureBox1.Image = Nothing
        Me.ZoomPictureBox1.ImagePosition = New System.Drawing.Point(0, 0)
        Me.ZoomPictureBox1.Location = New System.Drawing.Point(64, 72)
        Me.ZoomPictureBox1.MaximumZoomFactor = 64.0R
        Me.ZoomPictureBox1.MinimumImageHeight = 10
        Me.ZoomPictureBox1.MinimumImageWidth = 10
        Me.ZoomPictureBox1.MouseWheelDivisor = 2000
        Me.ZoomPictureBox1.Name = "ZoomPictureBox1"
        Me.ZoomPictureBox1.Size = New System.Drawing.Size(200, 200)
        Me.ZoomPictureBox1.TabIndex = 4
        Me.ZoomPictureBox1.ZoomFactor = 0.0R
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "jpg"
        Me.SaveFileDialog1.Filter = "jpg files|*.jpg"
        '
        'tmrAnimatedGif
        '
        Me.tmrAnimatedGif.Interval = 50
        '
        'wbThumbChooser
        '
        Me.wbThumbChooser.CustomZoom = 100
        Me.wbThumbChooser.CustomZoomPercentage = 0
        Me.wbThumbChooser.IsWebBrowserContextMenuEnabled = False
        Me.wbThumbChooser.Location = New System.Drawing.Point(288, 544)
        Me.wbThumbChooser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbThumbChooser.Name = "wbThumbChooser"
        Me.wbThumbChooser.ScriptErrorsSuppressed = True
        Me.wbThumbChooser.Size = New System.Drawing.Size(344, 95)
        Me.wbThumbChooser.TabIndex = 5
        Me.wbThumbChooser.UseCustomPercentageHighDPIOnly = False
        Me.wbThumbChooser.UseGlobalZoom = True
        Me.wbThumbChooser.Visible = False
        Me.wbThumbChooser.WebBrowserShortcutsEnabled = False
        '
        'picCloseImg
        '
        Me.picCloseImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCloseImg.Dock = System.Windows.Forms.DockStyle.Right
        Me.picCloseImg.Image = CType(resources.GetObject("picCloseImg.Image"), System.Drawing.Image)
        Me.picCloseImg.Location = New System.Drawing.Point(392, 0)
        Me.picCloseImg.Name = "picCloseImg"
        Me.picCloseImg.Size = New System.Drawing.Size(56, 56)
        Me.picCloseImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCloseImg.TabIndex = 7
        Me.picCloseImg.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCloseImg, "Close")
        '
        'picCropImg
        '
        Me.picCropImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picCropImg.Dock = System.Windows.Forms.DockStyle.Right
        Me.picCropImg.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_crop
        Me.picCropImg.Location = New System.Drawing.Point(336, 0)
        Me.picCropImg.Name = "picCropImg"
        Me.picCropImg.Size = New System.Drawing.Size(56, 56)
        Me.picCropImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picCropImg.TabIndex = 8
        Me.picCropImg.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picCropImg, "Crop image")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 2000
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 500
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'picFavImg
        '
        Me.picFavImg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFavImg.Dock = System.Windows.Forms.DockStyle.Right
        Me.picFavImg.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_fav
        Me.picFavImg.Location = New System.Drawing.Point(56, 0)
        Me.picFavImg.Name = "picFavImg"
        Me.picFavImg.Size = New System.Drawing.Size(56, 56)
        Me.picFavImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFavImg.TabIndex = 9
        Me.picFavImg.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picFavImg, "Add to favorites")
        '
        'picScrollH
        '
        Me.picScrollH.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picScrollH.Image = CType(resources.GetObject("picScrollH.Image"), System.Drawing.Image)
        Me.picScrollH.Location = New System.Drawing.Point(0, 112)
        Me.picScrollH.Name = "picScrollH"
        Me.picScrollH.Size = New System.Drawing.Size(56, 56)
        Me.picScrollH.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picScrollH.TabIndex = 10
        Me.picScrollH.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picScrollH, "Mousewheel scroll horizontally")
        '
        'picScrollV
        '
        Me.picScrollV.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picScrollV.Image = CType(resources.GetObject("picScrollV.Image"), System.Drawing.Image)
        Me.picScrollV.Location = New System.Drawing.Point(0, 168)
        Me.picScrollV.Name = "picScrollV"
        Me.picScrollV.Size = New System.Drawing.Size(56, 56)
        Me.picScrollV.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picScrollV.TabIndex = 11
        Me.picScrollV.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picScrollV, "Mousewheel scroll vertically")
        '
        'picNavigate
        '
        Me.picNavigate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picNavigate.Image = CType(resources.GetObject("picNavigate.Image"), System.Drawing.Image)
        Me.picNavigate.Location = New System.Drawing.Point(0, 56)
        Me.picNavigate.Name = "picNavigate"
        Me.picNavigate.Size = New System.Drawing.Size(56, 56)
        Me.picNavigate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNavigate.TabIndex = 12
        Me.picNavigate.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picNavigate, "Mousewheel navigate")
        '
        'picZoom
        '
        Me.picZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picZoom.Image = CType(resources.GetObject("picZoom.Image"), System.Drawing.Image)
        Me.picZoom.Location = New System.Drawing.Point(0, 0)
        Me.picZoom.Name = "picZoom"
        Me.picZoom.Size = New System.Drawing.Size(56, 56)
        Me.picZoom.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picZoom.TabIndex = 13
        Me.picZoom.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picZoom, "Mousewheel zoom")
        '
        'picFlipX
        '
        Me.picFlipX.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFlipX.Dock = System.Windows.Forms.DockStyle.Right
        Me.picFlipX.Image = CType(resources.GetObject("picFlipX.Image"), System.Drawing.Image)
        Me.picFlipX.Location = New System.Drawing.Point(280, 0)
        Me.picFlipX.Name = "picFlipX"
        Me.picFlipX.Size = New System.Drawing.Size(56, 56)
        Me.picFlipX.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFlipX.TabIndex = 10
        Me.picFlipX.TabStop = False
        Me.picFlipX.Tag = ""
        Me.ToolTip1.SetToolTip(Me.picFlipX, "Flip horizontal")
        '
        'picFlipY
        '
        Me.picFlipY.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picFlipY.Dock = System.Windows.Forms.DockStyle.Right
        Me.picFlipY.Image = CType(resources.GetObject("picFlipY.Image"), System.Drawing.Image)
        Me.picFlipY.Location = New System.Drawing.Point(224, 0)
        Me.picFlipY.Name = "picFlipY"
        Me.picFlipY.Size = New System.Drawing.Size(56, 56)
        Me.picFlipY.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picFlipY.TabIndex = 11
        Me.picFlipY.TabStop = False
        Me.picFlipY.Tag = ""
        Me.ToolTip1.SetToolTip(Me.picFlipY, "Flip vertical")
        '
        'picSetWallpaper
        '
        Me.picSetWallpaper.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picSetWallpaper.Dock = System.Windows.Forms.DockStyle.Right
        Me.picSetWallpaper.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_wallpaper
        Me.picSetWallpaper.Location = New System.Drawing.Point(0, 0)
        Me.picSetWallpaper.Name = "picSetWallpaper"
        Me.picSetWallpaper.Size = New System.Drawing.Size(56, 56)
        Me.picSetWallpaper.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picSetWallpaper.TabIndex = 12
        Me.picSetWallpaper.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picSetWallpaper, "Set as desktop wallpaper")
        '
        'picRotateLeft
        '
        Me.picRotateLeft.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picRotateLeft.Dock = System.Windows.Forms.DockStyle.Right
        Me.picRotateLeft.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_rotateleft
        Me.picRotateLeft.Location = New System.Drawing.Point(112, 0)
        Me.picRotateLeft.Name = "picRotateLeft"
        Me.picRotateLeft.Size = New System.Drawing.Size(56, 56)
        Me.picRotateLeft.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picRotateLeft.TabIndex = 13
        Me.picRotateLeft.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picRotateLeft, "Hold to rotate counterclockwise")
        '
        'picRotateRight
        '
        Me.picRotateRight.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picRotateRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.picRotateRight.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_rotateright
        Me.picRotateRight.Location = New System.Drawing.Point(168, 0)
        Me.picRotateRight.Name = "picRotateRight"
        Me.picRotateRight.Size = New System.Drawing.Size(56, 56)
        Me.picRotateRight.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picRotateRight.TabIndex = 14
        Me.picRotateRight.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picRotateRight, "Hold to rotate clockwise")
        '
        'tmrDebug
        '
        Me.tmrDebug.Interval = 10
        '
        'pnlControls
        '
        Me.pnlControls.Controls.Add(Me.picSetWallpaper)
        Me.pnlControls.Controls.Add(Me.picFavImg)
        Me.pnlControls.Controls.Add(Me.picRotateLeft)
        Me.pnlControls.Controls.Add(Me.picRotateRight)
        Me.pnlControls.Controls.Add(Me.picFlipY)
        Me.pnlControls.Controls.Add(Me.picFlipX)
        Me.pnlControls.Controls.Add(Me.picCropImg)
        Me.pnlControls.Controls.Add(Me.picCloseImg)
        Me.pnlControls.Location = New System.Drawing.Point(288, 184)
        Me.pnlControls.Name = "pnlControls"
        Me.pnlControls.Size = New System.Drawing.Size(448, 56)
        Me.pnlControls.TabIndex = 0
        Me.pnlControls.Visible = False
        '
        'pnlMousewheel
        '
        Me.pnlMousewheel.Controls.Add(Me.picZoom)
        Me.pnlMousewheel.Controls.Add(Me.picScrollH)
        Me.pnlMousewheel.Controls.Add(Me.picNavigate)
        Me.pnlMousewheel.Controls.Add(Me.picScrollV)
        Me.pnlMousewheel.Location = New System.Drawing.Point(768, 24)
        Me.pnlMousewheel.Name = "pnlMousewheel"
        Me.pnlMousewheel.Size = New System.Drawing.Size(56, 224)
        Me.pnlMousewheel.TabIndex = 14
        Me.pnlMousewheel.Visible = False
        '
        'picAnimatedGif
        '
        Me.picAnimatedGif.ContextMenuStrip = Me.PopupMenu2
        Me.picAnimatedGif.Location = New System.Drawing.Point(408, 272)
        Me.picAnimatedGif.Name = "picAnimatedGif"
        Me.picAnimatedGif.Size = New System.Drawing.Size(440, 216)
        Me.picAnimatedGif.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picAnimatedGif.TabIndex = 15
        Me.picAnimatedGif.TabStop = False
        Me.picAnimatedGif.Visible = False
        '
        'bgwImageDetails
        '
        Me.bgwImageDetails.WorkerSupportsCancellation = True
        '
        'DeleteImageFromComputerToolStripMenuItem
        '
        Me.DeleteImageFromComputerToolStripMenuItem.Name = "DeleteImageFromComputerToolStripMenuItem"
        Me.DeleteImageFromComputerToolStripMenuItem.ShortcutKeyDisplayString = "Del"
        Me.DeleteImageFromComputerToolStripMenuItem.Size = New System.Drawing.Size(251, 22)
        Me.DeleteImageFromComputerToolStripMenuItem.Text = "Delete image from computer"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(224, 6)
        '
        'frmMaxPic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(999, 687)
        Me.ContextMenuStrip = Me.PopupMenu1
        Me.Controls.Add(Me.picAnimatedGif)
        Me.Controls.Add(Me.pnlMousewheel)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.pnlControls)
        Me.Controls.Add(Me.wbThumbChooser)
        Me.Controls.Add(Me.picPreviousImg)
        Me.Controls.Add(Me.ZoomPictureBox1)
        Me.Controls.Add(Me.picNextImg)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(-20000, -20000)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMaxPic"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Image Viewer"
        Me.TopMost = True
        Me.PopupMenu1.ResumeLayout(False)
        Me.PopupMenu2.ResumeLayout(False)
        CType(Me.picPreviousImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNextImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCloseImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picCropImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFavImg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picScrollV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picNavigate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picZoom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFlipX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picFlipY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picSetWallpaper, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRotateLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picRotateRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlControls.ResumeLayout(False)
        Me.pnlMousewheel.ResumeLayout(False)
        CType(Me.picAnimatedGif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
