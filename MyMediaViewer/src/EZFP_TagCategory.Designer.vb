Imports System.Windows.Forms

Partial Class EZFP_TagCategory
    Inherits System.Windows.Forms.Panel

    Friend WithEvents pnlTagCategoryHeader As System.Windows.Forms.Panel
    Friend WithEvents lblTagCategoryHeader As System.Windows.Forms.Label
    Friend WithEvents btnAddTagValue As System.Windows.Forms.Button
    Friend WithEvents txtTagCategoryFilter As System.Windows.Forms.TextBox
    Friend WithEvents lstTagValues As System.Windows.Forms.ListView
    Friend WithEvents TagValueHeader As System.Windows.Forms.ColumnHeader

End Class
