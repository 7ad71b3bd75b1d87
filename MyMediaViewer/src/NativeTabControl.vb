' Intercepts the TCM_ADJUSTRECT message sent to a native tab control and widens the rectangle by 3
' pixels on every side before default processing. This changes the tab page area the control
' computes. It acts only once attached to a window handle.
Imports System.Windows
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Public Class NativeTabControl
    Inherits Forms.NativeWindow
   Private Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer
   End Structure

   Const TCM_FIRST As Integer = &H1300 ' 4864
   Const TCM_ADJUSTRECT As Integer = TCM_FIRST + 40 ' 4904

   Protected Overrides Sub WndProc(ByRef m As Forms.Message)

    If m.Msg = TCM_ADJUSTRECT Then
        ' The rectangle is copied out of the pointer, so edits take effect only after it is
        ' marshaled back below.
        Dim rc As RECT = m.GetLParam(GetType(RECT))
        rc.Left -= 3
        rc.Right += 3
        rc.Top -= 3
        rc.Bottom += 3
        Marshal.StructureToPtr(rc, m.LParam, True)
    End If
    MyBase.WndProc(m)
   End Sub

   Sub New()
    MyBase.new()
   End Sub

End Class
