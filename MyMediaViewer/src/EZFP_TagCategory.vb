' Builds a bordered panel, docked left, with a heading and an add button at the top, a filter text
' box beneath, and a single-column list of values filling the rest. The constructor creates every
' child control and lays it out in code, and the add button's Click is wired through Handles.
' Clicking the add button only shows the panel's Name in a message box.
Partial Public Class EZFP_TagCategory
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Creates all child controls first, then sets their properties while layout is suspended, so
    ''' docking is worked out once when layout resumes.
    ''' </summary>
    Public Sub New()
        Me.lstTagValues = New System.Windows.Forms.ListView
        Me.TagValueHeader = New System.Windows.Forms.ColumnHeader
        Me.txtTagCategoryFilter = New System.Windows.Forms.TextBox
        Me.pnlTagCategoryHeader = New System.Windows.Forms.Panel
        Me.btnAddTagValue = New System.Windows.Forms.Button
        Me.lblTagCategoryHeader = New System.Windows.Forms.Label
        Me.SuspendLayout()
        Me.pnlTagCategoryHeader.SuspendLayout()
        ' The two SuspendLayout calls on the panel are matched by the two ResumeLayout calls at
        ' the end, so layout stays deferred until both are undone.
        Me.SuspendLayout()
        '
        'EZFPTagPanel
        '
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        ' Docking is applied from the last-added control back to the first, so this order puts the
        ' header on top, the filter under it, and lets the list fill what remains; reordering
        ' these calls changes the stacking.
        Me.Controls.Add(Me.lstTagValues)
        Me.Controls.Add(Me.txtTagCategoryFilter)
        Me.Controls.Add(Me.pnlTagCategoryHeader)
        Me.Dock = System.Windows.Forms.DockStyle.Left
        Me.Location = New System.Drawing.Point(0, 0)
        Me.Name = "EZFPTagPanel"
        Me.Size = New System.Drawing.Size(312, 602)
        Me.TabIndex = 0
        '
        'lstTagValues
        '
        Me.lstTagValues.Activation = System.Windows.Forms.ItemActivation.OneClick
        Me.lstTagValues.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.TagValueHeader})
        Me.lstTagValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTagValues.FullRowSelect = True
        Me.lstTagValues.HideSelection = False
        Me.lstTagValues.HotTracking = True
        ' With hover selection and one-click activation, pointing at a row selects it; MultiSelect
        ' off allows one selection, and HideSelection off keeps it highlighted when focus leaves.
        Me.lstTagValues.HoverSelection = True
        Me.lstTagValues.Location = New System.Drawing.Point(0, 52)
        Me.lstTagValues.MultiSelect = False
        Me.lstTagValues.Name = "lstTagValues"
        Me.lstTagValues.Size = New System.Drawing.Size(310, 548)
        Me.lstTagValues.TabIndex = 2
        Me.lstTagValues.UseCompatibleStateImageBehavior = False
        Me.lstTagValues.View = System.Windows.Forms.View.Details
        '
        'TagValueHeader
        '
        Me.TagValueHeader.Text = ""
        Me.TagValueHeader.Width = 200
        '
        'txtTagCategoryFilter
        '
        Me.txtTagCategoryFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTagCategoryFilter.Dock = System.Windows.Forms.DockStyle.Top
        Me.txtTagCategoryFilter.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTagCategoryFilter.ForeColor = System.Drawing.Color.LightGray
        Me.txtTagCategoryFilter.Location = New System.Drawing.Point(0, 32)
        Me.txtTagCategoryFilter.Name = "txtTagCategoryFilter"
        Me.txtTagCategoryFilter.Size = New System.Drawing.Size(310, 20)
        Me.txtTagCategoryFilter.TabIndex = 1
        ' The box starts out holding grey prompt text rather than being empty, so code that reads
        ' Text as a filter sees this prompt until it is replaced.
        Me.txtTagCategoryFilter.Text = "type here to filter"
        Me.txtTagCategoryFilter.WordWrap = False
        '
        'pnlTagCategoryHeader
        '
        Me.pnlTagCategoryHeader.Controls.Add(Me.btnAddTagValue)
        Me.pnlTagCategoryHeader.Controls.Add(Me.lblTagCategoryHeader)
        Me.pnlTagCategoryHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTagCategoryHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlTagCategoryHeader.Name = "pnlTagCategoryHeader"
        Me.pnlTagCategoryHeader.Size = New System.Drawing.Size(310, 32)
        Me.pnlTagCategoryHeader.TabIndex = 0
        '
        'btnAddTagValue
        '
        Me.btnAddTagValue.Dock = System.Windows.Forms.DockStyle.Right
        ' A 32-pixel square docked right in the 32-pixel-high header; the label fills the width to
        ' its left.
        Me.btnAddTagValue.Image = My.Resources.Resources.add_category_value
        Me.btnAddTagValue.Location = New System.Drawing.Point(278, 0)
        Me.btnAddTagValue.Name = "btnAddTagValue"
        Me.btnAddTagValue.Size = New System.Drawing.Size(32, 32)
        Me.btnAddTagValue.TabIndex = 1
        ' Keeping the button out of the tab order lets Tab move between the filter box and the
        ' list.
        Me.btnAddTagValue.TabStop = False
        Me.btnAddTagValue.UseVisualStyleBackColor = True
        '
        'lblTagCategoryHeader
        '
        Me.lblTagCategoryHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTagCategoryHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTagCategoryHeader.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagCategoryHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblTagCategoryHeader.Name = "lblTagCategoryHeader"
        Me.lblTagCategoryHeader.Size = New System.Drawing.Size(310, 32)
        Me.lblTagCategoryHeader.TabIndex = 0
        Me.lblTagCategoryHeader.Text = "Tag Category Header"
        Me.lblTagCategoryHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ResumeLayout(False)
        Me.PerformLayout()
        Me.pnlTagCategoryHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private Sub btnAddTagValue_Click(sender As System.Object, e As System.EventArgs) Handles btnAddTagValue.Click

        ' Shows "EZFPTagPanel", the Name set in the constructor, unless it was changed afterwards.
        MsgBox(Me.Name)
    End Sub
End Class
