' Opens and closes the full-screen picture and slideshow view, draws centered status messages onto
' a screenshot canvas, saves the current slideshow query as rows of a Slideshow table, and builds
' a sideways-scrolling HTML thumbnail strip in an embedded browser. doBuildImageSelector writes
' the strip once to a temp HTML file. Page script then calls back through window.external into
' doAppendImageSelectorImages, which asks getImageSelectorImages for the next block of images
' before or after those already loaded. ns and nt hold the lowest and highest tblPictures indexes
' emitted so far. imgSelectorCol holds emitted IDs until unloadme clears it, so a rebuild without
' that call would skip images already listed.
Imports System.Drawing.Text

Partial Public Class frmMaxPic
    Inherits EZFPExtendedForm

    ''' <summary>
    ''' Lowest tblPictures index emitted into the strip; case 2 of getImageSelectorImages sets it,
    ''' and case 1 moves it down.
    ''' </summary>
    Private ns As Integer
    ''' <summary>
    ''' Highest tblPictures index emitted into the strip; case 2 sets it, and case 3 moves it up.
    ''' </summary>
    Private nt As Integer
    ''' <summary>
    ''' Set on the first initMaxPicSettings call and never reset here, so config values are read
    ''' into the menu only once per form instance.
    ''' </summary>
    Private nu As Boolean

    ''' <summary>
    ''' Closes the view. The main-slideshow path only hides the form and clears flags. Every other
    ''' path also disposes the shown image, stops Timer1 and the animated gif, blanks the strip, and
    ''' hands focus back to the embedded player or the main window.
    ''' </summary>
    Public Sub unloadme()
        maxImage_IsRotated = False

        ' Disposal errors are swallowed so the rest of the teardown still runs.
        Try
            angRotate = 0
            If Not IsNothing(rotateIMG) Then rotateIMG.Dispose()
        Catch ex As Exception

        End Try

        ' Reload main screen data if it needs to be refreshed after deleteing or changing images
        If bRefreshImagesInDisplay Then
            bRefreshImagesInDisplay = False
            frmMain.doRefreshImagesInFolder()
        End If

        ' Emitted IDs are dropped so the next strip lists every image again instead of skipping
        ' these as duplicates.
        imgSelectorCol.Clear()
        isAnimatedGifImage = False

        If tmrDebug.Enabled Then tmrDebug.Enabled = False

        graphicsCleanup()
        showingOverlayImageDetails = False

        showGlobalMouseCursor(True)
        Me.Cursor = Cursors.Hand

        ' The early exit leaves the picture box image, Timer1 and the browser content in place,
        ' and frmMain is not re-shown.
        If bIsMainSlideShow Then
            Me.Hide()
            bMaxNav = False
            bShowingMax = False
            bSlideShowOn = False
            Exit Sub
        End If

        ' Reset known states with each call to this function.
        If Not IsNothing(Me.ZoomPictureBox1.Image) Then Me.ZoomPictureBox1.Image.Dispose()
        Me.ZoomPictureBox1.Image = Nothing
        Me.Hide()
        totalimgs = 0
        ' A view opened from the embedded player returns focus there. Otherwise the main window
        ' gets focus, unless bHideMe is set or it is minimized.
        If isPlayerMaxImage Then
            If frmEmbeddedWMP.Visible Then
                frmEmbeddedWMP.Show()
                frmEmbeddedWMP.BringToFront()
                frmEmbeddedWMP.Focus()
            End If
        Else
            If Not bHideMe Then
                If frmMain.WindowState <> FormWindowState.Minimized Then
                    frmMain.Show()
                    frmMain.Focus()
                End If

            End If
        End If
        isPlayerMaxImage = False
        Me.Timer1.Enabled = False
        bMaxNav = False
        bShowingMax = False
        Me.disableAnimatedGif()

        bSlideShowOn = False

        ' Blanking the browser drops the strip's HTML, so the next doBuildImageSelector starts
        ' from an empty page.
        doNavigateBlankPage(Me.wbThumbChooser)
        DoEvents(True)
    End Sub

    ''' <summary>
    ''' Draws onto gr, which must already wrap a bitmap; initializeSlideshowScreen sets it before
    ''' calling. The 400x60 box is centered on the form's screen. On a 1920x1080 screen, rectx = 960
    ''' - 200 = 760 and recty = 540 - 30 = 510.
    ''' </summary>
    Private Sub doDrawSlideShowMsg(msg As String, fontSize As Integer, Optional isloading As Boolean = False)
        Dim imgWidth As Integer = Screen.FromControl(Me).Bounds.Width

        Dim imgHeight As Integer = Screen.FromControl(Me).Bounds.Height

        Dim rectw As Integer = 400
        Dim recth As Integer = 60

        Dim rectx As Integer = (imgWidth / 2) - (rectw / 2)
        Dim recty As Integer = (imgHeight / 2) - (recth / 2)

        ' The loading variant first darkens the whole screen at alpha 140, then draws a nearly
        ' opaque box at alpha 240. The other variant draws only the box, at alpha 160, so the
        ' picture behind it stays undimmed.
        If isloading Then
            Using b As New SolidBrush(Color.FromArgb(140, System.Drawing.ColorTranslator.FromHtml("#000000")))
                gr.FillRectangle(b, 0, 0, imgWidth, imgHeight)
            End Using

            Using b As New SolidBrush(Color.FromArgb(240, System.Drawing.ColorTranslator.FromHtml("#000000")))
                FillRoundedRectangle(gr, New Rectangle(rectx, recty, rectw, recth), b, 10)
            End Using

        Else
            Using b As New SolidBrush(Color.FromArgb(160, System.Drawing.ColorTranslator.FromHtml("#0D0D0D")))
                FillRoundedRectangle(gr, New Rectangle(rectx, recty, rectw, recth), b, 10)
            End Using
        End If


        ' Use StringFormat to center the text within the rectangle.
        Using strFormat As New StringFormat
            ' fontSize is used as the size in the Font's default unit, with bold Arial and white
            ' text centered both ways in the box.
            Using f As New Font("Arial", fontSize, FontStyle.Bold)
                strFormat.Alignment = StringAlignment.Center
                strFormat.LineAlignment = StringAlignment.Center
                gr.DrawString(msg, f, Brushes.White,
                              New RectangleF(rectx, recty, rectw, recth),
                              strFormat)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Captures frmMain's screen and shows it full-screen. It then draws the "Starting
    ''' slideshow..." message on a clone and fades from the plain capture to the marked clone.
    ''' Exceptions are swallowed, so a failure simply leaves the view as it was at that point.
    ''' </summary>
    Public Sub initializeSlideshowScreen()

        Dim pScreenShot As New ScreenShot.ScreenCapture
        Dim bmp As Image = pScreenShot.CaptureScreen(frmMain)

        Dim imgWidth As Integer = Screen.FromControl(Me).Bounds.Width
        Dim imgHeight As Integer = Screen.FromControl(Me).Bounds.Height

        Try
            graphicsCleanup()

            ' The clone receives the drawing, so bmp stays unmarked as the starting frame of the
            ' fade.
            tBmp = CType(bmp.Clone, Bitmap)
            gr = Graphics.FromImage(tBmp)

            doDrawSlideShowMsg("Starting slideshow...", 12, True)

            Me.ZoomPictureBox1.ZoomFactor = 1
            ' imgWidth and imgHeight equal the screen size, so Top and Left come out as 0 and the
            ' picture box fills the screen.
            Me.ZoomPictureBox1.Top = (Screen.FromControl(Me).Bounds.Height - imgHeight) / 2
            Me.ZoomPictureBox1.Left = (Screen.FromControl(Me).Bounds.Width - imgWidth) / 2
            Me.ZoomPictureBox1.Width = imgWidth
            Me.ZoomPictureBox1.Height = imgHeight
            doSetZoomImage(bmp)
            Me.ZoomPictureBox1.Visible = True
            Me.picAnimatedGif.Visible = False

            ' The form bounds come from frmMain's screen, while the sizes above come from this
            ' form's screen.
            setMyBounds()
            MyBase.Show()
            Me.BringToFront()
            showGlobalMouseCursor(False)

            DoEvents(False)

            ' The fade runs from a copy of the image now shown to tBmp, which afterwards becomes
            ' the displayed image.
            alphaFade(New Bitmap(ZoomPictureBox1.Image), tBmp, 0.1)
            doSetZoomImage(tBmp)

            DoEvents(False)

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SaveSlideshowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveSlideshowToolStripMenuItem.Click
        If bIsTrialVersion Then
            showTrialVersionNotice()
            Exit Sub
        End If

        ' TopMost is dropped so the input and message dialogs can appear above this full-screen
        ' form. It is set back on both the cancel path and the normal end.
        Me.TopMost = False

        Dim newSlideshowName As String = frmEZFPMessageBox.showEZFPInputBox("Enter a name for this Slideshow", "Save Slideshow", "", MsgBoxStyle.Information, MsgBoxStyle.OkCancel, "", False, False, False, False, Nothing, 0, False, 0, False, 0, New Size(), False, False, "", "", False)

        newSlideshowName = stripInvalidChars(newSlideshowName, False)

        If Not Trim(newSlideshowName) = "" Then

            ' Check if name is already in folder list
            For Each ss As String In frmSettings.lstSavedSlideShows.Items
                If LCase(ss) = LCase(newSlideshowName) Then
                    ' Display message and ask if they want to overwrite this folder
                    If frmEZFPMessageBox.showEZFPMsgBox("Slideshow <b>" & newSlideshowName & "</b> already exists, would you like to overwrite it?", MsgBoxStyle.Information, MsgBoxStyle.YesNo, "Save Slideshow", "", False, False, Nothing, 0, "", True, 0, False, 0, New Size(), False, False, Nothing, False, "", False, False, "", False, False, False, False) = vbYes Then
                        ExecSQL("DELETE Slideshow WHERE name1 = {0}", {newSlideshowName})
                    Else
                        Me.TopMost = True
                        Exit Sub
                    End If
                End If
            Next

            ' One save is a run of rows under the same name: the query text in chunks of 90, a
            ' "SSPARAMS" marker row, each parameter in chunks of 90, then optionally a "KEYWORDS"
            ' marker row and one row per keyword. Each row gets its own id from getNextSlideShowId
            ' and is saved on its own.
            doReplaceImageObjTableWithSlideshowObj(ezfpSQLObjectSlideshow.SQL)
            Dim imagebuckets As List(Of String) = splitStringIntoList(ezfpSQLObjectSlideshow.SQL, 90)
            For Each sBucket As String In imagebuckets
                Dim newSlideshow As Slideshow = Slideshow.CreateSlideshow(getNextSlideShowId(), newSlideshowName, sBucket)
                db.Slideshow.AddObject(newSlideshow)
                db.SaveChanges()
            Next

            Dim slideshow2 As Slideshow = Slideshow.CreateSlideshow(getNextSlideShowId(), newSlideshowName, "SSPARAMS")
            db.Slideshow.AddObject(slideshow2)
            db.SaveChanges()


            If Not IsNothing(ezfpSQLObjectSlideshow.params) AndAlso ezfpSQLObjectSlideshow.params.Count > 0 Then
                For Each sBucket As Object In ezfpSQLObjectSlideshow.params
                    imagebuckets = splitStringIntoList(sBucket.ToString, 90)
                    For Each xBucket As String In imagebuckets
                        slideshow2 = Slideshow.CreateSlideshow(getNextSlideShowId(), newSlideshowName, xBucket)
                        db.Slideshow.AddObject(slideshow2)
                        db.SaveChanges()
                    Next
                Next
            End If

            If Not IsNothing(ezfpSQLObjectSlideshow.keywords) AndAlso ezfpSQLObjectSlideshow.keywords.Trim().Length > 0 Then
                Dim command As SqlServerCe.SqlCeCommand
                Dim reader As SqlServerCe.SqlCeDataReader

                ' A separate SQL CE connection uses the entity connection's store connection
                ' string to read tmp_keyword2 directly.
                Dim SqlCeConn As New SqlServerCe.SqlCeConnection
                Dim Conn As EntityClient.EntityConnection = db.Connection
                SqlCeConn.ConnectionString = Conn.StoreConnection.ConnectionString
                command = New SqlServerCe.SqlCeCommand("SELECT * FROM tmp_keyword2", SqlCeConn)
                SqlCeConn.Open()
                reader = command.ExecuteReader()
                Dim slideshow3 As Slideshow = Slideshow.CreateSlideshow(getNextSlideShowId(), newSlideshowName, "KEYWORDS")
                db.Slideshow.AddObject(slideshow3)
                db.SaveChanges()
                While reader.Read
                    ' Only the first column is stored, cut to its first 100 characters.
                    slideshow3 = Slideshow.CreateSlideshow(getNextSlideShowId(), newSlideshowName, Mid(reader.Item(0), 1, 100))
                    db.Slideshow.AddObject(slideshow3)
                    db.SaveChanges()
                End While
                SqlCeConn.Close()
                reader.Close()
                SqlCeConn.Dispose()
            End If
            ' The slideshow menu is rebuilt so the new name appears, then the database connection
            ' is saved.
            buildSlideshowMenu(Nothing, False, 0, 0, True)
            saveDBConn(True, False, False, True)
        End If
        Me.TopMost = True
    End Sub

    ''' <summary>
    ''' Resumes the slideshow that Opened paused.
    ''' </summary>
    Private Sub PopupMenu1_Closed(sender As Object, e As System.Windows.Forms.ToolStripDropDownClosedEventArgs) Handles PopupMenu1.Closed
        bPauseSlideShow = False
        slideshowPopUp = False
        DoEvents(False)

    End Sub

    ''' <summary>
    ''' The slideshow stays paused and the mouse cursor visible while the menu is open.
    ''' </summary>
    Private Sub PopupMenu1_Opened(sender As Object, e As EventArgs) Handles PopupMenu1.Opened
        bPauseSlideShow = True
        showGlobalMouseCursor(True)
        slideshowPopUp = True
        DoEvents(False)
    End Sub

    ''' <summary>
    ''' In the main slideshow a right-click ends the slideshow instead of showing the menu; while
    ''' bShowingMax is set the menu is suppressed.
    ''' </summary>
    Private Sub PopupMenu1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles PopupMenu1.Opening
        If bIsMainSlideShow Then
            e.Cancel = True
            unloadme()
        End If
        If bShowingMax Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Tag "1" items set the display combo and Tag "2" items set the speed combo on frmSettings,
    ''' using the clicked item's text. Other tags do nothing.
    ''' </summary>
    Public Sub SlideShowOptionsMenu_OnClick(sender As Object, e As EventArgs)
        Dim idx As Object = DirectCast(sender, ToolStripMenuItem).Tag
        If idx = "1" Then
            frmSettings.cmboSlideshowDisplay.Text = sender.text
            Exit Sub
        End If
        If idx = "2" Then
            frmSettings.cmboSlideShowSpeed1.Text = sender.text
        End If
    End Sub

    ''' <summary>
    ''' Closes this view, then switches the main window to the SLIDESHOW filter with cleared search
    ''' settings and raises page 1.
    ''' </summary>
    Private Sub ShowPicturesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowPicturesToolStripMenuItem.Click
        unloadme()
        filterpics = "SLIDESHOW"
        frmMain.toggleMainPanel(False, False)
        g_PictureSavedSearch = ""
        bHasPictureSearchCriteria = True
        g_QuickImagefilter = ""
        doClearNavigationImageDataCache(False)
        frmMain.doRaiseImagePageEvent("", 1, False, False, 0, 0, False, False, False, False)
    End Sub

    Private Sub EndToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EndToolStripMenuItem.Click
        Me.unloadme()
    End Sub

    ''' <summary>
    ''' Runs only when the selector menu item is checked and tblPictures has rows. The writer is
    ''' closed in Finally even if page generation throws. The ticks query string gives each
    ''' navigation a distinct URL.
    ''' </summary>
    Public Sub doBuildImageSelector(id As Integer)
        If Me.ShowImageSelectorToolStripMenuItem.Checked AndAlso Not IsNothing(tblPictures) AndAlso tblPictures.Count > 0 Then
            Dim fImageSelector As IO.StreamWriter = New IO.StreamWriter(LocalAppDataTempFolder & "\imgselector.htm")
            Try

            fImageSelector.WriteLine(doGenerateHeaderStyleAndScripts("", True, 0, False, False, False, "", False, True, "", True, "container", False, 0, False, -1, False, False, True, False, False, False, False, False, False, False, False, False, False, True, False, True))

            fImageSelector.WriteLine("<style type='text/css'>")
            fImageSelector.WriteLine(" .ezfp-img-selector { ")
            fImageSelector.WriteLine("     height:100px; width:auto; cursor:pointer; background-color: #000000; padding:4px;")
            fImageSelector.WriteLine(" } ")
            fImageSelector.WriteLine(" .ezfp-img-selector-container { ")
            fImageSelector.WriteLine("     display:inline-block;")
            fImageSelector.WriteLine(" } ")

            fImageSelector.WriteLine(" .ezfp-img-selector-highlight{background-color: #" & g_programColors.cLightboxHighlightForeColor & " !important;}")
            fImageSelector.WriteLine("</style> ")

            fImageSelector.WriteLine("<script type='text/javascript'>")
            ' These flags stop the scroll handler from requesting more images while an append is
            ' pending or the strip is auto-scrolling. doAppendImageSelectorImages resets the
            ' append flag once it is done.
            fImageSelector.WriteLine("var ezfp_appending_images = false; ")
            fImageSelector.WriteLine("var ezfp_autoscrolling_images = false; ")
            fImageSelector.WriteLine(" function ezfpImageSelectorScrollEvent(){ ")
            fImageSelector.WriteLine(" if(!ezfp_appending_images && !ezfp_autoscrolling_images){ ")
            ' Within 20 of the end sentinel, cmd 3 asks for images after the loaded range; within
            ' 20 of the start sentinel, cmd 1 asks for images before it.
            fImageSelector.WriteLine("      if(isPartialElementInViewport(document.getElementById('ezfp-img-selector-end'), 20)){ ")
            fImageSelector.WriteLine("          ezfp_appending_images = true;")

            fImageSelector.WriteLine("          window.external.doAppendImageSelectorImages(3);")

            fImageSelector.WriteLine("      } else { ")
            fImageSelector.WriteLine("          if(isPartialElementInViewport(document.getElementById('ezfp-img-selector-start'), 20)){ ")
            fImageSelector.WriteLine("              ezfp_appending_images = true;")

            fImageSelector.WriteLine("              window.external.doAppendImageSelectorImages(1);")

            fImageSelector.WriteLine("          } ")
            fImageSelector.WriteLine("      } ")
            fImageSelector.WriteLine("  } ")
            fImageSelector.WriteLine(" } ")
            fImageSelector.WriteLine("function scrollSelectedElementIntoView (id) { ")
            fImageSelector.WriteLine("  var pElement = $(id)[0]; ")
            fImageSelector.WriteLine("  if(!isScrolledIntoView(pElement)){ ")
            fImageSelector.WriteLine("      try{ ")
            fImageSelector.WriteLine("      ezfp_autoscrolling_images = true; ")
            fImageSelector.WriteLine("      var elOffset = $(id)[0].offsetLeft; ")
            fImageSelector.WriteLine("      var elWidth = $(id).width(); ")
            fImageSelector.WriteLine("      var containerWidth = $('#container').width(); ")
            ' Centers the element in the container. With offsetLeft 1000, element width 150 and
            ' container width 800, the offset is 1000 - 325 = 675.
            fImageSelector.WriteLine("          var offset = elOffset - ((containerWidth - elWidth) / 2); ")
            fImageSelector.WriteLine("          $('#container').animate({scrollLeft: offset}, {duration: 100, complete: function(){ezfp_autoscrolling_images = false;}});")
            fImageSelector.WriteLine("      }catch(e){ezfp_autoscrolling_images = false;} ")
            fImageSelector.WriteLine("  } else {ezfp_autoscrolling_images = false;} ")
            fImageSelector.WriteLine("} ")
            fImageSelector.WriteLine("$(document).ready(function() { ")
            ' On load, the strip scrolls to the wrapper of the image passed in as id.
            fImageSelector.WriteLine("        scrollSelectedElementIntoView('#" & CStr(id) & "_target'); ")

            Dim nScrollParams As New System.Text.StringBuilder
            frmMain.addNiceScrollParams(nScrollParams, "#container", True, False, True, 10, 100000, 100, "")

            fImageSelector.WriteLine(nScrollParams.ToString())

            nScrollParams.Clear()

            fImageSelector.WriteLine(" " & vbTab & "}); ")

            fImageSelector.WriteLine("</script>")


            fImageSelector.WriteLine("<BODY style='background-color:#000000; overflow:hidden;'>")

            fImageSelector.WriteLine("<div style=""display:inline-block; white-space:nowrap; margin-top:10px; width:auto; height:140px; overflow-y:hidden;"" id=""container"" onscroll=""ezfpImageSelectorScrollEvent();"">")

            ' Both sentinels carry the container class, so the append code's :first and :last
            ' selectors land on them and new images go just inside the edges.
            fImageSelector.WriteLine("<div id=""ezfp-img-selector-start"" class=""ezfp-img-selector-container"" style=""width:10px; height:100px;""></div>")

            ' cmd 2 centers the first block on id and resets ns and nt.
            fImageSelector.WriteLine(getImageSelectorImages(id, 2))

            fImageSelector.WriteLine("<div id=""ezfp-img-selector-end"" class=""ezfp-img-selector-container"" style=""width:10px; height:100px;""></div>")


            fImageSelector.WriteLine("</div></body></html>")
            Finally
                fImageSelector.Close()
            End Try
            wbThumbChooser.Navigate(LocalAppDataTempFolder & "\imgselector.htm?" & DateTime.Now.Ticks.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Called from page script with cmd 1 (prepend) or 3 (append). The returned HTML is escaped by
    ''' EscapeHTML before it goes into a single-quoted JavaScript string. The image that sat at the
    ''' old edge is then scrolled back into view.
    ''' </summary>
    Public Sub doAppendImageSelectorImages(cmd As Integer)
        Dim scrollID As Integer = -1

        execJSScript(Me.wbThumbChooser, "$('#container').getNiceScroll().hide();", False)

        Dim ret As String = getImageSelectorImages(-1, cmd, scrollID).ToString

        If ret.Trim.Length > 0 Then
            ret = EscapeHTML(ret)
            Select Case cmd
                Case 1
                    execJSScript(Me.wbThumbChooser, "$('#container .ezfp-img-selector-container:first').after('" & ret & "');", False)

                Case 3
                    execJSScript(Me.wbThumbChooser, "$('#container .ezfp-img-selector-container:last').before('" & ret & "');", False)
            End Select
        End If

        If scrollID > -1 Then
            execJSScript(Me.wbThumbChooser, "scrollSelectedElementIntoView('#" & CStr(scrollID) & "_target');", False)
        End If

        ' Runs even when nothing was added; otherwise the scroll handler would never request
        ' images again.
        execJSScript(Me.wbThumbChooser, "ezfp_appending_images = false;", False)
        execJSScript(Me.wbThumbChooser, "$('#container').getNiceScroll().show();", False)
        execJSScript(Me.wbThumbChooser, "$('#container').getNiceScroll().resize();", False)
    End Sub

    ''' <summary>
    ''' Builds HTML for a range of tblPictures indexes and updates ns and nt. Case 2 spans up to 101
    ''' images around currentID; cases 1 and 3 add up to 51 beyond ns or nt. Only cases 1 and 3 set
    ''' scrollID.
    ''' </summary>
    Private Function getImageSelectorImages(currentID As Integer, cmd As Integer, Optional ByRef scrollID As Integer = -1) As System.Text.StringBuilder
        Dim imgHtml2 As New System.Text.StringBuilder

        Dim ss1, ee1 As Integer

        Dim iPadding As Integer = 50

        Select Case cmd
            Case 1
                ' An index out of range is swallowed, leaving scrollID at -1 so no scroll-back
                ' happens.
                Try : scrollID = tblPictures.Item(ns).ID : Catch : End Try

                ' With ns = 120: scrollID is the ID at 120, the range is 69..119, and ns becomes
                ' 69. With ns = 0 both ends clamp to 0, and that image is skipped because its ID
                ' is already listed.
                ee1 = ns - 1
                ss1 = ee1 - iPadding

                If ee1 < 0 Then ee1 = 0
                If ss1 < 0 Then ss1 = 0

                ns = ss1

            Case 2
                ' Center on current image
                If currentID = -1 Then currentID = 0 'first image
                ' With tIdx = 30: ss1 clamps to 0 and ee1 is 80, so ns = 0 and nt = 80.
                Dim tIdx As Integer = frmMain.doGetImageIndexById(currentID)
                ss1 = tIdx - iPadding
                If ss1 < 0 Then ss1 = 0
                ns = ss1
                ee1 = tIdx + iPadding
                If ee1 > tblPictures.Count - 1 Then ee1 = tblPictures.Count - 1
                nt = ee1

            Case 3
                Try : scrollID = tblPictures.Item(nt).ID : Catch : End Try

                ' When nt is already the last index, ss1 clamps back to it, and the image is
                ' skipped as a duplicate, so nothing new is returned.
                ss1 = nt + 1
                ee1 = ss1 + iPadding
                If ss1 > tblPictures.Count - 1 Then ss1 = tblPictures.Count - 1
                If ee1 > tblPictures.Count - 1 Then ee1 = tblPictures.Count - 1

                nt = ee1
        End Select

        For j As Integer = ss1 To ee1

            Dim img As pictures = tblPictures.Item(j)

            Dim vPath As String = img.thumbname

            ' The thumbnail is used when it is set and exists on disk; otherwise the full image
            ' path is used.
            If vPath.Length = 0 Then
                vPath = img.fullpath & img.filename
            Else
                If Not IO.File.Exists(vPath) Then
                    vPath = img.fullpath & img.filename
                End If
            End If

            If vPath.Length > 0 Then
                ' Files missing on disk and IDs already listed are skipped, so overlapping ranges
                ' never emit the same image twice.
                If IO.File.Exists(vPath) AndAlso Not imgSelectorCol.Contains(CStr(img.ID)) Then
                    imgSelectorCol.Add(img.ID, CStr(img.ID))

                    Dim width, height As Integer

                    ' Stored dimensions are used when both are positive; otherwise they are read
                    ' from the file.
                    If img.width > 0 AndAlso img.height > 0 Then
                        width = img.width
                        height = img.height
                    Else
                        getPictureDimensions(vPath, width, height, Nothing)
                    End If

                    imgHtml2.Append("<div class=""ezfp-img-selector-container"" title=""" & System.Net.WebUtility.HtmlEncode(img.fullpath & img.filename) & """ id=""" & CStr(img.ID) & "_target"">")

                    ' The image shown in the max view gets the highlight class. A click passes the
                    ' image's data-id to showMaxPicture through window.external.
                    imgHtml2.Append("<IMG onclick=""window.external.showMaxPicture($(this).attr('data-id'));"" id=""" & CStr(img.ID) & """ class=""ezfp-img-selector" & If(img.ID = currentMAXID, " ezfp-img-selector-highlight", "") & """")


                    imgHtml2.Append(" data-id='" & CStr(img.ID) & "' ")
                    imgHtml2.Append(" data-position='" & CStr(j) & "' ")

                    ' The width is scaled for a 100 px high thumbnail: a 1600x1200 image gives
                    ' 1600 / 12 = 133.3, rounded to 133.
                    imgHtml2.Append(" width=" & CStr(CInt((width / (height / 100)))) & " ")

                    imgHtml2.Append(" src=""" & System.Net.WebUtility.HtmlEncode(vPath) & """/>")

                    imgHtml2.Append("</div>")
                End If
            End If
        Next

        Return imgHtml2
    End Function

    ''' <summary>
    ''' Forwards to frmMain.
    ''' </summary>
    Public Sub debugWeb(params As String)
        frmMain.debugWeb(params)
    End Sub

    ''' <summary>
    ''' Forwards to frmMain, returning its thumbnail source for the index.
    ''' </summary>
    Public Function doGetImageThumbnailSourceByIdx(idx As Integer) As String
        Return frmMain.doGetImageThumbnailSourceByIdx(idx)
    End Function

    ''' <summary>
    ''' Sizes the form to cover the whole screen that frmMain is on.
    ''' </summary>
    Private Sub setMyBounds()
        Me.SetBounds(Screen.FromControl(frmMain).Bounds.X, Screen.FromControl(frmMain).Bounds.Y, Screen.FromControl(frmMain).Bounds.Width, Screen.FromControl(frmMain).Bounds.Height)
    End Sub

    ''' <summary>
    ''' Border and image selector default to checked unless the config value is exactly "False".
    ''' Fade, file details and pan-and-zoom default to unchecked unless the value is exactly "True".
    ''' </summary>
    Private Sub initMaxPicSettings()
        If Not nu Then
            nu = True

            If getConfigValueByParam("imagemaxborder") = "False" Then
                Me.ShowBorderToolStripMenuItem.Checked = False
            Else
                Me.ShowBorderToolStripMenuItem.Checked = True
            End If

            If getConfigValueByParam("imageselector") = "False" Then
                Me.ShowImageSelectorToolStripMenuItem.Checked = False
            Else
                Me.ShowImageSelectorToolStripMenuItem.Checked = True
            End If

            If getConfigValueByParam("image_fade") = "True" Then
                Me.FadeTransitionToolStripMenuItem1.Checked = True
            Else
                Me.FadeTransitionToolStripMenuItem1.Checked = False
            End If

            If getConfigValueByParam("image_details") = "True" Then
                Me.ShowFileDetailsToolStripMenuItem.Checked = True
            Else
                Me.ShowFileDetailsToolStripMenuItem.Checked = False
            End If

            If getConfigValueByParam("slideshow_pan") = "True" Then
                Me.PanAndZoomToolStripMenuItem.Checked = True
            Else
                Me.PanAndZoomToolStripMenuItem.Checked = False
            End If

            setZoomSpeed(getConfigValueByParam("zoomspeed"), True)
        End If
    End Sub

End Class
