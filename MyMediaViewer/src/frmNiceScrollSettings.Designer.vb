<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNiceScrollSettings
    Inherits EZFPManagedContainer

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.nScrollSpeed = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nMouseScrollSpeed = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.nScrollWidth = New System.Windows.Forms.NumericUpDown()
        Me.chkAutoHideScroll = New System.Windows.Forms.CheckBox()
        Me.cbApply = New MyMediaViewer.EZFP_Button()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        CType(Me.nScrollSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nMouseScrollSpeed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nScrollWidth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'nScrollSpeed
        '
        Me.nScrollSpeed.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nScrollSpeed.Location = New System.Drawing.Point(152, 72)
        Me.nScrollSpeed.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nScrollSpeed.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nScrollSpeed.Name = "nScrollSpeed"
        Me.nScrollSpeed.Size = New System.Drawing.Size(72, 20)
        Me.nScrollSpeed.TabIndex = 63
        Me.nScrollSpeed.Value = New Decimal(New Integer() {80, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(128, 16)
        Me.Label1.TabIndex = 64
        Me.Label1.Text = "Scroll speed:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 114)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(128, 16)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "Mouse scroll speed:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nMouseScrollSpeed
        '
        Me.nMouseScrollSpeed.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nMouseScrollSpeed.Location = New System.Drawing.Point(152, 112)
        Me.nMouseScrollSpeed.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.nMouseScrollSpeed.Minimum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.nMouseScrollSpeed.Name = "nMouseScrollSpeed"
        Me.nMouseScrollSpeed.Size = New System.Drawing.Size(72, 20)
        Me.nMouseScrollSpeed.TabIndex = 65
        Me.nMouseScrollSpeed.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(16, 152)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(128, 16)
        Me.Label3.TabIndex = 68
        Me.Label3.Text = "Scroll width:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'nScrollWidth
        '
        Me.nScrollWidth.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nScrollWidth.Location = New System.Drawing.Point(152, 150)
        Me.nScrollWidth.Minimum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.nScrollWidth.Name = "nScrollWidth"
        Me.nScrollWidth.Size = New System.Drawing.Size(72, 20)
        Me.nScrollWidth.TabIndex = 67
        Me.nScrollWidth.Value = New Decimal(New Integer() {15, 0, 0, 0})
        '
        'chkAutoHideScroll
        '
        Me.chkAutoHideScroll.AutoSize = True
        Me.chkAutoHideScroll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.chkAutoHideScroll.Font = New System.Drawing.Font("Arial", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAutoHideScroll.ForeColor = System.Drawing.Color.Black
        Me.chkAutoHideScroll.Location = New System.Drawing.Point(104, 40)
        Me.chkAutoHideScroll.Margin = New System.Windows.Forms.Padding(2)
        Me.chkAutoHideScroll.Name = "chkAutoHideScroll"
        Me.chkAutoHideScroll.Size = New System.Drawing.Size(121, 18)
        Me.chkAutoHideScroll.TabIndex = 69
        Me.chkAutoHideScroll.Text = "Auto-hide scrollbars"
        Me.chkAutoHideScroll.UseVisualStyleBackColor = True
        '
        'cbApply
        '
        Me.cbApply.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbApply.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbApply.LeftPadding = 0
        Me.cbApply.Location = New System.Drawing.Point(56, 200)
        Me.cbApply.Name = "cbApply"
        Me.cbApply.Size = New System.Drawing.Size(83, 31)
        Me.cbApply.TabIndex = 70
        Me.cbApply.TabStop = False
        Me.cbApply.Text = "Apply"
        Me.cbApply.UseCustomColors = False
        Me.cbApply.UseCustomFont = False
        Me.cbApply.UseCustomTooltip = True
        Me.cbApply.UseVisualStyleBackColor = True
        '
        'cbClose
        '
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(152, 200)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.Size = New System.Drawing.Size(83, 31)
        Me.cbClose.TabIndex = 71
        Me.cbClose.TabStop = False
        Me.cbClose.Text = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = True
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'frmNiceScrollSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(295, 254)
        Me.Controls.Add(Me.cbClose)
        Me.Controls.Add(Me.cbApply)
        Me.Controls.Add(Me.chkAutoHideScroll)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nScrollWidth)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nMouseScrollSpeed)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.nScrollSpeed)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNiceScrollSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Smooth scroll settings"
        Me.Controls.SetChildIndex(Me.nScrollSpeed, 0)
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.nMouseScrollSpeed, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.nScrollWidth, 0)
        Me.Controls.SetChildIndex(Me.Label3, 0)
        Me.Controls.SetChildIndex(Me.chkAutoHideScroll, 0)
        Me.Controls.SetChildIndex(Me.cbApply, 0)
        Me.Controls.SetChildIndex(Me.cbClose, 0)
        CType(Me.nScrollSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nMouseScrollSpeed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nScrollWidth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents nScrollSpeed As NumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents nMouseScrollSpeed As NumericUpDown
    Friend WithEvents Label3 As Label
    Friend WithEvents nScrollWidth As NumericUpDown
    Friend WithEvents chkAutoHideScroll As CheckBox
    Friend WithEvents cbApply As EZFP_Button
    Friend WithEvents cbClose As EZFP_Button
End Class
