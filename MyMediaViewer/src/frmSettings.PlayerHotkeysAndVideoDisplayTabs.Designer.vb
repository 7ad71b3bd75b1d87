Imports gTrackBar
Imports ExpTreeLib



Partial Class frmSettings
    Inherits EZFPManagedContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializePlayerHotkeysAndVideoDisplayTabs()
        '
        'chkmmFavorite
        '
        Me.chkmmFavorite.Text = "Play Favorite - Move mouse to the top right"
        Me.chkmmFavorite.UseVisualStyleBackColor = True
        '
        'chkmmRandom
        '
        Me.chkmmRandom.AutoSize = True
        Me.chkmmRandom.Checked = True
        Me.chkmmRandom.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkmmRandom.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkmmRandom.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmmRandom.ForeColor = System.Drawing.Color.Black
        Me.chkmmRandom.Location = New System.Drawing.Point(96, 85)
        Me.chkmmRandom.Name = "chkmmRandom"
        Me.chkmmRandom.Size = New System.Drawing.Size(249, 19)
        Me.chkmmRandom.TabIndex = 4
        Me.chkmmRandom.Text = "Play Random - Move mouse to the top left"
        Me.chkmmRandom.UseVisualStyleBackColor = True
        '
        'chkmmRwnd
        '
        Me.chkmmRwnd.AutoSize = True
        Me.chkmmRwnd.Checked = True
        Me.chkmmRwnd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkmmRwnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkmmRwnd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmmRwnd.ForeColor = System.Drawing.Color.Black
        Me.chkmmRwnd.Location = New System.Drawing.Point(96, 54)
        Me.chkmmRwnd.Name = "chkmmRwnd"
        Me.chkmmRwnd.Size = New System.Drawing.Size(204, 19)
        Me.chkmmRwnd.TabIndex = 3
        Me.chkmmRwnd.Text = "Rwnd - Move mouse to the far left"
        Me.chkmmRwnd.UseVisualStyleBackColor = True
        '
        'chkmmFFwd
        '
        Me.chkmmFFwd.AutoSize = True
        Me.chkmmFFwd.Checked = True
        Me.chkmmFFwd.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkmmFFwd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkmmFFwd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkmmFFwd.ForeColor = System.Drawing.Color.Black
        Me.chkmmFFwd.Location = New System.Drawing.Point(96, 24)
        Me.chkmmFFwd.Name = "chkmmFFwd"
        Me.chkmmFFwd.Size = New System.Drawing.Size(210, 19)
        Me.chkmmFFwd.TabIndex = 2
        Me.chkmmFFwd.Text = "FFwd - Move mouse to the far right"
        Me.chkmmFFwd.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.cbVideoScreenshotSettings)
        Me.GroupBox11.Controls.Add(Me.Label92)
        Me.GroupBox11.Controls.Add(Me.hkToggleSlowMoHotKey)
        Me.GroupBox11.Controls.Add(Me.Label85)
        Me.GroupBox11.Controls.Add(Me.hkBookmarkNext)
        Me.GroupBox11.Controls.Add(Me.Label84)
        Me.GroupBox11.Controls.Add(Me.hkBookmarkPrevious)
        Me.GroupBox11.Controls.Add(Me.Label83)
        Me.GroupBox11.Controls.Add(Me.hkBookmarkToggle)
        Me.GroupBox11.Controls.Add(Me.Label82)
        Me.GroupBox11.Controls.Add(Me.hkBookmarkCreate)
        Me.GroupBox11.Controls.Add(Me.Label81)
        Me.GroupBox11.Controls.Add(Me.hkClipCreate)
        Me.GroupBox11.Controls.Add(Me.Label80)
        Me.GroupBox11.Controls.Add(Me.hkClipEnd)
        Me.GroupBox11.Controls.Add(Me.Label18)
        Me.GroupBox11.Controls.Add(Me.hkClipStart)
        Me.GroupBox11.Controls.Add(Me.Label55)
        Me.GroupBox11.Controls.Add(Me.hkFrameForward)
        Me.GroupBox11.Controls.Add(Me.Label51)
        Me.GroupBox11.Controls.Add(Me.hkFrameBackward)
        Me.GroupBox11.Controls.Add(Me.Label50)
        Me.GroupBox11.Controls.Add(Me.hkSaveScreenshotHotKey)
        Me.GroupBox11.Controls.Add(Me.Label23)
        Me.GroupBox11.Controls.Add(Me.Label26)
        Me.GroupBox11.Controls.Add(Me.hkPlayPause)
        Me.GroupBox11.Controls.Add(Me.Label25)
        Me.GroupBox11.Controls.Add(Me.hkPrevious)
        Me.GroupBox11.Controls.Add(Me.hkFullScreenHotKey)
        Me.GroupBox11.Controls.Add(Me.Label14)
        Me.GroupBox11.Controls.Add(Me.hkNext)
        Me.GroupBox11.Controls.Add(Me.nhkBackwardLarge)
        Me.GroupBox11.Controls.Add(Me.Label22)
        Me.GroupBox11.Controls.Add(Me.hkBackwardLarge)
        Me.GroupBox11.Controls.Add(Me.nhkBackwardSmall)
        Me.GroupBox11.Controls.Add(Me.Label24)
        Me.GroupBox11.Controls.Add(Me.hkBackwardSmall)
        Me.GroupBox11.Controls.Add(Me.nhkForwardLarge)
        Me.GroupBox11.Controls.Add(Me.Label10)
        Me.GroupBox11.Controls.Add(Me.hkForwardLarge)
        Me.GroupBox11.Controls.Add(Me.nhkForwardSmall)
        Me.GroupBox11.Controls.Add(Me.Label8)
        Me.GroupBox11.Controls.Add(Me.hkForwardSmall)
        Me.GroupBox11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox11.ForeColor = System.Drawing.Color.Black
        Me.GroupBox11.Location = New System.Drawing.Point(16, 48)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(680, 360)
        Me.GroupBox11.TabIndex = 57
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Keyboard Hotkeys (use backspace to unset)"
        '
        'cbVideoScreenshotSettings
        '
        Me.cbVideoScreenshotSettings.AlwaysShowDropdownMenu = False
        Me.cbVideoScreenshotSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbVideoScreenshotSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbVideoScreenshotSettings.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbVideoScreenshotSettings.ForeColor = System.Drawing.Color.Black
        Me.cbVideoScreenshotSettings.Image = My.Resources.Resources.ezfp_command_options
        Me.cbVideoScreenshotSettings.LeftPadding = 0
        Me.cbVideoScreenshotSettings.Location = New System.Drawing.Point(256, 312)
        Me.cbVideoScreenshotSettings.Margin = New System.Windows.Forms.Padding(2)
        Me.cbVideoScreenshotSettings.Name = "cbVideoScreenshotSettings"
        Me.cbVideoScreenshotSettings.ShowDropdownArrow = False
        Me.cbVideoScreenshotSettings.Size = New System.Drawing.Size(32, 21)
        Me.cbVideoScreenshotSettings.TabIndex = 103
        Me.cbVideoScreenshotSettings.TabStop = False
        Me.cbVideoScreenshotSettings.Tag = "Video screenshot settings"
        Me.cbVideoScreenshotSettings.UseCustomColors = False
        Me.cbVideoScreenshotSettings.UseCustomFont = False
        Me.cbVideoScreenshotSettings.UseCustomTooltip = True
        Me.cbVideoScreenshotSettings.UseVisualStyleBackColor = True
        '
        'Label92
        '
        Me.Label92.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label92.ForeColor = System.Drawing.Color.Black
        Me.Label92.Location = New System.Drawing.Point(32, 154)
        Me.Label92.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(112, 16)
        Me.Label92.TabIndex = 96
        Me.Label92.Text = "Toggle slow-mo"
        Me.Label92.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkToggleSlowMoHotKey
        '
        Me.hkToggleSlowMoHotKey.BackColor = System.Drawing.Color.White
        Me.hkToggleSlowMoHotKey.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkToggleSlowMoHotKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkToggleSlowMoHotKey.HotKeyName = "slowmo"
        Me.hkToggleSlowMoHotKey.Location = New System.Drawing.Point(152, 152)
        Me.hkToggleSlowMoHotKey.Margin = New System.Windows.Forms.Padding(2)
        Me.hkToggleSlowMoHotKey.Name = "hkToggleSlowMoHotKey"
        Me.hkToggleSlowMoHotKey.Size = New System.Drawing.Size(88, 21)
        Me.hkToggleSlowMoHotKey.TabIndex = 95
        Me.hkToggleSlowMoHotKey.Text = "set hotkey"
        Me.hkToggleSlowMoHotKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label85
        '
        Me.Label85.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label85.ForeColor = System.Drawing.Color.Black
        Me.Label85.Location = New System.Drawing.Point(8, 282)
        Me.Label85.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(136, 16)
        Me.Label85.TabIndex = 94
        Me.Label85.Text = "Play next bookmark"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkBookmarkNext
        '
        Me.hkBookmarkNext.BackColor = System.Drawing.Color.White
        Me.hkBookmarkNext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkBookmarkNext.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkBookmarkNext.HotKeyName = "bookmarknext"
        Me.hkBookmarkNext.Location = New System.Drawing.Point(152, 280)
        Me.hkBookmarkNext.Margin = New System.Windows.Forms.Padding(2)
        Me.hkBookmarkNext.Name = "hkBookmarkNext"
        Me.hkBookmarkNext.Size = New System.Drawing.Size(88, 21)
        Me.hkBookmarkNext.TabIndex = 93
        Me.hkBookmarkNext.Text = "set hotkey"
        Me.hkBookmarkNext.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label84
        '
        Me.Label84.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label84.ForeColor = System.Drawing.Color.Black
        Me.Label84.Location = New System.Drawing.Point(8, 250)
        Me.Label84.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(136, 16)
        Me.Label84.TabIndex = 92
        Me.Label84.Text = "Play previous bookmark"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkBookmarkPrevious
        '
        Me.hkBookmarkPrevious.BackColor = System.Drawing.Color.White
        Me.hkBookmarkPrevious.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkBookmarkPrevious.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkBookmarkPrevious.HotKeyName = "bookmarkprevious"
        Me.hkBookmarkPrevious.Location = New System.Drawing.Point(152, 248)
        Me.hkBookmarkPrevious.Margin = New System.Windows.Forms.Padding(2)
        Me.hkBookmarkPrevious.Name = "hkBookmarkPrevious"
        Me.hkBookmarkPrevious.Size = New System.Drawing.Size(88, 21)
        Me.hkBookmarkPrevious.TabIndex = 91
        Me.hkBookmarkPrevious.Text = "set hotkey"
        Me.hkBookmarkPrevious.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label83
        '
        Me.Label83.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label83.ForeColor = System.Drawing.Color.Black
        Me.Label83.Location = New System.Drawing.Point(8, 218)
        Me.Label83.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(136, 16)
        Me.Label83.TabIndex = 90
        Me.Label83.Text = "Toggle bookmark panel"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkBookmarkToggle
        '
        Me.hkBookmarkToggle.BackColor = System.Drawing.Color.White
        Me.hkBookmarkToggle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkBookmarkToggle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkBookmarkToggle.HotKeyName = "bookmarktoggle"
        Me.hkBookmarkToggle.Location = New System.Drawing.Point(152, 216)
        Me.hkBookmarkToggle.Margin = New System.Windows.Forms.Padding(2)
        Me.hkBookmarkToggle.Name = "hkBookmarkToggle"
        Me.hkBookmarkToggle.Size = New System.Drawing.Size(88, 21)
        Me.hkBookmarkToggle.TabIndex = 89
        Me.hkBookmarkToggle.Text = "set hotkey"
        Me.hkBookmarkToggle.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label82
        '
        Me.Label82.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label82.ForeColor = System.Drawing.Color.Black
        Me.Label82.Location = New System.Drawing.Point(32, 186)
        Me.Label82.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(112, 16)
        Me.Label82.TabIndex = 88
        Me.Label82.Text = "Create bookmark"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkBookmarkCreate
        '
        Me.hkBookmarkCreate.BackColor = System.Drawing.Color.White
        Me.hkBookmarkCreate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkBookmarkCreate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkBookmarkCreate.HotKeyName = "bookmarkcreate"
        Me.hkBookmarkCreate.Location = New System.Drawing.Point(152, 184)
        Me.hkBookmarkCreate.Margin = New System.Windows.Forms.Padding(2)
        Me.hkBookmarkCreate.Name = "hkBookmarkCreate"
        Me.hkBookmarkCreate.Size = New System.Drawing.Size(88, 21)
        Me.hkBookmarkCreate.TabIndex = 87
        Me.hkBookmarkCreate.Text = "set hotkey"
        Me.hkBookmarkCreate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label81
        '
        Me.Label81.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label81.ForeColor = System.Drawing.Color.Black
        Me.Label81.Location = New System.Drawing.Point(288, 282)
        Me.Label81.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(112, 16)
        Me.Label81.TabIndex = 86
        Me.Label81.Text = "Create clip"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkClipCreate
        '
        Me.hkClipCreate.BackColor = System.Drawing.Color.White
        Me.hkClipCreate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkClipCreate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkClipCreate.HotKeyName = "clipcreate"
        Me.hkClipCreate.Location = New System.Drawing.Point(408, 280)
        Me.hkClipCreate.Margin = New System.Windows.Forms.Padding(2)
        Me.hkClipCreate.Name = "hkClipCreate"
        Me.hkClipCreate.Size = New System.Drawing.Size(88, 21)
        Me.hkClipCreate.TabIndex = 85
        Me.hkClipCreate.Text = "set hotkey"
        Me.hkClipCreate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label80
        '
        Me.Label80.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label80.ForeColor = System.Drawing.Color.Black
        Me.Label80.Location = New System.Drawing.Point(288, 250)
        Me.Label80.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(112, 16)
        Me.Label80.TabIndex = 84
        Me.Label80.Text = "Set clip end"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkClipEnd
        '
        Me.hkClipEnd.BackColor = System.Drawing.Color.White
        Me.hkClipEnd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkClipEnd.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkClipEnd.HotKeyName = "clipend"
        Me.hkClipEnd.Location = New System.Drawing.Point(408, 248)
        Me.hkClipEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.hkClipEnd.Name = "hkClipEnd"
        Me.hkClipEnd.Size = New System.Drawing.Size(88, 21)
        Me.hkClipEnd.TabIndex = 83
        Me.hkClipEnd.Text = "set hotkey"
        Me.hkClipEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(288, 218)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 16)
        Me.Label18.TabIndex = 82
        Me.Label18.Text = "Set clip start"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkClipStart
        '
        Me.hkClipStart.BackColor = System.Drawing.Color.White
        Me.hkClipStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkClipStart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkClipStart.HotKeyName = "clipstart"
        Me.hkClipStart.Location = New System.Drawing.Point(408, 216)
        Me.hkClipStart.Margin = New System.Windows.Forms.Padding(2)
        Me.hkClipStart.Name = "hkClipStart"
        Me.hkClipStart.Size = New System.Drawing.Size(88, 21)
        Me.hkClipStart.TabIndex = 81
        Me.hkClipStart.Text = "set hotkey"
        Me.hkClipStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Me.Label55.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label55.ForeColor = System.Drawing.Color.Black
        Me.Label55.Location = New System.Drawing.Point(256, 186)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(144, 16)
        Me.Label55.TabIndex = 80
        Me.Label55.Text = "Frame step forward"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkFrameForward
        '
        Me.hkFrameForward.BackColor = System.Drawing.Color.White
        Me.hkFrameForward.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkFrameForward.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkFrameForward.HotKeyName = "frameforward"
        Me.hkFrameForward.Location = New System.Drawing.Point(408, 184)
        Me.hkFrameForward.Margin = New System.Windows.Forms.Padding(2)
        Me.hkFrameForward.Name = "hkFrameForward"
        Me.hkFrameForward.Size = New System.Drawing.Size(88, 21)
        Me.hkFrameForward.TabIndex = 79
        Me.hkFrameForward.Text = "set hotkey"
        Me.hkFrameForward.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label51
        '
        Me.Label51.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(256, 154)
        Me.Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(144, 16)
        Me.Label51.TabIndex = 78
        Me.Label51.Text = "Frame step backward"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkFrameBackward
        '
        Me.hkFrameBackward.BackColor = System.Drawing.Color.White
        Me.hkFrameBackward.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkFrameBackward.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkFrameBackward.HotKeyName = "framebackward"
        Me.hkFrameBackward.Location = New System.Drawing.Point(408, 152)
        Me.hkFrameBackward.Margin = New System.Windows.Forms.Padding(2)
        Me.hkFrameBackward.Name = "hkFrameBackward"
        Me.hkFrameBackward.Size = New System.Drawing.Size(88, 21)
        Me.hkFrameBackward.TabIndex = 77
        Me.hkFrameBackward.Text = "set hotkey"
        Me.hkFrameBackward.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label50
        '
        Me.Label50.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label50.ForeColor = System.Drawing.Color.Black
        Me.Label50.Location = New System.Drawing.Point(8, 315)
        Me.Label50.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(136, 16)
        Me.Label50.TabIndex = 76
        Me.Label50.Text = "Video screenshot"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkSaveScreenshotHotKey
        '
        Me.hkSaveScreenshotHotKey.BackColor = System.Drawing.Color.White
        Me.hkSaveScreenshotHotKey.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkSaveScreenshotHotKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkSaveScreenshotHotKey.HotKeyName = "screenshot"
        Me.hkSaveScreenshotHotKey.Location = New System.Drawing.Point(152, 312)
        Me.hkSaveScreenshotHotKey.Margin = New System.Windows.Forms.Padding(2)
        Me.hkSaveScreenshotHotKey.Name = "hkSaveScreenshotHotKey"
        Me.hkSaveScreenshotHotKey.Size = New System.Drawing.Size(88, 21)
        Me.hkSaveScreenshotHotKey.TabIndex = 75
        Me.hkSaveScreenshotHotKey.Text = "set hotkey"
        Me.hkSaveScreenshotHotKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(56, 122)
        Me.Label23.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 16)
        Me.Label23.TabIndex = 74
        Me.Label23.Text = "Fullscreen"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(56, 26)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(88, 16)
        Me.Label26.TabIndex = 73
        Me.Label26.Text = "Play / Pause"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkPlayPause
        '
        Me.hkPlayPause.BackColor = System.Drawing.Color.White
        Me.hkPlayPause.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkPlayPause.ForeColor = System.Drawing.Color.Black
        Me.hkPlayPause.HotKeyName = "playpause"
        Me.hkPlayPause.Location = New System.Drawing.Point(152, 24)
        Me.hkPlayPause.Margin = New System.Windows.Forms.Padding(2)
        Me.hkPlayPause.Name = "hkPlayPause"
        Me.hkPlayPause.Size = New System.Drawing.Size(88, 21)
        Me.hkPlayPause.TabIndex = 72
        Me.hkPlayPause.Text = "Space"
        Me.hkPlayPause.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(56, 58)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(88, 16)
        Me.Label25.TabIndex = 71
        Me.Label25.Text = "Previous"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkPrevious
        '
        Me.hkPrevious.BackColor = System.Drawing.Color.White
        Me.hkPrevious.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkPrevious.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkPrevious.HotKeyName = "playprevious"
        Me.hkPrevious.Location = New System.Drawing.Point(152, 56)
        Me.hkPrevious.Margin = New System.Windows.Forms.Padding(2)
        Me.hkPrevious.Name = "hkPrevious"
        Me.hkPrevious.Size = New System.Drawing.Size(88, 21)
        Me.hkPrevious.TabIndex = 70
        Me.hkPrevious.Text = "set hotkey"
        Me.hkPrevious.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'hkFullScreenHotKey
        '
        Me.hkFullScreenHotKey.BackColor = System.Drawing.Color.White
        Me.hkFullScreenHotKey.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkFullScreenHotKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkFullScreenHotKey.HotKeyName = "fullscreen"
        Me.hkFullScreenHotKey.Location = New System.Drawing.Point(152, 120)
        Me.hkFullScreenHotKey.Margin = New System.Windows.Forms.Padding(2)
        Me.hkFullScreenHotKey.Name = "hkFullScreenHotKey"
        Me.hkFullScreenHotKey.Size = New System.Drawing.Size(88, 21)
        Me.hkFullScreenHotKey.TabIndex = 51
        Me.hkFullScreenHotKey.Text = "set hotkey"
        Me.hkFullScreenHotKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(56, 90)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(88, 16)
        Me.Label14.TabIndex = 69
        Me.Label14.Text = "Next"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkNext
        '
        Me.hkNext.BackColor = System.Drawing.Color.White
        Me.hkNext.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkNext.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkNext.HotKeyName = "playnext"
        Me.hkNext.Location = New System.Drawing.Point(152, 88)
        Me.hkNext.Margin = New System.Windows.Forms.Padding(2)
        Me.hkNext.Name = "hkNext"
        Me.hkNext.Size = New System.Drawing.Size(88, 21)
        Me.hkNext.TabIndex = 68
        Me.hkNext.Text = "set hotkey"
        Me.hkNext.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(288, 90)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(112, 16)
        Me.Label22.TabIndex = 66
        Me.Label22.Text = "Large jump backward"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkBackwardLarge
        '
        Me.hkBackwardLarge.BackColor = System.Drawing.Color.White
        Me.hkBackwardLarge.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkBackwardLarge.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkBackwardLarge.HotKeyName = "largerwnd"
        Me.hkBackwardLarge.Location = New System.Drawing.Point(408, 88)
        Me.hkBackwardLarge.Margin = New System.Windows.Forms.Padding(2)
        Me.hkBackwardLarge.Name = "hkBackwardLarge"
        Me.hkBackwardLarge.Size = New System.Drawing.Size(88, 21)
        Me.hkBackwardLarge.TabIndex = 65
        Me.hkBackwardLarge.Text = "set hotkey"
        Me.hkBackwardLarge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(288, 26)
        Me.Label24.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(112, 16)
        Me.Label24.TabIndex = 63
        Me.Label24.Text = "Small jump backward"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkBackwardSmall
        '
        Me.hkBackwardSmall.BackColor = System.Drawing.Color.White
        Me.hkBackwardSmall.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkBackwardSmall.ForeColor = System.Drawing.Color.Black
        Me.hkBackwardSmall.HotKeyName = "smallrwnd"
        Me.hkBackwardSmall.Location = New System.Drawing.Point(408, 24)
        Me.hkBackwardSmall.Margin = New System.Windows.Forms.Padding(2)
        Me.hkBackwardSmall.Name = "hkBackwardSmall"
        Me.hkBackwardSmall.Size = New System.Drawing.Size(88, 21)
        Me.hkBackwardSmall.TabIndex = 62
        Me.hkBackwardSmall.Text = "Left"
        Me.hkBackwardSmall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(288, 122)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(112, 16)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "Large jump forward"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkForwardLarge
        '
        Me.hkForwardLarge.BackColor = System.Drawing.Color.White
        Me.hkForwardLarge.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkForwardLarge.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.hkForwardLarge.HotKeyName = "largeffwd"
        Me.hkForwardLarge.Location = New System.Drawing.Point(408, 120)
        Me.hkForwardLarge.Margin = New System.Windows.Forms.Padding(2)
        Me.hkForwardLarge.Name = "hkForwardLarge"
        Me.hkForwardLarge.Size = New System.Drawing.Size(88, 21)
        Me.hkForwardLarge.TabIndex = 59
        Me.hkForwardLarge.Text = "set hotkey"
        Me.hkForwardLarge.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(288, 58)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(112, 16)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Small jump forward"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'hkForwardSmall
        '
        Me.hkForwardSmall.BackColor = System.Drawing.Color.White
        Me.hkForwardSmall.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hkForwardSmall.ForeColor = System.Drawing.Color.Black
        Me.hkForwardSmall.HotKeyName = "smallffwd"
        Me.hkForwardSmall.Location = New System.Drawing.Point(408, 56)
        Me.hkForwardSmall.Margin = New System.Windows.Forms.Padding(2)
        Me.hkForwardSmall.Name = "hkForwardSmall"
        Me.hkForwardSmall.Size = New System.Drawing.Size(88, 21)
        Me.hkForwardSmall.TabIndex = 55
        Me.hkForwardSmall.Text = "Right"
        Me.hkForwardSmall.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TabPage18
        '
        Me.TabPage18.AutoScroll = True
        Me.TabPage18.Controls.Add(Me.cmboVideoScrollReset)
        Me.TabPage18.Controls.Add(Me.pnlHidden3)
        Me.TabPage18.Controls.Add(Me.chkAutoGenTagThumbnail)
        Me.TabPage18.Controls.Add(Me.chkShowVideoTagCategoryCounts)
        Me.TabPage18.Controls.Add(Me.chkClipVideoTagCategoryThumbnail)
        Me.TabPage18.Controls.Add(Me.chkShowVideoFolderCounts)
        Me.TabPage18.Controls.Add(Me.chkShowVideoCategoryCounts)
        Me.TabPage18.Controls.Add(Me.chkHoverPreviewTimeStamp)
        Me.TabPage18.Controls.Add(Me.chkVideoFullPath)
        Me.TabPage18.Controls.Add(Me.chkClipVideoFolderThumbnail)
        Me.TabPage18.Controls.Add(Me.chkClipVideoCategoryThumbnail)
        Me.TabPage18.Controls.Add(Me.GroupBox22)
        Me.TabPage18.Controls.Add(Me.chkMoviesPageDivider)
        Me.TabPage18.Controls.Add(Me.chkVidContScroll)
        Me.TabPage18.Controls.Add(Me.GroupBox4)
        Me.TabPage18.Controls.Add(Me.Label33)
        Me.TabPage18.Controls.Add(Me.cmboClickThumbnail)
        Me.TabPage18.Location = New System.Drawing.Point(4, 25)
        Me.TabPage18.Name = "TabPage18"
        Me.TabPage18.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage18.Size = New System.Drawing.Size(841, 642)
        Me.TabPage18.TabIndex = 1
        Me.TabPage18.Text = "Display Options"
        Me.TabPage18.UseVisualStyleBackColor = True
        '
        'pnlHidden3
        '
        Me.pnlHidden3.Controls.Add(Me.rbHoverPreview1)
        Me.pnlHidden3.Controls.Add(Me.rbHoverPreview2)
        Me.pnlHidden3.Location = New System.Drawing.Point(616, 424)
        Me.pnlHidden3.Name = "pnlHidden3"
        Me.pnlHidden3.Size = New System.Drawing.Size(216, 176)
        Me.pnlHidden3.TabIndex = 127
        Me.pnlHidden3.Visible = False
        '
        'chkAutoGenTagThumbnail
        '
        Me.chkAutoGenTagThumbnail.AutoSize = True
        Me.chkAutoGenTagThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAutoGenTagThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoGenTagThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkAutoGenTagThumbnail.Location = New System.Drawing.Point(664, 512)
        Me.chkAutoGenTagThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAutoGenTagThumbnail.Name = "chkAutoGenTagThumbnail"
        Me.chkAutoGenTagThumbnail.Size = New System.Drawing.Size(182, 18)
        Me.chkAutoGenTagThumbnail.TabIndex = 126
        Me.chkAutoGenTagThumbnail.Text = "Auto gen tag thumbnail (invisible)"
        Me.chkAutoGenTagThumbnail.UseVisualStyleBackColor = True
        Me.chkAutoGenTagThumbnail.Visible = False
        '
        'chkShowVideoTagCategoryCounts
        '
        Me.chkShowVideoTagCategoryCounts.AutoSize = True
        Me.chkShowVideoTagCategoryCounts.Checked = True
        Me.chkShowVideoTagCategoryCounts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowVideoTagCategoryCounts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowVideoTagCategoryCounts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowVideoTagCategoryCounts.ForeColor = System.Drawing.Color.Black
        Me.chkShowVideoTagCategoryCounts.Location = New System.Drawing.Point(904, 520)
        Me.chkShowVideoTagCategoryCounts.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowVideoTagCategoryCounts.Name = "chkShowVideoTagCategoryCounts"
        Me.chkShowVideoTagCategoryCounts.Size = New System.Drawing.Size(201, 18)
        Me.chkShowVideoTagCategoryCounts.TabIndex = 125
        Me.chkShowVideoTagCategoryCounts.Text = "Show tag category counts (invisible)"
        Me.chkShowVideoTagCategoryCounts.UseVisualStyleBackColor = True
        Me.chkShowVideoTagCategoryCounts.Visible = False
        '
        'chkClipVideoTagCategoryThumbnail
        '
        Me.chkClipVideoTagCategoryThumbnail.AutoSize = True
        Me.chkClipVideoTagCategoryThumbnail.Checked = True
        Me.chkClipVideoTagCategoryThumbnail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClipVideoTagCategoryThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClipVideoTagCategoryThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClipVideoTagCategoryThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkClipVideoTagCategoryThumbnail.Location = New System.Drawing.Point(904, 496)
        Me.chkClipVideoTagCategoryThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkClipVideoTagCategoryThumbnail.Name = "chkClipVideoTagCategoryThumbnail"
        Me.chkClipVideoTagCategoryThumbnail.Size = New System.Drawing.Size(201, 18)
        Me.chkClipVideoTagCategoryThumbnail.TabIndex = 124
        Me.chkClipVideoTagCategoryThumbnail.Text = "Clip tag category thumbnail (invisible)"
        Me.chkClipVideoTagCategoryThumbnail.UseVisualStyleBackColor = True
        Me.chkClipVideoTagCategoryThumbnail.Visible = False
        '
        'chkShowVideoFolderCounts
        '
        Me.chkShowVideoFolderCounts.AutoSize = True
        Me.chkShowVideoFolderCounts.Checked = True
        Me.chkShowVideoFolderCounts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowVideoFolderCounts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowVideoFolderCounts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowVideoFolderCounts.ForeColor = System.Drawing.Color.Black
        Me.chkShowVideoFolderCounts.Location = New System.Drawing.Point(952, 392)
        Me.chkShowVideoFolderCounts.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowVideoFolderCounts.Name = "chkShowVideoFolderCounts"
        Me.chkShowVideoFolderCounts.Size = New System.Drawing.Size(168, 18)
        Me.chkShowVideoFolderCounts.TabIndex = 123
        Me.chkShowVideoFolderCounts.Text = "Show folder counts (invisible)"
        Me.chkShowVideoFolderCounts.UseVisualStyleBackColor = True
        Me.chkShowVideoFolderCounts.Visible = False
        '
        'chkShowVideoCategoryCounts
        '
        Me.chkShowVideoCategoryCounts.AutoSize = True
        Me.chkShowVideoCategoryCounts.Checked = True
        Me.chkShowVideoCategoryCounts.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowVideoCategoryCounts.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkShowVideoCategoryCounts.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowVideoCategoryCounts.ForeColor = System.Drawing.Color.Black
        Me.chkShowVideoCategoryCounts.Location = New System.Drawing.Point(960, 352)
        Me.chkShowVideoCategoryCounts.Margin = New System.Windows.Forms.Padding(2)
        Me.chkShowVideoCategoryCounts.Name = "chkShowVideoCategoryCounts"
        Me.chkShowVideoCategoryCounts.Size = New System.Drawing.Size(183, 18)
        Me.chkShowVideoCategoryCounts.TabIndex = 122
        Me.chkShowVideoCategoryCounts.Text = "Show category counts (invisible)"
        Me.chkShowVideoCategoryCounts.UseVisualStyleBackColor = True
        Me.chkShowVideoCategoryCounts.Visible = False
        '
        'chkHoverPreviewTimeStamp
        '
        Me.chkHoverPreviewTimeStamp.AutoSize = True
        Me.chkHoverPreviewTimeStamp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkHoverPreviewTimeStamp.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkHoverPreviewTimeStamp.ForeColor = System.Drawing.Color.Black
        Me.chkHoverPreviewTimeStamp.Location = New System.Drawing.Point(592, 376)
        Me.chkHoverPreviewTimeStamp.Margin = New System.Windows.Forms.Padding(2)
        Me.chkHoverPreviewTimeStamp.Name = "chkHoverPreviewTimeStamp"
        Me.chkHoverPreviewTimeStamp.Size = New System.Drawing.Size(155, 18)
        Me.chkHoverPreviewTimeStamp.TabIndex = 117
        Me.chkHoverPreviewTimeStamp.Text = "Overlay preview timestamp"
        Me.chkHoverPreviewTimeStamp.UseVisualStyleBackColor = True
        Me.chkHoverPreviewTimeStamp.Visible = False
        '
        'chkClipVideoFolderThumbnail
        '
        Me.chkClipVideoFolderThumbnail.AutoSize = True
        Me.chkClipVideoFolderThumbnail.Checked = True
        Me.chkClipVideoFolderThumbnail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClipVideoFolderThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClipVideoFolderThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClipVideoFolderThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkClipVideoFolderThumbnail.Location = New System.Drawing.Point(944, 432)
        Me.chkClipVideoFolderThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkClipVideoFolderThumbnail.Name = "chkClipVideoFolderThumbnail"
        Me.chkClipVideoFolderThumbnail.Size = New System.Drawing.Size(168, 18)
        Me.chkClipVideoFolderThumbnail.TabIndex = 120
        Me.chkClipVideoFolderThumbnail.Text = "Clip folder thumbnail (invisible)"
        Me.chkClipVideoFolderThumbnail.UseVisualStyleBackColor = True
        Me.chkClipVideoFolderThumbnail.Visible = False
        '
        'chkClipVideoCategoryThumbnail
        '
        Me.chkClipVideoCategoryThumbnail.AutoSize = True
        Me.chkClipVideoCategoryThumbnail.Checked = True
        Me.chkClipVideoCategoryThumbnail.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkClipVideoCategoryThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkClipVideoCategoryThumbnail.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkClipVideoCategoryThumbnail.ForeColor = System.Drawing.Color.Black
        Me.chkClipVideoCategoryThumbnail.Location = New System.Drawing.Point(592, 152)
        Me.chkClipVideoCategoryThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.chkClipVideoCategoryThumbnail.Name = "chkClipVideoCategoryThumbnail"
        Me.chkClipVideoCategoryThumbnail.Size = New System.Drawing.Size(183, 18)
        Me.chkClipVideoCategoryThumbnail.TabIndex = 119
        Me.chkClipVideoCategoryThumbnail.Text = "Clip category thumbnail (invisible)"
        Me.chkClipVideoCategoryThumbnail.UseVisualStyleBackColor = True
        Me.chkClipVideoCategoryThumbnail.Visible = False
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.chkBackgroundGenerateVideoPreviewHighQuality)
        Me.GroupBox22.Controls.Add(Me.chkBackgroundGenerateVideoPreviewGif)
        Me.GroupBox22.Controls.Add(Me.cmboHoverPreviewThumbnailsVideoDuration)
        Me.GroupBox22.Controls.Add(Me.Label96)
        Me.GroupBox22.Controls.Add(Me.rbThumbnailHoverPreview2)
        Me.GroupBox22.Controls.Add(Me.rbThumbnailHoverPreview1)
        Me.GroupBox22.Controls.Add(Me.rbThumbnailHoverPreview0)
        Me.GroupBox22.Controls.Add(Me.Label71)
        Me.GroupBox22.Controls.Add(Me.chkHoverThumbnailsDelay)
        Me.GroupBox22.Controls.Add(Me.cmboHoverPreviewSpeed)
        Me.GroupBox22.Controls.Add(Me.Label59)
        Me.GroupBox22.Controls.Add(Me.cmboHoverPreviewThumbnails)
        Me.GroupBox22.Controls.Add(Me.Label53)
        Me.GroupBox22.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox22.ForeColor = System.Drawing.Color.Black
        Me.GroupBox22.Location = New System.Drawing.Point(40, 240)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(552, 272)
        Me.GroupBox22.TabIndex = 108
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Hover preview"
        '
        'cmboHoverPreviewThumbnailsVideoDuration
        '
        Me.cmboHoverPreviewThumbnailsVideoDuration.BackColor = System.Drawing.Color.White
        Me.cmboHoverPreviewThumbnailsVideoDuration.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboHoverPreviewThumbnailsVideoDuration.ForeColor = System.Drawing.Color.Black
        Me.cmboHoverPreviewThumbnailsVideoDuration.FormattingEnabled = True
        Me.cmboHoverPreviewThumbnailsVideoDuration.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cmboHoverPreviewThumbnailsVideoDuration.Location = New System.Drawing.Point(139, 160)
        Me.cmboHoverPreviewThumbnailsVideoDuration.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboHoverPreviewThumbnailsVideoDuration.Name = "cmboHoverPreviewThumbnailsVideoDuration"
        Me.cmboHoverPreviewThumbnailsVideoDuration.Size = New System.Drawing.Size(96, 23)
        Me.cmboHoverPreviewThumbnailsVideoDuration.TabIndex = 124
        Me.cmboHoverPreviewThumbnailsVideoDuration.Text = "3"
        '
        'Label96
        '
        Me.Label96.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label96.ForeColor = System.Drawing.Color.Black
        Me.Label96.Location = New System.Drawing.Point(27, 160)
        Me.Label96.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(104, 19)
        Me.Label96.TabIndex = 123
        Me.Label96.Text = "Duration (secs)"
        Me.Label96.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rbThumbnailHoverPreview2
        '
        Me.rbThumbnailHoverPreview2.AutoSize = True
        Me.rbThumbnailHoverPreview2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbThumbnailHoverPreview2.Location = New System.Drawing.Point(32, 134)
        Me.rbThumbnailHoverPreview2.Name = "rbThumbnailHoverPreview2"
        Me.rbThumbnailHoverPreview2.Size = New System.Drawing.Size(56, 19)
        Me.rbThumbnailHoverPreview2.TabIndex = 122
        Me.rbThumbnailHoverPreview2.Tag = "2"
        Me.rbThumbnailHoverPreview2.Text = "Video"
        Me.rbThumbnailHoverPreview2.UseVisualStyleBackColor = True
        '
        'rbThumbnailHoverPreview1
        '
        Me.rbThumbnailHoverPreview1.AutoSize = True
        Me.rbThumbnailHoverPreview1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbThumbnailHoverPreview1.Location = New System.Drawing.Point(32, 67)
        Me.rbThumbnailHoverPreview1.Name = "rbThumbnailHoverPreview1"
        Me.rbThumbnailHoverPreview1.Size = New System.Drawing.Size(120, 19)
        Me.rbThumbnailHoverPreview1.TabIndex = 121
        Me.rbThumbnailHoverPreview1.Tag = "1"
        Me.rbThumbnailHoverPreview1.Text = "Image slideshow"
        Me.rbThumbnailHoverPreview1.UseVisualStyleBackColor = True
        '
        'rbThumbnailHoverPreview0
        '
        Me.rbThumbnailHoverPreview0.AutoSize = True
        Me.rbThumbnailHoverPreview0.Checked = True
        Me.rbThumbnailHoverPreview0.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbThumbnailHoverPreview0.Location = New System.Drawing.Point(32, 24)
        Me.rbThumbnailHoverPreview0.Name = "rbThumbnailHoverPreview0"
        Me.rbThumbnailHoverPreview0.Size = New System.Drawing.Size(40, 19)
        Me.rbThumbnailHoverPreview0.TabIndex = 120
        Me.rbThumbnailHoverPreview0.TabStop = True
        Me.rbThumbnailHoverPreview0.Tag = "0"
        Me.rbThumbnailHoverPreview0.Text = "Off"
        Me.rbThumbnailHoverPreview0.UseVisualStyleBackColor = True
        '
        'Label71
        '
        Me.Label71.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label71.ForeColor = System.Drawing.Color.Black
        Me.Label71.Location = New System.Drawing.Point(136, 320)
        Me.Label71.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(352, 19)
        Me.Label71.TabIndex = 119
        Me.Label71.Text = "(video scenes will be used if they exist)"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label71.Visible = False
        '
        'cmboHoverPreviewSpeed
        '
        Me.cmboHoverPreviewSpeed.BackColor = System.Drawing.Color.White
        Me.cmboHoverPreviewSpeed.DropDownWidth = 250
        Me.cmboHoverPreviewSpeed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboHoverPreviewSpeed.ForeColor = System.Drawing.Color.Black
        Me.cmboHoverPreviewSpeed.FormattingEnabled = True
        Me.cmboHoverPreviewSpeed.Items.AddRange(New Object() {"Slow", "Medium", "Fast"})
        Me.cmboHoverPreviewSpeed.Location = New System.Drawing.Point(311, 93)
        Me.cmboHoverPreviewSpeed.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboHoverPreviewSpeed.Name = "cmboHoverPreviewSpeed"
        Me.cmboHoverPreviewSpeed.Size = New System.Drawing.Size(96, 23)
        Me.cmboHoverPreviewSpeed.TabIndex = 116
        Me.cmboHoverPreviewSpeed.Text = "Medium"
        '
        'Label59
        '
        Me.Label59.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Black
        Me.Label59.Location = New System.Drawing.Point(252, 93)
        Me.Label59.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(50, 19)
        Me.Label59.TabIndex = 115
        Me.Label59.Text = "Speed"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboHoverPreviewThumbnails
        '
        Me.cmboHoverPreviewThumbnails.BackColor = System.Drawing.Color.White
        Me.cmboHoverPreviewThumbnails.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboHoverPreviewThumbnails.ForeColor = System.Drawing.Color.Black
        Me.cmboHoverPreviewThumbnails.FormattingEnabled = True
        Me.cmboHoverPreviewThumbnails.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "15", "20"})
        Me.cmboHoverPreviewThumbnails.Location = New System.Drawing.Point(139, 93)
        Me.cmboHoverPreviewThumbnails.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboHoverPreviewThumbnails.Name = "cmboHoverPreviewThumbnails"
        Me.cmboHoverPreviewThumbnails.Size = New System.Drawing.Size(96, 23)
        Me.cmboHoverPreviewThumbnails.TabIndex = 114
        Me.cmboHoverPreviewThumbnails.Text = "5"
        '
        'Label53
        '
        Me.Label53.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label53.ForeColor = System.Drawing.Color.Black
        Me.Label53.Location = New System.Drawing.Point(59, 93)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(72, 19)
        Me.Label53.TabIndex = 113
        Me.Label53.Text = "# of images"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkVideoPageCaching)
        Me.GroupBox4.Controls.Add(Me.chkVideoThumbnailMaxSize)
        Me.GroupBox4.Controls.Add(Me.chkHighlightVideoNotFound)
        Me.GroupBox4.Controls.Add(Me.chkLoadLastVideoView)
        Me.GroupBox4.Controls.Add(Me.cbImportTitleFromVideos)
        Me.GroupBox4.Controls.Add(Me.chkDisplayVideoTitle)
        Me.GroupBox4.Controls.Add(Me.Label77)
        Me.GroupBox4.Controls.Add(Me.chkHoverMovieListThumbnail)
        Me.GroupBox4.Controls.Add(Me.Label73)
        Me.GroupBox4.Controls.Add(Me.txtRecentlyWatchedDays)
        Me.GroupBox4.Controls.Add(Me.chkVideoBorder)
        Me.GroupBox4.Controls.Add(Me.cmboRefreshPrompt)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.cmboFavRating)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Black
        Me.GroupBox4.Location = New System.Drawing.Point(40, 16)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(2)
        Me.GroupBox4.Size = New System.Drawing.Size(552, 208)
        Me.GroupBox4.TabIndex = 17
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Options"
        '
        'chkVideoPageCaching
        '
        Me.chkVideoPageCaching.AutoSize = True
        Me.chkVideoPageCaching.Checked = True
        Me.chkVideoPageCaching.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVideoPageCaching.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkVideoPageCaching.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVideoPageCaching.ForeColor = System.Drawing.Color.Black
        Me.chkVideoPageCaching.Location = New System.Drawing.Point(296, 127)
        Me.chkVideoPageCaching.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVideoPageCaching.Name = "chkVideoPageCaching"
        Me.chkVideoPageCaching.Size = New System.Drawing.Size(110, 18)
        Me.chkVideoPageCaching.TabIndex = 114
        Me.chkVideoPageCaching.Text = "Use page caching"
        Me.chkVideoPageCaching.UseVisualStyleBackColor = True
        Me.chkVideoPageCaching.Visible = False
        '
        'chkLoadLastVideoView
        '
        Me.chkLoadLastVideoView.AutoSize = True
        Me.chkLoadLastVideoView.Checked = True
        Me.chkLoadLastVideoView.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkLoadLastVideoView.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkLoadLastVideoView.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLoadLastVideoView.ForeColor = System.Drawing.Color.Black
        Me.chkLoadLastVideoView.Location = New System.Drawing.Point(296, 98)
        Me.chkLoadLastVideoView.Margin = New System.Windows.Forms.Padding(2)
        Me.chkLoadLastVideoView.Name = "chkLoadLastVideoView"
        Me.chkLoadLastVideoView.Size = New System.Drawing.Size(183, 18)
        Me.chkLoadLastVideoView.TabIndex = 109
        Me.chkLoadLastVideoView.Text = "Always load last view on startup"
        Me.chkLoadLastVideoView.UseVisualStyleBackColor = True
        '
        'cbImportTitleFromVideos
        '
        Me.cbImportTitleFromVideos.AlwaysShowDropdownMenu = False
        Me.cbImportTitleFromVideos.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbImportTitleFromVideos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbImportTitleFromVideos.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbImportTitleFromVideos.ForeColor = System.Drawing.Color.Black
        Me.cbImportTitleFromVideos.Image = My.Resources.Resources.ezfp_command_import
        Me.cbImportTitleFromVideos.LeftPadding = 0
        Me.cbImportTitleFromVideos.Location = New System.Drawing.Point(216, 120)
        Me.cbImportTitleFromVideos.Margin = New System.Windows.Forms.Padding(2)
        Me.cbImportTitleFromVideos.Name = "cbImportTitleFromVideos"
        Me.cbImportTitleFromVideos.ShowDropdownArrow = False
        Me.cbImportTitleFromVideos.Size = New System.Drawing.Size(32, 24)
        Me.cbImportTitleFromVideos.TabIndex = 104
        Me.cbImportTitleFromVideos.TabStop = False
        Me.cbImportTitleFromVideos.Tag = "Import title from video metadata for all videos"
        Me.cbImportTitleFromVideos.UseCustomColors = False
        Me.cbImportTitleFromVideos.UseCustomFont = False
        Me.cbImportTitleFromVideos.UseCustomTooltip = True
        Me.cbImportTitleFromVideos.UseVisualStyleBackColor = True
        '
        'Label77
        '
        Me.Label77.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label77.ForeColor = System.Drawing.Color.Black
        Me.Label77.Location = New System.Drawing.Point(560, 168)
        Me.Label77.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(114, 19)
        Me.Label77.TabIndex = 70
        Me.Label77.Text = "Display size %"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label77.Visible = False
        '
        'Label73
        '
        Me.Label73.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label73.ForeColor = System.Drawing.Color.Black
        Me.Label73.Location = New System.Drawing.Point(29, 60)
        Me.Label73.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(96, 19)
        Me.Label73.TabIndex = 67
        Me.Label73.Text = "Recently watched"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkVideoBorder
        '
        Me.chkVideoBorder.AutoSize = True
        Me.chkVideoBorder.Checked = True
        Me.chkVideoBorder.CheckState = System.Windows.Forms.CheckState.Checked
    End Sub

End Class
