<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditCast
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
        Me.pnlCastName = New System.Windows.Forms.Panel()
        Me.wbEditTagCast = New Global.MyMediaViewer.EZFP_Webbrowser()
        Me.pnlChooseNewImage = New System.Windows.Forms.Panel()
        Me.cbClearTagImage = New Global.MyMediaViewer.EZFP_Button()
        Me.cbChooseNewImage = New Global.MyMediaViewer.EZFP_Button()
        Me.pnlHeader4 = New System.Windows.Forms.Panel()
        Me.lblCastImage = New System.Windows.Forms.Label()
        Me.txtCharacter = New System.Windows.Forms.TextBox()
        Me.pnlHeader3 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.pnlHeader2 = New System.Windows.Forms.Label()
        Me.lblTag = New System.Windows.Forms.TextBox()
        Me.pnlHeader1 = New System.Windows.Forms.Label()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbWebDebug = New Global.MyMediaViewer.EZFP_Button()
        Me.btnOk = New Global.MyMediaViewer.EZFP_Button()
        Me.splitDetailsAndWeb = New System.Windows.Forms.SplitContainer()
        Me.wbTagInfo = New Global.MyMediaViewer.EZFP_Webbrowser()
        Me.wbTagWebDetails = New Global.MyMediaViewer.EZFP_Webbrowser()
        Me.pnlBrowserTopControls = New System.Windows.Forms.Panel()
        Me.txtWebUrl = New Global.MyMediaViewer.EZFP_WebStyleTextBox()
        Me.lblLaunchWebbrowser = New System.Windows.Forms.LinkLabel()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.cbForward = New Global.MyMediaViewer.EZFP_Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbBack = New Global.MyMediaViewer.EZFP_Button()
        Me.splitCastAndTag = New System.Windows.Forms.SplitContainer()
        Me.pnlDetailsTop = New System.Windows.Forms.Panel()
        Me.lblShowGoogle = New Global.MyMediaViewer.EZFP_Label()
        Me.lblShowIAFD = New Global.MyMediaViewer.EZFP_Label()
        Me.lblShowIMDB = New Global.MyMediaViewer.EZFP_Label()
        Me.lblShowTMDB = New Global.MyMediaViewer.EZFP_Label()
        Me.lblShowDetails = New Global.MyMediaViewer.EZFP_Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.popupHelperWebsites = New Global.MyMediaViewer.CustomizableContextMenuStrip()
        Me.TMDbToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IMDbToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IAFDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GoogleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlCastName.SuspendLayout()
        Me.pnlChooseNewImage.SuspendLayout()
        Me.pnlHeader4.SuspendLayout()
        Me.pnlBottomControls.SuspendLayout()
        CType(Me.splitDetailsAndWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitDetailsAndWeb.Panel1.SuspendLayout()
        Me.splitDetailsAndWeb.Panel2.SuspendLayout()
        Me.splitDetailsAndWeb.SuspendLayout()
        Me.pnlBrowserTopControls.SuspendLayout()
        CType(Me.splitCastAndTag, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitCastAndTag.Panel1.SuspendLayout()
        Me.splitCastAndTag.Panel2.SuspendLayout()
        Me.splitCastAndTag.SuspendLayout()
        Me.pnlDetailsTop.SuspendLayout()
        Me.popupHelperWebsites.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlCastName
        '
        Me.pnlCastName.Controls.Add(Me.wbEditTagCast)
        Me.pnlCastName.Controls.Add(Me.pnlChooseNewImage)
        Me.pnlCastName.Controls.Add(Me.pnlHeader4)
        Me.pnlCastName.Controls.Add(Me.txtCharacter)
        Me.pnlCastName.Controls.Add(Me.pnlHeader3)
        Me.pnlCastName.Controls.Add(Me.txtName)
        Me.pnlCastName.Controls.Add(Me.pnlHeader2)
        Me.pnlCastName.Controls.Add(Me.lblTag)
        Me.pnlCastName.Controls.Add(Me.pnlHeader1)
        Me.pnlCastName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCastName.Location = New System.Drawing.Point(0, 0)
        Me.pnlCastName.Name = "pnlCastName"
        Me.pnlCastName.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlCastName.Size = New System.Drawing.Size(716, 572)
        Me.pnlCastName.TabIndex = 69
        '
        'wbEditTagCast
        '
        Me.wbEditTagCast.AllowWebBrowserDrop = False
        Me.wbEditTagCast.CustomZoom = 100
        Me.wbEditTagCast.CustomZoomPercentage = 0
        Me.wbEditTagCast.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbEditTagCast.Location = New System.Drawing.Point(5, 239)
        Me.wbEditTagCast.Name = "wbEditTagCast"
        Me.wbEditTagCast.ScriptErrorsSuppressed = True
        Me.wbEditTagCast.Size = New System.Drawing.Size(706, 328)
        Me.wbEditTagCast.TabIndex = 81
        Me.wbEditTagCast.UseCustomPercentageHighDPIOnly = False
        Me.wbEditTagCast.UseGlobalZoom = True
        '
        'pnlChooseNewImage
        '
        Me.pnlChooseNewImage.Controls.Add(Me.cbClearTagImage)
        Me.pnlChooseNewImage.Controls.Add(Me.cbChooseNewImage)
        Me.pnlChooseNewImage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlChooseNewImage.Location = New System.Drawing.Point(5, 191)
        Me.pnlChooseNewImage.Name = "pnlChooseNewImage"
        Me.pnlChooseNewImage.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlChooseNewImage.Size = New System.Drawing.Size(706, 48)
        Me.pnlChooseNewImage.TabIndex = 80
        Me.pnlChooseNewImage.Visible = False
        '
        'cbClearTagImage
        '
        Me.cbClearTagImage.AlwaysShowDropdownMenu = False
        Me.cbClearTagImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClearTagImage.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClearTagImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClearTagImage.LeftPadding = 0
        Me.cbClearTagImage.Location = New System.Drawing.Point(558, 10)
        Me.cbClearTagImage.Name = "cbClearTagImage"
        Me.cbClearTagImage.ShowDropdownArrow = False
        Me.cbClearTagImage.Size = New System.Drawing.Size(148, 38)
        Me.cbClearTagImage.TabIndex = 77
        Me.cbClearTagImage.TabStop = False
        Me.cbClearTagImage.Text = "Remove image"
        Me.cbClearTagImage.UseCustomColors = False
        Me.cbClearTagImage.UseCustomFont = False
        Me.cbClearTagImage.UseCustomTooltip = True
        Me.cbClearTagImage.UseVisualStyleBackColor = True
        '
        'cbChooseNewImage
        '
        Me.cbChooseNewImage.AlwaysShowDropdownMenu = False
        Me.cbChooseNewImage.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbChooseNewImage.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbChooseNewImage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbChooseNewImage.LeftPadding = 0
        Me.cbChooseNewImage.Location = New System.Drawing.Point(0, 10)
        Me.cbChooseNewImage.Name = "cbChooseNewImage"
        Me.cbChooseNewImage.ShowDropdownArrow = False
        Me.cbChooseNewImage.Size = New System.Drawing.Size(174, 38)
        Me.cbChooseNewImage.TabIndex = 76
        Me.cbChooseNewImage.TabStop = False
        Me.cbChooseNewImage.Text = "Choose new image..."
        Me.cbChooseNewImage.UseCustomColors = False
        Me.cbChooseNewImage.UseCustomFont = False
        Me.cbChooseNewImage.UseCustomTooltip = True
        Me.cbChooseNewImage.UseVisualStyleBackColor = True
        '
        'pnlHeader4
        '
        Me.pnlHeader4.Controls.Add(Me.lblCastImage)
        Me.pnlHeader4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader4.Location = New System.Drawing.Point(5, 164)
        Me.pnlHeader4.Name = "pnlHeader4"
        Me.pnlHeader4.Size = New System.Drawing.Size(706, 27)
        Me.pnlHeader4.TabIndex = 76
        Me.pnlHeader4.Visible = False
        '
        'lblCastImage
        '
        Me.lblCastImage.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblCastImage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblCastImage.ForeColor = System.Drawing.Color.Black
        Me.lblCastImage.Location = New System.Drawing.Point(0, 0)
        Me.lblCastImage.Name = "lblCastImage"
        Me.lblCastImage.Size = New System.Drawing.Size(80, 27)
        Me.lblCastImage.TabIndex = 69
        Me.lblCastImage.Text = "Image"
        Me.lblCastImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCharacter
        '
        Me.txtCharacter.BackColor = System.Drawing.Color.White
        Me.txtCharacter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCharacter.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtCharacter.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCharacter.ForeColor = System.Drawing.Color.Black
        Me.txtCharacter.Location = New System.Drawing.Point(5, 138)
        Me.txtCharacter.Name = "txtCharacter"
        Me.txtCharacter.Size = New System.Drawing.Size(706, 26)
        Me.txtCharacter.TabIndex = 73
        Me.txtCharacter.Visible = False
        '
        'pnlHeader3
        '
        Me.pnlHeader3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.pnlHeader3.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader3.Location = New System.Drawing.Point(5, 111)
        Me.pnlHeader3.Name = "pnlHeader3"
        Me.pnlHeader3.Size = New System.Drawing.Size(706, 27)
        Me.pnlHeader3.TabIndex = 72
        Me.pnlHeader3.Text = "Character"
        Me.pnlHeader3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlHeader3.Visible = False
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.White
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtName.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.Color.Black
        Me.txtName.Location = New System.Drawing.Point(5, 85)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(706, 26)
        Me.txtName.TabIndex = 71
        Me.txtName.Visible = False
        '
        'pnlHeader2
        '
        Me.pnlHeader2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.pnlHeader2.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader2.Location = New System.Drawing.Point(5, 58)
        Me.pnlHeader2.Name = "pnlHeader2"
        Me.pnlHeader2.Size = New System.Drawing.Size(706, 27)
        Me.pnlHeader2.TabIndex = 70
        Me.pnlHeader2.Text = "Name"
        Me.pnlHeader2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlHeader2.Visible = False
        '
        'lblTag
        '
        Me.lblTag.BackColor = System.Drawing.Color.White
        Me.lblTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTag.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTag.Enabled = False
        Me.lblTag.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTag.ForeColor = System.Drawing.Color.Black
        Me.lblTag.Location = New System.Drawing.Point(5, 32)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.ReadOnly = True
        Me.lblTag.Size = New System.Drawing.Size(706, 26)
        Me.lblTag.TabIndex = 79
        Me.lblTag.Text = "(none)"
        Me.lblTag.Visible = False
        '
        'pnlHeader1
        '
        Me.pnlHeader1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.pnlHeader1.ForeColor = System.Drawing.Color.Black
        Me.pnlHeader1.Location = New System.Drawing.Point(5, 5)
        Me.pnlHeader1.Name = "pnlHeader1"
        Me.pnlHeader1.Size = New System.Drawing.Size(706, 27)
        Me.pnlHeader1.TabIndex = 78
        Me.pnlHeader1.Text = "Tag"
        Me.pnlHeader1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pnlHeader1.Visible = False
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.cbWebDebug)
        Me.pnlBottomControls.Controls.Add(Me.btnOk)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(8, 598)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Padding = New System.Windows.Forms.Padding(7, 8, 7, 8)
        Me.pnlBottomControls.Size = New System.Drawing.Size(1291, 44)
        Me.pnlBottomControls.TabIndex = 74
        '
        'cbWebDebug
        '
        Me.cbWebDebug.AlwaysShowDropdownMenu = False
        Me.cbWebDebug.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbWebDebug.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbWebDebug.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbWebDebug.LeftPadding = 0
        Me.cbWebDebug.Location = New System.Drawing.Point(7, 8)
        Me.cbWebDebug.Name = "cbWebDebug"
        Me.cbWebDebug.ShowDropdownArrow = False
        Me.cbWebDebug.Size = New System.Drawing.Size(72, 28)
        Me.cbWebDebug.TabIndex = 1
        Me.cbWebDebug.TabStop = False
        Me.cbWebDebug.Text = "WebDebug"
        Me.cbWebDebug.UseCustomColors = False
        Me.cbWebDebug.UseCustomFont = False
        Me.cbWebDebug.UseCustomTooltip = True
        Me.cbWebDebug.UseVisualStyleBackColor = True
        Me.cbWebDebug.Visible = False
        '
        'btnOk
        '
        Me.btnOk.AlwaysShowDropdownMenu = False
        Me.btnOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOk.LeftPadding = 0
        Me.btnOk.Location = New System.Drawing.Point(1212, 8)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.ShowDropdownArrow = False
        Me.btnOk.Size = New System.Drawing.Size(72, 28)
        Me.btnOk.TabIndex = 0
        Me.btnOk.TabStop = False
        Me.btnOk.Text = "Ok"
        Me.btnOk.UseCustomColors = False
        Me.btnOk.UseCustomFont = False
        Me.btnOk.UseCustomTooltip = True
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'splitDetailsAndWeb
        '
        Me.splitDetailsAndWeb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitDetailsAndWeb.Location = New System.Drawing.Point(2, 35)
        Me.splitDetailsAndWeb.Name = "splitDetailsAndWeb"
        '
        'splitDetailsAndWeb.Panel1
        '
        Me.splitDetailsAndWeb.Panel1.BackColor = System.Drawing.Color.White
        Me.splitDetailsAndWeb.Panel1.Controls.Add(Me.wbTagInfo)
        '
        'splitDetailsAndWeb.Panel2
        '
        Me.splitDetailsAndWeb.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.splitDetailsAndWeb.Panel2.Controls.Add(Me.wbTagWebDetails)
        Me.splitDetailsAndWeb.Panel2.Controls.Add(Me.pnlBrowserTopControls)
        Me.splitDetailsAndWeb.Panel2.Padding = New System.Windows.Forms.Padding(0, 0, 0, 2)
        Me.splitDetailsAndWeb.Panel2Collapsed = True
        Me.splitDetailsAndWeb.Size = New System.Drawing.Size(565, 537)
        Me.splitDetailsAndWeb.SplitterDistance = 166
        Me.splitDetailsAndWeb.SplitterWidth = 8
        Me.splitDetailsAndWeb.TabIndex = 75
        '
        'wbTagInfo
        '
        Me.wbTagInfo.AllowWebBrowserDrop = False
        Me.wbTagInfo.CustomZoom = 100
        Me.wbTagInfo.CustomZoomPercentage = 0
        Me.wbTagInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTagInfo.Location = New System.Drawing.Point(0, 0)
        Me.wbTagInfo.Name = "wbTagInfo"
        Me.wbTagInfo.ScriptErrorsSuppressed = True
        Me.wbTagInfo.Size = New System.Drawing.Size(565, 537)
        Me.wbTagInfo.TabIndex = 70
        Me.wbTagInfo.UseCustomPercentageHighDPIOnly = False
        Me.wbTagInfo.UseGlobalZoom = True
        '
        'wbTagWebDetails
        '
        Me.wbTagWebDetails.AllowWebBrowserDrop = False
        Me.wbTagWebDetails.CustomZoom = 100
        Me.wbTagWebDetails.CustomZoomPercentage = 0
        Me.wbTagWebDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbTagWebDetails.Location = New System.Drawing.Point(0, 40)
        Me.wbTagWebDetails.Name = "wbTagWebDetails"
        Me.wbTagWebDetails.ScriptErrorsSuppressed = True
        Me.wbTagWebDetails.Size = New System.Drawing.Size(96, 58)
        Me.wbTagWebDetails.TabIndex = 71
        Me.wbTagWebDetails.Tag = "0"
        Me.wbTagWebDetails.UseCustomPercentageHighDPIOnly = False
        Me.wbTagWebDetails.UseGlobalZoom = True
        '
        'pnlBrowserTopControls
        '
        Me.pnlBrowserTopControls.BackColor = System.Drawing.Color.White
        Me.pnlBrowserTopControls.Controls.Add(Me.txtWebUrl)
        Me.pnlBrowserTopControls.Controls.Add(Me.lblLaunchWebbrowser)
        Me.pnlBrowserTopControls.Controls.Add(Me.Panel7)
        Me.pnlBrowserTopControls.Controls.Add(Me.cbForward)
        Me.pnlBrowserTopControls.Controls.Add(Me.Panel1)
        Me.pnlBrowserTopControls.Controls.Add(Me.cbBack)
        Me.pnlBrowserTopControls.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlBrowserTopControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlBrowserTopControls.Name = "pnlBrowserTopControls"
        Me.pnlBrowserTopControls.Padding = New System.Windows.Forms.Padding(5)
        Me.pnlBrowserTopControls.Size = New System.Drawing.Size(96, 40)
        Me.pnlBrowserTopControls.TabIndex = 74
        '
        'txtWebUrl
        '
        Me.txtWebUrl.BackColor = System.Drawing.Color.LightGray
        Me.txtWebUrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWebUrl.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWebUrl.ForeColor = System.Drawing.Color.Black
        Me.txtWebUrl.HelperText = "Search"
        Me.txtWebUrl.Location = New System.Drawing.Point(117, 5)
        Me.txtWebUrl.Margin = New System.Windows.Forms.Padding(4)
        Me.txtWebUrl.MyText = "Enter URL here"
        Me.txtWebUrl.Name = "txtWebUrl"
        Me.txtWebUrl.SelectAllFocus = True
        Me.txtWebUrl.Size = New System.Drawing.Size(0, 30)
        Me.txtWebUrl.TabIndex = 85
        Me.txtWebUrl.UseHelperText = True
        Me.txtWebUrl.WrapperPadding = New System.Windows.Forms.Padding(1)
        '
        'lblLaunchWebbrowser
        '
        Me.lblLaunchWebbrowser.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLaunchWebbrowser.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblLaunchWebbrowser.Location = New System.Drawing.Point(-32, 5)
        Me.lblLaunchWebbrowser.Name = "lblLaunchWebbrowser"
        Me.lblLaunchWebbrowser.Size = New System.Drawing.Size(123, 30)
        Me.lblLaunchWebbrowser.TabIndex = 79
        Me.lblLaunchWebbrowser.TabStop = True
        Me.lblLaunchWebbrowser.Text = "Open in web browser"
        Me.lblLaunchWebbrowser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblLaunchWebbrowser.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(101, 5)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(16, 30)
        Me.Panel7.TabIndex = 80
        '
        'cbForward
        '
        Me.cbForward.AlwaysShowDropdownMenu = False
        Me.cbForward.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbForward.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbForward.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbForward.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbForward.Image = My.Resources.Resources.ezfp_command_forward
        Me.cbForward.LeftPadding = 0
        Me.cbForward.Location = New System.Drawing.Point(61, 5)
        Me.cbForward.Name = "cbForward"
        Me.cbForward.ShowDropdownArrow = False
        Me.cbForward.Size = New System.Drawing.Size(40, 30)
        Me.cbForward.TabIndex = 73
        Me.cbForward.TabStop = False
        Me.cbForward.Tag = ""
        Me.cbForward.UseCustomColors = False
        Me.cbForward.UseCustomFont = False
        Me.cbForward.UseCustomTooltip = True
        Me.cbForward.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(45, 5)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(16, 30)
        Me.Panel1.TabIndex = 74
        '
        'cbBack
        '
        Me.cbBack.AlwaysShowDropdownMenu = False
        Me.cbBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBack.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBack.Image = My.Resources.Resources.ezfp_command_back
        Me.cbBack.LeftPadding = 0
        Me.cbBack.Location = New System.Drawing.Point(5, 5)
        Me.cbBack.Name = "cbBack"
        Me.cbBack.ShowDropdownArrow = False
        Me.cbBack.Size = New System.Drawing.Size(40, 30)
        Me.cbBack.TabIndex = 72
        Me.cbBack.TabStop = False
        Me.cbBack.Tag = ""
        Me.cbBack.UseCustomColors = False
        Me.cbBack.UseCustomFont = False
        Me.cbBack.UseCustomTooltip = True
        Me.cbBack.UseVisualStyleBackColor = True
        '
        'splitCastAndTag
        '
        Me.splitCastAndTag.BackColor = System.Drawing.Color.White
        Me.splitCastAndTag.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitCastAndTag.Location = New System.Drawing.Point(8, 26)
        Me.splitCastAndTag.Name = "splitCastAndTag"
        '
        'splitCastAndTag.Panel1
        '
        Me.splitCastAndTag.Panel1.Controls.Add(Me.pnlCastName)
        '
        'splitCastAndTag.Panel2
        '
        Me.splitCastAndTag.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.splitCastAndTag.Panel2.Controls.Add(Me.splitDetailsAndWeb)
        Me.splitCastAndTag.Panel2.Controls.Add(Me.pnlDetailsTop)
        Me.splitCastAndTag.Panel2.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.splitCastAndTag.Size = New System.Drawing.Size(1291, 572)
        Me.splitCastAndTag.SplitterDistance = 716
        Me.splitCastAndTag.SplitterWidth = 8
        Me.splitCastAndTag.TabIndex = 0
        '
        'pnlDetailsTop
        '
        Me.pnlDetailsTop.BackColor = System.Drawing.Color.White
        Me.pnlDetailsTop.Controls.Add(Me.lblShowGoogle)
        Me.pnlDetailsTop.Controls.Add(Me.lblShowIAFD)
        Me.pnlDetailsTop.Controls.Add(Me.lblShowIMDB)
        Me.pnlDetailsTop.Controls.Add(Me.lblShowTMDB)
        Me.pnlDetailsTop.Controls.Add(Me.lblShowDetails)
        Me.pnlDetailsTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlDetailsTop.Location = New System.Drawing.Point(2, 0)
        Me.pnlDetailsTop.Name = "pnlDetailsTop"
        Me.pnlDetailsTop.Padding = New System.Windows.Forms.Padding(4, 0, 0, 4)
        Me.pnlDetailsTop.Size = New System.Drawing.Size(565, 35)
        Me.pnlDetailsTop.TabIndex = 9
        '
        'lblShowGoogle
        '
        Me.lblShowGoogle.BackColor = System.Drawing.Color.White
        Me.lblShowGoogle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowGoogle.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowGoogle.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowGoogle.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowGoogle.ForeColor = System.Drawing.Color.White
        Me.lblShowGoogle.Image = My.Resources.Resources.google
        Me.lblShowGoogle.IsChecked = False
        Me.lblShowGoogle.Location = New System.Drawing.Point(468, 0)
        Me.lblShowGoogle.Name = "lblShowGoogle"
        Me.lblShowGoogle.ShowDropdownArrow = True
        Me.lblShowGoogle.Size = New System.Drawing.Size(118, 31)
        Me.lblShowGoogle.TabIndex = 8
        Me.lblShowGoogle.Tag = "www.google.com"
        Me.lblShowGoogle.Text = "Google"
        Me.lblShowGoogle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowGoogle, "www.google.com")
        Me.lblShowGoogle.UseCustomColors = False
        Me.lblShowGoogle.Visible = False
        '
        'lblShowIAFD
        '
        Me.lblShowIAFD.BackColor = System.Drawing.Color.White
        Me.lblShowIAFD.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowIAFD.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowIAFD.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowIAFD.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowIAFD.ForeColor = System.Drawing.Color.White
        Me.lblShowIAFD.Image = My.Resources.Resources.iafd
        Me.lblShowIAFD.IsChecked = False
        Me.lblShowIAFD.Location = New System.Drawing.Point(350, 0)
        Me.lblShowIAFD.Name = "lblShowIAFD"
        Me.lblShowIAFD.ShowDropdownArrow = True
        Me.lblShowIAFD.Size = New System.Drawing.Size(118, 31)
        Me.lblShowIAFD.TabIndex = 7
        Me.lblShowIAFD.Tag = "IAFD (Internet Adult Film Database) "
        Me.lblShowIAFD.Text = "IAFD"
        Me.lblShowIAFD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowIAFD, "IAFD (Internet Adult Film Database) ")
        Me.lblShowIAFD.UseCustomColors = False
        Me.lblShowIAFD.Visible = False
        '
        'lblShowIMDB
        '
        Me.lblShowIMDB.BackColor = System.Drawing.Color.White
        Me.lblShowIMDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowIMDB.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowIMDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowIMDB.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowIMDB.ForeColor = System.Drawing.Color.White
        Me.lblShowIMDB.Image = My.Resources.Resources.imdb
        Me.lblShowIMDB.IsChecked = False
        Me.lblShowIMDB.Location = New System.Drawing.Point(232, 0)
        Me.lblShowIMDB.Name = "lblShowIMDB"
        Me.lblShowIMDB.ShowDropdownArrow = True
        Me.lblShowIMDB.Size = New System.Drawing.Size(118, 31)
        Me.lblShowIMDB.TabIndex = 6
        Me.lblShowIMDB.Tag = "IMDb (Internet Movie Database)"
        Me.lblShowIMDB.Text = "IMDb"
        Me.lblShowIMDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowIMDB, "IMDb (Internet Movie Database)")
        Me.lblShowIMDB.UseCustomColors = False
        Me.lblShowIMDB.Visible = False
        '
        'lblShowTMDB
        '
        Me.lblShowTMDB.BackColor = System.Drawing.Color.White
        Me.lblShowTMDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowTMDB.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowTMDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowTMDB.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowTMDB.ForeColor = System.Drawing.Color.White
        Me.lblShowTMDB.Image = My.Resources.Resources.tmdb4
        Me.lblShowTMDB.IsChecked = False
        Me.lblShowTMDB.Location = New System.Drawing.Point(114, 0)
        Me.lblShowTMDB.Name = "lblShowTMDB"
        Me.lblShowTMDB.ShowDropdownArrow = True
        Me.lblShowTMDB.Size = New System.Drawing.Size(118, 31)
        Me.lblShowTMDB.TabIndex = 5
        Me.lblShowTMDB.Tag = "TMDb (The Movie Database)"
        Me.lblShowTMDB.Text = "TMDb"
        Me.lblShowTMDB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ToolTip1.SetToolTip(Me.lblShowTMDB, "TMDb (The Movie Database)")
        Me.lblShowTMDB.UseCustomColors = False
        '
        'lblShowDetails
        '
        Me.lblShowDetails.BackColor = System.Drawing.Color.White
        Me.lblShowDetails.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblShowDetails.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblShowDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.lblShowDetails.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblShowDetails.ForeColor = System.Drawing.Color.Black
        Me.lblShowDetails.IsChecked = True
        Me.lblShowDetails.Location = New System.Drawing.Point(4, 0)
        Me.lblShowDetails.Name = "lblShowDetails"
        Me.lblShowDetails.ShowDropdownArrow = False
        Me.lblShowDetails.Size = New System.Drawing.Size(110, 31)
        Me.lblShowDetails.TabIndex = 3
        Me.lblShowDetails.Text = "Details"
        Me.lblShowDetails.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShowDetails.UseCustomColors = False
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'popupHelperWebsites
        '
        Me.popupHelperWebsites.Appearance = Nothing
        Me.popupHelperWebsites.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TMDbToolStripMenuItem, Me.IMDbToolStripMenuItem, Me.IAFDToolStripMenuItem, Me.GoogleToolStripMenuItem})
        Me.popupHelperWebsites.Name = "popupHelperWebsites"
        Me.popupHelperWebsites.Size = New System.Drawing.Size(225, 92)
        '
        'TMDbToolStripMenuItem
        '
        Me.TMDbToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.TMDbToolStripMenuItem.Name = "TMDbToolStripMenuItem"
        Me.TMDbToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.TMDbToolStripMenuItem.Text = "The Movie Database"
        '
        'IMDbToolStripMenuItem
        '
        Me.IMDbToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.IMDbToolStripMenuItem.Name = "IMDbToolStripMenuItem"
        Me.IMDbToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.IMDbToolStripMenuItem.Text = "Internet Movie Database"
        '
        'IAFDToolStripMenuItem
        '
        Me.IAFDToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.IAFDToolStripMenuItem.Name = "IAFDToolStripMenuItem"
        Me.IAFDToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.IAFDToolStripMenuItem.Text = "Internet Adult Film Database"
        '
        'GoogleToolStripMenuItem
        '
        Me.GoogleToolStripMenuItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.GoogleToolStripMenuItem.Name = "GoogleToolStripMenuItem"
        Me.GoogleToolStripMenuItem.Size = New System.Drawing.Size(224, 22)
        Me.GoogleToolStripMenuItem.Text = "Google"
        Me.GoogleToolStripMenuItem.ToolTipText = "www.google.com"
        '
        'frmEditCast
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1307, 650)
        Me.Controls.Add(Me.splitCastAndTag)
        Me.Controls.Add(Me.pnlBottomControls)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmEditCast"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Edit Cast"
        Me.Controls.SetChildIndex(Me.pnlBottomControls, 0)
        Me.Controls.SetChildIndex(Me.splitCastAndTag, 0)
        Me.pnlCastName.ResumeLayout(False)
        Me.pnlCastName.PerformLayout()
        Me.pnlChooseNewImage.ResumeLayout(False)
        Me.pnlHeader4.ResumeLayout(False)
        Me.pnlBottomControls.ResumeLayout(False)
        Me.splitDetailsAndWeb.Panel1.ResumeLayout(False)
        Me.splitDetailsAndWeb.Panel2.ResumeLayout(False)
        CType(Me.splitDetailsAndWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitDetailsAndWeb.ResumeLayout(False)
        Me.pnlBrowserTopControls.ResumeLayout(False)
        Me.splitCastAndTag.Panel1.ResumeLayout(False)
        Me.splitCastAndTag.Panel2.ResumeLayout(False)
        CType(Me.splitCastAndTag, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitCastAndTag.ResumeLayout(False)
        Me.pnlDetailsTop.ResumeLayout(False)
        Me.popupHelperWebsites.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlCastName As System.Windows.Forms.Panel
    Friend WithEvents lblCastImage As System.Windows.Forms.Label
    Friend WithEvents pnlHeader2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents txtCharacter As System.Windows.Forms.TextBox
    Friend WithEvents pnlHeader3 As System.Windows.Forms.Label
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents btnOk As Global.MyMediaViewer.EZFP_Button
    Friend WithEvents pnlHeader4 As System.Windows.Forms.Panel
    Friend WithEvents lblTag As System.Windows.Forms.TextBox
    Friend WithEvents pnlHeader1 As System.Windows.Forms.Label
    Friend WithEvents splitDetailsAndWeb As System.Windows.Forms.SplitContainer
    Friend WithEvents splitCastAndTag As System.Windows.Forms.SplitContainer
    Friend WithEvents wbTagInfo As EZFP_Webbrowser
    Friend WithEvents wbTagWebDetails As EZFP_Webbrowser
    Friend WithEvents pnlBrowserTopControls As System.Windows.Forms.Panel
    Friend WithEvents cbForward As EZFP_Button
    Friend WithEvents cbBack As EZFP_Button
    Friend WithEvents pnlDetailsTop As System.Windows.Forms.Panel
    Friend WithEvents lblShowTMDB As EZFP_Label
    Friend WithEvents lblShowDetails As EZFP_Label
    Friend WithEvents lblShowIAFD As EZFP_Label
    Friend WithEvents lblShowIMDB As EZFP_Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents pnlChooseNewImage As System.Windows.Forms.Panel
    Friend WithEvents cbChooseNewImage As EZFP_Button
    Friend WithEvents cbClearTagImage As EZFP_Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblShowGoogle As EZFP_Label
    Friend WithEvents popupHelperWebsites As CustomizableContextMenuStrip
    Friend WithEvents TMDbToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IMDbToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IAFDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoogleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblLaunchWebbrowser As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents wbEditTagCast As EZFP_Webbrowser
    Friend WithEvents txtWebUrl As EZFP_WebStyleTextBox
    Friend WithEvents cbWebDebug As EZFP_Button
End Class
