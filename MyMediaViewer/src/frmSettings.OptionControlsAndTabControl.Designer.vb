Partial Class frmSettings
    Inherits MyMediaViewer.EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeOptionControlsAndTabControl()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.cbAddTagImage.AlwaysShowDropdownMenu = False
        Me.cbAddTagImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAddTagImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAddTagImage.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAddTagImage.LeftPadding = 0
        Me.cbAddTagImage.Location = New System.Drawing.Point(198, 8)
        Me.cbAddTagImage.Margin = New System.Windows.Forms.Padding(2)
        Me.cbAddTagImage.Name = "cbAddTagImage"
        Me.cbAddTagImage.ShowDropdownArrow = False
        Me.cbAddTagImage.Size = New System.Drawing.Size(160, 28)
        Me.cbAddTagImage.TabIndex = 6
        Me.cbAddTagImage.TabStop = False
        Me.cbAddTagImage.Text = "Choose tag image"
        Me.ToolTip1.SetToolTip(Me.cbAddTagImage, "Select image to display when hovering over tag")
        Me.cbAddTagImage.UseCustomColors = False
        Me.cbAddTagImage.UseCustomFont = False
        Me.cbAddTagImage.UseCustomTooltip = True
        Me.cbAddTagImage.UseVisualStyleBackColor = True
        '
        'cbMoveTagToCategory
        '
        Me.cbMoveTagToCategory.AlwaysShowDropdownMenu = False
        Me.cbMoveTagToCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMoveTagToCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMoveTagToCategory.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMoveTagToCategory.LeftPadding = 0
        Me.cbMoveTagToCategory.Location = New System.Drawing.Point(14, 152)
        Me.cbMoveTagToCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbMoveTagToCategory.Name = "cbMoveTagToCategory"
        Me.cbMoveTagToCategory.ShowDropdownArrow = False
        Me.cbMoveTagToCategory.Size = New System.Drawing.Size(160, 28)
        Me.cbMoveTagToCategory.TabIndex = 5
        Me.cbMoveTagToCategory.TabStop = False
        Me.cbMoveTagToCategory.Text = "Move tags"
        Me.ToolTip1.SetToolTip(Me.cbMoveTagToCategory, "Move the selected tag value(s) to a different category")
        Me.cbMoveTagToCategory.UseCustomColors = False
        Me.cbMoveTagToCategory.UseCustomFont = False
        Me.cbMoveTagToCategory.UseCustomTooltip = True
        Me.cbMoveTagToCategory.UseVisualStyleBackColor = True
        '
        'cbImportMovieCategories
        '
        Me.cbImportMovieCategories.AlwaysShowDropdownMenu = False
        Me.cbImportMovieCategories.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbImportMovieCategories.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbImportMovieCategories.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbImportMovieCategories.LeftPadding = 0
        Me.cbImportMovieCategories.Location = New System.Drawing.Point(198, 8)
        Me.cbImportMovieCategories.Margin = New System.Windows.Forms.Padding(2)
        Me.cbImportMovieCategories.Name = "cbImportMovieCategories"
        Me.cbImportMovieCategories.ShowDropdownArrow = False
        Me.cbImportMovieCategories.Size = New System.Drawing.Size(160, 28)
        Me.cbImportMovieCategories.TabIndex = 11
        Me.cbImportMovieCategories.TabStop = False
        Me.cbImportMovieCategories.Text = "Import category/values"
        Me.ToolTip1.SetToolTip(Me.cbImportMovieCategories, "Import categories/values from a .txt file " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Data must be in this format:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Category=[ExampleCategoryName]" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Value1" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Value2" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "...")
        Me.cbImportMovieCategories.UseCustomColors = False
        Me.cbImportMovieCategories.UseCustomFont = False
        Me.cbImportMovieCategories.UseCustomTooltip = True
        Me.cbImportMovieCategories.UseVisualStyleBackColor = True
        '
        'cbExportTagCategory
        '
        Me.cbExportTagCategory.AlwaysShowDropdownMenu = False
        Me.cbExportTagCategory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbExportTagCategory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbExportTagCategory.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbExportTagCategory.LeftPadding = 0
        Me.cbExportTagCategory.Location = New System.Drawing.Point(198, 57)
        Me.cbExportTagCategory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbExportTagCategory.Name = "cbExportTagCategory"
        Me.cbExportTagCategory.ShowDropdownArrow = False
        Me.cbExportTagCategory.Size = New System.Drawing.Size(160, 28)
        Me.cbExportTagCategory.TabIndex = 12
        Me.cbExportTagCategory.TabStop = False
        Me.cbExportTagCategory.Text = "Export category/values"
        Me.ToolTip1.SetToolTip(Me.cbExportTagCategory, "Export category/values to a .txt file")
        Me.cbExportTagCategory.UseCustomColors = False
        Me.cbExportTagCategory.UseCustomFont = False
        Me.cbExportTagCategory.UseCustomTooltip = True
        Me.cbExportTagCategory.UseVisualStyleBackColor = True
        '
        'txtMovieTagImgSize
        '
        Me.txtMovieTagImgSize.BackColor = System.Drawing.Color.White
        Me.txtMovieTagImgSize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMovieTagImgSize.ForeColor = System.Drawing.Color.Black
        Me.txtMovieTagImgSize.Items.Add("10")
        Me.txtMovieTagImgSize.Items.Add("15")
        Me.txtMovieTagImgSize.Items.Add("20")
        Me.txtMovieTagImgSize.Items.Add("25")
        Me.txtMovieTagImgSize.Items.Add("30")
        Me.txtMovieTagImgSize.Items.Add("35")
        Me.txtMovieTagImgSize.Items.Add("40")
        Me.txtMovieTagImgSize.Items.Add("45")
        Me.txtMovieTagImgSize.Items.Add("50")
        Me.txtMovieTagImgSize.Items.Add("55")
        Me.txtMovieTagImgSize.Items.Add("60")
        Me.txtMovieTagImgSize.Items.Add("65")
        Me.txtMovieTagImgSize.Items.Add("70")
        Me.txtMovieTagImgSize.Items.Add("75")
        Me.txtMovieTagImgSize.Items.Add("80")
        Me.txtMovieTagImgSize.Items.Add("85")
        Me.txtMovieTagImgSize.Items.Add("90")
        Me.txtMovieTagImgSize.Items.Add("95")
        Me.txtMovieTagImgSize.Items.Add("100")
        Me.txtMovieTagImgSize.Items.Add("110")
        Me.txtMovieTagImgSize.Items.Add("120")
        Me.txtMovieTagImgSize.Items.Add("130")
        Me.txtMovieTagImgSize.Items.Add("140")
        Me.txtMovieTagImgSize.Items.Add("150")
        Me.txtMovieTagImgSize.Items.Add("160")
        Me.txtMovieTagImgSize.Items.Add("175")
        Me.txtMovieTagImgSize.Items.Add("200")
        Me.txtMovieTagImgSize.Location = New System.Drawing.Point(728, 16)
        Me.txtMovieTagImgSize.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMovieTagImgSize.Name = "txtMovieTagImgSize"
        Me.txtMovieTagImgSize.Size = New System.Drawing.Size(72, 21)
        Me.txtMovieTagImgSize.TabIndex = 43
        Me.txtMovieTagImgSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtMovieTagImgSize, "Image display size for any categories which have an optional image folder")
        Me.txtMovieTagImgSize.Visible = False
        '
        'chkExcludeCapAll
        '
        Me.chkExcludeCapAll.AutoSize = True
        Me.chkExcludeCapAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkExcludeCapAll.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExcludeCapAll.Location = New System.Drawing.Point(16, 216)
        Me.chkExcludeCapAll.Name = "chkExcludeCapAll"
        Me.chkExcludeCapAll.Size = New System.Drawing.Size(263, 19)
        Me.chkExcludeCapAll.TabIndex = 48
        Me.chkExcludeCapAll.Text = "Filter out whole words with all Capital letters"
        Me.ToolTip1.SetToolTip(Me.chkExcludeCapAll, "Whole words have no spaces")
        Me.chkExcludeCapAll.UseVisualStyleBackColor = True
        Me.chkExcludeCapAll.Visible = False
        '
        'chkExcludeCapStart
        '
        Me.chkExcludeCapStart.AutoSize = True
        Me.chkExcludeCapStart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkExcludeCapStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExcludeCapStart.Location = New System.Drawing.Point(16, 192)
        Me.chkExcludeCapStart.Name = "chkExcludeCapStart"
        Me.chkExcludeCapStart.Size = New System.Drawing.Size(300, 19)
        Me.chkExcludeCapStart.TabIndex = 47
        Me.chkExcludeCapStart.Text = "Filter out whole words that start with a Capital letter"
        Me.ToolTip1.SetToolTip(Me.chkExcludeCapStart, "Whole words have no spaces")
        Me.chkExcludeCapStart.UseVisualStyleBackColor = True
        '
        'lblAutoSelectColor
        '
        Me.lblAutoSelectColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(33, Byte), Integer), CType(CType(39, Byte), Integer))
        Me.lblAutoSelectColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAutoSelectColor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAutoSelectColor.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAutoSelectColor.ForeColor = System.Drawing.Color.Black
        Me.lblAutoSelectColor.Location = New System.Drawing.Point(520, 58)
        Me.lblAutoSelectColor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAutoSelectColor.Name = "lblAutoSelectColor"
        Me.lblAutoSelectColor.Size = New System.Drawing.Size(32, 24)
        Me.lblAutoSelectColor.TabIndex = 122
        Me.lblAutoSelectColor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblAutoSelectColor, "Select a color to have a theme automatically created")
        '
        'cbRefreshImageTotals
        '
        Me.cbRefreshImageTotals.AlwaysShowDropdownMenu = False
        Me.cbRefreshImageTotals.BackColor = System.Drawing.Color.Crimson
        Me.cbRefreshImageTotals.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRefreshImageTotals.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRefreshImageTotals.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRefreshImageTotals.ForeColor = System.Drawing.Color.White
        Me.cbRefreshImageTotals.LeftPadding = 0
        Me.cbRefreshImageTotals.Location = New System.Drawing.Point(16, 32)
        Me.cbRefreshImageTotals.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRefreshImageTotals.Name = "cbRefreshImageTotals"
        Me.cbRefreshImageTotals.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbRefreshImageTotals.ShowDropdownArrow = False
        Me.cbRefreshImageTotals.Size = New System.Drawing.Size(272, 28)
        Me.cbRefreshImageTotals.TabIndex = 55
        Me.cbRefreshImageTotals.TabStop = False
        Me.cbRefreshImageTotals.Text = "Update cached Image totals fix"
        Me.ToolTip1.SetToolTip(Me.cbRefreshImageTotals, "This will update cached image totals if there's an issue")
        Me.cbRefreshImageTotals.UseCustomColors = False
        Me.cbRefreshImageTotals.UseCustomFont = False
        Me.cbRefreshImageTotals.UseCustomTooltip = True
        Me.cbRefreshImageTotals.UseVisualStyleBackColor = False
        '
        'cbKeywordFix
        '
        Me.cbKeywordFix.AlwaysShowDropdownMenu = False
        Me.cbKeywordFix.BackColor = System.Drawing.Color.Crimson
        Me.cbKeywordFix.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbKeywordFix.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbKeywordFix.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbKeywordFix.ForeColor = System.Drawing.Color.White
        Me.cbKeywordFix.LeftPadding = 0
        Me.cbKeywordFix.Location = New System.Drawing.Point(16, 128)
        Me.cbKeywordFix.Margin = New System.Windows.Forms.Padding(2)
        Me.cbKeywordFix.Name = "cbKeywordFix"
        Me.cbKeywordFix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbKeywordFix.ShowDropdownArrow = False
        Me.cbKeywordFix.Size = New System.Drawing.Size(272, 28)
        Me.cbKeywordFix.TabIndex = 59
        Me.cbKeywordFix.TabStop = False
        Me.cbKeywordFix.Text = "Incorrectly Assigned Tags fix"
        Me.ToolTip1.SetToolTip(Me.cbKeywordFix, "This will remove incorrectly assigned tags from media")
        Me.cbKeywordFix.UseCustomColors = False
        Me.cbKeywordFix.UseCustomFont = False
        Me.cbKeywordFix.UseCustomTooltip = True
        Me.cbKeywordFix.UseVisualStyleBackColor = False
        '
        'cbPatchContentCasing
        '
        Me.cbPatchContentCasing.AlwaysShowDropdownMenu = False
        Me.cbPatchContentCasing.BackColor = System.Drawing.Color.Crimson
        Me.cbPatchContentCasing.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbPatchContentCasing.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPatchContentCasing.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPatchContentCasing.ForeColor = System.Drawing.Color.White
        Me.cbPatchContentCasing.LeftPadding = 0
        Me.cbPatchContentCasing.Location = New System.Drawing.Point(16, 80)
        Me.cbPatchContentCasing.Margin = New System.Windows.Forms.Padding(2)
        Me.cbPatchContentCasing.Name = "cbPatchContentCasing"
        Me.cbPatchContentCasing.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbPatchContentCasing.ShowDropdownArrow = False
        Me.cbPatchContentCasing.Size = New System.Drawing.Size(272, 28)
        Me.cbPatchContentCasing.TabIndex = 54
        Me.cbPatchContentCasing.TabStop = False
        Me.cbPatchContentCasing.Text = "DB filename fix"
        Me.ToolTip1.SetToolTip(Me.cbPatchContentCasing, "This will update lowercase filenames so they retain the correct case." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You only need to run this once.")
        Me.cbPatchContentCasing.UseCustomColors = False
        Me.cbPatchContentCasing.UseCustomFont = False
        Me.cbPatchContentCasing.UseCustomTooltip = True
        Me.cbPatchContentCasing.UseVisualStyleBackColor = False
        '
        'lblDatabaseInfo1
        '
        Me.lblDatabaseInfo1.AutoSize = True
        Me.lblDatabaseInfo1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDatabaseInfo1.Font = New System.Drawing.Font("Arial", 8.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDatabaseInfo1.ForeColor = System.Drawing.Color.Blue
        Me.lblDatabaseInfo1.Location = New System.Drawing.Point(48, 256)
        Me.lblDatabaseInfo1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblDatabaseInfo1.Name = "lblDatabaseInfo1"
        Me.lblDatabaseInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDatabaseInfo1.Size = New System.Drawing.Size(60, 14)
        Me.lblDatabaseInfo1.TabIndex = 52
        Me.lblDatabaseInfo1.Text = "Database:"
        Me.lblDatabaseInfo1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblDatabaseInfo1, "Show in Explorer")
        Me.lblDatabaseInfo1.Visible = False
        '
        'cbDisableLongRuningScriptMsg
        '
        Me.cbDisableLongRuningScriptMsg.AlwaysShowDropdownMenu = False
        Me.cbDisableLongRuningScriptMsg.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDisableLongRuningScriptMsg.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDisableLongRuningScriptMsg.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDisableLongRuningScriptMsg.ForeColor = System.Drawing.Color.Black
        Me.cbDisableLongRuningScriptMsg.LeftPadding = 0
        Me.cbDisableLongRuningScriptMsg.Location = New System.Drawing.Point(584, 642)
        Me.cbDisableLongRuningScriptMsg.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDisableLongRuningScriptMsg.Name = "cbDisableLongRuningScriptMsg"
        Me.cbDisableLongRuningScriptMsg.ShowDropdownArrow = False
        Me.cbDisableLongRuningScriptMsg.Size = New System.Drawing.Size(232, 28)
        Me.cbDisableLongRuningScriptMsg.TabIndex = 55
        Me.cbDisableLongRuningScriptMsg.TabStop = False
        Me.cbDisableLongRuningScriptMsg.Text = "Disable long running script message..."
        Me.ToolTip1.SetToolTip(Me.cbDisableLongRuningScriptMsg, "click for more info")
        Me.cbDisableLongRuningScriptMsg.UseCustomColors = False
        Me.cbDisableLongRuningScriptMsg.UseCustomFont = False
        Me.cbDisableLongRuningScriptMsg.UseCustomTooltip = True
        Me.cbDisableLongRuningScriptMsg.UseVisualStyleBackColor = True
        Me.cbDisableLongRuningScriptMsg.Visible = False
        '
        'chkMouseOverHeaderMenus
        '
        Me.chkMouseOverHeaderMenus.AutoSize = True
        Me.chkMouseOverHeaderMenus.Checked = True
        Me.chkMouseOverHeaderMenus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkMouseOverHeaderMenus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMouseOverHeaderMenus.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMouseOverHeaderMenus.ForeColor = System.Drawing.Color.Black
        Me.chkMouseOverHeaderMenus.Location = New System.Drawing.Point(600, 252)
        Me.chkMouseOverHeaderMenus.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMouseOverHeaderMenus.Name = "chkMouseOverHeaderMenus"
        Me.chkMouseOverHeaderMenus.Size = New System.Drawing.Size(170, 18)
        Me.chkMouseOverHeaderMenus.TabIndex = 107
        Me.chkMouseOverHeaderMenus.Text = "Show header menus on hover"
        Me.ToolTip1.SetToolTip(Me.chkMouseOverHeaderMenus, "ON = show menus on hover" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OFF = show menus on click")
        Me.chkMouseOverHeaderMenus.UseVisualStyleBackColor = True
        Me.chkMouseOverHeaderMenus.Visible = False
        '
        'chkSearchForMatchingContent
        '
        Me.chkSearchForMatchingContent.AutoSize = True
        Me.chkSearchForMatchingContent.Checked = True
        Me.chkSearchForMatchingContent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSearchForMatchingContent.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSearchForMatchingContent.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSearchForMatchingContent.ForeColor = System.Drawing.Color.Black
        Me.chkSearchForMatchingContent.Location = New System.Drawing.Point(779, 184)
        Me.chkSearchForMatchingContent.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSearchForMatchingContent.Name = "chkSearchForMatchingContent"
        Me.chkSearchForMatchingContent.Size = New System.Drawing.Size(261, 18)
        Me.chkSearchForMatchingContent.TabIndex = 106
        Me.chkSearchForMatchingContent.Text = "Tag and Folder search looks for matching content"
        Me.ToolTip1.SetToolTip(Me.chkSearchForMatchingContent, "When doing a tag or folder search, always look for both videos and images." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If matching content is found, a link will be" & " shown in the header bar.")
        Me.chkSearchForMatchingContent.UseVisualStyleBackColor = True
        Me.chkSearchForMatchingContent.Visible = False
        '
        'chkFolderTagSearchClearsOptions
        '
        Me.chkFolderTagSearchClearsOptions.AutoSize = True
        Me.chkFolderTagSearchClearsOptions.Checked = True
        Me.chkFolderTagSearchClearsOptions.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFolderTagSearchClearsOptions.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkFolderTagSearchClearsOptions.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFolderTagSearchClearsOptions.ForeColor = System.Drawing.Color.Black
        Me.chkFolderTagSearchClearsOptions.Location = New System.Drawing.Point(779, 208)
        Me.chkFolderTagSearchClearsOptions.Margin = New System.Windows.Forms.Padding(2)
        Me.chkFolderTagSearchClearsOptions.Name = "chkFolderTagSearchClearsOptions"
        Me.chkFolderTagSearchClearsOptions.Size = New System.Drawing.Size(267, 18)
        Me.chkFolderTagSearchClearsOptions.TabIndex = 105
        Me.chkFolderTagSearchClearsOptions.Text = "Tag and Folder search clears other search options"
        Me.ToolTip1.SetToolTip(Me.chkFolderTagSearchClearsOptions, "Applies to left-side panel node searching")
        Me.chkFolderTagSearchClearsOptions.UseVisualStyleBackColor = True
        Me.chkFolderTagSearchClearsOptions.Visible = False
        '
        'chkEmulateBrowserVersion
        '
        Me.chkEmulateBrowserVersion.AutoSize = True
        Me.chkEmulateBrowserVersion.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEmulateBrowserVersion.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEmulateBrowserVersion.ForeColor = System.Drawing.Color.Black
        Me.chkEmulateBrowserVersion.Location = New System.Drawing.Point(1059, 196)
        Me.chkEmulateBrowserVersion.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEmulateBrowserVersion.Name = "chkEmulateBrowserVersion"
        Me.chkEmulateBrowserVersion.Size = New System.Drawing.Size(144, 18)
        Me.chkEmulateBrowserVersion.TabIndex = 52
        Me.chkEmulateBrowserVersion.Text = "Emulate browser version"
        Me.ToolTip1.SetToolTip(Me.chkEmulateBrowserVersion, "you can't emulate a version higher than the one you have installed")
        Me.chkEmulateBrowserVersion.UseVisualStyleBackColor = True
        Me.chkEmulateBrowserVersion.Visible = False
        '
        'cmboIEVersion
        '
        Me.cmboIEVersion.BackColor = System.Drawing.Color.White
        Me.cmboIEVersion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboIEVersion.ForeColor = System.Drawing.Color.Black
        Me.cmboIEVersion.FormattingEnabled = True
        Me.cmboIEVersion.Items.AddRange(New Object() {"7", "8", "9", "10", "11"})
        Me.cmboIEVersion.Location = New System.Drawing.Point(1211, 195)
        Me.cmboIEVersion.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboIEVersion.Name = "cmboIEVersion"
        Me.cmboIEVersion.Size = New System.Drawing.Size(48, 23)
        Me.cmboIEVersion.TabIndex = 41
        Me.cmboIEVersion.Text = "9"
        Me.ToolTip1.SetToolTip(Me.cmboIEVersion, "you can't emulate a version higher than the one you have installed")
        Me.cmboIEVersion.Visible = False
        '
        'chkBackgroundRefreshCheck
        '
        Me.chkBackgroundRefreshCheck.AutoSize = True
        Me.chkBackgroundRefreshCheck.Checked = True
        Me.chkBackgroundRefreshCheck.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBackgroundRefreshCheck.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBackgroundRefreshCheck.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBackgroundRefreshCheck.ForeColor = System.Drawing.Color.Black
        Me.chkBackgroundRefreshCheck.Location = New System.Drawing.Point(280, 86)
        Me.chkBackgroundRefreshCheck.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBackgroundRefreshCheck.Name = "chkBackgroundRefreshCheck"
        Me.chkBackgroundRefreshCheck.Size = New System.Drawing.Size(194, 18)
        Me.chkBackgroundRefreshCheck.TabIndex = 118
        Me.chkBackgroundRefreshCheck.Text = "Background check for new content"
        Me.ToolTip1.SetToolTip(Me.chkBackgroundRefreshCheck, "Checks for new content in the background")
        Me.chkBackgroundRefreshCheck.UseVisualStyleBackColor = True
        '
        'chkShowMouseoverFolderThumbnail
        '
        Me.chkShowMouseoverFolderThumbnail.AutoSize = True
        Me.chkShowMouseoverFolderThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowMouseoverFolderThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowMouseoverFolderThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkShowMouseoverFolderThumbnail.Location = New System.Drawing.Point(24, 120)
        Me.chkShowMouseoverFolderThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowMouseoverFolderThumbnail.Name = "chkShowMouseoverFolderThumbnail"
        Me.chkShowMouseoverFolderThumbnail.Size = New System.Drawing.Size(204, 18)
        Me.chkShowMouseoverFolderThumbnail.TabIndex = 78
        Me.chkShowMouseoverFolderThumbnail.Text = "Show left panel mouseover thumbnail"
        Me.ToolTip1.SetToolTip(Me.chkShowMouseoverFolderThumbnail, "Show thumbnails when hovering over nodes in the left panel")
        Me.chkShowMouseoverFolderThumbnail.UseVisualStyleBackColor = True
        '
        'chkMainPanelSlide
        '
        Me.chkMainPanelSlide.AutoSize = True
        Me.chkMainPanelSlide.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMainPanelSlide.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMainPanelSlide.ForeColor = System.Drawing.Color.Black
        Me.chkMainPanelSlide.Location = New System.Drawing.Point(280, 248)
        Me.chkMainPanelSlide.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMainPanelSlide.Name = "chkMainPanelSlide"
        Me.chkMainPanelSlide.Size = New System.Drawing.Size(132, 18)
        Me.chkMainPanelSlide.TabIndex = 106
        Me.chkMainPanelSlide.Text = "Enable panel animation"
        Me.ToolTip1.SetToolTip(Me.chkMainPanelSlide, "Toggle ON to enable panel slide animation")
        Me.chkMainPanelSlide.UseVisualStyleBackColor = True
        '
        'nNavigationHistorySavedObjects
        '
        Me.nNavigationHistorySavedObjects.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nNavigationHistorySavedObjects.Location = New System.Drawing.Point(382, 152)
        Me.nNavigationHistorySavedObjects.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.nNavigationHistorySavedObjects.Name = "nNavigationHistorySavedObjects"
        Me.nNavigationHistorySavedObjects.Size = New System.Drawing.Size(72, 21)
        Me.nNavigationHistorySavedObjects.TabIndex = 105
        Me.nNavigationHistorySavedObjects.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.nNavigationHistorySavedObjects, "# of navigation history items to store (0 = unlimited)")
        Me.nNavigationHistorySavedObjects.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'chkEnableMenuIcons
        '
        Me.chkEnableMenuIcons.AutoSize = True
        Me.chkEnableMenuIcons.Checked = True
        Me.chkEnableMenuIcons.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableMenuIcons.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableMenuIcons.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableMenuIcons.ForeColor = System.Drawing.Color.Black
        Me.chkEnableMenuIcons.Location = New System.Drawing.Point(592, 160)
        Me.chkEnableMenuIcons.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEnableMenuIcons.Name = "chkEnableMenuIcons"
        Me.chkEnableMenuIcons.Size = New System.Drawing.Size(113, 18)
        Me.chkEnableMenuIcons.TabIndex = 49
        Me.chkEnableMenuIcons.Text = "Enable menu icons"
        Me.ToolTip1.SetToolTip(Me.chkEnableMenuIcons, "Toggle off to hide all menu icons for a simpler look")
        Me.chkEnableMenuIcons.UseVisualStyleBackColor = True
        Me.chkEnableMenuIcons.Visible = False
        '
        'chkEnableKeyboardShortcuts
        '
        Me.chkEnableKeyboardShortcuts.AutoSize = True
        Me.chkEnableKeyboardShortcuts.Checked = True
        Me.chkEnableKeyboardShortcuts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableKeyboardShortcuts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableKeyboardShortcuts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableKeyboardShortcuts.ForeColor = System.Drawing.Color.Black
        Me.chkEnableKeyboardShortcuts.Location = New System.Drawing.Point(24, 86)
        Me.chkEnableKeyboardShortcuts.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEnableKeyboardShortcuts.Name = "chkEnableKeyboardShortcuts"
        Me.chkEnableKeyboardShortcuts.Size = New System.Drawing.Size(152, 18)
        Me.chkEnableKeyboardShortcuts.TabIndex = 33
        Me.chkEnableKeyboardShortcuts.Text = "Enable keyboard shortcuts"
        Me.ToolTip1.SetToolTip(Me.chkEnableKeyboardShortcuts, "Toggle off to disable navigation & option shortcuts. Menu shortcuts will still be " & _
        "enabled.")
        Me.chkEnableKeyboardShortcuts.UseVisualStyleBackColor = True
        '
        'cmboHeaderMenuItems
        '
        Me.cmboHeaderMenuItems.BackColor = System.Drawing.Color.White
        Me.cmboHeaderMenuItems.ForeColor = System.Drawing.Color.Black
        Me.cmboHeaderMenuItems.FormattingEnabled = True
        Me.cmboHeaderMenuItems.Items.AddRange(New Object() {"5", "10", "15", "20", "25", "30"})
        Me.cmboHeaderMenuItems.Location = New System.Drawing.Point(744, 744)
        Me.cmboHeaderMenuItems.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboHeaderMenuItems.Name = "cmboHeaderMenuItems"
        Me.cmboHeaderMenuItems.Size = New System.Drawing.Size(67, 23)
        Me.cmboHeaderMenuItems.TabIndex = 54
        Me.cmboHeaderMenuItems.Text = "20"
        Me.ToolTip1.SetToolTip(Me.cmboHeaderMenuItems, "Number of customizable header menu items to show at a time. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Lower this based on yo" & _
        "ur screen resolution.")
        Me.cmboHeaderMenuItems.Visible = False
        '
        'cbEnableEZFPChecksum
        '
        Me.cbEnableEZFPChecksum.AutoSize = True
        Me.cbEnableEZFPChecksum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEnableEZFPChecksum.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEnableEZFPChecksum.ForeColor = System.Drawing.Color.Black
        Me.cbEnableEZFPChecksum.Location = New System.Drawing.Point(24, 16)
        Me.cbEnableEZFPChecksum.Margin = New System.Windows.Forms.Padding(2)
        Me.cbEnableEZFPChecksum.Name = "cbEnableEZFPChecksum"
        Me.cbEnableEZFPChecksum.Size = New System.Drawing.Size(249, 20)
        Me.cbEnableEZFPChecksum.TabIndex = 52
        Me.cbEnableEZFPChecksum.Text = "Enable storing content by unique ID"
        Me.ToolTip1.SetToolTip(Me.cbEnableEZFPChecksum, "Click for a detailed description. This won't be enabled until you confirm.")
        Me.cbEnableEZFPChecksum.UseVisualStyleBackColor = True
        '
        'chkVideoFullPath
        '
        Me.chkVideoFullPath.AutoSize = True
        Me.chkVideoFullPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVideoFullPath.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoFullPath.ForeColor = System.Drawing.Color.Black
        Me.chkVideoFullPath.Location = New System.Drawing.Point(600, 232)
        Me.chkVideoFullPath.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoFullPath.Name = "chkVideoFullPath"
        Me.chkVideoFullPath.Size = New System.Drawing.Size(138, 18)
        Me.chkVideoFullPath.TabIndex = 121
        Me.chkVideoFullPath.Text = "Folders: Display fullpath"
        Me.ToolTip1.SetToolTip(Me.chkVideoFullPath, "ON = display the fullpath for folders" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OFF = display just the folder name")
        Me.chkVideoFullPath.UseVisualStyleBackColor = True
        Me.chkVideoFullPath.Visible = False
        '
        'ImportFileToDirectoryRatio
        '
        Me.ImportFileToDirectoryRatio.BackColor = System.Drawing.Color.White
        Me.ImportFileToDirectoryRatio.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ImportFileToDirectoryRatio.ForeColor = System.Drawing.Color.Black
        Me.ImportFileToDirectoryRatio.Location = New System.Drawing.Point(144, 56)
        Me.ImportFileToDirectoryRatio.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.ImportFileToDirectoryRatio.Name = "ImportFileToDirectoryRatio"
        Me.ImportFileToDirectoryRatio.Size = New System.Drawing.Size(72, 21)
        Me.ImportFileToDirectoryRatio.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me.ImportFileToDirectoryRatio, "Determines which import process to use" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Set very high to use v3.5")
        Me.ImportFileToDirectoryRatio.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'ImportTimeout
        '
        Me.ImportTimeout.BackColor = System.Drawing.Color.White
        Me.ImportTimeout.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.ImportTimeout.ForeColor = System.Drawing.Color.Black
        Me.ImportTimeout.Location = New System.Drawing.Point(328, 56)
        Me.ImportTimeout.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.ImportTimeout.Name = "ImportTimeout"
        Me.ImportTimeout.Size = New System.Drawing.Size(72, 21)
        Me.ImportTimeout.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me.ImportTimeout, "import timeout seconds")
        Me.ImportTimeout.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'nImageFilesizeFix
        '
        Me.nImageFilesizeFix.Location = New System.Drawing.Point(224, 44)
        Me.nImageFilesizeFix.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nImageFilesizeFix.Name = "nImageFilesizeFix"
        Me.nImageFilesizeFix.Size = New System.Drawing.Size(64, 21)
        Me.nImageFilesizeFix.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.nImageFilesizeFix, "update all images larger that this many MBs")
        Me.nImageFilesizeFix.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'rbThumbDirCustom
        '
        Me.rbThumbDirCustom.AutoSize = True
        Me.rbThumbDirCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbThumbDirCustom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.2!)
        Me.rbThumbDirCustom.ForeColor = System.Drawing.Color.Black
        Me.rbThumbDirCustom.Location = New System.Drawing.Point(93, 120)
        Me.rbThumbDirCustom.Margin = New System.Windows.Forms.Padding(2)
        Me.rbThumbDirCustom.Name = "rbThumbDirCustom"
        Me.rbThumbDirCustom.Size = New System.Drawing.Size(59, 17)
        Me.rbThumbDirCustom.TabIndex = 1
        Me.rbThumbDirCustom.Tag = "1"
        Me.rbThumbDirCustom.Text = "Custom"
        Me.ToolTip1.SetToolTip(Me.rbThumbDirCustom, "You may need to add [movieid] to the thumbnail name so it's unique")
        Me.rbThumbDirCustom.UseVisualStyleBackColor = True
        '
        'cbRestoreCustomImages
        '
        Me.cbRestoreCustomImages.AlwaysShowDropdownMenu = False
        Me.cbRestoreCustomImages.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRestoreCustomImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRestoreCustomImages.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRestoreCustomImages.LeftPadding = 0
        Me.cbRestoreCustomImages.Location = New System.Drawing.Point(416, 176)
        Me.cbRestoreCustomImages.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRestoreCustomImages.Name = "cbRestoreCustomImages"
        Me.cbRestoreCustomImages.ShowDropdownArrow = False
        Me.cbRestoreCustomImages.Size = New System.Drawing.Size(272, 28)
        Me.cbRestoreCustomImages.TabIndex = 70
        Me.cbRestoreCustomImages.TabStop = False
        Me.cbRestoreCustomImages.Text = "Restore custom images"
        Me.ToolTip1.SetToolTip(Me.cbRestoreCustomImages, "Restore custom tag and video thumbnail images")
        Me.cbRestoreCustomImages.UseCustomColors = False
        Me.cbRestoreCustomImages.UseCustomFont = False
        Me.cbRestoreCustomImages.UseCustomTooltip = True
        Me.cbRestoreCustomImages.UseVisualStyleBackColor = True
        Me.cbRestoreCustomImages.Visible = False
        '
        'cbBackupCustomImages
        '
        Me.cbBackupCustomImages.AlwaysShowDropdownMenu = False
        Me.cbBackupCustomImages.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBackupCustomImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBackupCustomImages.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBackupCustomImages.LeftPadding = 0
        Me.cbBackupCustomImages.Location = New System.Drawing.Point(416, 128)
        Me.cbBackupCustomImages.Margin = New System.Windows.Forms.Padding(2)
        Me.cbBackupCustomImages.Name = "cbBackupCustomImages"
        Me.cbBackupCustomImages.ShowDropdownArrow = False
        Me.cbBackupCustomImages.Size = New System.Drawing.Size(272, 28)
        Me.cbBackupCustomImages.TabIndex = 69
        Me.cbBackupCustomImages.TabStop = False
        Me.cbBackupCustomImages.Text = "Backup custom images"
        Me.ToolTip1.SetToolTip(Me.cbBackupCustomImages, "Backup custom tag and video thumbnail images")
        Me.cbBackupCustomImages.UseCustomColors = False
        Me.cbBackupCustomImages.UseCustomFont = False
        Me.cbBackupCustomImages.UseCustomTooltip = True
        Me.cbBackupCustomImages.UseVisualStyleBackColor = True
        Me.cbBackupCustomImages.Visible = False
        '
        'chkBackgroundGenerateVideoPreviewGif
        '
        Me.chkBackgroundGenerateVideoPreviewGif.AutoSize = True
        Me.chkBackgroundGenerateVideoPreviewGif.Checked = True
        Me.chkBackgroundGenerateVideoPreviewGif.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBackgroundGenerateVideoPreviewGif.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBackgroundGenerateVideoPreviewGif.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBackgroundGenerateVideoPreviewGif.ForeColor = System.Drawing.Color.Black
        Me.chkBackgroundGenerateVideoPreviewGif.Location = New System.Drawing.Point(387, 161)
        Me.chkBackgroundGenerateVideoPreviewGif.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBackgroundGenerateVideoPreviewGif.Name = "chkBackgroundGenerateVideoPreviewGif"
        Me.chkBackgroundGenerateVideoPreviewGif.Size = New System.Drawing.Size(135, 18)
        Me.chkBackgroundGenerateVideoPreviewGif.TabIndex = 125
        Me.chkBackgroundGenerateVideoPreviewGif.Text = "Background generation"
        Me.ToolTip1.SetToolTip(Me.chkBackgroundGenerateVideoPreviewGif, "ON = generate preview videos in the background" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OFF = generate preview videos on hover")
        Me.chkBackgroundGenerateVideoPreviewGif.UseVisualStyleBackColor = True
        '
        'chkBackgroundGenerateVideoPreviewHighQuality
        '
        Me.chkBackgroundGenerateVideoPreviewHighQuality.AutoSize = True
        Me.chkBackgroundGenerateVideoPreviewHighQuality.Checked = True
        Me.chkBackgroundGenerateVideoPreviewHighQuality.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkBackgroundGenerateVideoPreviewHighQuality.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBackgroundGenerateVideoPreviewHighQuality.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBackgroundGenerateVideoPreviewHighQuality.ForeColor = System.Drawing.Color.Black
        Me.chkBackgroundGenerateVideoPreviewHighQuality.Location = New System.Drawing.Point(266, 161)
        Me.chkBackgroundGenerateVideoPreviewHighQuality.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBackgroundGenerateVideoPreviewHighQuality.Name = "chkBackgroundGenerateVideoPreviewHighQuality"
        Me.chkBackgroundGenerateVideoPreviewHighQuality.Size = New System.Drawing.Size(93, 18)
        Me.chkBackgroundGenerateVideoPreviewHighQuality.TabIndex = 126
        Me.chkBackgroundGenerateVideoPreviewHighQuality.Text = "Highest quality"
        Me.ToolTip1.SetToolTip(Me.chkBackgroundGenerateVideoPreviewHighQuality, "ON = use high quality video (slower)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OFF = use lower quality video (faster)")
        Me.chkBackgroundGenerateVideoPreviewHighQuality.UseVisualStyleBackColor = True
        '
        'chkImportNFOData_thumbnail
        '
        Me.chkImportNFOData_thumbnail.AutoSize = True
        Me.chkImportNFOData_thumbnail.Checked = True
        Me.chkImportNFOData_thumbnail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportNFOData_thumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportNFOData_thumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportNFOData_thumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkImportNFOData_thumbnail.Location = New System.Drawing.Point(32, 312)
        Me.chkImportNFOData_thumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportNFOData_thumbnail.Name = "chkImportNFOData_thumbnail"
        Me.chkImportNFOData_thumbnail.Size = New System.Drawing.Size(100, 18)
        Me.chkImportNFOData_thumbnail.TabIndex = 59
        Me.chkImportNFOData_thumbnail.Text = "Import thumbnail"
        Me.ToolTip1.SetToolTip(Me.chkImportNFOData_thumbnail, "Imports thumbnail as video thumbnail")
        Me.chkImportNFOData_thumbnail.UseVisualStyleBackColor = True
        '
        'chkImportNFOData_fanart
        '
        Me.chkImportNFOData_fanart.AutoSize = True
        Me.chkImportNFOData_fanart.Checked = True
        Me.chkImportNFOData_fanart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkImportNFOData_fanart.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkImportNFOData_fanart.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkImportNFOData_fanart.ForeColor = System.Drawing.Color.Black
        Me.chkImportNFOData_fanart.Location = New System.Drawing.Point(32, 344)
        Me.chkImportNFOData_fanart.Margin = New System.Windows.Forms.Padding(2)
        Me.chkImportNFOData_fanart.Name = "chkImportNFOData_fanart"
        Me.chkImportNFOData_fanart.Size = New System.Drawing.Size(84, 18)
        Me.chkImportNFOData_fanart.TabIndex = 60
        Me.chkImportNFOData_fanart.Text = "Import fanart"
        Me.ToolTip1.SetToolTip(Me.chkImportNFOData_fanart, "Imports fanart as media art")
        Me.chkImportNFOData_fanart.UseVisualStyleBackColor = True
        '
        'rbImageArchive3
        '
        Me.rbImageArchive3.AutoSize = True
        Me.rbImageArchive3.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.rbImageArchive3.Location = New System.Drawing.Point(32, 72)
        Me.rbImageArchive3.Name = "rbImageArchive3"
        Me.rbImageArchive3.Size = New System.Drawing.Size(206, 18)
        Me.rbImageArchive3.TabIndex = 2
        Me.rbImageArchive3.TabStop = True
        Me.rbImageArchive3.Tag = "3"
        Me.rbImageArchive3.Text = "Extract images and delete the archive"
        Me.ToolTip1.SetToolTip(Me.rbImageArchive3, "Archives that contain non-image files will not be deleted")
        Me.rbImageArchive3.UseVisualStyleBackColor = True
        '
        'fileMaintenanceRenameExternalFiles
        '
        Me.fileMaintenanceRenameExternalFiles.AutoSize = True
        Me.fileMaintenanceRenameExternalFiles.Checked = True
        Me.fileMaintenanceRenameExternalFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.fileMaintenanceRenameExternalFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.fileMaintenanceRenameExternalFiles.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fileMaintenanceRenameExternalFiles.ForeColor = System.Drawing.Color.Black
        Me.fileMaintenanceRenameExternalFiles.Location = New System.Drawing.Point(32, 216)
        Me.fileMaintenanceRenameExternalFiles.Margin = New System.Windows.Forms.Padding(2)
        Me.fileMaintenanceRenameExternalFiles.Name = "fileMaintenanceRenameExternalFiles"
        Me.fileMaintenanceRenameExternalFiles.Size = New System.Drawing.Size(127, 18)
        Me.fileMaintenanceRenameExternalFiles.TabIndex = 74
        Me.fileMaintenanceRenameExternalFiles.Text = "Rename external files"
        Me.ToolTip1.SetToolTip(Me.fileMaintenanceRenameExternalFiles, "Uncheck this to just update the Database")
        Me.fileMaintenanceRenameExternalFiles.UseVisualStyleBackColor = True
        Me.fileMaintenanceRenameExternalFiles.Visible = False
        '
        'chkSmoothScrolling
        '
        Me.chkSmoothScrolling.AutoSize = True
        Me.chkSmoothScrolling.Checked = True
        Me.chkSmoothScrolling.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSmoothScrolling.Enabled = False
        Me.chkSmoothScrolling.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSmoothScrolling.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSmoothScrolling.ForeColor = System.Drawing.Color.Black
        Me.chkSmoothScrolling.Location = New System.Drawing.Point(24, 152)
        Me.chkSmoothScrolling.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSmoothScrolling.Name = "chkSmoothScrolling"
        Me.chkSmoothScrolling.Size = New System.Drawing.Size(102, 18)
        Me.chkSmoothScrolling.TabIndex = 56
        Me.chkSmoothScrolling.Text = "Smooth scrolling"
        Me.chkSmoothScrolling.UseVisualStyleBackColor = True
        '
        'rbImageArchive4
        '
        Me.rbImageArchive4.AutoSize = True
        Me.rbImageArchive4.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.rbImageArchive4.Location = New System.Drawing.Point(32, 96)
        Me.rbImageArchive4.Name = "rbImageArchive4"
        Me.rbImageArchive4.Size = New System.Drawing.Size(228, 18)
        Me.rbImageArchive4.TabIndex = 3
        Me.rbImageArchive4.TabStop = True
        Me.rbImageArchive4.Tag = "4"
        Me.rbImageArchive4.Text = "Don't extract images, just read the archive"
        Me.rbImageArchive4.UseVisualStyleBackColor = True
        '
        'txtExistingVideoThumbnail
        '
        Me.txtExistingVideoThumbnail.BackColor = System.Drawing.Color.White
        Me.txtExistingVideoThumbnail.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtExistingVideoThumbnail.ForeColor = System.Drawing.Color.Black
        Me.txtExistingVideoThumbnail.Location = New System.Drawing.Point(216, 24)
        Me.txtExistingVideoThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.txtExistingVideoThumbnail.Name = "txtExistingVideoThumbnail"
        Me.txtExistingVideoThumbnail.Size = New System.Drawing.Size(232, 21)
        Me.txtExistingVideoThumbnail.TabIndex = 126
        '
        'rbImageArchive2
        '
        Me.rbImageArchive2.AutoSize = True
        Me.rbImageArchive2.Font = New System.Drawing.Font("Arial", 7.8!)
        Me.rbImageArchive2.Location = New System.Drawing.Point(32, 48)
        Me.rbImageArchive2.Name = "rbImageArchive2"
        Me.rbImageArchive2.Size = New System.Drawing.Size(200, 18)
        Me.rbImageArchive2.TabIndex = 1
        Me.rbImageArchive2.Tag = "2"
        Me.rbImageArchive2.Text = "Extract images and keep the archive"
        Me.rbImageArchive2.UseVisualStyleBackColor = True
        '
        'chkEZFPSetDefaultFileAssociations
        '
        Me.chkEZFPSetDefaultFileAssociations.AutoSize = True
        Me.chkEZFPSetDefaultFileAssociations.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEZFPSetDefaultFileAssociations.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEZFPSetDefaultFileAssociations.ForeColor = System.Drawing.Color.Black
        Me.chkEZFPSetDefaultFileAssociations.Location = New System.Drawing.Point(216, 99)
        Me.chkEZFPSetDefaultFileAssociations.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEZFPSetDefaultFileAssociations.Name = "chkEZFPSetDefaultFileAssociations"
        Me.chkEZFPSetDefaultFileAssociations.Size = New System.Drawing.Size(292, 18)
        Me.chkEZFPSetDefaultFileAssociations.TabIndex = 110
        Me.chkEZFPSetDefaultFileAssociations.Text = "Set EazyFlixPix as your computer's default media player"
        Me.chkEZFPSetDefaultFileAssociations.UseVisualStyleBackColor = True
        '
        'chkBypassRememberFolderSort
        '
        Me.chkBypassRememberFolderSort.AutoSize = True
        Me.chkBypassRememberFolderSort.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBypassRememberFolderSort.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBypassRememberFolderSort.ForeColor = System.Drawing.Color.Black
        Me.chkBypassRememberFolderSort.Location = New System.Drawing.Point(184, 184)
        Me.chkBypassRememberFolderSort.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBypassRememberFolderSort.Name = "chkBypassRememberFolderSort"
        Me.chkBypassRememberFolderSort.Size = New System.Drawing.Size(151, 18)
        Me.chkBypassRememberFolderSort.TabIndex = 124
        Me.chkBypassRememberFolderSort.Text = "Bypass custom folder sort"
        Me.chkBypassRememberFolderSort.UseVisualStyleBackColor = True
        '
        'chkBypassFormMoveTimerToggle
        '
        Me.chkBypassFormMoveTimerToggle.AutoSize = True
        Me.chkBypassFormMoveTimerToggle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBypassFormMoveTimerToggle.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBypassFormMoveTimerToggle.ForeColor = System.Drawing.Color.Black
        Me.chkBypassFormMoveTimerToggle.Location = New System.Drawing.Point(24, 184)
        Me.chkBypassFormMoveTimerToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBypassFormMoveTimerToggle.Name = "chkBypassFormMoveTimerToggle"
        Me.chkBypassFormMoveTimerToggle.Size = New System.Drawing.Size(118, 18)
        Me.chkBypassFormMoveTimerToggle.TabIndex = 123
        Me.chkBypassFormMoveTimerToggle.Text = "Bypass timer check"
        Me.chkBypassFormMoveTimerToggle.UseVisualStyleBackColor = True
        '
        'chkUseOldStripCharacters
        '
        Me.chkUseOldStripCharacters.AutoSize = True
        Me.chkUseOldStripCharacters.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseOldStripCharacters.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseOldStripCharacters.ForeColor = System.Drawing.Color.Black
        Me.chkUseOldStripCharacters.Location = New System.Drawing.Point(24, 152)
        Me.chkUseOldStripCharacters.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseOldStripCharacters.Name = "chkUseOldStripCharacters"
        Me.chkUseOldStripCharacters.Size = New System.Drawing.Size(139, 18)
        Me.chkUseOldStripCharacters.TabIndex = 120
        Me.chkUseOldStripCharacters.Text = "Bypass unicode checks"
        Me.chkUseOldStripCharacters.UseVisualStyleBackColor = True
        '
        'chkBypassUnionSQL
        '
        Me.chkBypassUnionSQL.AutoSize = True
        Me.chkBypassUnionSQL.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkBypassUnionSQL.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBypassUnionSQL.ForeColor = System.Drawing.Color.Black
        Me.chkBypassUnionSQL.Location = New System.Drawing.Point(184, 152)
        Me.chkBypassUnionSQL.Margin = New System.Windows.Forms.Padding(2)
        Me.chkBypassUnionSQL.Name = "chkBypassUnionSQL"
        Me.chkBypassUnionSQL.Size = New System.Drawing.Size(126, 18)
        Me.chkBypassUnionSQL.TabIndex = 126
        Me.chkBypassUnionSQL.Text = "Bypass union search"
        Me.chkBypassUnionSQL.UseVisualStyleBackColor = True
        '
        'lblHideShowHotkey
        '
        Me.lblHideShowHotkey.AutoSize = True
        Me.lblHideShowHotkey.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHideShowHotkey.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHideShowHotkey.ForeColor = System.Drawing.Color.Red
        Me.lblHideShowHotkey.Location = New System.Drawing.Point(280, 96)
        Me.lblHideShowHotkey.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblHideShowHotkey.Name = "lblHideShowHotkey"
        Me.lblHideShowHotkey.Size = New System.Drawing.Size(303, 14)
        Me.lblHideShowHotkey.TabIndex = 58
        Me.lblHideShowHotkey.Text = "Hide/Show hotkeys are disabled. Click here for more details..."
        Me.lblHideShowHotkey.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHideShowHotkey.Visible = False
        '
        'cbEnableEZFPTips
        '
        Me.cbEnableEZFPTips.AlwaysShowDropdownMenu = False
        Me.cbEnableEZFPTips.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbEnableEZFPTips.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEnableEZFPTips.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEnableEZFPTips.ForeColor = System.Drawing.Color.Black
        Me.cbEnableEZFPTips.LeftPadding = 0
        Me.cbEnableEZFPTips.Location = New System.Drawing.Point(600, 554)
        Me.cbEnableEZFPTips.Margin = New System.Windows.Forms.Padding(2)
        Me.cbEnableEZFPTips.Name = "cbEnableEZFPTips"
        Me.cbEnableEZFPTips.ShowDropdownArrow = False
        Me.cbEnableEZFPTips.Size = New System.Drawing.Size(200, 28)
        Me.cbEnableEZFPTips.TabIndex = 51
        Me.cbEnableEZFPTips.TabStop = False
        Me.cbEnableEZFPTips.Text = "Show EazyFlixPix tips"
        Me.cbEnableEZFPTips.UseCustomColors = False
        Me.cbEnableEZFPTips.UseCustomFont = False
        Me.cbEnableEZFPTips.UseCustomTooltip = True
        Me.cbEnableEZFPTips.UseVisualStyleBackColor = True
        Me.cbEnableEZFPTips.Visible = False
        '
        'chkDontMakeThumbnailsForCustom
        '
        Me.chkDontMakeThumbnailsForCustom.AutoSize = True
        Me.chkDontMakeThumbnailsForCustom.Checked = True
        Me.chkDontMakeThumbnailsForCustom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDontMakeThumbnailsForCustom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDontMakeThumbnailsForCustom.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDontMakeThumbnailsForCustom.ForeColor = System.Drawing.Color.Black
        Me.chkDontMakeThumbnailsForCustom.Location = New System.Drawing.Point(40, 96)
        Me.chkDontMakeThumbnailsForCustom.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDontMakeThumbnailsForCustom.Name = "chkDontMakeThumbnailsForCustom"
        Me.chkDontMakeThumbnailsForCustom.Size = New System.Drawing.Size(309, 18)
        Me.chkDontMakeThumbnailsForCustom.TabIndex = 72
        Me.chkDontMakeThumbnailsForCustom.Text = "Don't generate thumbnails if a custom thumbnail is assigned"
        Me.chkDontMakeThumbnailsForCustom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDontMakeThumbnailsForCustom.UseVisualStyleBackColor = True
        '
        'OpenFileDialog2
        '
        Me.OpenFileDialog2.FileName = "*.txt"
        Me.OpenFileDialog2.Filter = "TXT files|*.txt"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'tmrUpdateColors
        '
        Me.tmrUpdateColors.Interval = 500
        '
        'FontDialog1
        '
        Me.FontDialog1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        '
        'bgwChecksum
        '
        Me.bgwChecksum.WorkerReportsProgress = True
        Me.bgwChecksum.WorkerSupportsCancellation = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlPaintIt)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(8, 713)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1025, 44)
        Me.Panel1.TabIndex = 62
        '
        'pnlPaintIt
        '
        Me.pnlPaintIt.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlPaintIt.Location = New System.Drawing.Point(0, 0)
        Me.pnlPaintIt.Name = "pnlPaintIt"
        Me.pnlPaintIt.Size = New System.Drawing.Size(136, 44)
        Me.pnlPaintIt.TabIndex = 63
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbCloseSettings)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(378, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(647, 44)
        Me.Panel2.TabIndex = 62
        '
        'cbCloseSettings
        '
        Me.cbCloseSettings.AlwaysShowDropdownMenu = False
        Me.cbCloseSettings.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbCloseSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCloseSettings.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbCloseSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCloseSettings.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbCloseSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbCloseSettings.Image = Global.MyMediaViewer.My.Resources.Resources.ezfp_command_close
        Me.cbCloseSettings.LeftPadding = 0
        Me.cbCloseSettings.Location = New System.Drawing.Point(594, 8)
        Me.cbCloseSettings.Name = "cbCloseSettings"
        Me.cbCloseSettings.ShowDropdownArrow = False
        Me.cbCloseSettings.Size = New System.Drawing.Size(40, 28)
        Me.cbCloseSettings.TabIndex = 61
        Me.cbCloseSettings.TabStop = False
        Me.cbCloseSettings.Tag = "Close"
        Me.cbCloseSettings.UseCustomColors = False
        Me.cbCloseSettings.UseCustomFont = False
        Me.cbCloseSettings.UseCustomTooltip = True
        Me.cbCloseSettings.UseVisualStyleBackColor = False
        '
        'bgwImageCacheCount
        '
        Me.bgwImageCacheCount.WorkerReportsProgress = True
        Me.bgwImageCacheCount.WorkerSupportsCancellation = True
        '
        'OpenFileDialog3
        '
        Me.OpenFileDialog3.Filter = "Image Files (*.bmp, *.jpg, *.gif, *.png)|*.bmp;*.jpg;*.gif;*.png"
        Me.OpenFileDialog3.Title = "Choose background image"
        '
        'imlVideoPlayers
        '
        Me.imlVideoPlayers.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlVideoPlayers.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlVideoPlayers.TransparentColor = System.Drawing.Color.Transparent
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "*.txt"
        Me.SaveFileDialog1.Filter = "TXT files|*.txt"
        '
        'SelectTagImageDialog
        '
        Me.SelectTagImageDialog.Filter = "All Images|*.BMP;*.DIB;*.RLE;*.JPG;*.JPEG;*.JPE;*.JFIF;*.GIF;*.TIF;*.TIFF;*.PNG"
        Me.SelectTagImageDialog.InitialDirectory = "c:\"
        '
        'imlPlugins
        '
        Me.imlPlugins.ImageStream = CType(resources.GetObject("imlPlugins.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlPlugins.TransparentColor = System.Drawing.Color.Transparent
        Me.imlPlugins.Images.SetKeyName(0, "checkbox-off")
        Me.imlPlugins.Images.SetKeyName(1, "checkbox-on")
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Left
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage11)
        Me.TabControl1.Controls.Add(Me.TabPage28)
    End Sub

End Class
