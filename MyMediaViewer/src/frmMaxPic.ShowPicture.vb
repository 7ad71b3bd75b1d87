' Shows a picture full-screen in the form's zoomable picture box, either alone or as one half of a
' side-by-side pair. A_MaxPicIt resets the per-image state and sets the zoom and drag behaviour
' for the current mode. It then scales the image to a fraction of the screen and paints it onto
' the shared off-screen bitmap tBmp through the shared Graphics gr, adding an optional white frame
' and caption. A clone of the result goes to ZoomPictureBox1 through doSetZoomImage, with an
' optional alphaFade cross-fade. Animated GIFs skip the canvas and load straight into
' picAnimatedGif. graphicsCleanup must release tBmp and gr before a new canvas is built, and an
' optional drop-in animation then slides the form down from above its screen.
Imports System.IO
Imports System.Drawing
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Security.Permissions

Partial Public Class frmMaxPic
    Inherits EZFPExtendedForm


    ''' <summary>
    ''' pos picks the layout: 0 draws one image across the whole canvas and shows it; 1 builds a new
    ''' two-column canvas and draws into the left column without showing it; 2 draws into the right
    ''' column of the existing canvas and then shows it. When inImg is given it is drawn instead of
    ''' loading imgfile. If drawing fails once, the canvas is released and the draw retried at
    ''' fitted size. A second failure outside a slideshow reports out of memory and closes the form.
    ''' </summary>
    Public Sub A_MaxPicIt(ByVal imgfile As String,
                          Optional ByVal pos As Integer = 0,
                          Optional ByVal doAlphaFade As Boolean = False,
                          Optional ByVal addmsg As String = "",
                          Optional ByVal bNoBorder As Boolean = False,
                          Optional ByVal inImg As Image = Nothing,
                          Optional ByVal imgID As Integer = -1,
                          Optional ByVal animatedropin As Boolean = False,
                          Optional ByVal retainoriginalsize As Boolean = False,
                          Optional ByVal percentOfScreenSize As Double = 1.0, 'what percent of the screen should the pic take up by default
                          Optional ByVal imagetext As String = "",
                          Optional ByVal isSheetOnly As Boolean = False,
                          Optional ByVal zoomImageOnly As Boolean = False,
                          Optional ByVal lowerQuality As Boolean = False,
                          Optional ByVal fastdropin As Boolean = False,
                          Optional ByVal isRotating As Boolean = False,
                          Optional ByVal _isPlayerMaxImage As Boolean = False)

        ' w and h receive the scaled picture size, while ww and hh hold the canvas size, which can
        ' grow to the picture's natural size when ismoved is set.
        Dim w, h, ww, hh As Integer
        releaseGCMemory(False)

        Dim boxWidth As Integer = 10
        Dim boxHeight As Integer = 10

        Dim txtFontSize As Integer = 30 'max image label txt size 


        Dim ratio As Double

        Dim ismoved As Boolean = False

        Dim shouldDrawBorder As Boolean

        Dim tries As Integer = 0

        Dim aboveMeOffsetCorrection As Boolean = False 'set when the drop in movement takes too long and is cut short

        Dim topOfScreen As Integer
        Dim bottomOfScreen As Integer

        Dim hhh, www As Integer 'size of the picture including the room for the border and label

        initMaxPicSettings()

        ' animating stays True for the whole call when either drop-in style is requested; each
        ' exit path below sets it back to False.
        animating = animatedropin

        If animating = False Then animating = fastdropin ' so that topmovement of this screen is no longer an issue

        isPlayerMaxImage = _isPlayerMaxImage


        isThumbSheetOnly = isSheetOnly


        ' Builds a new timestamped path in the local temp folder on every call, so each shown
        ' image gets its own rotated-copy file name.
        rotatedImageFile = LocalAppDataTempFolder & "\rotatedimage" & generateDateTimeStamp() & ".jpg"

        If frmTagImage.Visible Then frmTagImage.Close()
        ' A new image always starts uncropped, unzoomed, unmoved and unrotated, so the shared
        ' flags are cleared before anything is drawn.
        maxImage_IsCropped = False 'reset bound var

        maxImage_IsZoomed = False 'reset bound var
        maxImage_IsMoved = False
        maxImage_IsRotated = False
        setMyBounds()

        ' Redisplaying the crop result or passing an empty name leaves currentIMG and currentMAXID
        ' unchanged. An imgID of -1 also keeps the previous ID.
        If Not imgfile.Equals(cropImageFile) And imgfile.Length > 0 Then
            currentMAXID = If(imgID = -1, currentMAXID, imgID)
            currentIMG = imgfile
        End If

        lblMsg.Visible = False


        ' Files shown from the temp folder do not replace currentIMGFolder, so it keeps pointing
        ' at the folder of the last library image.
        If Not Path.GetDirectoryName(currentIMG).Equals(LocalAppDataTempFolder) Then

            currentIMGFolder = Path.GetDirectoryName(currentIMG)
        End If

        ' The GIF timer's Tag is compared with the requested file, and a timer still running for a
        ' different file is stopped.
        If tmrAnimatedGif.Tag <> imgfile And tmrAnimatedGif.Enabled = True Then

            disableAnimatedGif()
        End If

        ' With GIF animation switched off in settings, isAnimatedGifImage is forced False so the
        ' file takes the normal bitmap path below.
        If bShowingMax Then
            If frmSettings.chkNoGifAnimations.Checked = False Then
                isAnimatedGif(currentIMG)

            Else
                isAnimatedGifImage = False ' no animation 
            End If
        End If


        cropImage = False


        ' Low-quality calls leave the navigation controls as they are.
        If lowerQuality = False Then
            If bMaxNav And isThumbSheetOnly = False Then
                setupMaxNav()
            Else
                doHideMaxControls(False)
            End If
        End If


        isZoomOnly = False

        ' Zoom-only and normal max view allow dragging and zooming around the mouse position. A
        ' thumb sheet allows dragging but no wheel zoom. Any other case fixes the image in place.
        If zoomImageOnly Then
            isZoomOnly = True
            ZoomPictureBox1.ZoomMode = ZoomPictureBox.ZoomType.MousePosition
            ZoomPictureBox1.EnableMouseDragging = True
            ZoomPictureBox1.EnableMouseWheelZooming = True


            If Not imgfile.Equals(cropImageFile) And imgfile.Length > 0 Then
                gPicture = imgfile
            End If

        ElseIf isThumbSheetOnly Then 'this will occur when only one sheet folder is detected
            ZoomPictureBox1.EnableMouseWheelZooming = False
            ZoomPictureBox1.EnableMouseDragging = True


        ElseIf bShowingMax Then
            ZoomPictureBox1.ZoomMode = ZoomPictureBox.ZoomType.MousePosition
            ZoomPictureBox1.EnableMouseDragging = True
            ' Wheel zooming is turned off when the wheel is set to a command other than 1 for the
            ' current media type, or when the slideshow is paused.
            If (mediaType = mediaTypes.movies And MaxVideoThumbMouseWheelCmd <> 1) Or
                (mediaType = mediaTypes.pictures And MaxImageThumbMouseWheelCmd <> 1) Or
                PauseSlideshowToolStripMenuItem.Checked Then
                ZoomPictureBox1.EnableMouseWheelZooming = False
            Else
                ZoomPictureBox1.EnableMouseWheelZooming = True


            End If

            If Not imgfile.Equals(cropImageFile) And imgfile.Length > 0 Then
                gPicture = imgfile
            End If

        Else
            ZoomPictureBox1.ZoomMode = ZoomPictureBox.ZoomType.CustomPosition
            ZoomPictureBox1.EnableMouseDragging = False
            ZoomPictureBox1.EnableMouseWheelZooming = False


        End If

        ' A slideshow takes the border choice from the settings checkbox and other views take it
        ' from the menu item; bNoBorder below overrides both.
        If bSlideShowOn Then
            If frmSettings.chkSlideshowBorder.Checked Then
                shouldDrawBorder = True
            Else
                shouldDrawBorder = False
            End If
        Else
            ZoomPictureBox1.ContextMenuStrip = PopupMenu2
            If ShowBorderToolStripMenuItem.Checked Then
                shouldDrawBorder = True
            Else
                shouldDrawBorder = False
            End If

        End If


        'animated gif placed in an extra picturebox control  for full rendering support
        picAnimatedGif.ContextMenuStrip = ZoomPictureBox1.ContextMenuStrip

        If bNoBorder Then shouldDrawBorder = False

        ' With no border, the frame insets and caption height become zero, so the geometry below
        ' reduces to centring the picture at w by h.
        If shouldDrawBorder = False Then '//hide outline and name props  
            boxWidth = 0
            txtFontSize = 0
            boxHeight = 0
        End If
        ' The loop runs at most twice. It exits after a GIF or after a successful draw, and
        ' Continue Do is taken only on the first failure, when tries is 1.
        Do 'just repeat until we can find a good size to display the photo at
            Dim bounds As Rectangle = Screen.FromControl(Me).Bounds

            ' Example: a 1920x1080 screen with percentOfScreenSize 0.9 gives ww 1728 and hh 972.
            ' The box is then placed at Top (1080-972)/2 = 54 and Left (1920-1728)/2 = 96.
            ww = CInt(bounds.Width * percentOfScreenSize)

            bounds = Screen.FromControl(Me).Bounds
            hh = CInt(bounds.Height * percentOfScreenSize)


            bounds = Screen.FromControl(Me).Bounds
            ' topOfScreen is one box height above the screen's Y coordinate and bottomOfScreen is
            ' that Y. The drop-in animation moves Me.Top between these two values.
            topOfScreen = bounds.Y - hh


            bounds = Screen.FromControl(Me).Bounds
            bottomOfScreen = bounds.Y

            bounds = Screen.FromControl(Me).Bounds
            ZoomPictureBox1.Top = CInt((bounds.Height - hh) / 2)
            bounds = Screen.FromControl(Me).Bounds
            ZoomPictureBox1.Left = CInt((bounds.Width - ww) / 2)


            ZoomPictureBox1.Width = ww
            ZoomPictureBox1.Height = hh


            ' GIF path: scales to fit, stretches the picture into picAnimatedGif, and leaves the
            ' loop without touching tBmp or gr.
            If isAnimatedGifImage Then

                getPictureDimensions(currentIMG, w, h, Nothing)

                ' The smaller of the two ratios is used so the whole image fits. Example: an
                ' 800x600 GIF in 1728x972 gives 2.16 against 1.62, so the ratio is 1.62 and the
                ' size 1296x972.
                If ww / w < hh / h Then
                    ratio = ww / w
                Else
                    ratio = hh / h
                End If

                w = CInt(w * ratio)
                h = CInt(h * ratio)
                picAnimatedGif.Visible = False

                bounds = Screen.FromControl(Me).Bounds
                picAnimatedGif.Top = CInt((bounds.Height - h) / 2)

                bounds = Screen.FromControl(Me).Bounds
                picAnimatedGif.Left = CInt((bounds.Width - w) / 2)


                picAnimatedGif.Width = w
                picAnimatedGif.Height = h

                picAnimatedGif.SizeMode = PictureBoxSizeMode.StretchImage
                ' The zoom box is hidden and messages are pumped before the load, so the GIF box
                ' takes the zoom box's place.
                ZoomPictureBox1.Visible = False
                DoEvents(False)


                picboximagefromstream(currentIMG, picAnimatedGif.Image)

                picAnimatedGif.Visible = True

                Visible = True

                Exit Do
            Else
                ' Re-enables normal painting of the zoom box for bitmap images.
                ZoomPictureBox1.bypassPaint = False 'start property repaint for bitmap thumb sheet code
                ZoomPictureBox1.Visible = True
                picAnimatedGif.Visible = False

                Try

                    Select Case pos

                        ' pos 0 and 1 start a new canvas, so the previous tBmp and gr are disposed
                        ' first. pos 2 keeps them so it can draw into the right column.
                        Case 0, 1
                            graphicsCleanup()

                    End Select


                    Dim posX As Integer = 0
                    Dim whereToPutPicture As Integer
                    Dim bmp As Bitmap

                    If IsNothing(inImg) Then
                        ' The extension is lower-cased before comparing, so ".WEBP" also goes to
                        ' the WebP loader.
                        If Not Path.GetExtension(imgfile).ToLower.Equals(".webp") Then
                            bmp = getIMGFromStream(imgfile) 'normal way to get bitmap
                        Else
                            bmp = getImageFromWebP(imgfile)
                        End If
                    Else
                        bmp = inImg
                    End If



                    Try
                        Dim xx As Integer

                        ' xx is the number of columns on the canvas and whereToPutPicture is the x
                        ' offset of this image's column. Example: ww 1728 with pos 2 gives
                        ' 864-pixel columns and offset 864.
                        Select Case pos
                            Case 0
                                xx = 1
                                whereToPutPicture = 0
                            Case 1
                                xx = 2
                                whereToPutPicture = 0
                            Case 2
                                xx = 2
                                whereToPutPicture = CInt(ww / 2)
                        End Select

                        Try
                            ' Drop-in parks the form one box height above its screen before it
                            ' becomes visible. This is skipped when isThereAScreenAboveMe reports
                            ' a screen there.
                            If animatedropin Then
                                If isThereAScreenAboveMe(Me) = False Then
                                    Me.Top = topOfScreen
                                End If
                            End If
                            Visible = True
                        Catch ex As Exception
                        End Try


                        ' Fits the picture to one column. Example: 4000x3000 in a single 1728x972
                        ' column gives 0.432 against 0.324, so the ratio is 0.324 and the picture
                        ' is 1296x972.
                        If (ww / xx) / bmp.Width < hh / bmp.Height Then
                            ratio = (ww / xx) / bmp.Width
                        Else
                            ratio = hh / bmp.Height
                        End If


                        If bShowingMax Then
                            If isAnimatedGifImage Then
                                ZoomPictureBox1.EnableMouseDragging = False
                                ZoomPictureBox1.EnableMouseWheelZooming = False
                            Else
                                ' Retain-detail mode draws an oversized picture at its natural
                                ' size (ratio 1) and sets ismoved so the canvas grows and is
                                ' zoomed out later. It applies only on the first try, so a retry
                                ' after a failure falls back to the fitted size.
                                ' retainoriginalsize forces natural size whatever the ratio.
                                If frmSettings.chkRetainDetailMaxPic.Checked And Not lowerQuality And tries = 0 Then
                                    If ratio < 1 Then
                                        ismoved = True
                                        ratio = 1
                                    Else
                                        ismoved = False
                                    End If
                                Else
                                    ismoved = False
                                End If

                                If retainoriginalsize Then
                                    ismoved = True
                                    ratio = 1
                                End If

                            End If

                        End If


                        w = CInt(bmp.Width * ratio)
                        h = CInt(bmp.Height * ratio)

                        ' The canvas grows to at least the picture's size. Example: a 4000x3000
                        ' picture at ratio 1 turns a 1728x972 canvas into 4000x3000.
                        If ismoved Then
                            If w > ww Then
                                ww = w
                            End If
                            If h > hh Then
                                hh = h
                            End If
                            If bShowingMax AndAlso (bmp.Height > My.Settings.MaxImagePixelSize Or bmp.Width > My.Settings.MaxImagePixelSize) Then
                                FlushMemory() 'this is a very large picture, clear mem cache before loading to make sure we have as much resources to load as possible
                            End If

                        End If

                        ' The frame keeps the picture's aspect ratio. Example with w 1296, h 972
                        ' and txtFontSize 30: when moved, the frame grows to hhh 1002 and www
                        ' 1336. Otherwise the picture shrinks inside the frame to hhh 942 and www
                        ' 1256. Either way boxWidth is 40.
                        If shouldDrawBorder Then

                            If bSlideShowOn = False And ismoved Then
                                hhh = h + txtFontSize
                                www = CInt((hhh / h) * w)
                                boxWidth = www - w
                            Else
                                hhh = h - txtFontSize
                                www = CInt((hhh / h) * w)
                                boxWidth = w - www
                            End If

                        Else
                            hhh = h
                            www = w
                        End If

                        ' A grown frame can be larger than the canvas, so the canvas is enlarged
                        ' to hold it.
                        If bSlideShowOn = False And ismoved Then
                            If hhh > hh Then hh = hhh
                            If www > ww Then ww = www
                        End If


                        ' posX centres the content within its column. Example: in a 1728-wide
                        ' single column, a 1296-wide picture gets posX (1728-1296)/2 = 216.
                        If bSlideShowOn = False And ismoved Then
                            posX = CInt((ww / xx - www) / 2)
                        Else
                            Select Case pos
                                Case 0
                                    posX = CInt((ww / xx - w) / 2)
                                Case 1
                                    posX = CInt((ww / xx - w) / 2)
                                Case 2
                                    posX = CInt((ww / xx - w) / 2)
                            End Select

                        End If


                        Try


                            ' A new black canvas of ww by hh is created only for pos 0 and 1. pos
                            ' 2 reuses the canvas and gr left by the previous call.
                            Select Case pos
                                Case 0, 1
                                    tBmp = New Bitmap(ww, hh)
                                    gr = Graphics.FromImage(tBmp)


                                    gr.Clear(Color.Black)


                            End Select

                            ' Layering: a white rectangle forms the frame, a black rectangle one
                            ' pixel larger than the picture area forms the outline, and the
                            ' picture is drawn on top. Example (not moved): white 1296x972 at
                            ' (216,0) and picture 1256x942 at (236,5). That leaves a 20-pixel side
                            ' border, 5 pixels at the top and 25 pixels below for the caption.
                            If shouldDrawBorder Then

                                Using sw As New SolidBrush(Color.White)

                                    If bSlideShowOn = False And ismoved Then
                                        gr.FillRectangle(sw, whereToPutPicture + posX, CInt(((hh - hhh) / 2)), www, hhh)
                                    Else
                                        gr.FillRectangle(sw, whereToPutPicture + posX, CInt(((hh - h) / 2)), w, h)
                                    End If


                                End Using

                                Using Outline As New SolidBrush(Color.Black)

                                    If bSlideShowOn = False And ismoved Then
                                        gr.FillRectangle(Outline, New Rectangle(whereToPutPicture + posX + CInt(boxWidth / 2) - 1, CInt(((hh - hhh) / 2)) + CInt(boxHeight / 2) - 1, w + 2, h + 2))
                                    Else
                                        gr.FillRectangle(Outline, New Rectangle(whereToPutPicture + posX + CInt(boxWidth / 2) - 1, CInt(((hh - h) / 2)) + CInt(boxHeight / 2) - 1, www + 2, hhh + 2))

                                    End If

                                End Using
                            End If
                            ' maxImage_OriginalRect records where the picture landed on the
                            ' canvas.
                            If bSlideShowOn = False And ismoved Then
                                maxImage_OriginalRect = New Rectangle(whereToPutPicture + posX + CInt(boxWidth / 2), CInt(((hh - hhh) / 2)) + CInt(boxHeight / 2), w, h)
                                gr.DrawImage(bmp, maxImage_OriginalRect)
                            Else
                                maxImage_OriginalRect = New Rectangle(whereToPutPicture + posX + CInt(boxWidth / 2), CInt(((hh - h) / 2)) + CInt(boxHeight / 2), www, hhh)
                                gr.DrawImage(bmp, maxImage_OriginalRect)
                            End If

                            ' A successful draw resets tries, so the check after the block lets
                            ' the loop exit.
                            tries = 0

                        Catch ex As Exception

                            ' Any exception while building the canvas counts as a failed try.
                            tries += 1


                        End Try

                    Finally
                        ' bmp may be the caller's inImg. It is kept only after a first drawing
                        ' failure, so that the retry can draw it again.
                        If bmp IsNot Nothing AndAlso (tries <> 1 OrElse bmp IsNot inImg) Then bmp.Dispose()
                    End Try

                    ' The first failure releases the canvas and redraws it. A later failure in a
                    ' slideshow is passed over without a message, and the method goes on to the
                    ' caption.
                    If tries <> 0 Then
                        If tries = 1 Then
                            graphicsCleanup()
                            Continue Do
                        End If
                        If Not bSlideShowOn Then
                            MsgBox("Out of memory!" & vbNewLine & vbNewLine &
                               "File: " & currentIMG & vbNewLine &
                               "Size: " &
                               convertNumbertoData(FileLen(currentIMG)), MsgBoxStyle.Critical)
                            Me.Close()
                            animating = False
                            Exit Sub
                        End If

                    End If

                    Using sf As New StringFormat
                        If shouldDrawBorder Then


                            ' The caption size comes from getDPIElementValue, not txtFontSize. It
                            ' is drawn centred in an 18-pixel-high box under the picture and
                            ' trimmed with an ellipsis when too long.
                            Using fnt As New Font("Tahoma", CInt(getDPIElementValue(0, 0, "max_label_font_size")))

                                Dim rectf As RectangleF

                                sf.Alignment = StringAlignment.Center
                                sf.LineAlignment = StringAlignment.Center
                                sf.Trimming = StringTrimming.EllipsisCharacter

                                If bSlideShowOn = False And ismoved Then
                                    rectf = New Rectangle(whereToPutPicture + posX, CInt(((hh - hhh) / 2)) + boxHeight + h, www, 18)
                                Else
                                    rectf = New Rectangle(whereToPutPicture + posX + CInt(boxWidth / 2), CInt(((hh - h) / 2)) + CInt(boxHeight / 2) + hhh + 4, www, 18)

                                End If

                                Using s As New SolidBrush(Color.Gray)
                                    If imagetext.Length > 0 Then
                                        gr.DrawString(imagetext, fnt, s, rectf, sf)
                                    Else
                                        ' Without imagetext, the caption is the part of the name
                                        ' after the last backslash, with ".jpg" removed
                                        ' case-sensitively and spaced out. Example:
                                        ' "C:\pics\cat.jpg" becomes "c a t ". Only the local
                                        ' parameter is overwritten.
                                        imgfile = spaceIt(Replace(Mid(imgfile, InStrRev(imgfile, "\") + 1), ".jpg", ""))
                                        gr.DrawString(imgfile, fnt, s, rectf, sf)
                                    End If
                                End Using
                            End Using
                        End If
                        ' Slideshow messages are drawn only for slideshows other than the main
                        ' one.
                        If bSlideShowOn = True And addmsg.Trim.Length > 0 And Not bIsMainSlideShow Then
                            doDrawSlideShowMsg(addmsg, 9, False)
                        End If
                    End Using
                    ' pos 1 only prepares the left column, so only pos 0 and 2 put the canvas on
                    ' screen.
                    Select Case pos
                        Case 0, 2
                            ' A fade needs a picture already on screen and blends from a copy of
                            ' it into tBmp. A set bypassAlphaFade is consumed here, so it skips
                            ' the fade for this one call only.
                            If IsNothing(Me.ZoomPictureBox1.Image) = False Then


                                If bShowingMax Then
                                    If FadeTransitionToolStripMenuItem1.Checked And Not isRotating And Not bypassAlphaFade Then
                                        Dim t_bmp As New Bitmap(ZoomPictureBox1.Image)

                                        alphaFade(t_bmp, tBmp, 0.03F)
                                    Else
                                        bypassAlphaFade = False
                                        doSetZoomImage(tBmp)
                                    End If
                                Else
                                    If frmSettings.chkSlideshowFade.Checked And PanAndZoomToolStripMenuItem.Checked = False And Not bypassAlphaFade Then
                                        Dim t_bmp As New Bitmap(ZoomPictureBox1.Image)
                                        alphaFade(t_bmp, tBmp, 0.03F)

                                    Else
                                        bypassAlphaFade = False
                                        doSetZoomImage(tBmp)
                                    End If

                                End If

                            End If

                            If ismoved Then
                                ZoomPictureBox1.Width = tBmp.Width
                                ZoomPictureBox1.Height = tBmp.Height
                            End If

                            ' The fade stops at partial opacity, so the finished canvas is set
                            ' again here to show it fully.
                            doSetZoomImage(tBmp)
                            If ismoved Then
                                ' Zooms an enlarged canvas out to fit the screen. Example: a
                                ' 4000x3000 canvas on 1920x1080 gives 0.48 against 0.36, so the
                                ' zoom factor is 0.36. With retainoriginalsize the zoom factor is
                                ' left unchanged.
                                If ismoved And retainoriginalsize = False Then
                                    If (Screen.FromControl(Me).Bounds.Width / ww) < (Screen.FromControl(Me).Bounds.Height / hh) Then
                                        ZoomPictureBox1.ZoomFactor = CDbl(Screen.FromControl(Me).Bounds.Width / ww)
                                    Else
                                        ZoomPictureBox1.ZoomFactor = CDbl(Screen.FromControl(Me).Bounds.Height / hh)
                                    End If
                                End If

                                ' Centres the zoomed image on the screen using its displayed
                                ' bounds.
                                ZoomPictureBox1.ImagePosition = New Point(CInt((Screen.FromControl(Me).Bounds.Width - ZoomPictureBox1.ImageBounds.Width) / 2), CInt((Screen.FromControl(Me).Bounds.Height - ZoomPictureBox1.ImageBounds.Height) / 2))

                            End If

                            OverlayImageDetails()


                        Case Else


                    End Select
                Catch ex As Exception


                    animating = False
                    Exit Sub
                End Try


                Exit Do


            End If

        Loop


        ' Low-quality calls skip every post-display step: the message-pump counter, inImg
        ' disposal, the drop-in animation, selector highlighting and tips.
        If lowerQuality = False Then

            ' On every 50th displayed image, DoEvents is called with True instead of the usual
            ' False.
            totalimgs += 1
            If totalimgs >= 50 Then
                totalimgs = 0
                DoEvents(True)
            End If


            If IsNothing(inImg) = False Then
                inImg.Dispose()
                inImg = Nothing
            End If


            If isAnimatedGifImage = False Then
                If ShowFileDetailsToolStripMenuItem.Checked = False Then

                    If isThereAScreenAboveMe(Me) = False Then


                        ' Drop-in is skipped while thumbnails are being generated.
                        If (animatedropin Or fastdropin) AndAlso frmMain.areImageThumbnailsBeingGenerated = False Then
                            elapsedTimerInit()


                            If aboveMeOffsetCorrection = False Then

                                Me.Top = topOfScreen
                                DoEvents(False)
                                ' The slide moves 5 pixels per step, or 20 for fast drop-in.
                                ' Example: hh 972 takes about 195 steps, or 49 fast. A slide still
                                ' running after 2 seconds is cut short and the form snaps into
                                ' place.
                                Dim movespeed As Integer = If(fastdropin, 20, 5)
                                For h1 = 1 To bottomOfScreen - topOfScreen Step movespeed
                                    Me.Top = CInt(topOfScreen + h1)

                                    If elapsedTime() >= 2.0 Then
                                        aboveMeOffsetCorrection = True
                                        Exit For
                                    End If
                                    DoEvents(False)


                                Next
                            End If
                            Me.Top = bottomOfScreen


                            ' The bounce follows only a normal drop-in that finished within 3
                            ' seconds. It lifts the form 40 and then 20 pixels in 4-pixel steps,
                            ' with 10 ms pauses between steps.
                            If elapsedTime() < 3 And Not aboveMeOffsetCorrection And Not fastdropin Then

                                'if until here and still under 3 sec. then apply rummble affect
                                For p = 40 To 20 Step -20

                                    For b = 0 To p Step 4
                                        Me.Top = CInt(bottomOfScreen - b)


                                        Sleep(10)
                                        DoEvents(False)
                                    Next

                                    For b = p To 0 Step -4
                                        Me.Top = CInt(bottomOfScreen - b)


                                        Sleep(10)
                                        DoEvents(False)
                                    Next
                                Next


                            End If


                        End If


                    End If

                End If

            End If

            ' Whatever happened above, the form ends at its screen's top edge.
            Me.Top = bottomOfScreen
            animating = False
            doHighlightImageSelectorItem()
            ' In picture navigation mode a tip may be shown. If it is, TopMost is dropped so the
            ' tip can stay in front, the navigation controls are shown, and the popup menu opens
            ' 200 pixels in from the screen's corner.
            If bMaxNav And mediaType = mediaTypes.pictures Then
                With frmDidYouKnow
                    .showTips(0, Me, False, False, False, False, Nothing, "")
                    If frmDidYouKnow.Visible Then
                        TopMost = False
                        doToggleMaxNavControls(True)
                        doToggleThumbnailSelector(True)
                        frmDidYouKnow.BringToFront()
                        PopupMenu2.Show(New Point(Screen.FromControl(Me).Bounds.Left + 200, Screen.FromControl(Me).Bounds.Top + 200))
                    End If
                End With
            End If
        End If
        animating = False
    End Sub

    ''' <summary>
    ''' Disposes the image currently in the box and stores a clone of the argument, so the caller
    ''' keeps its own bitmap (tBmp stays usable for later draws and fades).
    ''' </summary>
    Private Sub doSetZoomImage(ByRef _bmp As Bitmap)
        If IsNothing(ZoomPictureBox1.Image) = False Then
            ZoomPictureBox1.Image.Dispose()
        End If

        ZoomPictureBox1.Image = CType(_bmp.Clone, Drawing.Image)
    End Sub

    ''' <summary>
    ''' Looks up one pictures row by ID and returns a multi-line text of its name, date, size, type,
    ''' dimensions and category. It returns an empty string when no row matches. Null rating, width
    ''' and height become 0, and the type stays empty when the file no longer exists.
    ''' </summary>
    Private Function doBuildImageProperties(ByVal imgID As Integer) As String
        Dim imgProps As New System.Text.StringBuilder
        imgProps.Clear()
        Dim lst As List(Of pictures) = getImagesBySQLHelper("SELECT * FROM pictures WHERE ID = {0}", imgID)

        If lst.Count > 0 Then

            Dim fileType As String = ""
            If File.Exists(lst(0).fullpath & lst(0).filename) Then fileType = Path.GetExtension(lst(0).fullpath & lst(0).filename) : fileType = fileType.Replace(".", "")

            Dim imgRating As String = IIf(isNull(lst(0).rating), 0, lst(0).rating)


            Dim imgW As Integer = IIf(isNull(lst(0).width), 0, lst(0).width)


            Dim imgH As Integer = IIf(isNull(lst(0).height), 0, lst(0).height)

            imgProps.Append("Filename: " & lst(0).fullpath & lst(0).filename & vbNewLine)
            imgProps.Append("Date: " & lst(0).filedate.Value.ToShortDateString & vbNewLine)
            imgProps.Append("Filesize: " & convertNumbertoData(lst(0).filesize.Value) & vbNewLine)
            imgProps.Append("Type: " & fileType & vbNewLine)
            imgProps.Append("Dimensions: " & imgW & "w" & " x " & imgH & "h" & vbNewLine)
            imgProps.Append("Category: " & lst(0).category & vbNewLine)

        End If
        lst = Nothing
        Return imgProps.ToString
    End Function


    ''' <summary>
    ''' Moves the highlight class in the thumbnail chooser to the element whose id is currentMAXID
    ''' and scrolls its "_target" element into view. It runs only for non-movie media, with the
    ''' chooser visible and loaded, navigation on and no slideshow.
    ''' </summary>
    Private Sub doHighlightImageSelectorItem()
        If mediaType <> mediaTypes.movies Then
            If wbThumbChooser.Visible Then
                If bMaxNav And Not bypassShowNav And Not bSlideShowOn Then
                    If IsNothing(tblPictures) Then Exit Sub
                    If IsNothing(wbThumbChooser.Document) Then Exit Sub
                    If currentMAXID <> -1 Then
                        execJSScript(wbThumbChooser, "$('.ezfp-img-selector-highlight').each(function(){ $(this).removeClass('ezfp-img-selector-highlight'); });", False)
                        execJSScript(wbThumbChooser, "$('#" & currentMAXID & "').addClass('ezfp-img-selector-highlight');", False)
                        execJSScript(wbThumbChooser, "scrollSelectedElementIntoView('#" & currentMAXID & "_target'); ", False)


                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each pass draws toImage over fromImage at opacity myAlpha. Because the passes build up on
    ''' fromImage, the picture grows more opaque with every frame. At 0.03 the loop runs about 24
    ''' frames, while max view or a paused slideshow forces 0.3, giving three frames at 0, 0.3 and
    ''' 0.6. fromImage is disposed at the end, so callers pass a fresh copy.
    ''' </summary>
    Public Sub alphaFade(ByRef fromImage As Bitmap, ByRef toImage As Bitmap, Optional ByVal alphaspeed As Single = 0.03)

        Dim myAlpha As Single = 0.0F
        If bShowingMax Or PauseSlideshowToolStripMenuItem.Checked Then alphaspeed = 0.3F
        Do While myAlpha < 0.7
            Using g As Graphics = Graphics.FromImage(fromImage)
                Using ia As New System.Drawing.Imaging.ImageAttributes
                    ' The identity matrix keeps the colours and scales only the alpha channel by
                    ' myAlpha.
                    Dim cm As New Imaging.ColorMatrix(New Single()() _
                      {
                        New Single() {1.0F, 0.0F, 0.0F, 0.0F, 0.0F},
                        New Single() {0.0F, 1.0F, 0.0F, 0.0F, 0.0F},
                        New Single() {0.0F, 0.0F, 1.0F, 0.0F, 0.0F},
                        New Single() {0.0F, 0.0F, 0.0F, myAlpha, 0.0F},
                        New Single() {0.0F, 0.0F, 0.0F, 0.0F, 1.0F}
                      })


                    ia.SetColorMatrix(cm, Imaging.ColorMatrixFlag.[Default], Imaging.ColorAdjustType.Bitmap)
                    g.DrawImage(toImage, New Rectangle(0, 0, toImage.Width, toImage.Height), 0, 0, toImage.Width, toImage.Height, GraphicsUnit.Pixel, ia)

                End Using
            End Using

            myAlpha += alphaspeed
            ' The loop blocks the UI thread, so each frame is pushed into the box and painted at
            ' once with Refresh.
            doSetZoomImage(fromImage)
            ZoomPictureBox1.Refresh()
        Loop
        fromImage.Dispose()
    End Sub

    ''' <summary>
    ''' Puts a space after every character. Example: "cat" becomes "c a t ", trailing space
    ''' included.
    ''' </summary>
    Public Function spaceIt(ByVal txt As String) As String
        Dim addspace As String = ""
        For a = 1 To Len(txt)
            addspace = addspace & Mid(txt, a, 1) & " "
        Next
        Return addspace
    End Function

    ''' <summary>
    ''' Copies whatever is on screen inside the form-relative rectangle, overlapping windows
    ''' included, and saves it as JPEG. The form is refreshed first so its current contents are
    ''' painted.
    ''' </summary>
    Private Sub saveFormAsJPG(ByVal frm As Form, ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer, ByVal fileName As String)
        frm.Refresh()

        Dim rect As New Rectangle(x, y, width, height)
        Dim point As Point = frm.PointToScreen(rect.Location)

        Using myImage As New Bitmap(rect.Width, rect.Height)
            Using g As Graphics = Graphics.FromImage(myImage)
                g.CopyFromScreen(
                             New Point(point.X,
                                      point.Y),
                             Point.Empty, rect.Size)
            End Using
            myImage.Save(fileName, Imaging.ImageFormat.Jpeg)
        End Using

    End Sub


    ''' <summary>
    ''' Disposes the shared canvas and its Graphics and ignores any exception. Both fields still
    ''' hold the disposed objects afterwards, and the next pos 0 or 1 call replaces them.
    ''' </summary>
    Public Sub graphicsCleanup()

        Try
            If IsNothing(gr) = False Then gr.Dispose()
            If IsNothing(tBmp) = False Then tBmp.Dispose()
        Catch ex As Exception

        End Try

    End Sub

End Class
