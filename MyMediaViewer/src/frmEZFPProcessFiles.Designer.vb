<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEZFPProcessFiles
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
        Me.components = New System.ComponentModel.Container()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cbYes = New MyMediaViewer.EZFP_Button()
        Me.cbNo = New MyMediaViewer.EZFP_Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.chkMoveRenameIfExists = New System.Windows.Forms.CheckBox()
        Me.chkDeleteNoPrompt = New System.Windows.Forms.CheckBox()
        Me.chkDeleteRecycleBin = New System.Windows.Forms.CheckBox()
        Me.lblMsg2 = New System.Windows.Forms.Label()
        Me.pnlBottomButtons = New System.Windows.Forms.Panel()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.pnlFolderSelection = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.txtFolder = New System.Windows.Forms.ComboBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.cbSelectFolder = New MyMediaViewer.EZFP_Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlTopControls = New System.Windows.Forms.Panel()
        Me.pnlProcessFilesMessage = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.pnlSearchBottom = New System.Windows.Forms.Panel()
        Me.txtSearch = New MyMediaViewer.EZFP_WebStyleTextBox()
        Me.cbSearch = New MyMediaViewer.EZFP_Button()
        Me.pnlMiddleControls = New System.Windows.Forms.Panel()
        Me.pnlWebBrowser = New MyMediaViewer.DoubleBufferedPanel()
        Me.wbProcessFiles = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlSearchOptions = New System.Windows.Forms.Panel()
        Me.rbSearchOptionAdult = New System.Windows.Forms.RadioButton()
        Me.rbSearchOptionStandard = New System.Windows.Forms.RadioButton()
        Me.lvwProcessFiles = New System.Windows.Forms.ListView()
        Me.displayname = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.path = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.filename = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.id = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.process = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.thumbnail = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me._date = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.UID = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlDateSelection = New System.Windows.Forms.Panel()
        Me.dtpAccessed = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pnlSpacer4 = New System.Windows.Forms.Panel()
        Me.dtpModified = New System.Windows.Forms.DateTimePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlSpacer3 = New System.Windows.Forms.Panel()
        Me.dtpCreated = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlBackFill = New MyMediaViewer.DoubleBufferedPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        Me.pnlBottomButtons.SuspendLayout()
        Me.pnlFolderSelection.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlTopControls.SuspendLayout()
        Me.pnlProcessFilesMessage.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.pnlSearchBottom.SuspendLayout()
        Me.pnlMiddleControls.SuspendLayout()
        Me.pnlWebBrowser.SuspendLayout()
        Me.pnlSearchOptions.SuspendLayout()
        Me.pnlDateSelection.SuspendLayout()
        Me.pnlBackFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(12, 4)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'cbYes
        '
        Me.cbYes.AlwaysShowDropdownMenu = False
        Me.cbYes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbYes.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbYes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbYes.LeftPadding = 0
        Me.cbYes.Location = New System.Drawing.Point(0, 0)
        Me.cbYes.Name = "cbYes"
        Me.cbYes.ShowDropdownArrow = False
        Me.cbYes.Size = New System.Drawing.Size(96, 28)
        Me.cbYes.TabIndex = 5
        Me.cbYes.TabStop = False
        Me.cbYes.Text = "Yes"
        Me.cbYes.UseCustomColors = False
        Me.cbYes.UseCustomFont = False
        Me.cbYes.UseCustomTooltip = True
        Me.cbYes.UseVisualStyleBackColor = True
        '
        'cbNo
        '
        Me.cbNo.AlwaysShowDropdownMenu = False
        Me.cbNo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbNo.DialogResult = System.Windows.Forms.DialogResult.No
        Me.cbNo.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNo.LeftPadding = 0
        Me.cbNo.Location = New System.Drawing.Point(116, 0)
        Me.cbNo.Name = "cbNo"
        Me.cbNo.ShowDropdownArrow = False
        Me.cbNo.Size = New System.Drawing.Size(96, 28)
        Me.cbNo.TabIndex = 1
        Me.cbNo.TabStop = False
        Me.cbNo.Text = "No"
        Me.cbNo.UseCustomColors = False
        Me.cbNo.UseCustomFont = False
        Me.cbNo.UseCustomTooltip = True
        Me.cbNo.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(0, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(977, 56)
        Me.lblMessage.TabIndex = 72
        Me.lblMessage.Text = "Msg here"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlButtons
        '
        Me.pnlButtons.Controls.Add(Me.chkMoveRenameIfExists)
        Me.pnlButtons.Controls.Add(Me.chkDeleteNoPrompt)
        Me.pnlButtons.Controls.Add(Me.chkDeleteRecycleBin)
        Me.pnlButtons.Controls.Add(Me.lblMsg2)
        Me.pnlButtons.Controls.Add(Me.pnlBottomButtons)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButtons.Location = New System.Drawing.Point(0, 487)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Padding = New System.Windows.Forms.Padding(15, 8, 15, 8)
        Me.pnlButtons.Size = New System.Drawing.Size(1041, 44)
        Me.pnlButtons.TabIndex = 6
        '
        'chkMoveRenameIfExists
        '
        Me.chkMoveRenameIfExists.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkMoveRenameIfExists.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkMoveRenameIfExists.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkMoveRenameIfExists.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.chkMoveRenameIfExists.Location = New System.Drawing.Point(488, 8)
        Me.chkMoveRenameIfExists.Name = "chkMoveRenameIfExists"
        Me.chkMoveRenameIfExists.Size = New System.Drawing.Size(272, 28)
        Me.chkMoveRenameIfExists.TabIndex = 8
        Me.chkMoveRenameIfExists.Text = "Rename if filename already exists"
        Me.chkMoveRenameIfExists.UseVisualStyleBackColor = True
        Me.chkMoveRenameIfExists.Visible = False
        '
        'chkDeleteNoPrompt
        '
        Me.chkDeleteNoPrompt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkDeleteNoPrompt.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDeleteNoPrompt.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDeleteNoPrompt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteNoPrompt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeleteNoPrompt.Location = New System.Drawing.Point(256, 8)
        Me.chkDeleteNoPrompt.Name = "chkDeleteNoPrompt"
        Me.chkDeleteNoPrompt.Size = New System.Drawing.Size(232, 28)
        Me.chkDeleteNoPrompt.TabIndex = 8
        Me.chkDeleteNoPrompt.Text = "Never prompt, just delete"
        Me.chkDeleteNoPrompt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ToolTip1.SetToolTip(Me.chkDeleteNoPrompt, "You can toggle this on/off in the settings")
        Me.chkDeleteNoPrompt.UseVisualStyleBackColor = True
        Me.chkDeleteNoPrompt.Visible = False
        '
        'chkDeleteRecycleBin
        '
        Me.chkDeleteRecycleBin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.chkDeleteRecycleBin.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDeleteRecycleBin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDeleteRecycleBin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDeleteRecycleBin.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDeleteRecycleBin.Location = New System.Drawing.Point(15, 8)
        Me.chkDeleteRecycleBin.Name = "chkDeleteRecycleBin"
        Me.chkDeleteRecycleBin.Size = New System.Drawing.Size(241, 28)
        Me.chkDeleteRecycleBin.TabIndex = 6
        Me.chkDeleteRecycleBin.Text = "Move files to the Recycle Bin"
        Me.chkDeleteRecycleBin.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.chkDeleteRecycleBin.UseVisualStyleBackColor = True
        Me.chkDeleteRecycleBin.Visible = False
        '
        'lblMsg2
        '
        Me.lblMsg2.AutoSize = True
        Me.lblMsg2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMsg2.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblMsg2.ForeColor = System.Drawing.Color.Black
        Me.lblMsg2.Location = New System.Drawing.Point(15, 8)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.Size = New System.Drawing.Size(37, 15)
        Me.lblMsg2.TabIndex = 0
        Me.lblMsg2.Tag = ""
        Me.lblMsg2.Text = "Msg2"
        Me.lblMsg2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMsg2.Visible = False
        '
        'pnlBottomButtons
        '
        Me.pnlBottomButtons.AutoSize = True
        Me.pnlBottomButtons.Controls.Add(Me.cbYes)
        Me.pnlBottomButtons.Controls.Add(Me.pnlSpacer1)
        Me.pnlBottomButtons.Controls.Add(Me.cbNo)
        Me.pnlBottomButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBottomButtons.Location = New System.Drawing.Point(814, 8)
        Me.pnlBottomButtons.Name = "pnlBottomButtons"
        Me.pnlBottomButtons.Size = New System.Drawing.Size(212, 28)
        Me.pnlBottomButtons.TabIndex = 7
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(96, 0)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer1.TabIndex = 6
        '
        'pnlFolderSelection
        '
        Me.pnlFolderSelection.Controls.Add(Me.Panel5)
        Me.pnlFolderSelection.Controls.Add(Me.Panel4)
        Me.pnlFolderSelection.Controls.Add(Me.Panel3)
        Me.pnlFolderSelection.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFolderSelection.Location = New System.Drawing.Point(15, 383)
        Me.pnlFolderSelection.Name = "pnlFolderSelection"
        Me.pnlFolderSelection.Size = New System.Drawing.Size(1011, 48)
        Me.pnlFolderSelection.TabIndex = 7
        Me.pnlFolderSelection.Visible = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.txtFolder)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(56, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.Panel5.Size = New System.Drawing.Size(923, 48)
        Me.Panel5.TabIndex = 6
        '
        'txtFolder
        '
        Me.txtFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFolder.FormattingEnabled = True
        Me.txtFolder.Location = New System.Drawing.Point(0, 15)
        Me.txtFolder.Name = "txtFolder"
        Me.txtFolder.Size = New System.Drawing.Size(923, 23)
        Me.txtFolder.Sorted = True
        Me.txtFolder.TabIndex = 3
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.cbSelectFolder)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(979, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(0, 15, 0, 10)
        Me.Panel4.Size = New System.Drawing.Size(32, 48)
        Me.Panel4.TabIndex = 5
        '
        'cbSelectFolder
        '
        Me.cbSelectFolder.AlwaysShowDropdownMenu = False
        Me.cbSelectFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectFolder.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSelectFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectFolder.LeftPadding = 0
        Me.cbSelectFolder.Location = New System.Drawing.Point(8, 15)
        Me.cbSelectFolder.Name = "cbSelectFolder"
        Me.cbSelectFolder.ShowDropdownArrow = False
        Me.cbSelectFolder.Size = New System.Drawing.Size(24, 23)
        Me.cbSelectFolder.TabIndex = 2
        Me.cbSelectFolder.TabStop = False
        Me.cbSelectFolder.Tag = "Choose folder"
        Me.cbSelectFolder.Text = "..."
        Me.cbSelectFolder.UseCustomColors = False
        Me.cbSelectFolder.UseCustomFont = False
        Me.cbSelectFolder.UseCustomTooltip = True
        Me.cbSelectFolder.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(56, 48)
        Me.Panel3.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 48)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlTopControls
        '
        Me.pnlTopControls.Controls.Add(Me.pnlProcessFilesMessage)
        Me.pnlTopControls.Controls.Add(Me.Panel2)
        Me.pnlTopControls.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopControls.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopControls.Name = "pnlTopControls"
        Me.pnlTopControls.Size = New System.Drawing.Size(1041, 56)
        Me.pnlTopControls.TabIndex = 74
        '
        'pnlProcessFilesMessage
        '
        Me.pnlProcessFilesMessage.Controls.Add(Me.lblMessage)
        Me.pnlProcessFilesMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlProcessFilesMessage.Location = New System.Drawing.Point(64, 0)
        Me.pnlProcessFilesMessage.Name = "pnlProcessFilesMessage"
        Me.pnlProcessFilesMessage.Size = New System.Drawing.Size(977, 56)
        Me.pnlProcessFilesMessage.TabIndex = 76
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(12, 4, 12, 12)
        Me.Panel2.Size = New System.Drawing.Size(64, 56)
        Me.Panel2.TabIndex = 73
        '
        'pnlSearch
        '
        Me.pnlSearch.Controls.Add(Me.pnlSearchBottom)
        Me.pnlSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearch.Location = New System.Drawing.Point(15, 0)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(1011, 40)
        Me.pnlSearch.TabIndex = 77
        Me.pnlSearch.Visible = False
        '
        'pnlSearchBottom
        '
        Me.pnlSearchBottom.Controls.Add(Me.txtSearch)
        Me.pnlSearchBottom.Controls.Add(Me.cbSearch)
        Me.pnlSearchBottom.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearchBottom.Location = New System.Drawing.Point(0, 0)
        Me.pnlSearchBottom.Name = "pnlSearchBottom"
        Me.pnlSearchBottom.Padding = New System.Windows.Forms.Padding(0, 0, 0, 6)
        Me.pnlSearchBottom.Size = New System.Drawing.Size(1011, 40)
        Me.pnlSearchBottom.TabIndex = 2
        '
        'txtSearch
        '
        Me.txtSearch.BackColor = System.Drawing.Color.LightGray
        Me.txtSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSearch.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSearch.ForeColor = System.Drawing.Color.Black
        Me.txtSearch.HelperText = "Search"
        Me.txtSearch.Location = New System.Drawing.Point(0, 0)
        Me.txtSearch.Margin = New System.Windows.Forms.Padding(4)
        Me.txtSearch.MyText = "Search"
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.SelectAllFocus = True
        Me.txtSearch.Size = New System.Drawing.Size(947, 34)
        Me.txtSearch.TabIndex = 4
        Me.txtSearch.UseHelperText = True
        Me.txtSearch.WrapperPadding = New System.Windows.Forms.Padding(1, 1, 0, 1)
        '
        'cbSearch
        '
        Me.cbSearch.AlwaysShowDropdownMenu = False
        Me.cbSearch.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSearch.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSearch.Image = My.Resources.Resources.ezfp_command_search
        Me.cbSearch.LeftPadding = 0
        Me.cbSearch.Location = New System.Drawing.Point(947, 0)
        Me.cbSearch.Name = "cbSearch"
        Me.cbSearch.ShowDropdownArrow = False
        Me.cbSearch.Size = New System.Drawing.Size(64, 34)
        Me.cbSearch.TabIndex = 3
        Me.cbSearch.TabStop = False
        Me.cbSearch.Tag = ""
        Me.cbSearch.UseCustomColors = False
        Me.cbSearch.UseCustomFont = False
        Me.cbSearch.UseCustomTooltip = False
        Me.cbSearch.UseVisualStyleBackColor = True
        '
        'pnlMiddleControls
        '
        Me.pnlMiddleControls.Controls.Add(Me.pnlWebBrowser)
        Me.pnlMiddleControls.Controls.Add(Me.pnlSearchOptions)
        Me.pnlMiddleControls.Controls.Add(Me.lvwProcessFiles)
        Me.pnlMiddleControls.Controls.Add(Me.pnlDateSelection)
        Me.pnlMiddleControls.Controls.Add(Me.pnlFolderSelection)
        Me.pnlMiddleControls.Controls.Add(Me.pnlSearch)
        Me.pnlMiddleControls.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMiddleControls.Location = New System.Drawing.Point(0, 56)
        Me.pnlMiddleControls.Name = "pnlMiddleControls"
        Me.pnlMiddleControls.Padding = New System.Windows.Forms.Padding(15, 0, 15, 0)
        Me.pnlMiddleControls.Size = New System.Drawing.Size(1041, 431)
        Me.pnlMiddleControls.TabIndex = 75
        '
        'pnlWebBrowser
        '
        Me.pnlWebBrowser.Controls.Add(Me.wbProcessFiles)
        Me.pnlWebBrowser.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWebBrowser.Location = New System.Drawing.Point(15, 72)
        Me.pnlWebBrowser.Name = "pnlWebBrowser"
        Me.pnlWebBrowser.Size = New System.Drawing.Size(1011, 263)
        Me.pnlWebBrowser.TabIndex = 75
        '
        'wbProcessFiles
        '
        Me.wbProcessFiles.CustomZoom = 100
        Me.wbProcessFiles.CustomZoomPercentage = 0
        Me.wbProcessFiles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.wbProcessFiles.IsWebBrowserContextMenuEnabled = False
        Me.wbProcessFiles.Location = New System.Drawing.Point(0, 0)
        Me.wbProcessFiles.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbProcessFiles.Name = "wbProcessFiles"
        Me.wbProcessFiles.ScriptErrorsSuppressed = True
        Me.wbProcessFiles.Size = New System.Drawing.Size(1011, 263)
        Me.wbProcessFiles.TabIndex = 73
        Me.wbProcessFiles.UseCustomPercentageHighDPIOnly = False
        Me.wbProcessFiles.UseGlobalZoom = True
        Me.wbProcessFiles.Visible = False
        Me.wbProcessFiles.WebBrowserShortcutsEnabled = False
        '
        'pnlSearchOptions
        '
        Me.pnlSearchOptions.Controls.Add(Me.rbSearchOptionAdult)
        Me.pnlSearchOptions.Controls.Add(Me.rbSearchOptionStandard)
        Me.pnlSearchOptions.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSearchOptions.Location = New System.Drawing.Point(15, 40)
        Me.pnlSearchOptions.Name = "pnlSearchOptions"
        Me.pnlSearchOptions.Padding = New System.Windows.Forms.Padding(5, 0, 0, 5)
        Me.pnlSearchOptions.Size = New System.Drawing.Size(1011, 32)
        Me.pnlSearchOptions.TabIndex = 78
        Me.pnlSearchOptions.Visible = False
        '
        'rbSearchOptionAdult
        '
        Me.rbSearchOptionAdult.AutoSize = True
        Me.rbSearchOptionAdult.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbSearchOptionAdult.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchOptionAdult.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSearchOptionAdult.Location = New System.Drawing.Point(103, 0)
        Me.rbSearchOptionAdult.Name = "rbSearchOptionAdult"
        Me.rbSearchOptionAdult.Size = New System.Drawing.Size(57, 27)
        Me.rbSearchOptionAdult.TabIndex = 1
        Me.rbSearchOptionAdult.Text = "Adult"
        Me.rbSearchOptionAdult.UseVisualStyleBackColor = True
        '
        'rbSearchOptionStandard
        '
        Me.rbSearchOptionStandard.AutoSize = True
        Me.rbSearchOptionStandard.Checked = True
        Me.rbSearchOptionStandard.Dock = System.Windows.Forms.DockStyle.Left
        Me.rbSearchOptionStandard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbSearchOptionStandard.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSearchOptionStandard.Location = New System.Drawing.Point(5, 0)
        Me.rbSearchOptionStandard.Name = "rbSearchOptionStandard"
        Me.rbSearchOptionStandard.Padding = New System.Windows.Forms.Padding(0, 0, 15, 0)
        Me.rbSearchOptionStandard.Size = New System.Drawing.Size(98, 27)
        Me.rbSearchOptionStandard.TabIndex = 0
        Me.rbSearchOptionStandard.TabStop = True
        Me.rbSearchOptionStandard.Text = "Standard"
        Me.rbSearchOptionStandard.UseVisualStyleBackColor = True
        '
        'lvwProcessFiles
        '
        Me.lvwProcessFiles.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.displayname, Me.path, Me.filename, Me.id, Me.process, Me.thumbnail, Me._date, Me.UID})
        Me.lvwProcessFiles.FullRowSelect = True
        Me.lvwProcessFiles.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwProcessFiles.Location = New System.Drawing.Point(704, 256)
        Me.lvwProcessFiles.MultiSelect = False
        Me.lvwProcessFiles.Name = "lvwProcessFiles"
        Me.lvwProcessFiles.ShowItemToolTips = True
        Me.lvwProcessFiles.Size = New System.Drawing.Size(105, 56)
        Me.lvwProcessFiles.TabIndex = 9
        Me.lvwProcessFiles.UseCompatibleStateImageBehavior = False
        Me.lvwProcessFiles.View = System.Windows.Forms.View.Details
        Me.lvwProcessFiles.Visible = False
        '
        'displayname
        '
        Me.displayname.Text = "Display name"
        Me.displayname.Width = 500
        '
        'path
        '
        Me.path.Text = "path"
        Me.path.Width = 0
        '
        'filename
        '
        Me.filename.Text = "filename"
        Me.filename.Width = 0
        '
        'id
        '
        Me.id.Text = "id"
        Me.id.Width = 0
        '
        'process
        '
        Me.process.Text = "process"
        '
        'thumbnail
        '
        Me.thumbnail.Text = "thumbnail"
        '
        '_date
        '
        Me._date.Text = "date"
        '
        'UID
        '
        Me.UID.Text = "UID"
        '
        'pnlDateSelection
        '
        Me.pnlDateSelection.Controls.Add(Me.dtpAccessed)
        Me.pnlDateSelection.Controls.Add(Me.Label4)
        Me.pnlDateSelection.Controls.Add(Me.pnlSpacer4)
        Me.pnlDateSelection.Controls.Add(Me.dtpModified)
        Me.pnlDateSelection.Controls.Add(Me.Label3)
        Me.pnlDateSelection.Controls.Add(Me.pnlSpacer3)
        Me.pnlDateSelection.Controls.Add(Me.dtpCreated)
        Me.pnlDateSelection.Controls.Add(Me.Label2)
        Me.pnlDateSelection.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlDateSelection.Location = New System.Drawing.Point(15, 335)
        Me.pnlDateSelection.Name = "pnlDateSelection"
        Me.pnlDateSelection.Padding = New System.Windows.Forms.Padding(0, 15, 0, 15)
        Me.pnlDateSelection.Size = New System.Drawing.Size(1011, 48)
        Me.pnlDateSelection.TabIndex = 8
        Me.pnlDateSelection.Visible = False
        '
        'dtpAccessed
        '
        Me.dtpAccessed.CalendarFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpAccessed.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpAccessed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpAccessed.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpAccessed.Location = New System.Drawing.Point(438, 15)
        Me.dtpAccessed.Name = "dtpAccessed"
        Me.dtpAccessed.Size = New System.Drawing.Size(93, 20)
        Me.dtpAccessed.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.Location = New System.Drawing.Point(374, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 18)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Accessed:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSpacer4
        '
        Me.pnlSpacer4.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpacer4.Location = New System.Drawing.Point(344, 15)
        Me.pnlSpacer4.Name = "pnlSpacer4"
        Me.pnlSpacer4.Size = New System.Drawing.Size(30, 18)
        Me.pnlSpacer4.TabIndex = 8
        '
        'dtpModified
        '
        Me.dtpModified.CalendarFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpModified.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpModified.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpModified.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpModified.Location = New System.Drawing.Point(251, 15)
        Me.dtpModified.Name = "dtpModified"
        Me.dtpModified.Size = New System.Drawing.Size(93, 20)
        Me.dtpModified.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(187, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 18)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Modified:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSpacer3
        '
        Me.pnlSpacer3.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlSpacer3.Location = New System.Drawing.Point(157, 15)
        Me.pnlSpacer3.Name = "pnlSpacer3"
        Me.pnlSpacer3.Size = New System.Drawing.Size(30, 18)
        Me.pnlSpacer3.TabIndex = 7
        '
        'dtpCreated
        '
        Me.dtpCreated.CalendarFont = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCreated.Dock = System.Windows.Forms.DockStyle.Left
        Me.dtpCreated.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpCreated.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpCreated.Location = New System.Drawing.Point(64, 15)
        Me.dtpCreated.Name = "dtpCreated"
        Me.dtpCreated.Size = New System.Drawing.Size(93, 20)
        Me.dtpCreated.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label2.Location = New System.Drawing.Point(0, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 18)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Created:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBackFill
        '
        Me.pnlBackFill.Controls.Add(Me.pnlMiddleControls)
        Me.pnlBackFill.Controls.Add(Me.pnlTopControls)
        Me.pnlBackFill.Controls.Add(Me.pnlButtons)
        Me.pnlBackFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBackFill.Location = New System.Drawing.Point(8, 26)
        Me.pnlBackFill.Name = "pnlBackFill"
        Me.pnlBackFill.Size = New System.Drawing.Size(1041, 531)
        Me.pnlBackFill.TabIndex = 76
        '
        'ToolTip1
        '
        Me.ToolTip1.AutomaticDelay = 100
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        Me.ToolTip1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(87, Byte), Integer))
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 20
        Me.ToolTip1.UseAnimation = False
        Me.ToolTip1.UseFading = False
        '
        'frmEZFPProcessFiles
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1057, 565)
        Me.Controls.Add(Me.pnlBackFill)
        Me.ForeColor = System.Drawing.Color.Black
        Me.MinimizeBox = False
        Me.Name = "frmEZFPProcessFiles"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Purge Duplicates"
        Me.Controls.SetChildIndex(Me.pnlBackFill, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlButtons.PerformLayout()
        Me.pnlBottomButtons.ResumeLayout(False)
        Me.pnlFolderSelection.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlTopControls.ResumeLayout(False)
        Me.pnlProcessFilesMessage.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearchBottom.ResumeLayout(False)
        Me.pnlMiddleControls.ResumeLayout(False)
        Me.pnlWebBrowser.ResumeLayout(False)
        Me.pnlSearchOptions.ResumeLayout(False)
        Me.pnlSearchOptions.PerformLayout()
        Me.pnlDateSelection.ResumeLayout(False)
        Me.pnlBackFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents cbYes As MyMediaViewer.EZFP_Button
    Friend WithEvents cbNo As MyMediaViewer.EZFP_Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlFolderSelection As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlTopControls As System.Windows.Forms.Panel
    Friend WithEvents pnlMiddleControls As System.Windows.Forms.Panel
    Friend WithEvents cbSelectFolder As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlDateSelection As System.Windows.Forms.Panel
    Friend WithEvents dtpCreated As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dtpAccessed As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dtpModified As System.Windows.Forms.DateTimePicker
    Friend WithEvents lvwProcessFiles As System.Windows.Forms.ListView
    Friend WithEvents displayname As System.Windows.Forms.ColumnHeader
    Friend WithEvents path As System.Windows.Forms.ColumnHeader
    Friend WithEvents filename As System.Windows.Forms.ColumnHeader
    Friend WithEvents id As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkDeleteRecycleBin As System.Windows.Forms.CheckBox
    Friend WithEvents wbProcessFiles As EZFP_Webbrowser
    Friend WithEvents pnlBottomButtons As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents txtFolder As System.Windows.Forms.ComboBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents chkMoveRenameIfExists As System.Windows.Forms.CheckBox
    Friend WithEvents pnlProcessFilesMessage As System.Windows.Forms.Panel
    Friend WithEvents lblMsg2 As System.Windows.Forms.Label
    Friend WithEvents pnlBackFill As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents process As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlWebBrowser As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer4 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer3 As System.Windows.Forms.Panel
    Friend WithEvents thumbnail As System.Windows.Forms.ColumnHeader
    Friend WithEvents _date As System.Windows.Forms.ColumnHeader
    Friend WithEvents UID As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents pnlSearchBottom As System.Windows.Forms.Panel
    Friend WithEvents cbSearch As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlSearchOptions As System.Windows.Forms.Panel
    Friend WithEvents rbSearchOptionStandard As System.Windows.Forms.RadioButton
    Friend WithEvents rbSearchOptionAdult As System.Windows.Forms.RadioButton
    Friend WithEvents txtSearch As EZFP_WebStyleTextBox
    Friend WithEvents chkDeleteNoPrompt As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
