' Extends FileSystemWatcher with an integer mediaType value; watching works exactly as in the base
' class.
Imports System.IO

Public Class EZFP_FileSystemWatcher
    Inherits FileSystemWatcher

    Private _mediaType As Integer

    Public Property mediaType() As Integer
        Get
            Return _mediaType
        End Get
        Set(ByVal value As Integer)
            _mediaType = value
        End Set
    End Property

End Class
