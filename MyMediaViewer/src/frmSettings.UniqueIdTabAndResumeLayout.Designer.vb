Partial Class frmSettings
    Inherits MyMediaViewer.EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeUniqueIdTabAndResumeLayout()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSettings))
        Me.dtEZFPRefreshSchedule.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtEZFPRefreshSchedule.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.dtEZFPRefreshSchedule.Location = New System.Drawing.Point(304, 24)
        Me.dtEZFPRefreshSchedule.Name = "dtEZFPRefreshSchedule"
        Me.dtEZFPRefreshSchedule.ShowUpDown = True
        Me.dtEZFPRefreshSchedule.Size = New System.Drawing.Size(112, 21)
        Me.dtEZFPRefreshSchedule.TabIndex = 30
        Me.dtEZFPRefreshSchedule.Value = New Date(2014, 11, 13, 4, 0, 0, 0)
        '
        'chkVideoFolderRefreshSchedule
        '
        Me.chkVideoFolderRefreshSchedule.AutoSize = True
        Me.chkVideoFolderRefreshSchedule.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVideoFolderRefreshSchedule.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoFolderRefreshSchedule.ForeColor = System.Drawing.Color.Black
        Me.chkVideoFolderRefreshSchedule.Location = New System.Drawing.Point(24, 24)
        Me.chkVideoFolderRefreshSchedule.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoFolderRefreshSchedule.Name = "chkVideoFolderRefreshSchedule"
        Me.chkVideoFolderRefreshSchedule.Size = New System.Drawing.Size(99, 18)
        Me.chkVideoFolderRefreshSchedule.TabIndex = 29
        Me.chkVideoFolderRefreshSchedule.Text = "Refresh Videos"
        Me.chkVideoFolderRefreshSchedule.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.lblHideShowHotkey)
        Me.GroupBox12.Controls.Add(Me.Label74)
        Me.GroupBox12.Controls.Add(Me.txtHideMeHotkey)
        Me.GroupBox12.Controls.Add(Me.txtShowMeHotKey)
        Me.GroupBox12.Controls.Add(Me.Label76)
        Me.GroupBox12.Controls.Add(Me.Label75)
        Me.GroupBox12.Controls.Add(Me.txtCloseWindowsHotKey)
        Me.GroupBox12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox12.ForeColor = System.Drawing.Color.Black
        Me.GroupBox12.Location = New System.Drawing.Point(56, 383)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(512, 129)
        Me.GroupBox12.TabIndex = 19
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Program hotkeys"
        '
        'Label74
        '
        Me.Label74.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label74.ForeColor = System.Drawing.Color.Black
        Me.Label74.Location = New System.Drawing.Point(24, 56)
        Me.Label74.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(104, 16)
        Me.Label74.TabIndex = 54
        Me.Label74.Text = "Hide EazyFlixPix"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHideMeHotkey
        '
        Me.txtHideMeHotkey.BackColor = System.Drawing.Color.White
        Me.txtHideMeHotkey.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHideMeHotkey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.txtHideMeHotkey.HotKeyName = "hideme"
        Me.txtHideMeHotkey.Location = New System.Drawing.Point(136, 56)
        Me.txtHideMeHotkey.Margin = New System.Windows.Forms.Padding(2)
        Me.txtHideMeHotkey.Name = "txtHideMeHotkey"
        Me.txtHideMeHotkey.Size = New System.Drawing.Size(136, 21)
        Me.txtHideMeHotkey.TabIndex = 52
        Me.txtHideMeHotkey.Text = "set hotkey"
        Me.txtHideMeHotkey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtShowMeHotKey
        '
        Me.txtShowMeHotKey.BackColor = System.Drawing.Color.White
        Me.txtShowMeHotKey.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtShowMeHotKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.txtShowMeHotKey.HotKeyName = "showme"
        Me.txtShowMeHotKey.Location = New System.Drawing.Point(136, 88)
        Me.txtShowMeHotKey.Margin = New System.Windows.Forms.Padding(2)
        Me.txtShowMeHotKey.Name = "txtShowMeHotKey"
        Me.txtShowMeHotKey.Size = New System.Drawing.Size(136, 21)
        Me.txtShowMeHotKey.TabIndex = 53
        Me.txtShowMeHotKey.Text = "set hotkey"
        Me.txtShowMeHotKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label76
        '
        Me.Label76.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label76.ForeColor = System.Drawing.Color.Black
        Me.Label76.Location = New System.Drawing.Point(24, 24)
        Me.Label76.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(104, 16)
        Me.Label76.TabIndex = 57
        Me.Label76.Text = "Close windows"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label75
        '
        Me.Label75.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label75.ForeColor = System.Drawing.Color.Black
        Me.Label75.Location = New System.Drawing.Point(24, 88)
        Me.Label75.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(104, 16)
        Me.Label75.TabIndex = 55
        Me.Label75.Text = "Show EazyFlixPix"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCloseWindowsHotKey
        '
        Me.txtCloseWindowsHotKey.BackColor = System.Drawing.Color.White
        Me.txtCloseWindowsHotKey.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCloseWindowsHotKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.txtCloseWindowsHotKey.HotKeyName = "closewindows"
        Me.txtCloseWindowsHotKey.Location = New System.Drawing.Point(136, 24)
        Me.txtCloseWindowsHotKey.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCloseWindowsHotKey.Name = "txtCloseWindowsHotKey"
        Me.txtCloseWindowsHotKey.Size = New System.Drawing.Size(136, 21)
        Me.txtCloseWindowsHotKey.TabIndex = 56
        Me.txtCloseWindowsHotKey.Text = "set hotkey"
        Me.txtCloseWindowsHotKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.chkNeverPromptOnDelete)
        Me.GroupBox8.Controls.Add(Me.chkIncognitoHyperlinks)
        Me.GroupBox8.Controls.Add(Me.chkPromptToDownloadVideoInfo)
        Me.GroupBox8.Controls.Add(Me.chkEnableMouseHoverFocus)
        Me.GroupBox8.Controls.Add(Me.chkShowMenuBackgroundOverlay)
        Me.GroupBox8.Controls.Add(Me.chkEnableSelectable)
        Me.GroupBox8.Controls.Add(Me.chkBackgroundRefreshCheck)
        Me.GroupBox8.Controls.Add(Me.chkShowEazyflixpixTips)
        Me.GroupBox8.Controls.Add(Me.chkAlwaysShowMediaExtension)
        Me.GroupBox8.Controls.Add(Me.chkChangeApplicationTitle)
        Me.GroupBox8.Controls.Add(Me.chkShowMouseoverFolderThumbnail)
        Me.GroupBox8.Controls.Add(Me.chkAllowScrollUp)
        Me.GroupBox8.Controls.Add(Me.chkDisableScreensaver)
        Me.GroupBox8.Controls.Add(Me.chkMainPanelSlide)
        Me.GroupBox8.Controls.Add(Me.nNavigationHistorySavedObjects)
        Me.GroupBox8.Controls.Add(Me.Label52)
        Me.GroupBox8.Controls.Add(Me.cbSmoothScrollSettings)
        Me.GroupBox8.Controls.Add(Me.chkSmoothScrolling)
        Me.GroupBox8.Controls.Add(Me.chkEnableKeyboardShortcuts)
        Me.GroupBox8.Controls.Add(Me.chkAutoUpdate)
        Me.GroupBox8.Controls.Add(Me.chkMinimizeTaskbar)
        Me.GroupBox8.Controls.Add(Me.chkSaveFormSettings)
        Me.GroupBox8.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox8.ForeColor = System.Drawing.Color.Black
        Me.GroupBox8.Location = New System.Drawing.Point(56, 16)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox8.Size = New System.Drawing.Size(512, 340)
        Me.GroupBox8.TabIndex = 18
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Additional settings"
        '
        'chkNeverPromptOnDelete
        '
        Me.chkNeverPromptOnDelete.AutoSize = True
        Me.chkNeverPromptOnDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkNeverPromptOnDelete.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNeverPromptOnDelete.ForeColor = System.Drawing.Color.Black
        Me.chkNeverPromptOnDelete.Location = New System.Drawing.Point(280, 280)
        Me.chkNeverPromptOnDelete.Margin = New System.Windows.Forms.Padding(2)
        Me.chkNeverPromptOnDelete.Name = "chkNeverPromptOnDelete"
        Me.chkNeverPromptOnDelete.Size = New System.Drawing.Size(190, 18)
        Me.chkNeverPromptOnDelete.TabIndex = 138
        Me.chkNeverPromptOnDelete.Text = "Never prompt when deleting media"
        Me.chkNeverPromptOnDelete.UseVisualStyleBackColor = True
        '
        'chkIncognitoHyperlinks
        '
        Me.chkIncognitoHyperlinks.AutoSize = True
        Me.chkIncognitoHyperlinks.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkIncognitoHyperlinks.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIncognitoHyperlinks.ForeColor = System.Drawing.Color.Black
        Me.chkIncognitoHyperlinks.Location = New System.Drawing.Point(24, 312)
        Me.chkIncognitoHyperlinks.Margin = New System.Windows.Forms.Padding(2)
        Me.chkIncognitoHyperlinks.Name = "chkIncognitoHyperlinks"
        Me.chkIncognitoHyperlinks.Size = New System.Drawing.Size(214, 18)
        Me.chkIncognitoHyperlinks.TabIndex = 137
        Me.chkIncognitoHyperlinks.Text = "Hyperlinks use incognito / private mode "
        Me.chkIncognitoHyperlinks.UseVisualStyleBackColor = True
        '
        'chkPromptToDownloadVideoInfo
        '
        Me.chkPromptToDownloadVideoInfo.AutoSize = True
        Me.chkPromptToDownloadVideoInfo.Checked = True
        Me.chkPromptToDownloadVideoInfo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkPromptToDownloadVideoInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkPromptToDownloadVideoInfo.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPromptToDownloadVideoInfo.ForeColor = System.Drawing.Color.Black
        Me.chkPromptToDownloadVideoInfo.Location = New System.Drawing.Point(280, 312)
        Me.chkPromptToDownloadVideoInfo.Margin = New System.Windows.Forms.Padding(2)
        Me.chkPromptToDownloadVideoInfo.Name = "chkPromptToDownloadVideoInfo"
        Me.chkPromptToDownloadVideoInfo.Size = New System.Drawing.Size(210, 18)
        Me.chkPromptToDownloadVideoInfo.TabIndex = 136
        Me.chkPromptToDownloadVideoInfo.Text = "Always prompt to download video info"
        Me.chkPromptToDownloadVideoInfo.UseVisualStyleBackColor = True
        Me.chkPromptToDownloadVideoInfo.Visible = False
        '
        'chkEnableMouseHoverFocus
        '
        Me.chkEnableMouseHoverFocus.AutoSize = True
        Me.chkEnableMouseHoverFocus.Checked = True
        Me.chkEnableMouseHoverFocus.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableMouseHoverFocus.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableMouseHoverFocus.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableMouseHoverFocus.ForeColor = System.Drawing.Color.Black
        Me.chkEnableMouseHoverFocus.Location = New System.Drawing.Point(24, 280)
        Me.chkEnableMouseHoverFocus.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEnableMouseHoverFocus.Name = "chkEnableMouseHoverFocus"
        Me.chkEnableMouseHoverFocus.Size = New System.Drawing.Size(152, 18)
        Me.chkEnableMouseHoverFocus.TabIndex = 135
        Me.chkEnableMouseHoverFocus.Text = "Enable mouse hover focus"
        Me.chkEnableMouseHoverFocus.UseVisualStyleBackColor = True
        '
        'chkShowMenuBackgroundOverlay
        '
        Me.chkShowMenuBackgroundOverlay.AutoSize = True
        Me.chkShowMenuBackgroundOverlay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowMenuBackgroundOverlay.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowMenuBackgroundOverlay.ForeColor = System.Drawing.Color.Black
        Me.chkShowMenuBackgroundOverlay.Location = New System.Drawing.Point(280, 216)
        Me.chkShowMenuBackgroundOverlay.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowMenuBackgroundOverlay.Name = "chkShowMenuBackgroundOverlay"
        Me.chkShowMenuBackgroundOverlay.Size = New System.Drawing.Size(180, 18)
        Me.chkShowMenuBackgroundOverlay.TabIndex = 127
        Me.chkShowMenuBackgroundOverlay.Text = "Show menu background overlay"
        Me.chkShowMenuBackgroundOverlay.UseVisualStyleBackColor = True
        '
        'chkEnableSelectable
        '
        Me.chkEnableSelectable.AutoSize = True
        Me.chkEnableSelectable.Checked = True
        Me.chkEnableSelectable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableSelectable.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkEnableSelectable.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkEnableSelectable.ForeColor = System.Drawing.Color.Black
        Me.chkEnableSelectable.Location = New System.Drawing.Point(24, 248)
        Me.chkEnableSelectable.Margin = New System.Windows.Forms.Padding(2)
        Me.chkEnableSelectable.Name = "chkEnableSelectable"
        Me.chkEnableSelectable.Size = New System.Drawing.Size(168, 18)
        Me.chkEnableSelectable.TabIndex = 126
        Me.chkEnableSelectable.Text = "Enable selectable functionality"
        Me.chkEnableSelectable.UseVisualStyleBackColor = True
        '
        'chkShowEazyflixpixTips
        '
        Me.chkShowEazyflixpixTips.AutoSize = True
        Me.chkShowEazyflixpixTips.Checked = True
        Me.chkShowEazyflixpixTips.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowEazyflixpixTips.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowEazyflixpixTips.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowEazyflixpixTips.ForeColor = System.Drawing.Color.Black
        Me.chkShowEazyflixpixTips.Location = New System.Drawing.Point(280, 53)
        Me.chkShowEazyflixpixTips.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowEazyflixpixTips.Name = "chkShowEazyflixpixTips"
        Me.chkShowEazyflixpixTips.Size = New System.Drawing.Size(129, 18)
        Me.chkShowEazyflixpixTips.TabIndex = 125
        Me.chkShowEazyflixpixTips.Text = "Show EazyFlixPix tips"
        Me.chkShowEazyflixpixTips.UseVisualStyleBackColor = True
        '
        'chkAlwaysShowMediaExtension
        '
        Me.chkAlwaysShowMediaExtension.AutoSize = True
        Me.chkAlwaysShowMediaExtension.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAlwaysShowMediaExtension.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlwaysShowMediaExtension.ForeColor = System.Drawing.Color.Black
        Me.chkAlwaysShowMediaExtension.Location = New System.Drawing.Point(280, 184)
        Me.chkAlwaysShowMediaExtension.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAlwaysShowMediaExtension.Name = "chkAlwaysShowMediaExtension"
        Me.chkAlwaysShowMediaExtension.Size = New System.Drawing.Size(133, 18)
        Me.chkAlwaysShowMediaExtension.TabIndex = 122
        Me.chkAlwaysShowMediaExtension.Text = "Show media extension"
        Me.chkAlwaysShowMediaExtension.UseVisualStyleBackColor = True
        '
        'chkChangeApplicationTitle
        '
        Me.chkChangeApplicationTitle.AutoSize = True
        Me.chkChangeApplicationTitle.Checked = True
        Me.chkChangeApplicationTitle.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChangeApplicationTitle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkChangeApplicationTitle.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkChangeApplicationTitle.ForeColor = System.Drawing.Color.Black
        Me.chkChangeApplicationTitle.Location = New System.Drawing.Point(24, 216)
        Me.chkChangeApplicationTitle.Margin = New System.Windows.Forms.Padding(2)
        Me.chkChangeApplicationTitle.Name = "chkChangeApplicationTitle"
        Me.chkChangeApplicationTitle.Size = New System.Drawing.Size(122, 18)
        Me.chkChangeApplicationTitle.TabIndex = 121
        Me.chkChangeApplicationTitle.Text = "Dynamic taskbar title"
        Me.chkChangeApplicationTitle.UseVisualStyleBackColor = True
        '
        'chkAllowScrollUp
        '
        Me.chkAllowScrollUp.AutoSize = True
        Me.chkAllowScrollUp.Checked = True
        Me.chkAllowScrollUp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllowScrollUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAllowScrollUp.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllowScrollUp.ForeColor = System.Drawing.Color.Black
        Me.chkAllowScrollUp.Location = New System.Drawing.Point(24, 184)
        Me.chkAllowScrollUp.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAllowScrollUp.Name = "chkAllowScrollUp"
        Me.chkAllowScrollUp.Size = New System.Drawing.Size(112, 18)
        Me.chkAllowScrollUp.TabIndex = 60
        Me.chkAllowScrollUp.Text = "Infinite scrolling up"
        Me.chkAllowScrollUp.UseVisualStyleBackColor = True
        '
        'chkDisableScreensaver
        '
        Me.chkDisableScreensaver.AutoSize = True
        Me.chkDisableScreensaver.Checked = True
        Me.chkDisableScreensaver.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisableScreensaver.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisableScreensaver.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisableScreensaver.ForeColor = System.Drawing.Color.Black
        Me.chkDisableScreensaver.Location = New System.Drawing.Point(280, 113)
        Me.chkDisableScreensaver.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDisableScreensaver.Name = "chkDisableScreensaver"
        Me.chkDisableScreensaver.Size = New System.Drawing.Size(229, 32)
        Me.chkDisableScreensaver.TabIndex = 108
        Me.chkDisableScreensaver.Text = "Disable screensaver when playing videos " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and slideshows"
        Me.chkDisableScreensaver.UseVisualStyleBackColor = True
        '
        'Label52
        '
        Me.Label52.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Black
        Me.Label52.Location = New System.Drawing.Point(278, 152)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(104, 19)
        Me.Label52.TabIndex = 104
        Me.Label52.Text = "Navigation History"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSmoothScrollSettings
        '
        Me.cbSmoothScrollSettings.AlwaysShowDropdownMenu = False
        Me.cbSmoothScrollSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSmoothScrollSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSmoothScrollSettings.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSmoothScrollSettings.ForeColor = System.Drawing.Color.Black
        Me.cbSmoothScrollSettings.Image = My.Resources.Resources.ezfp_command_options
        Me.cbSmoothScrollSettings.LeftPadding = 0
        Me.cbSmoothScrollSettings.Location = New System.Drawing.Point(144, 145)
        Me.cbSmoothScrollSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSmoothScrollSettings.Name = "cbSmoothScrollSettings"
        Me.cbSmoothScrollSettings.ShowDropdownArrow = False
        Me.cbSmoothScrollSettings.Size = New System.Drawing.Size(32, 24)
        Me.cbSmoothScrollSettings.TabIndex = 103
        Me.cbSmoothScrollSettings.TabStop = False
        Me.cbSmoothScrollSettings.Tag = "Smooth scroll options"
        Me.cbSmoothScrollSettings.UseCustomColors = False
        Me.cbSmoothScrollSettings.UseCustomFont = False
        Me.cbSmoothScrollSettings.UseCustomTooltip = True
        Me.cbSmoothScrollSettings.UseVisualStyleBackColor = True
        '
        'chkAutoUpdate
        '
        Me.chkAutoUpdate.AutoSize = True
        Me.chkAutoUpdate.Checked = True
        Me.chkAutoUpdate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoUpdate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAutoUpdate.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoUpdate.ForeColor = System.Drawing.Color.Black
        Me.chkAutoUpdate.Location = New System.Drawing.Point(280, 20)
        Me.chkAutoUpdate.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAutoUpdate.Name = "chkAutoUpdate"
        Me.chkAutoUpdate.Size = New System.Drawing.Size(204, 18)
        Me.chkAutoUpdate.TabIndex = 32
        Me.chkAutoUpdate.Text = "Always check for updates on startup"
        Me.chkAutoUpdate.UseVisualStyleBackColor = True
        '
        'chkMinimizeTaskbar
        '
        Me.chkMinimizeTaskbar.AutoSize = True
        Me.chkMinimizeTaskbar.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMinimizeTaskbar.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkMinimizeTaskbar.ForeColor = System.Drawing.Color.Black
        Me.chkMinimizeTaskbar.Location = New System.Drawing.Point(24, 53)
        Me.chkMinimizeTaskbar.Margin = New System.Windows.Forms.Padding(2)
        Me.chkMinimizeTaskbar.Name = "chkMinimizeTaskbar"
        Me.chkMinimizeTaskbar.Size = New System.Drawing.Size(196, 18)
        Me.chkMinimizeTaskbar.TabIndex = 28
        Me.chkMinimizeTaskbar.Text = "Hide to system tray when minimized"
        Me.chkMinimizeTaskbar.UseVisualStyleBackColor = True
        '
        'chkSaveFormSettings
        '
        Me.chkSaveFormSettings.AutoSize = True
        Me.chkSaveFormSettings.Checked = True
        Me.chkSaveFormSettings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSaveFormSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkSaveFormSettings.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSaveFormSettings.ForeColor = System.Drawing.Color.Black
        Me.chkSaveFormSettings.Location = New System.Drawing.Point(24, 20)
        Me.chkSaveFormSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.chkSaveFormSettings.Name = "chkSaveFormSettings"
        Me.chkSaveFormSettings.Size = New System.Drawing.Size(163, 18)
        Me.chkSaveFormSettings.TabIndex = 27
        Me.chkSaveFormSettings.Text = "Remember window positions"
        Me.chkSaveFormSettings.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(584, 736)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 40)
        Me.Label3.TabIndex = 53
        Me.Label3.Text = "# of Page header menu items"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label3.Visible = False
        '
        'TabPage25
        '
        Me.TabPage25.AutoScroll = True
        Me.TabPage25.Controls.Add(Me.Panel7)
        Me.TabPage25.Location = New System.Drawing.Point(4, 25)
        Me.TabPage25.Name = "TabPage25"
        Me.TabPage25.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage25.Size = New System.Drawing.Size(841, 642)
        Me.TabPage25.TabIndex = 1
        Me.TabPage25.Text = "Store Content By Unique ID"
        Me.TabPage25.UseVisualStyleBackColor = True
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Label72)
        Me.Panel7.Controls.Add(Me.Panel15)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(3, 3)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(835, 636)
        Me.Panel7.TabIndex = 55
        Me.Panel7.Visible = False
        '
        'Label72
        '
        Me.Label72.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label72.Location = New System.Drawing.Point(72, 16)
        Me.Label72.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(464, 144)
        Me.Label72.TabIndex = 54
        Me.Label72.Text = resources.GetString("Label72.Text")
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.lblCheckSumStatus2)
        Me.Panel15.Controls.Add(Me.picProcessing)
        Me.Panel15.Controls.Add(Me.cbEnableEZFPChecksum)
        Me.Panel15.Controls.Add(Me.cbCancelCheckSum)
        Me.Panel15.Controls.Add(Me.lblCheckSumStatus)
        Me.Panel15.Location = New System.Drawing.Point(48, 176)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(536, 104)
        Me.Panel15.TabIndex = 53
        '
        'lblCheckSumStatus2
        '
        Me.lblCheckSumStatus2.AutoEllipsis = True
        Me.lblCheckSumStatus2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckSumStatus2.ForeColor = System.Drawing.Color.Black
        Me.lblCheckSumStatus2.Location = New System.Drawing.Point(24, 40)
        Me.lblCheckSumStatus2.Name = "lblCheckSumStatus2"
        Me.lblCheckSumStatus2.Size = New System.Drawing.Size(284, 32)
        Me.lblCheckSumStatus2.TabIndex = 55
        Me.lblCheckSumStatus2.Text = "You can continue using EazyFlixPix while this is running."
        Me.lblCheckSumStatus2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCheckSumStatus2.Visible = False
        '
        'picProcessing
        '
        Me.picProcessing.Location = New System.Drawing.Point(24, 16)
        Me.picProcessing.Name = "picProcessing"
        Me.picProcessing.Size = New System.Drawing.Size(16, 16)
        Me.picProcessing.TabIndex = 54
        Me.picProcessing.TabStop = False
        Me.picProcessing.Visible = False
        '
        'cbCancelCheckSum
        '
        Me.cbCancelCheckSum.AlwaysShowDropdownMenu = False
        Me.cbCancelCheckSum.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCancelCheckSum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCancelCheckSum.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCancelCheckSum.ForeColor = System.Drawing.Color.Black
        Me.cbCancelCheckSum.LeftPadding = 0
        Me.cbCancelCheckSum.Location = New System.Drawing.Point(312, 15)
        Me.cbCancelCheckSum.Margin = New System.Windows.Forms.Padding(2)
        Me.cbCancelCheckSum.Name = "cbCancelCheckSum"
        Me.cbCancelCheckSum.ShowDropdownArrow = False
        Me.cbCancelCheckSum.Size = New System.Drawing.Size(116, 28)
        Me.cbCancelCheckSum.TabIndex = 48
        Me.cbCancelCheckSum.TabStop = False
        Me.cbCancelCheckSum.Text = "Cancel"
        Me.cbCancelCheckSum.UseCustomColors = False
        Me.cbCancelCheckSum.UseCustomFont = False
        Me.cbCancelCheckSum.UseCustomTooltip = True
        Me.cbCancelCheckSum.UseVisualStyleBackColor = True
        Me.cbCancelCheckSum.Visible = False
        '
        'lblCheckSumStatus
        '
        Me.lblCheckSumStatus.AutoEllipsis = True
        Me.lblCheckSumStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCheckSumStatus.ForeColor = System.Drawing.Color.Black
        Me.lblCheckSumStatus.Location = New System.Drawing.Point(48, 10)
        Me.lblCheckSumStatus.Name = "lblCheckSumStatus"
        Me.lblCheckSumStatus.Size = New System.Drawing.Size(256, 32)
        Me.lblCheckSumStatus.TabIndex = 53
        Me.lblCheckSumStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblCheckSumStatus.Visible = False
        '
        'popupTagImage
        '
        Me.popupTagImage.Appearance = Nothing
        Me.popupTagImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TagImage_FileToolStripMenuItem, Me.TagImage_FromQuickAccessToolStripMenuItem, Me.UrlToolStripMenuItem, Me.ToolStripSeparator1, Me.PasteThumbnailToolStripMenuItem})
        Me.popupTagImage.Name = "popupTagImage"
        Me.popupTagImage.ShowImageMargin = False
        Me.popupTagImage.Size = New System.Drawing.Size(147, 98)
        '
        'TagImage_FileToolStripMenuItem
        '
        Me.TagImage_FileToolStripMenuItem.Name = "TagImage_FileToolStripMenuItem"
        Me.TagImage_FileToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.TagImage_FileToolStripMenuItem.Text = "File..."
        '
        'TagImage_FromQuickAccessToolStripMenuItem
        '
        Me.TagImage_FromQuickAccessToolStripMenuItem.cmd = 0
        Me.TagImage_FromQuickAccessToolStripMenuItem.data = Nothing
        Me.TagImage_FromQuickAccessToolStripMenuItem.Name = "TagImage_FromQuickAccessToolStripMenuItem"
        Me.TagImage_FromQuickAccessToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.TagImage_FromQuickAccessToolStripMenuItem.Text = "From quick access"
        '
        'UrlToolStripMenuItem
        '
        Me.UrlToolStripMenuItem.Name = "UrlToolStripMenuItem"
        Me.UrlToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.UrlToolStripMenuItem.Text = "Url..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(143, 6)
        '
        'PasteThumbnailToolStripMenuItem
        '
        Me.PasteThumbnailToolStripMenuItem.Name = "PasteThumbnailToolStripMenuItem"
        Me.PasteThumbnailToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.PasteThumbnailToolStripMenuItem.Text = "Paste thumbnail"
        '
        'bgwMoveVideoThumbnails
        '
        Me.bgwMoveVideoThumbnails.WorkerReportsProgress = True
        Me.bgwMoveVideoThumbnails.WorkerSupportsCancellation = True
        '
        'frmSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1041, 765)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Settings"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        CType(Me.nhkBackwardLarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nhkBackwardSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nhkForwardLarge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nhkForwardSmall, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVideoThumbBorderWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVidThumbHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVidThumbWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLightBoxImageScale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nNavigationHistorySavedObjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportFileToDirectoryRatio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nImageFilesizeFix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.PopupTreeMenu.ResumeLayout(False)
        Me.Panel18.ResumeLayout(False)
        Me.Panel18.PerformLayout()
        Me.pnlVideoFoldersExpandCollapse.ResumeLayout(False)
        Me.pnlVideoFoldersBottom.ResumeLayout(False)
        Me.pnlVideoFoldersBottom.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabControl5.ResumeLayout(False)
        Me.TabPage17.ResumeLayout(False)
        Me.TabPage17.PerformLayout()
        Me.TabControl4.ResumeLayout(False)
        Me.TabPage15.ResumeLayout(False)
        Me.Panel23.ResumeLayout(False)
        Me.tabCustomMediaPlayer.ResumeLayout(False)
        Me.TabPage10.ResumeLayout(False)
        Me.Panel24.ResumeLayout(False)
        Me.Panel24.PerformLayout()
        Me.Panel26.ResumeLayout(False)
        Me.Panel25.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.TabPage16.ResumeLayout(False)
        Me.GroupBox24.ResumeLayout(False)
        Me.GroupBox24.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.TabPage18.ResumeLayout(False)
        Me.TabPage18.PerformLayout()
        Me.pnlHidden3.ResumeLayout(False)
        Me.pnlHidden3.PerformLayout()
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage19.ResumeLayout(False)
        Me.panelHidden1.ResumeLayout(False)
        Me.panelHidden1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        CType(Me.txtVidThumbCols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVidThumbRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.TabPage20.ResumeLayout(False)
        Me.TabPage20.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.Panel16.ResumeLayout(False)
        Me.Panel19.ResumeLayout(False)
        Me.Panel19.PerformLayout()
        Me.Panel21.ResumeLayout(False)
        Me.Panel21.PerformLayout()
        Me.Panel20.ResumeLayout(False)
        Me.Panel17.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabControl6.ResumeLayout(False)
        Me.TabPage21.ResumeLayout(False)
        Me.TabPage21.PerformLayout()
        Me.GroupBox26.ResumeLayout(False)
        Me.GroupBox26.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage22.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabControl3.ResumeLayout(False)
        Me.TabPage12.ResumeLayout(False)
        Me.splitContainerTagSettingsMain.Panel1.ResumeLayout(False)
        Me.splitContainerTagSettingsMain.Panel2.ResumeLayout(False)
        CType(Me.splitContainerTagSettingsMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerTagSettingsMain.ResumeLayout(False)
        Me.groupTagCategories.ResumeLayout(False)
        Me.panelTagCategories.ResumeLayout(False)
        Me.Panel33.ResumeLayout(False)
        Me.Panel32.ResumeLayout(False)
        Me.groupTagValues.ResumeLayout(False)
        Me.panelTagValues.ResumeLayout(False)
        Me.Panel34.ResumeLayout(False)
        Me.Panel30.ResumeLayout(False)
        CType(Me.picTagImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel29.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.Panel35.ResumeLayout(False)
        Me.Panel35.PerformLayout()
        Me.TabPage13.ResumeLayout(False)
        Me.TabPage13.PerformLayout()
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel11.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.pnlImportMetadataSettings.ResumeLayout(False)
        Me.pnlImportMetadataSettings.PerformLayout()
        Me.gbImportNFOData.ResumeLayout(False)
        Me.gbImportNFOData.PerformLayout()
        Me.GroupBox25.ResumeLayout(False)
        Me.GroupBox25.PerformLayout()
        Me.grpImportConfiguration.ResumeLayout(False)
        Me.grpImportConfiguration.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPage11.ResumeLayout(False)
        Me.Panel22.ResumeLayout(False)
        Me.TabPage28.ResumeLayout(False)
        Me.pnlFontCSS.ResumeLayout(False)
        Me.pnlFontCSSbottom.ResumeLayout(False)
        Me.TabPage29.ResumeLayout(False)
        Me.TabPage29.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.pnlHidden2.ResumeLayout(False)
        Me.pnlHidden2.PerformLayout()
        Me.gbDatabaseFixes.ResumeLayout(False)
        Me.TabPage23.ResumeLayout(False)
        Me.gbImageCache.ResumeLayout(False)
        Me.gbImageCache.PerformLayout()
        Me.gbVideoCache.ResumeLayout(False)
        Me.gbVideoCache.PerformLayout()
        Me.pnlCacheCountStatus.ResumeLayout(False)
        Me.pnlCacheCountStatus.PerformLayout()
        CType(Me.picCacheCountProcessing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.Panel14.ResumeLayout(False)
        Me.pnlPluginDescription.ResumeLayout(False)
        Me.pnlPluginDescription.PerformLayout()
        CType(Me.picPluginLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel13.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.TabPage26.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.TabPage14.ResumeLayout(False)
        Me.pnlFolderMaintenance.ResumeLayout(False)
        Me.pnlFolderMaintenance.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabControl7.ResumeLayout(False)
        Me.TabPage24.ResumeLayout(False)
        Me.TabPage24.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.grpMiscSettings.ResumeLayout(False)
        Me.grpMiscSettings.PerformLayout()
        CType(Me.nCustomDPIScaling, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabPage25.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        CType(Me.picProcessing, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupTagImage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
