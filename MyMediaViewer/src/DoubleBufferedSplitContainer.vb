' A SplitContainer in which both panels and the container itself paint double-buffered. SetStyle
' is protected on Control, so it is fetched by reflection and invoked on Panel1 and Panel2 with
' the same flags.
Imports System
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Forms

Public Class DoubleBufferedSplitContainer
    Inherits SplitContainer
    Public Sub New()
        Dim setStyleMethod As MethodInfo = GetType(Control).GetMethod("SetStyle", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim args As Object() = New Object() {ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True}
        setStyleMethod.Invoke(Panel1, args)
        setStyleMethod.Invoke(Panel2, args)
        Me.DoubleBuffered = True
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.DoubleBuffer, True)
        UpdateStyles()
    End Sub
End Class
