<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWebSelector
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
        Me.pnlBack = New MyMediaViewer.DoubleBufferedPanel()
        Me.lstvBrowsers = New System.Windows.Forms.ListView()
        Me.colForm = New System.Windows.Forms.ColumnHeader()
        Me.colBrowser = New System.Windows.Forms.ColumnHeader()
        Me.colPage = New System.Windows.Forms.ColumnHeader()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.pnlBottomControls = New System.Windows.Forms.Panel()
        Me.cbSaveToFile = New MyMediaViewer.EZFP_Button()
        Me.pnlSpacer1 = New System.Windows.Forms.Panel()
        Me.cbClose = New MyMediaViewer.EZFP_Button()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.pnlBack.SuspendLayout()
        Me.pnlBottomControls.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBack
        '
        Me.pnlBack.BackColor = System.Drawing.Color.White
        Me.pnlBack.Controls.Add(Me.lstvBrowsers)
        Me.pnlBack.Controls.Add(Me.lblDescription)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Location = New System.Drawing.Point(8, 26)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Padding = New System.Windows.Forms.Padding(10)
        Me.pnlBack.Size = New System.Drawing.Size(644, 298)
        Me.pnlBack.TabIndex = 0
        '
        'lstvBrowsers
        '
        Me.lstvBrowsers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colForm, Me.colBrowser, Me.colPage})
        Me.lstvBrowsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstvBrowsers.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstvBrowsers.FullRowSelect = True
        Me.lstvBrowsers.HideSelection = False
        Me.lstvBrowsers.Location = New System.Drawing.Point(10, 40)
        Me.lstvBrowsers.MultiSelect = False
        Me.lstvBrowsers.Name = "lstvBrowsers"
        Me.lstvBrowsers.Size = New System.Drawing.Size(624, 248)
        Me.lstvBrowsers.TabIndex = 1
        Me.lstvBrowsers.UseCompatibleStateImageBehavior = False
        Me.lstvBrowsers.View = System.Windows.Forms.View.Details
        '
        'colForm
        '
        Me.colForm.Text = "Window"
        Me.colForm.Width = 130
        '
        'colBrowser
        '
        Me.colBrowser.Text = "Browser"
        Me.colBrowser.Width = 140
        '
        'colPage
        '
        Me.colPage.Text = "Page"
        Me.colPage.Width = 340
        '
        'lblDescription
        '
        Me.lblDescription.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(10, 10)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(624, 30)
        Me.lblDescription.TabIndex = 0
        Me.lblDescription.Text = "Select a web page of the program and save its current content to a file."
        '
        'pnlBottomControls
        '
        Me.pnlBottomControls.BackColor = System.Drawing.Color.White
        Me.pnlBottomControls.Controls.Add(Me.cbSaveToFile)
        Me.pnlBottomControls.Controls.Add(Me.pnlSpacer1)
        Me.pnlBottomControls.Controls.Add(Me.cbClose)
        Me.pnlBottomControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottomControls.Location = New System.Drawing.Point(8, 324)
        Me.pnlBottomControls.Name = "pnlBottomControls"
        Me.pnlBottomControls.Padding = New System.Windows.Forms.Padding(10, 8, 10, 8)
        Me.pnlBottomControls.Size = New System.Drawing.Size(644, 44)
        Me.pnlBottomControls.TabIndex = 1
        '
        'cbSaveToFile
        '
        Me.cbSaveToFile.AlwaysShowDropdownMenu = False
        Me.cbSaveToFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbSaveToFile.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbSaveToFile.Enabled = False
        Me.cbSaveToFile.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbSaveToFile.LeftPadding = 0
        Me.cbSaveToFile.Location = New System.Drawing.Point(434, 8)
        Me.cbSaveToFile.Name = "cbSaveToFile"
        Me.cbSaveToFile.ShowDropdownArrow = False
        Me.cbSaveToFile.Size = New System.Drawing.Size(110, 28)
        Me.cbSaveToFile.TabIndex = 0
        Me.cbSaveToFile.Text = "Save to file..."
        Me.cbSaveToFile.UseCustomColors = False
        Me.cbSaveToFile.UseCustomFont = False
        Me.cbSaveToFile.UseCustomTooltip = False
        Me.cbSaveToFile.UseVisualStyleBackColor = True
        '
        'pnlSpacer1
        '
        Me.pnlSpacer1.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlSpacer1.Location = New System.Drawing.Point(544, 8)
        Me.pnlSpacer1.Name = "pnlSpacer1"
        Me.pnlSpacer1.Size = New System.Drawing.Size(10, 28)
        Me.pnlSpacer1.TabIndex = 1
        '
        'cbClose
        '
        Me.cbClose.AlwaysShowDropdownMenu = False
        Me.cbClose.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cbClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cbClose.Dock = System.Windows.Forms.DockStyle.Right
        Me.cbClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.cbClose.LeftPadding = 0
        Me.cbClose.Location = New System.Drawing.Point(554, 8)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.ShowDropdownArrow = False
        Me.cbClose.Size = New System.Drawing.Size(80, 28)
        Me.cbClose.TabIndex = 2
        Me.cbClose.Text = "Close"
        Me.cbClose.UseCustomColors = False
        Me.cbClose.UseCustomFont = False
        Me.cbClose.UseCustomTooltip = False
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "htm"
        Me.SaveFileDialog1.Filter = "Web page|*.htm;*.html|All files|*.*"
        Me.SaveFileDialog1.Title = "Save web page"
        '
        'frmWebSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.cbClose
        Me.ClientSize = New System.Drawing.Size(660, 376)
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.pnlBottomControls)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWebSelector"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Export web page"
        Me.Controls.SetChildIndex(Me.pnlBottomControls, 0)
        Me.Controls.SetChildIndex(Me.pnlBack, 0)
        Me.pnlBack.ResumeLayout(False)
        Me.pnlBottomControls.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBack As MyMediaViewer.DoubleBufferedPanel
    Friend WithEvents lstvBrowsers As System.Windows.Forms.ListView
    Friend WithEvents colForm As System.Windows.Forms.ColumnHeader
    Friend WithEvents colBrowser As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPage As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlBottomControls As System.Windows.Forms.Panel
    Friend WithEvents cbSaveToFile As MyMediaViewer.EZFP_Button
    Friend WithEvents pnlSpacer1 As System.Windows.Forms.Panel
    Friend WithEvents cbClose As MyMediaViewer.EZFP_Button
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
End Class
