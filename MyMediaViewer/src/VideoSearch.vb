' Partial class adding designer-declared controls and public state fields to a container derived
' from EZFPManagedContainer, exposed to COM and demanding full trust of callers.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class VideoSearch
    Inherits EZFPManagedContainer

    'Required by the Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets the class attach handlers to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents chkImageOrientation As system.windows.forms.checkbox
    Friend WithEvents cmbImageOrientation As system.windows.forms.combobox
    Friend WithEvents ImportTagCategoryToolStripMenuItem As system.windows.forms.toolstripmenuitem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents splitContainerTags As DoubleBufferedSplitContainer

#Region "Local Variables"

    ''' <summary>
    ''' Has no initializer, so it starts as False until other code sets it.
    ''' </summary>
    Public bWebDocComplete As Boolean

    Public VidSearchStarRating As String
    Public PicSearchStarRating As String


#End Region


End Class
