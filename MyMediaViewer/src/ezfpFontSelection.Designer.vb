<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ezfpFontSelection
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
        Me.cmboFontFamily = New System.Windows.Forms.ComboBox()
        Me.lblFontSelection = New System.Windows.Forms.Label()
        Me.cmboFontSize = New System.Windows.Forms.ComboBox()
        Me.cmboFontWeight = New System.Windows.Forms.ComboBox()
        Me.SuspendLayout()
        '
        'cmboFontFamily
        '
        Me.cmboFontFamily.BackColor = System.Drawing.Color.White
        Me.cmboFontFamily.DropDownWidth = 250
        Me.cmboFontFamily.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboFontFamily.ForeColor = System.Drawing.Color.Black
        Me.cmboFontFamily.FormattingEnabled = True
        Me.cmboFontFamily.Location = New System.Drawing.Point(136, 0)
        Me.cmboFontFamily.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboFontFamily.Name = "cmboFontFamily"
        Me.cmboFontFamily.Size = New System.Drawing.Size(134, 23)
        Me.cmboFontFamily.Sorted = True
        Me.cmboFontFamily.TabIndex = 110
        '
        'lblFontSelection
        '
        Me.lblFontSelection.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontSelection.ForeColor = System.Drawing.Color.Black
        Me.lblFontSelection.Location = New System.Drawing.Point(8, 2)
        Me.lblFontSelection.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblFontSelection.Name = "lblFontSelection"
        Me.lblFontSelection.Size = New System.Drawing.Size(124, 19)
        Me.lblFontSelection.TabIndex = 109
        Me.lblFontSelection.Text = "Font Selection Label"
        Me.lblFontSelection.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmboFontSize
        '
        Me.cmboFontSize.BackColor = System.Drawing.Color.White
        Me.cmboFontSize.DropDownWidth = 250
        Me.cmboFontSize.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboFontSize.ForeColor = System.Drawing.Color.Black
        Me.cmboFontSize.FormattingEnabled = True
        Me.cmboFontSize.Location = New System.Drawing.Point(295, 0)
        Me.cmboFontSize.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboFontSize.Name = "cmboFontSize"
        Me.cmboFontSize.Size = New System.Drawing.Size(80, 23)
        Me.cmboFontSize.TabIndex = 111
        '
        'cmboFontWeight
        '
        Me.cmboFontWeight.BackColor = System.Drawing.Color.White
        Me.cmboFontWeight.DropDownWidth = 250
        Me.cmboFontWeight.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmboFontWeight.ForeColor = System.Drawing.Color.Black
        Me.cmboFontWeight.FormattingEnabled = True
        Me.cmboFontWeight.Location = New System.Drawing.Point(400, 0)
        Me.cmboFontWeight.Margin = New System.Windows.Forms.Padding(2)
        Me.cmboFontWeight.Name = "cmboFontWeight"
        Me.cmboFontWeight.Size = New System.Drawing.Size(96, 23)
        Me.cmboFontWeight.Sorted = True
        Me.cmboFontWeight.TabIndex = 112
        '
        'ezfpFontSelection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmboFontWeight)
        Me.Controls.Add(Me.cmboFontSize)
        Me.Controls.Add(Me.cmboFontFamily)
        Me.Controls.Add(Me.lblFontSelection)
        Me.Name = "ezfpFontSelection"
        Me.Size = New System.Drawing.Size(515, 28)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmboFontFamily As System.Windows.Forms.ComboBox
    Friend WithEvents lblFontSelection As System.Windows.Forms.Label
    Friend WithEvents cmboFontSize As System.Windows.Forms.ComboBox
    Friend WithEvents cmboFontWeight As System.Windows.Forms.ComboBox

End Class
