''' <summary>
''' Panel that draws its own border of a set width and color in place of the built-in one, which the
''' constructor turns off. Setting BorderWidth stores the absolute value, so -3 becomes 3. It also
''' pads all four sides by that width so child controls sit inside the border, then repaints. The
''' Paint handler draws a rectangle with a pen of that width and color, shrunk by the width so the
''' stroke stays inside the client area.
''' </summary>
Public Class EZFP_Panel
    Inherits System.Windows.Forms.Panel

    Dim bWidth As Integer
    Dim bColor As System.Drawing.Color

    Public Sub New()
        MyBase.BorderStyle = BorderStyle.None
    End Sub

    <System.ComponentModel.Category("Appearance"), _
    System.ComponentModel.Description("Change border width")> _
    Public Property BorderWidth() As Integer
        Get
            Return bWidth
        End Get
        Set(ByVal value As Integer)
            bWidth = System.Math.Abs(value)
            MyBase.Padding = New System.Windows.Forms.Padding(bWidth, bWidth, bWidth, bWidth)
            MyBase.Refresh()
        End Set
    End Property

    <System.ComponentModel.Category("Appearance"), _
    System.ComponentModel.Description("Change border color")> _
    Public Property BorderColor() As Color
        Get
            Return bColor
        End Get
        Set(ByVal value As Color)
            bColor = value
            MyBase.Refresh()
        End Set
    End Property

    Public Overridable Sub EZFP_Panel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Using borderPen As New Pen(bColor, bWidth)
            e.Graphics.DrawRectangle(borderPen _
                , New Rectangle(0, 0, MyBase.ClientRectangle.Width - bWidth _
                                , MyBase.ClientRectangle.Height - bWidth))
        End Using
    End Sub

End Class
