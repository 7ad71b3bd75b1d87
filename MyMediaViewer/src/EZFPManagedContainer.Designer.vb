<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZFPManagedContainer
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
        Me.pnlBottomBorder = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlRightBorder = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlLeftBorder = New MyMediaViewer.DoubleBufferedPanel()
        Me.pnlTopBorder = New MyMediaViewer.DoubleBufferedPanel()
        Me.tmrHandleDefaultButtons = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'pnlBottomBorder
        '
        Me.pnlBottomBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlBottomBorder.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlBottomBorder.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomBorder.Location = New System.Drawing.Point(8, 496)
        Me.pnlBottomBorder.Name = "pnlBottomBorder"
        Me.pnlBottomBorder.Size = New System.Drawing.Size(709, 8)
        Me.pnlBottomBorder.TabIndex = 67
        '
        'pnlRightBorder
        '
        Me.pnlRightBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlRightBorder.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlRightBorder.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlRightBorder.Location = New System.Drawing.Point(717, 26)
        Me.pnlRightBorder.Name = "pnlRightBorder"
        Me.pnlRightBorder.Size = New System.Drawing.Size(8, 478)
        Me.pnlRightBorder.TabIndex = 66
        '
        'pnlLeftBorder
        '
        Me.pnlLeftBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlLeftBorder.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlLeftBorder.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLeftBorder.Location = New System.Drawing.Point(0, 26)
        Me.pnlLeftBorder.Name = "pnlLeftBorder"
        Me.pnlLeftBorder.Size = New System.Drawing.Size(8, 478)
        Me.pnlLeftBorder.TabIndex = 65
        '
        'pnlTopBorder
        '
        Me.pnlTopBorder.BackColor = System.Drawing.Color.SkyBlue
        Me.pnlTopBorder.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTopBorder.Location = New System.Drawing.Point(0, 0)
        Me.pnlTopBorder.Name = "pnlTopBorder"
        Me.pnlTopBorder.Size = New System.Drawing.Size(725, 26)
        Me.pnlTopBorder.TabIndex = 64
        '
        'tmrHandleDefaultButtons
        '
        Me.tmrHandleDefaultButtons.Interval = 1500
        '
        'EZFPManagedContainer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(725, 504)
        Me.Controls.Add(Me.pnlBottomBorder)
        Me.Controls.Add(Me.pnlRightBorder)
        Me.Controls.Add(Me.pnlLeftBorder)
        Me.Controls.Add(Me.pnlTopBorder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "EZFPManagedContainer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBottomBorder As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents pnlRightBorder As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents pnlLeftBorder As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents pnlTopBorder As MyMediaViewer.DoubleBufferedPanel

    Friend WithEvents tmrHandleDefaultButtons As System.Windows.Forms.Timer

End Class
