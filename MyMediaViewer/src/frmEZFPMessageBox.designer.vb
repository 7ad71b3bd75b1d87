Partial Class frmEZFPMessageBox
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
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.imgMessageBox = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkCopyMoveFiles = New System.Windows.Forms.CheckBox()
        Me.chkVideoSnapshotsSeqNumbering = New System.Windows.Forms.CheckBox()
        Me.txtVideoSnapshotsPrefix = New System.Windows.Forms.TextBox()
        Me.txtVideoSnapshotsDirectory = New System.Windows.Forms.TextBox()
        Me.chkAlwaysRefreshVideoFolder = New System.Windows.Forms.CheckBox()
        Me.chkNeverPromptToDownloadVideoInfo = New System.Windows.Forms.CheckBox()
        Me.chkAlwaysCheckForUpdates = New System.Windows.Forms.CheckBox()
        Me.pnlBottomButtons = New System.Windows.Forms.Panel()
        Me.pnlRightButtons = New System.Windows.Forms.Panel()
        Me.chkDeleteToRecycleBin = New System.Windows.Forms.CheckBox()
        Me.cbSettings = New EZFP_Button()
        Me.pnlSpacer4 = New System.Windows.Forms.Panel()
        Me.cbEnterRegistration = New EZFP_Button()
        Me.pnlSpacer3 = New System.Windows.Forms.Panel()
        Me.chkAutoSwitchPlayerOnError = New System.Windows.Forms.CheckBox()
        Me.cbPurchaseRegistration = New EZFP_Button()
        Me.cbOption2 = New EZFP_Button()
        Me.pnlSpacer2 = New System.Windows.Forms.Panel()
        Me.cbOption1 = New EZFP_Button()
        Me.cbYes = New EZFP_Button()
        Me.cbOk = New EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.cbCancel = New EZFP_Button()
        Me.cbNo = New EZFP_Button()
        Me.cbShowUpdates = New EZFP_Button()
        Me.nClipPosition = New System.Windows.Forms.NumericUpDown()
        Me.txtInput = New System.Windows.Forms.TextBox()
        Me.txtNoticeMsg = New System.Windows.Forms.TextBox()
        Me.pnlFill = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlAddMediaInfoWebsite = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.txtMediaInfoWebsiteURL = New System.Windows.Forms.TextBox()
        Me.lblWebsiteURL = New System.Windows.Forms.Label()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.txtMediaInfoWebsiteName = New System.Windows.Forms.TextBox()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.lblWebsiteName = New System.Windows.Forms.Label()
        Me.pnlVideoScreenshots = New System.Windows.Forms.Panel()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.txtVideoSnapshotsFormat = New System.Windows.Forms.ComboBox()
        Me.cbVideoSnapshotsDirectory = New EZFP_Button()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.pnlMediaArt = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pbMediaArtPasteImage = New System.Windows.Forms.PictureBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbMediaArtPaste = New EZFP_Button()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.txtMediaArtURL = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.Panel13 = New System.Windows.Forms.Panel()
        Me.txtMediaArtFile = New System.Windows.Forms.TextBox()
        Me.cbMediaArtSelectFile = New EZFP_Button()
        Me.Panel15 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.pnlTopFill = New System.Windows.Forms.Panel()
        Me.pnlMsgBody = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlVersionUpdates = New System.Windows.Forms.Panel()
        Me.wbVersionUpdates = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlInputFields = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.lblNoticeMsg = New System.Windows.Forms.Label()
        Me.pnlAlwaysRefreshVideoFolder = New System.Windows.Forms.Panel()
        Me.txtAutoComplete = New System.Windows.Forms.TextBox()
        Me.cmboSelect = New System.Windows.Forms.ComboBox()
        Me.txtHotKey = New MyMediaViewer.EZFP_HotKey()
        Me.wbMessageText = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlMsgIcon = New System.Windows.Forms.Panel()
        Me.pnlEZFPFeatures = New System.Windows.Forms.Panel()
        Me.WebBrowser1 = New MyMediaViewer.EZFP_Webbrowser()
        Me.tmrRefreshCountdown = New System.Windows.Forms.Timer(Me.components)
        Me.SelectImageDialog = New System.Windows.Forms.OpenFileDialog()
        Me.bgwCaptcha = New System.ComponentModel.BackgroundWorker()
        Me.MediaArtImage_FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MediaArtImage_FromQuickAccessToolStripMenuItem = New EZFP_ToolStripMenuItem()
        Me.popupMediaArtImage = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.tmrSetButtonDefaults = New System.Windows.Forms.Timer(Me.components)
        CType(Me.imgMessageBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottomButtons.SuspendLayout()
        Me.pnlRightButtons.SuspendLayout()
        CType(Me.nClipPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFill.SuspendLayout()
        Me.pnlAddMediaInfoWebsite.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.pnlVideoScreenshots.SuspendLayout()
        Me.pnlMediaArt.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pbMediaArtPasteImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel12.SuspendLayout()
        Me.Panel11.SuspendLayout()
        Me.Panel13.SuspendLayout()
        Me.Panel15.SuspendLayout()
        Me.pnlTopFill.SuspendLayout()
        Me.pnlMsgBody.SuspendLayout()
        Me.pnlVersionUpdates.SuspendLayout()
        Me.pnlInputFields.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlAlwaysRefreshVideoFolder.SuspendLayout()
        Me.pnlMsgIcon.SuspendLayout()
        Me.pnlEZFPFeatures.SuspendLayout()
        Me.popupMediaArtImage.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(0, 25)
        Me.lblMessage.MaximumSize = New System.Drawing.Size(312, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(5, 10, 5, 5)
        Me.lblMessage.Size = New System.Drawing.Size(194, 33)
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "This is the label message"
        '
        'imgMessageBox
        '
        Me.imgMessageBox.Dock = System.Windows.Forms.DockStyle.Top
        Me.imgMessageBox.Location = New System.Drawing.Point(8, 0)
        Me.imgMessageBox.Name = "imgMessageBox"
        Me.imgMessageBox.Size = New System.Drawing.Size(40, 40)
        Me.imgMessageBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgMessageBox.TabIndex = 3
        Me.imgMessageBox.TabStop = False
        '
        'chkCopyMoveFiles
        '
        Me.chkCopyMoveFiles.AutoSize = True
        Me.chkCopyMoveFiles.Checked = True
        Me.chkCopyMoveFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkCopyMoveFiles.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkCopyMoveFiles.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkCopyMoveFiles.Location = New System.Drawing.Point(392, 0)
        Me.chkCopyMoveFiles.Name = "chkCopyMoveFiles"
        Me.chkCopyMoveFiles.Size = New System.Drawing.Size(68, 19)
        Me.chkCopyMoveFiles.TabIndex = 2
        Me.chkCopyMoveFiles.Text = "Copy files"
        Me.ToolTip1.SetToolTip(Me.chkCopyMoveFiles, "Uncheck to move files")
        Me.chkCopyMoveFiles.UseVisualStyleBackColor = True
        Me.chkCopyMoveFiles.Visible = False
        '
        'chkVideoSnapshotsSeqNumbering
        '
        Me.chkVideoSnapshotsSeqNumbering.AutoSize = True
        Me.chkVideoSnapshotsSeqNumbering.Location = New System.Drawing.Point(329, 45)
        Me.chkVideoSnapshotsSeqNumbering.Name = "chkVideoSnapshotsSeqNumbering"
        Me.chkVideoSnapshotsSeqNumbering.Size = New System.Drawing.Size(128, 17)
        Me.chkVideoSnapshotsSeqNumbering.TabIndex = 137
        Me.chkVideoSnapshotsSeqNumbering.Text = "Sequential numbering"
        Me.ToolTip1.SetToolTip(Me.chkVideoSnapshotsSeqNumbering, "Use sequential numbers instead of timestamps for screenshot numbering")
        Me.chkVideoSnapshotsSeqNumbering.UseVisualStyleBackColor = True
        '
        'txtVideoSnapshotsPrefix
        '
        Me.txtVideoSnapshotsPrefix.BackColor = System.Drawing.Color.White
        Me.txtVideoSnapshotsPrefix.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtVideoSnapshotsPrefix.ForeColor = System.Drawing.Color.Black
        Me.txtVideoSnapshotsPrefix.Location = New System.Drawing.Point(88, 42)
        Me.txtVideoSnapshotsPrefix.Margin = New System.Windows.Forms.Padding(2)
        Me.txtVideoSnapshotsPrefix.Name = "txtVideoSnapshotsPrefix"
        Me.txtVideoSnapshotsPrefix.Size = New System.Drawing.Size(232, 21)
        Me.txtVideoSnapshotsPrefix.TabIndex = 135
        Me.txtVideoSnapshotsPrefix.Text = "ezfpsnap-"
        Me.ToolTip1.SetToolTip(Me.txtVideoSnapshotsPrefix, "Video screenshot file prefix")
        '
        'txtVideoSnapshotsDirectory
        '
        Me.txtVideoSnapshotsDirectory.BackColor = System.Drawing.Color.White
        Me.txtVideoSnapshotsDirectory.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.txtVideoSnapshotsDirectory.ForeColor = System.Drawing.Color.Black
        Me.txtVideoSnapshotsDirectory.Location = New System.Drawing.Point(88, 11)
        Me.txtVideoSnapshotsDirectory.Margin = New System.Windows.Forms.Padding(2)
        Me.txtVideoSnapshotsDirectory.Name = "txtVideoSnapshotsDirectory"
        Me.txtVideoSnapshotsDirectory.Size = New System.Drawing.Size(232, 21)
        Me.txtVideoSnapshotsDirectory.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.txtVideoSnapshotsDirectory, "Directory where the video screenshots will be stored")
        '
        'chkAlwaysRefreshVideoFolder
        '
        Me.chkAlwaysRefreshVideoFolder.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAlwaysRefreshVideoFolder.Checked = True
        Me.chkAlwaysRefreshVideoFolder.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysRefreshVideoFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkAlwaysRefreshVideoFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAlwaysRefreshVideoFolder.Location = New System.Drawing.Point(0, 25)
        Me.chkAlwaysRefreshVideoFolder.Name = "chkAlwaysRefreshVideoFolder"
        Me.chkAlwaysRefreshVideoFolder.Size = New System.Drawing.Size(260, 39)
        Me.chkAlwaysRefreshVideoFolder.TabIndex = 73
        Me.chkAlwaysRefreshVideoFolder.Text = "Always search this folder when refreshing videos"
        Me.chkAlwaysRefreshVideoFolder.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTip1.SetToolTip(Me.chkAlwaysRefreshVideoFolder, "Check if you add videos to this folder often." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Uncheck to search this folder just once.")
        Me.chkAlwaysRefreshVideoFolder.UseVisualStyleBackColor = True
        '
        'chkNeverPromptToDownloadVideoInfo
        '
        Me.chkNeverPromptToDownloadVideoInfo.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkNeverPromptToDownloadVideoInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkNeverPromptToDownloadVideoInfo.Location = New System.Drawing.Point(-280, 0)
        Me.chkNeverPromptToDownloadVideoInfo.Name = "chkNeverPromptToDownloadVideoInfo"
        Me.chkNeverPromptToDownloadVideoInfo.Size = New System.Drawing.Size(216, 28)
        Me.chkNeverPromptToDownloadVideoInfo.TabIndex = 77
        Me.chkNeverPromptToDownloadVideoInfo.Text = "Never prompt, always download"
        Me.ToolTip1.SetToolTip(Me.chkNeverPromptToDownloadVideoInfo, "You can toggle this in the Additional Settings")
        Me.chkNeverPromptToDownloadVideoInfo.UseVisualStyleBackColor = True
        Me.chkNeverPromptToDownloadVideoInfo.Visible = False
        '
        'chkAlwaysCheckForUpdates
        '
        Me.chkAlwaysCheckForUpdates.Checked = True
        Me.chkAlwaysCheckForUpdates.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAlwaysCheckForUpdates.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAlwaysCheckForUpdates.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAlwaysCheckForUpdates.Location = New System.Drawing.Point(737, 0)
        Me.chkAlwaysCheckForUpdates.Name = "chkAlwaysCheckForUpdates"
        Me.chkAlwaysCheckForUpdates.Size = New System.Drawing.Size(208, 28)
        Me.chkAlwaysCheckForUpdates.TabIndex = 70
        Me.chkAlwaysCheckForUpdates.Text = "Always check for updates on startup"
        Me.chkAlwaysCheckForUpdates.UseVisualStyleBackColor = True
        Me.chkAlwaysCheckForUpdates.Visible = False
        '
        'pnlBottomButtons
        '
        Me.pnlBottomButtons.Controls.Add(Me.pnlRightButtons)
        Me.pnlBottomButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomButtons.Location = New System.Drawing.Point(0, 580)
        Me.pnlBottomButtons.Name = "pnlBottomButtons"
        Me.pnlBottomButtons.Padding = New System.Windows.Forms.Padding(12, 8, 12, 12)
        Me.pnlBottomButtons.Size = New System.Drawing.Size(1924, 48)
        Me.pnlBottomButtons.TabIndex = 67
        '
        'pnlRightButtons
        '
        Me.pnlRightButtons.Controls.Add(Me.chkNeverPromptToDownloadVideoInfo)
        Me.pnlRightButtons.Controls.Add(Me.chkDeleteToRecycleBin)
        Me.pnlRightButtons.Controls.Add(Me.cbSettings)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer4)
        Me.pnlRightButtons.Controls.Add(Me.cbEnterRegistration)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer3)
        Me.pnlRightButtons.Controls.Add(Me.chkAutoSwitchPlayerOnError)
        Me.pnlRightButtons.Controls.Add(Me.chkAlwaysCheckForUpdates)
        Me.pnlRightButtons.Controls.Add(Me.cbPurchaseRegistration)
        Me.pnlRightButtons.Controls.Add(Me.cbOption2)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer2)
        Me.pnlRightButtons.Controls.Add(Me.cbOption1)
        Me.pnlRightButtons.Controls.Add(Me.cbYes)
        Me.pnlRightButtons.Controls.Add(Me.cbOk)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer1)
        Me.pnlRightButtons.Controls.Add(Me.cbCancel)
        Me.pnlRightButtons.Controls.Add(Me.cbNo)
        Me.pnlRightButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightButtons.Location = New System.Drawing.Point(48, 8)
        Me.pnlRightButtons.Name = "pnlRightButtons"
        Me.pnlRightButtons.Size = New System.Drawing.Size(1864, 28)
        Me.pnlRightButtons.TabIndex = 69
        '
        'chkDeleteToRecycleBin
        '
        Me.chkDeleteToRecycleBin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkDeleteToRecycleBin.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkDeleteToRecycleBin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDeleteToRecycleBin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeleteToRecycleBin.Location = New System.Drawing.Point(-64, 0)
        Me.chkDeleteToRecycleBin.Name = "chkDeleteToRecycleBin"
        Me.chkDeleteToRecycleBin.Size = New System.Drawing.Size(208, 28)
        Me.chkDeleteToRecycleBin.TabIndex = 78
        Me.chkDeleteToRecycleBin.Text = "Move files to the Recycle Bin"
        Me.chkDeleteToRecycleBin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkDeleteToRecycleBin.UseVisualStyleBackColor = True
        Me.chkDeleteToRecycleBin.Visible = False
        '
        'cbSettings
        '
        Me.cbSettings.AlwaysShowDropdownMenu = False
        Me.cbSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSettings.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSettings.Image = My.Resources.Resources.ezfp_command_options
        Me.cbSettings.LeftPadding = 0
        Me.cbSettings.Location = New System.Drawing.Point(144, 0)
        Me.cbSettings.Name = "cbSettings"
        Me.cbSettings.ShowDropdownArrow = False
        Me.cbSettings.Size = New System.Drawing.Size(161, 28)
        Me.cbSettings.TabIndex = 76
        Me.cbSettings.TabStop = False
        Me.cbSettings.Text = "Settings"
        Me.cbSettings.UseCustomColors = True
        Me.cbSettings.UseCustomFont = False
        Me.cbSettings.UseCustomTooltip = True
        Me.cbSettings.UseVisualStyleBackColor = True
        Me.cbSettings.Visible = False
        '
        'pnlSpacer4
        '
        Me.pnlSpacer4.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer4.Location = New System.Drawing.Point(305, 0)
        Me.pnlSpacer4.Name = "pnlSpacer4"
        Me.pnlSpacer4.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer4.TabIndex = 75
        Me.pnlSpacer4.Visible = False
        '
        'cbEnterRegistration
        '
        Me.cbEnterRegistration.AlwaysShowDropdownMenu = False
        Me.cbEnterRegistration.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbEnterRegistration.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbEnterRegistration.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEnterRegistration.LeftPadding = 0
        Me.cbEnterRegistration.Location = New System.Drawing.Point(325, 0)
        Me.cbEnterRegistration.Name = "cbEnterRegistration"
        Me.cbEnterRegistration.ShowDropdownArrow = False
        Me.cbEnterRegistration.Size = New System.Drawing.Size(219, 28)
        Me.cbEnterRegistration.TabIndex = 74
        Me.cbEnterRegistration.TabStop = False
        Me.cbEnterRegistration.Text = "Enter registration key"
        Me.cbEnterRegistration.UseCustomColors = True
        Me.cbEnterRegistration.UseCustomFont = False
        Me.cbEnterRegistration.UseCustomTooltip = True
        Me.cbEnterRegistration.UseVisualStyleBackColor = True
        Me.cbEnterRegistration.Visible = False
        '
        'pnlSpacer3
        '
        Me.pnlSpacer3.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer3.Location = New System.Drawing.Point(544, 0)
        Me.pnlSpacer3.Name = "pnlSpacer3"
        Me.pnlSpacer3.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer3.TabIndex = 73
        Me.pnlSpacer3.Visible = False
        '
        'chkAutoSwitchPlayerOnError
        '
        Me.chkAutoSwitchPlayerOnError.Dock = System.Windows.Forms.DockStyle.Right
        Me.chkAutoSwitchPlayerOnError.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAutoSwitchPlayerOnError.Location = New System.Drawing.Point(564, 0)
        Me.chkAutoSwitchPlayerOnError.Name = "chkAutoSwitchPlayerOnError"
        Me.chkAutoSwitchPlayerOnError.Size = New System.Drawing.Size(173, 28)
        Me.chkAutoSwitchPlayerOnError.TabIndex = 72
        Me.chkAutoSwitchPlayerOnError.Text = "Never ask, always switch"
        Me.chkAutoSwitchPlayerOnError.UseVisualStyleBackColor = True
        Me.chkAutoSwitchPlayerOnError.Visible = False
        '
        'cbPurchaseRegistration
        '
        Me.cbPurchaseRegistration.AlwaysShowDropdownMenu = False
        Me.cbPurchaseRegistration.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbPurchaseRegistration.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbPurchaseRegistration.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPurchaseRegistration.LeftPadding = 0
        Me.cbPurchaseRegistration.Location = New System.Drawing.Point(945, 0)
        Me.cbPurchaseRegistration.Name = "cbPurchaseRegistration"
        Me.cbPurchaseRegistration.ShowDropdownArrow = False
        Me.cbPurchaseRegistration.Size = New System.Drawing.Size(219, 28)
        Me.cbPurchaseRegistration.TabIndex = 68
        Me.cbPurchaseRegistration.TabStop = False
        Me.cbPurchaseRegistration.Text = "Purchase registration key online"
        Me.cbPurchaseRegistration.UseCustomColors = True
        Me.cbPurchaseRegistration.UseCustomFont = False
        Me.cbPurchaseRegistration.UseCustomTooltip = True
        Me.cbPurchaseRegistration.UseVisualStyleBackColor = True
        Me.cbPurchaseRegistration.Visible = False
        '
        'cbOption2
        '
        Me.cbOption2.AlwaysShowDropdownMenu = False
        Me.cbOption2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOption2.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOption2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOption2.LeftPadding = 0
        Me.cbOption2.Location = New System.Drawing.Point(1164, 0)
        Me.cbOption2.Name = "cbOption2"
        Me.cbOption2.ShowDropdownArrow = False
        Me.cbOption2.Size = New System.Drawing.Size(150, 28)
        Me.cbOption2.TabIndex = 69
        Me.cbOption2.TabStop = False
        Me.cbOption2.Text = "Option 2"
        Me.cbOption2.UseCustomColors = True
        Me.cbOption2.UseCustomFont = False
        Me.cbOption2.UseCustomTooltip = True
        Me.cbOption2.UseVisualStyleBackColor = True
        Me.cbOption2.Visible = False
        '
        'pnlSpacer2
        '
        Me.pnlSpacer2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer2.Location = New System.Drawing.Point(1314, 0)
        Me.pnlSpacer2.Name = "pnlSpacer2"
        Me.pnlSpacer2.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer2.TabIndex = 72
        '
        'cbOption1
        '
        Me.cbOption1.AlwaysShowDropdownMenu = False
        Me.cbOption1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOption1.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOption1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOption1.LeftPadding = 0
        Me.cbOption1.Location = New System.Drawing.Point(1334, 0)
        Me.cbOption1.Name = "cbOption1"
        Me.cbOption1.ShowDropdownArrow = False
        Me.cbOption1.Size = New System.Drawing.Size(150, 28)
        Me.cbOption1.TabIndex = 70
        Me.cbOption1.TabStop = False
        Me.cbOption1.Text = "Option 1"
        Me.cbOption1.UseCustomColors = True
        Me.cbOption1.UseCustomFont = False
        Me.cbOption1.UseCustomTooltip = True
        Me.cbOption1.UseVisualStyleBackColor = True
        Me.cbOption1.Visible = False
        '
        'cbYes
        '
        Me.cbYes.AlwaysShowDropdownMenu = False
        Me.cbYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbYes.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbYes.LeftPadding = 0
        Me.cbYes.Location = New System.Drawing.Point(1484, 0)
        Me.cbYes.Name = "cbYes"
        Me.cbYes.ShowDropdownArrow = False
        Me.cbYes.Size = New System.Drawing.Size(90, 28)
        Me.cbYes.TabIndex = 64
        Me.cbYes.TabStop = False
        Me.cbYes.Text = "Yes"
        Me.cbYes.UseCustomColors = True
        Me.cbYes.UseCustomFont = False
        Me.cbYes.UseCustomTooltip = True
        Me.cbYes.UseVisualStyleBackColor = True
        '
        'cbOk
        '
        Me.cbOk.AlwaysShowDropdownMenu = False
        Me.cbOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOk.LeftPadding = 0
        Me.cbOk.Location = New System.Drawing.Point(1574, 0)
        Me.cbOk.Name = "cbOk"
        Me.cbOk.ShowDropdownArrow = False
        Me.cbOk.Size = New System.Drawing.Size(90, 28)
        Me.cbOk.TabIndex = 2
        Me.cbOk.TabStop = False
        Me.cbOk.Text = "Ok"
        Me.cbOk.UseCustomColors = True
        Me.cbOk.UseCustomFont = False
        Me.cbOk.UseCustomTooltip = True
        Me.cbOk.UseVisualStyleBackColor = True
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(1664, 0)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer1.TabIndex = 71
        '
        'cbCancel
        '
        Me.cbCancel.AlwaysShowDropdownMenu = False
        Me.cbCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCancel.LeftPadding = 0
        Me.cbCancel.Location = New System.Drawing.Point(1684, 0)
        Me.cbCancel.Name = "cbCancel"
        Me.cbCancel.ShowDropdownArrow = False
        Me.cbCancel.Size = New System.Drawing.Size(90, 28)
        Me.cbCancel.TabIndex = 66
        Me.cbCancel.TabStop = False
        Me.cbCancel.Text = "Cancel"
        Me.cbCancel.UseCustomColors = True
        Me.cbCancel.UseCustomFont = False
        Me.cbCancel.UseCustomTooltip = True
        Me.cbCancel.UseVisualStyleBackColor = True
        '
        'cbNo
        '
        Me.cbNo.AlwaysShowDropdownMenu = False
        Me.cbNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cbNo.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNo.LeftPadding = 0
        Me.cbNo.Location = New System.Drawing.Point(1774, 0)
        Me.cbNo.Name = "cbNo"
        Me.cbNo.ShowDropdownArrow = False
        Me.cbNo.Size = New System.Drawing.Size(90, 28)
        Me.cbNo.TabIndex = 65
        Me.cbNo.TabStop = False
        Me.cbNo.Text = "No"
        Me.cbNo.UseCustomColors = True
        Me.cbNo.UseCustomFont = False
        Me.cbNo.UseCustomTooltip = True
        Me.cbNo.UseVisualStyleBackColor = True
        '
        'cbShowUpdates
        '
        Me.cbShowUpdates.AlwaysShowDropdownMenu = False
        Me.cbShowUpdates.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbShowUpdates.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbShowUpdates.LeftPadding = 0
        Me.cbShowUpdates.Location = New System.Drawing.Point(56, 488)
        Me.cbShowUpdates.Name = "cbShowUpdates"
        Me.cbShowUpdates.ShowDropdownArrow = False
        Me.cbShowUpdates.Size = New System.Drawing.Size(56, 24)
        Me.cbShowUpdates.TabIndex = 67
        Me.cbShowUpdates.TabStop = False
        Me.cbShowUpdates.Text = "View updates"
        Me.cbShowUpdates.UseCustomColors = True
        Me.cbShowUpdates.UseCustomFont = False
        Me.cbShowUpdates.UseCustomTooltip = True
        Me.cbShowUpdates.UseVisualStyleBackColor = True
        Me.cbShowUpdates.Visible = False
        '
        'nClipPosition
        '
        Me.nClipPosition.Dock = System.Windows.Forms.DockStyle.Top
        Me.nClipPosition.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nClipPosition.Location = New System.Drawing.Point(5, 31)
        Me.nClipPosition.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nClipPosition.Name = "nClipPosition"
        Me.nClipPosition.Size = New System.Drawing.Size(260, 26)
        Me.nClipPosition.TabIndex = 67
        Me.nClipPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.nClipPosition.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nClipPosition.Visible = False
        '
        'txtInput
        '
        Me.txtInput.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtInput.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInput.Location = New System.Drawing.Point(5, 5)
        Me.txtInput.Name = "txtInput"
        Me.txtInput.Size = New System.Drawing.Size(260, 26)
        Me.txtInput.TabIndex = 1
        Me.txtInput.Visible = False
        '
        'txtNoticeMsg
        '
        Me.txtNoticeMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNoticeMsg.Location = New System.Drawing.Point(0, 5)
        Me.txtNoticeMsg.Multiline = True
        Me.txtNoticeMsg.Name = "txtNoticeMsg"
        Me.txtNoticeMsg.ReadOnly = True
        Me.txtNoticeMsg.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtNoticeMsg.Size = New System.Drawing.Size(260, 218)
        Me.txtNoticeMsg.TabIndex = 68
        Me.txtNoticeMsg.Visible = False
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.pnlAddMediaInfoWebsite)
        Me.pnlFill.Controls.Add(Me.pnlVideoScreenshots)
        Me.pnlFill.Controls.Add(Me.pnlMediaArt)
        Me.pnlFill.Controls.Add(Me.pnlTopFill)
        Me.pnlFill.Controls.Add(Me.cbShowUpdates)
        Me.pnlFill.Controls.Add(Me.pnlEZFPFeatures)
        Me.pnlFill.Controls.Add(Me.pnlBottomButtons)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(8, 26)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Size = New System.Drawing.Size(1924, 628)
        Me.pnlFill.TabIndex = 69
        '
        'pnlAddMediaInfoWebsite
        '
        Me.pnlAddMediaInfoWebsite.Controls.Add(Me.Panel7)
        Me.pnlAddMediaInfoWebsite.Controls.Add(Me.Panel8)
        Me.pnlAddMediaInfoWebsite.Location = New System.Drawing.Point(536, 168)
        Me.pnlAddMediaInfoWebsite.Name = "pnlAddMediaInfoWebsite"
        Me.pnlAddMediaInfoWebsite.Padding = New System.Windows.Forms.Padding(5, 5, 7, 5)
        Me.pnlAddMediaInfoWebsite.Size = New System.Drawing.Size(472, 136)
        Me.pnlAddMediaInfoWebsite.TabIndex = 100
        Me.pnlAddMediaInfoWebsite.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.txtMediaInfoWebsiteURL)
        Me.Panel7.Controls.Add(Me.lblWebsiteURL)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(5, 61)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(460, 51)
        Me.Panel7.TabIndex = 1
        '
        'txtMediaInfoWebsiteURL
        '
        Me.txtMediaInfoWebsiteURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMediaInfoWebsiteURL.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMediaInfoWebsiteURL.Location = New System.Drawing.Point(0, 19)
        Me.txtMediaInfoWebsiteURL.Name = "txtMediaInfoWebsiteURL"
        Me.txtMediaInfoWebsiteURL.Size = New System.Drawing.Size(460, 23)
        Me.txtMediaInfoWebsiteURL.TabIndex = 11
        '
        'lblWebsiteURL
        '
        Me.lblWebsiteURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblWebsiteURL.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteURL.Location = New System.Drawing.Point(0, 0)
        Me.lblWebsiteURL.Name = "lblWebsiteURL"
        Me.lblWebsiteURL.Size = New System.Drawing.Size(460, 19)
        Me.lblWebsiteURL.TabIndex = 1
        Me.lblWebsiteURL.Text = "URL"
        '
        'Panel8
        '
        Me.Panel8.Controls.Add(Me.Panel9)
        Me.Panel8.Controls.Add(Me.Panel10)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel8.Location = New System.Drawing.Point(5, 5)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(460, 56)
        Me.Panel8.TabIndex = 2
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.txtMediaInfoWebsiteName)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 19)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(460, 24)
        Me.Panel9.TabIndex = 3
        '
        'txtMediaInfoWebsiteName
        '
        Me.txtMediaInfoWebsiteName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMediaInfoWebsiteName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMediaInfoWebsiteName.Location = New System.Drawing.Point(0, 0)
        Me.txtMediaInfoWebsiteName.Name = "txtMediaInfoWebsiteName"
        Me.txtMediaInfoWebsiteName.Size = New System.Drawing.Size(460, 23)
        Me.txtMediaInfoWebsiteName.TabIndex = 10
        '
        'Panel10
        '
        Me.Panel10.Controls.Add(Me.lblWebsiteName)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel10.Location = New System.Drawing.Point(0, 0)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(460, 19)
        Me.Panel10.TabIndex = 4
        '
        'lblWebsiteName
        '
        Me.lblWebsiteName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWebsiteName.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWebsiteName.Location = New System.Drawing.Point(0, 0)
        Me.lblWebsiteName.Name = "lblWebsiteName"
        Me.lblWebsiteName.Size = New System.Drawing.Size(460, 19)
        Me.lblWebsiteName.TabIndex = 1
        Me.lblWebsiteName.Text = "Website name"
        Me.lblWebsiteName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlVideoScreenshots
        '
        Me.pnlVideoScreenshots.Controls.Add(Me.Label95)
        Me.pnlVideoScreenshots.Controls.Add(Me.Label93)
        Me.pnlVideoScreenshots.Controls.Add(Me.txtVideoSnapshotsFormat)
        Me.pnlVideoScreenshots.Controls.Add(Me.txtVideoSnapshotsDirectory)
        Me.pnlVideoScreenshots.Controls.Add(Me.chkVideoSnapshotsSeqNumbering)
        Me.pnlVideoScreenshots.Controls.Add(Me.cbVideoSnapshotsDirectory)
        Me.pnlVideoScreenshots.Controls.Add(Me.Label94)
        Me.pnlVideoScreenshots.Controls.Add(Me.txtVideoSnapshotsPrefix)
        Me.pnlVideoScreenshots.Location = New System.Drawing.Point(168, 416)
        Me.pnlVideoScreenshots.Name = "pnlVideoScreenshots"
        Me.pnlVideoScreenshots.Size = New System.Drawing.Size(480, 120)
        Me.pnlVideoScreenshots.TabIndex = 99
        '
        'Label95
        '
        Me.Label95.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label95.ForeColor = System.Drawing.Color.Black
        Me.Label95.Location = New System.Drawing.Point(8, 70)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(72, 24)
        Me.Label95.TabIndex = 139
        Me.Label95.Text = "Format"
        Me.Label95.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label93
        '
        Me.Label93.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label93.ForeColor = System.Drawing.Color.Black
        Me.Label93.Location = New System.Drawing.Point(8, 8)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(72, 24)
        Me.Label93.TabIndex = 134
        Me.Label93.Text = "Directory"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtVideoSnapshotsFormat
        '
        Me.txtVideoSnapshotsFormat.BackColor = System.Drawing.Color.White
        Me.txtVideoSnapshotsFormat.DropDownWidth = 250
        Me.txtVideoSnapshotsFormat.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVideoSnapshotsFormat.ForeColor = System.Drawing.Color.Black
        Me.txtVideoSnapshotsFormat.FormattingEnabled = True
        Me.txtVideoSnapshotsFormat.Items.AddRange(New Object() {"png", "jpg"})
        Me.txtVideoSnapshotsFormat.Location = New System.Drawing.Point(88, 72)
        Me.txtVideoSnapshotsFormat.Margin = New System.Windows.Forms.Padding(2)
        Me.txtVideoSnapshotsFormat.Name = "txtVideoSnapshotsFormat"
        Me.txtVideoSnapshotsFormat.Size = New System.Drawing.Size(232, 23)
        Me.txtVideoSnapshotsFormat.TabIndex = 138
        Me.txtVideoSnapshotsFormat.Text = "png"
        '
        'cbVideoSnapshotsDirectory
        '
        Me.cbVideoSnapshotsDirectory.AlwaysShowDropdownMenu = False
        Me.cbVideoSnapshotsDirectory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbVideoSnapshotsDirectory.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbVideoSnapshotsDirectory.LeftPadding = 0
        Me.cbVideoSnapshotsDirectory.Location = New System.Drawing.Point(328, 11)
        Me.cbVideoSnapshotsDirectory.Margin = New System.Windows.Forms.Padding(2)
        Me.cbVideoSnapshotsDirectory.Name = "cbVideoSnapshotsDirectory"
        Me.cbVideoSnapshotsDirectory.ShowDropdownArrow = False
        Me.cbVideoSnapshotsDirectory.Size = New System.Drawing.Size(24, 19)
        Me.cbVideoSnapshotsDirectory.TabIndex = 15
        Me.cbVideoSnapshotsDirectory.TabStop = False
        Me.cbVideoSnapshotsDirectory.Text = "..."
        Me.cbVideoSnapshotsDirectory.UseCustomColors = False
        Me.cbVideoSnapshotsDirectory.UseCustomFont = False
        Me.cbVideoSnapshotsDirectory.UseCustomTooltip = True
        Me.cbVideoSnapshotsDirectory.UseVisualStyleBackColor = True
        '
        'Label94
        '
        Me.Label94.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label94.ForeColor = System.Drawing.Color.Black
        Me.Label94.Location = New System.Drawing.Point(8, 39)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(72, 24)
        Me.Label94.TabIndex = 136
        Me.Label94.Text = "Prefix"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlMediaArt
        '
        Me.pnlMediaArt.Controls.Add(Me.Panel1)
        Me.pnlMediaArt.Controls.Add(Me.Panel12)
        Me.pnlMediaArt.Controls.Add(Me.Panel11)
        Me.pnlMediaArt.Controls.Add(Me.Label9)
        Me.pnlMediaArt.Location = New System.Drawing.Point(16, 8)
        Me.pnlMediaArt.Name = "pnlMediaArt"
        Me.pnlMediaArt.Padding = New System.Windows.Forms.Padding(5, 5, 7, 5)
        Me.pnlMediaArt.Size = New System.Drawing.Size(472, 296)
        Me.pnlMediaArt.TabIndex = 72
        Me.pnlMediaArt.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pbMediaArtPasteImage)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(5, 136)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(460, 155)
        Me.Panel1.TabIndex = 71
        '
        'pbMediaArtPasteImage
        '
        Me.pbMediaArtPasteImage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMediaArtPasteImage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbMediaArtPasteImage.Location = New System.Drawing.Point(168, 0)
        Me.pbMediaArtPasteImage.Name = "pbMediaArtPasteImage"
        Me.pbMediaArtPasteImage.Size = New System.Drawing.Size(292, 155)
        Me.pbMediaArtPasteImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbMediaArtPasteImage.TabIndex = 71
        Me.pbMediaArtPasteImage.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbMediaArtPaste)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(168, 155)
        Me.Panel2.TabIndex = 72
        '
        'cbMediaArtPaste
        '
        Me.cbMediaArtPaste.AlwaysShowDropdownMenu = False
        Me.cbMediaArtPaste.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMediaArtPaste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMediaArtPaste.LeftPadding = 0
        Me.cbMediaArtPaste.Location = New System.Drawing.Point(0, 0)
        Me.cbMediaArtPaste.Name = "cbMediaArtPaste"
        Me.cbMediaArtPaste.ShowDropdownArrow = False
        Me.cbMediaArtPaste.Size = New System.Drawing.Size(150, 28)
        Me.cbMediaArtPaste.TabIndex = 70
        Me.cbMediaArtPaste.TabStop = False
        Me.cbMediaArtPaste.Text = "Paste image"
        Me.cbMediaArtPaste.UseCustomColors = True
        Me.cbMediaArtPaste.UseCustomFont = False
        Me.cbMediaArtPaste.UseCustomTooltip = True
        Me.cbMediaArtPaste.UseVisualStyleBackColor = True
        '
        'Panel12
        '
        Me.Panel12.Controls.Add(Me.txtMediaArtURL)
        Me.Panel12.Controls.Add(Me.Label5)
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel12.Location = New System.Drawing.Point(5, 80)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(460, 56)
        Me.Panel12.TabIndex = 1
        '
        'txtMediaArtURL
        '
        Me.txtMediaArtURL.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtMediaArtURL.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMediaArtURL.Location = New System.Drawing.Point(0, 19)
        Me.txtMediaArtURL.Name = "txtMediaArtURL"
        Me.txtMediaArtURL.Size = New System.Drawing.Size(460, 23)
        Me.txtMediaArtURL.TabIndex = 2
        Me.txtMediaArtURL.TabStop = False
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(0, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(460, 19)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "URL"
        '
        'Panel11
        '
        Me.Panel11.Controls.Add(Me.Panel13)
        Me.Panel11.Controls.Add(Me.Panel15)
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel11.Location = New System.Drawing.Point(5, 24)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(460, 56)
        Me.Panel11.TabIndex = 2
        '
        'Panel13
        '
        Me.Panel13.Controls.Add(Me.txtMediaArtFile)
        Me.Panel13.Controls.Add(Me.cbMediaArtSelectFile)
        Me.Panel13.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel13.Location = New System.Drawing.Point(0, 19)
        Me.Panel13.Name = "Panel13"
        Me.Panel13.Size = New System.Drawing.Size(460, 24)
        Me.Panel13.TabIndex = 3
        '
        'txtMediaArtFile
        '
        Me.txtMediaArtFile.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMediaArtFile.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMediaArtFile.Location = New System.Drawing.Point(0, 0)
        Me.txtMediaArtFile.Name = "txtMediaArtFile"
        Me.txtMediaArtFile.Size = New System.Drawing.Size(428, 23)
        Me.txtMediaArtFile.TabIndex = 2
        '
        'cbMediaArtSelectFile
        '
        Me.cbMediaArtSelectFile.AlwaysShowDropdownMenu = False
        Me.cbMediaArtSelectFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMediaArtSelectFile.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbMediaArtSelectFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMediaArtSelectFile.LeftPadding = 0
        Me.cbMediaArtSelectFile.Location = New System.Drawing.Point(428, 0)
        Me.cbMediaArtSelectFile.Name = "cbMediaArtSelectFile"
        Me.cbMediaArtSelectFile.ShowDropdownArrow = False
        Me.cbMediaArtSelectFile.Size = New System.Drawing.Size(32, 24)
        Me.cbMediaArtSelectFile.TabIndex = 67
        Me.cbMediaArtSelectFile.TabStop = False
        Me.cbMediaArtSelectFile.Text = "..."
        Me.cbMediaArtSelectFile.UseCustomColors = True
        Me.cbMediaArtSelectFile.UseCustomFont = False
        Me.cbMediaArtSelectFile.UseCustomTooltip = True
        Me.cbMediaArtSelectFile.UseVisualStyleBackColor = True
        '
        'Panel15
        '
        Me.Panel15.Controls.Add(Me.Label6)
        Me.Panel15.Controls.Add(Me.chkCopyMoveFiles)
        Me.Panel15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel15.Location = New System.Drawing.Point(0, 0)
        Me.Panel15.Name = "Panel15"
        Me.Panel15.Size = New System.Drawing.Size(460, 19)
        Me.Panel15.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label6.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(392, 19)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "File"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(5, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(460, 19)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Select an image, enter a url to download or paste an image"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTopFill
        '
        Me.pnlTopFill.Controls.Add(Me.pnlMsgBody)
        Me.pnlTopFill.Controls.Add(Me.pnlMsgIcon)
        Me.pnlTopFill.Location = New System.Drawing.Point(1104, 16)
        Me.pnlTopFill.Name = "pnlTopFill"
        Me.pnlTopFill.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlTopFill.Size = New System.Drawing.Size(440, 544)
        Me.pnlTopFill.TabIndex = 6
        Me.pnlTopFill.Visible = False
        '
        'pnlMsgBody
        '
        Me.pnlMsgBody.Controls.Add(Me.pnlVersionUpdates)
        Me.pnlMsgBody.Controls.Add(Me.pnlInputFields)
        Me.pnlMsgBody.Controls.Add(Me.lblMessage)
        Me.pnlMsgBody.Controls.Add(Me.wbMessageText)
        Me.pnlMsgBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMsgBody.Location = New System.Drawing.Point(56, 10)
        Me.pnlMsgBody.Name = "pnlMsgBody"
        Me.pnlMsgBody.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.pnlMsgBody.Size = New System.Drawing.Size(384, 534)
        Me.pnlMsgBody.TabIndex = 4
        '
        'pnlVersionUpdates
        '
        Me.pnlVersionUpdates.BackColor = System.Drawing.Color.White
        Me.pnlVersionUpdates.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlVersionUpdates.Controls.Add(Me.wbVersionUpdates)
        Me.pnlVersionUpdates.Location = New System.Drawing.Point(16, 96)
        Me.pnlVersionUpdates.Name = "pnlVersionUpdates"
        Me.pnlVersionUpdates.Size = New System.Drawing.Size(72, 184)
        Me.pnlVersionUpdates.TabIndex = 72
        Me.pnlVersionUpdates.Visible = False
        '
        'wbVersionUpdates
        '
        Me.wbVersionUpdates.AllowWebBrowserDrop = False
        Me.wbVersionUpdates.CustomZoom = 100
        Me.wbVersionUpdates.CustomZoomPercentage = 90
        Me.wbVersionUpdates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbVersionUpdates.IsWebBrowserContextMenuEnabled = False
        Me.wbVersionUpdates.Location = New System.Drawing.Point(0, 0)
        Me.wbVersionUpdates.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbVersionUpdates.Name = "wbVersionUpdates"
        Me.wbVersionUpdates.ScriptErrorsSuppressed = True
        Me.wbVersionUpdates.Size = New System.Drawing.Size(70, 182)
        Me.wbVersionUpdates.TabIndex = 71
        Me.wbVersionUpdates.UseCustomPercentageHighDPIOnly = True
        Me.wbVersionUpdates.UseGlobalZoom = False
        Me.wbVersionUpdates.WebBrowserShortcutsEnabled = False
        '
        'pnlInputFields
        '
        Me.pnlInputFields.Controls.Add(Me.Panel5)
        Me.pnlInputFields.Controls.Add(Me.lblNoticeMsg)
        Me.pnlInputFields.Controls.Add(Me.pnlAlwaysRefreshVideoFolder)
        Me.pnlInputFields.Controls.Add(Me.txtAutoComplete)
        Me.pnlInputFields.Controls.Add(Me.cmboSelect)
        Me.pnlInputFields.Controls.Add(Me.txtHotKey)
        Me.pnlInputFields.Controls.Add(Me.nClipPosition)
        Me.pnlInputFields.Controls.Add(Me.txtInput)
        Me.pnlInputFields.Location = New System.Drawing.Point(104, 88)
        Me.pnlInputFields.Name = "pnlInputFields"
        Me.pnlInputFields.Padding = New System.Windows.Forms.Padding(5, 5, 15, 5)
        Me.pnlInputFields.Size = New System.Drawing.Size(280, 456)
        Me.pnlInputFields.TabIndex = 69
        Me.pnlInputFields.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtNoticeMsg)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(5, 228)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.Panel5.Size = New System.Drawing.Size(260, 223)
        Me.Panel5.TabIndex = 69
        '
        'lblNoticeMsg
        '
        Me.lblNoticeMsg.AutoSize = True
        Me.lblNoticeMsg.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNoticeMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoticeMsg.ForeColor = System.Drawing.Color.Black
        Me.lblNoticeMsg.Location = New System.Drawing.Point(5, 199)
        Me.lblNoticeMsg.Name = "lblNoticeMsg"
        Me.lblNoticeMsg.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.lblNoticeMsg.Size = New System.Drawing.Size(60, 29)
        Me.lblNoticeMsg.TabIndex = 75
        Me.lblNoticeMsg.Text = "Notice Msg"
        Me.lblNoticeMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNoticeMsg.Visible = False
        '
        'pnlAlwaysRefreshVideoFolder
        '
        Me.pnlAlwaysRefreshVideoFolder.Controls.Add(Me.chkAlwaysRefreshVideoFolder)
        Me.pnlAlwaysRefreshVideoFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlAlwaysRefreshVideoFolder.Location = New System.Drawing.Point(5, 135)
        Me.pnlAlwaysRefreshVideoFolder.Name = "pnlAlwaysRefreshVideoFolder"
        Me.pnlAlwaysRefreshVideoFolder.Padding = New System.Windows.Forms.Padding(0, 25, 0, 0)
        Me.pnlAlwaysRefreshVideoFolder.Size = New System.Drawing.Size(260, 64)
        Me.pnlAlwaysRefreshVideoFolder.TabIndex = 74
        Me.pnlAlwaysRefreshVideoFolder.Visible = False
        '
        'txtAutoComplete
        '
        Me.txtAutoComplete.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtAutoComplete.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtAutoComplete.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtAutoComplete.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAutoComplete.Location = New System.Drawing.Point(5, 109)
        Me.txtAutoComplete.Name = "txtAutoComplete"
        Me.txtAutoComplete.Size = New System.Drawing.Size(260, 26)
        Me.txtAutoComplete.TabIndex = 72
        Me.txtAutoComplete.Visible = False
        '
        'cmboSelect
        '
        Me.cmboSelect.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmboSelect.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmboSelect.CausesValidation = False
        Me.cmboSelect.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmboSelect.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboSelect.FormattingEnabled = True
        Me.cmboSelect.Location = New System.Drawing.Point(5, 83)
        Me.cmboSelect.Name = "cmboSelect"
        Me.cmboSelect.Size = New System.Drawing.Size(260, 26)
        Me.cmboSelect.Sorted = True
        Me.cmboSelect.TabIndex = 71
        Me.cmboSelect.Visible = False
        '
        'txtHotKey
        '
        Me.txtHotKey.BackColor = System.Drawing.Color.White
        Me.txtHotKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtHotKey.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHotKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(199, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(202, Byte), Integer))
        Me.txtHotKey.HotKeyName = "msgboxhotkey"
        Me.txtHotKey.Location = New System.Drawing.Point(5, 57)
        Me.txtHotKey.Margin = New System.Windows.Forms.Padding(2)
        Me.txtHotKey.Name = "txtHotKey"
        Me.txtHotKey.Size = New System.Drawing.Size(260, 26)
        Me.txtHotKey.TabIndex = 70
        Me.txtHotKey.Text = "set hotkey"
        Me.txtHotKey.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtHotKey.Visible = False
        '
        'wbMessageText
        '
        Me.wbMessageText.AllowWebBrowserDrop = False
        Me.wbMessageText.CustomZoom = 100
        Me.wbMessageText.CustomZoomPercentage = 90
        Me.wbMessageText.Dock = System.Windows.Forms.DockStyle.Top
        Me.wbMessageText.IsWebBrowserContextMenuEnabled = False
        Me.wbMessageText.Location = New System.Drawing.Point(0, 0)
        Me.wbMessageText.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbMessageText.Name = "wbMessageText"
        Me.wbMessageText.ScriptErrorsSuppressed = True
        Me.wbMessageText.ScrollBarsEnabled = False
        Me.wbMessageText.Size = New System.Drawing.Size(374, 25)
        Me.wbMessageText.TabIndex = 70
        Me.wbMessageText.UseCustomPercentageHighDPIOnly = True
        Me.wbMessageText.UseGlobalZoom = False
        Me.wbMessageText.Visible = False
        Me.wbMessageText.WebBrowserShortcutsEnabled = False
        '
        'pnlMsgIcon
        '
        Me.pnlMsgIcon.Controls.Add(Me.imgMessageBox)
        Me.pnlMsgIcon.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMsgIcon.Location = New System.Drawing.Point(0, 10)
        Me.pnlMsgIcon.Name = "pnlMsgIcon"
        Me.pnlMsgIcon.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.pnlMsgIcon.Size = New System.Drawing.Size(56, 534)
        Me.pnlMsgIcon.TabIndex = 5
        '
        'pnlEZFPFeatures
        '
        Me.pnlEZFPFeatures.Controls.Add(Me.WebBrowser1)
        Me.pnlEZFPFeatures.Location = New System.Drawing.Point(968, 24)
        Me.pnlEZFPFeatures.Name = "pnlEZFPFeatures"
        Me.pnlEZFPFeatures.Padding = New System.Windows.Forms.Padding(10, 0, 10, 10)
        Me.pnlEZFPFeatures.Size = New System.Drawing.Size(112, 72)
        Me.pnlEZFPFeatures.TabIndex = 70
        Me.pnlEZFPFeatures.Visible = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.CustomZoom = 100
        Me.WebBrowser1.CustomZoomPercentage = 90
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(10, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(92, 62)
        Me.WebBrowser1.TabIndex = 1
        Me.WebBrowser1.UseCustomPercentageHighDPIOnly = True
        Me.WebBrowser1.UseGlobalZoom = False
        '
        'tmrRefreshCountdown
        '
        Me.tmrRefreshCountdown.Interval = 1000
        '
        'SelectImageDialog
        '
        Me.SelectImageDialog.Filter = "All Images|*.BMP;*.DIB;*.RLE;*.JPG;*.JPEG;*.JPE;*.JFIF;*.GIF;*.TIF;*.TIFF;*.PNG"
        Me.SelectImageDialog.InitialDirectory = "c:\"
        '
        'bgwCaptcha
        '
        Me.bgwCaptcha.WorkerReportsProgress = True
        Me.bgwCaptcha.WorkerSupportsCancellation = True
        '
        'MediaArtImage_FileToolStripMenuItem
        '
        Me.MediaArtImage_FileToolStripMenuItem.Name = "MediaArtImage_FileToolStripMenuItem"
        Me.MediaArtImage_FileToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.MediaArtImage_FileToolStripMenuItem.Text = "File..."
        '
        'MediaArtImage_FromQuickAccessToolStripMenuItem
        '
        Me.MediaArtImage_FromQuickAccessToolStripMenuItem.cmd = 0
        Me.MediaArtImage_FromQuickAccessToolStripMenuItem.data = Nothing
        Me.MediaArtImage_FromQuickAccessToolStripMenuItem.Name = "MediaArtImage_FromQuickAccessToolStripMenuItem"
        Me.MediaArtImage_FromQuickAccessToolStripMenuItem.Size = New System.Drawing.Size(146, 22)
        Me.MediaArtImage_FromQuickAccessToolStripMenuItem.Text = "From quick access"
        '
        'popupMediaArtImage
        '
        Me.popupMediaArtImage.Appearance = Nothing
        Me.popupMediaArtImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MediaArtImage_FileToolStripMenuItem, Me.MediaArtImage_FromQuickAccessToolStripMenuItem})
        Me.popupMediaArtImage.Name = "popupTagImage"
        Me.popupMediaArtImage.ShowImageMargin = False
        Me.popupMediaArtImage.Size = New System.Drawing.Size(147, 48)
        '
        'tmrSetButtonDefaults
        '
        Me.tmrSetButtonDefaults.Interval = 3000
        '
        'frmEZFPMessageBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1940, 662)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlFill)
        Me.ForeColor = System.Drawing.Color.Black
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEZFPMessageBox"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Controls.SetChildIndex(Me.pnlFill, 0)
        CType(Me.imgMessageBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottomButtons.ResumeLayout(False)
        Me.pnlRightButtons.ResumeLayout(False)
        CType(Me.nClipPosition, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFill.ResumeLayout(False)
        Me.pnlAddMediaInfoWebsite.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel7.PerformLayout()
        Me.Panel8.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.Panel9.PerformLayout()
        Me.Panel10.ResumeLayout(False)
        Me.pnlVideoScreenshots.ResumeLayout(False)
        Me.pnlVideoScreenshots.PerformLayout()
        Me.pnlMediaArt.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbMediaArtPasteImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel12.ResumeLayout(False)
        Me.Panel12.PerformLayout()
        Me.Panel11.ResumeLayout(False)
        Me.Panel13.ResumeLayout(False)
        Me.Panel13.PerformLayout()
        Me.Panel15.ResumeLayout(False)
        Me.Panel15.PerformLayout()
        Me.pnlTopFill.ResumeLayout(False)
        Me.pnlMsgBody.ResumeLayout(False)
        Me.pnlMsgBody.PerformLayout()
        Me.pnlVersionUpdates.ResumeLayout(False)
        Me.pnlInputFields.ResumeLayout(False)
        Me.pnlInputFields.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        Me.pnlAlwaysRefreshVideoFolder.ResumeLayout(False)
        Me.pnlMsgIcon.ResumeLayout(False)
        Me.pnlEZFPFeatures.ResumeLayout(False)
        Me.popupMediaArtImage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents imgMessageBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbOk As EZFP_Button
    Friend WithEvents cbYes As EZFP_Button
    Friend WithEvents cbNo As EZFP_Button
    Friend WithEvents cbCancel As EZFP_Button
    Friend WithEvents pnlBottomButtons As Panel
    Friend WithEvents txtInput As TextBox
    Friend WithEvents txtNoticeMsg As TextBox
    Friend WithEvents pnlFill As DoubleBufferedPanel
    Friend WithEvents pnlMsgBody As DoubleBufferedPanel
    Friend WithEvents pnlMsgIcon As Panel
    Friend WithEvents pnlInputFields As Panel
    Friend WithEvents Panel5 As Panel
    Friend WithEvents nClipPosition As NumericUpDown
    Friend WithEvents cbShowUpdates As EZFP_Button
    Friend WithEvents cbPurchaseRegistration As EZFP_Button
    Friend WithEvents pnlEZFPFeatures As Panel
    Friend WithEvents pnlRightButtons As Panel
    Friend WithEvents pnlTopFill As Panel
    Friend WithEvents WebBrowser1 As EZFP_Webbrowser
    Friend WithEvents tmrRefreshCountdown As Timer
    Friend WithEvents cbOption2 As EZFP_Button
    Friend WithEvents cbOption1 As EZFP_Button
    Friend WithEvents txtHotKey As EZFP_HotKey
    Friend WithEvents cmboSelect As ComboBox
    Friend WithEvents txtAutoComplete As TextBox
    Friend WithEvents pnlMediaArt As Panel
    Friend WithEvents Panel12 As Panel
    Friend WithEvents txtMediaArtURL As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Panel11 As Panel
    Friend WithEvents txtMediaArtFile As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Panel13 As Panel
    Friend WithEvents cbMediaArtSelectFile As EZFP_Button
    Friend WithEvents SelectImageDialog As OpenFileDialog
    Friend WithEvents Panel15 As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents wbMessageText As EZFP_Webbrowser
    Friend WithEvents chkCopyMoveFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlwaysCheckForUpdates As System.Windows.Forms.CheckBox
    Friend WithEvents wbVersionUpdates As EZFP_Webbrowser
    Friend WithEvents pnlVersionUpdates As Panel
    Friend WithEvents chkAutoSwitchPlayerOnError As System.Windows.Forms.CheckBox
    Friend WithEvents chkAlwaysRefreshVideoFolder As System.Windows.Forms.CheckBox
    Friend WithEvents pnlAlwaysRefreshVideoFolder As Panel
    Friend WithEvents pnlSpacer1 As Panel
    Friend WithEvents pnlSpacer2 As Panel
    Friend WithEvents cbEnterRegistration As EZFP_Button
    Friend WithEvents pnlSpacer3 As Panel
    Friend WithEvents bgwCaptcha As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSpacer4 As Panel
    Friend WithEvents cbSettings As EZFP_Button
    Friend WithEvents lblNoticeMsg As Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents txtVideoSnapshotsFormat As System.Windows.Forms.ComboBox
    Friend WithEvents chkVideoSnapshotsSeqNumbering As System.Windows.Forms.CheckBox
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents txtVideoSnapshotsPrefix As System.Windows.Forms.TextBox
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents cbVideoSnapshotsDirectory As EZFP_Button
    Friend WithEvents txtVideoSnapshotsDirectory As System.Windows.Forms.TextBox
    Friend WithEvents pnlVideoScreenshots As Panel
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cbMediaArtPaste As EZFP_Button
    Friend WithEvents pbMediaArtPasteImage As PictureBox
    Friend WithEvents Panel2 As Panel
    Friend WithEvents MediaArtImage_FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MediaArtImage_FromQuickAccessToolStripMenuItem As EZFP_ToolStripMenuItem
    Friend WithEvents popupMediaArtImage As CustomizableContextMenuStrip
    Friend WithEvents pnlAddMediaInfoWebsite As Panel
    Friend WithEvents Panel7 As Panel
    Friend WithEvents txtMediaInfoWebsiteURL As TextBox
    Friend WithEvents lblWebsiteURL As Label
    Friend WithEvents Panel8 As Panel
    Friend WithEvents Panel9 As Panel
    Friend WithEvents txtMediaInfoWebsiteName As TextBox
    Friend WithEvents Panel10 As Panel
    Friend WithEvents lblWebsiteName As Label
    Friend WithEvents tmrSetButtonDefaults As Timer
    Friend WithEvents chkNeverPromptToDownloadVideoInfo As System.Windows.Forms.CheckBox
    Friend WithEvents chkDeleteToRecycleBin As System.Windows.Forms.CheckBox
End Class
