' Handles the enlarged picture view: the mouse wheel, dragging and cropping on ZoomPictureBox1,
' animated GIF playback, flipping, saving, favorites and the menu toggles that change how the
' picture is shown. Mouse down records an anchor point in zoommouse. Mouse move then either draws
' a crop rectangle from it or drives the navigation controls. Mouse up either finishes the crop or
' tells a click from a drag. Most toggles follow one order: flip the menu check, persist it with
' setConfigValueByParam, then re-render through A_MaxPicIt. Crop, flip and favorites share the
' state flags cropImage, maxImage_IsCropped and isAnimatedGifImage.
#Region "Imports"
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices

#End Region

Partial Public Class frmMaxPic
    Inherits EZFPExtendedForm

#Region "Global Declarations"

    ''' <summary>
    ''' Last screen cursor position seen during a slideshow; while both coordinates are zero, the
    ''' next mouse move only records a position and does not count as movement.
    ''' </summary>
    Private nv As POINTAPI
    ''' <summary>
    ''' When True, doAddToFavorites returns at once; no code in this file sets it.
    ''' </summary>
    Private bBypassFavorite As Boolean

#End Region

    ''' <summary>
    ''' Copies the current picture file byte for byte to a path chosen in the dialog, without
    ''' re-encoding. The dialog's Tag carries the chosen folder from one save to the next.
    ''' </summary>
    Public Sub doSavePictureAs()
        If SaveFileDialog1.Tag <> "" Then SaveFileDialog1.InitialDirectory = SaveFileDialog1.Tag
        SaveFileDialog1.FileName = splitFileAndPath(currentIMG)
        SaveFileDialog1.Title = "Save image as"
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            bypassShowNav = True
            doHideMaxControls()
            ' Remembered here and applied as InitialDirectory at the top of the next call.
            SaveFileDialog1.Tag = splitFileAndPath(SaveFileDialog1.FileName, True)

            'Wait for SaveFileDialog1 form to close
            Dim hwnd As IntPtr = New IntPtr(1)
            ' hwnd starts non-zero so the loop runs at least once. It spins until no window titled
            ' "Save image as" is found, pumping messages each pass so the dialog can finish
            ' closing before files are touched.
            While hwnd <> IntPtr.Zero
                hwnd = FindWindow(vbNullString, "Save image as")
                DoEvents()
            End While

            ' A short pause and another message pump before the file work, after the dialog window
            ' is gone.
            Sleep(300)
            DoEvents()

            ' Saved onto itself (the same path, by the file system's case rules), the picture is
            ' already there: deleting the target would delete the source before the copy.
            If Not String.Equals(getNativePath(SaveFileDialog1.FileName), getNativePath(currentIMG), If(Path.DirectorySeparatorChar = "\"c, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal)) Then
                ' The target is deleted first and then the current file is copied over it.
                KillFiles(SaveFileDialog1.FileName, False)
                FileCopy(currentIMG, SaveFileDialog1.FileName)
            End If
            ' Reached after the copy, and also when the chosen path is the current file, so the
            ' user gets the same message either way.
            OverlayMessage("Image saved")
            bypassShowNav = False
        End If
    End Sub

#Region "Image"

    Private Sub PauseSlideshowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
 PauseSlideshowToolStripMenuItem.Click
        doTogglePauseSlideshow()
    End Sub

    Private Sub MaintainImageQualityToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
MaintainImageQualityToolStripMenuItem.Click
        ' The setting lives on the settings form; re-rendering the current picture right away
        ' makes the change visible without waiting for the next image, and the wait message covers
        ' that render.
        frmSettings.chkRetainDetailMaxPic.Checked = Not frmSettings.chkRetainDetailMaxPic.Checked
        OverlayMessage(EZFP_PLEASE_WAIT)
        A_MaxPicIt(currentIMG)
        OverlayMessage("Highest quality: " & IIf(frmSettings.chkRetainDetailMaxPic.Checked, "On", "Off"))
    End Sub

    ''' <summary>
    ''' Sets the shared isAnimatedGifImage and also returns it. An empty name gives False, and a
    ''' running animation timer gives True without reopening the file. A .gif with animations not
    ''' disabled is opened and its frames counted, and only more than one frame means animated.
    ''' Other extensions leave False. The GifImage stays loaded in animatedGIFImage with its frame
    ''' count. An exception is swallowed and whatever value was already set is returned.
    ''' </summary>
    Public Function isAnimatedGif(ByRef imgname As String) As Boolean
        isAnimatedGifImage = False
        Try
            If imgname.Length = 0 Then
                isAnimatedGifImage = False
            ElseIf tmrAnimatedGif.Enabled Then
                isAnimatedGifImage = True
            ElseIf LCase(Path.GetExtension(imgname)) = ".gif" AndAlso Not frmSettings.chkNoGifAnimations.Checked Then
                animatedGIFImage = New GifImage(imgname)
                animatedImageFrameCount = animatedGIFImage.frameCount
                If animatedGIFImage.frameCount > 1 Then
                    isAnimatedGifImage = True
                Else
                    isAnimatedGifImage = False
                End If
                ' Called after every probe, whether the GIF has one frame or many.
                disableAnimatedGif()
            End If
        Catch ex As Exception
        End Try
        Return isAnimatedGifImage
    End Function

    ''' <summary>
    ''' Each tick renders the next frame of animatedGIFImage. The timer's Tag holds the path being
    ''' animated, so once the user has moved to another picture the timer stops itself instead of
    ''' drawing frames over it.
    ''' </summary>
    Private Sub tmrAnimatedGif_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrAnimatedGif.Tick
        If tmrAnimatedGif.Tag <> currentIMG Then
            disableAnimatedGif()
            Exit Sub
        End If

        A_MaxPicIt(currentIMG, 0, False, "", False, animatedGIFImage.GetNextFrame)

        If Not IsNothing(animatedGIFImage) Then
            ' Frames are counted from zero. With frameCount 5, after the frame at index 4 is drawn
            ' the GIF is disposed and reopened, so the animation loops from its first frame.
            If animatedGIFImage.currentFrame = animatedGIFImage.frameCount - 1 Then
                If Not IsNothing(animatedGIFImage) Then
                    animatedGIFImage.Dispose()
                    animatedGIFImage = Nothing
                End If
                animatedGIFImage = New GifImage(currentIMG)
            End If
        End If
    End Sub

    Private Sub SetAsDesktopWallpaperToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
SetAsDesktopWallpaperToolStripMenuItem.Click
        ' The wallpaper is set from the captured file, not from currentIMG, and only when the
        ' capture produced a file.
        doCaptureImage()
        If File.Exists(captureImageFile) Then doSetImageAsDesktopWallpaper(False, captureImageFile)
    End Sub

    Private Sub SinglePictureToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
     SinglePictureToolStripMenuItem.Click
        frmSettings.chkSlideshowSingle.Checked = Not frmSettings.chkSlideshowSingle.Checked
    End Sub

    Private Sub ShowBorderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    ShowBorderToolStripMenuItem.Click
        ShowBorderToolStripMenuItem.Checked = Not ShowBorderToolStripMenuItem.Checked
        setConfigValueByParam("imagemaxborder", ShowBorderToolStripMenuItem.Checked)
        A_MaxPicIt(currentIMG)
    End Sub

    Private Sub ShowImageSelectorToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
 ShowImageSelectorToolStripMenuItem.Click
        ShowImageSelectorToolStripMenuItem.Checked = Not ShowImageSelectorToolStripMenuItem.Checked
        setConfigValueByParam("imageselector", ShowImageSelectorToolStripMenuItem.Checked)
        ' Turning the selector off only hides the browser control; turning it on clears the cached
        ' collection and rebuilds it around currentMAXID.
        If Not ShowImageSelectorToolStripMenuItem.Checked Then
            wbThumbChooser.Visible = False
        Else
            imgSelectorCol.Clear()
            doBuildImageSelector(currentMAXID)
        End If
    End Sub

    Private Sub FadeTransitionToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
     FadeTransitionToolStripMenuItem1.Click
        FadeTransitionToolStripMenuItem1.Checked = Not FadeTransitionToolStripMenuItem1.Checked
        setConfigValueByParam("image_fade", FadeTransitionToolStripMenuItem1.Checked)
    End Sub

    Private Sub ShowFileDetailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
ShowFileDetailsToolStripMenuItem.Click
        ShowFileDetailsToolStripMenuItem.Checked = Not ShowFileDetailsToolStripMenuItem.Checked
        setConfigValueByParam("image_details", ShowFileDetailsToolStripMenuItem.Checked)
        ' The flag also makes later drags and crops redraw or clear the overlay; turning it off
        ' needs a Refresh so the drawn details disappear.
        If ShowFileDetailsToolStripMenuItem.Checked Then
            showingOverlayImageDetails = True
            OverlayImageDetails()
        Else
            showingOverlayImageDetails = False
            ZoomPictureBox1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' During a slideshow the wheel never zooms. When paused, it only stores the direction in the
    ''' pause item's Tag: -1 for wheel up (positive Delta), 1 for down. Otherwise the wheel command
    ''' chosen for the media type decides what happens: 1 zooms, 2 moves to the neighbouring
    ''' picture, 3 scrolls sideways and 4 scrolls up and down. Animated GIFs are never zoomed or
    ''' scrolled here.
    ''' </summary>
    Private Sub ImageMouseWheel(ByVal sender As Object, ByVal e As MouseEventArgs)
        If bSlideShowOn Then
            If PauseSlideshowToolStripMenuItem.Checked Then
                ZoomPictureBox1.EnableMouseWheelZooming = False
                If e.Delta > 0 Then
                    PauseSlideshowToolStripMenuItem.Tag = -1
                Else
                    PauseSlideshowToolStripMenuItem.Tag = 1
                End If
            End If
        Else
            ' Pixels moved per wheel event when scrolling: slow 40, medium 80, fast 120, from
            ' whichever zoom-speed item is checked. Any failure falls back to 80.
            Dim scrollspeed As Integer = 80
            Try
                If ZoomSlowToolStripMenuItem.Checked Then
                    scrollspeed = 40
                ElseIf ZoomMediumToolStripMenuItem.Checked Then
                    scrollspeed = 80
                ElseIf ZoomFastToolStripMenuItem.Checked Then
                    scrollspeed = 120
                End If
            Catch ex As Exception
                scrollspeed = 80
            End Try

            If isZoomOnly Then
                If Not isAnimatedGifImage Then doZoomFactor()
            Else
                ' mediaType 0 uses the video setting and every other value the image setting. The
                ' codes 1 to 4 are those stored by doUpdateMaxMouseWheelCmd.
                Select Case IIf(mediaType = 0, MaxVideoThumbMouseWheelCmd, MaxImageThumbMouseWheelCmd)
                    Case 1
                        If Not isAnimatedGifImage Then doZoomFactor()
                    Case 2
                        If isThumbSheetOnly Then 'Thumbshape is set to "Sheets only" - always zoom
                            If Not isAnimatedGifImage Then doZoomFactor()
                        Else
                            ' Wheel zooming is switched off on the control so it does not also
                            ' zoom on top of navigating or scrolling; within this file it is
                            ' turned back on only when a crop ends.
                            ZoomPictureBox1.EnableMouseWheelZooming = False
                            ' Wheel up goes to the previous picture (-1), wheel down to the next
                            ' (+1).
                            doMaxNav(IIf(e.Delta > 0, -1, 1))
                        End If
                    Case 3
                        If Not isAnimatedGifImage Then
                            ZoomPictureBox1.EnableMouseWheelZooming = False
                            ' With fast speed and Delta +120, ImagePosition.X drops by 120, so the
                            ' picture moves left; wheel down moves it right by the same amount.
                            ZoomPictureBox1.ImagePosition = New Point(ZoomPictureBox1.ImagePosition.X + IIf(e.Delta > 0, (0 - scrollspeed), scrollspeed), ZoomPictureBox1.ImagePosition.Y)
                        End If
                    Case 4
                        If Not isAnimatedGifImage Then
                            ZoomPictureBox1.EnableMouseWheelZooming = False
                            ZoomPictureBox1.ImagePosition = New Point(ZoomPictureBox1.ImagePosition.X, ZoomPictureBox1.ImagePosition.Y + IIf(e.Delta > 0, (0 - scrollspeed), scrollspeed))
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' The anchor saved here is used both as the fixed corner of a crop rectangle and, on mouse up,
    ''' to tell a click from a drag.
    ''' </summary>
    Private Sub ImageMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bShowingMax Then
                zoommouse.X = e.X
                zoommouse.Y = e.Y
                ZoomPictureBox1.Refresh()
                If cropImage Then
                    Me.Cursor = Cursors.Cross
                Else
                    Me.Cursor = Cursors.SizeAll
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' In crop mode the rectangle is rebuilt on every move from the anchor and the current point,
    ''' so width and height stay positive whichever way the user drags. Example: anchor (100,50) and
    ''' mouse at (60,80) give X=60, Width=40, Y=50, Height=30.
    ''' </summary>
    Private Sub ImageMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
        If cropImage Then
            If e.Button = MouseButtons.Left Then
                ' Refresh erases the rectangle drawn on the previous move, because the rectangle
                ' is painted straight onto the control and not kept by it.
                ZoomPictureBox1.Refresh()
                maxImage_CroppedRect = Nothing
                If e.X > zoommouse.X Then
                    maxImage_CroppedRect.Width = (e.X - zoommouse.X)
                    maxImage_CroppedRect.X = zoommouse.X
                Else
                    maxImage_CroppedRect.Width = (zoommouse.X - e.X)
                    maxImage_CroppedRect.X = e.X
                End If
                If e.Y > zoommouse.Y Then
                    maxImage_CroppedRect.Height = (e.Y - zoommouse.Y)
                    maxImage_CroppedRect.Y = zoommouse.Y
                Else
                    maxImage_CroppedRect.Height = (zoommouse.Y - e.Y)
                    maxImage_CroppedRect.Y = e.Y
                End If

                ' A solid white line is drawn first and a black dashed line over it. The outline
                ' then shows as alternating black and white on both light and dark pictures.
                cropPen1 = New Pen(Color.White, 1)
                cropPen1.DashStyle = Drawing2D.DashStyle.Solid
                ZoomPictureBox1.CreateGraphics.DrawRectangle(cropPen1, maxImage_CroppedRect)

                cropPen = New Pen(Color.Black, 1)
                cropPen.DashStyle = Drawing2D.DashStyle.Dash
                ZoomPictureBox1.CreateGraphics.DrawRectangle(cropPen, maxImage_CroppedRect)
            End If
        Else
            ' Outside crop mode, movement drives the navigation arrows and thumbnail selector when
            ' navigation is enabled.
            If bMaxNav Then
                handleNavArrows(e)
                handleThumbSelector(e)
            End If

            'Check distance between previous mouse move event and current
            If bSlideShowOn Then
                ' Both saved coordinates must be above zero, so the first move after a reset only
                ' records a position. With the cursor at screen column 0 or row 0, movement is
                ' never reported.
                If nv.x > 0& And nv.Y > 0& Then
                    If nv.x <> Cursor.Position.X Or nv.Y <> Cursor.Position.Y Then
                        showGlobalMouseCursor(True)
                        ' Any real cursor movement shows the cursor again and, for the main
                        ' slideshow, closes the form.
                        If bIsMainSlideShow Then unloadme()
                    End If
                End If
                nv.x = Cursor.Position.X
                nv.Y = Cursor.Position.Y
            End If
        End If
    End Sub

    ''' <summary>
    ''' The cursor always returns to Hand. Only a left release matters. A release while not showing
    ''' the enlarged picture closes the form.
    ''' </summary>
    Private Sub ImageMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
        Me.Cursor = Cursors.Hand
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If bShowingMax Then
                If cropImage Then
                    ' Crop mode ends before the crop is made, and dragging and wheel zoom,
                    ' disabled when it began, are restored.
                    cropImage = False
                    ZoomPictureBox1.EnableMouseDragging = True
                    ZoomPictureBox1.EnableMouseWheelZooming = True
                    doCropImage()
                    If IO.File.Exists(cropImageFile) Then
                        ' The cropped picture replaces the displayed one only if doCropImage wrote
                        ' its file; that file is deleted first on each crop, so a failed crop
                        ' leaves none.
                        A_MaxPicIt(cropImageFile)
                    End If
                    maxImage_IsCropped = True
                Else
                    ' Only a release on exactly the press pixel counts as a click and closes the
                    ' view; any movement counts as a pan.
                    If Math.Abs(zoommouse.X - e.X) < 1 And Math.Abs(zoommouse.Y - e.Y) < 1 Then
                        unloadme()
                    Else
                        maxImage_IsMoved = True
                        If showingOverlayImageDetails Then
                            OverlayImageDetails()
                        End If
                    End If
                End If
            Else
                unloadme()
            End If
        End If
    End Sub

    Private Sub ZoomImageToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ZoomImageToolStripMenuItem.Click
        doUpdateMaxMouseWheelCmd(1)
    End Sub

    Private Sub NavigateImagesToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles NavigateImagesToolStripMenuItem.Click
        doUpdateMaxMouseWheelCmd(2)
    End Sub

    Private Sub ScrollImageHorizontallyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ScrollImageHorizontallyToolStripMenuItem.Click
        doUpdateMaxMouseWheelCmd(3)
    End Sub

    Private Sub ScrollImageVerticallyToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ScrollImageVerticallyToolStripMenuItem.Click
        doUpdateMaxMouseWheelCmd(4)
    End Sub

    ''' <summary>
    ''' The menu items and the picZoom, picNavigate, picScrollH and picScrollV buttons all route
    ''' here with codes 1 to 4. The code is stored and persisted separately for movies and pictures;
    ''' any other media type is ignored.
    ''' </summary>
    Private Sub doUpdateMaxMouseWheelCmd(cmd As Integer)
        Select Case mediaType
            Case mediaTypes.movies
                MaxVideoThumbMouseWheelCmd = cmd
                setConfigValueByParam("maxvideothumbmousewheelcmd", MaxVideoThumbMouseWheelCmd)
            Case mediaTypes.pictures
                MaxImageThumbMouseWheelCmd = cmd
                setConfigValueByParam("maximagethumbmousewheelcmd", MaxImageThumbMouseWheelCmd)
        End Select
    End Sub

    ''' <summary>
    ''' When bypassUpdateConfig is set, nothing changes, not even the menu checks. initOnly applies
    ''' the menu checks and divisor without writing the config. An empty value is treated as medium,
    ''' so an unset config gets medium. An unknown value is saved but changes nothing on screen.
    ''' </summary>
    Private Sub setZoomSpeed(ByVal zspeed As String, Optional ByVal initOnly As Boolean = False)
        If bypassUpdateConfig Then Exit Sub
        If Not initOnly Then setConfigValueByParam("zoomspeed", zspeed)
        Select Case zspeed
            Case "1"
                ZoomSlowToolStripMenuItem.Checked = True
                ZoomMediumToolStripMenuItem.Checked = False
                ZoomFastToolStripMenuItem.Checked = False
                ' Slow uses the largest divisor (4000) and fast the smallest (1000). The checked
                ' item also sets the scroll step in ImageMouseWheel.
                ZoomPictureBox1.MouseWheelDivisor = 4000
            Case "2", ""
                ZoomSlowToolStripMenuItem.Checked = False
                ZoomMediumToolStripMenuItem.Checked = True
                ZoomFastToolStripMenuItem.Checked = False
                ZoomPictureBox1.MouseWheelDivisor = 2400
            Case "3"
                ZoomSlowToolStripMenuItem.Checked = False
                ZoomMediumToolStripMenuItem.Checked = False
                ZoomFastToolStripMenuItem.Checked = True
                ZoomPictureBox1.MouseWheelDivisor = 1000
        End Select
    End Sub

    Private Sub picCloseImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCloseImg.Click
        unloadme()
    End Sub

    ''' <summary>
    ''' Starts crop mode, except on animated GIFs. Dragging and wheel zoom are disabled so a left
    ''' drag draws a rectangle instead of panning. A Refresh removes the details overlay, and the
    ''' controls and thumbnail selector are hidden so they do not cover the picture.
    ''' </summary>
    Private Sub picCropImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picCropImg.Click
        If Not isAnimatedGifImage Then
            cropImage = True
            If showingOverlayImageDetails Then
                ZoomPictureBox1.Refresh()
            End If
            Me.Cursor = Cursors.Cross
            ZoomPictureBox1.EnableMouseDragging = False
            ZoomPictureBox1.EnableMouseWheelZooming = False
            doHideMaxControls(True)
        End If
    End Sub

    ''' <summary>
    ''' Turns the on-screen selection into image pixels and saves that region as a JPEG at
    ''' cropImageFile. Any exception is swallowed and leaves no file.
    ''' </summary>
    Private Sub doCropImage()
        Try
            KillFiles(cropImageFile, False)
            Dim jgpEncoder As System.Drawing.Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
            Using myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
                myEncoderParameters.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 100L)
                ' Screen to image: subtract the picture's on-screen origin, then divide by
                ' ZoomFactor. Example: ImageBounds.X 200, zoom 0.5 and a selection at X 300 with
                ' Width 100 give source X 200 and Width 200.
                Dim cropRect As New Rectangle(CInt((maxImage_CroppedRect.X - ZoomPictureBox1.ImageBounds.X) / ZoomPictureBox1.ZoomFactor), _
                                              CInt((maxImage_CroppedRect.Y - ZoomPictureBox1.ImageBounds.Y) / ZoomPictureBox1.ZoomFactor), _
                                              CInt(maxImage_CroppedRect.Width / ZoomPictureBox1.ZoomFactor), _
                                              CInt(maxImage_CroppedRect.Height / ZoomPictureBox1.ZoomFactor))
                ' The new bitmap has the source region's size, so the region is copied at 1:1
                ' rather than at screen size. A zero-sized selection throws here and is swallowed.
                Using tIMG As New Bitmap(cropRect.Width, cropRect.Height)
                    Using g As Graphics = Graphics.FromImage(tIMG)
                        g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                        g.DrawImage(ZoomPictureBox1.Image, New Rectangle(0, 0, cropRect.Width, cropRect.Height), cropRect, GraphicsUnit.Pixel)
                        saveJpegToFile(tIMG, cropImageFile)
                    End Using
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Debug aid that writes the zoom, control bounds and original and crop rectangles into lblMsg
    ''' at the form's top-left corner.
    ''' </summary>
    Private Sub tmrDebug_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
 tmrDebug.Tick
        Dim t As String
        t = ""
        t &= "ZoomFactor: " & ZoomPictureBox1.ZoomFactor
        t &= Environment.NewLine & "ImageBounds.X: " & ZoomPictureBox1.ImageBounds.X
        t &= Environment.NewLine & "ImageBounds.Y: " & ZoomPictureBox1.ImageBounds.Y
        t &= Environment.NewLine & "ImageBounds.Width: " & ZoomPictureBox1.ImageBounds.Width
        t &= Environment.NewLine & "ImageBounds.Height: " & ZoomPictureBox1.ImageBounds.Height
        t &= Environment.NewLine & "ZoomPictureBox1.Left: " & ZoomPictureBox1.Left
        t &= Environment.NewLine & "ZoomPictureBox1.Top: " & ZoomPictureBox1.Top
        t &= Environment.NewLine & "ZoomPictureBox1.Width: " & ZoomPictureBox1.Width
        t &= Environment.NewLine & "ZoomPictureBox1.Height: " & ZoomPictureBox1.Height
        t &= Environment.NewLine & "oimgRect.Left: " & maxImage_OriginalRect.Left
        t &= Environment.NewLine & "oimgRect.Top: " & maxImage_OriginalRect.Top
        t &= Environment.NewLine & "oimgRect.Width: " & maxImage_OriginalRect.Width
        t &= Environment.NewLine & "oimgRect.Height: " & maxImage_OriginalRect.Height
        t &= Environment.NewLine & "maxImage_CroppedRect.Left: " & maxImage_CroppedRect.Left
        t &= Environment.NewLine & "maxImage_CroppedRect.Top: " & maxImage_CroppedRect.Top
        t &= Environment.NewLine & "maxImage_CroppedRect.Width: " & maxImage_CroppedRect.Width
        t &= Environment.NewLine & "maxImage_CroppedRect.Height: " & maxImage_CroppedRect.Height

        lblMsg.Text = t
        lblMsg.Top = 0
        lblMsg.Left = 0
        lblMsg.Visible = True

    End Sub

    Private Sub ZoomSlowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
ZoomSlowToolStripMenuItem.Click
        setZoomSpeed("1")
    End Sub

    Private Sub ZoomMediumToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
ZoomMediumToolStripMenuItem.Click
        setZoomSpeed("2")
    End Sub

    Private Sub ZoomFastToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
ZoomFastToolStripMenuItem.Click
        setZoomSpeed("3")
    End Sub

    ''' <summary>
    ''' The rating is written against the currentIMG path. It is skipped while that path is the
    ''' temporary crop file or the picture has been rotated, and failures are silent. The rating
    ''' value comes from the favorites combo on the settings form.
    ''' </summary>
    Private Sub doAddToFavorites()
        If bBypassFavorite Then Exit Sub
        If currentIMG <> cropImageFile And Not maxImage_IsRotated Then
            Try
                setPicRating(frmSettings.cmboPicFavRating.Text, currentIMG, True)
                OverlayMessage("Favorite added")
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub picFavImg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFavImg.Click
        doAddToFavorites()
    End Sub

    ''' <summary>
    ''' The panels and arrows are always hidden; the thumbnail selector is hidden only when asked,
    ''' as in crop mode.
    ''' </summary>
    Public Sub doHideMaxControls(Optional ByVal hideimageselector As Boolean = False)
        pnlControls.Visible = False
        pnlMousewheel.Visible = False
        picPreviousImg.Visible = False
        picNextImg.Visible = False
        If hideimageselector AndAlso wbThumbChooser.Visible Then wbThumbChooser.Visible = False
    End Sub

    ''' <summary>
    ''' Clears the details overlay by turning its flag off and repainting; does nothing if the
    ''' overlay is already off. The menu check is left as it is.
    ''' </summary>
    Private Sub doUpdateGraphicsImage()
        If showingOverlayImageDetails Then
            showingOverlayImageDetails = False
            ZoomPictureBox1.Refresh()
        End If
    End Sub

    Private Sub picZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picZoom.Click
        doUpdateMaxMouseWheelCmd(1)
    End Sub

    Private Sub picNavigate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picNavigate.Click
        doUpdateMaxMouseWheelCmd(2)
    End Sub

    Private Sub picScrollH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picScrollH.Click
        doUpdateMaxMouseWheelCmd(3)
    End Sub

    Private Sub picScrollV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picScrollV.Click
        doUpdateMaxMouseWheelCmd(4)
    End Sub

#End Region

#Region "Image Info"

#End Region

#Region "Rotate Image"

    Private Sub picFlipX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFlipX.Click
        doFlipImage(True)
    End Sub

    Private Sub picFlipY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picFlipY.Click
        doFlipImage(False)
    End Sub

    ''' <summary>
    ''' True flips left to right (FlipX) and False top to bottom. The flip works on a clone of the
    ''' displayed image, so the shown bitmap is replaced, not changed in place. Animated GIFs are
    ''' left alone.
    ''' </summary>
    Private Sub doFlipImage(ByVal y As Boolean)
        If isAnimatedGifImage Then Exit Sub
        Try
            Dim imgRect As Rectangle = ZoomPictureBox1.ImageBounds
            Dim zoomFactor As Double = ZoomPictureBox1.ZoomFactor
            Dim tIMG As Bitmap = ZoomPictureBox1.Image.Clone
            tIMG.RotateFlip(If(y, RotateFlipType.RotateNoneFlipX, RotateFlipType.RotateNoneFlipY))
            doSetZoomImage(tIMG)
            tIMG.Dispose()
            ' If loading the flipped image reset the zoom, the old zoom and position are put back
            ' so the picture stays where it was.
            If zoomFactor <> ZoomPictureBox1.ZoomFactor Then
                ZoomPictureBox1.ZoomFactor = zoomFactor
                ZoomPictureBox1.ImagePosition = New Point(imgRect.X, imgRect.Y)
            End If

            If maxImage_IsCropped Then
                ' When the view shows a crop, the crop file is flipped too so it matches. Loading
                ' from a byte copy leaves the file unlocked, so it can be overwritten a few lines
                ' later.
                Using cIMG As New Bitmap(New MemoryStream(File.ReadAllBytes(cropImageFile)))
                    cIMG.RotateFlip(If(y, RotateFlipType.RotateNoneFlipX, RotateFlipType.RotateNoneFlipY))
                    Dim jgpEncoder As System.Drawing.Imaging.ImageCodecInfo = GetEncoder(Imaging.ImageFormat.Jpeg)
                    Using myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)
                        myEncoderParameters.Param(0) = New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 100L)
                        saveJpegToFile(cIMG, cropImageFile)
                    End Using
                End Using
            End If

        Catch ex As Exception
            MsgBox("Error flipping image")
        End Try

    End Sub

#End Region

#Region "Image Panning and Zooming"

    ''' <summary>
    ''' A coin flip for a slideshow picture. A draw below 50 sets zoom 1.2 and returns True, and any
    ''' other draw sets zoom 1 and returns False.
    ''' </summary>
    Public Function getPanZoomFactor() As Boolean
        Dim basenum As Long
        Dim p As Boolean
        Dim z As Double

        ' Reseeds VB's random generator from the system timer before the draw.
        Randomize()

        basenum = getRnd(100&, True)

        If basenum < 50 Then
            p = True
            z = 1.2
        Else
            p = False
            z = 1
        End If

        ZoomPictureBox1.ZoomFactor = z

        getPanZoomFactor = p
    End Function

#End Region

End Class
