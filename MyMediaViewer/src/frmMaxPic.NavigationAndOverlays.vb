' Drives the full-screen viewer's navigation, rotation and text overlays. Moving the pointer near
' the screen edges shows the navigation arrows and the control panel, and moving it near the
' bottom shows a thumbnail strip. The arrows call doMaxNav, which steps through tblPictures with
' wraparound or passes the step to frmMediaInfo. Holding a rotate button runs tmrRotateImg, which
' saves and snapshots the image on its first tick and then turns the snapshot 5 degrees per tick.
' File details are gathered by bgwImageDetails into _ImageDetailsObject, keyed by currentIMG, and
' painted on a translucent panel, while lblMsg shows short messages until Timer1 hides it.
Option Explicit On

Imports System.Data.SqlServerCe
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports MediaInfoNET
Imports System.Text
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports Microsoft.WindowsAPICodePack.Shell
Imports Imazen.WebP

Partial Public Class frmMaxPic
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Lets script in the thumbnail page call this form's public members and clears the cached
    ''' details. It then picks the overlay font, falling back from Lucida Sans Typewriter to
    ''' Consolas to Courier New; if none of them is installed, Courier New is kept anyway.
    ''' </summary>
    Private Sub frmMaxPic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        wbThumbChooser.ObjectForScripting = Me
        isAnimatedGifImage = False

        _ImageDetailsObject = New ImageDetailsObject

        With _ImageDetailsObject
            .imageDetails = ""
            .imageName = ""
            .overlayFont = "Lucida Sans Typewriter"

            If Not IsFontInstalled(.overlayFont) Then
                .overlayFont = "Consolas"

                If Not IsFontInstalled(.overlayFont) Then
                    .overlayFont = "Courier New"
                End If
            End If

        End With

        ' Both picture controls share one set of mouse handlers, so wheel, press, move and release
        ' behave the same whichever control is showing the image.
        AddHandler ZoomPictureBox1.MouseWheel, AddressOf ImageMouseWheel
        AddHandler ZoomPictureBox1.MouseDown, AddressOf ImageMouseDown
        AddHandler ZoomPictureBox1.MouseMove, AddressOf ImageMouseMove
        AddHandler ZoomPictureBox1.MouseUp, AddressOf ImageMouseUp

        AddHandler picAnimatedGif.MouseWheel, AddressOf ImageMouseWheel
        AddHandler picAnimatedGif.MouseDown, AddressOf ImageMouseDown
        AddHandler picAnimatedGif.MouseMove, AddressOf ImageMouseMove
        AddHandler picAnimatedGif.MouseUp, AddressOf ImageMouseUp

        initMaxPicSettings()

    End Sub

    Private Sub AddToFavoritesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToFavoritesToolStripMenuItem.Click
        doAddToFavorites()
    End Sub

    Private Sub PopupMenu2_Closing(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripDropDownClosingEventArgs) Handles PopupMenu2.Closing

    End Sub

    ''' <summary>
    ''' Cancels the menu when only the thumb sheet is shown. Otherwise items tagged "ALL" show for
    ''' every media type, and all other items show only for pictures. The four wheel items act as a
    ''' radio group: at most one is checked, the one whose number from 1 to 4 matches the wheel
    ''' setting for the current type. Movies use the video setting and everything else uses the
    ''' image setting. For example, a picture with MaxImageThumbMouseWheelCmd = 3 checks only the
    ''' horizontal-scroll item.
    ''' </summary>
    Private Sub PopupMenu2_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PopupMenu2.Opening

        If isThumbSheetOnly Then

            e.Cancel = True

        Else
            Dim menuItem As ToolStripItem
            For Each menuItem In PopupMenu2.Items
                If menuItem.Tag = "ALL" Or mediaType = mediaTypes.pictures Then
                    menuItem.Visible = True
                Else
                    menuItem.Visible = False
                End If
            Next

            ZoomImageToolStripMenuItem.Checked = IIf(mediaType = mediaTypes.movies, IIf(MaxVideoThumbMouseWheelCmd = 1, True, False), IIf(MaxImageThumbMouseWheelCmd = 1, True, False))
            NavigateImagesToolStripMenuItem.Checked = IIf(mediaType = mediaTypes.movies, IIf(MaxVideoThumbMouseWheelCmd = 2, True, False), IIf(MaxImageThumbMouseWheelCmd = 2, True, False))
            ScrollImageHorizontallyToolStripMenuItem.Checked = IIf(mediaType = mediaTypes.movies, IIf(MaxVideoThumbMouseWheelCmd = 3, True, False), IIf(MaxImageThumbMouseWheelCmd = 3, True, False))
            ScrollImageVerticallyToolStripMenuItem.Checked = IIf(mediaType = mediaTypes.movies, IIf(MaxVideoThumbMouseWheelCmd = 4, True, False), IIf(MaxImageThumbMouseWheelCmd = 4, True, False))

            ' Only the pictures branch shows MaxPicThumbnail again, so the wallpaper and
            ' save-picture items stay hidden in this menu for every type.
            MaxPicThumbnailToolStripMenuItem.Visible = False
            SetAsDesktopWallpaperToolStripMenuItem.Visible = False
            SavePictureToolStripMenuItem.Visible = False

            Select Case mediaType
                Case mediaTypes.movies

                    doCreateSaveImageToMenuSelection(SaveImageToToolStripMenuItem, False)

                Case mediaTypes.pictures

                    doCreateSaveImageToMenuSelection(SaveImageToToolStripMenuItem, False)

                    MaxPicThumbnailToolStripMenuItem.Visible = True
                    doCreateThumbnailMenuSelection(SetAsThumbnailForToolStripMenuItem, 3)

                    If bViewingImageFavorites Then
                        AddToFavoritesToolStripMenuItem.Visible = False
                    Else
                        AddToFavoritesToolStripMenuItem.Visible = True
                    End If

            End Select
        End If

    End Sub

    Private Sub frmMaxPic_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        If bMaxNav And Not animating Then

            handleNavArrows(e)
            handleThumbSelector(e)

        End If

    End Sub

    ''' <summary>
    ''' Times lblMsg by counting ticks. OverlayMessage sets the counter to 1, the first two ticks
    ''' move it to 2 and then 3, and the third tick finds 3, stops the timer and hides the label. At
    ''' that point the details overlay is redrawn if it is switched on.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If showingOverlayMsg >= 3 Then

            showingOverlayMsg = 0
            Timer1.Enabled = False

            If showingOverlayImageDetails Then
                OverlayImageDetails()
            End If

            lblMsg.Visible = False

        Else

            showingOverlayMsg += 1

        End If

    End Sub

    ''' <summary>
    ''' Moves by i pictures (-1 for previous, 1 for next), or jumps to index selectIdx when that is
    ''' 0 or more. Movies are handled by frmMediaInfo, and so are pictures while that form is
    ''' visible. Otherwise the index is computed here, the main window's selection is kept in step,
    ''' and the picture is loaded through A_MaxPicIt.
    ''' </summary>
    Public Sub doMaxNav(ByVal i As Integer, Optional ByVal selectIdx As Integer = -1)

        ' With the direction at zero, a rotate timer that is still running adds nothing to the
        ' angle of the new image.
        rotateimgdir = 0

        Try

            Select Case mediaType
                Case mediaTypes.movies
                    frmMediaInfo.navMovieInfo(i)
                Case mediaTypes.pictures
                    If frmMediaInfo.Visible Then

                        frmMediaInfo.doPicNav(i)

                    Else

                        If currentMAXID > -1 Or selectIdx > -1 Then

                            Dim thumbID As Integer

                            If selectIdx > -1 Then

                                thumbID = selectIdx

                            Else

                                ' Wraps at both ends, using totalPictureCount as the list length.
                                ' With 10 pictures, index 0 minus 1 becomes 9, and index 9 plus 1
                                ' becomes 0. If currentMAXID is not found, FindIndex gives -1, so
                                ' next lands on 0 and previous gives -2, which becomes the last
                                ' picture.
                                thumbID = tblPictures.FindIndex(Function(t) t.ID.Equals(currentMAXID))
                                thumbID += i

                                If thumbID < 0 Then
                                    thumbID = totalPictureCount - 1
                                End If
                                If thumbID >= totalPictureCount Then
                                    thumbID = 0
                                End If

                            End If

                            Dim pic As pictures = tblPictures.Item(thumbID)

                            ' Touches the main window only when the picture is not already
                            ' selected there, so an existing multi-selection is kept.
                            If Not frmMain.getSelectedImages_ContainsID(pic.ID) Then

                                frmMain.selectPictureInList("", "", pic.ID, -1)
                                frmMain.doHighlightMediaOnPage(pic.ID, True, False)

                            End If

                            A_MaxPicIt(pic.fullpath + pic.filename,
                                0,
                                False,
                                "",
                                False,
                                Nothing,
                                pic.ID,
                                False,
                                False,
                                1,
                                "",
                                False,
                                False,
                                False,
                                False,
                                False,
                                False)

                        End If
                    End If
            End Select

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Puts img, rotated by the absolute angle, into the box and then disposes the picture it
    ''' replaced. Because img is the rotateIMG snapshot and not pb.Image, each tick turns the same
    ''' source again rather than turning the previous result. Returns without change when either
    ''' image is missing.
    ''' </summary>
    Private Sub RotateImage(ByVal pb As ZoomPictureBox, ByVal img As Image, ByVal angle As Single)
        If img Is Nothing OrElse pb.Image Is Nothing Then Return
        Dim oldImage As Image = pb.Image
        pb.Image = RotatePictureBox.Utilities.RotateImage(img, angle)
        If oldImage IsNot Nothing Then
            oldImage.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Rotates about the centre on a canvas the same size as the source: move the origin to the
    ''' centre, rotate, move back, then draw. Parts that fall outside the canvas are cut off, and
    ''' uncovered areas stay empty. For example, a 200 by 100 image turned 90 degrees covers x 50 to
    ''' 150 and y -50 to 150.
    ''' </summary>
    Private Function RotateImageByAngle(ByVal oldBitmap As System.Drawing.Image, ByVal angle As Single) As Bitmap

        Dim newBitmap As New Bitmap(oldBitmap.Width, oldBitmap.Height)

        newBitmap.SetResolution(oldBitmap.HorizontalResolution, oldBitmap.VerticalResolution)

        Dim g As Graphics = Graphics.FromImage(newBitmap)

        g.TranslateTransform(oldBitmap.Width / 2, oldBitmap.Height / 2)
        g.RotateTransform(angle)
        g.TranslateTransform(oldBitmap.Width / 2 * (-1), oldBitmap.Height / 2 * (-1))

        g.DrawImage(oldBitmap, New Point(0, 0))

        Return newBitmap

    End Function

    ''' <summary>
    ''' Fills the RoundedRectangle path with anti-aliasing, then restores the caller's smoothing
    ''' mode. A null graphics throws ArgumentNullException.
    ''' </summary>
    Public Shared Sub FillRoundedRectangle(ByVal graphics As Graphics, ByVal rectangle As Rectangle, ByVal brush As Brush, ByVal radius As Integer)
        If graphics Is Nothing Then
            Throw New ArgumentNullException("graphics")
        End If
        Dim state As SmoothingMode = graphics.SmoothingMode
        graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim path As GraphicsPath = RoundedRectangle(rectangle, radius)
        graphics.FillPath(brush, path)
        graphics.SmoothingMode = state
    End Sub

    ''' <summary>
    ''' Builds the outline clockwise from the top edge. Straight edges stop d (twice the radius)
    ''' short of each corner, and each corner is a quarter arc in a d by d square, starting at -90
    ''' for top right, 0 for bottom right, 90 for bottom left and 180 for top left. For example, a
    ''' 100 by 40 rectangle with radius 10 has d = 20 and a top edge from x 20 to 80.
    ''' </summary>
    Public Shared Function RoundedRectangle(ByVal r As Rectangle, ByVal radius As Integer) As GraphicsPath

        Dim gp As GraphicsPath = New GraphicsPath()
        Dim d As Integer = radius * 2

        gp.AddLine((r.Left + d), r.Top, (r.Right - d), r.Top)
        gp.AddArc(Rectangle.FromLTRB((r.Right - d), r.Top, r.Right, (r.Top + d)), -90, 90)
        gp.AddLine(r.Right, (r.Top + d), r.Right, (r.Bottom - d))
        gp.AddArc(Rectangle.FromLTRB((r.Right - d), (r.Bottom - d), r.Right, r.Bottom), 0, 90)
        gp.AddLine((r.Right - d), r.Bottom, (r.Left + d), r.Bottom)
        gp.AddArc(Rectangle.FromLTRB(r.Left, (r.Bottom - d), (r.Left + d), r.Bottom), 90, 90)
        gp.AddLine(r.Left, (r.Bottom - d), r.Left, (r.Top + d))
        gp.AddArc(Rectangle.FromLTRB(r.Left, r.Top, (r.Left + d), (r.Top + d)), 180, 90)

        gp.CloseFigure()

        Return gp

    End Function

    Public Sub showMaxPicture(ByVal id As Integer)

        doGlobalShowMaxPicture(id, False)

    End Sub

    ''' <summary>
    ''' Returns true within 100 pixels of the left, top or right edge of this form's screen, or
    ''' within 50 pixels of its bottom. On a 1920 by 1080 screen, X 1850 gives true, (960, 1040)
    ''' gives true because 1040 exceeds 1030, and (960, 500) gives false.
    ''' </summary>
    Private Function showMaxNavControls(ByRef e As MouseEventArgs) As Boolean

        If e.X < 100 Or e.Y < 100 Or e.X > Screen.FromControl(Me).Bounds.Width - 100 Then
            Return True
        ElseIf e.Y > Screen.FromControl(Me).Bounds.Height - 50 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' When showing, sizes the panel in multiples of the close button's width and aligns it to the
    ''' screen's right edge. The width is 3 buttons in a slideshow, otherwise 7, or 8 when the
    ''' favorite button is shown. When hiding, it redraws the details, because they are painted
    ''' directly on the image box and a refresh wipes them.
    ''' </summary>
    Private Sub doToggleMaxNavControls(ByVal show As Boolean)

        Select Case show

            Case True

                picPreviousImg.Visible = True
                picPreviousImg.BringToFront()

                picNextImg.Visible = True
                picNextImg.BringToFront()

                pnlControls.Visible = True
                pnlControls.BringToFront()

                picSetWallpaper.Visible = True

                If bSlideShowOn Then

                    pnlMousewheel.Visible = False

                    picCloseImg.Visible = True
                    picFavImg.Visible = True
                    picSetWallpaper.Visible = True

                    picCropImg.Visible = False
                    picFlipX.Visible = False
                    picFlipY.Visible = False
                    picRotateLeft.Visible = False
                    picRotateRight.Visible = False

                    pnlControls.Width = picCloseImg.Width * 3

                Else

                    picCropImg.Visible = True
                    picFlipX.Visible = True
                    picFlipY.Visible = True
                    picRotateLeft.Visible = True
                    picRotateRight.Visible = True
                    pnlMousewheel.Visible = True

                    pnlMousewheel.BringToFront()

                    If mediaType = mediaTypes.movies Or bViewingImageFavorites Then
                        picFavImg.Visible = False
                        pnlControls.Width = picCloseImg.Width * 7
                    Else
                        picFavImg.Visible = True
                        pnlControls.Width = picCloseImg.Width * 8
                    End If

                End If

                pnlControls.Left = Screen.FromControl(Me).Bounds.Width - pnlControls.Width

            Case False

                doHideMaxControls(False)

                If showingOverlayImageDetails Then
                    ZoomPictureBox1.Refresh()
                    OverlayImageDetails()
                End If

        End Select

    End Sub

    Private Sub doToggleThumbnailSelector(ByVal show As Boolean)

        Select Case show

            Case True And Not animating

                ' The strip is 150 pixels tall at 96 DPI and scales with EZFP_DPI, so at 144 DPI
                ' it is 225 pixels, placed full width along the form's bottom.
                Dim thmHeight As Integer = CInt(150 * (EZFP_DPI / 96))

                wbThumbChooser.Width = Me.Width
                wbThumbChooser.Height = thmHeight
                wbThumbChooser.Left = 0
                wbThumbChooser.Top = Me.Height - thmHeight

                wbThumbChooser.Visible = True
                wbThumbChooser.SendToBack()

                doHighlightImageSelectorItem()

                wbThumbChooser.BringToFront()

            Case False

                wbThumbChooser.Visible = False

                If showingOverlayImageDetails Then
                    ZoomPictureBox1.Refresh()
                    OverlayImageDetails()
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Shows the strip when the pointer is within 10 pixels of the form's bottom and hides it
    ''' elsewhere. Movies and the category and folder pages never get the strip. It also needs the
    ''' menu option checked, navigation mode on, no bypass and no slideshow. The toggle runs only
    ''' when visibility would actually change.
    ''' </summary>
    Private Sub handleThumbSelector(ByVal e As System.Windows.Forms.MouseEventArgs)

        If frmDidYouKnow.Visible Then Exit Sub

        Select Case mediaType
            Case mediaTypes.pictures
                Select Case iImagePage
                    Case IMAGE_PAGE_CATEGORIES, IMAGE_PAGE_FOLDERS
                        Exit Sub
                End Select
            Case mediaTypes.movies
                Exit Sub
        End Select

        If Not ShowImageSelectorToolStripMenuItem.Checked Then Exit Sub

        If bMaxNav And Not bypassShowNav And Not bSlideShowOn Then
            If e.Y > Me.Height - 10 Then
                If Not wbThumbChooser.Visible Then
                    doToggleThumbnailSelector(True)
                End If
            Else
                If wbThumbChooser.Visible Then
                    doToggleThumbnailSelector(False)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Uses the same 100-pixel left, top and right bands as showMaxNavControls, but not its bottom
    ''' band. picPreviousImg.Visible records whether the controls are out, so the toggle runs only
    ''' when the pointer enters or leaves a band.
    ''' </summary>
    Private Sub handleNavArrows(ByVal e As System.Windows.Forms.MouseEventArgs)

        If frmDidYouKnow.Visible Then Exit Sub

        If bMaxNav And Not bypassShowNav Then
            If e.X < 100 Or e.Y < 100 Or e.X > Screen.FromControl(Me).Bounds.Width - 100 Then
                If Not picPreviousImg.Visible Then
                    doToggleMaxNavControls(True)
                End If
            Else
                If picPreviousImg.Visible Then
                    doToggleMaxNavControls(False)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' While the slideshow is paused the arrow does not navigate; instead it stores its direction
    ''' in the pause item's Tag (-1 here, 1 for next).
    ''' </summary>
    Private Sub picPreviousImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picPreviousImg.MouseUp

        If PauseSlideshowToolStripMenuItem.Checked Then
            PauseSlideshowToolStripMenuItem.Tag = -1
        Else
            doMaxNav(-1)
        End If


    End Sub

    Private Sub picNextImg_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picNextImg.MouseUp

        If PauseSlideshowToolStripMenuItem.Checked Then
            PauseSlideshowToolStripMenuItem.Tag = 1
        Else
            doMaxNav(1)
        End If

    End Sub

    ''' <summary>
    ''' Pressing starts continuous turning in the button's direction; releasing passes 0, which
    ''' stops the turning and renders the final angle.
    ''' </summary>
    Private Sub picRotateRight_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRotateRight.MouseDown

        doToggleRotate(1)

    End Sub

    Private Sub picRotateRight_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRotateRight.MouseUp

        doToggleRotate(0)

    End Sub

    Private Sub picRotateLeft_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRotateLeft.MouseDown

        doToggleRotate(-1)

    End Sub

    Private Sub picRotateLeft_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picRotateLeft.MouseUp

        doToggleRotate(0)

    End Sub

    ''' <summary>
    ''' Stores the direction, which each tick multiplies by 5 degrees. A value of 0 stops the timer
    ''' and rebuilds the zoom image from currentIMG at angRotate. Any other value only makes sure
    ''' the timer is running.
    ''' </summary>
    Private Sub doToggleRotate(ByVal cmd As Integer)

        rotateimgdir = cmd

        Select Case cmd
            Case 0

                tmrRotateImg.Enabled = False

                Dim bZoomedImage As Bitmap = RotatePictureBox.Utilities.RotateImage(getIMGFromStream(currentIMG), angRotate)
                doSetZoomImage(bZoomedImage)

            Case Else

                If tmrRotateImg.Enabled = False Then
                    tmrRotateImg.Enabled = True
                End If

        End Select

    End Sub

    ''' <summary>
    ''' The first tick of a rotation resets the angle and saves the shown picture to
    ''' rotatedImageFile as a JPEG. It points currentIMG at that file if it was written, reloads it,
    ''' and copies it into rotateIMG. Later ticks only step the angle and redraw from rotateIMG.
    ''' When the box has no image, the timer stops itself.
    ''' </summary>
    Private Sub tmrRotateImg_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRotateImg.Tick

        If Not IsNothing(ZoomPictureBox1.Image) Then

            If Not maxImage_IsRotated Then

                angRotate = 0

                KillFiles(rotatedImageFile, False)

                Dim jgpEncoder As ImageCodecInfo
                jgpEncoder = GetEncoder(ImageFormat.Jpeg)

                Using myEncoderParameters As New EncoderParameters(1)

                    myEncoderParameters.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, 100L)

                    saveJpegToFile(ZoomPictureBox1.Image, rotatedImageFile)

                End Using

                If File.Exists(rotatedImageFile) Then
                    currentIMG = rotatedImageFile
                End If

                A_MaxPicIt(currentIMG, 0, False, "", True, Nothing, -1, False, False, 1, "", False, False, True, False, True, False)

                maxImage_IsRotated = True

                rotateIMG = New Bitmap(ZoomPictureBox1.Width, ZoomPictureBox1.Height)

                Using g As Graphics = Graphics.FromImage(rotateIMG)

                    g.CompositingQuality = Drawing2D.CompositingQuality.HighQuality
                    g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
                    g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

                    g.DrawImage(ZoomPictureBox1.Image, 0, 0, ZoomPictureBox1.Image.Width, ZoomPictureBox1.Image.Height)

                End Using

            End If

            ' Wraps the angle: 360 plus 5 gives 365, which becomes 0, and 0 minus 5 gives -5,
            ' which becomes 360.
            angRotate += rotateimgdir * 5
            If angRotate > 360 Then
                angRotate = 0
            End If
            If angRotate < 0 Then
                angRotate = 360
            End If

            RotateImage(ZoomPictureBox1, rotateIMG, angRotate)

        Else
            tmrRotateImg.Enabled = False
        End If

    End Sub

    Private Sub ShowBorderAndLabelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowBorderAndLabelToolStripMenuItem.Click

        frmSettings.chkSlideshowBorder.Checked = Not frmSettings.chkSlideshowBorder.Checked

    End Sub

    Private Sub SaveAsSearchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsSearchToolStripMenuItem.Click
        Me.TopMost = False
        saveSearchCriteria("", False)
        Me.TopMost = True
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and recomputes only when currentIMG differs from the cached name, so
    ''' showing the overlay again for the same picture reuses the stored text. The text is the
    ''' general media info, then a new line and the advanced image details.
    ''' </summary>
    Private Sub bgwImageDetails_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwImageDetails.DoWork

        Try

            If _ImageDetailsObject.imageName <> currentIMG Then

                _ImageDetailsObject.imageName = currentIMG
                _ImageDetailsObject.imageDetails = getMediaInfo(_ImageDetailsObject.imageName, StreamKind.General, "", 1)
                _ImageDetailsObject.imageDetails += vbCrLf & getAdvancedImageDetails(_ImageDetailsObject.imageName, 1).ToString

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. If the cache matches the picture now shown, it is painted. Otherwise
    ''' the picture changed during the lookup, so another lookup is started, which can run because
    ''' the worker is now idle.
    ''' </summary>
    Private Sub bgwImageDetails_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwImageDetails.RunWorkerCompleted

        If _ImageDetailsObject.imageName = currentIMG Then
            OverlayImageDetailsComplete()
        Else
            OverlayImageDetails()
        End If

    End Sub

    ''' <summary>
    ''' Paints straight onto the image box with CreateGraphics, so the drawing is lost on the next
    ''' repaint. Nothing is drawn when the text is blank. DoEvents lets the hidden label clear from
    ''' the screen first.
    ''' </summary>
    Public Sub OverlayImageDetailsComplete()

        Try

            If _ImageDetailsObject.imageDetails.Trim.Length > 0 Then

                lblMsg.Visible = False

                DoEvents(False)

                Dim g As Graphics = ZoomPictureBox1.CreateGraphics()

                Using f As Font = New Font(_ImageDetailsObject.overlayFont, 11, FontStyle.Bold, GraphicsUnit.Pixel)

                    Using sf As StringFormat = New StringFormat()

                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Near

                        Dim gp As New Drawing2D.GraphicsPath

                        gp.AddString(_ImageDetailsObject.imageDetails, f.FontFamily, f.Style, f.Size, New Point(5, 5), sf)

                        ' The measured bounds set the panel width to the text width plus 30
                        ' pixels, over the full screen height, so text 400 pixels wide gets a
                        ' 430-pixel panel. An alpha of 160 leaves the picture partly visible
                        ' behind it.
                        Dim rect As RectangleF = gp.GetBounds()

                        Using br As New SolidBrush(System.Drawing.Color.FromArgb(160, ColorTranslator.FromHtml("#000000")))

                            g.FillRectangle(br, 0, 0, rect.Width + 30, Screen.FromControl(Me).Bounds.Height)

                        End Using

                        Using br As New SolidBrush(Color.White)

                            g.DrawString(_ImageDetailsObject.imageDetails, f,
                                                 br,
                                                 New RectangleF(5, 5,
                                                                Screen.FromControl(Me).Bounds.Width,
                                                                Screen.FromControl(Me).Bounds.Height),
                                                 sf)

                        End Using


                    End Using

                End Using

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Works only for pictures on the images page, outside slideshows, with the max view open and
    ''' the details option checked. The flag it sets tells other methods to repaint the details
    ''' after hiding controls. A request made while the worker is busy is dropped; the completion
    ''' handler catches up if the picture changed in the meantime.
    ''' </summary>
    Public Sub OverlayImageDetails()

        If (Not bSlideShowOn) And (bShowingMax) And (mediaType = mediaTypes.pictures) And (iImagePage = IMAGE_PAGE_IMAGES) Then

            If ShowFileDetailsToolStripMenuItem.Checked Then

                showingOverlayImageDetails = True
                lblMsg.Visible = False

                If Not bgwImageDetails.IsBusy Then
                    bgwImageDetails.RunWorkerAsync()
                End If

            End If

        End If

    End Sub

    ''' <summary>
    ''' Calling again while a message is showing moves it to the top-left and restarts the
    ''' three-tick countdown.
    ''' </summary>
    Public Sub OverlayMessage(ByRef msg As String)

        lblMsg.Text = msg
        lblMsg.Top = 0
        lblMsg.Left = 0
        lblMsg.Visible = True

        showingOverlayMsg = 1
        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Shows the zoom as a percentage, so a ZoomFactor of 1.5 gives "150%". It skips this while
    ''' cropping or showing an animated GIF, but always sets the zoomed flag.
    ''' </summary>
    Private Sub doZoomFactor()

        If Not cropImage And Not isAnimatedGifImage Then
            ZoomPictureBox1.EnableMouseWheelZooming = True
            OverlayMessage(CInt(ZoomPictureBox1.ZoomFactor * 100) & "%")
        End If

        maxImage_IsZoomed = True

    End Sub

    Private Sub KeepImageQualityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        frmSettings.chkRetainDetailMaxPic.Checked = Not frmSettings.chkRetainDetailMaxPic.Checked
        unloadme()

    End Sub

    Private Sub FadeTransitionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FadeTransitionToolStripMenuItem.Click

        frmSettings.chkSlideshowFade.Checked = Not frmSettings.chkSlideshowFade.Checked

    End Sub

    ''' <summary>
    ''' With no target name, shows a dialog that opens in the last folder used (kept in Tag) with
    ''' the current file name filled in. After OK it loops until FindWindow finds no "Save image as"
    ''' window. It then copies infilename if given, otherwise captureImageFile.
    ''' </summary>
    Public Sub doSaveImageAs(ByVal isScreenShot As Boolean, Optional ByVal newfilename As String = "", Optional ByVal infilename As String = "")

        If newfilename.Length = 0 Then

            If SaveFileDialog1.Tag <> "" Then
                SaveFileDialog1.InitialDirectory = SaveFileDialog1.Tag
            End If
            SaveFileDialog1.FileName = splitFileAndPath(currentIMG, False)
            SaveFileDialog1.Title = "Save image as"

            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then

                SaveFileDialog1.Tag = splitFileAndPath(SaveFileDialog1.FileName, True)
                newfilename = SaveFileDialog1.FileName

                Dim h As IntPtr = CType(1, IntPtr)

                Do While h.ToInt32 <> 0
                    h = FindWindow(vbNullString, "Save image as")
                Loop

            End If

        End If

        If newfilename.Length > 0 Then

            ' Stops edge movement from bringing the controls back during the copy; it is cleared
            ' afterwards whether the copy succeeds or fails.
            bypassShowNav = True
            doHideMaxControls(False)

            Try

                FileCopy(If(infilename.Length > 0, infilename, captureImageFile), newfilename)

                Call OverlayMessage("Image saved")

            Catch ex As Exception

                frmEZFPMessageBox.showEZFPMsgBox("Unable to save image!", MsgBoxStyle.Critical, MsgBoxStyle.OkOnly, "EazyFlixPix", "", False, False, Nothing, 0, "", False, 0, False, 0, Nothing, False, False, Nothing, False, "", False, False, "", False, False, False, False)

            End Try

            bypassShowNav = False

        End If

    End Sub

    ''' <summary>
    ''' Hides the controls and lets pending messages run so they are off screen. It then captures
    ''' the whole monitor this form is on and saves it as a JPEG at quality 100, disposing the
    ''' bitmap afterwards.
    ''' </summary>
    Public Sub doSaveImageScreenshot(ByVal filename As String)

        doHideMaxControls(True)
        DoEvents(False)

        Dim capturer As ScreenShot.ScreenCapture = New ScreenShot.ScreenCapture()
        Dim croppedImage As Bitmap = capturer.CaptureDeskTopRectangle(New Rectangle(Screen.FromControl(Me).Bounds.Left, _
                                                                                            Screen.FromControl(Me).Bounds.Top, _
                                                                                            Screen.FromControl(Me).Bounds.Width, _
                                                                                            Screen.FromControl(Me).Bounds.Height), _
                                                                                            Screen.FromControl(Me).Bounds.Width, _
                                                                                            Screen.FromControl(Me).Bounds.Height, Me)

        Using croppedImage

            Dim jgpEncoder As ImageCodecInfo
            jgpEncoder = GetEncoder(ImageFormat.Jpeg)

            Using myEncoderParameters As New EncoderParameters(1)

                myEncoderParameters.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, 100L)

                croppedImage.Save(filename, jgpEncoder, myEncoderParameters)

            End Using


        End Using

    End Sub

End Class
