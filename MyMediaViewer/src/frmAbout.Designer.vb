<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.WebBrowser1 = New MyMediaViewer.EZFP_Webbrowser()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.SuspendLayout()
        '
        'WebBrowser1
        '
        Me.WebBrowser1.CustomZoom = 100
        Me.WebBrowser1.CustomZoomPercentage = 90
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(433, 539)
        Me.WebBrowser1.TabIndex = 0
        Me.WebBrowser1.UseCustomPercentageHighDPIOnly = True
        Me.WebBrowser1.UseGlobalZoom = False
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(8, 566)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(433, 48)
        Me.Panel2.TabIndex = 64
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(352, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 10, 10, 10)
        Me.Panel1.Size = New System.Drawing.Size(81, 48)
        Me.Panel1.TabIndex = 94
        '
        'cbClose
        '
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.Image = My.Resources.Resources.ezfp_command_close
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(31, 10)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.Size = New System.Drawing.Size(40, 28)
        Me.cbClose.TabIndex = 93
        Me.cbClose.TabStop = False
        Me.cbClose.Tag = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = True
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.WebBrowser1)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(8, 26)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.pnlFill.Size = New System.Drawing.Size(433, 540)
        Me.pnlFill.TabIndex = 68
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(449, 622)
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.Name = "frmAbout"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "About"
        Me.Controls.SetChildIndex(Me.Panel2, 0)
        Me.Controls.SetChildIndex(Me.pnlFill, 0)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.pnlFill.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WebBrowser1 As EZFP_Webbrowser
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbClose As EZFP_Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
End Class
