' Owner-drawn combo box that paints each item as an optional ImageList icon followed by its text.
' Items are expected to be ComboBoxIconItem objects. Any other item, or an exception from the cast
' or the draw, falls back to plain ToString text. Index -1 draws the control's Text instead.
Imports System.Drawing
Imports System.Windows.Forms

Public Class EZFP_ComboBoxIcon
    Inherits ComboBox

    Private ListaImg1 As New ImageList
    Public bypassSelectionEvent As Boolean

    Public Property ImageList() As ImageList
        Get
            Return ListaImg1
        End Get
        Set(ByVal value As ImageList)
            ListaImg1 = value
        End Set
    End Property

    Sub New()
        MyBase.New()
        ' OwnerDrawFixed is what makes the control call OnDrawItem for each item.
        DrawMode = Windows.Forms.DrawMode.OwnerDrawFixed
    End Sub

    Protected Overrides Sub OnDrawItem(ByVal e As System.Windows.Forms.DrawItemEventArgs)
        e.DrawBackground()
        e.DrawFocusRectangle()
        Dim A As New ComboBoxIconItem
        Dim B As New Size

        B = ListaImg1.ImageSize
        Dim R As New Rectangle
        R = e.Bounds
        Using Br As New SolidBrush(e.ForeColor)
        Try
            'you may want to extend the combobox and enter
            'an imageindex for each item when you add items so
            'you won't always need to add images because you 
            'expect to have duplicate images.
            A = CType(Items(e.Index), ComboBoxIconItem)
            ' ImageIndex -1 means text only; items built without an index keep the Integer default
            ' 0 and so show the first image.
            If A.ImageIndex <> -1 Then
                ImageList.Draw(e.Graphics, R.Left, R.Top, A.ImageIndex)
                ' The text starts right after the icon, for example 16 px in for a 16x16
                ' ImageList.
                e.Graphics.DrawString(A.Text, e.Font, Br, R.Left + B.Width, R.Top)
            Else
                e.Graphics.DrawString(A.Text, e.Font, Br, R.Left, R.Top)
            End If
        Catch ex As Exception
            ' e.Index is -1 when no list item is being drawn, and Items(-1) would throw, so the
            ' control's Text is drawn instead.
            If e.Index <> -1 Then
                e.Graphics.DrawString(Items(e.Index).ToString, e.Font, Br, R.Left, R.Top)
            Else
                e.Graphics.DrawString(Text, e.Font, Br, R.Left, R.Top)
            End If
        End Try
        End Using
        MyBase.OnDrawItem(e)
    End Sub

End Class

Friend Class ComboBoxIconItem
    Public Property Text() As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = value
        End Set
    End Property
  
    Private _text As String = ""
    Public Property ImageIndex() As Integer
        Get
            Return _imageIndex
        End Get
        Set(ByVal value As Integer)
            _imageIndex = value
        End Set
    End Property
  
    Private _imageIndex As Integer
    Sub New()
    End Sub

    Sub New(ByVal text As String)
        _text = text
    End Sub

    Sub New(ByVal text As String, ByVal imageIndex As Integer)
        _text = text
        _imageIndex = imageIndex
    End Sub

    Public Overrides Function ToString() As String
        Return _text
    End Function

End Class
