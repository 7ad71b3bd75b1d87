Option Strict Off

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeImageDisplaySlideshowTagTabs()
        Me.TabPage21.Controls.Add(Me.GroupBox26)
        Me.TabPage21.Controls.Add(Me.chkImagePageCaching)
        Me.TabPage21.Controls.Add(Me.chkShowImageTagCategoryCounts)
        Me.TabPage21.Controls.Add(Me.chkAutoRefreshPictures)
        Me.TabPage21.Controls.Add(Me.cmboImageScrollReset)
        Me.TabPage21.Controls.Add(Me.chkClipImageTagCategoryThumbnail)
        Me.TabPage21.Controls.Add(Me.chkShowImageFolderCounts)
        Me.TabPage21.Controls.Add(Me.chkShowImageCategoryCounts)
        Me.TabPage21.Controls.Add(Me.chkClipFolderThumbnail)
        Me.TabPage21.Controls.Add(Me.chkClipCategoryThumbnail)
        Me.TabPage21.Controls.Add(Me.chkAnimatedGifResize)
        Me.TabPage21.Controls.Add(Me.chkUseOldFolderView)
        Me.TabPage21.Controls.Add(Me.GroupBox17)
        Me.TabPage21.Controls.Add(Me.chkPicturesPageDivider)
        Me.TabPage21.Controls.Add(Me.GroupBox5)
        Me.TabPage21.Controls.Add(Me.GroupBox10)
        Me.TabPage21.Controls.Add(Me.chkHighQualityThumbs)
        Me.TabPage21.Controls.Add(Me.chkFolderOnlyLastSubfolder)
        Me.TabPage21.Controls.Add(Me.cmboNumPicThumbGens)
        Me.TabPage21.Controls.Add(Me.cbOptimizePicGUI)
        Me.TabPage21.Controls.Add(Me.chkPicContScroll)
        Me.TabPage21.Controls.Add(Me.Label1)
        Me.TabPage21.Controls.Add(Me.cbOptimizePicPerformance)
        Me.TabPage21.Controls.Add(Me.chkPictureFullPath)
        Me.TabPage21.Location = New System.Drawing.Point(4, 25)
        Me.TabPage21.Name = "TabPage21"
        Me.TabPage21.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage21.Size = New System.Drawing.Size(841, 642)
        Me.TabPage21.TabIndex = 0
        Me.TabPage21.Text = "Display Options"
        Me.TabPage21.UseVisualStyleBackColor = True
        '
        'chkProperCaseFolderNames
        '
        Me.chkProperCaseFolderNames.AutoSize = True
        Me.chkProperCaseFolderNames.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkProperCaseFolderNames.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkProperCaseFolderNames.ForeColor = System.Drawing.Color.Black
        Me.chkProperCaseFolderNames.Location = New System.Drawing.Point(40, 504)
        Me.chkProperCaseFolderNames.Margin = New System.Windows.Forms.Padding(2)
        Me.chkProperCaseFolderNames.Name = "chkProperCaseFolderNames"
        Me.chkProperCaseFolderNames.Size = New System.Drawing.Size(197, 18)
        Me.chkProperCaseFolderNames.TabIndex = 129
        Me.chkProperCaseFolderNames.Text = "Proper case folder names (invisible)"
        Me.chkProperCaseFolderNames.UseVisualStyleBackColor = True
        Me.chkProperCaseFolderNames.Visible = False
        '
        'GroupBox26
        '
        Me.GroupBox26.Controls.Add(Me.chkImageArchiveCreateFolder)
        Me.GroupBox26.Controls.Add(Me.cbDeleteImageArchive)
        Me.GroupBox26.Controls.Add(Me.rbImageArchive4)
        Me.GroupBox26.Controls.Add(Me.rbImageArchive3)
        Me.GroupBox26.Controls.Add(Me.rbImageArchive2)
        Me.GroupBox26.Controls.Add(Me.rbImageArchive1)
        Me.GroupBox26.ForeColor = System.Drawing.Color.Black
        Me.GroupBox26.Location = New System.Drawing.Point(40, 144)
        Me.GroupBox26.Name = "GroupBox26"
        Me.GroupBox26.Size = New System.Drawing.Size(536, 136)
        Me.GroupBox26.TabIndex = 128
        Me.GroupBox26.TabStop = False
        Me.GroupBox26.Text = "Image archive settings (.zip, .rar)"
        '
        'chkImageArchiveCreateFolder
        '
        Me.chkImageArchiveCreateFolder.AutoSize = True
        Me.chkImageArchiveCreateFolder.Checked = True
        Me.chkImageArchiveCreateFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImageArchiveCreateFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImageArchiveCreateFolder.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImageArchiveCreateFolder.ForeColor = System.Drawing.Color.Black
        Me.chkImageArchiveCreateFolder.Location = New System.Drawing.Point(296, 24)
        Me.chkImageArchiveCreateFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImageArchiveCreateFolder.Name = "chkImageArchiveCreateFolder"
        Me.chkImageArchiveCreateFolder.Size = New System.Drawing.Size(222, 18)
        Me.chkImageArchiveCreateFolder.TabIndex = 64
        Me.chkImageArchiveCreateFolder.Text = "Create folder with same name as archive" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.chkImageArchiveCreateFolder.UseVisualStyleBackColor = True
        '
        'cbDeleteImageArchive
        '
        Me.cbDeleteImageArchive.AlwaysShowDropdownMenu = False
        Me.cbDeleteImageArchive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteImageArchive.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteImageArchive.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteImageArchive.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteImageArchive.LeftPadding = 0
        Me.cbDeleteImageArchive.Location = New System.Drawing.Point(296, 80)
        Me.cbDeleteImageArchive.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteImageArchive.Name = "cbDeleteImageArchive"
        Me.cbDeleteImageArchive.ShowDropdownArrow = False
        Me.cbDeleteImageArchive.Size = New System.Drawing.Size(192, 28)
        Me.cbDeleteImageArchive.TabIndex = 57
        Me.cbDeleteImageArchive.TabStop = False
        Me.cbDeleteImageArchive.Text = "Reset image archive..."
        Me.cbDeleteImageArchive.UseCustomColors = False
        Me.cbDeleteImageArchive.UseCustomFont = False
        Me.cbDeleteImageArchive.UseCustomTooltip = True
        Me.cbDeleteImageArchive.UseVisualStyleBackColor = True
        Me.cbDeleteImageArchive.Visible = False
        '
        'rbImageArchive1
        '
        Me.rbImageArchive1.AutoSize = True
        Me.rbImageArchive1.Checked = True
        Me.rbImageArchive1.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.rbImageArchive1.Location = New System.Drawing.Point(32, 24)
        Me.rbImageArchive1.Name = "rbImageArchive1"
        Me.rbImageArchive1.Size = New System.Drawing.Size(66, 18)
        Me.rbImageArchive1.TabIndex = 0
        Me.rbImageArchive1.TabStop = True
        Me.rbImageArchive1.Tag = "1"
        Me.rbImageArchive1.Text = "Disabled"
        Me.rbImageArchive1.UseVisualStyleBackColor = True
        '
        'chkImagePageCaching
        '
        Me.chkImagePageCaching.AutoSize = True
        Me.chkImagePageCaching.Checked = True
        Me.chkImagePageCaching.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImagePageCaching.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImagePageCaching.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImagePageCaching.ForeColor = System.Drawing.Color.Black
        Me.chkImagePageCaching.Location = New System.Drawing.Point(320, 520)
        Me.chkImagePageCaching.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImagePageCaching.Name = "chkImagePageCaching"
        Me.chkImagePageCaching.Size = New System.Drawing.Size(110, 18)
        Me.chkImagePageCaching.TabIndex = 115
        Me.chkImagePageCaching.Text = "Use page caching"
        Me.chkImagePageCaching.UseVisualStyleBackColor = True
        Me.chkImagePageCaching.Visible = False
        '
        'chkShowImageTagCategoryCounts
        '
        Me.chkShowImageTagCategoryCounts.AutoSize = True
        Me.chkShowImageTagCategoryCounts.Checked = True
        Me.chkShowImageTagCategoryCounts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowImageTagCategoryCounts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowImageTagCategoryCounts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowImageTagCategoryCounts.ForeColor = System.Drawing.Color.Black
        Me.chkShowImageTagCategoryCounts.Location = New System.Drawing.Point(48, 584)
        Me.chkShowImageTagCategoryCounts.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowImageTagCategoryCounts.Name = "chkShowImageTagCategoryCounts"
        Me.chkShowImageTagCategoryCounts.Size = New System.Drawing.Size(201, 18)
        Me.chkShowImageTagCategoryCounts.TabIndex = 127
        Me.chkShowImageTagCategoryCounts.Text = "Show tag category counts (invisible)"
        Me.chkShowImageTagCategoryCounts.UseVisualStyleBackColor = True
        Me.chkShowImageTagCategoryCounts.Visible = False
        '
        'chkClipImageTagCategoryThumbnail
        '
        Me.chkClipImageTagCategoryThumbnail.AutoSize = True
        Me.chkClipImageTagCategoryThumbnail.Checked = True
        Me.chkClipImageTagCategoryThumbnail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClipImageTagCategoryThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClipImageTagCategoryThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClipImageTagCategoryThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkClipImageTagCategoryThumbnail.Location = New System.Drawing.Point(656, 536)
        Me.chkClipImageTagCategoryThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkClipImageTagCategoryThumbnail.Name = "chkClipImageTagCategoryThumbnail"
        Me.chkClipImageTagCategoryThumbnail.Size = New System.Drawing.Size(201, 18)
        Me.chkClipImageTagCategoryThumbnail.TabIndex = 126
        Me.chkClipImageTagCategoryThumbnail.Text = "Clip tag category thumbnail (invisible)"
        Me.chkClipImageTagCategoryThumbnail.UseVisualStyleBackColor = True
        Me.chkClipImageTagCategoryThumbnail.Visible = False
        '
        'chkShowImageFolderCounts
        '
        Me.chkShowImageFolderCounts.AutoSize = True
        Me.chkShowImageFolderCounts.Checked = True
        Me.chkShowImageFolderCounts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowImageFolderCounts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowImageFolderCounts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowImageFolderCounts.ForeColor = System.Drawing.Color.Black
        Me.chkShowImageFolderCounts.Location = New System.Drawing.Point(48, 560)
        Me.chkShowImageFolderCounts.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowImageFolderCounts.Name = "chkShowImageFolderCounts"
        Me.chkShowImageFolderCounts.Size = New System.Drawing.Size(168, 18)
        Me.chkShowImageFolderCounts.TabIndex = 125
        Me.chkShowImageFolderCounts.Text = "Show folder counts (invisible)"
        Me.chkShowImageFolderCounts.UseVisualStyleBackColor = True
        Me.chkShowImageFolderCounts.Visible = False
        '
        'chkShowImageCategoryCounts
        '
        Me.chkShowImageCategoryCounts.AutoSize = True
        Me.chkShowImageCategoryCounts.Checked = True
        Me.chkShowImageCategoryCounts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowImageCategoryCounts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowImageCategoryCounts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowImageCategoryCounts.ForeColor = System.Drawing.Color.Black
        Me.chkShowImageCategoryCounts.Location = New System.Drawing.Point(48, 528)
        Me.chkShowImageCategoryCounts.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowImageCategoryCounts.Name = "chkShowImageCategoryCounts"
        Me.chkShowImageCategoryCounts.Size = New System.Drawing.Size(183, 18)
        Me.chkShowImageCategoryCounts.TabIndex = 124
        Me.chkShowImageCategoryCounts.Text = "Show category counts (invisible)"
        Me.chkShowImageCategoryCounts.UseVisualStyleBackColor = True
        Me.chkShowImageCategoryCounts.Visible = False
        '
        'chkClipFolderThumbnail
        '
        Me.chkClipFolderThumbnail.AutoSize = True
        Me.chkClipFolderThumbnail.Checked = True
        Me.chkClipFolderThumbnail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClipFolderThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClipFolderThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClipFolderThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkClipFolderThumbnail.Location = New System.Drawing.Point(589, 48)
        Me.chkClipFolderThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkClipFolderThumbnail.Name = "chkClipFolderThumbnail"
        Me.chkClipFolderThumbnail.Size = New System.Drawing.Size(168, 18)
        Me.chkClipFolderThumbnail.TabIndex = 119
        Me.chkClipFolderThumbnail.Text = "Clip folder thumbnail (invisible)"
        Me.chkClipFolderThumbnail.UseVisualStyleBackColor = True
        Me.chkClipFolderThumbnail.Visible = False
        '
        'chkClipCategoryThumbnail
        '
        Me.chkClipCategoryThumbnail.AutoSize = True
        Me.chkClipCategoryThumbnail.Checked = True
        Me.chkClipCategoryThumbnail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClipCategoryThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClipCategoryThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClipCategoryThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkClipCategoryThumbnail.Location = New System.Drawing.Point(584, 24)
        Me.chkClipCategoryThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkClipCategoryThumbnail.Name = "chkClipCategoryThumbnail"
        Me.chkClipCategoryThumbnail.Size = New System.Drawing.Size(183, 18)
        Me.chkClipCategoryThumbnail.TabIndex = 118
        Me.chkClipCategoryThumbnail.Text = "Clip category thumbnail (invisible)"
        Me.chkClipCategoryThumbnail.UseVisualStyleBackColor = True
        Me.chkClipCategoryThumbnail.Visible = False
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.nLightBoxImageScale)
        Me.GroupBox17.Controls.Add(Me.Label42)
        Me.GroupBox17.Controls.Add(Me.chkScaleLightbox)
        Me.GroupBox17.ForeColor = System.Drawing.Color.Black
        Me.GroupBox17.Location = New System.Drawing.Point(40, 368)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(536, 56)
        Me.GroupBox17.TabIndex = 66
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Lightbox settings"
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(293, 24)
        Me.Label42.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(78, 19)
        Me.Label42.TabIndex = 64
        Me.Label42.Text = "Image size %"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkUseEazyImageThumbnailGenerator)
        Me.GroupBox5.Controls.Add(Me.chkImageMemoryFlush)
        Me.GroupBox5.Controls.Add(Me.chkRefreshImageThumbnails)
        Me.GroupBox5.Controls.Add(Me.Label62)
        Me.GroupBox5.Controls.Add(Me.cmboDropShadow)
        Me.GroupBox5.Controls.Add(Me.chkBackNavigation)
        Me.GroupBox5.Controls.Add(Me.chkBorderRadius)
        Me.GroupBox5.Controls.Add(Me.chkRetainDetailMaxPic)
        Me.GroupBox5.Controls.Add(Me.chkForcePicDimensions)
        Me.GroupBox5.Controls.Add(Me.chkSortFolders)
        Me.GroupBox5.Controls.Add(Me.chkThumbView)
        Me.GroupBox5.Controls.Add(Me.chkShowPicOptions)
        Me.GroupBox5.Controls.Add(Me.cmboPictureSort)
        Me.GroupBox5.Controls.Add(Me.Label41)
        Me.GroupBox5.Controls.Add(Me.cmboPicFavRating)
        Me.GroupBox5.Controls.Add(Me.Label31)
        Me.GroupBox5.Controls.Add(Me.chkSearchPictureMovies)
        Me.GroupBox5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Black
        Me.GroupBox5.Location = New System.Drawing.Point(40, 16)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox5.Size = New System.Drawing.Size(536, 112)
        Me.GroupBox5.TabIndex = 17
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Options"
        '
        'chkUseEazyImageThumbnailGenerator
        '
        Me.chkUseEazyImageThumbnailGenerator.AutoSize = True
        Me.chkUseEazyImageThumbnailGenerator.Checked = True
        Me.chkUseEazyImageThumbnailGenerator.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseEazyImageThumbnailGenerator.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseEazyImageThumbnailGenerator.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseEazyImageThumbnailGenerator.ForeColor = System.Drawing.Color.Black
        Me.chkUseEazyImageThumbnailGenerator.Location = New System.Drawing.Point(296, 72)
        Me.chkUseEazyImageThumbnailGenerator.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseEazyImageThumbnailGenerator.Name = "chkUseEazyImageThumbnailGenerator"
        Me.chkUseEazyImageThumbnailGenerator.Size = New System.Drawing.Size(199, 18)
        Me.chkUseEazyImageThumbnailGenerator.TabIndex = 117
        Me.chkUseEazyImageThumbnailGenerator.Text = "Enable separate thumbnail generator"
        Me.chkUseEazyImageThumbnailGenerator.UseVisualStyleBackColor = True
        '
        'chkImageMemoryFlush
        '
        Me.chkImageMemoryFlush.AutoSize = True
        Me.chkImageMemoryFlush.Checked = True
        Me.chkImageMemoryFlush.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImageMemoryFlush.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImageMemoryFlush.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImageMemoryFlush.ForeColor = System.Drawing.Color.Black
        Me.chkImageMemoryFlush.Location = New System.Drawing.Point(296, 48)
        Me.chkImageMemoryFlush.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImageMemoryFlush.Name = "chkImageMemoryFlush"
        Me.chkImageMemoryFlush.Size = New System.Drawing.Size(204, 18)
        Me.chkImageMemoryFlush.TabIndex = 116
        Me.chkImageMemoryFlush.Text = "Enable VLI performance optimizations"
        Me.chkImageMemoryFlush.UseVisualStyleBackColor = True
        '
        'Label62
        '
        Me.Label62.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Black
        Me.Label62.Location = New System.Drawing.Point(536, 168)
        Me.Label62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(118, 20)
        Me.Label62.TabIndex = 53
        Me.Label62.Text = "Drop shadow effect"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label62.Visible = False
        '
        'chkBackNavigation
        '
        Me.chkBackNavigation.AutoSize = True
        Me.chkBackNavigation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBackNavigation.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBackNavigation.ForeColor = System.Drawing.Color.Black
        Me.chkBackNavigation.Location = New System.Drawing.Point(536, 200)
        Me.chkBackNavigation.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBackNavigation.Name = "chkBackNavigation"
        Me.chkBackNavigation.Size = New System.Drawing.Size(149, 18)
        Me.chkBackNavigation.TabIndex = 65
        Me.chkBackNavigation.Text = "Show Back navigation link"
        Me.chkBackNavigation.UseVisualStyleBackColor = True
        Me.chkBackNavigation.Visible = False
        '
        'chkBorderRadius
        '
        Me.chkBorderRadius.AutoSize = True
        Me.chkBorderRadius.Checked = True
        Me.chkBorderRadius.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBorderRadius.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBorderRadius.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBorderRadius.ForeColor = System.Drawing.Color.Black
        Me.chkBorderRadius.Location = New System.Drawing.Point(536, 176)
        Me.chkBorderRadius.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBorderRadius.Name = "chkBorderRadius"
        Me.chkBorderRadius.Size = New System.Drawing.Size(216, 18)
        Me.chkBorderRadius.TabIndex = 60
        Me.chkBorderRadius.Text = "Rounded borders on Categories/Folders"
        Me.chkBorderRadius.UseVisualStyleBackColor = True
        Me.chkBorderRadius.Visible = False
        '
        'cmboPictureSort
        '
        Me.cmboPictureSort.FormattingEnabled = True
        Me.cmboPictureSort.Items.AddRange(New Object() {"Filedate", "Filename", "Filesize"})
        Me.cmboPictureSort.Location = New System.Drawing.Point(576, 32)
        Me.cmboPictureSort.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboPictureSort.Name = "cmboPictureSort"
        Me.cmboPictureSort.Size = New System.Drawing.Size(67, 23)
        Me.cmboPictureSort.TabIndex = 46
        Me.cmboPictureSort.Text = "Filename"
        Me.cmboPictureSort.Visible = False
        '
        'Label41
        '
        Me.Label41.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(500, 32)
        Me.Label41.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(102, 20)
        Me.Label41.TabIndex = 45
        Me.Label41.Text = "Image sort"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label41.Visible = False
        '
        'cmboPicFavRating
        '
        Me.cmboPicFavRating.BackColor = System.Drawing.Color.White
        Me.cmboPicFavRating.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboPicFavRating.ForeColor = System.Drawing.Color.Black
        Me.cmboPicFavRating.FormattingEnabled = True
        Me.cmboPicFavRating.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cmboPicFavRating.Location = New System.Drawing.Point(112, 72)
        Me.cmboPicFavRating.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboPicFavRating.Name = "cmboPicFavRating"
        Me.cmboPicFavRating.Size = New System.Drawing.Size(88, 23)
        Me.cmboPicFavRating.TabIndex = 44
        Me.cmboPicFavRating.Text = "3"
        '
        'Label31
        '
        Me.Label31.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(32, 72)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(80, 19)
        Me.Label31.TabIndex = 43
        Me.Label31.Text = "Favorite rating"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkSearchPictureMovies
        '
        Me.chkSearchPictureMovies.AutoSize = True
        Me.chkSearchPictureMovies.Checked = True
        Me.chkSearchPictureMovies.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSearchPictureMovies.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSearchPictureMovies.ForeColor = System.Drawing.Color.Black
        Me.chkSearchPictureMovies.Location = New System.Drawing.Point(496, 152)
        Me.chkSearchPictureMovies.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSearchPictureMovies.Name = "chkSearchPictureMovies"
        Me.chkSearchPictureMovies.Size = New System.Drawing.Size(268, 18)
        Me.chkSearchPictureMovies.TabIndex = 25
        Me.chkSearchPictureMovies.Text = "Display links for any videos found in image folders"
        Me.chkSearchPictureMovies.UseVisualStyleBackColor = True
        Me.chkSearchPictureMovies.Visible = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.chkNoGifAnimations)
        Me.GroupBox10.Controls.Add(Me.chkAnimatedGif)
        Me.GroupBox10.ForeColor = System.Drawing.Color.Black
        Me.GroupBox10.Location = New System.Drawing.Point(40, 296)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(536, 56)
        Me.GroupBox10.TabIndex = 64
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Animated GIF settings"
        '
        'chkNoGifAnimations
        '
        Me.chkNoGifAnimations.AutoSize = True
        Me.chkNoGifAnimations.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkNoGifAnimations.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNoGifAnimations.ForeColor = System.Drawing.Color.Black
        Me.chkNoGifAnimations.Location = New System.Drawing.Point(296, 24)
        Me.chkNoGifAnimations.Margin = New System.Windows.Forms.Padding(2)
        Me.chkNoGifAnimations.Name = "chkNoGifAnimations"
        Me.chkNoGifAnimations.Size = New System.Drawing.Size(144, 18)
        Me.chkNoGifAnimations.TabIndex = 65
        Me.chkNoGifAnimations.Text = "Disable all GIF animations"
        Me.chkNoGifAnimations.UseVisualStyleBackColor = True
        '
        'chkHighQualityThumbs
        '
        Me.chkHighQualityThumbs.AutoSize = True
        Me.chkHighQualityThumbs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHighQualityThumbs.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHighQualityThumbs.ForeColor = System.Drawing.Color.Black
        Me.chkHighQualityThumbs.Location = New System.Drawing.Point(608, 396)
        Me.chkHighQualityThumbs.Margin = New System.Windows.Forms.Padding(2)
        Me.chkHighQualityThumbs.Name = "chkHighQualityThumbs"
        Me.chkHighQualityThumbs.Size = New System.Drawing.Size(134, 18)
        Me.chkHighQualityThumbs.TabIndex = 62
        Me.chkHighQualityThumbs.Text = "High Quality thumbnails"
        Me.chkHighQualityThumbs.UseVisualStyleBackColor = True
        Me.chkHighQualityThumbs.Visible = False
        '
        'cmboNumPicThumbGens
        '
        Me.cmboNumPicThumbGens.BackColor = System.Drawing.Color.White
        Me.cmboNumPicThumbGens.ForeColor = System.Drawing.Color.Black
        Me.cmboNumPicThumbGens.FormattingEnabled = True
        Me.cmboNumPicThumbGens.Items.AddRange(New Object() {"1", "2", "3", "4"})
        Me.cmboNumPicThumbGens.Location = New System.Drawing.Point(760, 360)
        Me.cmboNumPicThumbGens.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboNumPicThumbGens.Name = "cmboNumPicThumbGens"
        Me.cmboNumPicThumbGens.Size = New System.Drawing.Size(67, 23)
        Me.cmboNumPicThumbGens.TabIndex = 62
        Me.cmboNumPicThumbGens.Text = "3"
        Me.cmboNumPicThumbGens.Visible = False
        '
        'cbOptimizePicGUI
        '
        Me.cbOptimizePicGUI.AlwaysShowDropdownMenu = False
        Me.cbOptimizePicGUI.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOptimizePicGUI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOptimizePicGUI.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbOptimizePicGUI.ForeColor = System.Drawing.Color.Black
        Me.cbOptimizePicGUI.LeftPadding = 0
        Me.cbOptimizePicGUI.Location = New System.Drawing.Point(624, 600)
        Me.cbOptimizePicGUI.Margin = New System.Windows.Forms.Padding(2)
        Me.cbOptimizePicGUI.Name = "cbOptimizePicGUI"
        Me.cbOptimizePicGUI.ShowDropdownArrow = False
        Me.cbOptimizePicGUI.Size = New System.Drawing.Size(192, 28)
        Me.cbOptimizePicGUI.TabIndex = 57
        Me.cbOptimizePicGUI.TabStop = False
        Me.cbOptimizePicGUI.Text = "Optimize for UI features"
        Me.cbOptimizePicGUI.UseCustomColors = False
        Me.cbOptimizePicGUI.UseCustomFont = False
        Me.cbOptimizePicGUI.UseCustomTooltip = True
        Me.cbOptimizePicGUI.UseVisualStyleBackColor = True
        Me.cbOptimizePicGUI.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(552, 348)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 20)
        Me.Label1.TabIndex = 61
        Me.Label1.Text = "# of thumbnail generator processes"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'cbOptimizePicPerformance
        '
        Me.cbOptimizePicPerformance.AlwaysShowDropdownMenu = False
        Me.cbOptimizePicPerformance.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOptimizePicPerformance.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOptimizePicPerformance.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbOptimizePicPerformance.ForeColor = System.Drawing.Color.Black
        Me.cbOptimizePicPerformance.LeftPadding = 0
        Me.cbOptimizePicPerformance.Location = New System.Drawing.Point(624, 424)
        Me.cbOptimizePicPerformance.Margin = New System.Windows.Forms.Padding(2)
        Me.cbOptimizePicPerformance.Name = "cbOptimizePicPerformance"
        Me.cbOptimizePicPerformance.ShowDropdownArrow = False
        Me.cbOptimizePicPerformance.Size = New System.Drawing.Size(192, 28)
        Me.cbOptimizePicPerformance.TabIndex = 56
        Me.cbOptimizePicPerformance.TabStop = False
        Me.cbOptimizePicPerformance.Text = "Optimize for performance"
        Me.cbOptimizePicPerformance.UseCustomColors = False
        Me.cbOptimizePicPerformance.UseCustomFont = False
        Me.cbOptimizePicPerformance.UseCustomTooltip = True
        Me.cbOptimizePicPerformance.UseVisualStyleBackColor = True
        Me.cbOptimizePicPerformance.Visible = False
        '
        'TabPage22
        '
        Me.TabPage22.AutoScroll = True
        Me.TabPage22.Controls.Add(Me.GroupBox6)
        Me.TabPage22.Location = New System.Drawing.Point(4, 25)
        Me.TabPage22.Name = "TabPage22"
        Me.TabPage22.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage22.Size = New System.Drawing.Size(841, 642)
        Me.TabPage22.TabIndex = 1
        Me.TabPage22.Text = "Slideshows"
        Me.TabPage22.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.chkSlideshowSingle)
        Me.GroupBox6.Controls.Add(Me.btnSlideShowScreenSaver)
        Me.GroupBox6.Controls.Add(Me.chkSlideshowFade)
        Me.GroupBox6.Controls.Add(Me.cbRenameSlideshow)
        Me.GroupBox6.Controls.Add(Me.cmboSlideShowSpeed1)
        Me.GroupBox6.Controls.Add(Me.chkSlideThumbPick)
        Me.GroupBox6.Controls.Add(Me.chkSlideshowBorder)
        Me.GroupBox6.Controls.Add(Me.cmboSlideShowSpeed)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.cmboSlideshowDisplay)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.cbPlaySlideshow)
        Me.GroupBox6.Controls.Add(Me.cbRemoveSlideshow)
        Me.GroupBox6.Controls.Add(Me.lstSavedSlideShows)
        Me.GroupBox6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox6.ForeColor = System.Drawing.Color.Black
        Me.GroupBox6.Location = New System.Drawing.Point(40, 16)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox6.Size = New System.Drawing.Size(460, 336)
        Me.GroupBox6.TabIndex = 18
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Options"
        '
        'btnSlideShowScreenSaver
        '
        Me.btnSlideShowScreenSaver.AlwaysShowDropdownMenu = False
        Me.btnSlideShowScreenSaver.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSlideShowScreenSaver.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSlideShowScreenSaver.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSlideShowScreenSaver.ForeColor = System.Drawing.Color.Black
        Me.btnSlideShowScreenSaver.LeftPadding = 0
        Me.btnSlideShowScreenSaver.Location = New System.Drawing.Point(252, 128)
        Me.btnSlideShowScreenSaver.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSlideShowScreenSaver.Name = "btnSlideShowScreenSaver"
        Me.btnSlideShowScreenSaver.ShowDropdownArrow = False
        Me.btnSlideShowScreenSaver.Size = New System.Drawing.Size(156, 28)
        Me.btnSlideShowScreenSaver.TabIndex = 48
        Me.btnSlideShowScreenSaver.TabStop = False
        Me.btnSlideShowScreenSaver.Text = "Set as Screensaver"
        Me.btnSlideShowScreenSaver.UseCustomColors = False
        Me.btnSlideShowScreenSaver.UseCustomFont = False
        Me.btnSlideShowScreenSaver.UseCustomTooltip = True
        Me.btnSlideShowScreenSaver.UseVisualStyleBackColor = True
        Me.btnSlideShowScreenSaver.Visible = False
        '
        'chkSlideshowFade
        '
        Me.chkSlideshowFade.AutoSize = True
        Me.chkSlideshowFade.Checked = True
        Me.chkSlideshowFade.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSlideshowFade.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSlideshowFade.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSlideshowFade.ForeColor = System.Drawing.Color.Black
        Me.chkSlideshowFade.Location = New System.Drawing.Point(24, 240)
        Me.chkSlideshowFade.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSlideshowFade.Name = "chkSlideshowFade"
        Me.chkSlideshowFade.Size = New System.Drawing.Size(94, 18)
        Me.chkSlideshowFade.TabIndex = 47
        Me.chkSlideshowFade.Text = "Fade transition"
        Me.chkSlideshowFade.UseVisualStyleBackColor = True
        '
        'cbRenameSlideshow
        '
        Me.cbRenameSlideshow.AlwaysShowDropdownMenu = False
        Me.cbRenameSlideshow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRenameSlideshow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRenameSlideshow.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRenameSlideshow.ForeColor = System.Drawing.Color.Black
        Me.cbRenameSlideshow.LeftPadding = 0
        Me.cbRenameSlideshow.Location = New System.Drawing.Point(252, 20)
        Me.cbRenameSlideshow.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRenameSlideshow.Name = "cbRenameSlideshow"
        Me.cbRenameSlideshow.ShowDropdownArrow = False
        Me.cbRenameSlideshow.Size = New System.Drawing.Size(156, 28)
        Me.cbRenameSlideshow.TabIndex = 46
        Me.cbRenameSlideshow.TabStop = False
        Me.cbRenameSlideshow.Text = "Rename"
        Me.cbRenameSlideshow.UseCustomColors = False
        Me.cbRenameSlideshow.UseCustomFont = False
        Me.cbRenameSlideshow.UseCustomTooltip = True
        Me.cbRenameSlideshow.UseVisualStyleBackColor = True
        '
        'chkSlideshowBorder
        '
        Me.chkSlideshowBorder.AutoSize = True
        Me.chkSlideshowBorder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSlideshowBorder.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSlideshowBorder.ForeColor = System.Drawing.Color.Black
        Me.chkSlideshowBorder.Location = New System.Drawing.Point(24, 272)
        Me.chkSlideshowBorder.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSlideshowBorder.Name = "chkSlideshowBorder"
        Me.chkSlideshowBorder.Size = New System.Drawing.Size(87, 18)
        Me.chkSlideshowBorder.TabIndex = 43
        Me.chkSlideshowBorder.Text = "Show border"
        Me.chkSlideshowBorder.UseVisualStyleBackColor = True
        '
        'cmboSlideShowSpeed
        '
        Me.cmboSlideShowSpeed.DropDownWidth = 250
        Me.cmboSlideShowSpeed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboSlideShowSpeed.FormattingEnabled = True
        Me.cmboSlideShowSpeed.Items.AddRange(New Object() {"Slow", "Medium", "Fast"})
        Me.cmboSlideShowSpeed.Location = New System.Drawing.Point(408, 168)
        Me.cmboSlideShowSpeed.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboSlideShowSpeed.Name = "cmboSlideShowSpeed"
        Me.cmboSlideShowSpeed.Size = New System.Drawing.Size(121, 23)
        Me.cmboSlideShowSpeed.TabIndex = 27
        Me.cmboSlideShowSpeed.Text = "Medium"
        Me.cmboSlideShowSpeed.Visible = False
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(18, 202)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(96, 19)
        Me.Label28.TabIndex = 26
        Me.Label28.Text = "Interval (secs)"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(18, 176)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(96, 19)
        Me.Label27.TabIndex = 24
        Me.Label27.Text = "Display Sequence"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbPlaySlideshow
        '
        Me.cbPlaySlideshow.AlwaysShowDropdownMenu = False
        Me.cbPlaySlideshow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbPlaySlideshow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPlaySlideshow.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPlaySlideshow.ForeColor = System.Drawing.Color.Black
        Me.cbPlaySlideshow.LeftPadding = 0
        Me.cbPlaySlideshow.Location = New System.Drawing.Point(312, 272)
        Me.cbPlaySlideshow.Margin = New System.Windows.Forms.Padding(2)
        Me.cbPlaySlideshow.Name = "cbPlaySlideshow"
        Me.cbPlaySlideshow.ShowDropdownArrow = False
        Me.cbPlaySlideshow.Size = New System.Drawing.Size(92, 24)
        Me.cbPlaySlideshow.TabIndex = 4
        Me.cbPlaySlideshow.TabStop = False
        Me.cbPlaySlideshow.Text = "Play"
        Me.cbPlaySlideshow.UseCustomColors = False
        Me.cbPlaySlideshow.UseCustomFont = False
        Me.cbPlaySlideshow.UseCustomTooltip = True
        Me.cbPlaySlideshow.UseVisualStyleBackColor = True
        Me.cbPlaySlideshow.Visible = False
        '
        'cbRemoveSlideshow
        '
        Me.cbRemoveSlideshow.AlwaysShowDropdownMenu = False
        Me.cbRemoveSlideshow.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRemoveSlideshow.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRemoveSlideshow.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRemoveSlideshow.ForeColor = System.Drawing.Color.Black
        Me.cbRemoveSlideshow.LeftPadding = 0
        Me.cbRemoveSlideshow.Location = New System.Drawing.Point(252, 64)
        Me.cbRemoveSlideshow.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRemoveSlideshow.Name = "cbRemoveSlideshow"
        Me.cbRemoveSlideshow.ShowDropdownArrow = False
        Me.cbRemoveSlideshow.Size = New System.Drawing.Size(156, 28)
        Me.cbRemoveSlideshow.TabIndex = 3
        Me.cbRemoveSlideshow.TabStop = False
        Me.cbRemoveSlideshow.Text = "Delete"
        Me.cbRemoveSlideshow.UseCustomColors = False
        Me.cbRemoveSlideshow.UseCustomFont = False
        Me.cbRemoveSlideshow.UseCustomTooltip = True
        Me.cbRemoveSlideshow.UseVisualStyleBackColor = True
        '
        'lstSavedSlideShows
        '
        Me.lstSavedSlideShows.BackColor = System.Drawing.Color.White
        Me.lstSavedSlideShows.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSavedSlideShows.ForeColor = System.Drawing.Color.Black
        Me.lstSavedSlideShows.FormattingEnabled = True
        Me.lstSavedSlideShows.ItemHeight = 15
        Me.lstSavedSlideShows.Location = New System.Drawing.Point(18, 20)
        Me.lstSavedSlideShows.Margin = New System.Windows.Forms.Padding(2)
        Me.lstSavedSlideShows.Name = "lstSavedSlideShows"
        Me.lstSavedSlideShows.Size = New System.Drawing.Size(223, 139)
        Me.lstSavedSlideShows.TabIndex = 0
        '
        'TabPage8
        '
        Me.TabPage8.AutoScroll = True
        Me.TabPage8.BackColor = System.Drawing.Color.White
        Me.TabPage8.Controls.Add(Me.TabControl3)
        Me.TabPage8.Controls.Add(Me.Label2)
        Me.TabPage8.Controls.Add(Me.cmboImportPreset)
        Me.TabPage8.Location = New System.Drawing.Point(154, 4)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(10, 8, 8, 0)
        Me.TabPage8.Size = New System.Drawing.Size(867, 679)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Tag Settings"
        '
        'TabControl3
        '
        Me.TabControl3.Controls.Add(Me.TabPage12)
        Me.TabControl3.Controls.Add(Me.TabPage13)
        Me.TabControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl3.Location = New System.Drawing.Point(10, 8)
        Me.TabControl3.Name = "TabControl3"
        Me.TabControl3.SelectedIndex = 0
        Me.TabControl3.Size = New System.Drawing.Size(849, 671)
        Me.TabControl3.TabIndex = 47
        '
        'TabPage12
        '
        Me.TabPage12.AutoScroll = True
        Me.TabPage12.BackColor = System.Drawing.Color.White
        Me.TabPage12.Controls.Add(Me.splitContainerTagSettingsMain)
        Me.TabPage12.Controls.Add(Me.Panel29)
        Me.TabPage12.Controls.Add(Me.Panel35)
        Me.TabPage12.Location = New System.Drawing.Point(4, 25)
        Me.TabPage12.Name = "TabPage12"
        Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage12.Size = New System.Drawing.Size(841, 642)
        Me.TabPage12.TabIndex = 0
        Me.TabPage12.Text = "Tags"
        '
        'splitContainerTagSettingsMain
        '
        Me.splitContainerTagSettingsMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerTagSettingsMain.Location = New System.Drawing.Point(3, 56)
        Me.splitContainerTagSettingsMain.Name = "splitContainerTagSettingsMain"
        Me.splitContainerTagSettingsMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitContainerTagSettingsMain.Panel1
        '
        Me.splitContainerTagSettingsMain.Panel1.Controls.Add(Me.groupTagCategories)
        '
        'splitContainerTagSettingsMain.Panel2
        '
        Me.splitContainerTagSettingsMain.Panel2.Controls.Add(Me.groupTagValues)
        Me.splitContainerTagSettingsMain.Size = New System.Drawing.Size(835, 520)
        Me.splitContainerTagSettingsMain.SplitterDistance = 248
        Me.splitContainerTagSettingsMain.TabIndex = 79
        '
        'groupTagCategories
        '
        Me.groupTagCategories.Controls.Add(Me.panelTagCategories)
        Me.groupTagCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupTagCategories.Location = New System.Drawing.Point(0, 0)
        Me.groupTagCategories.Name = "groupTagCategories"
        Me.groupTagCategories.Padding = New System.Windows.Forms.Padding(5, 3, 5, 5)
        Me.groupTagCategories.Size = New System.Drawing.Size(835, 248)
        Me.groupTagCategories.TabIndex = 78
        Me.groupTagCategories.TabStop = False
        Me.groupTagCategories.Text = "Tag categories"
        '
        'panelTagCategories
        '
        Me.panelTagCategories.BackColor = System.Drawing.Color.White
        Me.panelTagCategories.Controls.Add(Me.Panel33)
        Me.panelTagCategories.Controls.Add(Me.Panel32)
        Me.panelTagCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTagCategories.Location = New System.Drawing.Point(5, 17)
        Me.panelTagCategories.Margin = New System.Windows.Forms.Padding(2)
        Me.panelTagCategories.Name = "panelTagCategories"
        Me.panelTagCategories.Size = New System.Drawing.Size(825, 226)
        Me.panelTagCategories.TabIndex = 7
        '
        'Panel33
        '
        Me.Panel33.BackColor = System.Drawing.Color.White
        Me.Panel33.Controls.Add(Me.lstvTagCategories)
        Me.Panel33.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel33.Location = New System.Drawing.Point(0, 0)
        Me.Panel33.Name = "Panel33"
        Me.Panel33.Padding = New System.Windows.Forms.Padding(5, 7, 5, 5)
        Me.Panel33.Size = New System.Drawing.Size(453, 226)
        Me.Panel33.TabIndex = 8
        '
        'lstvTagCategories
        '
        Me.lstvTagCategories.BackColor = System.Drawing.Color.White
        Me.lstvTagCategories.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstvTagCategories.CheckboxIdx = 0
        Me.lstvTagCategories.CheckboxTooltip = ""
        Me.lstvTagCategories.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTagCategory, Me.colVideos, Me.colImages, Me.colCast})
        Me.lstvTagCategories.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvTagCategories.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvTagCategories.ForeColor = System.Drawing.Color.Black
        Me.lstvTagCategories.FullRowSelect = True
        Me.lstvTagCategories.GridLines = True
        Me.lstvTagCategories.HasIcon = False
        Me.lstvTagCategories.HideSelection = False
        Me.lstvTagCategories.IconIdx = 0
        Me.lstvTagCategories.IconSize = 12
        Me.lstvTagCategories.Location = New System.Drawing.Point(5, 7)
        Me.lstvTagCategories.MultiSelect = False
        Me.lstvTagCategories.Name = "lstvTagCategories"
        Me.lstvTagCategories.OwnerDraw = True
        Me.lstvTagCategories.Size = New System.Drawing.Size(443, 214)
        Me.lstvTagCategories.SortDesc = Nothing
        Me.lstvTagCategories.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstvTagCategories.SortKey = Nothing
        Me.lstvTagCategories.TabIndex = 5
        Me.lstvTagCategories.UseCheckboxIcons = False
        Me.lstvTagCategories.UseCompatibleStateImageBehavior = False
        Me.lstvTagCategories.View = System.Windows.Forms.View.Details
        '
        'colTagCategory
        '
        Me.colTagCategory.Text = "Category"
        Me.colTagCategory.Width = 200
        '
        'colVideos
        '
        Me.colVideos.Text = "Assign to videos"
        Me.colVideos.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colVideos.Width = 170
        '
        'colImages
        '
        Me.colImages.Text = "Assign to images"
        Me.colImages.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.colImages.Width = 170
        '
        'colCast
        '
        Me.colCast.Text = "Show as cast"
        Me.colCast.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel32
        '
        Me.Panel32.AutoScroll = True
        Me.Panel32.BackColor = System.Drawing.Color.White
        Me.Panel32.Controls.Add(Me.cbDownloadTagCategoryImages)
        Me.Panel32.Controls.Add(Me.cbImportMovieCategories)
        Me.Panel32.Controls.Add(Me.cbExportTagCategory)
        Me.Panel32.Controls.Add(Me.cbAddMovieTagCategory)
        Me.Panel32.Controls.Add(Me.cbRenameMovieTagCategory)
        Me.Panel32.Controls.Add(Me.cbDeleteMovieTagCategory)
        Me.Panel32.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel32.Location = New System.Drawing.Point(453, 0)
        Me.Panel32.Name = "Panel32"
        Me.Panel32.Size = New System.Drawing.Size(372, 226)
        Me.Panel32.TabIndex = 7
        '
        'cbDownloadTagCategoryImages
        '
        Me.cbDownloadTagCategoryImages.AlwaysShowDropdownMenu = False
        Me.cbDownloadTagCategoryImages.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDownloadTagCategoryImages.Enabled = False
        Me.cbDownloadTagCategoryImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDownloadTagCategoryImages.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDownloadTagCategoryImages.LeftPadding = 0
        Me.cbDownloadTagCategoryImages.Location = New System.Drawing.Point(14, 168)
        Me.cbDownloadTagCategoryImages.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDownloadTagCategoryImages.Name = "cbDownloadTagCategoryImages"
        Me.cbDownloadTagCategoryImages.ShowDropdownArrow = False
        Me.cbDownloadTagCategoryImages.Size = New System.Drawing.Size(160, 28)
        Me.cbDownloadTagCategoryImages.TabIndex = 13
        Me.cbDownloadTagCategoryImages.TabStop = False
        Me.cbDownloadTagCategoryImages.Text = "Download cast images"
        Me.cbDownloadTagCategoryImages.UseCustomColors = False
        Me.cbDownloadTagCategoryImages.UseCustomFont = False
        Me.cbDownloadTagCategoryImages.UseCustomTooltip = True
        Me.cbDownloadTagCategoryImages.UseVisualStyleBackColor = True
        '
        'cbAddMovieTagCategory
        '
        Me.cbAddMovieTagCategory.AlwaysShowDropdownMenu = False
        Me.cbAddMovieTagCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddMovieTagCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddMovieTagCategory.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddMovieTagCategory.LeftPadding = 0
        Me.cbAddMovieTagCategory.Location = New System.Drawing.Point(14, 8)
        Me.cbAddMovieTagCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAddMovieTagCategory.Name = "cbAddMovieTagCategory"
        Me.cbAddMovieTagCategory.ShowDropdownArrow = False
        Me.cbAddMovieTagCategory.Size = New System.Drawing.Size(160, 28)
        Me.cbAddMovieTagCategory.TabIndex = 1
        Me.cbAddMovieTagCategory.TabStop = False
        Me.cbAddMovieTagCategory.Text = "Add category"
        Me.cbAddMovieTagCategory.UseCustomColors = False
        Me.cbAddMovieTagCategory.UseCustomFont = False
        Me.cbAddMovieTagCategory.UseCustomTooltip = True
        Me.cbAddMovieTagCategory.UseVisualStyleBackColor = True
        '
        'cbRenameMovieTagCategory
        '
        Me.cbRenameMovieTagCategory.AlwaysShowDropdownMenu = False
        Me.cbRenameMovieTagCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRenameMovieTagCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRenameMovieTagCategory.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRenameMovieTagCategory.LeftPadding = 0
        Me.cbRenameMovieTagCategory.Location = New System.Drawing.Point(14, 104)
        Me.cbRenameMovieTagCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRenameMovieTagCategory.Name = "cbRenameMovieTagCategory"
        Me.cbRenameMovieTagCategory.ShowDropdownArrow = False
        Me.cbRenameMovieTagCategory.Size = New System.Drawing.Size(160, 28)
        Me.cbRenameMovieTagCategory.TabIndex = 6
        Me.cbRenameMovieTagCategory.TabStop = False
        Me.cbRenameMovieTagCategory.Text = "Rename category"
        Me.cbRenameMovieTagCategory.UseCustomColors = False
        Me.cbRenameMovieTagCategory.UseCustomFont = False
        Me.cbRenameMovieTagCategory.UseCustomTooltip = True
        Me.cbRenameMovieTagCategory.UseVisualStyleBackColor = True
        '
        'cbDeleteMovieTagCategory
        '
        Me.cbDeleteMovieTagCategory.AlwaysShowDropdownMenu = False
        Me.cbDeleteMovieTagCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteMovieTagCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteMovieTagCategory.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteMovieTagCategory.LeftPadding = 0
        Me.cbDeleteMovieTagCategory.Location = New System.Drawing.Point(14, 57)
        Me.cbDeleteMovieTagCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteMovieTagCategory.Name = "cbDeleteMovieTagCategory"
        Me.cbDeleteMovieTagCategory.ShowDropdownArrow = False
        Me.cbDeleteMovieTagCategory.Size = New System.Drawing.Size(160, 28)
        Me.cbDeleteMovieTagCategory.TabIndex = 2
        Me.cbDeleteMovieTagCategory.TabStop = False
        Me.cbDeleteMovieTagCategory.Text = "Delete category"
        Me.cbDeleteMovieTagCategory.UseCustomColors = False
        Me.cbDeleteMovieTagCategory.UseCustomFont = False
        Me.cbDeleteMovieTagCategory.UseCustomTooltip = True
        Me.cbDeleteMovieTagCategory.UseVisualStyleBackColor = True
        '
        'groupTagValues
        '
        Me.groupTagValues.Controls.Add(Me.panelTagValues)
        Me.groupTagValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.groupTagValues.Location = New System.Drawing.Point(0, 0)
        Me.groupTagValues.Name = "groupTagValues"
        Me.groupTagValues.Padding = New System.Windows.Forms.Padding(5, 3, 5, 5)
        Me.groupTagValues.Size = New System.Drawing.Size(835, 268)
        Me.groupTagValues.TabIndex = 79
        Me.groupTagValues.TabStop = False
        Me.groupTagValues.Text = "Tag values"
        '
        'panelTagValues
        '
        Me.panelTagValues.BackColor = System.Drawing.Color.White
        Me.panelTagValues.Controls.Add(Me.Panel34)
        Me.panelTagValues.Controls.Add(Me.Panel30)
        Me.panelTagValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelTagValues.Location = New System.Drawing.Point(5, 17)
        Me.panelTagValues.Margin = New System.Windows.Forms.Padding(2)
        Me.panelTagValues.Name = "panelTagValues"
        Me.panelTagValues.Size = New System.Drawing.Size(825, 246)
        Me.panelTagValues.TabIndex = 10
        '
        'Panel34
        '
        Me.Panel34.BackColor = System.Drawing.Color.White
        Me.Panel34.Controls.Add(Me.lstMovieTagValues)
        Me.Panel34.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel34.Location = New System.Drawing.Point(0, 0)
        Me.Panel34.Name = "Panel34"
        Me.Panel34.Padding = New System.Windows.Forms.Padding(5, 7, 5, 5)
        Me.Panel34.Size = New System.Drawing.Size(452, 246)
        Me.Panel34.TabIndex = 6
        '
        'lstMovieTagValues
        '
        Me.lstMovieTagValues.BackColor = System.Drawing.Color.White
        Me.lstMovieTagValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstMovieTagValues.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstMovieTagValues.ForeColor = System.Drawing.Color.Black
        Me.lstMovieTagValues.FormattingEnabled = True
        Me.lstMovieTagValues.ItemHeight = 15
        Me.lstMovieTagValues.Location = New System.Drawing.Point(5, 7)
        Me.lstMovieTagValues.Margin = New System.Windows.Forms.Padding(2)
        Me.lstMovieTagValues.Name = "lstMovieTagValues"
        Me.lstMovieTagValues.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstMovieTagValues.Size = New System.Drawing.Size(442, 234)
        Me.lstMovieTagValues.Sorted = True
        Me.lstMovieTagValues.TabIndex = 3
        '
        'Panel30
        '
        Me.Panel30.AutoScroll = True
        Me.Panel30.BackColor = System.Drawing.Color.White
        Me.Panel30.Controls.Add(Me.picTagImage)
        Me.Panel30.Controls.Add(Me.cbAddTagImage)
        Me.Panel30.Controls.Add(Me.cbMoveTagToCategory)
        Me.Panel30.Controls.Add(Me.cbAddMovieTagValue)
        Me.Panel30.Controls.Add(Me.cbRenameMovieTagValue)
        Me.Panel30.Controls.Add(Me.cbDeleteMovieTagValue)
        Me.Panel30.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel30.Location = New System.Drawing.Point(452, 0)
        Me.Panel30.Name = "Panel30"
        Me.Panel30.Size = New System.Drawing.Size(373, 246)
        Me.Panel30.TabIndex = 5
        '
        'picTagImage
        '
        Me.picTagImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picTagImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.picTagImage.Location = New System.Drawing.Point(198, 48)
        Me.picTagImage.Name = "picTagImage"
        Me.picTagImage.Size = New System.Drawing.Size(160, 132)
        Me.picTagImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picTagImage.TabIndex = 7
        Me.picTagImage.TabStop = False
        '
        'cbAddMovieTagValue
        '
        Me.cbAddMovieTagValue.AlwaysShowDropdownMenu = False
        Me.cbAddMovieTagValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddMovieTagValue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddMovieTagValue.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddMovieTagValue.LeftPadding = 0
        Me.cbAddMovieTagValue.Location = New System.Drawing.Point(14, 8)
        Me.cbAddMovieTagValue.Margin = New System.Windows.Forms.Padding(2)
    End Sub

End Class
