' Adds IsCheckbox and Checked flags, both initially False, to a ListView subitem; the class only
' stores them and draws nothing itself.
Imports System.Windows.Forms

Public Class EZFP_ListviewSubitem
    Inherits ListViewItem.ListViewSubItem

    Public Property IsCheckbox() As Boolean
        Get
            Return _IsCheckbox
        End Get
        Set(ByVal value As Boolean)
            _IsCheckbox = value
        End Set
    End Property

    Public Property Checked() As Boolean
        Get
            Return _Checked
        End Get
        Set(ByVal value As Boolean)
            _Checked = value
        End Set
    End Property


    Private _IsCheckbox As Boolean

    Private _Checked As Boolean

    Public Sub New()
    End Sub
End Class
