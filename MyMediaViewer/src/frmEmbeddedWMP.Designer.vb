<Global.System.Runtime.InteropServices.ComVisibleAttribute(True), Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmbeddedWMP
    Inherits EZFPManagedContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlTopButtons = New System.Windows.Forms.Panel()
        Me.cbOptions = New MyMediaViewer.EZFP_Button()
        Me.cbOnTop = New MyMediaViewer.EZFP_Button()
        Me.cbTransform = New MyMediaViewer.EZFP_Button()
        Me.cbScreenshot = New MyMediaViewer.EZFP_Button()
        Me.cbCreateVideoClip = New MyMediaViewer.EZFP_Button()
        Me.chkEndTime = New MyMediaViewer.EZFP_Checkbox()
        Me.chkStartTime = New MyMediaViewer.EZFP_Checkbox()
        Me.cbFavorite = New MyMediaViewer.EZFP_Button()
        Me.cbOpen = New MyMediaViewer.EZFP_Button()
        Me.pnlBottomContainer = New System.Windows.Forms.Panel()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.tsPlayer = New System.Windows.Forms.ToolStrip()
        Me.tbPrevious = New System.Windows.Forms.ToolStripButton()
        Me.tbPlayPause = New System.Windows.Forms.ToolStripButton()
        Me.tbStop = New System.Windows.Forms.ToolStripButton()
        Me.tbNext = New System.Windows.Forms.ToolStripButton()
        Me.tsSep1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbJumpBack = New System.Windows.Forms.ToolStripButton()
        Me.tbJumpForward = New System.Windows.Forms.ToolStripButton()
        Me.tsSep2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbMute = New System.Windows.Forms.ToolStripButton()
        Me.tbVolumeDown = New System.Windows.Forms.ToolStripButton()
        Me.tbVolumeUp = New System.Windows.Forms.ToolStripButton()
        Me.tsSep3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tbAutoPlay = New System.Windows.Forms.ToolStripButton()
        Me.tbShufflePlay = New System.Windows.Forms.ToolStripButton()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.chkRepeat = New MyMediaViewer.EZFP_Checkbox()
        Me.chkRotatePlaylist = New MyMediaViewer.EZFP_Checkbox()
        Me.nRotatePlaylist = New System.Windows.Forms.NumericUpDown()
        Me.mediaProgress = New MyMediaViewer.frmEmbeddedWMP.MediaTrackBar()
        Me.Split1 = New System.Windows.Forms.SplitContainer()
        Me.PlayerSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.pnlVideoInfo = New System.Windows.Forms.Panel()
        Me.wbMovieDetails = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlVideoInfoHeader = New System.Windows.Forms.Panel()
        Me.lblVideoInfoHeader = New System.Windows.Forms.Label()
        Me.cbVideoInfoEC = New MyMediaViewer.EZFP_Button()
        Me.mvplayer = New AxWMPLib.AxWindowsMediaPlayer()
        Me.picOverlayEZFPLogo = New System.Windows.Forms.PictureBox()
        Me.pnlTransformControls = New System.Windows.Forms.Panel()
        Me.tsTransform = New System.Windows.Forms.ToolStrip()
        Me.tbTransformZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformLeft = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformRight = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformUp = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformDown = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformReset = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformSave = New System.Windows.Forms.ToolStripButton()
        Me.tbTransformClose = New System.Windows.Forms.ToolStripButton()
        Me.panelOptions = New System.Windows.Forms.Panel()
        Me.wbPlayerOptions = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlOptionValues = New System.Windows.Forms.Panel()
        Me.chkVidPreview = New MyMediaViewer.EZFP_Checkbox()
        Me.chkLastPosition = New MyMediaViewer.EZFP_Checkbox()
        Me.chkRememberVolume = New MyMediaViewer.EZFP_Checkbox()
        Me.chkPlayerMessages = New MyMediaViewer.EZFP_Checkbox()
        Me.chkPlayerAutoHideControls = New MyMediaViewer.EZFP_Checkbox()
        Me.chkPlayClipsOnly = New MyMediaViewer.EZFP_Checkbox()
        Me.chkPlayerRandomPosition = New MyMediaViewer.EZFP_Checkbox()
        Me.chkMaxFull = New MyMediaViewer.EZFP_Checkbox()
        Me.wbVideoScenes = New MyMediaViewer.EZFP_Webbrowser()
        Me.WebBrowser3 = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlScenesClipsHeader = New System.Windows.Forms.Panel()
        Me.cbShowClips = New MyMediaViewer.EZFP_Button()
        Me.cbShowScenes = New MyMediaViewer.EZFP_Button()
        Me.cbVideoScenesClipsEC = New MyMediaViewer.EZFP_Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.popupOnTopMenu = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.OnTopAlwaysToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnTopWhilePlayingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OnTopNeverToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.popupSaveScreenshotMenu = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.SaveToSnapshotFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveScreenshotAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveToQuickAccessToolStripMenuItem = New MyMediaViewer.EZFP_ToolStripMenuItem()
        Me.popupOpen = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.OpenVideoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VideoInfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlTopButtons.SuspendLayout()
        Me.pnlBottomContainer.SuspendLayout()
        Me.pnlBottomControls.SuspendLayout()
        Me.tsPlayer.SuspendLayout()
        CType(Me.nRotatePlaylist, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.mediaProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Split1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split1.Panel1.SuspendLayout()
        Me.Split1.Panel2.SuspendLayout()
        Me.Split1.SuspendLayout()
        CType(Me.PlayerSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PlayerSplitContainer.Panel1.SuspendLayout()
        Me.PlayerSplitContainer.Panel2.SuspendLayout()
        Me.PlayerSplitContainer.SuspendLayout()
        Me.pnlVideoInfo.SuspendLayout()
        Me.pnlVideoInfoHeader.SuspendLayout()
        CType(Me.picOverlayEZFPLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTransformControls.SuspendLayout()
        Me.tsTransform.SuspendLayout()
        Me.panelOptions.SuspendLayout()
        Me.pnlOptionValues.SuspendLayout()
        Me.pnlScenesClipsHeader.SuspendLayout()
        Me.popupOnTopMenu.SuspendLayout()
        Me.popupSaveScreenshotMenu.SuspendLayout()
        Me.popupOpen.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTopButtons
        '
        Me.pnlTopButtons.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.pnlTopButtons.Controls.Add(Me.cbCreateVideoClip)
        Me.pnlTopButtons.Controls.Add(Me.chkEndTime)
        Me.pnlTopButtons.Controls.Add(Me.chkStartTime)
        Me.pnlTopButtons.Controls.Add(Me.cbFavorite)
        Me.pnlTopButtons.Controls.Add(Me.cbOpen)
        Me.pnlTopButtons.Controls.Add(Me.cbScreenshot)
        Me.pnlTopButtons.Controls.Add(Me.cbTransform)
        Me.pnlTopButtons.Controls.Add(Me.cbOnTop)
        Me.pnlTopButtons.Controls.Add(Me.cbOptions)
        Me.pnlTopButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopButtons.Location = New System.Drawing.Point(8, 26)
        Me.pnlTopButtons.Name = "pnlTopButtons"
        Me.pnlTopButtons.Padding = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.pnlTopButtons.Size = New System.Drawing.Size(944, 32)
        Me.pnlTopButtons.TabIndex = 68
        '
        'cbOptions
        '
        Me.cbOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOptions.Name = "cbOptions"
        Me.cbOptions.Size = New System.Drawing.Size(70, 26)
        Me.cbOptions.TabIndex = 8
        Me.cbOptions.Text = "Options"
        Me.cbOptions.UseCustomColors = True
        '
        'cbOnTop
        '
        Me.cbOnTop.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOnTop.Name = "cbOnTop"
        Me.cbOnTop.ShowDropdownArrow = True
        Me.cbOnTop.Size = New System.Drawing.Size(80, 26)
        Me.cbOnTop.TabIndex = 7
        Me.cbOnTop.Text = "On top"
        Me.cbOnTop.UseCustomColors = True
        '
        'cbTransform
        '
        Me.cbTransform.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbTransform.Name = "cbTransform"
        Me.cbTransform.Size = New System.Drawing.Size(80, 26)
        Me.cbTransform.TabIndex = 6
        Me.cbTransform.Text = "Transform"
        Me.cbTransform.UseCustomColors = True
        '
        'cbScreenshot
        '
        Me.cbScreenshot.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbScreenshot.Name = "cbScreenshot"
        Me.cbScreenshot.ShowDropdownArrow = True
        Me.cbScreenshot.Size = New System.Drawing.Size(100, 26)
        Me.cbScreenshot.TabIndex = 5
        Me.cbScreenshot.Text = "Screenshot"
        Me.cbScreenshot.UseCustomColors = True
        '
        'cbCreateVideoClip
        '
        Me.cbCreateVideoClip.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbCreateVideoClip.Name = "cbCreateVideoClip"
        Me.cbCreateVideoClip.Size = New System.Drawing.Size(90, 26)
        Me.cbCreateVideoClip.TabIndex = 4
        Me.cbCreateVideoClip.Text = "Create clip"
        Me.cbCreateVideoClip.UseCustomColors = True
        '
        'chkEndTime
        '
        Me.chkEndTime.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkEndTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkEndTime.Name = "chkEndTime"
        Me.chkEndTime.Size = New System.Drawing.Size(60, 26)
        Me.chkEndTime.TabIndex = 3
        Me.chkEndTime.Text = "End"
        Me.chkEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkStartTime
        '
        Me.chkStartTime.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkStartTime.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkStartTime.Name = "chkStartTime"
        Me.chkStartTime.Size = New System.Drawing.Size(60, 26)
        Me.chkStartTime.TabIndex = 2
        Me.chkStartTime.Text = "Start"
        Me.chkStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cbFavorite
        '
        Me.cbFavorite.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbFavorite.Name = "cbFavorite"
        Me.cbFavorite.Size = New System.Drawing.Size(80, 26)
        Me.cbFavorite.TabIndex = 1
        Me.cbFavorite.Text = "Favorite"
        Me.cbFavorite.UseCustomColors = True
        '
        'cbOpen
        '
        Me.cbOpen.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbOpen.Name = "cbOpen"
        Me.cbOpen.ShowDropdownArrow = True
        Me.cbOpen.Size = New System.Drawing.Size(70, 26)
        Me.cbOpen.TabIndex = 0
        Me.cbOpen.Text = "Open"
        Me.cbOpen.UseCustomColors = True
        '
        'pnlBottomContainer
        '
        Me.pnlBottomContainer.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.pnlBottomContainer.Controls.Add(Me.pnlBottomControls)
        Me.pnlBottomContainer.Controls.Add(Me.mediaProgress)
        Me.pnlBottomContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomContainer.Location = New System.Drawing.Point(8, 538)
        Me.pnlBottomContainer.Name = "pnlBottomContainer"
        Me.pnlBottomContainer.Size = New System.Drawing.Size(944, 60)
        Me.pnlBottomContainer.TabIndex = 69
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.tsPlayer)
        Me.pnlBottomControls.Controls.Add(Me.lblSpeed)
        Me.pnlBottomControls.Controls.Add(Me.lblPosition)
        Me.pnlBottomControls.Controls.Add(Me.chkRepeat)
        Me.pnlBottomControls.Controls.Add(Me.chkRotatePlaylist)
        Me.pnlBottomControls.Controls.Add(Me.nRotatePlaylist)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Padding = New System.Windows.Forms.Padding(2, 3, 4, 3)
        Me.pnlBottomControls.Size = New System.Drawing.Size(944, 32)
        Me.pnlBottomControls.TabIndex = 1
        '
        'tsPlayer
        '
        Me.tsPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsPlayer.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsPlayer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbPrevious, Me.tbPlayPause, Me.tbStop, Me.tbNext, Me.tsSep1, Me.tbJumpBack, Me.tbJumpForward, Me.tsSep2, Me.tbMute, Me.tbVolumeDown, Me.tbVolumeUp, Me.tsSep3, Me.tbAutoPlay, Me.tbShufflePlay})
        Me.tsPlayer.Name = "tsPlayer"
        Me.tsPlayer.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsPlayer.TabIndex = 0
        '
        'tbPrevious
        '
        Me.tbPrevious.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbPrevious.Name = "tbPrevious"
        Me.tbPrevious.Text = "|<"
        Me.tbPrevious.ToolTipText = "Previous video"
        '
        'tbPlayPause
        '
        Me.tbPlayPause.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbPlayPause.Name = "tbPlayPause"
        Me.tbPlayPause.Text = "Play"
        Me.tbPlayPause.ToolTipText = "Play / Pause"
        '
        'tbStop
        '
        Me.tbStop.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbStop.Name = "tbStop"
        Me.tbStop.Text = "Stop"
        '
        'tbNext
        '
        Me.tbNext.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbNext.Name = "tbNext"
        Me.tbNext.Text = ">|"
        Me.tbNext.ToolTipText = "Next video"
        '
        'tbJumpBack
        '
        Me.tbJumpBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbJumpBack.Name = "tbJumpBack"
        Me.tbJumpBack.Text = "-5s"
        '
        'tbJumpForward
        '
        Me.tbJumpForward.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbJumpForward.Name = "tbJumpForward"
        Me.tbJumpForward.Text = "+5s"
        '
        'tbMute
        '
        Me.tbMute.CheckOnClick = True
        Me.tbMute.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbMute.Name = "tbMute"
        Me.tbMute.Text = "Mute"
        '
        'tbVolumeDown
        '
        Me.tbVolumeDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbVolumeDown.Name = "tbVolumeDown"
        Me.tbVolumeDown.Text = "Vol -"
        '
        'tbVolumeUp
        '
        Me.tbVolumeUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbVolumeUp.Name = "tbVolumeUp"
        Me.tbVolumeUp.Text = "Vol +"
        '
        'tbAutoPlay
        '
        Me.tbAutoPlay.CheckOnClick = True
        Me.tbAutoPlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbAutoPlay.Name = "tbAutoPlay"
        Me.tbAutoPlay.Text = "Auto-play"
        Me.tbAutoPlay.ToolTipText = "Play the next video when this one ends"
        '
        'tbShufflePlay
        '
        Me.tbShufflePlay.CheckOnClick = True
        Me.tbShufflePlay.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbShufflePlay.Name = "tbShufflePlay"
        Me.tbShufflePlay.Text = "Shuffle"
        '
        'lblSpeed
        '
        Me.lblSpeed.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblSpeed.ForeColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(50, 26)
        Me.lblSpeed.TabIndex = 5
        Me.lblSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPosition
        '
        Me.lblPosition.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblPosition.ForeColor = System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(203, Byte), Integer))
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(130, 26)
        Me.lblPosition.TabIndex = 4
        Me.lblPosition.Text = "00:00:00 / 00:00:00"
        Me.lblPosition.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkRepeat
        '
        Me.chkRepeat.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkRepeat.ConfigParam = "ezfpplayerrepeat"
        Me.chkRepeat.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkRepeat.Name = "chkRepeat"
        Me.chkRepeat.Size = New System.Drawing.Size(60, 26)
        Me.chkRepeat.TabIndex = 3
        Me.chkRepeat.Text = "Repeat"
        Me.chkRepeat.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkRotatePlaylist
        '
        Me.chkRotatePlaylist.Appearance = System.Windows.Forms.Appearance.Button
        Me.chkRotatePlaylist.ConfigParam = "ezfpplayerrotate"
        Me.chkRotatePlaylist.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkRotatePlaylist.Name = "chkRotatePlaylist"
        Me.chkRotatePlaylist.Size = New System.Drawing.Size(60, 26)
        Me.chkRotatePlaylist.TabIndex = 2
        Me.chkRotatePlaylist.Text = "Rotate"
        Me.chkRotatePlaylist.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'nRotatePlaylist
        '
        Me.nRotatePlaylist.Dock = System.Windows.Forms.DockStyle.Right
        Me.nRotatePlaylist.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nRotatePlaylist.Maximum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.nRotatePlaylist.Name = "nRotatePlaylist"
        Me.nRotatePlaylist.Size = New System.Drawing.Size(50, 20)
        Me.nRotatePlaylist.TabIndex = 1
        '
        'mediaProgress
        '
        Me.mediaProgress.AutoSize = False
        Me.mediaProgress.Dock = System.Windows.Forms.DockStyle.Top
        Me.mediaProgress.Name = "mediaProgress"
        Me.mediaProgress.Size = New System.Drawing.Size(944, 26)
        Me.mediaProgress.TabIndex = 0
        Me.mediaProgress.TabStop = False
        Me.mediaProgress.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'Split1
        '
        Me.Split1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(12, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.Split1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.Split1.Name = "Split1"
        '
        'Split1.Panel1
        '
        Me.Split1.Panel1.Controls.Add(Me.PlayerSplitContainer)
        '
        'Split1.Panel2
        '
        Me.Split1.Panel2.Controls.Add(Me.wbVideoScenes)
        Me.Split1.Panel2.Controls.Add(Me.WebBrowser3)
        Me.Split1.Panel2.Controls.Add(Me.pnlScenesClipsHeader)
        Me.Split1.Size = New System.Drawing.Size(944, 480)
        Me.Split1.SplitterDistance = 704
        Me.Split1.SplitterWidth = 3
        Me.Split1.TabIndex = 70
        '
        'PlayerSplitContainer
        '
        Me.PlayerSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PlayerSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.PlayerSplitContainer.Name = "PlayerSplitContainer"
        '
        'PlayerSplitContainer.Panel1
        '
        Me.PlayerSplitContainer.Panel1.Controls.Add(Me.pnlVideoInfo)
        '
        'PlayerSplitContainer.Panel2
        '
        Me.PlayerSplitContainer.Panel2.BackColor = System.Drawing.Color.Black
        Me.PlayerSplitContainer.Panel2.Controls.Add(Me.mvplayer)
        Me.PlayerSplitContainer.Panel2.Controls.Add(Me.picOverlayEZFPLogo)
        Me.PlayerSplitContainer.Panel2.Controls.Add(Me.pnlTransformControls)
        Me.PlayerSplitContainer.Panel2.Controls.Add(Me.panelOptions)
        Me.PlayerSplitContainer.Size = New System.Drawing.Size(704, 480)
        Me.PlayerSplitContainer.SplitterDistance = 220
        Me.PlayerSplitContainer.SplitterWidth = 3
        Me.PlayerSplitContainer.TabIndex = 0
        '
        'pnlVideoInfo
        '
        Me.pnlVideoInfo.Controls.Add(Me.wbMovieDetails)
        Me.pnlVideoInfo.Controls.Add(Me.pnlVideoInfoHeader)
        Me.pnlVideoInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoInfo.Name = "pnlVideoInfo"
        Me.pnlVideoInfo.TabIndex = 0
        '
        'wbMovieDetails
        '
        Me.wbMovieDetails.CustomZoom = 100
        Me.wbMovieDetails.CustomZoomPercentage = 100
        Me.wbMovieDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMovieDetails.IsWebBrowserContextMenuEnabled = False
        Me.wbMovieDetails.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbMovieDetails.Name = "wbMovieDetails"
        Me.wbMovieDetails.ScriptErrorsSuppressed = True
        Me.wbMovieDetails.TabIndex = 1
        Me.wbMovieDetails.UseCustomPercentageHighDPIOnly = False
        Me.wbMovieDetails.UseGlobalZoom = True
        Me.wbMovieDetails.WebBrowserShortcutsEnabled = False
        '
        'pnlVideoInfoHeader
        '
        Me.pnlVideoInfoHeader.Controls.Add(Me.lblVideoInfoHeader)
        Me.pnlVideoInfoHeader.Controls.Add(Me.cbVideoInfoEC)
        Me.pnlVideoInfoHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideoInfoHeader.Name = "pnlVideoInfoHeader"
        Me.pnlVideoInfoHeader.Size = New System.Drawing.Size(220, 24)
        Me.pnlVideoInfoHeader.TabIndex = 0
        '
        'lblVideoInfoHeader
        '
        Me.lblVideoInfoHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblVideoInfoHeader.Name = "lblVideoInfoHeader"
        Me.lblVideoInfoHeader.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblVideoInfoHeader.TabIndex = 1
        Me.lblVideoInfoHeader.Text = "VIDEO INFO"
        Me.lblVideoInfoHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbVideoInfoEC
        '
        Me.cbVideoInfoEC.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbVideoInfoEC.Name = "cbVideoInfoEC"
        Me.cbVideoInfoEC.Size = New System.Drawing.Size(24, 24)
        Me.cbVideoInfoEC.TabIndex = 0
        Me.cbVideoInfoEC.UseCustomColors = True
        '
        'mvplayer
        '
        Me.mvplayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mvplayer.Name = "mvplayer"
        Me.mvplayer.TabIndex = 0
        '
        'picOverlayEZFPLogo
        '
        Me.picOverlayEZFPLogo.BackColor = System.Drawing.Color.Black
        Me.picOverlayEZFPLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picOverlayEZFPLogo.Name = "picOverlayEZFPLogo"
        Me.picOverlayEZFPLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picOverlayEZFPLogo.TabIndex = 1
        Me.picOverlayEZFPLogo.TabStop = False
        Me.picOverlayEZFPLogo.Visible = False
        '
        'pnlTransformControls
        '
        Me.pnlTransformControls.Controls.Add(Me.tsTransform)
        Me.pnlTransformControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlTransformControls.Name = "pnlTransformControls"
        Me.pnlTransformControls.Size = New System.Drawing.Size(481, 28)
        Me.pnlTransformControls.TabIndex = 2
        Me.pnlTransformControls.Visible = False
        '
        'tsTransform
        '
        Me.tsTransform.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tsTransform.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTransform.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tbTransformZoomIn, Me.tbTransformZoomOut, Me.tbTransformLeft, Me.tbTransformRight, Me.tbTransformUp, Me.tbTransformDown, Me.tbTransformReset, Me.tbTransformSave, Me.tbTransformClose})
        Me.tsTransform.Name = "tsTransform"
        Me.tsTransform.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.tsTransform.TabIndex = 0
        '
        'tbTransformZoomIn
        '
        Me.tbTransformZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformZoomIn.Name = "tbTransformZoomIn"
        Me.tbTransformZoomIn.Text = "Zoom +"
        '
        'tbTransformZoomOut
        '
        Me.tbTransformZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformZoomOut.Name = "tbTransformZoomOut"
        Me.tbTransformZoomOut.Text = "Zoom -"
        '
        'tbTransformLeft
        '
        Me.tbTransformLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformLeft.Name = "tbTransformLeft"
        Me.tbTransformLeft.Text = "Left"
        '
        'tbTransformRight
        '
        Me.tbTransformRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformRight.Name = "tbTransformRight"
        Me.tbTransformRight.Text = "Right"
        '
        'tbTransformUp
        '
        Me.tbTransformUp.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformUp.Name = "tbTransformUp"
        Me.tbTransformUp.Text = "Up"
        '
        'tbTransformDown
        '
        Me.tbTransformDown.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformDown.Name = "tbTransformDown"
        Me.tbTransformDown.Text = "Down"
        '
        'tbTransformReset
        '
        Me.tbTransformReset.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformReset.Name = "tbTransformReset"
        Me.tbTransformReset.Text = "Reset"
        '
        'tbTransformSave
        '
        Me.tbTransformSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformSave.Name = "tbTransformSave"
        Me.tbTransformSave.Text = "Save"
        '
        'tbTransformClose
        '
        Me.tbTransformClose.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tbTransformClose.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tbTransformClose.Name = "tbTransformClose"
        Me.tbTransformClose.Text = "Close"
        '
        'panelOptions
        '
        Me.panelOptions.Controls.Add(Me.wbPlayerOptions)
        Me.panelOptions.Controls.Add(Me.pnlOptionValues)
        Me.panelOptions.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelOptions.Name = "panelOptions"
        Me.panelOptions.Size = New System.Drawing.Size(430, 480)
        Me.panelOptions.TabIndex = 3
        Me.panelOptions.Visible = False
        '
        'wbPlayerOptions
        '
        Me.wbPlayerOptions.CustomZoom = 100
        Me.wbPlayerOptions.CustomZoomPercentage = 100
        Me.wbPlayerOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbPlayerOptions.IsWebBrowserContextMenuEnabled = False
        Me.wbPlayerOptions.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbPlayerOptions.Name = "wbPlayerOptions"
        Me.wbPlayerOptions.ScriptErrorsSuppressed = True
        Me.wbPlayerOptions.TabIndex = 0
        Me.wbPlayerOptions.UseCustomPercentageHighDPIOnly = False
        Me.wbPlayerOptions.UseGlobalZoom = True
        Me.wbPlayerOptions.WebBrowserShortcutsEnabled = False
        '
        'pnlOptionValues
        '
        Me.pnlOptionValues.Controls.Add(Me.chkVidPreview)
        Me.pnlOptionValues.Controls.Add(Me.chkLastPosition)
        Me.pnlOptionValues.Controls.Add(Me.chkRememberVolume)
        Me.pnlOptionValues.Controls.Add(Me.chkPlayerMessages)
        Me.pnlOptionValues.Controls.Add(Me.chkPlayerAutoHideControls)
        Me.pnlOptionValues.Controls.Add(Me.chkPlayClipsOnly)
        Me.pnlOptionValues.Controls.Add(Me.chkPlayerRandomPosition)
        Me.pnlOptionValues.Controls.Add(Me.chkMaxFull)
        Me.pnlOptionValues.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlOptionValues.Name = "pnlOptionValues"
        Me.pnlOptionValues.Size = New System.Drawing.Size(430, 0)
        Me.pnlOptionValues.TabIndex = 1
        Me.pnlOptionValues.Visible = False
        '
        'chkVidPreview
        '
        Me.chkVidPreview.ConfigParam = "ezfpplayervidpreview"
        Me.chkVidPreview.Name = "chkVidPreview"
        Me.chkVidPreview.Text = "Hover preview"
        '
        'chkLastPosition
        '
        Me.chkLastPosition.ConfigParam = "ezfpplayerlastposition"
        Me.chkLastPosition.Name = "chkLastPosition"
        Me.chkLastPosition.Text = "Save position"
        '
        'chkRememberVolume
        '
        Me.chkRememberVolume.ConfigParam = "ezfpplayerremembervolume"
        Me.chkRememberVolume.Name = "chkRememberVolume"
        Me.chkRememberVolume.Text = "Save volume"
        '
        'chkPlayerMessages
        '
        Me.chkPlayerMessages.ConfigParam = "ezfpplayermessages"
        Me.chkPlayerMessages.Name = "chkPlayerMessages"
        Me.chkPlayerMessages.Text = "On-screen messages"
        '
        'chkPlayerAutoHideControls
        '
        Me.chkPlayerAutoHideControls.ConfigParam = "ezfpplayerautohidecontrols"
        Me.chkPlayerAutoHideControls.Name = "chkPlayerAutoHideControls"
        Me.chkPlayerAutoHideControls.Text = "Auto-hide controls"
        '
        'chkPlayClipsOnly
        '
        Me.chkPlayClipsOnly.ConfigParam = "ezfpplayerclipsonly"
        Me.chkPlayClipsOnly.Name = "chkPlayClipsOnly"
        Me.chkPlayClipsOnly.Text = "Clips only"
        '
        'chkPlayerRandomPosition
        '
        Me.chkPlayerRandomPosition.ConfigParam = "ezfpplayerrandomposition"
        Me.chkPlayerRandomPosition.Name = "chkPlayerRandomPosition"
        Me.chkPlayerRandomPosition.Text = "Random position"
        '
        'chkMaxFull
        '
        Me.chkMaxFull.ConfigParam = "ezfpplayermaxfull"
        Me.chkMaxFull.Name = "chkMaxFull"
        Me.chkMaxFull.Text = "Video only when maximized"
        '
        'wbVideoScenes
        '
        Me.wbVideoScenes.CustomZoom = 100
        Me.wbVideoScenes.CustomZoomPercentage = 100
        Me.wbVideoScenes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbVideoScenes.IsWebBrowserContextMenuEnabled = False
        Me.wbVideoScenes.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbVideoScenes.Name = "wbVideoScenes"
        Me.wbVideoScenes.ScriptErrorsSuppressed = True
        Me.wbVideoScenes.TabIndex = 1
        Me.wbVideoScenes.Tag = 0
        Me.wbVideoScenes.UseCustomPercentageHighDPIOnly = False
        Me.wbVideoScenes.UseGlobalZoom = True
        Me.wbVideoScenes.WebBrowserShortcutsEnabled = False
        '
        'WebBrowser3
        '
        Me.WebBrowser3.CustomZoom = 100
        Me.WebBrowser3.CustomZoomPercentage = 100
        Me.WebBrowser3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser3.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser3.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser3.Name = "WebBrowser3"
        Me.WebBrowser3.ScriptErrorsSuppressed = True
        Me.WebBrowser3.TabIndex = 2
        Me.WebBrowser3.UseCustomPercentageHighDPIOnly = False
        Me.WebBrowser3.UseGlobalZoom = True
        Me.WebBrowser3.Visible = False
        Me.WebBrowser3.WebBrowserShortcutsEnabled = False
        '
        'pnlScenesClipsHeader
        '
        Me.pnlScenesClipsHeader.Controls.Add(Me.cbShowClips)
        Me.pnlScenesClipsHeader.Controls.Add(Me.cbShowScenes)
        Me.pnlScenesClipsHeader.Controls.Add(Me.cbVideoScenesClipsEC)
        Me.pnlScenesClipsHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScenesClipsHeader.Name = "pnlScenesClipsHeader"
        Me.pnlScenesClipsHeader.Size = New System.Drawing.Size(237, 24)
        Me.pnlScenesClipsHeader.TabIndex = 0
        '
        'cbShowClips
        '
        Me.cbShowClips.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbShowClips.Enabled = False
        Me.cbShowClips.Name = "cbShowClips"
        Me.cbShowClips.Size = New System.Drawing.Size(60, 24)
        Me.cbShowClips.TabIndex = 2
        Me.cbShowClips.Text = "Clips"
        Me.cbShowClips.UseCustomColors = True
        '
        'cbShowScenes
        '
        Me.cbShowScenes.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbShowScenes.Name = "cbShowScenes"
        Me.cbShowScenes.Size = New System.Drawing.Size(60, 24)
        Me.cbShowScenes.TabIndex = 1
        Me.cbShowScenes.Text = "Scenes"
        Me.cbShowScenes.UseCustomColors = True
        '
        'cbVideoScenesClipsEC
        '
        Me.cbVideoScenesClipsEC.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbVideoScenesClipsEC.Name = "cbVideoScenesClipsEC"
        Me.cbVideoScenesClipsEC.Size = New System.Drawing.Size(24, 24)
        Me.cbVideoScenesClipsEC.TabIndex = 0
        Me.cbVideoScenesClipsEC.UseCustomColors = True
        '
        'popupOnTopMenu
        '
        Me.popupOnTopMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OnTopAlwaysToolStripMenuItem, Me.OnTopWhilePlayingToolStripMenuItem, Me.OnTopNeverToolStripMenuItem})
        Me.popupOnTopMenu.Name = "popupOnTopMenu"
        '
        'OnTopAlwaysToolStripMenuItem
        '
        Me.OnTopAlwaysToolStripMenuItem.Name = "OnTopAlwaysToolStripMenuItem"
        Me.OnTopAlwaysToolStripMenuItem.Tag = "1"
        Me.OnTopAlwaysToolStripMenuItem.Text = "Always on top"
        '
        'OnTopWhilePlayingToolStripMenuItem
        '
        Me.OnTopWhilePlayingToolStripMenuItem.Name = "OnTopWhilePlayingToolStripMenuItem"
        Me.OnTopWhilePlayingToolStripMenuItem.Tag = "2"
        Me.OnTopWhilePlayingToolStripMenuItem.Text = "On top while playing"
        '
        'OnTopNeverToolStripMenuItem
        '
        Me.OnTopNeverToolStripMenuItem.Name = "OnTopNeverToolStripMenuItem"
        Me.OnTopNeverToolStripMenuItem.Tag = "0"
        Me.OnTopNeverToolStripMenuItem.Text = "Never on top"
        '
        'popupSaveScreenshotMenu
        '
        Me.popupSaveScreenshotMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToSnapshotFolderToolStripMenuItem, Me.SaveScreenshotAsToolStripMenuItem, Me.SaveToQuickAccessToolStripMenuItem})
        Me.popupSaveScreenshotMenu.Name = "popupSaveScreenshotMenu"
        '
        'SaveToSnapshotFolderToolStripMenuItem
        '
        Me.SaveToSnapshotFolderToolStripMenuItem.Name = "SaveToSnapshotFolderToolStripMenuItem"
        Me.SaveToSnapshotFolderToolStripMenuItem.Text = "Save to snapshot folder"
        '
        'SaveScreenshotAsToolStripMenuItem
        '
        Me.SaveScreenshotAsToolStripMenuItem.Name = "SaveScreenshotAsToolStripMenuItem"
        Me.SaveScreenshotAsToolStripMenuItem.Text = "Save as..."
        '
        'SaveToQuickAccessToolStripMenuItem
        '
        Me.SaveToQuickAccessToolStripMenuItem.Name = "SaveToQuickAccessToolStripMenuItem"
        Me.SaveToQuickAccessToolStripMenuItem.Text = "Save to quick access"
        '
        'popupOpen
        '
        Me.popupOpen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenVideoToolStripMenuItem, Me.VideoInfoToolStripMenuItem})
        Me.popupOpen.Name = "popupOpen"
        '
        'OpenVideoToolStripMenuItem
        '
        Me.OpenVideoToolStripMenuItem.Name = "OpenVideoToolStripMenuItem"
        Me.OpenVideoToolStripMenuItem.Text = "Open video..."
        '
        'VideoInfoToolStripMenuItem
        '
        Me.VideoInfoToolStripMenuItem.Name = "VideoInfoToolStripMenuItem"
        Me.VideoInfoToolStripMenuItem.Text = "Video info..."
        '
        'frmEmbeddedWMP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(960, 606)
        Me.Controls.Add(Me.Split1)
        Me.Controls.Add(Me.pnlTopButtons)
        Me.Controls.Add(Me.pnlBottomContainer)
        Me.KeyPreview = True
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.MinimumSize = New System.Drawing.Size(480, 300)
        Me.Name = "frmEmbeddedWMP"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "EazyFlixPix Player"
        Me.Controls.SetChildIndex(Me.pnlBottomContainer, 0)
        Me.Controls.SetChildIndex(Me.pnlTopButtons, 0)
        Me.Controls.SetChildIndex(Me.Split1, 0)
        Me.pnlTopButtons.ResumeLayout(False)
        Me.pnlBottomContainer.ResumeLayout(False)
        Me.pnlBottomControls.ResumeLayout(False)
        Me.pnlBottomControls.PerformLayout()
        Me.tsPlayer.ResumeLayout(False)
        Me.tsPlayer.PerformLayout()
        CType(Me.nRotatePlaylist, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.mediaProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split1.Panel1.ResumeLayout(False)
        Me.Split1.Panel2.ResumeLayout(False)
        CType(Me.Split1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split1.ResumeLayout(False)
        Me.PlayerSplitContainer.Panel1.ResumeLayout(False)
        Me.PlayerSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.PlayerSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PlayerSplitContainer.ResumeLayout(False)
        Me.pnlVideoInfo.ResumeLayout(False)
        Me.pnlVideoInfoHeader.ResumeLayout(False)
        CType(Me.picOverlayEZFPLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTransformControls.ResumeLayout(False)
        Me.pnlTransformControls.PerformLayout()
        Me.tsTransform.ResumeLayout(False)
        Me.tsTransform.PerformLayout()
        Me.panelOptions.ResumeLayout(False)
        Me.pnlOptionValues.ResumeLayout(False)
        Me.pnlScenesClipsHeader.ResumeLayout(False)
        Me.popupOnTopMenu.ResumeLayout(False)
        Me.popupSaveScreenshotMenu.ResumeLayout(False)
        Me.popupOpen.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTopButtons As System.Windows.Forms.Panel
    Friend WithEvents cbOpen As MyMediaViewer.EZFP_Button
    Friend WithEvents cbFavorite As MyMediaViewer.EZFP_Button
    Friend WithEvents chkStartTime As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkEndTime As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents cbCreateVideoClip As MyMediaViewer.EZFP_Button
    Friend WithEvents cbScreenshot As MyMediaViewer.EZFP_Button
    Friend WithEvents cbTransform As MyMediaViewer.EZFP_Button
    Friend WithEvents cbOnTop As MyMediaViewer.EZFP_Button
    Friend WithEvents cbOptions As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlBottomContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents tsPlayer As System.Windows.Forms.ToolStrip
    Friend WithEvents tbPrevious As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbPlayPause As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSep1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbJumpBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbJumpForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSep2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbMute As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbVolumeDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbVolumeUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSep3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tbAutoPlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbShufflePlay As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents lblPosition As System.Windows.Forms.Label
    Friend WithEvents chkRepeat As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkRotatePlaylist As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents nRotatePlaylist As System.Windows.Forms.NumericUpDown
    Friend WithEvents mediaProgress As MyMediaViewer.frmEmbeddedWMP.MediaTrackBar
    Friend WithEvents Split1 As System.Windows.Forms.SplitContainer
    Friend WithEvents PlayerSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlVideoInfo As System.Windows.Forms.Panel
    Friend WithEvents wbMovieDetails As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents pnlVideoInfoHeader As System.Windows.Forms.Panel
    Friend WithEvents lblVideoInfoHeader As System.Windows.Forms.Label
    Friend WithEvents cbVideoInfoEC As MyMediaViewer.EZFP_Button
    Friend WithEvents mvplayer As AxWMPLib.AxWindowsMediaPlayer
    Friend WithEvents picOverlayEZFPLogo As System.Windows.Forms.PictureBox
    Friend WithEvents pnlTransformControls As System.Windows.Forms.Panel
    Friend WithEvents tsTransform As System.Windows.Forms.ToolStrip
    Friend WithEvents tbTransformZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformUp As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformDown As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformReset As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tbTransformClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents panelOptions As System.Windows.Forms.Panel
    Friend WithEvents wbPlayerOptions As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents pnlOptionValues As System.Windows.Forms.Panel
    Friend WithEvents chkVidPreview As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkLastPosition As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkRememberVolume As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkPlayerMessages As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkPlayerAutoHideControls As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkPlayClipsOnly As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkPlayerRandomPosition As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents chkMaxFull As MyMediaViewer.EZFP_Checkbox
    Friend WithEvents wbVideoScenes As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents WebBrowser3 As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents pnlScenesClipsHeader As System.Windows.Forms.Panel
    Friend WithEvents cbVideoScenesClipsEC As MyMediaViewer.EZFP_Button
    Friend WithEvents cbShowScenes As MyMediaViewer.EZFP_Button
    Friend WithEvents cbShowClips As MyMediaViewer.EZFP_Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents popupOnTopMenu As MyMediaViewer.CustomizableContextMenuStrip
    Friend WithEvents OnTopAlwaysToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnTopWhilePlayingToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OnTopNeverToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents popupSaveScreenshotMenu As MyMediaViewer.CustomizableContextMenuStrip
    Friend WithEvents SaveToSnapshotFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveScreenshotAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveToQuickAccessToolStripMenuItem As MyMediaViewer.EZFP_ToolStripMenuItem
    Friend WithEvents popupOpen As MyMediaViewer.CustomizableContextMenuStrip
    Friend WithEvents OpenVideoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VideoInfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
