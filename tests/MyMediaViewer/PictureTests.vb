Imports System.Drawing
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2

'A picture full screen in frmMaxPic (zoom, rotate, flip, crop, save, navigate) and slideshows
<Collection("Program")>
Public Class PictureTests
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
    End Sub

    Private Shared ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    Friend Shared Function makePicture(folder As String, name As String, w As Integer, h As Integer) As String
        Dim f As String = Path.Combine(folder, name)
        Using b As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(b)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Red, 0, 0, w \ 2, h \ 2)
            End Using
            Using fs As New FileStream(f, FileMode.Create)
                b.Save(fs, Imaging.ImageFormat.Jpeg)
            End Using
        End Using
        Return f
    End Function

    'A new folder of pictures, added as an image category and opened from the category's folder
    'page as a click on its tile does (doNavigateImageFolder); the pictures' IDs
    Friend Shared Function showPictures(p As ProgramFixture, ParamArray names() As String) As Integer()
        Dim d As String = p.NewFolder("pics")
        For Each n As String In names
            makePicture(d, n, 300, 200)
        Next
        p.Run(Sub()
                  mediaType = mediaTypes.pictures
                  M.toggleMainPanel(False)
                  M.doShowCategory(MyMediaViewer.My.MyProject.Forms.frmSettings.doCreateNewImageCategoryByFolder(d, False, "", True))
              End Sub)
        'A category of one folder opens that folder's pictures: the program navigates its picture page
        'to the folder's "parsedata:" address, which the browser reports to WebBrowser2_Navigating
        Assert.True(waitFor(p, Function() l_pictureFolderInfo.totalRootFolders.Count = 1 AndAlso addSlash(l_pictureFolderInfo.totalRootFolders(0)).Equals(addSlash(d), StringComparison.OrdinalIgnoreCase)), "category page")
        Assert.True(waitFor(p, Function() names.All(Function(n) tblPictures.Exists(Function(t) t.filename = n))), "picture page")
        'the page's thumbnails are made in the background
        Assert.True(waitFor(p, Function() thumbWorker.Count = 0), "thumbnails")
        Return p.Run(Function() names.Select(Function(n) tblPictures.First(Function(t) t.filename = n).ID).ToArray)
    End Function

    'Waits (up to 30 s) until the program's timers have made cond true, checking on its thread
    Friend Shared Function waitFor(p As ProgramFixture, cond As Func(Of Boolean)) As Boolean
        For i As Integer = 1 To 120
            If p.Run(cond) Then Return True
            Threading.Thread.Sleep(250)
        Next
        Return False
    End Function

    Private Shared ReadOnly Property Max As frmMaxPic
        Get
            Return MyMediaViewer.My.MyProject.Forms.frmMaxPic
        End Get
    End Property

    'Closes the viewer (ESC: unloadme) and the tip it shows with it (Did you know) as the user does
    Private Sub closeViewer()
        p.Run(Sub()
                  Max.unloadme()
                  Dim tip As frmDidYouKnow = MyMediaViewer.My.MyProject.Forms.frmDidYouKnow
                  If tip.Visible Then tip.Close()
              End Sub)
        'the tip may come up after the viewer has gone
        Assert.True(waitFor(p, Function()
                                   Dim tip As frmDidYouKnow = MyMediaViewer.My.MyProject.Forms.frmDidYouKnow
                                   If tip.Visible Then tip.Close()
                                   If tip.Visible Then tip.Hide()
                                   Return Not Max.Visible AndAlso Not tip.Visible
                               End Function), "viewer closed (viewer shown: " & p.Run(Function() Max.Visible) & ")")
    End Sub

    'Raises a control's event as the user's mouse would (its protected On<Event>)
    Private Sub raise(c As Control, name As String, e As EventArgs)
        p.Run(Sub() GetType(Control).GetMethod("On" & name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {e}))
    End Sub

    Private Shared Function mouse(x As Integer, y As Integer, Optional delta As Integer = 0) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, delta)
    End Function

    'The picture the viewer shows (a copy)
    Private Function shown() As Bitmap
        Return p.Run(Function() New Bitmap(Max.ZoomPictureBox1.Image))
    End Function

    'JS showMaxPicture from the picture page: the picture fills the screen; the viewer's next
    'arrow (doMaxNav) steps to the next picture of the page
    <Fact>
    Public Sub PictureIsShownFullScreenAndSteppedThrough()
        Dim ids() As Integer = showPictures(p, "one.jpg", "two.jpg")
        p.Run(Sub() M.showMaxPicture(ids(0)))
        Try
            Assert.True(p.Run(Function() Max.Visible))
            Assert.EndsWith("one.jpg", p.Run(Function() Max.currentIMG))
            Using b As Bitmap = shown()
                'the picture's red quarter lies left of the middle, its white right of it
                Dim r As Color = b.GetPixel(b.Width \ 2 - b.Width \ 10, b.Height \ 2 - b.Height \ 10)
                Dim w As Color = b.GetPixel(b.Width \ 2 + b.Width \ 10, b.Height \ 2 - b.Height \ 10)
                Assert.True(r.R > 200 AndAlso r.G < 60, r.ToString)
                Assert.True(w.R > 200 AndAlso w.G > 200, w.ToString)
            End Using
            p.Run(Sub() Max.doMaxNav(1))
            Assert.EndsWith("two.jpg", p.Run(Function() Max.currentIMG))
        Finally
            closeViewer()
        End Try
    End Sub

    'Flip (picFlipX) mirrors the picture shown
    <Fact>
    Public Sub FlipMirrorsThePicture()
        Dim ids() As Integer = showPictures(p, "flip.jpg")
        p.Run(Sub() M.showMaxPicture(ids(0)))
        Try
            Dim before As Bitmap = shown()
            raise(p.Run(Function() Max.picFlipX), "Click", EventArgs.Empty)
            Using after As Bitmap = shown()
                For Each pt As Point In {New Point(before.Width \ 3, before.Height \ 3), New Point(before.Width \ 3, before.Height * 2 \ 3)}
                    Assert.Equal(before.GetPixel(pt.X, pt.Y).ToArgb, after.GetPixel(before.Width - 1 - pt.X, pt.Y).ToArgb)
                Next
            End Using
            before.Dispose()
        Finally
            closeViewer()
        End Try
    End Sub

    'Rotate (picRotateRight held, then let go): the picture is turned from the copy saved when the
    'turn starts
    <Fact>
    Public Sub RotateTurnsThePictureFromItsSavedCopy()
        Dim ids() As Integer = showPictures(p, "turn.jpg")
        p.Run(Sub() M.showMaxPicture(ids(0)))
        Try
            raise(p.Run(Function() Max.picRotateRight), "MouseDown", mouse(5, 5))
            Threading.Thread.Sleep(500)
            raise(p.Run(Function() Max.picRotateRight), "MouseUp", mouse(5, 5))
            Dim cur As String = p.Run(Function() Max.currentIMG)
            Assert.Contains("rotatedimage", cur)
            Assert.True(File.Exists(cur))
            Assert.NotNull(p.Run(Function() Max.ZoomPictureBox1.Image))
        Finally
            closeViewer()
        End Try
    End Sub

    'Crop (picCropImg, then a drag over the picture): the part dragged over is saved and shown
    <Fact>
    Public Sub CropKeepsThePartDraggedOver()
        Dim ids() As Integer = showPictures(p, "crop.jpg")
        p.Run(Sub() M.showMaxPicture(ids(0)))
        Try
            Dim z As Control = p.Run(Function() CType(Max.ZoomPictureBox1, Control))
            Dim r As Rectangle = p.Run(Function() Max.ZoomPictureBox1.ImageBounds)
            raise(p.Run(Function() Max.picCropImg), "Click", EventArgs.Empty)
            'a drag over the red quarter of the picture
            Dim x0 As Integer = r.X + r.Width \ 10, y0 As Integer = r.Y + r.Height \ 10
            raise(z, "MouseDown", mouse(x0, y0))
            raise(z, "MouseMove", mouse(x0 + r.Width \ 4, y0 + r.Height \ 4))
            raise(z, "MouseUp", mouse(x0 + r.Width \ 4, y0 + r.Height \ 4))
            Assert.True(p.Run(Function() File.Exists(cropImageFile)))
            Using c As Image = getIMGFromStream(p.Run(Function() cropImageFile))
                Dim px As Color = CType(c, Bitmap).GetPixel(c.Width \ 2, c.Height \ 2)
                Assert.True(px.R > 200 AndAlso px.G < 60, px.ToString)
            End Using
        Finally
            closeViewer()
        End Try
    End Sub

    'Save image as (doSavePictureAs), the file chosen in the save dialog and its overwrite confirmed: saved
    'onto another picture, that one becomes a copy of the picture shown; saved onto the picture shown
    'itself, the picture is kept as it was
    <Fact>
    Public Sub SaveImageAsOverwritesAnotherPictureAndKeepsItsOwn()
        Dim ids() As Integer = showPictures(p, "save me.jpg")
        Dim other As String = makePicture(p.NewFolder("saveto"), "older.jpg", 100, 100)
        p.Run(Sub() M.showMaxPicture(ids(0)))
        Try
            Dim cur As String = getNativePath(p.Run(Function() Max.currentIMG))
            Dim bytes() As Byte = File.ReadAllBytes(cur)
            Dim dialog As SaveFileDialog = p.Run(Function() Max.SaveFileDialog1)
            Dim overwrite As New LibraryTests.Reply("overwrite", Function(f) f.GetType.Name = "MessageBoxForm", Sub(f) f.DialogResult = DialogResult.Yes)
            LibraryTests.Answering(p, Sub() Max.doSavePictureAs(), LibraryTests.ChooseFiles(dialog, other), overwrite)
            Assert.Equal(bytes, File.ReadAllBytes(other))
            LibraryTests.Answering(p, Sub() Max.doSavePictureAs(), LibraryTests.ChooseFiles(dialog, cur), overwrite)
            Assert.True(File.Exists(cur))
            Assert.Equal(bytes, File.ReadAllBytes(cur))
        Finally
            closeViewer()
        End Try
    End Sub

    'The picture page's slideshow (header slideshow menu: JS doRaiseSlideshowEvent(1)) shows the page's
    'pictures one after the other full screen until it is stopped
    <Fact>
    Public Sub PageSlideshowShowsThePicturesInTurn()
        Dim ids() As Integer = showPictures(p, "s1.jpg", "s2.jpg", "s3.jpg")
        Dim speed As String = p.Run(Function() MyMediaViewer.My.MyProject.Forms.frmSettings.cmboSlideShowSpeed1.Text)
        p.Run(Sub()
                  MyMediaViewer.My.MyProject.Forms.frmSettings.cmboSlideShowSpeed1.Text = "1"
                  M.doRaiseSlideshowEvent(1)
              End Sub)
        Try
            Assert.True(waitFor(p, Function() bSlideShowOn AndAlso Max.Visible AndAlso ids.All(Function(i) g_SlideshowPics.Contains(i))), "slideshow")
            'the picture is drawn: its red quarter left of the middle
            Assert.True(waitFor(p, Function()
                                    Using b As New Bitmap(Max.ZoomPictureBox1.Image)
                                        Dim r As Color = b.GetPixel(b.Width \ 2 - b.Width \ 10, b.Height \ 2 - b.Height \ 10)
                                        Return r.R > 200 AndAlso r.G < 60
                                    End Using
                                End Function), "picture drawn")
        Finally
            stopSlideshow()
            p.Run(Sub() MyMediaViewer.My.MyProject.Forms.frmSettings.cmboSlideShowSpeed1.Text = speed)
        End Try
    End Sub

    'The page's slideshow (doRaiseSlideshowEvent → execSlideshow) runs from tmrSlideshow, after
    'the page's call has returned; its preview checks the pictures' files first and says how many it can
    'show
    <Fact>
    Public Sub SlideshowStartsOnItsTimerAndSaysHowManyPictures()
        showPictures(p, "t1.jpg", "t2.jpg", "t3.jpg")
        File.Delete(p.Run(Function() tblPictures.First(Function(t) t.filename = "t3.jpg").fullpath) & "t3.jpg")
        p.Run(Sub() M.doRaiseSlideshowEvent(1))
        Try
            Assert.True(waitFor(p, Function() bSlideShowOn AndAlso New Diagnostics.StackTrace().GetFrames().Any(Function(f) f.GetMethod().Name = "tmrSlideshow_Tick")), "slideshow on its timer")
            Assert.True(waitFor(p, Function() g_ezfpStatusDisplayParams.status = "Slideshow: 2 images"), "status")
        Finally
            stopSlideshow()
        End Try
    End Sub

    'ESC / a click in the slideshow (unloadme) ends it
    Private Sub stopSlideshow()
        p.Run(Sub() Max.unloadme())
        'the slideshow's loop (doSlideshow) has returned once it gives the picture its viewer menu back
        Assert.True(waitFor(p, Function() Not bSlideShowOn AndAlso Not Max.Visible AndAlso Max.ZoomPictureBox1.ContextMenuStrip Is Max.PopupMenu2), "slideshow stopped")
    End Sub

    'Saving the slideshow (its menu's Save slideshow) is a feature of the registered program: the
    'unregistered one offers registration and saves nothing
    <Fact>
    Public Sub SavingASlideshowNeedsARegisteredProgram()
        showPictures(p, "r1.jpg")
        p.Run(Sub() M.doRaiseSlideshowEvent(1))
        Try
            Assert.True(waitFor(p, Function() bSlideShowOn AndAlso Max.Visible), "slideshow")
            Dim asked As String = Nothing
            Dim before As Integer = p.Run(Function() getRecordCountBySQL("Slideshow", ""))
            SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(f)
                                                            asked = f.lblMessage.Text
                                                            f.DialogResult = DialogResult.No
                                                        End Sub, Sub() Max.SaveSlideshowToolStripMenuItem.PerformClick())
            Assert.Contains("registered version", asked)
            Assert.Equal(before, p.Run(Function() getRecordCountBySQL("Slideshow", "")))
        Finally
            stopSlideshow()
        End Try
    End Sub

    'A saved slideshow (rows as Save slideshow writes them: its query, "SSPARAMS", the query's
    'parameters) is listed in the toolbar's slideshow menu and plays its pictures
    <Fact>
    Public Sub SavedSlideshowPlaysFromTheToolbarMenu()
        Dim ids() As Integer = showPictures(p, "v1.jpg", "v2.jpg")
        Dim folder As String = p.Run(Function() tblPictures.First(Function(t) t.ID = ids(0)).fullpath)
        Dim name As String = "Saved " & Guid.NewGuid.ToString("N").Substring(0, 6)
        p.Run(Sub()
                  For Each v As String In {"SELECT * FROM pictures WHERE fullpath = {0}", "SSPARAMS", folder}
                      ExecSQL("INSERT INTO Slideshow (ID, name1, value1) VALUES ({0}, {1}, {2})", getNextSlideShowId(), name, v)
                  Next
                  buildSlideshowMenu()
                  'the slideshow runs in the click's own loop until it is stopped: the click is posted
                  Dim itm As ToolStripItem = M.SlideshowDropDownButton.DropDownItems.Cast(Of ToolStripItem).First(Function(t) t.Text = name)
                  M.BeginInvoke(New Action(Sub() itm.PerformClick()))
              End Sub)
        Try
            Assert.True(waitFor(p, Function() bSlideShowOn AndAlso ids.All(Function(i) g_SlideshowPics.Contains(i))), "slideshow")
        Finally
            stopSlideshow()
            p.Run(Sub()
                      ExecSQL("DELETE Slideshow WHERE name1 = {0}", name)
                      buildSlideshowMenu()
                  End Sub)
        End Try
    End Sub
    'On the page of a picture category of one folder (its own picture and two
    'sub-folders' tiles), after a message box has closed (the main window disabled and enabled again),
    'a sub-folder tile's calls select and open its folder (the page is read), and the folder's own tile
    'opens the pictures at its top level
    <Fact>
    Public Sub FolderTileAfterAMessageBoxOpensItsFolder()
        Dim d As String = p.NewFolder("Tiles")
        makePicture(d, "own.jpg", 300, 200)
        For Each f As String In {"east", "west"}
            makePicture(Directory.CreateDirectory(Path.Combine(d, f)).FullName, f & ".jpg", 300, 200)
        Next
        p.Run(Sub()
                  mediaType = mediaTypes.pictures
                  M.toggleMainPanel(False)
                  M.doShowCategory(LibraryTests.Settings.doCreateNewImageCategoryByFolder(d, False, "", True))
              End Sub)
        Assert.True(waitFor(p, Function() l_pictureFolderInfo.totalFolders.Count = 3 AndAlso M.WebBrowser2.Document IsNot Nothing), "category page")
        SearchTests.Answer(Of frmEZFPMessageBox)(p, Sub(b) b.DialogResult = DialogResult.OK, Sub() MyMediaViewer.My.MyProject.Forms.frmEZFPMessageBox.showEZFPMsgBox("Done"))
        LibraryTests.ClickFolderTile(p, "west")
        Assert.True(waitFor(p, Function() tblPictures IsNot Nothing AndAlso tblPictures.Exists(Function(t) t.filename = "west.jpg")), "folder page")
        p.Run(Sub() M.doShowCategory(currentinavData.category))
        Assert.True(waitFor(p, Function() ("" & M.WebBrowser2.Url?.ToString).EndsWith("imagelibrary.htm")), "category page again")
        LibraryTests.ClickFolderTile(p, stripCharacters(Path.GetFileName(d)))
        Assert.True(waitFor(p, Function() tblPictures IsNot Nothing AndAlso tblPictures.Count = 1 AndAlso tblPictures(0).filename = "own.jpg"), "own tile")
    End Sub

    'The information of a folder with a subfolder (its tile's info on the category's folder page) counts
    'the pictures of the folder and its subfolder, not those of a folder beside it whose name begins the same
    <Fact>
    Public Sub FolderInformationCountsOnlyItsOwnPictures()
        Dim d As String = p.NewFolder("Egrets")
        makePicture(Directory.CreateDirectory(Path.Combine(d, "birds")).FullName, "egret one.jpg", 300, 200)
        makePicture(Directory.CreateDirectory(Path.Combine(d, "birds", "young")).FullName, "egret two.jpg", 300, 200)
        makePicture(Directory.CreateDirectory(Path.Combine(d, "birds2")).FullName, "egret three.jpg", 300, 200)
        p.Run(Sub()
                  mediaType = mediaTypes.pictures
                  M.toggleMainPanel(False)
                  M.doShowCategory(LibraryTests.Settings.doCreateNewImageCategoryByFolder(d, False, "", True))
              End Sub)
        Assert.True(waitFor(p, Function() l_pictureFolderInfo.totalFolders.Count = 2), "category page")
        'the folder's count is made in the background
        Assert.True(waitFor(p, Function() g_imgFolderCount.Values.Any(Function(c) c.path.EndsWith("birds\"))), "folder count")
        Dim birds As Integer = p.Run(Function() l_pictureFolderInfo.totalFolders.FindIndex(Function(f) addSlash(f).EndsWith("birds\")))
        p.Run(Sub() M.showPictureInfoDialog(birds, 1))
        Assert.Contains("Total Images" & EZFP_SEP & "</b></td><td width='60%'>2<", File.ReadAllText(Path.Combine(p.Folder, "temp", "mediainfomaindetails.htm")))
    End Sub
End Class
