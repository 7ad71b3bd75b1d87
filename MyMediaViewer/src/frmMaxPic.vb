' Declares the designer-side half of the frmMaxPic form: the child controls, menu items, timers
' and background worker it binds with WithEvents, plus the fields that hold its drawing and view
' state. Dispose releases the designer's component container and then hands off to the base form's
' Dispose. Nothing here assigns the fields, so they start at their defaults: False, Nothing, zero
' or empty rectangles.
Imports System.ComponentModel
Imports System.Windows.Media
Imports System.Windows
Imports System.Drawing.Imaging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.Runtime.InteropServices.ComVisible(True)> _
<System.Security.Permissions.PermissionSet(System.Security.Permissions.SecurityAction.Demand, Name:="FullTrust")> _
Partial Public Class frmMaxPic
    Inherits EZFPExtendedForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the container throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True), not
            ' during finalization; the Nothing check covers a form whose components field was
            ' never assigned.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, any method declared with Handles on these fields receives their events, and
    ''' assigning a new object to a field moves those handlers to it.
    ''' </summary>
    Friend WithEvents picCropImg As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents tmrDebug As System.Windows.Forms.Timer
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ZoomScrollSpeedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomSlowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomMediumToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZoomFastToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picFavImg As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents pnlControls As System.Windows.Forms.Panel
    Friend WithEvents picScrollH As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents picScrollV As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents picNavigate As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents picZoom As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents pnlMousewheel As System.Windows.Forms.Panel
    Friend WithEvents picFlipY As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents picFlipX As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents picAnimatedGif As System.Windows.Forms.PictureBox
    Friend WithEvents PanAndZoomToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveImageToToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picSetWallpaper As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents SendCopyToQuickAccessToolStripMenuItem As MyMediaViewer.EZFP_ToolStripMenuItem
    Friend WithEvents picRotateLeft As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents picRotateRight As MyMediaViewer.EZFP_PictureBox
    Friend WithEvents SetAsThumbnailForToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyFilenameToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so controls may only be updated from ProgressChanged or
    ''' RunWorkerCompleted.
    ''' </summary>
    Friend WithEvents bgwImageDetails As System.ComponentModel.BackgroundWorker
    Friend WithEvents DeleteImageFromComputerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator

    Private isPlayerMaxImage As Boolean

    Private animatedGIFImage As GifImage
    ''' <summary>
    ''' Public field, so other code can set it directly with no change notification.
    ''' </summary>
    Public bypassAlphaFade As Boolean

    Private cropPen As System.Drawing.Pen
    Private cropPen1 As System.Drawing.Pen

    Private rotateIMG As System.Drawing.Bitmap
    Private zoommouse As POINTAPI

    ''' <summary>
    ''' A Graphics created from a bitmap should be disposed before that bitmap; both start as
    ''' Nothing.
    ''' </summary>
    Private tBmp As System.Drawing.Bitmap
    Private gr As System.Drawing.Graphics


    Public maxImage_IsZoomed As Boolean
    Public maxImage_IsMoved As Boolean
    Public maxImage_IsCropped As Boolean
    Public maxImage_IsRotated As Boolean
    ''' <summary>
    ''' Rectangle is a structure, so reading one of these fields gives a copy, and changing the copy
    ''' leaves the field unchanged.
    ''' </summary>
    Public maxImage_OriginalRect As System.Drawing.Rectangle
    Public maxImage_CroppedRect As System.Drawing.Rectangle
    Public maxImage_CurrentRect As System.Drawing.Rectangle
    Public maxImage_ZoomedRect As System.Drawing.Rectangle

#Region "Animated Gif Support"

    ''' <summary>
    ''' Stays 0 until assigned.
    ''' </summary>
    Private animatedImageFrameCount As Integer

#End Region

    ''' <summary>
    ''' The qualified type name shows ImageDetailsObject is a nested type of this form; the field is
    ''' Nothing until an instance is assigned.
    ''' </summary>
    Private _ImageDetailsObject As frmMaxPic.ImageDetailsObject

End Class
