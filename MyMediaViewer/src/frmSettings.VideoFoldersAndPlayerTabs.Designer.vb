Partial Class frmSettings
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeVideoFoldersAndPlayerTabs()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.TabControl1.Controls.Add(Me.TabPage29)
        Me.TabControl1.Controls.Add(Me.TabPage23)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage26)
        Me.TabControl1.Controls.Add(Me.TabPage14)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl1.ItemSize = New System.Drawing.Size(44, 150)
        Me.TabControl1.Location = New System.Drawing.Point(8, 26)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1025, 687)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.AutoScroll = True
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Panel3)
        Me.TabPage1.Controls.Add(Me.pnlVideoFoldersBottom)
        Me.TabPage1.Controls.Add(Me.Panel4)
        Me.TabPage1.Location = New System.Drawing.Point(154, 4)
        Me.TabPage1.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(2)
        Me.TabPage1.Size = New System.Drawing.Size(867, 679)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Video Folders"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.pnlVideoFolderDragDropTarget)
        Me.Panel3.Controls.Add(Me.wbSettingsFolderVids)
        Me.Panel3.Controls.Add(Me.Panel18)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(2, 88)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Panel3.Size = New System.Drawing.Size(863, 439)
        Me.Panel3.TabIndex = 67
        '
        'pnlVideoFolderDragDropTarget
        '
        Me.pnlVideoFolderDragDropTarget.AllowDrop = True
        Me.pnlVideoFolderDragDropTarget.BackColor = System.Drawing.Color.Transparent
        Me.pnlVideoFolderDragDropTarget.Location = New System.Drawing.Point(472, 48)
        Me.pnlVideoFolderDragDropTarget.Name = "pnlVideoFolderDragDropTarget"
        Me.pnlVideoFolderDragDropTarget.Size = New System.Drawing.Size(256, 200)
        Me.pnlVideoFolderDragDropTarget.TabIndex = 108
        Me.pnlVideoFolderDragDropTarget.Visible = False
        '
        'wbSettingsFolderVids
        '
        Me.wbSettingsFolderVids.ContextMenuStrip = Me.PopupTreeMenu
        Me.wbSettingsFolderVids.CustomZoom = 100
        Me.wbSettingsFolderVids.CustomZoomPercentage = 0
        Me.wbSettingsFolderVids.IsWebBrowserContextMenuEnabled = False
        Me.wbSettingsFolderVids.Location = New System.Drawing.Point(24, 48)
        Me.wbSettingsFolderVids.Margin = New System.Windows.Forms.Padding(2)
        Me.wbSettingsFolderVids.MinimumSize = New System.Drawing.Size(15, 16)
        Me.wbSettingsFolderVids.Name = "wbSettingsFolderVids"
        Me.wbSettingsFolderVids.ScriptErrorsSuppressed = True
        Me.wbSettingsFolderVids.Size = New System.Drawing.Size(433, 184)
        Me.wbSettingsFolderVids.TabIndex = 68
        Me.wbSettingsFolderVids.UseCustomPercentageHighDPIOnly = False
        Me.wbSettingsFolderVids.UseGlobalZoom = True
        '
        'PopupTreeMenu
        '
        Me.PopupTreeMenu.Appearance = Nothing
        Me.PopupTreeMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddPicturePathToolStripMenuItem, Me.AddCategoryToolStripMenuItem, Me.toolsepPictures, Me.RenameCategoryToolStripMenuItem, Me.MoveToDifferentCategoryToolStripMenuItem, Me.UpdatePicturePathToolStripMenuItem, Me.ShowFolderInExplorerToolStripMenuItem, Me.toolsepPictures2, Me.DeleteCategoryToolStripMenuItem, Me.DeletePicturePathToolStripMenuItem})
        Me.PopupTreeMenu.Name = "PopupTreeMenu"
        Me.PopupTreeMenu.ShowImageMargin = False
        Me.PopupTreeMenu.Size = New System.Drawing.Size(191, 192)
        '
        'AddPicturePathToolStripMenuItem
        '
        Me.AddPicturePathToolStripMenuItem.Name = "AddPicturePathToolStripMenuItem"
        Me.AddPicturePathToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.AddPicturePathToolStripMenuItem.Text = "Add image folder..."
        '
        'AddCategoryToolStripMenuItem
        '
        Me.AddCategoryToolStripMenuItem.Name = "AddCategoryToolStripMenuItem"
        Me.AddCategoryToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.AddCategoryToolStripMenuItem.Text = "Add category"
        Me.AddCategoryToolStripMenuItem.Visible = False
        '
        'toolsepPictures
        '
        Me.toolsepPictures.Name = "toolsepPictures"
        Me.toolsepPictures.Size = New System.Drawing.Size(187, 6)
        '
        'RenameCategoryToolStripMenuItem
        '
        Me.RenameCategoryToolStripMenuItem.Name = "RenameCategoryToolStripMenuItem"
        Me.RenameCategoryToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.RenameCategoryToolStripMenuItem.Text = "Rename category"
        '
        'MoveToDifferentCategoryToolStripMenuItem
        '
        Me.MoveToDifferentCategoryToolStripMenuItem.Name = "MoveToDifferentCategoryToolStripMenuItem"
        Me.MoveToDifferentCategoryToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.MoveToDifferentCategoryToolStripMenuItem.Text = "Move to different category"
        '
        'UpdatePicturePathToolStripMenuItem
        '
        Me.UpdatePicturePathToolStripMenuItem.Name = "UpdatePicturePathToolStripMenuItem"
        Me.UpdatePicturePathToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.UpdatePicturePathToolStripMenuItem.Text = "Update image path..."
        '
        'ShowFolderInExplorerToolStripMenuItem
        '
        Me.ShowFolderInExplorerToolStripMenuItem.Name = "ShowFolderInExplorerToolStripMenuItem"
        Me.ShowFolderInExplorerToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.ShowFolderInExplorerToolStripMenuItem.Text = "Open containing folder"
        '
        'toolsepPictures2
        '
        Me.toolsepPictures2.Name = "toolsepPictures2"
        Me.toolsepPictures2.Size = New System.Drawing.Size(187, 6)
        '
        'DeleteCategoryToolStripMenuItem
        '
        Me.DeleteCategoryToolStripMenuItem.Name = "DeleteCategoryToolStripMenuItem"
        Me.DeleteCategoryToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.DeleteCategoryToolStripMenuItem.Text = "Delete category"
        '
        'DeletePicturePathToolStripMenuItem
        '
        Me.DeletePicturePathToolStripMenuItem.Name = "DeletePicturePathToolStripMenuItem"
        Me.DeletePicturePathToolStripMenuItem.Size = New System.Drawing.Size(190, 22)
        Me.DeletePicturePathToolStripMenuItem.Text = "Delete image folder"
        '
        'Panel18
        '
        Me.Panel18.Controls.Add(Me.cbAddNewVideoCategory)
        Me.Panel18.Controls.Add(Me.pnlVideoFoldersExpandCollapse)
        Me.Panel18.Controls.Add(Me.cbAddVideoFolder)
        Me.Panel18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel18.Location = New System.Drawing.Point(20, 0)
        Me.Panel18.Name = "Panel18"
        Me.Panel18.Size = New System.Drawing.Size(823, 32)
        Me.Panel18.TabIndex = 66
        '
        'cbAddNewVideoCategory
        '
        Me.cbAddNewVideoCategory.AlwaysShowDropdownMenu = False
        Me.cbAddNewVideoCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddNewVideoCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddNewVideoCategory.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddNewVideoCategory.ForeColor = System.Drawing.Color.Black
        Me.cbAddNewVideoCategory.LeftPadding = 0
        Me.cbAddNewVideoCategory.Location = New System.Drawing.Point(152, 0)
        Me.cbAddNewVideoCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAddNewVideoCategory.Name = "cbAddNewVideoCategory"
        Me.cbAddNewVideoCategory.ShowDropdownArrow = False
        Me.cbAddNewVideoCategory.Size = New System.Drawing.Size(128, 25)
        Me.cbAddNewVideoCategory.TabIndex = 104
        Me.cbAddNewVideoCategory.TabStop = False
        Me.cbAddNewVideoCategory.Text = "Add new category"
        Me.cbAddNewVideoCategory.UseCustomColors = False
        Me.cbAddNewVideoCategory.UseCustomFont = False
        Me.cbAddNewVideoCategory.UseCustomTooltip = True
        Me.cbAddNewVideoCategory.UseVisualStyleBackColor = True
        '
        'pnlVideoFoldersExpandCollapse
        '
        Me.pnlVideoFoldersExpandCollapse.AutoSize = True
        Me.pnlVideoFoldersExpandCollapse.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlVideoFoldersExpandCollapse.Controls.Add(Me.cbRefreshVideoFolders)
        Me.pnlVideoFoldersExpandCollapse.Controls.Add(Me.cbCheckAllVideoFolders)
        Me.pnlVideoFoldersExpandCollapse.Controls.Add(Me.cbUncheckAllVideoFolders)
        Me.pnlVideoFoldersExpandCollapse.Controls.Add(Me.cbCollapseAllVideoNodes)
        Me.pnlVideoFoldersExpandCollapse.Controls.Add(Me.cbExpandAllVideoNodes)
        Me.pnlVideoFoldersExpandCollapse.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlVideoFoldersExpandCollapse.Location = New System.Drawing.Point(637, 0)
        Me.pnlVideoFoldersExpandCollapse.Name = "pnlVideoFoldersExpandCollapse"
        Me.pnlVideoFoldersExpandCollapse.Size = New System.Drawing.Size(186, 32)
        Me.pnlVideoFoldersExpandCollapse.TabIndex = 103
        '
        'cbRefreshVideoFolders
        '
        Me.cbRefreshVideoFolders.AlwaysShowDropdownMenu = False
        Me.cbRefreshVideoFolders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRefreshVideoFolders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRefreshVideoFolders.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRefreshVideoFolders.ForeColor = System.Drawing.Color.Black
        Me.cbRefreshVideoFolders.Image = My.Resources.Resources.ezfp_command_refresh
        Me.cbRefreshVideoFolders.LeftPadding = 0
        Me.cbRefreshVideoFolders.Location = New System.Drawing.Point(6, 1)
        Me.cbRefreshVideoFolders.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRefreshVideoFolders.Name = "cbRefreshVideoFolders"
        Me.cbRefreshVideoFolders.ShowDropdownArrow = False
        Me.cbRefreshVideoFolders.Size = New System.Drawing.Size(24, 24)
        Me.cbRefreshVideoFolders.TabIndex = 109
        Me.cbRefreshVideoFolders.TabStop = False
        Me.cbRefreshVideoFolders.Tag = "Refresh"
        Me.cbRefreshVideoFolders.UseCustomColors = False
        Me.cbRefreshVideoFolders.UseCustomFont = False
        Me.cbRefreshVideoFolders.UseCustomTooltip = True
        Me.cbRefreshVideoFolders.UseVisualStyleBackColor = True
        '
        'cbCheckAllVideoFolders
        '
        Me.cbCheckAllVideoFolders.AlwaysShowDropdownMenu = False
        Me.cbCheckAllVideoFolders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCheckAllVideoFolders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCheckAllVideoFolders.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCheckAllVideoFolders.ForeColor = System.Drawing.Color.Black
        Me.cbCheckAllVideoFolders.Image = My.Resources.Resources.ezfp_checkbox_on
        Me.cbCheckAllVideoFolders.LeftPadding = 0
        Me.cbCheckAllVideoFolders.Location = New System.Drawing.Point(51, 1)
        Me.cbCheckAllVideoFolders.Margin = New System.Windows.Forms.Padding(2)
        Me.cbCheckAllVideoFolders.Name = "cbCheckAllVideoFolders"
        Me.cbCheckAllVideoFolders.ShowDropdownArrow = False
        Me.cbCheckAllVideoFolders.Size = New System.Drawing.Size(24, 24)
        Me.cbCheckAllVideoFolders.TabIndex = 108
        Me.cbCheckAllVideoFolders.TabStop = False
        Me.cbCheckAllVideoFolders.Tag = "Check all - checked folders will always be searched when refreshing"
        Me.cbCheckAllVideoFolders.UseCustomColors = False
        Me.cbCheckAllVideoFolders.UseCustomFont = False
        Me.cbCheckAllVideoFolders.UseCustomTooltip = True
        Me.cbCheckAllVideoFolders.UseVisualStyleBackColor = True
        '
        'cbUncheckAllVideoFolders
        '
        Me.cbUncheckAllVideoFolders.AlwaysShowDropdownMenu = False
        Me.cbUncheckAllVideoFolders.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbUncheckAllVideoFolders.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbUncheckAllVideoFolders.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUncheckAllVideoFolders.ForeColor = System.Drawing.Color.Black
        Me.cbUncheckAllVideoFolders.Image = My.Resources.Resources.ezfp_checkbox_off
        Me.cbUncheckAllVideoFolders.LeftPadding = 0
        Me.cbUncheckAllVideoFolders.Location = New System.Drawing.Point(83, 1)
        Me.cbUncheckAllVideoFolders.Margin = New System.Windows.Forms.Padding(2)
        Me.cbUncheckAllVideoFolders.Name = "cbUncheckAllVideoFolders"
        Me.cbUncheckAllVideoFolders.ShowDropdownArrow = False
        Me.cbUncheckAllVideoFolders.Size = New System.Drawing.Size(24, 24)
        Me.cbUncheckAllVideoFolders.TabIndex = 107
        Me.cbUncheckAllVideoFolders.TabStop = False
        Me.cbUncheckAllVideoFolders.Tag = "Uncheck all"
        Me.cbUncheckAllVideoFolders.UseCustomColors = False
        Me.cbUncheckAllVideoFolders.UseCustomFont = False
        Me.cbUncheckAllVideoFolders.UseCustomTooltip = True
        Me.cbUncheckAllVideoFolders.UseVisualStyleBackColor = True
        '
        'cbCollapseAllVideoNodes
        '
        Me.cbCollapseAllVideoNodes.AlwaysShowDropdownMenu = False
        Me.cbCollapseAllVideoNodes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCollapseAllVideoNodes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCollapseAllVideoNodes.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCollapseAllVideoNodes.ForeColor = System.Drawing.Color.Black
        Me.cbCollapseAllVideoNodes.Image = My.Resources.Resources.ezfp_command_collapse
        Me.cbCollapseAllVideoNodes.LeftPadding = 0
        Me.cbCollapseAllVideoNodes.Location = New System.Drawing.Point(160, 1)
        Me.cbCollapseAllVideoNodes.Margin = New System.Windows.Forms.Padding(2)
        Me.cbCollapseAllVideoNodes.Name = "cbCollapseAllVideoNodes"
        Me.cbCollapseAllVideoNodes.ShowDropdownArrow = False
        Me.cbCollapseAllVideoNodes.Size = New System.Drawing.Size(24, 24)
        Me.cbCollapseAllVideoNodes.TabIndex = 106
        Me.cbCollapseAllVideoNodes.TabStop = False
        Me.cbCollapseAllVideoNodes.Tag = "Collapse all"
        Me.cbCollapseAllVideoNodes.UseCustomColors = False
        Me.cbCollapseAllVideoNodes.UseCustomFont = False
        Me.cbCollapseAllVideoNodes.UseCustomTooltip = True
        Me.cbCollapseAllVideoNodes.UseVisualStyleBackColor = True
        '
        'cbExpandAllVideoNodes
        '
        Me.cbExpandAllVideoNodes.AlwaysShowDropdownMenu = False
        Me.cbExpandAllVideoNodes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbExpandAllVideoNodes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbExpandAllVideoNodes.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExpandAllVideoNodes.ForeColor = System.Drawing.Color.Black
        Me.cbExpandAllVideoNodes.Image = My.Resources.Resources.ezfp_command_expand
        Me.cbExpandAllVideoNodes.LeftPadding = 0
        Me.cbExpandAllVideoNodes.Location = New System.Drawing.Point(128, 1)
        Me.cbExpandAllVideoNodes.Margin = New System.Windows.Forms.Padding(2)
        Me.cbExpandAllVideoNodes.Name = "cbExpandAllVideoNodes"
        Me.cbExpandAllVideoNodes.ShowDropdownArrow = False
        Me.cbExpandAllVideoNodes.Size = New System.Drawing.Size(24, 24)
        Me.cbExpandAllVideoNodes.TabIndex = 105
        Me.cbExpandAllVideoNodes.TabStop = False
        Me.cbExpandAllVideoNodes.Tag = "Expand all"
        Me.cbExpandAllVideoNodes.UseCustomColors = False
        Me.cbExpandAllVideoNodes.UseCustomFont = False
        Me.cbExpandAllVideoNodes.UseCustomTooltip = True
        Me.cbExpandAllVideoNodes.UseVisualStyleBackColor = True
        '
        'cbAddVideoFolder
        '
        Me.cbAddVideoFolder.AlwaysShowDropdownMenu = False
        Me.cbAddVideoFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddVideoFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddVideoFolder.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddVideoFolder.ForeColor = System.Drawing.Color.Black
        Me.cbAddVideoFolder.LeftPadding = 0
        Me.cbAddVideoFolder.Location = New System.Drawing.Point(0, 0)
        Me.cbAddVideoFolder.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAddVideoFolder.Name = "cbAddVideoFolder"
        Me.cbAddVideoFolder.ShowDropdownArrow = False
        Me.cbAddVideoFolder.Size = New System.Drawing.Size(128, 25)
        Me.cbAddVideoFolder.TabIndex = 102
        Me.cbAddVideoFolder.TabStop = False
        Me.cbAddVideoFolder.Text = "Add folder"
        Me.cbAddVideoFolder.UseCustomColors = False
        Me.cbAddVideoFolder.UseCustomFont = False
        Me.cbAddVideoFolder.UseCustomTooltip = True
        Me.cbAddVideoFolder.UseVisualStyleBackColor = True
        '
        'pnlVideoFoldersBottom
        '
        Me.pnlVideoFoldersBottom.Controls.Add(Me.Label17)
        Me.pnlVideoFoldersBottom.Controls.Add(Me.chkAlwaysCheckForDeletedMovies)
        Me.pnlVideoFoldersBottom.Controls.Add(Me.txtVideoFileTypes)
        Me.pnlVideoFoldersBottom.Controls.Add(Me.chkVideoFileAssociations)
        Me.pnlVideoFoldersBottom.Controls.Add(Me.cbResetVideoFiletypes)
        Me.pnlVideoFoldersBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlVideoFoldersBottom.Location = New System.Drawing.Point(2, 527)
        Me.pnlVideoFoldersBottom.Name = "pnlVideoFoldersBottom"
        Me.pnlVideoFoldersBottom.Size = New System.Drawing.Size(863, 150)
        Me.pnlVideoFoldersBottom.TabIndex = 111
        '
        'Label17
        '
        Me.Label17.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(24, 16)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(96, 19)
        Me.Label17.TabIndex = 18
        Me.Label17.Text = "Video file types:"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVideoFileTypes
        '
        Me.txtVideoFileTypes.BackColor = System.Drawing.Color.White
        Me.txtVideoFileTypes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVideoFileTypes.ForeColor = System.Drawing.Color.Black
        Me.txtVideoFileTypes.Location = New System.Drawing.Point(128, 14)
        Me.txtVideoFileTypes.Margin = New System.Windows.Forms.Padding(2)
        Me.txtVideoFileTypes.Name = "txtVideoFileTypes"
        Me.txtVideoFileTypes.Size = New System.Drawing.Size(568, 21)
        Me.txtVideoFileTypes.TabIndex = 19
        Me.txtVideoFileTypes.Tag = ""
        Me.txtVideoFileTypes.Text = "3gp;asf;avi;divx;f4v;flv;m2ts;m4v;mov;mp4;mpg;mpeg;mkv;mts;ts;vob;webm;wmv"
        '
        'chkVideoFileAssociations
        '
        Me.chkVideoFileAssociations.AutoSize = True
        Me.chkVideoFileAssociations.Checked = True
        Me.chkVideoFileAssociations.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVideoFileAssociations.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVideoFileAssociations.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoFileAssociations.ForeColor = System.Drawing.Color.Black
        Me.chkVideoFileAssociations.Location = New System.Drawing.Point(26, 43)
        Me.chkVideoFileAssociations.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoFileAssociations.Name = "chkVideoFileAssociations"
        Me.chkVideoFileAssociations.Size = New System.Drawing.Size(388, 18)
        Me.chkVideoFileAssociations.TabIndex = 105
        Me.chkVideoFileAssociations.Text = "Always create file associations with EazyFlixPix on startup (recommended)"
        Me.chkVideoFileAssociations.UseVisualStyleBackColor = True
        '
        'cbResetVideoFiletypes
        '
        Me.cbResetVideoFiletypes.AlwaysShowDropdownMenu = False
        Me.cbResetVideoFiletypes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbResetVideoFiletypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbResetVideoFiletypes.LeftPadding = 0
        Me.cbResetVideoFiletypes.Location = New System.Drawing.Point(560, 72)
        Me.cbResetVideoFiletypes.Margin = New System.Windows.Forms.Padding(2)
        Me.cbResetVideoFiletypes.Name = "cbResetVideoFiletypes"
        Me.cbResetVideoFiletypes.ShowDropdownArrow = False
        Me.cbResetVideoFiletypes.Size = New System.Drawing.Size(24, 19)
        Me.cbResetVideoFiletypes.TabIndex = 56
        Me.cbResetVideoFiletypes.TabStop = False
        Me.cbResetVideoFiletypes.Tag = "reset to default"
        Me.cbResetVideoFiletypes.Text = "!"
        Me.cbResetVideoFiletypes.UseCustomColors = False
        Me.cbResetVideoFiletypes.UseCustomFont = False
        Me.cbResetVideoFiletypes.UseCustomTooltip = True
        Me.cbResetVideoFiletypes.UseVisualStyleBackColor = True
        Me.cbResetVideoFiletypes.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label6)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(2, 2)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(20, 0, 20, 0)
        Me.Panel4.Size = New System.Drawing.Size(863, 86)
        Me.Panel4.TabIndex = 68
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(20, 0)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(823, 86)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = resources.GetString("Label6.Text")
        '
        'TabPage3
        '
        Me.TabPage3.AutoScroll = True
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.TabControl5)
        Me.TabPage3.Controls.Add(Me.cmboVidScrollRefresh)
        Me.TabPage3.Controls.Add(Me.Label63)
        Me.TabPage3.Controls.Add(Me.chkShowMovieName)
        Me.TabPage3.Controls.Add(Me.chkToggleMovieListToolbar)
        Me.TabPage3.Location = New System.Drawing.Point(154, 4)
        Me.TabPage3.Margin = New System.Windows.Forms.Padding(2)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(10, 8, 8, 0)
        Me.TabPage3.Size = New System.Drawing.Size(867, 679)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Video Settings"
        '
        'TabControl5
        '
        Me.TabControl5.Controls.Add(Me.TabPage17)
        Me.TabControl5.Controls.Add(Me.TabPage18)
        Me.TabControl5.Controls.Add(Me.TabPage19)
        Me.TabControl5.Controls.Add(Me.TabPage20)
        Me.TabControl5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabControl5.Location = New System.Drawing.Point(10, 8)
        Me.TabControl5.Name = "TabControl5"
        Me.TabControl5.SelectedIndex = 0
        Me.TabControl5.Size = New System.Drawing.Size(849, 671)
        Me.TabControl5.TabIndex = 45
        '
        'TabPage17
        '
        Me.TabPage17.AutoScroll = True
        Me.TabPage17.Controls.Add(Me.TabControl4)
        Me.TabPage17.Controls.Add(Me.chkVideoPreview)
        Me.TabPage17.Location = New System.Drawing.Point(4, 25)
        Me.TabPage17.Name = "TabPage17"
        Me.TabPage17.Padding = New System.Windows.Forms.Padding(10)
        Me.TabPage17.Size = New System.Drawing.Size(841, 642)
        Me.TabPage17.TabIndex = 0
        Me.TabPage17.Text = "Video Player"
        Me.TabPage17.UseVisualStyleBackColor = True
        '
        'TabControl4
        '
        Me.TabControl4.Controls.Add(Me.TabPage15)
        Me.TabControl4.Controls.Add(Me.TabPage16)
        Me.TabControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl4.Location = New System.Drawing.Point(10, 10)
        Me.TabControl4.Name = "TabControl4"
        Me.TabControl4.SelectedIndex = 0
        Me.TabControl4.Size = New System.Drawing.Size(914, 605)
        Me.TabControl4.TabIndex = 52
        '
        'TabPage15
        '
        Me.TabPage15.BackColor = System.Drawing.Color.White
        Me.TabPage15.Controls.Add(Me.Panel23)
        Me.TabPage15.Controls.Add(Me.Panel26)
        Me.TabPage15.Controls.Add(Me.Panel25)
        Me.TabPage15.ForeColor = System.Drawing.Color.Black
        Me.TabPage15.Location = New System.Drawing.Point(4, 25)
        Me.TabPage15.Name = "TabPage15"
        Me.TabPage15.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage15.Size = New System.Drawing.Size(906, 576)
        Me.TabPage15.TabIndex = 0
        Me.TabPage15.Text = "Player Settings"
        '
        'Panel23
        '
        Me.Panel23.Controls.Add(Me.tabCustomMediaPlayer)
        Me.Panel23.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel23.Location = New System.Drawing.Point(3, 224)
        Me.Panel23.Name = "Panel23"
        Me.Panel23.Size = New System.Drawing.Size(900, 349)
        Me.Panel23.TabIndex = 109
        '
        'tabCustomMediaPlayer
        '
        Me.tabCustomMediaPlayer.Controls.Add(Me.TabPage10)
        Me.tabCustomMediaPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabCustomMediaPlayer.Location = New System.Drawing.Point(0, 0)
        Me.tabCustomMediaPlayer.Name = "tabCustomMediaPlayer"
        Me.tabCustomMediaPlayer.SelectedIndex = 0
        Me.tabCustomMediaPlayer.Size = New System.Drawing.Size(900, 349)
        Me.tabCustomMediaPlayer.TabIndex = 3
        '
        'TabPage10
        '
        Me.TabPage10.Controls.Add(Me.lstvCustomMediaPlayer)
        Me.TabPage10.Controls.Add(Me.Panel24)
        Me.TabPage10.Location = New System.Drawing.Point(4, 25)
        Me.TabPage10.Name = "TabPage10"
        Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage10.Size = New System.Drawing.Size(892, 320)
        Me.TabPage10.TabIndex = 1
        Me.TabPage10.Text = "Custom Player"
        Me.TabPage10.UseVisualStyleBackColor = True
        '
        'lstvCustomMediaPlayer
        '
        Me.lstvCustomMediaPlayer.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvCustomMediaPlayer.BackColor = System.Drawing.Color.White
        Me.lstvCustomMediaPlayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstvCustomMediaPlayer.CheckBoxes = True
        Me.lstvCustomMediaPlayer.CheckboxIdx = 0
        Me.lstvCustomMediaPlayer.CheckboxTooltip = "Set as default player"
        Me.lstvCustomMediaPlayer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.mediaplayername, Me.exename, Me.commandline, Me.clipcommandline, Me.instancetype, Me.hotkey})
        Me.lstvCustomMediaPlayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvCustomMediaPlayer.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvCustomMediaPlayer.ForeColor = System.Drawing.Color.Black
        Me.lstvCustomMediaPlayer.FullRowSelect = True
        Me.lstvCustomMediaPlayer.GridLines = True
        Me.lstvCustomMediaPlayer.HasIcon = True
        Me.lstvCustomMediaPlayer.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvCustomMediaPlayer.HideSelection = False
        Me.lstvCustomMediaPlayer.IconIdx = 0
        Me.lstvCustomMediaPlayer.IconSize = 16
        Me.lstvCustomMediaPlayer.LargeImageList = Me.imlVideoPlayers
        Me.lstvCustomMediaPlayer.Location = New System.Drawing.Point(3, 32)
        Me.lstvCustomMediaPlayer.MultiSelect = False
        Me.lstvCustomMediaPlayer.Name = "lstvCustomMediaPlayer"
        Me.lstvCustomMediaPlayer.OwnerDraw = True
        Me.lstvCustomMediaPlayer.Size = New System.Drawing.Size(886, 285)
        Me.lstvCustomMediaPlayer.SmallImageList = Me.imlVideoPlayers
        Me.lstvCustomMediaPlayer.SortDesc = Nothing
        Me.lstvCustomMediaPlayer.SortKey = Nothing
        Me.lstvCustomMediaPlayer.TabIndex = 1
        Me.lstvCustomMediaPlayer.UseCheckboxIcons = False
        Me.lstvCustomMediaPlayer.UseCompatibleStateImageBehavior = False
        Me.lstvCustomMediaPlayer.View = System.Windows.Forms.View.Details
        '
        'mediaplayername
        '
        Me.mediaplayername.Tag = ""
        Me.mediaplayername.Text = "Media player"
        Me.mediaplayername.Width = 120
        '
        'exename
        '
        Me.exename.Tag = ""
        Me.exename.Text = "Path"
        Me.exename.Width = 150
        '
        'commandline
        '
        Me.commandline.Tag = ""
        Me.commandline.Text = "Command line"
        Me.commandline.Width = 100
        '
        'clipcommandline
        '
        Me.clipcommandline.Text = "Video clips"
        Me.clipcommandline.Width = 120
        '
        'instancetype
        '
        Me.instancetype.Tag = ""
        Me.instancetype.Text = "New instance"
        Me.instancetype.Width = 103
        '
        'hotkey
        '
        Me.hotkey.Text = "Hotkey"
        '
        'Panel24
        '
        Me.Panel24.Controls.Add(Me.cbSetDefaultCustomPlayer)
        Me.Panel24.Controls.Add(Me.cbEditCustomPlayer)
        Me.Panel24.Controls.Add(Me.chkAlwaysMakeCustomPlayerDefault)
        Me.Panel24.Controls.Add(Me.cbAddNewCustomPlayer)
        Me.Panel24.Controls.Add(Me.cbDeleteCustomPlayer)
        Me.Panel24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel24.Location = New System.Drawing.Point(3, 3)
        Me.Panel24.Name = "Panel24"
        Me.Panel24.Size = New System.Drawing.Size(886, 29)
        Me.Panel24.TabIndex = 109
        '
        'cbSetDefaultCustomPlayer
        '
        Me.cbSetDefaultCustomPlayer.AlwaysShowDropdownMenu = False
        Me.cbSetDefaultCustomPlayer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSetDefaultCustomPlayer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSetDefaultCustomPlayer.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSetDefaultCustomPlayer.ForeColor = System.Drawing.Color.Black
        Me.cbSetDefaultCustomPlayer.LeftPadding = 0
        Me.cbSetDefaultCustomPlayer.Location = New System.Drawing.Point(338, 0)
        Me.cbSetDefaultCustomPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSetDefaultCustomPlayer.Name = "cbSetDefaultCustomPlayer"
        Me.cbSetDefaultCustomPlayer.ShowDropdownArrow = False
        Me.cbSetDefaultCustomPlayer.Size = New System.Drawing.Size(144, 24)
        Me.cbSetDefaultCustomPlayer.TabIndex = 111
        Me.cbSetDefaultCustomPlayer.TabStop = False
        Me.cbSetDefaultCustomPlayer.Tag = ""
        Me.cbSetDefaultCustomPlayer.Text = "Set as default player"
        Me.cbSetDefaultCustomPlayer.UseCustomColors = False
        Me.cbSetDefaultCustomPlayer.UseCustomFont = False
        Me.cbSetDefaultCustomPlayer.UseCustomTooltip = True
        Me.cbSetDefaultCustomPlayer.UseVisualStyleBackColor = True
        '
        'cbEditCustomPlayer
        '
        Me.cbEditCustomPlayer.AlwaysShowDropdownMenu = False
        Me.cbEditCustomPlayer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbEditCustomPlayer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEditCustomPlayer.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEditCustomPlayer.ForeColor = System.Drawing.Color.Black
        Me.cbEditCustomPlayer.LeftPadding = 0
        Me.cbEditCustomPlayer.Location = New System.Drawing.Point(112, 0)
        Me.cbEditCustomPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.cbEditCustomPlayer.Name = "cbEditCustomPlayer"
        Me.cbEditCustomPlayer.ShowDropdownArrow = False
        Me.cbEditCustomPlayer.Size = New System.Drawing.Size(96, 24)
        Me.cbEditCustomPlayer.TabIndex = 110
        Me.cbEditCustomPlayer.TabStop = False
        Me.cbEditCustomPlayer.Tag = ""
        Me.cbEditCustomPlayer.Text = "Edit"
        Me.cbEditCustomPlayer.UseCustomColors = False
        Me.cbEditCustomPlayer.UseCustomFont = False
        Me.cbEditCustomPlayer.UseCustomTooltip = True
        Me.cbEditCustomPlayer.UseVisualStyleBackColor = True
        '
        'cbAddNewCustomPlayer
        '
        Me.cbAddNewCustomPlayer.AlwaysShowDropdownMenu = False
        Me.cbAddNewCustomPlayer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddNewCustomPlayer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddNewCustomPlayer.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddNewCustomPlayer.ForeColor = System.Drawing.Color.Black
        Me.cbAddNewCustomPlayer.LeftPadding = 0
        Me.cbAddNewCustomPlayer.Location = New System.Drawing.Point(0, 0)
        Me.cbAddNewCustomPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAddNewCustomPlayer.Name = "cbAddNewCustomPlayer"
        Me.cbAddNewCustomPlayer.ShowDropdownArrow = False
        Me.cbAddNewCustomPlayer.Size = New System.Drawing.Size(96, 24)
        Me.cbAddNewCustomPlayer.TabIndex = 107
        Me.cbAddNewCustomPlayer.TabStop = False
        Me.cbAddNewCustomPlayer.Tag = ""
        Me.cbAddNewCustomPlayer.Text = "Add new"
        Me.cbAddNewCustomPlayer.UseCustomColors = False
        Me.cbAddNewCustomPlayer.UseCustomFont = False
        Me.cbAddNewCustomPlayer.UseCustomTooltip = True
        Me.cbAddNewCustomPlayer.UseVisualStyleBackColor = True
        '
        'cbDeleteCustomPlayer
        '
        Me.cbDeleteCustomPlayer.AlwaysShowDropdownMenu = False
        Me.cbDeleteCustomPlayer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteCustomPlayer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteCustomPlayer.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDeleteCustomPlayer.ForeColor = System.Drawing.Color.Black
        Me.cbDeleteCustomPlayer.LeftPadding = 0
        Me.cbDeleteCustomPlayer.Location = New System.Drawing.Point(224, 0)
        Me.cbDeleteCustomPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDeleteCustomPlayer.Name = "cbDeleteCustomPlayer"
        Me.cbDeleteCustomPlayer.ShowDropdownArrow = False
        Me.cbDeleteCustomPlayer.Size = New System.Drawing.Size(96, 24)
        Me.cbDeleteCustomPlayer.TabIndex = 108
        Me.cbDeleteCustomPlayer.TabStop = False
        Me.cbDeleteCustomPlayer.Tag = ""
        Me.cbDeleteCustomPlayer.Text = "Delete"
        Me.cbDeleteCustomPlayer.UseCustomColors = False
        Me.cbDeleteCustomPlayer.UseCustomFont = False
        Me.cbDeleteCustomPlayer.UseCustomTooltip = True
        Me.cbDeleteCustomPlayer.UseVisualStyleBackColor = True
        '
        'Panel26
        '
        Me.Panel26.Controls.Add(Me.lblWMPErrorMsg)
        Me.Panel26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel26.Location = New System.Drawing.Point(3, 136)
        Me.Panel26.Name = "Panel26"
        Me.Panel26.Size = New System.Drawing.Size(900, 88)
        Me.Panel26.TabIndex = 4
        Me.Panel26.Visible = False
        '
        'lblWMPErrorMsg
        '
        Me.lblWMPErrorMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWMPErrorMsg.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWMPErrorMsg.ForeColor = System.Drawing.Color.Red
        Me.lblWMPErrorMsg.Location = New System.Drawing.Point(0, 0)
        Me.lblWMPErrorMsg.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblWMPErrorMsg.Name = "lblWMPErrorMsg"
        Me.lblWMPErrorMsg.Size = New System.Drawing.Size(900, 88)
        Me.lblWMPErrorMsg.TabIndex = 104
        Me.lblWMPErrorMsg.Text = "* Default player requires Windows Media Player 11+ components to be installed. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please upgrade or us" & _
            "e a different player." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblWMPErrorMsg.Visible = False
        '
        'Panel25
        '
        Me.Panel25.Controls.Add(Me.GroupBox16)
        Me.Panel25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel25.Location = New System.Drawing.Point(3, 3)
        Me.Panel25.Name = "Panel25"
        Me.Panel25.Size = New System.Drawing.Size(900, 133)
        Me.Panel25.TabIndex = 110
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.chkEZFPSetDefaultFileAssociations)
        Me.GroupBox16.Controls.Add(Me.cbEZFPSetDefaultFileAssociations)
        Me.GroupBox16.Controls.Add(Me.btnMovePlayerSelect)
        Me.GroupBox16.Controls.Add(Me.txtCustomVideoPlayer)
        Me.GroupBox16.Controls.Add(Me.GroupBox9)
        Me.GroupBox16.Controls.Add(Me.rbMoviePlayerCustom)
        Me.GroupBox16.Controls.Add(Me.chkAlwaysFullscreen)
        Me.GroupBox16.Controls.Add(Me.rbMoviePlayerWMP)
        Me.GroupBox16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox16.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(900, 133)
        Me.GroupBox16.TabIndex = 54
        Me.GroupBox16.TabStop = False
        '
        'btnMovePlayerSelect
        '
        Me.btnMovePlayerSelect.AlwaysShowDropdownMenu = False
        Me.btnMovePlayerSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMovePlayerSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMovePlayerSelect.LeftPadding = 0
        Me.btnMovePlayerSelect.Location = New System.Drawing.Point(728, 80)
        Me.btnMovePlayerSelect.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMovePlayerSelect.Name = "btnMovePlayerSelect"
        Me.btnMovePlayerSelect.ShowDropdownArrow = False
        Me.btnMovePlayerSelect.Size = New System.Drawing.Size(24, 35)
        Me.btnMovePlayerSelect.TabIndex = 16
        Me.btnMovePlayerSelect.TabStop = False
        Me.btnMovePlayerSelect.Text = "..."
        Me.btnMovePlayerSelect.UseCustomColors = False
        Me.btnMovePlayerSelect.UseCustomFont = False
        Me.btnMovePlayerSelect.UseCustomTooltip = True
        Me.btnMovePlayerSelect.UseVisualStyleBackColor = True
        Me.btnMovePlayerSelect.Visible = False
        '
        'txtCustomVideoPlayer
        '
        Me.txtCustomVideoPlayer.BackColor = System.Drawing.Color.White
        Me.txtCustomVideoPlayer.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.txtCustomVideoPlayer.ForeColor = System.Drawing.Color.Black
        Me.txtCustomVideoPlayer.Location = New System.Drawing.Point(696, 48)
        Me.txtCustomVideoPlayer.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCustomVideoPlayer.Name = "txtCustomVideoPlayer"
        Me.txtCustomVideoPlayer.Size = New System.Drawing.Size(96, 20)
        Me.txtCustomVideoPlayer.TabIndex = 15
        Me.txtCustomVideoPlayer.Visible = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.rbEZFPMediaPlayer2)
        Me.GroupBox9.Controls.Add(Me.cbAdvancedVideoSettings)
        Me.GroupBox9.Controls.Add(Me.rbEZFPMediaPlayer3)
        Me.GroupBox9.Controls.Add(Me.chkAutoSwitchPlayer)
        Me.GroupBox9.Location = New System.Drawing.Point(200, 8)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(360, 80)
        Me.GroupBox9.TabIndex = 104
        Me.GroupBox9.TabStop = False
        '
        'cbAdvancedVideoSettings
        '
        Me.cbAdvancedVideoSettings.AlwaysShowDropdownMenu = False
        Me.cbAdvancedVideoSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAdvancedVideoSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAdvancedVideoSettings.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAdvancedVideoSettings.ForeColor = System.Drawing.Color.Black
        Me.cbAdvancedVideoSettings.Image = My.Resources.Resources.ezfp_command_options
        Me.cbAdvancedVideoSettings.LeftPadding = 0
        Me.cbAdvancedVideoSettings.Location = New System.Drawing.Point(269, 13)
        Me.cbAdvancedVideoSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAdvancedVideoSettings.Name = "cbAdvancedVideoSettings"
        Me.cbAdvancedVideoSettings.ShowDropdownArrow = False
        Me.cbAdvancedVideoSettings.Size = New System.Drawing.Size(32, 24)
        Me.cbAdvancedVideoSettings.TabIndex = 102
        Me.cbAdvancedVideoSettings.TabStop = False
        Me.cbAdvancedVideoSettings.Tag = "MPlayer options"
        Me.cbAdvancedVideoSettings.UseCustomColors = False
        Me.cbAdvancedVideoSettings.UseCustomFont = False
        Me.cbAdvancedVideoSettings.UseCustomTooltip = True
        Me.cbAdvancedVideoSettings.UseVisualStyleBackColor = True
        '
        'rbMoviePlayerCustom
        '
        Me.rbMoviePlayerCustom.AutoSize = True
        Me.rbMoviePlayerCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMoviePlayerCustom.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMoviePlayerCustom.ForeColor = System.Drawing.Color.Black
        Me.rbMoviePlayerCustom.Location = New System.Drawing.Point(16, 56)
        Me.rbMoviePlayerCustom.Margin = New System.Windows.Forms.Padding(2)
        Me.rbMoviePlayerCustom.Name = "rbMoviePlayerCustom"
        Me.rbMoviePlayerCustom.Size = New System.Drawing.Size(93, 18)
        Me.rbMoviePlayerCustom.TabIndex = 14
        Me.rbMoviePlayerCustom.Tag = "2"
        Me.rbMoviePlayerCustom.Text = "Custom Player"
        Me.rbMoviePlayerCustom.UseVisualStyleBackColor = True
        Me.rbMoviePlayerCustom.Visible = False
        '
        'rbMoviePlayerWMP
        '
        Me.rbMoviePlayerWMP.AutoSize = True
        Me.rbMoviePlayerWMP.Checked = True
        Me.rbMoviePlayerWMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMoviePlayerWMP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbMoviePlayerWMP.ForeColor = System.Drawing.Color.Black
        Me.rbMoviePlayerWMP.Location = New System.Drawing.Point(16, 24)
        Me.rbMoviePlayerWMP.Margin = New System.Windows.Forms.Padding(2)
        Me.rbMoviePlayerWMP.Name = "rbMoviePlayerWMP"
        Me.rbMoviePlayerWMP.Size = New System.Drawing.Size(163, 19)
        Me.rbMoviePlayerWMP.TabIndex = 12
        Me.rbMoviePlayerWMP.TabStop = True
        Me.rbMoviePlayerWMP.Tag = "0"
        Me.rbMoviePlayerWMP.Text = "EazyFlixPix Media Player"
        Me.rbMoviePlayerWMP.UseVisualStyleBackColor = True
        '
        'TabPage16
        '
        Me.TabPage16.AutoScroll = True
        Me.TabPage16.BackColor = System.Drawing.Color.White
        Me.TabPage16.Controls.Add(Me.GroupBox24)
        Me.TabPage16.Controls.Add(Me.GroupBox3)
        Me.TabPage16.Controls.Add(Me.Label5)
        Me.TabPage16.Controls.Add(Me.GroupBox2)
        Me.TabPage16.Controls.Add(Me.GroupBox11)
        Me.TabPage16.ForeColor = System.Drawing.Color.Black
        Me.TabPage16.Location = New System.Drawing.Point(4, 25)
        Me.TabPage16.Name = "TabPage16"
        Me.TabPage16.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage16.Size = New System.Drawing.Size(906, 576)
        Me.TabPage16.TabIndex = 1
        Me.TabPage16.Text = "Keyboard / Mouse Settings"
        '
        'GroupBox24
        '
        Me.GroupBox24.Controls.Add(Me.Label86)
        Me.GroupBox24.Controls.Add(Me.cmboOptionMiddleClick)
        Me.GroupBox24.Controls.Add(Me.Label64)
        Me.GroupBox24.Controls.Add(Me.Label35)
        Me.GroupBox24.Controls.Add(Me.hkSwitchMouseWheel)
        Me.GroupBox24.Controls.Add(Me.cmboOptionX1Click)
        Me.GroupBox24.Controls.Add(Me.Label36)
        Me.GroupBox24.Controls.Add(Me.cmboOptionX2Click)
        Me.GroupBox24.Controls.Add(Me.Label37)
        Me.GroupBox24.Controls.Add(Me.cmboOptionLeftClick)
        Me.GroupBox24.Controls.Add(Me.Label38)
        Me.GroupBox24.Controls.Add(Me.cmboOptionMouseWheel)
        Me.GroupBox24.Controls.Add(Me.Label39)
        Me.GroupBox24.Controls.Add(Me.cmboOptionRightClick)
        Me.GroupBox24.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox24.ForeColor = System.Drawing.Color.Black
        Me.GroupBox24.Location = New System.Drawing.Point(16, 425)
        Me.GroupBox24.Name = "GroupBox24"
        Me.GroupBox24.Size = New System.Drawing.Size(680, 161)
        Me.GroupBox24.TabIndex = 59
        Me.GroupBox24.TabStop = False
        Me.GroupBox24.Text = "Mouse Buttons"
        '
        'Label86
        '
        Me.Label86.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label86.ForeColor = System.Drawing.Color.Black
        Me.Label86.Location = New System.Drawing.Point(8, 88)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(136, 24)
        Me.Label86.TabIndex = 140
        Me.Label86.Text = "Middle mouse button"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboOptionMiddleClick
        '
        Me.cmboOptionMiddleClick.BackColor = System.Drawing.Color.White
        Me.cmboOptionMiddleClick.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboOptionMiddleClick.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboOptionMiddleClick.FormattingEnabled = True
        Me.cmboOptionMiddleClick.Items.AddRange(New Object() {"Nothing", "Play/Pause", "Previous video", "Next video", "Play random", "Previous bookmark", "Next bookmark", "Small jump back", "Small jump forward", "Frame step back", "Frame step forward", "Save screenshot to file", "Switch mousewheel setting"})
        Me.cmboOptionMiddleClick.Location = New System.Drawing.Point(152, 88)
        Me.cmboOptionMiddleClick.Name = "cmboOptionMiddleClick"
        Me.cmboOptionMiddleClick.Size = New System.Drawing.Size(170, 23)
        Me.cmboOptionMiddleClick.TabIndex = 141
        Me.cmboOptionMiddleClick.Text = "Nothing"
        '
        'Label64
        '
        Me.Label64.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label64.ForeColor = System.Drawing.Color.Black
        Me.Label64.Location = New System.Drawing.Point(344, 120)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(110, 24)
        Me.Label64.TabIndex = 139
        Me.Label64.Text = "Switch mousewheel"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label35
        '
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(360, 24)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(94, 24)
        Me.Label35.TabIndex = 137
        Me.Label35.Text = "X-button 1"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboOptionX1Click
        '
        Me.cmboOptionX1Click.BackColor = System.Drawing.Color.White
        Me.cmboOptionX1Click.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboOptionX1Click.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboOptionX1Click.FormattingEnabled = True
        Me.cmboOptionX1Click.Items.AddRange(New Object() {"Nothing", "Play/Pause", "Previous video", "Next video", "Play random", "Previous bookmark", "Next bookmark", "Small jump back", "Small jump forward", "Frame step back", "Frame step forward", "Save screenshot to file", "Switch mousewheel setting"})
        Me.cmboOptionX1Click.Location = New System.Drawing.Point(462, 24)
        Me.cmboOptionX1Click.Name = "cmboOptionX1Click"
        Me.cmboOptionX1Click.Size = New System.Drawing.Size(170, 23)
        Me.cmboOptionX1Click.TabIndex = 138
        Me.cmboOptionX1Click.Text = "Small jump back"
        '
        'Label36
        '
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(360, 56)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(94, 24)
        Me.Label36.TabIndex = 135
        Me.Label36.Text = "X-button 2"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboOptionX2Click
        '
        Me.cmboOptionX2Click.BackColor = System.Drawing.Color.White
        Me.cmboOptionX2Click.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboOptionX2Click.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboOptionX2Click.FormattingEnabled = True
        Me.cmboOptionX2Click.Items.AddRange(New Object() {"Nothing", "Play/Pause", "Previous video", "Next video", "Play random", "Previous bookmark", "Next bookmark", "Small jump back", "Small jump forward", "Frame step back", "Frame step forward", "Save screenshot to file", "Switch mousewheel setting"})
        Me.cmboOptionX2Click.Location = New System.Drawing.Point(462, 56)
        Me.cmboOptionX2Click.Name = "cmboOptionX2Click"
        Me.cmboOptionX2Click.Size = New System.Drawing.Size(170, 23)
        Me.cmboOptionX2Click.TabIndex = 136
        Me.cmboOptionX2Click.Text = "Small jump forward"
        '
        'Label37
        '
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(34, 24)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(110, 24)
        Me.Label37.TabIndex = 133
        Me.Label37.Text = "Left mouse button"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboOptionLeftClick
        '
        Me.cmboOptionLeftClick.BackColor = System.Drawing.Color.White
        Me.cmboOptionLeftClick.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboOptionLeftClick.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboOptionLeftClick.FormattingEnabled = True
        Me.cmboOptionLeftClick.Items.AddRange(New Object() {"Nothing", "Play/Pause", "Previous video", "Next video", "Play random", "Previous bookmark", "Next bookmark", "Small jump back", "Small jump forward", "Frame step back", "Frame step forward", "Save screenshot to file", "Switch mousewheel setting"})
        Me.cmboOptionLeftClick.Location = New System.Drawing.Point(152, 24)
        Me.cmboOptionLeftClick.Name = "cmboOptionLeftClick"
        Me.cmboOptionLeftClick.Size = New System.Drawing.Size(170, 23)
        Me.cmboOptionLeftClick.TabIndex = 134
        Me.cmboOptionLeftClick.Text = "Play/Pause"
        '
        'Label38
        '
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(344, 88)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(110, 24)
        Me.Label38.TabIndex = 129
        Me.Label38.Text = "Mousewheel"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboOptionMouseWheel
        '
        Me.cmboOptionMouseWheel.BackColor = System.Drawing.Color.White
        Me.cmboOptionMouseWheel.DropDownWidth = 130
        Me.cmboOptionMouseWheel.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboOptionMouseWheel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboOptionMouseWheel.FormattingEnabled = True
        Me.cmboOptionMouseWheel.Items.AddRange(New Object() {"Nothing", "Rewind / Fast Forward", "Volume", "Both Rwd/Fwd & Volume", "Frame step"})
        Me.cmboOptionMouseWheel.Location = New System.Drawing.Point(462, 88)
        Me.cmboOptionMouseWheel.Name = "cmboOptionMouseWheel"
        Me.cmboOptionMouseWheel.Size = New System.Drawing.Size(170, 23)
        Me.cmboOptionMouseWheel.TabIndex = 130
        Me.cmboOptionMouseWheel.Text = "Volume"
        '
        'Label39
        '
        Me.Label39.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(34, 56)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(110, 24)
        Me.Label39.TabIndex = 131
        Me.Label39.Text = "Right mouse button"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboOptionRightClick
        '
        Me.cmboOptionRightClick.BackColor = System.Drawing.Color.White
        Me.cmboOptionRightClick.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboOptionRightClick.ForeColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.cmboOptionRightClick.FormattingEnabled = True
        Me.cmboOptionRightClick.Location = New System.Drawing.Point(152, 56)
        Me.cmboOptionRightClick.Name = "cmboOptionRightClick"
        Me.cmboOptionRightClick.Size = New System.Drawing.Size(170, 23)
        Me.cmboOptionRightClick.TabIndex = 132
        Me.cmboOptionRightClick.Text = "Nothing"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkEZFPMediaKeys)
        Me.GroupBox3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(16, 602)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(680, 64)
        Me.GroupBox3.TabIndex = 58
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Media Keys"
        '
        'chkEZFPMediaKeys
        '
        Me.chkEZFPMediaKeys.AutoSize = True
        Me.chkEZFPMediaKeys.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEZFPMediaKeys.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEZFPMediaKeys.ForeColor = System.Drawing.Color.Black
        Me.chkEZFPMediaKeys.Location = New System.Drawing.Point(24, 24)
        Me.chkEZFPMediaKeys.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEZFPMediaKeys.Name = "chkEZFPMediaKeys"
        Me.chkEZFPMediaKeys.Size = New System.Drawing.Size(458, 18)
        Me.chkEZFPMediaKeys.TabIndex = 1
        Me.chkEZFPMediaKeys.Text = "Enable use of media keys (Play, Pause, Next, Previous, etc) via keyboard and head" & _
            "phones"
        Me.chkEZFPMediaKeys.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(608, 24)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "EazyFlixPix Media Player"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkmmAddFavorite)
        Me.GroupBox2.Controls.Add(Me.chkmmFavorite)
        Me.GroupBox2.Controls.Add(Me.chkmmRandom)
        Me.GroupBox2.Controls.Add(Me.chkmmRwnd)
        Me.GroupBox2.Controls.Add(Me.chkmmFFwd)
        Me.GroupBox2.Controls.Add(Me.chkMouseMoveActions)
        Me.GroupBox2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(16, 682)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox2.Size = New System.Drawing.Size(680, 112)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Mouse Actions (move mouse to screen edges)"
        '
        'chkmmAddFavorite
        '
        Me.chkmmAddFavorite.AutoSize = True
        Me.chkmmAddFavorite.Checked = True
        Me.chkmmAddFavorite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkmmAddFavorite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkmmAddFavorite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmmAddFavorite.ForeColor = System.Drawing.Color.Black
        Me.chkmmAddFavorite.Location = New System.Drawing.Point(352, 54)
        Me.chkmmAddFavorite.Name = "chkmmAddFavorite"
        Me.chkmmAddFavorite.Size = New System.Drawing.Size(271, 19)
        Me.chkmmAddFavorite.TabIndex = 6
        Me.chkmmAddFavorite.Text = "Add Favorite - Move mouse to the bottom right"
        Me.chkmmAddFavorite.UseVisualStyleBackColor = True
        '
        'chkmmFavorite
        '
        Me.chkmmFavorite.AutoSize = True
        Me.chkmmFavorite.Checked = True
        Me.chkmmFavorite.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkmmFavorite.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkmmFavorite.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmmFavorite.ForeColor = System.Drawing.Color.Black
        Me.chkmmFavorite.Location = New System.Drawing.Point(352, 24)
        Me.chkmmFavorite.Name = "chkmmFavorite"
        Me.chkmmFavorite.Size = New System.Drawing.Size(252, 19)
        Me.chkmmFavorite.TabIndex = 5
    End Sub

End Class
