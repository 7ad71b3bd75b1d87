<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EZFPMediaArtPanel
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
        Me.components = New System.ComponentModel.Container()
        Me.tlpMediaArt = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlMediaArtColumn2 = New System.Windows.Forms.Panel()
        Me.pnlDescriptionBack = New MyMediaViewer.DoubleBufferedPanel()
        Me.txtMediaArtDescription = New System.Windows.Forms.TextBox()
        Me.lblMediaArtDescription = New System.Windows.Forms.Label()
        Me.pnlComboBack = New MyMediaViewer.DoubleBufferedPanel()
        Me.cmboMediaArtImageType = New System.Windows.Forms.ComboBox()
        Me.lblMediaArtImageType = New System.Windows.Forms.Label()
        Me.pnlMediaArtColumn1 = New System.Windows.Forms.Panel()
        Me.pbMediaArt = New System.Windows.Forms.PictureBox()
        Me.lblPosition = New System.Windows.Forms.Label()
        Me.pnlMediaArtColumn3 = New System.Windows.Forms.Panel()
        Me.cbRemove = New System.Windows.Forms.PictureBox()
        Me.cbSaveToFile = New MyMediaViewer.EZFP_Button()
        Me.cbSetAsThumbnail = New MyMediaViewer.EZFP_Button()
        Me.cbMoveDown = New MyMediaViewer.EZFP_Button()
        Me.cbMoveUp = New MyMediaViewer.EZFP_Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tlpMediaArt.SuspendLayout()
        Me.pnlMediaArtColumn2.SuspendLayout()
        Me.pnlDescriptionBack.SuspendLayout()
        Me.pnlComboBack.SuspendLayout()
        Me.pnlMediaArtColumn1.SuspendLayout()
        CType(Me.pbMediaArt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMediaArtColumn3.SuspendLayout()
        CType(Me.cbRemove, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMediaArt
        '
        Me.tlpMediaArt.ColumnCount = 3
        Me.tlpMediaArt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 143.0!))
        Me.tlpMediaArt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMediaArt.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 140.0!))
        Me.tlpMediaArt.Controls.Add(Me.pnlMediaArtColumn2, 1, 0)
        Me.tlpMediaArt.Controls.Add(Me.pnlMediaArtColumn1, 0, 0)
        Me.tlpMediaArt.Controls.Add(Me.pnlMediaArtColumn3, 2, 0)
        Me.tlpMediaArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpMediaArt.Location = New System.Drawing.Point(0, 0)
        Me.tlpMediaArt.Name = "tlpMediaArt"
        Me.tlpMediaArt.Padding = New System.Windows.Forms.Padding(5)
        Me.tlpMediaArt.RowCount = 1
        Me.tlpMediaArt.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpMediaArt.Size = New System.Drawing.Size(765, 150)
        Me.tlpMediaArt.TabIndex = 2
        '
        'pnlMediaArtColumn2
        '
        Me.pnlMediaArtColumn2.Controls.Add(Me.pnlDescriptionBack)
        Me.pnlMediaArtColumn2.Controls.Add(Me.lblMediaArtDescription)
        Me.pnlMediaArtColumn2.Controls.Add(Me.pnlComboBack)
        Me.pnlMediaArtColumn2.Controls.Add(Me.lblMediaArtImageType)
        Me.pnlMediaArtColumn2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMediaArtColumn2.Location = New System.Drawing.Point(151, 8)
        Me.pnlMediaArtColumn2.Name = "pnlMediaArtColumn2"
        Me.pnlMediaArtColumn2.Size = New System.Drawing.Size(466, 134)
        Me.pnlMediaArtColumn2.TabIndex = 79
        '
        'pnlDescriptionBack
        '
        Me.pnlDescriptionBack.BackColor = System.Drawing.Color.White
        Me.pnlDescriptionBack.Controls.Add(Me.txtMediaArtDescription)
        Me.pnlDescriptionBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDescriptionBack.Location = New System.Drawing.Point(0, 66)
        Me.pnlDescriptionBack.Name = "pnlDescriptionBack"
        Me.pnlDescriptionBack.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlDescriptionBack.Size = New System.Drawing.Size(466, 68)
        Me.pnlDescriptionBack.TabIndex = 84
        '
        'txtMediaArtDescription
        '
        Me.txtMediaArtDescription.BackColor = System.Drawing.Color.White
        Me.txtMediaArtDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMediaArtDescription.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtMediaArtDescription.ForeColor = System.Drawing.Color.Black
        Me.txtMediaArtDescription.Location = New System.Drawing.Point(1, 1)
        Me.txtMediaArtDescription.MaxLength = 255
        Me.txtMediaArtDescription.Multiline = True
        Me.txtMediaArtDescription.Name = "txtMediaArtDescription"
        Me.txtMediaArtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtMediaArtDescription.Size = New System.Drawing.Size(464, 66)
        Me.txtMediaArtDescription.TabIndex = 81
        Me.txtMediaArtDescription.TabStop = False
        '
        'lblMediaArtDescription
        '
        Me.lblMediaArtDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMediaArtDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMediaArtDescription.Location = New System.Drawing.Point(0, 44)
        Me.lblMediaArtDescription.Name = "lblMediaArtDescription"
        Me.lblMediaArtDescription.Size = New System.Drawing.Size(466, 22)
        Me.lblMediaArtDescription.TabIndex = 80
        Me.lblMediaArtDescription.Text = "Description"
        Me.lblMediaArtDescription.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlComboBack
        '
        Me.pnlComboBack.Controls.Add(Me.cmboMediaArtImageType)
        Me.pnlComboBack.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlComboBack.Location = New System.Drawing.Point(0, 22)
        Me.pnlComboBack.Name = "pnlComboBack"
        Me.pnlComboBack.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlComboBack.Size = New System.Drawing.Size(466, 22)
        Me.pnlComboBack.TabIndex = 85
        '
        'cmboMediaArtImageType
        '
        Me.cmboMediaArtImageType.BackColor = System.Drawing.Color.White
        Me.cmboMediaArtImageType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmboMediaArtImageType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmboMediaArtImageType.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cmboMediaArtImageType.ForeColor = System.Drawing.Color.Black
        Me.cmboMediaArtImageType.FormattingEnabled = True
        Me.cmboMediaArtImageType.Items.AddRange(New Object() {"Not specified", "Cover (front)", "Cover (back)", "Poster", "Actor", "Actress", "Screenshot", "Tag", "Other"})
        Me.cmboMediaArtImageType.Location = New System.Drawing.Point(1, 1)
        Me.cmboMediaArtImageType.Name = "cmboMediaArtImageType"
        Me.cmboMediaArtImageType.Size = New System.Drawing.Size(464, 21)
        Me.cmboMediaArtImageType.TabIndex = 79
        Me.cmboMediaArtImageType.TabStop = False
        '
        'lblMediaArtImageType
        '
        Me.lblMediaArtImageType.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblMediaArtImageType.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMediaArtImageType.Location = New System.Drawing.Point(0, 0)
        Me.lblMediaArtImageType.Name = "lblMediaArtImageType"
        Me.lblMediaArtImageType.Size = New System.Drawing.Size(466, 22)
        Me.lblMediaArtImageType.TabIndex = 78
        Me.lblMediaArtImageType.Text = "Image type"
        Me.lblMediaArtImageType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMediaArtColumn1
        '
        Me.pnlMediaArtColumn1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMediaArtColumn1.Controls.Add(Me.pbMediaArt)
        Me.pnlMediaArtColumn1.Controls.Add(Me.lblPosition)
        Me.pnlMediaArtColumn1.Location = New System.Drawing.Point(8, 8)
        Me.pnlMediaArtColumn1.Name = "pnlMediaArtColumn1"
        Me.pnlMediaArtColumn1.Size = New System.Drawing.Size(137, 134)
        Me.pnlMediaArtColumn1.TabIndex = 80
        '
        'pbMediaArt
        '
        Me.pbMediaArt.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbMediaArt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbMediaArt.Location = New System.Drawing.Point(0, 16)
        Me.pbMediaArt.Name = "pbMediaArt"
        Me.pbMediaArt.Size = New System.Drawing.Size(137, 118)
        Me.pbMediaArt.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbMediaArt.TabIndex = 0
        Me.pbMediaArt.TabStop = False
        '
        'lblPosition
        '
        Me.lblPosition.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPosition.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosition.Location = New System.Drawing.Point(0, 0)
        Me.lblPosition.Name = "lblPosition"
        Me.lblPosition.Size = New System.Drawing.Size(137, 16)
        Me.lblPosition.TabIndex = 5
        Me.lblPosition.Text = "1"
        '
        'pnlMediaArtColumn3
        '
        Me.pnlMediaArtColumn3.Controls.Add(Me.cbRemove)
        Me.pnlMediaArtColumn3.Controls.Add(Me.cbSaveToFile)
        Me.pnlMediaArtColumn3.Controls.Add(Me.cbSetAsThumbnail)
        Me.pnlMediaArtColumn3.Controls.Add(Me.cbMoveDown)
        Me.pnlMediaArtColumn3.Controls.Add(Me.cbMoveUp)
        Me.pnlMediaArtColumn3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMediaArtColumn3.Location = New System.Drawing.Point(623, 8)
        Me.pnlMediaArtColumn3.Name = "pnlMediaArtColumn3"
        Me.pnlMediaArtColumn3.Size = New System.Drawing.Size(134, 134)
        Me.pnlMediaArtColumn3.TabIndex = 81
        Me.pnlMediaArtColumn3.Visible = False
        '
        'cbRemove
        '
        Me.cbRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbRemove.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbRemove.Image = My.Resources.Resources.ezfp_command_close
        Me.cbRemove.Location = New System.Drawing.Point(119, 0)
        Me.cbRemove.Name = "cbRemove"
        Me.cbRemove.Size = New System.Drawing.Size(12, 12)
        Me.cbRemove.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.cbRemove.TabIndex = 4
        Me.cbRemove.TabStop = False
        '
        'cbSaveToFile
        '
        Me.cbSaveToFile.AlwaysShowDropdownMenu = False
        Me.cbSaveToFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSaveToFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSaveToFile.Image = My.Resources.Resources.ezfp_command_savepreset
        Me.cbSaveToFile.LeftPadding = 0
        Me.cbSaveToFile.Location = New System.Drawing.Point(8, 72)
        Me.cbSaveToFile.Name = "cbSaveToFile"
        Me.cbSaveToFile.ShowDropdownArrow = False
        Me.cbSaveToFile.Size = New System.Drawing.Size(32, 24)
        Me.cbSaveToFile.TabIndex = 3
        Me.cbSaveToFile.TabStop = False
        Me.cbSaveToFile.Tag = "Save image to file"
        Me.cbSaveToFile.UseCustomColors = False
        Me.cbSaveToFile.UseCustomFont = False
        Me.cbSaveToFile.UseCustomTooltip = True
        Me.cbSaveToFile.UseVisualStyleBackColor = True
        '
        'cbSetAsThumbnail
        '
        Me.cbSetAsThumbnail.AlwaysShowDropdownMenu = False
        Me.cbSetAsThumbnail.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSetAsThumbnail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSetAsThumbnail.Image = My.Resources.Resources.ezfp_command_thumbnail
        Me.cbSetAsThumbnail.LeftPadding = 0
        Me.cbSetAsThumbnail.Location = New System.Drawing.Point(8, 40)
        Me.cbSetAsThumbnail.Name = "cbSetAsThumbnail"
        Me.cbSetAsThumbnail.ShowDropdownArrow = False
        Me.cbSetAsThumbnail.Size = New System.Drawing.Size(32, 24)
        Me.cbSetAsThumbnail.TabIndex = 2
        Me.cbSetAsThumbnail.TabStop = False
        Me.cbSetAsThumbnail.Tag = "Set as thumbnail"
        Me.cbSetAsThumbnail.UseCustomColors = False
        Me.cbSetAsThumbnail.UseCustomFont = False
        Me.cbSetAsThumbnail.UseCustomTooltip = True
        Me.cbSetAsThumbnail.UseVisualStyleBackColor = True
        '
        'cbMoveDown
        '
        Me.cbMoveDown.AlwaysShowDropdownMenu = False
        Me.cbMoveDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMoveDown.Image = My.Resources.Resources.ezfp_command_movedown
        Me.cbMoveDown.LeftPadding = 0
        Me.cbMoveDown.Location = New System.Drawing.Point(48, 0)
        Me.cbMoveDown.Name = "cbMoveDown"
        Me.cbMoveDown.ShowDropdownArrow = False
        Me.cbMoveDown.Size = New System.Drawing.Size(32, 24)
        Me.cbMoveDown.TabIndex = 1
        Me.cbMoveDown.TabStop = False
        Me.cbMoveDown.Tag = "Move down"
        Me.cbMoveDown.UseCustomColors = False
        Me.cbMoveDown.UseCustomFont = False
        Me.cbMoveDown.UseCustomTooltip = True
        Me.cbMoveDown.UseVisualStyleBackColor = True
        '
        'cbMoveUp
        '
        Me.cbMoveUp.AlwaysShowDropdownMenu = False
        Me.cbMoveUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbMoveUp.Image = My.Resources.Resources.ezfp_command_moveup
        Me.cbMoveUp.LeftPadding = 0
        Me.cbMoveUp.Location = New System.Drawing.Point(8, 0)
        Me.cbMoveUp.Name = "cbMoveUp"
        Me.cbMoveUp.ShowDropdownArrow = False
        Me.cbMoveUp.Size = New System.Drawing.Size(32, 24)
        Me.cbMoveUp.TabIndex = 0
        Me.cbMoveUp.TabStop = False
        Me.cbMoveUp.Tag = "Move up"
        Me.cbMoveUp.UseCustomColors = False
        Me.cbMoveUp.UseCustomFont = False
        Me.cbMoveUp.UseCustomTooltip = True
        Me.cbMoveUp.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 50
        '
        'EZFPMediaArtPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.tlpMediaArt)
        Me.Name = "EZFPMediaArtPanel"
        Me.Size = New System.Drawing.Size(765, 150)
        Me.tlpMediaArt.ResumeLayout(False)
        Me.pnlMediaArtColumn2.ResumeLayout(False)
        Me.pnlDescriptionBack.ResumeLayout(False)
        Me.pnlDescriptionBack.PerformLayout()
        Me.pnlComboBack.ResumeLayout(False)
        Me.pnlMediaArtColumn1.ResumeLayout(False)
        CType(Me.pbMediaArt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMediaArtColumn3.ResumeLayout(False)
        CType(Me.cbRemove, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpMediaArt As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents pnlMediaArtColumn2 As System.Windows.Forms.Panel
    Friend WithEvents txtMediaArtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblMediaArtDescription As System.Windows.Forms.Label
    Friend WithEvents cmboMediaArtImageType As System.Windows.Forms.ComboBox
    Friend WithEvents lblMediaArtImageType As System.Windows.Forms.Label
    Friend WithEvents pnlMediaArtColumn1 As System.Windows.Forms.Panel
    Friend WithEvents pbMediaArt As System.Windows.Forms.PictureBox
    Friend WithEvents pnlDescriptionBack As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents pnlComboBack As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents pnlMediaArtColumn3 As System.Windows.Forms.Panel
    Friend WithEvents cbMoveUp As MyMediaViewer.EZFP_Button
    Friend WithEvents cbMoveDown As MyMediaViewer.EZFP_Button
    Friend WithEvents cbSetAsThumbnail As MyMediaViewer.EZFP_Button
    Friend WithEvents cbSaveToFile As MyMediaViewer.EZFP_Button
    Friend WithEvents cbRemove As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblPosition As System.Windows.Forms.Label

End Class
