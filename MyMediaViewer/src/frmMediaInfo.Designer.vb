Partial Class frmMediaInfo
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pnlRightButtons = New System.Windows.Forms.Panel()
        Me.btnNavPrevious = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer2 = New System.Windows.Forms.Panel()
        Me.btnNavNext = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.btnClose = New MyMediaViewer.EZFP_Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlCenterButtons = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.splitContainerMainContent = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.splitContainerLeftMediaInfo = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.splitThumbAndInfo = New System.Windows.Forms.SplitContainer()
        Me.pnlImage = New System.Windows.Forms.Panel()
        Me.imgThumb = New System.Windows.Forms.PictureBox()
        Me.txtMultipleFileSelection = New System.Windows.Forms.TextBox()
        Me.pnlFilenameAndInfo = New System.Windows.Forms.Panel()
        Me.pnlMediaInfo = New System.Windows.Forms.Panel()
        Me.wbInfo = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlHeader3 = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlDescriptionAndCast = New System.Windows.Forms.Panel()
        Me.splitDescriptionAndCast = New System.Windows.Forms.SplitContainer()
        Me.wbMediaInfoMainDetails = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlDescription = New System.Windows.Forms.Panel()
        Me.txtDescription = New MyMediaViewer.EZFP_TextBox()
        Me.pnlHeader15 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFilenameAndInfoTop = New System.Windows.Forms.Panel()
        Me.splitFilenameAndTitle = New System.Windows.Forms.SplitContainer()
        Me.pnltxtTitle = New System.Windows.Forms.Panel()
        Me.txtTitle = New MyMediaViewer.EZFP_TextBox()
        Me.pnlHeader16 = New System.Windows.Forms.Panel()
        Me.chkDisplayImageTitle = New System.Windows.Forms.CheckBox()
        Me.chkDisplayVideoTitle = New System.Windows.Forms.CheckBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnltxtFilename = New System.Windows.Forms.Panel()
        Me.txtFilename = New MyMediaViewer.EZFP_TextBox()
        Me.pnlHeader17 = New System.Windows.Forms.Panel()
        Me.lblFilename = New System.Windows.Forms.Label()
        Me.splitDetailsAndDescription = New System.Windows.Forms.SplitContainer()
        Me.pnlCast = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.pnlCastWrapper = New MyMediaViewer.EZFP_Panel()
        Me.wbCast = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlCastOptions = New System.Windows.Forms.Panel()
        Me.cbAddNewCast = New MyMediaViewer.EZFP_Button()
        Me.txtAddNewCast = New MyMediaViewer.EZFP_TextBox()
        Me.cbClearAllCast = New MyMediaViewer.EZFP_Button()
        Me.pnlHeader14 = New System.Windows.Forms.Panel()
        Me.picClearCast = New System.Windows.Forms.PictureBox()
        Me.pnlHeader12 = New System.Windows.Forms.Panel()
        Me.lblCast = New System.Windows.Forms.Label()
        Me.pnlRightFill = New System.Windows.Forms.Panel()
        Me.pnlMediaDetailsBackFill = New System.Windows.Forms.Panel()
        Me.splitDetailsAndAssignedTags = New System.Windows.Forms.SplitContainer()
        Me.splitMediaArt = New System.Windows.Forms.SplitContainer()
        Me.splitTMDB = New System.Windows.Forms.SplitContainer()
        Me.splitDetailsAndTag = New System.Windows.Forms.SplitContainer()
        Me.pnlDetailsTopPanel = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbMediaDetails = New MyMediaViewer.EZFP_Webbrowser()
        Me.txtMediaDetails = New System.Windows.Forms.TextBox()
        Me.pnlTagsTopPanel = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbTagCategories = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlHeader1 = New System.Windows.Forms.Panel()
        Me.picTagCategoryOptions = New System.Windows.Forms.PictureBox()
        Me.pnlHeader11 = New System.Windows.Forms.Panel()
        Me.picAddTagCategory = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.pnlTMDBweb = New System.Windows.Forms.Panel()
        Me.splitTMDbMainPanel = New System.Windows.Forms.SplitContainer()
        Me.wbTMDb = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlBrowserTopControls = New System.Windows.Forms.Panel()
        Me.txtWebUrl = New MyMediaViewer.EZFP_WebStyleTextBox()
        Me.lblLaunchWebbrowser = New System.Windows.Forms.LinkLabel()
        Me.pnlImportToggle = New System.Windows.Forms.Panel()
        Me.cbShowImportPanel = New MyMediaViewer.EZFP_Button()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.pbToggleTMDbImportPanel = New System.Windows.Forms.PictureBox()
        Me.cbTMDbForward = New MyMediaViewer.EZFP_Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.cbTMDbBack = New MyMediaViewer.EZFP_Button()
        Me.pnlTMDBImportControls = New System.Windows.Forms.Panel()
        Me.wbTMDbImportControls = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlMediaArt = New System.Windows.Forms.Panel()
        Me.lblMediaArtNone = New System.Windows.Forms.Label()
        Me.pnlMediaArtControls = New System.Windows.Forms.Panel()
        Me.cbArtRemove = New MyMediaViewer.EZFP_Button()
        Me.cbArtAdd = New MyMediaViewer.EZFP_Button()
        Me.pnlAssignedTagsContainer = New System.Windows.Forms.Panel()
        Me.pnlAssignedTags = New System.Windows.Forms.Panel()
        Me.splitAssignedTagsAndButtons = New System.Windows.Forms.SplitContainer()
        Me.Panel18 = New System.Windows.Forms.Panel()
        Me.pnlTagsWrapper = New MyMediaViewer.EZFP_Panel()
        Me.wbMediaInfo = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlLeftButtons = New System.Windows.Forms.Panel()
        Me.lblTagsAppliedFileLevel = New System.Windows.Forms.Label()
        Me.btnParseFilename = New MyMediaViewer.EZFP_Button()
        Me.btnShowTagCategories = New MyMediaViewer.EZFP_Button()
        Me.btnImportNFO = New MyMediaViewer.EZFP_Button()
        Me.btnLoadPreset = New MyMediaViewer.EZFP_Button()
        Me.btnExportTags = New MyMediaViewer.EZFP_Button()
        Me.btnImportTags = New MyMediaViewer.EZFP_Button()
        Me.pnlAddTags = New System.Windows.Forms.Panel()
        Me.pnlAddTagsRight = New System.Windows.Forms.Panel()
        Me.cbClearAllTags = New MyMediaViewer.EZFP_Button()
        Me.cbAddNewTag = New MyMediaViewer.EZFP_Button()
        Me.txtAddNewTag = New MyMediaViewer.EZFP_TextBox()
        Me.pnlHeader2 = New System.Windows.Forms.Panel()
        Me.lblAssignedTags = New System.Windows.Forms.Label()
        Me.pnlDetailsTopButtons = New System.Windows.Forms.Panel()
        Me.lblShowGoogle = New MyMediaViewer.EZFP_Label()
        Me.lblShowIAFD = New MyMediaViewer.EZFP_Label()
        Me.lblShowIMDB = New MyMediaViewer.EZFP_Label()
        Me.lblShowTMDB = New MyMediaViewer.EZFP_Label()
        Me.lblShowTagCategories = New MyMediaViewer.EZFP_Label()
        Me.lblShowMediaArt = New MyMediaViewer.EZFP_Label()
        Me.lblShowOverview = New MyMediaViewer.EZFP_Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bgwAdvancedImageInfo = New System.ComponentModel.BackgroundWorker()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.tmrTMDb = New System.Windows.Forms.Timer(Me.components)
        Me.popupRemoveMediaArt = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.RemoveMediaArtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllMediaArtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.bgwMediaArt = New System.ComponentModel.BackgroundWorker()
        Me.bgwTMDbSearch = New System.ComponentModel.BackgroundWorker()
        Me.bgwCast = New System.ComponentModel.BackgroundWorker()
        Me.popupHelperWebsites = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.TMDbToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IMDbToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IAFDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoogleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlRightButtons.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.splitContainerMainContent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerMainContent.Panel1.SuspendLayout()
        Me.splitContainerMainContent.Panel2.SuspendLayout()
        Me.splitContainerMainContent.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        CType(Me.splitContainerLeftMediaInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerLeftMediaInfo.Panel1.SuspendLayout()
        Me.splitContainerLeftMediaInfo.Panel2.SuspendLayout()
        Me.splitContainerLeftMediaInfo.SuspendLayout()
        CType(Me.splitThumbAndInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitThumbAndInfo.Panel1.SuspendLayout()
        Me.splitThumbAndInfo.Panel2.SuspendLayout()
        Me.splitThumbAndInfo.SuspendLayout()
        Me.pnlImage.SuspendLayout()
        CType(Me.imgThumb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFilenameAndInfo.SuspendLayout()
        Me.pnlMediaInfo.SuspendLayout()
        Me.pnlHeader3.SuspendLayout()
        Me.pnlDescriptionAndCast.SuspendLayout()
        CType(Me.splitDescriptionAndCast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitDescriptionAndCast.Panel1.SuspendLayout()
        Me.splitDescriptionAndCast.Panel2.SuspendLayout()
        Me.splitDescriptionAndCast.SuspendLayout()
        Me.pnlDescription.SuspendLayout()
        Me.pnlHeader15.SuspendLayout()
        Me.pnlFilenameAndInfoTop.SuspendLayout()
        CType(Me.splitFilenameAndTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitFilenameAndTitle.Panel1.SuspendLayout()
        Me.splitFilenameAndTitle.Panel2.SuspendLayout()
        Me.splitFilenameAndTitle.SuspendLayout()
        Me.pnltxtTitle.SuspendLayout()
        Me.pnlHeader16.SuspendLayout()
        Me.pnltxtFilename.SuspendLayout()
        Me.pnlHeader17.SuspendLayout()
        CType(Me.splitDetailsAndDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitDetailsAndDescription.Panel1.SuspendLayout()
        Me.splitDetailsAndDescription.SuspendLayout()
        Me.pnlCast.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlCastWrapper.SuspendLayout()
        Me.pnlCastOptions.SuspendLayout()
        Me.pnlHeader14.SuspendLayout()
        CType(Me.picClearCast, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRightFill.SuspendLayout()
        Me.pnlMediaDetailsBackFill.SuspendLayout()
        CType(Me.splitDetailsAndAssignedTags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitDetailsAndAssignedTags.Panel1.SuspendLayout()
        Me.splitDetailsAndAssignedTags.Panel2.SuspendLayout()
        Me.splitDetailsAndAssignedTags.SuspendLayout()
        CType(Me.splitMediaArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMediaArt.Panel1.SuspendLayout()
        Me.splitMediaArt.Panel2.SuspendLayout()
        Me.splitMediaArt.SuspendLayout()
        CType(Me.splitTMDB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitTMDB.Panel1.SuspendLayout()
        Me.splitTMDB.Panel2.SuspendLayout()
        Me.splitTMDB.SuspendLayout()
        CType(Me.splitDetailsAndTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitDetailsAndTag.Panel1.SuspendLayout()
        Me.splitDetailsAndTag.Panel2.SuspendLayout()
        Me.splitDetailsAndTag.SuspendLayout()
        Me.pnlDetailsTopPanel.SuspendLayout()
        Me.pnlTagsTopPanel.SuspendLayout()
        Me.pnlHeader1.SuspendLayout()
        CType(Me.picTagCategoryOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picAddTagCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTMDBweb.SuspendLayout()
        CType(Me.splitTMDbMainPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitTMDbMainPanel.Panel1.SuspendLayout()
        Me.splitTMDbMainPanel.Panel2.SuspendLayout()
        Me.splitTMDbMainPanel.SuspendLayout()
        Me.pnlBrowserTopControls.SuspendLayout()
        Me.pnlImportToggle.SuspendLayout()
        CType(Me.pbToggleTMDbImportPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTMDBImportControls.SuspendLayout()
        Me.pnlMediaArt.SuspendLayout()
        Me.pnlMediaArtControls.SuspendLayout()
        Me.pnlAssignedTagsContainer.SuspendLayout()
        Me.pnlAssignedTags.SuspendLayout()
        CType(Me.splitAssignedTagsAndButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitAssignedTagsAndButtons.Panel1.SuspendLayout()
        Me.splitAssignedTagsAndButtons.Panel2.SuspendLayout()
        Me.splitAssignedTagsAndButtons.SuspendLayout()
        Me.Panel18.SuspendLayout()
        Me.pnlTagsWrapper.SuspendLayout()
        Me.pnlLeftButtons.SuspendLayout()
        Me.pnlAddTags.SuspendLayout()
        Me.pnlHeader2.SuspendLayout()
        Me.pnlDetailsTopButtons.SuspendLayout()
        Me.popupRemoveMediaArt.SuspendLayout()
        Me.popupHelperWebsites.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlRightButtons
        '
        Me.pnlRightButtons.Controls.Add(Me.btnNavPrevious)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer2)
        Me.pnlRightButtons.Controls.Add(Me.btnNavNext)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer1)
        Me.pnlRightButtons.Controls.Add(Me.btnClose)
        Me.pnlRightButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightButtons.Location = New System.Drawing.Point(1193, 8)
        Me.pnlRightButtons.Name = "pnlRightButtons"
        Me.pnlRightButtons.Size = New System.Drawing.Size(180, 28)
        Me.pnlRightButtons.TabIndex = 71
        '
        'btnNavPrevious
        '
        Me.btnNavPrevious.AlwaysShowDropdownMenu = False
        Me.btnNavPrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNavPrevious.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNavPrevious.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNavPrevious.Image = My.Resources.Resources.ezfp_command_previous
        Me.btnNavPrevious.LeftPadding = 0
        Me.btnNavPrevious.Location = New System.Drawing.Point(20, 0)
        Me.btnNavPrevious.Name = "btnNavPrevious"
        Me.btnNavPrevious.ShowDropdownArrow = False
        Me.btnNavPrevious.Size = New System.Drawing.Size(40, 28)
        Me.btnNavPrevious.TabIndex = 1
        Me.btnNavPrevious.TabStop = False
        Me.btnNavPrevious.Tag = "Previous"
        Me.btnNavPrevious.UseCustomColors = False
        Me.btnNavPrevious.UseCustomFont = False
        Me.btnNavPrevious.UseCustomTooltip = True
        Me.btnNavPrevious.UseVisualStyleBackColor = True
        '
        'pnlSpacer2
        '
        Me.pnlSpacer2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer2.Location = New System.Drawing.Point(60, 0)
        Me.pnlSpacer2.Name = "pnlSpacer2"
        Me.pnlSpacer2.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer2.TabIndex = 7
        '
        'btnNavNext
        '
        Me.btnNavNext.AlwaysShowDropdownMenu = False
        Me.btnNavNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnNavNext.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnNavNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNavNext.Image = My.Resources.Resources.ezfp_command_next
        Me.btnNavNext.LeftPadding = 0
        Me.btnNavNext.Location = New System.Drawing.Point(80, 0)
        Me.btnNavNext.Name = "btnNavNext"
        Me.btnNavNext.ShowDropdownArrow = False
        Me.btnNavNext.Size = New System.Drawing.Size(40, 28)
        Me.btnNavNext.TabIndex = 2
        Me.btnNavNext.TabStop = False
        Me.btnNavNext.Tag = "Next"
        Me.btnNavNext.UseCustomColors = False
        Me.btnNavNext.UseCustomFont = False
        Me.btnNavNext.UseCustomTooltip = True
        Me.btnNavNext.UseVisualStyleBackColor = True
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(120, 0)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer1.TabIndex = 6
        '
        'btnClose
        '
        Me.btnClose.AlwaysShowDropdownMenu = False
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.ezfp_command_close
        Me.btnClose.LeftPadding = 0
        Me.btnClose.Location = New System.Drawing.Point(140, 0)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowDropdownArrow = False
        Me.btnClose.Size = New System.Drawing.Size(40, 28)
        Me.btnClose.TabIndex = 5
        Me.btnClose.TabStop = False
        Me.btnClose.Tag = "Close"
        Me.btnClose.UseCustomColors = False
        Me.btnClose.UseCustomFont = False
        Me.btnClose.UseCustomTooltip = True
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlCenterButtons)
        Me.Panel1.Controls.Add(Me.pnlRightButtons)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(8, 763)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 8, 7, 8)
        Me.Panel1.Size = New System.Drawing.Size(1380, 44)
        Me.Panel1.TabIndex = 73
        '
        'pnlCenterButtons
        '
        Me.pnlCenterButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCenterButtons.Location = New System.Drawing.Point(0, 8)
        Me.pnlCenterButtons.Name = "pnlCenterButtons"
        Me.pnlCenterButtons.Size = New System.Drawing.Size(1193, 28)
        Me.pnlCenterButtons.TabIndex = 73
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(8, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.Panel2.Size = New System.Drawing.Size(1380, 737)
        Me.Panel2.TabIndex = 74
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel3)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(5, 5)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(1370, 732)
        Me.Panel4.TabIndex = 74
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.splitContainerMainContent)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1370, 732)
        Me.Panel3.TabIndex = 73
        '
        'splitContainerMainContent
        '
        Me.splitContainerMainContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerMainContent.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerMainContent.Name = "splitContainerMainContent"
        '
        'splitContainerMainContent.Panel1
        '
        Me.splitContainerMainContent.Panel1.Controls.Add(Me.pnlLeft)
        '
        'splitContainerMainContent.Panel2
        '
        Me.splitContainerMainContent.Panel2.Controls.Add(Me.pnlRightFill)
        Me.splitContainerMainContent.Size = New System.Drawing.Size(1370, 732)
        Me.splitContainerMainContent.SplitterDistance = 629
        Me.splitContainerMainContent.SplitterWidth = 12
        Me.splitContainerMainContent.TabIndex = 73
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.splitContainerLeftMediaInfo)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.pnlLeft.Size = New System.Drawing.Size(629, 732)
        Me.pnlLeft.TabIndex = 71
        '
        'splitContainerLeftMediaInfo
        '
        Me.splitContainerLeftMediaInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerLeftMediaInfo.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerLeftMediaInfo.Name = "splitContainerLeftMediaInfo"
        Me.splitContainerLeftMediaInfo.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitContainerLeftMediaInfo.Panel1
        '
        Me.splitContainerLeftMediaInfo.Panel1.Controls.Add(Me.splitThumbAndInfo)
        Me.splitContainerLeftMediaInfo.Panel1Collapsed = True
        '
        'splitContainerLeftMediaInfo.Panel2
        '
        Me.splitContainerLeftMediaInfo.Panel2.Controls.Add(Me.pnlDescriptionAndCast)
        Me.splitContainerLeftMediaInfo.Size = New System.Drawing.Size(629, 731)
        Me.splitContainerLeftMediaInfo.SplitterDistance = 205
        Me.splitContainerLeftMediaInfo.SplitterWidth = 8
        Me.splitContainerLeftMediaInfo.TabIndex = 77
        '
        'splitThumbAndInfo
        '
        Me.splitThumbAndInfo.BackColor = System.Drawing.Color.White
        Me.splitThumbAndInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitThumbAndInfo.Location = New System.Drawing.Point(0, 0)
        Me.splitThumbAndInfo.Name = "splitThumbAndInfo"
        '
        'splitThumbAndInfo.Panel1
        '
        Me.splitThumbAndInfo.Panel1.Controls.Add(Me.pnlImage)
        Me.splitThumbAndInfo.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        '
        'splitThumbAndInfo.Panel2
        '
        Me.splitThumbAndInfo.Panel2.Controls.Add(Me.pnlFilenameAndInfo)
        Me.splitThumbAndInfo.Size = New System.Drawing.Size(150, 205)
        Me.splitThumbAndInfo.SplitterDistance = 86
        Me.splitThumbAndInfo.SplitterWidth = 8
        Me.splitThumbAndInfo.TabIndex = 75
        '
        'pnlImage
        '
        Me.pnlImage.Controls.Add(Me.imgThumb)
        Me.pnlImage.Controls.Add(Me.txtMultipleFileSelection)
        Me.pnlImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImage.Location = New System.Drawing.Point(0, 0)
        Me.pnlImage.Name = "pnlImage"
        Me.pnlImage.Size = New System.Drawing.Size(86, 204)
        Me.pnlImage.TabIndex = 62
        '
        'imgThumb
        '
        Me.imgThumb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgThumb.Location = New System.Drawing.Point(0, 0)
        Me.imgThumb.Margin = New System.Windows.Forms.Padding(2)
        Me.imgThumb.Name = "imgThumb"
        Me.imgThumb.Size = New System.Drawing.Size(208, 96)
        Me.imgThumb.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgThumb.TabIndex = 60
        Me.imgThumb.TabStop = False
        '
        'txtMultipleFileSelection
        '
        Me.txtMultipleFileSelection.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMultipleFileSelection.Location = New System.Drawing.Point(0, 0)
        Me.txtMultipleFileSelection.Multiline = True
        Me.txtMultipleFileSelection.Name = "txtMultipleFileSelection"
        Me.txtMultipleFileSelection.ReadOnly = True
        Me.txtMultipleFileSelection.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMultipleFileSelection.Size = New System.Drawing.Size(86, 204)
        Me.txtMultipleFileSelection.TabIndex = 61
        Me.txtMultipleFileSelection.Visible = False
        '
        'pnlFilenameAndInfo
        '
        Me.pnlFilenameAndInfo.Controls.Add(Me.pnlMediaInfo)
        Me.pnlFilenameAndInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFilenameAndInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlFilenameAndInfo.Name = "pnlFilenameAndInfo"
        Me.pnlFilenameAndInfo.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlFilenameAndInfo.Size = New System.Drawing.Size(56, 205)
        Me.pnlFilenameAndInfo.TabIndex = 74
        '
        'pnlMediaInfo
        '
        Me.pnlMediaInfo.Controls.Add(Me.wbInfo)
        Me.pnlMediaInfo.Controls.Add(Me.pnlHeader3)
        Me.pnlMediaInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMediaInfo.Location = New System.Drawing.Point(1, 1)
        Me.pnlMediaInfo.Name = "pnlMediaInfo"
        Me.pnlMediaInfo.Size = New System.Drawing.Size(54, 203)
        Me.pnlMediaInfo.TabIndex = 75
        '
        'wbInfo
        '
        Me.wbInfo.CustomZoom = 100
        Me.wbInfo.CustomZoomPercentage = 0
        Me.wbInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbInfo.IsWebBrowserContextMenuEnabled = False
        Me.wbInfo.Location = New System.Drawing.Point(0, 24)
        Me.wbInfo.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbInfo.Name = "wbInfo"
        Me.wbInfo.ScriptErrorsSuppressed = True
        Me.wbInfo.Size = New System.Drawing.Size(54, 179)
        Me.wbInfo.TabIndex = 0
        Me.wbInfo.UseCustomPercentageHighDPIOnly = False
        Me.wbInfo.UseGlobalZoom = True
        Me.wbInfo.WebBrowserShortcutsEnabled = False
        '
        'pnlHeader3
        '
        Me.pnlHeader3.Controls.Add(Me.Label9)
        Me.pnlHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader3.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader3.Name = "pnlHeader3"
        Me.pnlHeader3.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader3.Size = New System.Drawing.Size(54, 24)
        Me.pnlHeader3.TabIndex = 4
        Me.pnlHeader3.Visible = False
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label9.Location = New System.Drawing.Point(6, 4)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 20)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "Media Info"
        '
        'pnlDescriptionAndCast
        '
        Me.pnlDescriptionAndCast.Controls.Add(Me.splitDescriptionAndCast)
        Me.pnlDescriptionAndCast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDescriptionAndCast.Location = New System.Drawing.Point(0, 0)
        Me.pnlDescriptionAndCast.Name = "pnlDescriptionAndCast"
        Me.pnlDescriptionAndCast.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlDescriptionAndCast.Size = New System.Drawing.Size(629, 731)
        Me.pnlDescriptionAndCast.TabIndex = 76
        '
        'splitDescriptionAndCast
        '
        Me.splitDescriptionAndCast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitDescriptionAndCast.Location = New System.Drawing.Point(1, 1)
        Me.splitDescriptionAndCast.Name = "splitDescriptionAndCast"
        Me.splitDescriptionAndCast.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitDescriptionAndCast.Panel1
        '
        Me.splitDescriptionAndCast.Panel1.Controls.Add(Me.wbMediaInfoMainDetails)
        Me.splitDescriptionAndCast.Panel1.Controls.Add(Me.pnlDescription)
        '
        'splitDescriptionAndCast.Panel2
        '
        Me.splitDescriptionAndCast.Panel2.Controls.Add(Me.splitDetailsAndDescription)
        Me.splitDescriptionAndCast.Size = New System.Drawing.Size(627, 729)
        Me.splitDescriptionAndCast.SplitterDistance = 449
        Me.splitDescriptionAndCast.SplitterWidth = 8
        Me.splitDescriptionAndCast.TabIndex = 75
        '
        'wbMediaInfoMainDetails
        '
        Me.wbMediaInfoMainDetails.AllowWebBrowserDrop = False
        Me.wbMediaInfoMainDetails.CustomZoom = 100
        Me.wbMediaInfoMainDetails.CustomZoomPercentage = 0
        Me.wbMediaInfoMainDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMediaInfoMainDetails.Location = New System.Drawing.Point(0, 128)
        Me.wbMediaInfoMainDetails.Name = "wbMediaInfoMainDetails"
        Me.wbMediaInfoMainDetails.ScriptErrorsSuppressed = True
        Me.wbMediaInfoMainDetails.Size = New System.Drawing.Size(627, 321)
        Me.wbMediaInfoMainDetails.TabIndex = 76
        Me.wbMediaInfoMainDetails.UseCustomPercentageHighDPIOnly = False
        Me.wbMediaInfoMainDetails.UseGlobalZoom = True
        '
        'pnlDescription
        '
        Me.pnlDescription.Controls.Add(Me.txtDescription)
        Me.pnlDescription.Controls.Add(Me.pnlHeader15)
        Me.pnlDescription.Controls.Add(Me.pnlFilenameAndInfoTop)
        Me.pnlDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDescription.Location = New System.Drawing.Point(0, 0)
        Me.pnlDescription.Name = "pnlDescription"
        Me.pnlDescription.Padding = New System.Windows.Forms.Padding(8, 4, 8, 8)
        Me.pnlDescription.Size = New System.Drawing.Size(627, 128)
        Me.pnlDescription.TabIndex = 75
        Me.pnlDescription.Tag = "1"
        Me.pnlDescription.Visible = False
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.White
        Me.txtDescription.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescription.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtDescription.HelperText = "type custom description here"
        Me.txtDescription.Location = New System.Drawing.Point(8, 84)
        Me.txtDescription.Multiline = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDescription.SelectAllFocus = False
        Me.txtDescription.Size = New System.Drawing.Size(611, 36)
        Me.txtDescription.TabIndex = 70
        Me.txtDescription.Text = "type custom description here"
        Me.txtDescription.UseHelperText = True
        '
        'pnlHeader15
        '
        Me.pnlHeader15.Controls.Add(Me.Label2)
        Me.pnlHeader15.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader15.Location = New System.Drawing.Point(8, 60)
        Me.pnlHeader15.Name = "pnlHeader15"
        Me.pnlHeader15.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader15.Size = New System.Drawing.Size(611, 24)
        Me.pnlHeader15.TabIndex = 79
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(605, 20)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Description"
        '
        'pnlFilenameAndInfoTop
        '
        Me.pnlFilenameAndInfoTop.Controls.Add(Me.splitFilenameAndTitle)
        Me.pnlFilenameAndInfoTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilenameAndInfoTop.Location = New System.Drawing.Point(8, 4)
        Me.pnlFilenameAndInfoTop.Name = "pnlFilenameAndInfoTop"
        Me.pnlFilenameAndInfoTop.Size = New System.Drawing.Size(611, 56)
        Me.pnlFilenameAndInfoTop.TabIndex = 78
        '
        'splitFilenameAndTitle
        '
        Me.splitFilenameAndTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitFilenameAndTitle.Location = New System.Drawing.Point(0, 0)
        Me.splitFilenameAndTitle.Name = "splitFilenameAndTitle"
        '
        'splitFilenameAndTitle.Panel1
        '
        Me.splitFilenameAndTitle.Panel1.Controls.Add(Me.pnltxtTitle)
        Me.splitFilenameAndTitle.Panel1.Controls.Add(Me.pnlHeader16)
        '
        'splitFilenameAndTitle.Panel2
        '
        Me.splitFilenameAndTitle.Panel2.Controls.Add(Me.pnltxtFilename)
        Me.splitFilenameAndTitle.Panel2.Controls.Add(Me.pnlHeader17)
        Me.splitFilenameAndTitle.Size = New System.Drawing.Size(611, 56)
        Me.splitFilenameAndTitle.SplitterDistance = 291
        Me.splitFilenameAndTitle.SplitterWidth = 1
        Me.splitFilenameAndTitle.TabIndex = 82
        '
        'pnltxtTitle
        '
        Me.pnltxtTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnltxtTitle.Controls.Add(Me.txtTitle)
        Me.pnltxtTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnltxtTitle.Location = New System.Drawing.Point(0, 24)
        Me.pnltxtTitle.Name = "pnltxtTitle"
        Me.pnltxtTitle.Padding = New System.Windows.Forms.Padding(4)
        Me.pnltxtTitle.Size = New System.Drawing.Size(291, 28)
        Me.pnltxtTitle.TabIndex = 75
        '
        'txtTitle
        '
        Me.txtTitle.BackColor = System.Drawing.Color.White
        Me.txtTitle.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTitle.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtTitle.HelperText = "type custom title here"
        Me.txtTitle.Location = New System.Drawing.Point(4, 4)
        Me.txtTitle.MaxLength = 250
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.SelectAllFocus = True
        Me.txtTitle.Size = New System.Drawing.Size(281, 16)
        Me.txtTitle.TabIndex = 69
        Me.txtTitle.Text = "type custom title here"
        Me.txtTitle.UseHelperText = True
        '
        'pnlHeader16
        '
        Me.pnlHeader16.Controls.Add(Me.chkDisplayImageTitle)
        Me.pnlHeader16.Controls.Add(Me.chkDisplayVideoTitle)
        Me.pnlHeader16.Controls.Add(Me.lblTitle)
        Me.pnlHeader16.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader16.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader16.Name = "pnlHeader16"
        Me.pnlHeader16.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader16.Size = New System.Drawing.Size(291, 24)
        Me.pnlHeader16.TabIndex = 76
        '
        'chkDisplayImageTitle
        '
        Me.chkDisplayImageTitle.AutoSize = True
        Me.chkDisplayImageTitle.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayImageTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDisplayImageTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayImageTitle.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayImageTitle.ForeColor = System.Drawing.Color.Black
        Me.chkDisplayImageTitle.Location = New System.Drawing.Point(296, 4)
        Me.chkDisplayImageTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDisplayImageTitle.Name = "chkDisplayImageTitle"
        Me.chkDisplayImageTitle.Size = New System.Drawing.Size(144, 20)
        Me.chkDisplayImageTitle.TabIndex = 76
        Me.chkDisplayImageTitle.TabStop = False
        Me.chkDisplayImageTitle.Text = "Show title in main display"
        Me.ToolTip1.SetToolTip(Me.chkDisplayImageTitle, "Show the title in the Image details")
        Me.chkDisplayImageTitle.UseVisualStyleBackColor = False
        Me.chkDisplayImageTitle.Visible = False
        '
        'chkDisplayVideoTitle
        '
        Me.chkDisplayVideoTitle.AutoSize = True
        Me.chkDisplayVideoTitle.BackColor = System.Drawing.Color.Transparent
        Me.chkDisplayVideoTitle.Checked = True
        Me.chkDisplayVideoTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayVideoTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDisplayVideoTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayVideoTitle.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayVideoTitle.ForeColor = System.Drawing.Color.Black
        Me.chkDisplayVideoTitle.Location = New System.Drawing.Point(152, 4)
        Me.chkDisplayVideoTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDisplayVideoTitle.Name = "chkDisplayVideoTitle"
        Me.chkDisplayVideoTitle.Size = New System.Drawing.Size(144, 20)
        Me.chkDisplayVideoTitle.TabIndex = 75
        Me.chkDisplayVideoTitle.TabStop = False
        Me.chkDisplayVideoTitle.Text = "Show title in main display"
        Me.ToolTip1.SetToolTip(Me.chkDisplayVideoTitle, "Show the title instead of the filename in the main display if it exists")
        Me.chkDisplayVideoTitle.UseVisualStyleBackColor = False
        Me.chkDisplayVideoTitle.Visible = False
        '
        'lblTitle
        '
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(6, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(146, 20)
        Me.lblTitle.TabIndex = 68
        Me.lblTitle.Text = "Title"
        '
        'pnltxtFilename
        '
        Me.pnltxtFilename.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnltxtFilename.Controls.Add(Me.txtFilename)
        Me.pnltxtFilename.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnltxtFilename.Location = New System.Drawing.Point(0, 24)
        Me.pnltxtFilename.Name = "pnltxtFilename"
        Me.pnltxtFilename.Padding = New System.Windows.Forms.Padding(4)
        Me.pnltxtFilename.Size = New System.Drawing.Size(319, 28)
        Me.pnltxtFilename.TabIndex = 81
        '
        'txtFilename
        '
        Me.txtFilename.BackColor = System.Drawing.Color.White
        Me.txtFilename.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilename.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtFilename.ForeColor = System.Drawing.Color.Black
        Me.txtFilename.HelperText = ""
        Me.txtFilename.Location = New System.Drawing.Point(4, 4)
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.SelectAllFocus = True
        Me.txtFilename.Size = New System.Drawing.Size(309, 16)
        Me.txtFilename.TabIndex = 68
        Me.ToolTip1.SetToolTip(Me.txtFilename, "Type here to rename file")
        Me.txtFilename.UseHelperText = False
        '
        'pnlHeader17
        '
        Me.pnlHeader17.Controls.Add(Me.lblFilename)
        Me.pnlHeader17.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader17.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader17.Name = "pnlHeader17"
        Me.pnlHeader17.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader17.Size = New System.Drawing.Size(319, 24)
        Me.pnlHeader17.TabIndex = 80
        '
        'lblFilename
        '
        Me.lblFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFilename.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFilename.ForeColor = System.Drawing.Color.Black
        Me.lblFilename.Location = New System.Drawing.Point(6, 4)
        Me.lblFilename.Name = "lblFilename"
        Me.lblFilename.Size = New System.Drawing.Size(313, 20)
        Me.lblFilename.TabIndex = 77
        Me.lblFilename.Text = "Filename"
        '
        'splitDetailsAndDescription
        '
        Me.splitDetailsAndDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitDetailsAndDescription.Location = New System.Drawing.Point(0, 0)
        Me.splitDetailsAndDescription.Name = "splitDetailsAndDescription"
        '
        'splitDetailsAndDescription.Panel1
        '
        Me.splitDetailsAndDescription.Panel1.Controls.Add(Me.pnlCast)
        Me.splitDetailsAndDescription.Panel2Collapsed = True
        Me.splitDetailsAndDescription.Size = New System.Drawing.Size(627, 272)
        Me.splitDetailsAndDescription.SplitterDistance = 170
        Me.splitDetailsAndDescription.TabIndex = 71
        '
        'pnlCast
        '
        Me.pnlCast.Controls.Add(Me.Panel5)
        Me.pnlCast.Controls.Add(Me.pnlCastOptions)
        Me.pnlCast.Controls.Add(Me.pnlHeader14)
        Me.pnlCast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCast.Location = New System.Drawing.Point(0, 0)
        Me.pnlCast.Name = "pnlCast"
        Me.pnlCast.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.pnlCast.Size = New System.Drawing.Size(627, 272)
        Me.pnlCast.TabIndex = 70
        '
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.Color.White
        Me.Panel5.Controls.Add(Me.pnlCastWrapper)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(1, 24)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(8, 8, 8, 0)
        Me.Panel5.Size = New System.Drawing.Size(625, 201)
        Me.Panel5.TabIndex = 72
        '
        'pnlCastWrapper
        '
        Me.pnlCastWrapper.BorderColor = System.Drawing.Color.LightGray
        Me.pnlCastWrapper.BorderWidth = 1
        Me.pnlCastWrapper.Controls.Add(Me.wbCast)
        Me.pnlCastWrapper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCastWrapper.Location = New System.Drawing.Point(8, 8)
        Me.pnlCastWrapper.Name = "pnlCastWrapper"
        Me.pnlCastWrapper.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlCastWrapper.Size = New System.Drawing.Size(609, 193)
        Me.pnlCastWrapper.TabIndex = 70
        '
        'wbCast
        '
        Me.wbCast.AllowWebBrowserDrop = False
        Me.wbCast.CustomZoom = 100
        Me.wbCast.CustomZoomPercentage = 0
        Me.wbCast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbCast.IsWebBrowserContextMenuEnabled = False
        Me.wbCast.Location = New System.Drawing.Point(1, 1)
        Me.wbCast.Name = "wbCast"
        Me.wbCast.ScriptErrorsSuppressed = True
        Me.wbCast.Size = New System.Drawing.Size(607, 191)
        Me.wbCast.TabIndex = 69
        Me.wbCast.UseCustomPercentageHighDPIOnly = False
        Me.wbCast.UseGlobalZoom = True
        Me.wbCast.WebBrowserShortcutsEnabled = False
        '
        'pnlCastOptions
        '
        Me.pnlCastOptions.Controls.Add(Me.cbAddNewCast)
        Me.pnlCastOptions.Controls.Add(Me.txtAddNewCast)
        Me.pnlCastOptions.Controls.Add(Me.cbClearAllCast)
        Me.pnlCastOptions.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCastOptions.Location = New System.Drawing.Point(1, 225)
        Me.pnlCastOptions.Name = "pnlCastOptions"
        Me.pnlCastOptions.Size = New System.Drawing.Size(625, 46)
        Me.pnlCastOptions.TabIndex = 70
        '
        'cbAddNewCast
        '
        Me.cbAddNewCast.AlwaysShowDropdownMenu = False
        Me.cbAddNewCast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddNewCast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddNewCast.Image = My.Resources.Resources.ezfp_command_addnew
        Me.cbAddNewCast.LeftPadding = 0
        Me.cbAddNewCast.Location = New System.Drawing.Point(269, 10)
        Me.cbAddNewCast.Name = "cbAddNewCast"
        Me.cbAddNewCast.ShowDropdownArrow = False
        Me.cbAddNewCast.Size = New System.Drawing.Size(40, 26)
        Me.cbAddNewCast.TabIndex = 75
        Me.cbAddNewCast.TabStop = False
        Me.cbAddNewCast.Tag = ""
        Me.cbAddNewCast.UseCustomColors = False
        Me.cbAddNewCast.UseCustomFont = False
        Me.cbAddNewCast.UseCustomTooltip = True
        Me.cbAddNewCast.UseVisualStyleBackColor = True
        '
        'txtAddNewCast
        '
        Me.txtAddNewCast.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtAddNewCast.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtAddNewCast.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddNewCast.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtAddNewCast.HelperText = "type here to add cast"
        Me.txtAddNewCast.Location = New System.Drawing.Point(8, 10)
        Me.txtAddNewCast.MaxLength = 250
        Me.txtAddNewCast.Name = "txtAddNewCast"
        Me.txtAddNewCast.SelectAllFocus = False
        Me.txtAddNewCast.Size = New System.Drawing.Size(243, 26)
        Me.txtAddNewCast.TabIndex = 74
        Me.txtAddNewCast.TabStop = False
        Me.txtAddNewCast.Text = "type here to add cast"
        Me.ToolTip1.SetToolTip(Me.txtAddNewCast, "Separate multiple cast with a ; semi-colon")
        Me.txtAddNewCast.UseHelperText = True
        '
        'cbClearAllCast
        '
        Me.cbClearAllCast.AlwaysShowDropdownMenu = False
        Me.cbClearAllCast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClearAllCast.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClearAllCast.LeftPadding = 0
        Me.cbClearAllCast.Location = New System.Drawing.Point(328, 9)
        Me.cbClearAllCast.Name = "cbClearAllCast"
        Me.cbClearAllCast.ShowDropdownArrow = False
        Me.cbClearAllCast.Size = New System.Drawing.Size(119, 26)
        Me.cbClearAllCast.TabIndex = 70
        Me.cbClearAllCast.TabStop = False
        Me.cbClearAllCast.Tag = ""
        Me.cbClearAllCast.Text = "Clear cast"
        Me.cbClearAllCast.UseCustomColors = False
        Me.cbClearAllCast.UseCustomFont = False
        Me.cbClearAllCast.UseCustomTooltip = True
        Me.cbClearAllCast.UseVisualStyleBackColor = True
        '
        'pnlHeader14
        '
        Me.pnlHeader14.Controls.Add(Me.picClearCast)
        Me.pnlHeader14.Controls.Add(Me.pnlHeader12)
        Me.pnlHeader14.Controls.Add(Me.lblCast)
        Me.pnlHeader14.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader14.Location = New System.Drawing.Point(1, 0)
        Me.pnlHeader14.Name = "pnlHeader14"
        Me.pnlHeader14.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.pnlHeader14.Size = New System.Drawing.Size(625, 24)
        Me.pnlHeader14.TabIndex = 5
        '
        'picClearCast
        '
        Me.picClearCast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picClearCast.Dock = System.Windows.Forms.DockStyle.Left
        Me.picClearCast.Location = New System.Drawing.Point(56, 0)
        Me.picClearCast.Name = "picClearCast"
        Me.picClearCast.Size = New System.Drawing.Size(24, 24)
        Me.picClearCast.TabIndex = 3
        Me.picClearCast.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picClearCast, "Clear cast")
        Me.picClearCast.Visible = False
        '
        'pnlHeader12
        '
        Me.pnlHeader12.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlHeader12.Location = New System.Drawing.Point(39, 0)
        Me.pnlHeader12.Name = "pnlHeader12"
        Me.pnlHeader12.Size = New System.Drawing.Size(17, 24)
        Me.pnlHeader12.TabIndex = 6
        '
        'lblCast
        '
        Me.lblCast.AutoSize = True
        Me.lblCast.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCast.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCast.Location = New System.Drawing.Point(6, 0)
        Me.lblCast.Name = "lblCast"
        Me.lblCast.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblCast.Size = New System.Drawing.Size(33, 20)
        Me.lblCast.TabIndex = 1
        Me.lblCast.Text = "Cast"
        Me.lblCast.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlRightFill
        '
        Me.pnlRightFill.Controls.Add(Me.pnlMediaDetailsBackFill)
        Me.pnlRightFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRightFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlRightFill.Name = "pnlRightFill"
        Me.pnlRightFill.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.pnlRightFill.Size = New System.Drawing.Size(729, 732)
        Me.pnlRightFill.TabIndex = 72
        '
        'pnlMediaDetailsBackFill
        '
        Me.pnlMediaDetailsBackFill.Controls.Add(Me.splitDetailsAndAssignedTags)
        Me.pnlMediaDetailsBackFill.Controls.Add(Me.pnlDetailsTopButtons)
        Me.pnlMediaDetailsBackFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMediaDetailsBackFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlMediaDetailsBackFill.Name = "pnlMediaDetailsBackFill"
        Me.pnlMediaDetailsBackFill.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlMediaDetailsBackFill.Size = New System.Drawing.Size(729, 731)
        Me.pnlMediaDetailsBackFill.TabIndex = 72
        '
        'splitDetailsAndAssignedTags
        '
        Me.splitDetailsAndAssignedTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitDetailsAndAssignedTags.Location = New System.Drawing.Point(1, 36)
        Me.splitDetailsAndAssignedTags.Name = "splitDetailsAndAssignedTags"
        Me.splitDetailsAndAssignedTags.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitDetailsAndAssignedTags.Panel1
        '
        Me.splitDetailsAndAssignedTags.Panel1.Controls.Add(Me.splitMediaArt)
        '
        'splitDetailsAndAssignedTags.Panel2
        '
        Me.splitDetailsAndAssignedTags.Panel2.Controls.Add(Me.pnlAssignedTagsContainer)
        Me.splitDetailsAndAssignedTags.Size = New System.Drawing.Size(727, 694)
        Me.splitDetailsAndAssignedTags.SplitterDistance = 341
        Me.splitDetailsAndAssignedTags.SplitterWidth = 8
        Me.splitDetailsAndAssignedTags.TabIndex = 10
        '
        'splitMediaArt
        '
        Me.splitMediaArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMediaArt.Location = New System.Drawing.Point(0, 0)
        Me.splitMediaArt.Name = "splitMediaArt"
        '
        'splitMediaArt.Panel1
        '
        Me.splitMediaArt.Panel1.Controls.Add(Me.splitTMDB)
        '
        'splitMediaArt.Panel2
        '
        Me.splitMediaArt.Panel2.Controls.Add(Me.pnlMediaArt)
        Me.splitMediaArt.Panel2.Controls.Add(Me.pnlMediaArtControls)
        Me.splitMediaArt.Panel2Collapsed = True
        Me.splitMediaArt.Size = New System.Drawing.Size(727, 341)
        Me.splitMediaArt.SplitterDistance = 101
        Me.splitMediaArt.TabIndex = 9
        '
        'splitTMDB
        '
        Me.splitTMDB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitTMDB.Location = New System.Drawing.Point(0, 0)
        Me.splitTMDB.Name = "splitTMDB"
        '
        'splitTMDB.Panel1
        '
        Me.splitTMDB.Panel1.Controls.Add(Me.splitDetailsAndTag)
        '
        'splitTMDB.Panel2
        '
        Me.splitTMDB.Panel2.Controls.Add(Me.pnlTMDBweb)
        Me.splitTMDB.Panel2Collapsed = True
        Me.splitTMDB.Size = New System.Drawing.Size(727, 341)
        Me.splitTMDB.SplitterDistance = 93
        Me.splitTMDB.TabIndex = 7
        '
        'splitDetailsAndTag
        '
        Me.splitDetailsAndTag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitDetailsAndTag.Location = New System.Drawing.Point(0, 0)
        Me.splitDetailsAndTag.Name = "splitDetailsAndTag"
        '
        'splitDetailsAndTag.Panel1
        '
        Me.splitDetailsAndTag.Panel1.Controls.Add(Me.pnlDetailsTopPanel)
        Me.splitDetailsAndTag.Panel1MinSize = 0
        '
        'splitDetailsAndTag.Panel2
        '
        Me.splitDetailsAndTag.Panel2.Controls.Add(Me.pnlTagsTopPanel)
        Me.splitDetailsAndTag.Panel2Collapsed = True
        Me.splitDetailsAndTag.Panel2MinSize = 0
        Me.splitDetailsAndTag.Size = New System.Drawing.Size(727, 341)
        Me.splitDetailsAndTag.SplitterDistance = 25
        Me.splitDetailsAndTag.SplitterWidth = 8
        Me.splitDetailsAndTag.TabIndex = 6
        '
        'pnlDetailsTopPanel
        '
        Me.pnlDetailsTopPanel.Controls.Add(Me.wbMediaDetails)
        Me.pnlDetailsTopPanel.Controls.Add(Me.txtMediaDetails)
        Me.pnlDetailsTopPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetailsTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetailsTopPanel.Name = "pnlDetailsTopPanel"
        Me.pnlDetailsTopPanel.Padding = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.pnlDetailsTopPanel.Size = New System.Drawing.Size(727, 341)
        Me.pnlDetailsTopPanel.TabIndex = 70
        '
        'wbMediaDetails
        '
        Me.wbMediaDetails.AllowWebBrowserDrop = False
        Me.wbMediaDetails.CustomZoom = 100
        Me.wbMediaDetails.CustomZoomPercentage = 0
        Me.wbMediaDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMediaDetails.Location = New System.Drawing.Point(0, 1)
        Me.wbMediaDetails.Name = "wbMediaDetails"
        Me.wbMediaDetails.ScriptErrorsSuppressed = True
        Me.wbMediaDetails.Size = New System.Drawing.Size(727, 340)
        Me.wbMediaDetails.TabIndex = 69
        Me.wbMediaDetails.UseCustomPercentageHighDPIOnly = False
        Me.wbMediaDetails.UseGlobalZoom = True
        Me.wbMediaDetails.WebBrowserShortcutsEnabled = False
        '
        'txtMediaDetails
        '
        Me.txtMediaDetails.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtMediaDetails.Font = New System.Drawing.Font("Courier New", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMediaDetails.ForeColor = System.Drawing.Color.Black
        Me.txtMediaDetails.Location = New System.Drawing.Point(80, 8)
        Me.txtMediaDetails.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMediaDetails.Multiline = True
        Me.txtMediaDetails.Name = "txtMediaDetails"
        Me.txtMediaDetails.ReadOnly = True
        Me.txtMediaDetails.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtMediaDetails.Size = New System.Drawing.Size(64, 40)
        Me.txtMediaDetails.TabIndex = 12
        Me.txtMediaDetails.TabStop = False
        Me.txtMediaDetails.Visible = False
        Me.txtMediaDetails.WordWrap = False
        '
        'pnlTagsTopPanel
        '
        Me.pnlTagsTopPanel.Controls.Add(Me.wbTagCategories)
        Me.pnlTagsTopPanel.Controls.Add(Me.pnlHeader1)
        Me.pnlTagsTopPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTagsTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.pnlTagsTopPanel.Name = "pnlTagsTopPanel"
        Me.pnlTagsTopPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.pnlTagsTopPanel.Size = New System.Drawing.Size(96, 100)
        Me.pnlTagsTopPanel.TabIndex = 4
        '
        'wbTagCategories
        '
        Me.wbTagCategories.AllowWebBrowserDrop = False
        Me.wbTagCategories.CustomZoom = 100
        Me.wbTagCategories.CustomZoomPercentage = 0
        Me.wbTagCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTagCategories.IsWebBrowserContextMenuEnabled = False
        Me.wbTagCategories.Location = New System.Drawing.Point(0, 24)
        Me.wbTagCategories.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTagCategories.Name = "wbTagCategories"
        Me.wbTagCategories.ScriptErrorsSuppressed = True
        Me.wbTagCategories.Size = New System.Drawing.Size(96, 75)
        Me.wbTagCategories.TabIndex = 0
        Me.wbTagCategories.UseCustomPercentageHighDPIOnly = False
        Me.wbTagCategories.UseGlobalZoom = True
        '
        'pnlHeader1
        '
        Me.pnlHeader1.Controls.Add(Me.picTagCategoryOptions)
        Me.pnlHeader1.Controls.Add(Me.pnlHeader11)
        Me.pnlHeader1.Controls.Add(Me.picAddTagCategory)
        Me.pnlHeader1.Controls.Add(Me.Label7)
        Me.pnlHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader1.Name = "pnlHeader1"
        Me.pnlHeader1.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.pnlHeader1.Size = New System.Drawing.Size(96, 24)
        Me.pnlHeader1.TabIndex = 2
        '
        'picTagCategoryOptions
        '
        Me.picTagCategoryOptions.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picTagCategoryOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.picTagCategoryOptions.Location = New System.Drawing.Point(152, 0)
        Me.picTagCategoryOptions.Name = "picTagCategoryOptions"
        Me.picTagCategoryOptions.Size = New System.Drawing.Size(24, 24)
        Me.picTagCategoryOptions.TabIndex = 2
        Me.picTagCategoryOptions.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picTagCategoryOptions, "Tag category settings")
        '
        'pnlHeader11
        '
        Me.pnlHeader11.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlHeader11.Location = New System.Drawing.Point(144, 0)
        Me.pnlHeader11.Name = "pnlHeader11"
        Me.pnlHeader11.Size = New System.Drawing.Size(8, 24)
        Me.pnlHeader11.TabIndex = 5
        '
        'picAddTagCategory
        '
        Me.picAddTagCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAddTagCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.picAddTagCategory.Location = New System.Drawing.Point(120, 0)
        Me.picAddTagCategory.Name = "picAddTagCategory"
        Me.picAddTagCategory.Size = New System.Drawing.Size(24, 24)
        Me.picAddTagCategory.TabIndex = 2
        Me.picAddTagCategory.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picAddTagCategory, "Add tag category")
        '
        'Label7
        '
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(6, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 24)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Tag Categories"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTMDBweb
        '
        Me.pnlTMDBweb.Controls.Add(Me.splitTMDbMainPanel)
        Me.pnlTMDBweb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTMDBweb.Location = New System.Drawing.Point(0, 0)
        Me.pnlTMDBweb.Name = "pnlTMDBweb"
        Me.pnlTMDBweb.Size = New System.Drawing.Size(96, 100)
        Me.pnlTMDBweb.TabIndex = 75
        '
        'splitTMDbMainPanel
        '
        Me.splitTMDbMainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitTMDbMainPanel.Location = New System.Drawing.Point(0, 0)
        Me.splitTMDbMainPanel.Name = "splitTMDbMainPanel"
        '
        'splitTMDbMainPanel.Panel1
        '
        Me.splitTMDbMainPanel.Panel1.Controls.Add(Me.wbTMDb)
        Me.splitTMDbMainPanel.Panel1.Controls.Add(Me.pnlBrowserTopControls)
        '
        'splitTMDbMainPanel.Panel2
        '
        Me.splitTMDbMainPanel.Panel2.Controls.Add(Me.pnlTMDBImportControls)
        Me.splitTMDbMainPanel.Panel2Collapsed = True
        Me.splitTMDbMainPanel.Size = New System.Drawing.Size(96, 100)
        Me.splitTMDbMainPanel.SplitterDistance = 61
        Me.splitTMDbMainPanel.SplitterWidth = 8
        Me.splitTMDbMainPanel.TabIndex = 75
        '
        'wbTMDb
        '
        Me.wbTMDb.AllowWebBrowserDrop = False
        Me.wbTMDb.CustomZoom = 100
        Me.wbTMDb.CustomZoomPercentage = 0
        Me.wbTMDb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTMDb.Location = New System.Drawing.Point(0, 40)
        Me.wbTMDb.Name = "wbTMDb"
        Me.wbTMDb.ScriptErrorsSuppressed = True
        Me.wbTMDb.Size = New System.Drawing.Size(96, 60)
        Me.wbTMDb.TabIndex = 70
        Me.wbTMDb.UseCustomPercentageHighDPIOnly = False
        Me.wbTMDb.UseGlobalZoom = True
        '
        'pnlBrowserTopControls
        '
        Me.pnlBrowserTopControls.BackColor = System.Drawing.Color.White
        Me.pnlBrowserTopControls.Controls.Add(Me.txtWebUrl)
        Me.pnlBrowserTopControls.Controls.Add(Me.lblLaunchWebbrowser)
        Me.pnlBrowserTopControls.Controls.Add(Me.pnlImportToggle)
        Me.pnlBrowserTopControls.Controls.Add(Me.Panel7)
        Me.pnlBrowserTopControls.Controls.Add(Me.pbToggleTMDbImportPanel)
        Me.pnlBrowserTopControls.Controls.Add(Me.cbTMDbForward)
        Me.pnlBrowserTopControls.Controls.Add(Me.Panel6)
        Me.pnlBrowserTopControls.Controls.Add(Me.cbTMDbBack)
        Me.pnlBrowserTopControls.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBrowserTopControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlBrowserTopControls.Name = "pnlBrowserTopControls"
        Me.pnlBrowserTopControls.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBrowserTopControls.Size = New System.Drawing.Size(96, 40)
        Me.pnlBrowserTopControls.TabIndex = 73
        '
        'txtWebUrl
        '
        Me.txtWebUrl.BackColor = System.Drawing.Color.LightGray
        Me.txtWebUrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWebUrl.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebUrl.ForeColor = System.Drawing.Color.Black
        Me.txtWebUrl.HelperText = "Search"
        Me.txtWebUrl.Location = New System.Drawing.Point(117, 5)
        Me.txtWebUrl.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWebUrl.MyText = "Enter URL here"
        Me.txtWebUrl.Name = "txtWebUrl"
        Me.txtWebUrl.SelectAllFocus = True
        Me.txtWebUrl.Size = New System.Drawing.Size(0, 30)
        Me.txtWebUrl.TabIndex = 84
        Me.txtWebUrl.UseHelperText = True
        Me.txtWebUrl.WrapperPadding = New System.Windows.Forms.Padding(1)
        '
        'lblLaunchWebbrowser
        '
        Me.lblLaunchWebbrowser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLaunchWebbrowser.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLaunchWebbrowser.Location = New System.Drawing.Point(-251, 5)
        Me.lblLaunchWebbrowser.Name = "lblLaunchWebbrowser"
        Me.lblLaunchWebbrowser.Size = New System.Drawing.Size(130, 30)
        Me.lblLaunchWebbrowser.TabIndex = 74
        Me.lblLaunchWebbrowser.TabStop = True
        Me.lblLaunchWebbrowser.Text = "Open in web browser"
        Me.lblLaunchWebbrowser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLaunchWebbrowser.Visible = False
        '
        'pnlImportToggle
        '
        Me.pnlImportToggle.Controls.Add(Me.cbShowImportPanel)
        Me.pnlImportToggle.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlImportToggle.Location = New System.Drawing.Point(-121, 5)
        Me.pnlImportToggle.Name = "pnlImportToggle"
        Me.pnlImportToggle.Size = New System.Drawing.Size(178, 30)
        Me.pnlImportToggle.TabIndex = 79
        Me.pnlImportToggle.Visible = False
        '
        'cbShowImportPanel
        '
        Me.cbShowImportPanel.AlwaysShowDropdownMenu = False
        Me.cbShowImportPanel.BackColor = System.Drawing.Color.White
        Me.cbShowImportPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbShowImportPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbShowImportPanel.Enabled = False
        Me.cbShowImportPanel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbShowImportPanel.LeftPadding = 0
        Me.cbShowImportPanel.Location = New System.Drawing.Point(16, 0)
        Me.cbShowImportPanel.Name = "cbShowImportPanel"
        Me.cbShowImportPanel.ShowDropdownArrow = False
        Me.cbShowImportPanel.Size = New System.Drawing.Size(162, 30)
        Me.cbShowImportPanel.TabIndex = 71
        Me.cbShowImportPanel.TabStop = False
        Me.cbShowImportPanel.Tag = ""
        Me.cbShowImportPanel.Text = "Show import panel"
        Me.cbShowImportPanel.UseCustomColors = True
        Me.cbShowImportPanel.UseCustomFont = False
        Me.cbShowImportPanel.UseCustomTooltip = True
        Me.cbShowImportPanel.UseVisualStyleBackColor = False
        Me.cbShowImportPanel.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(101, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(16, 30)
        Me.Panel7.TabIndex = 78
        '
        'pbToggleTMDbImportPanel
        '
        Me.pbToggleTMDbImportPanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbToggleTMDbImportPanel.Dock = System.Windows.Forms.DockStyle.Right
        Me.pbToggleTMDbImportPanel.Image = My.Resources.Resources.ezfp_command_previous
        Me.pbToggleTMDbImportPanel.Location = New System.Drawing.Point(57, 5)
        Me.pbToggleTMDbImportPanel.Name = "pbToggleTMDbImportPanel"
        Me.pbToggleTMDbImportPanel.Size = New System.Drawing.Size(34, 30)
        Me.pbToggleTMDbImportPanel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbToggleTMDbImportPanel.TabIndex = 77
        Me.pbToggleTMDbImportPanel.TabStop = False
        Me.ToolTip1.SetToolTip(Me.pbToggleTMDbImportPanel, "show import panel")
        Me.pbToggleTMDbImportPanel.Visible = False
        '
        'cbTMDbForward
        '
        Me.cbTMDbForward.AlwaysShowDropdownMenu = False
        Me.cbTMDbForward.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbTMDbForward.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbTMDbForward.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTMDbForward.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTMDbForward.Image = My.Resources.Resources.ezfp_command_forward
        Me.cbTMDbForward.LeftPadding = 0
        Me.cbTMDbForward.Location = New System.Drawing.Point(61, 5)
        Me.cbTMDbForward.Name = "cbTMDbForward"
        Me.cbTMDbForward.ShowDropdownArrow = False
        Me.cbTMDbForward.Size = New System.Drawing.Size(40, 30)
        Me.cbTMDbForward.TabIndex = 73
        Me.cbTMDbForward.TabStop = False
        Me.cbTMDbForward.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cbTMDbForward, "forward")
        Me.cbTMDbForward.UseCustomColors = False
        Me.cbTMDbForward.UseCustomFont = False
        Me.cbTMDbForward.UseCustomTooltip = True
        Me.cbTMDbForward.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(45, 5)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(16, 30)
        Me.Panel6.TabIndex = 76
        '
        'cbTMDbBack
        '
        Me.cbTMDbBack.AlwaysShowDropdownMenu = False
        Me.cbTMDbBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbTMDbBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbTMDbBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbTMDbBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTMDbBack.Image = My.Resources.Resources.ezfp_command_back
        Me.cbTMDbBack.LeftPadding = 0
        Me.cbTMDbBack.Location = New System.Drawing.Point(5, 5)
        Me.cbTMDbBack.Name = "cbTMDbBack"
        Me.cbTMDbBack.ShowDropdownArrow = False
        Me.cbTMDbBack.Size = New System.Drawing.Size(40, 30)
        Me.cbTMDbBack.TabIndex = 72
        Me.cbTMDbBack.TabStop = False
        Me.cbTMDbBack.Tag = ""
        Me.ToolTip1.SetToolTip(Me.cbTMDbBack, "back")
        Me.cbTMDbBack.UseCustomColors = False
        Me.cbTMDbBack.UseCustomFont = False
        Me.cbTMDbBack.UseCustomTooltip = True
        Me.cbTMDbBack.UseVisualStyleBackColor = True
        '
        'pnlTMDBImportControls
        '
        Me.pnlTMDBImportControls.Controls.Add(Me.wbTMDbImportControls)
        Me.pnlTMDBImportControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTMDBImportControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlTMDBImportControls.Name = "pnlTMDBImportControls"
        Me.pnlTMDBImportControls.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.pnlTMDBImportControls.Size = New System.Drawing.Size(96, 100)
        Me.pnlTMDBImportControls.TabIndex = 74
        '
        'wbTMDbImportControls
        '
        Me.wbTMDbImportControls.AllowWebBrowserDrop = False
        Me.wbTMDbImportControls.CustomZoom = 100
        Me.wbTMDbImportControls.CustomZoomPercentage = 0
        Me.wbTMDbImportControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTMDbImportControls.IsWebBrowserContextMenuEnabled = False
        Me.wbTMDbImportControls.Location = New System.Drawing.Point(5, 5)
        Me.wbTMDbImportControls.Name = "wbTMDbImportControls"
        Me.wbTMDbImportControls.ScriptErrorsSuppressed = True
        Me.wbTMDbImportControls.Size = New System.Drawing.Size(91, 95)
        Me.wbTMDbImportControls.TabIndex = 71
        Me.wbTMDbImportControls.UseCustomPercentageHighDPIOnly = False
        Me.wbTMDbImportControls.UseGlobalZoom = True
        '
        'pnlMediaArt
        '
        Me.pnlMediaArt.AutoScroll = True
        Me.pnlMediaArt.Controls.Add(Me.lblMediaArtNone)
        Me.pnlMediaArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMediaArt.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.pnlMediaArt.Location = New System.Drawing.Point(0, 44)
        Me.pnlMediaArt.Name = "pnlMediaArt"
        Me.pnlMediaArt.Size = New System.Drawing.Size(96, 56)
        Me.pnlMediaArt.TabIndex = 70
        '
        'lblMediaArtNone
        '
        Me.lblMediaArtNone.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMediaArtNone.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMediaArtNone.Location = New System.Drawing.Point(0, 0)
        Me.lblMediaArtNone.Name = "lblMediaArtNone"
        Me.lblMediaArtNone.Size = New System.Drawing.Size(96, 22)
        Me.lblMediaArtNone.TabIndex = 78
        Me.lblMediaArtNone.Text = " No media art found"
        Me.lblMediaArtNone.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMediaArtNone.Visible = False
        '
        'pnlMediaArtControls
        '
        Me.pnlMediaArtControls.Controls.Add(Me.cbArtRemove)
        Me.pnlMediaArtControls.Controls.Add(Me.cbArtAdd)
        Me.pnlMediaArtControls.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMediaArtControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlMediaArtControls.Name = "pnlMediaArtControls"
        Me.pnlMediaArtControls.Size = New System.Drawing.Size(96, 44)
        Me.pnlMediaArtControls.TabIndex = 0
        '
        'cbArtRemove
        '
        Me.cbArtRemove.AlwaysShowDropdownMenu = False
        Me.cbArtRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbArtRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbArtRemove.LeftPadding = 0
        Me.cbArtRemove.Location = New System.Drawing.Point(128, 9)
        Me.cbArtRemove.Name = "cbArtRemove"
        Me.cbArtRemove.ShowDropdownArrow = True
        Me.cbArtRemove.Size = New System.Drawing.Size(104, 23)
        Me.cbArtRemove.TabIndex = 73
        Me.cbArtRemove.TabStop = False
        Me.cbArtRemove.Tag = ""
        Me.cbArtRemove.Text = "Remove"
        Me.cbArtRemove.UseCustomColors = False
        Me.cbArtRemove.UseCustomFont = False
        Me.cbArtRemove.UseCustomTooltip = True
        Me.cbArtRemove.UseVisualStyleBackColor = True
        '
        'cbArtAdd
        '
        Me.cbArtAdd.AlwaysShowDropdownMenu = False
        Me.cbArtAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbArtAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbArtAdd.Image = My.Resources.Resources.ezfp_command_addnew
        Me.cbArtAdd.LeftPadding = 0
        Me.cbArtAdd.Location = New System.Drawing.Point(8, 9)
        Me.cbArtAdd.Name = "cbArtAdd"
        Me.cbArtAdd.ShowDropdownArrow = False
        Me.cbArtAdd.Size = New System.Drawing.Size(104, 23)
        Me.cbArtAdd.TabIndex = 72
        Me.cbArtAdd.TabStop = False
        Me.cbArtAdd.Tag = ""
        Me.cbArtAdd.Text = " Add"
        Me.cbArtAdd.UseCustomColors = False
        Me.cbArtAdd.UseCustomFont = False
        Me.cbArtAdd.UseCustomTooltip = True
        Me.cbArtAdd.UseVisualStyleBackColor = True
        '
        'pnlAssignedTagsContainer
        '
        Me.pnlAssignedTagsContainer.Controls.Add(Me.pnlAssignedTags)
        Me.pnlAssignedTagsContainer.Controls.Add(Me.pnlHeader2)
        Me.pnlAssignedTagsContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAssignedTagsContainer.Location = New System.Drawing.Point(0, 0)
        Me.pnlAssignedTagsContainer.Name = "pnlAssignedTagsContainer"
        Me.pnlAssignedTagsContainer.Size = New System.Drawing.Size(727, 345)
        Me.pnlAssignedTagsContainer.TabIndex = 74
        '
        'pnlAssignedTags
        '
        Me.pnlAssignedTags.Controls.Add(Me.splitAssignedTagsAndButtons)
        Me.pnlAssignedTags.Controls.Add(Me.pnlAddTags)
        Me.pnlAssignedTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlAssignedTags.Location = New System.Drawing.Point(0, 24)
        Me.pnlAssignedTags.Name = "pnlAssignedTags"
        Me.pnlAssignedTags.Size = New System.Drawing.Size(727, 321)
        Me.pnlAssignedTags.TabIndex = 73
        '
        'splitAssignedTagsAndButtons
        '
        Me.splitAssignedTagsAndButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitAssignedTagsAndButtons.Location = New System.Drawing.Point(0, 0)
        Me.splitAssignedTagsAndButtons.Name = "splitAssignedTagsAndButtons"
        '
        'splitAssignedTagsAndButtons.Panel1
        '
        Me.splitAssignedTagsAndButtons.Panel1.Controls.Add(Me.Panel18)
        '
        'splitAssignedTagsAndButtons.Panel2
        '
        Me.splitAssignedTagsAndButtons.Panel2.Controls.Add(Me.pnlLeftButtons)
        Me.splitAssignedTagsAndButtons.Size = New System.Drawing.Size(727, 275)
        Me.splitAssignedTagsAndButtons.SplitterDistance = 533
        Me.splitAssignedTagsAndButtons.SplitterWidth = 8
        Me.splitAssignedTagsAndButtons.TabIndex = 73
        '
        'Panel18
        '
        Me.Panel18.BackColor = System.Drawing.Color.White
        Me.Panel18.Controls.Add(Me.pnlTagsWrapper)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel18.Location = New System.Drawing.Point(0, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Padding = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.Panel18.Size = New System.Drawing.Size(533, 275)
        Me.Panel18.TabIndex = 71
        '
        'pnlTagsWrapper
        '
        Me.pnlTagsWrapper.BorderColor = System.Drawing.Color.LightGray
        Me.pnlTagsWrapper.BorderWidth = 1
        Me.pnlTagsWrapper.Controls.Add(Me.wbMediaInfo)
        Me.pnlTagsWrapper.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTagsWrapper.Location = New System.Drawing.Point(8, 8)
        Me.pnlTagsWrapper.Name = "pnlTagsWrapper"
        Me.pnlTagsWrapper.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlTagsWrapper.Size = New System.Drawing.Size(525, 267)
        Me.pnlTagsWrapper.TabIndex = 70
        '
        'wbMediaInfo
        '
        Me.wbMediaInfo.AllowWebBrowserDrop = False
        Me.wbMediaInfo.CustomZoom = 100
        Me.wbMediaInfo.CustomZoomPercentage = 0
        Me.wbMediaInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMediaInfo.IsWebBrowserContextMenuEnabled = False
        Me.wbMediaInfo.Location = New System.Drawing.Point(1, 1)
        Me.wbMediaInfo.Name = "wbMediaInfo"
        Me.wbMediaInfo.ScriptErrorsSuppressed = True
        Me.wbMediaInfo.Size = New System.Drawing.Size(523, 265)
        Me.wbMediaInfo.TabIndex = 68
        Me.wbMediaInfo.UseCustomPercentageHighDPIOnly = False
        Me.wbMediaInfo.UseGlobalZoom = True
        Me.wbMediaInfo.WebBrowserShortcutsEnabled = False
        '
        'pnlLeftButtons
        '
        Me.pnlLeftButtons.AutoScroll = True
        Me.pnlLeftButtons.BackColor = System.Drawing.Color.White
        Me.pnlLeftButtons.Controls.Add(Me.lblTagsAppliedFileLevel)
        Me.pnlLeftButtons.Controls.Add(Me.btnParseFilename)
        Me.pnlLeftButtons.Controls.Add(Me.btnShowTagCategories)
        Me.pnlLeftButtons.Controls.Add(Me.btnImportNFO)
        Me.pnlLeftButtons.Controls.Add(Me.btnLoadPreset)
        Me.pnlLeftButtons.Controls.Add(Me.btnExportTags)
        Me.pnlLeftButtons.Controls.Add(Me.btnImportTags)
        Me.pnlLeftButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlLeftButtons.Location = New System.Drawing.Point(0, 0)
        Me.pnlLeftButtons.Name = "pnlLeftButtons"
        Me.pnlLeftButtons.Padding = New System.Windows.Forms.Padding(0, 4, 5, 4)
        Me.pnlLeftButtons.Size = New System.Drawing.Size(186, 275)
        Me.pnlLeftButtons.TabIndex = 72
        '
        'lblTagsAppliedFileLevel
        '
        Me.lblTagsAppliedFileLevel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagsAppliedFileLevel.Location = New System.Drawing.Point(8, 208)
        Me.lblTagsAppliedFileLevel.Name = "lblTagsAppliedFileLevel"
        Me.lblTagsAppliedFileLevel.Size = New System.Drawing.Size(144, 30)
        Me.lblTagsAppliedFileLevel.TabIndex = 78
        Me.lblTagsAppliedFileLevel.Text = "* tags will be applied at the file level"
        Me.lblTagsAppliedFileLevel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTagsAppliedFileLevel.Visible = False
        '
        'btnParseFilename
        '
        Me.btnParseFilename.AlwaysShowDropdownMenu = False
        Me.btnParseFilename.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnParseFilename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnParseFilename.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnParseFilename.LeftPadding = 1
        Me.btnParseFilename.Location = New System.Drawing.Point(8, 128)
        Me.btnParseFilename.Name = "btnParseFilename"
        Me.btnParseFilename.ShowDropdownArrow = False
        Me.btnParseFilename.Size = New System.Drawing.Size(144, 28)
        Me.btnParseFilename.TabIndex = 2
        Me.btnParseFilename.TabStop = False
        Me.btnParseFilename.Tag = ""
        Me.btnParseFilename.Text = "Parse filename *"
        Me.ToolTip1.SetToolTip(Me.btnParseFilename, "Parse filename into tags")
        Me.btnParseFilename.UseCustomColors = False
        Me.btnParseFilename.UseCustomFont = False
        Me.btnParseFilename.UseCustomTooltip = True
        Me.btnParseFilename.UseVisualStyleBackColor = True
        '
        'btnShowTagCategories
        '
        Me.btnShowTagCategories.AlwaysShowDropdownMenu = False
        Me.btnShowTagCategories.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnShowTagCategories.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnShowTagCategories.LeftPadding = 0
        Me.btnShowTagCategories.Location = New System.Drawing.Point(8, 8)
        Me.btnShowTagCategories.Name = "btnShowTagCategories"
        Me.btnShowTagCategories.ShowDropdownArrow = False
        Me.btnShowTagCategories.Size = New System.Drawing.Size(144, 28)
        Me.btnShowTagCategories.TabIndex = 71
        Me.btnShowTagCategories.TabStop = False
        Me.btnShowTagCategories.Tag = ""
        Me.btnShowTagCategories.Text = " Tag categories"
        Me.ToolTip1.SetToolTip(Me.btnShowTagCategories, "Add tags using tag categories")
        Me.btnShowTagCategories.UseCustomColors = False
        Me.btnShowTagCategories.UseCustomFont = False
        Me.btnShowTagCategories.UseCustomTooltip = True
        Me.btnShowTagCategories.UseVisualStyleBackColor = True
        '
        'btnImportNFO
        '
        Me.btnImportNFO.AlwaysShowDropdownMenu = False
        Me.btnImportNFO.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImportNFO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportNFO.LeftPadding = 2
        Me.btnImportNFO.Location = New System.Drawing.Point(8, 168)
        Me.btnImportNFO.Name = "btnImportNFO"
        Me.btnImportNFO.ShowDropdownArrow = False
        Me.btnImportNFO.Size = New System.Drawing.Size(144, 28)
        Me.btnImportNFO.TabIndex = 73
        Me.btnImportNFO.TabStop = False
        Me.btnImportNFO.Tag = ""
        Me.btnImportNFO.Text = "Import NFO data *"
        Me.ToolTip1.SetToolTip(Me.btnImportNFO, "Import NFO data including tags, title, etc.")
        Me.btnImportNFO.UseCustomColors = False
        Me.btnImportNFO.UseCustomFont = False
        Me.btnImportNFO.UseCustomTooltip = True
        Me.btnImportNFO.UseVisualStyleBackColor = True
        '
        'btnLoadPreset
        '
        Me.btnLoadPreset.AlwaysShowDropdownMenu = False
        Me.btnLoadPreset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnLoadPreset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadPreset.LeftPadding = 2
        Me.btnLoadPreset.Location = New System.Drawing.Point(8, 48)
        Me.btnLoadPreset.Name = "btnLoadPreset"
        Me.btnLoadPreset.ShowDropdownArrow = False
        Me.btnLoadPreset.Size = New System.Drawing.Size(144, 28)
        Me.btnLoadPreset.TabIndex = 3
        Me.btnLoadPreset.TabStop = False
        Me.btnLoadPreset.Tag = ""
        Me.btnLoadPreset.Text = "Tag groups"
        Me.ToolTip1.SetToolTip(Me.btnLoadPreset, "Add tags using tag groups")
        Me.btnLoadPreset.UseCustomColors = False
        Me.btnLoadPreset.UseCustomFont = False
        Me.btnLoadPreset.UseCustomTooltip = True
        Me.btnLoadPreset.UseVisualStyleBackColor = True
        '
        'btnExportTags
        '
        Me.btnExportTags.AlwaysShowDropdownMenu = False
        Me.btnExportTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnExportTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportTags.LeftPadding = 2
        Me.btnExportTags.Location = New System.Drawing.Point(8, 254)
        Me.btnExportTags.Name = "btnExportTags"
        Me.btnExportTags.ShowDropdownArrow = False
        Me.btnExportTags.Size = New System.Drawing.Size(127, 28)
        Me.btnExportTags.TabIndex = 1
        Me.btnExportTags.TabStop = False
        Me.btnExportTags.Tag = "Export tags to file metadata"
        Me.btnExportTags.Text = "Export tags"
        Me.btnExportTags.UseCustomColors = False
        Me.btnExportTags.UseCustomFont = False
        Me.btnExportTags.UseCustomTooltip = True
        Me.btnExportTags.UseVisualStyleBackColor = True
        Me.btnExportTags.Visible = False
        '
        'btnImportTags
        '
        Me.btnImportTags.AlwaysShowDropdownMenu = False
        Me.btnImportTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnImportTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnImportTags.LeftPadding = 2
        Me.btnImportTags.Location = New System.Drawing.Point(8, 88)
        Me.btnImportTags.Name = "btnImportTags"
        Me.btnImportTags.ShowDropdownArrow = False
        Me.btnImportTags.Size = New System.Drawing.Size(144, 28)
        Me.btnImportTags.TabIndex = 0
        Me.btnImportTags.TabStop = False
        Me.btnImportTags.Tag = ""
        Me.btnImportTags.Text = "Import metadata *"
        Me.ToolTip1.SetToolTip(Me.btnImportTags, "Import file metadata including tags, rating, title, etc. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can configure which file properties are imported " &
        "in the Import Settings")
        Me.btnImportTags.UseCustomColors = False
        Me.btnImportTags.UseCustomFont = False
        Me.btnImportTags.UseCustomTooltip = True
        Me.btnImportTags.UseVisualStyleBackColor = True
        '
        'pnlAddTags
        '
        Me.pnlAddTags.Controls.Add(Me.pnlAddTagsRight)
        Me.pnlAddTags.Controls.Add(Me.cbClearAllTags)
        Me.pnlAddTags.Controls.Add(Me.cbAddNewTag)
        Me.pnlAddTags.Controls.Add(Me.txtAddNewTag)
        Me.pnlAddTags.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAddTags.Location = New System.Drawing.Point(0, 275)
        Me.pnlAddTags.Name = "pnlAddTags"
        Me.pnlAddTags.Padding = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.pnlAddTags.Size = New System.Drawing.Size(727, 46)
        Me.pnlAddTags.TabIndex = 69
        '
        'pnlAddTagsRight
        '
        Me.pnlAddTagsRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlAddTagsRight.Location = New System.Drawing.Point(687, 8)
        Me.pnlAddTagsRight.Name = "pnlAddTagsRight"
        Me.pnlAddTagsRight.Size = New System.Drawing.Size(40, 38)
        Me.pnlAddTagsRight.TabIndex = 74
        '
        'cbClearAllTags
        '
        Me.cbClearAllTags.AlwaysShowDropdownMenu = False
        Me.cbClearAllTags.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClearAllTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClearAllTags.LeftPadding = 0
        Me.cbClearAllTags.Location = New System.Drawing.Point(328, 9)
        Me.cbClearAllTags.Name = "cbClearAllTags"
        Me.cbClearAllTags.ShowDropdownArrow = False
        Me.cbClearAllTags.Size = New System.Drawing.Size(119, 26)
        Me.cbClearAllTags.TabIndex = 70
        Me.cbClearAllTags.TabStop = False
        Me.cbClearAllTags.Tag = ""
        Me.cbClearAllTags.Text = "Clear tags"
        Me.cbClearAllTags.UseCustomColors = False
        Me.cbClearAllTags.UseCustomFont = False
        Me.cbClearAllTags.UseCustomTooltip = True
        Me.cbClearAllTags.UseVisualStyleBackColor = True
        '
        'cbAddNewTag
        '
        Me.cbAddNewTag.AlwaysShowDropdownMenu = False
        Me.cbAddNewTag.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddNewTag.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddNewTag.Image = My.Resources.Resources.ezfp_command_addnew
        Me.cbAddNewTag.LeftPadding = 0
        Me.cbAddNewTag.Location = New System.Drawing.Point(269, 9)
        Me.cbAddNewTag.Name = "cbAddNewTag"
        Me.cbAddNewTag.ShowDropdownArrow = False
        Me.cbAddNewTag.Size = New System.Drawing.Size(40, 26)
        Me.cbAddNewTag.TabIndex = 73
        Me.cbAddNewTag.TabStop = False
        Me.cbAddNewTag.Tag = ""
        Me.cbAddNewTag.UseCustomColors = False
        Me.cbAddNewTag.UseCustomFont = False
        Me.cbAddNewTag.UseCustomTooltip = True
        Me.cbAddNewTag.UseVisualStyleBackColor = True
        '
        'txtAddNewTag
        '
        Me.txtAddNewTag.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtAddNewTag.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtAddNewTag.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddNewTag.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtAddNewTag.HelperText = "type here to add tag"
        Me.txtAddNewTag.Location = New System.Drawing.Point(8, 9)
        Me.txtAddNewTag.MaxLength = 250
        Me.txtAddNewTag.Name = "txtAddNewTag"
        Me.txtAddNewTag.SelectAllFocus = False
        Me.txtAddNewTag.Size = New System.Drawing.Size(243, 26)
        Me.txtAddNewTag.TabIndex = 72
        Me.txtAddNewTag.TabStop = False
        Me.txtAddNewTag.Text = "type here to add tag"
        Me.ToolTip1.SetToolTip(Me.txtAddNewTag, "Separate multiple tags with a ; semi-colon")
        Me.txtAddNewTag.UseHelperText = True
        '
        'pnlHeader2
        '
        Me.pnlHeader2.Controls.Add(Me.lblAssignedTags)
        Me.pnlHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader2.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader2.Name = "pnlHeader2"
        Me.pnlHeader2.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader2.Size = New System.Drawing.Size(727, 24)
        Me.pnlHeader2.TabIndex = 3
        '
        'lblAssignedTags
        '
        Me.lblAssignedTags.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblAssignedTags.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblAssignedTags.Location = New System.Drawing.Point(6, 4)
        Me.lblAssignedTags.Name = "lblAssignedTags"
        Me.lblAssignedTags.Size = New System.Drawing.Size(98, 20)
        Me.lblAssignedTags.TabIndex = 1
        Me.lblAssignedTags.Text = "Tags"
        '
        'pnlDetailsTopButtons
        '
        Me.pnlDetailsTopButtons.Controls.Add(Me.lblShowGoogle)
        Me.pnlDetailsTopButtons.Controls.Add(Me.lblShowIAFD)
        Me.pnlDetailsTopButtons.Controls.Add(Me.lblShowIMDB)
        Me.pnlDetailsTopButtons.Controls.Add(Me.lblShowTMDB)
        Me.pnlDetailsTopButtons.Controls.Add(Me.lblShowTagCategories)
        Me.pnlDetailsTopButtons.Controls.Add(Me.lblShowMediaArt)
        Me.pnlDetailsTopButtons.Controls.Add(Me.lblShowOverview)
        Me.pnlDetailsTopButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDetailsTopButtons.Location = New System.Drawing.Point(1, 1)
        Me.pnlDetailsTopButtons.Name = "pnlDetailsTopButtons"
        Me.pnlDetailsTopButtons.Padding = New System.Windows.Forms.Padding(4, 0, 0, 4)
        Me.pnlDetailsTopButtons.Size = New System.Drawing.Size(727, 35)
        Me.pnlDetailsTopButtons.TabIndex = 8
        '
        'lblShowGoogle
        '
        Me.lblShowGoogle.BackColor = System.Drawing.Color.White
        Me.lblShowGoogle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowGoogle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowGoogle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowGoogle.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowGoogle.ForeColor = System.Drawing.Color.White
        Me.lblShowGoogle.Image = My.Resources.Resources.google
        Me.lblShowGoogle.IsChecked = False
        Me.lblShowGoogle.Location = New System.Drawing.Point(733, 0)
        Me.lblShowGoogle.Name = "lblShowGoogle"
        Me.lblShowGoogle.ShowDropdownArrow = True
        Me.lblShowGoogle.Size = New System.Drawing.Size(118, 31)
        Me.lblShowGoogle.TabIndex = 12
        Me.lblShowGoogle.Tag = "www.google.com"
        Me.lblShowGoogle.Text = "Google"
        Me.lblShowGoogle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowGoogle, "www.google.com")
        Me.lblShowGoogle.UseCustomColors = False
        Me.lblShowGoogle.Visible = False
        '
        'lblShowIAFD
        '
        Me.lblShowIAFD.BackColor = System.Drawing.Color.White
        Me.lblShowIAFD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowIAFD.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowIAFD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowIAFD.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowIAFD.ForeColor = System.Drawing.Color.White
        Me.lblShowIAFD.Image = My.Resources.Resources.iafd
        Me.lblShowIAFD.IsChecked = False
        Me.lblShowIAFD.Location = New System.Drawing.Point(615, 0)
        Me.lblShowIAFD.Name = "lblShowIAFD"
        Me.lblShowIAFD.ShowDropdownArrow = True
        Me.lblShowIAFD.Size = New System.Drawing.Size(118, 31)
        Me.lblShowIAFD.TabIndex = 11
        Me.lblShowIAFD.Tag = "IAFD (Internet Adult Film Database) "
        Me.lblShowIAFD.Text = "IAFD"
        Me.lblShowIAFD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowIAFD, "IAFD (Internet Adult Film Database) ")
        Me.lblShowIAFD.UseCustomColors = False
        Me.lblShowIAFD.Visible = False
        '
        'lblShowIMDB
        '
        Me.lblShowIMDB.BackColor = System.Drawing.Color.White
        Me.lblShowIMDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowIMDB.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowIMDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowIMDB.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowIMDB.ForeColor = System.Drawing.Color.White
        Me.lblShowIMDB.Image = My.Resources.Resources.imdb
        Me.lblShowIMDB.IsChecked = False
        Me.lblShowIMDB.Location = New System.Drawing.Point(497, 0)
        Me.lblShowIMDB.Name = "lblShowIMDB"
        Me.lblShowIMDB.ShowDropdownArrow = True
        Me.lblShowIMDB.Size = New System.Drawing.Size(118, 31)
        Me.lblShowIMDB.TabIndex = 10
        Me.lblShowIMDB.Tag = "IMDb (Internet Movie Database)"
        Me.lblShowIMDB.Text = "IMDb"
        Me.lblShowIMDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowIMDB, "IMDb (Internet Movie Database)")
        Me.lblShowIMDB.UseCustomColors = False
        Me.lblShowIMDB.Visible = False
        '
        'lblShowTMDB
        '
        Me.lblShowTMDB.BackColor = System.Drawing.Color.White
        Me.lblShowTMDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowTMDB.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowTMDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowTMDB.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowTMDB.ForeColor = System.Drawing.Color.Black
        Me.lblShowTMDB.Image = My.Resources.Resources.tmdb4
        Me.lblShowTMDB.IsChecked = False
        Me.lblShowTMDB.Location = New System.Drawing.Point(379, 0)
        Me.lblShowTMDB.Name = "lblShowTMDB"
        Me.lblShowTMDB.ShowDropdownArrow = True
        Me.lblShowTMDB.Size = New System.Drawing.Size(118, 31)
        Me.lblShowTMDB.TabIndex = 5
        Me.lblShowTMDB.Tag = "TMDb (The Movie Database)"
        Me.lblShowTMDB.Text = "TMDb"
        Me.lblShowTMDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowTMDB, "TMDb (The Movie Database)")
        Me.lblShowTMDB.UseCustomColors = False
        '
        'lblShowTagCategories
        '
        Me.lblShowTagCategories.BackColor = System.Drawing.Color.White
        Me.lblShowTagCategories.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowTagCategories.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowTagCategories.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowTagCategories.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowTagCategories.ForeColor = System.Drawing.Color.Black
        Me.lblShowTagCategories.IsChecked = False
        Me.lblShowTagCategories.Location = New System.Drawing.Point(254, 0)
        Me.lblShowTagCategories.Name = "lblShowTagCategories"
        Me.lblShowTagCategories.ShowDropdownArrow = False
        Me.lblShowTagCategories.Size = New System.Drawing.Size(125, 31)
        Me.lblShowTagCategories.TabIndex = 4
        Me.lblShowTagCategories.Text = "Tag Categories"
        Me.lblShowTagCategories.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShowTagCategories.UseCustomColors = False
        '
        'lblShowMediaArt
        '
        Me.lblShowMediaArt.BackColor = System.Drawing.Color.White
        Me.lblShowMediaArt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowMediaArt.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowMediaArt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowMediaArt.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowMediaArt.ForeColor = System.Drawing.Color.Black
        Me.lblShowMediaArt.IsChecked = False
        Me.lblShowMediaArt.Location = New System.Drawing.Point(129, 0)
        Me.lblShowMediaArt.Name = "lblShowMediaArt"
        Me.lblShowMediaArt.ShowDropdownArrow = False
        Me.lblShowMediaArt.Size = New System.Drawing.Size(125, 31)
        Me.lblShowMediaArt.TabIndex = 6
        Me.lblShowMediaArt.Text = "Media art"
        Me.lblShowMediaArt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShowMediaArt.UseCustomColors = False
        '
        'lblShowOverview
        '
        Me.lblShowOverview.BackColor = System.Drawing.Color.White
        Me.lblShowOverview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowOverview.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowOverview.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowOverview.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowOverview.ForeColor = System.Drawing.Color.Black
        Me.lblShowOverview.IsChecked = True
        Me.lblShowOverview.Location = New System.Drawing.Point(4, 0)
        Me.lblShowOverview.Name = "lblShowOverview"
        Me.lblShowOverview.ShowDropdownArrow = False
        Me.lblShowOverview.Size = New System.Drawing.Size(125, 31)
        Me.lblShowOverview.TabIndex = 3
        Me.lblShowOverview.Text = "Details"
        Me.lblShowOverview.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShowOverview.UseCustomColors = False
        Me.lblShowOverview.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'bgwAdvancedImageInfo
        '
        Me.bgwAdvancedImageInfo.WorkerReportsProgress = True
        Me.bgwAdvancedImageInfo.WorkerSupportsCancellation = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "jpg"
        Me.SaveFileDialog1.Filter = "jpg files|*.jpg"
        '
        'tmrTMDb
        '
        Me.tmrTMDb.Interval = 500
        '
        'popupRemoveMediaArt
        '
        Me.popupRemoveMediaArt.Appearance = Nothing
        Me.popupRemoveMediaArt.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveMediaArtToolStripMenuItem, Me.RemoveAllMediaArtToolStripMenuItem})
        Me.popupRemoveMediaArt.Name = "popupRemoveMediaArt"
        Me.popupRemoveMediaArt.ShowImageMargin = False
        Me.popupRemoveMediaArt.Size = New System.Drawing.Size(108, 48)
        '
        'RemoveMediaArtToolStripMenuItem
        '
        Me.RemoveMediaArtToolStripMenuItem.Name = "RemoveMediaArtToolStripMenuItem"
        Me.RemoveMediaArtToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.RemoveMediaArtToolStripMenuItem.Text = "Remove"
        '
        'RemoveAllMediaArtToolStripMenuItem
        '
        Me.RemoveAllMediaArtToolStripMenuItem.Name = "RemoveAllMediaArtToolStripMenuItem"
        Me.RemoveAllMediaArtToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.RemoveAllMediaArtToolStripMenuItem.Text = "Remove all"
        '
        'bgwMediaArt
        '
        Me.bgwMediaArt.WorkerReportsProgress = True
        Me.bgwMediaArt.WorkerSupportsCancellation = True
        '
        'bgwTMDbSearch
        '
        Me.bgwTMDbSearch.WorkerSupportsCancellation = True
        '
        'bgwCast
        '
        Me.bgwCast.WorkerReportsProgress = True
        Me.bgwCast.WorkerSupportsCancellation = True
        '
        'popupHelperWebsites
        '
        Me.popupHelperWebsites.Appearance = Nothing
        Me.popupHelperWebsites.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMDbToolStripMenuItem, Me.IMDbToolStripMenuItem, Me.IAFDToolStripMenuItem, Me.GoogleToolStripMenuItem})
        Me.popupHelperWebsites.Name = "popupHelperWebsites"
        Me.popupHelperWebsites.Size = New System.Drawing.Size(299, 148)
        '
        'TMDbToolStripMenuItem
        '
        Me.TMDbToolStripMenuItem.Image = My.Resources.Resources.tmdb4
        Me.TMDbToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TMDbToolStripMenuItem.Name = "TMDbToolStripMenuItem"
        Me.TMDbToolStripMenuItem.Size = New System.Drawing.Size(298, 36)
        Me.TMDbToolStripMenuItem.Text = "The Movie Database"
        '
        'IMDbToolStripMenuItem
        '
        Me.IMDbToolStripMenuItem.Image = My.Resources.Resources.imdb
        Me.IMDbToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.IMDbToolStripMenuItem.Name = "IMDbToolStripMenuItem"
        Me.IMDbToolStripMenuItem.Size = New System.Drawing.Size(298, 36)
        Me.IMDbToolStripMenuItem.Text = "Internet Movie Database"
        '
        'IAFDToolStripMenuItem
        '
        Me.IAFDToolStripMenuItem.Image = My.Resources.Resources.iafd
        Me.IAFDToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.IAFDToolStripMenuItem.Name = "IAFDToolStripMenuItem"
        Me.IAFDToolStripMenuItem.Size = New System.Drawing.Size(298, 36)
        Me.IAFDToolStripMenuItem.Text = "Internet Adult Film Database"
        '
        'GoogleToolStripMenuItem
        '
        Me.GoogleToolStripMenuItem.Image = My.Resources.Resources.google
        Me.GoogleToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GoogleToolStripMenuItem.Name = "GoogleToolStripMenuItem"
        Me.GoogleToolStripMenuItem.Size = New System.Drawing.Size(298, 36)
        Me.GoogleToolStripMenuItem.Text = "Google"
        Me.GoogleToolStripMenuItem.ToolTipText = "www.google.com"
        '
        'frmMediaInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1396, 815)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmMediaInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Media Info"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.pnlRightButtons.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.splitContainerMainContent.Panel1.ResumeLayout(False)
        Me.splitContainerMainContent.Panel2.ResumeLayout(False)
        CType(Me.splitContainerMainContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerMainContent.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.splitContainerLeftMediaInfo.Panel1.ResumeLayout(False)
        Me.splitContainerLeftMediaInfo.Panel2.ResumeLayout(False)
        CType(Me.splitContainerLeftMediaInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerLeftMediaInfo.ResumeLayout(False)
        Me.splitThumbAndInfo.Panel1.ResumeLayout(False)
        Me.splitThumbAndInfo.Panel2.ResumeLayout(False)
        CType(Me.splitThumbAndInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitThumbAndInfo.ResumeLayout(False)
        Me.pnlImage.ResumeLayout(False)
        Me.pnlImage.PerformLayout()
        CType(Me.imgThumb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFilenameAndInfo.ResumeLayout(False)
        Me.pnlMediaInfo.ResumeLayout(False)
        Me.pnlHeader3.ResumeLayout(False)
        Me.pnlDescriptionAndCast.ResumeLayout(False)
        Me.splitDescriptionAndCast.Panel1.ResumeLayout(False)
        Me.splitDescriptionAndCast.Panel2.ResumeLayout(False)
        CType(Me.splitDescriptionAndCast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitDescriptionAndCast.ResumeLayout(False)
        Me.pnlDescription.ResumeLayout(False)
        Me.pnlDescription.PerformLayout()
        Me.pnlHeader15.ResumeLayout(False)
        Me.pnlFilenameAndInfoTop.ResumeLayout(False)
        Me.splitFilenameAndTitle.Panel1.ResumeLayout(False)
        Me.splitFilenameAndTitle.Panel2.ResumeLayout(False)
        CType(Me.splitFilenameAndTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitFilenameAndTitle.ResumeLayout(False)
        Me.pnltxtTitle.ResumeLayout(False)
        Me.pnltxtTitle.PerformLayout()
        Me.pnlHeader16.ResumeLayout(False)
        Me.pnlHeader16.PerformLayout()
        Me.pnltxtFilename.ResumeLayout(False)
        Me.pnltxtFilename.PerformLayout()
        Me.pnlHeader17.ResumeLayout(False)
        Me.splitDetailsAndDescription.Panel1.ResumeLayout(False)
        CType(Me.splitDetailsAndDescription, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitDetailsAndDescription.ResumeLayout(False)
        Me.pnlCast.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnlCastWrapper.ResumeLayout(False)
        Me.pnlCastOptions.ResumeLayout(False)
        Me.pnlCastOptions.PerformLayout()
        Me.pnlHeader14.ResumeLayout(False)
        Me.pnlHeader14.PerformLayout()
        CType(Me.picClearCast, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRightFill.ResumeLayout(False)
        Me.pnlMediaDetailsBackFill.ResumeLayout(False)
        Me.splitDetailsAndAssignedTags.Panel1.ResumeLayout(False)
        Me.splitDetailsAndAssignedTags.Panel2.ResumeLayout(False)
        CType(Me.splitDetailsAndAssignedTags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitDetailsAndAssignedTags.ResumeLayout(False)
        Me.splitMediaArt.Panel1.ResumeLayout(False)
        Me.splitMediaArt.Panel2.ResumeLayout(False)
        CType(Me.splitMediaArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMediaArt.ResumeLayout(False)
        Me.splitTMDB.Panel1.ResumeLayout(False)
        Me.splitTMDB.Panel2.ResumeLayout(False)
        CType(Me.splitTMDB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitTMDB.ResumeLayout(False)
        Me.splitDetailsAndTag.Panel1.ResumeLayout(False)
        Me.splitDetailsAndTag.Panel2.ResumeLayout(False)
        CType(Me.splitDetailsAndTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitDetailsAndTag.ResumeLayout(False)
        Me.pnlDetailsTopPanel.ResumeLayout(False)
        Me.pnlDetailsTopPanel.PerformLayout()
        Me.pnlTagsTopPanel.ResumeLayout(False)
        Me.pnlHeader1.ResumeLayout(False)
        CType(Me.picTagCategoryOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picAddTagCategory, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTMDBweb.ResumeLayout(False)
        Me.splitTMDbMainPanel.Panel1.ResumeLayout(False)
        Me.splitTMDbMainPanel.Panel2.ResumeLayout(False)
        CType(Me.splitTMDbMainPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitTMDbMainPanel.ResumeLayout(False)
        Me.pnlBrowserTopControls.ResumeLayout(False)
        Me.pnlImportToggle.ResumeLayout(False)
        CType(Me.pbToggleTMDbImportPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTMDBImportControls.ResumeLayout(False)
        Me.pnlMediaArt.ResumeLayout(False)
        Me.pnlMediaArtControls.ResumeLayout(False)
        Me.pnlAssignedTagsContainer.ResumeLayout(False)
        Me.pnlAssignedTags.ResumeLayout(False)
        Me.splitAssignedTagsAndButtons.Panel1.ResumeLayout(False)
        Me.splitAssignedTagsAndButtons.Panel2.ResumeLayout(False)
        CType(Me.splitAssignedTagsAndButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitAssignedTagsAndButtons.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.pnlTagsWrapper.ResumeLayout(False)
        Me.pnlLeftButtons.ResumeLayout(False)
        Me.pnlAddTags.ResumeLayout(False)
        Me.pnlAddTags.PerformLayout()
        Me.pnlHeader2.ResumeLayout(False)
        Me.pnlDetailsTopButtons.ResumeLayout(False)
        Me.popupRemoveMediaArt.ResumeLayout(False)
        Me.popupHelperWebsites.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
