' Holds the settings and run state of a designer-generated form derived from EZFPManagedContainer:
' public clip name and start and end times that callers can set, plus private fields for an
' external process run, its pass, output file names, size, bit rate, queue position and status.
' The constructor builds the designer controls, and Dispose releases the designer's component
' container before handing off to the base class.
Imports System.ComponentModel
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmClipCreator
    Inherits EZFPManagedContainer

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ClipName As String = ""
    Public ClipStartTime As Integer
    Public ClipEndTime As Integer
    Public myTitle As String = "Create Video Clip"
    ''' <summary>
    ''' The path is built once, when field initializers run, by joining LocalAppDataTempFolder and
    ''' the file name with a backslash.
    ''' </summary>
    Private animatedGIFBatchFile As String = LocalAppDataTempFolder & "\" & "animated_gif.bat"
    Private videoToClipSourceFile As String
    Private videoToClipDestinationFile As String
    Private videoToClipCrop As String = ""
    Private processClipType As Integer = 1
    Private myDimensions As New Dictionary(Of Integer, String)
    Private init As Boolean = False
    Private autoBatchVideofiles As Collection
    Private autoBatchVideoFileFinalFile As String = ""
    Private isAutoBatchProcess As Boolean

    Private ClipToVideoProcess As Process
    Private ClipToVideoStartTime As DateTime
    Private ClipToVideoProcessExit As Boolean = False
    Private ClipToVideoNewFilename As String = ""
    Private ClipToVideoNewFilenameAudioFix As String = ""
    Private ClipToVideoTotalSeconds As Double
    Private ClipToVideoWidth As Integer = 0
    Private ClipToVideoHeight As Integer = 0
    Private ClipToVideoBitRate As Integer = 0
    Private ClipToVideoProcessPass As Integer = 0
    Private ClipToVideoAudioToMP3 As Boolean = False
    Private ClipToVideoVideoEndTime As Integer = 0
    Private QueueID As Integer = -1
    Private cancelClipToVideoPass1 As Boolean = False
    Private queueFilesCompleted As Collection
    Private queueCount As Integer = 0
    Private isAutoRunCombine As Boolean
    Private combineQueueFiles As Boolean = False
    Private bypassCommandLineRefresh As Boolean = False
    ''' <summary>
    ''' Status starts as idle.
    ''' </summary>
    Private _clipToVideoStatus As clipToVideoStatus = clipToVideoStatus.idle
    Private bypassGIFFolderSave As Boolean
    Private EZFP_DIMENSIONS As String = " [EZFP_DIMENSIONS]"
    Private EZFP_FRAMERATE As String = " [EZFP_FRAMERATE]"

    ''' <summary>
    ''' Field initializers run before this body, so the temp batch path and default values already
    ''' exist when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed component
            ' container is left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
