''' <summary>
''' A Panel that paints its own frame: the constructor turns on double-buffered user painting that
''' redraws on resize, and the Paint handler draws a one-pixel light-gray solid line along all four
''' edges of the client area. calcHighlightBorder does not take part in painting; it parses a hex
''' color and returns a darker or lighter shade of it.
''' </summary>
Public Class EZFP_BorderPanel
    Inherits Panel

    Public Sub New()

        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or _
                ControlStyles.ResizeRedraw Or _
                ControlStyles.UserPaint Or _
                ControlStyles.DoubleBuffer, True)
    End Sub

    Private Sub EZFP_BorderPanel_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim myBorderColor As Color = Drawing.ColorTranslator.FromHtml("#D3D3D3")

        ControlPaint.DrawBorder(e.Graphics, _
               New Rectangle(0, 0, Me.Width, Me.Height), _
               myBorderColor, 1, ButtonBorderStyle.Solid, _
               myBorderColor, 1, ButtonBorderStyle.Solid, _
               myBorderColor, 1, ButtonBorderStyle.Solid, _
               myBorderColor, 1, ButtonBorderStyle.Solid _
               )

    End Sub

    ''' <summary>
    ''' Parses a hex string, with or without a leading '#', and shifts each RGB channel by incr,
    ''' clamped to 0..255. A positive incr darkens and a negative one lightens. The result is always
    ''' fully opaque.
    ''' </summary>
    Public Function calcHighlightBorder(ByRef sColor As String, Optional ByRef inColor As Color = Nothing, Optional incr As Integer = 40, Optional calcOpposite As Boolean = False) As Color
        Dim outColor As Color
        If sColor.Length > 0 Then
            If InStr(sColor, "#") > 0 Then
                outColor = Drawing.ColorTranslator.FromHtml(sColor)
            Else
                outColor = Drawing.ColorTranslator.FromHtml("#" & sColor)
            End If
        Else
            If IsNothing(inColor) Then inColor = Color.Black
            outColor = inColor
        End If
        ' calcOpposite reverses the shift for dark colors. For 'F0F0F0' the channel sum is 720, so
        ' incr 40 lowers each channel to 200. For '202020' the sum is 96, below 200, so incr
        ' becomes -40 and each channel rises to 72.
        If calcOpposite Then
            Dim total As Integer = CInt(outColor.R) + CInt(outColor.G) + CInt(outColor.B)
            If total < 200 Then incr = incr * -1
        End If
        If incr < 0 Then
            outColor = Color.FromArgb( _
                    IIf(outColor.R - incr < 255, outColor.R - incr, 255), _
                    IIf(outColor.G - incr < 255, outColor.G - incr, 255), _
                    IIf(outColor.B - incr < 255, outColor.B - incr, 255) _
                )
        Else
            outColor = Color.FromArgb( _
                IIf(outColor.R - incr > 0, outColor.R - incr, 0), _
                IIf(outColor.G - incr > 0, outColor.G - incr, 0), _
                IIf(outColor.B - incr > 0, outColor.B - incr, 0) _
            )
        End If
        Return outColor
    End Function


End Class
