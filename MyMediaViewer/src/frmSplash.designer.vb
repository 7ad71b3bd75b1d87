<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSplash
    Inherits EZFPExtendedForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSplash))
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlTopSplash = New System.Windows.Forms.Panel()
        Me.lblBeta = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.pnlBottomSplash = New System.Windows.Forms.Panel()
        Me.pnlBottomFill = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.pnlSpacer4 = New System.Windows.Forms.Panel()
        Me.lblStatus2 = New System.Windows.Forms.Label()
        Me.pnlSpacer3 = New System.Windows.Forms.Panel()
        Me.pnlBottomRight = New System.Windows.Forms.Panel()
        Me.lblAllRightsReserved = New System.Windows.Forms.Label()
        Me.pnlSpacer2 = New System.Windows.Forms.Panel()
        Me.lblCopyright = New System.Windows.Forms.Label()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.lblLanbeTia = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.picLanbeTia = New System.Windows.Forms.PictureBox()
        Me.pnlTopSplash.SuspendLayout()
        Me.pnlBottomSplash.SuspendLayout()
        Me.pnlBottomFill.SuspendLayout()
        Me.pnlBottomRight.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picLanbeTia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'pnlTopSplash
        '
        Me.pnlTopSplash.BackColor = System.Drawing.Color.Transparent
        Me.pnlTopSplash.BackgroundImage = My.Resources.Resources.EazyFlixPix_Splash
        Me.pnlTopSplash.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.pnlTopSplash.Controls.Add(Me.lblBeta)
        Me.pnlTopSplash.Controls.Add(Me.lblVersion)
        Me.pnlTopSplash.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTopSplash.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopSplash.Name = "pnlTopSplash"
        Me.pnlTopSplash.Size = New System.Drawing.Size(400, 332)
        Me.pnlTopSplash.TabIndex = 7
        '
        'lblBeta
        '
        Me.lblBeta.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.lblBeta.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblBeta.Font = New System.Drawing.Font("Arial", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeta.ForeColor = System.Drawing.Color.Yellow
        Me.lblBeta.Location = New System.Drawing.Point(0, 296)
        Me.lblBeta.Name = "lblBeta"
        Me.lblBeta.Size = New System.Drawing.Size(400, 36)
        Me.lblBeta.TabIndex = 1
        Me.lblBeta.Text = "BETA"
        Me.lblBeta.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBeta.Visible = False
        '
        'lblVersion
        '
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.ForeColor = System.Drawing.Color.Silver
        Me.lblVersion.Location = New System.Drawing.Point(0, 0)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Padding = New System.Windows.Forms.Padding(0, 0, 10, 0)
        Me.lblVersion.Size = New System.Drawing.Size(400, 32)
        Me.lblVersion.TabIndex = 0
        Me.lblVersion.Text = "v 4.4.1"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblVersion.Visible = False
        '
        'pnlBottomSplash
        '
        Me.pnlBottomSplash.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottomSplash.Controls.Add(Me.pnlBottomFill)
        Me.pnlBottomSplash.Controls.Add(Me.pnlBottomRight)
        Me.pnlBottomSplash.Controls.Add(Me.PictureBox2)
        Me.pnlBottomSplash.Controls.Add(Me.PictureBox1)
        Me.pnlBottomSplash.Controls.Add(Me.picLanbeTia)
        Me.pnlBottomSplash.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomSplash.Location = New System.Drawing.Point(0, 332)
        Me.pnlBottomSplash.Margin = New System.Windows.Forms.Padding(2)
        Me.pnlBottomSplash.Name = "pnlBottomSplash"
        Me.pnlBottomSplash.Padding = New System.Windows.Forms.Padding(24, 14, 24, 0)
        Me.pnlBottomSplash.Size = New System.Drawing.Size(400, 88)
        Me.pnlBottomSplash.TabIndex = 6
        '
        'pnlBottomFill
        '
        Me.pnlBottomFill.Controls.Add(Me.lblStatus)
        Me.pnlBottomFill.Controls.Add(Me.pnlSpacer4)
        Me.pnlBottomFill.Controls.Add(Me.lblStatus2)
        Me.pnlBottomFill.Controls.Add(Me.pnlSpacer3)
        Me.pnlBottomFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBottomFill.Location = New System.Drawing.Point(24, 14)
        Me.pnlBottomFill.Name = "pnlBottomFill"
        Me.pnlBottomFill.Size = New System.Drawing.Size(208, 74)
        Me.pnlBottomFill.TabIndex = 9
        '
        'lblStatus
        '
        Me.lblStatus.AutoEllipsis = True
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblStatus.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Silver
        Me.lblStatus.Location = New System.Drawing.Point(0, 43)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(208, 15)
        Me.lblStatus.TabIndex = 4
        Me.lblStatus.Text = "initializing..."
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSpacer4
        '
        Me.pnlSpacer4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpacer4.Location = New System.Drawing.Point(0, 37)
        Me.pnlSpacer4.Name = "pnlSpacer4"
        Me.pnlSpacer4.Size = New System.Drawing.Size(208, 6)
        Me.pnlSpacer4.TabIndex = 9
        '
        'lblStatus2
        '
        Me.lblStatus2.AutoEllipsis = True
        Me.lblStatus2.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus2.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblStatus2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus2.ForeColor = System.Drawing.Color.Silver
        Me.lblStatus2.Location = New System.Drawing.Point(0, 22)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(208, 15)
        Me.lblStatus2.TabIndex = 8
        Me.lblStatus2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlSpacer3
        '
        Me.pnlSpacer3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpacer3.Location = New System.Drawing.Point(0, 0)
        Me.pnlSpacer3.Name = "pnlSpacer3"
        Me.pnlSpacer3.Size = New System.Drawing.Size(208, 22)
        Me.pnlSpacer3.TabIndex = 2
        '
        'pnlBottomRight
        '
        Me.pnlBottomRight.Controls.Add(Me.lblAllRightsReserved)
        Me.pnlBottomRight.Controls.Add(Me.pnlSpacer2)
        Me.pnlBottomRight.Controls.Add(Me.lblCopyright)
        Me.pnlBottomRight.Controls.Add(Me.pnlSpacer1)
        Me.pnlBottomRight.Controls.Add(Me.lblLanbeTia)
        Me.pnlBottomRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlBottomRight.Location = New System.Drawing.Point(232, 14)
        Me.pnlBottomRight.Name = "pnlBottomRight"
        Me.pnlBottomRight.Size = New System.Drawing.Size(144, 74)
        Me.pnlBottomRight.TabIndex = 9
        '
        'lblAllRightsReserved
        '
        Me.lblAllRightsReserved.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblAllRightsReserved.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAllRightsReserved.ForeColor = System.Drawing.Color.Silver
        Me.lblAllRightsReserved.Location = New System.Drawing.Point(0, 43)
        Me.lblAllRightsReserved.Name = "lblAllRightsReserved"
        Me.lblAllRightsReserved.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.lblAllRightsReserved.Size = New System.Drawing.Size(144, 15)
        Me.lblAllRightsReserved.TabIndex = 2
        Me.lblAllRightsReserved.Text = "All rights reserved"
        Me.lblAllRightsReserved.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlSpacer2
        '
        Me.pnlSpacer2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpacer2.Location = New System.Drawing.Point(0, 37)
        Me.pnlSpacer2.Name = "pnlSpacer2"
        Me.pnlSpacer2.Size = New System.Drawing.Size(144, 6)
        Me.pnlSpacer2.TabIndex = 8
        '
        'lblCopyright
        '
        Me.lblCopyright.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCopyright.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCopyright.ForeColor = System.Drawing.Color.Silver
        Me.lblCopyright.Location = New System.Drawing.Point(0, 22)
        Me.lblCopyright.Name = "lblCopyright"
        Me.lblCopyright.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.lblCopyright.Size = New System.Drawing.Size(144, 15)
        Me.lblCopyright.TabIndex = 1
        Me.lblCopyright.Text = "Copyright © 2018"
        Me.lblCopyright.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSpacer1.Location = New System.Drawing.Point(0, 16)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(144, 6)
        Me.pnlSpacer1.TabIndex = 1
        '
        'lblLanbeTia
        '
        Me.lblLanbeTia.BackColor = System.Drawing.Color.Transparent
        Me.lblLanbeTia.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblLanbeTia.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblLanbeTia.ForeColor = System.Drawing.Color.Silver
        Me.lblLanbeTia.Location = New System.Drawing.Point(0, 0)
        Me.lblLanbeTia.Name = "lblLanbeTia"
        Me.lblLanbeTia.Size = New System.Drawing.Size(144, 16)
        Me.lblLanbeTia.TabIndex = 7
        Me.lblLanbeTia.Text = "LANBETIA"
        Me.lblLanbeTia.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(848, 32)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(74, 10)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 6
        Me.PictureBox2.TabStop = False
        Me.PictureBox2.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(784, 54)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(78, 11)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.Visible = False
        '
        'picLanbeTia
        '
        Me.picLanbeTia.BackColor = System.Drawing.Color.Transparent
        Me.picLanbeTia.Image = CType(resources.GetObject("picLanbeTia.Image"), System.Drawing.Image)
        Me.picLanbeTia.Location = New System.Drawing.Point(856, 48)
        Me.picLanbeTia.Name = "picLanbeTia"
        Me.picLanbeTia.Size = New System.Drawing.Size(74, 10)
        Me.picLanbeTia.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picLanbeTia.TabIndex = 2
        Me.picLanbeTia.TabStop = False
        Me.picLanbeTia.Visible = False
        '
        'frmSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(20, Byte), Integer), CType(CType(30, Byte), Integer), CType(CType(42, Byte), Integer))
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.BypassBorderFocus = True
        Me.ClientSize = New System.Drawing.Size(400, 420)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlTopSplash)
        Me.Controls.Add(Me.pnlBottomSplash)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.pnlTopSplash.ResumeLayout(False)
        Me.pnlBottomSplash.ResumeLayout(False)
        Me.pnlBottomSplash.PerformLayout()
        Me.pnlBottomFill.ResumeLayout(False)
        Me.pnlBottomRight.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picLanbeTia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents picLanbeTia As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents pnlBottomSplash As System.Windows.Forms.Panel
    Friend WithEvents pnlTopSplash As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents lblLanbeTia As System.Windows.Forms.Label
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents lblCopyright As System.Windows.Forms.Label
    Friend WithEvents lblAllRightsReserved As System.Windows.Forms.Label
    Friend WithEvents pnlBottomRight As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer2 As System.Windows.Forms.Panel
    Friend WithEvents pnlBottomFill As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer3 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer4 As System.Windows.Forms.Panel
    Friend WithEvents lblBeta As System.Windows.Forms.Label
End Class
