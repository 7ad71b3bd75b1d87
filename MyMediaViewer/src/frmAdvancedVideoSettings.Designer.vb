<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdvancedVideoSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdvancedVideoSettings))
        Me.pnlBackFill = New System.Windows.Forms.Panel()
        Me.tabAdvancedVideo = New MyMediaViewer.EZFP_TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.lstvDemuxer = New MyMediaViewer.EZFP_Listview()
        Me.Key = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Value = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.lstvVideoCodec = New MyMediaViewer.EZFP_Listview()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.lstvAudioCodec = New MyMediaViewer.EZFP_Listview()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlBottomFill = New System.Windows.Forms.Panel()
        Me.txtMPlayerCommandLine = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.tabcontrolUser = New MyMediaViewer.EZFP_TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.lstvUser = New MyMediaViewer.EZFP_Listview()
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlTopControls = New System.Windows.Forms.Panel()
        Me.chkMplayerDisableFontConfig = New System.Windows.Forms.CheckBox()
        Me.rbMPlayerPath2 = New System.Windows.Forms.RadioButton()
        Me.rbMPlayerPath1 = New System.Windows.Forms.RadioButton()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cbDownloadMPlayerPlugin = New MyMediaViewer.EZFP_Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.llSource = New System.Windows.Forms.LinkLabel()
        Me.llWebsite = New System.Windows.Forms.LinkLabel()
        Me.llLicense = New System.Windows.Forms.LinkLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMPlayerPath = New System.Windows.Forms.TextBox()
        Me.btnMPlayerSelect = New MyMediaViewer.EZFP_Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOutputDriverCmd = New System.Windows.Forms.TextBox()
        Me.cmboMplayerVideoOutputDriver = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.cbResetv3CommandLine = New MyMediaViewer.EZFP_Button()
        Me.txtv3MediaPlayerCommandLine = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblVideoSettings = New System.Windows.Forms.Label()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbDefault = New MyMediaViewer.EZFP_Button()
        Me.cbHelp = New MyMediaViewer.EZFP_Button()
        Me.cbApplySettings = New MyMediaViewer.EZFP_Button()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.splitContainerMain = New MyMediaViewer.DoubleBufferedSplitContainer()
        Me.pnlBackFill.SuspendLayout()
        Me.tabAdvancedVideo.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.pnlBottomFill.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.tabcontrolUser.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.pnlTopControls.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlBottomControls.SuspendLayout()
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerMain.Panel1.SuspendLayout()
        Me.splitContainerMain.Panel2.SuspendLayout()
        Me.splitContainerMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBackFill
        '
        Me.pnlBackFill.Controls.Add(Me.splitContainerMain)
        Me.pnlBackFill.Controls.Add(Me.pnlBottomFill)
        Me.pnlBackFill.Controls.Add(Me.pnlBottomControls)
        Me.pnlBackFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackFill.Location = New System.Drawing.Point(8, 26)
        Me.pnlBackFill.Name = "pnlBackFill"
        Me.pnlBackFill.Size = New System.Drawing.Size(666, 714)
        Me.pnlBackFill.TabIndex = 108
        '
        'tabAdvancedVideo
        '
        Me.tabAdvancedVideo.Controls.Add(Me.TabPage1)
        Me.tabAdvancedVideo.Controls.Add(Me.TabPage2)
        Me.tabAdvancedVideo.Controls.Add(Me.TabPage3)
        Me.tabAdvancedVideo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAdvancedVideo.Location = New System.Drawing.Point(0, 0)
        Me.tabAdvancedVideo.Name = "tabAdvancedVideo"
        Me.tabAdvancedVideo.SelectedIndex = 0
        Me.tabAdvancedVideo.Size = New System.Drawing.Size(666, 180)
        Me.tabAdvancedVideo.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lstvDemuxer)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(658, 151)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Demuxer"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'lstvDemuxer
        '
        Me.lstvDemuxer.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvDemuxer.CheckboxIdx = 0
        Me.lstvDemuxer.CheckboxTooltip = ""
        Me.lstvDemuxer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Key, Me.Value})
        Me.lstvDemuxer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvDemuxer.FullRowSelect = True
        Me.lstvDemuxer.HasIcon = False
        Me.lstvDemuxer.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvDemuxer.HideSelection = False
        Me.lstvDemuxer.IconIdx = 0
        Me.lstvDemuxer.IconSize = 16
        Me.lstvDemuxer.Location = New System.Drawing.Point(3, 3)
        Me.lstvDemuxer.MultiSelect = False
        Me.lstvDemuxer.Name = "lstvDemuxer"
        Me.lstvDemuxer.OwnerDraw = True
        Me.lstvDemuxer.Size = New System.Drawing.Size(652, 145)
        Me.lstvDemuxer.SortDesc = Nothing
        Me.lstvDemuxer.SortKey = Nothing
        Me.lstvDemuxer.TabIndex = 0
        Me.lstvDemuxer.UseCheckboxIcons = False
        Me.lstvDemuxer.UseCompatibleStateImageBehavior = False
        Me.lstvDemuxer.View = System.Windows.Forms.View.Details
        '
        'Key
        '
        Me.Key.Tag = "key"
        Me.Key.Text = "Demuxer"
        Me.Key.Width = 70
        '
        'Value
        '
        Me.Value.Tag = "value"
        Me.Value.Text = "Description"
        Me.Value.Width = 569
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lstvVideoCodec)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(658, 161)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Video Codec"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lstvVideoCodec
        '
        Me.lstvVideoCodec.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvVideoCodec.CheckboxIdx = 0
        Me.lstvVideoCodec.CheckboxTooltip = ""
        Me.lstvVideoCodec.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lstvVideoCodec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvVideoCodec.FullRowSelect = True
        Me.lstvVideoCodec.HasIcon = False
        Me.lstvVideoCodec.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvVideoCodec.HideSelection = False
        Me.lstvVideoCodec.IconIdx = 0
        Me.lstvVideoCodec.IconSize = 16
        Me.lstvVideoCodec.Location = New System.Drawing.Point(3, 3)
        Me.lstvVideoCodec.MultiSelect = False
        Me.lstvVideoCodec.Name = "lstvVideoCodec"
        Me.lstvVideoCodec.OwnerDraw = True
        Me.lstvVideoCodec.Size = New System.Drawing.Size(652, 155)
        Me.lstvVideoCodec.SortDesc = Nothing
        Me.lstvVideoCodec.SortKey = Nothing
        Me.lstvVideoCodec.TabIndex = 1
        Me.lstvVideoCodec.UseCheckboxIcons = False
        Me.lstvVideoCodec.UseCompatibleStateImageBehavior = False
        Me.lstvVideoCodec.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Codec"
        Me.ColumnHeader1.Width = 70
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Description"
        Me.ColumnHeader2.Width = 567
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.lstvAudioCodec)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(658, 161)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Audio Codec"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'lstvAudioCodec
        '
        Me.lstvAudioCodec.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvAudioCodec.CheckboxIdx = 0
        Me.lstvAudioCodec.CheckboxTooltip = ""
        Me.lstvAudioCodec.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lstvAudioCodec.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvAudioCodec.FullRowSelect = True
        Me.lstvAudioCodec.HasIcon = False
        Me.lstvAudioCodec.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvAudioCodec.HideSelection = False
        Me.lstvAudioCodec.IconIdx = 0
        Me.lstvAudioCodec.IconSize = 16
        Me.lstvAudioCodec.Location = New System.Drawing.Point(3, 3)
        Me.lstvAudioCodec.MultiSelect = False
        Me.lstvAudioCodec.Name = "lstvAudioCodec"
        Me.lstvAudioCodec.OwnerDraw = True
        Me.lstvAudioCodec.Size = New System.Drawing.Size(652, 155)
        Me.lstvAudioCodec.SortDesc = Nothing
        Me.lstvAudioCodec.SortKey = Nothing
        Me.lstvAudioCodec.TabIndex = 2
        Me.lstvAudioCodec.UseCheckboxIcons = False
        Me.lstvAudioCodec.UseCompatibleStateImageBehavior = False
        Me.lstvAudioCodec.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Codec"
        Me.ColumnHeader3.Width = 70
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Description"
        Me.ColumnHeader4.Width = 569
        '
        'pnlBottomFill
        '
        Me.pnlBottomFill.Controls.Add(Me.txtMPlayerCommandLine)
        Me.pnlBottomFill.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomFill.Location = New System.Drawing.Point(0, 606)
        Me.pnlBottomFill.Name = "pnlBottomFill"
        Me.pnlBottomFill.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBottomFill.Size = New System.Drawing.Size(666, 64)
        Me.pnlBottomFill.TabIndex = 5
        Me.pnlBottomFill.Visible = False
        '
        'txtMPlayerCommandLine
        '
        Me.txtMPlayerCommandLine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMPlayerCommandLine.Location = New System.Drawing.Point(5, 5)
        Me.txtMPlayerCommandLine.Multiline = True
        Me.txtMPlayerCommandLine.Name = "txtMPlayerCommandLine"
        Me.txtMPlayerCommandLine.ReadOnly = True
        Me.txtMPlayerCommandLine.Size = New System.Drawing.Size(656, 54)
        Me.txtMPlayerCommandLine.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.tabcontrolUser)
        Me.Panel1.Controls.Add(Me.pnlTopControls)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(666, 418)
        Me.Panel1.TabIndex = 4
        '
        'tabcontrolUser
        '
        Me.tabcontrolUser.Controls.Add(Me.TabPage5)
        Me.tabcontrolUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabcontrolUser.Location = New System.Drawing.Point(0, 208)
        Me.tabcontrolUser.Name = "tabcontrolUser"
        Me.tabcontrolUser.SelectedIndex = 0
        Me.tabcontrolUser.Size = New System.Drawing.Size(666, 186)
        Me.tabcontrolUser.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.lstvUser)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(658, 157)
        Me.TabPage5.TabIndex = 1
        Me.TabPage5.Text = "User-defined settings"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'lstvUser
        '
        Me.lstvUser.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvUser.CheckboxIdx = 0
        Me.lstvUser.CheckboxTooltip = ""
        Me.lstvUser.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader5})
        Me.lstvUser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvUser.FullRowSelect = True
        Me.lstvUser.HasIcon = False
        Me.lstvUser.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvUser.HideSelection = False
        Me.lstvUser.IconIdx = 0
        Me.lstvUser.IconSize = 16
        Me.lstvUser.Location = New System.Drawing.Point(3, 3)
        Me.lstvUser.MultiSelect = False
        Me.lstvUser.Name = "lstvUser"
        Me.lstvUser.OwnerDraw = True
        Me.lstvUser.Size = New System.Drawing.Size(652, 151)
        Me.lstvUser.SortDesc = Nothing
        Me.lstvUser.SortKey = Nothing
        Me.lstvUser.TabIndex = 1
        Me.lstvUser.UseCheckboxIcons = False
        Me.lstvUser.UseCompatibleStateImageBehavior = False
        Me.lstvUser.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Tag = "media"
        Me.ColumnHeader7.Text = "Media"
        Me.ColumnHeader7.Width = 340
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Demuxer"
        Me.ColumnHeader8.Width = 97
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Video Codec"
        Me.ColumnHeader9.Width = 103
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Audio Codec"
        Me.ColumnHeader10.Width = 93
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Tag = "type"
        Me.ColumnHeader5.Text = ""
        Me.ColumnHeader5.Width = 0
        '
        'pnlTopControls
        '
        Me.pnlTopControls.Controls.Add(Me.chkMplayerDisableFontConfig)
        Me.pnlTopControls.Controls.Add(Me.rbMPlayerPath2)
        Me.pnlTopControls.Controls.Add(Me.rbMPlayerPath1)
        Me.pnlTopControls.Controls.Add(Me.Panel3)
        Me.pnlTopControls.Controls.Add(Me.Label2)
        Me.pnlTopControls.Controls.Add(Me.txtMPlayerPath)
        Me.pnlTopControls.Controls.Add(Me.btnMPlayerSelect)
        Me.pnlTopControls.Controls.Add(Me.Label1)
        Me.pnlTopControls.Controls.Add(Me.txtOutputDriverCmd)
        Me.pnlTopControls.Controls.Add(Me.cmboMplayerVideoOutputDriver)
        Me.pnlTopControls.Controls.Add(Me.Label42)
        Me.pnlTopControls.Controls.Add(Me.cbResetv3CommandLine)
        Me.pnlTopControls.Controls.Add(Me.txtv3MediaPlayerCommandLine)
        Me.pnlTopControls.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopControls.Name = "pnlTopControls"
        Me.pnlTopControls.Size = New System.Drawing.Size(666, 208)
        Me.pnlTopControls.TabIndex = 4
        '
        'chkMplayerDisableFontConfig
        '
        Me.chkMplayerDisableFontConfig.AutoSize = True
        Me.chkMplayerDisableFontConfig.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMplayerDisableFontConfig.Location = New System.Drawing.Point(184, 183)
        Me.chkMplayerDisableFontConfig.Name = "chkMplayerDisableFontConfig"
        Me.chkMplayerDisableFontConfig.Size = New System.Drawing.Size(118, 17)
        Me.chkMplayerDisableFontConfig.TabIndex = 102
        Me.chkMplayerDisableFontConfig.Text = "Enable font caching"
        Me.ToolTip1.SetToolTip(Me.chkMplayerDisableFontConfig, "Turn on font caching if you want custom fonts to be used")
        Me.chkMplayerDisableFontConfig.UseVisualStyleBackColor = True
        '
        'rbMPlayerPath2
        '
        Me.rbMPlayerPath2.AutoSize = True
        Me.rbMPlayerPath2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMPlayerPath2.Location = New System.Drawing.Point(104, 88)
        Me.rbMPlayerPath2.Name = "rbMPlayerPath2"
        Me.rbMPlayerPath2.Size = New System.Drawing.Size(59, 17)
        Me.rbMPlayerPath2.TabIndex = 101
        Me.rbMPlayerPath2.TabStop = True
        Me.rbMPlayerPath2.Tag = "2"
        Me.rbMPlayerPath2.Text = "Custom"
        Me.rbMPlayerPath2.UseVisualStyleBackColor = True
        '
        'rbMPlayerPath1
        '
        Me.rbMPlayerPath1.AutoSize = True
        Me.rbMPlayerPath1.Checked = True
        Me.rbMPlayerPath1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMPlayerPath1.Location = New System.Drawing.Point(104, 62)
        Me.rbMPlayerPath1.Name = "rbMPlayerPath1"
        Me.rbMPlayerPath1.Size = New System.Drawing.Size(96, 17)
        Me.rbMPlayerPath1.TabIndex = 100
        Me.rbMPlayerPath1.TabStop = True
        Me.rbMPlayerPath1.Tag = "1"
        Me.rbMPlayerPath1.Text = "Plugin directory"
        Me.rbMPlayerPath1.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cbDownloadMPlayerPlugin)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.llSource)
        Me.Panel3.Controls.Add(Me.llWebsite)
        Me.Panel3.Controls.Add(Me.llLicense)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel3.Size = New System.Drawing.Size(666, 40)
        Me.Panel3.TabIndex = 99
        '
        'cbDownloadMPlayerPlugin
        '
        Me.cbDownloadMPlayerPlugin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDownloadMPlayerPlugin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDownloadMPlayerPlugin.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDownloadMPlayerPlugin.ForeColor = System.Drawing.Color.Black
        Me.cbDownloadMPlayerPlugin.Image = CType(resources.GetObject("cbDownloadMPlayerPlugin.Image"), System.Drawing.Image)
        Me.cbDownloadMPlayerPlugin.LeftPadding = 0
        Me.cbDownloadMPlayerPlugin.Location = New System.Drawing.Point(528, 8)
        Me.cbDownloadMPlayerPlugin.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDownloadMPlayerPlugin.Name = "cbDownloadMPlayerPlugin"
        Me.cbDownloadMPlayerPlugin.Size = New System.Drawing.Size(32, 24)
        Me.cbDownloadMPlayerPlugin.TabIndex = 104
        Me.cbDownloadMPlayerPlugin.TabStop = False
        Me.cbDownloadMPlayerPlugin.Tag = "Download MPlayer"
        Me.cbDownloadMPlayerPlugin.UseCustomColors = False
        Me.cbDownloadMPlayerPlugin.UseCustomFont = False
        Me.cbDownloadMPlayerPlugin.UseCustomTooltip = True
        Me.cbDownloadMPlayerPlugin.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(5, 5)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(491, 30)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "MPlayer is an optional free open source media player that can be configured to wo" & _
            "rk with EazyFlixPix. If you have it installed, you can configure its path and c" & _
            "ommand line parameters below."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'llSource
        '
        Me.llSource.AutoSize = True
        Me.llSource.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llSource.Location = New System.Drawing.Point(480, 8)
        Me.llSource.Name = "llSource"
        Me.llSource.Size = New System.Drawing.Size(41, 13)
        Me.llSource.TabIndex = 77
        Me.llSource.TabStop = True
        Me.llSource.Text = "Source"
        Me.ToolTip1.SetToolTip(Me.llSource, "Click to visit: http://www.mplayerhq.hu/design7/dload.html")
        Me.llSource.Visible = False
        '
        'llWebsite
        '
        Me.llWebsite.AutoSize = True
        Me.llWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llWebsite.Location = New System.Drawing.Point(573, 15)
        Me.llWebsite.Name = "llWebsite"
        Me.llWebsite.Size = New System.Drawing.Size(46, 13)
        Me.llWebsite.TabIndex = 69
        Me.llWebsite.TabStop = True
        Me.llWebsite.Text = "Website"
        Me.ToolTip1.SetToolTip(Me.llWebsite, "Click to visit: http://www.mplayerhq.hu/design7/info.html")
        '
        'llLicense
        '
        Me.llLicense.AutoSize = True
        Me.llLicense.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llLicense.Location = New System.Drawing.Point(621, 15)
        Me.llLicense.Name = "llLicense"
        Me.llLicense.Size = New System.Drawing.Size(44, 13)
        Me.llLicense.TabIndex = 70
        Me.llLicense.TabStop = True
        Me.llLicense.Text = "License"
        Me.ToolTip1.SetToolTip(Me.llLicense, "Click to open the GPL license")
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(64, 43)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 14)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "MPlayer Folder:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtMPlayerPath
        '
        Me.txtMPlayerPath.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.txtMPlayerPath.Location = New System.Drawing.Point(183, 88)
        Me.txtMPlayerPath.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMPlayerPath.Name = "txtMPlayerPath"
        Me.txtMPlayerPath.Size = New System.Drawing.Size(361, 20)
        Me.txtMPlayerPath.TabIndex = 66
        Me.ToolTip1.SetToolTip(Me.txtMPlayerPath, "If you already have MPlayer installed, select its path here")
        '
        'btnMPlayerSelect
        '
        Me.btnMPlayerSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMPlayerSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMPlayerSelect.LeftPadding = 0
        Me.btnMPlayerSelect.Location = New System.Drawing.Point(552, 88)
        Me.btnMPlayerSelect.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMPlayerSelect.Name = "btnMPlayerSelect"
        Me.btnMPlayerSelect.Size = New System.Drawing.Size(24, 19)
        Me.btnMPlayerSelect.TabIndex = 67
        Me.btnMPlayerSelect.TabStop = False
        Me.btnMPlayerSelect.Tag = "If you already have MPlayer installed, select its path here"
        Me.btnMPlayerSelect.Text = "..."
        Me.btnMPlayerSelect.UseCustomColors = False
        Me.btnMPlayerSelect.UseCustomFont = False
        Me.btnMPlayerSelect.UseCustomTooltip = True
        Me.btnMPlayerSelect.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(40, 120)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 19)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "Additional parameters"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtOutputDriverCmd
        '
        Me.txtOutputDriverCmd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputDriverCmd.Location = New System.Drawing.Point(288, 148)
        Me.txtOutputDriverCmd.Margin = New System.Windows.Forms.Padding(2)
        Me.txtOutputDriverCmd.Name = "txtOutputDriverCmd"
        Me.txtOutputDriverCmd.Size = New System.Drawing.Size(128, 21)
        Me.txtOutputDriverCmd.TabIndex = 64
        Me.txtOutputDriverCmd.Text = "-vo direct3d"
        Me.txtOutputDriverCmd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOutputDriverCmd.Visible = False
        '
        'cmboMplayerVideoOutputDriver
        '
        Me.cmboMplayerVideoOutputDriver.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboMplayerVideoOutputDriver.FormattingEnabled = True
        Me.cmboMplayerVideoOutputDriver.Items.AddRange(New Object() {"directx", "direct3d", "gl (fast)", "gl (fast - ATI cards)", "user defined"})
        Me.cmboMplayerVideoOutputDriver.Location = New System.Drawing.Point(184, 148)
        Me.cmboMplayerVideoOutputDriver.Name = "cmboMplayerVideoOutputDriver"
        Me.cmboMplayerVideoOutputDriver.Size = New System.Drawing.Size(96, 23)
        Me.cmboMplayerVideoOutputDriver.TabIndex = 63
        Me.cmboMplayerVideoOutputDriver.Text = "direct3d"
        '
        'Label42
        '
        Me.Label42.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(40, 148)
        Me.Label42.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(136, 19)
        Me.Label42.TabIndex = 62
        Me.Label42.Text = "Output driver"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbResetv3CommandLine
        '
        Me.cbResetv3CommandLine.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbResetv3CommandLine.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbResetv3CommandLine.LeftPadding = 0
        Me.cbResetv3CommandLine.Location = New System.Drawing.Point(552, 119)
        Me.cbResetv3CommandLine.Margin = New System.Windows.Forms.Padding(2)
        Me.cbResetv3CommandLine.Name = "cbResetv3CommandLine"
        Me.cbResetv3CommandLine.Size = New System.Drawing.Size(24, 19)
        Me.cbResetv3CommandLine.TabIndex = 61
        Me.cbResetv3CommandLine.TabStop = False
        Me.cbResetv3CommandLine.Tag = "reset to default"
        Me.cbResetv3CommandLine.Text = "!"
        Me.cbResetv3CommandLine.UseCustomColors = False
        Me.cbResetv3CommandLine.UseCustomFont = False
        Me.cbResetv3CommandLine.UseCustomTooltip = True
        Me.cbResetv3CommandLine.UseVisualStyleBackColor = True
        Me.cbResetv3CommandLine.Visible = False
        '
        'txtv3MediaPlayerCommandLine
        '
        Me.txtv3MediaPlayerCommandLine.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtv3MediaPlayerCommandLine.Location = New System.Drawing.Point(183, 119)
        Me.txtv3MediaPlayerCommandLine.Margin = New System.Windows.Forms.Padding(2)
        Me.txtv3MediaPlayerCommandLine.Name = "txtv3MediaPlayerCommandLine"
        Me.txtv3MediaPlayerCommandLine.Size = New System.Drawing.Size(361, 18)
        Me.txtv3MediaPlayerCommandLine.TabIndex = 60
        Me.txtv3MediaPlayerCommandLine.Tag = ""
        Me.ToolTip1.SetToolTip(Me.txtv3MediaPlayerCommandLine, "additional mplayer command line parameters")
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblVideoSettings)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 394)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(666, 24)
        Me.Panel2.TabIndex = 3
        '
        'lblVideoSettings
        '
        Me.lblVideoSettings.AutoEllipsis = True
        Me.lblVideoSettings.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblVideoSettings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideoSettings.ForeColor = System.Drawing.Color.Black
        Me.lblVideoSettings.Location = New System.Drawing.Point(0, 0)
        Me.lblVideoSettings.Name = "lblVideoSettings"
        Me.lblVideoSettings.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.lblVideoSettings.Size = New System.Drawing.Size(656, 24)
        Me.lblVideoSettings.TabIndex = 95
        Me.lblVideoSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.cbDefault)
        Me.pnlBottomControls.Controls.Add(Me.cbHelp)
        Me.pnlBottomControls.Controls.Add(Me.cbApplySettings)
        Me.pnlBottomControls.Controls.Add(Me.cbClose)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(0, 670)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Size = New System.Drawing.Size(666, 44)
        Me.pnlBottomControls.TabIndex = 1
        '
        'cbDefault
        '
        Me.cbDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbDefault.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDefault.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDefault.LeftPadding = 0
        Me.cbDefault.Location = New System.Drawing.Point(296, 8)
        Me.cbDefault.Name = "cbDefault"
        Me.cbDefault.Size = New System.Drawing.Size(204, 28)
        Me.cbDefault.TabIndex = 97
        Me.cbDefault.TabStop = False
        Me.cbDefault.Tag = ""
        Me.cbDefault.Text = "Default to .wmv settings"
        Me.cbDefault.UseCustomColors = False
        Me.cbDefault.UseCustomFont = False
        Me.cbDefault.UseCustomTooltip = True
        Me.cbDefault.UseVisualStyleBackColor = True
        Me.cbDefault.Visible = False
        '
        'cbHelp
        '
        Me.cbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbHelp.LeftPadding = 0
        Me.cbHelp.Location = New System.Drawing.Point(8, 8)
        Me.cbHelp.Name = "cbHelp"
        Me.cbHelp.Size = New System.Drawing.Size(88, 28)
        Me.cbHelp.TabIndex = 96
        Me.cbHelp.TabStop = False
        Me.cbHelp.Tag = ""
        Me.cbHelp.Text = "Help"
        Me.cbHelp.UseCustomColors = False
        Me.cbHelp.UseCustomFont = False
        Me.cbHelp.UseCustomTooltip = True
        Me.cbHelp.UseVisualStyleBackColor = True
        '
        'cbApplySettings
        '
        Me.cbApplySettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbApplySettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApplySettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApplySettings.LeftPadding = 0
        Me.cbApplySettings.Location = New System.Drawing.Point(520, 8)
        Me.cbApplySettings.Name = "cbApplySettings"
        Me.cbApplySettings.Size = New System.Drawing.Size(88, 28)
        Me.cbApplySettings.TabIndex = 95
        Me.cbApplySettings.TabStop = False
        Me.cbApplySettings.Tag = ""
        Me.cbApplySettings.Text = "Apply"
        Me.cbApplySettings.UseCustomColors = False
        Me.cbApplySettings.UseCustomFont = False
        Me.cbApplySettings.UseCustomTooltip = True
        Me.cbApplySettings.UseVisualStyleBackColor = True
        '
        'cbClose
        '
        Me.cbClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.Image = CType(resources.GetObject("cbClose.Image"), System.Drawing.Image)
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(622, 8)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.Size = New System.Drawing.Size(40, 28)
        Me.cbClose.TabIndex = 92
        Me.cbClose.TabStop = False
        Me.cbClose.Tag = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = True
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "*.exe"
        Me.OpenFileDialog1.Filter = "exe files|*.exe"
        Me.OpenFileDialog1.InitialDirectory = "c:\"
        Me.OpenFileDialog1.Title = "Select path to mplayer"
        '
        'splitContainerMain
        '
        Me.splitContainerMain.BackColor = System.Drawing.Color.White
        Me.splitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContainerMain.Location = New System.Drawing.Point(0, 0)
        Me.splitContainerMain.Name = "splitContainerMain"
        Me.splitContainerMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitContainerMain.Panel1
        '
        Me.splitContainerMain.Panel1.Controls.Add(Me.Panel1)
        '
        'splitContainerMain.Panel2
        '
        Me.splitContainerMain.Panel2.Controls.Add(Me.tabAdvancedVideo)
        Me.splitContainerMain.Size = New System.Drawing.Size(666, 606)
        Me.splitContainerMain.SplitterDistance = 418
        Me.splitContainerMain.SplitterWidth = 8
        Me.splitContainerMain.TabIndex = 6
        '
        'frmAdvancedVideoSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(682, 748)
        Me.Controls.Add(Me.pnlBackFill)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAdvancedVideoSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MPlayer Settings"
        Me.Controls.SetChildIndex(Me.pnlBackFill, 0)
        Me.pnlBackFill.ResumeLayout(False)
        Me.tabAdvancedVideo.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.pnlBottomFill.ResumeLayout(False)
        Me.pnlBottomFill.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.tabcontrolUser.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.pnlTopControls.ResumeLayout(False)
        Me.pnlTopControls.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.pnlBottomControls.ResumeLayout(False)
        Me.splitContainerMain.Panel1.ResumeLayout(False)
        Me.splitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBackFill As System.Windows.Forms.Panel
    Friend WithEvents tabAdvancedVideo As MyMediaViewer.EZFP_TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents lstvDemuxer As MyMediaViewer.EZFP_Listview
    Friend WithEvents Key As System.Windows.Forms.ColumnHeader
    Friend WithEvents Value As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstvVideoCodec As MyMediaViewer.EZFP_Listview
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lstvAudioCodec As MyMediaViewer.EZFP_Listview
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents cbClose As MyMediaViewer.EZFP_Button
    Friend WithEvents tabcontrolUser As MyMediaViewer.EZFP_TabControl
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents lstvUser As MyMediaViewer.EZFP_Listview
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblVideoSettings As System.Windows.Forms.Label
    Friend WithEvents pnlTopControls As System.Windows.Forms.Panel
    Friend WithEvents txtOutputDriverCmd As System.Windows.Forms.TextBox
    Friend WithEvents cmboMplayerVideoOutputDriver As System.Windows.Forms.ComboBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents cbResetv3CommandLine As MyMediaViewer.EZFP_Button
    Friend WithEvents txtv3MediaPlayerCommandLine As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbApplySettings As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlBottomFill As System.Windows.Forms.Panel
    Friend WithEvents txtMPlayerCommandLine As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtMPlayerPath As System.Windows.Forms.TextBox
    Friend WithEvents btnMPlayerSelect As MyMediaViewer.EZFP_Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cbHelp As MyMediaViewer.EZFP_Button
    Friend WithEvents llWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents llLicense As System.Windows.Forms.LinkLabel
    Friend WithEvents llSource As System.Windows.Forms.LinkLabel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cbDownloadMPlayerPlugin As MyMediaViewer.EZFP_Button
    Friend WithEvents cbDefault As MyMediaViewer.EZFP_Button
    Friend WithEvents rbMPlayerPath2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMPlayerPath1 As System.Windows.Forms.RadioButton
    Friend WithEvents chkMplayerDisableFontConfig As System.Windows.Forms.CheckBox
    Friend WithEvents splitContainerMain As MyMediaViewer.DoubleBufferedSplitContainer
End Class
