<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInternetContentBrowser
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
        Me.pnlNav = New System.Windows.Forms.Panel()
        Me.txtURL = New System.Windows.Forms.TextBox()
        Me.pnlURL = New System.Windows.Forms.Panel()
        Me.cbGo = New MyMediaViewer.EZFP_Button()
        Me.cbRefresh = New MyMediaViewer.EZFP_Button()
        Me.cbForward = New MyMediaViewer.EZFP_Button()
        Me.cbBack = New MyMediaViewer.EZFP_Button()
        Me.splitMain = New System.Windows.Forms.SplitContainer()
        Me.wbBrowser = New MyMediaViewer.EZFP_Webbrowser()
        Me.splitContent = New System.Windows.Forms.SplitContainer()
        Me.lstvContent = New System.Windows.Forms.ListView()
        Me.colContentName = New System.Windows.Forms.ColumnHeader()
        Me.colContentType = New System.Windows.Forms.ColumnHeader()
        Me.colContentURL = New System.Windows.Forms.ColumnHeader()
        Me.pnlContentTop = New System.Windows.Forms.Panel()
        Me.lblFoundContent = New System.Windows.Forms.Label()
        Me.cbSelectAll = New MyMediaViewer.EZFP_Button()
        Me.pnlSaveTo = New System.Windows.Forms.Panel()
        Me.pnlSaveFolder = New System.Windows.Forms.Panel()
        Me.cmboSaveFolder = New System.Windows.Forms.ComboBox()
        Me.cbSelectFolder = New MyMediaViewer.EZFP_Button()
        Me.lblSaveTo = New System.Windows.Forms.Label()
        Me.cbDownload = New MyMediaViewer.EZFP_Button()
        Me.lstvDownloads = New System.Windows.Forms.ListView()
        Me.colDownloadName = New System.Windows.Forms.ColumnHeader()
        Me.colDownloadStatus = New System.Windows.Forms.ColumnHeader()
        Me.colDownloadSize = New System.Windows.Forms.ColumnHeader()
        Me.colDownloadFolder = New System.Windows.Forms.ColumnHeader()
        Me.lblDownloads = New System.Windows.Forms.Label()
        Me.pnlDownloadButtons = New System.Windows.Forms.Panel()
        Me.cbOpenFolder = New MyMediaViewer.EZFP_Button()
        Me.cbClearDownloads = New MyMediaViewer.EZFP_Button()
        Me.cbCancelDownload = New MyMediaViewer.EZFP_Button()
        Me.bgwScanPage = New System.ComponentModel.BackgroundWorker()
        Me.bgwDownload = New System.ComponentModel.BackgroundWorker()
        Me.tmrDownloadStatus = New System.Windows.Forms.Timer(Me.components)
        Me.pnlNav.SuspendLayout()
        Me.pnlURL.SuspendLayout()
        Me.pnlContentTop.SuspendLayout()
        Me.pnlSaveTo.SuspendLayout()
        Me.pnlSaveFolder.SuspendLayout()
        Me.pnlDownloadButtons.SuspendLayout()
        Me.SuspendLayout()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitContent, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'pnlNav
        '
        Me.pnlNav.BackColor = System.Drawing.Color.White
        Me.pnlNav.Controls.Add(Me.pnlURL)
        Me.pnlNav.Controls.Add(Me.cbGo)
        Me.pnlNav.Controls.Add(Me.cbRefresh)
        Me.pnlNav.Controls.Add(Me.cbForward)
        Me.pnlNav.Controls.Add(Me.cbBack)
        Me.pnlNav.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlNav.Name = "pnlNav"
        Me.pnlNav.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlNav.Size = New System.Drawing.Size(984, 38)
        Me.pnlNav.TabIndex = 1
        '
        'pnlURL
        '
        Me.pnlURL.Controls.Add(Me.txtURL)
        Me.pnlURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlURL.Name = "pnlURL"
        Me.pnlURL.Padding = New System.Windows.Forms.Padding(6, 4, 6, 0)
        Me.pnlURL.Size = New System.Drawing.Size(700, 28)
        Me.pnlURL.TabIndex = 3
        '
        'txtURL
        '
        Me.txtURL.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.txtURL.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.txtURL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtURL.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(688, 23)
        Me.txtURL.TabIndex = 0
        '
        'cbGo
        '
        Me.cbGo.AlwaysShowDropdownMenu = False
        Me.cbGo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbGo.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbGo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGo.LeftPadding = 0
        Me.cbGo.Name = "cbGo"
        Me.cbGo.ShowDropdownArrow = False
        Me.cbGo.Size = New System.Drawing.Size(60, 28)
        Me.cbGo.TabIndex = 4
        Me.cbGo.Text = "Go"
        Me.cbGo.UseCustomColors = False
        Me.cbGo.UseCustomFont = False
        Me.cbGo.UseCustomTooltip = False
        Me.cbGo.UseVisualStyleBackColor = True
        '
        'cbRefresh
        '
        Me.cbRefresh.AlwaysShowDropdownMenu = False
        Me.cbRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRefresh.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRefresh.LeftPadding = 0
        Me.cbRefresh.Name = "cbRefresh"
        Me.cbRefresh.ShowDropdownArrow = False
        Me.cbRefresh.Size = New System.Drawing.Size(64, 28)
        Me.cbRefresh.TabIndex = 2
        Me.cbRefresh.Text = "Reload"
        Me.cbRefresh.UseCustomColors = False
        Me.cbRefresh.UseCustomFont = False
        Me.cbRefresh.UseCustomTooltip = False
        Me.cbRefresh.UseVisualStyleBackColor = True
        '
        'cbForward
        '
        Me.cbForward.AlwaysShowDropdownMenu = False
        Me.cbForward.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbForward.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbForward.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbForward.LeftPadding = 0
        Me.cbForward.Name = "cbForward"
        Me.cbForward.ShowDropdownArrow = False
        Me.cbForward.Size = New System.Drawing.Size(36, 28)
        Me.cbForward.TabIndex = 1
        Me.cbForward.Text = ">"
        Me.cbForward.UseCustomColors = False
        Me.cbForward.UseCustomFont = False
        Me.cbForward.UseCustomTooltip = False
        Me.cbForward.UseVisualStyleBackColor = True
        '
        'cbBack
        '
        Me.cbBack.AlwaysShowDropdownMenu = False
        Me.cbBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBack.LeftPadding = 0
        Me.cbBack.Name = "cbBack"
        Me.cbBack.ShowDropdownArrow = False
        Me.cbBack.Size = New System.Drawing.Size(36, 28)
        Me.cbBack.TabIndex = 0
        Me.cbBack.Text = "<"
        Me.cbBack.UseCustomColors = False
        Me.cbBack.UseCustomFont = False
        Me.cbBack.UseCustomTooltip = False
        Me.cbBack.UseVisualStyleBackColor = True
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Name = "splitMain"
        Me.splitMain.Size = New System.Drawing.Size(984, 600)
        Me.splitMain.SplitterDistance = 640
        Me.splitMain.TabIndex = 0
        Me.splitMain.Panel1.Controls.Add(Me.wbBrowser)
        Me.splitMain.Panel2.Controls.Add(Me.splitContent)
        '
        'wbBrowser
        '
        Me.wbBrowser.CustomZoom = 100
        Me.wbBrowser.CustomZoomPercentage = 0
        Me.wbBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbBrowser.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbBrowser.Name = "wbBrowser"
        Me.wbBrowser.ScriptErrorsSuppressed = True
        Me.wbBrowser.Size = New System.Drawing.Size(640, 600)
        Me.wbBrowser.TabIndex = 0
        Me.wbBrowser.UseCustomPercentageHighDPIOnly = False
        Me.wbBrowser.UseGlobalZoom = True
        '
        'splitContent
        '
        Me.splitContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitContent.Name = "splitContent"
        Me.splitContent.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.splitContent.Size = New System.Drawing.Size(340, 600)
        Me.splitContent.SplitterDistance = 330
        Me.splitContent.TabIndex = 0
        Me.splitContent.Panel1.Controls.Add(Me.lstvContent)
        Me.splitContent.Panel1.Controls.Add(Me.pnlContentTop)
        Me.splitContent.Panel1.Controls.Add(Me.pnlSaveTo)
        Me.splitContent.Panel2.Controls.Add(Me.lstvDownloads)
        Me.splitContent.Panel2.Controls.Add(Me.lblDownloads)
        Me.splitContent.Panel2.Controls.Add(Me.pnlDownloadButtons)
        '
        'lstvContent
        '
        Me.lstvContent.CheckBoxes = True
        Me.lstvContent.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colContentName, Me.colContentType, Me.colContentURL})
        Me.lstvContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvContent.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvContent.FullRowSelect = True
        Me.lstvContent.HideSelection = False
        Me.lstvContent.Name = "lstvContent"
        Me.lstvContent.Size = New System.Drawing.Size(340, 230)
        Me.lstvContent.TabIndex = 1
        Me.lstvContent.UseCompatibleStateImageBehavior = False
        Me.lstvContent.View = System.Windows.Forms.View.Details
        '
        'colContentName
        '
        Me.colContentName.Text = "Name"
        Me.colContentName.Width = 170
        '
        'colContentType
        '
        Me.colContentType.Text = "Type"
        Me.colContentType.Width = 50
        '
        'colContentURL
        '
        Me.colContentURL.Text = "Address"
        Me.colContentURL.Width = 300
        '
        'pnlContentTop
        '
        Me.pnlContentTop.Controls.Add(Me.lblFoundContent)
        Me.pnlContentTop.Controls.Add(Me.cbSelectAll)
        Me.pnlContentTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContentTop.Name = "pnlContentTop"
        Me.pnlContentTop.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.pnlContentTop.Size = New System.Drawing.Size(340, 30)
        Me.pnlContentTop.TabIndex = 0
        '
        'lblFoundContent
        '
        Me.lblFoundContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFoundContent.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFoundContent.Name = "lblFoundContent"
        Me.lblFoundContent.Size = New System.Drawing.Size(260, 26)
        Me.lblFoundContent.TabIndex = 0
        Me.lblFoundContent.Text = "Content found on this page"
        Me.lblFoundContent.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbSelectAll
        '
        Me.cbSelectAll.AlwaysShowDropdownMenu = False
        Me.cbSelectAll.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectAll.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectAll.LeftPadding = 0
        Me.cbSelectAll.Name = "cbSelectAll"
        Me.cbSelectAll.ShowDropdownArrow = False
        Me.cbSelectAll.Size = New System.Drawing.Size(80, 26)
        Me.cbSelectAll.TabIndex = 1
        Me.cbSelectAll.Text = "Select all"
        Me.cbSelectAll.UseCustomColors = False
        Me.cbSelectAll.UseCustomFont = False
        Me.cbSelectAll.UseCustomTooltip = False
        Me.cbSelectAll.UseVisualStyleBackColor = True
        '
        'pnlSaveTo
        '
        Me.pnlSaveTo.Controls.Add(Me.cbDownload)
        Me.pnlSaveTo.Controls.Add(Me.pnlSaveFolder)
        Me.pnlSaveTo.Controls.Add(Me.lblSaveTo)
        Me.pnlSaveTo.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSaveTo.Name = "pnlSaveTo"
        Me.pnlSaveTo.Padding = New System.Windows.Forms.Padding(0, 4, 0, 4)
        Me.pnlSaveTo.Size = New System.Drawing.Size(340, 96)
        Me.pnlSaveTo.TabIndex = 2
        '
        'lblSaveTo
        '
        Me.lblSaveTo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblSaveTo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaveTo.Name = "lblSaveTo"
        Me.lblSaveTo.Size = New System.Drawing.Size(340, 22)
        Me.lblSaveTo.TabIndex = 0
        Me.lblSaveTo.Text = "Save to folder"
        Me.lblSaveTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSaveFolder
        '
        Me.pnlSaveFolder.Controls.Add(Me.cmboSaveFolder)
        Me.pnlSaveFolder.Controls.Add(Me.cbSelectFolder)
        Me.pnlSaveFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSaveFolder.Name = "pnlSaveFolder"
        Me.pnlSaveFolder.Size = New System.Drawing.Size(340, 28)
        Me.pnlSaveFolder.TabIndex = 1
        '
        'cmboSaveFolder
        '
        Me.cmboSaveFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmboSaveFolder.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboSaveFolder.FormattingEnabled = True
        Me.cmboSaveFolder.Name = "cmboSaveFolder"
        Me.cmboSaveFolder.Size = New System.Drawing.Size(300, 23)
        Me.cmboSaveFolder.TabIndex = 0
        '
        'cbSelectFolder
        '
        Me.cbSelectFolder.AlwaysShowDropdownMenu = False
        Me.cbSelectFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectFolder.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSelectFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectFolder.LeftPadding = 0
        Me.cbSelectFolder.Name = "cbSelectFolder"
        Me.cbSelectFolder.ShowDropdownArrow = False
        Me.cbSelectFolder.Size = New System.Drawing.Size(36, 26)
        Me.cbSelectFolder.TabIndex = 1
        Me.cbSelectFolder.Text = "..."
        Me.cbSelectFolder.UseCustomColors = False
        Me.cbSelectFolder.UseCustomFont = False
        Me.cbSelectFolder.UseCustomTooltip = False
        Me.cbSelectFolder.UseVisualStyleBackColor = True
        '
        'cbDownload
        '
        Me.cbDownload.AlwaysShowDropdownMenu = False
        Me.cbDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDownload.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.cbDownload.Enabled = False
        Me.cbDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDownload.LeftPadding = 0
        Me.cbDownload.Name = "cbDownload"
        Me.cbDownload.ShowDropdownArrow = False
        Me.cbDownload.Size = New System.Drawing.Size(340, 32)
        Me.cbDownload.TabIndex = 2
        Me.cbDownload.Text = "Download selected"
        Me.cbDownload.UseCustomColors = False
        Me.cbDownload.UseCustomFont = False
        Me.cbDownload.UseCustomTooltip = False
        Me.cbDownload.UseVisualStyleBackColor = True
        '
        'lstvDownloads
        '
        Me.lstvDownloads.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDownloadName, Me.colDownloadStatus, Me.colDownloadSize, Me.colDownloadFolder})
        Me.lstvDownloads.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvDownloads.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvDownloads.FullRowSelect = True
        Me.lstvDownloads.HideSelection = False
        Me.lstvDownloads.Name = "lstvDownloads"
        Me.lstvDownloads.Size = New System.Drawing.Size(340, 200)
        Me.lstvDownloads.TabIndex = 1
        Me.lstvDownloads.UseCompatibleStateImageBehavior = False
        Me.lstvDownloads.View = System.Windows.Forms.View.Details
        '
        'colDownloadName
        '
        Me.colDownloadName.Text = "File"
        Me.colDownloadName.Width = 150
        '
        'colDownloadStatus
        '
        Me.colDownloadStatus.Text = "Status"
        Me.colDownloadStatus.Width = 100
        '
        'colDownloadSize
        '
        Me.colDownloadSize.Text = "Size"
        Me.colDownloadSize.Width = 110
        '
        'colDownloadFolder
        '
        Me.colDownloadFolder.Text = "Folder"
        Me.colDownloadFolder.Width = 200
        '
        'lblDownloads
        '
        Me.lblDownloads.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDownloads.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownloads.Name = "lblDownloads"
        Me.lblDownloads.Size = New System.Drawing.Size(340, 24)
        Me.lblDownloads.TabIndex = 0
        Me.lblDownloads.Text = "Downloads"
        Me.lblDownloads.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlDownloadButtons
        '
        Me.pnlDownloadButtons.Controls.Add(Me.cbCancelDownload)
        Me.pnlDownloadButtons.Controls.Add(Me.cbClearDownloads)
        Me.pnlDownloadButtons.Controls.Add(Me.cbOpenFolder)
        Me.pnlDownloadButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDownloadButtons.Name = "pnlDownloadButtons"
        Me.pnlDownloadButtons.Padding = New System.Windows.Forms.Padding(0, 3, 0, 3)
        Me.pnlDownloadButtons.Size = New System.Drawing.Size(340, 34)
        Me.pnlDownloadButtons.TabIndex = 2
        '
        'cbOpenFolder
        '
        Me.cbOpenFolder.AlwaysShowDropdownMenu = False
        Me.cbOpenFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOpenFolder.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOpenFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOpenFolder.LeftPadding = 0
        Me.cbOpenFolder.Name = "cbOpenFolder"
        Me.cbOpenFolder.ShowDropdownArrow = False
        Me.cbOpenFolder.Size = New System.Drawing.Size(90, 28)
        Me.cbOpenFolder.TabIndex = 2
        Me.cbOpenFolder.Text = "Open folder"
        Me.cbOpenFolder.UseCustomColors = False
        Me.cbOpenFolder.UseCustomFont = False
        Me.cbOpenFolder.UseCustomTooltip = False
        Me.cbOpenFolder.UseVisualStyleBackColor = True
        '
        'cbClearDownloads
        '
        Me.cbClearDownloads.AlwaysShowDropdownMenu = False
        Me.cbClearDownloads.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClearDownloads.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClearDownloads.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClearDownloads.LeftPadding = 0
        Me.cbClearDownloads.Name = "cbClearDownloads"
        Me.cbClearDownloads.ShowDropdownArrow = False
        Me.cbClearDownloads.Size = New System.Drawing.Size(80, 28)
        Me.cbClearDownloads.TabIndex = 1
        Me.cbClearDownloads.Text = "Clear list"
        Me.cbClearDownloads.UseCustomColors = False
        Me.cbClearDownloads.UseCustomFont = False
        Me.cbClearDownloads.UseCustomTooltip = False
        Me.cbClearDownloads.UseVisualStyleBackColor = True
        '
        'cbCancelDownload
        '
        Me.cbCancelDownload.AlwaysShowDropdownMenu = False
        Me.cbCancelDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCancelDownload.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbCancelDownload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCancelDownload.LeftPadding = 0
        Me.cbCancelDownload.Name = "cbCancelDownload"
        Me.cbCancelDownload.ShowDropdownArrow = False
        Me.cbCancelDownload.Size = New System.Drawing.Size(70, 28)
        Me.cbCancelDownload.TabIndex = 0
        Me.cbCancelDownload.Text = "Cancel"
        Me.cbCancelDownload.UseCustomColors = False
        Me.cbCancelDownload.UseCustomFont = False
        Me.cbCancelDownload.UseCustomTooltip = False
        Me.cbCancelDownload.UseVisualStyleBackColor = True
        '
        'bgwScanPage
        '
        Me.bgwScanPage.WorkerSupportsCancellation = True
        '
        'bgwDownload
        '
        Me.bgwDownload.WorkerReportsProgress = True
        '
        'tmrDownloadStatus
        '
        Me.tmrDownloadStatus.Interval = 1000
        '
        'frmInternetContentBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1000, 680)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.pnlNav)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(640, 400)
        Me.Name = "frmInternetContentBrowser"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EazyFlixPix Browser"
        Me.Controls.SetChildIndex(Me.pnlNav, 0)
        Me.Controls.SetChildIndex(Me.splitMain, 0)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitContent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlNav.ResumeLayout(False)
        Me.pnlURL.ResumeLayout(False)
        Me.pnlContentTop.ResumeLayout(False)
        Me.pnlSaveTo.ResumeLayout(False)
        Me.pnlSaveFolder.ResumeLayout(False)
        Me.pnlDownloadButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlNav As System.Windows.Forms.Panel
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents pnlURL As System.Windows.Forms.Panel
    Friend WithEvents cbGo As MyMediaViewer.EZFP_Button
    Friend WithEvents cbRefresh As MyMediaViewer.EZFP_Button
    Friend WithEvents cbForward As MyMediaViewer.EZFP_Button
    Friend WithEvents cbBack As MyMediaViewer.EZFP_Button
    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents wbBrowser As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents splitContent As System.Windows.Forms.SplitContainer
    Friend WithEvents lstvContent As System.Windows.Forms.ListView
    Friend WithEvents colContentName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colContentType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colContentURL As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlContentTop As System.Windows.Forms.Panel
    Friend WithEvents lblFoundContent As System.Windows.Forms.Label
    Friend WithEvents cbSelectAll As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlSaveTo As System.Windows.Forms.Panel
    Friend WithEvents pnlSaveFolder As System.Windows.Forms.Panel
    Friend WithEvents cmboSaveFolder As System.Windows.Forms.ComboBox
    Friend WithEvents cbSelectFolder As MyMediaViewer.EZFP_Button
    Friend WithEvents lblSaveTo As System.Windows.Forms.Label
    Friend WithEvents cbDownload As MyMediaViewer.EZFP_Button
    Friend WithEvents lstvDownloads As System.Windows.Forms.ListView
    Friend WithEvents colDownloadName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDownloadStatus As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDownloadSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDownloadFolder As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDownloads As System.Windows.Forms.Label
    Friend WithEvents pnlDownloadButtons As System.Windows.Forms.Panel
    Friend WithEvents cbOpenFolder As MyMediaViewer.EZFP_Button
    Friend WithEvents cbClearDownloads As MyMediaViewer.EZFP_Button
    Friend WithEvents cbCancelDownload As MyMediaViewer.EZFP_Button
    Friend WithEvents bgwScanPage As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwDownload As System.ComponentModel.BackgroundWorker
    Friend WithEvents tmrDownloadStatus As System.Windows.Forms.Timer
End Class
