<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCustomThumbnail
    Inherits MyMediaViewer.EZFPManagedContainer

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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCustomThumbnail))
        Me.txtTimestampFont = New System.Windows.Forms.TextBox
        Me.txtThumbFont = New System.Windows.Forms.TextBox
        Me.chkVidThumbDisplayFileName = New System.Windows.Forms.CheckBox
        Me.cmboVTTimeStamp = New System.Windows.Forms.ComboBox
        Me.chkVidThumbDisplayFileSize = New System.Windows.Forms.CheckBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.chkVidThumbDisplayResolution = New System.Windows.Forms.CheckBox
        Me.chkVidThumbDisplayDuration = New System.Windows.Forms.CheckBox
        Me.txtCustomThumbnailFilename = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtVideoName = New System.Windows.Forms.TextBox
        Me.FontDialog1 = New System.Windows.Forms.FontDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkUseThumbLogo = New System.Windows.Forms.CheckBox
        Me.txtThumbFontDisplay = New System.Windows.Forms.TextBox
        Me.txtTimestampFontDisplay = New System.Windows.Forms.TextBox
        Me.txtVideoThumbBorderWidth = New System.Windows.Forms.NumericUpDown
        Me.txtVidThumbHeight = New System.Windows.Forms.NumericUpDown
        Me.txtVidThumbWidth = New System.Windows.Forms.NumericUpDown
        Me.chkDisplayThumbHeader = New System.Windows.Forms.CheckBox
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.lblDescription = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtVidThumbRows = New System.Windows.Forms.NumericUpDown
        Me.txtVidThumbCols = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.thumbbackcolor = New System.Windows.Forms.Label
        Me.thumbforecolor = New System.Windows.Forms.Label
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cbPreviewVideoThumbnail = New MyMediaViewer.EZFP_Button
        Me.cbGo = New MyMediaViewer.EZFP_Button
        Me.cbClose = New MyMediaViewer.EZFP_Button
        Me.cbSelectVideo = New MyMediaViewer.EZFP_Button
        Me.cbSelectThumbFont = New MyMediaViewer.EZFP_Button
        Me.cbSelectThumbname = New MyMediaViewer.EZFP_Button
        Me.cbSelectTimestampFont = New MyMediaViewer.EZFP_Button
        Me.Panel3 = New System.Windows.Forms.Panel
        CType(Me.txtVideoThumbBorderWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVidThumbHeight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVidThumbWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLeft.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtVidThumbRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtVidThumbCols, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtTimestampFont
        '
        Me.txtTimestampFont.Font = New System.Drawing.Font("Arial", 12.0!)
        Me.txtTimestampFont.Location = New System.Drawing.Point(744, 368)
        Me.txtTimestampFont.Margin = New System.Windows.Forms.Padding(2)
        Me.txtTimestampFont.MaximumSize = New System.Drawing.Size(104, 21)
        Me.txtTimestampFont.MinimumSize = New System.Drawing.Size(104, 21)
        Me.txtTimestampFont.Name = "txtTimestampFont"
        Me.txtTimestampFont.ReadOnly = True
        Me.txtTimestampFont.Size = New System.Drawing.Size(104, 26)
        Me.txtTimestampFont.TabIndex = 85
        Me.txtTimestampFont.Text = "Arial 12pt"
        Me.txtTimestampFont.Visible = False
        '
        'txtThumbFont
        '
        Me.txtThumbFont.Font = New System.Drawing.Font("Arial", 14.0!)
        Me.txtThumbFont.Location = New System.Drawing.Point(752, 328)
        Me.txtThumbFont.Margin = New System.Windows.Forms.Padding(2)
        Me.txtThumbFont.MaximumSize = New System.Drawing.Size(104, 21)
        Me.txtThumbFont.MinimumSize = New System.Drawing.Size(104, 21)
        Me.txtThumbFont.Name = "txtThumbFont"
        Me.txtThumbFont.ReadOnly = True
        Me.txtThumbFont.Size = New System.Drawing.Size(104, 29)
        Me.txtThumbFont.TabIndex = 83
        Me.txtThumbFont.Text = "Arial 14pt"
        Me.txtThumbFont.Visible = False
        '
        'chkVidThumbDisplayFileName
        '
        Me.chkVidThumbDisplayFileName.AutoSize = True
        Me.chkVidThumbDisplayFileName.Checked = True
        Me.chkVidThumbDisplayFileName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVidThumbDisplayFileName.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVidThumbDisplayFileName.ForeColor = System.Drawing.Color.Black
        Me.chkVidThumbDisplayFileName.Location = New System.Drawing.Point(8, 24)
        Me.chkVidThumbDisplayFileName.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVidThumbDisplayFileName.Name = "chkVidThumbDisplayFileName"
        Me.chkVidThumbDisplayFileName.Size = New System.Drawing.Size(68, 18)
        Me.chkVidThumbDisplayFileName.TabIndex = 68
        Me.chkVidThumbDisplayFileName.Text = "Filename"
        Me.chkVidThumbDisplayFileName.UseVisualStyleBackColor = True
        Me.chkVidThumbDisplayFileName.Visible = False
        '
        'cmboVTTimeStamp
        '
        Me.cmboVTTimeStamp.BackColor = System.Drawing.Color.White
        Me.cmboVTTimeStamp.ForeColor = System.Drawing.Color.Black
        Me.cmboVTTimeStamp.FormattingEnabled = True
        Me.cmboVTTimeStamp.Items.AddRange(New Object() {"None", "Top Left", "Top Right", "Bottom Left", "Bottom Right"})
        Me.cmboVTTimeStamp.Location = New System.Drawing.Point(141, 165)
        Me.cmboVTTimeStamp.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboVTTimeStamp.Name = "cmboVTTimeStamp"
        Me.cmboVTTimeStamp.Size = New System.Drawing.Size(136, 21)
        Me.cmboVTTimeStamp.TabIndex = 73
        Me.cmboVTTimeStamp.Text = "Bottom Right"
        '
        'chkVidThumbDisplayFileSize
        '
        Me.chkVidThumbDisplayFileSize.AutoSize = True
        Me.chkVidThumbDisplayFileSize.Checked = True
        Me.chkVidThumbDisplayFileSize.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVidThumbDisplayFileSize.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVidThumbDisplayFileSize.ForeColor = System.Drawing.Color.Black
        Me.chkVidThumbDisplayFileSize.Location = New System.Drawing.Point(87, 24)
        Me.chkVidThumbDisplayFileSize.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVidThumbDisplayFileSize.Name = "chkVidThumbDisplayFileSize"
        Me.chkVidThumbDisplayFileSize.Size = New System.Drawing.Size(62, 18)
        Me.chkVidThumbDisplayFileSize.TabIndex = 69
        Me.chkVidThumbDisplayFileSize.Text = "Filesize"
        Me.chkVidThumbDisplayFileSize.UseVisualStyleBackColor = True
        Me.chkVidThumbDisplayFileSize.Visible = False
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(53, 165)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(72, 19)
        Me.Label43.TabIndex = 72
        Me.Label43.Text = "Timestamp"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkVidThumbDisplayResolution
        '
        Me.chkVidThumbDisplayResolution.AutoSize = True
        Me.chkVidThumbDisplayResolution.Checked = True
        Me.chkVidThumbDisplayResolution.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVidThumbDisplayResolution.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVidThumbDisplayResolution.ForeColor = System.Drawing.Color.Black
        Me.chkVidThumbDisplayResolution.Location = New System.Drawing.Point(160, 24)
        Me.chkVidThumbDisplayResolution.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVidThumbDisplayResolution.Name = "chkVidThumbDisplayResolution"
        Me.chkVidThumbDisplayResolution.Size = New System.Drawing.Size(76, 18)
        Me.chkVidThumbDisplayResolution.TabIndex = 70
        Me.chkVidThumbDisplayResolution.Text = "Resolution"
        Me.chkVidThumbDisplayResolution.UseVisualStyleBackColor = True
        Me.chkVidThumbDisplayResolution.Visible = False
        '
        'chkVidThumbDisplayDuration
        '
        Me.chkVidThumbDisplayDuration.AutoSize = True
        Me.chkVidThumbDisplayDuration.Checked = True
        Me.chkVidThumbDisplayDuration.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkVidThumbDisplayDuration.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkVidThumbDisplayDuration.ForeColor = System.Drawing.Color.Black
        Me.chkVidThumbDisplayDuration.Location = New System.Drawing.Point(247, 24)
        Me.chkVidThumbDisplayDuration.Margin = New System.Windows.Forms.Padding(2)
        Me.chkVidThumbDisplayDuration.Name = "chkVidThumbDisplayDuration"
        Me.chkVidThumbDisplayDuration.Size = New System.Drawing.Size(66, 18)
        Me.chkVidThumbDisplayDuration.TabIndex = 71
        Me.chkVidThumbDisplayDuration.Text = "Duration"
        Me.chkVidThumbDisplayDuration.UseVisualStyleBackColor = True
        Me.chkVidThumbDisplayDuration.Visible = False
        '
        'txtCustomThumbnailFilename
        '
        Me.txtCustomThumbnailFilename.BackColor = System.Drawing.Color.White
        Me.txtCustomThumbnailFilename.ForeColor = System.Drawing.Color.Black
        Me.txtCustomThumbnailFilename.Location = New System.Drawing.Point(45, 288)
        Me.txtCustomThumbnailFilename.Name = "txtCustomThumbnailFilename"
        Me.txtCustomThumbnailFilename.Size = New System.Drawing.Size(400, 20)
        Me.txtCustomThumbnailFilename.TabIndex = 87
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(45, 264)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(216, 19)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Thumbnail name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(45, 208)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(248, 19)
        Me.Label2.TabIndex = 93
        Me.Label2.Text = "Video name:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVideoName
        '
        Me.txtVideoName.BackColor = System.Drawing.Color.White
        Me.txtVideoName.ForeColor = System.Drawing.Color.Black
        Me.txtVideoName.Location = New System.Drawing.Point(45, 232)
        Me.txtVideoName.Name = "txtVideoName"
        Me.txtVideoName.ReadOnly = True
        Me.txtVideoName.Size = New System.Drawing.Size(400, 20)
        Me.txtVideoName.TabIndex = 92
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 1
        Me.ToolTip1.ReshowDelay = 20
        Me.ToolTip1.ShowAlways = True
        '
        'chkUseThumbLogo
        '
        Me.chkUseThumbLogo.AutoSize = True
        Me.chkUseThumbLogo.Checked = True
        Me.chkUseThumbLogo.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseThumbLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseThumbLogo.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseThumbLogo.ForeColor = System.Drawing.Color.Black
        Me.chkUseThumbLogo.Location = New System.Drawing.Point(688, 256)
        Me.chkUseThumbLogo.Margin = New System.Windows.Forms.Padding(2)
        Me.chkUseThumbLogo.Name = "chkUseThumbLogo"
        Me.chkUseThumbLogo.Size = New System.Drawing.Size(132, 18)
        Me.chkUseThumbLogo.TabIndex = 99
        Me.chkUseThumbLogo.Text = "Show EazyFlixPix logo"
        Me.ToolTip1.SetToolTip(Me.chkUseThumbLogo, "Use EazyFlixPix logo on header")
        Me.chkUseThumbLogo.UseVisualStyleBackColor = True
        Me.chkUseThumbLogo.Visible = False
        '
        'txtThumbFontDisplay
        '
        Me.txtThumbFontDisplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtThumbFontDisplay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThumbFontDisplay.ForeColor = System.Drawing.Color.Black
        Me.txtThumbFontDisplay.Location = New System.Drawing.Point(285, 133)
        Me.txtThumbFontDisplay.Name = "txtThumbFontDisplay"
        Me.txtThumbFontDisplay.ReadOnly = True
        Me.txtThumbFontDisplay.Size = New System.Drawing.Size(160, 21)
        Me.txtThumbFontDisplay.TabIndex = 104
        Me.txtThumbFontDisplay.Text = "Arial 14pt"
        Me.ToolTip1.SetToolTip(Me.txtThumbFontDisplay, "Header font")
        '
        'txtTimestampFontDisplay
        '
        Me.txtTimestampFontDisplay.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.txtTimestampFontDisplay.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTimestampFontDisplay.ForeColor = System.Drawing.Color.Black
        Me.txtTimestampFontDisplay.Location = New System.Drawing.Point(285, 165)
        Me.txtTimestampFontDisplay.Name = "txtTimestampFontDisplay"
        Me.txtTimestampFontDisplay.ReadOnly = True
        Me.txtTimestampFontDisplay.Size = New System.Drawing.Size(160, 21)
        Me.txtTimestampFontDisplay.TabIndex = 105
        Me.txtTimestampFontDisplay.Text = "Arial 12pt"
        Me.ToolTip1.SetToolTip(Me.txtTimestampFontDisplay, "Timestamp font")
        '
        'txtVideoThumbBorderWidth
        '
        Me.txtVideoThumbBorderWidth.BackColor = System.Drawing.Color.White
        Me.txtVideoThumbBorderWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVideoThumbBorderWidth.ForeColor = System.Drawing.Color.Black
        Me.txtVideoThumbBorderWidth.Location = New System.Drawing.Point(423, 13)
        Me.txtVideoThumbBorderWidth.Name = "txtVideoThumbBorderWidth"
        Me.txtVideoThumbBorderWidth.Size = New System.Drawing.Size(54, 21)
        Me.txtVideoThumbBorderWidth.TabIndex = 116
        Me.txtVideoThumbBorderWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtVideoThumbBorderWidth, "border between scenes (0 = no border)")
        Me.txtVideoThumbBorderWidth.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'txtVidThumbHeight
        '
        Me.txtVidThumbHeight.BackColor = System.Drawing.Color.White
        Me.txtVidThumbHeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbHeight.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbHeight.Increment = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtVidThumbHeight.Location = New System.Drawing.Point(265, 41)
        Me.txtVidThumbHeight.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtVidThumbHeight.Minimum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.txtVidThumbHeight.Name = "txtVidThumbHeight"
        Me.txtVidThumbHeight.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbHeight.TabIndex = 115
        Me.txtVidThumbHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtVidThumbHeight, "recommended: 720 for hi-def, 360 for low")
        Me.txtVidThumbHeight.Value = New Decimal(New Integer() {720, 0, 0, 0})
        '
        'txtVidThumbWidth
        '
        Me.txtVidThumbWidth.BackColor = System.Drawing.Color.White
        Me.txtVidThumbWidth.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbWidth.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbWidth.Increment = New Decimal(New Integer() {4, 0, 0, 0})
        Me.txtVidThumbWidth.Location = New System.Drawing.Point(119, 41)
        Me.txtVidThumbWidth.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.txtVidThumbWidth.Minimum = New Decimal(New Integer() {120, 0, 0, 0})
        Me.txtVidThumbWidth.Name = "txtVidThumbWidth"
        Me.txtVidThumbWidth.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbWidth.TabIndex = 114
        Me.txtVidThumbWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtVidThumbWidth, "recommended: 1280 for hi-def, 720 for low")
        Me.txtVidThumbWidth.Value = New Decimal(New Integer() {1280, 0, 0, 0})
        '
        'chkDisplayThumbHeader
        '
        Me.chkDisplayThumbHeader.AutoSize = True
        Me.chkDisplayThumbHeader.Checked = True
        Me.chkDisplayThumbHeader.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDisplayThumbHeader.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDisplayThumbHeader.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDisplayThumbHeader.ForeColor = System.Drawing.Color.Black
        Me.chkDisplayThumbHeader.Location = New System.Drawing.Point(53, 133)
        Me.chkDisplayThumbHeader.Margin = New System.Windows.Forms.Padding(2)
        Me.chkDisplayThumbHeader.Name = "chkDisplayThumbHeader"
        Me.chkDisplayThumbHeader.Size = New System.Drawing.Size(223, 18)
        Me.chkDisplayThumbHeader.TabIndex = 117
        Me.chkDisplayThumbHeader.Text = "Show header info (filename, size, bitrate)"
        Me.chkDisplayThumbHeader.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.chkDisplayThumbHeader, "Toggle off for no header")
        Me.chkDisplayThumbHeader.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "JPG files|*.jpg"
        Me.SaveFileDialog1.Title = "New thumbnail name"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 112)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(136, 144)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 94
        Me.PictureBox1.TabStop = False
        '
        'pnlLeft
        '
        Me.pnlLeft.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer), CType(CType(210, Byte), Integer))
        Me.pnlLeft.Controls.Add(Me.PictureBox1)
        Me.pnlLeft.Controls.Add(Me.lblDescription)
        Me.pnlLeft.Location = New System.Drawing.Point(936, 272)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(147, 245)
        Me.pnlLeft.TabIndex = 95
        Me.pnlLeft.Visible = False
        '
        'lblDescription
        '
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDescription.Font = New System.Drawing.Font("Verdana", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblDescription.Location = New System.Drawing.Point(0, 0)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(147, 112)
        Me.lblDescription.TabIndex = 95
        Me.lblDescription.Text = "EazyFlixPix" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Custom Thumbnail" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Creator" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(45, 83)
        Me.Label3.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 19)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "Backcolor:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(245, 83)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 19)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "Forecolor:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkVidThumbDisplayFileName)
        Me.GroupBox1.Controls.Add(Me.chkVidThumbDisplayDuration)
        Me.GroupBox1.Controls.Add(Me.chkVidThumbDisplayResolution)
        Me.GroupBox1.Controls.Add(Me.chkVidThumbDisplayFileSize)
        Me.GroupBox1.Location = New System.Drawing.Point(672, 152)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(304, 80)
        Me.GroupBox1.TabIndex = 106
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header Details: (uncheck all to remove header)"
        Me.GroupBox1.Visible = False
        '
        'txtVidThumbRows
        '
        Me.txtVidThumbRows.BackColor = System.Drawing.Color.White
        Me.txtVidThumbRows.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbRows.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbRows.Location = New System.Drawing.Point(265, 13)
        Me.txtVidThumbRows.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtVidThumbRows.Name = "txtVidThumbRows"
        Me.txtVidThumbRows.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbRows.TabIndex = 113
        Me.txtVidThumbRows.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVidThumbRows.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'txtVidThumbCols
        '
        Me.txtVidThumbCols.BackColor = System.Drawing.Color.White
        Me.txtVidThumbCols.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVidThumbCols.ForeColor = System.Drawing.Color.Black
        Me.txtVidThumbCols.Location = New System.Drawing.Point(119, 13)
        Me.txtVidThumbCols.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtVidThumbCols.Name = "txtVidThumbCols"
        Me.txtVidThumbCols.Size = New System.Drawing.Size(54, 21)
        Me.txtVidThumbCols.TabIndex = 112
        Me.txtVidThumbCols.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtVidThumbCols.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label47
        '
        Me.Label47.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label47.ForeColor = System.Drawing.Color.Black
        Me.Label47.Location = New System.Drawing.Point(355, 13)
        Me.Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(56, 19)
        Me.Label47.TabIndex = 111
        Me.Label47.Text = "Border"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label45
        '
        Me.Label45.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(206, 41)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(49, 19)
        Me.Label45.TabIndex = 110
        Me.Label45.Text = "Height"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label46
        '
        Me.Label46.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(47, 38)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(58, 19)
        Me.Label46.TabIndex = 109
        Me.Label46.Text = "Width"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label30
        '
        Me.Label30.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(39, 14)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(66, 19)
        Me.Label30.TabIndex = 107
        Me.Label30.Text = "Columns"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label44
        '
        Me.Label44.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(206, 14)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(49, 19)
        Me.Label44.TabIndex = 108
        Me.Label44.Text = "Rows"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'thumbbackcolor
        '
        Me.thumbbackcolor.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.thumbbackcolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.thumbbackcolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.thumbbackcolor.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thumbbackcolor.ForeColor = System.Drawing.Color.Black
        Me.thumbbackcolor.Location = New System.Drawing.Point(141, 85)
        Me.thumbbackcolor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.thumbbackcolor.Name = "thumbbackcolor"
        Me.thumbbackcolor.Size = New System.Drawing.Size(32, 32)
        Me.thumbbackcolor.TabIndex = 119
        Me.thumbbackcolor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'thumbforecolor
        '
        Me.thumbforecolor.BackColor = System.Drawing.Color.Black
        Me.thumbforecolor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.thumbforecolor.Cursor = System.Windows.Forms.Cursors.Hand
        Me.thumbforecolor.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.thumbforecolor.ForeColor = System.Drawing.Color.Black
        Me.thumbforecolor.Location = New System.Drawing.Point(333, 85)
        Me.thumbforecolor.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.thumbforecolor.Name = "thumbforecolor"
        Me.thumbforecolor.Size = New System.Drawing.Size(32, 32)
        Me.thumbforecolor.TabIndex = 120
        Me.thumbforecolor.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "All Files (*.*)|*.*"
        Me.OpenFileDialog1.Title = "Select video"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(8, 354)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(528, 42)
        Me.Panel2.TabIndex = 122
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbPreviewVideoThumbnail)
        Me.Panel1.Controls.Add(Me.cbGo)
        Me.Panel1.Controls.Add(Me.cbClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(114, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(414, 42)
        Me.Panel1.TabIndex = 119
        '
        'cbPreviewVideoThumbnail
        '
        Me.cbPreviewVideoThumbnail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbPreviewVideoThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPreviewVideoThumbnail.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPreviewVideoThumbnail.ForeColor = System.Drawing.Color.Black
        Me.cbPreviewVideoThumbnail.LeftPadding = 0
        Me.cbPreviewVideoThumbnail.Location = New System.Drawing.Point(7, 5)
        Me.cbPreviewVideoThumbnail.Margin = New System.Windows.Forms.Padding(2)
        Me.cbPreviewVideoThumbnail.Name = "cbPreviewVideoThumbnail"
        Me.cbPreviewVideoThumbnail.Size = New System.Drawing.Size(165, 28)
        Me.cbPreviewVideoThumbnail.TabIndex = 118
        Me.cbPreviewVideoThumbnail.TabStop = False
        Me.cbPreviewVideoThumbnail.Text = "Preview"
        Me.cbPreviewVideoThumbnail.UseCustomColors = False
        Me.cbPreviewVideoThumbnail.UseCustomFont = False
        Me.cbPreviewVideoThumbnail.UseCustomTooltip = True
        Me.cbPreviewVideoThumbnail.UseVisualStyleBackColor = True
        '
        'cbGo
        '
        Me.cbGo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbGo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbGo.LeftPadding = 0
        Me.cbGo.Location = New System.Drawing.Point(186, 5)
        Me.cbGo.Name = "cbGo"
        Me.cbGo.Size = New System.Drawing.Size(165, 28)
        Me.cbGo.TabIndex = 90
        Me.cbGo.TabStop = False
        Me.cbGo.Text = "Create thumbnail sheet"
        Me.cbGo.UseCustomColors = False
        Me.cbGo.UseCustomFont = False
        Me.cbGo.UseCustomTooltip = True
        Me.cbGo.UseVisualStyleBackColor = True
        '
        'cbClose
        '
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.Image = My.Resources.Resources.ezfp_command_close
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(365, 5)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.Size = New System.Drawing.Size(40, 28)
        Me.cbClose.TabIndex = 91
        Me.cbClose.TabStop = False
        Me.cbClose.Tag = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = True
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'cbSelectVideo
        '
        Me.cbSelectVideo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectVideo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectVideo.LeftPadding = 0
        Me.cbSelectVideo.Location = New System.Drawing.Point(453, 232)
        Me.cbSelectVideo.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSelectVideo.Name = "cbSelectVideo"
        Me.cbSelectVideo.Size = New System.Drawing.Size(24, 20)
        Me.cbSelectVideo.TabIndex = 121
        Me.cbSelectVideo.TabStop = False
        Me.cbSelectVideo.Text = "..."
        Me.cbSelectVideo.UseCustomColors = False
        Me.cbSelectVideo.UseCustomFont = False
        Me.cbSelectVideo.UseCustomTooltip = True
        Me.cbSelectVideo.UseVisualStyleBackColor = True
        '
        'cbSelectThumbFont
        '
        Me.cbSelectThumbFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectThumbFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectThumbFont.LeftPadding = 0
        Me.cbSelectThumbFont.Location = New System.Drawing.Point(453, 133)
        Me.cbSelectThumbFont.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSelectThumbFont.Name = "cbSelectThumbFont"
        Me.cbSelectThumbFont.Size = New System.Drawing.Size(24, 20)
        Me.cbSelectThumbFont.TabIndex = 84
        Me.cbSelectThumbFont.TabStop = False
        Me.cbSelectThumbFont.Tag = "Header font"
        Me.cbSelectThumbFont.Text = "..."
        Me.cbSelectThumbFont.UseCustomColors = False
        Me.cbSelectThumbFont.UseCustomFont = False
        Me.cbSelectThumbFont.UseCustomTooltip = True
        Me.cbSelectThumbFont.UseVisualStyleBackColor = True
        '
        'cbSelectThumbname
        '
        Me.cbSelectThumbname.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectThumbname.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectThumbname.LeftPadding = 0
        Me.cbSelectThumbname.Location = New System.Drawing.Point(453, 288)
        Me.cbSelectThumbname.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSelectThumbname.Name = "cbSelectThumbname"
        Me.cbSelectThumbname.Size = New System.Drawing.Size(24, 20)
        Me.cbSelectThumbname.TabIndex = 88
        Me.cbSelectThumbname.TabStop = False
        Me.cbSelectThumbname.Text = "..."
        Me.cbSelectThumbname.UseCustomColors = False
        Me.cbSelectThumbname.UseCustomFont = False
        Me.cbSelectThumbname.UseCustomTooltip = True
        Me.cbSelectThumbname.UseVisualStyleBackColor = True
        '
        'cbSelectTimestampFont
        '
        Me.cbSelectTimestampFont.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectTimestampFont.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectTimestampFont.LeftPadding = 0
        Me.cbSelectTimestampFont.Location = New System.Drawing.Point(453, 165)
        Me.cbSelectTimestampFont.Margin = New System.Windows.Forms.Padding(2)
        Me.cbSelectTimestampFont.Name = "cbSelectTimestampFont"
        Me.cbSelectTimestampFont.Size = New System.Drawing.Size(24, 20)
        Me.cbSelectTimestampFont.TabIndex = 86
        Me.cbSelectTimestampFont.TabStop = False
        Me.cbSelectTimestampFont.Tag = "Timestamp font"
        Me.cbSelectTimestampFont.Text = "..."
        Me.cbSelectTimestampFont.UseCustomColors = False
        Me.cbSelectTimestampFont.UseCustomFont = False
        Me.cbSelectTimestampFont.UseCustomTooltip = True
        Me.cbSelectTimestampFont.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label30)
        Me.Panel3.Controls.Add(Me.Label43)
        Me.Panel3.Controls.Add(Me.cmboVTTimeStamp)
        Me.Panel3.Controls.Add(Me.cbSelectVideo)
        Me.Panel3.Controls.Add(Me.cbSelectTimestampFont)
        Me.Panel3.Controls.Add(Me.thumbforecolor)
        Me.Panel3.Controls.Add(Me.txtCustomThumbnailFilename)
        Me.Panel3.Controls.Add(Me.thumbbackcolor)
        Me.Panel3.Controls.Add(Me.cbSelectThumbname)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.txtThumbFontDisplay)
        Me.Panel3.Controls.Add(Me.txtVideoName)
        Me.Panel3.Controls.Add(Me.chkDisplayThumbHeader)
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.cbSelectThumbFont)
        Me.Panel3.Controls.Add(Me.Label3)
        Me.Panel3.Controls.Add(Me.txtVideoThumbBorderWidth)
        Me.Panel3.Controls.Add(Me.Label4)
        Me.Panel3.Controls.Add(Me.txtVidThumbHeight)
        Me.Panel3.Controls.Add(Me.txtTimestampFontDisplay)
        Me.Panel3.Controls.Add(Me.txtVidThumbWidth)
        Me.Panel3.Controls.Add(Me.Label44)
        Me.Panel3.Controls.Add(Me.txtVidThumbRows)
        Me.Panel3.Controls.Add(Me.Label46)
        Me.Panel3.Controls.Add(Me.txtVidThumbCols)
        Me.Panel3.Controls.Add(Me.Label45)
        Me.Panel3.Controls.Add(Me.Label47)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(8, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(528, 370)
        Me.Panel3.TabIndex = 123
        '
        'frmCustomThumbnail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(544, 404)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.chkUseThumbLogo)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtTimestampFont)
        Me.Controls.Add(Me.txtThumbFont)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCustomThumbnail"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Custom Thumbnail Creator"
        Me.Controls.SetChildIndex(Me.txtThumbFont, 0)
        Me.Controls.SetChildIndex(Me.txtTimestampFont, 0)
        Me.Controls.SetChildIndex(Me.GroupBox1, 0)
        Me.Controls.SetChildIndex(Me.chkUseThumbLogo, 0)
        Me.Controls.SetChildIndex(Me.pnlLeft, 0)
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        CType(Me.txtVideoThumbBorderWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVidThumbHeight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVidThumbWidth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLeft.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtVidThumbRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtVidThumbCols, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbSelectTimestampFont As MyMediaViewer.EZFP_Button
    Friend WithEvents txtTimestampFont As System.Windows.Forms.TextBox
    Friend WithEvents cbSelectThumbFont As MyMediaViewer.EZFP_Button
    Friend WithEvents txtThumbFont As System.Windows.Forms.TextBox
    Friend WithEvents chkVidThumbDisplayFileName As System.Windows.Forms.CheckBox
    Friend WithEvents cmboVTTimeStamp As System.Windows.Forms.ComboBox
    Friend WithEvents chkVidThumbDisplayFileSize As System.Windows.Forms.CheckBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents chkVidThumbDisplayResolution As System.Windows.Forms.CheckBox
    Friend WithEvents chkVidThumbDisplayDuration As System.Windows.Forms.CheckBox
    Friend WithEvents txtCustomThumbnailFilename As System.Windows.Forms.TextBox
    Friend WithEvents cbSelectThumbname As MyMediaViewer.EZFP_Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtVideoName As System.Windows.Forms.TextBox
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents chkUseThumbLogo As System.Windows.Forms.CheckBox
    Friend WithEvents cbGo As MyMediaViewer.EZFP_Button
    Friend WithEvents cbClose As MyMediaViewer.EZFP_Button
    Friend WithEvents txtThumbFontDisplay As System.Windows.Forms.TextBox
    Friend WithEvents txtTimestampFontDisplay As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtVideoThumbBorderWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtVidThumbHeight As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtVidThumbWidth As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtVidThumbRows As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtVidThumbCols As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents chkDisplayThumbHeader As System.Windows.Forms.CheckBox
    Friend WithEvents cbPreviewVideoThumbnail As MyMediaViewer.EZFP_Button
    Friend WithEvents thumbbackcolor As System.Windows.Forms.Label
    Friend WithEvents thumbforecolor As System.Windows.Forms.Label
    Friend WithEvents cbSelectVideo As MyMediaViewer.EZFP_Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
