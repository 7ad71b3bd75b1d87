Partial Class frmSettings
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeVideoThumbnailAndImageFolderTabs()
        Me.chkVideoBorder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVideoBorder.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoBorder.ForeColor = System.Drawing.Color.Black
        Me.chkVideoBorder.Location = New System.Drawing.Point(616, 200)
        Me.chkVideoBorder.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoBorder.Name = "chkVideoBorder"
        Me.chkVideoBorder.Size = New System.Drawing.Size(122, 18)
        Me.chkVideoBorder.TabIndex = 45
        Me.chkVideoBorder.Text = "Show video borders"
        Me.chkVideoBorder.UseVisualStyleBackColor = True
        Me.chkVideoBorder.Visible = False
        '
        'cmboRefreshPrompt
        '
        Me.cmboRefreshPrompt.BackColor = System.Drawing.Color.White
        Me.cmboRefreshPrompt.DropDownWidth = 250
        Me.cmboRefreshPrompt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboRefreshPrompt.ForeColor = System.Drawing.Color.Black
        Me.cmboRefreshPrompt.FormattingEnabled = True
        Me.cmboRefreshPrompt.Items.AddRange(New Object() {"Always prompt", "No prompt, refresh & make thumbs"})
        Me.cmboRefreshPrompt.Location = New System.Drawing.Point(368, 25)
        Me.cmboRefreshPrompt.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboRefreshPrompt.Name = "cmboRefreshPrompt"
        Me.cmboRefreshPrompt.Size = New System.Drawing.Size(134, 23)
        Me.cmboRefreshPrompt.TabIndex = 23
        Me.cmboRefreshPrompt.Text = "No prompt, refresh & make thumbs"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(280, 25)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(84, 19)
        Me.Label13.TabIndex = 22
        Me.Label13.Text = "Refresh prompt"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboFavRating
        '
        Me.cmboFavRating.BackColor = System.Drawing.Color.White
        Me.cmboFavRating.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboFavRating.ForeColor = System.Drawing.Color.Black
        Me.cmboFavRating.FormattingEnabled = True
        Me.cmboFavRating.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.cmboFavRating.Location = New System.Drawing.Point(137, 25)
        Me.cmboFavRating.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboFavRating.Name = "cmboFavRating"
        Me.cmboFavRating.Size = New System.Drawing.Size(96, 23)
        Me.cmboFavRating.TabIndex = 20
        Me.cmboFavRating.Text = "3"
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(23, 25)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(102, 19)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "Favorite rating"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label33
        '
        Me.Label33.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(576, 88)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(102, 19)
        Me.Label33.TabIndex = 37
        Me.Label33.Text = "Clicking thumbnail"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label33.Visible = False
        '
        'cmboClickThumbnail
        '
        Me.cmboClickThumbnail.BackColor = System.Drawing.Color.White
        Me.cmboClickThumbnail.DropDownWidth = 250
        Me.cmboClickThumbnail.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboClickThumbnail.ForeColor = System.Drawing.Color.Black
        Me.cmboClickThumbnail.FormattingEnabled = True
        Me.cmboClickThumbnail.Items.AddRange(New Object() {"Plays video", "Shows thumbnail", "Nothing"})
        Me.cmboClickThumbnail.Location = New System.Drawing.Point(682, 88)
        Me.cmboClickThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboClickThumbnail.Name = "cmboClickThumbnail"
        Me.cmboClickThumbnail.Size = New System.Drawing.Size(134, 23)
        Me.cmboClickThumbnail.TabIndex = 38
        Me.cmboClickThumbnail.Text = "Plays video"
        Me.cmboClickThumbnail.Visible = False
        '
        'TabPage19
        '
        Me.TabPage19.AutoScroll = True
        Me.TabPage19.Controls.Add(Me.panelHidden1)
        Me.TabPage19.Controls.Add(Me.GroupBox1)
        Me.TabPage19.Controls.Add(Me.GroupBox23)
        Me.TabPage19.Controls.Add(Me.GroupBox15)
        Me.TabPage19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage19.Location = New System.Drawing.Point(4, 25)
        Me.TabPage19.Name = "TabPage19"
        Me.TabPage19.Size = New System.Drawing.Size(841, 642)
        Me.TabPage19.TabIndex = 2
        Me.TabPage19.Text = "Thumbnail Settings"
        Me.TabPage19.UseVisualStyleBackColor = True
        '
        'panelHidden1
        '
        Me.panelHidden1.Controls.Add(Me.cbApplyThumbLocation)
        Me.panelHidden1.Controls.Add(Me.chkUseThumbSpawnProcess)
        Me.panelHidden1.Controls.Add(Me.rbThumbDirDatabase)
        Me.panelHidden1.Controls.Add(Me.chkUseThumbLogo)
        Me.panelHidden1.Controls.Add(Me.chkMouseOverPreview)
        Me.panelHidden1.Controls.Add(Me.Label21)
        Me.panelHidden1.Controls.Add(Me.rbThumbDirSame)
        Me.panelHidden1.Controls.Add(Me.Label29)
        Me.panelHidden1.Controls.Add(Me.rbThumbDirCustom)
        Me.panelHidden1.Controls.Add(Me.txtThumbDir)
        Me.panelHidden1.Controls.Add(Me.cbThumbnailDirPrompt)
        Me.panelHidden1.Controls.Add(Me.txtThumbName)
        Me.panelHidden1.Controls.Add(Me.cbApplyThumbname)
        Me.panelHidden1.Location = New System.Drawing.Point(560, 24)
        Me.panelHidden1.Name = "panelHidden1"
        Me.panelHidden1.Size = New System.Drawing.Size(472, 312)
        Me.panelHidden1.TabIndex = 128
        Me.panelHidden1.Visible = False
        '
        'cbApplyThumbLocation
        '
        Me.cbApplyThumbLocation.AlwaysShowDropdownMenu = False
        Me.cbApplyThumbLocation.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplyThumbLocation.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplyThumbLocation.LeftPadding = 0
        Me.cbApplyThumbLocation.Location = New System.Drawing.Point(424, 96)
        Me.cbApplyThumbLocation.Margin = New System.Windows.Forms.Padding(2)
        Me.cbApplyThumbLocation.Name = "cbApplyThumbLocation"
        Me.cbApplyThumbLocation.ShowDropdownArrow = False
        Me.cbApplyThumbLocation.Size = New System.Drawing.Size(64, 21)
        Me.cbApplyThumbLocation.TabIndex = 129
        Me.cbApplyThumbLocation.TabStop = False
        Me.cbApplyThumbLocation.Tag = "Move existing thumbnails"
        Me.cbApplyThumbLocation.Text = "Update"
        Me.cbApplyThumbLocation.UseCustomColors = False
        Me.cbApplyThumbLocation.UseCustomFont = False
        Me.cbApplyThumbLocation.UseCustomTooltip = True
        Me.cbApplyThumbLocation.UseVisualStyleBackColor = True
        '
        'rbThumbDirDatabase
        '
        Me.rbThumbDirDatabase.AutoSize = True
        Me.rbThumbDirDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbThumbDirDatabase.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!)
        Me.rbThumbDirDatabase.ForeColor = System.Drawing.Color.Black
        Me.rbThumbDirDatabase.Location = New System.Drawing.Point(93, 144)
        Me.rbThumbDirDatabase.Margin = New System.Windows.Forms.Padding(2)
        Me.rbThumbDirDatabase.Name = "rbThumbDirDatabase"
        Me.rbThumbDirDatabase.Size = New System.Drawing.Size(70, 17)
        Me.rbThumbDirDatabase.TabIndex = 127
        Me.rbThumbDirDatabase.Tag = "2"
        Me.rbThumbDirDatabase.Text = "Database"
        Me.rbThumbDirDatabase.UseVisualStyleBackColor = True
        Me.rbThumbDirDatabase.Visible = False
        '
        'Label21
        '
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!)
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(16, 24)
        Me.Label21.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(160, 19)
        Me.Label21.TabIndex = 29
        Me.Label21.Text = "Thumbnail name"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbThumbDirSame
        '
        Me.rbThumbDirSame.AutoSize = True
        Me.rbThumbDirSame.Checked = True
        Me.rbThumbDirSame.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbThumbDirSame.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!)
        Me.rbThumbDirSame.ForeColor = System.Drawing.Color.Black
        Me.rbThumbDirSame.Location = New System.Drawing.Point(93, 96)
        Me.rbThumbDirSame.Margin = New System.Windows.Forms.Padding(2)
        Me.rbThumbDirSame.Name = "rbThumbDirSame"
        Me.rbThumbDirSame.Size = New System.Drawing.Size(80, 17)
        Me.rbThumbDirSame.TabIndex = 0
        Me.rbThumbDirSame.TabStop = True
        Me.rbThumbDirSame.Tag = "0"
        Me.rbThumbDirSame.Text = "Video folder"
        Me.rbThumbDirSame.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(32, 98)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(46, 13)
        Me.Label29.TabIndex = 36
        Me.Label29.Text = "Save in:"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtThumbDir
        '
        Me.txtThumbDir.BackColor = System.Drawing.Color.White
        Me.txtThumbDir.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThumbDir.ForeColor = System.Drawing.Color.Black
        Me.txtThumbDir.Location = New System.Drawing.Point(184, 120)
        Me.txtThumbDir.Margin = New System.Windows.Forms.Padding(2)
        Me.txtThumbDir.Name = "txtThumbDir"
        Me.txtThumbDir.Size = New System.Drawing.Size(200, 19)
        Me.txtThumbDir.TabIndex = 12
        '
        'cbThumbnailDirPrompt
        '
        Me.cbThumbnailDirPrompt.AlwaysShowDropdownMenu = False
        Me.cbThumbnailDirPrompt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbThumbnailDirPrompt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbThumbnailDirPrompt.LeftPadding = 0
        Me.cbThumbnailDirPrompt.Location = New System.Drawing.Point(392, 120)
        Me.cbThumbnailDirPrompt.Margin = New System.Windows.Forms.Padding(2)
        Me.cbThumbnailDirPrompt.Name = "cbThumbnailDirPrompt"
        Me.cbThumbnailDirPrompt.ShowDropdownArrow = False
        Me.cbThumbnailDirPrompt.Size = New System.Drawing.Size(24, 19)
        Me.cbThumbnailDirPrompt.TabIndex = 13
        Me.cbThumbnailDirPrompt.TabStop = False
        Me.cbThumbnailDirPrompt.Text = "..."
        Me.cbThumbnailDirPrompt.UseCustomColors = False
        Me.cbThumbnailDirPrompt.UseCustomFont = False
        Me.cbThumbnailDirPrompt.UseCustomTooltip = True
        Me.cbThumbnailDirPrompt.UseVisualStyleBackColor = True
        '
        'cbApplyThumbname
        '
        Me.cbApplyThumbname.AlwaysShowDropdownMenu = False
        Me.cbApplyThumbname.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplyThumbname.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplyThumbname.LeftPadding = 0
        Me.cbApplyThumbname.Location = New System.Drawing.Point(424, 23)
        Me.cbApplyThumbname.Margin = New System.Windows.Forms.Padding(2)
        Me.cbApplyThumbname.Name = "cbApplyThumbname"
        Me.cbApplyThumbname.ShowDropdownArrow = False
        Me.cbApplyThumbname.Size = New System.Drawing.Size(64, 21)
        Me.cbApplyThumbname.TabIndex = 103
        Me.cbApplyThumbname.TabStop = False
        Me.cbApplyThumbname.Tag = "Update existing thumbnails"
        Me.cbApplyThumbname.Text = "Update"
        Me.cbApplyThumbname.UseCustomColors = False
        Me.cbApplyThumbname.UseCustomFont = False
        Me.cbApplyThumbname.UseCustomTooltip = True
        Me.cbApplyThumbname.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblExistingVideoThumbnailMessage)
        Me.GroupBox1.Controls.Add(Me.chkGenerateThumbnailInVideoFolder)
        Me.GroupBox1.Controls.Add(Me.chkDontMakeThumbnailsForCustom)
        Me.GroupBox1.Controls.Add(Me.Label60)
        Me.GroupBox1.Controls.Add(Me.txtExistingVideoThumbnail)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(40, 16)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox1.Size = New System.Drawing.Size(504, 168)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Thumbnail settings"
        '
        'lblExistingVideoThumbnailMessage
        '
        Me.lblExistingVideoThumbnailMessage.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExistingVideoThumbnailMessage.ForeColor = System.Drawing.Color.Black
        Me.lblExistingVideoThumbnailMessage.Location = New System.Drawing.Point(216, 48)
        Me.lblExistingVideoThumbnailMessage.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblExistingVideoThumbnailMessage.Name = "lblExistingVideoThumbnailMessage"
        Me.lblExistingVideoThumbnailMessage.Size = New System.Drawing.Size(232, 40)
        Me.lblExistingVideoThumbnailMessage.TabIndex = 128
        Me.lblExistingVideoThumbnailMessage.Text = "Use [videoname] as a wildcard placeholder if the thumbnail contains the name of th" &
    "e video."
        '
        'chkGenerateThumbnailInVideoFolder
        '
        Me.chkGenerateThumbnailInVideoFolder.AutoSize = True
        Me.chkGenerateThumbnailInVideoFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkGenerateThumbnailInVideoFolder.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkGenerateThumbnailInVideoFolder.ForeColor = System.Drawing.Color.Black
        Me.chkGenerateThumbnailInVideoFolder.Location = New System.Drawing.Point(40, 128)
        Me.chkGenerateThumbnailInVideoFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.chkGenerateThumbnailInVideoFolder.Name = "chkGenerateThumbnailInVideoFolder"
        Me.chkGenerateThumbnailInVideoFolder.Size = New System.Drawing.Size(226, 18)
        Me.chkGenerateThumbnailInVideoFolder.TabIndex = 127
        Me.chkGenerateThumbnailInVideoFolder.Text = "Always generate thumbnail in video folder"
        Me.chkGenerateThumbnailInVideoFolder.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGenerateThumbnailInVideoFolder.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Black
        Me.Label60.Location = New System.Drawing.Point(16, 24)
        Me.Label60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(184, 24)
        Me.Label60.TabIndex = 125
        Me.Label60.Text = "Search for existing thumbnails"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.Label30)
        Me.GroupBox23.Controls.Add(Me.Label43)
        Me.GroupBox23.Controls.Add(Me.cmboVTTimeStamp)
        Me.GroupBox23.Controls.Add(Me.Label44)
        Me.GroupBox23.Controls.Add(Me.lblPreview)
        Me.GroupBox23.Controls.Add(Me.Label46)
        Me.GroupBox23.Controls.Add(Me.thumbforecolor)
        Me.GroupBox23.Controls.Add(Me.Label45)
        Me.GroupBox23.Controls.Add(Me.thumbbackcolor)
        Me.GroupBox23.Controls.Add(Me.Label47)
        Me.GroupBox23.Controls.Add(Me.txtThumbFont)
        Me.GroupBox23.Controls.Add(Me.cbSelectThumbFont)
        Me.GroupBox23.Controls.Add(Me.cbPreviewVideoThumbnail)
        Me.GroupBox23.Controls.Add(Me.txtTimestampFont)
        Me.GroupBox23.Controls.Add(Me.Label78)
        Me.GroupBox23.Controls.Add(Me.cbSelectTimestampFont)
        Me.GroupBox23.Controls.Add(Me.Label79)
        Me.GroupBox23.Controls.Add(Me.txtThumbFont1)
        Me.GroupBox23.Controls.Add(Me.txtVideoThumbBorderWidth)
        Me.GroupBox23.Controls.Add(Me.txtTimestampFont1)
        Me.GroupBox23.Controls.Add(Me.txtVidThumbHeight)
        Me.GroupBox23.Controls.Add(Me.chkDisplayThumbHeader)
        Me.GroupBox23.Controls.Add(Me.txtVidThumbWidth)
        Me.GroupBox23.Controls.Add(Me.txtVidThumbCols)
        Me.GroupBox23.Controls.Add(Me.txtVidThumbRows)
        Me.GroupBox23.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox23.ForeColor = System.Drawing.Color.Black
        Me.GroupBox23.Location = New System.Drawing.Point(40, 205)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(504, 264)
        Me.GroupBox23.TabIndex = 127
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Thumbnail configuration"
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(8, 24)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(120, 19)
        Me.Label30.TabIndex = 40
        Me.Label30.Text = "Columns"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(37, 165)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 19)
        Me.Label43.TabIndex = 47
        Me.Label43.Text = "Timestamp"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmboVTTimeStamp
        '
        Me.cmboVTTimeStamp.BackColor = System.Drawing.Color.White
        Me.cmboVTTimeStamp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboVTTimeStamp.ForeColor = System.Drawing.Color.Black
        Me.cmboVTTimeStamp.FormattingEnabled = True
        Me.cmboVTTimeStamp.Items.AddRange(New Object() {"None", "Top Left", "Top Right", "Bottom Left", "Bottom Right"})
        Me.cmboVTTimeStamp.Location = New System.Drawing.Point(120, 165)
        Me.cmboVTTimeStamp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboVTTimeStamp.Name = "cmboVTTimeStamp"
        Me.cmboVTTimeStamp.Size = New System.Drawing.Size(130, 22)
        Me.cmboVTTimeStamp.TabIndex = 48
        Me.cmboVTTimeStamp.Text = "Bottom Right"
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(202, 24)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(49, 19)
        Me.Label44.TabIndex = 50
        Me.Label44.Text = "Rows"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPreview
        '
        Me.lblPreview.AutoSize = True
        Me.lblPreview.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreview.ForeColor = System.Drawing.Color.Black
        Me.lblPreview.Location = New System.Drawing.Point(176, 208)
        Me.lblPreview.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPreview.Name = "lblPreview"
        Me.lblPreview.Size = New System.Drawing.Size(284, 34)
        Me.lblPreview.TabIndex = 123
        Me.lblPreview.Text = "Use the Preview button to view a sample " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "video thumbnail and confirm your selection" &
    "s"
        Me.lblPreview.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPreview.Visible = False
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(16, 48)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(112, 19)
        Me.Label46.TabIndex = 52
        Me.Label46.Text = "Width"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'thumbforecolor
        '
        Me.thumbforecolor.BackColor = System.Drawing.Color.Black
        Me.thumbforecolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.thumbforecolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.thumbforecolor.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thumbforecolor.ForeColor = System.Drawing.Color.Black
        Me.thumbforecolor.Location = New System.Drawing.Point(304, 88)
        Me.thumbforecolor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.thumbforecolor.Name = "thumbforecolor"
        Me.thumbforecolor.Size = New System.Drawing.Size(32, 32)
        Me.thumbforecolor.TabIndex = 122
        Me.thumbforecolor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(202, 48)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(49, 19)
        Me.Label45.TabIndex = 54
        Me.Label45.Text = "Height"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'thumbbackcolor
        '
        Me.thumbbackcolor.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.thumbbackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.thumbbackcolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.thumbbackcolor.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thumbbackcolor.ForeColor = System.Drawing.Color.Black
        Me.thumbbackcolor.Location = New System.Drawing.Point(112, 88)
        Me.thumbbackcolor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.thumbbackcolor.Name = "thumbbackcolor"
        Me.thumbbackcolor.Size = New System.Drawing.Size(32, 32)
        Me.thumbbackcolor.TabIndex = 121
        Me.thumbbackcolor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(318, 23)
        Me.Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(56, 19)
        Me.Label47.TabIndex = 56
        Me.Label47.Text = "Border"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbSelectThumbFont
        '
        Me.cbSelectThumbFont.AlwaysShowDropdownMenu = False
        Me.cbSelectThumbFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectThumbFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectThumbFont.LeftPadding = 0
        Me.cbSelectThumbFont.Location = New System.Drawing.Point(456, 136)
        Me.cbSelectThumbFont.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSelectThumbFont.Name = "cbSelectThumbFont"
        Me.cbSelectThumbFont.ShowDropdownArrow = False
        Me.cbSelectThumbFont.Size = New System.Drawing.Size(24, 20)
        Me.cbSelectThumbFont.TabIndex = 62
        Me.cbSelectThumbFont.TabStop = False
        Me.cbSelectThumbFont.Text = "..."
        Me.cbSelectThumbFont.UseCustomColors = False
        Me.cbSelectThumbFont.UseCustomFont = False
        Me.cbSelectThumbFont.UseCustomTooltip = True
        Me.cbSelectThumbFont.UseVisualStyleBackColor = True
        '
        'cbPreviewVideoThumbnail
        '
        Me.cbPreviewVideoThumbnail.AlwaysShowDropdownMenu = False
        Me.cbPreviewVideoThumbnail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbPreviewVideoThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPreviewVideoThumbnail.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPreviewVideoThumbnail.ForeColor = System.Drawing.Color.Black
        Me.cbPreviewVideoThumbnail.LeftPadding = 0
        Me.cbPreviewVideoThumbnail.Location = New System.Drawing.Point(37, 208)
        Me.cbPreviewVideoThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.cbPreviewVideoThumbnail.Name = "cbPreviewVideoThumbnail"
        Me.cbPreviewVideoThumbnail.ShowDropdownArrow = False
        Me.cbPreviewVideoThumbnail.Size = New System.Drawing.Size(120, 29)
        Me.cbPreviewVideoThumbnail.TabIndex = 101
        Me.cbPreviewVideoThumbnail.TabStop = False
        Me.cbPreviewVideoThumbnail.Text = "Preview"
        Me.cbPreviewVideoThumbnail.UseCustomColors = False
        Me.cbPreviewVideoThumbnail.UseCustomFont = False
        Me.cbPreviewVideoThumbnail.UseCustomTooltip = True
        Me.cbPreviewVideoThumbnail.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label78.ForeColor = System.Drawing.Color.Black
        Me.Label78.Location = New System.Drawing.Point(216, 87)
        Me.Label78.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(80, 19)
        Me.Label78.TabIndex = 99
        Me.Label78.Text = "Forecolor:"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbSelectTimestampFont
        '
        Me.cbSelectTimestampFont.AlwaysShowDropdownMenu = False
        Me.cbSelectTimestampFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectTimestampFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectTimestampFont.LeftPadding = 0
        Me.cbSelectTimestampFont.Location = New System.Drawing.Point(456, 165)
        Me.cbSelectTimestampFont.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSelectTimestampFont.Name = "cbSelectTimestampFont"
        Me.cbSelectTimestampFont.ShowDropdownArrow = False
        Me.cbSelectTimestampFont.Size = New System.Drawing.Size(24, 20)
        Me.cbSelectTimestampFont.TabIndex = 65
        Me.cbSelectTimestampFont.TabStop = False
        Me.cbSelectTimestampFont.Text = "..."
        Me.cbSelectTimestampFont.UseCustomColors = False
        Me.cbSelectTimestampFont.UseCustomFont = False
        Me.cbSelectTimestampFont.UseCustomTooltip = True
        Me.cbSelectTimestampFont.UseVisualStyleBackColor = True
        '
        'Label79
        '
        Me.Label79.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label79.ForeColor = System.Drawing.Color.Black
        Me.Label79.Location = New System.Drawing.Point(16, 87)
        Me.Label79.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(88, 19)
        Me.Label79.TabIndex = 98
        Me.Label79.Text = "Backcolor:"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVidThumbCols
        '
        Me.txtVidThumbCols.BackColor = System.Drawing.Color.White
        Me.txtVidThumbCols.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbCols.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbCols.Location = New System.Drawing.Point(136, 23)
        Me.txtVidThumbCols.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtVidThumbCols.Name = "txtVidThumbCols"
        Me.txtVidThumbCols.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbCols.TabIndex = 72
        Me.txtVidThumbCols.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVidThumbCols.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'txtVidThumbRows
        '
        Me.txtVidThumbRows.BackColor = System.Drawing.Color.White
        Me.txtVidThumbRows.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbRows.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbRows.Location = New System.Drawing.Point(256, 23)
        Me.txtVidThumbRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtVidThumbRows.Name = "txtVidThumbRows"
        Me.txtVidThumbRows.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbRows.TabIndex = 73
        Me.txtVidThumbRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVidThumbRows.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.chkBypassFFMPEG)
        Me.GroupBox15.Controls.Add(Me.cbClearVCache)
        Me.GroupBox15.Controls.Add(Me.cbMovieThumbnailer)
        Me.GroupBox15.Controls.Add(Me.rbThumbnailGenerator3)
        Me.GroupBox15.Controls.Add(Me.Label54)
        Me.GroupBox15.Controls.Add(Me.rbThumbnailGenerator2)
        Me.GroupBox15.Controls.Add(Me.cmboNumVideoThumbProcesses)
        Me.GroupBox15.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox15.ForeColor = System.Drawing.Color.Black
        Me.GroupBox15.Location = New System.Drawing.Point(40, 490)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(504, 128)
        Me.GroupBox15.TabIndex = 70
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Thumbnail generator"
        '
        'chkBypassFFMPEG
        '
        Me.chkBypassFFMPEG.AutoSize = True
        Me.chkBypassFFMPEG.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBypassFFMPEG.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBypassFFMPEG.ForeColor = System.Drawing.Color.Black
        Me.chkBypassFFMPEG.Location = New System.Drawing.Point(32, 96)
        Me.chkBypassFFMPEG.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBypassFFMPEG.Name = "chkBypassFFMPEG"
        Me.chkBypassFFMPEG.Size = New System.Drawing.Size(105, 18)
        Me.chkBypassFFMPEG.TabIndex = 105
        Me.chkBypassFFMPEG.Text = "Don't use ffmpeg"
        Me.chkBypassFFMPEG.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkBypassFFMPEG.UseVisualStyleBackColor = True
        Me.chkBypassFFMPEG.Visible = False
        '
        'cbMovieThumbnailer
        '
        Me.cbMovieThumbnailer.AlwaysShowDropdownMenu = False
        Me.cbMovieThumbnailer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMovieThumbnailer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMovieThumbnailer.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMovieThumbnailer.ForeColor = System.Drawing.Color.Black
        Me.cbMovieThumbnailer.Image = My.Resources.Resources.ezfp_command_options
        Me.cbMovieThumbnailer.LeftPadding = 0
        Me.cbMovieThumbnailer.Location = New System.Drawing.Point(252, 22)
        Me.cbMovieThumbnailer.Margin = New System.Windows.Forms.Padding(2)
        Me.cbMovieThumbnailer.Name = "cbMovieThumbnailer"
        Me.cbMovieThumbnailer.ShowDropdownArrow = False
        Me.cbMovieThumbnailer.Size = New System.Drawing.Size(32, 24)
        Me.cbMovieThumbnailer.TabIndex = 103
        Me.cbMovieThumbnailer.TabStop = False
        Me.cbMovieThumbnailer.Tag = "Movie Thumbnailer options"
        Me.cbMovieThumbnailer.UseCustomColors = False
        Me.cbMovieThumbnailer.UseCustomFont = False
        Me.cbMovieThumbnailer.UseCustomTooltip = True
        Me.cbMovieThumbnailer.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(28, 56)
        Me.Label54.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(178, 20)
        Me.Label54.TabIndex = 71
        Me.Label54.Text = "Thumbnail generation processes"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmboNumVideoThumbProcesses
        '
        Me.cmboNumVideoThumbProcesses.BackColor = System.Drawing.Color.White
        Me.cmboNumVideoThumbProcesses.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboNumVideoThumbProcesses.ForeColor = System.Drawing.Color.Black
        Me.cmboNumVideoThumbProcesses.FormattingEnabled = True
        Me.cmboNumVideoThumbProcesses.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cmboNumVideoThumbProcesses.Location = New System.Drawing.Point(224, 56)
        Me.cmboNumVideoThumbProcesses.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboNumVideoThumbProcesses.Name = "cmboNumVideoThumbProcesses"
        Me.cmboNumVideoThumbProcesses.Size = New System.Drawing.Size(60, 23)
        Me.cmboNumVideoThumbProcesses.TabIndex = 70
        Me.cmboNumVideoThumbProcesses.Text = "2"
        '
        'TabPage20
        '
        Me.TabPage20.AutoScroll = True
        Me.TabPage20.Controls.Add(Me.chkAutoPlay)
        Me.TabPage20.Controls.Add(Me.chkBookmarkNamePrompt)
        Me.TabPage20.Controls.Add(Me.cbDeleteAllBookmarks)
        Me.TabPage20.Controls.Add(Me.chkBookmarkSeek)
        Me.TabPage20.Controls.Add(Me.chkBookmarkDetail)
        Me.TabPage20.Controls.Add(Me.Label66)
        Me.TabPage20.Controls.Add(Me.Label67)
        Me.TabPage20.Controls.Add(Me.txtVidChapterCommand)
        Me.TabPage20.Controls.Add(Me.chkShowChapters)
        Me.TabPage20.Location = New System.Drawing.Point(4, 25)
        Me.TabPage20.Name = "TabPage20"
        Me.TabPage20.Size = New System.Drawing.Size(841, 642)
        Me.TabPage20.TabIndex = 3
        Me.TabPage20.Text = "Video Clips / Playlists"
        Me.TabPage20.UseVisualStyleBackColor = True
        '
        'cbDeleteAllBookmarks
        '
        Me.cbDeleteAllBookmarks.AlwaysShowDropdownMenu = False
        Me.cbDeleteAllBookmarks.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteAllBookmarks.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteAllBookmarks.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteAllBookmarks.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteAllBookmarks.LeftPadding = 0
        Me.cbDeleteAllBookmarks.Location = New System.Drawing.Point(312, 64)
        Me.cbDeleteAllBookmarks.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteAllBookmarks.Name = "cbDeleteAllBookmarks"
        Me.cbDeleteAllBookmarks.ShowDropdownArrow = False
        Me.cbDeleteAllBookmarks.Size = New System.Drawing.Size(128, 28)
        Me.cbDeleteAllBookmarks.TabIndex = 52
        Me.cbDeleteAllBookmarks.TabStop = False
        Me.cbDeleteAllBookmarks.Text = "Delete all clips..."
        Me.cbDeleteAllBookmarks.UseCustomColors = False
        Me.cbDeleteAllBookmarks.UseCustomFont = False
        Me.cbDeleteAllBookmarks.UseCustomTooltip = True
        Me.cbDeleteAllBookmarks.UseVisualStyleBackColor = True
        Me.cbDeleteAllBookmarks.Visible = False
        '
        'Label66
        '
        Me.Label66.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label66.ForeColor = System.Drawing.Color.Black
        Me.Label66.Location = New System.Drawing.Point(40, 226)
        Me.Label66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(136, 38)
        Me.Label66.TabIndex = 49
        Me.Label66.Text = "VLC = --start-time=[start]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "MPC = /start [startm]"
        Me.Label66.Visible = False
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label67.ForeColor = System.Drawing.Color.Black
        Me.Label67.Location = New System.Drawing.Point(40, 136)
        Me.Label67.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(464, 56)
        Me.Label67.TabIndex = 48
        Me.Label67.Visible = False
        '
        'txtVidChapterCommand
        '
        Me.txtVidChapterCommand.BackColor = System.Drawing.Color.White
        Me.txtVidChapterCommand.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidChapterCommand.ForeColor = System.Drawing.Color.Black
        Me.txtVidChapterCommand.Location = New System.Drawing.Point(40, 200)
        Me.txtVidChapterCommand.Margin = New System.Windows.Forms.Padding(2)
        Me.txtVidChapterCommand.Name = "txtVidChapterCommand"
        Me.txtVidChapterCommand.Size = New System.Drawing.Size(152, 21)
        Me.txtVidChapterCommand.TabIndex = 47
        Me.txtVidChapterCommand.Text = "/start [startm]"
        Me.txtVidChapterCommand.Visible = False
        '
        'Label63
        '
        Me.Label63.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Black
        Me.Label63.Location = New System.Drawing.Point(648, 304)
        Me.Label63.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(116, 19)
        Me.Label63.TabIndex = 43
        Me.Label63.Text = "Refresh page every"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label63.Visible = False
        '
        'TabPage2
        '
        Me.TabPage2.AutoScroll = True
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Panel16)
        Me.TabPage2.Controls.Add(Me.Panel17)
        Me.TabPage2.Controls.Add(Me.Panel5)
        Me.TabPage2.Location = New System.Drawing.Point(154, 4)
        Me.TabPage2.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage2.Size = New System.Drawing.Size(867, 679)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Image Folders"
        '
        'Panel16
        '
        Me.Panel16.Controls.Add(Me.pnlImageFolderDragDropTarget)
        Me.Panel16.Controls.Add(Me.wbSettingsFolderPics)
        Me.Panel16.Controls.Add(Me.Panel19)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel16.Location = New System.Drawing.Point(2, 88)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Panel16.Size = New System.Drawing.Size(863, 439)
        Me.Panel16.TabIndex = 64
        '
        'pnlImageFolderDragDropTarget
        '
        Me.pnlImageFolderDragDropTarget.AllowDrop = True
        Me.pnlImageFolderDragDropTarget.BackColor = System.Drawing.Color.Transparent
        Me.pnlImageFolderDragDropTarget.Location = New System.Drawing.Point(400, 56)
        Me.pnlImageFolderDragDropTarget.Name = "pnlImageFolderDragDropTarget"
        Me.pnlImageFolderDragDropTarget.Size = New System.Drawing.Size(152, 128)
        Me.pnlImageFolderDragDropTarget.TabIndex = 109
        Me.pnlImageFolderDragDropTarget.Visible = False
        '
        'wbSettingsFolderPics
        '
        Me.wbSettingsFolderPics.ContextMenuStrip = Me.PopupTreeMenu
        Me.wbSettingsFolderPics.CustomZoom = 100
        Me.wbSettingsFolderPics.CustomZoomPercentage = 0
        Me.wbSettingsFolderPics.IsWebBrowserContextMenuEnabled = False
        Me.wbSettingsFolderPics.Location = New System.Drawing.Point(24, 48)
        Me.wbSettingsFolderPics.Margin = New System.Windows.Forms.Padding(2)
        Me.wbSettingsFolderPics.MinimumSize = New System.Drawing.Size(15, 16)
        Me.wbSettingsFolderPics.Name = "wbSettingsFolderPics"
        Me.wbSettingsFolderPics.ScriptErrorsSuppressed = True
        Me.wbSettingsFolderPics.Size = New System.Drawing.Size(328, 120)
        Me.wbSettingsFolderPics.TabIndex = 69
        Me.wbSettingsFolderPics.UseCustomPercentageHighDPIOnly = False
        Me.wbSettingsFolderPics.UseGlobalZoom = True
        '
        'Panel19
        '
        Me.Panel19.Controls.Add(Me.Panel21)
        Me.Panel19.Controls.Add(Me.Panel20)
        Me.Panel19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel19.Location = New System.Drawing.Point(20, 0)
        Me.Panel19.Name = "Panel19"
        Me.Panel19.Size = New System.Drawing.Size(823, 32)
        Me.Panel19.TabIndex = 8
        '
        'Panel21
        '
        Me.Panel21.Controls.Add(Me.cbAddNewPictureFolder)
        Me.Panel21.Controls.Add(Me.cbAddNewPictureCategory)
        Me.Panel21.Controls.Add(Me.cbNewPictureCategory)
        Me.Panel21.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel21.Location = New System.Drawing.Point(0, 0)
        Me.Panel21.Name = "Panel21"
        Me.Panel21.Size = New System.Drawing.Size(296, 32)
        Me.Panel21.TabIndex = 1
        '
        'cbAddNewPictureFolder
        '
        Me.cbAddNewPictureFolder.AlwaysShowDropdownMenu = False
        Me.cbAddNewPictureFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddNewPictureFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddNewPictureFolder.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddNewPictureFolder.ForeColor = System.Drawing.Color.Black
        Me.cbAddNewPictureFolder.LeftPadding = 0
        Me.cbAddNewPictureFolder.Location = New System.Drawing.Point(0, 0)
        Me.cbAddNewPictureFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAddNewPictureFolder.Name = "cbAddNewPictureFolder"
        Me.cbAddNewPictureFolder.ShowDropdownArrow = False
        Me.cbAddNewPictureFolder.Size = New System.Drawing.Size(128, 25)
        Me.cbAddNewPictureFolder.TabIndex = 104
        Me.cbAddNewPictureFolder.TabStop = False
        Me.cbAddNewPictureFolder.Text = "Add folder"
        Me.cbAddNewPictureFolder.UseCustomColors = False
        Me.cbAddNewPictureFolder.UseCustomFont = False
        Me.cbAddNewPictureFolder.UseCustomTooltip = True
        Me.cbAddNewPictureFolder.UseVisualStyleBackColor = True
        '
        'cbAddNewPictureCategory
        '
        Me.cbAddNewPictureCategory.AlwaysShowDropdownMenu = False
        Me.cbAddNewPictureCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddNewPictureCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddNewPictureCategory.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddNewPictureCategory.ForeColor = System.Drawing.Color.Black
        Me.cbAddNewPictureCategory.LeftPadding = 0
        Me.cbAddNewPictureCategory.Location = New System.Drawing.Point(152, 0)
        Me.cbAddNewPictureCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAddNewPictureCategory.Name = "cbAddNewPictureCategory"
        Me.cbAddNewPictureCategory.ShowDropdownArrow = False
        Me.cbAddNewPictureCategory.Size = New System.Drawing.Size(128, 25)
        Me.cbAddNewPictureCategory.TabIndex = 103
        Me.cbAddNewPictureCategory.TabStop = False
        Me.cbAddNewPictureCategory.Text = "Add new category"
        Me.cbAddNewPictureCategory.UseCustomColors = False
        Me.cbAddNewPictureCategory.UseCustomFont = False
        Me.cbAddNewPictureCategory.UseCustomTooltip = True
        Me.cbAddNewPictureCategory.UseVisualStyleBackColor = True
        '
        'cbNewPictureCategory
        '
        Me.cbNewPictureCategory.AutoSize = True
        Me.cbNewPictureCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbNewPictureCategory.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNewPictureCategory.Location = New System.Drawing.Point(0, 5)
        Me.cbNewPictureCategory.Name = "cbNewPictureCategory"
        Me.cbNewPictureCategory.Size = New System.Drawing.Size(98, 14)
        Me.cbNewPictureCategory.TabIndex = 61
        Me.cbNewPictureCategory.TabStop = True
        Me.cbNewPictureCategory.Text = "Add new category"
        Me.cbNewPictureCategory.Visible = False
        '
        'Panel20
        '
        Me.Panel20.AutoSize = True
        Me.Panel20.Controls.Add(Me.cbRefreshImageFolders)
        Me.Panel20.Controls.Add(Me.cbCollapseAllPictureNodes)
        Me.Panel20.Controls.Add(Me.cbExpandAllPictureNodes)
        Me.Panel20.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel20.Location = New System.Drawing.Point(709, 0)
        Me.Panel20.Name = "Panel20"
        Me.Panel20.Size = New System.Drawing.Size(114, 32)
        Me.Panel20.TabIndex = 0
        '
        'cbRefreshImageFolders
        '
        Me.cbRefreshImageFolders.AlwaysShowDropdownMenu = False
        Me.cbRefreshImageFolders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRefreshImageFolders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRefreshImageFolders.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRefreshImageFolders.ForeColor = System.Drawing.Color.Black
        Me.cbRefreshImageFolders.Image = My.Resources.Resources.ezfp_command_refresh
        Me.cbRefreshImageFolders.LeftPadding = 0
        Me.cbRefreshImageFolders.Location = New System.Drawing.Point(11, 1)
        Me.cbRefreshImageFolders.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRefreshImageFolders.Name = "cbRefreshImageFolders"
        Me.cbRefreshImageFolders.ShowDropdownArrow = False
        Me.cbRefreshImageFolders.Size = New System.Drawing.Size(24, 24)
        Me.cbRefreshImageFolders.TabIndex = 110
        Me.cbRefreshImageFolders.TabStop = False
        Me.cbRefreshImageFolders.Tag = "Refresh"
        Me.cbRefreshImageFolders.UseCustomColors = False
        Me.cbRefreshImageFolders.UseCustomFont = False
        Me.cbRefreshImageFolders.UseCustomTooltip = True
        Me.cbRefreshImageFolders.UseVisualStyleBackColor = True
        '
        'cbCollapseAllPictureNodes
        '
        Me.cbCollapseAllPictureNodes.AlwaysShowDropdownMenu = False
        Me.cbCollapseAllPictureNodes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCollapseAllPictureNodes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCollapseAllPictureNodes.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCollapseAllPictureNodes.ForeColor = System.Drawing.Color.Black
        Me.cbCollapseAllPictureNodes.Image = My.Resources.Resources.ezfp_command_collapse
        Me.cbCollapseAllPictureNodes.LeftPadding = 0
        Me.cbCollapseAllPictureNodes.Location = New System.Drawing.Point(88, 1)
        Me.cbCollapseAllPictureNodes.Margin = New System.Windows.Forms.Padding(2)
        Me.cbCollapseAllPictureNodes.Name = "cbCollapseAllPictureNodes"
        Me.cbCollapseAllPictureNodes.ShowDropdownArrow = False
        Me.cbCollapseAllPictureNodes.Size = New System.Drawing.Size(24, 24)
        Me.cbCollapseAllPictureNodes.TabIndex = 106
        Me.cbCollapseAllPictureNodes.TabStop = False
        Me.cbCollapseAllPictureNodes.Tag = "Collapse all"
        Me.cbCollapseAllPictureNodes.UseCustomColors = False
        Me.cbCollapseAllPictureNodes.UseCustomFont = False
        Me.cbCollapseAllPictureNodes.UseCustomTooltip = True
        Me.cbCollapseAllPictureNodes.UseVisualStyleBackColor = True
        '
        'cbExpandAllPictureNodes
        '
        Me.cbExpandAllPictureNodes.AlwaysShowDropdownMenu = False
        Me.cbExpandAllPictureNodes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbExpandAllPictureNodes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbExpandAllPictureNodes.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExpandAllPictureNodes.ForeColor = System.Drawing.Color.Black
        Me.cbExpandAllPictureNodes.Image = My.Resources.Resources.ezfp_command_expand
        Me.cbExpandAllPictureNodes.LeftPadding = 0
        Me.cbExpandAllPictureNodes.Location = New System.Drawing.Point(56, 1)
        Me.cbExpandAllPictureNodes.Margin = New System.Windows.Forms.Padding(2)
        Me.cbExpandAllPictureNodes.Name = "cbExpandAllPictureNodes"
        Me.cbExpandAllPictureNodes.ShowDropdownArrow = False
        Me.cbExpandAllPictureNodes.Size = New System.Drawing.Size(24, 24)
        Me.cbExpandAllPictureNodes.TabIndex = 105
        Me.cbExpandAllPictureNodes.TabStop = False
        Me.cbExpandAllPictureNodes.Tag = "Expand all"
        Me.cbExpandAllPictureNodes.UseCustomColors = False
        Me.cbExpandAllPictureNodes.UseCustomFont = False
        Me.cbExpandAllPictureNodes.UseCustomTooltip = True
        Me.cbExpandAllPictureNodes.UseVisualStyleBackColor = True
        '
        'Panel17
        '
        Me.Panel17.Controls.Add(Me.Label4)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel17.Location = New System.Drawing.Point(2, 2)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Panel17.Size = New System.Drawing.Size(863, 86)
        Me.Panel17.TabIndex = 65
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label4.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(20, 0)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(823, 86)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Add Image folders and categories below. All subdirectories will be searched, so you only need to add the top-level folder" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "• Right-click for options" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "• You can drag/drop folders to add them"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Label68)
        Me.Panel5.Controls.Add(Me.txtImageFileTypes)
        Me.Panel5.Controls.Add(Me.cbResetImageFiletypes)
        Me.Panel5.Controls.Add(Me.Label48)
        Me.Panel5.Controls.Add(Me.Label40)
        Me.Panel5.Controls.Add(Me.txtDefaultFolderThumb)
        Me.Panel5.Controls.Add(Me.txtPictureFilter)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(2, 527)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(863, 150)
        Me.Panel5.TabIndex = 63
        '
        'Label68
        '
        Me.Label68.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label68.ForeColor = System.Drawing.Color.Black
        Me.Label68.Location = New System.Drawing.Point(16, 16)
        Me.Label68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(96, 19)
        Me.Label68.TabIndex = 57
        Me.Label68.Text = "Image file types:"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtImageFileTypes
        '
        Me.txtImageFileTypes.BackColor = System.Drawing.Color.White
        Me.txtImageFileTypes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImageFileTypes.ForeColor = System.Drawing.Color.Black
        Me.txtImageFileTypes.Location = New System.Drawing.Point(120, 14)
        Me.txtImageFileTypes.Margin = New System.Windows.Forms.Padding(2)
        Me.txtImageFileTypes.Name = "txtImageFileTypes"
        Me.txtImageFileTypes.Size = New System.Drawing.Size(440, 21)
        Me.txtImageFileTypes.TabIndex = 58
        Me.txtImageFileTypes.Tag = ""
        Me.txtImageFileTypes.Text = "bmp;gif;jpg;jpeg;png;tif;tiff;webp"
        '
        'cbResetImageFiletypes
        '
        Me.cbResetImageFiletypes.AlwaysShowDropdownMenu = False
        Me.cbResetImageFiletypes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbResetImageFiletypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbResetImageFiletypes.LeftPadding = 0
        Me.cbResetImageFiletypes.Location = New System.Drawing.Point(584, 88)
        Me.cbResetImageFiletypes.Margin = New System.Windows.Forms.Padding(2)
        Me.cbResetImageFiletypes.Name = "cbResetImageFiletypes"
        Me.cbResetImageFiletypes.ShowDropdownArrow = False
        Me.cbResetImageFiletypes.Size = New System.Drawing.Size(24, 19)
        Me.cbResetImageFiletypes.TabIndex = 59
        Me.cbResetImageFiletypes.TabStop = False
        Me.cbResetImageFiletypes.Tag = "reset to default"
        Me.cbResetImageFiletypes.Text = "!"
        Me.cbResetImageFiletypes.UseCustomColors = False
        Me.cbResetImageFiletypes.UseCustomFont = False
        Me.cbResetImageFiletypes.UseCustomTooltip = True
        Me.cbResetImageFiletypes.UseVisualStyleBackColor = True
        Me.cbResetImageFiletypes.Visible = False
        '
        'Label48
        '
        Me.Label48.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label48.ForeColor = System.Drawing.Color.Black
        Me.Label48.Location = New System.Drawing.Point(16, 48)
        Me.Label48.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(208, 19)
        Me.Label48.TabIndex = 22
        Me.Label48.Text = "Check for existing folder thumbnails:"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label40
        '
        Me.Label40.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(256, 48)
        Me.Label40.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(208, 19)
        Me.Label40.TabIndex = 20
        Me.Label40.Text = "Filter out images with this in the filename:"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage4
        '
        Me.TabPage4.AutoScroll = True
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.TabControl6)
        Me.TabPage4.Location = New System.Drawing.Point(154, 4)
        Me.TabPage4.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(10, 8, 8, 0)
        Me.TabPage4.Size = New System.Drawing.Size(867, 679)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Image Settings"
        '
        'TabControl6
        '
        Me.TabControl6.Controls.Add(Me.TabPage21)
        Me.TabControl6.Controls.Add(Me.TabPage22)
        Me.TabControl6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl6.Location = New System.Drawing.Point(10, 8)
        Me.TabControl6.Name = "TabControl6"
        Me.TabControl6.SelectedIndex = 0
        Me.TabControl6.Size = New System.Drawing.Size(849, 671)
        Me.TabControl6.TabIndex = 6
        '
        'TabPage21
        '
        Me.TabPage21.AutoScroll = True
        Me.TabPage21.Controls.Add(Me.chkProperCaseFolderNames)
    End Sub

End Class
