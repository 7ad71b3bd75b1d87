<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSecurity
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSecurity))
        Me.cbLogin = New MyMediaViewer.EZFP_Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPWD = New System.Windows.Forms.TextBox()
        Me.cbEnd = New MyMediaViewer.EZFP_Button()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Panel6.SuspendLayout()
        Me.SuspendLayout()
        '
        'cbLogin
        '
        Me.cbLogin.AlwaysShowDropdownMenu = False
        Me.cbLogin.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbLogin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbLogin.Font = New System.Drawing.Font("Arial Narrow", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLogin.ForeColor = System.Drawing.Color.Black
        Me.cbLogin.LeftPadding = 0
        Me.cbLogin.Location = New System.Drawing.Point(144, 64)
        Me.cbLogin.Margin = New System.Windows.Forms.Padding(2)
        Me.cbLogin.Name = "cbLogin"
        Me.cbLogin.ShowDropdownArrow = False
        Me.cbLogin.Size = New System.Drawing.Size(74, 32)
        Me.cbLogin.TabIndex = 3
        Me.cbLogin.TabStop = False
        Me.cbLogin.Text = "Login"
        Me.cbLogin.UseCustomColors = False
        Me.cbLogin.UseCustomFont = False
        Me.cbLogin.UseCustomTooltip = True
        Me.cbLogin.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(32, 27)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 15)
        Me.Label7.TabIndex = 5
        Me.Label7.Text = "Password:"
        '
        'txtPWD
        '
        Me.txtPWD.BackColor = System.Drawing.Color.White
        Me.txtPWD.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPWD.ForeColor = System.Drawing.Color.Black
        Me.txtPWD.Location = New System.Drawing.Point(112, 24)
        Me.txtPWD.Margin = New System.Windows.Forms.Padding(2)
        Me.txtPWD.Name = "txtPWD"
        Me.txtPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPWD.Size = New System.Drawing.Size(192, 21)
        Me.txtPWD.TabIndex = 0
        '
        'cbEnd
        '
        Me.cbEnd.AlwaysShowDropdownMenu = False
        Me.cbEnd.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbEnd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbEnd.Font = New System.Drawing.Font("Arial Narrow", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEnd.ForeColor = System.Drawing.Color.Black
        Me.cbEnd.LeftPadding = 0
        Me.cbEnd.Location = New System.Drawing.Point(230, 64)
        Me.cbEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.cbEnd.Name = "cbEnd"
        Me.cbEnd.ShowDropdownArrow = False
        Me.cbEnd.Size = New System.Drawing.Size(74, 32)
        Me.cbEnd.TabIndex = 6
        Me.cbEnd.TabStop = False
        Me.cbEnd.Text = "Cancel"
        Me.cbEnd.UseCustomColors = False
        Me.cbEnd.UseCustomFont = False
        Me.cbEnd.UseCustomTooltip = True
        Me.cbEnd.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.BackColor = System.Drawing.Color.White
        Me.Panel6.Controls.Add(Me.cbEnd)
        Me.Panel6.Controls.Add(Me.txtPWD)
        Me.Panel6.Controls.Add(Me.Label7)
        Me.Panel6.Controls.Add(Me.cbLogin)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(8, 26)
        Me.Panel6.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(332, 108)
        Me.Panel6.TabIndex = 7
        '
        'frmSecurity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(348, 142)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel6)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSecurity"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EazyFlixPix Login"
        Me.Controls.SetChildIndex(Me.Panel6, 0)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbLogin As MyMediaViewer.EZFP_Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtPWD As System.Windows.Forms.TextBox
    Friend WithEvents cbEnd As MyMediaViewer.EZFP_Button
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
End Class
