' Carries the tab now showing and the tab about to be shown for a tab-change event, along with a
' Cancel field that a handler can set. The delegate gives handlers their signature.
Imports System.Windows.Forms

Public Class TabPageChangeEventArgs
    Inherits System.EventArgs

    Private _Selected As TabPage
    Private _PreSelected As TabPage
    Public Cancel As Boolean = False

    Public ReadOnly Property CurrentTab As TabPage
        Get
            Return _Selected
        End Get
    End Property

    Public ReadOnly Property NextTab As TabPage
        Get
            Return _PreSelected
        End Get
    End Property

    Public Sub New(ByVal CurrentTab As TabPage, ByVal NextTab As TabPage)
        MyBase.New()
        _Selected = CurrentTab
        _PreSelected = NextTab
    End Sub

    Public Delegate Sub SelectedTabPageChangeEventHandler(ByVal sender As Object, ByVal e As TabPageChangeEventArgs)
End Class
