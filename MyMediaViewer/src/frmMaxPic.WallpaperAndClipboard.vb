' Shows the current image in a slideshow with pan and zoom effects, and saves it to a capture file
' for use as desktop wallpaper or for the clipboard. doCaptureImage is the shared first step for
' both uses. It writes captureImageFile by copying the source or cropped file, or by grabbing the
' screen, and callers act only if that file exists afterwards. Pan/zoom picks a focus point and
' then steps ZoomFactor while pumping messages so each step is drawn. Pausing switches the zoom
' mode between following the mouse and using the custom focus point.
Imports System.Drawing.Imaging
Imports System.IO
Imports ExpTreeLib
Imports HtmlAgilityPack

Partial Public Class frmMaxPic
    Inherits EZFPExtendedForm

    Private Structure ImageDetailsObject

        Dim imageName As String
        Dim imageDetails As String
        Dim overlayFont As String
    End Structure

#Region "Pan and Zoom"

    ''' <summary>
    ''' Picks one of five focus points around the centre of the primary screen: cases 1 to 4 sit 150
    ''' px up, 200 px right, 150 px down or 200 px left, and any other value is the centre. On a
    ''' 1920x1080 screen, case 2 gives (1160, 540). The zoom then moves in steps of 0.002, so 1.0 to
    ''' 1.2 takes about 100 redraws.
    ''' </summary>
    Public Sub PanZoomImage(ByVal zoomout As Boolean)
        Dim x As Integer = 200
        Dim y As Integer = 150
        Dim i As Long = getRnd(5, True)
        Select Case i
            Case 1
                ZoomPictureBox1.customZoomPoint = New Point(CInt(Screen.PrimaryScreen.Bounds.Width / 2), CInt(Screen.PrimaryScreen.Bounds.Height / 2) - y)
            Case 2
                ZoomPictureBox1.customZoomPoint = New Point(CInt(Screen.PrimaryScreen.Bounds.Width / 2) + x, CInt(Screen.PrimaryScreen.Bounds.Height / 2))
            Case 3
                ZoomPictureBox1.customZoomPoint = New Point(CInt(Screen.PrimaryScreen.Bounds.Width / 2), CInt(Screen.PrimaryScreen.Bounds.Height / 2) + y)
            Case 4
                ZoomPictureBox1.customZoomPoint = New Point(CInt(Screen.PrimaryScreen.Bounds.Width / 2) - x, CInt(Screen.PrimaryScreen.Bounds.Height / 2))
            Case Else
                ZoomPictureBox1.customZoomPoint = New Point(CInt(Screen.PrimaryScreen.Bounds.Width / 2), CInt(Screen.PrimaryScreen.Bounds.Height / 2))
        End Select
        If zoomout Then
            ' Stops at the first factor not above 1.0; floating-point steps may leave it slightly
            ' below.
            While ZoomPictureBox1.ZoomFactor > 1.0
                ZoomPictureBox1.ZoomFactor -= 0.002
                DoEvents(False)
            End While
        Else
            While ZoomPictureBox1.ZoomFactor < 1.2
                ZoomPictureBox1.ZoomFactor += 0.002
                DoEvents(False)
            End While
        End If
    End Sub

    Private Sub PanAndZoomToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles PanAndZoomToolStripMenuItem.Click
        PanAndZoomToolStripMenuItem.Checked = Not PanAndZoomToolStripMenuItem.Checked
        ' Saves the toggled state under "slideshow_pan" as the string "True" or "False" via CStr.
        setConfigValueByParam("slideshow_pan", CStr(PanAndZoomToolStripMenuItem.Checked), Nothing, False, False)
    End Sub

    Private Sub ExitMenuToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitMenuToolStripMenuItem.Click
        ' Leaving the menu resumes a paused slideshow.
        If PauseSlideshowToolStripMenuItem.Checked Then doTogglePauseSlideshow()
    End Sub

    ''' <summary>
    ''' While paused, zoom follows the mouse and navigation controls are set up; on resume, zoom
    ''' goes back to the custom point that PanZoomImage sets.
    ''' </summary>
    Private Sub doTogglePauseSlideshow()
        PauseSlideshowToolStripMenuItem.Checked = Not PauseSlideshowToolStripMenuItem.Checked
        PauseSlideshowToolStripMenuItem.Tag = 0
        If PauseSlideshowToolStripMenuItem.Checked Then
            ZoomPictureBox1.ZoomMode = ZoomPictureBox.ZoomType.MousePosition
            setupMaxNav()
        Else
            ZoomPictureBox1.ZoomMode = ZoomPictureBox.ZoomType.CustomPosition
        End If
        DoEvents(False)
    End Sub

#End Region

#Region "Desktop Wallpaper"

    Public Sub doSetImageAsDesktopWallpaper(isScreenshot As Boolean, Optional infilename As String = "")
        ' An empty filename does nothing.
        If Not (infilename.Length > 0) Then Exit Sub
        Dim desktopImgFile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        ' Falls back to LocalAppDataFolder when the Pictures folder path is empty; the next line
        ' ensures a trailing backslash either way.
        If desktopImgFile.Length = 0 Then desktopImgFile = LocalAppDataFolder & "\"
        If Not desktopImgFile.EndsWith("\") Then desktopImgFile &= "\"
        ' The fixed file name means each call replaces the previous wallpaper copy, which is
        ' deleted first.
        desktopImgFile &= "ezfp-desktop-wallpaper.jpg"
        KillFiles(desktopImgFile, False)
        FileCopy(infilename, desktopImgFile)
        setDesktopWallpaper(desktopImgFile)
        OverlayMessage("Desktop wallpaper set")
    End Sub

    Private Sub picSetWallpaper_Click(sender As System.Object, e As System.EventArgs) Handles picSetWallpaper.Click
        doCaptureImage()
        ' Acts only if the capture produced a file; a failed capture leaves none.
        If File.Exists(captureImageFile) Then doSetImageAsDesktopWallpaper(False, captureImageFile)
    End Sub

    Public Sub doCaptureImage()
        Dim isJpeg As Boolean = True

        ' Runs before the rectangle is measured and before any screen grab.
        doHideMaxControls(False)
        calcMaxImageCurrentRect()
        Try
            ' Remove any earlier capture first, because File.Copy below does not overwrite. Since
            ' errors are reported rather than raised, a failed capture leaves no file, which
            ' callers check for.
            KillFiles(captureImageFile, False)
            ' These lines clamp the image rectangle to the form. For example, with form X=0 and
            ' Width=1920 and an image at X=-100 with Width=2200: x=0, wx=2100, and since 2100 >
            ' 1920, w=1920.
            Dim x As Integer = If(maxImage_CurrentRect.X < Me.Bounds.X, Me.Bounds.X, maxImage_CurrentRect.X)
            Dim y As Integer = If(maxImage_CurrentRect.Y < Me.Bounds.Y, Me.Bounds.Y, maxImage_CurrentRect.Y)
            Dim wx As Integer = If(maxImage_CurrentRect.X < Me.Bounds.X, maxImage_CurrentRect.Width + maxImage_CurrentRect.X, maxImage_CurrentRect.Width)
            Dim wy As Integer = If(maxImage_CurrentRect.Y < Me.Bounds.Y, maxImage_CurrentRect.Height + maxImage_CurrentRect.Y, maxImage_CurrentRect.Height)
            Dim w As Integer = If(x + wx > Me.Bounds.Width, Me.Bounds.Width - x, wx)
            Dim h As Integer = If(y + wy > Me.Bounds.Height, Me.Bounds.Height - y, wy)
            maxImage_ZoomedRect = New Rectangle(x, y, w, h)
            ' An image that is neither rotated nor zoomed is copied straight from disk, keeping
            ' full resolution; otherwise the on-screen pixels are captured.
            If Not maxImage_IsRotated And Not maxImage_IsZoomed Then
                Select Case maxImage_IsCropped
                    Case False
                        File.Copy(currentIMG, captureImageFile)
                    ' isJpeg is always True here, so this case matches a cropped image and copies
                    ' the cropped file.
                    Case isJpeg
                        File.Copy(cropImageFile, captureImageFile)
                End Select
            Else
                ' Waits 300 ms and processes pending messages so the grab reflects the current
                ' display.
                Sleep(300)
                DoEvents(False)

                Dim screenGrabber As New ScreenShot.ScreenCapture
                ' Captures the whole screen that holds the form, at that screen's size.
                Using theImage As System.Drawing.Bitmap = screenGrabber.CaptureDeskTopRectangle(New Rectangle(Screen.FromControl(Me).Bounds.Left, Screen.FromControl(Me).Bounds.Top, Screen.FromControl(Me).Bounds.Width, _
                                                  Screen.FromControl(Me).Bounds.Height), Screen.FromControl(Me).Bounds.Width, Screen.FromControl(Me).Bounds.Height, Me)


                    ' Get a Jpeg image codec
                    Dim jgpEncoder As ImageCodecInfo = GetEncoder(ImageFormat.Jpeg)

                    ' Create an EncoderParameters object.
                    ' An EncoderParameters object has an array of EncoderParameter
                    ' objects. In this case, there is only one
                    ' EncoderParameter object in the array.
                    Using myEncoderParameters As New EncoderParameters(1)

                        ' Save the image as a JPEG file with quality level.
                        myEncoderParameters.Param(0) = New EncoderParameter(Encoder.Quality, 100L)
                        Dim cropArea As Rectangle
                        ' A rotated image keeps the full screen grab; a zoomed one is cut to the
                        ' clamped rectangle, whose form coordinates are used as pixel offsets into
                        ' the grab.
                        If maxImage_IsRotated Then
                            cropArea = New Rectangle(0, 0, theImage.Width, theImage.Height)
                        Else
                            cropArea = New Rectangle(maxImage_ZoomedRect.X, maxImage_ZoomedRect.Y, maxImage_ZoomedRect.Width, maxImage_ZoomedRect.Height)
                        End If
                        Using bmpImage As New Bitmap(cropArea.Width, cropArea.Height)
                            Using g As Graphics = Graphics.FromImage(bmpImage)
                                g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                                g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                                g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
                                g.DrawImage(theImage, New Rectangle(0, 0, cropArea.Width, cropArea.Height), cropArea, GraphicsUnit.Pixel)
                                saveJpegToFile(bmpImage, captureImageFile)
                            End Using
                        End Using

                    End Using
                End Using
            End If
        Catch ex As Exception
            ' Errors are shown as an overlay message and not raised.
            OverlayMessage(ex.Message)
        End Try

    End Sub

#End Region

    Private Sub CopyToClipboardToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyToClipboardToolStripMenuItem.Click
        doCopyImage()
    End Sub

    Public Sub doDeleteImage()
        ' The process list is rebuilt with only the current image; deletion goes ahead only if it
        ' was added.
        frmEZFPProcessFiles.lvwProcessFiles.Items.Clear()
        frmEZFPProcessFiles.doAddFileToList(currentIMG, 1, CStr(currentMAXID))
        If frmEZFPProcessFiles.lvwProcessFiles.Items.Count > 0 Then
            ' The index is looked up before deleting, while the ID is still in tblPictures.
            Dim nextIndex As Integer = tblPictures.FindIndex(Function(t As pictures) t.ID.Equals(currentMAXID))
            If frmSettings.chkNeverPromptOnDelete.Checked Then OverlayMessage("Deleting image...")

            If frmMain.deleteImage(True, -1, "", Me) Then
                ' Removes the thumbnail element whose id is the picture ID followed by "_target"
                ' from the thumbnail browser.
                execJSScript(wbThumbChooser, "$('#" & CStr(currentMAXID) & "_target').remove();", False)
                ' If the ID was not found (-1), navigation goes to the last picture; an index at
                ' or past the count wraps to 0, so with totalPictureCount 9 and nextIndex 9 it
                ' shows index 0.
                If nextIndex < 0 Then nextIndex = totalPictureCount - 1
                If nextIndex >= totalPictureCount Then nextIndex = 0
                doMaxNav(1, nextIndex)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same capture-then-check pattern as the wallpaper handler; the clipboard gets the capture
    ''' file, not the source file.
    ''' </summary>
    Public Sub doCopyImage()
        doCaptureImage()
        If File.Exists(captureImageFile) Then
            CopyImageFileToClipboard(captureImageFile)
            OverlayMessage("Image copied")
        End If
    End Sub

    Private Sub CopyFilenameToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CopyFilenameToolStripMenuItem.Click
        copyTextToClipboard(currentIMG)
        OverlayMessage("Filename copied")
    End Sub

    Private Sub wbThumbChooser_DocumentCompleted(sender As Object, e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles wbThumbChooser.DocumentCompleted
        ' Mouse-over events are attached only for real pages, not blank ones.
        If Not isBlankPage(e.Url.AbsoluteUri) Then attachWebBrowserMouseOverEvent(Me, wbThumbChooser)
    End Sub

    Private Sub DeleteImageFromComputerToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DeleteImageFromComputerToolStripMenuItem.Click
        doDeleteImage()
    End Sub

End Class
