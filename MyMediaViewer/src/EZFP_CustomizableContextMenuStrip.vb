' Extends CustomizableContextMenuStrip with one integer ownerType property, which it only stores;
' otherwise it behaves as its base.
Imports System.Windows.Forms

Public Class EZFP_CustomizableContextMenuStrip
    Inherits CustomizableContextMenuStrip

    Private _ownerType As Integer

    Public Property ownerType() As Integer
        Get
            Return _ownerType
        End Get
        Set(ByVal value As Integer)
            _ownerType = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub
End Class
