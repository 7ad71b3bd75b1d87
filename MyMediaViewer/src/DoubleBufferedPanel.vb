' A Panel that paints through a double buffer, with all painting done in WM_PAINT, to reduce
' flicker.
Imports System.Windows.Forms

Public Class DoubleBufferedPanel
    Inherits Panel
    Public Sub New()
        Me.DoubleBuffered = True
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()
    End Sub
End Class
