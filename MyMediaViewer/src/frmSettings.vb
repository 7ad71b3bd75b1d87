' Declares part of the settings form: its controls, some Boolean change flags, the last selected
' picture tree node and a Win32 SendMessage import that passes a TVITEM structure. The controls
' are WithEvents fields, so event handlers elsewhere in the class can attach to them with Handles
' clauses.
Imports System.ComponentModel
Imports System.Threading


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Runtime.InteropServices.ComVisible(True)> _
<Global.System.Security.Permissions.PermissionSet(Global.System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these controls reachable from anywhere in the assembly, not just from this
    ''' form.
    ''' </summary>
    Friend WithEvents Label93 As Label
    Friend WithEvents cbShowImportConfiguration As EZFP_Button
    Friend WithEvents Label95 As Label
    Friend WithEvents colCast As ColumnHeader
    Friend WithEvents rbNFOFolderVideo As RadioButton
    Friend WithEvents Label70 As Label
    Friend WithEvents rbNFOFolderCustom As RadioButton
    Friend WithEvents txtNFOCustomFolder As TextBox
    Friend WithEvents cbSelectCustomNFOFolder As EZFP_Button
    Friend WithEvents chkBypassPortraitVideoThumbnails As CheckBox
    Friend WithEvents TabPage26 As TabPage
    Friend WithEvents Panel6 As Panel
    Friend WithEvents fileMaintenanceRunUpdate As EZFP_Button
    Friend WithEvents fileMaintenanceRenameExternalFiles As CheckBox
    Friend WithEvents fileMaintenanceSelectImportFile As EZFP_Button
    Friend WithEvents Label100 As Label
    Friend WithEvents Label101 As Label
    Friend WithEvents cbBackupDatabase2 As EZFP_Button
    Friend WithEvents txtFileMaintenanceImportFile As TextBox
    Friend WithEvents GroupBox13 As GroupBox
    Friend WithEvents Label105 As Label
    Friend WithEvents cmboNavigationMouseButtonBack As ComboBox
    Friend WithEvents Label107 As Label
    Friend WithEvents cmboNavigationMouseButtonForward As ComboBox
    Friend WithEvents chkPromptToDownloadVideoInfo As CheckBox
    Friend WithEvents chkImageMemoryFlush As CheckBox
    Friend WithEvents chkInstallAdultPlugin As CheckBox
    Friend WithEvents chkInstallKLite As CheckBox
    Friend WithEvents wbPlugins As EZFP_Webbrowser
    Friend WithEvents chkUseEazyImageThumbnailGenerator As CheckBox
    Friend WithEvents chkAutoDownloadCastInfo As CheckBox
    Friend WithEvents GroupBox21 As GroupBox
    Friend WithEvents chkIncognitoHyperlinks As CheckBox
    Friend WithEvents chkNeverPromptOnDelete As CheckBox
    Friend WithEvents cbDownloadTagCategoryImages As EZFP_Button
    Friend WithEvents chkImportNFOData_SearchSubFolders As CheckBox

    ''' <summary>
    ''' These flags are Public, so code outside the class can read or set them. Nothing here assigns
    ''' them, so they start as False.
    ''' </summary>
    Public moviePathsUpdated As Boolean
    Public moviePathsDeleted As Boolean
    Public picCatsUpdated As Boolean
    Public colorsUpdated As Boolean
    ''' <summary>
    ''' A class-level Dim is Private, so unlike the flags above these two are visible only inside
    ''' the form.
    ''' </summary>
    Dim remakeVidPage As Boolean
    Dim fontsUpdated As Boolean

    ''' <summary>
    ''' Starts as Nothing until some code assigns a node.
    ''' </summary>
    Dim lastSelectedPictureNode As TreeNode

#Region "Drag/Drop Filenodes"

    ''' <summary>
    ''' The Ansi declaration binds to SendMessageA. Because lParam is ByRef, a pointer to the
    ''' caller's TVITEM is passed, so its layout must match the native structure and the call can
    ''' change it in place.
    ''' </summary>
    Private Declare Ansi Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As IntPtr, ByVal Msg As Integer, _
    ByVal wParam As IntPtr, ByRef lParam As TVITEM) As IntPtr

#End Region

End Class
