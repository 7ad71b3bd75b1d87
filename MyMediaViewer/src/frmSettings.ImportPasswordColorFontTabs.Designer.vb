Partial Class frmSettings
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeImportPasswordColorFontTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.cbAddMovieTagValue.Name = "cbAddMovieTagValue"
        Me.cbAddMovieTagValue.ShowDropdownArrow = False
        Me.cbAddMovieTagValue.Size = New System.Drawing.Size(160, 28)
        Me.cbAddMovieTagValue.TabIndex = 1
        Me.cbAddMovieTagValue.TabStop = False
        Me.cbAddMovieTagValue.Text = "Add tag"
        Me.cbAddMovieTagValue.UseCustomColors = False
        Me.cbAddMovieTagValue.UseCustomFont = False
        Me.cbAddMovieTagValue.UseCustomTooltip = True
        Me.cbAddMovieTagValue.UseVisualStyleBackColor = True
        '
        'cbRenameMovieTagValue
        '
        Me.cbRenameMovieTagValue.AlwaysShowDropdownMenu = False
        Me.cbRenameMovieTagValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRenameMovieTagValue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRenameMovieTagValue.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRenameMovieTagValue.LeftPadding = 0
        Me.cbRenameMovieTagValue.Location = New System.Drawing.Point(14, 104)
        Me.cbRenameMovieTagValue.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRenameMovieTagValue.Name = "cbRenameMovieTagValue"
        Me.cbRenameMovieTagValue.ShowDropdownArrow = False
        Me.cbRenameMovieTagValue.Size = New System.Drawing.Size(160, 28)
        Me.cbRenameMovieTagValue.TabIndex = 4
        Me.cbRenameMovieTagValue.TabStop = False
        Me.cbRenameMovieTagValue.Text = "Rename tag"
        Me.cbRenameMovieTagValue.UseCustomColors = False
        Me.cbRenameMovieTagValue.UseCustomFont = False
        Me.cbRenameMovieTagValue.UseCustomTooltip = True
        Me.cbRenameMovieTagValue.UseVisualStyleBackColor = True
        '
        'cbDeleteMovieTagValue
        '
        Me.cbDeleteMovieTagValue.AlwaysShowDropdownMenu = False
        Me.cbDeleteMovieTagValue.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteMovieTagValue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteMovieTagValue.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteMovieTagValue.LeftPadding = 0
        Me.cbDeleteMovieTagValue.Location = New System.Drawing.Point(14, 56)
        Me.cbDeleteMovieTagValue.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteMovieTagValue.Name = "cbDeleteMovieTagValue"
        Me.cbDeleteMovieTagValue.ShowDropdownArrow = False
        Me.cbDeleteMovieTagValue.Size = New System.Drawing.Size(160, 28)
        Me.cbDeleteMovieTagValue.TabIndex = 2
        Me.cbDeleteMovieTagValue.TabStop = False
        Me.cbDeleteMovieTagValue.Text = "Delete tags"
        Me.cbDeleteMovieTagValue.UseCustomColors = False
        Me.cbDeleteMovieTagValue.UseCustomFont = False
        Me.cbDeleteMovieTagValue.UseCustomTooltip = True
        Me.cbDeleteMovieTagValue.UseVisualStyleBackColor = True
        '
        'Panel29
        '
        Me.Panel29.Controls.Add(Me.GroupBox21)
        Me.Panel29.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel29.Location = New System.Drawing.Point(3, 576)
        Me.Panel29.Name = "Panel29"
        Me.Panel29.Size = New System.Drawing.Size(835, 63)
        Me.Panel29.TabIndex = 11
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.chkEnableTagImages)
        Me.GroupBox21.Controls.Add(Me.chkAutoDownloadCastInfo)
        Me.GroupBox21.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox21.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(835, 63)
        Me.GroupBox21.TabIndex = 113
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Options"
        '
        'chkEnableTagImages
        '
        Me.chkEnableTagImages.AutoSize = True
        Me.chkEnableTagImages.Checked = True
        Me.chkEnableTagImages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableTagImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableTagImages.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableTagImages.ForeColor = System.Drawing.Color.Black
        Me.chkEnableTagImages.Location = New System.Drawing.Point(16, 27)
        Me.chkEnableTagImages.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEnableTagImages.Name = "chkEnableTagImages"
        Me.chkEnableTagImages.Size = New System.Drawing.Size(110, 18)
        Me.chkEnableTagImages.TabIndex = 111
        Me.chkEnableTagImages.Text = "Enable tag images"
        Me.chkEnableTagImages.UseVisualStyleBackColor = True
        '
        'chkAutoDownloadCastInfo
        '
        Me.chkAutoDownloadCastInfo.AutoSize = True
        Me.chkAutoDownloadCastInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAutoDownloadCastInfo.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoDownloadCastInfo.ForeColor = System.Drawing.Color.Black
        Me.chkAutoDownloadCastInfo.Location = New System.Drawing.Point(152, 27)
        Me.chkAutoDownloadCastInfo.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAutoDownloadCastInfo.Name = "chkAutoDownloadCastInfo"
        Me.chkAutoDownloadCastInfo.Size = New System.Drawing.Size(218, 18)
        Me.chkAutoDownloadCastInfo.TabIndex = 112
        Me.chkAutoDownloadCastInfo.Text = "Automatically download cast information"
        Me.chkAutoDownloadCastInfo.UseVisualStyleBackColor = True
        '
        'Panel35
        '
        Me.Panel35.Controls.Add(Me.Label19)
        Me.Panel35.Controls.Add(Me.Label49)
        Me.Panel35.Controls.Add(Me.txtMovieTagImgSize)
        Me.Panel35.Controls.Add(Me.Label9)
        Me.Panel35.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel35.Location = New System.Drawing.Point(3, 3)
        Me.Panel35.Name = "Panel35"
        Me.Panel35.Size = New System.Drawing.Size(835, 53)
        Me.Panel35.TabIndex = 76
        Me.Panel35.Visible = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label19.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(263, 42)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "• Create tag categories and add tags to them below" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "• Double-click to change the tag ca" & _
    "tegory assignment" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "• You can also import tag catego" & _
    "ry presets"
        '
        'Label49
        '
        Me.Label49.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label49.ForeColor = System.Drawing.Color.Black
        Me.Label49.Location = New System.Drawing.Point(317, 6)
        Me.Label49.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(280, 48)
        Me.Label49.TabIndex = 44
        Me.Label49.Text = "If you have an image folder with the same category" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "name in your program folder, images for corres" & _
    "ponding" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "tags will be displayed."
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label49.Visible = False
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(632, 8)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 19)
        Me.Label9.TabIndex = 42
        Me.Label9.Text = "Image size %"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label9.Visible = False
        '
        'TabPage13
        '
        Me.TabPage13.AutoScroll = True
        Me.TabPage13.BackColor = System.Drawing.Color.White
        Me.TabPage13.Controls.Add(Me.Label58)
        Me.TabPage13.Controls.Add(Me.Panel12)
        Me.TabPage13.Controls.Add(Me.Label56)
        Me.TabPage13.Controls.Add(Me.Panel11)
        Me.TabPage13.Location = New System.Drawing.Point(4, 25)
        Me.TabPage13.Name = "TabPage13"
        Me.TabPage13.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage13.Size = New System.Drawing.Size(841, 642)
        Me.TabPage13.TabIndex = 1
        Me.TabPage13.Text = "Tag Filters"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Black
        Me.Label58.Location = New System.Drawing.Point(48, 304)
        Me.Label58.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(134, 15)
        Me.Label58.TabIndex = 48
        Me.Label58.Text = "Bypass Tag Exclusions"
        '
        'Panel12
        '
        Me.Panel12.BackColor = System.Drawing.Color.White
        Me.Panel12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel12.Controls.Add(Me.txtTagExclusionBypass)
        Me.Panel12.Controls.Add(Me.Label61)
        Me.Panel12.Location = New System.Drawing.Point(47, 320)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(429, 206)
        Me.Panel12.TabIndex = 47
        '
        'txtTagExclusionBypass
        '
        Me.txtTagExclusionBypass.BackColor = System.Drawing.Color.White
        Me.txtTagExclusionBypass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagExclusionBypass.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagExclusionBypass.ForeColor = System.Drawing.Color.Black
        Me.txtTagExclusionBypass.Location = New System.Drawing.Point(16, 40)
        Me.txtTagExclusionBypass.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTagExclusionBypass.Multiline = True
        Me.txtTagExclusionBypass.Name = "txtTagExclusionBypass"
        Me.txtTagExclusionBypass.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTagExclusionBypass.Size = New System.Drawing.Size(400, 136)
        Me.txtTagExclusionBypass.TabIndex = 46
        '
        'Label61
        '
        Me.Label61.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Black
        Me.Label61.Location = New System.Drawing.Point(8, 8)
        Me.Label61.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(400, 32)
        Me.Label61.TabIndex = 45
        Me.Label61.Text = "Enter any case-sensitive characters or words to bypass custom exclusion filter lo" & _
    "gic.  Use ; as a delimiter. <;>\%/""  will always be excluded."
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Black
        Me.Label56.Location = New System.Drawing.Point(48, 16)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(90, 15)
        Me.Label56.TabIndex = 46
        Me.Label56.Text = "Tag Exclusions"
        '
        'Panel11
        '
        Me.Panel11.BackColor = System.Drawing.Color.White
        Me.Panel11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel11.Controls.Add(Me.chkExcludeCapAll)
        Me.Panel11.Controls.Add(Me.chkExcludeCapStart)
        Me.Panel11.Controls.Add(Me.txtTagExclusion)
        Me.Panel11.Controls.Add(Me.Label57)
        Me.Panel11.Location = New System.Drawing.Point(47, 32)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(429, 254)
        Me.Panel11.TabIndex = 45
        '
        'txtTagExclusion
        '
        Me.txtTagExclusion.BackColor = System.Drawing.Color.White
        Me.txtTagExclusion.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagExclusion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagExclusion.ForeColor = System.Drawing.Color.Black
        Me.txtTagExclusion.Location = New System.Drawing.Point(16, 40)
        Me.txtTagExclusion.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTagExclusion.Multiline = True
        Me.txtTagExclusion.Name = "txtTagExclusion"
        Me.txtTagExclusion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtTagExclusion.Size = New System.Drawing.Size(400, 136)
        Me.txtTagExclusion.TabIndex = 46
        '
        'Label57
        '
        Me.Label57.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Black
        Me.Label57.Location = New System.Drawing.Point(8, 8)
        Me.Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(400, 32)
        Me.Label57.TabIndex = 45
        Me.Label57.Text = "Enter any case-sensitive characters or words to be excluded from Tag Values.  Use" & _
    " ; as a delimiter. <;>\%/""  will always be excluded."
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(476, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 20)
        Me.Label2.TabIndex = 46
        Me.Label2.Text = "Import preset"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Visible = False
        '
        'cmboImportPreset
        '
        Me.cmboImportPreset.BackColor = System.Drawing.Color.White
        Me.cmboImportPreset.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboImportPreset.ForeColor = System.Drawing.Color.Black
        Me.cmboImportPreset.FormattingEnabled = True
        Me.cmboImportPreset.Items.AddRange(New Object() {"standard tags", "adult tags", "[remove presets]"})
        Me.cmboImportPreset.Location = New System.Drawing.Point(572, 9)
        Me.cmboImportPreset.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboImportPreset.Name = "cmboImportPreset"
        Me.cmboImportPreset.Size = New System.Drawing.Size(96, 23)
        Me.cmboImportPreset.TabIndex = 45
        Me.cmboImportPreset.Visible = False
        '
        'TabPage7
        '
        Me.TabPage7.AutoScroll = True
        Me.TabPage7.BackColor = System.Drawing.Color.White
        Me.TabPage7.Controls.Add(Me.pnlImportMetadataSettings)
        Me.TabPage7.Location = New System.Drawing.Point(154, 4)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(867, 679)
        Me.TabPage7.TabIndex = 12
        Me.TabPage7.Text = "Import Settings"
        '
        'pnlImportMetadataSettings
        '
        Me.pnlImportMetadataSettings.AutoScroll = True
        Me.pnlImportMetadataSettings.Controls.Add(Me.gbImportNFOData)
        Me.pnlImportMetadataSettings.Controls.Add(Me.cbShowImportConfiguration)
        Me.pnlImportMetadataSettings.Controls.Add(Me.GroupBox25)
        Me.pnlImportMetadataSettings.Controls.Add(Me.grpImportConfiguration)
        Me.pnlImportMetadataSettings.Controls.Add(Me.chkExportBlankTags)
        Me.pnlImportMetadataSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlImportMetadataSettings.Location = New System.Drawing.Point(0, 0)
        Me.pnlImportMetadataSettings.Name = "pnlImportMetadataSettings"
        Me.pnlImportMetadataSettings.Size = New System.Drawing.Size(867, 679)
        Me.pnlImportMetadataSettings.TabIndex = 53
        '
        'gbImportNFOData
        '
        Me.gbImportNFOData.Controls.Add(Me.chkImportNFOData_SearchSubFolders)
        Me.gbImportNFOData.Controls.Add(Me.rbNFOFolderVideo)
        Me.gbImportNFOData.Controls.Add(Me.Label70)
        Me.gbImportNFOData.Controls.Add(Me.rbNFOFolderCustom)
        Me.gbImportNFOData.Controls.Add(Me.txtNFOCustomFolder)
        Me.gbImportNFOData.Controls.Add(Me.cbSelectCustomNFOFolder)
        Me.gbImportNFOData.Controls.Add(Me.chkImportNFOData_fanart)
        Me.gbImportNFOData.Controls.Add(Me.chkImportNFOData_thumbnail)
        Me.gbImportNFOData.Controls.Add(Me.chkImportNFOData_title)
        Me.gbImportNFOData.Controls.Add(Me.chkImportNFOData_tags)
        Me.gbImportNFOData.Controls.Add(Me.chkImportNFOData_description)
        Me.gbImportNFOData.Controls.Add(Me.txtImportNFOData_tags)
        Me.gbImportNFOData.Controls.Add(Me.txtImportNFOData_description)
        Me.gbImportNFOData.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.gbImportNFOData.Location = New System.Drawing.Point(40, 172)
        Me.gbImportNFOData.Name = "gbImportNFOData"
        Me.gbImportNFOData.Size = New System.Drawing.Size(576, 374)
        Me.gbImportNFOData.TabIndex = 58
        Me.gbImportNFOData.TabStop = False
        Me.gbImportNFOData.Text = "Import NFO data"
        '
        'chkImportNFOData_SearchSubFolders
        '
        Me.chkImportNFOData_SearchSubFolders.AutoSize = True
        Me.chkImportNFOData_SearchSubFolders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportNFOData_SearchSubFolders.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportNFOData_SearchSubFolders.ForeColor = System.Drawing.Color.Black
        Me.chkImportNFOData_SearchSubFolders.Location = New System.Drawing.Point(32, 112)
        Me.chkImportNFOData_SearchSubFolders.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportNFOData_SearchSubFolders.Name = "chkImportNFOData_SearchSubFolders"
        Me.chkImportNFOData_SearchSubFolders.Size = New System.Drawing.Size(181, 18)
        Me.chkImportNFOData_SearchSubFolders.TabIndex = 66
        Me.chkImportNFOData_SearchSubFolders.Text = "Search sub-folders for NFO files"
        Me.chkImportNFOData_SearchSubFolders.UseVisualStyleBackColor = True
        '
        'rbNFOFolderVideo
        '
        Me.rbNFOFolderVideo.AutoSize = True
        Me.rbNFOFolderVideo.Checked = True
        Me.rbNFOFolderVideo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbNFOFolderVideo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!)
        Me.rbNFOFolderVideo.ForeColor = System.Drawing.Color.Black
        Me.rbNFOFolderVideo.Location = New System.Drawing.Point(32, 48)
        Me.rbNFOFolderVideo.Margin = New System.Windows.Forms.Padding(2)
        Me.rbNFOFolderVideo.Name = "rbNFOFolderVideo"
        Me.rbNFOFolderVideo.Size = New System.Drawing.Size(123, 17)
        Me.rbNFOFolderVideo.TabIndex = 61
        Me.rbNFOFolderVideo.TabStop = True
        Me.rbNFOFolderVideo.Tag = "0"
        Me.rbNFOFolderVideo.Text = "Same folder as video"
        Me.rbNFOFolderVideo.UseVisualStyleBackColor = True
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label70.ForeColor = System.Drawing.Color.Black
        Me.Label70.Location = New System.Drawing.Point(31, 24)
        Me.Label70.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(113, 13)
        Me.Label70.TabIndex = 65
        Me.Label70.Text = "Search for NFO files in"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbNFOFolderCustom
        '
        Me.rbNFOFolderCustom.AutoSize = True
        Me.rbNFOFolderCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbNFOFolderCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!)
        Me.rbNFOFolderCustom.ForeColor = System.Drawing.Color.Black
        Me.rbNFOFolderCustom.Location = New System.Drawing.Point(32, 72)
        Me.rbNFOFolderCustom.Margin = New System.Windows.Forms.Padding(2)
        Me.rbNFOFolderCustom.Name = "rbNFOFolderCustom"
        Me.rbNFOFolderCustom.Size = New System.Drawing.Size(88, 17)
        Me.rbNFOFolderCustom.TabIndex = 62
        Me.rbNFOFolderCustom.Tag = "1"
        Me.rbNFOFolderCustom.Text = "Custom folder"
        Me.rbNFOFolderCustom.UseVisualStyleBackColor = True
        '
        'txtNFOCustomFolder
        '
        Me.txtNFOCustomFolder.BackColor = System.Drawing.Color.White
        Me.txtNFOCustomFolder.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtNFOCustomFolder.ForeColor = System.Drawing.Color.Black
        Me.txtNFOCustomFolder.Location = New System.Drawing.Point(123, 72)
        Me.txtNFOCustomFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.txtNFOCustomFolder.Name = "txtNFOCustomFolder"
        Me.txtNFOCustomFolder.ReadOnly = True
        Me.txtNFOCustomFolder.Size = New System.Drawing.Size(365, 21)
        Me.txtNFOCustomFolder.TabIndex = 63
        '
        'cbSelectCustomNFOFolder
        '
        Me.cbSelectCustomNFOFolder.AlwaysShowDropdownMenu = False
        Me.cbSelectCustomNFOFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectCustomNFOFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectCustomNFOFolder.LeftPadding = 0
        Me.cbSelectCustomNFOFolder.Location = New System.Drawing.Point(496, 72)
        Me.cbSelectCustomNFOFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSelectCustomNFOFolder.Name = "cbSelectCustomNFOFolder"
        Me.cbSelectCustomNFOFolder.ShowDropdownArrow = False
        Me.cbSelectCustomNFOFolder.Size = New System.Drawing.Size(24, 21)
        Me.cbSelectCustomNFOFolder.TabIndex = 64
        Me.cbSelectCustomNFOFolder.TabStop = False
        Me.cbSelectCustomNFOFolder.Text = "..."
        Me.cbSelectCustomNFOFolder.UseCustomColors = False
        Me.cbSelectCustomNFOFolder.UseCustomFont = False
        Me.cbSelectCustomNFOFolder.UseCustomTooltip = True
        Me.cbSelectCustomNFOFolder.UseVisualStyleBackColor = True
        '
        'chkImportNFOData_title
        '
        Me.chkImportNFOData_title.AutoSize = True
        Me.chkImportNFOData_title.Checked = True
        Me.chkImportNFOData_title.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportNFOData_title.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportNFOData_title.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportNFOData_title.ForeColor = System.Drawing.Color.Black
        Me.chkImportNFOData_title.Location = New System.Drawing.Point(32, 280)
        Me.chkImportNFOData_title.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportNFOData_title.Name = "chkImportNFOData_title"
        Me.chkImportNFOData_title.Size = New System.Drawing.Size(71, 18)
        Me.chkImportNFOData_title.TabIndex = 58
        Me.chkImportNFOData_title.Text = "Import title"
        Me.chkImportNFOData_title.UseVisualStyleBackColor = True
        '
        'chkImportNFOData_tags
        '
        Me.chkImportNFOData_tags.AutoSize = True
        Me.chkImportNFOData_tags.Checked = True
        Me.chkImportNFOData_tags.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportNFOData_tags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportNFOData_tags.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportNFOData_tags.ForeColor = System.Drawing.Color.Black
        Me.chkImportNFOData_tags.Location = New System.Drawing.Point(32, 213)
        Me.chkImportNFOData_tags.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportNFOData_tags.Name = "chkImportNFOData_tags"
        Me.chkImportNFOData_tags.Size = New System.Drawing.Size(94, 18)
        Me.chkImportNFOData_tags.TabIndex = 57
        Me.chkImportNFOData_tags.Text = "Import as tags:"
        Me.chkImportNFOData_tags.UseVisualStyleBackColor = True
        '
        'chkImportNFOData_description
        '
        Me.chkImportNFOData_description.AutoSize = True
        Me.chkImportNFOData_description.Checked = True
        Me.chkImportNFOData_description.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportNFOData_description.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportNFOData_description.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportNFOData_description.ForeColor = System.Drawing.Color.Black
        Me.chkImportNFOData_description.Location = New System.Drawing.Point(32, 152)
        Me.chkImportNFOData_description.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportNFOData_description.Name = "chkImportNFOData_description"
        Me.chkImportNFOData_description.Size = New System.Drawing.Size(126, 18)
        Me.chkImportNFOData_description.TabIndex = 56
        Me.chkImportNFOData_description.Text = "Import as description:"
        Me.chkImportNFOData_description.UseVisualStyleBackColor = True
        '
        'txtImportNFOData_tags
        '
        Me.txtImportNFOData_tags.BackColor = System.Drawing.Color.White
        Me.txtImportNFOData_tags.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtImportNFOData_tags.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImportNFOData_tags.ForeColor = System.Drawing.Color.Black
        Me.txtImportNFOData_tags.Location = New System.Drawing.Point(32, 236)
        Me.txtImportNFOData_tags.Margin = New System.Windows.Forms.Padding(2)
        Me.txtImportNFOData_tags.Name = "txtImportNFOData_tags"
        Me.txtImportNFOData_tags.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtImportNFOData_tags.Size = New System.Drawing.Size(488, 21)
        Me.txtImportNFOData_tags.TabIndex = 54
        Me.txtImportNFOData_tags.Text = "director;genre;set;studio;year;actor"
        '
        'txtImportNFOData_description
        '
        Me.txtImportNFOData_description.BackColor = System.Drawing.Color.White
        Me.txtImportNFOData_description.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtImportNFOData_description.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtImportNFOData_description.ForeColor = System.Drawing.Color.Black
        Me.txtImportNFOData_description.Location = New System.Drawing.Point(32, 175)
        Me.txtImportNFOData_description.Margin = New System.Windows.Forms.Padding(2)
        Me.txtImportNFOData_description.Name = "txtImportNFOData_description"
        Me.txtImportNFOData_description.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtImportNFOData_description.Size = New System.Drawing.Size(488, 21)
        Me.txtImportNFOData_description.TabIndex = 46
        Me.txtImportNFOData_description.Text = "title;year;episode;season;set;studio;country;language;mpaa;credits;director;rating" & _
    ";plot;actor"
        '
        'cbShowImportConfiguration
        '
        Me.cbShowImportConfiguration.AlwaysShowDropdownMenu = False
        Me.cbShowImportConfiguration.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbShowImportConfiguration.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbShowImportConfiguration.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowImportConfiguration.ForeColor = System.Drawing.Color.Black
        Me.cbShowImportConfiguration.LeftPadding = 0
        Me.cbShowImportConfiguration.Location = New System.Drawing.Point(40, 570)
        Me.cbShowImportConfiguration.Margin = New System.Windows.Forms.Padding(2)
        Me.cbShowImportConfiguration.Name = "cbShowImportConfiguration"
        Me.cbShowImportConfiguration.ShowDropdownArrow = False
        Me.cbShowImportConfiguration.Size = New System.Drawing.Size(200, 28)
        Me.cbShowImportConfiguration.TabIndex = 137
        Me.cbShowImportConfiguration.TabStop = False
        Me.cbShowImportConfiguration.Text = "Import configuration"
        Me.cbShowImportConfiguration.UseCustomColors = False
        Me.cbShowImportConfiguration.UseCustomFont = False
        Me.cbShowImportConfiguration.UseCustomTooltip = True
        Me.cbShowImportConfiguration.UseVisualStyleBackColor = True
        '
        'GroupBox25
        '
        Me.GroupBox25.Controls.Add(Me.chkImportMetadataForImages)
        Me.GroupBox25.Controls.Add(Me.chkImportMetadataForVideos)
        Me.GroupBox25.Controls.Add(Me.Label20)
        Me.GroupBox25.Controls.Add(Me.txtMetadata)
        Me.GroupBox25.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.GroupBox25.Location = New System.Drawing.Point(40, 16)
        Me.GroupBox25.Name = "GroupBox25"
        Me.GroupBox25.Size = New System.Drawing.Size(576, 136)
        Me.GroupBox25.TabIndex = 57
        Me.GroupBox25.TabStop = False
        Me.GroupBox25.Text = "Import metadata"
        '
        'chkImportMetadataForImages
        '
        Me.chkImportMetadataForImages.AutoSize = True
        Me.chkImportMetadataForImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportMetadataForImages.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportMetadataForImages.ForeColor = System.Drawing.Color.Black
        Me.chkImportMetadataForImages.Location = New System.Drawing.Point(184, 72)
        Me.chkImportMetadataForImages.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportMetadataForImages.Name = "chkImportMetadataForImages"
        Me.chkImportMetadataForImages.Size = New System.Drawing.Size(130, 18)
        Me.chkImportMetadataForImages.TabIndex = 54
        Me.chkImportMetadataForImages.Text = "Import image metadata"
        Me.chkImportMetadataForImages.UseVisualStyleBackColor = True
        '
        'chkImportMetadataForVideos
        '
        Me.chkImportMetadataForVideos.AutoSize = True
        Me.chkImportMetadataForVideos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportMetadataForVideos.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportMetadataForVideos.ForeColor = System.Drawing.Color.Black
        Me.chkImportMetadataForVideos.Location = New System.Drawing.Point(31, 72)
        Me.chkImportMetadataForVideos.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportMetadataForVideos.Name = "chkImportMetadataForVideos"
        Me.chkImportMetadataForVideos.Size = New System.Drawing.Size(128, 18)
        Me.chkImportMetadataForVideos.TabIndex = 53
        Me.chkImportMetadataForVideos.Text = "Import video metadata"
        Me.chkImportMetadataForVideos.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(31, 24)
        Me.Label20.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(496, 40)
        Me.Label20.TabIndex = 52
        Me.Label20.Text = "When adding new media, you can automatically import file metadata." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "NOTE: Turning this" & _
    " on may affect import performance"
        '
        'txtMetadata
        '
        Me.txtMetadata.BackColor = System.Drawing.Color.White
        Me.txtMetadata.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMetadata.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMetadata.ForeColor = System.Drawing.Color.Black
        Me.txtMetadata.Location = New System.Drawing.Point(31, 96)
        Me.txtMetadata.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMetadata.Name = "txtMetadata"
        Me.txtMetadata.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMetadata.Size = New System.Drawing.Size(488, 21)
        Me.txtMetadata.TabIndex = 46
        Me.txtMetadata.Text = "Tags;Title;Keyword;Rating;Genre;Directors;Producers;Writers;Year;Subject;Subtitle"
        '
        'grpImportConfiguration
        '
        Me.grpImportConfiguration.Controls.Add(Me.Label95)
        Me.grpImportConfiguration.Controls.Add(Me.Label93)
        Me.grpImportConfiguration.Controls.Add(Me.chkUseOldImageMetadataProcess)
        Me.grpImportConfiguration.Controls.Add(Me.chkUnhideMediaFiles)
        Me.grpImportConfiguration.Controls.Add(Me.chkUseOldMediaDetailsProcess)
        Me.grpImportConfiguration.Controls.Add(Me.Label91)
        Me.grpImportConfiguration.Controls.Add(Me.ImportTimeout)
        Me.grpImportConfiguration.Controls.Add(Me.Label90)
        Me.grpImportConfiguration.Controls.Add(Me.chkUseOldImportProcess)
        Me.grpImportConfiguration.Controls.Add(Me.ImportFileToDirectoryRatio)
        Me.grpImportConfiguration.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.grpImportConfiguration.Location = New System.Drawing.Point(40, 618)
        Me.grpImportConfiguration.Name = "grpImportConfiguration"
        Me.grpImportConfiguration.Size = New System.Drawing.Size(576, 160)
        Me.grpImportConfiguration.TabIndex = 56
        Me.grpImportConfiguration.TabStop = False
        Me.grpImportConfiguration.Text = "Import configuration"
        Me.grpImportConfiguration.Visible = False
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label95.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.Black
        Me.Label95.Location = New System.Drawing.Point(32, 24)
        Me.Label95.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(347, 16)
        Me.Label95.TabIndex = 139
        Me.Label95.Text = "It's recommended that you don't modify these settings"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label93.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.Color.Black
        Me.Label93.Location = New System.Drawing.Point(115, -261)
        Me.Label93.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(347, 16)
        Me.Label93.TabIndex = 138
        Me.Label93.Text = "It's recommended that you don't modify these settings"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseOldImageMetadataProcess
        '
        Me.chkUseOldImageMetadataProcess.AutoSize = True
        Me.chkUseOldImageMetadataProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseOldImageMetadataProcess.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.chkUseOldImageMetadataProcess.Location = New System.Drawing.Point(280, 120)
        Me.chkUseOldImageMetadataProcess.Name = "chkUseOldImageMetadataProcess"
        Me.chkUseOldImageMetadataProcess.Size = New System.Drawing.Size(180, 18)
        Me.chkUseOldImageMetadataProcess.TabIndex = 60
        Me.chkUseOldImageMetadataProcess.Text = "Use old image metadata process"
        Me.chkUseOldImageMetadataProcess.UseVisualStyleBackColor = True
        '
        'chkUnhideMediaFiles
        '
        Me.chkUnhideMediaFiles.AutoSize = True
        Me.chkUnhideMediaFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUnhideMediaFiles.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.chkUnhideMediaFiles.Location = New System.Drawing.Point(280, 96)
        Me.chkUnhideMediaFiles.Name = "chkUnhideMediaFiles"
        Me.chkUnhideMediaFiles.Size = New System.Drawing.Size(110, 18)
        Me.chkUnhideMediaFiles.TabIndex = 59
        Me.chkUnhideMediaFiles.Text = "Unhide media files"
        Me.chkUnhideMediaFiles.UseVisualStyleBackColor = True
        '
        'chkUseOldMediaDetailsProcess
        '
        Me.chkUseOldMediaDetailsProcess.AutoSize = True
        Me.chkUseOldMediaDetailsProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseOldMediaDetailsProcess.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.chkUseOldMediaDetailsProcess.Location = New System.Drawing.Point(32, 120)
        Me.chkUseOldMediaDetailsProcess.Name = "chkUseOldMediaDetailsProcess"
        Me.chkUseOldMediaDetailsProcess.Size = New System.Drawing.Size(167, 18)
        Me.chkUseOldMediaDetailsProcess.TabIndex = 58
        Me.chkUseOldMediaDetailsProcess.Text = "Use old media details process"
        Me.chkUseOldMediaDetailsProcess.UseVisualStyleBackColor = True
        '
        'Label91
        '
        Me.Label91.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label91.ForeColor = System.Drawing.Color.Black
        Me.Label91.Location = New System.Drawing.Point(248, 56)
        Me.Label91.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(72, 19)
        Me.Label91.TabIndex = 57
        Me.Label91.Text = "Timeout"
        Me.Label91.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label90
        '
        Me.Label90.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label90.ForeColor = System.Drawing.Color.Black
        Me.Label90.Location = New System.Drawing.Point(32, 56)
        Me.Label90.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(112, 19)
        Me.Label90.TabIndex = 54
        Me.Label90.Text = "File to directory ratio"
        Me.Label90.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseOldImportProcess
        '
        Me.chkUseOldImportProcess.AutoSize = True
        Me.chkUseOldImportProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseOldImportProcess.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.chkUseOldImportProcess.Location = New System.Drawing.Point(32, 96)
        Me.chkUseOldImportProcess.Name = "chkUseOldImportProcess"
        Me.chkUseOldImportProcess.Size = New System.Drawing.Size(134, 18)
        Me.chkUseOldImportProcess.TabIndex = 55
        Me.chkUseOldImportProcess.Text = "Use old import process"
        Me.chkUseOldImportProcess.UseVisualStyleBackColor = True
        '
        'chkExportBlankTags
        '
        Me.chkExportBlankTags.AutoSize = True
        Me.chkExportBlankTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkExportBlankTags.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.chkExportBlankTags.Location = New System.Drawing.Point(680, 536)
        Me.chkExportBlankTags.Name = "chkExportBlankTags"
        Me.chkExportBlankTags.Size = New System.Drawing.Size(442, 18)
        Me.chkExportBlankTags.TabIndex = 48
        Me.chkExportBlankTags.Text = "When exporting tags to file metadata, clear metadata tags if no tags exist in Eaz" & _
    "yFlixPix"
        Me.chkExportBlankTags.UseVisualStyleBackColor = True
        Me.chkExportBlankTags.Visible = False
        '
        'TabPage5
        '
        Me.TabPage5.AutoScroll = True
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.GroupBox7)
        Me.TabPage5.Location = New System.Drawing.Point(154, 4)
        Me.TabPage5.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(867, 679)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Security Password"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cbToggleShowPassword)
        Me.GroupBox7.Controls.Add(Me.Label16)
        Me.GroupBox7.Controls.Add(Me.txtConfirmPassword)
        Me.GroupBox7.Controls.Add(Me.Label11)
        Me.GroupBox7.Controls.Add(Me.txtNewPassword)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.txtOldPassword)
        Me.GroupBox7.Controls.Add(Me.cbApplyPassword)
        Me.GroupBox7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox7.ForeColor = System.Drawing.Color.Black
        Me.GroupBox7.Location = New System.Drawing.Point(40, 16)
        Me.GroupBox7.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox7.Size = New System.Drawing.Size(400, 224)
        Me.GroupBox7.TabIndex = 18
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Set a security password for accessing this program"
        '
        'cbToggleShowPassword
        '
        Me.cbToggleShowPassword.AlwaysShowDropdownMenu = False
        Me.cbToggleShowPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbToggleShowPassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbToggleShowPassword.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbToggleShowPassword.ForeColor = System.Drawing.Color.Black
        Me.cbToggleShowPassword.LeftPadding = 0
        Me.cbToggleShowPassword.Location = New System.Drawing.Point(48, 152)
        Me.cbToggleShowPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.cbToggleShowPassword.Name = "cbToggleShowPassword"
        Me.cbToggleShowPassword.ShowDropdownArrow = False
        Me.cbToggleShowPassword.Size = New System.Drawing.Size(128, 32)
        Me.cbToggleShowPassword.TabIndex = 11
        Me.cbToggleShowPassword.TabStop = False
        Me.cbToggleShowPassword.Text = "Show passwords"
        Me.cbToggleShowPassword.UseCustomColors = False
        Me.cbToggleShowPassword.UseCustomFont = False
        Me.cbToggleShowPassword.UseCustomTooltip = False
        Me.cbToggleShowPassword.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(26, 96)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 15)
        Me.Label16.TabIndex = 9
        Me.Label16.Text = "Confirm password:"
        '
        'txtConfirmPassword
        '
        Me.txtConfirmPassword.BackColor = System.Drawing.Color.White
        Me.txtConfirmPassword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtConfirmPassword.ForeColor = System.Drawing.Color.Black
        Me.txtConfirmPassword.Location = New System.Drawing.Point(144, 96)
        Me.txtConfirmPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPassword.Size = New System.Drawing.Size(214, 21)
        Me.txtConfirmPassword.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(42, 65)
        Me.Label11.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(93, 15)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "New password:"
        '
        'txtNewPassword
        '
        Me.txtNewPassword.BackColor = System.Drawing.Color.White
        Me.txtNewPassword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewPassword.ForeColor = System.Drawing.Color.Black
        Me.txtNewPassword.Location = New System.Drawing.Point(144, 65)
        Me.txtNewPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.txtNewPassword.Name = "txtNewPassword"
        Me.txtNewPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtNewPassword.Size = New System.Drawing.Size(214, 21)
        Me.txtNewPassword.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(46, 34)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(87, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Old password:"
        '
        'txtOldPassword
        '
        Me.txtOldPassword.BackColor = System.Drawing.Color.White
        Me.txtOldPassword.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOldPassword.ForeColor = System.Drawing.Color.Black
        Me.txtOldPassword.Location = New System.Drawing.Point(144, 34)
        Me.txtOldPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.txtOldPassword.Name = "txtOldPassword"
        Me.txtOldPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtOldPassword.Size = New System.Drawing.Size(214, 21)
        Me.txtOldPassword.TabIndex = 4
        '
        'cbApplyPassword
        '
        Me.cbApplyPassword.AlwaysShowDropdownMenu = False
        Me.cbApplyPassword.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplyPassword.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplyPassword.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbApplyPassword.ForeColor = System.Drawing.Color.Black
        Me.cbApplyPassword.Image = My.Resources.Resources.ezfp_command_password
        Me.cbApplyPassword.LeftPadding = 0
        Me.cbApplyPassword.Location = New System.Drawing.Point(200, 152)
        Me.cbApplyPassword.Margin = New System.Windows.Forms.Padding(2)
        Me.cbApplyPassword.Name = "cbApplyPassword"
        Me.cbApplyPassword.ShowDropdownArrow = False
        Me.cbApplyPassword.Size = New System.Drawing.Size(158, 32)
        Me.cbApplyPassword.TabIndex = 3
        Me.cbApplyPassword.TabStop = False
        Me.cbApplyPassword.Text = " Apply password"
        Me.cbApplyPassword.UseCustomColors = False
        Me.cbApplyPassword.UseCustomFont = False
        Me.cbApplyPassword.UseCustomTooltip = True
        Me.cbApplyPassword.UseVisualStyleBackColor = True
        '
        'TabPage11
        '
        Me.TabPage11.AutoScroll = True
        Me.TabPage11.BackColor = System.Drawing.Color.White
        Me.TabPage11.Controls.Add(Me.wbColorPicker)
        Me.TabPage11.Controls.Add(Me.Panel22)
        Me.TabPage11.Location = New System.Drawing.Point(154, 4)
        Me.TabPage11.Name = "TabPage11"
        Me.TabPage11.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.TabPage11.Size = New System.Drawing.Size(867, 679)
        Me.TabPage11.TabIndex = 8
        Me.TabPage11.Text = "Colors"
        '
        'wbColorPicker
        '
        Me.wbColorPicker.AllowWebBrowserDrop = False
        Me.wbColorPicker.CustomZoom = 100
        Me.wbColorPicker.CustomZoomPercentage = 0
        Me.wbColorPicker.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbColorPicker.Location = New System.Drawing.Point(5, 96)
        Me.wbColorPicker.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbColorPicker.Name = "wbColorPicker"
        Me.wbColorPicker.ScriptErrorsSuppressed = True
        Me.wbColorPicker.Size = New System.Drawing.Size(862, 583)
        Me.wbColorPicker.TabIndex = 0
        Me.wbColorPicker.UseCustomPercentageHighDPIOnly = False
        Me.wbColorPicker.UseGlobalZoom = True
        '
        'Panel22
        '
        Me.Panel22.Controls.Add(Me.cmboSelectTheme)
        Me.Panel22.Controls.Add(Me.Label34)
        Me.Panel22.Controls.Add(Me.lblAutoSelectColor)
        Me.Panel22.Controls.Add(Me.Label32)
        Me.Panel22.Controls.Add(Me.cbApplyAutoColorTheme)
        Me.Panel22.Controls.Add(Me.cbSaveTheme)
        Me.Panel22.Controls.Add(Me.lblTheme)
        Me.Panel22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel22.Location = New System.Drawing.Point(5, 0)
        Me.Panel22.Name = "Panel22"
        Me.Panel22.Size = New System.Drawing.Size(862, 96)
        Me.Panel22.TabIndex = 1
        '
        'cmboSelectTheme
        '
        Me.cmboSelectTheme.BackColor = System.Drawing.Color.White
        Me.cmboSelectTheme.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmboSelectTheme.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboSelectTheme.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboSelectTheme.ForeColor = System.Drawing.Color.Black
        Me.cmboSelectTheme.FormattingEnabled = True
        Me.cmboSelectTheme.ImageList = Me.ImageListThemes
        Me.cmboSelectTheme.Location = New System.Drawing.Point(136, 59)
        Me.cmboSelectTheme.Name = "cmboSelectTheme"
        Me.cmboSelectTheme.Size = New System.Drawing.Size(176, 22)
        Me.cmboSelectTheme.TabIndex = 124
        '
        'ImageListThemes
        '
        Me.ImageListThemes.ImageStream = CType(resources.GetObject("ImageListThemes.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListThemes.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListThemes.Images.SetKeyName(0, "red.jpg")
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(24, 8)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(440, 40)
        Me.Label34.TabIndex = 123
        Me.Label34.Text = "Select a theme and change its colors below" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Or select a color and " & _
    "a theme will automatically be created"
        '
        'Label32
        '
        Me.Label32.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(391, 59)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(120, 20)
        Me.Label32.TabIndex = 105
        Me.Label32.Text = "Select Color"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbApplyAutoColorTheme
        '
        Me.cbApplyAutoColorTheme.AlwaysShowDropdownMenu = False
        Me.cbApplyAutoColorTheme.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplyAutoColorTheme.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplyAutoColorTheme.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbApplyAutoColorTheme.ForeColor = System.Drawing.Color.Black
        Me.cbApplyAutoColorTheme.LeftPadding = 0
        Me.cbApplyAutoColorTheme.Location = New System.Drawing.Point(567, 58)
        Me.cbApplyAutoColorTheme.Margin = New System.Windows.Forms.Padding(2)
        Me.cbApplyAutoColorTheme.Name = "cbApplyAutoColorTheme"
        Me.cbApplyAutoColorTheme.ShowDropdownArrow = False
        Me.cbApplyAutoColorTheme.Size = New System.Drawing.Size(96, 24)
        Me.cbApplyAutoColorTheme.TabIndex = 104
        Me.cbApplyAutoColorTheme.TabStop = False
        Me.cbApplyAutoColorTheme.Tag = ""
        Me.cbApplyAutoColorTheme.Text = "create theme"
        Me.cbApplyAutoColorTheme.UseCustomColors = False
        Me.cbApplyAutoColorTheme.UseCustomFont = False
        Me.cbApplyAutoColorTheme.UseCustomTooltip = True
        Me.cbApplyAutoColorTheme.UseVisualStyleBackColor = True
        Me.cbApplyAutoColorTheme.Visible = False
        '
        'cbSaveTheme
        '
        Me.cbSaveTheme.AlwaysShowDropdownMenu = False
        Me.cbSaveTheme.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSaveTheme.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSaveTheme.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSaveTheme.ForeColor = System.Drawing.Color.Black
        Me.cbSaveTheme.Image = My.Resources.Resources.ezfp_command_savepreset
        Me.cbSaveTheme.LeftPadding = 0
        Me.cbSaveTheme.Location = New System.Drawing.Point(328, 58)
        Me.cbSaveTheme.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSaveTheme.Name = "cbSaveTheme"
        Me.cbSaveTheme.ShowDropdownArrow = False
        Me.cbSaveTheme.Size = New System.Drawing.Size(32, 24)
        Me.cbSaveTheme.TabIndex = 103
        Me.cbSaveTheme.TabStop = False
        Me.cbSaveTheme.Tag = "Save theme"
        Me.cbSaveTheme.UseCustomColors = False
        Me.cbSaveTheme.UseCustomFont = False
        Me.cbSaveTheme.UseCustomTooltip = True
        Me.cbSaveTheme.UseVisualStyleBackColor = True
        '
        'lblTheme
        '
        Me.lblTheme.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTheme.ForeColor = System.Drawing.Color.Black
        Me.lblTheme.Location = New System.Drawing.Point(8, 59)
        Me.lblTheme.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.Size = New System.Drawing.Size(120, 20)
        Me.lblTheme.TabIndex = 42
        Me.lblTheme.Text = "Select Theme"
        Me.lblTheme.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage28
        '
        Me.TabPage28.BackColor = System.Drawing.Color.White
        Me.TabPage28.Controls.Add(Me.pnlFontCSS)
        Me.TabPage28.Controls.Add(Me.pnlFontCSSbottom)
        Me.TabPage28.Location = New System.Drawing.Point(154, 4)
        Me.TabPage28.Name = "TabPage28"
        Me.TabPage28.Size = New System.Drawing.Size(867, 679)
        Me.TabPage28.TabIndex = 9
        Me.TabPage28.Text = "Fonts"
        '
        'pnlFontCSS
        '
        Me.pnlFontCSS.Controls.Add(Me.wbFonts)
        Me.pnlFontCSS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFontCSS.Location = New System.Drawing.Point(0, 42)
        Me.pnlFontCSS.Name = "pnlFontCSS"
        Me.pnlFontCSS.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlFontCSS.Size = New System.Drawing.Size(867, 637)
        Me.pnlFontCSS.TabIndex = 53
        '
        'wbFonts
        '
        Me.wbFonts.AllowWebBrowserDrop = False
        Me.wbFonts.CustomZoom = 100
        Me.wbFonts.CustomZoomPercentage = 0
        Me.wbFonts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbFonts.IsWebBrowserContextMenuEnabled = False
        Me.wbFonts.Location = New System.Drawing.Point(5, 5)
        Me.wbFonts.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbFonts.Name = "wbFonts"
        Me.wbFonts.ScriptErrorsSuppressed = True
        Me.wbFonts.Size = New System.Drawing.Size(857, 627)
        Me.wbFonts.TabIndex = 65
        Me.wbFonts.UseCustomPercentageHighDPIOnly = False
        Me.wbFonts.UseGlobalZoom = True
        '
        'pnlFontCSSbottom
        '
        Me.pnlFontCSSbottom.Controls.Add(Me.cbFontHelp)
        Me.pnlFontCSSbottom.Controls.Add(Me.cbApplyCustomCSS)
        Me.pnlFontCSSbottom.Controls.Add(Me.Label15)
        Me.pnlFontCSSbottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFontCSSbottom.Location = New System.Drawing.Point(0, 0)
        Me.pnlFontCSSbottom.Name = "pnlFontCSSbottom"
        Me.pnlFontCSSbottom.Size = New System.Drawing.Size(867, 42)
        Me.pnlFontCSSbottom.TabIndex = 52
        '
        'cbFontHelp
        '
        Me.cbFontHelp.AlwaysShowDropdownMenu = False
        Me.cbFontHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbFontHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFontHelp.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFontHelp.ForeColor = System.Drawing.Color.Black
        Me.cbFontHelp.Image = My.Resources.Resources.ezfp_command_help
        Me.cbFontHelp.LeftPadding = 0
        Me.cbFontHelp.Location = New System.Drawing.Point(632, 8)
        Me.cbFontHelp.Margin = New System.Windows.Forms.Padding(2)
        Me.cbFontHelp.Name = "cbFontHelp"
        Me.cbFontHelp.ShowDropdownArrow = False
        Me.cbFontHelp.Size = New System.Drawing.Size(40, 28)
        Me.cbFontHelp.TabIndex = 50
        Me.cbFontHelp.TabStop = False
        Me.cbFontHelp.Tag = "Help"
        Me.cbFontHelp.UseCustomColors = False
        Me.cbFontHelp.UseCustomFont = False
        Me.cbFontHelp.UseCustomTooltip = True
        Me.cbFontHelp.UseVisualStyleBackColor = True
        Me.cbFontHelp.Visible = False
        '
        'cbApplyCustomCSS
        '
        Me.cbApplyCustomCSS.AlwaysShowDropdownMenu = False
        Me.cbApplyCustomCSS.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplyCustomCSS.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplyCustomCSS.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbApplyCustomCSS.ForeColor = System.Drawing.Color.Black
        Me.cbApplyCustomCSS.Image = My.Resources.Resources.ezfp_command_savepreset
        Me.cbApplyCustomCSS.LeftPadding = 3
        Me.cbApplyCustomCSS.Location = New System.Drawing.Point(384, 7)
        Me.cbApplyCustomCSS.Margin = New System.Windows.Forms.Padding(2)
        Me.cbApplyCustomCSS.Name = "cbApplyCustomCSS"
        Me.cbApplyCustomCSS.ShowDropdownArrow = False
    End Sub

End Class
