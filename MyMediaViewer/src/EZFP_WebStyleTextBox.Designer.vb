<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZFP_WebStyleTextBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.pnlTextInner = New System.Windows.Forms.Panel()
        Me.txtWebTextbox = New MyMediaViewer.EZFP_TextBox()
        Me.pnlTextOuter = New System.Windows.Forms.Panel()
        Me.pnlTextInner.SuspendLayout()
        Me.pnlTextOuter.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTextInner
        '
        Me.pnlTextInner.BackColor = System.Drawing.Color.White
        Me.pnlTextInner.Controls.Add(Me.txtWebTextbox)
        Me.pnlTextInner.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTextInner.Location = New System.Drawing.Point(1, 1)
        Me.pnlTextInner.Name = "pnlTextInner"
        Me.pnlTextInner.Padding = New System.Windows.Forms.Padding(5, 6, 5, 6)
        Me.pnlTextInner.Size = New System.Drawing.Size(573, 66)
        Me.pnlTextInner.TabIndex = 0
        '
        'txtWebTextbox
        '
        Me.txtWebTextbox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtWebTextbox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtWebTextbox.ForeColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.txtWebTextbox.HelperText = "type here"
        Me.txtWebTextbox.Location = New System.Drawing.Point(5, 6)
        Me.txtWebTextbox.Name = "txtWebTextbox"
        Me.txtWebTextbox.SelectAllFocus = False
        Me.txtWebTextbox.Size = New System.Drawing.Size(563, 19)
        Me.txtWebTextbox.TabIndex = 0
        Me.txtWebTextbox.UseHelperText = True
        '
        'pnlTextOuter
        '
        Me.pnlTextOuter.BackColor = System.Drawing.Color.LightGray
        Me.pnlTextOuter.Controls.Add(Me.pnlTextInner)
        Me.pnlTextOuter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTextOuter.Location = New System.Drawing.Point(0, 0)
        Me.pnlTextOuter.Name = "pnlTextOuter"
        Me.pnlTextOuter.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlTextOuter.Size = New System.Drawing.Size(575, 68)
        Me.pnlTextOuter.TabIndex = 1
        '
        'EZFP_WebStyleTextBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 18.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlTextOuter)
        Me.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "EZFP_WebStyleTextBox"
        Me.Size = New System.Drawing.Size(575, 68)
        Me.pnlTextInner.ResumeLayout(False)
        Me.pnlTextInner.PerformLayout()
        Me.pnlTextOuter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlTextInner As System.Windows.Forms.Panel
    Friend WithEvents txtWebTextbox As EZFP_TextBox
    Friend WithEvents pnlTextOuter As System.Windows.Forms.Panel

End Class
