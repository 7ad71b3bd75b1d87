Partial Class frmSettings
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeMaintenanceAndAdditionalTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.pnlPluginDescription.Controls.Add(Me.picPluginLogo)
        Me.pnlPluginDescription.Controls.Add(Me.linkPlugin)
        Me.pnlPluginDescription.Controls.Add(Me.lblPluginDescription)
        Me.pnlPluginDescription.Controls.Add(Me.Panel13)
        Me.pnlPluginDescription.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlPluginDescription.Location = New System.Drawing.Point(123, 0)
        Me.pnlPluginDescription.Name = "pnlPluginDescription"
        Me.pnlPluginDescription.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.pnlPluginDescription.Size = New System.Drawing.Size(241, 230)
        Me.pnlPluginDescription.TabIndex = 1
        '
        'chkInstallKLite
        '
        Me.chkInstallKLite.AutoSize = True
        Me.chkInstallKLite.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkInstallKLite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkInstallKLite.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInstallKLite.ForeColor = System.Drawing.Color.Black
        Me.chkInstallKLite.Location = New System.Drawing.Point(10, 547)
        Me.chkInstallKLite.Margin = New System.Windows.Forms.Padding(2)
        Me.chkInstallKLite.Name = "chkInstallKLite"
        Me.chkInstallKLite.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.chkInstallKLite.Size = New System.Drawing.Size(221, 28)
        Me.chkInstallKLite.TabIndex = 120
        Me.chkInstallKLite.Text = "Install KLite Plugin"
        Me.chkInstallKLite.UseVisualStyleBackColor = True
        Me.chkInstallKLite.Visible = False
        '
        'chkInstallAdultPlugin
        '
        Me.chkInstallAdultPlugin.AutoSize = True
        Me.chkInstallAdultPlugin.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkInstallAdultPlugin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkInstallAdultPlugin.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInstallAdultPlugin.ForeColor = System.Drawing.Color.Black
        Me.chkInstallAdultPlugin.Location = New System.Drawing.Point(10, 519)
        Me.chkInstallAdultPlugin.Margin = New System.Windows.Forms.Padding(2)
        Me.chkInstallAdultPlugin.Name = "chkInstallAdultPlugin"
        Me.chkInstallAdultPlugin.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.chkInstallAdultPlugin.Size = New System.Drawing.Size(221, 28)
        Me.chkInstallAdultPlugin.TabIndex = 119
        Me.chkInstallAdultPlugin.Text = "Install Adult Plugin"
        Me.chkInstallAdultPlugin.UseVisualStyleBackColor = True
        Me.chkInstallAdultPlugin.Visible = False
        '
        'chkEnablePremiumPlugins
        '
        Me.chkEnablePremiumPlugins.AutoSize = True
        Me.chkEnablePremiumPlugins.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkEnablePremiumPlugins.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnablePremiumPlugins.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnablePremiumPlugins.ForeColor = System.Drawing.Color.Black
        Me.chkEnablePremiumPlugins.Location = New System.Drawing.Point(10, 491)
        Me.chkEnablePremiumPlugins.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEnablePremiumPlugins.Name = "chkEnablePremiumPlugins"
        Me.chkEnablePremiumPlugins.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.chkEnablePremiumPlugins.Size = New System.Drawing.Size(221, 28)
        Me.chkEnablePremiumPlugins.TabIndex = 118
        Me.chkEnablePremiumPlugins.Text = "Enable premium plugins"
        Me.chkEnablePremiumPlugins.UseVisualStyleBackColor = True
        Me.chkEnablePremiumPlugins.Visible = False
        '
        'picPluginLogo
        '
        Me.picPluginLogo.Dock = System.Windows.Forms.DockStyle.Top
        Me.picPluginLogo.Location = New System.Drawing.Point(10, 330)
        Me.picPluginLogo.Name = "picPluginLogo"
        Me.picPluginLogo.Size = New System.Drawing.Size(221, 161)
        Me.picPluginLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.picPluginLogo.TabIndex = 9
        Me.picPluginLogo.TabStop = False
        Me.picPluginLogo.Visible = False
        '
        'linkPlugin
        '
        Me.linkPlugin.AutoSize = True
        Me.linkPlugin.Dock = System.Windows.Forms.DockStyle.Top
        Me.linkPlugin.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkPlugin.Location = New System.Drawing.Point(10, 296)
        Me.linkPlugin.Name = "linkPlugin"
        Me.linkPlugin.Padding = New System.Windows.Forms.Padding(0, 0, 0, 20)
        Me.linkPlugin.Size = New System.Drawing.Size(0, 34)
        Me.linkPlugin.TabIndex = 8
        '
        'lblPluginDescription
        '
        Me.lblPluginDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPluginDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPluginDescription.Location = New System.Drawing.Point(10, 104)
        Me.lblPluginDescription.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblPluginDescription.Name = "lblPluginDescription"
        Me.lblPluginDescription.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblPluginDescription.Size = New System.Drawing.Size(221, 192)
        Me.lblPluginDescription.TabIndex = 6
        Me.lblPluginDescription.Text = "Select a plugin to view its description"
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.cbDeletePlugin)
        Me.Panel13.Controls.Add(Me.cbInstallPlugin)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(10, 0)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(221, 104)
        Me.Panel13.TabIndex = 7
        '
        'cbDeletePlugin
        '
        Me.cbDeletePlugin.AlwaysShowDropdownMenu = False
        Me.cbDeletePlugin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeletePlugin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeletePlugin.LeftPadding = 0
        Me.cbDeletePlugin.Location = New System.Drawing.Point(0, 56)
        Me.cbDeletePlugin.Name = "cbDeletePlugin"
        Me.cbDeletePlugin.ShowDropdownArrow = False
        Me.cbDeletePlugin.Size = New System.Drawing.Size(144, 32)
        Me.cbDeletePlugin.TabIndex = 1
        Me.cbDeletePlugin.TabStop = False
        Me.cbDeletePlugin.Text = "Remove Plugin"
        Me.cbDeletePlugin.UseCustomColors = False
        Me.cbDeletePlugin.UseCustomFont = False
        Me.cbDeletePlugin.UseCustomTooltip = True
        Me.cbDeletePlugin.UseVisualStyleBackColor = True
        '
        'cbInstallPlugin
        '
        Me.cbInstallPlugin.AlwaysShowDropdownMenu = False
        Me.cbInstallPlugin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbInstallPlugin.Enabled = False
        Me.cbInstallPlugin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbInstallPlugin.LeftPadding = 0
        Me.cbInstallPlugin.Location = New System.Drawing.Point(0, 0)
        Me.cbInstallPlugin.Name = "cbInstallPlugin"
        Me.cbInstallPlugin.ShowDropdownArrow = False
        Me.cbInstallPlugin.Size = New System.Drawing.Size(144, 32)
        Me.cbInstallPlugin.TabIndex = 0
        Me.cbInstallPlugin.TabStop = False
        Me.cbInstallPlugin.Text = "Install Plugin"
        Me.cbInstallPlugin.UseCustomColors = False
        Me.cbInstallPlugin.UseCustomFont = False
        Me.cbInstallPlugin.UseCustomTooltip = True
        Me.cbInstallPlugin.UseVisualStyleBackColor = True
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Label69)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(20, 10)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(827, 48)
        Me.Panel8.TabIndex = 1
        '
        'Label69
        '
        Me.Label69.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label69.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label69.Location = New System.Drawing.Point(0, 0)
        Me.Label69.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(827, 48)
        Me.Label69.TabIndex = 5
        Me.Label69.Text = "Select additional plugins to install below" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Some plugins may requi" & _
    "re an internet connection to download components"
        '
        'TabPage26
        '
        Me.TabPage26.BackColor = System.Drawing.Color.White
        Me.TabPage26.Controls.Add(Me.Panel6)
        Me.TabPage26.Controls.Add(Me.Label101)
        Me.TabPage26.Location = New System.Drawing.Point(154, 4)
        Me.TabPage26.Name = "TabPage26"
        Me.TabPage26.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPage26.Size = New System.Drawing.Size(867, 679)
        Me.TabPage26.TabIndex = 15
        Me.TabPage26.Text = "File Maintenance"
        '
        'Panel6
        '
        Me.Panel6.AutoScroll = True
        Me.Panel6.Controls.Add(Me.txtFileMaintenanceImportFile)
        Me.Panel6.Controls.Add(Me.cbBackupDatabase2)
        Me.Panel6.Controls.Add(Me.fileMaintenanceRunUpdate)
        Me.Panel6.Controls.Add(Me.fileMaintenanceRenameExternalFiles)
        Me.Panel6.Controls.Add(Me.fileMaintenanceSelectImportFile)
        Me.Panel6.Controls.Add(Me.Label100)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(10, 184)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(847, 485)
        Me.Panel6.TabIndex = 8
        '
        'txtFileMaintenanceImportFile
        '
        Me.txtFileMaintenanceImportFile.BackColor = System.Drawing.Color.White
        Me.txtFileMaintenanceImportFile.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFileMaintenanceImportFile.ForeColor = System.Drawing.Color.Black
        Me.txtFileMaintenanceImportFile.Location = New System.Drawing.Point(24, 40)
        Me.txtFileMaintenanceImportFile.Margin = New System.Windows.Forms.Padding(2)
        Me.txtFileMaintenanceImportFile.Name = "txtFileMaintenanceImportFile"
        Me.txtFileMaintenanceImportFile.Size = New System.Drawing.Size(376, 21)
        Me.txtFileMaintenanceImportFile.TabIndex = 127
        '
        'cbBackupDatabase2
        '
        Me.cbBackupDatabase2.AlwaysShowDropdownMenu = False
        Me.cbBackupDatabase2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBackupDatabase2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBackupDatabase2.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBackupDatabase2.ForeColor = System.Drawing.Color.Black
        Me.cbBackupDatabase2.LeftPadding = 0
        Me.cbBackupDatabase2.Location = New System.Drawing.Point(224, 112)
        Me.cbBackupDatabase2.Margin = New System.Windows.Forms.Padding(2)
        Me.cbBackupDatabase2.Name = "cbBackupDatabase2"
        Me.cbBackupDatabase2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbBackupDatabase2.ShowDropdownArrow = False
        Me.cbBackupDatabase2.Size = New System.Drawing.Size(168, 32)
        Me.cbBackupDatabase2.TabIndex = 105
        Me.cbBackupDatabase2.TabStop = False
        Me.cbBackupDatabase2.Text = "Backup Database"
        Me.cbBackupDatabase2.UseCustomColors = False
        Me.cbBackupDatabase2.UseCustomFont = False
        Me.cbBackupDatabase2.UseCustomTooltip = True
        Me.cbBackupDatabase2.UseVisualStyleBackColor = True
        '
        'fileMaintenanceRunUpdate
        '
        Me.fileMaintenanceRunUpdate.AlwaysShowDropdownMenu = False
        Me.fileMaintenanceRunUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fileMaintenanceRunUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.fileMaintenanceRunUpdate.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileMaintenanceRunUpdate.ForeColor = System.Drawing.Color.Black
        Me.fileMaintenanceRunUpdate.LeftPadding = 0
        Me.fileMaintenanceRunUpdate.Location = New System.Drawing.Point(24, 112)
        Me.fileMaintenanceRunUpdate.Margin = New System.Windows.Forms.Padding(2)
        Me.fileMaintenanceRunUpdate.Name = "fileMaintenanceRunUpdate"
        Me.fileMaintenanceRunUpdate.ShowDropdownArrow = False
        Me.fileMaintenanceRunUpdate.Size = New System.Drawing.Size(168, 32)
        Me.fileMaintenanceRunUpdate.TabIndex = 103
        Me.fileMaintenanceRunUpdate.TabStop = False
        Me.fileMaintenanceRunUpdate.Text = "Run!"
        Me.fileMaintenanceRunUpdate.UseCustomColors = False
        Me.fileMaintenanceRunUpdate.UseCustomFont = False
        Me.fileMaintenanceRunUpdate.UseCustomTooltip = True
        Me.fileMaintenanceRunUpdate.UseVisualStyleBackColor = True
        '
        'fileMaintenanceSelectImportFile
        '
        Me.fileMaintenanceSelectImportFile.AlwaysShowDropdownMenu = False
        Me.fileMaintenanceSelectImportFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.fileMaintenanceSelectImportFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.fileMaintenanceSelectImportFile.LeftPadding = 0
        Me.fileMaintenanceSelectImportFile.Location = New System.Drawing.Point(416, 40)
        Me.fileMaintenanceSelectImportFile.Margin = New System.Windows.Forms.Padding(2)
        Me.fileMaintenanceSelectImportFile.Name = "fileMaintenanceSelectImportFile"
        Me.fileMaintenanceSelectImportFile.ShowDropdownArrow = False
        Me.fileMaintenanceSelectImportFile.Size = New System.Drawing.Size(24, 21)
        Me.fileMaintenanceSelectImportFile.TabIndex = 73
        Me.fileMaintenanceSelectImportFile.TabStop = False
        Me.fileMaintenanceSelectImportFile.Text = "..."
        Me.fileMaintenanceSelectImportFile.UseCustomColors = False
        Me.fileMaintenanceSelectImportFile.UseCustomFont = False
        Me.fileMaintenanceSelectImportFile.UseCustomTooltip = True
        Me.fileMaintenanceSelectImportFile.UseVisualStyleBackColor = True
        '
        'Label100
        '
        Me.Label100.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label100.ForeColor = System.Drawing.Color.Black
        Me.Label100.Location = New System.Drawing.Point(24, 16)
        Me.Label100.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label100.Name = "Label100"
        Me.Label100.Size = New System.Drawing.Size(264, 19)
        Me.Label100.TabIndex = 24
        Me.Label100.Text = "Import file:"
        Me.Label100.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label101
        '
        Me.Label101.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label101.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label101.Location = New System.Drawing.Point(10, 10)
        Me.Label101.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label101.Name = "Label101"
        Me.Label101.Size = New System.Drawing.Size(847, 174)
        Me.Label101.TabIndex = 7
        Me.Label101.Text = resources.GetString("Label101.Text")
        '
        'TabPage14
        '
        Me.TabPage14.AutoScroll = True
        Me.TabPage14.BackColor = System.Drawing.Color.White
        Me.TabPage14.Controls.Add(Me.pnlFolderMaintenance)
        Me.TabPage14.Controls.Add(Me.Label87)
        Me.TabPage14.Location = New System.Drawing.Point(154, 4)
        Me.TabPage14.Name = "TabPage14"
        Me.TabPage14.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPage14.Size = New System.Drawing.Size(867, 679)
        Me.TabPage14.TabIndex = 14
        Me.TabPage14.Text = "Folder Maintenance"
        '
        'pnlFolderMaintenance
        '
        Me.pnlFolderMaintenance.AutoScroll = True
        Me.pnlFolderMaintenance.Controls.Add(Me.cbBackupDatabase1)
        Me.pnlFolderMaintenance.Controls.Add(Me.folderMaintenanceRunUpdate)
        Me.pnlFolderMaintenance.Controls.Add(Me.folderMaintenanceUpdateImages)
        Me.pnlFolderMaintenance.Controls.Add(Me.folderMaintenanceUpdateVideos)
        Me.pnlFolderMaintenance.Controls.Add(Me.folderMaintenanceSelectOldPath)
        Me.pnlFolderMaintenance.Controls.Add(Me.folderMaintenanceNewPath)
        Me.pnlFolderMaintenance.Controls.Add(Me.folderMaintenanceSelectNewPath)
        Me.pnlFolderMaintenance.Controls.Add(Me.Label89)
        Me.pnlFolderMaintenance.Controls.Add(Me.folderMaintenanceOldPath)
        Me.pnlFolderMaintenance.Controls.Add(Me.Label88)
        Me.pnlFolderMaintenance.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFolderMaintenance.Location = New System.Drawing.Point(10, 120)
        Me.pnlFolderMaintenance.Name = "pnlFolderMaintenance"
        Me.pnlFolderMaintenance.Size = New System.Drawing.Size(847, 549)
        Me.pnlFolderMaintenance.TabIndex = 6
        '
        'cbBackupDatabase1
        '
        Me.cbBackupDatabase1.AlwaysShowDropdownMenu = False
        Me.cbBackupDatabase1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBackupDatabase1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBackupDatabase1.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBackupDatabase1.ForeColor = System.Drawing.Color.Black
        Me.cbBackupDatabase1.LeftPadding = 0
        Me.cbBackupDatabase1.Location = New System.Drawing.Point(224, 216)
        Me.cbBackupDatabase1.Margin = New System.Windows.Forms.Padding(2)
        Me.cbBackupDatabase1.Name = "cbBackupDatabase1"
        Me.cbBackupDatabase1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbBackupDatabase1.ShowDropdownArrow = False
        Me.cbBackupDatabase1.Size = New System.Drawing.Size(168, 32)
        Me.cbBackupDatabase1.TabIndex = 104
        Me.cbBackupDatabase1.TabStop = False
        Me.cbBackupDatabase1.Text = "Backup Database"
        Me.cbBackupDatabase1.UseCustomColors = False
        Me.cbBackupDatabase1.UseCustomFont = False
        Me.cbBackupDatabase1.UseCustomTooltip = True
        Me.cbBackupDatabase1.UseVisualStyleBackColor = True
        '
        'folderMaintenanceRunUpdate
        '
        Me.folderMaintenanceRunUpdate.AlwaysShowDropdownMenu = False
        Me.folderMaintenanceRunUpdate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.folderMaintenanceRunUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.folderMaintenanceRunUpdate.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folderMaintenanceRunUpdate.ForeColor = System.Drawing.Color.Black
        Me.folderMaintenanceRunUpdate.LeftPadding = 0
        Me.folderMaintenanceRunUpdate.Location = New System.Drawing.Point(24, 216)
        Me.folderMaintenanceRunUpdate.Margin = New System.Windows.Forms.Padding(2)
        Me.folderMaintenanceRunUpdate.Name = "folderMaintenanceRunUpdate"
        Me.folderMaintenanceRunUpdate.ShowDropdownArrow = False
        Me.folderMaintenanceRunUpdate.Size = New System.Drawing.Size(168, 32)
        Me.folderMaintenanceRunUpdate.TabIndex = 103
        Me.folderMaintenanceRunUpdate.TabStop = False
        Me.folderMaintenanceRunUpdate.Text = "Run!"
        Me.folderMaintenanceRunUpdate.UseCustomColors = False
        Me.folderMaintenanceRunUpdate.UseCustomFont = False
        Me.folderMaintenanceRunUpdate.UseCustomTooltip = True
        Me.folderMaintenanceRunUpdate.UseVisualStyleBackColor = True
        '
        'folderMaintenanceUpdateImages
        '
        Me.folderMaintenanceUpdateImages.AutoSize = True
        Me.folderMaintenanceUpdateImages.Checked = True
        Me.folderMaintenanceUpdateImages.CheckState = System.Windows.Forms.CheckState.Checked
        Me.folderMaintenanceUpdateImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.folderMaintenanceUpdateImages.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folderMaintenanceUpdateImages.ForeColor = System.Drawing.Color.Black
        Me.folderMaintenanceUpdateImages.Location = New System.Drawing.Point(152, 168)
        Me.folderMaintenanceUpdateImages.Margin = New System.Windows.Forms.Padding(2)
        Me.folderMaintenanceUpdateImages.Name = "folderMaintenanceUpdateImages"
        Me.folderMaintenanceUpdateImages.Size = New System.Drawing.Size(94, 18)
        Me.folderMaintenanceUpdateImages.TabIndex = 75
        Me.folderMaintenanceUpdateImages.Text = "Update images"
        Me.folderMaintenanceUpdateImages.UseVisualStyleBackColor = True
        '
        'folderMaintenanceUpdateVideos
        '
        Me.folderMaintenanceUpdateVideos.AutoSize = True
        Me.folderMaintenanceUpdateVideos.Checked = True
        Me.folderMaintenanceUpdateVideos.CheckState = System.Windows.Forms.CheckState.Checked
        Me.folderMaintenanceUpdateVideos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.folderMaintenanceUpdateVideos.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folderMaintenanceUpdateVideos.ForeColor = System.Drawing.Color.Black
        Me.folderMaintenanceUpdateVideos.Location = New System.Drawing.Point(24, 168)
        Me.folderMaintenanceUpdateVideos.Margin = New System.Windows.Forms.Padding(2)
        Me.folderMaintenanceUpdateVideos.Name = "folderMaintenanceUpdateVideos"
        Me.folderMaintenanceUpdateVideos.Size = New System.Drawing.Size(92, 18)
        Me.folderMaintenanceUpdateVideos.TabIndex = 74
        Me.folderMaintenanceUpdateVideos.Text = "Update videos"
        Me.folderMaintenanceUpdateVideos.UseVisualStyleBackColor = True
        '
        'folderMaintenanceSelectOldPath
        '
        Me.folderMaintenanceSelectOldPath.AlwaysShowDropdownMenu = False
        Me.folderMaintenanceSelectOldPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.folderMaintenanceSelectOldPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.folderMaintenanceSelectOldPath.LeftPadding = 0
        Me.folderMaintenanceSelectOldPath.Location = New System.Drawing.Point(424, 40)
        Me.folderMaintenanceSelectOldPath.Margin = New System.Windows.Forms.Padding(2)
        Me.folderMaintenanceSelectOldPath.Name = "folderMaintenanceSelectOldPath"
        Me.folderMaintenanceSelectOldPath.ShowDropdownArrow = False
        Me.folderMaintenanceSelectOldPath.Size = New System.Drawing.Size(24, 23)
        Me.folderMaintenanceSelectOldPath.TabIndex = 73
        Me.folderMaintenanceSelectOldPath.TabStop = False
        Me.folderMaintenanceSelectOldPath.Text = "..."
        Me.folderMaintenanceSelectOldPath.UseCustomColors = False
        Me.folderMaintenanceSelectOldPath.UseCustomFont = False
        Me.folderMaintenanceSelectOldPath.UseCustomTooltip = True
        Me.folderMaintenanceSelectOldPath.UseVisualStyleBackColor = True
        '
        'folderMaintenanceNewPath
        '
        Me.folderMaintenanceNewPath.BackColor = System.Drawing.Color.White
        Me.folderMaintenanceNewPath.DropDownWidth = 250
        Me.folderMaintenanceNewPath.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folderMaintenanceNewPath.ForeColor = System.Drawing.Color.Black
        Me.folderMaintenanceNewPath.FormattingEnabled = True
        Me.folderMaintenanceNewPath.Location = New System.Drawing.Point(24, 112)
        Me.folderMaintenanceNewPath.Margin = New System.Windows.Forms.Padding(2)
        Me.folderMaintenanceNewPath.Name = "folderMaintenanceNewPath"
        Me.folderMaintenanceNewPath.Size = New System.Drawing.Size(384, 23)
        Me.folderMaintenanceNewPath.Sorted = True
        Me.folderMaintenanceNewPath.TabIndex = 72
        '
        'folderMaintenanceSelectNewPath
        '
        Me.folderMaintenanceSelectNewPath.AlwaysShowDropdownMenu = False
        Me.folderMaintenanceSelectNewPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.folderMaintenanceSelectNewPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.folderMaintenanceSelectNewPath.LeftPadding = 0
        Me.folderMaintenanceSelectNewPath.Location = New System.Drawing.Point(424, 112)
        Me.folderMaintenanceSelectNewPath.Margin = New System.Windows.Forms.Padding(2)
        Me.folderMaintenanceSelectNewPath.Name = "folderMaintenanceSelectNewPath"
        Me.folderMaintenanceSelectNewPath.ShowDropdownArrow = False
        Me.folderMaintenanceSelectNewPath.Size = New System.Drawing.Size(24, 23)
        Me.folderMaintenanceSelectNewPath.TabIndex = 71
        Me.folderMaintenanceSelectNewPath.TabStop = False
        Me.folderMaintenanceSelectNewPath.Text = "..."
        Me.folderMaintenanceSelectNewPath.UseCustomColors = False
        Me.folderMaintenanceSelectNewPath.UseCustomFont = False
        Me.folderMaintenanceSelectNewPath.UseCustomTooltip = True
        Me.folderMaintenanceSelectNewPath.UseVisualStyleBackColor = True
        '
        'Label89
        '
        Me.Label89.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label89.ForeColor = System.Drawing.Color.Black
        Me.Label89.Location = New System.Drawing.Point(24, 88)
        Me.Label89.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(264, 19)
        Me.Label89.TabIndex = 70
        Me.Label89.Text = "New path:"
        Me.Label89.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'folderMaintenanceOldPath
        '
        Me.folderMaintenanceOldPath.BackColor = System.Drawing.Color.White
        Me.folderMaintenanceOldPath.DropDownWidth = 250
        Me.folderMaintenanceOldPath.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.folderMaintenanceOldPath.ForeColor = System.Drawing.Color.Black
        Me.folderMaintenanceOldPath.FormattingEnabled = True
        Me.folderMaintenanceOldPath.Location = New System.Drawing.Point(24, 40)
        Me.folderMaintenanceOldPath.Margin = New System.Windows.Forms.Padding(2)
        Me.folderMaintenanceOldPath.Name = "folderMaintenanceOldPath"
        Me.folderMaintenanceOldPath.Size = New System.Drawing.Size(384, 23)
        Me.folderMaintenanceOldPath.Sorted = True
        Me.folderMaintenanceOldPath.TabIndex = 25
        '
        'Label88
        '
        Me.Label88.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label88.ForeColor = System.Drawing.Color.Black
        Me.Label88.Location = New System.Drawing.Point(24, 16)
        Me.Label88.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(264, 19)
        Me.Label88.TabIndex = 24
        Me.Label88.Text = "Old path:"
        Me.Label88.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label87
        '
        Me.Label87.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label87.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label87.Location = New System.Drawing.Point(10, 10)
        Me.Label87.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(847, 110)
        Me.Label87.TabIndex = 5
        Me.Label87.Text = resources.GetString("Label87.Text")
        '
        'TabPage6
        '
        Me.TabPage6.AutoScroll = True
        Me.TabPage6.BackColor = System.Drawing.Color.White
        Me.TabPage6.Controls.Add(Me.TabControl7)
        Me.TabPage6.Location = New System.Drawing.Point(154, 4)
        Me.TabPage6.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(10, 8, 8, 0)
        Me.TabPage6.Size = New System.Drawing.Size(867, 679)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Additional Settings"
        '
        'TabControl7
        '
        Me.TabControl7.Controls.Add(Me.TabPage24)
        Me.TabControl7.Controls.Add(Me.TabPage25)
        Me.TabControl7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl7.Location = New System.Drawing.Point(10, 8)
        Me.TabControl7.Name = "TabControl7"
        Me.TabControl7.SelectedIndex = 0
        Me.TabControl7.Size = New System.Drawing.Size(849, 671)
        Me.TabControl7.TabIndex = 54
        '
        'TabPage24
        '
        Me.TabPage24.AutoScroll = True
        Me.TabPage24.Controls.Add(Me.GroupBox13)
        Me.TabPage24.Controls.Add(Me.cbShowMiscSettings)
        Me.TabPage24.Controls.Add(Me.GroupBox18)
        Me.TabPage24.Controls.Add(Me.chkWatchLaterSort)
        Me.TabPage24.Controls.Add(Me.chkSearchForMatchingContent)
        Me.TabPage24.Controls.Add(Me.cbEnableEZFPTips)
        Me.TabPage24.Controls.Add(Me.chkFolderTagSearchClearsOptions)
        Me.TabPage24.Controls.Add(Me.grpMiscSettings)
        Me.TabPage24.Controls.Add(Me.chkEmulateBrowserVersion)
        Me.TabPage24.Controls.Add(Me.cbDisableLongRuningScriptMsg)
        Me.TabPage24.Controls.Add(Me.cmboIEVersion)
        Me.TabPage24.Controls.Add(Me.chkPageSelectionControls)
        Me.TabPage24.Controls.Add(Me.GroupBox20)
        Me.TabPage24.Controls.Add(Me.GroupBox19)
        Me.TabPage24.Controls.Add(Me.chkMouseOverHeaderMenus)
        Me.TabPage24.Controls.Add(Me.GroupBox12)
        Me.TabPage24.Controls.Add(Me.GroupBox8)
        Me.TabPage24.Controls.Add(Me.cmboHeaderMenuItems)
        Me.TabPage24.Controls.Add(Me.Label3)
        Me.TabPage24.Controls.Add(Me.chkEnableMenuIcons)
        Me.TabPage24.Location = New System.Drawing.Point(4, 25)
        Me.TabPage24.Name = "TabPage24"
        Me.TabPage24.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage24.Size = New System.Drawing.Size(841, 642)
        Me.TabPage24.TabIndex = 0
        Me.TabPage24.Text = "Settings"
        Me.TabPage24.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label105)
        Me.GroupBox13.Controls.Add(Me.cmboNavigationMouseButtonBack)
        Me.GroupBox13.Controls.Add(Me.Label107)
        Me.GroupBox13.Controls.Add(Me.cmboNavigationMouseButtonForward)
        Me.GroupBox13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox13.ForeColor = System.Drawing.Color.Black
        Me.GroupBox13.Location = New System.Drawing.Point(592, 798)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(512, 112)
        Me.GroupBox13.TabIndex = 132
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Navigation Mouse Buttons"
        Me.GroupBox13.Visible = False
        '
        'Label105
        '
        Me.Label105.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label105.ForeColor = System.Drawing.Color.Black
        Me.Label105.Location = New System.Drawing.Point(24, 24)
        Me.Label105.Name = "Label105"
        Me.Label105.Size = New System.Drawing.Size(104, 24)
        Me.Label105.TabIndex = 133
        Me.Label105.Text = "Back"
        Me.Label105.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmboNavigationMouseButtonBack
        '
        Me.cmboNavigationMouseButtonBack.BackColor = System.Drawing.Color.White
        Me.cmboNavigationMouseButtonBack.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboNavigationMouseButtonBack.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboNavigationMouseButtonBack.FormattingEnabled = True
        Me.cmboNavigationMouseButtonBack.Items.AddRange(New Object() {"Left Mouse Button", "Right Mouse Button", "Middle Mouse Button", "X1 Button", "X2 Button"})
        Me.cmboNavigationMouseButtonBack.Location = New System.Drawing.Point(136, 24)
        Me.cmboNavigationMouseButtonBack.Name = "cmboNavigationMouseButtonBack"
        Me.cmboNavigationMouseButtonBack.Size = New System.Drawing.Size(136, 23)
        Me.cmboNavigationMouseButtonBack.TabIndex = 134
        Me.cmboNavigationMouseButtonBack.Text = "X1 Button"
        '
        'Label107
        '
        Me.Label107.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label107.ForeColor = System.Drawing.Color.Black
        Me.Label107.Location = New System.Drawing.Point(24, 56)
        Me.Label107.Name = "Label107"
        Me.Label107.Size = New System.Drawing.Size(104, 24)
        Me.Label107.TabIndex = 131
        Me.Label107.Text = "Forward"
        Me.Label107.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmboNavigationMouseButtonForward
        '
        Me.cmboNavigationMouseButtonForward.BackColor = System.Drawing.Color.White
        Me.cmboNavigationMouseButtonForward.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboNavigationMouseButtonForward.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboNavigationMouseButtonForward.FormattingEnabled = True
        Me.cmboNavigationMouseButtonForward.Items.AddRange(New Object() {"Left Mouse Button", "Right Mouse Button", "Middle Mouse Button", "X1 Button", "X2 Button"})
        Me.cmboNavigationMouseButtonForward.Location = New System.Drawing.Point(136, 56)
        Me.cmboNavigationMouseButtonForward.Name = "cmboNavigationMouseButtonForward"
        Me.cmboNavigationMouseButtonForward.Size = New System.Drawing.Size(136, 23)
        Me.cmboNavigationMouseButtonForward.TabIndex = 132
        Me.cmboNavigationMouseButtonForward.Text = "X2 Button"
        '
        'cbShowMiscSettings
        '
        Me.cbShowMiscSettings.AlwaysShowDropdownMenu = False
        Me.cbShowMiscSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbShowMiscSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbShowMiscSettings.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbShowMiscSettings.ForeColor = System.Drawing.Color.Black
        Me.cbShowMiscSettings.LeftPadding = 0
        Me.cbShowMiscSettings.Location = New System.Drawing.Point(56, 732)
        Me.cbShowMiscSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.cbShowMiscSettings.Name = "cbShowMiscSettings"
        Me.cbShowMiscSettings.ShowDropdownArrow = False
        Me.cbShowMiscSettings.Size = New System.Drawing.Size(200, 28)
        Me.cbShowMiscSettings.TabIndex = 131
        Me.cbShowMiscSettings.TabStop = False
        Me.cbShowMiscSettings.Text = "Miscellaneous settings"
        Me.cbShowMiscSettings.UseCustomColors = False
        Me.cbShowMiscSettings.UseCustomFont = False
        Me.cbShowMiscSettings.UseCustomTooltip = True
        Me.cbShowMiscSettings.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.cbViewPerformanceLog)
        Me.GroupBox18.Controls.Add(Me.cmboPerformanceLogTime)
        Me.GroupBox18.Controls.Add(Me.Label97)
        Me.GroupBox18.Controls.Add(Me.chkNewPerformanceLog)
        Me.GroupBox18.Controls.Add(Me.chkEnablePerformanceLog)
        Me.GroupBox18.Location = New System.Drawing.Point(56, 609)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(512, 104)
        Me.GroupBox18.TabIndex = 122
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Performance log"
        '
        'cbViewPerformanceLog
        '
        Me.cbViewPerformanceLog.AlwaysShowDropdownMenu = False
        Me.cbViewPerformanceLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbViewPerformanceLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbViewPerformanceLog.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbViewPerformanceLog.ForeColor = System.Drawing.Color.Black
        Me.cbViewPerformanceLog.LeftPadding = 0
        Me.cbViewPerformanceLog.Location = New System.Drawing.Point(280, 64)
        Me.cbViewPerformanceLog.Margin = New System.Windows.Forms.Padding(2)
        Me.cbViewPerformanceLog.Name = "cbViewPerformanceLog"
        Me.cbViewPerformanceLog.ShowDropdownArrow = False
        Me.cbViewPerformanceLog.Size = New System.Drawing.Size(200, 28)
        Me.cbViewPerformanceLog.TabIndex = 130
        Me.cbViewPerformanceLog.TabStop = False
        Me.cbViewPerformanceLog.Text = "View performance log"
        Me.cbViewPerformanceLog.UseCustomColors = False
        Me.cbViewPerformanceLog.UseCustomFont = False
        Me.cbViewPerformanceLog.UseCustomTooltip = True
        Me.cbViewPerformanceLog.UseVisualStyleBackColor = True
        '
        'cmboPerformanceLogTime
        '
        Me.cmboPerformanceLogTime.BackColor = System.Drawing.Color.White
        Me.cmboPerformanceLogTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboPerformanceLogTime.ForeColor = System.Drawing.Color.Black
        Me.cmboPerformanceLogTime.FormattingEnabled = True
        Me.cmboPerformanceLogTime.Items.AddRange(New Object() {"0.1", "0.2", "0.3", "0.4", "0.5", "1", "2", "5", "10", "15", "20"})
        Me.cmboPerformanceLogTime.Location = New System.Drawing.Point(392, 32)
        Me.cmboPerformanceLogTime.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboPerformanceLogTime.Name = "cmboPerformanceLogTime"
        Me.cmboPerformanceLogTime.Size = New System.Drawing.Size(88, 23)
        Me.cmboPerformanceLogTime.TabIndex = 129
        Me.cmboPerformanceLogTime.Text = "1"
        '
        'Label97
        '
        Me.Label97.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label97.ForeColor = System.Drawing.Color.Black
        Me.Label97.Location = New System.Drawing.Point(280, 32)
        Me.Label97.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(104, 19)
        Me.Label97.TabIndex = 128
        Me.Label97.Text = "Log tasks >= secs"
        Me.Label97.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkNewPerformanceLog
        '
        Me.chkNewPerformanceLog.AutoSize = True
        Me.chkNewPerformanceLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkNewPerformanceLog.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNewPerformanceLog.ForeColor = System.Drawing.Color.Black
        Me.chkNewPerformanceLog.Location = New System.Drawing.Point(24, 64)
        Me.chkNewPerformanceLog.Margin = New System.Windows.Forms.Padding(2)
        Me.chkNewPerformanceLog.Name = "chkNewPerformanceLog"
        Me.chkNewPerformanceLog.Size = New System.Drawing.Size(137, 18)
        Me.chkNewPerformanceLog.TabIndex = 127
        Me.chkNewPerformanceLog.Text = "Always create new log"
        Me.chkNewPerformanceLog.UseVisualStyleBackColor = True
        '
        'chkEnablePerformanceLog
        '
        Me.chkEnablePerformanceLog.AutoSize = True
        Me.chkEnablePerformanceLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnablePerformanceLog.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnablePerformanceLog.ForeColor = System.Drawing.Color.Black
        Me.chkEnablePerformanceLog.Location = New System.Drawing.Point(24, 32)
        Me.chkEnablePerformanceLog.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEnablePerformanceLog.Name = "chkEnablePerformanceLog"
        Me.chkEnablePerformanceLog.Size = New System.Drawing.Size(137, 18)
        Me.chkEnablePerformanceLog.TabIndex = 126
        Me.chkEnablePerformanceLog.Text = "Enable performance log"
        Me.chkEnablePerformanceLog.UseVisualStyleBackColor = True
        '
        'chkWatchLaterSort
        '
        Me.chkWatchLaterSort.AutoSize = True
        Me.chkWatchLaterSort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkWatchLaterSort.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkWatchLaterSort.ForeColor = System.Drawing.Color.Black
        Me.chkWatchLaterSort.Location = New System.Drawing.Point(584, 56)
        Me.chkWatchLaterSort.Margin = New System.Windows.Forms.Padding(2)
        Me.chkWatchLaterSort.Name = "chkWatchLaterSort"
        Me.chkWatchLaterSort.Size = New System.Drawing.Size(161, 18)
        Me.chkWatchLaterSort.TabIndex = 121
        Me.chkWatchLaterSort.Text = "Watch later: Use default sort"
        Me.chkWatchLaterSort.UseVisualStyleBackColor = True
        Me.chkWatchLaterSort.Visible = False
        '
        'grpMiscSettings
        '
        Me.grpMiscSettings.Controls.Add(Me.chkBypassPortraitVideoThumbnails)
        Me.grpMiscSettings.Controls.Add(Me.cbRunThumbnailFix)
        Me.grpMiscSettings.Controls.Add(Me.Label94)
        Me.grpMiscSettings.Controls.Add(Me.chkUseOldFolderLogic)
        Me.grpMiscSettings.Controls.Add(Me.cbNotificationTest)
        Me.grpMiscSettings.Controls.Add(Me.cbResetFolderSort)
        Me.grpMiscSettings.Controls.Add(Me.lblCurrentDPI)
        Me.grpMiscSettings.Controls.Add(Me.cbApplyCustomDPIScaling)
        Me.grpMiscSettings.Controls.Add(Me.Label98)
        Me.grpMiscSettings.Controls.Add(Me.nCustomDPIScaling)
        Me.grpMiscSettings.Controls.Add(Me.chkCustomDPI)
        Me.grpMiscSettings.Controls.Add(Me.chkBypassUnionSQL)
        Me.grpMiscSettings.Controls.Add(Me.chkBypassRememberFolderSort)
        Me.grpMiscSettings.Controls.Add(Me.chkBypassFormMoveTimerToggle)
        Me.grpMiscSettings.Controls.Add(Me.chkUseOldStripCharacters)
        Me.grpMiscSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpMiscSettings.ForeColor = System.Drawing.Color.Black
        Me.grpMiscSettings.Location = New System.Drawing.Point(56, 772)
        Me.grpMiscSettings.Name = "grpMiscSettings"
        Me.grpMiscSettings.Size = New System.Drawing.Size(512, 355)
        Me.grpMiscSettings.TabIndex = 59
        Me.grpMiscSettings.TabStop = False
        Me.grpMiscSettings.Text = "Miscellaneous"
        Me.grpMiscSettings.Visible = False
        '
        'chkBypassPortraitVideoThumbnails
        '
        Me.chkBypassPortraitVideoThumbnails.AutoSize = True
        Me.chkBypassPortraitVideoThumbnails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBypassPortraitVideoThumbnails.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBypassPortraitVideoThumbnails.ForeColor = System.Drawing.Color.Black
        Me.chkBypassPortraitVideoThumbnails.Location = New System.Drawing.Point(184, 216)
        Me.chkBypassPortraitVideoThumbnails.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBypassPortraitVideoThumbnails.Name = "chkBypassPortraitVideoThumbnails"
        Me.chkBypassPortraitVideoThumbnails.Size = New System.Drawing.Size(180, 18)
        Me.chkBypassPortraitVideoThumbnails.TabIndex = 138
        Me.chkBypassPortraitVideoThumbnails.Text = "Bypass portrait video thumbnails"
        Me.chkBypassPortraitVideoThumbnails.UseVisualStyleBackColor = True
        '
        'cbRunThumbnailFix
        '
        Me.cbRunThumbnailFix.AlwaysShowDropdownMenu = False
        Me.cbRunThumbnailFix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRunThumbnailFix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRunThumbnailFix.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRunThumbnailFix.LeftPadding = 0
        Me.cbRunThumbnailFix.Location = New System.Drawing.Point(24, 256)
        Me.cbRunThumbnailFix.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRunThumbnailFix.Name = "cbRunThumbnailFix"
        Me.cbRunThumbnailFix.ShowDropdownArrow = False
        Me.cbRunThumbnailFix.Size = New System.Drawing.Size(192, 28)
        Me.cbRunThumbnailFix.TabIndex = 137
        Me.cbRunThumbnailFix.TabStop = False
        Me.cbRunThumbnailFix.Text = "Run video thumbnail fix"
        Me.cbRunThumbnailFix.UseCustomColors = False
        Me.cbRunThumbnailFix.UseCustomFont = False
        Me.cbRunThumbnailFix.UseCustomTooltip = True
        Me.cbRunThumbnailFix.UseVisualStyleBackColor = True
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label94.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.Black
        Me.Label94.Location = New System.Drawing.Point(24, 24)
        Me.Label94.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(347, 16)
        Me.Label94.TabIndex = 136
        Me.Label94.Text = "It's recommended that you don't modify these settings"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkUseOldFolderLogic
        '
        Me.chkUseOldFolderLogic.AutoSize = True
        Me.chkUseOldFolderLogic.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseOldFolderLogic.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseOldFolderLogic.ForeColor = System.Drawing.Color.Black
        Me.chkUseOldFolderLogic.Location = New System.Drawing.Point(24, 216)
        Me.chkUseOldFolderLogic.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseOldFolderLogic.Name = "chkUseOldFolderLogic"
        Me.chkUseOldFolderLogic.Size = New System.Drawing.Size(123, 18)
        Me.chkUseOldFolderLogic.TabIndex = 135
        Me.chkUseOldFolderLogic.Text = "Revert folder display"
        Me.chkUseOldFolderLogic.UseVisualStyleBackColor = True
        '
        'cbNotificationTest
        '
        Me.cbNotificationTest.AlwaysShowDropdownMenu = False
        Me.cbNotificationTest.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbNotificationTest.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNotificationTest.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbNotificationTest.ForeColor = System.Drawing.Color.Black
        Me.cbNotificationTest.LeftPadding = 0
        Me.cbNotificationTest.Location = New System.Drawing.Point(256, 256)
        Me.cbNotificationTest.Margin = New System.Windows.Forms.Padding(2)
        Me.cbNotificationTest.Name = "cbNotificationTest"
        Me.cbNotificationTest.ShowDropdownArrow = False
        Me.cbNotificationTest.Size = New System.Drawing.Size(112, 45)
        Me.cbNotificationTest.TabIndex = 134
        Me.cbNotificationTest.TabStop = False
        Me.cbNotificationTest.Text = "Test notifications"
        Me.cbNotificationTest.UseCustomColors = False
        Me.cbNotificationTest.UseCustomFont = False
        Me.cbNotificationTest.UseCustomTooltip = True
        Me.cbNotificationTest.UseVisualStyleBackColor = True
        Me.cbNotificationTest.Visible = False
        '
        'cbResetFolderSort
        '
        Me.cbResetFolderSort.AlwaysShowDropdownMenu = False
        Me.cbResetFolderSort.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbResetFolderSort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbResetFolderSort.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbResetFolderSort.ForeColor = System.Drawing.Color.Black
        Me.cbResetFolderSort.LeftPadding = 0
        Me.cbResetFolderSort.Location = New System.Drawing.Point(24, 304)
        Me.cbResetFolderSort.Margin = New System.Windows.Forms.Padding(2)
        Me.cbResetFolderSort.Name = "cbResetFolderSort"
        Me.cbResetFolderSort.ShowDropdownArrow = False
        Me.cbResetFolderSort.Size = New System.Drawing.Size(192, 28)
        Me.cbResetFolderSort.TabIndex = 133
        Me.cbResetFolderSort.TabStop = False
        Me.cbResetFolderSort.Text = "Reset folder sort"
        Me.cbResetFolderSort.UseCustomColors = False
        Me.cbResetFolderSort.UseCustomFont = False
        Me.cbResetFolderSort.UseCustomTooltip = True
        Me.cbResetFolderSort.UseVisualStyleBackColor = True
        '
        'lblCurrentDPI
        '
        Me.lblCurrentDPI.AutoSize = True
        Me.lblCurrentDPI.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentDPI.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentDPI.Location = New System.Drawing.Point(24, 96)
        Me.lblCurrentDPI.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblCurrentDPI.Name = "lblCurrentDPI"
        Me.lblCurrentDPI.Size = New System.Drawing.Size(79, 14)
        Me.lblCurrentDPI.TabIndex = 132
        Me.lblCurrentDPI.Text = "Current DPI: 96"
        Me.lblCurrentDPI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbApplyCustomDPIScaling
        '
        Me.cbApplyCustomDPIScaling.AlwaysShowDropdownMenu = False
        Me.cbApplyCustomDPIScaling.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplyCustomDPIScaling.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplyCustomDPIScaling.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbApplyCustomDPIScaling.ForeColor = System.Drawing.Color.Black
        Me.cbApplyCustomDPIScaling.LeftPadding = 0
        Me.cbApplyCustomDPIScaling.Location = New System.Drawing.Point(304, 64)
        Me.cbApplyCustomDPIScaling.Margin = New System.Windows.Forms.Padding(2)
        Me.cbApplyCustomDPIScaling.Name = "cbApplyCustomDPIScaling"
        Me.cbApplyCustomDPIScaling.ShowDropdownArrow = False
        Me.cbApplyCustomDPIScaling.Size = New System.Drawing.Size(80, 21)
        Me.cbApplyCustomDPIScaling.TabIndex = 131
        Me.cbApplyCustomDPIScaling.TabStop = False
        Me.cbApplyCustomDPIScaling.Text = "Apply"
        Me.cbApplyCustomDPIScaling.UseCustomColors = False
        Me.cbApplyCustomDPIScaling.UseCustomFont = False
        Me.cbApplyCustomDPIScaling.UseCustomTooltip = True
        Me.cbApplyCustomDPIScaling.UseVisualStyleBackColor = True
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label98.ForeColor = System.Drawing.Color.Black
        Me.Label98.Location = New System.Drawing.Point(260, 67)
        Me.Label98.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(18, 15)
        Me.Label98.TabIndex = 129
        Me.Label98.Text = "%"
        Me.Label98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nCustomDPIScaling
        '
        Me.nCustomDPIScaling.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nCustomDPIScaling.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nCustomDPIScaling.Location = New System.Drawing.Point(184, 64)
        Me.nCustomDPIScaling.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.nCustomDPIScaling.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nCustomDPIScaling.Name = "nCustomDPIScaling"
        Me.nCustomDPIScaling.Size = New System.Drawing.Size(72, 21)
        Me.nCustomDPIScaling.TabIndex = 128
        Me.nCustomDPIScaling.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nCustomDPIScaling.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'chkCustomDPI
        '
        Me.chkCustomDPI.AutoSize = True
        Me.chkCustomDPI.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCustomDPI.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCustomDPI.ForeColor = System.Drawing.Color.Black
        Me.chkCustomDPI.Location = New System.Drawing.Point(24, 64)
        Me.chkCustomDPI.Margin = New System.Windows.Forms.Padding(2)
        Me.chkCustomDPI.Name = "chkCustomDPI"
        Me.chkCustomDPI.Size = New System.Drawing.Size(135, 18)
        Me.chkCustomDPI.TabIndex = 127
        Me.chkCustomDPI.Tag = "0"
        Me.chkCustomDPI.Text = "Use custom DPI scaling"
        Me.chkCustomDPI.UseVisualStyleBackColor = True
        '
        'chkPageSelectionControls
        '
        Me.chkPageSelectionControls.AutoSize = True
        Me.chkPageSelectionControls.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPageSelectionControls.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPageSelectionControls.ForeColor = System.Drawing.Color.Black
        Me.chkPageSelectionControls.Location = New System.Drawing.Point(584, 336)
        Me.chkPageSelectionControls.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPageSelectionControls.Name = "chkPageSelectionControls"
        Me.chkPageSelectionControls.Size = New System.Drawing.Size(167, 18)
        Me.chkPageSelectionControls.TabIndex = 119
        Me.chkPageSelectionControls.Text = "Show page selection controls"
        Me.chkPageSelectionControls.UseVisualStyleBackColor = True
        Me.chkPageSelectionControls.Visible = False
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.cbViewAppLog)
        Me.GroupBox20.Controls.Add(Me.cbClearAppLog)
        Me.GroupBox20.Controls.Add(Me.chkAppLog)
        Me.GroupBox20.Location = New System.Drawing.Point(592, 440)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(512, 88)
        Me.GroupBox20.TabIndex = 58
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Logging"
        Me.GroupBox20.Visible = False
        '
        'cbViewAppLog
        '
        Me.cbViewAppLog.AlwaysShowDropdownMenu = False
        Me.cbViewAppLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbViewAppLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbViewAppLog.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbViewAppLog.ForeColor = System.Drawing.Color.Black
        Me.cbViewAppLog.LeftPadding = 0
        Me.cbViewAppLog.Location = New System.Drawing.Point(40, 40)
        Me.cbViewAppLog.Margin = New System.Windows.Forms.Padding(2)
        Me.cbViewAppLog.Name = "cbViewAppLog"
        Me.cbViewAppLog.ShowDropdownArrow = False
        Me.cbViewAppLog.Size = New System.Drawing.Size(128, 28)
        Me.cbViewAppLog.TabIndex = 30
        Me.cbViewAppLog.TabStop = False
        Me.cbViewAppLog.Text = "View applog.txt"
        Me.cbViewAppLog.UseCustomColors = False
        Me.cbViewAppLog.UseCustomFont = False
        Me.cbViewAppLog.UseCustomTooltip = True
        Me.cbViewAppLog.UseVisualStyleBackColor = True
        '
        'cbClearAppLog
        '
        Me.cbClearAppLog.AlwaysShowDropdownMenu = False
        Me.cbClearAppLog.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClearAppLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClearAppLog.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbClearAppLog.ForeColor = System.Drawing.Color.Black
        Me.cbClearAppLog.LeftPadding = 0
        Me.cbClearAppLog.Location = New System.Drawing.Point(184, 40)
        Me.cbClearAppLog.Margin = New System.Windows.Forms.Padding(2)
        Me.cbClearAppLog.Name = "cbClearAppLog"
        Me.cbClearAppLog.ShowDropdownArrow = False
        Me.cbClearAppLog.Size = New System.Drawing.Size(128, 28)
        Me.cbClearAppLog.TabIndex = 31
        Me.cbClearAppLog.TabStop = False
        Me.cbClearAppLog.Text = "Clear applog.txt"
        Me.cbClearAppLog.UseCustomColors = False
        Me.cbClearAppLog.UseCustomFont = False
        Me.cbClearAppLog.UseCustomTooltip = True
        Me.cbClearAppLog.UseVisualStyleBackColor = True
        '
        'chkAppLog
        '
        Me.chkAppLog.AutoSize = True
        Me.chkAppLog.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAppLog.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAppLog.ForeColor = System.Drawing.Color.Black
        Me.chkAppLog.Location = New System.Drawing.Point(40, 16)
        Me.chkAppLog.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAppLog.Name = "chkAppLog"
        Me.chkAppLog.Size = New System.Drawing.Size(179, 18)
        Me.chkAppLog.TabIndex = 29
        Me.chkAppLog.Text = "Enable logging of app messages"
        Me.chkAppLog.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.chkImageFolderRefreshSchedule)
        Me.GroupBox19.Controls.Add(Me.dtEZFPRefreshSchedule)
        Me.GroupBox19.Controls.Add(Me.chkVideoFolderRefreshSchedule)
        Me.GroupBox19.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox19.ForeColor = System.Drawing.Color.Black
        Me.GroupBox19.Location = New System.Drawing.Point(56, 536)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(512, 56)
        Me.GroupBox19.TabIndex = 57
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Daily refresh scheduler (refreshes all folders and checks for inaccessible conten" & _
    "t)"
        '
        'chkImageFolderRefreshSchedule
        '
        Me.chkImageFolderRefreshSchedule.AutoSize = True
        Me.chkImageFolderRefreshSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImageFolderRefreshSchedule.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImageFolderRefreshSchedule.ForeColor = System.Drawing.Color.Black
        Me.chkImageFolderRefreshSchedule.Location = New System.Drawing.Point(168, 24)
        Me.chkImageFolderRefreshSchedule.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImageFolderRefreshSchedule.Name = "chkImageFolderRefreshSchedule"
        Me.chkImageFolderRefreshSchedule.Size = New System.Drawing.Size(99, 18)
        Me.chkImageFolderRefreshSchedule.TabIndex = 31
        Me.chkImageFolderRefreshSchedule.Text = "Refresh Images"
        Me.chkImageFolderRefreshSchedule.UseVisualStyleBackColor = True
    End Sub
End Class
