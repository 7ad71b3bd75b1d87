Imports System.Data.SqlServerCe

''' <summary>
''' Borderless with no control box, so only Ok closes it, returning DialogResult.OK.
''' </summary>
Public Class frmDBSelection

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

End Class
