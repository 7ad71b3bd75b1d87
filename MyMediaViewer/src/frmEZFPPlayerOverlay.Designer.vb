<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEZFPPlayerOverlay
    Inherits EZFPExtendedForm
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.picVideoPreview = New System.Windows.Forms.PictureBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.picVideoPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'picVideoPreview
        '
        Me.picVideoPreview.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer), CType(CType(27, Byte), Integer))
        Me.picVideoPreview.Location = New System.Drawing.Point(397, 236)
        Me.picVideoPreview.Name = "picVideoPreview"
        Me.picVideoPreview.Size = New System.Drawing.Size(147, 84)
        Me.picVideoPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picVideoPreview.TabIndex = 43
        Me.picVideoPreview.TabStop = False
        Me.picVideoPreview.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'frmEZFPPlayerOverlay
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Black
        Me.ClientSize = New System.Drawing.Size(899, 521)
        Me.Controls.Add(Me.picVideoPreview)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New System.Drawing.Point(-50, -50)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEZFPPlayerOverlay"
        Me.Opacity = 0R
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TransparencyKey = System.Drawing.Color.Black
        CType(Me.picVideoPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

End Sub

    Friend WithEvents picVideoPreview As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
