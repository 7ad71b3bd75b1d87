<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegistration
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegistration))
        Me.txtRegKey1 = New System.Windows.Forms.TextBox()
        Me.txtRegKey2 = New System.Windows.Forms.TextBox()
        Me.txtRegKey3 = New System.Windows.Forms.TextBox()
        Me.txtRegKey4 = New System.Windows.Forms.TextBox()
        Me.txtRegKey5 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblRegMsg = New System.Windows.Forms.Label()
        Me.imgRegistered = New System.Windows.Forms.PictureBox()
        Me.linkLanbeTia = New System.Windows.Forms.LinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblLicense = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cbClose = New EZFP_Button()
        Me.cbPaste = New EZFP_Button()
        Me.cbCopy = New EZFP_Button()
        Me.cbValidateRegKey = New EZFP_Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        CType(Me.imgRegistered, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtRegKey1
        '
        Me.txtRegKey1.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegKey1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegKey1.Location = New System.Drawing.Point(56, 56)
        Me.txtRegKey1.MaxLength = 5
        Me.txtRegKey1.Name = "txtRegKey1"
        Me.txtRegKey1.Size = New System.Drawing.Size(72, 26)
        Me.txtRegKey1.TabIndex = 0
        Me.txtRegKey1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRegKey2
        '
        Me.txtRegKey2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegKey2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegKey2.Location = New System.Drawing.Point(152, 56)
        Me.txtRegKey2.MaxLength = 5
        Me.txtRegKey2.Name = "txtRegKey2"
        Me.txtRegKey2.Size = New System.Drawing.Size(72, 26)
        Me.txtRegKey2.TabIndex = 1
        Me.txtRegKey2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRegKey3
        '
        Me.txtRegKey3.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegKey3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegKey3.Location = New System.Drawing.Point(248, 56)
        Me.txtRegKey3.MaxLength = 5
        Me.txtRegKey3.Name = "txtRegKey3"
        Me.txtRegKey3.Size = New System.Drawing.Size(72, 26)
        Me.txtRegKey3.TabIndex = 2
        Me.txtRegKey3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRegKey4
        '
        Me.txtRegKey4.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegKey4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegKey4.Location = New System.Drawing.Point(344, 56)
        Me.txtRegKey4.MaxLength = 5
        Me.txtRegKey4.Name = "txtRegKey4"
        Me.txtRegKey4.Size = New System.Drawing.Size(72, 26)
        Me.txtRegKey4.TabIndex = 3
        Me.txtRegKey4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtRegKey5
        '
        Me.txtRegKey5.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtRegKey5.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRegKey5.Location = New System.Drawing.Point(440, 56)
        Me.txtRegKey5.MaxLength = 5
        Me.txtRegKey5.Name = "txtRegKey5"
        Me.txtRegKey5.Size = New System.Drawing.Size(72, 26)
        Me.txtRegKey5.TabIndex = 4
        Me.txtRegKey5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(16, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 16)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Registration Key"
        '
        'ToolTip1
        '
        Me.ToolTip1.BackColor = System.Drawing.Color.White
        '
        'lblRegMsg
        '
        Me.lblRegMsg.AutoSize = True
        Me.lblRegMsg.BackColor = System.Drawing.Color.White
        Me.lblRegMsg.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRegMsg.ForeColor = System.Drawing.Color.Black
        Me.lblRegMsg.Location = New System.Drawing.Point(8, 26)
        Me.lblRegMsg.Name = "lblRegMsg"
        Me.lblRegMsg.Size = New System.Drawing.Size(273, 14)
        Me.lblRegMsg.TabIndex = 14
        Me.lblRegMsg.Text = "* requires an Internet connection to validate registration"
        '
        'imgRegistered
        '
        Me.imgRegistered.BackColor = System.Drawing.Color.White
        Me.imgRegistered.Image = My.Resources.Resources.Check_24
        Me.imgRegistered.Location = New System.Drawing.Point(16, 57)
        Me.imgRegistered.Name = "imgRegistered"
        Me.imgRegistered.Size = New System.Drawing.Size(24, 24)
        Me.imgRegistered.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.imgRegistered.TabIndex = 17
        Me.imgRegistered.TabStop = False
        '
        'linkLanbeTia
        '
        Me.linkLanbeTia.AutoSize = True
        Me.linkLanbeTia.BackColor = System.Drawing.Color.White
        Me.linkLanbeTia.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.linkLanbeTia.LinkColor = System.Drawing.SystemColors.Highlight
        Me.linkLanbeTia.Location = New System.Drawing.Point(8, 2)
        Me.linkLanbeTia.Name = "linkLanbeTia"
        Me.linkLanbeTia.Size = New System.Drawing.Size(358, 17)
        Me.linkLanbeTia.TabIndex = 19
        Me.linkLanbeTia.TabStop = True
        Me.linkLanbeTia.Text = "Purchase a registration key at https://www.mediashop.example"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.DimGray
        Me.Label1.Location = New System.Drawing.Point(7, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(292, 33)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "EazyFlixPix Registration"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.lblLicense)
        Me.Panel1.Controls.Add(Me.Panel4)
        Me.Panel1.Controls.Add(Me.cbPaste)
        Me.Panel1.Controls.Add(Me.cbCopy)
        Me.Panel1.Controls.Add(Me.cbValidateRegKey)
        Me.Panel1.Controls.Add(Me.txtRegKey1)
        Me.Panel1.Controls.Add(Me.txtRegKey2)
        Me.Panel1.Controls.Add(Me.txtRegKey3)
        Me.Panel1.Controls.Add(Me.imgRegistered)
        Me.Panel1.Controls.Add(Me.txtRegKey4)
        Me.Panel1.Controls.Add(Me.txtRegKey5)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 51)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(533, 235)
        Me.Panel1.TabIndex = 28
        '
        'lblLicense
        '
        Me.lblLicense.AutoSize = True
        Me.lblLicense.BackColor = System.Drawing.Color.White
        Me.lblLicense.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLicense.ForeColor = System.Drawing.Color.Black
        Me.lblLicense.Location = New System.Drawing.Point(16, 120)
        Me.lblLicense.Name = "lblLicense"
        Me.lblLicense.Size = New System.Drawing.Size(113, 14)
        Me.lblLicense.TabIndex = 67
        Me.lblLicense.Text = "License: Unregistered"
        Me.lblLicense.Visible = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.linkLanbeTia)
        Me.Panel4.Controls.Add(Me.lblRegMsg)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel4.Location = New System.Drawing.Point(0, 189)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(533, 46)
        Me.Panel4.TabIndex = 66
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.cbClose)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel5.Location = New System.Drawing.Point(425, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(0, 9, 7, 9)
        Me.Panel5.Size = New System.Drawing.Size(108, 46)
        Me.Panel5.TabIndex = 0
        '
        'cbClose
        '
        Me.cbClose.AlwaysShowDropdownMenu = False
        Me.cbClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbClose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbClose.Image = My.Resources.Resources.ezfp_command_close
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(61, 9)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.ShowDropdownArrow = False
        Me.cbClose.Size = New System.Drawing.Size(40, 28)
        Me.cbClose.TabIndex = 63
        Me.cbClose.TabStop = False
        Me.cbClose.Tag = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = True
        Me.cbClose.UseVisualStyleBackColor = False
        '
        'cbPaste
        '
        Me.cbPaste.AlwaysShowDropdownMenu = False
        Me.cbPaste.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbPaste.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbPaste.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbPaste.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbPaste.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbPaste.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbPaste.Image = My.Resources.Resources.ezfp_command_paste
        Me.cbPaste.LeftPadding = 0
        Me.cbPaste.Location = New System.Drawing.Point(472, 12)
        Me.cbPaste.Name = "cbPaste"
        Me.cbPaste.ShowDropdownArrow = False
        Me.cbPaste.Size = New System.Drawing.Size(40, 28)
        Me.cbPaste.TabIndex = 65
        Me.cbPaste.TabStop = False
        Me.cbPaste.Tag = "Paste"
        Me.cbPaste.UseCustomColors = False
        Me.cbPaste.UseCustomFont = False
        Me.cbPaste.UseCustomTooltip = True
        Me.cbPaste.UseVisualStyleBackColor = False
        '
        'cbCopy
        '
        Me.cbCopy.AlwaysShowDropdownMenu = False
        Me.cbCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbCopy.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbCopy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbCopy.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbCopy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbCopy.Image = My.Resources.Resources.ezfp_command_copy
        Me.cbCopy.LeftPadding = 0
        Me.cbCopy.Location = New System.Drawing.Point(420, 12)
        Me.cbCopy.Name = "cbCopy"
        Me.cbCopy.ShowDropdownArrow = False
        Me.cbCopy.Size = New System.Drawing.Size(40, 28)
        Me.cbCopy.TabIndex = 64
        Me.cbCopy.TabStop = False
        Me.cbCopy.Tag = "Copy"
        Me.cbCopy.UseCustomColors = False
        Me.cbCopy.UseCustomFont = False
        Me.cbCopy.UseCustomTooltip = True
        Me.cbCopy.UseVisualStyleBackColor = False
        '
        'cbValidateRegKey
        '
        Me.cbValidateRegKey.AlwaysShowDropdownMenu = False
        Me.cbValidateRegKey.BackColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(245, Byte), Integer))
        Me.cbValidateRegKey.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbValidateRegKey.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(220, Byte), Integer))
        Me.cbValidateRegKey.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbValidateRegKey.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.cbValidateRegKey.ForeColor = System.Drawing.Color.FromArgb(CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer), CType(CType(119, Byte), Integer))
        Me.cbValidateRegKey.LeftPadding = 0
        Me.cbValidateRegKey.Location = New System.Drawing.Point(344, 104)
        Me.cbValidateRegKey.Name = "cbValidateRegKey"
        Me.cbValidateRegKey.ShowDropdownArrow = False
        Me.cbValidateRegKey.Size = New System.Drawing.Size(168, 36)
        Me.cbValidateRegKey.TabIndex = 62
        Me.cbValidateRegKey.TabStop = False
        Me.cbValidateRegKey.Text = "Register"
        Me.cbValidateRegKey.UseCustomColors = False
        Me.cbValidateRegKey.UseCustomFont = False
        Me.cbValidateRegKey.UseCustomTooltip = True
        Me.cbValidateRegKey.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(533, 48)
        Me.Panel2.TabIndex = 29
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(8, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(3)
        Me.Panel3.Size = New System.Drawing.Size(539, 289)
        Me.Panel3.TabIndex = 64
        '
        'frmRegistration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(555, 323)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegistration"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Registration"
        Me.Controls.SetChildIndex(Me.Panel3, 0)
        CType(Me.imgRegistered, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtRegKey1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegKey2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegKey3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegKey4 As System.Windows.Forms.TextBox
    Friend WithEvents txtRegKey5 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblRegMsg As System.Windows.Forms.Label
    Friend WithEvents imgRegistered As System.Windows.Forms.PictureBox
    Friend WithEvents linkLanbeTia As System.Windows.Forms.LinkLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cbValidateRegKey As EZFP_Button
    Friend WithEvents cbClose As EZFP_Button
    Friend WithEvents cbCopy As EZFP_Button
    Friend WithEvents cbPaste As EZFP_Button
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents lblLicense As System.Windows.Forms.Label
End Class
