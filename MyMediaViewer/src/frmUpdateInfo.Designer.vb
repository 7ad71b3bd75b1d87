<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateInfo))
        Me.WebBrowser1 = New MyMediaViewer.EZFP_Webbrowser()
        Me.pnlBack = New System.Windows.Forms.Panel()
        Me.pnlWebBack = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblHelp = New System.Windows.Forms.Label()
        Me.pnlRightButtons = New System.Windows.Forms.Panel()
        Me.btnBack = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer2 = New System.Windows.Forms.Panel()
        Me.btnForward = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.btnClose = New MyMediaViewer.EZFP_Button()
        Me.bgwReports = New System.ComponentModel.BackgroundWorker()
        Me.pnlBack.SuspendLayout()
        Me.pnlWebBack.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlRightButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.CustomZoom = 100
        Me.WebBrowser1.CustomZoomPercentage = 0
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(799, 515)
        Me.WebBrowser1.TabIndex = 0
        Me.WebBrowser1.UseCustomPercentageHighDPIOnly = False
        Me.WebBrowser1.UseGlobalZoom = True
        '
        'pnlBack
        '
        Me.pnlBack.Controls.Add(Me.pnlWebBack)
        Me.pnlBack.Controls.Add(Me.Panel1)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Location = New System.Drawing.Point(8, 26)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(799, 560)
        Me.pnlBack.TabIndex = 108
        '
        'pnlWebBack
        '
        Me.pnlWebBack.Controls.Add(Me.WebBrowser1)
        Me.pnlWebBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlWebBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlWebBack.Name = "pnlWebBack"
        Me.pnlWebBack.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.pnlWebBack.Size = New System.Drawing.Size(799, 516)
        Me.pnlWebBack.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblHelp)
        Me.Panel1.Controls.Add(Me.pnlRightButtons)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 516)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(799, 44)
        Me.Panel1.TabIndex = 1
        '
        'lblHelp
        '
        Me.lblHelp.AutoSize = True
        Me.lblHelp.BackColor = System.Drawing.Color.White
        Me.lblHelp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelp.ForeColor = System.Drawing.Color.Black
        Me.lblHelp.Location = New System.Drawing.Point(8, 16)
        Me.lblHelp.Name = "lblHelp"
        Me.lblHelp.Size = New System.Drawing.Size(203, 14)
        Me.lblHelp.TabIndex = 73
        Me.lblHelp.Text = "* requires an Internet connection to view"
        '
        'pnlRightButtons
        '
        Me.pnlRightButtons.Controls.Add(Me.btnBack)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer2)
        Me.pnlRightButtons.Controls.Add(Me.btnForward)
        Me.pnlRightButtons.Controls.Add(Me.pnlSpacer1)
        Me.pnlRightButtons.Controls.Add(Me.btnClose)
        Me.pnlRightButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightButtons.Location = New System.Drawing.Point(576, 0)
        Me.pnlRightButtons.Name = "pnlRightButtons"
        Me.pnlRightButtons.Padding = New System.Windows.Forms.Padding(0, 8, 7, 8)
        Me.pnlRightButtons.Size = New System.Drawing.Size(223, 44)
        Me.pnlRightButtons.TabIndex = 72
        '
        'btnBack
        '
        Me.btnBack.AlwaysShowDropdownMenu = False
        Me.btnBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnBack.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.Image = My.Resources.ezfp_command_previous
        Me.btnBack.LeftPadding = 0
        Me.btnBack.Location = New System.Drawing.Point(56, 8)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.ShowDropdownArrow = False
        Me.btnBack.Size = New System.Drawing.Size(40, 28)
        Me.btnBack.TabIndex = 6
        Me.btnBack.TabStop = False
        Me.btnBack.Tag = "Back"
        Me.btnBack.UseCustomColors = False
        Me.btnBack.UseCustomFont = False
        Me.btnBack.UseCustomTooltip = True
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'pnlSpacer2
        '
        Me.pnlSpacer2.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer2.Location = New System.Drawing.Point(96, 8)
        Me.pnlSpacer2.Name = "pnlSpacer2"
        Me.pnlSpacer2.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer2.TabIndex = 9
        '
        'btnForward
        '
        Me.btnForward.AlwaysShowDropdownMenu = False
        Me.btnForward.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnForward.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnForward.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnForward.Image = My.Resources.ezfp_command_next
        Me.btnForward.LeftPadding = 0
        Me.btnForward.Location = New System.Drawing.Point(116, 8)
        Me.btnForward.Name = "btnForward"
        Me.btnForward.ShowDropdownArrow = False
        Me.btnForward.Size = New System.Drawing.Size(40, 28)
        Me.btnForward.TabIndex = 7
        Me.btnForward.TabStop = False
        Me.btnForward.Tag = "Forward"
        Me.btnForward.UseCustomColors = False
        Me.btnForward.UseCustomFont = False
        Me.btnForward.UseCustomTooltip = True
        Me.btnForward.UseVisualStyleBackColor = True
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(156, 8)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(20, 28)
        Me.pnlSpacer1.TabIndex = 8
        '
        'btnClose
        '
        Me.btnClose.AlwaysShowDropdownMenu = False
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.ezfp_command_close
        Me.btnClose.LeftPadding = 0
        Me.btnClose.Location = New System.Drawing.Point(176, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowDropdownArrow = False
        Me.btnClose.Size = New System.Drawing.Size(40, 28)
        Me.btnClose.TabIndex = 5
        Me.btnClose.TabStop = False
        Me.btnClose.Tag = "Close"
        Me.btnClose.UseCustomColors = False
        Me.btnClose.UseCustomFont = False
        Me.btnClose.UseCustomTooltip = True
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'bgwReports
        '
        Me.bgwReports.WorkerSupportsCancellation = True
        '
        'frmUpdateInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(815, 594)
        Me.Controls.Add(Me.pnlBack)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdateInfo"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EazyFlixPix Changelog"
        Me.Controls.SetChildIndex(Me.pnlBack, 0)
        Me.pnlBack.ResumeLayout(False)
        Me.pnlWebBack.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.pnlRightButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As EZFP_Webbrowser
    Friend WithEvents pnlBack As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlRightButtons As System.Windows.Forms.Panel
    Friend WithEvents btnClose As MyMediaViewer.EZFP_Button
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents btnForward As EZFP_Button
    Friend WithEvents btnBack As EZFP_Button
    Friend WithEvents bgwReports As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlSpacer2 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents pnlWebBack As System.Windows.Forms.Panel

End Class
