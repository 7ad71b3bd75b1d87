<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrial
    Inherits MyMediaViewer.EZFPExtendedForm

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
        Me.lblWelcome = New System.Windows.Forms.Label()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.cbClose = New System.Windows.Forms.Button()
        Me.lblTrialMsg1 = New System.Windows.Forms.Label()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.pnlLeftTop = New System.Windows.Forms.Panel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.lblTrialMsg3 = New System.Windows.Forms.Label()
        Me.lblTrialMsg2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlBottom.SuspendLayout()
        Me.pnlTop.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.pnlLeftTop.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFill.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblWelcome
        '
        Me.lblWelcome.AutoEllipsis = True
        Me.lblWelcome.BackColor = System.Drawing.Color.Transparent
        Me.lblWelcome.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblWelcome.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWelcome.ForeColor = System.Drawing.Color.White
        Me.lblWelcome.Location = New System.Drawing.Point(0, 15)
        Me.lblWelcome.Name = "lblWelcome"
        Me.lblWelcome.Size = New System.Drawing.Size(452, 64)
        Me.lblWelcome.TabIndex = 5
        Me.lblWelcome.Text = "Welcome to RenreTec, the premier application for organizing your entire media " &
    "collection"
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.pnlBottom.Controls.Add(Me.cbClose)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 371)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Padding = New System.Windows.Forms.Padding(0, 10, 20, 10)
        Me.pnlBottom.Size = New System.Drawing.Size(585, 60)
        Me.pnlBottom.TabIndex = 65
        '
        'cbClose
        '
        Me.cbClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.cbClose.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cbClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClose.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(84, Byte), Integer))
        Me.cbClose.FlatAppearance.MouseDownBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(44, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(77, Byte), Integer))
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbClose.ForeColor = System.Drawing.Color.White
        Me.cbClose.Location = New System.Drawing.Point(460, 10)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.Size = New System.Drawing.Size(105, 40)
        Me.cbClose.TabIndex = 95
        Me.cbClose.Text = "Ok"
        Me.cbClose.UseVisualStyleBackColor = False
        '
        'lblTrialMsg1
        '
        Me.lblTrialMsg1.AutoEllipsis = True
        Me.lblTrialMsg1.BackColor = System.Drawing.Color.Transparent
        Me.lblTrialMsg1.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTrialMsg1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrialMsg1.ForeColor = System.Drawing.Color.White
        Me.lblTrialMsg1.Location = New System.Drawing.Point(25, 15)
        Me.lblTrialMsg1.Name = "lblTrialMsg1"
        Me.lblTrialMsg1.Size = New System.Drawing.Size(540, 57)
        Me.lblTrialMsg1.TabIndex = 66
        Me.lblTrialMsg1.Text = "RenreTec allows you to organize your videos and pictures using its powerful ta" &
    "gging and search functionality with a sleek intuitive interface."
        '
        'pnlTop
        '
        Me.pnlTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.pnlTop.Controls.Add(Me.Panel3)
        Me.pnlTop.Controls.Add(Me.pnlLeftTop)
        Me.pnlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Padding = New System.Windows.Forms.Padding(25, 15, 20, 10)
        Me.pnlTop.Size = New System.Drawing.Size(585, 104)
        Me.pnlTop.TabIndex = 67
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.lblWelcome)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(113, 15)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(0, 15, 0, 0)
        Me.Panel3.Size = New System.Drawing.Size(452, 79)
        Me.Panel3.TabIndex = 6
        '
        'pnlLeftTop
        '
        Me.pnlLeftTop.Controls.Add(Me.picLogo)
        Me.pnlLeftTop.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftTop.Location = New System.Drawing.Point(25, 15)
        Me.pnlLeftTop.Name = "pnlLeftTop"
        Me.pnlLeftTop.Padding = New System.Windows.Forms.Padding(5, 5, 19, 10)
        Me.pnlLeftTop.Size = New System.Drawing.Size(88, 79)
        Me.pnlLeftTop.TabIndex = 0
        '
        'picLogo
        '
        Me.picLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.picLogo.Image = My.Resources.Resources.ezfplogo_white_64
        Me.picLogo.Location = New System.Drawing.Point(5, 5)
        Me.picLogo.Name = "picLogo"
        Me.picLogo.Size = New System.Drawing.Size(64, 64)
        Me.picLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLogo.TabIndex = 0
        Me.picLogo.TabStop = False
        '
        'pnlFill
        '
        Me.pnlFill.BackColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(66, Byte), Integer))
        Me.pnlFill.Controls.Add(Me.lblTrialMsg3)
        Me.pnlFill.Controls.Add(Me.lblTrialMsg2)
        Me.pnlFill.Controls.Add(Me.lblTrialMsg1)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(0, 104)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(25, 15, 20, 10)
        Me.pnlFill.Size = New System.Drawing.Size(585, 267)
        Me.pnlFill.TabIndex = 68
        '
        'lblTrialMsg3
        '
        Me.lblTrialMsg3.AutoEllipsis = True
        Me.lblTrialMsg3.BackColor = System.Drawing.Color.Transparent
        Me.lblTrialMsg3.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTrialMsg3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrialMsg3.ForeColor = System.Drawing.Color.White
        Me.lblTrialMsg3.Location = New System.Drawing.Point(25, 146)
        Me.lblTrialMsg3.Name = "lblTrialMsg3"
        Me.lblTrialMsg3.Size = New System.Drawing.Size(540, 45)
        Me.lblTrialMsg3.TabIndex = 68
        Me.lblTrialMsg3.Text = "Get started adding your media now!"
        '
        'lblTrialMsg2
        '
        Me.lblTrialMsg2.AutoEllipsis = True
        Me.lblTrialMsg2.BackColor = System.Drawing.Color.Transparent
        Me.lblTrialMsg2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTrialMsg2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrialMsg2.ForeColor = System.Drawing.Color.White
        Me.lblTrialMsg2.Location = New System.Drawing.Point(25, 72)
        Me.lblTrialMsg2.Name = "lblTrialMsg2"
        Me.lblTrialMsg2.Size = New System.Drawing.Size(540, 74)
        Me.lblTrialMsg2.TabIndex = 67
        Me.lblTrialMsg2.Text = "It also features a fully integrated media player and an enhanced image viewer. An" &
    "d it's completely customizable so you can view your library however you choose."
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pnlFill)
        Me.Panel2.Controls.Add(Me.pnlTop)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(585, 371)
        Me.Panel2.TabIndex = 69
        '
        'frmTrial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(585, 431)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.pnlBottom)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTrial"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlTop.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.pnlLeftTop.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFill.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblWelcome As System.Windows.Forms.Label
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents lblTrialMsg1 As System.Windows.Forms.Label
    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents lblTrialMsg2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlLeftTop As System.Windows.Forms.Panel
    Friend WithEvents picLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents lblTrialMsg3 As System.Windows.Forms.Label
    Friend WithEvents cbClose As System.Windows.Forms.Button
End Class
