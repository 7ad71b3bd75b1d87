' Shows its image centred at native size and swaps in a recoloured version while the mouse is over
' it. The image is DPI-scaled once per assignment, guarded by resizeimageDPI, and the derived
' bitmaps are cached and built lazily from mouse enter, mouse leave and OnPaint. setNewImage
' clears the caches and the flag so the next build starts from the new image.
Imports System.Drawing.Drawing2D
Public Class EZFP_PictureBox
    Inherits PictureBox
    Dim iconSizeDPIMultiplier As Double
    Private Function ResizeMyImage() As Image
        ' Sizes are scaled separately and converted to Integer, e.g. 32x32 with multiplier 1.5
        ' becomes 48x48.
        Return New Bitmap(Me.Image, New Size(Me.Image.Width * iconSizeDPIMultiplier, Me.Image.Height * iconSizeDPIMultiplier))
    End Function

    Dim resizeimageDPI As Boolean = False
    Public Sub setNewImage(ByRef newimg As Bitmap)
        ' Caches are cleared before the new image is assigned so initMouseImages rebuilds them
        ' from it rather than from the previous one.
        originalImage = Nothing
        mouseoverImage = Nothing
        disabledImage = Nothing
        Me.Image = newimg
        resizeimageDPI = False
        initMouseImages()
    End Sub

    Dim originalImage, mouseoverImage, disabledImage As Bitmap
    Dim bmouseover As Boolean

    Private Sub doInitImageDPI()
        ' The flag keeps repeated calls from enlarging the same image again; the designer is
        ' skipped.
        If Me.DesignMode = False AndAlso resizeimageDPI = False Then
            resizeimageDPI = True
            iconSizeDPIMultiplier = getDPIElementValue(0, 0, "ezfp_media_button_icon_multiplier")
            If iconSizeDPIMultiplier <> 1 Then
                Me.Image = ResizeMyImage()
            End If
        End If
    End Sub
    Private Sub initMouseImages()
        ' Each builder only fills a field that is still Nothing, so repeated calls are cheap;
        ' Refresh runs even when there is no image.
        If IsNothing(Me.Image) = False Then
            doInitImageDPI()
            setMyOriginalImage()
            setMyHightlightImage()
            setMyDisabledImage()
        End If
        Me.Refresh()
    End Sub
    Private Sub setMyOriginalImage()
        If IsNothing(originalImage) = True Then
            originalImage = Me.Image.Clone
        End If
    End Sub
    Private Sub setMyHightlightImage()
        If IsNothing(mouseoverImage) = True Then
            ' Built from the DPI-scaled Image, so it matches originalImage in size.
            mouseoverImage = doRecolorImage(DirectCast(Me.Image.Clone(), Bitmap), ColorTranslator.FromHtml("#BFBFBF"), Color.White, 0, 0, Color.Black, True, RotateFlipType.RotateNoneFlipNone, -1)
        End If
    End Sub
    Private Sub setMyDisabledImage()
    End Sub

    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        bmouseover = True
        initMouseImages()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        bmouseover = False
        initMouseImages()
        MyBase.OnMouseLeave(e)
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As System.EventArgs)
        Me.Refresh()
        MyBase.OnEnabledChanged(e)
    End Sub
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Me.DesignMode Then
            MyBase.OnPaint(e)
        Else
            ' The builders run again here because the first paint can come before any mouse event;
            ' each bitmap is drawn centred at its own size, e.g. a 24-pixel image in a 32-pixel
            ' box starts at 4.
            If IsNothing(Me.Image) = False Then
                doInitImageDPI()
                setMyOriginalImage()
                setMyHightlightImage()
                setMyDisabledImage()
                e.Graphics.Clear(Me.BackColor)

                If Me.Enabled = True Then
                    If bmouseover = True Then
                        e.Graphics.DrawImage(mouseoverImage, (Me.Width - mouseoverImage.Width) \ 2, (Me.Height - mouseoverImage.Height) \ 2, mouseoverImage.Width, mouseoverImage.Height)
                    Else
                        e.Graphics.DrawImage(originalImage, (Me.Width - originalImage.Width) \ 2, (Me.Height - originalImage.Height) \ 2, originalImage.Width, originalImage.Height)
                    End If
                Else
                    ' While disabled nothing is drawn unless disabledImage has been set.
                    If IsNothing(disabledImage) = False Then
                        e.Graphics.DrawImage(disabledImage, (Me.Width - disabledImage.Width) \ 2, (Me.Height - disabledImage.Height) \ 2, disabledImage.Width, disabledImage.Height)
                    End If
                End If
            End If
        End If
    End Sub


    Public Sub New()
        MyBase.Cursor = Cursors.Hand
        TabStop = False
    End Sub
End Class
