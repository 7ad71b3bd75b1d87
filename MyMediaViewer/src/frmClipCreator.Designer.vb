Partial Class frmClipCreator
    Inherits MyMediaViewer.EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClipCreator))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtVideoClipName = New System.Windows.Forms.TextBox()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        Me.cbGo = New MyMediaViewer.EZFP_Button()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpStartTime = New System.Windows.Forms.DateTimePicker()
        Me.dtpEndTime = New System.Windows.Forms.DateTimePicker()
        Me.pnlBack = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlAutoBatchClip = New System.Windows.Forms.Panel()
        Me.pnlAutoBatchVideoList = New System.Windows.Forms.Panel()
        Me.lstAutoBatchVideoList = New System.Windows.Forms.ListBox()
        Me.pnlAutoBatchVideoListButtons = New System.Windows.Forms.Panel()
        Me.cbAutoBatchListMoveDown = New MyMediaViewer.EZFP_Button()
        Me.cbAutoBatchListMoveUp = New MyMediaViewer.EZFP_Button()
        Me.pnlAutoBatchAudio = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkAutoBatchMuteAudio = New System.Windows.Forms.CheckBox()
        Me.pnlAutoBatchClipDuration = New System.Windows.Forms.Panel()
        Me.chkAutoBatchClipKeepClips = New System.Windows.Forms.CheckBox()
        Me.cmboAutoBatchClipDuration = New System.Windows.Forms.ComboBox()
        Me.lblAutoBatchClipDuration = New System.Windows.Forms.Label()
        Me.pnlAutoBatchClipStartTime = New System.Windows.Forms.Panel()
        Me.chkAutoBatchClipStartTimeRandom = New System.Windows.Forms.CheckBox()
        Me.dtpAutoBatchClipStartTime = New System.Windows.Forms.DateTimePicker()
        Me.lblAutoBatchClipStartTime = New System.Windows.Forms.Label()
        Me.pnlAutoBatchClipSaveAs = New System.Windows.Forms.Panel()
        Me.txtAutoBatchClipFilename = New System.Windows.Forms.TextBox()
        Me.lblAutoBatchClipFilename = New System.Windows.Forms.Label()
        Me.pnlAutoBatchClipDescription = New System.Windows.Forms.Panel()
        Me.lblAutoBatchClipDescription = New System.Windows.Forms.Label()
        Me.EzfP_Button1 = New MyMediaViewer.EZFP_Button()
        Me.pnlQueue = New System.Windows.Forms.Panel()
        Me.splitQueue = New System.Windows.Forms.SplitContainer()
        Me.lstvQueue = New MyMediaViewer.EZFP_Listview()
        Me.colNum = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colStatus = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTotalTime = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colOutputFile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCmd = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colTotalSeconds = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDestinationfile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colCliptovideoname = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSourcefile = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txtFFMPEGCommandLineQueue = New System.Windows.Forms.TextBox()
        Me.pnlClipToVideo = New System.Windows.Forms.Panel()
        Me.pnlClipToVideoLeftAndFill = New System.Windows.Forms.Panel()
        Me.pnlClipToVideoFill = New System.Windows.Forms.Panel()
        Me.txtFFMPEGCommandLine = New System.Windows.Forms.TextBox()
        Me.pnlCommandLineTop = New System.Windows.Forms.Panel()
        Me.lblFFMPEG = New System.Windows.Forms.Label()
        Me.pnlClipToVideoLeft = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.pnlApplyCommandLine = New System.Windows.Forms.Panel()
        Me.cbUpdateCommandLine = New MyMediaViewer.EZFP_Button()
        Me.pnlGIFDimensions = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmboGIFQuality = New System.Windows.Forms.ComboBox()
        Me.cbHalfSizeGIF = New MyMediaViewer.EZFP_Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.nGIFHeight = New System.Windows.Forms.NumericUpDown()
        Me.nGIFWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlVideoDimensions = New System.Windows.Forms.Panel()
        Me.gbCrop = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.nClipY = New System.Windows.Forms.NumericUpDown()
        Me.nClipHeight = New System.Windows.Forms.NumericUpDown()
        Me.nClipWidth = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.nClipX = New System.Windows.Forms.NumericUpDown()
        Me.pnlVideoTimes = New System.Windows.Forms.Panel()
        Me.VideoToClipStartTime = New System.Windows.Forms.DateTimePicker()
        Me.VideoToClipEndTime = New System.Windows.Forms.DateTimePicker()
        Me.lblEndTime = New System.Windows.Forms.Label()
        Me.lblStartTime = New System.Windows.Forms.Label()
        Me.pnlVideoQuality = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmboVideoType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmboQuality = New System.Windows.Forms.ComboBox()
        Me.pnlGIFSaveFolder = New System.Windows.Forms.Panel()
        Me.cbSelectGIFSaveFolder = New MyMediaViewer.EZFP_Button()
        Me.lblGIFSaveFolder = New System.Windows.Forms.Label()
        Me.txtGIFSaveFolder = New System.Windows.Forms.TextBox()
        Me.pnlVideoNameType = New System.Windows.Forms.Panel()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.txtClipToVideoName = New System.Windows.Forms.TextBox()
        Me.pnlClipToVideoDescription = New System.Windows.Forms.Panel()
        Me.lblClipToVideoDescription = New System.Windows.Forms.Label()
        Me.cbCreateVideoHelp = New MyMediaViewer.EZFP_Button()
        Me.pnlVideoToClip = New System.Windows.Forms.Panel()
        Me.pnlVideoToClipBottom = New System.Windows.Forms.Panel()
        Me.pnlVideoToClipFill = New System.Windows.Forms.Panel()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.pnlBottomFill = New System.Windows.Forms.Panel()
        Me.cbViewQueueLog = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer5 = New System.Windows.Forms.Panel()
        Me.cbDeleteAllQueue = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer4 = New System.Windows.Forms.Panel()
        Me.cbDeleteSelectedQueue = New MyMediaViewer.EZFP_Button()
        Me.pnlBottomRight = New System.Windows.Forms.Panel()
        Me.chkQueueCombine = New System.Windows.Forms.CheckBox()
        Me.pnlSpacer3 = New System.Windows.Forms.Panel()
        Me.cbAddToQueue = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.bgwClipToVideo = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tmrAudioFix = New System.Windows.Forms.Timer(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.popupSaveTo = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.SelectFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickAccessToolStripMenuItem = New MyMediaViewer.EZFP_ToolStripMenuItem()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlBack.SuspendLayout()
        Me.pnlAutoBatchClip.SuspendLayout()
        Me.pnlAutoBatchVideoList.SuspendLayout()
        Me.pnlAutoBatchVideoListButtons.SuspendLayout()
        Me.pnlAutoBatchAudio.SuspendLayout()
        Me.pnlAutoBatchClipDuration.SuspendLayout()
        Me.pnlAutoBatchClipStartTime.SuspendLayout()
        Me.pnlAutoBatchClipSaveAs.SuspendLayout()
        Me.pnlAutoBatchClipDescription.SuspendLayout()
        Me.pnlQueue.SuspendLayout()
        CType(Me.splitQueue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitQueue.Panel1.SuspendLayout()
        Me.splitQueue.Panel2.SuspendLayout()
        Me.splitQueue.SuspendLayout()
        Me.pnlClipToVideo.SuspendLayout()
        Me.pnlClipToVideoLeftAndFill.SuspendLayout()
        Me.pnlClipToVideoFill.SuspendLayout()
        Me.pnlCommandLineTop.SuspendLayout()
        Me.pnlClipToVideoLeft.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.pnlApplyCommandLine.SuspendLayout()
        Me.pnlGIFDimensions.SuspendLayout()
        CType(Me.nGIFHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nGIFWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVideoDimensions.SuspendLayout()
        Me.gbCrop.SuspendLayout()
        CType(Me.nClipY, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nClipHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nClipWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nClipX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVideoTimes.SuspendLayout()
        Me.pnlVideoQuality.SuspendLayout()
        Me.pnlGIFSaveFolder.SuspendLayout()
        Me.pnlVideoNameType.SuspendLayout()
        Me.pnlClipToVideoDescription.SuspendLayout()
        Me.pnlVideoToClip.SuspendLayout()
        Me.pnlVideoToClipBottom.SuspendLayout()
        Me.pnlVideoToClipFill.SuspendLayout()
        Me.pnlBottomControls.SuspendLayout()
        Me.pnlBottomFill.SuspendLayout()
        Me.pnlBottomRight.SuspendLayout()
        Me.popupSaveTo.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(20, 0)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(400, 30)
        Me.Label1.TabIndex = 91
        Me.Label1.Text = "Video clip name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVideoClipName
        '
        Me.txtVideoClipName.BackColor = System.Drawing.Color.White
        Me.txtVideoClipName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtVideoClipName.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtVideoClipName.ForeColor = System.Drawing.Color.Black
        Me.txtVideoClipName.Location = New System.Drawing.Point(20, 30)
        Me.txtVideoClipName.Name = "txtVideoClipName"
        Me.txtVideoClipName.Size = New System.Drawing.Size(400, 21)
        Me.txtVideoClipName.TabIndex = 90
        '
        'cbClose
        '
        Me.cbClose.AlwaysShowDropdownMenu = False
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(445, 8)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.ShowDropdownArrow = False
        Me.cbClose.Size = New System.Drawing.Size(109, 32)
        Me.cbClose.TabIndex = 93
        Me.cbClose.TabStop = False
        Me.cbClose.Text = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = True
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'cbGo
        '
        Me.cbGo.AlwaysShowDropdownMenu = False
        Me.cbGo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbGo.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbGo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGo.LeftPadding = 0
        Me.cbGo.Location = New System.Drawing.Point(277, 8)
        Me.cbGo.Name = "cbGo"
        Me.cbGo.ShowDropdownArrow = False
        Me.cbGo.Size = New System.Drawing.Size(144, 32)
        Me.cbGo.TabIndex = 92
        Me.cbGo.TabStop = False
        Me.cbGo.Text = "Create clip"
        Me.cbGo.UseCustomColors = False
        Me.cbGo.UseCustomFont = False
        Me.cbGo.UseCustomTooltip = True
        Me.cbGo.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label46.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(101, 8)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(64, 19)
        Me.Label46.TabIndex = 94
        Me.Label46.Text = "Start Time:"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(277, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 19)
        Me.Label2.TabIndex = 96
        Me.Label2.Text = "End Time:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpStartTime
        '
        Me.dtpStartTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpStartTime.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpStartTime.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpStartTime.CustomFormat = "HH:mm:ss"
        Me.dtpStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpStartTime.Location = New System.Drawing.Point(168, 8)
        Me.dtpStartTime.Name = "dtpStartTime"
        Me.dtpStartTime.ShowUpDown = True
        Me.dtpStartTime.Size = New System.Drawing.Size(80, 20)
        Me.dtpStartTime.TabIndex = 91
        '
        'dtpEndTime
        '
        Me.dtpEndTime.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpEndTime.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpEndTime.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpEndTime.CustomFormat = "HH:mm:ss"
        Me.dtpEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpEndTime.Location = New System.Drawing.Point(341, 8)
        Me.dtpEndTime.Name = "dtpEndTime"
        Me.dtpEndTime.ShowUpDown = True
        Me.dtpEndTime.Size = New System.Drawing.Size(80, 20)
        Me.dtpEndTime.TabIndex = 92
        '
        'pnlBack
        '
        Me.pnlBack.Controls.Add(Me.pnlAutoBatchClip)
        Me.pnlBack.Controls.Add(Me.pnlQueue)
        Me.pnlBack.Controls.Add(Me.pnlClipToVideo)
        Me.pnlBack.Controls.Add(Me.pnlVideoToClip)
        Me.pnlBack.Controls.Add(Me.pnlBottomControls)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlBack.Location = New System.Drawing.Point(8, 26)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Padding = New System.Windows.Forms.Padding(5, 0, 10, 0)
        Me.pnlBack.Size = New System.Drawing.Size(1369, 698)
        Me.pnlBack.TabIndex = 100
        '
        'pnlAutoBatchClip
        '
        Me.pnlAutoBatchClip.Controls.Add(Me.pnlAutoBatchVideoList)
        Me.pnlAutoBatchClip.Controls.Add(Me.pnlAutoBatchAudio)
        Me.pnlAutoBatchClip.Controls.Add(Me.pnlAutoBatchClipDuration)
        Me.pnlAutoBatchClip.Controls.Add(Me.pnlAutoBatchClipStartTime)
        Me.pnlAutoBatchClip.Controls.Add(Me.pnlAutoBatchClipSaveAs)
        Me.pnlAutoBatchClip.Controls.Add(Me.pnlAutoBatchClipDescription)
        Me.pnlAutoBatchClip.Location = New System.Drawing.Point(624, 16)
        Me.pnlAutoBatchClip.Name = "pnlAutoBatchClip"
        Me.pnlAutoBatchClip.Size = New System.Drawing.Size(600, 448)
        Me.pnlAutoBatchClip.TabIndex = 104
        '
        'pnlAutoBatchVideoList
        '
        Me.pnlAutoBatchVideoList.Controls.Add(Me.lstAutoBatchVideoList)
        Me.pnlAutoBatchVideoList.Controls.Add(Me.pnlAutoBatchVideoListButtons)
        Me.pnlAutoBatchVideoList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAutoBatchVideoList.Location = New System.Drawing.Point(0, 288)
        Me.pnlAutoBatchVideoList.Name = "pnlAutoBatchVideoList"
        Me.pnlAutoBatchVideoList.Padding = New System.Windows.Forms.Padding(5, 10, 5, 5)
        Me.pnlAutoBatchVideoList.Size = New System.Drawing.Size(600, 160)
        Me.pnlAutoBatchVideoList.TabIndex = 4
        '
        'lstAutoBatchVideoList
        '
        Me.lstAutoBatchVideoList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAutoBatchVideoList.FormattingEnabled = True
        Me.lstAutoBatchVideoList.Location = New System.Drawing.Point(5, 10)
        Me.lstAutoBatchVideoList.Name = "lstAutoBatchVideoList"
        Me.lstAutoBatchVideoList.Size = New System.Drawing.Size(523, 145)
        Me.lstAutoBatchVideoList.TabIndex = 0
        '
        'pnlAutoBatchVideoListButtons
        '
        Me.pnlAutoBatchVideoListButtons.Controls.Add(Me.cbAutoBatchListMoveDown)
        Me.pnlAutoBatchVideoListButtons.Controls.Add(Me.cbAutoBatchListMoveUp)
        Me.pnlAutoBatchVideoListButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAutoBatchVideoListButtons.Location = New System.Drawing.Point(528, 10)
        Me.pnlAutoBatchVideoListButtons.Name = "pnlAutoBatchVideoListButtons"
        Me.pnlAutoBatchVideoListButtons.Size = New System.Drawing.Size(67, 145)
        Me.pnlAutoBatchVideoListButtons.TabIndex = 115
        '
        'cbAutoBatchListMoveDown
        '
        Me.cbAutoBatchListMoveDown.AlwaysShowDropdownMenu = False
        Me.cbAutoBatchListMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAutoBatchListMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAutoBatchListMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAutoBatchListMoveDown.Image = My.Resources.Resources.ezfp_command_movedown
        Me.cbAutoBatchListMoveDown.LeftPadding = 0
        Me.cbAutoBatchListMoveDown.Location = New System.Drawing.Point(15, 40)
        Me.cbAutoBatchListMoveDown.Name = "cbAutoBatchListMoveDown"
        Me.cbAutoBatchListMoveDown.ShowDropdownArrow = False
        Me.cbAutoBatchListMoveDown.Size = New System.Drawing.Size(40, 24)
        Me.cbAutoBatchListMoveDown.TabIndex = 116
        Me.cbAutoBatchListMoveDown.TabStop = False
        Me.cbAutoBatchListMoveDown.UseCustomColors = False
        Me.cbAutoBatchListMoveDown.UseCustomFont = False
        Me.cbAutoBatchListMoveDown.UseCustomTooltip = True
        Me.cbAutoBatchListMoveDown.UseVisualStyleBackColor = True
        '
        'cbAutoBatchListMoveUp
        '
        Me.cbAutoBatchListMoveUp.AlwaysShowDropdownMenu = False
        Me.cbAutoBatchListMoveUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbAutoBatchListMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAutoBatchListMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAutoBatchListMoveUp.Image = My.Resources.Resources.ezfp_command_moveup
        Me.cbAutoBatchListMoveUp.LeftPadding = 0
        Me.cbAutoBatchListMoveUp.Location = New System.Drawing.Point(15, 0)
        Me.cbAutoBatchListMoveUp.Name = "cbAutoBatchListMoveUp"
        Me.cbAutoBatchListMoveUp.ShowDropdownArrow = False
        Me.cbAutoBatchListMoveUp.Size = New System.Drawing.Size(40, 24)
        Me.cbAutoBatchListMoveUp.TabIndex = 114
        Me.cbAutoBatchListMoveUp.TabStop = False
        Me.cbAutoBatchListMoveUp.UseCustomColors = False
        Me.cbAutoBatchListMoveUp.UseCustomFont = False
        Me.cbAutoBatchListMoveUp.UseCustomTooltip = True
        Me.cbAutoBatchListMoveUp.UseVisualStyleBackColor = True
        '
        'pnlAutoBatchAudio
        '
        Me.pnlAutoBatchAudio.Controls.Add(Me.Label11)
        Me.pnlAutoBatchAudio.Controls.Add(Me.chkAutoBatchMuteAudio)
        Me.pnlAutoBatchAudio.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAutoBatchAudio.Location = New System.Drawing.Point(0, 248)
        Me.pnlAutoBatchAudio.Name = "pnlAutoBatchAudio"
        Me.pnlAutoBatchAudio.Padding = New System.Windows.Forms.Padding(4, 10, 5, 15)
        Me.pnlAutoBatchAudio.Size = New System.Drawing.Size(600, 40)
        Me.pnlAutoBatchAudio.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(8, 8)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 25)
        Me.Label11.TabIndex = 125
        Me.Label11.Text = "Audio:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAutoBatchMuteAudio
        '
        Me.chkAutoBatchMuteAudio.AutoSize = True
        Me.chkAutoBatchMuteAudio.Location = New System.Drawing.Point(96, 12)
        Me.chkAutoBatchMuteAudio.Name = "chkAutoBatchMuteAudio"
        Me.chkAutoBatchMuteAudio.Size = New System.Drawing.Size(79, 17)
        Me.chkAutoBatchMuteAudio.TabIndex = 124
        Me.chkAutoBatchMuteAudio.TabStop = False
        Me.chkAutoBatchMuteAudio.Text = "Mute audio"
        Me.chkAutoBatchMuteAudio.UseVisualStyleBackColor = True
        '
        'pnlAutoBatchClipDuration
        '
        Me.pnlAutoBatchClipDuration.Controls.Add(Me.chkAutoBatchClipKeepClips)
        Me.pnlAutoBatchClipDuration.Controls.Add(Me.cmboAutoBatchClipDuration)
        Me.pnlAutoBatchClipDuration.Controls.Add(Me.lblAutoBatchClipDuration)
        Me.pnlAutoBatchClipDuration.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAutoBatchClipDuration.Location = New System.Drawing.Point(0, 208)
        Me.pnlAutoBatchClipDuration.Name = "pnlAutoBatchClipDuration"
        Me.pnlAutoBatchClipDuration.Padding = New System.Windows.Forms.Padding(4, 10, 5, 15)
        Me.pnlAutoBatchClipDuration.Size = New System.Drawing.Size(600, 40)
        Me.pnlAutoBatchClipDuration.TabIndex = 2
        '
        'chkAutoBatchClipKeepClips
        '
        Me.chkAutoBatchClipKeepClips.AutoSize = True
        Me.chkAutoBatchClipKeepClips.Location = New System.Drawing.Point(224, 12)
        Me.chkAutoBatchClipKeepClips.Name = "chkAutoBatchClipKeepClips"
        Me.chkAutoBatchClipKeepClips.Size = New System.Drawing.Size(104, 17)
        Me.chkAutoBatchClipKeepClips.TabIndex = 125
        Me.chkAutoBatchClipKeepClips.TabStop = False
        Me.chkAutoBatchClipKeepClips.Text = "Keep video clips"
        Me.ToolTip1.SetToolTip(Me.chkAutoBatchClipKeepClips, "Video clips will be deleted after the final video is created." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Toggle this option ON to keep the vi" & _
        "deo clips also.")
        Me.chkAutoBatchClipKeepClips.UseVisualStyleBackColor = True
        Me.chkAutoBatchClipKeepClips.Visible = False
        '
        'cmboAutoBatchClipDuration
        '
        Me.cmboAutoBatchClipDuration.BackColor = System.Drawing.Color.White
        Me.cmboAutoBatchClipDuration.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmboAutoBatchClipDuration.ForeColor = System.Drawing.Color.Black
        Me.cmboAutoBatchClipDuration.FormattingEnabled = True
        Me.cmboAutoBatchClipDuration.Items.AddRange(New Object() {"3 secs", "5 secs", "10 secs", "15 secs", "20 secs", "25 secs", "30 secs", "35 secs", "40 secs", "45 secs", "50 secs", "55 secs", "1 min", "2 min", "5 min"})
        Me.cmboAutoBatchClipDuration.Location = New System.Drawing.Point(96, 10)
        Me.cmboAutoBatchClipDuration.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboAutoBatchClipDuration.Name = "cmboAutoBatchClipDuration"
        Me.cmboAutoBatchClipDuration.Size = New System.Drawing.Size(80, 23)
        Me.cmboAutoBatchClipDuration.TabIndex = 124
        Me.cmboAutoBatchClipDuration.Text = "5 secs"
        '
        'lblAutoBatchClipDuration
        '
        Me.lblAutoBatchClipDuration.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoBatchClipDuration.ForeColor = System.Drawing.Color.Black
        Me.lblAutoBatchClipDuration.Location = New System.Drawing.Point(8, 10)
        Me.lblAutoBatchClipDuration.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAutoBatchClipDuration.Name = "lblAutoBatchClipDuration"
        Me.lblAutoBatchClipDuration.Size = New System.Drawing.Size(88, 25)
        Me.lblAutoBatchClipDuration.TabIndex = 123
        Me.lblAutoBatchClipDuration.Text = "Clip Duration:"
        Me.lblAutoBatchClipDuration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAutoBatchClipStartTime
        '
        Me.pnlAutoBatchClipStartTime.Controls.Add(Me.chkAutoBatchClipStartTimeRandom)
        Me.pnlAutoBatchClipStartTime.Controls.Add(Me.dtpAutoBatchClipStartTime)
        Me.pnlAutoBatchClipStartTime.Controls.Add(Me.lblAutoBatchClipStartTime)
        Me.pnlAutoBatchClipStartTime.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAutoBatchClipStartTime.Location = New System.Drawing.Point(0, 168)
        Me.pnlAutoBatchClipStartTime.Name = "pnlAutoBatchClipStartTime"
        Me.pnlAutoBatchClipStartTime.Padding = New System.Windows.Forms.Padding(4, 10, 5, 15)
        Me.pnlAutoBatchClipStartTime.Size = New System.Drawing.Size(600, 40)
        Me.pnlAutoBatchClipStartTime.TabIndex = 1
        '
        'chkAutoBatchClipStartTimeRandom
        '
        Me.chkAutoBatchClipStartTimeRandom.AutoSize = True
        Me.chkAutoBatchClipStartTimeRandom.Location = New System.Drawing.Point(224, 13)
        Me.chkAutoBatchClipStartTimeRandom.Name = "chkAutoBatchClipStartTimeRandom"
        Me.chkAutoBatchClipStartTimeRandom.Size = New System.Drawing.Size(66, 17)
        Me.chkAutoBatchClipStartTimeRandom.TabIndex = 124
        Me.chkAutoBatchClipStartTimeRandom.TabStop = False
        Me.chkAutoBatchClipStartTimeRandom.Text = "Random"
        Me.chkAutoBatchClipStartTimeRandom.UseVisualStyleBackColor = True
        '
        'dtpAutoBatchClipStartTime
        '
        Me.dtpAutoBatchClipStartTime.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpAutoBatchClipStartTime.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpAutoBatchClipStartTime.CustomFormat = "HH:mm:ss"
        Me.dtpAutoBatchClipStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpAutoBatchClipStartTime.Location = New System.Drawing.Point(96, 11)
        Me.dtpAutoBatchClipStartTime.Name = "dtpAutoBatchClipStartTime"
        Me.dtpAutoBatchClipStartTime.ShowUpDown = True
        Me.dtpAutoBatchClipStartTime.Size = New System.Drawing.Size(80, 20)
        Me.dtpAutoBatchClipStartTime.TabIndex = 123
        '
        'lblAutoBatchClipStartTime
        '
        Me.lblAutoBatchClipStartTime.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoBatchClipStartTime.ForeColor = System.Drawing.Color.Black
        Me.lblAutoBatchClipStartTime.Location = New System.Drawing.Point(8, 8)
        Me.lblAutoBatchClipStartTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAutoBatchClipStartTime.Name = "lblAutoBatchClipStartTime"
        Me.lblAutoBatchClipStartTime.Size = New System.Drawing.Size(68, 25)
        Me.lblAutoBatchClipStartTime.TabIndex = 122
        Me.lblAutoBatchClipStartTime.Text = "Start time:"
        Me.lblAutoBatchClipStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAutoBatchClipSaveAs
        '
        Me.pnlAutoBatchClipSaveAs.Controls.Add(Me.txtAutoBatchClipFilename)
        Me.pnlAutoBatchClipSaveAs.Controls.Add(Me.lblAutoBatchClipFilename)
        Me.pnlAutoBatchClipSaveAs.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAutoBatchClipSaveAs.Location = New System.Drawing.Point(0, 96)
        Me.pnlAutoBatchClipSaveAs.Name = "pnlAutoBatchClipSaveAs"
        Me.pnlAutoBatchClipSaveAs.Padding = New System.Windows.Forms.Padding(10, 10, 10, 15)
        Me.pnlAutoBatchClipSaveAs.Size = New System.Drawing.Size(600, 72)
        Me.pnlAutoBatchClipSaveAs.TabIndex = 0
        '
        'txtAutoBatchClipFilename
        '
        Me.txtAutoBatchClipFilename.BackColor = System.Drawing.Color.White
        Me.txtAutoBatchClipFilename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAutoBatchClipFilename.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.txtAutoBatchClipFilename.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoBatchClipFilename.ForeColor = System.Drawing.Color.Black
        Me.txtAutoBatchClipFilename.Location = New System.Drawing.Point(10, 34)
        Me.txtAutoBatchClipFilename.Multiline = True
        Me.txtAutoBatchClipFilename.Name = "txtAutoBatchClipFilename"
        Me.txtAutoBatchClipFilename.Size = New System.Drawing.Size(580, 23)
        Me.txtAutoBatchClipFilename.TabIndex = 122
        Me.txtAutoBatchClipFilename.Tag = "0"
        Me.txtAutoBatchClipFilename.WordWrap = False
        '
        'lblAutoBatchClipFilename
        '
        Me.lblAutoBatchClipFilename.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAutoBatchClipFilename.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoBatchClipFilename.ForeColor = System.Drawing.Color.Black
        Me.lblAutoBatchClipFilename.Location = New System.Drawing.Point(10, 10)
        Me.lblAutoBatchClipFilename.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAutoBatchClipFilename.Name = "lblAutoBatchClipFilename"
        Me.lblAutoBatchClipFilename.Size = New System.Drawing.Size(580, 23)
        Me.lblAutoBatchClipFilename.TabIndex = 121
        Me.lblAutoBatchClipFilename.Text = "Video name:"
        Me.lblAutoBatchClipFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlAutoBatchClipDescription
        '
        Me.pnlAutoBatchClipDescription.Controls.Add(Me.lblAutoBatchClipDescription)
        Me.pnlAutoBatchClipDescription.Controls.Add(Me.EzfP_Button1)
        Me.pnlAutoBatchClipDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAutoBatchClipDescription.Location = New System.Drawing.Point(0, 0)
        Me.pnlAutoBatchClipDescription.Name = "pnlAutoBatchClipDescription"
        Me.pnlAutoBatchClipDescription.Padding = New System.Windows.Forms.Padding(5, 5, 10, 10)
        Me.pnlAutoBatchClipDescription.Size = New System.Drawing.Size(600, 96)
        Me.pnlAutoBatchClipDescription.TabIndex = 125
        '
        'lblAutoBatchClipDescription
        '
        Me.lblAutoBatchClipDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAutoBatchClipDescription.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoBatchClipDescription.Location = New System.Drawing.Point(5, 5)
        Me.lblAutoBatchClipDescription.Name = "lblAutoBatchClipDescription"
        Me.lblAutoBatchClipDescription.Size = New System.Drawing.Size(585, 81)
        Me.lblAutoBatchClipDescription.TabIndex = 99
        Me.lblAutoBatchClipDescription.Text = resources.GetString("lblAutoBatchClipDescription.Text")
        '
        'EzfP_Button1
        '
        Me.EzfP_Button1.AlwaysShowDropdownMenu = False
        Me.EzfP_Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EzfP_Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.EzfP_Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.EzfP_Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.EzfP_Button1.Image = My.Resources.Resources.ezfp_command_help
        Me.EzfP_Button1.LeftPadding = -3
        Me.EzfP_Button1.Location = New System.Drawing.Point(509, 3)
        Me.EzfP_Button1.Name = "EzfP_Button1"
        Me.EzfP_Button1.ShowDropdownArrow = False
        Me.EzfP_Button1.Size = New System.Drawing.Size(80, 32)
        Me.EzfP_Button1.TabIndex = 98
        Me.EzfP_Button1.TabStop = False
        Me.EzfP_Button1.Tag = ""
        Me.EzfP_Button1.Text = "Help"
        Me.EzfP_Button1.UseCustomColors = False
        Me.EzfP_Button1.UseCustomFont = False
        Me.EzfP_Button1.UseCustomTooltip = False
        Me.EzfP_Button1.UseVisualStyleBackColor = True
        Me.EzfP_Button1.Visible = False
        '
        'pnlQueue
        '
        Me.pnlQueue.Controls.Add(Me.splitQueue)
        Me.pnlQueue.Location = New System.Drawing.Point(1296, 384)
        Me.pnlQueue.Name = "pnlQueue"
        Me.pnlQueue.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlQueue.Size = New System.Drawing.Size(456, 232)
        Me.pnlQueue.TabIndex = 103
        '
        'splitQueue
        '
        Me.splitQueue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitQueue.Location = New System.Drawing.Point(0, 10)
        Me.splitQueue.Name = "splitQueue"
        Me.splitQueue.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitQueue.Panel1
        '
        Me.splitQueue.Panel1.Controls.Add(Me.lstvQueue)
        '
        'splitQueue.Panel2
        '
        Me.splitQueue.Panel2.Controls.Add(Me.txtFFMPEGCommandLineQueue)
        Me.splitQueue.Size = New System.Drawing.Size(456, 222)
        Me.splitQueue.SplitterDistance = 112
        Me.splitQueue.TabIndex = 108
        '
        'lstvQueue
        '
        Me.lstvQueue.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvQueue.BackColor = System.Drawing.Color.White
        Me.lstvQueue.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstvQueue.CheckboxIdx = 0
        Me.lstvQueue.CheckboxTooltip = ""
        Me.lstvQueue.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNum, Me.colStatus, Me.colTotalTime, Me.colOutputFile, Me.colCmd, Me.colID, Me.colTotalSeconds, Me.colDestinationfile, Me.colCliptovideoname, Me.colSourcefile})
        Me.lstvQueue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvQueue.ForeColor = System.Drawing.Color.Black
        Me.lstvQueue.FullRowSelect = True
        Me.lstvQueue.GridLines = True
        Me.lstvQueue.HasIcon = True
        Me.lstvQueue.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvQueue.HideSelection = False
        Me.lstvQueue.IconIdx = 0
        Me.lstvQueue.IconSize = 12
        Me.lstvQueue.Location = New System.Drawing.Point(0, 0)
        Me.lstvQueue.MultiSelect = False
        Me.lstvQueue.Name = "lstvQueue"
        Me.lstvQueue.OwnerDraw = True
        Me.lstvQueue.Size = New System.Drawing.Size(456, 112)
        Me.lstvQueue.SortDesc = Nothing
        Me.lstvQueue.SortKey = Nothing
        Me.lstvQueue.TabIndex = 86
        Me.lstvQueue.UseCheckboxIcons = False
        Me.lstvQueue.UseCompatibleStateImageBehavior = False
        Me.lstvQueue.View = System.Windows.Forms.View.Details
        '
        'colNum
        '
        Me.colNum.Text = "#"
        Me.colNum.Width = 50
        '
        'colStatus
        '
        Me.colStatus.Text = "Status"
        Me.colStatus.Width = 110
        '
        'colTotalTime
        '
        Me.colTotalTime.Text = "Total time"
        Me.colTotalTime.Width = 80
        '
        'colOutputFile
        '
        Me.colOutputFile.Text = "Output file"
        Me.colOutputFile.Width = 300
        '
        'colCmd
        '
        Me.colCmd.Text = "Command line"
        Me.colCmd.Width = 400
        '
        'colID
        '
        Me.colID.Text = "ID"
        Me.colID.Width = 0
        '
        'colTotalSeconds
        '
        Me.colTotalSeconds.Text = "Total seconds"
        Me.colTotalSeconds.Width = 0
        '
        'colDestinationfile
        '
        Me.colDestinationfile.Text = "Destination File"
        Me.colDestinationfile.Width = 0
        '
        'colCliptovideoname
        '
        Me.colCliptovideoname.Text = "cliptovideoname"
        Me.colCliptovideoname.Width = 0
        '
        'colSourcefile
        '
        Me.colSourcefile.Text = "sourcefile"
        Me.colSourcefile.Width = 0
        '
        'txtFFMPEGCommandLineQueue
        '
        Me.txtFFMPEGCommandLineQueue.BackColor = System.Drawing.Color.White
        Me.txtFFMPEGCommandLineQueue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFFMPEGCommandLineQueue.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFFMPEGCommandLineQueue.ForeColor = System.Drawing.Color.Black
        Me.txtFFMPEGCommandLineQueue.Location = New System.Drawing.Point(0, 0)
        Me.txtFFMPEGCommandLineQueue.Multiline = True
        Me.txtFFMPEGCommandLineQueue.Name = "txtFFMPEGCommandLineQueue"
        Me.txtFFMPEGCommandLineQueue.ReadOnly = True
        Me.txtFFMPEGCommandLineQueue.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFFMPEGCommandLineQueue.Size = New System.Drawing.Size(456, 106)
        Me.txtFFMPEGCommandLineQueue.TabIndex = 107
        Me.txtFFMPEGCommandLineQueue.Tag = "0"
        '
        'pnlClipToVideo
        '
        Me.pnlClipToVideo.Controls.Add(Me.pnlClipToVideoLeftAndFill)
        Me.pnlClipToVideo.Controls.Add(Me.pnlClipToVideoDescription)
        Me.pnlClipToVideo.Location = New System.Drawing.Point(16, 8)
        Me.pnlClipToVideo.Name = "pnlClipToVideo"
        Me.pnlClipToVideo.Padding = New System.Windows.Forms.Padding(0, 0, 13, 20)
        Me.pnlClipToVideo.Size = New System.Drawing.Size(600, 608)
        Me.pnlClipToVideo.TabIndex = 102
        '
        'pnlClipToVideoLeftAndFill
        '
        Me.pnlClipToVideoLeftAndFill.Controls.Add(Me.pnlClipToVideoFill)
        Me.pnlClipToVideoLeftAndFill.Controls.Add(Me.pnlClipToVideoLeft)
        Me.pnlClipToVideoLeftAndFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlClipToVideoLeftAndFill.Location = New System.Drawing.Point(0, 96)
        Me.pnlClipToVideoLeftAndFill.Name = "pnlClipToVideoLeftAndFill"
        Me.pnlClipToVideoLeftAndFill.Size = New System.Drawing.Size(587, 492)
        Me.pnlClipToVideoLeftAndFill.TabIndex = 125
        '
        'pnlClipToVideoFill
        '
        Me.pnlClipToVideoFill.Controls.Add(Me.txtFFMPEGCommandLine)
        Me.pnlClipToVideoFill.Controls.Add(Me.pnlCommandLineTop)
        Me.pnlClipToVideoFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlClipToVideoFill.Location = New System.Drawing.Point(408, 0)
        Me.pnlClipToVideoFill.Name = "pnlClipToVideoFill"
        Me.pnlClipToVideoFill.Size = New System.Drawing.Size(179, 492)
        Me.pnlClipToVideoFill.TabIndex = 122
        '
        'txtFFMPEGCommandLine
        '
        Me.txtFFMPEGCommandLine.BackColor = System.Drawing.Color.White
        Me.txtFFMPEGCommandLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFFMPEGCommandLine.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFFMPEGCommandLine.ForeColor = System.Drawing.Color.Black
        Me.txtFFMPEGCommandLine.Location = New System.Drawing.Point(0, 32)
        Me.txtFFMPEGCommandLine.Multiline = True
        Me.txtFFMPEGCommandLine.Name = "txtFFMPEGCommandLine"
        Me.txtFFMPEGCommandLine.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFFMPEGCommandLine.Size = New System.Drawing.Size(179, 460)
        Me.txtFFMPEGCommandLine.TabIndex = 106
        Me.txtFFMPEGCommandLine.Tag = "0"
        '
        'pnlCommandLineTop
        '
        Me.pnlCommandLineTop.Controls.Add(Me.lblFFMPEG)
        Me.pnlCommandLineTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCommandLineTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlCommandLineTop.Name = "pnlCommandLineTop"
        Me.pnlCommandLineTop.Padding = New System.Windows.Forms.Padding(0, 5, 0, 5)
        Me.pnlCommandLineTop.Size = New System.Drawing.Size(179, 32)
        Me.pnlCommandLineTop.TabIndex = 109
        '
        'lblFFMPEG
        '
        Me.lblFFMPEG.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblFFMPEG.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFFMPEG.ForeColor = System.Drawing.Color.Black
        Me.lblFFMPEG.Location = New System.Drawing.Point(0, 5)
        Me.lblFFMPEG.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFFMPEG.Name = "lblFFMPEG"
        Me.lblFFMPEG.Size = New System.Drawing.Size(160, 22)
        Me.lblFFMPEG.TabIndex = 108
        Me.lblFFMPEG.Text = "Command line:"
        Me.lblFFMPEG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlClipToVideoLeft
        '
        Me.pnlClipToVideoLeft.Controls.Add(Me.Panel6)
        Me.pnlClipToVideoLeft.Controls.Add(Me.pnlGIFDimensions)
        Me.pnlClipToVideoLeft.Controls.Add(Me.pnlVideoDimensions)
        Me.pnlClipToVideoLeft.Controls.Add(Me.pnlVideoTimes)
        Me.pnlClipToVideoLeft.Controls.Add(Me.pnlVideoQuality)
        Me.pnlClipToVideoLeft.Controls.Add(Me.pnlGIFSaveFolder)
        Me.pnlClipToVideoLeft.Controls.Add(Me.pnlVideoNameType)
        Me.pnlClipToVideoLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlClipToVideoLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlClipToVideoLeft.Name = "pnlClipToVideoLeft"
        Me.pnlClipToVideoLeft.Size = New System.Drawing.Size(408, 492)
        Me.pnlClipToVideoLeft.TabIndex = 123
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.pnlApplyCommandLine)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(0, 424)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(408, 68)
        Me.Panel6.TabIndex = 106
        '
        'pnlApplyCommandLine
        '
        Me.pnlApplyCommandLine.Controls.Add(Me.cbUpdateCommandLine)
        Me.pnlApplyCommandLine.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlApplyCommandLine.Location = New System.Drawing.Point(0, 0)
        Me.pnlApplyCommandLine.Name = "pnlApplyCommandLine"
        Me.pnlApplyCommandLine.Padding = New System.Windows.Forms.Padding(10, 10, 24, 10)
        Me.pnlApplyCommandLine.Size = New System.Drawing.Size(408, 56)
        Me.pnlApplyCommandLine.TabIndex = 0
        Me.pnlApplyCommandLine.Visible = False
        '
        'cbUpdateCommandLine
        '
        Me.cbUpdateCommandLine.AlwaysShowDropdownMenu = False
        Me.cbUpdateCommandLine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbUpdateCommandLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cbUpdateCommandLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbUpdateCommandLine.LeftPadding = 0
        Me.cbUpdateCommandLine.Location = New System.Drawing.Point(10, 10)
        Me.cbUpdateCommandLine.Name = "cbUpdateCommandLine"
        Me.cbUpdateCommandLine.ShowDropdownArrow = False
        Me.cbUpdateCommandLine.Size = New System.Drawing.Size(374, 36)
        Me.cbUpdateCommandLine.TabIndex = 119
        Me.cbUpdateCommandLine.TabStop = False
        Me.cbUpdateCommandLine.Text = "Apply changes to command line → "
        Me.cbUpdateCommandLine.UseCustomColors = False
        Me.cbUpdateCommandLine.UseCustomFont = False
        Me.cbUpdateCommandLine.UseCustomTooltip = True
        Me.cbUpdateCommandLine.UseVisualStyleBackColor = True
        '
        'pnlGIFDimensions
        '
        Me.pnlGIFDimensions.Controls.Add(Me.Label10)
        Me.pnlGIFDimensions.Controls.Add(Me.cmboGIFQuality)
        Me.pnlGIFDimensions.Controls.Add(Me.cbHalfSizeGIF)
        Me.pnlGIFDimensions.Controls.Add(Me.Label9)
        Me.pnlGIFDimensions.Controls.Add(Me.nGIFHeight)
        Me.pnlGIFDimensions.Controls.Add(Me.nGIFWidth)
        Me.pnlGIFDimensions.Controls.Add(Me.Label12)
        Me.pnlGIFDimensions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGIFDimensions.Location = New System.Drawing.Point(0, 328)
        Me.pnlGIFDimensions.Name = "pnlGIFDimensions"
        Me.pnlGIFDimensions.Padding = New System.Windows.Forms.Padding(10, 5, 24, 5)
        Me.pnlGIFDimensions.Size = New System.Drawing.Size(408, 96)
        Me.pnlGIFDimensions.TabIndex = 110
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(53, 114)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 19)
        Me.Label10.TabIndex = 125
        Me.Label10.Text = "Quality:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Visible = False
        '
        'cmboGIFQuality
        '
        Me.cmboGIFQuality.BackColor = System.Drawing.Color.White
        Me.cmboGIFQuality.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmboGIFQuality.ForeColor = System.Drawing.Color.Black
        Me.cmboGIFQuality.FormattingEnabled = True
        Me.cmboGIFQuality.Items.AddRange(New Object() {"low", "high"})
        Me.cmboGIFQuality.Location = New System.Drawing.Point(120, 112)
        Me.cmboGIFQuality.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboGIFQuality.Name = "cmboGIFQuality"
        Me.cmboGIFQuality.Size = New System.Drawing.Size(80, 23)
        Me.cmboGIFQuality.TabIndex = 124
        Me.cmboGIFQuality.Text = "high"
        Me.cmboGIFQuality.Visible = False
        '
        'cbHalfSizeGIF
        '
        Me.cbHalfSizeGIF.AlwaysShowDropdownMenu = False
        Me.cbHalfSizeGIF.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbHalfSizeGIF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbHalfSizeGIF.LeftPadding = 0
        Me.cbHalfSizeGIF.Location = New System.Drawing.Point(77, 54)
        Me.cbHalfSizeGIF.Name = "cbHalfSizeGIF"
        Me.cbHalfSizeGIF.ShowDropdownArrow = False
        Me.cbHalfSizeGIF.Size = New System.Drawing.Size(283, 34)
        Me.cbHalfSizeGIF.TabIndex = 113
        Me.cbHalfSizeGIF.TabStop = False
        Me.cbHalfSizeGIF.Text = "Half size (1280 x 720)"
        Me.cbHalfSizeGIF.UseCustomColors = False
        Me.cbHalfSizeGIF.UseCustomFont = False
        Me.cbHalfSizeGIF.UseCustomTooltip = True
        Me.cbHalfSizeGIF.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(19, 16)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 19)
        Me.Label9.TabIndex = 101
        Me.Label9.Text = "Width:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nGIFHeight
        '
        Me.nGIFHeight.BackColor = System.Drawing.Color.White
        Me.nGIFHeight.ForeColor = System.Drawing.Color.Black
        Me.nGIFHeight.Location = New System.Drawing.Point(283, 16)
        Me.nGIFHeight.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nGIFHeight.Name = "nGIFHeight"
        Me.nGIFHeight.Size = New System.Drawing.Size(80, 20)
        Me.nGIFHeight.TabIndex = 112
        Me.nGIFHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nGIFHeight.ThousandsSeparator = True
        '
        'nGIFWidth
        '
        Me.nGIFWidth.BackColor = System.Drawing.Color.White
        Me.nGIFWidth.ForeColor = System.Drawing.Color.Black
        Me.nGIFWidth.Location = New System.Drawing.Point(77, 16)
        Me.nGIFWidth.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nGIFWidth.Name = "nGIFWidth"
        Me.nGIFWidth.Size = New System.Drawing.Size(80, 20)
        Me.nGIFWidth.TabIndex = 111
        Me.nGIFWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nGIFWidth.ThousandsSeparator = True
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(216, 16)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 19)
        Me.Label12.TabIndex = 103
        Me.Label12.Text = "Height:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlVideoDimensions
        '
        Me.pnlVideoDimensions.Controls.Add(Me.gbCrop)
        Me.pnlVideoDimensions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideoDimensions.Location = New System.Drawing.Point(0, 216)
        Me.pnlVideoDimensions.Name = "pnlVideoDimensions"
        Me.pnlVideoDimensions.Padding = New System.Windows.Forms.Padding(10, 5, 24, 5)
        Me.pnlVideoDimensions.Size = New System.Drawing.Size(408, 112)
        Me.pnlVideoDimensions.TabIndex = 109
        '
        'gbCrop
        '
        Me.gbCrop.Controls.Add(Me.Label5)
        Me.gbCrop.Controls.Add(Me.nClipY)
        Me.gbCrop.Controls.Add(Me.nClipHeight)
        Me.gbCrop.Controls.Add(Me.nClipWidth)
        Me.gbCrop.Controls.Add(Me.Label8)
        Me.gbCrop.Controls.Add(Me.Label7)
        Me.gbCrop.Controls.Add(Me.Label6)
        Me.gbCrop.Controls.Add(Me.nClipX)
        Me.gbCrop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCrop.Location = New System.Drawing.Point(10, 5)
        Me.gbCrop.Name = "gbCrop"
        Me.gbCrop.Size = New System.Drawing.Size(374, 102)
        Me.gbCrop.TabIndex = 110
        Me.gbCrop.TabStop = False
        Me.gbCrop.Text = "Crop"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 24)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 19)
        Me.Label5.TabIndex = 101
        Me.Label5.Text = "Width:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nClipY
        '
        Me.nClipY.BackColor = System.Drawing.Color.White
        Me.nClipY.ForeColor = System.Drawing.Color.Black
        Me.nClipY.Location = New System.Drawing.Point(272, 64)
        Me.nClipY.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nClipY.Name = "nClipY"
        Me.nClipY.Size = New System.Drawing.Size(80, 20)
        Me.nClipY.TabIndex = 114
        Me.nClipY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nClipY.ThousandsSeparator = True
        '
        'nClipHeight
        '
        Me.nClipHeight.BackColor = System.Drawing.Color.White
        Me.nClipHeight.ForeColor = System.Drawing.Color.Black
        Me.nClipHeight.Location = New System.Drawing.Point(272, 24)
        Me.nClipHeight.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nClipHeight.Name = "nClipHeight"
        Me.nClipHeight.Size = New System.Drawing.Size(80, 20)
        Me.nClipHeight.TabIndex = 112
        Me.nClipHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nClipHeight.ThousandsSeparator = True
        '
        'nClipWidth
        '
        Me.nClipWidth.BackColor = System.Drawing.Color.White
        Me.nClipWidth.ForeColor = System.Drawing.Color.Black
        Me.nClipWidth.Location = New System.Drawing.Point(66, 24)
        Me.nClipWidth.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nClipWidth.Name = "nClipWidth"
        Me.nClipWidth.Size = New System.Drawing.Size(80, 20)
        Me.nClipWidth.TabIndex = 111
        Me.nClipWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nClipWidth.ThousandsSeparator = True
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(8, 64)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 19)
        Me.Label8.TabIndex = 105
        Me.Label8.Text = "Start X:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(208, 64)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 19)
        Me.Label7.TabIndex = 107
        Me.Label7.Text = "Start Y:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(208, 24)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 19)
        Me.Label6.TabIndex = 103
        Me.Label6.Text = "Height:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nClipX
        '
        Me.nClipX.BackColor = System.Drawing.Color.White
        Me.nClipX.ForeColor = System.Drawing.Color.Black
        Me.nClipX.Location = New System.Drawing.Point(66, 64)
        Me.nClipX.Maximum = New Decimal(New Integer() {20000, 0, 0, 0})
        Me.nClipX.Name = "nClipX"
        Me.nClipX.Size = New System.Drawing.Size(80, 20)
        Me.nClipX.TabIndex = 113
        Me.nClipX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nClipX.ThousandsSeparator = True
        '
        'pnlVideoTimes
        '
        Me.pnlVideoTimes.Controls.Add(Me.VideoToClipStartTime)
        Me.pnlVideoTimes.Controls.Add(Me.VideoToClipEndTime)
        Me.pnlVideoTimes.Controls.Add(Me.lblEndTime)
        Me.pnlVideoTimes.Controls.Add(Me.lblStartTime)
        Me.pnlVideoTimes.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideoTimes.Location = New System.Drawing.Point(0, 176)
        Me.pnlVideoTimes.Name = "pnlVideoTimes"
        Me.pnlVideoTimes.Size = New System.Drawing.Size(408, 40)
        Me.pnlVideoTimes.TabIndex = 106
        '
        'VideoToClipStartTime
        '
        Me.VideoToClipStartTime.CalendarForeColor = System.Drawing.Color.Black
        Me.VideoToClipStartTime.CalendarMonthBackground = System.Drawing.Color.White
        Me.VideoToClipStartTime.CustomFormat = "HH:mm:ss"
        Me.VideoToClipStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.VideoToClipStartTime.Location = New System.Drawing.Point(77, 11)
        Me.VideoToClipStartTime.Name = "VideoToClipStartTime"
        Me.VideoToClipStartTime.ShowUpDown = True
        Me.VideoToClipStartTime.Size = New System.Drawing.Size(80, 20)
        Me.VideoToClipStartTime.TabIndex = 107
        '
        'VideoToClipEndTime
        '
        Me.VideoToClipEndTime.CalendarForeColor = System.Drawing.Color.Black
        Me.VideoToClipEndTime.CalendarMonthBackground = System.Drawing.Color.White
        Me.VideoToClipEndTime.CustomFormat = "HH:mm:ss"
        Me.VideoToClipEndTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.VideoToClipEndTime.Location = New System.Drawing.Point(283, 11)
        Me.VideoToClipEndTime.Name = "VideoToClipEndTime"
        Me.VideoToClipEndTime.ShowUpDown = True
        Me.VideoToClipEndTime.Size = New System.Drawing.Size(80, 20)
        Me.VideoToClipEndTime.TabIndex = 108
        '
        'lblEndTime
        '
        Me.lblEndTime.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEndTime.ForeColor = System.Drawing.Color.Black
        Me.lblEndTime.Location = New System.Drawing.Point(216, 11)
        Me.lblEndTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblEndTime.Name = "lblEndTime"
        Me.lblEndTime.Size = New System.Drawing.Size(59, 19)
        Me.lblEndTime.TabIndex = 101
        Me.lblEndTime.Text = "End Time:"
        Me.lblEndTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblStartTime
        '
        Me.lblStartTime.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStartTime.ForeColor = System.Drawing.Color.Black
        Me.lblStartTime.Location = New System.Drawing.Point(8, 11)
        Me.lblStartTime.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(64, 19)
        Me.lblStartTime.TabIndex = 100
        Me.lblStartTime.Text = "Start Time:"
        Me.lblStartTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlVideoQuality
        '
        Me.pnlVideoQuality.Controls.Add(Me.Label4)
        Me.pnlVideoQuality.Controls.Add(Me.cmboVideoType)
        Me.pnlVideoQuality.Controls.Add(Me.Label3)
        Me.pnlVideoQuality.Controls.Add(Me.cmboQuality)
        Me.pnlVideoQuality.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideoQuality.Location = New System.Drawing.Point(0, 136)
        Me.pnlVideoQuality.Name = "pnlVideoQuality"
        Me.pnlVideoQuality.Size = New System.Drawing.Size(408, 40)
        Me.pnlVideoQuality.TabIndex = 103
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(216, 11)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 19)
        Me.Label4.TabIndex = 123
        Me.Label4.Text = "Quality:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboVideoType
        '
        Me.cmboVideoType.BackColor = System.Drawing.Color.White
        Me.cmboVideoType.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmboVideoType.ForeColor = System.Drawing.Color.Black
        Me.cmboVideoType.FormattingEnabled = True
        Me.cmboVideoType.Location = New System.Drawing.Point(77, 9)
        Me.cmboVideoType.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboVideoType.Name = "cmboVideoType"
        Me.cmboVideoType.Size = New System.Drawing.Size(80, 23)
        Me.cmboVideoType.TabIndex = 104
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(8, 11)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 19)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "Video type:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboQuality
        '
        Me.cmboQuality.BackColor = System.Drawing.Color.White
        Me.cmboQuality.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.cmboQuality.ForeColor = System.Drawing.Color.Black
        Me.cmboQuality.FormattingEnabled = True
        Me.cmboQuality.Items.AddRange(New Object() {"lower", "default", "higher"})
        Me.cmboQuality.Location = New System.Drawing.Point(283, 9)
        Me.cmboQuality.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboQuality.Name = "cmboQuality"
        Me.cmboQuality.Size = New System.Drawing.Size(80, 23)
        Me.cmboQuality.TabIndex = 105
        Me.cmboQuality.Text = "default"
        '
        'pnlGIFSaveFolder
        '
        Me.pnlGIFSaveFolder.Controls.Add(Me.cbSelectGIFSaveFolder)
        Me.pnlGIFSaveFolder.Controls.Add(Me.lblGIFSaveFolder)
        Me.pnlGIFSaveFolder.Controls.Add(Me.txtGIFSaveFolder)
        Me.pnlGIFSaveFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGIFSaveFolder.Location = New System.Drawing.Point(0, 64)
        Me.pnlGIFSaveFolder.Name = "pnlGIFSaveFolder"
        Me.pnlGIFSaveFolder.Size = New System.Drawing.Size(408, 72)
        Me.pnlGIFSaveFolder.TabIndex = 1
        '
        'cbSelectGIFSaveFolder
        '
        Me.cbSelectGIFSaveFolder.AlwaysShowDropdownMenu = False
        Me.cbSelectGIFSaveFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectGIFSaveFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectGIFSaveFolder.LeftPadding = 0
        Me.cbSelectGIFSaveFolder.Location = New System.Drawing.Point(331, 32)
        Me.cbSelectGIFSaveFolder.Name = "cbSelectGIFSaveFolder"
        Me.cbSelectGIFSaveFolder.ShowDropdownArrow = False
        Me.cbSelectGIFSaveFolder.Size = New System.Drawing.Size(32, 23)
        Me.cbSelectGIFSaveFolder.TabIndex = 111
        Me.cbSelectGIFSaveFolder.TabStop = False
        Me.cbSelectGIFSaveFolder.Text = "..."
        Me.cbSelectGIFSaveFolder.UseCustomColors = False
        Me.cbSelectGIFSaveFolder.UseCustomFont = False
        Me.cbSelectGIFSaveFolder.UseCustomTooltip = True
        Me.cbSelectGIFSaveFolder.UseVisualStyleBackColor = True
        '
        'lblGIFSaveFolder
        '
        Me.lblGIFSaveFolder.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGIFSaveFolder.ForeColor = System.Drawing.Color.Black
        Me.lblGIFSaveFolder.Location = New System.Drawing.Point(8, 8)
        Me.lblGIFSaveFolder.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblGIFSaveFolder.Name = "lblGIFSaveFolder"
        Me.lblGIFSaveFolder.Size = New System.Drawing.Size(222, 19)
        Me.lblGIFSaveFolder.TabIndex = 110
        Me.lblGIFSaveFolder.Text = "Save to:"
        Me.lblGIFSaveFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtGIFSaveFolder
        '
        Me.txtGIFSaveFolder.BackColor = System.Drawing.Color.White
        Me.txtGIFSaveFolder.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtGIFSaveFolder.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtGIFSaveFolder.ForeColor = System.Drawing.Color.Black
        Me.txtGIFSaveFolder.Location = New System.Drawing.Point(10, 32)
        Me.txtGIFSaveFolder.Multiline = True
        Me.txtGIFSaveFolder.Name = "txtGIFSaveFolder"
        Me.txtGIFSaveFolder.Size = New System.Drawing.Size(310, 23)
        Me.txtGIFSaveFolder.TabIndex = 102
        Me.txtGIFSaveFolder.Tag = "0"
        Me.txtGIFSaveFolder.WordWrap = False
        '
        'pnlVideoNameType
        '
        Me.pnlVideoNameType.Controls.Add(Me.lblFilename)
        Me.pnlVideoNameType.Controls.Add(Me.txtClipToVideoName)
        Me.pnlVideoNameType.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideoNameType.Location = New System.Drawing.Point(0, 0)
        Me.pnlVideoNameType.Name = "pnlVideoNameType"
        Me.pnlVideoNameType.Size = New System.Drawing.Size(408, 64)
        Me.pnlVideoNameType.TabIndex = 0
        '
        'lblFilename
        '
        Me.lblFilename.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilename.ForeColor = System.Drawing.Color.Black
        Me.lblFilename.Location = New System.Drawing.Point(8, 8)
        Me.lblFilename.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(222, 19)
        Me.lblFilename.TabIndex = 110
        Me.lblFilename.Text = "Video name:"
        Me.lblFilename.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtClipToVideoName
        '
        Me.txtClipToVideoName.BackColor = System.Drawing.Color.White
        Me.txtClipToVideoName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtClipToVideoName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtClipToVideoName.ForeColor = System.Drawing.Color.Black
        Me.txtClipToVideoName.Location = New System.Drawing.Point(13, 32)
        Me.txtClipToVideoName.Multiline = True
        Me.txtClipToVideoName.Name = "txtClipToVideoName"
        Me.txtClipToVideoName.Size = New System.Drawing.Size(350, 23)
        Me.txtClipToVideoName.TabIndex = 102
        Me.txtClipToVideoName.Tag = "0"
        Me.txtClipToVideoName.WordWrap = False
        '
        'pnlClipToVideoDescription
        '
        Me.pnlClipToVideoDescription.Controls.Add(Me.lblClipToVideoDescription)
        Me.pnlClipToVideoDescription.Controls.Add(Me.cbCreateVideoHelp)
        Me.pnlClipToVideoDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlClipToVideoDescription.Location = New System.Drawing.Point(0, 0)
        Me.pnlClipToVideoDescription.Name = "pnlClipToVideoDescription"
        Me.pnlClipToVideoDescription.Padding = New System.Windows.Forms.Padding(5, 5, 10, 10)
        Me.pnlClipToVideoDescription.Size = New System.Drawing.Size(587, 96)
        Me.pnlClipToVideoDescription.TabIndex = 124
        '
        'lblClipToVideoDescription
        '
        Me.lblClipToVideoDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblClipToVideoDescription.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClipToVideoDescription.Location = New System.Drawing.Point(5, 5)
        Me.lblClipToVideoDescription.Name = "lblClipToVideoDescription"
        Me.lblClipToVideoDescription.Size = New System.Drawing.Size(572, 81)
        Me.lblClipToVideoDescription.TabIndex = 99
        Me.lblClipToVideoDescription.Text = resources.GetString("lblClipToVideoDescription.Text")
        '
        'cbCreateVideoHelp
        '
        Me.cbCreateVideoHelp.AlwaysShowDropdownMenu = False
        Me.cbCreateVideoHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbCreateVideoHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCreateVideoHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCreateVideoHelp.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cbCreateVideoHelp.Image = My.Resources.Resources.ezfp_command_help
        Me.cbCreateVideoHelp.LeftPadding = -3
        Me.cbCreateVideoHelp.Location = New System.Drawing.Point(496, 3)
        Me.cbCreateVideoHelp.Name = "cbCreateVideoHelp"
        Me.cbCreateVideoHelp.ShowDropdownArrow = False
        Me.cbCreateVideoHelp.Size = New System.Drawing.Size(80, 32)
        Me.cbCreateVideoHelp.TabIndex = 98
        Me.cbCreateVideoHelp.TabStop = False
        Me.cbCreateVideoHelp.Tag = ""
        Me.cbCreateVideoHelp.Text = "Help"
        Me.cbCreateVideoHelp.UseCustomColors = False
        Me.cbCreateVideoHelp.UseCustomFont = False
        Me.cbCreateVideoHelp.UseCustomTooltip = False
        Me.cbCreateVideoHelp.UseVisualStyleBackColor = True
        Me.cbCreateVideoHelp.Visible = False
        '
        'pnlVideoToClip
        '
        Me.pnlVideoToClip.Controls.Add(Me.pnlVideoToClipBottom)
        Me.pnlVideoToClip.Controls.Add(Me.pnlVideoToClipFill)
        Me.pnlVideoToClip.Location = New System.Drawing.Point(1280, 80)
        Me.pnlVideoToClip.Name = "pnlVideoToClip"
        Me.pnlVideoToClip.Size = New System.Drawing.Size(440, 144)
        Me.pnlVideoToClip.TabIndex = 101
        Me.pnlVideoToClip.Visible = False
        '
        'pnlVideoToClipBottom
        '
        Me.pnlVideoToClipBottom.Controls.Add(Me.Label46)
        Me.pnlVideoToClipBottom.Controls.Add(Me.dtpStartTime)
        Me.pnlVideoToClipBottom.Controls.Add(Me.dtpEndTime)
        Me.pnlVideoToClipBottom.Controls.Add(Me.Label2)
        Me.pnlVideoToClipBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoToClipBottom.Location = New System.Drawing.Point(0, 72)
        Me.pnlVideoToClipBottom.Name = "pnlVideoToClipBottom"
        Me.pnlVideoToClipBottom.Size = New System.Drawing.Size(440, 72)
        Me.pnlVideoToClipBottom.TabIndex = 101
        '
        'pnlVideoToClipFill
        '
        Me.pnlVideoToClipFill.Controls.Add(Me.txtVideoClipName)
        Me.pnlVideoToClipFill.Controls.Add(Me.Label1)
        Me.pnlVideoToClipFill.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideoToClipFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlVideoToClipFill.Name = "pnlVideoToClipFill"
        Me.pnlVideoToClipFill.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.pnlVideoToClipFill.Size = New System.Drawing.Size(440, 72)
        Me.pnlVideoToClipFill.TabIndex = 102
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.pnlBottomFill)
        Me.pnlBottomControls.Controls.Add(Me.pnlBottomRight)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(5, 648)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Size = New System.Drawing.Size(1354, 50)
        Me.pnlBottomControls.TabIndex = 100
        '
        'pnlBottomFill
        '
        Me.pnlBottomFill.Controls.Add(Me.cbViewQueueLog)
        Me.pnlBottomFill.Controls.Add(Me.pnlSpacer5)
        Me.pnlBottomFill.Controls.Add(Me.cbDeleteAllQueue)
        Me.pnlBottomFill.Controls.Add(Me.pnlSpacer4)
        Me.pnlBottomFill.Controls.Add(Me.cbDeleteSelectedQueue)
        Me.pnlBottomFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottomFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlBottomFill.Name = "pnlBottomFill"
        Me.pnlBottomFill.Padding = New System.Windows.Forms.Padding(0, 8, 0, 10)
        Me.pnlBottomFill.Size = New System.Drawing.Size(800, 50)
        Me.pnlBottomFill.TabIndex = 98
        '
        'cbViewQueueLog
        '
        Me.cbViewQueueLog.AlwaysShowDropdownMenu = False
        Me.cbViewQueueLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbViewQueueLog.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbViewQueueLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbViewQueueLog.LeftPadding = 0
        Me.cbViewQueueLog.Location = New System.Drawing.Point(344, 8)
        Me.cbViewQueueLog.Name = "cbViewQueueLog"
        Me.cbViewQueueLog.ShowDropdownArrow = False
        Me.cbViewQueueLog.Size = New System.Drawing.Size(144, 32)
        Me.cbViewQueueLog.TabIndex = 99
        Me.cbViewQueueLog.TabStop = False
        Me.cbViewQueueLog.Text = "View log"
        Me.cbViewQueueLog.UseCustomColors = False
        Me.cbViewQueueLog.UseCustomFont = False
        Me.cbViewQueueLog.UseCustomTooltip = True
        Me.cbViewQueueLog.UseVisualStyleBackColor = True
        Me.cbViewQueueLog.Visible = False
        '
        'pnlSpacer5
        '
        Me.pnlSpacer5.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpacer5.Location = New System.Drawing.Point(312, 8)
        Me.pnlSpacer5.Name = "pnlSpacer5"
        Me.pnlSpacer5.Size = New System.Drawing.Size(32, 32)
        Me.pnlSpacer5.TabIndex = 100
        '
        'cbDeleteAllQueue
        '
        Me.cbDeleteAllQueue.AlwaysShowDropdownMenu = False
        Me.cbDeleteAllQueue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteAllQueue.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbDeleteAllQueue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteAllQueue.LeftPadding = 0
        Me.cbDeleteAllQueue.Location = New System.Drawing.Point(168, 8)
        Me.cbDeleteAllQueue.Name = "cbDeleteAllQueue"
        Me.cbDeleteAllQueue.ShowDropdownArrow = False
        Me.cbDeleteAllQueue.Size = New System.Drawing.Size(144, 32)
        Me.cbDeleteAllQueue.TabIndex = 97
        Me.cbDeleteAllQueue.TabStop = False
        Me.cbDeleteAllQueue.Text = "Delete all"
        Me.cbDeleteAllQueue.UseCustomColors = False
        Me.cbDeleteAllQueue.UseCustomFont = False
        Me.cbDeleteAllQueue.UseCustomTooltip = True
        Me.cbDeleteAllQueue.UseVisualStyleBackColor = True
        Me.cbDeleteAllQueue.Visible = False
        '
        'pnlSpacer4
        '
        Me.pnlSpacer4.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpacer4.Location = New System.Drawing.Point(144, 8)
        Me.pnlSpacer4.Name = "pnlSpacer4"
        Me.pnlSpacer4.Size = New System.Drawing.Size(24, 32)
        Me.pnlSpacer4.TabIndex = 98
        '
        'cbDeleteSelectedQueue
        '
        Me.cbDeleteSelectedQueue.AlwaysShowDropdownMenu = False
        Me.cbDeleteSelectedQueue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteSelectedQueue.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbDeleteSelectedQueue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteSelectedQueue.LeftPadding = 0
        Me.cbDeleteSelectedQueue.Location = New System.Drawing.Point(0, 8)
        Me.cbDeleteSelectedQueue.Name = "cbDeleteSelectedQueue"
        Me.cbDeleteSelectedQueue.ShowDropdownArrow = False
        Me.cbDeleteSelectedQueue.Size = New System.Drawing.Size(144, 32)
        Me.cbDeleteSelectedQueue.TabIndex = 96
        Me.cbDeleteSelectedQueue.TabStop = False
        Me.cbDeleteSelectedQueue.Text = "Delete selected"
        Me.cbDeleteSelectedQueue.UseCustomColors = False
        Me.cbDeleteSelectedQueue.UseCustomFont = False
        Me.cbDeleteSelectedQueue.UseCustomTooltip = True
        Me.cbDeleteSelectedQueue.UseVisualStyleBackColor = True
        Me.cbDeleteSelectedQueue.Visible = False
        '
        'pnlBottomRight
        '
        Me.pnlBottomRight.Controls.Add(Me.chkQueueCombine)
        Me.pnlBottomRight.Controls.Add(Me.pnlSpacer3)
        Me.pnlBottomRight.Controls.Add(Me.cbAddToQueue)
        Me.pnlBottomRight.Controls.Add(Me.cbGo)
        Me.pnlBottomRight.Controls.Add(Me.pnlSpacer1)
        Me.pnlBottomRight.Controls.Add(Me.cbClose)
        Me.pnlBottomRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBottomRight.Location = New System.Drawing.Point(800, 0)
        Me.pnlBottomRight.Name = "pnlBottomRight"
        Me.pnlBottomRight.Padding = New System.Windows.Forms.Padding(0, 8, 0, 10)
        Me.pnlBottomRight.Size = New System.Drawing.Size(554, 50)
        Me.pnlBottomRight.TabIndex = 94
        '
        'chkQueueCombine
        '
        Me.chkQueueCombine.AutoSize = True
        Me.chkQueueCombine.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkQueueCombine.Location = New System.Drawing.Point(29, 8)
        Me.chkQueueCombine.Name = "chkQueueCombine"
        Me.chkQueueCombine.Size = New System.Drawing.Size(80, 32)
        Me.chkQueueCombine.TabIndex = 94
        Me.chkQueueCombine.TabStop = False
        Me.chkQueueCombine.Text = "Combine all"
        Me.ToolTip1.SetToolTip(Me.chkQueueCombine, "Combine all videos into a new video and add bookmarks for each to the final video")
        Me.chkQueueCombine.UseVisualStyleBackColor = True
        Me.chkQueueCombine.Visible = False
        '
        'pnlSpacer3
        '
        Me.pnlSpacer3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer3.Location = New System.Drawing.Point(109, 8)
        Me.pnlSpacer3.Name = "pnlSpacer3"
        Me.pnlSpacer3.Size = New System.Drawing.Size(24, 32)
        Me.pnlSpacer3.TabIndex = 97
        '
        'cbAddToQueue
        '
        Me.cbAddToQueue.AlwaysShowDropdownMenu = False
        Me.cbAddToQueue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddToQueue.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbAddToQueue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddToQueue.LeftPadding = 0
        Me.cbAddToQueue.Location = New System.Drawing.Point(133, 8)
        Me.cbAddToQueue.Name = "cbAddToQueue"
        Me.cbAddToQueue.ShowDropdownArrow = False
        Me.cbAddToQueue.Size = New System.Drawing.Size(144, 32)
        Me.cbAddToQueue.TabIndex = 95
        Me.cbAddToQueue.TabStop = False
        Me.cbAddToQueue.Text = "Add to queue"
        Me.cbAddToQueue.UseCustomColors = False
        Me.cbAddToQueue.UseCustomFont = False
        Me.cbAddToQueue.UseCustomTooltip = True
        Me.cbAddToQueue.UseVisualStyleBackColor = True
        Me.cbAddToQueue.Visible = False
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(421, 8)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(24, 32)
        Me.pnlSpacer1.TabIndex = 95
        '
        'bgwClipToVideo
        '
        Me.bgwClipToVideo.WorkerSupportsCancellation = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 20
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'tmrAudioFix
        '
        Me.tmrAudioFix.Interval = 500
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'popupSaveTo
        '
        Me.popupSaveTo.Appearance = Nothing
        Me.popupSaveTo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectFolderToolStripMenuItem, Me.QuickAccessToolStripMenuItem})
        Me.popupSaveTo.Name = "popupSaveTo"
        Me.popupSaveTo.ShowImageMargin = False
        Me.popupSaveTo.Size = New System.Drawing.Size(124, 48)
        '
        'SelectFolderToolStripMenuItem
        '
        Me.SelectFolderToolStripMenuItem.Name = "SelectFolderToolStripMenuItem"
        Me.SelectFolderToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.SelectFolderToolStripMenuItem.Text = "Select folder..."
        '
        'QuickAccessToolStripMenuItem
        '
        Me.QuickAccessToolStripMenuItem.cmd = 0
        Me.QuickAccessToolStripMenuItem.data = Nothing
        Me.QuickAccessToolStripMenuItem.Name = "QuickAccessToolStripMenuItem"
        Me.QuickAccessToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.QuickAccessToolStripMenuItem.Text = "Quick access"
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'frmClipCreator
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1385, 732)
        Me.Controls.Add(Me.pnlBack)
        Me.Name = "frmClipCreator"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmClipCreator"
        Me.Controls.SetChildIndex(Me.pnlBack, 0)
        Me.pnlBack.ResumeLayout(False)
        Me.pnlAutoBatchClip.ResumeLayout(False)
        Me.pnlAutoBatchVideoList.ResumeLayout(False)
        Me.pnlAutoBatchVideoListButtons.ResumeLayout(False)
        Me.pnlAutoBatchAudio.ResumeLayout(False)
        Me.pnlAutoBatchAudio.PerformLayout()
        Me.pnlAutoBatchClipDuration.ResumeLayout(False)
        Me.pnlAutoBatchClipDuration.PerformLayout()
        Me.pnlAutoBatchClipStartTime.ResumeLayout(False)
        Me.pnlAutoBatchClipStartTime.PerformLayout()
        Me.pnlAutoBatchClipSaveAs.ResumeLayout(False)
        Me.pnlAutoBatchClipSaveAs.PerformLayout()
        Me.pnlAutoBatchClipDescription.ResumeLayout(False)
        Me.pnlQueue.ResumeLayout(False)
        Me.splitQueue.Panel1.ResumeLayout(False)
        Me.splitQueue.Panel2.ResumeLayout(False)
        Me.splitQueue.Panel2.PerformLayout()
        CType(Me.splitQueue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitQueue.ResumeLayout(False)
        Me.pnlClipToVideo.ResumeLayout(False)
        Me.pnlClipToVideoLeftAndFill.ResumeLayout(False)
        Me.pnlClipToVideoFill.ResumeLayout(False)
        Me.pnlClipToVideoFill.PerformLayout()
        Me.pnlCommandLineTop.ResumeLayout(False)
        Me.pnlClipToVideoLeft.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.pnlApplyCommandLine.ResumeLayout(False)
        Me.pnlGIFDimensions.ResumeLayout(False)
        CType(Me.nGIFHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nGIFWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVideoDimensions.ResumeLayout(False)
        Me.gbCrop.ResumeLayout(False)
        CType(Me.nClipY, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nClipHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nClipWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nClipX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVideoTimes.ResumeLayout(False)
        Me.pnlVideoQuality.ResumeLayout(False)
        Me.pnlGIFSaveFolder.ResumeLayout(False)
        Me.pnlGIFSaveFolder.PerformLayout()
        Me.pnlVideoNameType.ResumeLayout(False)
        Me.pnlVideoNameType.PerformLayout()
        Me.pnlClipToVideoDescription.ResumeLayout(False)
        Me.pnlVideoToClip.ResumeLayout(False)
        Me.pnlVideoToClipBottom.ResumeLayout(False)
        Me.pnlVideoToClipFill.ResumeLayout(False)
        Me.pnlVideoToClipFill.PerformLayout()
        Me.pnlBottomControls.ResumeLayout(False)
        Me.pnlBottomFill.ResumeLayout(False)
        Me.pnlBottomRight.ResumeLayout(False)
        Me.pnlBottomRight.PerformLayout()
        Me.popupSaveTo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
