Partial Class frmSettings
    Inherits MyMediaViewer.EZFPManagedContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeVideoImageOptionControls()

        '
        'nhkBackwardLarge
        '
        Me.nhkBackwardLarge.Name = "nhkBackwardLarge"
        Me.nhkBackwardLarge.Size = New System.Drawing.Size(56, 21)
        Me.nhkBackwardLarge.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.nhkBackwardLarge, "seconds")
        Me.nhkBackwardLarge.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'nhkBackwardSmall
        '
        Me.nhkBackwardSmall.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nhkBackwardSmall.Location = New System.Drawing.Point(504, 24)
        Me.nhkBackwardSmall.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nhkBackwardSmall.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nhkBackwardSmall.Name = "nhkBackwardSmall"
        Me.nhkBackwardSmall.Size = New System.Drawing.Size(56, 21)
        Me.nhkBackwardSmall.TabIndex = 64
        Me.ToolTip1.SetToolTip(Me.nhkBackwardSmall, "seconds")
        Me.nhkBackwardSmall.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'nhkForwardLarge
        '
        Me.nhkForwardLarge.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nhkForwardLarge.Location = New System.Drawing.Point(504, 120)
        Me.nhkForwardLarge.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nhkForwardLarge.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nhkForwardLarge.Name = "nhkForwardLarge"
        Me.nhkForwardLarge.Size = New System.Drawing.Size(56, 21)
        Me.nhkForwardLarge.TabIndex = 61
        Me.ToolTip1.SetToolTip(Me.nhkForwardLarge, "seconds")
        Me.nhkForwardLarge.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'nhkForwardSmall
        '
        Me.nhkForwardSmall.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nhkForwardSmall.Location = New System.Drawing.Point(504, 56)
        Me.nhkForwardSmall.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nhkForwardSmall.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nhkForwardSmall.Name = "nhkForwardSmall"
        Me.nhkForwardSmall.Size = New System.Drawing.Size(56, 21)
        Me.nhkForwardSmall.TabIndex = 58
        Me.ToolTip1.SetToolTip(Me.nhkForwardSmall, "seconds")
        Me.nhkForwardSmall.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'chkVideoPreview
        '
        Me.chkVideoPreview.AutoSize = True
        Me.chkVideoPreview.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoPreview.ForeColor = System.Drawing.Color.Black
        Me.chkVideoPreview.Location = New System.Drawing.Point(759, 399)
        Me.chkVideoPreview.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoPreview.Name = "chkVideoPreview"
        Me.chkVideoPreview.Size = New System.Drawing.Size(175, 18)
        Me.chkVideoPreview.TabIndex = 52
        Me.chkVideoPreview.Text = "Show video thumbnail preview"
        Me.ToolTip1.SetToolTip(Me.chkVideoPreview, "* This is experimental functionality and may have issues *" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Show video thumbnail preview in the EZFP player when hovering over t" & _
        "imeline." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you have problems with videos not playing, disable this.")
        Me.chkVideoPreview.UseVisualStyleBackColor = True
        Me.chkVideoPreview.Visible = False
        '
        'chkHoverThumbnailsDelay
        '
        Me.chkHoverThumbnailsDelay.AutoSize = True
        Me.chkHoverThumbnailsDelay.Checked = True
        Me.chkHoverThumbnailsDelay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHoverThumbnailsDelay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHoverThumbnailsDelay.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHoverThumbnailsDelay.ForeColor = System.Drawing.Color.Black
        Me.chkHoverThumbnailsDelay.Location = New System.Drawing.Point(32, 232)
        Me.chkHoverThumbnailsDelay.Margin = New System.Windows.Forms.Padding(2)
        Me.chkHoverThumbnailsDelay.Name = "chkHoverThumbnailsDelay"
        Me.chkHoverThumbnailsDelay.Size = New System.Drawing.Size(146, 18)
        Me.chkHoverThumbnailsDelay.TabIndex = 118
        Me.chkHoverThumbnailsDelay.Text = "Delay preview until hover"
        Me.ToolTip1.SetToolTip(Me.chkHoverThumbnailsDelay, "Delay showing preview until you hover over a video. Turn OFF to show immediately")
        Me.chkHoverThumbnailsDelay.UseVisualStyleBackColor = True
        '
        'rbHoverPreview2
        '
        Me.rbHoverPreview2.AutoSize = True
        Me.rbHoverPreview2.Checked = True
        Me.rbHoverPreview2.Location = New System.Drawing.Point(32, 80)
        Me.rbHoverPreview2.Name = "rbHoverPreview2"
        Me.rbHoverPreview2.Size = New System.Drawing.Size(154, 19)
        Me.rbHoverPreview2.TabIndex = 112
        Me.rbHoverPreview2.TabStop = True
        Me.rbHoverPreview2.Tag = "2"
        Me.rbHoverPreview2.Text = "Static position preview"
        Me.ToolTip1.SetToolTip(Me.rbHoverPreview2, "Thumbnails are generated from specific positions in the video")
        Me.rbHoverPreview2.UseVisualStyleBackColor = True
        Me.rbHoverPreview2.Visible = False
        '
        'rbHoverPreview1
        '
        Me.rbHoverPreview1.AutoSize = True
        Me.rbHoverPreview1.Location = New System.Drawing.Point(32, 56)
        Me.rbHoverPreview1.Name = "rbHoverPreview1"
        Me.rbHoverPreview1.Size = New System.Drawing.Size(190, 19)
        Me.rbHoverPreview1.TabIndex = 111
        Me.rbHoverPreview1.Tag = "1"
        Me.rbHoverPreview1.Text = "Randomly generated preview"
        Me.ToolTip1.SetToolTip(Me.rbHoverPreview1, "Thumbnails are generated dynamically at random positions in the video")
        Me.rbHoverPreview1.UseVisualStyleBackColor = True
        Me.rbHoverPreview1.Visible = False
        '
        'cmboVideoScrollReset
        '
        Me.cmboVideoScrollReset.BackColor = System.Drawing.Color.White
        Me.cmboVideoScrollReset.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboVideoScrollReset.ForeColor = System.Drawing.Color.Black
        Me.cmboVideoScrollReset.FormattingEnabled = True
        Me.cmboVideoScrollReset.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20"})
        Me.cmboVideoScrollReset.Location = New System.Drawing.Point(784, 283)
        Me.cmboVideoScrollReset.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboVideoScrollReset.Name = "cmboVideoScrollReset"
        Me.cmboVideoScrollReset.Size = New System.Drawing.Size(40, 23)
        Me.cmboVideoScrollReset.TabIndex = 115
        Me.cmboVideoScrollReset.Text = "0"
        Me.ToolTip1.SetToolTip(Me.cmboVideoScrollReset, "Infinite scrolling will reset after this many pages" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0 = never reset")
        Me.cmboVideoScrollReset.Visible = False
        '
        'chkVideoThumbnailMaxSize
        '
        Me.chkVideoThumbnailMaxSize.AutoSize = True
        Me.chkVideoThumbnailMaxSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVideoThumbnailMaxSize.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoThumbnailMaxSize.ForeColor = System.Drawing.Color.Black
        Me.chkVideoThumbnailMaxSize.Location = New System.Drawing.Point(296, 155)
        Me.chkVideoThumbnailMaxSize.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoThumbnailMaxSize.Name = "chkVideoThumbnailMaxSize"
        Me.chkVideoThumbnailMaxSize.Size = New System.Drawing.Size(217, 18)
        Me.chkVideoThumbnailMaxSize.TabIndex = 73
        Me.chkVideoThumbnailMaxSize.Text = "Showing thumbnail - keep original resize"
        Me.ToolTip1.SetToolTip(Me.chkVideoThumbnailMaxSize, "When showing the video thumbnail, keep its original size")
        Me.chkVideoThumbnailMaxSize.UseVisualStyleBackColor = True
        Me.chkVideoThumbnailMaxSize.Visible = False
        '
        'chkHighlightVideoNotFound
        '
        Me.chkHighlightVideoNotFound.AutoSize = True
        Me.chkHighlightVideoNotFound.Checked = True
        Me.chkHighlightVideoNotFound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkHighlightVideoNotFound.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHighlightVideoNotFound.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHighlightVideoNotFound.ForeColor = System.Drawing.Color.Black
        Me.chkHighlightVideoNotFound.Location = New System.Drawing.Point(32, 100)
        Me.chkHighlightVideoNotFound.Margin = New System.Windows.Forms.Padding(2)
        Me.chkHighlightVideoNotFound.Name = "chkHighlightVideoNotFound"
        Me.chkHighlightVideoNotFound.Size = New System.Drawing.Size(178, 18)
        Me.chkHighlightVideoNotFound.TabIndex = 113
        Me.chkHighlightVideoNotFound.Text = "Highlight videos when not found"
        Me.ToolTip1.SetToolTip(Me.chkHighlightVideoNotFound, "Displays an overlay when the video cannot be found")
        Me.chkHighlightVideoNotFound.UseVisualStyleBackColor = True
        '
        'chkDisplayVideoTitle
        '
        Me.chkDisplayVideoTitle.AutoSize = True
        Me.chkDisplayVideoTitle.Checked = True
        Me.chkDisplayVideoTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayVideoTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayVideoTitle.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayVideoTitle.ForeColor = System.Drawing.Color.Black
        Me.chkDisplayVideoTitle.Location = New System.Drawing.Point(32, 128)
        Me.chkDisplayVideoTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDisplayVideoTitle.Name = "chkDisplayVideoTitle"
        Me.chkDisplayVideoTitle.Size = New System.Drawing.Size(182, 18)
        Me.chkDisplayVideoTitle.TabIndex = 74
        Me.chkDisplayVideoTitle.Text = "Show custom title in main display"
        Me.ToolTip1.SetToolTip(Me.chkDisplayVideoTitle, "Show the custom title instead of the filename in the main display if it exists")
        Me.chkDisplayVideoTitle.UseVisualStyleBackColor = True
        '
        'chkMoviesPageDivider
        '
        Me.chkMoviesPageDivider.AutoSize = True
        Me.chkMoviesPageDivider.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMoviesPageDivider.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMoviesPageDivider.ForeColor = System.Drawing.Color.Black
        Me.chkMoviesPageDivider.Location = New System.Drawing.Point(736, 464)
        Me.chkMoviesPageDivider.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMoviesPageDivider.Name = "chkMoviesPageDivider"
        Me.chkMoviesPageDivider.Size = New System.Drawing.Size(144, 18)
        Me.chkMoviesPageDivider.TabIndex = 72
        Me.chkMoviesPageDivider.Text = "Display page # separator"
        Me.ToolTip1.SetToolTip(Me.chkMoviesPageDivider, "Display page number separator when scrolling down. Doesn't apply to dynamic layou" & _
        "t.")
        Me.chkMoviesPageDivider.UseVisualStyleBackColor = True
        Me.chkMoviesPageDivider.Visible = False
        '
        'chkHoverMovieListThumbnail
        '
        Me.chkHoverMovieListThumbnail.AutoSize = True
        Me.chkHoverMovieListThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHoverMovieListThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHoverMovieListThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkHoverMovieListThumbnail.Location = New System.Drawing.Point(568, 136)
        Me.chkHoverMovieListThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkHoverMovieListThumbnail.Name = "chkHoverMovieListThumbnail"
        Me.chkHoverMovieListThumbnail.Size = New System.Drawing.Size(197, 18)
        Me.chkHoverMovieListThumbnail.TabIndex = 69
        Me.chkHoverMovieListThumbnail.Text = "Show thumbnail on list mouse hover"
        Me.ToolTip1.SetToolTip(Me.chkHoverMovieListThumbnail, "Show video thumbnail when hovering over list")
        Me.chkHoverMovieListThumbnail.UseVisualStyleBackColor = True
        Me.chkHoverMovieListThumbnail.Visible = False
        '
        'txtRecentlyWatchedDays
        '
        Me.txtRecentlyWatchedDays.BackColor = System.Drawing.Color.White
        Me.txtRecentlyWatchedDays.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRecentlyWatchedDays.ForeColor = System.Drawing.Color.Black
        Me.txtRecentlyWatchedDays.Location = New System.Drawing.Point(137, 60)
        Me.txtRecentlyWatchedDays.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRecentlyWatchedDays.Name = "txtRecentlyWatchedDays"
        Me.txtRecentlyWatchedDays.Size = New System.Drawing.Size(96, 21)
        Me.txtRecentlyWatchedDays.TabIndex = 68
        Me.txtRecentlyWatchedDays.Text = "7"
        Me.txtRecentlyWatchedDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtRecentlyWatchedDays, "# of days back to search")
        '
        'chkVidContScroll
        '
        Me.chkVidContScroll.AutoSize = True
        Me.chkVidContScroll.Checked = True
        Me.chkVidContScroll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVidContScroll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVidContScroll.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVidContScroll.ForeColor = System.Drawing.Color.Black
        Me.chkVidContScroll.Location = New System.Drawing.Point(600, 288)
        Me.chkVidContScroll.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVidContScroll.Name = "chkVidContScroll"
        Me.chkVidContScroll.Size = New System.Drawing.Size(97, 18)
        Me.chkVidContScroll.TabIndex = 36
        Me.chkVidContScroll.Text = "Infinite scrolling"
        Me.ToolTip1.SetToolTip(Me.chkVidContScroll, "Scrolling down allows for infinite appending of pages")
        Me.chkVidContScroll.UseVisualStyleBackColor = True
        Me.chkVidContScroll.Visible = False
        '
        'txtThumbName
        '
        Me.txtThumbName.BackColor = System.Drawing.Color.White
        Me.txtThumbName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThumbName.ForeColor = System.Drawing.Color.Black
        Me.txtThumbName.Location = New System.Drawing.Point(184, 23)
        Me.txtThumbName.Margin = New System.Windows.Forms.Padding(2)
        Me.txtThumbName.Name = "txtThumbName"
        Me.txtThumbName.Size = New System.Drawing.Size(232, 21)
        Me.txtThumbName.TabIndex = 30
        Me.txtThumbName.Text = "[moviename][ext]_thumbs*"
        Me.ToolTip1.SetToolTip(Me.txtThumbName, "Default = [moviename][ext]_thumbs*" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[moviename] = movie name" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[ext] = movie" & _
        " extension" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "[movieid] = unique movie id")
        '
        'txtThumbFont
        '
        Me.txtThumbFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtThumbFont.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtThumbFont.ForeColor = System.Drawing.Color.Black
        Me.txtThumbFont.Location = New System.Drawing.Point(272, 136)
        Me.txtThumbFont.Margin = New System.Windows.Forms.Padding(2)
        Me.txtThumbFont.Name = "txtThumbFont"
        Me.txtThumbFont.ReadOnly = True
        Me.txtThumbFont.Size = New System.Drawing.Size(176, 21)
        Me.txtThumbFont.TabIndex = 61
        Me.txtThumbFont.Text = "Arial 9pt"
        Me.ToolTip1.SetToolTip(Me.txtThumbFont, "Thumbnail font")
        '
        'txtTimestampFont
        '
        Me.txtTimestampFont.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtTimestampFont.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtTimestampFont.ForeColor = System.Drawing.Color.Black
        Me.txtTimestampFont.Location = New System.Drawing.Point(272, 165)
        Me.txtTimestampFont.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTimestampFont.Name = "txtTimestampFont"
        Me.txtTimestampFont.ReadOnly = True
        Me.txtTimestampFont.Size = New System.Drawing.Size(176, 21)
        Me.txtTimestampFont.TabIndex = 64
        Me.txtTimestampFont.Text = "Arial 11pt"
        Me.ToolTip1.SetToolTip(Me.txtTimestampFont, "Timestamp font")
        '
        'txtThumbFont1
        '
        Me.txtThumbFont1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtThumbFont1.Location = New System.Drawing.Point(448, 88)
        Me.txtThumbFont1.Margin = New System.Windows.Forms.Padding(2)
        Me.txtThumbFont1.MaximumSize = New System.Drawing.Size(104, 21)
        Me.txtThumbFont1.MinimumSize = New System.Drawing.Size(104, 21)
        Me.txtThumbFont1.Name = "txtThumbFont1"
        Me.txtThumbFont1.ReadOnly = True
        Me.txtThumbFont1.Size = New System.Drawing.Size(104, 21)
        Me.txtThumbFont1.TabIndex = 66
        Me.txtThumbFont1.Text = "Arial 9pt"
        Me.ToolTip1.SetToolTip(Me.txtThumbFont1, "Thumbnail font")
        Me.txtThumbFont1.Visible = False
        '
        'txtVideoThumbBorderWidth
        '
        Me.txtVideoThumbBorderWidth.BackColor = System.Drawing.Color.White
        Me.txtVideoThumbBorderWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVideoThumbBorderWidth.ForeColor = System.Drawing.Color.Black
        Me.txtVideoThumbBorderWidth.Location = New System.Drawing.Point(384, 23)
        Me.txtVideoThumbBorderWidth.Name = "txtVideoThumbBorderWidth"
        Me.txtVideoThumbBorderWidth.Size = New System.Drawing.Size(54, 21)
        Me.txtVideoThumbBorderWidth.TabIndex = 76
        Me.txtVideoThumbBorderWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtVideoThumbBorderWidth, "border between scenes (0 = no border)")
        Me.txtVideoThumbBorderWidth.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'txtTimestampFont1
        '
        Me.txtTimestampFont1.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtTimestampFont1.Location = New System.Drawing.Point(448, 40)
        Me.txtTimestampFont1.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTimestampFont1.MaximumSize = New System.Drawing.Size(104, 21)
        Me.txtTimestampFont1.MinimumSize = New System.Drawing.Size(104, 21)
        Me.txtTimestampFont1.Name = "txtTimestampFont1"
        Me.txtTimestampFont1.ReadOnly = True
        Me.txtTimestampFont1.Size = New System.Drawing.Size(104, 21)
        Me.txtTimestampFont1.TabIndex = 67
        Me.txtTimestampFont1.Text = "Arial 11pt"
        Me.ToolTip1.SetToolTip(Me.txtTimestampFont1, "Timestamp font")
        Me.txtTimestampFont1.Visible = False
        '
        'txtVidThumbHeight
        '
        Me.txtVidThumbHeight.BackColor = System.Drawing.Color.White
        Me.txtVidThumbHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbHeight.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbHeight.Increment = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtVidThumbHeight.Location = New System.Drawing.Point(256, 48)
        Me.txtVidThumbHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtVidThumbHeight.Minimum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.txtVidThumbHeight.Name = "txtVidThumbHeight"
        Me.txtVidThumbHeight.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbHeight.TabIndex = 75
        Me.txtVidThumbHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtVidThumbHeight, "recommended: 720 for hi-def, 360 for low")
        Me.txtVidThumbHeight.Value = New Decimal(New Integer() {720, 0, 0, 0})
        '
        'chkDisplayThumbHeader
        '
        Me.chkDisplayThumbHeader.AutoSize = True
        Me.chkDisplayThumbHeader.Checked = True
        Me.chkDisplayThumbHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayThumbHeader.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayThumbHeader.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayThumbHeader.ForeColor = System.Drawing.Color.Black
        Me.chkDisplayThumbHeader.Location = New System.Drawing.Point(37, 136)
        Me.chkDisplayThumbHeader.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDisplayThumbHeader.Name = "chkDisplayThumbHeader"
        Me.chkDisplayThumbHeader.Size = New System.Drawing.Size(223, 18)
        Me.chkDisplayThumbHeader.TabIndex = 71
        Me.chkDisplayThumbHeader.Text = "Show header info (filename, size, bitrate)"
        Me.chkDisplayThumbHeader.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.chkDisplayThumbHeader, "Toggle off for no header")
        Me.chkDisplayThumbHeader.UseVisualStyleBackColor = True
        '
        'txtVidThumbWidth
        '
        Me.txtVidThumbWidth.BackColor = System.Drawing.Color.White
        Me.txtVidThumbWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbWidth.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbWidth.Increment = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtVidThumbWidth.Location = New System.Drawing.Point(136, 48)
        Me.txtVidThumbWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtVidThumbWidth.Minimum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.txtVidThumbWidth.Name = "txtVidThumbWidth"
        Me.txtVidThumbWidth.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbWidth.TabIndex = 74
        Me.txtVidThumbWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtVidThumbWidth, "recommended: 1280 for hi-def, 720 for low")
        Me.txtVidThumbWidth.Value = New Decimal(New Integer() {1280, 0, 0, 0})
        '
        'chkUseThumbSpawnProcess
        '
        Me.chkUseThumbSpawnProcess.AutoSize = True
        Me.chkUseThumbSpawnProcess.Checked = True
        Me.chkUseThumbSpawnProcess.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseThumbSpawnProcess.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseThumbSpawnProcess.ForeColor = System.Drawing.Color.Black
        Me.chkUseThumbSpawnProcess.Location = New System.Drawing.Point(56, 248)
        Me.chkUseThumbSpawnProcess.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseThumbSpawnProcess.Name = "chkUseThumbSpawnProcess"
        Me.chkUseThumbSpawnProcess.Size = New System.Drawing.Size(182, 18)
        Me.chkUseThumbSpawnProcess.TabIndex = 59
        Me.chkUseThumbSpawnProcess.Text = "Use separate thumbnail process"
        Me.ToolTip1.SetToolTip(Me.chkUseThumbSpawnProcess, "If you have performance issues making thumbnails, enable this")
        Me.chkUseThumbSpawnProcess.UseVisualStyleBackColor = True
        Me.chkUseThumbSpawnProcess.Visible = False
        '
        'chkMouseOverPreview
        '
        Me.chkMouseOverPreview.AutoSize = True
        Me.chkMouseOverPreview.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMouseOverPreview.ForeColor = System.Drawing.Color.Black
        Me.chkMouseOverPreview.Location = New System.Drawing.Point(72, 280)
        Me.chkMouseOverPreview.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMouseOverPreview.Name = "chkMouseOverPreview"
        Me.chkMouseOverPreview.Size = New System.Drawing.Size(214, 18)
        Me.chkMouseOverPreview.TabIndex = 47
        Me.chkMouseOverPreview.Text = "Enable thumbnail mouse over animation"
        Me.ToolTip1.SetToolTip(Me.chkMouseOverPreview, "Will play a preview animation on the page when you mouse over the thumbnail")
        Me.chkMouseOverPreview.UseVisualStyleBackColor = True
        Me.chkMouseOverPreview.Visible = False
        '
        'chkUseThumbLogo
        '
        Me.chkUseThumbLogo.AutoSize = True
        Me.chkUseThumbLogo.Checked = True
        Me.chkUseThumbLogo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseThumbLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseThumbLogo.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseThumbLogo.ForeColor = System.Drawing.Color.Black
        Me.chkUseThumbLogo.Location = New System.Drawing.Point(112, 328)
        Me.chkUseThumbLogo.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseThumbLogo.Name = "chkUseThumbLogo"
        Me.chkUseThumbLogo.Size = New System.Drawing.Size(132, 18)
        Me.chkUseThumbLogo.TabIndex = 69
        Me.chkUseThumbLogo.Text = "Show EazyFlixPix logo"
        Me.ToolTip1.SetToolTip(Me.chkUseThumbLogo, "Show EazyFlixPix logo on header")
        Me.chkUseThumbLogo.UseVisualStyleBackColor = True
        Me.chkUseThumbLogo.Visible = False
        '
        'cbClearVCache
        '
        Me.cbClearVCache.AlwaysShowDropdownMenu = False
        Me.cbClearVCache.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClearVCache.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClearVCache.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbClearVCache.ForeColor = System.Drawing.Color.Black
        Me.cbClearVCache.LeftPadding = 0
        Me.cbClearVCache.Location = New System.Drawing.Point(332, 50)
        Me.cbClearVCache.Margin = New System.Windows.Forms.Padding(2)
        Me.cbClearVCache.Name = "cbClearVCache"
        Me.cbClearVCache.ShowDropdownArrow = False
        Me.cbClearVCache.Size = New System.Drawing.Size(152, 29)
        Me.cbClearVCache.TabIndex = 104
        Me.cbClearVCache.TabStop = False
        Me.cbClearVCache.Text = "Clear thumbnail cache"
        Me.ToolTip1.SetToolTip(Me.cbClearVCache, "Clear video thumbnail cache")
        Me.cbClearVCache.UseCustomColors = False
        Me.cbClearVCache.UseCustomFont = False
        Me.cbClearVCache.UseCustomTooltip = True
        Me.cbClearVCache.UseVisualStyleBackColor = True
        Me.cbClearVCache.Visible = False
        '
        'rbThumbnailGenerator3
        '
        Me.rbThumbnailGenerator3.AutoSize = True
        Me.rbThumbnailGenerator3.Checked = True
        Me.rbThumbnailGenerator3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbThumbnailGenerator3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbThumbnailGenerator3.Location = New System.Drawing.Point(116, 24)
        Me.rbThumbnailGenerator3.Name = "rbThumbnailGenerator3"
        Me.rbThumbnailGenerator3.Size = New System.Drawing.Size(128, 19)
        Me.rbThumbnailGenerator3.TabIndex = 1
        Me.rbThumbnailGenerator3.TabStop = True
        Me.rbThumbnailGenerator3.Tag = "3"
        Me.rbThumbnailGenerator3.Text = "Movie Thumbnailer"
        Me.ToolTip1.SetToolTip(Me.rbThumbnailGenerator3, "If you have Movie Thumbnailer, you can use that as an optional thumbnail generator" & _
        "")
        Me.rbThumbnailGenerator3.UseVisualStyleBackColor = True
        '
        'rbThumbnailGenerator2
        '
        Me.rbThumbnailGenerator2.AutoSize = True
        Me.rbThumbnailGenerator2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbThumbnailGenerator2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbThumbnailGenerator2.Location = New System.Drawing.Point(32, 24)
        Me.rbThumbnailGenerator2.Name = "rbThumbnailGenerator2"
        Me.rbThumbnailGenerator2.Size = New System.Drawing.Size(63, 19)
        Me.rbThumbnailGenerator2.TabIndex = 0
        Me.rbThumbnailGenerator2.Tag = "2"
        Me.rbThumbnailGenerator2.Text = "Default"
        Me.ToolTip1.SetToolTip(Me.rbThumbnailGenerator2, "Use the default EazyFlixPix thumbnail generator")
        Me.rbThumbnailGenerator2.UseVisualStyleBackColor = True
        '
        'chkAutoPlay
        '
        Me.chkAutoPlay.AutoSize = True
        Me.chkAutoPlay.Checked = True
        Me.chkAutoPlay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoPlay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAutoPlay.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoPlay.ForeColor = System.Drawing.Color.Black
        Me.chkAutoPlay.Location = New System.Drawing.Point(312, 22)
        Me.chkAutoPlay.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAutoPlay.Name = "chkAutoPlay"
        Me.chkAutoPlay.Size = New System.Drawing.Size(169, 18)
        Me.chkAutoPlay.TabIndex = 73
        Me.chkAutoPlay.Text = "Auto-play Video Clips/Playlists"
        Me.ToolTip1.SetToolTip(Me.chkAutoPlay, "Only applies when using the EZFP player")
        Me.chkAutoPlay.UseVisualStyleBackColor = True
        '
        'chkBookmarkNamePrompt
        '
        Me.chkBookmarkNamePrompt.AutoSize = True
        Me.chkBookmarkNamePrompt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBookmarkNamePrompt.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBookmarkNamePrompt.ForeColor = System.Drawing.Color.Black
        Me.chkBookmarkNamePrompt.Location = New System.Drawing.Point(40, 41)
        Me.chkBookmarkNamePrompt.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBookmarkNamePrompt.Name = "chkBookmarkNamePrompt"
        Me.chkBookmarkNamePrompt.Size = New System.Drawing.Size(153, 18)
        Me.chkBookmarkNamePrompt.TabIndex = 72
        Me.chkBookmarkNamePrompt.Text = "Never prompt for clip name"
        Me.ToolTip1.SetToolTip(Me.chkBookmarkNamePrompt, "Toggle on to bypass clip name prompt and instead use default naming")
        Me.chkBookmarkNamePrompt.UseVisualStyleBackColor = True
        '
        'chkBookmarkSeek
        '
        Me.chkBookmarkSeek.AutoSize = True
        Me.chkBookmarkSeek.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBookmarkSeek.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBookmarkSeek.ForeColor = System.Drawing.Color.Black
        Me.chkBookmarkSeek.Location = New System.Drawing.Point(440, 512)
        Me.chkBookmarkSeek.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBookmarkSeek.Name = "chkBookmarkSeek"
        Me.chkBookmarkSeek.Size = New System.Drawing.Size(164, 18)
        Me.chkBookmarkSeek.TabIndex = 51
        Me.chkBookmarkSeek.Text = "Always launch new process"
        Me.ToolTip1.SetToolTip(Me.chkBookmarkSeek, "If you have issues playing bookmarks with external players, toggle this ON to pass" & _
        " the start time in the command line")
        Me.chkBookmarkSeek.UseVisualStyleBackColor = True
        Me.chkBookmarkSeek.Visible = False
        '
        'chkBookmarkDetail
        '
        Me.chkBookmarkDetail.AutoSize = True
        Me.chkBookmarkDetail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBookmarkDetail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBookmarkDetail.ForeColor = System.Drawing.Color.Black
        Me.chkBookmarkDetail.Location = New System.Drawing.Point(40, 60)
        Me.chkBookmarkDetail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBookmarkDetail.Name = "chkBookmarkDetail"
        Me.chkBookmarkDetail.Size = New System.Drawing.Size(176, 18)
        Me.chkBookmarkDetail.TabIndex = 50
        Me.chkBookmarkDetail.Text = "Use video thumbnail dimensions"
        Me.ToolTip1.SetToolTip(Me.chkBookmarkDetail, "Toggle on to use the same video thumbnail dimensions for bookmarks." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Toggle off to use lower q" & _
        "uality thumbnails to save space.")
        Me.chkBookmarkDetail.UseVisualStyleBackColor = True
        '
        'chkShowChapters
        '
        Me.chkShowChapters.AutoSize = True
        Me.chkShowChapters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowChapters.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowChapters.ForeColor = System.Drawing.Color.Black
        Me.chkShowChapters.Location = New System.Drawing.Point(40, 22)
        Me.chkShowChapters.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowChapters.Name = "chkShowChapters"
        Me.chkShowChapters.Size = New System.Drawing.Size(244, 18)
        Me.chkShowChapters.TabIndex = 45
        Me.chkShowChapters.Text = "Always switch to video clip view if clips exist"
        Me.ToolTip1.SetToolTip(Me.chkShowChapters, "When playing videos, always show video clip view if clips exist")
        Me.chkShowChapters.UseVisualStyleBackColor = True
        '
        'cmboVidScrollRefresh
        '
        Me.cmboVidScrollRefresh.FormattingEnabled = True
        Me.cmboVidScrollRefresh.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "10", "15", "20", "30", "40", "50"})
        Me.cmboVidScrollRefresh.Location = New System.Drawing.Point(649, 329)
        Me.cmboVidScrollRefresh.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboVidScrollRefresh.Name = "cmboVidScrollRefresh"
        Me.cmboVidScrollRefresh.Size = New System.Drawing.Size(67, 23)
        Me.cmboVidScrollRefresh.TabIndex = 44
        Me.cmboVidScrollRefresh.Text = "10"
        Me.ToolTip1.SetToolTip(Me.cmboVidScrollRefresh, "Infinite scrolling page refresh every X pages, 0 = never")
        Me.cmboVidScrollRefresh.Visible = False
        '
        'chkShowMovieName
        '
        Me.chkShowMovieName.AutoSize = True
        Me.chkShowMovieName.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowMovieName.ForeColor = System.Drawing.Color.Black
        Me.chkShowMovieName.Location = New System.Drawing.Point(635, 273)
        Me.chkShowMovieName.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowMovieName.Name = "chkShowMovieName"
        Me.chkShowMovieName.Size = New System.Drawing.Size(136, 18)
        Me.chkShowMovieName.TabIndex = 41
        Me.chkShowMovieName.Text = "Display full video name"
        Me.ToolTip1.SetToolTip(Me.chkShowMovieName, "Show the entire video name. Toggle off to hide overflow")
        Me.chkShowMovieName.UseVisualStyleBackColor = True
        Me.chkShowMovieName.Visible = False
        '
        'chkToggleMovieListToolbar
        '
        Me.chkToggleMovieListToolbar.AutoSize = True
        Me.chkToggleMovieListToolbar.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkToggleMovieListToolbar.ForeColor = System.Drawing.Color.Black
        Me.chkToggleMovieListToolbar.Location = New System.Drawing.Point(627, 241)
        Me.chkToggleMovieListToolbar.Margin = New System.Windows.Forms.Padding(2)
        Me.chkToggleMovieListToolbar.Name = "chkToggleMovieListToolbar"
        Me.chkToggleMovieListToolbar.Size = New System.Drawing.Size(126, 18)
        Me.chkToggleMovieListToolbar.TabIndex = 42
        Me.chkToggleMovieListToolbar.Text = "Display video toolbar"
        Me.ToolTip1.SetToolTip(Me.chkToggleMovieListToolbar, "Options will still be available in the page header")
        Me.chkToggleMovieListToolbar.UseVisualStyleBackColor = True
        Me.chkToggleMovieListToolbar.Visible = False
        '
        'txtDefaultFolderThumb
        '
        Me.txtDefaultFolderThumb.BackColor = System.Drawing.Color.White
        Me.txtDefaultFolderThumb.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDefaultFolderThumb.ForeColor = System.Drawing.Color.Black
        Me.txtDefaultFolderThumb.Location = New System.Drawing.Point(16, 67)
        Me.txtDefaultFolderThumb.Margin = New System.Windows.Forms.Padding(2)
        Me.txtDefaultFolderThumb.Name = "txtDefaultFolderThumb"
        Me.txtDefaultFolderThumb.Size = New System.Drawing.Size(200, 21)
        Me.txtDefaultFolderThumb.TabIndex = 23
        Me.txtDefaultFolderThumb.Text = "thumb_folder; cover"
        Me.ToolTip1.SetToolTip(Me.txtDefaultFolderThumb, "If this is found, it will be used as the default thumbnail" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Separate multiple filters with a ; semi-co" & _
        "lon")
        '
        'txtPictureFilter
        '
        Me.txtPictureFilter.BackColor = System.Drawing.Color.White
        Me.txtPictureFilter.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPictureFilter.ForeColor = System.Drawing.Color.Black
        Me.txtPictureFilter.Location = New System.Drawing.Point(256, 67)
        Me.txtPictureFilter.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPictureFilter.Name = "txtPictureFilter"
        Me.txtPictureFilter.Size = New System.Drawing.Size(200, 21)
        Me.txtPictureFilter.TabIndex = 21
        Me.txtPictureFilter.Text = "thumb"
        Me.ToolTip1.SetToolTip(Me.txtPictureFilter, "Separate multiple filters with a ; semi-colon")
        '
        'chkAnimatedGifResize
        '
        Me.chkAnimatedGifResize.AutoSize = True
        Me.chkAnimatedGifResize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAnimatedGifResize.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnimatedGifResize.ForeColor = System.Drawing.Color.Black
        Me.chkAnimatedGifResize.Location = New System.Drawing.Point(600, 288)
        Me.chkAnimatedGifResize.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAnimatedGifResize.Name = "chkAnimatedGifResize"
        Me.chkAnimatedGifResize.Size = New System.Drawing.Size(179, 18)
        Me.chkAnimatedGifResize.TabIndex = 64
        Me.chkAnimatedGifResize.Text = "Resize when viewing fullscreen"
        Me.ToolTip1.SetToolTip(Me.chkAnimatedGifResize, "Turn OFF to retain original size")
        Me.chkAnimatedGifResize.UseVisualStyleBackColor = True
        Me.chkAnimatedGifResize.Visible = False
        '
        'chkUseOldFolderView
        '
        Me.chkUseOldFolderView.AutoSize = True
        Me.chkUseOldFolderView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseOldFolderView.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseOldFolderView.ForeColor = System.Drawing.Color.Black
        Me.chkUseOldFolderView.Location = New System.Drawing.Point(568, 328)
        Me.chkUseOldFolderView.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseOldFolderView.Name = "chkUseOldFolderView"
        Me.chkUseOldFolderView.Size = New System.Drawing.Size(148, 18)
        Me.chkUseOldFolderView.TabIndex = 63
        Me.chkUseOldFolderView.Text = "Use old image folder view"
        Me.ToolTip1.SetToolTip(Me.chkUseOldFolderView, "Toggle on to use the old Image folder view...this may go away depending on feedba" & _
        "ck")
        Me.chkUseOldFolderView.UseVisualStyleBackColor = True
        Me.chkUseOldFolderView.Visible = False
        '
        'cmboImageScrollReset
        '
        Me.cmboImageScrollReset.BackColor = System.Drawing.Color.White
        Me.cmboImageScrollReset.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboImageScrollReset.ForeColor = System.Drawing.Color.Black
        Me.cmboImageScrollReset.FormattingEnabled = True
        Me.cmboImageScrollReset.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20"})
        Me.cmboImageScrollReset.Location = New System.Drawing.Point(720, 192)
        Me.cmboImageScrollReset.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboImageScrollReset.Name = "cmboImageScrollReset"
        Me.cmboImageScrollReset.Size = New System.Drawing.Size(40, 23)
        Me.cmboImageScrollReset.TabIndex = 116
        Me.cmboImageScrollReset.Text = "0"
        Me.ToolTip1.SetToolTip(Me.cmboImageScrollReset, "Infinite scrolling will reset after this many pages" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0 = never reset" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.cmboImageScrollReset.Visible = False
        '
        'chkRefreshImageThumbnails
        '
        Me.chkRefreshImageThumbnails.AutoSize = True
        Me.chkRefreshImageThumbnails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkRefreshImageThumbnails.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRefreshImageThumbnails.ForeColor = System.Drawing.Color.Black
        Me.chkRefreshImageThumbnails.Location = New System.Drawing.Point(32, 48)
        Me.chkRefreshImageThumbnails.Margin = New System.Windows.Forms.Padding(2)
        Me.chkRefreshImageThumbnails.Name = "chkRefreshImageThumbnails"
        Me.chkRefreshImageThumbnails.Size = New System.Drawing.Size(178, 18)
        Me.chkRefreshImageThumbnails.TabIndex = 76
        Me.chkRefreshImageThumbnails.Text = "Refresh regenerates thumbnails"
        Me.ToolTip1.SetToolTip(Me.chkRefreshImageThumbnails, "Turn this on to always regenerate image thumbnails when content is refreshed")
        Me.chkRefreshImageThumbnails.UseVisualStyleBackColor = True
        '
        'chkAutoRefreshPictures
        '
        Me.chkAutoRefreshPictures.AutoSize = True
        Me.chkAutoRefreshPictures.Checked = True
        Me.chkAutoRefreshPictures.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoRefreshPictures.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAutoRefreshPictures.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoRefreshPictures.ForeColor = System.Drawing.Color.Black
        Me.chkAutoRefreshPictures.Location = New System.Drawing.Point(288, 488)
        Me.chkAutoRefreshPictures.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAutoRefreshPictures.Name = "chkAutoRefreshPictures"
        Me.chkAutoRefreshPictures.Size = New System.Drawing.Size(190, 18)
        Me.chkAutoRefreshPictures.TabIndex = 75
        Me.chkAutoRefreshPictures.Text = "Auto-refresh if new content found"
        Me.ToolTip1.SetToolTip(Me.chkAutoRefreshPictures, "Disable to be prompted first")
        Me.chkAutoRefreshPictures.UseVisualStyleBackColor = True
        Me.chkAutoRefreshPictures.Visible = False
        '
        'cmboDropShadow
        '
        Me.cmboDropShadow.BackColor = System.Drawing.Color.White
        Me.cmboDropShadow.DropDownWidth = 100
        Me.cmboDropShadow.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboDropShadow.ForeColor = System.Drawing.Color.Black
        Me.cmboDropShadow.FormattingEnabled = True
        Me.cmboDropShadow.Items.AddRange(New Object() {"Multi-folders only", "All folders", "None"})
        Me.cmboDropShadow.Location = New System.Drawing.Point(580, 168)
        Me.cmboDropShadow.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboDropShadow.Name = "cmboDropShadow"
        Me.cmboDropShadow.Size = New System.Drawing.Size(68, 23)
        Me.cmboDropShadow.TabIndex = 54
        Me.cmboDropShadow.Text = "Multi-folders only"
        Me.ToolTip1.SetToolTip(Me.cmboDropShadow, "The color for this effect can be modified in the Color tab. Disabled for IE7 and l" & _
        "ower.")
        Me.cmboDropShadow.Visible = False
        '
        'chkFolderOnlyLastSubfolder
        '
        Me.chkFolderOnlyLastSubfolder.AutoSize = True
        Me.chkFolderOnlyLastSubfolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFolderOnlyLastSubfolder.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFolderOnlyLastSubfolder.ForeColor = System.Drawing.Color.Black
        Me.chkFolderOnlyLastSubfolder.Location = New System.Drawing.Point(592, 121)
        Me.chkFolderOnlyLastSubfolder.Margin = New System.Windows.Forms.Padding(2)
        Me.chkFolderOnlyLastSubfolder.Name = "chkFolderOnlyLastSubfolder"
        Me.chkFolderOnlyLastSubfolder.Size = New System.Drawing.Size(192, 18)
        Me.chkFolderOnlyLastSubfolder.TabIndex = 74
        Me.chkFolderOnlyLastSubfolder.Text = "Folders: Display only last subfolder"
        Me.ToolTip1.SetToolTip(Me.chkFolderOnlyLastSubfolder, "Display only the last subfolder")
        Me.chkFolderOnlyLastSubfolder.UseVisualStyleBackColor = True
        Me.chkFolderOnlyLastSubfolder.Visible = False
        '
        'chkPicturesPageDivider
        '
        Me.chkPicturesPageDivider.AutoSize = True
        Me.chkPicturesPageDivider.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPicturesPageDivider.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPicturesPageDivider.ForeColor = System.Drawing.Color.Black
        Me.chkPicturesPageDivider.Location = New System.Drawing.Point(616, 560)
        Me.chkPicturesPageDivider.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPicturesPageDivider.Name = "chkPicturesPageDivider"
        Me.chkPicturesPageDivider.Size = New System.Drawing.Size(144, 18)
        Me.chkPicturesPageDivider.TabIndex = 73
        Me.chkPicturesPageDivider.Text = "Display page # separator"
        Me.ToolTip1.SetToolTip(Me.chkPicturesPageDivider, "Display page number separator when scrolling down. Doesn't apply to dynamic layou" & _
        "t.")
        Me.chkPicturesPageDivider.UseVisualStyleBackColor = True
        Me.chkPicturesPageDivider.Visible = False
        '
        'nLightBoxImageScale
        '
        Me.nLightBoxImageScale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nLightBoxImageScale.Location = New System.Drawing.Point(376, 24)
        Me.nLightBoxImageScale.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nLightBoxImageScale.Name = "nLightBoxImageScale"
        Me.nLightBoxImageScale.Size = New System.Drawing.Size(72, 21)
        Me.nLightBoxImageScale.TabIndex = 65
        Me.nLightBoxImageScale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.nLightBoxImageScale, "Image size within viewport")
        Me.nLightBoxImageScale.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'chkScaleLightbox
        '
        Me.chkScaleLightbox.AutoSize = True
        Me.chkScaleLightbox.Checked = True
        Me.chkScaleLightbox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkScaleLightbox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkScaleLightbox.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScaleLightbox.ForeColor = System.Drawing.Color.Black
        Me.chkScaleLightbox.Location = New System.Drawing.Point(32, 24)
        Me.chkScaleLightbox.Margin = New System.Windows.Forms.Padding(2)
        Me.chkScaleLightbox.Name = "chkScaleLightbox"
        Me.chkScaleLightbox.Size = New System.Drawing.Size(111, 18)
        Me.chkScaleLightbox.TabIndex = 63
        Me.chkScaleLightbox.Text = "Scale images to fit"
        Me.ToolTip1.SetToolTip(Me.chkScaleLightbox, "Scale images within viewport. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Turn off to display fullsize images.")
        Me.chkScaleLightbox.UseVisualStyleBackColor = True
        '
        'chkAnimatedGif
        '
        Me.chkAnimatedGif.AutoSize = True
        Me.chkAnimatedGif.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAnimatedGif.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnimatedGif.ForeColor = System.Drawing.Color.Black
        Me.chkAnimatedGif.Location = New System.Drawing.Point(32, 24)
        Me.chkAnimatedGif.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAnimatedGif.Name = "chkAnimatedGif"
        Me.chkAnimatedGif.Size = New System.Drawing.Size(157, 18)
        Me.chkAnimatedGif.TabIndex = 63
        Me.chkAnimatedGif.Text = "Always play GIF animations"
        Me.ToolTip1.SetToolTip(Me.chkAnimatedGif, "ON = gif animations will always play" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OFF = gif animations will play" & _
        " on mouse hover")
        Me.chkAnimatedGif.UseVisualStyleBackColor = True
        '
        'chkRetainDetailMaxPic
        '
        Me.chkRetainDetailMaxPic.AutoSize = True
        Me.chkRetainDetailMaxPic.Checked = True
        Me.chkRetainDetailMaxPic.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRetainDetailMaxPic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkRetainDetailMaxPic.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRetainDetailMaxPic.ForeColor = System.Drawing.Color.Black
        Me.chkRetainDetailMaxPic.Location = New System.Drawing.Point(32, 23)
        Me.chkRetainDetailMaxPic.Margin = New System.Windows.Forms.Padding(2)
        Me.chkRetainDetailMaxPic.Name = "chkRetainDetailMaxPic"
        Me.chkRetainDetailMaxPic.Size = New System.Drawing.Size(164, 18)
        Me.chkRetainDetailMaxPic.TabIndex = 61
        Me.chkRetainDetailMaxPic.Text = "Fullscreen keep image quality"
        Me.ToolTip1.SetToolTip(Me.chkRetainDetailMaxPic, "When viewing fullscreen, images larger than the display size " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "are reduced in detail. Toggle this on " & _
        "to retain the image detail (could affect performance).")
        Me.chkRetainDetailMaxPic.UseVisualStyleBackColor = True
        '
        'chkForcePicDimensions
        '
        Me.chkForcePicDimensions.AutoSize = True
        Me.chkForcePicDimensions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkForcePicDimensions.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkForcePicDimensions.ForeColor = System.Drawing.Color.Black
        Me.chkForcePicDimensions.Location = New System.Drawing.Point(296, 23)
        Me.chkForcePicDimensions.Margin = New System.Windows.Forms.Padding(2)
        Me.chkForcePicDimensions.Name = "chkForcePicDimensions"
        Me.chkForcePicDimensions.Size = New System.Drawing.Size(149, 18)
        Me.chkForcePicDimensions.TabIndex = 59
        Me.chkForcePicDimensions.Text = "Force same image heights"
        Me.ToolTip1.SetToolTip(Me.chkForcePicDimensions, "Will force all image heights to be the same")
        Me.chkForcePicDimensions.UseVisualStyleBackColor = True
        '
        'chkPictureFullPath
        '
        Me.chkPictureFullPath.AutoSize = True
        Me.chkPictureFullPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPictureFullPath.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPictureFullPath.ForeColor = System.Drawing.Color.Black
        Me.chkPictureFullPath.Location = New System.Drawing.Point(592, 96)
        Me.chkPictureFullPath.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPictureFullPath.Name = "chkPictureFullPath"
        Me.chkPictureFullPath.Size = New System.Drawing.Size(138, 18)
        Me.chkPictureFullPath.TabIndex = 52
        Me.chkPictureFullPath.Text = "Folders: Display fullpath"
        Me.ToolTip1.SetToolTip(Me.chkPictureFullPath, "ON = display the fullpath for folders" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OFF = display just the folder name")
        Me.chkPictureFullPath.UseVisualStyleBackColor = True
        Me.chkPictureFullPath.Visible = False
        '
        'chkSortFolders
        '
        Me.chkSortFolders.AutoSize = True
        Me.chkSortFolders.Checked = True
        Me.chkSortFolders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSortFolders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSortFolders.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSortFolders.ForeColor = System.Drawing.Color.Black
        Me.chkSortFolders.Location = New System.Drawing.Point(536, 216)
        Me.chkSortFolders.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSortFolders.Name = "chkSortFolders"
        Me.chkSortFolders.Size = New System.Drawing.Size(124, 18)
        Me.chkSortFolders.TabIndex = 51
        Me.chkSortFolders.Text = "Folders: Sort by path"
        Me.ToolTip1.SetToolTip(Me.chkSortFolders, "Folders will be sorted by Path. Uncheck to sort by Name.")
        Me.chkSortFolders.UseVisualStyleBackColor = True
        Me.chkSortFolders.Visible = False
        '
        'chkThumbView
        '
        Me.chkThumbView.AutoSize = True
        Me.chkThumbView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkThumbView.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkThumbView.ForeColor = System.Drawing.Color.Black
        Me.chkThumbView.Location = New System.Drawing.Point(496, 176)
        Me.chkThumbView.Margin = New System.Windows.Forms.Padding(2)
        Me.chkThumbView.Name = "chkThumbView"
        Me.chkThumbView.Size = New System.Drawing.Size(181, 18)
        Me.chkThumbView.TabIndex = 50
        Me.chkThumbView.Text = "Show additional preview thumbs"
        Me.ToolTip1.SetToolTip(Me.chkThumbView, "Show additional preview thumbnails for Categories and Folders below the main thum" & _
        "b. Turn this off to speed up performance" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.chkThumbView.UseVisualStyleBackColor = True
        Me.chkThumbView.Visible = False
        '
        'chkShowPicOptions
        '
        Me.chkShowPicOptions.AutoSize = True
        Me.chkShowPicOptions.Checked = True
        Me.chkShowPicOptions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowPicOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowPicOptions.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowPicOptions.ForeColor = System.Drawing.Color.Black
        Me.chkShowPicOptions.Location = New System.Drawing.Point(496, 128)
        Me.chkShowPicOptions.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowPicOptions.Name = "chkShowPicOptions"
        Me.chkShowPicOptions.Size = New System.Drawing.Size(134, 18)
        Me.chkShowPicOptions.TabIndex = 47
        Me.chkShowPicOptions.Text = "Use icon image options"
        Me.ToolTip1.SetToolTip(Me.chkShowPicOptions, "Use Icon image options. Toggle off to use text options instead.")
        Me.chkShowPicOptions.UseVisualStyleBackColor = True
        Me.chkShowPicOptions.Visible = False
        '
        'chkPicContScroll
        '
        Me.chkPicContScroll.AutoSize = True
        Me.chkPicContScroll.Checked = True
        Me.chkPicContScroll.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPicContScroll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPicContScroll.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPicContScroll.ForeColor = System.Drawing.Color.Black
        Me.chkPicContScroll.Location = New System.Drawing.Point(672, 232)
        Me.chkPicContScroll.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPicContScroll.Name = "chkPicContScroll"
        Me.chkPicContScroll.Size = New System.Drawing.Size(97, 18)
        Me.chkPicContScroll.TabIndex = 42
        Me.chkPicContScroll.Text = "Infinite scrolling"
        Me.ToolTip1.SetToolTip(Me.chkPicContScroll, "Scrolling down allows for infinite appending of pages")
        Me.chkPicContScroll.UseVisualStyleBackColor = True
        Me.chkPicContScroll.Visible = False
        '
        'chkSlideshowSingle
        '
        Me.chkSlideshowSingle.AutoSize = True
        Me.chkSlideshowSingle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSlideshowSingle.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSlideshowSingle.ForeColor = System.Drawing.Color.Black
        Me.chkSlideshowSingle.Location = New System.Drawing.Point(184, 240)
        Me.chkSlideshowSingle.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSlideshowSingle.Name = "chkSlideshowSingle"
        Me.chkSlideshowSingle.Size = New System.Drawing.Size(83, 18)
        Me.chkSlideshowSingle.TabIndex = 49
        Me.chkSlideshowSingle.Text = "Single image"
        Me.ToolTip1.SetToolTip(Me.chkSlideshowSingle, "Always show 1 image at a time")
        Me.chkSlideshowSingle.UseVisualStyleBackColor = True
        '
        'cmboSlideShowSpeed1
        '
        Me.cmboSlideShowSpeed1.BackColor = System.Drawing.Color.White
        Me.cmboSlideShowSpeed1.DropDownWidth = 250
        Me.cmboSlideShowSpeed1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboSlideShowSpeed1.ForeColor = System.Drawing.Color.Black
        Me.cmboSlideShowSpeed1.FormattingEnabled = True
        Me.cmboSlideShowSpeed1.Items.AddRange(New Object() {"0", ".25", ".5", "1", "1.5", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20", "30"})
        Me.cmboSlideShowSpeed1.Location = New System.Drawing.Point(120, 203)
        Me.cmboSlideShowSpeed1.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboSlideShowSpeed1.Name = "cmboSlideShowSpeed1"
        Me.cmboSlideShowSpeed1.Size = New System.Drawing.Size(121, 23)
        Me.cmboSlideShowSpeed1.TabIndex = 45
        Me.cmboSlideShowSpeed1.Text = "1"
        Me.ToolTip1.SetToolTip(Me.cmboSlideShowSpeed1, "Interval to pause in seconds between changing images")
        '
        'chkSlideThumbPick
        '
        Me.chkSlideThumbPick.AutoSize = True
        Me.chkSlideThumbPick.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSlideThumbPick.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSlideThumbPick.ForeColor = System.Drawing.Color.Black
        Me.chkSlideThumbPick.Location = New System.Drawing.Point(400, 200)
        Me.chkSlideThumbPick.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSlideThumbPick.Name = "chkSlideThumbPick"
        Me.chkSlideThumbPick.Size = New System.Drawing.Size(133, 18)
        Me.chkSlideThumbPick.TabIndex = 44
        Me.chkSlideThumbPick.Text = "Enable thumb selection"
        Me.ToolTip1.SetToolTip(Me.chkSlideThumbPick, "During slideshow, moving mouse to bottom of screen allows for displaying thumbs, s" & _
        "electing will replay from that position")
        Me.chkSlideThumbPick.UseVisualStyleBackColor = True
        Me.chkSlideThumbPick.Visible = False
        '
        'cmboSlideshowDisplay
        '
        Me.cmboSlideshowDisplay.BackColor = System.Drawing.Color.White
        Me.cmboSlideshowDisplay.DropDownWidth = 250
        Me.cmboSlideshowDisplay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboSlideshowDisplay.ForeColor = System.Drawing.Color.Black
        Me.cmboSlideshowDisplay.FormattingEnabled = True
        Me.cmboSlideshowDisplay.Items.AddRange(New Object() {"In Order", "Random", "Less Random"})
        Me.cmboSlideshowDisplay.Location = New System.Drawing.Point(120, 176)
        Me.cmboSlideshowDisplay.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboSlideshowDisplay.Name = "cmboSlideshowDisplay"
        Me.cmboSlideshowDisplay.Size = New System.Drawing.Size(121, 23)
        Me.cmboSlideshowDisplay.TabIndex = 25
        Me.cmboSlideshowDisplay.Text = "Less Random"
        Me.ToolTip1.SetToolTip(Me.cmboSlideshowDisplay, "Less Random will pick a random position and show a few pics in order before switch" & _
        "ing")
    End Sub

End Class
