Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace RotatePictureBox
    Public NotInheritable Class Utilities

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Rotate an image clockwise.
        ''' </summary>
        ''' <param name="image">The image which we apply the rotation on.</param>
        ''' <param name="angle">Angle represents the clockwise angle which defines the rotation.</param>
        ''' <returns>Clockwise rotated image.</returns>
        Public Shared Function RotateImage(image As Image, angle As Single) As Bitmap
            ' Delegates to the center-pivot version, so the result grows to hold the rotated
            ' corners and is Nothing if rotation fails.
            Return RotateImageNew(image, angle)
        End Function

        ''' <summary>
        ''' Rotate image clock wise.
        ''' </summary>
        ''' <param name="image">The image which we apply the rotation on.</param>
        ''' <param name="offset">Offset represents the amount to move from the image center. The image will be rotated relative to that.</param>
        ''' <param name="angle">Angle represents the clockwise angle which defines the rotation.</param>
        ''' <returns>Clockwise rotated image.</returns>
        Public Shared Function RotateImage(image As Image, offset As PointF, angle As Single) As Bitmap
            If image Is Nothing Then
                Throw New ArgumentNullException("image")
            End If

            ' Output keeps the source size, so anything rotated past the edges is clipped. The
            ' pivot is offset measured from the top-left; pass (Width/2, Height/2) to turn about
            ' the center.
            Dim rotatedImage = New Bitmap(image.Width, image.Height)
            ' Matching DPI makes DrawImage at a point draw source pixels one to one instead of
            ' rescaling them.
            rotatedImage.SetResolution(image.HorizontalResolution, image.VerticalResolution)

            Using g = Graphics.FromImage(rotatedImage)
                ' Translate, rotate, translate back gives rotation about the offset point;
                ' reordering these moves the pivot.
                g.TranslateTransform(offset.X, offset.Y)
                g.RotateTransform(angle)
                g.TranslateTransform(-offset.X, -offset.Y)
                g.DrawImage(image, New PointF(0, 0))
            End Using

            Return rotatedImage
        End Function

        ''' <summary>
        ''' Rotate image clock wise.
        ''' </summary>
        ''' <param name="bmpSrc">Image to be rotated</param>
        ''' <param name="theta">Angle represents the clockwise angle which defines the rotation.</param>
        ''' <returns>Clockwise rotated image.</returns>
        Public Shared Function RotateImageNew(bmpSrc As System.Drawing.Image, theta As Single) As Bitmap
            If bmpSrc Is Nothing Then
                Throw New ArgumentNullException("image")
            End If

            Dim bmpRet As Bitmap
            Try
                Using mtrxRotate As New Matrix
                ' Centers the image on the origin so rotation is about its middle, e.g. 200x100
                ' shifts by (-100, -50).
                mtrxRotate.Translate(bmpSrc.Width / -2, bmpSrc.Height / -2, MatrixOrder.Append)
                mtrxRotate.RotateAt(theta, New Point(0, 0), MatrixOrder.Append)
                Using gp As New GraphicsPath()
                    ' transform image points by rotation matrix
                    gp.AddPolygon(New Point() {New Point(0, 0), New Point(bmpSrc.Width, 0), New Point(0, bmpSrc.Height)})
                    gp.Transform(mtrxRotate)
                    Dim pts As PointF() = gp.PathPoints
                    ' create destination bitmap sized to contain rotated source image
                    Dim rectDest As Rectangle = boundingBox(bmpSrc, mtrxRotate)
                    bmpRet = New Bitmap(rectDest.Width, rectDest.Height)
                    Using grfx As Graphics = Graphics.FromImage(bmpRet)
                        ' draw source into dest
                        Using mtrxTranslate As New Matrix
                        ' Rotated points are centered on the origin, so shift by half the new size
                        ' to land inside the bitmap.
                        mtrxTranslate.Translate(bmpRet.Width / 2, bmpRet.Height / 2, MatrixOrder.Append)
                        grfx.Transform = (mtrxTranslate)
                        grfx.DrawImage(bmpSrc, pts)
                        End Using
                    End Using
                End Using
                End Using
            Catch exc As Exception
                ' Any failure returns Nothing instead of throwing; callers must check the result.
                bmpRet = Nothing
            End Try
            Return bmpRet
        End Function

        Private Shared Function boundingBox(ByRef img As Image, ByRef matrix As Matrix) As Rectangle
            Dim GraphicsUnitGlue As GraphicsUnit
            Dim pt1, pt2, pt3, pt4 As Point
            Dim imgRect As Rectangle = Rectangle.Round(img.GetBounds(GraphicsUnitGlue))
            pt1 = New Point(imgRect.Left, imgRect.Top)
            pt2 = New Point(imgRect.Right, imgRect.Top)
            pt3 = New Point(imgRect.Right, imgRect.Bottom)
            pt4 = New Point(imgRect.Left, imgRect.Bottom)
            Dim ptArr() As Point = {pt1, pt2, pt3, pt4}
            Dim ptByteArr() As Byte = {0, 1, 1, 1}
            Using gPath As New GraphicsPath(ptArr, ptByteArr)
                gPath.Transform(matrix)
                Return Rectangle.Round(gPath.GetBounds)
            End Using
        End Function
    End Class

End Namespace
