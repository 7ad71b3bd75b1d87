<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEZFPEditSettings
    Inherits EZFPManagedContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEZFPEditSettings))
        Me.lstPlaylists = New System.Windows.Forms.ListBox()
        Me.lstSlideshows = New System.Windows.Forms.ListBox()
        Me.lstSearches = New System.Windows.Forms.ListBox()
        Me.pnlMainBack = New System.Windows.Forms.Panel()
        Me.pnlMenuSettings = New System.Windows.Forms.Panel()
        Me.pnlEditSettingsFill = New System.Windows.Forms.Panel()
        Me.lstDescriptionHighlight = New System.Windows.Forms.ListBox()
        Me.lstQuickAccessImageFolders = New System.Windows.Forms.ListBox()
        Me.pnlEditSettingsRight = New System.Windows.Forms.Panel()
        Me.pnlReset = New System.Windows.Forms.Panel()
        Me.cbReset = New MyMediaViewer.EZFP_Button()
        Me.cbDelete = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.cbRename = New MyMediaViewer.EZFP_Button()
        Me.pnlAdd = New System.Windows.Forms.Panel()
        Me.cbAdd = New MyMediaViewer.EZFP_Button()
        Me.pnlAddTagImage = New System.Windows.Forms.Panel()
        Me.picTagImage = New System.Windows.Forms.PictureBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblTagValue = New System.Windows.Forms.Label()
        Me.lblTagCategory = New System.Windows.Forms.Label()
        Me.cbSelectTagImage = New MyMediaViewer.EZFP_Button()
        Me.pnlCustomVideoSettings = New System.Windows.Forms.Panel()
        Me.txtOrigPath = New System.Windows.Forms.TextBox()
        Me.cbChooseMediaPlayerPath = New MyMediaViewer.EZFP_Button()
        Me.txtHotkey = New MyMediaViewer.EZFP_HotKey()
        Me.cmboNewInstance = New System.Windows.Forms.ComboBox()
        Me.txtVideoClips = New System.Windows.Forms.TextBox()
        Me.txtCommandLine = New System.Windows.Forms.TextBox()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.txtMediaPlayerName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlQuickSearchSettings = New System.Windows.Forms.Panel()
        Me.cmboEZFPQuickSearchOption = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SelectTagImageDialog = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlMainBack.SuspendLayout()
        Me.pnlMenuSettings.SuspendLayout()
        Me.pnlEditSettingsFill.SuspendLayout()
        Me.pnlEditSettingsRight.SuspendLayout()
        Me.pnlReset.SuspendLayout()
        Me.pnlAdd.SuspendLayout()
        Me.pnlAddTagImage.SuspendLayout()
        CType(Me.picTagImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.pnlCustomVideoSettings.SuspendLayout()
        Me.pnlQuickSearchSettings.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstPlaylists
        '
        Me.lstPlaylists.BackColor = System.Drawing.Color.White
        Me.lstPlaylists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstPlaylists.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPlaylists.ForeColor = System.Drawing.Color.Black
        Me.lstPlaylists.FormattingEnabled = True
        Me.lstPlaylists.ItemHeight = 16
        Me.lstPlaylists.Location = New System.Drawing.Point(10, 10)
        Me.lstPlaylists.Name = "lstPlaylists"
        Me.lstPlaylists.Size = New System.Drawing.Size(204, 276)
        Me.lstPlaylists.TabIndex = 68
        Me.lstPlaylists.Visible = False
        '
        'lstSlideshows
        '
        Me.lstSlideshows.BackColor = System.Drawing.Color.White
        Me.lstSlideshows.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSlideshows.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lstSlideshows.ForeColor = System.Drawing.Color.Black
        Me.lstSlideshows.FormattingEnabled = True
        Me.lstSlideshows.ItemHeight = 16
        Me.lstSlideshows.Location = New System.Drawing.Point(10, 10)
        Me.lstSlideshows.Name = "lstSlideshows"
        Me.lstSlideshows.Size = New System.Drawing.Size(204, 276)
        Me.lstSlideshows.TabIndex = 72
        Me.lstSlideshows.Visible = False
        '
        'lstSearches
        '
        Me.lstSearches.BackColor = System.Drawing.Color.White
        Me.lstSearches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstSearches.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lstSearches.ForeColor = System.Drawing.Color.Black
        Me.lstSearches.FormattingEnabled = True
        Me.lstSearches.ItemHeight = 16
        Me.lstSearches.Location = New System.Drawing.Point(10, 10)
        Me.lstSearches.Name = "lstSearches"
        Me.lstSearches.Size = New System.Drawing.Size(204, 276)
        Me.lstSearches.TabIndex = 73
        Me.lstSearches.Visible = False
        '
        'pnlMainBack
        '
        Me.pnlMainBack.Controls.Add(Me.pnlMenuSettings)
        Me.pnlMainBack.Controls.Add(Me.pnlAddTagImage)
        Me.pnlMainBack.Controls.Add(Me.pnlCustomVideoSettings)
        Me.pnlMainBack.Controls.Add(Me.pnlQuickSearchSettings)
        Me.pnlMainBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMainBack.Location = New System.Drawing.Point(8, 26)
        Me.pnlMainBack.Name = "pnlMainBack"
        Me.pnlMainBack.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.pnlMainBack.Size = New System.Drawing.Size(1136, 663)
        Me.pnlMainBack.TabIndex = 80
        '
        'pnlMenuSettings
        '
        Me.pnlMenuSettings.Controls.Add(Me.pnlEditSettingsFill)
        Me.pnlMenuSettings.Controls.Add(Me.pnlEditSettingsRight)
        Me.pnlMenuSettings.Location = New System.Drawing.Point(48, 16)
        Me.pnlMenuSettings.Name = "pnlMenuSettings"
        Me.pnlMenuSettings.Size = New System.Drawing.Size(368, 296)
        Me.pnlMenuSettings.TabIndex = 80
        Me.pnlMenuSettings.Visible = False
        '
        'pnlEditSettingsFill
        '
        Me.pnlEditSettingsFill.Controls.Add(Me.lstDescriptionHighlight)
        Me.pnlEditSettingsFill.Controls.Add(Me.lstPlaylists)
        Me.pnlEditSettingsFill.Controls.Add(Me.lstSlideshows)
        Me.pnlEditSettingsFill.Controls.Add(Me.lstSearches)
        Me.pnlEditSettingsFill.Controls.Add(Me.lstQuickAccessImageFolders)
        Me.pnlEditSettingsFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEditSettingsFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlEditSettingsFill.Name = "pnlEditSettingsFill"
        Me.pnlEditSettingsFill.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlEditSettingsFill.Size = New System.Drawing.Size(224, 296)
        Me.pnlEditSettingsFill.TabIndex = 81
        '
        'lstDescriptionHighlight
        '
        Me.lstDescriptionHighlight.BackColor = System.Drawing.Color.White
        Me.lstDescriptionHighlight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDescriptionHighlight.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstDescriptionHighlight.ForeColor = System.Drawing.Color.Black
        Me.lstDescriptionHighlight.FormattingEnabled = True
        Me.lstDescriptionHighlight.ItemHeight = 16
        Me.lstDescriptionHighlight.Location = New System.Drawing.Point(10, 10)
        Me.lstDescriptionHighlight.Name = "lstDescriptionHighlight"
        Me.lstDescriptionHighlight.Size = New System.Drawing.Size(204, 276)
        Me.lstDescriptionHighlight.TabIndex = 82
        Me.lstDescriptionHighlight.Visible = False
        '
        'lstQuickAccessImageFolders
        '
        Me.lstQuickAccessImageFolders.BackColor = System.Drawing.Color.White
        Me.lstQuickAccessImageFolders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstQuickAccessImageFolders.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lstQuickAccessImageFolders.ForeColor = System.Drawing.Color.Black
        Me.lstQuickAccessImageFolders.FormattingEnabled = True
        Me.lstQuickAccessImageFolders.ItemHeight = 16
        Me.lstQuickAccessImageFolders.Location = New System.Drawing.Point(10, 10)
        Me.lstQuickAccessImageFolders.Name = "lstQuickAccessImageFolders"
        Me.lstQuickAccessImageFolders.Size = New System.Drawing.Size(204, 276)
        Me.lstQuickAccessImageFolders.TabIndex = 81
        Me.lstQuickAccessImageFolders.Visible = False
        '
        'pnlEditSettingsRight
        '
        Me.pnlEditSettingsRight.Controls.Add(Me.pnlReset)
        Me.pnlEditSettingsRight.Controls.Add(Me.cbDelete)
        Me.pnlEditSettingsRight.Controls.Add(Me.pnlSpacer1)
        Me.pnlEditSettingsRight.Controls.Add(Me.cbRename)
        Me.pnlEditSettingsRight.Controls.Add(Me.pnlAdd)
        Me.pnlEditSettingsRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlEditSettingsRight.Location = New System.Drawing.Point(224, 0)
        Me.pnlEditSettingsRight.Name = "pnlEditSettingsRight"
        Me.pnlEditSettingsRight.Padding = New System.Windows.Forms.Padding(15, 10, 15, 0)
        Me.pnlEditSettingsRight.Size = New System.Drawing.Size(144, 296)
        Me.pnlEditSettingsRight.TabIndex = 80
        '
        'pnlReset
        '
        Me.pnlReset.Controls.Add(Me.cbReset)
        Me.pnlReset.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlReset.Location = New System.Drawing.Point(15, 156)
        Me.pnlReset.Name = "pnlReset"
        Me.pnlReset.Size = New System.Drawing.Size(114, 57)
        Me.pnlReset.TabIndex = 74
        Me.pnlReset.Visible = False
        '
        'cbReset
        '
        Me.cbReset.AlwaysShowDropdownMenu = False
        Me.cbReset.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbReset.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cbReset.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbReset.LeftPadding = 0
        Me.cbReset.Location = New System.Drawing.Point(0, 25)
        Me.cbReset.Name = "cbReset"
        Me.cbReset.ShowDropdownArrow = False
        Me.cbReset.Size = New System.Drawing.Size(114, 32)
        Me.cbReset.TabIndex = 72
        Me.cbReset.TabStop = False
        Me.cbReset.Text = "Reset"
        Me.ToolTip1.SetToolTip(Me.cbReset, "reset back to default")
        Me.cbReset.UseCustomColors = True
        Me.cbReset.UseCustomFont = False
        Me.cbReset.UseCustomTooltip = True
        Me.cbReset.UseVisualStyleBackColor = True
        '
        'cbDelete
        '
        Me.cbDelete.AlwaysShowDropdownMenu = False
        Me.cbDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDelete.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDelete.LeftPadding = 0
        Me.cbDelete.Location = New System.Drawing.Point(15, 124)
        Me.cbDelete.Name = "cbDelete"
        Me.cbDelete.ShowDropdownArrow = False
        Me.cbDelete.Size = New System.Drawing.Size(114, 32)
        Me.cbDelete.TabIndex = 69
        Me.cbDelete.TabStop = False
        Me.cbDelete.Text = "Delete"
        Me.cbDelete.UseCustomColors = True
        Me.cbDelete.UseCustomFont = False
        Me.cbDelete.UseCustomTooltip = True
        Me.cbDelete.UseVisualStyleBackColor = True
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpacer1.Location = New System.Drawing.Point(15, 99)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(114, 25)
        Me.pnlSpacer1.TabIndex = 71
        '
        'cbRename
        '
        Me.cbRename.AlwaysShowDropdownMenu = False
        Me.cbRename.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRename.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbRename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRename.LeftPadding = 0
        Me.cbRename.Location = New System.Drawing.Point(15, 67)
        Me.cbRename.Name = "cbRename"
        Me.cbRename.ShowDropdownArrow = False
        Me.cbRename.Size = New System.Drawing.Size(114, 32)
        Me.cbRename.TabIndex = 70
        Me.cbRename.TabStop = False
        Me.cbRename.Text = "Rename"
        Me.cbRename.UseCustomColors = True
        Me.cbRename.UseCustomFont = False
        Me.cbRename.UseCustomTooltip = True
        Me.cbRename.UseVisualStyleBackColor = True
        '
        'pnlAdd
        '
        Me.pnlAdd.Controls.Add(Me.cbAdd)
        Me.pnlAdd.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAdd.Location = New System.Drawing.Point(15, 10)
        Me.pnlAdd.Name = "pnlAdd"
        Me.pnlAdd.Size = New System.Drawing.Size(114, 57)
        Me.pnlAdd.TabIndex = 73
        Me.pnlAdd.Visible = False
        '
        'cbAdd
        '
        Me.cbAdd.AlwaysShowDropdownMenu = False
        Me.cbAdd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbAdd.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbAdd.LeftPadding = 0
        Me.cbAdd.Location = New System.Drawing.Point(0, 0)
        Me.cbAdd.Name = "cbAdd"
        Me.cbAdd.ShowDropdownArrow = False
        Me.cbAdd.Size = New System.Drawing.Size(114, 32)
        Me.cbAdd.TabIndex = 72
        Me.cbAdd.TabStop = False
        Me.cbAdd.Text = "Add"
        Me.cbAdd.UseCustomColors = True
        Me.cbAdd.UseCustomFont = False
        Me.cbAdd.UseCustomTooltip = True
        Me.cbAdd.UseVisualStyleBackColor = True
        '
        'pnlAddTagImage
        '
        Me.pnlAddTagImage.Controls.Add(Me.picTagImage)
        Me.pnlAddTagImage.Controls.Add(Me.Panel3)
        Me.pnlAddTagImage.Location = New System.Drawing.Point(488, 360)
        Me.pnlAddTagImage.Name = "pnlAddTagImage"
        Me.pnlAddTagImage.Size = New System.Drawing.Size(512, 208)
        Me.pnlAddTagImage.TabIndex = 84
        Me.pnlAddTagImage.Visible = False
        '
        'picTagImage
        '
        Me.picTagImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picTagImage.Location = New System.Drawing.Point(264, 0)
        Me.picTagImage.Name = "picTagImage"
        Me.picTagImage.Size = New System.Drawing.Size(248, 208)
        Me.picTagImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picTagImage.TabIndex = 114
        Me.picTagImage.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.Label8)
        Me.Panel3.Controls.Add(Me.lblTagValue)
        Me.Panel3.Controls.Add(Me.lblTagCategory)
        Me.Panel3.Controls.Add(Me.cbSelectTagImage)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(264, 208)
        Me.Panel3.TabIndex = 116
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 16)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "Tag value:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 8)
        Me.Label8.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(94, 16)
        Me.Label8.TabIndex = 117
        Me.Label8.Text = "Tag category:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTagValue
        '
        Me.lblTagValue.AutoSize = True
        Me.lblTagValue.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagValue.Location = New System.Drawing.Point(112, 40)
        Me.lblTagValue.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagValue.Name = "lblTagValue"
        Me.lblTagValue.Size = New System.Drawing.Size(73, 16)
        Me.lblTagValue.TabIndex = 112
        Me.lblTagValue.Text = "Tag value:"
        Me.lblTagValue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTagCategory
        '
        Me.lblTagCategory.AutoSize = True
        Me.lblTagCategory.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagCategory.Location = New System.Drawing.Point(112, 8)
        Me.lblTagCategory.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblTagCategory.Name = "lblTagCategory"
        Me.lblTagCategory.Size = New System.Drawing.Size(94, 16)
        Me.lblTagCategory.TabIndex = 115
        Me.lblTagCategory.Text = "Tag category:"
        Me.lblTagCategory.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSelectTagImage
        '
        Me.cbSelectTagImage.AlwaysShowDropdownMenu = False
        Me.cbSelectTagImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectTagImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectTagImage.LeftPadding = 0
        Me.cbSelectTagImage.Location = New System.Drawing.Point(8, 72)
        Me.cbSelectTagImage.Name = "cbSelectTagImage"
        Me.cbSelectTagImage.ShowDropdownArrow = False
        Me.cbSelectTagImage.Size = New System.Drawing.Size(104, 32)
        Me.cbSelectTagImage.TabIndex = 113
        Me.cbSelectTagImage.TabStop = False
        Me.cbSelectTagImage.Text = "Select image..."
        Me.cbSelectTagImage.UseCustomColors = True
        Me.cbSelectTagImage.UseCustomFont = False
        Me.cbSelectTagImage.UseCustomTooltip = True
        Me.cbSelectTagImage.UseVisualStyleBackColor = True
        '
        'pnlCustomVideoSettings
        '
        Me.pnlCustomVideoSettings.Controls.Add(Me.txtOrigPath)
        Me.pnlCustomVideoSettings.Controls.Add(Me.cbChooseMediaPlayerPath)
        Me.pnlCustomVideoSettings.Controls.Add(Me.txtHotkey)
        Me.pnlCustomVideoSettings.Controls.Add(Me.cmboNewInstance)
        Me.pnlCustomVideoSettings.Controls.Add(Me.txtVideoClips)
        Me.pnlCustomVideoSettings.Controls.Add(Me.txtCommandLine)
        Me.pnlCustomVideoSettings.Controls.Add(Me.txtPath)
        Me.pnlCustomVideoSettings.Controls.Add(Me.txtMediaPlayerName)
        Me.pnlCustomVideoSettings.Controls.Add(Me.Label7)
        Me.pnlCustomVideoSettings.Controls.Add(Me.Label6)
        Me.pnlCustomVideoSettings.Controls.Add(Me.Label5)
        Me.pnlCustomVideoSettings.Controls.Add(Me.Label4)
        Me.pnlCustomVideoSettings.Controls.Add(Me.Label3)
        Me.pnlCustomVideoSettings.Controls.Add(Me.Label2)
        Me.pnlCustomVideoSettings.Location = New System.Drawing.Point(464, 80)
        Me.pnlCustomVideoSettings.Name = "pnlCustomVideoSettings"
        Me.pnlCustomVideoSettings.Size = New System.Drawing.Size(448, 224)
        Me.pnlCustomVideoSettings.TabIndex = 82
        '
        'txtOrigPath
        '
        Me.txtOrigPath.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrigPath.Location = New System.Drawing.Point(64, 200)
        Me.txtOrigPath.Name = "txtOrigPath"
        Me.txtOrigPath.Size = New System.Drawing.Size(240, 20)
        Me.txtOrigPath.TabIndex = 124
        Me.txtOrigPath.Visible = False
        '
        'cbChooseMediaPlayerPath
        '
        Me.cbChooseMediaPlayerPath.AlwaysShowDropdownMenu = False
        Me.cbChooseMediaPlayerPath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbChooseMediaPlayerPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbChooseMediaPlayerPath.LeftPadding = 0
        Me.cbChooseMediaPlayerPath.Location = New System.Drawing.Point(392, 48)
        Me.cbChooseMediaPlayerPath.Name = "cbChooseMediaPlayerPath"
        Me.cbChooseMediaPlayerPath.ShowDropdownArrow = False
        Me.cbChooseMediaPlayerPath.Size = New System.Drawing.Size(24, 20)
        Me.cbChooseMediaPlayerPath.TabIndex = 123
        Me.cbChooseMediaPlayerPath.TabStop = False
        Me.cbChooseMediaPlayerPath.Text = "..."
        Me.cbChooseMediaPlayerPath.UseCustomColors = False
        Me.cbChooseMediaPlayerPath.UseCustomFont = False
        Me.cbChooseMediaPlayerPath.UseCustomTooltip = True
        Me.cbChooseMediaPlayerPath.UseVisualStyleBackColor = True
        '
        'txtHotkey
        '
        Me.txtHotkey.BackColor = System.Drawing.Color.White
        Me.txtHotkey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.txtHotkey.HotKeyName = "mediaplayerhotkey"
        Me.txtHotkey.Location = New System.Drawing.Point(144, 176)
        Me.txtHotkey.Name = "txtHotkey"
        Me.txtHotkey.Size = New System.Drawing.Size(272, 20)
        Me.txtHotkey.TabIndex = 122
        Me.txtHotkey.Text = "set hotkey"
        Me.ToolTip1.SetToolTip(Me.txtHotkey, "Enter a hotkey for opening a video with this media player")
        '
        'cmboNewInstance
        '
        Me.cmboNewInstance.BackColor = System.Drawing.Color.White
        Me.cmboNewInstance.DropDownWidth = 250
        Me.cmboNewInstance.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboNewInstance.ForeColor = System.Drawing.Color.Black
        Me.cmboNewInstance.FormattingEnabled = True
        Me.cmboNewInstance.Items.AddRange(New Object() {"Always", "Clips", "Never"})
        Me.cmboNewInstance.Location = New System.Drawing.Point(144, 144)
        Me.cmboNewInstance.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboNewInstance.Name = "cmboNewInstance"
        Me.cmboNewInstance.Size = New System.Drawing.Size(272, 23)
        Me.cmboNewInstance.TabIndex = 121
        Me.ToolTip1.SetToolTip(Me.cmboNewInstance, resources.GetString("cmboNewInstance.ToolTip"))
        '
        'txtVideoClips
        '
        Me.txtVideoClips.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVideoClips.Location = New System.Drawing.Point(144, 112)
        Me.txtVideoClips.Name = "txtVideoClips"
        Me.txtVideoClips.Size = New System.Drawing.Size(272, 20)
        Me.txtVideoClips.TabIndex = 120
        Me.ToolTip1.SetToolTip(Me.txtVideoClips, resources.GetString("txtVideoClips.ToolTip"))
        '
        'txtCommandLine
        '
        Me.txtCommandLine.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCommandLine.Location = New System.Drawing.Point(144, 80)
        Me.txtCommandLine.Name = "txtCommandLine"
        Me.txtCommandLine.Size = New System.Drawing.Size(272, 20)
        Me.txtCommandLine.TabIndex = 119
        Me.ToolTip1.SetToolTip(Me.txtCommandLine, "Enter command line parameters to pass to the media player")
        '
        'txtPath
        '
        Me.txtPath.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPath.Location = New System.Drawing.Point(144, 48)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(240, 20)
        Me.txtPath.TabIndex = 118
        '
        'txtMediaPlayerName
        '
        Me.txtMediaPlayerName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMediaPlayerName.Location = New System.Drawing.Point(144, 16)
        Me.txtMediaPlayerName.Name = "txtMediaPlayerName"
        Me.txtMediaPlayerName.Size = New System.Drawing.Size(272, 20)
        Me.txtMediaPlayerName.TabIndex = 117
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 176)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(117, 19)
        Me.Label7.TabIndex = 116
        Me.Label7.Text = "Hotkey"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(8, 144)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(117, 19)
        Me.Label6.TabIndex = 115
        Me.Label6.Text = "New instance"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(8, 112)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 19)
        Me.Label5.TabIndex = 114
        Me.Label5.Text = "Video clips"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 80)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 19)
        Me.Label4.TabIndex = 113
        Me.Label4.Text = "Command line"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(117, 19)
        Me.Label3.TabIndex = 112
        Me.Label3.Text = "Path"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(117, 19)
        Me.Label2.TabIndex = 111
        Me.Label2.Text = "Media player name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlQuickSearchSettings
        '
        Me.pnlQuickSearchSettings.Controls.Add(Me.cmboEZFPQuickSearchOption)
        Me.pnlQuickSearchSettings.Controls.Add(Me.Label18)
        Me.pnlQuickSearchSettings.Location = New System.Drawing.Point(536, 584)
        Me.pnlQuickSearchSettings.Name = "pnlQuickSearchSettings"
        Me.pnlQuickSearchSettings.Size = New System.Drawing.Size(328, 64)
        Me.pnlQuickSearchSettings.TabIndex = 81
        Me.pnlQuickSearchSettings.Visible = False
        '
        'cmboEZFPQuickSearchOption
        '
        Me.cmboEZFPQuickSearchOption.BackColor = System.Drawing.Color.White
        Me.cmboEZFPQuickSearchOption.DropDownWidth = 250
        Me.cmboEZFPQuickSearchOption.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboEZFPQuickSearchOption.ForeColor = System.Drawing.Color.Black
        Me.cmboEZFPQuickSearchOption.FormattingEnabled = True
        Me.cmboEZFPQuickSearchOption.Items.AddRange(New Object() {"Filename, path and tags", "Filename and tags", "Filename and path", "Path and tags", "Filename", "Path", "Tags"})
        Me.cmboEZFPQuickSearchOption.Location = New System.Drawing.Point(112, 8)
        Me.cmboEZFPQuickSearchOption.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboEZFPQuickSearchOption.Name = "cmboEZFPQuickSearchOption"
        Me.cmboEZFPQuickSearchOption.Size = New System.Drawing.Size(168, 23)
        Me.cmboEZFPQuickSearchOption.TabIndex = 112
        Me.cmboEZFPQuickSearchOption.Text = "Filename and tags"
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(6, 8)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(98, 19)
        Me.Label18.TabIndex = 108
        Me.Label18.Text = "Search"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ToolTip1.InitialDelay = 1
        Me.ToolTip1.ReshowDelay = 20
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'SelectTagImageDialog
        '
        Me.SelectTagImageDialog.Filter = "All Images|*.BMP;*.DIB;*.RLE;*.JPG;*.JPEG;*.JPE;*.JFIF;*.GIF;*.TIF;*.TIFF;*.PNG"
        Me.SelectTagImageDialog.InitialDirectory = "c:\"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(1080, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(56, 48)
        Me.Panel2.TabIndex = 72
        '
        'cbClose
        '
        Me.cbClose.AlwaysShowDropdownMenu = False
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.Image = My.Resources.Resources.ezfp_command_close
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(4, 11)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.ShowDropdownArrow = False
        Me.cbClose.Size = New System.Drawing.Size(40, 28)
        Me.cbClose.TabIndex = 71
        Me.cbClose.TabStop = False
        Me.cbClose.UseCustomColors = True
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = True
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'pnlBottom
        '
        Me.pnlBottom.Controls.Add(Me.Panel2)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(8, 689)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1136, 48)
        Me.pnlBottom.TabIndex = 83
        '
        'frmEZFPEditSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1152, 745)
        Me.Controls.Add(Me.pnlMainBack)
        Me.Controls.Add(Me.pnlBottom)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmEZFPEditSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmEZFPEditSettings"
        Me.Controls.SetChildIndex(Me.pnlBottom, 0)
        Me.Controls.SetChildIndex(Me.pnlMainBack, 0)
        Me.pnlMainBack.ResumeLayout(False)
        Me.pnlMenuSettings.ResumeLayout(False)
        Me.pnlEditSettingsFill.ResumeLayout(False)
        Me.pnlEditSettingsRight.ResumeLayout(False)
        Me.pnlReset.ResumeLayout(False)
        Me.pnlAdd.ResumeLayout(False)
        Me.pnlAddTagImage.ResumeLayout(False)
        Me.pnlAddTagImage.PerformLayout()
        CType(Me.picTagImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.pnlCustomVideoSettings.ResumeLayout(False)
        Me.pnlCustomVideoSettings.PerformLayout()
        Me.pnlQuickSearchSettings.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lstPlaylists As System.Windows.Forms.ListBox
    Friend WithEvents cbRename As MyMediaViewer.EZFP_Button
    Friend WithEvents cbDelete As MyMediaViewer.EZFP_Button
    Friend WithEvents lstSlideshows As System.Windows.Forms.ListBox
    Friend WithEvents lstSearches As System.Windows.Forms.ListBox
    Friend WithEvents pnlMainBack As System.Windows.Forms.Panel
    Friend WithEvents pnlMenuSettings As System.Windows.Forms.Panel
    Friend WithEvents pnlEditSettingsRight As System.Windows.Forms.Panel
    Friend WithEvents pnlQuickSearchSettings As System.Windows.Forms.Panel
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlCustomVideoSettings As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtMediaPlayerName As System.Windows.Forms.TextBox
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents txtCommandLine As System.Windows.Forms.TextBox
    Friend WithEvents txtVideoClips As System.Windows.Forms.TextBox
    Friend WithEvents cmboNewInstance As System.Windows.Forms.ComboBox
    Friend WithEvents txtHotkey As MyMediaViewer.EZFP_HotKey
    Friend WithEvents cbChooseMediaPlayerPath As MyMediaViewer.EZFP_Button
    Friend WithEvents txtOrigPath As System.Windows.Forms.TextBox
    Friend WithEvents cmboEZFPQuickSearchOption As System.Windows.Forms.ComboBox
    Friend WithEvents pnlAddTagImage As System.Windows.Forms.Panel
    Friend WithEvents lblTagValue As System.Windows.Forms.Label
    Friend WithEvents picTagImage As System.Windows.Forms.PictureBox
    Friend WithEvents cbSelectTagImage As MyMediaViewer.EZFP_Button
    Friend WithEvents lblTagCategory As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents SelectTagImageDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbClose As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lstQuickAccessImageFolders As System.Windows.Forms.ListBox
    Friend WithEvents pnlEditSettingsFill As System.Windows.Forms.Panel
    Friend WithEvents lstDescriptionHighlight As System.Windows.Forms.ListBox
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents cbAdd As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlAdd As System.Windows.Forms.Panel
    Friend WithEvents pnlReset As System.Windows.Forms.Panel
    Friend WithEvents cbReset As MyMediaViewer.EZFP_Button

End Class
