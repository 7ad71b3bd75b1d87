<Global.System.Runtime.InteropServices.ComVisibleAttribute(True), Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDidYouKnow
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
        Me.chkDontShowMe = New System.Windows.Forms.CheckBox()
        Me.chkDontShowAny = New System.Windows.Forms.CheckBox()
        Me.WebBrowser1 = New MyMediaViewer.EZFP_Webbrowser()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlBottomFill = New System.Windows.Forms.Panel()
        Me.pnlBottomRight = New System.Windows.Forms.Panel()
        Me.btnClose = New MyMediaViewer.EZFP_Button()
        Me.Panel1.SuspendLayout()
        Me.pnlBottomFill.SuspendLayout()
        Me.pnlBottomRight.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkDontShowMe
        '
        Me.chkDontShowMe.AutoSize = True
        Me.chkDontShowMe.Checked = True
        Me.chkDontShowMe.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDontShowMe.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDontShowMe.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDontShowMe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDontShowMe.Location = New System.Drawing.Point(15, 0)
        Me.chkDontShowMe.Name = "chkDontShowMe"
        Me.chkDontShowMe.Padding = New System.Windows.Forms.Padding(0, 0, 15, 0)
        Me.chkDontShowMe.Size = New System.Drawing.Size(172, 44)
        Me.chkDontShowMe.TabIndex = 0
        Me.chkDontShowMe.Text = "Don't show this tip anymore"
        Me.chkDontShowMe.UseVisualStyleBackColor = True
        '
        'chkDontShowAny
        '
        Me.chkDontShowAny.AutoSize = True
        Me.chkDontShowAny.Dock = System.Windows.Forms.DockStyle.Left
        Me.chkDontShowAny.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkDontShowAny.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDontShowAny.Location = New System.Drawing.Point(187, 0)
        Me.chkDontShowAny.Name = "chkDontShowAny"
        Me.chkDontShowAny.Size = New System.Drawing.Size(95, 44)
        Me.chkDontShowAny.TabIndex = 1
        Me.chkDontShowAny.Text = "Turn off all tips"
        Me.chkDontShowAny.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.CustomZoom = 100
        Me.WebBrowser1.CustomZoomPercentage = 90
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.IsWebBrowserContextMenuEnabled = False
        Me.WebBrowser1.Location = New System.Drawing.Point(8, 26)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.Size = New System.Drawing.Size(518, 366)
        Me.WebBrowser1.TabIndex = 2
        Me.WebBrowser1.UseCustomPercentageHighDPIOnly = True
        Me.WebBrowser1.UseGlobalZoom = False
        Me.WebBrowser1.WebBrowserShortcutsEnabled = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pnlBottomFill)
        Me.Panel1.Controls.Add(Me.pnlBottomRight)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(8, 348)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(518, 44)
        Me.Panel1.TabIndex = 60
        '
        'pnlBottomFill
        '
        Me.pnlBottomFill.Controls.Add(Me.chkDontShowAny)
        Me.pnlBottomFill.Controls.Add(Me.chkDontShowMe)
        Me.pnlBottomFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottomFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlBottomFill.Name = "pnlBottomFill"
        Me.pnlBottomFill.Padding = New System.Windows.Forms.Padding(15, 0, 0, 0)
        Me.pnlBottomFill.Size = New System.Drawing.Size(389, 44)
        Me.pnlBottomFill.TabIndex = 8
        Me.pnlBottomFill.TabStop = True
        '
        'pnlBottomRight
        '
        Me.pnlBottomRight.Controls.Add(Me.btnClose)
        Me.pnlBottomRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBottomRight.Location = New System.Drawing.Point(389, 0)
        Me.pnlBottomRight.Name = "pnlBottomRight"
        Me.pnlBottomRight.Padding = New System.Windows.Forms.Padding(15, 8, 15, 8)
        Me.pnlBottomRight.Size = New System.Drawing.Size(129, 44)
        Me.pnlBottomRight.TabIndex = 7
        '
        'btnClose
        '
        Me.btnClose.AlwaysShowDropdownMenu = False
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.LeftPadding = 0
        Me.btnClose.Location = New System.Drawing.Point(34, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.ShowDropdownArrow = False
        Me.btnClose.Size = New System.Drawing.Size(80, 28)
        Me.btnClose.TabIndex = 6
        Me.btnClose.TabStop = False
        Me.btnClose.Tag = ""
        Me.btnClose.Text = "Ok"
        Me.btnClose.UseCustomColors = False
        Me.btnClose.UseCustomFont = False
        Me.btnClose.UseCustomTooltip = True
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmDidYouKnow
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(534, 400)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Name = "frmDidYouKnow"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EazyFlixPix Tips"
        Me.Controls.SetChildIndex(Me.WebBrowser1, 0)
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Panel1.ResumeLayout(False)
        Me.pnlBottomFill.ResumeLayout(False)
        Me.pnlBottomFill.PerformLayout()
        Me.pnlBottomRight.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkDontShowMe As System.Windows.Forms.CheckBox
    Friend WithEvents chkDontShowAny As System.Windows.Forms.CheckBox
    Friend WithEvents WebBrowser1 As MyMediaViewer.EZFP_Webbrowser
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnClose As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlBottomRight As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomFill As System.Windows.Forms.Panel
End Class
