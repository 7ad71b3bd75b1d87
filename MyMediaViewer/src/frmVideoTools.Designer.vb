<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVideoTools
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
        Me.pnlBack = New MyMediaViewer.DoubleBufferedPanel()
        Me.txtStatus = New System.Windows.Forms.TextBox()
        Me.pnlOptions = New System.Windows.Forms.Panel()
        Me.pnlScreenshot = New System.Windows.Forms.Panel()
        Me.lblScreenshotTime = New System.Windows.Forms.Label()
        Me.dtpScreenshotTime = New System.Windows.Forms.DateTimePicker()
        Me.pnlTrim = New System.Windows.Forms.Panel()
        Me.lblTrimStart = New System.Windows.Forms.Label()
        Me.dtpTrimStart = New System.Windows.Forms.DateTimePicker()
        Me.lblTrimEnd = New System.Windows.Forms.Label()
        Me.dtpTrimEnd = New System.Windows.Forms.DateTimePicker()
        Me.pnlSpeed = New System.Windows.Forms.Panel()
        Me.lblSpeed = New System.Windows.Forms.Label()
        Me.cmboSpeed = New System.Windows.Forms.ComboBox()
        Me.chkSpeedMute = New System.Windows.Forms.CheckBox()
        Me.pnlContactSheet = New System.Windows.Forms.Panel()
        Me.lblSheetColumns = New System.Windows.Forms.Label()
        Me.nSheetColumns = New System.Windows.Forms.NumericUpDown()
        Me.lblSheetRows = New System.Windows.Forms.Label()
        Me.nSheetRows = New System.Windows.Forms.NumericUpDown()
        Me.lblSheetWidth = New System.Windows.Forms.Label()
        Me.nSheetWidth = New System.Windows.Forms.NumericUpDown()
        Me.pnlGIF = New System.Windows.Forms.Panel()
        Me.lblGIFStart = New System.Windows.Forms.Label()
        Me.dtpGIFStart = New System.Windows.Forms.DateTimePicker()
        Me.lblGIFEnd = New System.Windows.Forms.Label()
        Me.dtpGIFEnd = New System.Windows.Forms.DateTimePicker()
        Me.lblGIFWidth = New System.Windows.Forms.Label()
        Me.nGIFWidth = New System.Windows.Forms.NumericUpDown()
        Me.pnlSettings = New System.Windows.Forms.Panel()
        Me.lblQuality = New System.Windows.Forms.Label()
        Me.cmboQuality = New System.Windows.Forms.ComboBox()
        Me.pnlOutputFolder = New System.Windows.Forms.Panel()
        Me.lblOutputFolder = New System.Windows.Forms.Label()
        Me.pnlOutputFolderRow = New System.Windows.Forms.Panel()
        Me.txtOutputFolder = New System.Windows.Forms.TextBox()
        Me.cbSelectOutputFolder = New MyMediaViewer.EZFP_Button()
        Me.pnlVideos = New System.Windows.Forms.Panel()
        Me.lstVideos = New System.Windows.Forms.ListBox()
        Me.lblVideos = New System.Windows.Forms.Label()
        Me.pnlVideoButtons = New System.Windows.Forms.Panel()
        Me.cbVideoRemove = New MyMediaViewer.EZFP_Button()
        Me.cbVideoMoveDown = New MyMediaViewer.EZFP_Button()
        Me.cbVideoMoveUp = New MyMediaViewer.EZFP_Button()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbScreenshotSettings = New MyMediaViewer.EZFP_Button()
        Me.cbGo = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        Me.popupSaveTo = New MyMediaViewer.CustomizableContextMenuStrip()
        Me.SelectFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QuickAccessToolStripMenuItem = New MyMediaViewer.EZFP_ToolStripMenuItem()
        Me.pnlBack.SuspendLayout()
        Me.pnlOptions.SuspendLayout()
        Me.pnlScreenshot.SuspendLayout()
        Me.pnlTrim.SuspendLayout()
        Me.pnlSpeed.SuspendLayout()
        Me.pnlContactSheet.SuspendLayout()
        Me.pnlGIF.SuspendLayout()
        Me.pnlSettings.SuspendLayout()
        Me.pnlOutputFolder.SuspendLayout()
        Me.pnlOutputFolderRow.SuspendLayout()
        Me.pnlVideos.SuspendLayout()
        Me.pnlVideoButtons.SuspendLayout()
        Me.pnlBottomControls.SuspendLayout()
        Me.popupSaveTo.SuspendLayout()
        Me.SuspendLayout()
        CType(Me.nSheetColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nSheetRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nSheetWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nGIFWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'pnlBack
        '
        Me.pnlBack.BackColor = System.Drawing.Color.White
        Me.pnlBack.Controls.Add(Me.txtStatus)
        Me.pnlBack.Controls.Add(Me.pnlOptions)
        Me.pnlBack.Controls.Add(Me.pnlOutputFolder)
        Me.pnlBack.Controls.Add(Me.pnlVideos)
        Me.pnlBack.Controls.Add(Me.lblDescription)
        Me.pnlBack.Location = New System.Drawing.Point(8, 26)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlBack.Size = New System.Drawing.Size(684, 470)
        Me.pnlBack.TabIndex = 0
        '
        'txtStatus
        '
        Me.txtStatus.BackColor = System.Drawing.Color.White
        Me.txtStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtStatus.Font = New System.Drawing.Font("Consolas", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStatus.Multiline = True
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.ReadOnly = True
        Me.txtStatus.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtStatus.Size = New System.Drawing.Size(664, 100)
        Me.txtStatus.TabIndex = 4
        '
        'pnlOptions
        '
        Me.pnlOptions.Controls.Add(Me.pnlSettings)
        Me.pnlOptions.Controls.Add(Me.pnlGIF)
        Me.pnlOptions.Controls.Add(Me.pnlContactSheet)
        Me.pnlOptions.Controls.Add(Me.pnlSpeed)
        Me.pnlOptions.Controls.Add(Me.pnlTrim)
        Me.pnlOptions.Controls.Add(Me.pnlScreenshot)
        Me.pnlOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOptions.Name = "pnlOptions"
        Me.pnlOptions.Size = New System.Drawing.Size(664, 40)
        Me.pnlOptions.TabIndex = 3
        '
        'pnlScreenshot
        '
        Me.pnlScreenshot.Controls.Add(Me.lblScreenshotTime)
        Me.pnlScreenshot.Controls.Add(Me.dtpScreenshotTime)
        Me.pnlScreenshot.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlScreenshot.Name = "pnlScreenshot"
        Me.pnlScreenshot.Size = New System.Drawing.Size(664, 40)
        Me.pnlScreenshot.TabIndex = 0
        '
        'lblScreenshotTime
        '
        Me.lblScreenshotTime.AutoSize = True
        Me.lblScreenshotTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblScreenshotTime.Location = New System.Drawing.Point(0, 12)
        Me.lblScreenshotTime.Name = "lblScreenshotTime"
        Me.lblScreenshotTime.Size = New System.Drawing.Size(110, 15)
        Me.lblScreenshotTime.TabIndex = 0
        Me.lblScreenshotTime.Text = "Time in the video"
        '
        'dtpScreenshotTime
        '
        Me.dtpScreenshotTime.CustomFormat = "HH:mm:ss"
        Me.dtpScreenshotTime.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpScreenshotTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpScreenshotTime.Location = New System.Drawing.Point(130, 8)
        Me.dtpScreenshotTime.Name = "dtpScreenshotTime"
        Me.dtpScreenshotTime.ShowUpDown = True
        Me.dtpScreenshotTime.Size = New System.Drawing.Size(90, 21)
        Me.dtpScreenshotTime.TabIndex = 1
        Me.dtpScreenshotTime.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'pnlTrim
        '
        Me.pnlTrim.Controls.Add(Me.lblTrimStart)
        Me.pnlTrim.Controls.Add(Me.dtpTrimStart)
        Me.pnlTrim.Controls.Add(Me.lblTrimEnd)
        Me.pnlTrim.Controls.Add(Me.dtpTrimEnd)
        Me.pnlTrim.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTrim.Name = "pnlTrim"
        Me.pnlTrim.Size = New System.Drawing.Size(664, 40)
        Me.pnlTrim.TabIndex = 1
        '
        'lblTrimStart
        '
        Me.lblTrimStart.AutoSize = True
        Me.lblTrimStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrimStart.Location = New System.Drawing.Point(0, 12)
        Me.lblTrimStart.Name = "lblTrimStart"
        Me.lblTrimStart.Size = New System.Drawing.Size(35, 15)
        Me.lblTrimStart.TabIndex = 0
        Me.lblTrimStart.Text = "Start"
        '
        'dtpTrimStart
        '
        Me.dtpTrimStart.CustomFormat = "HH:mm:ss"
        Me.dtpTrimStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTrimStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTrimStart.Location = New System.Drawing.Point(50, 8)
        Me.dtpTrimStart.Name = "dtpTrimStart"
        Me.dtpTrimStart.ShowUpDown = True
        Me.dtpTrimStart.Size = New System.Drawing.Size(90, 21)
        Me.dtpTrimStart.TabIndex = 1
        Me.dtpTrimStart.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblTrimEnd
        '
        Me.lblTrimEnd.AutoSize = True
        Me.lblTrimEnd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrimEnd.Location = New System.Drawing.Point(170, 12)
        Me.lblTrimEnd.Name = "lblTrimEnd"
        Me.lblTrimEnd.Size = New System.Drawing.Size(30, 15)
        Me.lblTrimEnd.TabIndex = 2
        Me.lblTrimEnd.Text = "End"
        '
        'dtpTrimEnd
        '
        Me.dtpTrimEnd.CustomFormat = "HH:mm:ss"
        Me.dtpTrimEnd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpTrimEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpTrimEnd.Location = New System.Drawing.Point(210, 8)
        Me.dtpTrimEnd.Name = "dtpTrimEnd"
        Me.dtpTrimEnd.ShowUpDown = True
        Me.dtpTrimEnd.Size = New System.Drawing.Size(90, 21)
        Me.dtpTrimEnd.TabIndex = 3
        Me.dtpTrimEnd.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'pnlSpeed
        '
        Me.pnlSpeed.Controls.Add(Me.lblSpeed)
        Me.pnlSpeed.Controls.Add(Me.cmboSpeed)
        Me.pnlSpeed.Controls.Add(Me.chkSpeedMute)
        Me.pnlSpeed.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpeed.Name = "pnlSpeed"
        Me.pnlSpeed.Size = New System.Drawing.Size(664, 40)
        Me.pnlSpeed.TabIndex = 2
        '
        'lblSpeed
        '
        Me.lblSpeed.AutoSize = True
        Me.lblSpeed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSpeed.Location = New System.Drawing.Point(0, 12)
        Me.lblSpeed.Name = "lblSpeed"
        Me.lblSpeed.Size = New System.Drawing.Size(40, 15)
        Me.lblSpeed.TabIndex = 0
        Me.lblSpeed.Text = "Speed"
        '
        'cmboSpeed
        '
        Me.cmboSpeed.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboSpeed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboSpeed.FormattingEnabled = True
        Me.cmboSpeed.Items.AddRange(New Object() {"0.25x", "0.5x", "0.75x", "1.25x", "1.5x", "2x", "3x", "4x"})
        Me.cmboSpeed.Location = New System.Drawing.Point(50, 8)
        Me.cmboSpeed.Name = "cmboSpeed"
        Me.cmboSpeed.Size = New System.Drawing.Size(90, 23)
        Me.cmboSpeed.TabIndex = 1
        '
        'chkSpeedMute
        '
        Me.chkSpeedMute.AutoSize = True
        Me.chkSpeedMute.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSpeedMute.Location = New System.Drawing.Point(160, 10)
        Me.chkSpeedMute.Name = "chkSpeedMute"
        Me.chkSpeedMute.Size = New System.Drawing.Size(100, 19)
        Me.chkSpeedMute.TabIndex = 2
        Me.chkSpeedMute.Text = "Remove audio"
        Me.chkSpeedMute.UseVisualStyleBackColor = True
        '
        'pnlContactSheet
        '
        Me.pnlContactSheet.Controls.Add(Me.lblSheetColumns)
        Me.pnlContactSheet.Controls.Add(Me.nSheetColumns)
        Me.pnlContactSheet.Controls.Add(Me.lblSheetRows)
        Me.pnlContactSheet.Controls.Add(Me.nSheetRows)
        Me.pnlContactSheet.Controls.Add(Me.lblSheetWidth)
        Me.pnlContactSheet.Controls.Add(Me.nSheetWidth)
        Me.pnlContactSheet.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlContactSheet.Name = "pnlContactSheet"
        Me.pnlContactSheet.Size = New System.Drawing.Size(664, 40)
        Me.pnlContactSheet.TabIndex = 3
        '
        'lblSheetColumns
        '
        Me.lblSheetColumns.AutoSize = True
        Me.lblSheetColumns.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheetColumns.Location = New System.Drawing.Point(0, 12)
        Me.lblSheetColumns.Name = "lblSheetColumns"
        Me.lblSheetColumns.Size = New System.Drawing.Size(55, 15)
        Me.lblSheetColumns.TabIndex = 0
        Me.lblSheetColumns.Text = "Columns"
        '
        'nSheetColumns
        '
        Me.nSheetColumns.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nSheetColumns.Location = New System.Drawing.Point(60, 8)
        Me.nSheetColumns.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nSheetColumns.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nSheetColumns.Name = "nSheetColumns"
        Me.nSheetColumns.Size = New System.Drawing.Size(50, 21)
        Me.nSheetColumns.TabIndex = 1
        Me.nSheetColumns.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'lblSheetRows
        '
        Me.lblSheetRows.AutoSize = True
        Me.lblSheetRows.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheetRows.Location = New System.Drawing.Point(125, 12)
        Me.lblSheetRows.Name = "lblSheetRows"
        Me.lblSheetRows.Size = New System.Drawing.Size(35, 15)
        Me.lblSheetRows.TabIndex = 2
        Me.lblSheetRows.Text = "Rows"
        '
        'nSheetRows
        '
        Me.nSheetRows.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nSheetRows.Location = New System.Drawing.Point(165, 8)
        Me.nSheetRows.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nSheetRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nSheetRows.Name = "nSheetRows"
        Me.nSheetRows.Size = New System.Drawing.Size(50, 21)
        Me.nSheetRows.TabIndex = 3
        Me.nSheetRows.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'lblSheetWidth
        '
        Me.lblSheetWidth.AutoSize = True
        Me.lblSheetWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSheetWidth.Location = New System.Drawing.Point(235, 12)
        Me.lblSheetWidth.Name = "lblSheetWidth"
        Me.lblSheetWidth.Size = New System.Drawing.Size(40, 15)
        Me.lblSheetWidth.TabIndex = 4
        Me.lblSheetWidth.Text = "Width"
        '
        'nSheetWidth
        '
        Me.nSheetWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nSheetWidth.Location = New System.Drawing.Point(280, 8)
        Me.nSheetWidth.Maximum = New Decimal(New Integer() {7680, 0, 0, 0})
        Me.nSheetWidth.Minimum = New Decimal(New Integer() {320, 0, 0, 0})
        Me.nSheetWidth.Name = "nSheetWidth"
        Me.nSheetWidth.Size = New System.Drawing.Size(70, 21)
        Me.nSheetWidth.TabIndex = 5
        Me.nSheetWidth.Value = New Decimal(New Integer() {1280, 0, 0, 0})
        '
        'pnlGIF
        '
        Me.pnlGIF.Controls.Add(Me.lblGIFStart)
        Me.pnlGIF.Controls.Add(Me.dtpGIFStart)
        Me.pnlGIF.Controls.Add(Me.lblGIFEnd)
        Me.pnlGIF.Controls.Add(Me.dtpGIFEnd)
        Me.pnlGIF.Controls.Add(Me.lblGIFWidth)
        Me.pnlGIF.Controls.Add(Me.nGIFWidth)
        Me.pnlGIF.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGIF.Name = "pnlGIF"
        Me.pnlGIF.Size = New System.Drawing.Size(664, 40)
        Me.pnlGIF.TabIndex = 4
        '
        'lblGIFStart
        '
        Me.lblGIFStart.AutoSize = True
        Me.lblGIFStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGIFStart.Location = New System.Drawing.Point(0, 12)
        Me.lblGIFStart.Name = "lblGIFStart"
        Me.lblGIFStart.Size = New System.Drawing.Size(35, 15)
        Me.lblGIFStart.TabIndex = 0
        Me.lblGIFStart.Text = "Start"
        '
        'dtpGIFStart
        '
        Me.dtpGIFStart.CustomFormat = "HH:mm:ss"
        Me.dtpGIFStart.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpGIFStart.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpGIFStart.Location = New System.Drawing.Point(50, 8)
        Me.dtpGIFStart.Name = "dtpGIFStart"
        Me.dtpGIFStart.ShowUpDown = True
        Me.dtpGIFStart.Size = New System.Drawing.Size(90, 21)
        Me.dtpGIFStart.TabIndex = 1
        Me.dtpGIFStart.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblGIFEnd
        '
        Me.lblGIFEnd.AutoSize = True
        Me.lblGIFEnd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGIFEnd.Location = New System.Drawing.Point(160, 12)
        Me.lblGIFEnd.Name = "lblGIFEnd"
        Me.lblGIFEnd.Size = New System.Drawing.Size(30, 15)
        Me.lblGIFEnd.TabIndex = 2
        Me.lblGIFEnd.Text = "End"
        '
        'dtpGIFEnd
        '
        Me.dtpGIFEnd.CustomFormat = "HH:mm:ss"
        Me.dtpGIFEnd.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpGIFEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpGIFEnd.Location = New System.Drawing.Point(200, 8)
        Me.dtpGIFEnd.Name = "dtpGIFEnd"
        Me.dtpGIFEnd.ShowUpDown = True
        Me.dtpGIFEnd.Size = New System.Drawing.Size(90, 21)
        Me.dtpGIFEnd.TabIndex = 3
        Me.dtpGIFEnd.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblGIFWidth
        '
        Me.lblGIFWidth.AutoSize = True
        Me.lblGIFWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGIFWidth.Location = New System.Drawing.Point(310, 12)
        Me.lblGIFWidth.Name = "lblGIFWidth"
        Me.lblGIFWidth.Size = New System.Drawing.Size(40, 15)
        Me.lblGIFWidth.TabIndex = 4
        Me.lblGIFWidth.Text = "Width"
        '
        'nGIFWidth
        '
        Me.nGIFWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.nGIFWidth.Location = New System.Drawing.Point(355, 8)
        Me.nGIFWidth.Maximum = New Decimal(New Integer() {1920, 0, 0, 0})
        Me.nGIFWidth.Minimum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.nGIFWidth.Name = "nGIFWidth"
        Me.nGIFWidth.Size = New System.Drawing.Size(70, 21)
        Me.nGIFWidth.TabIndex = 5
        Me.nGIFWidth.Value = New Decimal(New Integer() {480, 0, 0, 0})
        '
        'pnlSettings
        '
        Me.pnlSettings.Controls.Add(Me.lblQuality)
        Me.pnlSettings.Controls.Add(Me.cmboQuality)
        Me.pnlSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSettings.Name = "pnlSettings"
        Me.pnlSettings.Size = New System.Drawing.Size(664, 40)
        Me.pnlSettings.TabIndex = 5
        '
        'lblQuality
        '
        Me.lblQuality.AutoSize = True
        Me.lblQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuality.Location = New System.Drawing.Point(0, 12)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(80, 15)
        Me.lblQuality.TabIndex = 0
        Me.lblQuality.Text = "Video quality"
        '
        'cmboQuality
        '
        Me.cmboQuality.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboQuality.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboQuality.FormattingEnabled = True
        Me.cmboQuality.Items.AddRange(New Object() {"lower", "medium", "higher"})
        Me.cmboQuality.Location = New System.Drawing.Point(100, 8)
        Me.cmboQuality.Name = "cmboQuality"
        Me.cmboQuality.Size = New System.Drawing.Size(100, 23)
        Me.cmboQuality.TabIndex = 1
        '
        'pnlOutputFolder
        '
        Me.pnlOutputFolder.Controls.Add(Me.pnlOutputFolderRow)
        Me.pnlOutputFolder.Controls.Add(Me.lblOutputFolder)
        Me.pnlOutputFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOutputFolder.Name = "pnlOutputFolder"
        Me.pnlOutputFolder.Size = New System.Drawing.Size(664, 54)
        Me.pnlOutputFolder.TabIndex = 2
        '
        'lblOutputFolder
        '
        Me.lblOutputFolder.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblOutputFolder.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOutputFolder.Name = "lblOutputFolder"
        Me.lblOutputFolder.Size = New System.Drawing.Size(664, 24)
        Me.lblOutputFolder.TabIndex = 0
        Me.lblOutputFolder.Text = "Save to folder"
        Me.lblOutputFolder.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlOutputFolderRow
        '
        Me.pnlOutputFolderRow.Controls.Add(Me.txtOutputFolder)
        Me.pnlOutputFolderRow.Controls.Add(Me.cbSelectOutputFolder)
        Me.pnlOutputFolderRow.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlOutputFolderRow.Name = "pnlOutputFolderRow"
        Me.pnlOutputFolderRow.Size = New System.Drawing.Size(664, 26)
        Me.pnlOutputFolderRow.TabIndex = 1
        '
        'txtOutputFolder
        '
        Me.txtOutputFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtOutputFolder.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputFolder.Name = "txtOutputFolder"
        Me.txtOutputFolder.Size = New System.Drawing.Size(628, 21)
        Me.txtOutputFolder.TabIndex = 0
        '
        'cbSelectOutputFolder
        '
        Me.cbSelectOutputFolder.AlwaysShowDropdownMenu = False
        Me.cbSelectOutputFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectOutputFolder.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSelectOutputFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectOutputFolder.LeftPadding = 0
        Me.cbSelectOutputFolder.Name = "cbSelectOutputFolder"
        Me.cbSelectOutputFolder.ShowDropdownArrow = False
        Me.cbSelectOutputFolder.Size = New System.Drawing.Size(36, 26)
        Me.cbSelectOutputFolder.TabIndex = 1
        Me.cbSelectOutputFolder.Text = "..."
        Me.cbSelectOutputFolder.UseCustomColors = False
        Me.cbSelectOutputFolder.UseCustomFont = False
        Me.cbSelectOutputFolder.UseCustomTooltip = False
        Me.cbSelectOutputFolder.UseVisualStyleBackColor = True
        '
        'pnlVideos
        '
        Me.pnlVideos.Controls.Add(Me.lstVideos)
        Me.pnlVideos.Controls.Add(Me.lblVideos)
        Me.pnlVideos.Controls.Add(Me.pnlVideoButtons)
        Me.pnlVideos.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlVideos.Name = "pnlVideos"
        Me.pnlVideos.Size = New System.Drawing.Size(664, 150)
        Me.pnlVideos.TabIndex = 1
        '
        'lstVideos
        '
        Me.lstVideos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstVideos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstVideos.FormattingEnabled = True
        Me.lstVideos.HorizontalScrollbar = True
        Me.lstVideos.IntegralHeight = False
        Me.lstVideos.ItemHeight = 15
        Me.lstVideos.Name = "lstVideos"
        Me.lstVideos.Size = New System.Drawing.Size(568, 126)
        Me.lstVideos.TabIndex = 1
        '
        'lblVideos
        '
        Me.lblVideos.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVideos.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVideos.Name = "lblVideos"
        Me.lblVideos.Size = New System.Drawing.Size(568, 24)
        Me.lblVideos.TabIndex = 0
        Me.lblVideos.Text = "Videos"
        Me.lblVideos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlVideoButtons
        '
        Me.pnlVideoButtons.Controls.Add(Me.cbVideoRemove)
        Me.pnlVideoButtons.Controls.Add(Me.cbVideoMoveDown)
        Me.pnlVideoButtons.Controls.Add(Me.cbVideoMoveUp)
        Me.pnlVideoButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlVideoButtons.Name = "pnlVideoButtons"
        Me.pnlVideoButtons.Padding = New System.Windows.Forms.Padding(8, 24, 0, 0)
        Me.pnlVideoButtons.Size = New System.Drawing.Size(96, 150)
        Me.pnlVideoButtons.TabIndex = 2
        '
        'cbVideoRemove
        '
        Me.cbVideoRemove.AlwaysShowDropdownMenu = False
        Me.cbVideoRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbVideoRemove.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbVideoRemove.Enabled = False
        Me.cbVideoRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbVideoRemove.LeftPadding = 0
        Me.cbVideoRemove.Name = "cbVideoRemove"
        Me.cbVideoRemove.ShowDropdownArrow = False
        Me.cbVideoRemove.Size = New System.Drawing.Size(88, 28)
        Me.cbVideoRemove.TabIndex = 2
        Me.cbVideoRemove.Text = "Remove"
        Me.cbVideoRemove.UseCustomColors = False
        Me.cbVideoRemove.UseCustomFont = False
        Me.cbVideoRemove.UseCustomTooltip = False
        Me.cbVideoRemove.UseVisualStyleBackColor = True
        '
        'cbVideoMoveDown
        '
        Me.cbVideoMoveDown.AlwaysShowDropdownMenu = False
        Me.cbVideoMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbVideoMoveDown.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbVideoMoveDown.Enabled = False
        Me.cbVideoMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbVideoMoveDown.LeftPadding = 0
        Me.cbVideoMoveDown.Name = "cbVideoMoveDown"
        Me.cbVideoMoveDown.ShowDropdownArrow = False
        Me.cbVideoMoveDown.Size = New System.Drawing.Size(88, 28)
        Me.cbVideoMoveDown.TabIndex = 1
        Me.cbVideoMoveDown.Text = "Move down"
        Me.cbVideoMoveDown.UseCustomColors = False
        Me.cbVideoMoveDown.UseCustomFont = False
        Me.cbVideoMoveDown.UseCustomTooltip = False
        Me.cbVideoMoveDown.UseVisualStyleBackColor = True
        '
        'cbVideoMoveUp
        '
        Me.cbVideoMoveUp.AlwaysShowDropdownMenu = False
        Me.cbVideoMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbVideoMoveUp.Dock = System.Windows.Forms.DockStyle.Top
        Me.cbVideoMoveUp.Enabled = False
        Me.cbVideoMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbVideoMoveUp.LeftPadding = 0
        Me.cbVideoMoveUp.Name = "cbVideoMoveUp"
        Me.cbVideoMoveUp.ShowDropdownArrow = False
        Me.cbVideoMoveUp.Size = New System.Drawing.Size(88, 28)
        Me.cbVideoMoveUp.TabIndex = 0
        Me.cbVideoMoveUp.Text = "Move up"
        Me.cbVideoMoveUp.UseCustomColors = False
        Me.cbVideoMoveUp.UseCustomFont = False
        Me.cbVideoMoveUp.UseCustomTooltip = False
        Me.cbVideoMoveUp.UseVisualStyleBackColor = True
        '
        'lblDescription
        '
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(664, 40)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = ""
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.BackColor = System.Drawing.Color.White
        Me.pnlBottomControls.Controls.Add(Me.cbScreenshotSettings)
        Me.pnlBottomControls.Controls.Add(Me.cbGo)
        Me.pnlBottomControls.Controls.Add(Me.pnlSpacer1)
        Me.pnlBottomControls.Controls.Add(Me.cbClose)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Padding = New System.Windows.Forms.Padding(10, 8, 10, 8)
        Me.pnlBottomControls.Size = New System.Drawing.Size(684, 44)
        Me.pnlBottomControls.TabIndex = 1
        '
        'cbScreenshotSettings
        '
        Me.cbScreenshotSettings.AlwaysShowDropdownMenu = False
        Me.cbScreenshotSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbScreenshotSettings.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbScreenshotSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbScreenshotSettings.LeftPadding = 0
        Me.cbScreenshotSettings.Name = "cbScreenshotSettings"
        Me.cbScreenshotSettings.ShowDropdownArrow = False
        Me.cbScreenshotSettings.Size = New System.Drawing.Size(150, 28)
        Me.cbScreenshotSettings.TabIndex = 0
        Me.cbScreenshotSettings.Text = "Screenshot settings..."
        Me.cbScreenshotSettings.UseCustomColors = False
        Me.cbScreenshotSettings.UseCustomFont = False
        Me.cbScreenshotSettings.UseCustomTooltip = False
        Me.cbScreenshotSettings.UseVisualStyleBackColor = True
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
        Me.cbGo.Size = New System.Drawing.Size(150, 28)
        Me.cbGo.TabIndex = 1
        Me.cbGo.Text = "Go"
        Me.cbGo.UseCustomColors = False
        Me.cbGo.UseCustomFont = False
        Me.cbGo.UseCustomTooltip = False
        Me.cbGo.UseVisualStyleBackColor = True
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(10, 28)
        Me.pnlSpacer1.TabIndex = 2
        '
        'cbClose
        '
        Me.cbClose.AlwaysShowDropdownMenu = False
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Name = "cbClose"
        Me.cbClose.ShowDropdownArrow = False
        Me.cbClose.Size = New System.Drawing.Size(80, 28)
        Me.cbClose.TabIndex = 3
        Me.cbClose.Text = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = False
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'popupSaveTo
        '
        Me.popupSaveTo.Appearance = Nothing
        Me.popupSaveTo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectFolderToolStripMenuItem, Me.QuickAccessToolStripMenuItem})
        Me.popupSaveTo.Name = "popupSaveTo"
        Me.popupSaveTo.ShowImageMargin = False
        Me.popupSaveTo.Size = New System.Drawing.Size(124, 48)
        '
        'SelectFolderToolStripMenuItem
        '
        Me.SelectFolderToolStripMenuItem.Name = "SelectFolderToolStripMenuItem"
        Me.SelectFolderToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.SelectFolderToolStripMenuItem.Text = "Select folder..."
        '
        'QuickAccessToolStripMenuItem
        '
        Me.QuickAccessToolStripMenuItem.cmd = 0
        Me.QuickAccessToolStripMenuItem.data = Nothing
        Me.QuickAccessToolStripMenuItem.Name = "QuickAccessToolStripMenuItem"
        Me.QuickAccessToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.QuickAccessToolStripMenuItem.Text = "Quick access"
        '
        'frmVideoTools
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(700, 548)
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.pnlBottomControls)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(560, 300)
        Me.Name = "frmVideoTools"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Video tools"
        Me.Controls.SetChildIndex(Me.pnlBottomControls, 0)
        Me.Controls.SetChildIndex(Me.pnlBack, 0)
        CType(Me.nSheetColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nSheetRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nSheetWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nGIFWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBack.ResumeLayout(False)
        Me.pnlOptions.ResumeLayout(False)
        Me.pnlScreenshot.ResumeLayout(False)
        Me.pnlTrim.ResumeLayout(False)
        Me.pnlSpeed.ResumeLayout(False)
        Me.pnlContactSheet.ResumeLayout(False)
        Me.pnlGIF.ResumeLayout(False)
        Me.pnlSettings.ResumeLayout(False)
        Me.pnlOutputFolder.ResumeLayout(False)
        Me.pnlOutputFolderRow.ResumeLayout(False)
        Me.pnlVideos.ResumeLayout(False)
        Me.pnlVideoButtons.ResumeLayout(False)
        Me.pnlBottomControls.ResumeLayout(False)
        Me.popupSaveTo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBack As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents txtStatus As System.Windows.Forms.TextBox
    Friend WithEvents pnlOptions As System.Windows.Forms.Panel
    Friend WithEvents pnlScreenshot As System.Windows.Forms.Panel
    Friend WithEvents lblScreenshotTime As System.Windows.Forms.Label
    Friend WithEvents dtpScreenshotTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlTrim As System.Windows.Forms.Panel
    Friend WithEvents lblTrimStart As System.Windows.Forms.Label
    Friend WithEvents dtpTrimStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblTrimEnd As System.Windows.Forms.Label
    Friend WithEvents dtpTrimEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents pnlSpeed As System.Windows.Forms.Panel
    Friend WithEvents lblSpeed As System.Windows.Forms.Label
    Friend WithEvents cmboSpeed As System.Windows.Forms.ComboBox
    Friend WithEvents chkSpeedMute As System.Windows.Forms.CheckBox
    Friend WithEvents pnlContactSheet As System.Windows.Forms.Panel
    Friend WithEvents lblSheetColumns As System.Windows.Forms.Label
    Friend WithEvents nSheetColumns As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSheetRows As System.Windows.Forms.Label
    Friend WithEvents nSheetRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSheetWidth As System.Windows.Forms.Label
    Friend WithEvents nSheetWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlGIF As System.Windows.Forms.Panel
    Friend WithEvents lblGIFStart As System.Windows.Forms.Label
    Friend WithEvents dtpGIFStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblGIFEnd As System.Windows.Forms.Label
    Friend WithEvents dtpGIFEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblGIFWidth As System.Windows.Forms.Label
    Friend WithEvents nGIFWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents pnlSettings As System.Windows.Forms.Panel
    Friend WithEvents lblQuality As System.Windows.Forms.Label
    Friend WithEvents cmboQuality As System.Windows.Forms.ComboBox
    Friend WithEvents pnlOutputFolder As System.Windows.Forms.Panel
    Friend WithEvents lblOutputFolder As System.Windows.Forms.Label
    Friend WithEvents pnlOutputFolderRow As System.Windows.Forms.Panel
    Friend WithEvents txtOutputFolder As System.Windows.Forms.TextBox
    Friend WithEvents cbSelectOutputFolder As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlVideos As System.Windows.Forms.Panel
    Friend WithEvents lstVideos As System.Windows.Forms.ListBox
    Friend WithEvents lblVideos As System.Windows.Forms.Label
    Friend WithEvents pnlVideoButtons As System.Windows.Forms.Panel
    Friend WithEvents cbVideoRemove As MyMediaViewer.EZFP_Button
    Friend WithEvents cbVideoMoveDown As MyMediaViewer.EZFP_Button
    Friend WithEvents cbVideoMoveUp As MyMediaViewer.EZFP_Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents cbScreenshotSettings As MyMediaViewer.EZFP_Button
    Friend WithEvents cbGo As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents cbClose As MyMediaViewer.EZFP_Button
    Friend WithEvents popupSaveTo As MyMediaViewer.CustomizableContextMenuStrip
    Friend WithEvents SelectFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents QuickAccessToolStripMenuItem As MyMediaViewer.EZFP_ToolStripMenuItem
End Class
