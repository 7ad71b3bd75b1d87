<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabase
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabase))
        Me.cbCancel = New EZFP_Button()
        Me.cbOk = New EZFP_Button()
        Me.cbDeleteDB = New EZFP_Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkShowDBPromptOnStarup = New System.Windows.Forms.CheckBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnClose = New EZFP_Button()
        Me.cbNewDB = New EZFP_Button()
        Me.cbSelectDB = New EZFP_Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.lstvDatabases = New EZFP_Listview()
        Me.colDB = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colSize = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.pnlButtons = New System.Windows.Forms.Panel()
        Me.cbBackupCustomImages = New EZFP_Button()
        Me.cbRestoreCustomImages = New EZFP_Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkBackupImages = New System.Windows.Forms.CheckBox()
        Me.chkBackupCompact = New System.Windows.Forms.CheckBox()
        Me.cbRenameDatabase = New EZFP_Button()
        Me.cbShowInExplorer = New EZFP_Button()
        Me.cbMoveDatabase = New EZFP_Button()
        Me.cbBackupDatabase = New EZFP_Button()
        Me.cbCompactDB = New EZFP_Button()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.picDatabase = New System.Windows.Forms.PictureBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.popupAddDatabase = New CustomizableContextMenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.picDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.popupAddDatabase.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbCancel
        '
        Me.cbCancel.AlwaysShowDropdownMenu = False
        Me.cbCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCancel.LeftPadding = 0
        Me.cbCancel.Location = New System.Drawing.Point(596, 8)
        Me.cbCancel.Name = "cbCancel"
        Me.cbCancel.ShowDropdownArrow = False
        Me.cbCancel.Size = New System.Drawing.Size(78, 28)
        Me.cbCancel.TabIndex = 76
        Me.cbCancel.TabStop = False
        Me.cbCancel.Text = "Cancel"
        Me.cbCancel.UseCustomColors = False
        Me.cbCancel.UseCustomFont = False
        Me.cbCancel.UseCustomTooltip = True
        Me.cbCancel.UseVisualStyleBackColor = True
        Me.cbCancel.Visible = False
        '
        'cbOk
        '
        Me.cbOk.AlwaysShowDropdownMenu = False
        Me.cbOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOk.LeftPadding = 0
        Me.cbOk.Location = New System.Drawing.Point(736, 8)
        Me.cbOk.Name = "cbOk"
        Me.cbOk.ShowDropdownArrow = False
        Me.cbOk.Size = New System.Drawing.Size(78, 28)
        Me.cbOk.TabIndex = 75
        Me.cbOk.TabStop = False
        Me.cbOk.Text = "Ok"
        Me.cbOk.UseCustomColors = False
        Me.cbOk.UseCustomFont = False
        Me.cbOk.UseCustomTooltip = True
        Me.cbOk.UseVisualStyleBackColor = True
        Me.cbOk.Visible = False
        '
        'cbDeleteDB
        '
        Me.cbDeleteDB.AlwaysShowDropdownMenu = False
        Me.cbDeleteDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDeleteDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDeleteDB.LeftPadding = 0
        Me.cbDeleteDB.Location = New System.Drawing.Point(16, 96)
        Me.cbDeleteDB.Name = "cbDeleteDB"
        Me.cbDeleteDB.ShowDropdownArrow = False
        Me.cbDeleteDB.Size = New System.Drawing.Size(184, 32)
        Me.cbDeleteDB.TabIndex = 77
        Me.cbDeleteDB.TabStop = False
        Me.cbDeleteDB.Tag = ""
        Me.cbDeleteDB.Text = "Delete database"
        Me.cbDeleteDB.UseCustomColors = False
        Me.cbDeleteDB.UseCustomFont = False
        Me.cbDeleteDB.UseCustomTooltip = True
        Me.cbDeleteDB.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkShowDBPromptOnStarup)
        Me.Panel1.Controls.Add(Me.cbCancel)
        Me.Panel1.Controls.Add(Me.cbOk)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(8, 687)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(80, 0, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(1037, 40)
        Me.Panel1.TabIndex = 78
        '
        'chkShowDBPromptOnStarup
        '
        Me.chkShowDBPromptOnStarup.AutoSize = True
        Me.chkShowDBPromptOnStarup.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkShowDBPromptOnStarup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkShowDBPromptOnStarup.Location = New System.Drawing.Point(80, 0)
        Me.chkShowDBPromptOnStarup.Name = "chkShowDBPromptOnStarup"
        Me.chkShowDBPromptOnStarup.Size = New System.Drawing.Size(230, 40)
        Me.chkShowDBPromptOnStarup.TabIndex = 79
        Me.chkShowDBPromptOnStarup.Text = "Show database selection prompt on startup"
        Me.chkShowDBPromptOnStarup.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.btnClose)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(845, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(192, 40)
        Me.Panel4.TabIndex = 77
        '
        'btnClose
        '
        Me.btnClose.AlwaysShowDropdownMenu = False
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.ezfp_command_close
        Me.btnClose.LeftPadding = 0
        Me.btnClose.Location = New System.Drawing.Point(136, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowDropdownArrow = False
        Me.btnClose.Size = New System.Drawing.Size(40, 28)
        Me.btnClose.TabIndex = 7
        Me.btnClose.TabStop = False
        Me.btnClose.Tag = "Close"
        Me.btnClose.UseCustomColors = False
        Me.btnClose.UseCustomFont = False
        Me.btnClose.UseCustomTooltip = True
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'cbNewDB
        '
        Me.cbNewDB.AlwaysShowDropdownMenu = False
        Me.cbNewDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbNewDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNewDB.Image = My.Resources.ezfp_command_addnew
        Me.cbNewDB.LeftPadding = 0
        Me.cbNewDB.Location = New System.Drawing.Point(16, 48)
        Me.cbNewDB.Name = "cbNewDB"
        Me.cbNewDB.ShowDropdownArrow = False
        Me.cbNewDB.Size = New System.Drawing.Size(184, 32)
        Me.cbNewDB.TabIndex = 80
        Me.cbNewDB.TabStop = False
        Me.cbNewDB.Tag = ""
        Me.cbNewDB.Text = "Add database"
        Me.cbNewDB.UseCustomColors = False
        Me.cbNewDB.UseCustomFont = False
        Me.cbNewDB.UseCustomTooltip = True
        Me.cbNewDB.UseVisualStyleBackColor = True
        '
        'cbSelectDB
        '
        Me.cbSelectDB.AlwaysShowDropdownMenu = False
        Me.cbSelectDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSelectDB.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbSelectDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSelectDB.LeftPadding = 0
        Me.cbSelectDB.Location = New System.Drawing.Point(16, 0)
        Me.cbSelectDB.Name = "cbSelectDB"
        Me.cbSelectDB.ShowDropdownArrow = False
        Me.cbSelectDB.Size = New System.Drawing.Size(184, 32)
        Me.cbSelectDB.TabIndex = 82
        Me.cbSelectDB.TabStop = False
        Me.cbSelectDB.Tag = ""
        Me.cbSelectDB.Text = "Switch database"
        Me.cbSelectDB.UseCustomColors = False
        Me.cbSelectDB.UseCustomFont = False
        Me.cbSelectDB.UseCustomTooltip = True
        Me.cbSelectDB.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlFill)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(8, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.Panel2.Size = New System.Drawing.Size(1037, 661)
        Me.Panel2.TabIndex = 83
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.lstvDatabases)
        Me.pnlFill.Controls.Add(Me.pnlButtons)
        Me.pnlFill.Controls.Add(Me.Panel3)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 15)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Size = New System.Drawing.Size(1037, 646)
        Me.pnlFill.TabIndex = 87
        '
        'lstvDatabases
        '
        Me.lstvDatabases.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstvDatabases.BackColor = System.Drawing.Color.White
        Me.lstvDatabases.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstvDatabases.CheckboxIdx = 0
        Me.lstvDatabases.CheckboxTooltip = ""
        Me.lstvDatabases.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDB, Me.colSize})
        Me.lstvDatabases.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvDatabases.ForeColor = System.Drawing.Color.Black
        Me.lstvDatabases.FullRowSelect = True
        Me.lstvDatabases.GridLines = True
        Me.lstvDatabases.HasIcon = True
        Me.lstvDatabases.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstvDatabases.HideSelection = False
        Me.lstvDatabases.IconIdx = 0
        Me.lstvDatabases.IconSize = 12
        Me.lstvDatabases.Location = New System.Drawing.Point(80, 0)
        Me.lstvDatabases.MultiSelect = False
        Me.lstvDatabases.Name = "lstvDatabases"
        Me.lstvDatabases.OwnerDraw = True
        Me.lstvDatabases.Size = New System.Drawing.Size(733, 646)
        Me.lstvDatabases.SortDesc = Nothing
        Me.lstvDatabases.SortKey = Nothing
        Me.lstvDatabases.TabIndex = 85
        Me.lstvDatabases.UseCheckboxIcons = False
        Me.lstvDatabases.UseCompatibleStateImageBehavior = False
        Me.lstvDatabases.View = System.Windows.Forms.View.Details
        '
        'colDB
        '
        Me.colDB.Text = "Database"
        Me.colDB.Width = 664
        '
        'colSize
        '
        Me.colSize.Text = "Size"
        Me.colSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colSize.Width = 100
        '
        'pnlButtons
        '
        Me.pnlButtons.AutoScroll = True
        Me.pnlButtons.Controls.Add(Me.cbBackupCustomImages)
        Me.pnlButtons.Controls.Add(Me.cbRestoreCustomImages)
        Me.pnlButtons.Controls.Add(Me.GroupBox2)
        Me.pnlButtons.Controls.Add(Me.cbRenameDatabase)
        Me.pnlButtons.Controls.Add(Me.cbShowInExplorer)
        Me.pnlButtons.Controls.Add(Me.cbMoveDatabase)
        Me.pnlButtons.Controls.Add(Me.cbBackupDatabase)
        Me.pnlButtons.Controls.Add(Me.cbSelectDB)
        Me.pnlButtons.Controls.Add(Me.cbCompactDB)
        Me.pnlButtons.Controls.Add(Me.cbDeleteDB)
        Me.pnlButtons.Controls.Add(Me.cbNewDB)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlButtons.Location = New System.Drawing.Point(813, 0)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(224, 646)
        Me.pnlButtons.TabIndex = 86
        '
        'cbBackupCustomImages
        '
        Me.cbBackupCustomImages.AlwaysShowDropdownMenu = False
        Me.cbBackupCustomImages.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBackupCustomImages.Enabled = False
        Me.cbBackupCustomImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBackupCustomImages.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbBackupCustomImages.LeftPadding = 0
        Me.cbBackupCustomImages.Location = New System.Drawing.Point(16, 504)
        Me.cbBackupCustomImages.Margin = New System.Windows.Forms.Padding(2)
        Me.cbBackupCustomImages.Name = "cbBackupCustomImages"
        Me.cbBackupCustomImages.ShowDropdownArrow = False
        Me.cbBackupCustomImages.Size = New System.Drawing.Size(184, 32)
        Me.cbBackupCustomImages.TabIndex = 88
        Me.cbBackupCustomImages.TabStop = False
        Me.cbBackupCustomImages.Text = "Backup custom images"
        Me.ToolTip1.SetToolTip(Me.cbBackupCustomImages, "Backup custom tag and video thumbnail images")
        Me.cbBackupCustomImages.UseCustomColors = False
        Me.cbBackupCustomImages.UseCustomFont = False
        Me.cbBackupCustomImages.UseCustomTooltip = True
        Me.cbBackupCustomImages.UseVisualStyleBackColor = True
        '
        'cbRestoreCustomImages
        '
        Me.cbRestoreCustomImages.AlwaysShowDropdownMenu = False
        Me.cbRestoreCustomImages.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRestoreCustomImages.Enabled = False
        Me.cbRestoreCustomImages.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRestoreCustomImages.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRestoreCustomImages.LeftPadding = 0
        Me.cbRestoreCustomImages.Location = New System.Drawing.Point(16, 552)
        Me.cbRestoreCustomImages.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRestoreCustomImages.Name = "cbRestoreCustomImages"
        Me.cbRestoreCustomImages.ShowDropdownArrow = False
        Me.cbRestoreCustomImages.Size = New System.Drawing.Size(184, 32)
        Me.cbRestoreCustomImages.TabIndex = 89
        Me.cbRestoreCustomImages.TabStop = False
        Me.cbRestoreCustomImages.Text = "Restore custom images"
        Me.ToolTip1.SetToolTip(Me.cbRestoreCustomImages, "Restore custom tag and video thumbnail images")
        Me.cbRestoreCustomImages.UseCustomColors = False
        Me.cbRestoreCustomImages.UseCustomFont = False
        Me.cbRestoreCustomImages.UseCustomTooltip = True
        Me.cbRestoreCustomImages.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkBackupImages)
        Me.GroupBox2.Controls.Add(Me.chkBackupCompact)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 376)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(184, 80)
        Me.GroupBox2.TabIndex = 91
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Backup options"
        '
        'chkBackupImages
        '
        Me.chkBackupImages.AutoSize = True
        Me.chkBackupImages.Location = New System.Drawing.Point(24, 24)
        Me.chkBackupImages.Name = "chkBackupImages"
        Me.chkBackupImages.Size = New System.Drawing.Size(136, 17)
        Me.chkBackupImages.TabIndex = 1
        Me.chkBackupImages.Text = "Backup custom images"
        Me.ToolTip1.SetToolTip(Me.chkBackupImages, "Backup custom tag and video thumbnail images")
        Me.chkBackupImages.UseVisualStyleBackColor = True
        '
        'chkBackupCompact
        '
        Me.chkBackupCompact.AutoSize = True
        Me.chkBackupCompact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBackupCompact.Location = New System.Drawing.Point(24, 52)
        Me.chkBackupCompact.Name = "chkBackupCompact"
        Me.chkBackupCompact.Size = New System.Drawing.Size(115, 17)
        Me.chkBackupCompact.TabIndex = 0
        Me.chkBackupCompact.Text = "Compact database"
        Me.chkBackupCompact.UseVisualStyleBackColor = True
        '
        'cbRenameDatabase
        '
        Me.cbRenameDatabase.AlwaysShowDropdownMenu = False
        Me.cbRenameDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRenameDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRenameDatabase.LeftPadding = 0
        Me.cbRenameDatabase.Location = New System.Drawing.Point(16, 168)
        Me.cbRenameDatabase.Name = "cbRenameDatabase"
        Me.cbRenameDatabase.ShowDropdownArrow = False
        Me.cbRenameDatabase.Size = New System.Drawing.Size(184, 32)
        Me.cbRenameDatabase.TabIndex = 87
        Me.cbRenameDatabase.TabStop = False
        Me.cbRenameDatabase.Tag = ""
        Me.cbRenameDatabase.Text = "Rename database"
        Me.cbRenameDatabase.UseCustomColors = False
        Me.cbRenameDatabase.UseCustomFont = False
        Me.cbRenameDatabase.UseCustomTooltip = True
        Me.cbRenameDatabase.UseVisualStyleBackColor = True
        '
        'cbShowInExplorer
        '
        Me.cbShowInExplorer.AlwaysShowDropdownMenu = False
        Me.cbShowInExplorer.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbShowInExplorer.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbShowInExplorer.LeftPadding = 0
        Me.cbShowInExplorer.Location = New System.Drawing.Point(16, 600)
        Me.cbShowInExplorer.Name = "cbShowInExplorer"
        Me.cbShowInExplorer.ShowDropdownArrow = False
        Me.cbShowInExplorer.Size = New System.Drawing.Size(184, 32)
        Me.cbShowInExplorer.TabIndex = 86
        Me.cbShowInExplorer.TabStop = False
        Me.cbShowInExplorer.Tag = ""
        Me.cbShowInExplorer.Text = "View database folder (hidden)"
        Me.cbShowInExplorer.UseCustomColors = False
        Me.cbShowInExplorer.UseCustomFont = False
        Me.cbShowInExplorer.UseCustomTooltip = True
        Me.cbShowInExplorer.UseVisualStyleBackColor = True
        Me.cbShowInExplorer.Visible = False
        '
        'cbMoveDatabase
        '
        Me.cbMoveDatabase.AlwaysShowDropdownMenu = False
        Me.cbMoveDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMoveDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMoveDatabase.LeftPadding = 0
        Me.cbMoveDatabase.Location = New System.Drawing.Point(16, 216)
        Me.cbMoveDatabase.Name = "cbMoveDatabase"
        Me.cbMoveDatabase.ShowDropdownArrow = False
        Me.cbMoveDatabase.Size = New System.Drawing.Size(184, 32)
        Me.cbMoveDatabase.TabIndex = 85
        Me.cbMoveDatabase.TabStop = False
        Me.cbMoveDatabase.Tag = ""
        Me.cbMoveDatabase.Text = "Move database"
        Me.cbMoveDatabase.UseCustomColors = False
        Me.cbMoveDatabase.UseCustomFont = False
        Me.cbMoveDatabase.UseCustomTooltip = True
        Me.cbMoveDatabase.UseVisualStyleBackColor = True
        '
        'cbBackupDatabase
        '
        Me.cbBackupDatabase.AlwaysShowDropdownMenu = False
        Me.cbBackupDatabase.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbBackupDatabase.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbBackupDatabase.Image = My.Resources.ezfp_command_database
        Me.cbBackupDatabase.LeftPadding = 0
        Me.cbBackupDatabase.Location = New System.Drawing.Point(16, 336)
        Me.cbBackupDatabase.Name = "cbBackupDatabase"
        Me.cbBackupDatabase.ShowDropdownArrow = False
        Me.cbBackupDatabase.Size = New System.Drawing.Size(184, 32)
        Me.cbBackupDatabase.TabIndex = 84
        Me.cbBackupDatabase.TabStop = False
        Me.cbBackupDatabase.Tag = ""
        Me.cbBackupDatabase.Text = "Backup database"
        Me.cbBackupDatabase.UseCustomColors = False
        Me.cbBackupDatabase.UseCustomFont = False
        Me.cbBackupDatabase.UseCustomTooltip = True
        Me.cbBackupDatabase.UseVisualStyleBackColor = True
        '
        'cbCompactDB
        '
        Me.cbCompactDB.AlwaysShowDropdownMenu = False
        Me.cbCompactDB.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCompactDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCompactDB.LeftPadding = 0
        Me.cbCompactDB.Location = New System.Drawing.Point(16, 262)
        Me.cbCompactDB.Name = "cbCompactDB"
        Me.cbCompactDB.ShowDropdownArrow = False
        Me.cbCompactDB.Size = New System.Drawing.Size(184, 32)
        Me.cbCompactDB.TabIndex = 83
        Me.cbCompactDB.TabStop = False
        Me.cbCompactDB.Tag = "Compact the database to free up disk space"
        Me.cbCompactDB.Text = "Compact database"
        Me.cbCompactDB.UseCustomColors = False
        Me.cbCompactDB.UseCustomFont = False
        Me.cbCompactDB.UseCustomTooltip = True
        Me.cbCompactDB.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.picDatabase)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(80, 646)
        Me.Panel3.TabIndex = 87
        '
        'picDatabase
        '
        Me.picDatabase.Image = My.Resources.ezfp_database
        Me.picDatabase.Location = New System.Drawing.Point(14, 0)
        Me.picDatabase.Name = "picDatabase"
        Me.picDatabase.Size = New System.Drawing.Size(48, 48)
        Me.picDatabase.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picDatabase.TabIndex = 0
        Me.picDatabase.TabStop = False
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
        'popupAddDatabase
        '
        Me.popupAddDatabase.Appearance = Nothing
        Me.popupAddDatabase.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.NewToolStripMenuItem})
        Me.popupAddDatabase.Name = "popupAddDatabase"
        Me.popupAddDatabase.ShowImageMargin = False
        Me.popupAddDatabase.Size = New System.Drawing.Size(149, 48)
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.FileToolStripMenuItem.Text = "Existing database..."
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(148, 22)
        Me.NewToolStripMenuItem.Text = "New database"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.DefaultExt = "sdf"
        Me.SaveFileDialog2.Filter = "EazyFlixPix Database|*.sdf"
        Me.SaveFileDialog2.InitialDirectory = "c:\"
        Me.SaveFileDialog2.Title = "Save database backup"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.DefaultExt = "sdf"
        Me.OpenFileDialog1.Filter = "EazyFlixPix Database|*.sdf"
        Me.OpenFileDialog1.Title = "Add database"
        '
        'frmDatabase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1053, 735)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MinimizeBox = False
        Me.Name = "frmDatabase"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Database Manager"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlFill.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.picDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.popupAddDatabase.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbCancel As EZFP_Button
    Friend WithEvents cbOk As EZFP_Button
    Friend WithEvents cbDeleteDB As EZFP_Button
    Friend WithEvents cbNewDB As EZFP_Button
    Friend WithEvents cbSelectDB As EZFP_Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cbCompactDB As EZFP_Button
    Friend WithEvents btnClose As EZFP_Button
    Friend WithEvents cbBackupDatabase As EZFP_Button
    Friend WithEvents lstvDatabases As EZFP_Listview
    Friend WithEvents colDB As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents popupAddDatabase As CustomizableContextMenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cbMoveDatabase As EZFP_Button
    Friend WithEvents cbShowInExplorer As EZFP_Button
    Friend WithEvents cbRenameDatabase As EZFP_Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents picDatabase As System.Windows.Forms.PictureBox
    Friend WithEvents cbBackupCustomImages As EZFP_Button
    Friend WithEvents cbRestoreCustomImages As EZFP_Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkBackupImages As System.Windows.Forms.CheckBox
    Friend WithEvents chkBackupCompact As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowDBPromptOnStarup As System.Windows.Forms.CheckBox
End Class
