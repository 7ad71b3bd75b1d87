Partial Class frmSettings
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeDatabaseCachePluginTabs()
        Me.cbApplyCustomCSS.Size = New System.Drawing.Size(168, 28)
        Me.cbApplyCustomCSS.TabIndex = 48
        Me.cbApplyCustomCSS.TabStop = False
        Me.cbApplyCustomCSS.Text = "Apply changes"
        Me.cbApplyCustomCSS.UseCustomColors = False
        Me.cbApplyCustomCSS.UseCustomFont = False
        Me.cbApplyCustomCSS.UseCustomTooltip = True
        Me.cbApplyCustomCSS.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(16, 13)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(352, 24)
        Me.Label15.TabIndex = 52
        Me.Label15.Text = "Change the font settings for the cooresponding display item below"
        '
        'TabPage29
        '
        Me.TabPage29.AutoScroll = True
        Me.TabPage29.BackColor = System.Drawing.Color.White
        Me.TabPage29.Controls.Add(Me.cbRestoreCustomImages)
        Me.TabPage29.Controls.Add(Me.cbBackupCustomImages)
        Me.TabPage29.Controls.Add(Me.GroupBox14)
        Me.TabPage29.Controls.Add(Me.pnlHidden2)
        Me.TabPage29.Controls.Add(Me.txtUserStats)
        Me.TabPage29.Controls.Add(Me.cbSwitchDB)
        Me.TabPage29.Controls.Add(Me.cbDisplayContent)
        Me.TabPage29.Location = New System.Drawing.Point(154, 4)
        Me.TabPage29.Name = "TabPage29"
        Me.TabPage29.Size = New System.Drawing.Size(867, 679)
        Me.TabPage29.TabIndex = 10
        Me.TabPage29.Text = "Database"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.cbImageFilesizeFix)
        Me.GroupBox14.Controls.Add(Me.nImageFilesizeFix)
        Me.GroupBox14.Controls.Add(Me.cbResetTagCategoryPresets)
        Me.GroupBox14.Location = New System.Drawing.Point(376, 296)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(320, 152)
        Me.GroupBox14.TabIndex = 68
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Miscellaneous fixes"
        Me.GroupBox14.Visible = False
        '
        'cbImageFilesizeFix
        '
        Me.cbImageFilesizeFix.AlwaysShowDropdownMenu = False
        Me.cbImageFilesizeFix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbImageFilesizeFix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbImageFilesizeFix.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbImageFilesizeFix.ForeColor = System.Drawing.Color.Black
        Me.cbImageFilesizeFix.LeftPadding = 0
        Me.cbImageFilesizeFix.Location = New System.Drawing.Point(16, 40)
        Me.cbImageFilesizeFix.Margin = New System.Windows.Forms.Padding(2)
        Me.cbImageFilesizeFix.Name = "cbImageFilesizeFix"
        Me.cbImageFilesizeFix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbImageFilesizeFix.ShowDropdownArrow = False
        Me.cbImageFilesizeFix.Size = New System.Drawing.Size(192, 28)
        Me.cbImageFilesizeFix.TabIndex = 64
        Me.cbImageFilesizeFix.TabStop = False
        Me.cbImageFilesizeFix.Text = "Image filesize fix"
        Me.cbImageFilesizeFix.UseCustomColors = False
        Me.cbImageFilesizeFix.UseCustomFont = False
        Me.cbImageFilesizeFix.UseCustomTooltip = True
        Me.cbImageFilesizeFix.UseVisualStyleBackColor = True
        '
        'cbResetTagCategoryPresets
        '
        Me.cbResetTagCategoryPresets.AlwaysShowDropdownMenu = False
        Me.cbResetTagCategoryPresets.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbResetTagCategoryPresets.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbResetTagCategoryPresets.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbResetTagCategoryPresets.ForeColor = System.Drawing.Color.Black
        Me.cbResetTagCategoryPresets.LeftPadding = 0
        Me.cbResetTagCategoryPresets.Location = New System.Drawing.Point(16, 88)
        Me.cbResetTagCategoryPresets.Margin = New System.Windows.Forms.Padding(2)
        Me.cbResetTagCategoryPresets.Name = "cbResetTagCategoryPresets"
        Me.cbResetTagCategoryPresets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbResetTagCategoryPresets.ShowDropdownArrow = False
        Me.cbResetTagCategoryPresets.Size = New System.Drawing.Size(192, 28)
        Me.cbResetTagCategoryPresets.TabIndex = 66
        Me.cbResetTagCategoryPresets.TabStop = False
        Me.cbResetTagCategoryPresets.Text = "Reset tag category presets"
        Me.cbResetTagCategoryPresets.UseCustomColors = False
        Me.cbResetTagCategoryPresets.UseCustomFont = False
        Me.cbResetTagCategoryPresets.UseCustomTooltip = True
        Me.cbResetTagCategoryPresets.UseVisualStyleBackColor = True
        '
        'pnlHidden2
        '
        Me.pnlHidden2.Controls.Add(Me.cbBackupDatabase)
        Me.pnlHidden2.Controls.Add(Me.cbDeleteUserContent)
        Me.pnlHidden2.Controls.Add(Me.cbCompactDB)
        Me.pnlHidden2.Controls.Add(Me.cbMPlayerFix)
        Me.pnlHidden2.Controls.Add(Me.gbDatabaseFixes)
        Me.pnlHidden2.Controls.Add(Me.Label65)
        Me.pnlHidden2.Controls.Add(Me.lblDatabaseInfo)
        Me.pnlHidden2.Controls.Add(Me.lblDatabaseInfo1)
        Me.pnlHidden2.Controls.Add(Me.cbShowUserStats)
        Me.pnlHidden2.Location = New System.Drawing.Point(320, 488)
        Me.pnlHidden2.Name = "pnlHidden2"
        Me.pnlHidden2.Size = New System.Drawing.Size(496, 576)
        Me.pnlHidden2.TabIndex = 67
        Me.pnlHidden2.Visible = False
        '
        'cbBackupDatabase
        '
        Me.cbBackupDatabase.AlwaysShowDropdownMenu = False
        Me.cbBackupDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBackupDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBackupDatabase.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBackupDatabase.ForeColor = System.Drawing.Color.Black
        Me.cbBackupDatabase.LeftPadding = 0
        Me.cbBackupDatabase.Location = New System.Drawing.Point(24, 16)
        Me.cbBackupDatabase.Margin = New System.Windows.Forms.Padding(2)
        Me.cbBackupDatabase.Name = "cbBackupDatabase"
        Me.cbBackupDatabase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbBackupDatabase.ShowDropdownArrow = False
        Me.cbBackupDatabase.Size = New System.Drawing.Size(272, 28)
        Me.cbBackupDatabase.TabIndex = 63
        Me.cbBackupDatabase.TabStop = False
        Me.cbBackupDatabase.Text = "Backup Database"
        Me.cbBackupDatabase.UseCustomColors = False
        Me.cbBackupDatabase.UseCustomFont = False
        Me.cbBackupDatabase.UseCustomTooltip = True
        Me.cbBackupDatabase.UseVisualStyleBackColor = True
        Me.cbBackupDatabase.Visible = False
        '
        'cbDeleteUserContent
        '
        Me.cbDeleteUserContent.AlwaysShowDropdownMenu = False
        Me.cbDeleteUserContent.BackColor = System.Drawing.Color.Crimson
        Me.cbDeleteUserContent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteUserContent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteUserContent.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteUserContent.ForeColor = System.Drawing.Color.White
        Me.cbDeleteUserContent.LeftPadding = 0
        Me.cbDeleteUserContent.Location = New System.Drawing.Point(24, 112)
        Me.cbDeleteUserContent.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteUserContent.Name = "cbDeleteUserContent"
        Me.cbDeleteUserContent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDeleteUserContent.ShowDropdownArrow = False
        Me.cbDeleteUserContent.Size = New System.Drawing.Size(272, 28)
        Me.cbDeleteUserContent.TabIndex = 29
        Me.cbDeleteUserContent.TabStop = False
        Me.cbDeleteUserContent.Text = "Delete all content from the database..."
        Me.cbDeleteUserContent.UseCustomColors = False
        Me.cbDeleteUserContent.UseCustomFont = False
        Me.cbDeleteUserContent.UseCustomTooltip = True
        Me.cbDeleteUserContent.UseVisualStyleBackColor = False
        Me.cbDeleteUserContent.Visible = False
        '
        'cbCompactDB
        '
        Me.cbCompactDB.AlwaysShowDropdownMenu = False
        Me.cbCompactDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCompactDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCompactDB.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCompactDB.ForeColor = System.Drawing.Color.Black
        Me.cbCompactDB.LeftPadding = 0
        Me.cbCompactDB.Location = New System.Drawing.Point(24, 64)
        Me.cbCompactDB.Margin = New System.Windows.Forms.Padding(2)
        Me.cbCompactDB.Name = "cbCompactDB"
        Me.cbCompactDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbCompactDB.ShowDropdownArrow = False
        Me.cbCompactDB.Size = New System.Drawing.Size(272, 28)
        Me.cbCompactDB.TabIndex = 53
        Me.cbCompactDB.TabStop = False
        Me.cbCompactDB.Text = "Compact database to free up disk space"
        Me.cbCompactDB.UseCustomColors = False
        Me.cbCompactDB.UseCustomFont = False
        Me.cbCompactDB.UseCustomTooltip = True
        Me.cbCompactDB.UseVisualStyleBackColor = True
        Me.cbCompactDB.Visible = False
        '
        'cbMPlayerFix
        '
        Me.cbMPlayerFix.AlwaysShowDropdownMenu = False
        Me.cbMPlayerFix.BackColor = System.Drawing.Color.Crimson
        Me.cbMPlayerFix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMPlayerFix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMPlayerFix.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMPlayerFix.ForeColor = System.Drawing.Color.White
        Me.cbMPlayerFix.LeftPadding = 0
        Me.cbMPlayerFix.Location = New System.Drawing.Point(24, 160)
        Me.cbMPlayerFix.Margin = New System.Windows.Forms.Padding(2)
        Me.cbMPlayerFix.Name = "cbMPlayerFix"
        Me.cbMPlayerFix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbMPlayerFix.ShowDropdownArrow = False
        Me.cbMPlayerFix.Size = New System.Drawing.Size(272, 28)
        Me.cbMPlayerFix.TabIndex = 62
        Me.cbMPlayerFix.TabStop = False
        Me.cbMPlayerFix.Text = "Player Config Fix"
        Me.cbMPlayerFix.UseCustomColors = False
        Me.cbMPlayerFix.UseCustomFont = False
        Me.cbMPlayerFix.UseCustomTooltip = True
        Me.cbMPlayerFix.UseVisualStyleBackColor = False
        Me.cbMPlayerFix.Visible = False
        '
        'gbDatabaseFixes
        '
        Me.gbDatabaseFixes.Controls.Add(Me.cbFormSettingsFix)
        Me.gbDatabaseFixes.Controls.Add(Me.cbUndoKeywordFix)
        Me.gbDatabaseFixes.Controls.Add(Me.cbRefreshImageTotals)
        Me.gbDatabaseFixes.Controls.Add(Me.cbKeywordFix)
        Me.gbDatabaseFixes.Controls.Add(Me.cbPatchContentCasing)
        Me.gbDatabaseFixes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDatabaseFixes.ForeColor = System.Drawing.Color.Black
        Me.gbDatabaseFixes.Location = New System.Drawing.Point(104, 450)
        Me.gbDatabaseFixes.Name = "gbDatabaseFixes"
        Me.gbDatabaseFixes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.gbDatabaseFixes.Size = New System.Drawing.Size(312, 312)
        Me.gbDatabaseFixes.TabIndex = 60
        Me.gbDatabaseFixes.TabStop = False
        Me.gbDatabaseFixes.Text = "Database fixes"
        Me.gbDatabaseFixes.Visible = False
        '
        'cbFormSettingsFix
        '
        Me.cbFormSettingsFix.AlwaysShowDropdownMenu = False
        Me.cbFormSettingsFix.BackColor = System.Drawing.Color.Crimson
        Me.cbFormSettingsFix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbFormSettingsFix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbFormSettingsFix.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFormSettingsFix.ForeColor = System.Drawing.Color.White
        Me.cbFormSettingsFix.LeftPadding = 0
        Me.cbFormSettingsFix.Location = New System.Drawing.Point(16, 272)
        Me.cbFormSettingsFix.Margin = New System.Windows.Forms.Padding(2)
        Me.cbFormSettingsFix.Name = "cbFormSettingsFix"
        Me.cbFormSettingsFix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbFormSettingsFix.ShowDropdownArrow = False
        Me.cbFormSettingsFix.Size = New System.Drawing.Size(272, 28)
        Me.cbFormSettingsFix.TabIndex = 61
        Me.cbFormSettingsFix.TabStop = False
        Me.cbFormSettingsFix.Text = "Window settings fix"
        Me.cbFormSettingsFix.UseCustomColors = False
        Me.cbFormSettingsFix.UseCustomFont = False
        Me.cbFormSettingsFix.UseCustomTooltip = True
        Me.cbFormSettingsFix.UseVisualStyleBackColor = False
        '
        'cbUndoKeywordFix
        '
        Me.cbUndoKeywordFix.AlwaysShowDropdownMenu = False
        Me.cbUndoKeywordFix.BackColor = System.Drawing.Color.Crimson
        Me.cbUndoKeywordFix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbUndoKeywordFix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbUndoKeywordFix.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUndoKeywordFix.ForeColor = System.Drawing.Color.White
        Me.cbUndoKeywordFix.LeftPadding = 0
        Me.cbUndoKeywordFix.Location = New System.Drawing.Point(16, 176)
        Me.cbUndoKeywordFix.Margin = New System.Windows.Forms.Padding(2)
        Me.cbUndoKeywordFix.Name = "cbUndoKeywordFix"
        Me.cbUndoKeywordFix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbUndoKeywordFix.ShowDropdownArrow = False
        Me.cbUndoKeywordFix.Size = New System.Drawing.Size(272, 28)
        Me.cbUndoKeywordFix.TabIndex = 60
        Me.cbUndoKeywordFix.TabStop = False
        Me.cbUndoKeywordFix.Text = "Undo Incorrectly Assigned Tags fix"
        Me.cbUndoKeywordFix.UseCustomColors = False
        Me.cbUndoKeywordFix.UseCustomFont = False
        Me.cbUndoKeywordFix.UseCustomTooltip = True
        Me.cbUndoKeywordFix.UseVisualStyleBackColor = False
        '
        'Label65
        '
        Me.Label65.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label65.ForeColor = System.Drawing.Color.Black
        Me.Label65.Location = New System.Drawing.Point(24, 296)
        Me.Label65.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label65.Size = New System.Drawing.Size(288, 48)
        Me.Label65.TabIndex = 61
        Me.Label65.Text = "Use the database manager to create a new DB, switch to a different DB or delete al" & _
    "l data by deleting " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "DB"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label65.Visible = False
        '
        'lblDatabaseInfo
        '
        Me.lblDatabaseInfo.AutoSize = True
        Me.lblDatabaseInfo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabaseInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDatabaseInfo.Location = New System.Drawing.Point(48, 232)
        Me.lblDatabaseInfo.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDatabaseInfo.Name = "lblDatabaseInfo"
        Me.lblDatabaseInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatabaseInfo.Size = New System.Drawing.Size(56, 14)
        Me.lblDatabaseInfo.TabIndex = 51
        Me.lblDatabaseInfo.Text = "Database:"
        Me.lblDatabaseInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDatabaseInfo.Visible = False
        '
        'cbShowUserStats
        '
        Me.cbShowUserStats.AlwaysShowDropdownMenu = False
        Me.cbShowUserStats.BackColor = System.Drawing.Color.Crimson
        Me.cbShowUserStats.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbShowUserStats.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbShowUserStats.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowUserStats.ForeColor = System.Drawing.Color.White
        Me.cbShowUserStats.LeftPadding = 0
        Me.cbShowUserStats.Location = New System.Drawing.Point(40, 384)
        Me.cbShowUserStats.Margin = New System.Windows.Forms.Padding(2)
        Me.cbShowUserStats.Name = "cbShowUserStats"
        Me.cbShowUserStats.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbShowUserStats.ShowDropdownArrow = False
        Me.cbShowUserStats.Size = New System.Drawing.Size(272, 28)
        Me.cbShowUserStats.TabIndex = 58
        Me.cbShowUserStats.TabStop = False
        Me.cbShowUserStats.Text = "System Stats"
        Me.cbShowUserStats.UseCustomColors = False
        Me.cbShowUserStats.UseCustomFont = False
        Me.cbShowUserStats.UseCustomTooltip = True
        Me.cbShowUserStats.UseVisualStyleBackColor = False
        Me.cbShowUserStats.Visible = False
        '
        'txtUserStats
        '
        Me.txtUserStats.BackColor = System.Drawing.Color.White
        Me.txtUserStats.Font = New System.Drawing.Font("Courier New", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUserStats.ForeColor = System.Drawing.Color.Black
        Me.txtUserStats.Location = New System.Drawing.Point(56, 120)
        Me.txtUserStats.Multiline = True
        Me.txtUserStats.Name = "txtUserStats"
        Me.txtUserStats.ReadOnly = True
        Me.txtUserStats.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserStats.Size = New System.Drawing.Size(272, 200)
        Me.txtUserStats.TabIndex = 57
        '
        'cbSwitchDB
        '
        Me.cbSwitchDB.AlwaysShowDropdownMenu = False
        Me.cbSwitchDB.BackColor = System.Drawing.Color.Crimson
        Me.cbSwitchDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSwitchDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSwitchDB.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSwitchDB.ForeColor = System.Drawing.Color.White
        Me.cbSwitchDB.LeftPadding = 0
        Me.cbSwitchDB.Location = New System.Drawing.Point(56, 24)
        Me.cbSwitchDB.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSwitchDB.Name = "cbSwitchDB"
        Me.cbSwitchDB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbSwitchDB.ShowDropdownArrow = False
        Me.cbSwitchDB.Size = New System.Drawing.Size(272, 28)
        Me.cbSwitchDB.TabIndex = 56
        Me.cbSwitchDB.TabStop = False
        Me.cbSwitchDB.Text = "Database manager..."
        Me.cbSwitchDB.UseCustomColors = False
        Me.cbSwitchDB.UseCustomFont = False
        Me.cbSwitchDB.UseCustomTooltip = True
        Me.cbSwitchDB.UseVisualStyleBackColor = False
        '
        'cbDisplayContent
        '
        Me.cbDisplayContent.AlwaysShowDropdownMenu = False
        Me.cbDisplayContent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDisplayContent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDisplayContent.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDisplayContent.ForeColor = System.Drawing.Color.Black
        Me.cbDisplayContent.LeftPadding = 0
        Me.cbDisplayContent.Location = New System.Drawing.Point(56, 72)
        Me.cbDisplayContent.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDisplayContent.Name = "cbDisplayContent"
        Me.cbDisplayContent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDisplayContent.ShowDropdownArrow = False
        Me.cbDisplayContent.Size = New System.Drawing.Size(272, 28)
        Me.cbDisplayContent.TabIndex = 3
        Me.cbDisplayContent.TabStop = False
        Me.cbDisplayContent.Text = "Display total media library stats"
        Me.cbDisplayContent.UseCustomColors = False
        Me.cbDisplayContent.UseCustomFont = False
        Me.cbDisplayContent.UseCustomTooltip = True
        Me.cbDisplayContent.UseVisualStyleBackColor = True
        '
        'TabPage23
        '
        Me.TabPage23.AutoScroll = True
        Me.TabPage23.BackColor = System.Drawing.Color.White
        Me.TabPage23.Controls.Add(Me.gbImageCache)
        Me.TabPage23.Controls.Add(Me.gbVideoCache)
        Me.TabPage23.Controls.Add(Me.pnlCacheCountStatus)
        Me.TabPage23.Location = New System.Drawing.Point(154, 4)
        Me.TabPage23.Name = "TabPage23"
        Me.TabPage23.Padding = New System.Windows.Forms.Padding(20, 0, 20, 10)
        Me.TabPage23.Size = New System.Drawing.Size(867, 679)
        Me.TabPage23.TabIndex = 11
        Me.TabPage23.Text = "Cache"
        '
        'gbImageCache
        '
        Me.gbImageCache.Controls.Add(Me.chkSaveCustomImageCacheToDB)
        Me.gbImageCache.Controls.Add(Me.cbDeleteThumbs1)
        Me.gbImageCache.Controls.Add(Me.btnClearImageCategoryFolderCountCache)
        Me.gbImageCache.Controls.Add(Me.lblPicCache3)
        Me.gbImageCache.Controls.Add(Me.cbDeleteThumbs2)
        Me.gbImageCache.Controls.Add(Me.lblPicCache4)
        Me.gbImageCache.Controls.Add(Me.lblPicCache1)
        Me.gbImageCache.Controls.Add(Me.cbDeleteThumbs)
        Me.gbImageCache.Controls.Add(Me.lblPicCache2)
        Me.gbImageCache.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbImageCache.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbImageCache.ForeColor = System.Drawing.Color.Black
        Me.gbImageCache.Location = New System.Drawing.Point(20, 416)
        Me.gbImageCache.Name = "gbImageCache"
        Me.gbImageCache.Size = New System.Drawing.Size(827, 256)
        Me.gbImageCache.TabIndex = 63
        Me.gbImageCache.TabStop = False
        Me.gbImageCache.Text = "Image cache"
        '
        'chkSaveCustomImageCacheToDB
        '
        Me.chkSaveCustomImageCacheToDB.AutoSize = True
        Me.chkSaveCustomImageCacheToDB.Checked = True
        Me.chkSaveCustomImageCacheToDB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaveCustomImageCacheToDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSaveCustomImageCacheToDB.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveCustomImageCacheToDB.ForeColor = System.Drawing.Color.Black
        Me.chkSaveCustomImageCacheToDB.Location = New System.Drawing.Point(368, 32)
        Me.chkSaveCustomImageCacheToDB.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSaveCustomImageCacheToDB.Name = "chkSaveCustomImageCacheToDB"
        Me.chkSaveCustomImageCacheToDB.Size = New System.Drawing.Size(217, 18)
        Me.chkSaveCustomImageCacheToDB.TabIndex = 122
        Me.chkSaveCustomImageCacheToDB.Text = "Save custom cache images to Database"
        Me.chkSaveCustomImageCacheToDB.UseVisualStyleBackColor = True
        Me.chkSaveCustomImageCacheToDB.Visible = False
        '
        'cbDeleteThumbs1
        '
        Me.cbDeleteThumbs1.AlwaysShowDropdownMenu = False
        Me.cbDeleteThumbs1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteThumbs1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteThumbs1.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteThumbs1.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteThumbs1.LeftPadding = 0
        Me.cbDeleteThumbs1.Location = New System.Drawing.Point(32, 32)
        Me.cbDeleteThumbs1.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteThumbs1.Name = "cbDeleteThumbs1"
        Me.cbDeleteThumbs1.ShowDropdownArrow = False
        Me.cbDeleteThumbs1.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteThumbs1.TabIndex = 20
        Me.cbDeleteThumbs1.TabStop = False
        Me.cbDeleteThumbs1.Text = "Clear category thumbnail cache"
        Me.cbDeleteThumbs1.UseCustomColors = False
        Me.cbDeleteThumbs1.UseCustomFont = False
        Me.cbDeleteThumbs1.UseCustomTooltip = True
        Me.cbDeleteThumbs1.UseVisualStyleBackColor = True
        '
        'btnClearImageCategoryFolderCountCache
        '
        Me.btnClearImageCategoryFolderCountCache.AlwaysShowDropdownMenu = False
        Me.btnClearImageCategoryFolderCountCache.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearImageCategoryFolderCountCache.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearImageCategoryFolderCountCache.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearImageCategoryFolderCountCache.ForeColor = System.Drawing.Color.Black
        Me.btnClearImageCategoryFolderCountCache.LeftPadding = 0
        Me.btnClearImageCategoryFolderCountCache.Location = New System.Drawing.Point(32, 200)
        Me.btnClearImageCategoryFolderCountCache.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClearImageCategoryFolderCountCache.Name = "btnClearImageCategoryFolderCountCache"
        Me.btnClearImageCategoryFolderCountCache.ShowDropdownArrow = False
        Me.btnClearImageCategoryFolderCountCache.Size = New System.Drawing.Size(224, 28)
        Me.btnClearImageCategoryFolderCountCache.TabIndex = 22
        Me.btnClearImageCategoryFolderCountCache.TabStop = False
        Me.btnClearImageCategoryFolderCountCache.Text = "Clear category/folder count cache"
        Me.btnClearImageCategoryFolderCountCache.UseCustomColors = False
        Me.btnClearImageCategoryFolderCountCache.UseCustomFont = False
        Me.btnClearImageCategoryFolderCountCache.UseCustomTooltip = True
        Me.btnClearImageCategoryFolderCountCache.UseVisualStyleBackColor = True
        '
        'lblPicCache3
        '
        Me.lblPicCache3.AutoSize = True
        Me.lblPicCache3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache3.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache3.Location = New System.Drawing.Point(288, 208)
        Me.lblPicCache3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache3.Name = "lblPicCache3"
        Me.lblPicCache3.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache3.TabIndex = 61
        Me.lblPicCache3.Text = "0kb"
        Me.lblPicCache3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDeleteThumbs2
        '
        Me.cbDeleteThumbs2.AlwaysShowDropdownMenu = False
        Me.cbDeleteThumbs2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteThumbs2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteThumbs2.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteThumbs2.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteThumbs2.LeftPadding = 0
        Me.cbDeleteThumbs2.Location = New System.Drawing.Point(32, 88)
        Me.cbDeleteThumbs2.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteThumbs2.Name = "cbDeleteThumbs2"
        Me.cbDeleteThumbs2.ShowDropdownArrow = False
        Me.cbDeleteThumbs2.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteThumbs2.TabIndex = 21
        Me.cbDeleteThumbs2.TabStop = False
        Me.cbDeleteThumbs2.Text = "Clear folder thumbnail cache"
        Me.cbDeleteThumbs2.UseCustomColors = False
        Me.cbDeleteThumbs2.UseCustomFont = False
        Me.cbDeleteThumbs2.UseCustomTooltip = True
        Me.cbDeleteThumbs2.UseVisualStyleBackColor = True
        '
        'lblPicCache4
        '
        Me.lblPicCache4.AutoSize = True
        Me.lblPicCache4.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache4.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache4.Location = New System.Drawing.Point(288, 152)
        Me.lblPicCache4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache4.Name = "lblPicCache4"
        Me.lblPicCache4.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache4.TabIndex = 60
        Me.lblPicCache4.Text = "0kb"
        Me.lblPicCache4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPicCache1
        '
        Me.lblPicCache1.AutoSize = True
        Me.lblPicCache1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache1.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache1.Location = New System.Drawing.Point(288, 39)
        Me.lblPicCache1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache1.Name = "lblPicCache1"
        Me.lblPicCache1.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache1.TabIndex = 58
        Me.lblPicCache1.Text = "0kb"
        Me.lblPicCache1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDeleteThumbs
        '
        Me.cbDeleteThumbs.AlwaysShowDropdownMenu = False
        Me.cbDeleteThumbs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteThumbs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteThumbs.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteThumbs.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteThumbs.LeftPadding = 0
        Me.cbDeleteThumbs.Location = New System.Drawing.Point(32, 144)
        Me.cbDeleteThumbs.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteThumbs.Name = "cbDeleteThumbs"
        Me.cbDeleteThumbs.ShowDropdownArrow = False
        Me.cbDeleteThumbs.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteThumbs.TabIndex = 19
        Me.cbDeleteThumbs.TabStop = False
        Me.cbDeleteThumbs.Text = "Clear image thumbnail cache"
        Me.cbDeleteThumbs.UseCustomColors = False
        Me.cbDeleteThumbs.UseCustomFont = False
        Me.cbDeleteThumbs.UseCustomTooltip = True
        Me.cbDeleteThumbs.UseVisualStyleBackColor = True
        '
        'lblPicCache2
        '
        Me.lblPicCache2.AutoSize = True
        Me.lblPicCache2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache2.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache2.Location = New System.Drawing.Point(288, 95)
        Me.lblPicCache2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache2.Name = "lblPicCache2"
        Me.lblPicCache2.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache2.TabIndex = 59
        Me.lblPicCache2.Text = "0kb"
        Me.lblPicCache2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbVideoCache
        '
        Me.gbVideoCache.Controls.Add(Me.cbDeleteVideoCache7)
        Me.gbVideoCache.Controls.Add(Me.lblVideoPreviewCache)
        Me.gbVideoCache.Controls.Add(Me.cbDeleteVideoCache6)
        Me.gbVideoCache.Controls.Add(Me.btnClearVideoCategoryFolderCountCache)
        Me.gbVideoCache.Controls.Add(Me.lblPicCache10)
        Me.gbVideoCache.Controls.Add(Me.cbDeleteVideoCache4)
        Me.gbVideoCache.Controls.Add(Me.cbDeleteVideoCache5)
        Me.gbVideoCache.Controls.Add(Me.lblPicCache8)
        Me.gbVideoCache.Controls.Add(Me.lblPicCache9)
        Me.gbVideoCache.Controls.Add(Me.cbDeleteVideoCache1)
        Me.gbVideoCache.Controls.Add(Me.cbDeleteVideoCache2)
        Me.gbVideoCache.Controls.Add(Me.lblPicCache7)
        Me.gbVideoCache.Controls.Add(Me.lblPicCache5)
        Me.gbVideoCache.Controls.Add(Me.cbDeleteVideoCache3)
        Me.gbVideoCache.Controls.Add(Me.lblPicCache6)
        Me.gbVideoCache.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbVideoCache.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbVideoCache.ForeColor = System.Drawing.Color.Black
        Me.gbVideoCache.Location = New System.Drawing.Point(20, 152)
        Me.gbVideoCache.Name = "gbVideoCache"
        Me.gbVideoCache.Size = New System.Drawing.Size(827, 264)
        Me.gbVideoCache.TabIndex = 64
        Me.gbVideoCache.TabStop = False
        Me.gbVideoCache.Text = "Video cache"
        '
        'cbDeleteVideoCache7
        '
        Me.cbDeleteVideoCache7.AlwaysShowDropdownMenu = False
        Me.cbDeleteVideoCache7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteVideoCache7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteVideoCache7.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteVideoCache7.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteVideoCache7.LeftPadding = 0
        Me.cbDeleteVideoCache7.Location = New System.Drawing.Point(368, 200)
        Me.cbDeleteVideoCache7.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteVideoCache7.Name = "cbDeleteVideoCache7"
        Me.cbDeleteVideoCache7.ShowDropdownArrow = False
        Me.cbDeleteVideoCache7.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteVideoCache7.TabIndex = 75
        Me.cbDeleteVideoCache7.TabStop = False
        Me.cbDeleteVideoCache7.Text = "Clear video scenes DB cache"
        Me.cbDeleteVideoCache7.UseCustomColors = False
        Me.cbDeleteVideoCache7.UseCustomFont = False
        Me.cbDeleteVideoCache7.UseCustomTooltip = True
        Me.cbDeleteVideoCache7.UseVisualStyleBackColor = True
        '
        'lblVideoPreviewCache
        '
        Me.lblVideoPreviewCache.AutoSize = True
        Me.lblVideoPreviewCache.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoPreviewCache.ForeColor = System.Drawing.Color.Black
        Me.lblVideoPreviewCache.Location = New System.Drawing.Point(624, 151)
        Me.lblVideoPreviewCache.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblVideoPreviewCache.Name = "lblVideoPreviewCache"
        Me.lblVideoPreviewCache.Size = New System.Drawing.Size(24, 14)
        Me.lblVideoPreviewCache.TabIndex = 74
        Me.lblVideoPreviewCache.Text = "0kb"
        Me.lblVideoPreviewCache.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDeleteVideoCache6
        '
        Me.cbDeleteVideoCache6.AlwaysShowDropdownMenu = False
        Me.cbDeleteVideoCache6.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteVideoCache6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteVideoCache6.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteVideoCache6.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteVideoCache6.LeftPadding = 0
        Me.cbDeleteVideoCache6.Location = New System.Drawing.Point(368, 144)
        Me.cbDeleteVideoCache6.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteVideoCache6.Name = "cbDeleteVideoCache6"
        Me.cbDeleteVideoCache6.ShowDropdownArrow = False
        Me.cbDeleteVideoCache6.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteVideoCache6.TabIndex = 73
        Me.cbDeleteVideoCache6.TabStop = False
        Me.cbDeleteVideoCache6.Text = "Clear video preview cache"
        Me.cbDeleteVideoCache6.UseCustomColors = False
        Me.cbDeleteVideoCache6.UseCustomFont = False
        Me.cbDeleteVideoCache6.UseCustomTooltip = True
        Me.cbDeleteVideoCache6.UseVisualStyleBackColor = True
        '
        'btnClearVideoCategoryFolderCountCache
        '
        Me.btnClearVideoCategoryFolderCountCache.AlwaysShowDropdownMenu = False
        Me.btnClearVideoCategoryFolderCountCache.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClearVideoCategoryFolderCountCache.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClearVideoCategoryFolderCountCache.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClearVideoCategoryFolderCountCache.ForeColor = System.Drawing.Color.Black
        Me.btnClearVideoCategoryFolderCountCache.LeftPadding = 0
        Me.btnClearVideoCategoryFolderCountCache.Location = New System.Drawing.Point(32, 200)
        Me.btnClearVideoCategoryFolderCountCache.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClearVideoCategoryFolderCountCache.Name = "btnClearVideoCategoryFolderCountCache"
        Me.btnClearVideoCategoryFolderCountCache.ShowDropdownArrow = False
        Me.btnClearVideoCategoryFolderCountCache.Size = New System.Drawing.Size(224, 28)
        Me.btnClearVideoCategoryFolderCountCache.TabIndex = 71
        Me.btnClearVideoCategoryFolderCountCache.TabStop = False
        Me.btnClearVideoCategoryFolderCountCache.Text = "Clear category/folder count cache"
        Me.btnClearVideoCategoryFolderCountCache.UseCustomColors = False
        Me.btnClearVideoCategoryFolderCountCache.UseCustomFont = False
        Me.btnClearVideoCategoryFolderCountCache.UseCustomTooltip = True
        Me.btnClearVideoCategoryFolderCountCache.UseVisualStyleBackColor = True
        '
        'lblPicCache10
        '
        Me.lblPicCache10.AutoSize = True
        Me.lblPicCache10.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache10.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache10.Location = New System.Drawing.Point(288, 208)
        Me.lblPicCache10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache10.Name = "lblPicCache10"
        Me.lblPicCache10.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache10.TabIndex = 72
        Me.lblPicCache10.Text = "0kb"
        Me.lblPicCache10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDeleteVideoCache4
        '
        Me.cbDeleteVideoCache4.AlwaysShowDropdownMenu = False
        Me.cbDeleteVideoCache4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteVideoCache4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteVideoCache4.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteVideoCache4.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteVideoCache4.LeftPadding = 0
        Me.cbDeleteVideoCache4.Location = New System.Drawing.Point(32, 32)
        Me.cbDeleteVideoCache4.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteVideoCache4.Name = "cbDeleteVideoCache4"
        Me.cbDeleteVideoCache4.ShowDropdownArrow = False
        Me.cbDeleteVideoCache4.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteVideoCache4.TabIndex = 67
        Me.cbDeleteVideoCache4.TabStop = False
        Me.cbDeleteVideoCache4.Text = "Clear category thumbnail cache"
        Me.cbDeleteVideoCache4.UseCustomColors = False
        Me.cbDeleteVideoCache4.UseCustomFont = False
        Me.cbDeleteVideoCache4.UseCustomTooltip = True
        Me.cbDeleteVideoCache4.UseVisualStyleBackColor = True
        '
        'cbDeleteVideoCache5
        '
        Me.cbDeleteVideoCache5.AlwaysShowDropdownMenu = False
        Me.cbDeleteVideoCache5.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteVideoCache5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteVideoCache5.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteVideoCache5.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteVideoCache5.LeftPadding = 0
        Me.cbDeleteVideoCache5.Location = New System.Drawing.Point(32, 88)
        Me.cbDeleteVideoCache5.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteVideoCache5.Name = "cbDeleteVideoCache5"
        Me.cbDeleteVideoCache5.ShowDropdownArrow = False
        Me.cbDeleteVideoCache5.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteVideoCache5.TabIndex = 68
        Me.cbDeleteVideoCache5.TabStop = False
        Me.cbDeleteVideoCache5.Text = "Clear folder thumbnail cache"
        Me.cbDeleteVideoCache5.UseCustomColors = False
        Me.cbDeleteVideoCache5.UseCustomFont = False
        Me.cbDeleteVideoCache5.UseCustomTooltip = True
        Me.cbDeleteVideoCache5.UseVisualStyleBackColor = True
        '
        'lblPicCache8
        '
        Me.lblPicCache8.AutoSize = True
        Me.lblPicCache8.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache8.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache8.Location = New System.Drawing.Point(288, 39)
        Me.lblPicCache8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache8.Name = "lblPicCache8"
        Me.lblPicCache8.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache8.TabIndex = 69
        Me.lblPicCache8.Text = "0kb"
        Me.lblPicCache8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPicCache9
        '
        Me.lblPicCache9.AutoSize = True
        Me.lblPicCache9.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache9.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache9.Location = New System.Drawing.Point(288, 95)
        Me.lblPicCache9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache9.Name = "lblPicCache9"
        Me.lblPicCache9.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache9.TabIndex = 70
        Me.lblPicCache9.Text = "0kb"
        Me.lblPicCache9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDeleteVideoCache1
        '
        Me.cbDeleteVideoCache1.AlwaysShowDropdownMenu = False
        Me.cbDeleteVideoCache1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteVideoCache1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteVideoCache1.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteVideoCache1.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteVideoCache1.LeftPadding = 0
        Me.cbDeleteVideoCache1.Location = New System.Drawing.Point(32, 144)
        Me.cbDeleteVideoCache1.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteVideoCache1.Name = "cbDeleteVideoCache1"
        Me.cbDeleteVideoCache1.ShowDropdownArrow = False
        Me.cbDeleteVideoCache1.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteVideoCache1.TabIndex = 62
        Me.cbDeleteVideoCache1.TabStop = False
        Me.cbDeleteVideoCache1.Text = "Clear video thumbnail cache"
        Me.cbDeleteVideoCache1.UseCustomColors = False
        Me.cbDeleteVideoCache1.UseCustomFont = False
        Me.cbDeleteVideoCache1.UseCustomTooltip = True
        Me.cbDeleteVideoCache1.UseVisualStyleBackColor = True
        '
        'cbDeleteVideoCache2
        '
        Me.cbDeleteVideoCache2.AlwaysShowDropdownMenu = False
        Me.cbDeleteVideoCache2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteVideoCache2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteVideoCache2.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteVideoCache2.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteVideoCache2.LeftPadding = 0
        Me.cbDeleteVideoCache2.Location = New System.Drawing.Point(368, 32)
        Me.cbDeleteVideoCache2.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteVideoCache2.Name = "cbDeleteVideoCache2"
        Me.cbDeleteVideoCache2.ShowDropdownArrow = False
        Me.cbDeleteVideoCache2.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteVideoCache2.TabIndex = 63
        Me.cbDeleteVideoCache2.TabStop = False
        Me.cbDeleteVideoCache2.Text = "Clear video clip thumbnail cache"
        Me.cbDeleteVideoCache2.UseCustomColors = False
        Me.cbDeleteVideoCache2.UseCustomFont = False
        Me.cbDeleteVideoCache2.UseCustomTooltip = True
        Me.cbDeleteVideoCache2.UseVisualStyleBackColor = True
        '
        'lblPicCache7
        '
        Me.lblPicCache7.AutoSize = True
        Me.lblPicCache7.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache7.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache7.Location = New System.Drawing.Point(624, 96)
        Me.lblPicCache7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache7.Name = "lblPicCache7"
        Me.lblPicCache7.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache7.TabIndex = 66
        Me.lblPicCache7.Text = "0kb"
        Me.lblPicCache7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPicCache5
        '
        Me.lblPicCache5.AutoSize = True
        Me.lblPicCache5.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache5.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache5.Location = New System.Drawing.Point(288, 151)
        Me.lblPicCache5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache5.Name = "lblPicCache5"
        Me.lblPicCache5.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache5.TabIndex = 64
        Me.lblPicCache5.Text = "0kb"
        Me.lblPicCache5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbDeleteVideoCache3
        '
        Me.cbDeleteVideoCache3.AlwaysShowDropdownMenu = False
        Me.cbDeleteVideoCache3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteVideoCache3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteVideoCache3.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteVideoCache3.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteVideoCache3.LeftPadding = 0
        Me.cbDeleteVideoCache3.Location = New System.Drawing.Point(368, 88)
        Me.cbDeleteVideoCache3.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteVideoCache3.Name = "cbDeleteVideoCache3"
        Me.cbDeleteVideoCache3.ShowDropdownArrow = False
        Me.cbDeleteVideoCache3.Size = New System.Drawing.Size(224, 28)
        Me.cbDeleteVideoCache3.TabIndex = 61
        Me.cbDeleteVideoCache3.TabStop = False
        Me.cbDeleteVideoCache3.Text = "Clear bookmark thumbnail cache"
        Me.cbDeleteVideoCache3.UseCustomColors = False
        Me.cbDeleteVideoCache3.UseCustomFont = False
        Me.cbDeleteVideoCache3.UseCustomTooltip = True
        Me.cbDeleteVideoCache3.UseVisualStyleBackColor = True
        '
        'lblPicCache6
        '
        Me.lblPicCache6.AutoSize = True
        Me.lblPicCache6.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPicCache6.ForeColor = System.Drawing.Color.Black
        Me.lblPicCache6.Location = New System.Drawing.Point(624, 39)
        Me.lblPicCache6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPicCache6.Name = "lblPicCache6"
        Me.lblPicCache6.Size = New System.Drawing.Size(24, 14)
        Me.lblPicCache6.TabIndex = 65
        Me.lblPicCache6.Text = "0kb"
        Me.lblPicCache6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCacheCountStatus
        '
        Me.pnlCacheCountStatus.AutoScroll = True
        Me.pnlCacheCountStatus.Controls.Add(Me.cbCompactDatabase)
        Me.pnlCacheCountStatus.Controls.Add(Me.cbRefreshImageCacheCount)
        Me.pnlCacheCountStatus.Controls.Add(Me.lblTotalDBSize)
        Me.pnlCacheCountStatus.Controls.Add(Me.lblTotalCacheSize)
        Me.pnlCacheCountStatus.Controls.Add(Me.cbClearAllCache)
        Me.pnlCacheCountStatus.Controls.Add(Me.picCacheCountProcessing)
        Me.pnlCacheCountStatus.Controls.Add(Me.lblCacheCountProcessing)
        Me.pnlCacheCountStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCacheCountStatus.Location = New System.Drawing.Point(20, 0)
        Me.pnlCacheCountStatus.Name = "pnlCacheCountStatus"
        Me.pnlCacheCountStatus.Size = New System.Drawing.Size(827, 152)
        Me.pnlCacheCountStatus.TabIndex = 65
        '
        'cbCompactDatabase
        '
        Me.cbCompactDatabase.AlwaysShowDropdownMenu = False
        Me.cbCompactDatabase.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbCompactDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCompactDatabase.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbCompactDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCompactDatabase.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbCompactDatabase.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbCompactDatabase.LeftPadding = 0
        Me.cbCompactDatabase.Location = New System.Drawing.Point(368, 40)
        Me.cbCompactDatabase.Name = "cbCompactDatabase"
        Me.cbCompactDatabase.ShowDropdownArrow = False
        Me.cbCompactDatabase.Size = New System.Drawing.Size(224, 28)
        Me.cbCompactDatabase.TabIndex = 69
        Me.cbCompactDatabase.TabStop = False
        Me.cbCompactDatabase.Tag = ""
        Me.cbCompactDatabase.Text = "Compact Database"
        Me.cbCompactDatabase.UseCustomColors = False
        Me.cbCompactDatabase.UseCustomFont = False
        Me.cbCompactDatabase.UseCustomTooltip = True
        Me.cbCompactDatabase.UseVisualStyleBackColor = False
        '
        'cbRefreshImageCacheCount
        '
        Me.cbRefreshImageCacheCount.AlwaysShowDropdownMenu = False
        Me.cbRefreshImageCacheCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbRefreshImageCacheCount.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRefreshImageCacheCount.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbRefreshImageCacheCount.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRefreshImageCacheCount.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbRefreshImageCacheCount.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbRefreshImageCacheCount.LeftPadding = 0
        Me.cbRefreshImageCacheCount.Location = New System.Drawing.Point(32, 88)
        Me.cbRefreshImageCacheCount.Name = "cbRefreshImageCacheCount"
        Me.cbRefreshImageCacheCount.ShowDropdownArrow = False
        Me.cbRefreshImageCacheCount.Size = New System.Drawing.Size(224, 28)
        Me.cbRefreshImageCacheCount.TabIndex = 62
        Me.cbRefreshImageCacheCount.TabStop = False
        Me.cbRefreshImageCacheCount.Tag = ""
        Me.cbRefreshImageCacheCount.Text = "Refresh"
        Me.cbRefreshImageCacheCount.UseCustomColors = False
        Me.cbRefreshImageCacheCount.UseCustomFont = False
        Me.cbRefreshImageCacheCount.UseCustomTooltip = True
        Me.cbRefreshImageCacheCount.UseVisualStyleBackColor = False
        '
        'lblTotalDBSize
        '
        Me.lblTotalDBSize.AutoSize = True
        Me.lblTotalDBSize.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDBSize.ForeColor = System.Drawing.Color.Black
        Me.lblTotalDBSize.Location = New System.Drawing.Point(368, 10)
        Me.lblTotalDBSize.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTotalDBSize.Name = "lblTotalDBSize"
        Me.lblTotalDBSize.Size = New System.Drawing.Size(160, 16)
        Me.lblTotalDBSize.TabIndex = 68
        Me.lblTotalDBSize.Text = "Total database size: 0kb"
        Me.lblTotalDBSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalCacheSize
        '
        Me.lblTotalCacheSize.AutoSize = True
        Me.lblTotalCacheSize.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalCacheSize.ForeColor = System.Drawing.Color.Black
        Me.lblTotalCacheSize.Location = New System.Drawing.Point(32, 10)
        Me.lblTotalCacheSize.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTotalCacheSize.Name = "lblTotalCacheSize"
        Me.lblTotalCacheSize.Size = New System.Drawing.Size(139, 16)
        Me.lblTotalCacheSize.TabIndex = 66
        Me.lblTotalCacheSize.Text = "Total cache size: 0kb"
        Me.lblTotalCacheSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbClearAllCache
        '
        Me.cbClearAllCache.AlwaysShowDropdownMenu = False
        Me.cbClearAllCache.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbClearAllCache.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClearAllCache.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbClearAllCache.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClearAllCache.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbClearAllCache.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbClearAllCache.LeftPadding = 0
        Me.cbClearAllCache.Location = New System.Drawing.Point(32, 40)
        Me.cbClearAllCache.Name = "cbClearAllCache"
        Me.cbClearAllCache.ShowDropdownArrow = False
        Me.cbClearAllCache.Size = New System.Drawing.Size(224, 28)
        Me.cbClearAllCache.TabIndex = 67
        Me.cbClearAllCache.TabStop = False
        Me.cbClearAllCache.Tag = ""
        Me.cbClearAllCache.Text = "Clear All"
        Me.cbClearAllCache.UseCustomColors = False
        Me.cbClearAllCache.UseCustomFont = False
        Me.cbClearAllCache.UseCustomTooltip = True
        Me.cbClearAllCache.UseVisualStyleBackColor = False
        '
        'picCacheCountProcessing
        '
        Me.picCacheCountProcessing.Location = New System.Drawing.Point(368, 95)
        Me.picCacheCountProcessing.Name = "picCacheCountProcessing"
        Me.picCacheCountProcessing.Size = New System.Drawing.Size(16, 16)
        Me.picCacheCountProcessing.TabIndex = 63
        Me.picCacheCountProcessing.TabStop = False
        Me.picCacheCountProcessing.Visible = False
        '
        'lblCacheCountProcessing
        '
        Me.lblCacheCountProcessing.AutoEllipsis = True
        Me.lblCacheCountProcessing.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCacheCountProcessing.ForeColor = System.Drawing.Color.Black
        Me.lblCacheCountProcessing.Location = New System.Drawing.Point(400, 88)
        Me.lblCacheCountProcessing.Name = "lblCacheCountProcessing"
        Me.lblCacheCountProcessing.Size = New System.Drawing.Size(152, 31)
        Me.lblCacheCountProcessing.TabIndex = 64
        Me.lblCacheCountProcessing.Text = "Refreshing cache counts..."
        Me.lblCacheCountProcessing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCacheCountProcessing.Visible = False
        '
        'TabPage9
        '
        Me.TabPage9.BackColor = System.Drawing.Color.White
        Me.TabPage9.Controls.Add(Me.wbPlugins)
        Me.TabPage9.Controls.Add(Me.Panel14)
        Me.TabPage9.Controls.Add(Me.Panel8)
        Me.TabPage9.Location = New System.Drawing.Point(154, 4)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(20, 10, 20, 0)
        Me.TabPage9.Size = New System.Drawing.Size(867, 679)
        Me.TabPage9.TabIndex = 13
        Me.TabPage9.Text = "Plugins"
        '
        'wbPlugins
        '
        Me.wbPlugins.AllowWebBrowserDrop = False
        Me.wbPlugins.CustomZoom = 100
        Me.wbPlugins.CustomZoomPercentage = 0
        Me.wbPlugins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbPlugins.IsWebBrowserContextMenuEnabled = False
        Me.wbPlugins.Location = New System.Drawing.Point(20, 58)
        Me.wbPlugins.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbPlugins.Name = "wbPlugins"
        Me.wbPlugins.ScriptErrorsSuppressed = True
        Me.wbPlugins.Size = New System.Drawing.Size(827, 621)
        Me.wbPlugins.TabIndex = 66
        Me.wbPlugins.UseCustomPercentageHighDPIOnly = False
        Me.wbPlugins.UseGlobalZoom = True
        Me.wbPlugins.WebBrowserShortcutsEnabled = False
        '
        'Panel14
        '
        Me.Panel14.Controls.Add(Me.lstvPlugins)
        Me.Panel14.Controls.Add(Me.pnlPluginDescription)
        Me.Panel14.Location = New System.Drawing.Point(20, 58)
        Me.Panel14.Name = "Panel14"
        Me.Panel14.Size = New System.Drawing.Size(364, 230)
        Me.Panel14.TabIndex = 2
        Me.Panel14.Visible = False
        '
        'lstvPlugins
        '
        Me.lstvPlugins.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvPlugins.BackColor = System.Drawing.Color.White
        Me.lstvPlugins.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstvPlugins.CheckboxIdx = 0
        Me.lstvPlugins.CheckboxTooltip = ""
        Me.lstvPlugins.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colInstalled, Me.ColPlugin, Me.colKey, Me.colDescription, Me.colWebsite})
        Me.lstvPlugins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvPlugins.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvPlugins.ForeColor = System.Drawing.Color.Black
        Me.lstvPlugins.FullRowSelect = True
        Me.lstvPlugins.GridLines = True
        Me.lstvPlugins.HasIcon = True
        Me.lstvPlugins.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvPlugins.HideSelection = False
        Me.lstvPlugins.IconIdx = 0
        Me.lstvPlugins.IconSize = 12
        Me.lstvPlugins.Location = New System.Drawing.Point(0, 0)
        Me.lstvPlugins.MultiSelect = False
        Me.lstvPlugins.Name = "lstvPlugins"
        Me.lstvPlugins.OwnerDraw = True
        Me.lstvPlugins.Size = New System.Drawing.Size(123, 230)
        Me.lstvPlugins.SortDesc = Nothing
        Me.lstvPlugins.SortKey = Nothing
        Me.lstvPlugins.TabIndex = 0
        Me.lstvPlugins.UseCheckboxIcons = True
        Me.lstvPlugins.UseCompatibleStateImageBehavior = False
        Me.lstvPlugins.View = System.Windows.Forms.View.Details
        '
        'colInstalled
        '
        Me.colInstalled.Text = "  Installed"
        Me.colInstalled.Width = 74
        '
        'ColPlugin
        '
        Me.ColPlugin.Text = "Plugin Name"
        Me.ColPlugin.Width = 402
        '
        'colKey
        '
        Me.colKey.Text = "ID"
        Me.colKey.Width = 0
        '
        'colDescription
        '
        Me.colDescription.Text = "Description"
        Me.colDescription.Width = 0
        '
        'colWebsite
        '
        Me.colWebsite.Text = "URL"
        Me.colWebsite.Width = 0
        '
        'pnlPluginDescription
        '
        Me.pnlPluginDescription.Controls.Add(Me.chkInstallKLite)
        Me.pnlPluginDescription.Controls.Add(Me.chkInstallAdultPlugin)
        Me.pnlPluginDescription.Controls.Add(Me.chkEnablePremiumPlugins)
    End Sub

End Class
