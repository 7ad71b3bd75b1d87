Imports System.Drawing
Imports System.Windows.Forms
Imports MyMediaViewer
Imports MyMediaViewer.module2
Imports EazyFlixPix.Tests.LibraryTests

'Video thumbnails (frmMakeVidThumbs, mtn / ffmpeg), custom thumbnails and export, picture
'thumbnails, folder / category / tag thumbnails
<Collection("Program")>
Public Class ThumbnailTests
    Private ReadOnly p As ProgramFixture
    Public Sub New(p As ProgramFixture)
        Me.p = p
        p.Run(Sub() mediaType = mediaTypes.movies)
        'frmSplash_Load sets the placeholder files before the start the fixture runs
        p.Run(Sub()
                  If EZFP_THUMBNAIL_PLACEHOLDER_LOCAL = "" Then
                      EZFP_THUMBNAIL_PLACEHOLDER_LOCAL = LocalAppDataFolder & "\graphics\video_placeholder.jpg"
                      EZFP_THUMBNAIL_PLACEHOLDER_SMALL_LOCAL = LocalAppDataFolder & "\graphics\video_placeholder_small.jpg"
                      EZFP_THUMBNAIL_NONE_LOCAL = LocalAppDataFolder & "\graphics\nothumbnail.jpg"
                      EZFP_THUMBNAIL_MP3_LOCAL = LocalAppDataFolder & "\graphics\mp3.png"
                  End If
              End Sub)
    End Sub

    Private Shared ReadOnly Property M As frmMain
        Get
            Return ProgramFixture.Main
        End Get
    End Property

    Private Shared Function makeVideo(folder As String, name As String) As String
        Dim f As String = Path.Combine(folder, name)
        Using pr As Process = Process.Start(New ProcessStartInfo("ffmpeg", "-v error -y -f lavfi -i testsrc=duration=2:size=320x240:rate=10 -pix_fmt yuv420p """ & f & """") With {.UseShellExecute = False})
            pr.WaitForExit()
        End Using
        Return f
    End Function

    'A new folder with one video, imported as the refresh of that folder imports it; the video's
    'name as the library stores it
    Private Function importVideo(name As String) As String
        Dim d As String = p.NewFolder("vthumb")
        makeVideo(d, name)
        p.Run(Sub()
                  Dim c As New Collection
                  c.Add(d)
                  M.refreshNewMovies(True, c)
              End Sub)
        Return addSlash(d) & name
    End Function

    'Selects the video in the grid as the grid page reports a click on its row
    Private Sub selectVideo(video As String)
        p.Run(Sub()
                  M.videogrid_doClearSelectedRows()
                  Dim idx As Integer = g_videoGridRowsByName(video)
                  M.videogrid_doGridItemSelectionEvent(idx)
                  M.videogrid_doGridItemSelectionEventComplete(CStr(idx))
              End Sub)
    End Sub

    Private Function thumbnailOf(video As String) As String
        Return p.Run(Function() g_VideoThumbnailTools.getVideoThumbnail(video, CStr(g_videoGridRows(g_videoGridRowsByName(video)).ID), True, ""))
    End Function

    <Fact>
    Public Sub ImportMakesTheVideoThumbnailSheet()
        Dim v As String = importVideo("clip one.mp4")
        Dim thumb As String = thumbnailOf(v)
        Assert.True(File.Exists(thumb))
        Using img As Image = getIMGFromStream(thumb)
            Assert.Equal(p.Run(Function() CInt(MyMediaViewer.My.MyProject.Forms.frmSettings.txtVidThumbWidth.Value)), img.Width)
        End Using
    End Sub

    <Fact>
    Public Sub RemakeWithTheFFmpegGeneratorMakesTheSheet()
        Dim v As String = importVideo("clip two.mp4")
        Dim before() As Byte = File.ReadAllBytes(thumbnailOf(v))
        selectVideo(v)
        p.Run(Sub()
                  Dim s As frmSettings = MyMediaViewer.My.MyProject.Forms.frmSettings
                  Dim mtn As Boolean = s.rbThumbnailGenerator3.Checked
                  s.rbThumbnailGenerator2.Checked = True
                  Try
                      M.RemakeForThisVideoToolStripMenuItem.PerformClick()
                  Finally
                      If mtn Then s.rbThumbnailGenerator3.Checked = True
                  End Try
              End Sub)
        Assert.NotEqual(before, File.ReadAllBytes(thumbnailOf(v)))
    End Sub

    'The page shows thumbnails the cache database holds: a missing file is written again from it
    <Fact>
    Public Sub ThumbnailIsRewrittenFromTheCacheDatabase()
        Dim v As String = importVideo("clip three.mp4")
        Dim thumb As String = thumbnailOf(v)
        Dim size As Size
        Using img As Image = getIMGFromStream(thumb)
            size = img.Size
        End Using
        File.Delete(thumb)
        Assert.Equal(thumb, thumbnailOf(v))
        Using img As Image = getIMGFromStream(thumb)
            Assert.Equal(size, img.Size)
        End Using
    End Sub

    <Fact>
    Public Sub CustomThumbnailSheetIsSavedAsChosen()
        Dim v As String = importVideo("clip four.mp4")
        Dim sheet As String = Path.Combine(p.NewFolder("sheets"), "my sheet.jpg")
        selectVideo(v)
        Answering(p, Sub() M.CreateThumbnailSheetToolStripMenuItem.PerformClick(),
                  Answer(Of frmCustomThumbnail)(Sub(f)
                                                    f.txtCustomThumbnailFilename.Text = sheet
                                                    f.cbGo.PerformClick()
                                                    f.Close()
                                                End Sub),
                  Answer(Of frmEZFPMessageBox)(Sub(b) b.DialogResult = DialogResult.OK))
        Assert.True(File.Exists(sheet))
    End Sub

    <Fact>
    Public Sub PictureFromAFileBecomesTheCustomThumbnail()
        Dim v As String = importVideo("clip five.mp4")
        Dim pic As String = PictureTests.makePicture(p.NewFolder("cover"), "cover.jpg", 200, 100)
        selectVideo(v)
        Answering(p, Sub() M.FromFileToolStripMenuItem1.PerformClick(), ChooseFiles(M.OFDSelectMedia, pic))
        Assert.True(p.Run(Function() g_VideoThumbnailTools.isCustomThumbnail(v)))
        Using img As Image = getIMGFromStream(thumbnailOf(v))
            Assert.Equal(200, img.Width)
        End Using
    End Sub

    <Fact>
    Public Sub ThumbnailIsExportedBesideTheVideo()
        Dim v As String = importVideo("clip six.mp4")
        selectVideo(v)
        Answering(p, Sub() M.ExportThumbnailsToVideoFolderToolStripMenuItem.PerformClick(), Answer(Of frmEZFPMessageBox)(Sub(b) b.DialogResult = DialogResult.OK))
        Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(v), "clip six_thumb.jpg")))
    End Sub
    'The picture's context menu as the page opens it on a right-click (setPictureContextID, then the menu)
    Private Sub openPictureMenu(id As Integer)
        p.Run(Sub()
                  M.setPictureContextID(id)
                  GetType(ToolStripDropDown).GetMethod("OnOpening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(M.PopupMenuPictures, {New System.ComponentModel.CancelEventArgs})
              End Sub)
    End Sub

    'The picture's red quarter (PictureTests.showPictures' pictures) is in the top left of the image file
    Private Shared Sub assertRedTopLeft(pic As String)
        Using img As Image = getIMGFromStream(pic)
            Dim c As Color = CType(img, Bitmap).GetPixel(img.Width \ 4, img.Height \ 4)
            Dim w As Color = CType(img, Bitmap).GetPixel(img.Width * 3 \ 4, img.Height * 3 \ 4)
            Assert.True(c.R > 200 AndAlso c.G < 60 AndAlso w.G > 200, c.ToString & " " & w.ToString)
        End Using
    End Sub

    'Picture menu Remake thumbnail(s) > Remake for selected images, nothing selected: the thumbnail of
    'the picture right-clicked is made again
    <Fact>
    Public Sub PictureThumbnailIsRemadeFromItsMenu()
        Dim id As Integer = PictureTests.showPictures(p, "remake.jpg")(0)
        Dim thumb As String = p.Run(Function() ezfpImageThumbFolder & getImageThumbnailByID(id))
        Assert.True(File.Exists(thumb))
        File.Delete(thumb)
        openPictureMenu(id)
        p.Run(Sub() M.RemakeThumbnailsToolStripMenuItem1.DropDownItems(0).PerformClick())
        Assert.True(PictureTests.waitFor(p, Function() File.Exists(thumb) AndAlso thumbWorker.Count = 0), "thumbnail remade")
        assertRedTopLeft(thumb)
    End Sub

    'Picture menu Set as thumbnail for > the category: the picture becomes the category's thumbnail
    <Fact>
    Public Sub PictureBecomesItsCategoryThumbnail()
        Dim id As Integer = PictureTests.showPictures(p, "cover.jpg")(0)
        openPictureMenu(id)
        Dim cat As String = p.Run(Function() currentinavData.category)
        p.Run(Sub() M.SetAsThumbnailForToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem).First(Function(t) t.Text = cat).PerformClick())
        Dim thumb As String = p.Run(Function() getCategoryFolderThumbnail("category_thumb_" & ezfpDBID & "_" & getCategoryIdByName(cat, 1), True))
        Assert.Contains("_ezc", thumb)
        assertRedTopLeft(p.Run(Function() ezfpImageThumbFolder & thumb))
    End Sub
End Class
