' Declares part of the frmMain form's state as Friend WithEvents fields: menu items, tool strip
' separators, spacer panels, a status-bar label and a drop-down button. The fields hold no logic
' of their own. Their events can be bound with Handles clauses anywhere in frmMain, and any code
' in the same assembly can reach them.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports ExpTreeLib
Imports ExpTreeLib.VistaFileOperation
Imports HtmlAgilityPack
Imports Imazen.WebP
Imports MadMilkman.Ini
Imports MediaInfoNET
Imports MetadataExtractor
Imports MetadataExtractor.Formats.Exif
Imports MetadataExtractor.Formats.FileType
Imports MetadataExtractor.Formats.FileSystem
Imports MetadataExtractor.Formats.QuickTime
Imports MetadataExtractor.Formats.Mp4
Imports MetadataExtractor.Formats.Netpbm
Imports MetadataExtractor.Formats.Bmp
Imports MetadataExtractor.Formats.Exif.Makernotes
Imports MetadataExtractor.Formats.Com
Imports MetadataExtractor.Formats.Icc
Imports MetadataExtractor.Formats.Iptc
Imports MetadataExtractor.Formats.Jfif
Imports MetadataExtractor.Formats.Jfxx
Imports MetadataExtractor.Formats.Pcx
Imports MetadataExtractor.Formats.Png
Imports MetadataExtractor.Formats.Photoshop
Imports MetadataExtractor.Formats.Xmp
Imports MetadataExtractor.Formats.Gif
Imports MetadataExtractor.Formats.Asf
Imports MetadataExtractor.Formats.Riff
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports Newtonsoft.Json
Imports SharpCompress
Imports SharpCompress.Common
Imports SharpCompress.IO
Imports SharpCompress.Archive
Imports SharpCompress.Archive.Zip
Imports System.Data.SqlServerCe
Imports WMPLib
Imports System.Data.Entity.Core.Objects
Imports System.Data.Entity.Validation
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Ionic.Zip
Imports MimeTypes
Imports System.Management
Imports System.Text.RegularExpressions.Regex
Imports TAFactory
Imports System.Media
Imports module2

Partial Public Class frmMain
    Inherits EZFPExtendedForm

    Implements module2.FormSnapToggleFullScreen

    ''' <summary>
    ''' Each WithEvents field starts as Nothing. Assigning a control attaches every Handles-bound
    ''' handler, and reassigning moves those handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents CutVideoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteVideoFromClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TagImageFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' These three fields share a base name and differ only by suffix, but each is a distinct
    ''' ToolStripMenuItem with its own events, so a handler bound to one does not fire for the
    ''' others.
    ''' </summary>
    Friend WithEvents UrlToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UrlToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UrlToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripSeparator only draws a divider between items; holding it in a field lets code
    ''' change its Visible property together with the items around it.
    ''' </summary>
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Panels are Controls, so they live in a Controls collection rather than in a ToolStrip's
    ''' Items like the fields above.
    ''' </summary>
    Friend WithEvents pnlSpacer10 As System.Windows.Forms.Panel
    Friend WithEvents pnlSpacer11 As System.Windows.Forms.Panel
    Friend WithEvents tsSpacer1 As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' This field and its suffixed namesake are separate objects; enabling, hiding or renaming one
    ''' leaves the other unchanged.
    ''' </summary>
    Friend WithEvents CopyThumbnailToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyThumbnailToClipboardToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteFromClipboardToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyThumbnailToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator25 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' Unlike the menu item fields, this is a ToolStripDropDownButton, which opens its
    ''' DropDownItems list when clicked and still raises Click.
    ''' </summary>
    Friend WithEvents tsGlobalWebZoomIn As System.Windows.Forms.ToolStripDropDownButton
End Class
