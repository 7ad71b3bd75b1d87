<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNotification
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
        Me.components = New System.ComponentModel.Container()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.picNotification = New System.Windows.Forms.PictureBox()
        Me.pnlFill = New System.Windows.Forms.Panel()
        Me.pnlFillBody = New System.Windows.Forms.Panel()
        Me.lblBody = New System.Windows.Forms.Label()
        Me.pnlFillFooter = New System.Windows.Forms.Panel()
        Me.lblFooter = New System.Windows.Forms.Label()
        Me.pnlFillHeader = New System.Windows.Forms.Panel()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pnlLeft.SuspendLayout()
        CType(Me.picNotification, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFill.SuspendLayout()
        Me.pnlFillBody.SuspendLayout()
        Me.pnlFillFooter.SuspendLayout()
        Me.pnlFillHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlLeft
        '
        Me.pnlLeft.Controls.Add(Me.picNotification)
        Me.pnlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeft.Location = New System.Drawing.Point(1, 1)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Padding = New System.Windows.Forms.Padding(10, 10, 0, 0)
        Me.pnlLeft.Size = New System.Drawing.Size(58, 196)
        Me.pnlLeft.TabIndex = 0
        '
        'picNotification
        '
        Me.picNotification.Dock = System.Windows.Forms.DockStyle.Top
        Me.picNotification.Location = New System.Drawing.Point(10, 10)
        Me.picNotification.Name = "picNotification"
        Me.picNotification.Size = New System.Drawing.Size(48, 48)
        Me.picNotification.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picNotification.TabIndex = 0
        Me.picNotification.TabStop = False
        '
        'pnlFill
        '
        Me.pnlFill.Controls.Add(Me.pnlFillBody)
        Me.pnlFill.Controls.Add(Me.pnlFillFooter)
        Me.pnlFill.Controls.Add(Me.pnlFillHeader)
        Me.pnlFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFill.Location = New System.Drawing.Point(59, 1)
        Me.pnlFill.Name = "pnlFill"
        Me.pnlFill.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.pnlFill.Size = New System.Drawing.Size(350, 196)
        Me.pnlFill.TabIndex = 1
        '
        'pnlFillBody
        '
        Me.pnlFillBody.Controls.Add(Me.lblBody)
        Me.pnlFillBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFillBody.Location = New System.Drawing.Point(10, 40)
        Me.pnlFillBody.Name = "pnlFillBody"
        Me.pnlFillBody.Padding = New System.Windows.Forms.Padding(2, 10, 0, 0)
        Me.pnlFillBody.Size = New System.Drawing.Size(340, 120)
        Me.pnlFillBody.TabIndex = 1
        '
        'lblBody
        '
        Me.lblBody.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblBody.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBody.Location = New System.Drawing.Point(2, 10)
        Me.lblBody.Name = "lblBody"
        Me.lblBody.Size = New System.Drawing.Size(338, 110)
        Me.lblBody.TabIndex = 1
        Me.lblBody.Text = "Body"
        '
        'pnlFillFooter
        '
        Me.pnlFillFooter.Controls.Add(Me.lblFooter)
        Me.pnlFillFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlFillFooter.Location = New System.Drawing.Point(10, 160)
        Me.pnlFillFooter.Name = "pnlFillFooter"
        Me.pnlFillFooter.Padding = New System.Windows.Forms.Padding(2, 0, 0, 0)
        Me.pnlFillFooter.Size = New System.Drawing.Size(340, 36)
        Me.pnlFillFooter.TabIndex = 2
        '
        'lblFooter
        '
        Me.lblFooter.AutoEllipsis = True
        Me.lblFooter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblFooter.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFooter.Location = New System.Drawing.Point(2, 0)
        Me.lblFooter.Name = "lblFooter"
        Me.lblFooter.Size = New System.Drawing.Size(338, 36)
        Me.lblFooter.TabIndex = 1
        Me.lblFooter.Text = "EazyFlixPix"
        Me.lblFooter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlFillHeader
        '
        Me.pnlFillHeader.Controls.Add(Me.lblHeader)
        Me.pnlFillHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFillHeader.Location = New System.Drawing.Point(10, 0)
        Me.pnlFillHeader.Name = "pnlFillHeader"
        Me.pnlFillHeader.Size = New System.Drawing.Size(340, 40)
        Me.pnlFillHeader.TabIndex = 0
        '
        'lblHeader
        '
        Me.lblHeader.AutoEllipsis = True
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(340, 40)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Header"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Timer1
        '
        Me.Timer1.Interval = 20
        '
        'frmNotification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(410, 198)
        Me.Controls.Add(Me.pnlFill)
        Me.Controls.Add(Me.pnlLeft)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNotification"
        Me.Padding = New System.Windows.Forms.Padding(1)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmNotification"
        Me.TopMost = True
        Me.pnlLeft.ResumeLayout(False)
        CType(Me.picNotification, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFill.ResumeLayout(False)
        Me.pnlFillBody.ResumeLayout(False)
        Me.pnlFillFooter.ResumeLayout(False)
        Me.pnlFillHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlFill As System.Windows.Forms.Panel
    Friend WithEvents pnlFillBody As System.Windows.Forms.Panel
    Friend WithEvents pnlFillHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents lblBody As System.Windows.Forms.Label
    Friend WithEvents picNotification As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pnlFillFooter As System.Windows.Forms.Panel
    Friend WithEvents lblFooter As System.Windows.Forms.Label
End Class
