Imports System.Drawing.Drawing2D

Namespace ScreenShot

    ''' <summary>
    ''' Pictures of what is on the screen: of a control or window (the slideshow start screen, the
    ''' sliding panel transition) and of a desktop rectangle (the picture viewer's save, copy and
    ''' wallpaper of a zoomed or rotated image). Graphics.CopyFromScreen reads the screen, which
    ''' also works on X11.
    ''' </summary>
    Public Class ScreenCapture

        ''' <summary>
        ''' The control as it shows on the screen (a form including its border).
        ''' </summary>
        Public Function CaptureScreen(ByVal ctrl As Control) As Image
            If IsNothing(ctrl) Then Return Nothing
            Return copyScreenRectangle(getScreenRectangle(ctrl))
        End Function

        ''' <summary>
        ''' The window of handle (a control of this program) as it shows on the screen.
        ''' </summary>
        Public Function PrintCaptureWindow(ByVal handle As IntPtr) As Image
            Dim ctrl As Control = Control.FromHandle(handle)
            If IsNothing(ctrl) Then Return Nothing
            Return copyScreenRectangle(getScreenRectangle(ctrl))
        End Function

        ''' <summary>
        ''' The screen area rect, scaled to width x height when they differ from its size. frm is
        ''' repainted first so the capture shows its current state.
        ''' </summary>
        Public Function CaptureDeskTopRectangle(ByVal rect As Rectangle, ByVal width As Integer, ByVal height As Integer, Optional ByVal frm As Form = Nothing) As Bitmap
            If Not IsNothing(frm) Then frm.Refresh()
            Dim bmp As Bitmap = copyScreenRectangle(rect)
            If IsNothing(bmp) OrElse width <= 0 OrElse height <= 0 OrElse (bmp.Width = width AndAlso bmp.Height = height) Then Return bmp
            Dim scaled As New Bitmap(width, height)
            Using g As Graphics = Graphics.FromImage(scaled)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(bmp, New Rectangle(0, 0, width, height))
            End Using
            bmp.Dispose()
            Return scaled
        End Function

        Private Function getScreenRectangle(ByVal ctrl As Control) As Rectangle
            If TypeOf ctrl Is Form AndAlso IsNothing(ctrl.Parent) Then Return ctrl.Bounds
            Return ctrl.RectangleToScreen(ctrl.ClientRectangle)
        End Function

        Private Function copyScreenRectangle(ByVal rect As Rectangle) As Bitmap
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Return Nothing
            Dim bmp As New Bitmap(rect.Width, rect.Height)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.CopyFromScreen(rect.Location, Point.Empty, rect.Size)
            End Using
            Return bmp
        End Function

    End Class

End Namespace
