Imports System.Collections.Generic
Imports System.Drawing.Imaging
Imports System.Management
Imports System.Text  'for StringBuilder
Imports System.Data.SqlClient
Imports System.Data.SqlServerCe
Imports Ionic.Zip
Imports System.IO.Path

Partial Public Class frmSettings
    Inherits EZFPManagedContainer

    Private cOptions As New Dictionary(Of String, String)


    'control calls to doOptimize more thoroughly, so it is not called a second time without completing the first
    Private doingOptimize As Boolean = False
    Private processingcomplete As Boolean = False
    Private processingcancel As Boolean = False
    Private processmessage As String = ""

    Private _moveVideoThumbnailParams As New moveVideoThumbnailParams

    'Treeview Color Chooser vars
    Private bEZFPColorPickerLoaded As Boolean = False


    'Treeview Color Chooser
    Private TVIF_STATE As Integer = &H8
    ''' <summary>
    ''' The upper four bits of a tree item's state hold its state image index.
    ''' </summary>
    Private TVIS_STATEIMAGEMASK As Integer = &HF000
    Private TV_FIRST As Integer = &H1100
    ''' <summary>
    ''' Works out to &amp;H1100 + 63 = &amp;H113F, the Win32 tree view set-item message.
    ''' </summary>
    Private TVM_SETITEM As Integer = TV_FIRST + 63

    Private _EZFPFolderParams As New EZFPFolderParams


    Public Sub New()
        InitializeComponent()
    End Sub


    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            ' Kept in Finally so the base form is still disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
