<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParseFilenameToTags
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
        Me.ListView1 = New MyMediaViewer.ListViewCheckBoxes.MyListView()
        Me.colNum = New System.Windows.Forms.ColumnHeader()
        Me.colMovieName = New System.Windows.Forms.ColumnHeader()
        Me.colTags = New System.Windows.Forms.ColumnHeader()
        Me.colID = New System.Windows.Forms.ColumnHeader()
        Me.colFullpath = New System.Windows.Forms.ColumnHeader()
        Me.colClipID = New System.Windows.Forms.ColumnHeader()
        Me.txtFilenameExclusionChars = New System.Windows.Forms.TextBox()
        Me.cbParseFilename = New MyMediaViewer.EZFP_Button()
        Me.cbCancel = New MyMediaViewer.EZFP_Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkUseExistingTags = New System.Windows.Forms.CheckBox()
        Me.cmboParseFolderLevel = New System.Windows.Forms.ComboBox()
        Me.cmboTagSeparator = New System.Windows.Forms.ComboBox()
        Me.txtFilenameReplaceChars = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DoubleBufferedPanel1 = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkApplyExcFilename = New System.Windows.Forms.CheckBox()
        Me.chkApplyExcPath = New System.Windows.Forms.CheckBox()
        Me.chkParseFilename = New System.Windows.Forms.CheckBox()
        Me.cbApply = New MyMediaViewer.EZFP_Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkParseFolder = New System.Windows.Forms.CheckBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cbCheckall = New MyMediaViewer.EZFP_Button()
        Me.cbUncheckall = New MyMediaViewer.EZFP_Button()
        Me.Panel1.SuspendLayout()
        Me.DoubleBufferedPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.CheckboxIdx = 0
        Me.ListView1.CheckboxTooltip = ""
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNum, Me.colMovieName, Me.colTags, Me.colID, Me.colFullpath, Me.colClipID})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.DoubleClickDoesCheck = False
        Me.ListView1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HasIcon = False
        Me.ListView1.HideSelection = False
        Me.ListView1.IconIdx = 0
        Me.ListView1.IconSize = 14
        Me.ListView1.Location = New System.Drawing.Point(10, 0)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.OwnerDraw = True
        Me.ListView1.Size = New System.Drawing.Size(860, 304)
        Me.ListView1.SortDesc = Nothing
        Me.ListView1.SortKey = Nothing
        Me.ListView1.TabIndex = 0
        Me.ListView1.UseCheckboxIcons = False
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'colNum
        '
        Me.colNum.Text = "#"
        Me.colNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colNum.Width = 100
        '
        'colMovieName
        '
        Me.colMovieName.Text = "Video (uncheck to skip import)"
        Me.colMovieName.Width = 500
        '
        'colTags
        '
        Me.colTags.Text = "Tags to be added (double-click to edit)"
        Me.colTags.Width = 800
        '
        'colID
        '
        Me.colID.Text = ""
        Me.colID.Width = 0
        '
        'colFullpath
        '
        Me.colFullpath.Text = ""
        Me.colFullpath.Width = 0
        '
        'colClipID
        '
        Me.colClipID.Text = ""
        Me.colClipID.Width = 0
        '
        'txtFilenameExclusionChars
        '
        Me.txtFilenameExclusionChars.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilenameExclusionChars.Location = New System.Drawing.Point(176, 21)
        Me.txtFilenameExclusionChars.MaxLength = 200
        Me.txtFilenameExclusionChars.Name = "txtFilenameExclusionChars"
        Me.txtFilenameExclusionChars.Size = New System.Drawing.Size(480, 22)
        Me.txtFilenameExclusionChars.TabIndex = 52
        Me.txtFilenameExclusionChars.Text = "{ } ! @ # $ % ^ & * ( ) = + . / \ ' "" ? ~ ` < > [ ] ,"
        Me.ToolTip1.SetToolTip(Me.txtFilenameExclusionChars, "These characters will be removed if found in the filename")
        '
        'cbParseFilename
        '
        Me.cbParseFilename.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbParseFilename.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbParseFilename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbParseFilename.Image = My.Resources.Resources.ezfp_command_import
        Me.cbParseFilename.LeftPadding = 4
        Me.cbParseFilename.Location = New System.Drawing.Point(26, 0)
        Me.cbParseFilename.Name = "cbParseFilename"
        Me.cbParseFilename.Size = New System.Drawing.Size(136, 28)
        Me.cbParseFilename.TabIndex = 53
        Me.cbParseFilename.TabStop = False
        Me.cbParseFilename.Tag = ""
        Me.cbParseFilename.Text = "Add tags"
        Me.cbParseFilename.UseCustomColors = False
        Me.cbParseFilename.UseCustomFont = False
        Me.cbParseFilename.UseCustomTooltip = True
        Me.cbParseFilename.UseVisualStyleBackColor = True
        '
        'cbCancel
        '
        Me.cbCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCancel.Image = My.Resources.Resources.ezfp_command_close
        Me.cbCancel.LeftPadding = 0
        Me.cbCancel.Location = New System.Drawing.Point(182, 0)
        Me.cbCancel.Name = "cbCancel"
        Me.cbCancel.Size = New System.Drawing.Size(40, 28)
        Me.cbCancel.TabIndex = 54
        Me.cbCancel.TabStop = False
        Me.cbCancel.Tag = "Close"
        Me.cbCancel.UseCustomColors = False
        Me.cbCancel.UseCustomFont = False
        Me.cbCancel.UseCustomTooltip = True
        Me.cbCancel.UseVisualStyleBackColor = True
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
        'chkUseExistingTags
        '
        Me.chkUseExistingTags.AutoSize = True
        Me.chkUseExistingTags.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkUseExistingTags.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkUseExistingTags.Location = New System.Drawing.Point(176, 200)
        Me.chkUseExistingTags.Name = "chkUseExistingTags"
        Me.chkUseExistingTags.Size = New System.Drawing.Size(182, 21)
        Me.chkUseExistingTags.TabIndex = 56
        Me.chkUseExistingTags.Text = "Match existing tag values"
        Me.ToolTip1.SetToolTip(Me.chkUseExistingTags, "Will try to match existing tags which are assigned to tag categories")
        Me.chkUseExistingTags.UseVisualStyleBackColor = True
        '
        'cmboParseFolderLevel
        '
        Me.cmboParseFolderLevel.FormattingEnabled = True
        Me.cmboParseFolderLevel.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "All"})
        Me.cmboParseFolderLevel.Location = New System.Drawing.Point(600, 160)
        Me.cmboParseFolderLevel.Name = "cmboParseFolderLevel"
        Me.cmboParseFolderLevel.Size = New System.Drawing.Size(48, 22)
        Me.cmboParseFolderLevel.TabIndex = 65
        Me.cmboParseFolderLevel.Text = "All"
        Me.ToolTip1.SetToolTip(Me.cmboParseFolderLevel, "# of folder levels to parse into tags")
        '
        'cmboTagSeparator
        '
        Me.cmboTagSeparator.FormattingEnabled = True
        Me.cmboTagSeparator.Items.AddRange(New Object() {"none", ",", ";", "_"})
        Me.cmboTagSeparator.Location = New System.Drawing.Point(176, 85)
        Me.cmboTagSeparator.Name = "cmboTagSeparator"
        Me.cmboTagSeparator.Size = New System.Drawing.Size(72, 22)
        Me.cmboTagSeparator.TabIndex = 71
        Me.cmboTagSeparator.Text = "none"
        Me.ToolTip1.SetToolTip(Me.cmboTagSeparator, "If you have a tag separator in your filename, select it here")
        '
        'txtFilenameReplaceChars
        '
        Me.txtFilenameReplaceChars.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFilenameReplaceChars.Location = New System.Drawing.Point(176, 53)
        Me.txtFilenameReplaceChars.MaxLength = 200
        Me.txtFilenameReplaceChars.Name = "txtFilenameReplaceChars"
        Me.txtFilenameReplaceChars.Size = New System.Drawing.Size(480, 22)
        Me.txtFilenameReplaceChars.TabIndex = 61
        Me.txtFilenameReplaceChars.Text = "- _"
        Me.ToolTip1.SetToolTip(Me.txtFilenameReplaceChars, "These characters will be replaced with a space if found in the filename")
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 16)
        Me.Label1.TabIndex = 60
        Me.Label1.Text = "Remove these characters"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(8, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 16)
        Me.Label2.TabIndex = 62
        Me.Label2.Text = "Replace these with a space:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DoubleBufferedPanel1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(8, 610)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 8, 10, 8)
        Me.Panel1.Size = New System.Drawing.Size(880, 44)
        Me.Panel1.TabIndex = 72
        '
        'DoubleBufferedPanel1
        '
        Me.DoubleBufferedPanel1.Controls.Add(Me.cbParseFilename)
        Me.DoubleBufferedPanel1.Controls.Add(Me.pnlSpacer1)
        Me.DoubleBufferedPanel1.Controls.Add(Me.cbCancel)
        Me.DoubleBufferedPanel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.DoubleBufferedPanel1.Location = New System.Drawing.Point(648, 8)
        Me.DoubleBufferedPanel1.Name = "DoubleBufferedPanel1"
        Me.DoubleBufferedPanel1.Size = New System.Drawing.Size(222, 28)
        Me.DoubleBufferedPanel1.TabIndex = 55
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(162, 0)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer1.TabIndex = 55
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlFill)
        Me.Panel2.Controls.Add(Me.pnlTop)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(8, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(880, 584)
        Me.Panel2.TabIndex = 73
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.ListView1)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 280)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.pnlFill.Size = New System.Drawing.Size(880, 304)
        Me.pnlFill.TabIndex = 64
        '
        'pnlTop
        '
        Me.pnlTop.Controls.Add(Me.GroupBox1)
        Me.pnlTop.Controls.Add(Me.Panel3)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(10, 5, 10, 0)
        Me.pnlTop.Size = New System.Drawing.Size(880, 280)
        Me.pnlTop.TabIndex = 65
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.chkUseExistingTags)
        Me.GroupBox1.Controls.Add(Me.cmboTagSeparator)
        Me.GroupBox1.Controls.Add(Me.chkApplyExcFilename)
        Me.GroupBox1.Controls.Add(Me.chkApplyExcPath)
        Me.GroupBox1.Controls.Add(Me.chkParseFilename)
        Me.GroupBox1.Controls.Add(Me.cbApply)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtFilenameExclusionChars)
        Me.GroupBox1.Controls.Add(Me.cmboParseFolderLevel)
        Me.GroupBox1.Controls.Add(Me.chkParseFolder)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtFilenameReplaceChars)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(10, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(860, 243)
        Me.GroupBox1.TabIndex = 67
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Options"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(712, 144)
        Me.Label9.Name = "Label9"
        Me.Label9.Padding = New System.Windows.Forms.Padding(20, 0, 0, 0)
        Me.Label9.Size = New System.Drawing.Size(321, 46)
        Me.Label9.TabIndex = 73
        Me.Label9.Text = "You can parse the filename into tags by selecting the options below." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Choose to match existing tags " & _
    "only or parse the entire filename into tags." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label9.Visible = False
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(24, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 72
        Me.Label4.Text = "Tag separator:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkApplyExcFilename
        '
        Me.chkApplyExcFilename.AutoSize = True
        Me.chkApplyExcFilename.Checked = True
        Me.chkApplyExcFilename.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkApplyExcFilename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkApplyExcFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApplyExcFilename.Location = New System.Drawing.Point(312, 125)
        Me.chkApplyExcFilename.Name = "chkApplyExcFilename"
        Me.chkApplyExcFilename.Size = New System.Drawing.Size(201, 21)
        Me.chkApplyExcFilename.TabIndex = 70
        Me.chkApplyExcFilename.Text = "Apply exclusions to filename"
        Me.chkApplyExcFilename.UseVisualStyleBackColor = True
        '
        'chkApplyExcPath
        '
        Me.chkApplyExcPath.AutoSize = True
        Me.chkApplyExcPath.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkApplyExcPath.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkApplyExcPath.Location = New System.Drawing.Point(312, 157)
        Me.chkApplyExcPath.Name = "chkApplyExcPath"
        Me.chkApplyExcPath.Size = New System.Drawing.Size(176, 21)
        Me.chkApplyExcPath.TabIndex = 69
        Me.chkApplyExcPath.Text = "Apply exclusions to path"
        Me.chkApplyExcPath.UseVisualStyleBackColor = True
        '
        'chkParseFilename
        '
        Me.chkParseFilename.AutoSize = True
        Me.chkParseFilename.Checked = True
        Me.chkParseFilename.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkParseFilename.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkParseFilename.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkParseFilename.Location = New System.Drawing.Point(176, 125)
        Me.chkParseFilename.Name = "chkParseFilename"
        Me.chkParseFilename.Size = New System.Drawing.Size(118, 21)
        Me.chkParseFilename.TabIndex = 68
        Me.chkParseFilename.Text = "Parse filename"
        Me.chkParseFilename.UseVisualStyleBackColor = True
        '
        'cbApply
        '
        Me.cbApply.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApply.LeftPadding = 0
        Me.cbApply.Location = New System.Drawing.Point(680, 21)
        Me.cbApply.Name = "cbApply"
        Me.cbApply.Size = New System.Drawing.Size(163, 32)
        Me.cbApply.TabIndex = 67
        Me.cbApply.TabStop = False
        Me.cbApply.Tag = ""
        Me.cbApply.Text = "Apply changes"
        Me.cbApply.UseCustomColors = False
        Me.cbApply.UseCustomFont = False
        Me.cbApply.UseCustomTooltip = True
        Me.cbApply.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(512, 160)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 66
        Me.Label3.Text = "Folder level:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkParseFolder
        '
        Me.chkParseFolder.AutoSize = True
        Me.chkParseFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkParseFolder.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkParseFolder.Location = New System.Drawing.Point(176, 157)
        Me.chkParseFolder.Name = "chkParseFolder"
        Me.chkParseFolder.Size = New System.Drawing.Size(93, 21)
        Me.chkParseFolder.TabIndex = 64
        Me.chkParseFolder.Text = "Parse path"
        Me.chkParseFolder.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cbCheckall)
        Me.Panel3.Controls.Add(Me.cbUncheckall)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(10, 248)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(860, 32)
        Me.Panel3.TabIndex = 68
        '
        'cbCheckall
        '
        Me.cbCheckall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCheckall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCheckall.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbCheckall.ForeColor = System.Drawing.Color.Black
        Me.cbCheckall.Image = My.Resources.Resources.ezfp_checkbox_on
        Me.cbCheckall.LeftPadding = 0
        Me.cbCheckall.Location = New System.Drawing.Point(8, 4)
        Me.cbCheckall.Margin = New System.Windows.Forms.Padding(2)
        Me.cbCheckall.Name = "cbCheckall"
        Me.cbCheckall.Size = New System.Drawing.Size(24, 24)
        Me.cbCheckall.TabIndex = 110
        Me.cbCheckall.TabStop = False
        Me.cbCheckall.Tag = "Check all"
        Me.cbCheckall.UseCustomColors = False
        Me.cbCheckall.UseCustomFont = False
        Me.cbCheckall.UseCustomTooltip = True
        Me.cbCheckall.UseVisualStyleBackColor = True
        '
        'cbUncheckall
        '
        Me.cbUncheckall.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbUncheckall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbUncheckall.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbUncheckall.ForeColor = System.Drawing.Color.Black
        Me.cbUncheckall.Image = My.Resources.Resources.ezfp_checkbox_off
        Me.cbUncheckall.LeftPadding = 0
        Me.cbUncheckall.Location = New System.Drawing.Point(40, 4)
        Me.cbUncheckall.Margin = New System.Windows.Forms.Padding(2)
        Me.cbUncheckall.Name = "cbUncheckall"
        Me.cbUncheckall.Size = New System.Drawing.Size(24, 24)
        Me.cbUncheckall.TabIndex = 109
        Me.cbUncheckall.TabStop = False
        Me.cbUncheckall.Tag = "Uncheck all"
        Me.cbUncheckall.UseCustomColors = False
        Me.cbUncheckall.UseCustomFont = False
        Me.cbUncheckall.UseCustomTooltip = True
        Me.cbUncheckall.UseVisualStyleBackColor = True
        '
        'frmParseFilenameToTags
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(896, 662)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.MinimizeBox = False
        Me.Name = "frmParseFilenameToTags"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Parse filename and add as tags"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Panel1.ResumeLayout(False)
        Me.DoubleBufferedPanel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.pnlFill.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListView1 As MyMediaViewer.ListViewCheckBoxes.MyListView
    Friend WithEvents txtFilenameExclusionChars As System.Windows.Forms.TextBox
    Friend WithEvents colMovieName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colTags As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkUseExistingTags As System.Windows.Forms.CheckBox
    Friend WithEvents colID As System.Windows.Forms.ColumnHeader
    Friend WithEvents colFullpath As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtFilenameReplaceChars As System.Windows.Forms.TextBox
    Friend WithEvents cbParseFilename As EZFP_Button
    Friend WithEvents cbCancel As EZFP_Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents chkParseFolder As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmboParseFolderLevel As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbApply As EZFP_Button
    Friend WithEvents colNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkParseFilename As System.Windows.Forms.CheckBox
    Friend WithEvents chkApplyExcFilename As System.Windows.Forms.CheckBox
    Friend WithEvents chkApplyExcPath As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmboTagSeparator As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents DoubleBufferedPanel1 As DoubleBufferedPanel
    Friend WithEvents cbCheckall As EZFP_Button
    Friend WithEvents cbUncheckall As EZFP_Button
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents colClipID As System.Windows.Forms.ColumnHeader

End Class
