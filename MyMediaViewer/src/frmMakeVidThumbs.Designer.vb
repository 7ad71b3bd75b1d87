<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMakeVidThumbs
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
        Me.lstThumbQueue = New System.Windows.Forms.CheckedListBox()
        Me.bwMakeVideoThumbnails1 = New System.ComponentModel.BackgroundWorker()
        Me.bwMakeVideoThumbnails2 = New System.ComponentModel.BackgroundWorker()
        Me.bwMakeVideoThumbnails3 = New System.ComponentModel.BackgroundWorker()
        Me.rbMakeThumbsSelection1 = New System.Windows.Forms.RadioButton()
        Me.rbMakeThumbsSelection2 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.tsCount = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsTimeRemaining = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsTimeElapsed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tsProgress = New System.Windows.Forms.ToolStripStatusLabel()
        Me.WebBrowser1 = New MyMediaViewer.EZFP_Webbrowser()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbStopThumbs = New MyMediaViewer.EZFP_Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstThumbQueue
        '
        Me.lstThumbQueue.Font = New System.Drawing.Font("Arial", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstThumbQueue.FormattingEnabled = True
        Me.lstThumbQueue.Location = New System.Drawing.Point(808, 392)
        Me.lstThumbQueue.Margin = New System.Windows.Forms.Padding(2)
        Me.lstThumbQueue.Name = "lstThumbQueue"
        Me.lstThumbQueue.Size = New System.Drawing.Size(664, 186)
        Me.lstThumbQueue.TabIndex = 16
        Me.lstThumbQueue.Visible = False
        '
        'bwMakeVideoThumbnails1
        '
        Me.bwMakeVideoThumbnails1.WorkerReportsProgress = True
        '
        'bwMakeVideoThumbnails2
        '
        Me.bwMakeVideoThumbnails2.WorkerReportsProgress = True
        '
        'bwMakeVideoThumbnails3
        '
        Me.bwMakeVideoThumbnails3.WorkerReportsProgress = True
        '
        'rbMakeThumbsSelection1
        '
        Me.rbMakeThumbsSelection1.AutoSize = True
        Me.rbMakeThumbsSelection1.Checked = True
        Me.rbMakeThumbsSelection1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMakeThumbsSelection1.Location = New System.Drawing.Point(184, 16)
        Me.rbMakeThumbsSelection1.Name = "rbMakeThumbsSelection1"
        Me.rbMakeThumbsSelection1.Size = New System.Drawing.Size(69, 17)
        Me.rbMakeThumbsSelection1.TabIndex = 20
        Me.rbMakeThumbsSelection1.TabStop = True
        Me.rbMakeThumbsSelection1.Text = "All videos"
        Me.rbMakeThumbsSelection1.UseVisualStyleBackColor = True
        '
        'rbMakeThumbsSelection2
        '
        Me.rbMakeThumbsSelection2.AutoSize = True
        Me.rbMakeThumbsSelection2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rbMakeThumbsSelection2.Location = New System.Drawing.Point(280, 16)
        Me.rbMakeThumbsSelection2.Name = "rbMakeThumbsSelection2"
        Me.rbMakeThumbsSelection2.Size = New System.Drawing.Size(173, 17)
        Me.rbMakeThumbsSelection2.TabIndex = 21
        Me.rbMakeThumbsSelection2.Text = "Only videos without a thumbnail"
        Me.rbMakeThumbsSelection2.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(24, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(142, 15)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "Remake thumbnails for:"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCount, Me.tsTimeRemaining, Me.tsTimeElapsed, Me.tsProgress})
        Me.StatusStrip1.Location = New System.Drawing.Point(8, 463)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(799, 24)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 27
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'tsCount
        '
        Me.tsCount.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsCount.Name = "tsCount"
        Me.tsCount.Size = New System.Drawing.Size(100, 19)
        Me.tsCount.Text = "Processing 1 of 1"
        Me.tsCount.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tsTimeRemaining
        '
        Me.tsTimeRemaining.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsTimeRemaining.Name = "tsTimeRemaining"
        Me.tsTimeRemaining.Size = New System.Drawing.Size(146, 19)
        Me.tsTimeRemaining.Text = "Time Remaining: 00:00:00"
        '
        'tsTimeElapsed
        '
        Me.tsTimeElapsed.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.tsTimeElapsed.Name = "tsTimeElapsed"
        Me.tsTimeElapsed.Size = New System.Drawing.Size(129, 19)
        Me.tsTimeElapsed.Text = "Time Elapsed: 00:00:00"
        '
        'tsProgress
        '
        Me.tsProgress.Margin = New System.Windows.Forms.Padding(10, 3, 1, 3)
        Me.tsProgress.Name = "tsProgress"
        Me.tsProgress.Size = New System.Drawing.Size(398, 18)
        Me.tsProgress.Spring = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.AllowNavigation = False
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(10, 5)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(779, 456)
        Me.WebBrowser1.TabIndex = 72
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.WebBrowser1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(8, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(10, 5, 10, 0)
        Me.Panel1.Size = New System.Drawing.Size(799, 461)
        Me.Panel1.TabIndex = 73
        '
        'cbStopThumbs
        '
        Me.cbStopThumbs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbStopThumbs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbStopThumbs.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbStopThumbs.LeftPadding = 0
        Me.cbStopThumbs.Location = New System.Drawing.Point(120, 8)
        Me.cbStopThumbs.Margin = New System.Windows.Forms.Padding(2)
        Me.cbStopThumbs.Name = "cbStopThumbs"
        Me.cbStopThumbs.Size = New System.Drawing.Size(106, 32)
        Me.cbStopThumbs.TabIndex = 15
        Me.cbStopThumbs.TabStop = False
        Me.cbStopThumbs.Text = "Cancel"
        Me.cbStopThumbs.UseCustomColors = False
        Me.cbStopThumbs.UseCustomFont = False
        Me.cbStopThumbs.UseCustomTooltip = True
        Me.cbStopThumbs.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.rbMakeThumbsSelection1)
        Me.Panel2.Controls.Add(Me.rbMakeThumbsSelection2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(8, 416)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(799, 47)
        Me.Panel2.TabIndex = 74
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cbStopThumbs)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel3.Location = New System.Drawing.Point(559, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(240, 47)
        Me.Panel3.TabIndex = 23
        '
        'frmMakeVidThumbs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(815, 495)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lstThumbQueue)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmMakeVidThumbs"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Video Thumbnail Generator"
        Me.Controls.SetChildIndex(Me.lstThumbQueue, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.StatusStrip1, 0)
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstThumbQueue As System.Windows.Forms.CheckedListBox
    Friend WithEvents bwMakeVideoThumbnails1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwMakeVideoThumbnails2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwMakeVideoThumbnails3 As System.ComponentModel.BackgroundWorker
    Friend WithEvents rbMakeThumbsSelection1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbMakeThumbsSelection2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents tsCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsTimeElapsed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsTimeRemaining As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tsProgress As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents cbStopThumbs As EZFP_Button
    Friend WithEvents WebBrowser1 As EZFP_Webbrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
End Class
