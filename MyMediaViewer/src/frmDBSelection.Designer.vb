<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDBSelection
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDBSelection))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbOk = New System.Windows.Forms.Button()
        Me.pnlFill = New MyMediaViewer.EZFP_Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkBypassPrompt = New System.Windows.Forms.CheckBox()
        Me.cmboSelectDB = New System.Windows.Forms.ComboBox()
        Me.pnlBottomControls.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(20, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(0, 0, 0, 10)
        Me.Label1.Size = New System.Drawing.Size(117, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Select database:"
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.cbOk)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(0, 144)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Padding = New System.Windows.Forms.Padding(0, 10, 20, 10)
        Me.pnlBottomControls.Size = New System.Drawing.Size(456, 60)
        Me.pnlBottomControls.TabIndex = 1
        '
        'cbOk
        '
        Me.cbOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.cbOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOk.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.cbOk.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOk.ForeColor = System.Drawing.Color.White
        Me.cbOk.Location = New System.Drawing.Point(331, 10)
        Me.cbOk.Name = "cbOk"
        Me.cbOk.Size = New System.Drawing.Size(105, 40)
        Me.cbOk.TabIndex = 1
        Me.cbOk.Text = "Ok"
        Me.cbOk.UseVisualStyleBackColor = False
        '
        'pnlFill
        '
        Me.pnlFill.BorderColor = System.Drawing.Color.Empty
        Me.pnlFill.BorderWidth = 0
        Me.pnlFill.Controls.Add(Me.Panel1)
        Me.pnlFill.Controls.Add(Me.Label1)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 0)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(20, 20, 20, 10)
        Me.pnlFill.Size = New System.Drawing.Size(456, 144)
        Me.pnlFill.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkBypassPrompt)
        Me.Panel1.Controls.Add(Me.cmboSelectDB)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(20, 47)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(416, 87)
        Me.Panel1.TabIndex = 2
        '
        'chkBypassPrompt
        '
        Me.chkBypassPrompt.AutoSize = True
        Me.chkBypassPrompt.Dock = System.Windows.Forms.DockStyle.Top
        Me.chkBypassPrompt.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBypassPrompt.Location = New System.Drawing.Point(5, 24)
        Me.chkBypassPrompt.Name = "chkBypassPrompt"
        Me.chkBypassPrompt.Padding = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.chkBypassPrompt.Size = New System.Drawing.Size(411, 49)
        Me.chkBypassPrompt.TabIndex = 1
        Me.chkBypassPrompt.Text = "Never prompt, always use selected"
        Me.chkBypassPrompt.UseVisualStyleBackColor = True
        '
        'cmboSelectDB
        '
        Me.cmboSelectDB.BackColor = System.Drawing.Color.White
        Me.cmboSelectDB.Dock = System.Windows.Forms.DockStyle.Top
        Me.cmboSelectDB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmboSelectDB.ForeColor = System.Drawing.Color.Black
        Me.cmboSelectDB.FormattingEnabled = True
        Me.cmboSelectDB.Location = New System.Drawing.Point(5, 0)
        Me.cmboSelectDB.Name = "cmboSelectDB"
        Me.cmboSelectDB.Size = New System.Drawing.Size(411, 24)
        Me.cmboSelectDB.Sorted = True
        Me.cmboSelectDB.TabIndex = 0
        '
        'frmDBSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(456, 204)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.pnlBottomControls)
        Me.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDBSelection"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select database"
        Me.pnlBottomControls.ResumeLayout(False)
        Me.pnlFill.ResumeLayout(False)
        Me.pnlFill.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As MyMediaViewer.EZFP_Panel
    Friend WithEvents cmboSelectDB As System.Windows.Forms.ComboBox
    Friend WithEvents chkBypassPrompt As System.Windows.Forms.CheckBox
    Friend WithEvents cbOk As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
