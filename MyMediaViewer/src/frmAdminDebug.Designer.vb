<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAdminDebug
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAdminDebug))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cbClearList = New System.Windows.Forms.Button()
        Me.cbToggleTopMost = New System.Windows.Forms.Button()
        Me.lstAdminDebug = New System.Windows.Forms.ListBox()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbClearList)
        Me.Panel1.Controls.Add(Me.cbToggleTopMost)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(8, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1079, 46)
        Me.Panel1.TabIndex = 1
        '
        'cbClearList
        '
        Me.cbClearList.Location = New System.Drawing.Point(152, 8)
        Me.cbClearList.Name = "cbClearList"
        Me.cbClearList.Size = New System.Drawing.Size(120, 32)
        Me.cbClearList.TabIndex = 1
        Me.cbClearList.Text = "Clear List"
        Me.cbClearList.UseVisualStyleBackColor = True
        '
        'cbToggleTopMost
        '
        Me.cbToggleTopMost.Location = New System.Drawing.Point(8, 8)
        Me.cbToggleTopMost.Name = "cbToggleTopMost"
        Me.cbToggleTopMost.Size = New System.Drawing.Size(120, 32)
        Me.cbToggleTopMost.TabIndex = 0
        Me.cbToggleTopMost.Text = "Enable TopMost"
        Me.cbToggleTopMost.UseVisualStyleBackColor = True
        '
        'lstAdminDebug
        '
        Me.lstAdminDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAdminDebug.FormattingEnabled = True
        Me.lstAdminDebug.Location = New System.Drawing.Point(8, 72)
        Me.lstAdminDebug.Name = "lstAdminDebug"
        Me.lstAdminDebug.Size = New System.Drawing.Size(1079, 475)
        Me.lstAdminDebug.TabIndex = 68
        '
        'frmAdminDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1095, 555)
        Me.Controls.Add(Me.lstAdminDebug)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmAdminDebug"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Admin Debug"
        Me.Controls.SetChildIndex(Me.Panel1, 0)
        Me.Controls.SetChildIndex(Me.lstAdminDebug, 0)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cbToggleTopMost As System.Windows.Forms.Button
    Friend WithEvents cbClearList As System.Windows.Forms.Button
    Friend WithEvents lstAdminDebug As System.Windows.Forms.ListBox
End Class
