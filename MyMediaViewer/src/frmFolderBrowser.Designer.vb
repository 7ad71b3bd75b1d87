<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFolderBrowser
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
        Me.pnlMainBack = New System.Windows.Forms.Panel()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.ExpTree1 = New ExpTreeLib.ExpTree()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.wbMessageText = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlFolderInput = New System.Windows.Forms.Panel()
        Me.txtSelectedFolder = New System.Windows.Forms.ComboBox()
        Me.pnlFolderInputTop = New System.Windows.Forms.Panel()
        Me.cbRefresh = New MyMediaViewer.EZFP_Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbOk = New MyMediaViewer.EZFP_Button()
        Me.cbNewFolder = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.cbCancel = New MyMediaViewer.EZFP_Button()
        Me.pnlMainBack.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.pnlFolderInput.SuspendLayout()
        Me.pnlFolderInputTop.SuspendLayout()
        Me.pnlBottomControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlMainBack
        '
        Me.pnlMainBack.Controls.Add(Me.pnlFill)
        Me.pnlMainBack.Controls.Add(Me.lblMessage)
        Me.pnlMainBack.Controls.Add(Me.wbMessageText)
        Me.pnlMainBack.Controls.Add(Me.pnlFolderInput)
        Me.pnlMainBack.Controls.Add(Me.pnlBottomControls)
        Me.pnlMainBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMainBack.Location = New System.Drawing.Point(8, 26)
        Me.pnlMainBack.Name = "pnlMainBack"
        Me.pnlMainBack.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.pnlMainBack.Size = New System.Drawing.Size(578, 573)
        Me.pnlMainBack.TabIndex = 72
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.ExpTree1)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(10, 71)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Size = New System.Drawing.Size(558, 390)
        Me.pnlFill.TabIndex = 78
        '
        'ExpTree1
        '
        Me.ExpTree1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ExpTree1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExpTree1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpTree1.ForeColor = System.Drawing.Color.Black
        Me.ExpTree1.Location = New System.Drawing.Point(0, 0)
        Me.ExpTree1.Name = "ExpTree1"
        Me.ExpTree1.ShowRootLines = False
        Me.ExpTree1.Size = New System.Drawing.Size(558, 390)
        Me.ExpTree1.TabIndex = 75
        '
        'lblMessage
        '
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMessage.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMessage.Location = New System.Drawing.Point(10, 40)
        Me.lblMessage.MaximumSize = New System.Drawing.Size(312, 0)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Padding = New System.Windows.Forms.Padding(5, 10, 5, 5)
        Me.lblMessage.Size = New System.Drawing.Size(178, 31)
        Me.lblMessage.TabIndex = 77
        Me.lblMessage.Text = "This is the label message"
        '
        'wbMessageText
        '
        Me.wbMessageText.AllowWebBrowserDrop = False
        Me.wbMessageText.CustomZoom = 100
        Me.wbMessageText.CustomZoomPercentage = 90
        Me.wbMessageText.Dock = System.Windows.Forms.DockStyle.Top
        Me.wbMessageText.IsWebBrowserContextMenuEnabled = False
        Me.wbMessageText.Location = New System.Drawing.Point(10, 10)
        Me.wbMessageText.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbMessageText.Name = "wbMessageText"
        Me.wbMessageText.ScriptErrorsSuppressed = True
        Me.wbMessageText.ScrollBarsEnabled = False
        Me.wbMessageText.Size = New System.Drawing.Size(558, 30)
        Me.wbMessageText.TabIndex = 76
        Me.wbMessageText.UseCustomPercentageHighDPIOnly = True
        Me.wbMessageText.UseGlobalZoom = False
        Me.wbMessageText.Visible = False
        Me.wbMessageText.WebBrowserShortcutsEnabled = False
        '
        'pnlFolderInput
        '
        Me.pnlFolderInput.Controls.Add(Me.txtSelectedFolder)
        Me.pnlFolderInput.Controls.Add(Me.pnlFolderInputTop)
        Me.pnlFolderInput.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFolderInput.Location = New System.Drawing.Point(10, 461)
        Me.pnlFolderInput.Name = "pnlFolderInput"
        Me.pnlFolderInput.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.pnlFolderInput.Size = New System.Drawing.Size(558, 62)
        Me.pnlFolderInput.TabIndex = 74
        '
        'txtSelectedFolder
        '
        Me.txtSelectedFolder.BackColor = System.Drawing.Color.White
        Me.txtSelectedFolder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtSelectedFolder.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.txtSelectedFolder.ForeColor = System.Drawing.Color.Black
        Me.txtSelectedFolder.FormattingEnabled = True
        Me.txtSelectedFolder.Location = New System.Drawing.Point(0, 32)
        Me.txtSelectedFolder.Name = "txtSelectedFolder"
        Me.txtSelectedFolder.Size = New System.Drawing.Size(558, 24)
        Me.txtSelectedFolder.Sorted = True
        Me.txtSelectedFolder.TabIndex = 4
        '
        'pnlFolderInputTop
        '
        Me.pnlFolderInputTop.Controls.Add(Me.cbRefresh)
        Me.pnlFolderInputTop.Controls.Add(Me.Label1)
        Me.pnlFolderInputTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFolderInputTop.Location = New System.Drawing.Point(0, 4)
        Me.pnlFolderInputTop.Name = "pnlFolderInputTop"
        Me.pnlFolderInputTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 4)
        Me.pnlFolderInputTop.Size = New System.Drawing.Size(558, 28)
        Me.pnlFolderInputTop.TabIndex = 5
        '
        'cbRefresh
        '
        Me.cbRefresh.AlwaysShowDropdownMenu = False
        Me.cbRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRefresh.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbRefresh.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRefresh.ForeColor = System.Drawing.Color.Black
        Me.cbRefresh.Image = My.Resources.Resources.ezfp_command_refresh
        Me.cbRefresh.LeftPadding = 0
        Me.cbRefresh.Location = New System.Drawing.Point(534, 0)
        Me.cbRefresh.Margin = New System.Windows.Forms.Padding(2)
        Me.cbRefresh.Name = "cbRefresh"
        Me.cbRefresh.ShowDropdownArrow = False
        Me.cbRefresh.Size = New System.Drawing.Size(24, 24)
        Me.cbRefresh.TabIndex = 110
        Me.cbRefresh.TabStop = False
        Me.cbRefresh.Tag = "Refresh"
        Me.cbRefresh.UseCustomColors = False
        Me.cbRefresh.UseCustomFont = False
        Me.cbRefresh.UseCustomTooltip = True
        Me.cbRefresh.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 24)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Selected folder:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.cbOk)
        Me.pnlBottomControls.Controls.Add(Me.cbNewFolder)
        Me.pnlBottomControls.Controls.Add(Me.pnlSpacer1)
        Me.pnlBottomControls.Controls.Add(Me.cbCancel)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(10, 523)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Padding = New System.Windows.Forms.Padding(0, 8, 0, 8)
        Me.pnlBottomControls.Size = New System.Drawing.Size(558, 50)
        Me.pnlBottomControls.TabIndex = 73
        '
        'cbOk
        '
        Me.cbOk.AlwaysShowDropdownMenu = False
        Me.cbOk.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOk.LeftPadding = 0
        Me.cbOk.Location = New System.Drawing.Point(363, 8)
        Me.cbOk.Name = "cbOk"
        Me.cbOk.ShowDropdownArrow = False
        Me.cbOk.Size = New System.Drawing.Size(90, 34)
        Me.cbOk.TabIndex = 55
        Me.cbOk.TabStop = False
        Me.cbOk.Tag = ""
        Me.cbOk.Text = "Ok"
        Me.cbOk.UseCustomColors = False
        Me.cbOk.UseCustomFont = False
        Me.cbOk.UseCustomTooltip = True
        Me.cbOk.UseVisualStyleBackColor = True
        '
        'cbNewFolder
        '
        Me.cbNewFolder.AlwaysShowDropdownMenu = False
        Me.cbNewFolder.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbNewFolder.Dock = System.Windows.Forms.DockStyle.Left
        Me.cbNewFolder.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbNewFolder.LeftPadding = 0
        Me.cbNewFolder.Location = New System.Drawing.Point(0, 8)
        Me.cbNewFolder.Name = "cbNewFolder"
        Me.cbNewFolder.ShowDropdownArrow = False
        Me.cbNewFolder.Size = New System.Drawing.Size(136, 34)
        Me.cbNewFolder.TabIndex = 56
        Me.cbNewFolder.TabStop = False
        Me.cbNewFolder.Tag = ""
        Me.cbNewFolder.Text = "Create new folder"
        Me.cbNewFolder.UseCustomColors = False
        Me.cbNewFolder.UseCustomFont = False
        Me.cbNewFolder.UseCustomTooltip = True
        Me.cbNewFolder.UseVisualStyleBackColor = True
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(453, 8)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(15, 34)
        Me.pnlSpacer1.TabIndex = 111
        '
        'cbCancel
        '
        Me.cbCancel.AlwaysShowDropdownMenu = False
        Me.cbCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCancel.LeftPadding = 0
        Me.cbCancel.Location = New System.Drawing.Point(468, 8)
        Me.cbCancel.Name = "cbCancel"
        Me.cbCancel.ShowDropdownArrow = False
        Me.cbCancel.Size = New System.Drawing.Size(90, 34)
        Me.cbCancel.TabIndex = 56
        Me.cbCancel.TabStop = False
        Me.cbCancel.Tag = ""
        Me.cbCancel.Text = "Cancel"
        Me.cbCancel.UseCustomColors = False
        Me.cbCancel.UseCustomFont = False
        Me.cbCancel.UseCustomTooltip = True
        Me.cbCancel.UseVisualStyleBackColor = True
        '
        'frmFolderBrowser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(594, 607)
        Me.Controls.Add(Me.pnlMainBack)
        Me.Name = "frmFolderBrowser"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Browse for folder"
        Me.Controls.SetChildIndex(Me.pnlMainBack, 0)
        Me.pnlMainBack.ResumeLayout(False)
        Me.pnlMainBack.PerformLayout()
        Me.pnlFill.ResumeLayout(False)
        Me.pnlFolderInput.ResumeLayout(False)
        Me.pnlFolderInputTop.ResumeLayout(False)
        Me.pnlBottomControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlMainBack As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents pnlFolderInput As System.Windows.Forms.Panel
    Friend WithEvents cbOk As MyMediaViewer.EZFP_Button
    Friend WithEvents cbCancel As MyMediaViewer.EZFP_Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ExpTree1 As ExpTreeLib.ExpTree
    Friend WithEvents cbNewFolder As MyMediaViewer.EZFP_Button
    Friend WithEvents wbMessageText As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents cbRefresh As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents txtSelectedFolder As System.Windows.Forms.ComboBox
    Friend WithEvents pnlFolderInputTop As System.Windows.Forms.Panel
End Class
