<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPluginSettings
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
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.rbMovieThumbnailerPath2 = New System.Windows.Forms.RadioButton()
        Me.rbMovieThumbnailerPath1 = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtMTNPath = New System.Windows.Forms.TextBox()
        Me.btnMTNSelect = New MyMediaViewer.EZFP_Button()
        Me.llSource = New System.Windows.Forms.LinkLabel()
        Me.llLicense = New System.Windows.Forms.LinkLabel()
        Me.llWebsite = New System.Windows.Forms.LinkLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cbDownloadMTNPlugin = New MyMediaViewer.EZFP_Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottomControls.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.cbClose)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(8, 168)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Size = New System.Drawing.Size(753, 45)
        Me.pnlBottomControls.TabIndex = 112
        '
        'cbClose
        '
        Me.cbClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.Image = My.Resources.Resources.ezfp_command_close
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(704, 8)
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
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbMovieThumbnailerPath2)
        Me.Panel1.Controls.Add(Me.rbMovieThumbnailerPath1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.txtMTNPath)
        Me.Panel1.Controls.Add(Me.btnMTNSelect)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(8, 66)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(753, 147)
        Me.Panel1.TabIndex = 113
        '
        'rbMovieThumbnailerPath2
        '
        Me.rbMovieThumbnailerPath2.AutoSize = True
        Me.rbMovieThumbnailerPath2.Location = New System.Drawing.Point(64, 64)
        Me.rbMovieThumbnailerPath2.Name = "rbMovieThumbnailerPath2"
        Me.rbMovieThumbnailerPath2.Size = New System.Drawing.Size(60, 17)
        Me.rbMovieThumbnailerPath2.TabIndex = 75
        Me.rbMovieThumbnailerPath2.TabStop = True
        Me.rbMovieThumbnailerPath2.Tag = "2"
        Me.rbMovieThumbnailerPath2.Text = "Custom"
        Me.rbMovieThumbnailerPath2.UseVisualStyleBackColor = True
        '
        'rbMovieThumbnailerPath1
        '
        Me.rbMovieThumbnailerPath1.AutoSize = True
        Me.rbMovieThumbnailerPath1.Checked = True
        Me.rbMovieThumbnailerPath1.Location = New System.Drawing.Point(64, 32)
        Me.rbMovieThumbnailerPath1.Name = "rbMovieThumbnailerPath1"
        Me.rbMovieThumbnailerPath1.Size = New System.Drawing.Size(97, 17)
        Me.rbMovieThumbnailerPath1.TabIndex = 74
        Me.rbMovieThumbnailerPath1.TabStop = True
        Me.rbMovieThumbnailerPath1.Tag = "1"
        Me.rbMovieThumbnailerPath1.Text = "Plugin directory"
        Me.rbMovieThumbnailerPath1.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(16, 8)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 16)
        Me.Label2.TabIndex = 73
        Me.Label2.Text = "Movie Thumbnailer Folder:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtMTNPath
        '
        Me.txtMTNPath.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMTNPath.Location = New System.Drawing.Point(136, 64)
        Me.txtMTNPath.Margin = New System.Windows.Forms.Padding(2)
        Me.txtMTNPath.Name = "txtMTNPath"
        Me.txtMTNPath.Size = New System.Drawing.Size(496, 20)
        Me.txtMTNPath.TabIndex = 71
        Me.ToolTip1.SetToolTip(Me.txtMTNPath, "If you already have Movie Thumbnailer installed, select its path here")
        '
        'btnMTNSelect
        '
        Me.btnMTNSelect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnMTNSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMTNSelect.LeftPadding = 0
        Me.btnMTNSelect.Location = New System.Drawing.Point(648, 64)
        Me.btnMTNSelect.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMTNSelect.Name = "btnMTNSelect"
        Me.btnMTNSelect.Size = New System.Drawing.Size(24, 19)
        Me.btnMTNSelect.TabIndex = 72
        Me.btnMTNSelect.TabStop = False
        Me.btnMTNSelect.Tag = "If you already have Movie Thumbnailer installed, select its path here"
        Me.btnMTNSelect.Text = "..."
        Me.btnMTNSelect.UseCustomColors = False
        Me.btnMTNSelect.UseCustomFont = False
        Me.btnMTNSelect.UseCustomTooltip = True
        Me.btnMTNSelect.UseVisualStyleBackColor = True
        '
        'llSource
        '
        Me.llSource.AutoSize = True
        Me.llSource.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llSource.Location = New System.Drawing.Point(504, 8)
        Me.llSource.Name = "llSource"
        Me.llSource.Size = New System.Drawing.Size(41, 13)
        Me.llSource.TabIndex = 76
        Me.llSource.TabStop = True
        Me.llSource.Text = "Source"
        Me.ToolTip1.SetToolTip(Me.llSource, "Click to visit: http://sourceforge.net/projects/moviethumbnail/")
        Me.llSource.Visible = False
        '
        'llLicense
        '
        Me.llLicense.AutoSize = True
        Me.llLicense.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llLicense.Location = New System.Drawing.Point(705, 15)
        Me.llLicense.Name = "llLicense"
        Me.llLicense.Size = New System.Drawing.Size(44, 13)
        Me.llLicense.TabIndex = 75
        Me.llLicense.TabStop = True
        Me.llLicense.Text = "License"
        Me.ToolTip1.SetToolTip(Me.llLicense, "Click to open the GPL license")
        '
        'llWebsite
        '
        Me.llWebsite.AutoSize = True
        Me.llWebsite.Cursor = System.Windows.Forms.Cursors.Hand
        Me.llWebsite.Location = New System.Drawing.Point(656, 15)
        Me.llWebsite.Name = "llWebsite"
        Me.llWebsite.Size = New System.Drawing.Size(46, 13)
        Me.llWebsite.TabIndex = 74
        Me.llWebsite.TabStop = True
        Me.llWebsite.Text = "Website"
        Me.ToolTip1.SetToolTip(Me.llWebsite, "Click to visit: http://moviethumbnail.sourceforge.net/")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "*.exe"
        Me.OpenFileDialog1.Filter = "exe files|*.exe"
        Me.OpenFileDialog1.InitialDirectory = "c:\"
        Me.OpenFileDialog1.Title = "Select path to mplayer"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cbDownloadMTNPlugin)
        Me.Panel2.Controls.Add(Me.llSource)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.llLicense)
        Me.Panel2.Controls.Add(Me.llWebsite)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(8, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5)
        Me.Panel2.Size = New System.Drawing.Size(753, 40)
        Me.Panel2.TabIndex = 114
        '
        'cbDownloadMTNPlugin
        '
        Me.cbDownloadMTNPlugin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbDownloadMTNPlugin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbDownloadMTNPlugin.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDownloadMTNPlugin.ForeColor = System.Drawing.Color.Black
        Me.cbDownloadMTNPlugin.Image = My.Resources.Resources.ezfp_command_download
        Me.cbDownloadMTNPlugin.LeftPadding = 0
        Me.cbDownloadMTNPlugin.Location = New System.Drawing.Point(616, 8)
        Me.cbDownloadMTNPlugin.Margin = New System.Windows.Forms.Padding(2)
        Me.cbDownloadMTNPlugin.Name = "cbDownloadMTNPlugin"
        Me.cbDownloadMTNPlugin.Size = New System.Drawing.Size(32, 24)
        Me.cbDownloadMTNPlugin.TabIndex = 105
        Me.cbDownloadMTNPlugin.TabStop = False
        Me.cbDownloadMTNPlugin.Tag = "Download Movie Thumbnailer"
        Me.cbDownloadMTNPlugin.UseCustomColors = False
        Me.cbDownloadMTNPlugin.UseCustomFont = False
        Me.cbDownloadMTNPlugin.UseCustomTooltip = True
        Me.cbDownloadMTNPlugin.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(5, 5)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(515, 30)
        Me.Label1.TabIndex = 78
        Me.Label1.Text = "Movie Thumbnailer is a free open-source command line thumbnail generator that can " & _
    "be configured to work with EazyFlixPix. If you have it installed, you can configu" & _
    "re its path below."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmPluginSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(769, 221)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlBottomControls)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.ForeColor = System.Drawing.Color.Black
        Me.Name = "frmPluginSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings"
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.pnlBottomControls, 0)
        Me.pnlBottomControls.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents cbClose As MyMediaViewer.EZFP_Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents llLicense As System.Windows.Forms.LinkLabel
    Friend WithEvents llWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtMTNPath As System.Windows.Forms.TextBox
    Friend WithEvents btnMTNSelect As MyMediaViewer.EZFP_Button
    Friend WithEvents llSource As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbDownloadMTNPlugin As MyMediaViewer.EZFP_Button
    Friend WithEvents rbMovieThumbnailerPath1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMovieThumbnailerPath2 As System.Windows.Forms.RadioButton
End Class
