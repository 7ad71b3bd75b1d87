<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSecurityPassword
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSecurityPassword))
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbOk = New System.Windows.Forms.Button()
        Me.pnlSpacer = New System.Windows.Forms.Panel()
        Me.cbCancel = New System.Windows.Forms.Button()
        Me.pnlFill = New MyMediaViewer.EZFP_Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblErrorMessage = New System.Windows.Forms.Label()
        Me.txtPWD = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlBottomControls.SuspendLayout()
        Me.pnlFill.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.Controls.Add(Me.cbOk)
        Me.pnlBottomControls.Controls.Add(Me.pnlSpacer)
        Me.pnlBottomControls.Controls.Add(Me.cbCancel)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(0, 122)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Padding = New System.Windows.Forms.Padding(0, 10, 20, 10)
        Me.pnlBottomControls.Size = New System.Drawing.Size(454, 60)
        Me.pnlBottomControls.TabIndex = 2
        '
        'cbOk
        '
        Me.cbOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.cbOk.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbOk.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.cbOk.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbOk.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbOk.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbOk.ForeColor = System.Drawing.Color.White
        Me.cbOk.Location = New System.Drawing.Point(207, 10)
        Me.cbOk.Name = "cbOk"
        Me.cbOk.Size = New System.Drawing.Size(105, 40)
        Me.cbOk.TabIndex = 1
        Me.cbOk.Text = "Login"
        Me.cbOk.UseVisualStyleBackColor = False
        '
        'pnlSpacer
        '
        Me.pnlSpacer.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer.Location = New System.Drawing.Point(312, 10)
        Me.pnlSpacer.Name = "pnlSpacer"
        Me.pnlSpacer.Size = New System.Drawing.Size(17, 40)
        Me.pnlSpacer.TabIndex = 3
        '
        'cbCancel
        '
        Me.cbCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.cbCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbCancel.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.cbCancel.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbCancel.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCancel.ForeColor = System.Drawing.Color.White
        Me.cbCancel.Location = New System.Drawing.Point(329, 10)
        Me.cbCancel.Name = "cbCancel"
        Me.cbCancel.Size = New System.Drawing.Size(105, 40)
        Me.cbCancel.TabIndex = 2
        Me.cbCancel.Text = "Cancel"
        Me.cbCancel.UseVisualStyleBackColor = False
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
        Me.pnlFill.Size = New System.Drawing.Size(454, 122)
        Me.pnlFill.TabIndex = 3
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblErrorMessage)
        Me.Panel1.Controls.Add(Me.txtPWD)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(20, 47)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(5, 0, 0, 0)
        Me.Panel1.Size = New System.Drawing.Size(414, 65)
        Me.Panel1.TabIndex = 2
        '
        'lblErrorMessage
        '
        Me.lblErrorMessage.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblErrorMessage.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblErrorMessage.ForeColor = System.Drawing.Color.Red
        Me.lblErrorMessage.Location = New System.Drawing.Point(5, 23)
        Me.lblErrorMessage.Name = "lblErrorMessage"
        Me.lblErrorMessage.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.lblErrorMessage.Size = New System.Drawing.Size(409, 27)
        Me.lblErrorMessage.TabIndex = 2
        Me.lblErrorMessage.Text = "Incorrect password"
        Me.lblErrorMessage.Visible = False
        '
        'txtPWD
        '
        Me.txtPWD.BackColor = System.Drawing.Color.White
        Me.txtPWD.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtPWD.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWD.ForeColor = System.Drawing.Color.Black
        Me.txtPWD.Location = New System.Drawing.Point(5, 0)
        Me.txtPWD.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPWD.Name = "txtPWD"
        Me.txtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD.Size = New System.Drawing.Size(409, 23)
        Me.txtPWD.TabIndex = 1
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
        Me.Label1.Size = New System.Drawing.Size(78, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Password:"
        '
        'frmSecurityPassword
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(454, 182)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.pnlBottomControls)
        Me.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSecurityPassword"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Login"
        Me.pnlBottomControls.ResumeLayout(False)
        Me.pnlFill.ResumeLayout(False)
        Me.pnlFill.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents cbOk As System.Windows.Forms.Button
    Friend WithEvents pnlFill As MyMediaViewer.EZFP_Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbCancel As System.Windows.Forms.Button
    Friend WithEvents pnlSpacer As System.Windows.Forms.Panel
    Friend WithEvents txtPWD As System.Windows.Forms.TextBox
    Friend WithEvents lblErrorMessage As System.Windows.Forms.Label
End Class
