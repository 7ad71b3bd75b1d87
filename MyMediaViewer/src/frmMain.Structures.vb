' Declares value types that group related state used by the main form, such as media refresh
' counts, navigation commands, clipboard contents, image-loading progress, folder watching and
' thumbnail previews, plus a Win32 parameter block for shell execution.
#Region " Imports "

Imports System.Data.SqlServerCe
Imports System.Runtime.InteropServices
Imports AxWMPLib
Imports ExpTreeLib
Imports MadMilkman.Ini
Imports MediaInfoNET
Imports MetadataExtractor
Imports gTrackBar
Imports SharpCompress.Common
Imports WMPLib
Imports System.Windows.Forms
Imports System.IO
Imports Microsoft.WindowsAPICodePack.Shell
Imports MetadataExtractor.Formats.QuickTime
Imports SWF = System.Windows.Forms
Imports SharpCompress.Common.Rar

#End Region ' Imports

#Region " frmMain "

Partial Public Class frmMain
    Inherits EZFPExtendedForm
    Implements module2.FormSnapToggleFullScreen

#Region "Enumerators"

    ''' <summary>
    ''' Being a structure, each assignment copies the counts and strings, while the folders
    ''' Collection reference stays shared between copies.
    ''' </summary>
    Private Structure autoRefreshMedia
        Dim folders As Collection
        Dim currentCount As Integer
        Dim newCount As Integer
        Dim filter As String
        Dim filetypes As String
    End Structure

    Private Structure movieNavData
        Dim cmd As Integer
        Dim extradata As String
    End Structure

    Private Structure ezfpClipboardObject
        Dim ezfpClipboardIDataObject As IDataObject
        Dim ezfpClipboardIDataObjectType As mediaTypes
        Dim ezfpHasData As Boolean
        Dim isCopy As Boolean
    End Structure

    Private Structure backgroundImageProgress 'format is #/# 40/80
        Dim totalcount As Integer 'total number of images available
        Dim processcount As Integer 'current number of processed images
        Dim status As String 'some message like (Loading images...)
    End Structure

    ''' <summary>
    ''' Copies of this public structure share the same watchers dictionary and path collections, but
    ''' flags such as enabled or init changed on a copy do not reach the original.
    ''' </summary>
    Public Structure ezfpBackgroundContentCheck
        Dim foundFiles As Boolean
        Dim mediaType As Integer
        Dim enabled As Boolean
        Dim init As Boolean
        Dim imageFileFilter As String
        Dim videoFileFilter As String
        Dim watchers As Dictionary(Of String, EZFP_FileSystemWatcher)
        Dim videoPaths As Collection
        Dim imagePaths As Collection
        Dim changeType As System.IO.WatcherChangeTypes
    End Structure

    Private Structure movieThumbPreviewObject
        Dim thumbnailname As String
        Dim hoverseconds As Integer
        Dim duration As Integer
        Dim isNewThumbnail As Boolean

    End Structure

#End Region 'Enumerators

#Region " Shell Execute "

    ''' <summary>
    ''' Mirrors the native SHELLEXECUTEINFO layout passed to ShellExecuteEx, so the fields must stay
    ''' in this order; VB structures default to sequential layout.
    ''' </summary>
    Public Structure SHELLEXECUTEINFO
        ''' <summary>
        ''' Callers must set this to the marshaled size of the structure, for example
        ''' Marshal.SizeOf(GetType(SHELLEXECUTEINFO)), before the native call.
        ''' </summary>
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As IntPtr
        ''' <summary>
        ''' LPTStr marshals each string as a pointer to a null-terminated string in the platform's
        ''' default character set.
        ''' </summary>
        <MarshalAs(UnmanagedType.LPTStr)>
        Public lpVerb As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public lpFile As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public lpParameters As String
        <MarshalAs(UnmanagedType.LPTStr)>
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        <MarshalAs(UnmanagedType.LPTStr)>
        Public lpClass As String
        Public hkeyClass As IntPtr
        Public dwHotKey As Integer
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Structure

#End Region 'Shell Execute

End Class

#End Region ' frmMain
