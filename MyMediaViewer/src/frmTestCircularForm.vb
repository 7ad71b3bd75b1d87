' Test form that paints a half-transparent black 128-pixel circle, clipping all drawing to an
' elliptical path.
Imports System.Drawing.Drawing2D
Public Class frmTestCircularForm

    Private Sub frmTestCircularForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Width and Opacity are reset on every paint. Height is not set, so a form shorter than 128 px
    ''' cuts off the circle's bottom.
    ''' </summary>
    Private Sub frmTestCircularForm_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.Width = 128
        Me.Opacity = 0.5
        Dim g As Graphics = e.Graphics
        g.SmoothingMode = SmoothingMode.HighQuality
        Dim gp As GraphicsPath = New GraphicsPath()
        Dim r As New Rectangle(0, 0, 128, 128)
        gp.AddEllipse(r)

        g.SetClip(gp, CombineMode.Replace)
        gp.Dispose()

        Dim sb As Brush = New SolidBrush(Color.Black)

        g.FillEllipse(sb, r)
        sb.Dispose()

    End Sub
End Class
