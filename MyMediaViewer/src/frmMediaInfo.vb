' Declares the designer-managed part of a partial form class that derives from
' EZFPManagedContainer. It holds the panels, split containers, buttons, labels, text boxes,
' context menu and embedded web browser that make up the form's layout, plus a few public state
' fields that other code can read and set. The class is marked visible to COM, and its security
' attribute demands full trust from callers.
Imports System.Runtime.InteropServices
Imports HtmlAgilityPack
Imports Microsoft.Win32
Imports MyMediaViewer.module2
Imports System.Data.SqlServerCe
Imports System.Math
Imports System.ComponentModel
Imports MyMediaViewer.DisplaySortTree
Imports System.Threading
Imports System.Security.Permissions
Imports Newtonsoft.Json
Imports TAFactoryIcons

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated(), ComVisible(True), PermissionSet(SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class frmMediaInfo
    Inherits EZFPManagedContainer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls as Friend WithEvents lets the other parts of this partial class
    ''' attach event handlers to them with Handles clauses.
    ''' </summary>
    Friend WithEvents pnlDescriptionAndCast As System.Windows.Forms.Panel
    Friend WithEvents splitDetailsAndAssignedTags As System.Windows.Forms.SplitContainer
    Friend WithEvents splitDetailsAndDescription As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents splitAssignedTagsAndButtons As System.Windows.Forms.SplitContainer
    Friend WithEvents splitFilenameAndTitle As System.Windows.Forms.SplitContainer
    Friend WithEvents lblLaunchWebbrowser As System.Windows.Forms.LinkLabel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents pbToggleTMDbImportPanel As System.Windows.Forms.PictureBox
    Friend WithEvents lblShowGoogle As EZFP_Label
    Friend WithEvents lblShowIAFD As EZFP_Label
    Friend WithEvents lblShowIMDB As EZFP_Label
    Friend WithEvents popupHelperWebsites As CustomizableContextMenuStrip
    Friend WithEvents TMDbToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IMDbToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IAFDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GoogleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents pnlImportToggle As System.Windows.Forms.Panel
    Friend WithEvents picClearCast As System.Windows.Forms.PictureBox
    Friend WithEvents pnlHeader12 As System.Windows.Forms.Panel
    Friend WithEvents cbShowImportPanel As EZFP_Button
    Friend WithEvents wbMediaInfoMainDetails As EZFP_Webbrowser
    Friend WithEvents txtWebUrl As EZFP_WebStyleTextBox
    Friend WithEvents pnlCastOptions As System.Windows.Forms.Panel
    Friend WithEvents cbClearAllCast As EZFP_Button
    Friend WithEvents cbAddNewCast As EZFP_Button
    Friend WithEvents txtAddNewCast As EZFP_TextBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents pnlCastWrapper As EZFP_Panel

    ''' <summary>
    ''' At class level, Dim makes this field Private, and it stays Nothing until something assigns
    ''' it.
    ''' </summary>
    Dim _MediaInfoParameters As MediaInfoParameters

    ''' <summary>
    ''' These public fields start at False, 0 and the enum's zero value until other code sets them.
    ''' </summary>
    Public bWebDocComplete As Boolean
    Public currentMainID As Integer
    Public currentContentType As mediaTypes
    Public bShowingMediaArtTab As Boolean

    ''' <summary>
    ''' Starts as Nothing; once created, its String keys must be unique and are compared
    ''' case-sensitively by the default comparer.
    ''' </summary>
    Dim _HelperWebsites As Dictionary(Of String, String)

    ''' <summary>
    ''' Defaults to False until set.
    ''' </summary>
    Public bMultipleMediaSelected As Boolean

End Class
