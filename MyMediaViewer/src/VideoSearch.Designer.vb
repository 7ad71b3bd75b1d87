Partial Class VideoSearch
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VideoSearch))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.rbSearchCriteria4 = New System.Windows.Forms.RadioButton()
        Me.rbSearchCriteria1 = New System.Windows.Forms.RadioButton()
        Me.rbSearchCriteria3 = New System.Windows.Forms.RadioButton()
        Me.rbSearchCriteria2 = New System.Windows.Forms.RadioButton()
        Me.rbSearchPicCriteria4 = New System.Windows.Forms.RadioButton()
        Me.rbSearchPicCriteria3 = New System.Windows.Forms.RadioButton()
        Me.rbSearchPicCriteria1 = New System.Windows.Forms.RadioButton()
        Me.rbSearchPicCriteria2 = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkPictureSearchUnion = New System.Windows.Forms.CheckBox()
        Me.chkMovieSearchUnion = New System.Windows.Forms.CheckBox()
        Me.chkListDirectory = New System.Windows.Forms.CheckedListBox()
        Me.cmbPicRatingOp = New System.Windows.Forms.ComboBox()
        Me.chkListDirectory1 = New System.Windows.Forms.CheckedListBox()
        Me.txtAddNewTag = New MyMediaViewer.EZFP_TextBox()
        Me.picAddTagCategory = New System.Windows.Forms.PictureBox()
        Me.picTagCategoryOptions = New System.Windows.Forms.PictureBox()
        Me.chkKeyFilter4 = New System.Windows.Forms.CheckBox()
        Me.cmboKeyword1 = New System.Windows.Forms.ComboBox()
        Me.menuInputOptions = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmboKeyword = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlRightButtons = New System.Windows.Forms.Panel()
        Me.cbSearch = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer2 = New System.Windows.Forms.Panel()
        Me.cbClear = New MyMediaViewer.EZFP_Button()
        Me.cbApplyTagPreset = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.btnClose = New MyMediaViewer.EZFP_Button()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.pnlVideoSearchTags = New MyMediaViewer.EZFP_Panel()
        Me.wbMediaInfo = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlAddTags = New System.Windows.Forms.Panel()
        Me.cbShowTagCategories = New MyMediaViewer.EZFP_Button()
        Me.cbClearAllTags = New MyMediaViewer.EZFP_Button()
        Me.cbAddNewTag = New MyMediaViewer.EZFP_Button()
        Me.lblExactMatch = New System.Windows.Forms.Label()
        Me.tabTags = New MyMediaViewer.EZFP_TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.splitContainerTags = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.pnlTagsTopPanel = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbTagCategories = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlHeader2 = New System.Windows.Forms.Panel()
        Me.pnlHeader11 = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlTagOptions = New System.Windows.Forms.Panel()
        Me.pnlTagOptionsMovies = New System.Windows.Forms.Panel()
        Me.pnlTagOptionsPictures = New System.Windows.Forms.Panel()
        Me.pnlHeader3 = New System.Windows.Forms.Panel()
        Me.lblSearchTags = New System.Windows.Forms.Label()
        Me.panelOptions = New System.Windows.Forms.Panel()
        Me.TabControl3 = New MyMediaViewer.EZFP_TabControl()
        Me.tabMovieSearchOptions = New System.Windows.Forms.TabPage()
        Me.pnlVidSearchHeader = New System.Windows.Forms.Panel()
        Me.SplitVideoLeftOptions = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.pnlVideoSearchOptionsTop = New System.Windows.Forms.Panel()
        Me.pnlVideoOptions = New System.Windows.Forms.Panel()
        Me.EzfP_BorderPanel1 = New MyMediaViewer.EZFP_BorderPanel()
        Me.chkVideoOrientation = New System.Windows.Forms.CheckBox()
        Me.cmbVideoOrientation = New System.Windows.Forms.ComboBox()
        Me.nMovieHeight = New System.Windows.Forms.ComboBox()
        Me.nMovieWidth = New System.Windows.Forms.ComboBox()
        Me.chkMovieDate = New System.Windows.Forms.CheckBox()
        Me.chkMovieRating = New System.Windows.Forms.CheckBox()
        Me.imgStarRating1 = New System.Windows.Forms.PictureBox()
        Me.cmbMovieType = New System.Windows.Forms.ComboBox()
        Me.imgStarRating2 = New System.Windows.Forms.PictureBox()
        Me.chkMovieType = New System.Windows.Forms.CheckBox()
        Me.imgStarRating3 = New System.Windows.Forms.PictureBox()
        Me.nMovieLength = New System.Windows.Forms.DateTimePicker()
        Me.imgStarRating4 = New System.Windows.Forms.PictureBox()
        Me.chkMovieLength = New System.Windows.Forms.CheckBox()
        Me.cmbVidRatingOp = New System.Windows.Forms.ComboBox()
        Me.cmbMovieLength = New System.Windows.Forms.ComboBox()
        Me.imgStarRating5 = New System.Windows.Forms.PictureBox()
        Me.chkMovieKbps = New System.Windows.Forms.CheckBox()
        Me.cmbMovieDate = New System.Windows.Forms.ComboBox()
        Me.nMovieKbps = New System.Windows.Forms.NumericUpDown()
        Me.dtpMovieDate = New System.Windows.Forms.DateTimePicker()
        Me.cmbMovieKBPS = New System.Windows.Forms.ComboBox()
        Me.cmbMovieFilesize = New System.Windows.Forms.ComboBox()
        Me.chkMovieHeight = New System.Windows.Forms.CheckBox()
        Me.nMovieFilesize = New System.Windows.Forms.NumericUpDown()
        Me.cmbMovieWidth = New System.Windows.Forms.ComboBox()
        Me.cmbMovieHeight = New System.Windows.Forms.ComboBox()
        Me.chkMovieWidth = New System.Windows.Forms.CheckBox()
        Me.chkMovieFilesize = New System.Windows.Forms.CheckBox()
        Me.pnlHeader5 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.pnlHeader9 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkKeyFilter1 = New System.Windows.Forms.CheckBox()
        Me.chkBookmark = New System.Windows.Forms.CheckBox()
        Me.chkKeyFilter2 = New System.Windows.Forms.CheckBox()
        Me.pnlVideoSearchOptionsBottom = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlHeader1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tabPictureSearchOptions = New System.Windows.Forms.TabPage()
        Me.pnlPicSearchHeader = New System.Windows.Forms.Panel()
        Me.SplitImageLeftOptions = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.pnlImageSearchOptionsTop = New System.Windows.Forms.Panel()
        Me.pnlImageOptions = New System.Windows.Forms.Panel()
        Me.EzfP_BorderPanel2 = New MyMediaViewer.EZFP_BorderPanel()
        Me.chkImageOrientation = New System.Windows.Forms.CheckBox()
        Me.cmbImageOrientation = New System.Windows.Forms.ComboBox()
        Me.nPictureHeight = New System.Windows.Forms.ComboBox()
        Me.nPictureWidth = New System.Windows.Forms.ComboBox()
        Me.chkPictureDate = New System.Windows.Forms.CheckBox()
        Me.chkPictureRating = New System.Windows.Forms.CheckBox()
        Me.picimgStarRating1 = New System.Windows.Forms.PictureBox()
        Me.cmbPictureType = New System.Windows.Forms.ComboBox()
        Me.picimgStarRating2 = New System.Windows.Forms.PictureBox()
        Me.chkPictureType = New System.Windows.Forms.CheckBox()
        Me.picimgStarRating3 = New System.Windows.Forms.PictureBox()
        Me.chkPictureHeight = New System.Windows.Forms.CheckBox()
        Me.picimgStarRating4 = New System.Windows.Forms.PictureBox()
        Me.cmbPictureHeight = New System.Windows.Forms.ComboBox()
        Me.picimgStarRating5 = New System.Windows.Forms.PictureBox()
        Me.chkPictureWidth = New System.Windows.Forms.CheckBox()
        Me.cmbPictureDate = New System.Windows.Forms.ComboBox()
        Me.chkPictureFilesize = New System.Windows.Forms.CheckBox()
        Me.dtpPictureDate = New System.Windows.Forms.DateTimePicker()
        Me.cmbPictureFilesize = New System.Windows.Forms.ComboBox()
        Me.nPictureFilesize = New System.Windows.Forms.NumericUpDown()
        Me.cmbPictureWidth = New System.Windows.Forms.ComboBox()
        Me.pnlHeader6 = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.chkKeyPicFilter4 = New System.Windows.Forms.CheckBox()
        Me.pnlVideoSearchKeyword = New System.Windows.Forms.Panel()
        Me.pnlHeader8 = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkKeyPicFilter1 = New System.Windows.Forms.CheckBox()
        Me.chkKeyPicFilter2 = New System.Windows.Forms.CheckBox()
        Me.pnlImageSearchOptionsBottom = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlHeader4 = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tabTagPresets = New System.Windows.Forms.TabPage()
        Me.pnlTagPresetHeader = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.lstPicTagPresets = New System.Windows.Forms.ListBox()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.cbRenameTagGroup = New MyMediaViewer.EZFP_Button()
        Me.cbDeleteTagGroup = New MyMediaViewer.EZFP_Button()
        Me.cbNewTagGroup = New MyMediaViewer.EZFP_Button()
        Me.pnlHeader7 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlTags = New System.Windows.Forms.Panel()
        Me.splitVideoSearch = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.menuAddTagCategory = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.AddNewCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddExistingCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportTagCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.picAddTagCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picTagCategoryOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.menuInputOptions.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlRightButtons.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlVideoSearchTags.SuspendLayout()
        Me.pnlAddTags.SuspendLayout()
        Me.tabTags.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.splitContainerTags, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerTags.Panel1.SuspendLayout()
        Me.splitContainerTags.Panel2.SuspendLayout()
        Me.splitContainerTags.SuspendLayout()
        Me.pnlTagsTopPanel.SuspendLayout()
        Me.pnlHeader2.SuspendLayout()
        Me.pnlTagOptions.SuspendLayout()
        Me.pnlTagOptionsMovies.SuspendLayout()
        Me.pnlTagOptionsPictures.SuspendLayout()
        Me.pnlHeader3.SuspendLayout()
        Me.panelOptions.SuspendLayout()
        Me.TabControl3.SuspendLayout()
        Me.tabMovieSearchOptions.SuspendLayout()
        Me.pnlVidSearchHeader.SuspendLayout()
        CType(Me.SplitVideoLeftOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitVideoLeftOptions.Panel1.SuspendLayout()
        Me.SplitVideoLeftOptions.Panel2.SuspendLayout()
        Me.SplitVideoLeftOptions.SuspendLayout()
        Me.pnlVideoSearchOptionsTop.SuspendLayout()
        Me.pnlVideoOptions.SuspendLayout()
        Me.EzfP_BorderPanel1.SuspendLayout()
        CType(Me.imgStarRating1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStarRating2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStarRating3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStarRating4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStarRating5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nMovieKbps, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nMovieFilesize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader5.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.pnlHeader9.SuspendLayout()
        Me.pnlVideoSearchOptionsBottom.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlHeader1.SuspendLayout()
        Me.tabPictureSearchOptions.SuspendLayout()
        Me.pnlPicSearchHeader.SuspendLayout()
        CType(Me.SplitImageLeftOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitImageLeftOptions.Panel1.SuspendLayout()
        Me.SplitImageLeftOptions.Panel2.SuspendLayout()
        Me.SplitImageLeftOptions.SuspendLayout()
        Me.pnlImageSearchOptionsTop.SuspendLayout()
        Me.pnlImageOptions.SuspendLayout()
        Me.EzfP_BorderPanel2.SuspendLayout()
        CType(Me.picimgStarRating1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picimgStarRating2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picimgStarRating3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picimgStarRating4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picimgStarRating5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nPictureFilesize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHeader6.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.pnlVideoSearchKeyword.SuspendLayout()
        Me.pnlHeader8.SuspendLayout()
        Me.pnlImageSearchOptionsBottom.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlHeader4.SuspendLayout()
        Me.tabTagPresets.SuspendLayout()
        Me.pnlTagPresetHeader.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.pnlHeader7.SuspendLayout()
        Me.pnlTags.SuspendLayout()
        CType(Me.splitVideoSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitVideoSearch.Panel1.SuspendLayout()
        Me.splitVideoSearch.Panel2.SuspendLayout()
        Me.splitVideoSearch.SuspendLayout()
        Me.menuAddTagCategory.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(3, 8)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 15)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Search for videos with:"
        '
        'rbSearchCriteria4
        '
        Me.rbSearchCriteria4.AutoSize = True
        Me.rbSearchCriteria4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchCriteria4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchCriteria4.Location = New System.Drawing.Point(528, 8)
        Me.rbSearchCriteria4.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchCriteria4.Name = "rbSearchCriteria4"
        Me.rbSearchCriteria4.Size = New System.Drawing.Size(108, 17)
        Me.rbSearchCriteria4.TabIndex = 52
        Me.rbSearchCriteria4.Text = "NO tags assigned"
        Me.rbSearchCriteria4.UseVisualStyleBackColor = True
        '
        'rbSearchCriteria1
        '
        Me.rbSearchCriteria1.AutoSize = True
        Me.rbSearchCriteria1.Checked = True
        Me.rbSearchCriteria1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchCriteria1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchCriteria1.Location = New System.Drawing.Point(153, 8)
        Me.rbSearchCriteria1.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchCriteria1.Name = "rbSearchCriteria1"
        Me.rbSearchCriteria1.Size = New System.Drawing.Size(110, 17)
        Me.rbSearchCriteria1.TabIndex = 35
        Me.rbSearchCriteria1.TabStop = True
        Me.rbSearchCriteria1.Text = "ANY of these tags"
        Me.rbSearchCriteria1.UseVisualStyleBackColor = True
        '
        'rbSearchCriteria3
        '
        Me.rbSearchCriteria3.AutoSize = True
        Me.rbSearchCriteria3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchCriteria3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchCriteria3.Location = New System.Drawing.Point(396, 8)
        Me.rbSearchCriteria3.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchCriteria3.Name = "rbSearchCriteria3"
        Me.rbSearchCriteria3.Size = New System.Drawing.Size(119, 17)
        Me.rbSearchCriteria3.TabIndex = 50
        Me.rbSearchCriteria3.Text = "NONE of these tags"
        Me.rbSearchCriteria3.UseVisualStyleBackColor = True
        '
        'rbSearchCriteria2
        '
        Me.rbSearchCriteria2.AutoSize = True
        Me.rbSearchCriteria2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchCriteria2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchCriteria2.Location = New System.Drawing.Point(276, 8)
        Me.rbSearchCriteria2.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchCriteria2.Name = "rbSearchCriteria2"
        Me.rbSearchCriteria2.Size = New System.Drawing.Size(107, 17)
        Me.rbSearchCriteria2.TabIndex = 36
        Me.rbSearchCriteria2.Text = "ALL of these tags"
        Me.rbSearchCriteria2.UseVisualStyleBackColor = True
        '
        'rbSearchPicCriteria4
        '
        Me.rbSearchPicCriteria4.AutoSize = True
        Me.rbSearchPicCriteria4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchPicCriteria4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchPicCriteria4.Location = New System.Drawing.Point(528, 8)
        Me.rbSearchPicCriteria4.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchPicCriteria4.Name = "rbSearchPicCriteria4"
        Me.rbSearchPicCriteria4.Size = New System.Drawing.Size(108, 17)
        Me.rbSearchPicCriteria4.TabIndex = 58
        Me.rbSearchPicCriteria4.Text = "NO tags assigned"
        Me.rbSearchPicCriteria4.UseVisualStyleBackColor = True
        '
        'rbSearchPicCriteria3
        '
        Me.rbSearchPicCriteria3.AutoSize = True
        Me.rbSearchPicCriteria3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchPicCriteria3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchPicCriteria3.Location = New System.Drawing.Point(396, 8)
        Me.rbSearchPicCriteria3.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchPicCriteria3.Name = "rbSearchPicCriteria3"
        Me.rbSearchPicCriteria3.Size = New System.Drawing.Size(119, 17)
        Me.rbSearchPicCriteria3.TabIndex = 57
        Me.rbSearchPicCriteria3.Text = "NONE of these tags"
        Me.rbSearchPicCriteria3.UseVisualStyleBackColor = True
        '
        'rbSearchPicCriteria1
        '
        Me.rbSearchPicCriteria1.AutoSize = True
        Me.rbSearchPicCriteria1.Checked = True
        Me.rbSearchPicCriteria1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchPicCriteria1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchPicCriteria1.Location = New System.Drawing.Point(153, 8)
        Me.rbSearchPicCriteria1.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchPicCriteria1.Name = "rbSearchPicCriteria1"
        Me.rbSearchPicCriteria1.Size = New System.Drawing.Size(110, 17)
        Me.rbSearchPicCriteria1.TabIndex = 35
        Me.rbSearchPicCriteria1.TabStop = True
        Me.rbSearchPicCriteria1.Text = "ANY of these tags"
        Me.rbSearchPicCriteria1.UseVisualStyleBackColor = True
        '
        'rbSearchPicCriteria2
        '
        Me.rbSearchPicCriteria2.AutoSize = True
        Me.rbSearchPicCriteria2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchPicCriteria2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.rbSearchPicCriteria2.Location = New System.Drawing.Point(276, 8)
        Me.rbSearchPicCriteria2.Margin = New System.Windows.Forms.Padding(2)
        Me.rbSearchPicCriteria2.Name = "rbSearchPicCriteria2"
        Me.rbSearchPicCriteria2.Size = New System.Drawing.Size(107, 17)
        Me.rbSearchPicCriteria2.TabIndex = 36
        Me.rbSearchPicCriteria2.Text = "ALL of these tags"
        Me.rbSearchPicCriteria2.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(3, 8)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(136, 15)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Search for images with:"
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
        'chkPictureSearchUnion
        '
        Me.chkPictureSearchUnion.AutoSize = True
        Me.chkPictureSearchUnion.BackColor = System.Drawing.Color.Transparent
        Me.chkPictureSearchUnion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureSearchUnion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureSearchUnion.Location = New System.Drawing.Point(10, 120)
        Me.chkPictureSearchUnion.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureSearchUnion.Name = "chkPictureSearchUnion"
        Me.chkPictureSearchUnion.Size = New System.Drawing.Size(400, 19)
        Me.chkPictureSearchUnion.TabIndex = 105
        Me.chkPictureSearchUnion.Text = "When searching keywords and tags, show images that contain either"
        Me.ToolTip1.SetToolTip(Me.chkPictureSearchUnion, "uncheck to only show images that contain both")
        Me.chkPictureSearchUnion.UseVisualStyleBackColor = False
        '
        'chkMovieSearchUnion
        '
        Me.chkMovieSearchUnion.AutoSize = True
        Me.chkMovieSearchUnion.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieSearchUnion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieSearchUnion.Location = New System.Drawing.Point(10, 120)
        Me.chkMovieSearchUnion.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieSearchUnion.Name = "chkMovieSearchUnion"
        Me.chkMovieSearchUnion.Size = New System.Drawing.Size(394, 19)
        Me.chkMovieSearchUnion.TabIndex = 104
        Me.chkMovieSearchUnion.Text = "When searching keywords and tags, show videos that contain either"
        Me.ToolTip1.SetToolTip(Me.chkMovieSearchUnion, "uncheck to only show videos that contain both")
        Me.chkMovieSearchUnion.UseVisualStyleBackColor = False
        '
        'chkListDirectory
        '
        Me.chkListDirectory.BackColor = System.Drawing.Color.White
        Me.chkListDirectory.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chkListDirectory.CheckOnClick = True
        Me.chkListDirectory.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkListDirectory.ForeColor = System.Drawing.Color.Black
        Me.chkListDirectory.FormattingEnabled = True
        Me.chkListDirectory.Location = New System.Drawing.Point(0, 2)
        Me.chkListDirectory.Name = "chkListDirectory"
        Me.chkListDirectory.Size = New System.Drawing.Size(398, 150)
        Me.chkListDirectory.Sorted = True
        Me.chkListDirectory.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.chkListDirectory, "Narrow your search by path")
        '
        'cmbPicRatingOp
        '
        Me.cmbPicRatingOp.BackColor = System.Drawing.Color.White
        Me.cmbPicRatingOp.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPicRatingOp.ForeColor = System.Drawing.Color.Black
        Me.cmbPicRatingOp.FormattingEnabled = True
        Me.cmbPicRatingOp.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbPicRatingOp.Location = New System.Drawing.Point(104, 200)
        Me.cmbPicRatingOp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPicRatingOp.Name = "cmbPicRatingOp"
        Me.cmbPicRatingOp.Size = New System.Drawing.Size(80, 23)
        Me.cmbPicRatingOp.Sorted = True
        Me.cmbPicRatingOp.TabIndex = 54
        Me.cmbPicRatingOp.Text = ">="
        Me.ToolTip1.SetToolTip(Me.cmbPicRatingOp, "Star rating comparison")
        '
        'chkListDirectory1
        '
        Me.chkListDirectory1.BackColor = System.Drawing.Color.White
        Me.chkListDirectory1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.chkListDirectory1.CheckOnClick = True
        Me.chkListDirectory1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkListDirectory1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkListDirectory1.ForeColor = System.Drawing.Color.Black
        Me.chkListDirectory1.FormattingEnabled = True
        Me.chkListDirectory1.Location = New System.Drawing.Point(0, 2)
        Me.chkListDirectory1.Name = "chkListDirectory1"
        Me.chkListDirectory1.Size = New System.Drawing.Size(398, 224)
        Me.chkListDirectory1.Sorted = True
        Me.chkListDirectory1.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.chkListDirectory1, "Narrow your search to specific categories")
        '
        'txtAddNewTag
        '
        Me.txtAddNewTag.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtAddNewTag.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtAddNewTag.BackColor = System.Drawing.Color.White
        Me.txtAddNewTag.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAddNewTag.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtAddNewTag.HelperText = "type here to add tag"
        Me.txtAddNewTag.Location = New System.Drawing.Point(8, 9)
        Me.txtAddNewTag.MaxLength = 250
        Me.txtAddNewTag.Name = "txtAddNewTag"
        Me.txtAddNewTag.SelectAllFocus = False
        Me.txtAddNewTag.Size = New System.Drawing.Size(243, 26)
        Me.txtAddNewTag.TabIndex = 68
        Me.txtAddNewTag.TabStop = False
        Me.txtAddNewTag.Text = "type here to add tag"
        Me.ToolTip1.SetToolTip(Me.txtAddNewTag, "Separate multiple tags with a ; semi-colon")
        Me.txtAddNewTag.UseHelperText = True
        '
        'picAddTagCategory
        '
        Me.picAddTagCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picAddTagCategory.Dock = System.Windows.Forms.DockStyle.Left
        Me.picAddTagCategory.Location = New System.Drawing.Point(104, 0)
        Me.picAddTagCategory.Name = "picAddTagCategory"
        Me.picAddTagCategory.Size = New System.Drawing.Size(24, 24)
        Me.picAddTagCategory.TabIndex = 2
        Me.picAddTagCategory.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picAddTagCategory, "Add tag category")
        '
        'picTagCategoryOptions
        '
        Me.picTagCategoryOptions.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picTagCategoryOptions.Dock = System.Windows.Forms.DockStyle.Left
        Me.picTagCategoryOptions.Location = New System.Drawing.Point(136, 0)
        Me.picTagCategoryOptions.Name = "picTagCategoryOptions"
        Me.picTagCategoryOptions.Size = New System.Drawing.Size(24, 24)
        Me.picTagCategoryOptions.TabIndex = 2
        Me.picTagCategoryOptions.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picTagCategoryOptions, "Tag category settings")
        '
        'chkKeyFilter4
        '
        Me.chkKeyFilter4.AutoSize = True
        Me.chkKeyFilter4.BackColor = System.Drawing.Color.Transparent
        Me.chkKeyFilter4.Checked = True
        Me.chkKeyFilter4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKeyFilter4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKeyFilter4.Location = New System.Drawing.Point(82, 88)
        Me.chkKeyFilter4.Margin = New System.Windows.Forms.Padding(2)
        Me.chkKeyFilter4.Name = "chkKeyFilter4"
        Me.chkKeyFilter4.Size = New System.Drawing.Size(46, 19)
        Me.chkKeyFilter4.TabIndex = 122
        Me.chkKeyFilter4.Text = "Title"
        Me.chkKeyFilter4.UseVisualStyleBackColor = False
        '
        'cmboKeyword1
        '
        Me.cmboKeyword1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmboKeyword1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmboKeyword1.BackColor = System.Drawing.Color.White
        Me.cmboKeyword1.ContextMenuStrip = Me.menuInputOptions
        Me.cmboKeyword1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmboKeyword1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboKeyword1.ForeColor = System.Drawing.Color.Black
        Me.cmboKeyword1.FormattingEnabled = True
        Me.cmboKeyword1.Location = New System.Drawing.Point(8, 5)
        Me.cmboKeyword1.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboKeyword1.Name = "cmboKeyword1"
        Me.cmboKeyword1.Size = New System.Drawing.Size(380, 26)
        Me.cmboKeyword1.Sorted = True
        Me.cmboKeyword1.TabIndex = 45
        Me.cmboKeyword1.Tag = ""
        '
        'menuInputOptions
        '
        Me.menuInputOptions.Appearance = Nothing
        Me.menuInputOptions.BackColor = System.Drawing.Color.White
        Me.menuInputOptions.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripSeparator1, Me.SelectAllToolStripMenuItem, Me.ToolStripSeparator2, Me.RemoveAllToolStripMenuItem})
        Me.menuInputOptions.Name = "CustomizableContextMenuStrip1"
        Me.menuInputOptions.ShowImageMargin = False
        Me.menuInputOptions.Size = New System.Drawing.Size(194, 148)
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.CutToolStripMenuItem.Text = "Cut"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(190, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select all"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(190, 6)
        '
        'RemoveAllToolStripMenuItem
        '
        Me.RemoveAllToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.RemoveAllToolStripMenuItem.Name = "RemoveAllToolStripMenuItem"
        Me.RemoveAllToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.RemoveAllToolStripMenuItem.Text = "Remove all saved keywords"
        '
        'cmboKeyword
        '
        Me.cmboKeyword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmboKeyword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmboKeyword.BackColor = System.Drawing.Color.White
        Me.cmboKeyword.ContextMenuStrip = Me.menuInputOptions
        Me.cmboKeyword.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmboKeyword.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboKeyword.ForeColor = System.Drawing.Color.Black
        Me.cmboKeyword.FormattingEnabled = True
        Me.cmboKeyword.Location = New System.Drawing.Point(8, 5)
        Me.cmboKeyword.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboKeyword.Name = "cmboKeyword"
        Me.cmboKeyword.Size = New System.Drawing.Size(380, 26)
        Me.cmboKeyword.Sorted = True
        Me.cmboKeyword.TabIndex = 29
        Me.cmboKeyword.Tag = ""
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlRightButtons)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(8, 745)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 8, 7, 8)
        Me.Panel1.Size = New System.Drawing.Size(1371, 44)
        Me.Panel1.TabIndex = 74
        '
        'pnlRightButtons
        '
        Me.pnlRightButtons.Controls.Add(Me.cbSearch)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer2)
        Me.pnlRightButtons.Controls.Add(Me.cbClear)
        Me.pnlRightButtons.Controls.Add(Me.cbApplyTagPreset)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer1)
        Me.pnlRightButtons.Controls.Add(Me.btnClose)
        Me.pnlRightButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightButtons.Location = New System.Drawing.Point(841, 8)
        Me.pnlRightButtons.Name = "pnlRightButtons"
        Me.pnlRightButtons.Size = New System.Drawing.Size(523, 28)
        Me.pnlRightButtons.TabIndex = 71
        '
        'cbSearch
        '
        Me.cbSearch.AlwaysShowDropdownMenu = False
        Me.cbSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSearch.Image = My.Resources.Resources.ezfp_command_search
        Me.cbSearch.LeftPadding = 3
        Me.cbSearch.Location = New System.Drawing.Point(35, 0)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.ShowDropdownArrow = False
        Me.cbSearch.Size = New System.Drawing.Size(136, 28)
        Me.cbSearch.TabIndex = 7
        Me.cbSearch.TabStop = False
        Me.cbSearch.Tag = ""
        Me.cbSearch.Text = " Search"
        Me.cbSearch.UseCustomColors = False
        Me.cbSearch.UseCustomFont = False
        Me.cbSearch.UseCustomTooltip = True
        Me.cbSearch.UseVisualStyleBackColor = True
        '
        'pnlSpacer2
        '
        Me.pnlSpacer2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer2.Location = New System.Drawing.Point(171, 0)
        Me.pnlSpacer2.Name = "pnlSpacer2"
        Me.pnlSpacer2.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer2.TabIndex = 9
        '
        'cbClear
        '
        Me.cbClear.AlwaysShowDropdownMenu = False
        Me.cbClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClear.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClear.Image = My.Resources.Resources.ezfp_command_clearsearch
        Me.cbClear.LeftPadding = 0
        Me.cbClear.Location = New System.Drawing.Point(191, 0)
        Me.cbClear.Name = "cbClear"
        Me.cbClear.ShowDropdownArrow = False
        Me.cbClear.Size = New System.Drawing.Size(136, 28)
        Me.cbClear.TabIndex = 6
        Me.cbClear.TabStop = False
        Me.cbClear.Tag = ""
        Me.cbClear.Text = " Clear filters"
        Me.cbClear.UseCustomColors = False
        Me.cbClear.UseCustomFont = False
        Me.cbClear.UseCustomTooltip = True
        Me.cbClear.UseVisualStyleBackColor = True
        '
        'cbApplyTagPreset
        '
        Me.cbApplyTagPreset.AlwaysShowDropdownMenu = False
        Me.cbApplyTagPreset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplyTagPreset.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbApplyTagPreset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplyTagPreset.Image = My.Resources.Resources.ezfp_command_import
        Me.cbApplyTagPreset.LeftPadding = 4
        Me.cbApplyTagPreset.Location = New System.Drawing.Point(327, 0)
        Me.cbApplyTagPreset.Name = "cbApplyTagPreset"
        Me.cbApplyTagPreset.ShowDropdownArrow = False
        Me.cbApplyTagPreset.Size = New System.Drawing.Size(136, 28)
        Me.cbApplyTagPreset.TabIndex = 4
        Me.cbApplyTagPreset.TabStop = False
        Me.cbApplyTagPreset.Tag = ""
        Me.cbApplyTagPreset.Text = " Add tags"
        Me.cbApplyTagPreset.UseCustomColors = False
        Me.cbApplyTagPreset.UseCustomFont = False
        Me.cbApplyTagPreset.UseCustomTooltip = True
        Me.cbApplyTagPreset.UseVisualStyleBackColor = True
        Me.cbApplyTagPreset.Visible = False
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(463, 0)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer1.TabIndex = 8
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
        Me.btnClose.Location = New System.Drawing.Point(483, 0)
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
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.pnlVideoSearchTags)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 118)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.Panel5.Size = New System.Drawing.Size(931, 141)
        Me.Panel5.TabIndex = 74
        '
        'pnlVideoSearchTags
        '
        Me.pnlVideoSearchTags.BorderColor = System.Drawing.Color.LightGray
        Me.pnlVideoSearchTags.BorderWidth = 1
        Me.pnlVideoSearchTags.Controls.Add(Me.wbMediaInfo)
        Me.pnlVideoSearchTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoSearchTags.Location = New System.Drawing.Point(8, 5)
        Me.pnlVideoSearchTags.Name = "pnlVideoSearchTags"
        Me.pnlVideoSearchTags.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlVideoSearchTags.Size = New System.Drawing.Size(915, 131)
        Me.pnlVideoSearchTags.TabIndex = 73
        '
        'wbMediaInfo
        '
        Me.wbMediaInfo.CustomZoom = 100
        Me.wbMediaInfo.CustomZoomPercentage = 0
        Me.wbMediaInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbMediaInfo.IsWebBrowserContextMenuEnabled = False
        Me.wbMediaInfo.Location = New System.Drawing.Point(1, 1)
        Me.wbMediaInfo.Name = "wbMediaInfo"
        Me.wbMediaInfo.ScriptErrorsSuppressed = True
        Me.wbMediaInfo.Size = New System.Drawing.Size(913, 129)
        Me.wbMediaInfo.TabIndex = 68
        Me.wbMediaInfo.UseCustomPercentageHighDPIOnly = False
        Me.wbMediaInfo.UseGlobalZoom = True
        Me.wbMediaInfo.WebBrowserShortcutsEnabled = False
        '
        'pnlAddTags
        '
        Me.pnlAddTags.Controls.Add(Me.cbShowTagCategories)
        Me.pnlAddTags.Controls.Add(Me.cbClearAllTags)
        Me.pnlAddTags.Controls.Add(Me.cbAddNewTag)
        Me.pnlAddTags.Controls.Add(Me.txtAddNewTag)
        Me.pnlAddTags.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlAddTags.Location = New System.Drawing.Point(0, 259)
        Me.pnlAddTags.Name = "pnlAddTags"
        Me.pnlAddTags.Size = New System.Drawing.Size(931, 46)
        Me.pnlAddTags.TabIndex = 72
        '
        'cbShowTagCategories
        '
        Me.cbShowTagCategories.AlwaysShowDropdownMenu = False
        Me.cbShowTagCategories.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbShowTagCategories.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbShowTagCategories.Image = My.Resources.Resources.ezfp_command_categories
        Me.cbShowTagCategories.LeftPadding = 0
        Me.cbShowTagCategories.Location = New System.Drawing.Point(544, 5)
        Me.cbShowTagCategories.Name = "cbShowTagCategories"
        Me.cbShowTagCategories.ShowDropdownArrow = False
        Me.cbShowTagCategories.Size = New System.Drawing.Size(40, 26)
        Me.cbShowTagCategories.TabIndex = 72
        Me.cbShowTagCategories.TabStop = False
        Me.cbShowTagCategories.Tag = "Toggle tag categories"
        Me.cbShowTagCategories.UseCustomColors = False
        Me.cbShowTagCategories.UseCustomFont = False
        Me.cbShowTagCategories.UseCustomTooltip = True
        Me.cbShowTagCategories.UseVisualStyleBackColor = True
        Me.cbShowTagCategories.Visible = False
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
        Me.cbClearAllTags.Size = New System.Drawing.Size(136, 28)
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
        Me.cbAddNewTag.Size = New System.Drawing.Size(40, 28)
        Me.cbAddNewTag.TabIndex = 69
        Me.cbAddNewTag.TabStop = False
        Me.cbAddNewTag.Tag = "Add tag"
        Me.cbAddNewTag.UseCustomColors = False
        Me.cbAddNewTag.UseCustomFont = False
        Me.cbAddNewTag.UseCustomTooltip = True
        Me.cbAddNewTag.UseVisualStyleBackColor = True
        '
        'lblExactMatch
        '
        Me.lblExactMatch.AutoSize = True
        Me.lblExactMatch.BackColor = System.Drawing.Color.Transparent
        Me.lblExactMatch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblExactMatch.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExactMatch.Location = New System.Drawing.Point(84, 4)
        Me.lblExactMatch.Name = "lblExactMatch"
        Me.lblExactMatch.Padding = New System.Windows.Forms.Padding(2, 1, 0, 0)
        Me.lblExactMatch.Size = New System.Drawing.Size(287, 15)
        Me.lblExactMatch.TabIndex = 70
        Me.lblExactMatch.Text = " click tags to toggle exact match on, click again to exclude"
        Me.lblExactMatch.Visible = False
        '
        'tabTags
        '
        Me.tabTags.Controls.Add(Me.TabPage3)
        Me.tabTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabTags.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.tabTags.HotTrack = True
        Me.tabTags.Location = New System.Drawing.Point(0, 5)
        Me.tabTags.Name = "tabTags"
        Me.tabTags.SelectedIndex = 0
        Me.tabTags.Size = New System.Drawing.Size(945, 714)
        Me.tabTags.TabIndex = 76
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.splitContainerTags)
        Me.TabPage3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(937, 685)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "Tags"
        '
        'splitContainerTags
        '
        Me.splitContainerTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerTags.Location = New System.Drawing.Point(3, 3)
        Me.splitContainerTags.Name = "splitContainerTags"
        Me.splitContainerTags.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitContainerTags.Panel1
        '
        Me.splitContainerTags.Panel1.Controls.Add(Me.pnlTagsTopPanel)
        '
        'splitContainerTags.Panel2
        '
        Me.splitContainerTags.Panel2.Controls.Add(Me.Panel5)
        Me.splitContainerTags.Panel2.Controls.Add(Me.pnlTagOptions)
        Me.splitContainerTags.Panel2.Controls.Add(Me.pnlAddTags)
        Me.splitContainerTags.Panel2.Controls.Add(Me.pnlHeader3)
        Me.splitContainerTags.Size = New System.Drawing.Size(931, 679)
        Me.splitContainerTags.SplitterDistance = 366
        Me.splitContainerTags.SplitterWidth = 8
        Me.splitContainerTags.TabIndex = 80
        '
        'pnlTagsTopPanel
        '
        Me.pnlTagsTopPanel.Controls.Add(Me.wbTagCategories)
        Me.pnlTagsTopPanel.Controls.Add(Me.pnlHeader2)
        Me.pnlTagsTopPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTagsTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.pnlTagsTopPanel.Name = "pnlTagsTopPanel"
        Me.pnlTagsTopPanel.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.pnlTagsTopPanel.Size = New System.Drawing.Size(931, 366)
        Me.pnlTagsTopPanel.TabIndex = 4
        '
        'wbTagCategories
        '
        Me.wbTagCategories.CustomZoom = 100
        Me.wbTagCategories.CustomZoomPercentage = 0
        Me.wbTagCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTagCategories.IsWebBrowserContextMenuEnabled = False
        Me.wbTagCategories.Location = New System.Drawing.Point(0, 24)
        Me.wbTagCategories.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbTagCategories.Name = "wbTagCategories"
        Me.wbTagCategories.ScriptErrorsSuppressed = True
        Me.wbTagCategories.Size = New System.Drawing.Size(931, 341)
        Me.wbTagCategories.TabIndex = 0
        Me.wbTagCategories.UseCustomPercentageHighDPIOnly = False
        Me.wbTagCategories.UseGlobalZoom = True
        '
        'pnlHeader2
        '
        Me.pnlHeader2.Controls.Add(Me.picTagCategoryOptions)
        Me.pnlHeader2.Controls.Add(Me.pnlHeader11)
        Me.pnlHeader2.Controls.Add(Me.picAddTagCategory)
        Me.pnlHeader2.Controls.Add(Me.Label12)
        Me.pnlHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader2.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader2.Name = "pnlHeader2"
        Me.pnlHeader2.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.pnlHeader2.Size = New System.Drawing.Size(931, 24)
        Me.pnlHeader2.TabIndex = 3
        '
        'pnlHeader11
        '
        Me.pnlHeader11.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlHeader11.Location = New System.Drawing.Point(128, 0)
        Me.pnlHeader11.Name = "pnlHeader11"
        Me.pnlHeader11.Size = New System.Drawing.Size(8, 24)
        Me.pnlHeader11.TabIndex = 4
        '
        'Label12
        '
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label12.Location = New System.Drawing.Point(6, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(98, 24)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Tag Categories"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTagOptions
        '
        Me.pnlTagOptions.Controls.Add(Me.pnlTagOptionsMovies)
        Me.pnlTagOptions.Controls.Add(Me.pnlTagOptionsPictures)
        Me.pnlTagOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTagOptions.Location = New System.Drawing.Point(0, 24)
        Me.pnlTagOptions.Name = "pnlTagOptions"
        Me.pnlTagOptions.Size = New System.Drawing.Size(931, 94)
        Me.pnlTagOptions.TabIndex = 78
        '
        'pnlTagOptionsMovies
        '
        Me.pnlTagOptionsMovies.Controls.Add(Me.Label3)
        Me.pnlTagOptionsMovies.Controls.Add(Me.rbSearchCriteria2)
        Me.pnlTagOptionsMovies.Controls.Add(Me.rbSearchCriteria4)
        Me.pnlTagOptionsMovies.Controls.Add(Me.rbSearchCriteria1)
        Me.pnlTagOptionsMovies.Controls.Add(Me.rbSearchCriteria3)
        Me.pnlTagOptionsMovies.Location = New System.Drawing.Point(8, 48)
        Me.pnlTagOptionsMovies.Name = "pnlTagOptionsMovies"
        Me.pnlTagOptionsMovies.Size = New System.Drawing.Size(650, 32)
        Me.pnlTagOptionsMovies.TabIndex = 0
        Me.pnlTagOptionsMovies.Visible = False
        '
        'pnlTagOptionsPictures
        '
        Me.pnlTagOptionsPictures.Controls.Add(Me.Label6)
        Me.pnlTagOptionsPictures.Controls.Add(Me.rbSearchPicCriteria4)
        Me.pnlTagOptionsPictures.Controls.Add(Me.rbSearchPicCriteria2)
        Me.pnlTagOptionsPictures.Controls.Add(Me.rbSearchPicCriteria3)
        Me.pnlTagOptionsPictures.Controls.Add(Me.rbSearchPicCriteria1)
        Me.pnlTagOptionsPictures.Location = New System.Drawing.Point(8, 8)
        Me.pnlTagOptionsPictures.Name = "pnlTagOptionsPictures"
        Me.pnlTagOptionsPictures.Size = New System.Drawing.Size(650, 32)
        Me.pnlTagOptionsPictures.TabIndex = 1
        Me.pnlTagOptionsPictures.Visible = False
        '
        'pnlHeader3
        '
        Me.pnlHeader3.BackColor = System.Drawing.Color.White
        Me.pnlHeader3.Controls.Add(Me.lblExactMatch)
        Me.pnlHeader3.Controls.Add(Me.lblSearchTags)
        Me.pnlHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader3.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader3.Name = "pnlHeader3"
        Me.pnlHeader3.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader3.Size = New System.Drawing.Size(931, 24)
        Me.pnlHeader3.TabIndex = 79
        '
        'lblSearchTags
        '
        Me.lblSearchTags.AutoSize = True
        Me.lblSearchTags.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblSearchTags.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblSearchTags.Location = New System.Drawing.Point(6, 4)
        Me.lblSearchTags.Name = "lblSearchTags"
        Me.lblSearchTags.Size = New System.Drawing.Size(78, 15)
        Me.lblSearchTags.TabIndex = 1
        Me.lblSearchTags.Text = "Search Tags"
        '
        'panelOptions
        '
        Me.panelOptions.Controls.Add(Me.TabControl3)
        Me.panelOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelOptions.Location = New System.Drawing.Point(0, 0)
        Me.panelOptions.Name = "panelOptions"
        Me.panelOptions.Padding = New System.Windows.Forms.Padding(5, 5, 0, 0)
        Me.panelOptions.Size = New System.Drawing.Size(417, 719)
        Me.panelOptions.TabIndex = 79
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.tabMovieSearchOptions)
        Me.TabControl3.Controls.Add(Me.tabPictureSearchOptions)
        Me.TabControl3.Controls.Add(Me.tabTagPresets)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl3.HotTrack = True
        Me.TabControl3.Location = New System.Drawing.Point(5, 5)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(412, 714)
        Me.TabControl3.TabIndex = 78
        '
        'tabMovieSearchOptions
        '
        Me.tabMovieSearchOptions.BackColor = System.Drawing.Color.White
        Me.tabMovieSearchOptions.Controls.Add(Me.pnlVidSearchHeader)
        Me.tabMovieSearchOptions.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabMovieSearchOptions.Location = New System.Drawing.Point(4, 25)
        Me.tabMovieSearchOptions.Name = "tabMovieSearchOptions"
        Me.tabMovieSearchOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMovieSearchOptions.Size = New System.Drawing.Size(404, 685)
        Me.tabMovieSearchOptions.TabIndex = 0
        Me.tabMovieSearchOptions.Text = "Video Search Options"
        '
        'pnlVidSearchHeader
        '
        Me.pnlVidSearchHeader.BackColor = System.Drawing.Color.White
        Me.pnlVidSearchHeader.Controls.Add(Me.SplitVideoLeftOptions)
        Me.pnlVidSearchHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVidSearchHeader.Location = New System.Drawing.Point(3, 3)
        Me.pnlVidSearchHeader.Name = "pnlVidSearchHeader"
        Me.pnlVidSearchHeader.Size = New System.Drawing.Size(398, 679)
        Me.pnlVidSearchHeader.TabIndex = 53
        '
        'SplitVideoLeftOptions
        '
        Me.SplitVideoLeftOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitVideoLeftOptions.Location = New System.Drawing.Point(0, 0)
        Me.SplitVideoLeftOptions.Name = "SplitVideoLeftOptions"
        Me.SplitVideoLeftOptions.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitVideoLeftOptions.Panel1
        '
        Me.SplitVideoLeftOptions.Panel1.Controls.Add(Me.pnlVideoSearchOptionsTop)
        '
        'SplitVideoLeftOptions.Panel2
        '
        Me.SplitVideoLeftOptions.Panel2.Controls.Add(Me.pnlVideoSearchOptionsBottom)
        Me.SplitVideoLeftOptions.Size = New System.Drawing.Size(398, 679)
        Me.SplitVideoLeftOptions.SplitterDistance = 499
        Me.SplitVideoLeftOptions.TabIndex = 107
        '
        'pnlVideoSearchOptionsTop
        '
        Me.pnlVideoSearchOptionsTop.Controls.Add(Me.pnlVideoOptions)
        Me.pnlVideoSearchOptionsTop.Controls.Add(Me.Panel8)
        Me.pnlVideoSearchOptionsTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoSearchOptionsTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlVideoSearchOptionsTop.Name = "pnlVideoSearchOptionsTop"
        Me.pnlVideoSearchOptionsTop.Size = New System.Drawing.Size(398, 499)
        Me.pnlVideoSearchOptionsTop.TabIndex = 106
        '
        'pnlVideoOptions
        '
        Me.pnlVideoOptions.Controls.Add(Me.EzfP_BorderPanel1)
        Me.pnlVideoOptions.Controls.Add(Me.pnlHeader5)
        Me.pnlVideoOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoOptions.Location = New System.Drawing.Point(0, 176)
        Me.pnlVideoOptions.Name = "pnlVideoOptions"
        Me.pnlVideoOptions.Size = New System.Drawing.Size(398, 323)
        Me.pnlVideoOptions.TabIndex = 105
        '
        'EzfP_BorderPanel1
        '
        Me.EzfP_BorderPanel1.AutoScroll = True
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkVideoOrientation)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbVideoOrientation)
        Me.EzfP_BorderPanel1.Controls.Add(Me.nMovieHeight)
        Me.EzfP_BorderPanel1.Controls.Add(Me.nMovieWidth)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieDate)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieRating)
        Me.EzfP_BorderPanel1.Controls.Add(Me.imgStarRating1)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbMovieType)
        Me.EzfP_BorderPanel1.Controls.Add(Me.imgStarRating2)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieType)
        Me.EzfP_BorderPanel1.Controls.Add(Me.imgStarRating3)
        Me.EzfP_BorderPanel1.Controls.Add(Me.nMovieLength)
        Me.EzfP_BorderPanel1.Controls.Add(Me.imgStarRating4)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieLength)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbVidRatingOp)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbMovieLength)
        Me.EzfP_BorderPanel1.Controls.Add(Me.imgStarRating5)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieKbps)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbMovieDate)
        Me.EzfP_BorderPanel1.Controls.Add(Me.nMovieKbps)
        Me.EzfP_BorderPanel1.Controls.Add(Me.dtpMovieDate)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbMovieKBPS)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbMovieFilesize)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieHeight)
        Me.EzfP_BorderPanel1.Controls.Add(Me.nMovieFilesize)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbMovieWidth)
        Me.EzfP_BorderPanel1.Controls.Add(Me.cmbMovieHeight)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieWidth)
        Me.EzfP_BorderPanel1.Controls.Add(Me.chkMovieFilesize)
        Me.EzfP_BorderPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EzfP_BorderPanel1.Location = New System.Drawing.Point(0, 24)
        Me.EzfP_BorderPanel1.Name = "EzfP_BorderPanel1"
        Me.EzfP_BorderPanel1.Size = New System.Drawing.Size(398, 299)
        Me.EzfP_BorderPanel1.TabIndex = 103
        '
        'chkVideoOrientation
        '
        Me.chkVideoOrientation.AutoSize = True
        Me.chkVideoOrientation.BackColor = System.Drawing.Color.Transparent
        Me.chkVideoOrientation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVideoOrientation.Location = New System.Drawing.Point(8, 232)
        Me.chkVideoOrientation.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoOrientation.Name = "chkVideoOrientation"
        Me.chkVideoOrientation.Size = New System.Drawing.Size(83, 19)
        Me.chkVideoOrientation.TabIndex = 106
        Me.chkVideoOrientation.Text = "Orientation"
        Me.chkVideoOrientation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkVideoOrientation.UseVisualStyleBackColor = False
        '
        'cmbVideoOrientation
        '
        Me.cmbVideoOrientation.BackColor = System.Drawing.Color.White
        Me.cmbVideoOrientation.ForeColor = System.Drawing.Color.Black
        Me.cmbVideoOrientation.FormattingEnabled = True
        Me.cmbVideoOrientation.Items.AddRange(New Object() {"Landscape", "Portrait"})
        Me.cmbVideoOrientation.Location = New System.Drawing.Point(104, 232)
        Me.cmbVideoOrientation.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbVideoOrientation.Name = "cmbVideoOrientation"
        Me.cmbVideoOrientation.Size = New System.Drawing.Size(272, 23)
        Me.cmbVideoOrientation.Sorted = True
        Me.cmbVideoOrientation.TabIndex = 105
        '
        'nMovieHeight
        '
        Me.nMovieHeight.BackColor = System.Drawing.Color.White
        Me.nMovieHeight.ForeColor = System.Drawing.Color.Black
        Me.nMovieHeight.FormattingEnabled = True
        Me.nMovieHeight.Items.AddRange(New Object() {"240", "480", "576", "720", "1080", "1200", "1440", "1536", "2160", "3072", "4320"})
        Me.nMovieHeight.Location = New System.Drawing.Point(200, 72)
        Me.nMovieHeight.Margin = New System.Windows.Forms.Padding(2)
        Me.nMovieHeight.Name = "nMovieHeight"
        Me.nMovieHeight.Size = New System.Drawing.Size(176, 23)
        Me.nMovieHeight.TabIndex = 104
        '
        'nMovieWidth
        '
        Me.nMovieWidth.BackColor = System.Drawing.Color.White
        Me.nMovieWidth.ForeColor = System.Drawing.Color.Black
        Me.nMovieWidth.FormattingEnabled = True
        Me.nMovieWidth.Items.AddRange(New Object() {"320", "640", "720", "960", "1280", "1440", "1920", "2048", "2560", "3840", "4096", "7680"})
        Me.nMovieWidth.Location = New System.Drawing.Point(200, 40)
        Me.nMovieWidth.Margin = New System.Windows.Forms.Padding(2)
        Me.nMovieWidth.Name = "nMovieWidth"
        Me.nMovieWidth.Size = New System.Drawing.Size(176, 23)
        Me.nMovieWidth.TabIndex = 103
        '
        'chkMovieDate
        '
        Me.chkMovieDate.AutoSize = True
        Me.chkMovieDate.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieDate.ForeColor = System.Drawing.Color.Black
        Me.chkMovieDate.Location = New System.Drawing.Point(8, 168)
        Me.chkMovieDate.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieDate.Name = "chkMovieDate"
        Me.chkMovieDate.Size = New System.Drawing.Size(49, 19)
        Me.chkMovieDate.TabIndex = 66
        Me.chkMovieDate.Text = "Date"
        Me.chkMovieDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieDate.UseVisualStyleBackColor = False
        '
        'chkMovieRating
        '
        Me.chkMovieRating.AutoSize = True
        Me.chkMovieRating.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieRating.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieRating.Location = New System.Drawing.Point(8, 264)
        Me.chkMovieRating.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieRating.Name = "chkMovieRating"
        Me.chkMovieRating.Size = New System.Drawing.Size(59, 19)
        Me.chkMovieRating.TabIndex = 102
        Me.chkMovieRating.Text = "Rating"
        Me.chkMovieRating.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieRating.UseVisualStyleBackColor = False
        '
        'imgStarRating1
        '
        Me.imgStarRating1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgStarRating1.Image = CType(resources.GetObject("imgStarRating1.Image"), System.Drawing.Image)
        Me.imgStarRating1.Location = New System.Drawing.Point(256, 264)
        Me.imgStarRating1.Margin = New System.Windows.Forms.Padding(2)
        Me.imgStarRating1.Name = "imgStarRating1"
        Me.imgStarRating1.Size = New System.Drawing.Size(20, 20)
        Me.imgStarRating1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgStarRating1.TabIndex = 45
        Me.imgStarRating1.TabStop = False
        Me.imgStarRating1.Tag = "0"
        '
        'cmbMovieType
        '
        Me.cmbMovieType.BackColor = System.Drawing.Color.White
        Me.cmbMovieType.ForeColor = System.Drawing.Color.Black
        Me.cmbMovieType.FormattingEnabled = True
        Me.cmbMovieType.Location = New System.Drawing.Point(104, 200)
        Me.cmbMovieType.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMovieType.Name = "cmbMovieType"
        Me.cmbMovieType.Size = New System.Drawing.Size(272, 23)
        Me.cmbMovieType.Sorted = True
        Me.cmbMovieType.TabIndex = 101
        '
        'imgStarRating2
        '
        Me.imgStarRating2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgStarRating2.Image = CType(resources.GetObject("imgStarRating2.Image"), System.Drawing.Image)
        Me.imgStarRating2.Location = New System.Drawing.Point(280, 264)
        Me.imgStarRating2.Margin = New System.Windows.Forms.Padding(2)
        Me.imgStarRating2.Name = "imgStarRating2"
        Me.imgStarRating2.Size = New System.Drawing.Size(20, 20)
        Me.imgStarRating2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgStarRating2.TabIndex = 46
        Me.imgStarRating2.TabStop = False
        Me.imgStarRating2.Tag = "0"
        '
        'chkMovieType
        '
        Me.chkMovieType.AutoSize = True
        Me.chkMovieType.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieType.Location = New System.Drawing.Point(8, 200)
        Me.chkMovieType.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieType.Name = "chkMovieType"
        Me.chkMovieType.Size = New System.Drawing.Size(48, 19)
        Me.chkMovieType.TabIndex = 100
        Me.chkMovieType.Text = "Type"
        Me.chkMovieType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieType.UseVisualStyleBackColor = False
        '
        'imgStarRating3
        '
        Me.imgStarRating3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgStarRating3.Image = CType(resources.GetObject("imgStarRating3.Image"), System.Drawing.Image)
        Me.imgStarRating3.Location = New System.Drawing.Point(304, 264)
        Me.imgStarRating3.Margin = New System.Windows.Forms.Padding(2)
        Me.imgStarRating3.Name = "imgStarRating3"
        Me.imgStarRating3.Size = New System.Drawing.Size(20, 20)
        Me.imgStarRating3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgStarRating3.TabIndex = 47
        Me.imgStarRating3.TabStop = False
        Me.imgStarRating3.Tag = "0"
        '
        'nMovieLength
        '
        Me.nMovieLength.BackColor = System.Drawing.SystemColors.Window
        Me.nMovieLength.CalendarForeColor = System.Drawing.Color.Black
        Me.nMovieLength.CalendarMonthBackground = System.Drawing.Color.White
        Me.nMovieLength.CustomFormat = "HH:mm:ss"
        Me.nMovieLength.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.nMovieLength.Location = New System.Drawing.Point(200, 136)
        Me.nMovieLength.Name = "nMovieLength"
        Me.nMovieLength.ShowUpDown = True
        Me.nMovieLength.Size = New System.Drawing.Size(176, 21)
        Me.nMovieLength.TabIndex = 99
        '
        'imgStarRating4
        '
        Me.imgStarRating4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgStarRating4.Image = CType(resources.GetObject("imgStarRating4.Image"), System.Drawing.Image)
        Me.imgStarRating4.Location = New System.Drawing.Point(328, 264)
        Me.imgStarRating4.Margin = New System.Windows.Forms.Padding(2)
        Me.imgStarRating4.Name = "imgStarRating4"
        Me.imgStarRating4.Size = New System.Drawing.Size(20, 20)
        Me.imgStarRating4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgStarRating4.TabIndex = 48
        Me.imgStarRating4.TabStop = False
        Me.imgStarRating4.Tag = "0"
        '
        'chkMovieLength
        '
        Me.chkMovieLength.AutoSize = True
        Me.chkMovieLength.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieLength.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieLength.Location = New System.Drawing.Point(8, 136)
        Me.chkMovieLength.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieLength.Name = "chkMovieLength"
        Me.chkMovieLength.Size = New System.Drawing.Size(61, 19)
        Me.chkMovieLength.TabIndex = 77
        Me.chkMovieLength.Text = "Length"
        Me.chkMovieLength.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieLength.UseVisualStyleBackColor = False
        '
        'cmbVidRatingOp
        '
        Me.cmbVidRatingOp.BackColor = System.Drawing.Color.White
        Me.cmbVidRatingOp.ForeColor = System.Drawing.Color.Black
        Me.cmbVidRatingOp.FormattingEnabled = True
        Me.cmbVidRatingOp.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbVidRatingOp.Location = New System.Drawing.Point(104, 264)
        Me.cmbVidRatingOp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbVidRatingOp.Name = "cmbVidRatingOp"
        Me.cmbVidRatingOp.Size = New System.Drawing.Size(80, 23)
        Me.cmbVidRatingOp.Sorted = True
        Me.cmbVidRatingOp.TabIndex = 49
        Me.cmbVidRatingOp.Text = ">="
        '
        'cmbMovieLength
        '
        Me.cmbMovieLength.BackColor = System.Drawing.Color.White
        Me.cmbMovieLength.ForeColor = System.Drawing.Color.Black
        Me.cmbMovieLength.FormattingEnabled = True
        Me.cmbMovieLength.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbMovieLength.Location = New System.Drawing.Point(104, 136)
        Me.cmbMovieLength.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMovieLength.Name = "cmbMovieLength"
        Me.cmbMovieLength.Size = New System.Drawing.Size(80, 23)
        Me.cmbMovieLength.Sorted = True
        Me.cmbMovieLength.TabIndex = 76
        Me.cmbMovieLength.Text = ">="
        '
        'imgStarRating5
        '
        Me.imgStarRating5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.imgStarRating5.Image = CType(resources.GetObject("imgStarRating5.Image"), System.Drawing.Image)
        Me.imgStarRating5.Location = New System.Drawing.Point(352, 264)
        Me.imgStarRating5.Margin = New System.Windows.Forms.Padding(2)
        Me.imgStarRating5.Name = "imgStarRating5"
        Me.imgStarRating5.Size = New System.Drawing.Size(20, 20)
        Me.imgStarRating5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgStarRating5.TabIndex = 51
        Me.imgStarRating5.TabStop = False
        Me.imgStarRating5.Tag = "0"
        '
        'chkMovieKbps
        '
        Me.chkMovieKbps.AutoSize = True
        Me.chkMovieKbps.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieKbps.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieKbps.Location = New System.Drawing.Point(8, 104)
        Me.chkMovieKbps.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieKbps.Name = "chkMovieKbps"
        Me.chkMovieKbps.Size = New System.Drawing.Size(52, 19)
        Me.chkMovieKbps.TabIndex = 75
        Me.chkMovieKbps.Text = "Kbps"
        Me.chkMovieKbps.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieKbps.UseVisualStyleBackColor = False
        '
        'cmbMovieDate
        '
        Me.cmbMovieDate.BackColor = System.Drawing.Color.White
        Me.cmbMovieDate.ForeColor = System.Drawing.Color.Black
        Me.cmbMovieDate.FormattingEnabled = True
        Me.cmbMovieDate.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbMovieDate.Location = New System.Drawing.Point(104, 168)
        Me.cmbMovieDate.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMovieDate.Name = "cmbMovieDate"
        Me.cmbMovieDate.Size = New System.Drawing.Size(80, 23)
        Me.cmbMovieDate.Sorted = True
        Me.cmbMovieDate.TabIndex = 56
        Me.cmbMovieDate.Text = ">="
        '
        'nMovieKbps
        '
        Me.nMovieKbps.BackColor = System.Drawing.Color.White
        Me.nMovieKbps.ForeColor = System.Drawing.Color.Black
        Me.nMovieKbps.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nMovieKbps.Location = New System.Drawing.Point(200, 104)
        Me.nMovieKbps.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nMovieKbps.Name = "nMovieKbps"
        Me.nMovieKbps.Size = New System.Drawing.Size(176, 21)
        Me.nMovieKbps.TabIndex = 73
        Me.nMovieKbps.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nMovieKbps.ThousandsSeparator = True
        '
        'dtpMovieDate
        '
        Me.dtpMovieDate.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpMovieDate.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpMovieDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpMovieDate.Location = New System.Drawing.Point(200, 168)
        Me.dtpMovieDate.Name = "dtpMovieDate"
        Me.dtpMovieDate.Size = New System.Drawing.Size(176, 21)
        Me.dtpMovieDate.TabIndex = 58
        '
        'cmbMovieKBPS
        '
        Me.cmbMovieKBPS.BackColor = System.Drawing.Color.White
        Me.cmbMovieKBPS.ForeColor = System.Drawing.Color.Black
        Me.cmbMovieKBPS.FormattingEnabled = True
        Me.cmbMovieKBPS.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbMovieKBPS.Location = New System.Drawing.Point(104, 104)
        Me.cmbMovieKBPS.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMovieKBPS.Name = "cmbMovieKBPS"
        Me.cmbMovieKBPS.Size = New System.Drawing.Size(80, 23)
        Me.cmbMovieKBPS.Sorted = True
        Me.cmbMovieKBPS.TabIndex = 72
        Me.cmbMovieKBPS.Text = ">="
        '
        'cmbMovieFilesize
        '
        Me.cmbMovieFilesize.BackColor = System.Drawing.Color.White
        Me.cmbMovieFilesize.ForeColor = System.Drawing.Color.Black
        Me.cmbMovieFilesize.FormattingEnabled = True
        Me.cmbMovieFilesize.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbMovieFilesize.Location = New System.Drawing.Point(104, 8)
        Me.cmbMovieFilesize.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMovieFilesize.Name = "cmbMovieFilesize"
        Me.cmbMovieFilesize.Size = New System.Drawing.Size(80, 23)
        Me.cmbMovieFilesize.Sorted = True
        Me.cmbMovieFilesize.TabIndex = 59
        Me.cmbMovieFilesize.Text = ">="
        '
        'chkMovieHeight
        '
        Me.chkMovieHeight.AutoSize = True
        Me.chkMovieHeight.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieHeight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieHeight.Location = New System.Drawing.Point(8, 72)
        Me.chkMovieHeight.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieHeight.Name = "chkMovieHeight"
        Me.chkMovieHeight.Size = New System.Drawing.Size(59, 19)
        Me.chkMovieHeight.TabIndex = 71
        Me.chkMovieHeight.Text = "Height"
        Me.chkMovieHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieHeight.UseVisualStyleBackColor = False
        '
        'nMovieFilesize
        '
        Me.nMovieFilesize.BackColor = System.Drawing.Color.White
        Me.nMovieFilesize.ForeColor = System.Drawing.Color.Black
        Me.nMovieFilesize.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nMovieFilesize.Location = New System.Drawing.Point(200, 8)
        Me.nMovieFilesize.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nMovieFilesize.Name = "nMovieFilesize"
        Me.nMovieFilesize.Size = New System.Drawing.Size(176, 21)
        Me.nMovieFilesize.TabIndex = 61
        Me.nMovieFilesize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nMovieFilesize.ThousandsSeparator = True
        '
        'cmbMovieWidth
        '
        Me.cmbMovieWidth.BackColor = System.Drawing.Color.White
        Me.cmbMovieWidth.ForeColor = System.Drawing.Color.Black
        Me.cmbMovieWidth.FormattingEnabled = True
        Me.cmbMovieWidth.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbMovieWidth.Location = New System.Drawing.Point(104, 40)
        Me.cmbMovieWidth.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMovieWidth.Name = "cmbMovieWidth"
        Me.cmbMovieWidth.Size = New System.Drawing.Size(80, 23)
        Me.cmbMovieWidth.Sorted = True
        Me.cmbMovieWidth.TabIndex = 63
        Me.cmbMovieWidth.Text = ">="
        '
        'cmbMovieHeight
        '
        Me.cmbMovieHeight.BackColor = System.Drawing.Color.White
        Me.cmbMovieHeight.ForeColor = System.Drawing.Color.Black
        Me.cmbMovieHeight.FormattingEnabled = True
        Me.cmbMovieHeight.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbMovieHeight.Location = New System.Drawing.Point(104, 72)
        Me.cmbMovieHeight.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbMovieHeight.Name = "cmbMovieHeight"
        Me.cmbMovieHeight.Size = New System.Drawing.Size(80, 23)
        Me.cmbMovieHeight.Sorted = True
        Me.cmbMovieHeight.TabIndex = 69
        Me.cmbMovieHeight.Text = ">="
        '
        'chkMovieWidth
        '
        Me.chkMovieWidth.AutoSize = True
        Me.chkMovieWidth.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieWidth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieWidth.Location = New System.Drawing.Point(8, 40)
        Me.chkMovieWidth.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieWidth.Name = "chkMovieWidth"
        Me.chkMovieWidth.Size = New System.Drawing.Size(54, 19)
        Me.chkMovieWidth.TabIndex = 68
        Me.chkMovieWidth.Text = "Width"
        Me.chkMovieWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieWidth.UseVisualStyleBackColor = False
        '
        'chkMovieFilesize
        '
        Me.chkMovieFilesize.AutoSize = True
        Me.chkMovieFilesize.BackColor = System.Drawing.Color.Transparent
        Me.chkMovieFilesize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMovieFilesize.Location = New System.Drawing.Point(8, 8)
        Me.chkMovieFilesize.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMovieFilesize.Name = "chkMovieFilesize"
        Me.chkMovieFilesize.Size = New System.Drawing.Size(74, 19)
        Me.chkMovieFilesize.TabIndex = 67
        Me.chkMovieFilesize.Text = "Size (MB)"
        Me.chkMovieFilesize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkMovieFilesize.UseVisualStyleBackColor = False
        '
        'pnlHeader5
        '
        Me.pnlHeader5.Controls.Add(Me.Label10)
        Me.pnlHeader5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader5.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader5.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader5.Name = "pnlHeader5"
        Me.pnlHeader5.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader5.Size = New System.Drawing.Size(398, 24)
        Me.pnlHeader5.TabIndex = 81
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label10.Location = New System.Drawing.Point(6, 4)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(51, 15)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Options"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.chkKeyFilter4)
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Controls.Add(Me.pnlHeader9)
        Me.Panel8.Controls.Add(Me.Label4)
        Me.Panel8.Controls.Add(Me.chkMovieSearchUnion)
        Me.Panel8.Controls.Add(Me.chkKeyFilter1)
        Me.Panel8.Controls.Add(Me.chkBookmark)
        Me.Panel8.Controls.Add(Me.chkKeyFilter2)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(0, 0)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(398, 176)
        Me.Panel8.TabIndex = 106
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.cmboKeyword)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 24)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Padding = New System.Windows.Forms.Padding(8, 5, 10, 0)
        Me.Panel9.Size = New System.Drawing.Size(398, 40)
        Me.Panel9.TabIndex = 121
        '
        'pnlHeader9
        '
        Me.pnlHeader9.Controls.Add(Me.Label7)
        Me.pnlHeader9.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader9.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader9.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader9.Name = "pnlHeader9"
        Me.pnlHeader9.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader9.Size = New System.Drawing.Size(398, 24)
        Me.pnlHeader9.TabIndex = 120
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(6, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(57, 15)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Keyword"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(8, 68)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(49, 15)
        Me.Label4.TabIndex = 42
        Me.Label4.Text = "Search:"
        '
        'chkKeyFilter1
        '
        Me.chkKeyFilter1.AutoSize = True
        Me.chkKeyFilter1.BackColor = System.Drawing.Color.Transparent
        Me.chkKeyFilter1.Checked = True
        Me.chkKeyFilter1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKeyFilter1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKeyFilter1.Location = New System.Drawing.Point(82, 67)
        Me.chkKeyFilter1.Margin = New System.Windows.Forms.Padding(2)
        Me.chkKeyFilter1.Name = "chkKeyFilter1"
        Me.chkKeyFilter1.Size = New System.Drawing.Size(75, 19)
        Me.chkKeyFilter1.TabIndex = 38
        Me.chkKeyFilter1.Text = "Filename"
        Me.chkKeyFilter1.UseVisualStyleBackColor = False
        '
        'chkBookmark
        '
        Me.chkBookmark.AutoSize = True
        Me.chkBookmark.BackColor = System.Drawing.Color.Transparent
        Me.chkBookmark.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBookmark.Location = New System.Drawing.Point(10, 147)
        Me.chkBookmark.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBookmark.Name = "chkBookmark"
        Me.chkBookmark.Size = New System.Drawing.Size(205, 19)
        Me.chkBookmark.TabIndex = 53
        Me.chkBookmark.Text = "Only show videos with video clips"
        Me.chkBookmark.UseVisualStyleBackColor = False
        '
        'chkKeyFilter2
        '
        Me.chkKeyFilter2.AutoSize = True
        Me.chkKeyFilter2.BackColor = System.Drawing.Color.Transparent
        Me.chkKeyFilter2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKeyFilter2.Location = New System.Drawing.Point(184, 67)
        Me.chkKeyFilter2.Margin = New System.Windows.Forms.Padding(2)
        Me.chkKeyFilter2.Name = "chkKeyFilter2"
        Me.chkKeyFilter2.Size = New System.Drawing.Size(48, 19)
        Me.chkKeyFilter2.TabIndex = 40
        Me.chkKeyFilter2.Text = "Path"
        Me.chkKeyFilter2.UseVisualStyleBackColor = False
        '
        'pnlVideoSearchOptionsBottom
        '
        Me.pnlVideoSearchOptionsBottom.Controls.Add(Me.Panel2)
        Me.pnlVideoSearchOptionsBottom.Controls.Add(Me.pnlHeader1)
        Me.pnlVideoSearchOptionsBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlVideoSearchOptionsBottom.Location = New System.Drawing.Point(0, 0)
        Me.pnlVideoSearchOptionsBottom.Name = "pnlVideoSearchOptionsBottom"
        Me.pnlVideoSearchOptionsBottom.Size = New System.Drawing.Size(398, 176)
        Me.pnlVideoSearchOptionsBottom.TabIndex = 105
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Controls.Add(Me.chkListDirectory)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 24)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Panel2.Size = New System.Drawing.Size(398, 152)
        Me.Panel2.TabIndex = 81
        '
        'pnlHeader1
        '
        Me.pnlHeader1.Controls.Add(Me.Label1)
        Me.pnlHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader1.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader1.Name = "pnlHeader1"
        Me.pnlHeader1.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader1.Size = New System.Drawing.Size(398, 24)
        Me.pnlHeader1.TabIndex = 80
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 15)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Video Folders"
        '
        'tabPictureSearchOptions
        '
        Me.tabPictureSearchOptions.BackColor = System.Drawing.Color.White
        Me.tabPictureSearchOptions.Controls.Add(Me.pnlPicSearchHeader)
        Me.tabPictureSearchOptions.Location = New System.Drawing.Point(4, 25)
        Me.tabPictureSearchOptions.Name = "tabPictureSearchOptions"
        Me.tabPictureSearchOptions.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPictureSearchOptions.Size = New System.Drawing.Size(404, 685)
        Me.tabPictureSearchOptions.TabIndex = 1
        Me.tabPictureSearchOptions.Text = "Image Search Options"
        '
        'pnlPicSearchHeader
        '
        Me.pnlPicSearchHeader.Controls.Add(Me.SplitImageLeftOptions)
        Me.pnlPicSearchHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPicSearchHeader.Location = New System.Drawing.Point(3, 3)
        Me.pnlPicSearchHeader.Name = "pnlPicSearchHeader"
        Me.pnlPicSearchHeader.Size = New System.Drawing.Size(398, 679)
        Me.pnlPicSearchHeader.TabIndex = 55
        '
        'SplitImageLeftOptions
        '
        Me.SplitImageLeftOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitImageLeftOptions.Location = New System.Drawing.Point(0, 0)
        Me.SplitImageLeftOptions.Name = "SplitImageLeftOptions"
        Me.SplitImageLeftOptions.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitImageLeftOptions.Panel1
        '
        Me.SplitImageLeftOptions.Panel1.Controls.Add(Me.pnlImageSearchOptionsTop)
        '
        'SplitImageLeftOptions.Panel2
        '
        Me.SplitImageLeftOptions.Panel2.Controls.Add(Me.pnlImageSearchOptionsBottom)
        Me.SplitImageLeftOptions.Size = New System.Drawing.Size(398, 679)
        Me.SplitImageLeftOptions.SplitterDistance = 425
        Me.SplitImageLeftOptions.TabIndex = 120
        '
        'pnlImageSearchOptionsTop
        '
        Me.pnlImageSearchOptionsTop.Controls.Add(Me.pnlImageOptions)
        Me.pnlImageSearchOptionsTop.Controls.Add(Me.Panel7)
        Me.pnlImageSearchOptionsTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImageSearchOptionsTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlImageSearchOptionsTop.Name = "pnlImageSearchOptionsTop"
        Me.pnlImageSearchOptionsTop.Size = New System.Drawing.Size(398, 425)
        Me.pnlImageSearchOptionsTop.TabIndex = 118
        '
        'pnlImageOptions
        '
        Me.pnlImageOptions.Controls.Add(Me.EzfP_BorderPanel2)
        Me.pnlImageOptions.Controls.Add(Me.pnlHeader6)
        Me.pnlImageOptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImageOptions.Location = New System.Drawing.Point(0, 152)
        Me.pnlImageOptions.Name = "pnlImageOptions"
        Me.pnlImageOptions.Size = New System.Drawing.Size(398, 273)
        Me.pnlImageOptions.TabIndex = 118
        '
        'EzfP_BorderPanel2
        '
        Me.EzfP_BorderPanel2.AutoScroll = True
        Me.EzfP_BorderPanel2.Controls.Add(Me.chkImageOrientation)
        Me.EzfP_BorderPanel2.Controls.Add(Me.cmbImageOrientation)
        Me.EzfP_BorderPanel2.Controls.Add(Me.nPictureHeight)
        Me.EzfP_BorderPanel2.Controls.Add(Me.nPictureWidth)
        Me.EzfP_BorderPanel2.Controls.Add(Me.chkPictureDate)
        Me.EzfP_BorderPanel2.Controls.Add(Me.chkPictureRating)
        Me.EzfP_BorderPanel2.Controls.Add(Me.picimgStarRating1)
        Me.EzfP_BorderPanel2.Controls.Add(Me.cmbPictureType)
        Me.EzfP_BorderPanel2.Controls.Add(Me.picimgStarRating2)
        Me.EzfP_BorderPanel2.Controls.Add(Me.chkPictureType)
        Me.EzfP_BorderPanel2.Controls.Add(Me.picimgStarRating3)
        Me.EzfP_BorderPanel2.Controls.Add(Me.chkPictureHeight)
        Me.EzfP_BorderPanel2.Controls.Add(Me.picimgStarRating4)
        Me.EzfP_BorderPanel2.Controls.Add(Me.cmbPicRatingOp)
        Me.EzfP_BorderPanel2.Controls.Add(Me.cmbPictureHeight)
        Me.EzfP_BorderPanel2.Controls.Add(Me.picimgStarRating5)
        Me.EzfP_BorderPanel2.Controls.Add(Me.chkPictureWidth)
        Me.EzfP_BorderPanel2.Controls.Add(Me.cmbPictureDate)
        Me.EzfP_BorderPanel2.Controls.Add(Me.chkPictureFilesize)
        Me.EzfP_BorderPanel2.Controls.Add(Me.dtpPictureDate)
        Me.EzfP_BorderPanel2.Controls.Add(Me.cmbPictureFilesize)
        Me.EzfP_BorderPanel2.Controls.Add(Me.nPictureFilesize)
        Me.EzfP_BorderPanel2.Controls.Add(Me.cmbPictureWidth)
        Me.EzfP_BorderPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EzfP_BorderPanel2.Location = New System.Drawing.Point(0, 24)
        Me.EzfP_BorderPanel2.Name = "EzfP_BorderPanel2"
        Me.EzfP_BorderPanel2.Size = New System.Drawing.Size(398, 249)
        Me.EzfP_BorderPanel2.TabIndex = 117
        '
        'chkImageOrientation
        '
        Me.chkImageOrientation.AutoSize = True
        Me.chkImageOrientation.BackColor = System.Drawing.Color.Transparent
        Me.chkImageOrientation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImageOrientation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImageOrientation.Location = New System.Drawing.Point(8, 168)
        Me.chkImageOrientation.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImageOrientation.Name = "chkImageOrientation"
        Me.chkImageOrientation.Size = New System.Drawing.Size(83, 19)
        Me.chkImageOrientation.TabIndex = 120
        Me.chkImageOrientation.Text = "Orientation"
        Me.chkImageOrientation.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkImageOrientation.UseVisualStyleBackColor = False
        '
        'cmbImageOrientation
        '
        Me.cmbImageOrientation.BackColor = System.Drawing.Color.White
        Me.cmbImageOrientation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbImageOrientation.ForeColor = System.Drawing.Color.Black
        Me.cmbImageOrientation.FormattingEnabled = True
        Me.cmbImageOrientation.Items.AddRange(New Object() {"Landscape", "Portrait"})
        Me.cmbImageOrientation.Location = New System.Drawing.Point(104, 168)
        Me.cmbImageOrientation.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbImageOrientation.Name = "cmbImageOrientation"
        Me.cmbImageOrientation.Size = New System.Drawing.Size(272, 23)
        Me.cmbImageOrientation.Sorted = True
        Me.cmbImageOrientation.TabIndex = 119
        '
        'nPictureHeight
        '
        Me.nPictureHeight.BackColor = System.Drawing.Color.White
        Me.nPictureHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nPictureHeight.ForeColor = System.Drawing.Color.Black
        Me.nPictureHeight.FormattingEnabled = True
        Me.nPictureHeight.Items.AddRange(New Object() {"240", "480", "576", "720", "1080", "1200", "1440", "1536", "3072"})
        Me.nPictureHeight.Location = New System.Drawing.Point(200, 72)
        Me.nPictureHeight.Margin = New System.Windows.Forms.Padding(2)
        Me.nPictureHeight.Name = "nPictureHeight"
        Me.nPictureHeight.Size = New System.Drawing.Size(176, 23)
        Me.nPictureHeight.TabIndex = 118
        '
        'nPictureWidth
        '
        Me.nPictureWidth.BackColor = System.Drawing.Color.White
        Me.nPictureWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nPictureWidth.ForeColor = System.Drawing.Color.Black
        Me.nPictureWidth.FormattingEnabled = True
        Me.nPictureWidth.Items.AddRange(New Object() {"320", "640", "720", "960", "1280", "1440", "1920", "2048", "2560", "4096"})
        Me.nPictureWidth.Location = New System.Drawing.Point(200, 40)
        Me.nPictureWidth.Margin = New System.Windows.Forms.Padding(2)
        Me.nPictureWidth.Name = "nPictureWidth"
        Me.nPictureWidth.Size = New System.Drawing.Size(176, 23)
        Me.nPictureWidth.TabIndex = 117
        '
        'chkPictureDate
        '
        Me.chkPictureDate.AutoSize = True
        Me.chkPictureDate.BackColor = System.Drawing.Color.Transparent
        Me.chkPictureDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureDate.Location = New System.Drawing.Point(8, 104)
        Me.chkPictureDate.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureDate.Name = "chkPictureDate"
        Me.chkPictureDate.Size = New System.Drawing.Size(49, 19)
        Me.chkPictureDate.TabIndex = 108
        Me.chkPictureDate.Text = "Date"
        Me.chkPictureDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPictureDate.UseVisualStyleBackColor = False
        '
        'chkPictureRating
        '
        Me.chkPictureRating.AutoSize = True
        Me.chkPictureRating.BackColor = System.Drawing.Color.Transparent
        Me.chkPictureRating.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureRating.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureRating.Location = New System.Drawing.Point(8, 200)
        Me.chkPictureRating.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureRating.Name = "chkPictureRating"
        Me.chkPictureRating.Size = New System.Drawing.Size(59, 19)
        Me.chkPictureRating.TabIndex = 116
        Me.chkPictureRating.Text = "Rating"
        Me.chkPictureRating.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPictureRating.UseVisualStyleBackColor = False
        '
        'picimgStarRating1
        '
        Me.picimgStarRating1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picimgStarRating1.Image = CType(resources.GetObject("picimgStarRating1.Image"), System.Drawing.Image)
        Me.picimgStarRating1.Location = New System.Drawing.Point(256, 200)
        Me.picimgStarRating1.Margin = New System.Windows.Forms.Padding(2)
        Me.picimgStarRating1.Name = "picimgStarRating1"
        Me.picimgStarRating1.Size = New System.Drawing.Size(20, 20)
        Me.picimgStarRating1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picimgStarRating1.TabIndex = 50
        Me.picimgStarRating1.TabStop = False
        Me.picimgStarRating1.Tag = "0"
        '
        'cmbPictureType
        '
        Me.cmbPictureType.BackColor = System.Drawing.Color.White
        Me.cmbPictureType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPictureType.ForeColor = System.Drawing.Color.Black
        Me.cmbPictureType.FormattingEnabled = True
        Me.cmbPictureType.Location = New System.Drawing.Point(104, 136)
        Me.cmbPictureType.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPictureType.Name = "cmbPictureType"
        Me.cmbPictureType.Size = New System.Drawing.Size(272, 23)
        Me.cmbPictureType.Sorted = True
        Me.cmbPictureType.TabIndex = 115
        '
        'picimgStarRating2
        '
        Me.picimgStarRating2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picimgStarRating2.Image = CType(resources.GetObject("picimgStarRating2.Image"), System.Drawing.Image)
        Me.picimgStarRating2.Location = New System.Drawing.Point(280, 200)
        Me.picimgStarRating2.Margin = New System.Windows.Forms.Padding(2)
        Me.picimgStarRating2.Name = "picimgStarRating2"
        Me.picimgStarRating2.Size = New System.Drawing.Size(20, 20)
        Me.picimgStarRating2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picimgStarRating2.TabIndex = 51
        Me.picimgStarRating2.TabStop = False
        Me.picimgStarRating2.Tag = "0"
        '
        'chkPictureType
        '
        Me.chkPictureType.AutoSize = True
        Me.chkPictureType.BackColor = System.Drawing.Color.Transparent
        Me.chkPictureType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureType.Location = New System.Drawing.Point(8, 136)
        Me.chkPictureType.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureType.Name = "chkPictureType"
        Me.chkPictureType.Size = New System.Drawing.Size(48, 19)
        Me.chkPictureType.TabIndex = 114
        Me.chkPictureType.Text = "Type"
        Me.chkPictureType.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPictureType.UseVisualStyleBackColor = False
        '
        'picimgStarRating3
        '
        Me.picimgStarRating3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picimgStarRating3.Image = CType(resources.GetObject("picimgStarRating3.Image"), System.Drawing.Image)
        Me.picimgStarRating3.Location = New System.Drawing.Point(305, 200)
        Me.picimgStarRating3.Margin = New System.Windows.Forms.Padding(2)
        Me.picimgStarRating3.Name = "picimgStarRating3"
        Me.picimgStarRating3.Size = New System.Drawing.Size(20, 20)
        Me.picimgStarRating3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picimgStarRating3.TabIndex = 52
        Me.picimgStarRating3.TabStop = False
        Me.picimgStarRating3.Tag = "0"
        '
        'chkPictureHeight
        '
        Me.chkPictureHeight.AutoSize = True
        Me.chkPictureHeight.BackColor = System.Drawing.Color.Transparent
        Me.chkPictureHeight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureHeight.Location = New System.Drawing.Point(8, 72)
        Me.chkPictureHeight.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureHeight.Name = "chkPictureHeight"
        Me.chkPictureHeight.Size = New System.Drawing.Size(59, 19)
        Me.chkPictureHeight.TabIndex = 113
        Me.chkPictureHeight.Text = "Height"
        Me.chkPictureHeight.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPictureHeight.UseVisualStyleBackColor = False
        '
        'picimgStarRating4
        '
        Me.picimgStarRating4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picimgStarRating4.Image = CType(resources.GetObject("picimgStarRating4.Image"), System.Drawing.Image)
        Me.picimgStarRating4.Location = New System.Drawing.Point(330, 200)
        Me.picimgStarRating4.Margin = New System.Windows.Forms.Padding(2)
        Me.picimgStarRating4.Name = "picimgStarRating4"
        Me.picimgStarRating4.Size = New System.Drawing.Size(20, 20)
        Me.picimgStarRating4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picimgStarRating4.TabIndex = 53
        Me.picimgStarRating4.TabStop = False
        Me.picimgStarRating4.Tag = "0"
        '
        'cmbPictureHeight
        '
        Me.cmbPictureHeight.BackColor = System.Drawing.Color.White
        Me.cmbPictureHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPictureHeight.ForeColor = System.Drawing.Color.Black
        Me.cmbPictureHeight.FormattingEnabled = True
        Me.cmbPictureHeight.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbPictureHeight.Location = New System.Drawing.Point(104, 72)
        Me.cmbPictureHeight.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPictureHeight.Name = "cmbPictureHeight"
        Me.cmbPictureHeight.Size = New System.Drawing.Size(80, 23)
        Me.cmbPictureHeight.Sorted = True
        Me.cmbPictureHeight.TabIndex = 111
        Me.cmbPictureHeight.Text = ">="
        '
        'picimgStarRating5
        '
        Me.picimgStarRating5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picimgStarRating5.Image = CType(resources.GetObject("picimgStarRating5.Image"), System.Drawing.Image)
        Me.picimgStarRating5.Location = New System.Drawing.Point(355, 200)
        Me.picimgStarRating5.Margin = New System.Windows.Forms.Padding(2)
        Me.picimgStarRating5.Name = "picimgStarRating5"
        Me.picimgStarRating5.Size = New System.Drawing.Size(20, 20)
        Me.picimgStarRating5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picimgStarRating5.TabIndex = 56
        Me.picimgStarRating5.TabStop = False
        Me.picimgStarRating5.Tag = "0"
        '
        'chkPictureWidth
        '
        Me.chkPictureWidth.AutoSize = True
        Me.chkPictureWidth.BackColor = System.Drawing.Color.Transparent
        Me.chkPictureWidth.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureWidth.Location = New System.Drawing.Point(8, 40)
        Me.chkPictureWidth.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureWidth.Name = "chkPictureWidth"
        Me.chkPictureWidth.Size = New System.Drawing.Size(54, 19)
        Me.chkPictureWidth.TabIndex = 110
        Me.chkPictureWidth.Text = "Width"
        Me.chkPictureWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPictureWidth.UseVisualStyleBackColor = False
        '
        'cmbPictureDate
        '
        Me.cmbPictureDate.BackColor = System.Drawing.Color.White
        Me.cmbPictureDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPictureDate.ForeColor = System.Drawing.Color.Black
        Me.cmbPictureDate.FormattingEnabled = True
        Me.cmbPictureDate.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbPictureDate.Location = New System.Drawing.Point(104, 104)
        Me.cmbPictureDate.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPictureDate.Name = "cmbPictureDate"
        Me.cmbPictureDate.Size = New System.Drawing.Size(80, 23)
        Me.cmbPictureDate.Sorted = True
        Me.cmbPictureDate.TabIndex = 102
        Me.cmbPictureDate.Text = ">="
        '
        'chkPictureFilesize
        '
        Me.chkPictureFilesize.AutoSize = True
        Me.chkPictureFilesize.BackColor = System.Drawing.Color.Transparent
        Me.chkPictureFilesize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureFilesize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureFilesize.Location = New System.Drawing.Point(8, 8)
        Me.chkPictureFilesize.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureFilesize.Name = "chkPictureFilesize"
        Me.chkPictureFilesize.Size = New System.Drawing.Size(73, 19)
        Me.chkPictureFilesize.TabIndex = 109
        Me.chkPictureFilesize.Text = "Size (KB)"
        Me.chkPictureFilesize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPictureFilesize.UseVisualStyleBackColor = False
        '
        'dtpPictureDate
        '
        Me.dtpPictureDate.CalendarForeColor = System.Drawing.Color.Black
        Me.dtpPictureDate.CalendarMonthBackground = System.Drawing.Color.White
        Me.dtpPictureDate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpPictureDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpPictureDate.Location = New System.Drawing.Point(200, 104)
        Me.dtpPictureDate.Name = "dtpPictureDate"
        Me.dtpPictureDate.Size = New System.Drawing.Size(176, 21)
        Me.dtpPictureDate.TabIndex = 103
        '
        'cmbPictureFilesize
        '
        Me.cmbPictureFilesize.BackColor = System.Drawing.Color.White
        Me.cmbPictureFilesize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPictureFilesize.ForeColor = System.Drawing.Color.Black
        Me.cmbPictureFilesize.FormattingEnabled = True
        Me.cmbPictureFilesize.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbPictureFilesize.Location = New System.Drawing.Point(104, 8)
        Me.cmbPictureFilesize.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPictureFilesize.Name = "cmbPictureFilesize"
        Me.cmbPictureFilesize.Size = New System.Drawing.Size(80, 23)
        Me.cmbPictureFilesize.Sorted = True
        Me.cmbPictureFilesize.TabIndex = 104
        Me.cmbPictureFilesize.Text = ">="
        '
        'nPictureFilesize
        '
        Me.nPictureFilesize.BackColor = System.Drawing.Color.White
        Me.nPictureFilesize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nPictureFilesize.ForeColor = System.Drawing.Color.Black
        Me.nPictureFilesize.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nPictureFilesize.Location = New System.Drawing.Point(200, 8)
        Me.nPictureFilesize.Maximum = New Decimal(New Integer() {1000000000, 0, 0, 0})
        Me.nPictureFilesize.Name = "nPictureFilesize"
        Me.nPictureFilesize.Size = New System.Drawing.Size(176, 21)
        Me.nPictureFilesize.TabIndex = 105
        Me.nPictureFilesize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nPictureFilesize.ThousandsSeparator = True
        '
        'cmbPictureWidth
        '
        Me.cmbPictureWidth.BackColor = System.Drawing.Color.White
        Me.cmbPictureWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPictureWidth.ForeColor = System.Drawing.Color.Black
        Me.cmbPictureWidth.FormattingEnabled = True
        Me.cmbPictureWidth.Items.AddRange(New Object() {"<", "<=", "=", ">", ">="})
        Me.cmbPictureWidth.Location = New System.Drawing.Point(104, 40)
        Me.cmbPictureWidth.Margin = New System.Windows.Forms.Padding(2)
        Me.cmbPictureWidth.Name = "cmbPictureWidth"
        Me.cmbPictureWidth.Size = New System.Drawing.Size(80, 23)
        Me.cmbPictureWidth.Sorted = True
        Me.cmbPictureWidth.TabIndex = 106
        Me.cmbPictureWidth.Text = ">="
        '
        'pnlHeader6
        '
        Me.pnlHeader6.Controls.Add(Me.Label11)
        Me.pnlHeader6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader6.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader6.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader6.Name = "pnlHeader6"
        Me.pnlHeader6.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader6.Size = New System.Drawing.Size(398, 24)
        Me.pnlHeader6.TabIndex = 82
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label11.Location = New System.Drawing.Point(6, 4)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(51, 15)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "Options"
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.chkKeyPicFilter4)
        Me.Panel7.Controls.Add(Me.pnlVideoSearchKeyword)
        Me.Panel7.Controls.Add(Me.pnlHeader8)
        Me.Panel7.Controls.Add(Me.Label5)
        Me.Panel7.Controls.Add(Me.chkPictureSearchUnion)
        Me.Panel7.Controls.Add(Me.chkKeyPicFilter1)
        Me.Panel7.Controls.Add(Me.chkKeyPicFilter2)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(398, 152)
        Me.Panel7.TabIndex = 120
        '
        'chkKeyPicFilter4
        '
        Me.chkKeyPicFilter4.AutoSize = True
        Me.chkKeyPicFilter4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKeyPicFilter4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKeyPicFilter4.Location = New System.Drawing.Point(82, 88)
        Me.chkKeyPicFilter4.Margin = New System.Windows.Forms.Padding(2)
        Me.chkKeyPicFilter4.Name = "chkKeyPicFilter4"
        Me.chkKeyPicFilter4.Size = New System.Drawing.Size(46, 19)
        Me.chkKeyPicFilter4.TabIndex = 121
        Me.chkKeyPicFilter4.Text = "Title"
        Me.chkKeyPicFilter4.UseVisualStyleBackColor = True
        '
        'pnlVideoSearchKeyword
        '
        Me.pnlVideoSearchKeyword.Controls.Add(Me.cmboKeyword1)
        Me.pnlVideoSearchKeyword.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideoSearchKeyword.Location = New System.Drawing.Point(0, 24)
        Me.pnlVideoSearchKeyword.Name = "pnlVideoSearchKeyword"
        Me.pnlVideoSearchKeyword.Padding = New System.Windows.Forms.Padding(8, 5, 10, 0)
        Me.pnlVideoSearchKeyword.Size = New System.Drawing.Size(398, 40)
        Me.pnlVideoSearchKeyword.TabIndex = 120
        '
        'pnlHeader8
        '
        Me.pnlHeader8.Controls.Add(Me.Label15)
        Me.pnlHeader8.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader8.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader8.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader8.Name = "pnlHeader8"
        Me.pnlHeader8.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader8.Size = New System.Drawing.Size(398, 24)
        Me.pnlHeader8.TabIndex = 119
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label15.Location = New System.Drawing.Point(6, 4)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(57, 15)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "Keyword"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(8, 68)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 15)
        Me.Label5.TabIndex = 42
        Me.Label5.Text = "Search:"
        '
        'chkKeyPicFilter1
        '
        Me.chkKeyPicFilter1.AutoSize = True
        Me.chkKeyPicFilter1.Checked = True
        Me.chkKeyPicFilter1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKeyPicFilter1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKeyPicFilter1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKeyPicFilter1.Location = New System.Drawing.Point(82, 67)
        Me.chkKeyPicFilter1.Margin = New System.Windows.Forms.Padding(2)
        Me.chkKeyPicFilter1.Name = "chkKeyPicFilter1"
        Me.chkKeyPicFilter1.Size = New System.Drawing.Size(75, 19)
        Me.chkKeyPicFilter1.TabIndex = 38
        Me.chkKeyPicFilter1.Text = "Filename"
        Me.chkKeyPicFilter1.UseVisualStyleBackColor = True
        '
        'chkKeyPicFilter2
        '
        Me.chkKeyPicFilter2.AutoSize = True
        Me.chkKeyPicFilter2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkKeyPicFilter2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkKeyPicFilter2.Location = New System.Drawing.Point(186, 67)
        Me.chkKeyPicFilter2.Margin = New System.Windows.Forms.Padding(2)
        Me.chkKeyPicFilter2.Name = "chkKeyPicFilter2"
        Me.chkKeyPicFilter2.Size = New System.Drawing.Size(48, 19)
        Me.chkKeyPicFilter2.TabIndex = 40
        Me.chkKeyPicFilter2.Text = "Path"
        Me.chkKeyPicFilter2.UseVisualStyleBackColor = True
        '
        'pnlImageSearchOptionsBottom
        '
        Me.pnlImageSearchOptionsBottom.Controls.Add(Me.Panel3)
        Me.pnlImageSearchOptionsBottom.Controls.Add(Me.pnlHeader4)
        Me.pnlImageSearchOptionsBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImageSearchOptionsBottom.Location = New System.Drawing.Point(0, 0)
        Me.pnlImageSearchOptionsBottom.Name = "pnlImageSearchOptionsBottom"
        Me.pnlImageSearchOptionsBottom.Size = New System.Drawing.Size(398, 250)
        Me.pnlImageSearchOptionsBottom.TabIndex = 119
        '
        'Panel3
        '
        Me.Panel3.AutoScroll = True
        Me.Panel3.Controls.Add(Me.chkListDirectory1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 24)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.Panel3.Size = New System.Drawing.Size(398, 226)
        Me.Panel3.TabIndex = 82
        '
        'pnlHeader4
        '
        Me.pnlHeader4.Controls.Add(Me.Label8)
        Me.pnlHeader4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader4.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader4.Name = "pnlHeader4"
        Me.pnlHeader4.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader4.Size = New System.Drawing.Size(398, 24)
        Me.pnlHeader4.TabIndex = 81
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(6, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 15)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Image Categories"
        '
        'tabTagPresets
        '
        Me.tabTagPresets.BackColor = System.Drawing.Color.White
        Me.tabTagPresets.Controls.Add(Me.pnlTagPresetHeader)
        Me.tabTagPresets.Location = New System.Drawing.Point(4, 25)
        Me.tabTagPresets.Name = "tabTagPresets"
        Me.tabTagPresets.Size = New System.Drawing.Size(404, 685)
        Me.tabTagPresets.TabIndex = 2
        Me.tabTagPresets.Text = "Tag Groups"
        '
        'pnlTagPresetHeader
        '
        Me.pnlTagPresetHeader.Controls.Add(Me.Panel10)
        Me.pnlTagPresetHeader.Controls.Add(Me.Label9)
        Me.pnlTagPresetHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTagPresetHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlTagPresetHeader.Name = "pnlTagPresetHeader"
        Me.pnlTagPresetHeader.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.pnlTagPresetHeader.Size = New System.Drawing.Size(404, 685)
        Me.pnlTagPresetHeader.TabIndex = 56
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.Panel11)
        Me.Panel10.Controls.Add(Me.pnlHeader7)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(5, 96)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(394, 589)
        Me.Panel10.TabIndex = 84
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.lstPicTagPresets)
        Me.Panel11.Controls.Add(Me.Panel12)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel11.Location = New System.Drawing.Point(0, 24)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Padding = New System.Windows.Forms.Padding(0, 5, 5, 5)
        Me.Panel11.Size = New System.Drawing.Size(394, 565)
        Me.Panel11.TabIndex = 0
        '
        'lstPicTagPresets
        '
        Me.lstPicTagPresets.BackColor = System.Drawing.Color.White
        Me.lstPicTagPresets.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPicTagPresets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPicTagPresets.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPicTagPresets.ForeColor = System.Drawing.Color.Black
        Me.lstPicTagPresets.FormattingEnabled = True
        Me.lstPicTagPresets.ItemHeight = 18
        Me.lstPicTagPresets.Location = New System.Drawing.Point(168, 5)
        Me.lstPicTagPresets.Name = "lstPicTagPresets"
        Me.lstPicTagPresets.Size = New System.Drawing.Size(221, 555)
        Me.lstPicTagPresets.Sorted = True
        Me.lstPicTagPresets.TabIndex = 0
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.cbRenameTagGroup)
        Me.Panel12.Controls.Add(Me.cbDeleteTagGroup)
        Me.Panel12.Controls.Add(Me.cbNewTagGroup)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(0, 5)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(168, 555)
        Me.Panel12.TabIndex = 1
        '
        'cbRenameTagGroup
        '
        Me.cbRenameTagGroup.AlwaysShowDropdownMenu = False
        Me.cbRenameTagGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRenameTagGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRenameTagGroup.LeftPadding = 0
        Me.cbRenameTagGroup.Location = New System.Drawing.Point(9, 96)
        Me.cbRenameTagGroup.Name = "cbRenameTagGroup"
        Me.cbRenameTagGroup.ShowDropdownArrow = False
        Me.cbRenameTagGroup.Size = New System.Drawing.Size(144, 28)
        Me.cbRenameTagGroup.TabIndex = 4
        Me.cbRenameTagGroup.TabStop = False
        Me.cbRenameTagGroup.Tag = ""
        Me.cbRenameTagGroup.Text = "Rename"
        Me.cbRenameTagGroup.UseCustomColors = False
        Me.cbRenameTagGroup.UseCustomFont = False
        Me.cbRenameTagGroup.UseCustomTooltip = True
        Me.cbRenameTagGroup.UseVisualStyleBackColor = True
        '
        'cbDeleteTagGroup
        '
        Me.cbDeleteTagGroup.AlwaysShowDropdownMenu = False
        Me.cbDeleteTagGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteTagGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteTagGroup.LeftPadding = 0
        Me.cbDeleteTagGroup.Location = New System.Drawing.Point(9, 48)
        Me.cbDeleteTagGroup.Name = "cbDeleteTagGroup"
        Me.cbDeleteTagGroup.ShowDropdownArrow = False
        Me.cbDeleteTagGroup.Size = New System.Drawing.Size(144, 28)
        Me.cbDeleteTagGroup.TabIndex = 3
        Me.cbDeleteTagGroup.TabStop = False
        Me.cbDeleteTagGroup.Tag = ""
        Me.cbDeleteTagGroup.Text = "Delete"
        Me.cbDeleteTagGroup.UseCustomColors = False
        Me.cbDeleteTagGroup.UseCustomFont = False
        Me.cbDeleteTagGroup.UseCustomTooltip = True
        Me.cbDeleteTagGroup.UseVisualStyleBackColor = True
        '
        'cbNewTagGroup
        '
        Me.cbNewTagGroup.AlwaysShowDropdownMenu = False
        Me.cbNewTagGroup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbNewTagGroup.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNewTagGroup.LeftPadding = 0
        Me.cbNewTagGroup.Location = New System.Drawing.Point(9, 0)
        Me.cbNewTagGroup.Name = "cbNewTagGroup"
        Me.cbNewTagGroup.ShowDropdownArrow = False
        Me.cbNewTagGroup.Size = New System.Drawing.Size(144, 28)
        Me.cbNewTagGroup.TabIndex = 2
        Me.cbNewTagGroup.TabStop = False
        Me.cbNewTagGroup.Tag = ""
        Me.cbNewTagGroup.Text = "Add"
        Me.cbNewTagGroup.UseCustomColors = False
        Me.cbNewTagGroup.UseCustomFont = False
        Me.cbNewTagGroup.UseCustomTooltip = True
        Me.cbNewTagGroup.UseVisualStyleBackColor = True
        '
        'pnlHeader7
        '
        Me.pnlHeader7.Controls.Add(Me.Label14)
        Me.pnlHeader7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader7.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader7.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader7.Name = "pnlHeader7"
        Me.pnlHeader7.Padding = New System.Windows.Forms.Padding(6, 4, 0, 0)
        Me.pnlHeader7.Size = New System.Drawing.Size(394, 24)
        Me.pnlHeader7.TabIndex = 83
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label14.Location = New System.Drawing.Point(6, 4)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 15)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "Tag Groups"
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(5, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(394, 91)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = resources.GetString("Label9.Text")
        '
        'pnlTags
        '
        Me.pnlTags.Controls.Add(Me.tabTags)
        Me.pnlTags.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTags.Location = New System.Drawing.Point(0, 0)
        Me.pnlTags.Name = "pnlTags"
        Me.pnlTags.Padding = New System.Windows.Forms.Padding(0, 5, 5, 0)
        Me.pnlTags.Size = New System.Drawing.Size(950, 719)
        Me.pnlTags.TabIndex = 80
        '
        'splitVideoSearch
        '
        Me.splitVideoSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitVideoSearch.Location = New System.Drawing.Point(8, 26)
        Me.splitVideoSearch.Name = "splitVideoSearch"
        '
        'splitVideoSearch.Panel1
        '
        Me.splitVideoSearch.Panel1.Controls.Add(Me.panelOptions)
        '
        'splitVideoSearch.Panel2
        '
        Me.splitVideoSearch.Panel2.Controls.Add(Me.pnlTags)
        Me.splitVideoSearch.Size = New System.Drawing.Size(1371, 719)
        Me.splitVideoSearch.SplitterDistance = 417
        Me.splitVideoSearch.TabIndex = 81
        '
        'menuAddTagCategory
        '
        Me.menuAddTagCategory.Appearance = Nothing
        Me.menuAddTagCategory.BackColor = System.Drawing.Color.White
        Me.menuAddTagCategory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddNewCategoryToolStripMenuItem, Me.AddExistingCategoryToolStripMenuItem, Me.ImportTagCategoryToolStripMenuItem})
        Me.menuAddTagCategory.Name = "menuAddTagCategory"
        Me.menuAddTagCategory.ShowImageMargin = False
        Me.menuAddTagCategory.Size = New System.Drawing.Size(249, 70)
        '
        'AddNewCategoryToolStripMenuItem
        '
        Me.AddNewCategoryToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.AddNewCategoryToolStripMenuItem.Name = "AddNewCategoryToolStripMenuItem"
        Me.AddNewCategoryToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.AddNewCategoryToolStripMenuItem.Text = "Add new..."
        '
        'AddExistingCategoryToolStripMenuItem
        '
        Me.AddExistingCategoryToolStripMenuItem.ForeColor = System.Drawing.Color.Black
        Me.AddExistingCategoryToolStripMenuItem.Name = "AddExistingCategoryToolStripMenuItem"
        Me.AddExistingCategoryToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.AddExistingCategoryToolStripMenuItem.Text = "Add existing"
        '
        'ImportTagCategoryToolStripMenuItem
        '
        Me.ImportTagCategoryToolStripMenuItem.Name = "ImportTagCategoryToolStripMenuItem"
        Me.ImportTagCategoryToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.ImportTagCategoryToolStripMenuItem.Text = "Import category/values from .txt file..."
        '
        'VideoSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(1387, 797)
        Me.Controls.Add(Me.splitVideoSearch)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimizeBox = False
        Me.Name = "VideoSearch"
        Me.ShowInTaskbar = False
        Me.Text = "Video Search"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.splitVideoSearch, 0)
        CType(Me.picAddTagCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picTagCategoryOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.menuInputOptions.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlRightButtons.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnlVideoSearchTags.ResumeLayout(False)
        Me.pnlAddTags.ResumeLayout(False)
        Me.pnlAddTags.PerformLayout()
        Me.tabTags.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.splitContainerTags.Panel1.ResumeLayout(False)
        Me.splitContainerTags.Panel2.ResumeLayout(False)
        CType(Me.splitContainerTags, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerTags.ResumeLayout(False)
        Me.pnlTagsTopPanel.ResumeLayout(False)
        Me.pnlHeader2.ResumeLayout(False)
        Me.pnlTagOptions.ResumeLayout(False)
        Me.pnlTagOptionsMovies.ResumeLayout(False)
        Me.pnlTagOptionsMovies.PerformLayout()
        Me.pnlTagOptionsPictures.ResumeLayout(False)
        Me.pnlTagOptionsPictures.PerformLayout()
        Me.pnlHeader3.ResumeLayout(False)
        Me.pnlHeader3.PerformLayout()
        Me.panelOptions.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.tabMovieSearchOptions.ResumeLayout(False)
        Me.pnlVidSearchHeader.ResumeLayout(False)
        Me.SplitVideoLeftOptions.Panel1.ResumeLayout(False)
        Me.SplitVideoLeftOptions.Panel2.ResumeLayout(False)
        CType(Me.SplitVideoLeftOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitVideoLeftOptions.ResumeLayout(False)
        Me.pnlVideoSearchOptionsTop.ResumeLayout(False)
        Me.pnlVideoOptions.ResumeLayout(False)
        Me.EzfP_BorderPanel1.ResumeLayout(False)
        Me.EzfP_BorderPanel1.PerformLayout()
        CType(Me.imgStarRating1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStarRating2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStarRating3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStarRating4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStarRating5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nMovieKbps, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nMovieFilesize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader5.ResumeLayout(False)
        Me.pnlHeader5.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel9.ResumeLayout(False)
        Me.pnlHeader9.ResumeLayout(False)
        Me.pnlHeader9.PerformLayout()
        Me.pnlVideoSearchOptionsBottom.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlHeader1.ResumeLayout(False)
        Me.pnlHeader1.PerformLayout()
        Me.tabPictureSearchOptions.ResumeLayout(False)
        Me.pnlPicSearchHeader.ResumeLayout(False)
        Me.SplitImageLeftOptions.Panel1.ResumeLayout(False)
        Me.SplitImageLeftOptions.Panel2.ResumeLayout(False)
        CType(Me.SplitImageLeftOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitImageLeftOptions.ResumeLayout(False)
        Me.pnlImageSearchOptionsTop.ResumeLayout(False)
        Me.pnlImageOptions.ResumeLayout(False)
        Me.EzfP_BorderPanel2.ResumeLayout(False)
        Me.EzfP_BorderPanel2.PerformLayout()
        CType(Me.picimgStarRating1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picimgStarRating2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picimgStarRating3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picimgStarRating4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picimgStarRating5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nPictureFilesize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader6.ResumeLayout(False)
        Me.pnlHeader6.PerformLayout()
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.pnlVideoSearchKeyword.ResumeLayout(False)
        Me.pnlHeader8.ResumeLayout(False)
        Me.pnlHeader8.PerformLayout()
        Me.pnlImageSearchOptionsBottom.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlHeader4.ResumeLayout(False)
        Me.pnlHeader4.PerformLayout()
        Me.tabTagPresets.ResumeLayout(False)
        Me.pnlTagPresetHeader.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.Panel11.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.pnlHeader7.ResumeLayout(False)
        Me.pnlHeader7.PerformLayout()
        Me.pnlTags.ResumeLayout(False)
        Me.splitVideoSearch.Panel1.ResumeLayout(False)
        Me.splitVideoSearch.Panel2.ResumeLayout(False)
        CType(Me.splitVideoSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitVideoSearch.ResumeLayout(False)
        Me.menuAddTagCategory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
